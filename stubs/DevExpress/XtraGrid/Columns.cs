// Stand-in for the rest of DevExpress.XtraGrid: grid columns, their options, filters and sort
// settings (DevExpress.XtraGrid.Columns), written from the calls of the fragment and the program.
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using DevExpress.Data;
using DevExpress.Utils;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid.Views.Base;

namespace DevExpress.XtraGrid {
	public enum ColumnSortMode { Default, Value, DisplayText }
}

namespace DevExpress.XtraGrid.Columns {
	public enum FixedStyle { None, Left, Right }
	public enum AutoFilterCondition { Default, Like, Equals }
	public enum ColumnFilterMode { Value, DisplayText }
	public enum ColumnFilterType { None, AutoFilter }
	[Flags]
	public enum ColumnOptions { None = 0, CanFiltered = 1 }

	/// <summary>The filter set on one column: criteria text, the text shown for it and the value typed.</summary>
	public class ColumnFilterInfo {
		public static readonly ColumnFilterInfo Empty = new ColumnFilterInfo();
		public ColumnFilterInfo() : this("", "", null, ColumnFilterType.None) { }
		public ColumnFilterInfo(string filter, string displayText, object value, ColumnFilterType type) { FilterString = filter ?? ""; DisplayText = displayText ?? ""; Value = value; Type = type; }
		public string FilterString { get; private set; }
		public string DisplayText { get; private set; }
		public object Value { get; private set; }
		public ColumnFilterType Type { get; private set; }
		public bool IsEmpty { get { return Type == ColumnFilterType.None || FilterString == ""; } }
		/// <summary>Whether a cell passes: " Like " criteria match by prefix of the display text, others by value.</summary>
		public bool Fits(object value, string displayText) {
			if(IsEmpty) return true;
			if(FilterString.Contains(" Like ")) return (displayText ?? "").StartsWith(Convert.ToString(Value), StringComparison.CurrentCultureIgnoreCase);
			return Equals(Value, value) || Convert.ToString(Value) == displayText;
		}
	}

	public class OptionsColumn : ViewBaseOptions {
		public OptionsColumn() { AllowFocus = AllowSize = AllowSort = AllowGroup = AllowMove = ShowCaption = true; }
		[DefaultValue(true)] public bool AllowFocus { get; set; }
		[DefaultValue(true)] public bool AllowSize { get; set; }
		[DefaultValue(true)] public bool AllowSort { get; set; }
		[DefaultValue(true)] public bool AllowGroup { get; set; }
		[DefaultValue(true)] public bool AllowMove { get; set; }
		[DefaultValue(true)] public bool ShowCaption { get; set; }
		[DefaultValue(false)] public bool FixedWidth { get; set; }
		[DefaultValue(false)] public bool ReadOnly { get; set; }
	}

	/// <summary>A column of a view: which field it shows, how, and where.</summary>
	[DesignTimeVisible(false), ToolboxItem(false)]
	public class GridColumn : Component {
		int visibleIndex = -1, width = 75;
		string caption, fieldName = "";
		ColumnSortOrder sortOrder;
		ColumnFilterInfo filterInfo = ColumnFilterInfo.Empty;
		public GridColumn() {
			OptionsColumn = new OptionsColumn(); OptionsFilter = new OptionsColumnFilter();
			DisplayFormat = new FormatInfo(); AppearanceCell = new AppearanceObject(); AppearanceHeader = new AppearanceObject();
			ImageIndex = -1; ImageAlignment = StringAlignment.Near; Name = "";
		}
		public string Name { get; set; }
		[Browsable(false)] public ColumnView View { get; internal set; }
		public string FieldName { get { return fieldName; } set { fieldName = value ?? ""; Changed(true); } }
		public string Caption { get { return string.IsNullOrEmpty(caption) ? fieldName : caption; } set { caption = value; Changed(false); } }
		public int Width { get { return width; } set { width = Math.Max(value, 10); Changed(false); } }
		/// <summary>The width on screen, which auto width and best fit work out.</summary>
		[Browsable(false)] public int VisibleWidth { get; internal set; }
		public bool Visible { get { return visibleIndex >= 0; } set { if(value == Visible) return; VisibleIndex = value ? (View == null ? 0 : View.Columns.VisibleCount) : -1; } }
		public int VisibleIndex { get { return visibleIndex; } set { visibleIndex = Math.Max(-1, value); Changed(false); } }
		[Browsable(false)] public int AbsoluteIndex { get { return View == null ? -1 : View.Columns.IndexOf(this); } }
		public RepositoryItem ColumnEdit { get; set; }
		public ColumnSortMode SortMode { get; set; }
		public ShowButtonModeEnum ShowButtonMode { get; set; }
		public FixedStyle Fixed { get; set; }
		public ColumnFilterMode FilterMode { get; set; }
		public ColumnFilterMode GetFilterMode() { return FilterMode; }
		public object Images { get; set; }
		public int ImageIndex { get; set; }
		public StringAlignment ImageAlignment { get; set; }
		/// <summary>
		/// Always Near in this stub. In DevExpress the default alignment comes from the column's
		/// editor and data type, so numeric columns are right-aligned there.
		/// </summary>
		public HorzAlignment DefaultValueAlignment { get { return HorzAlignment.Near; } }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)] public OptionsColumn OptionsColumn { get; private set; }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)] public OptionsColumnFilter OptionsFilter { get; private set; }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)] public FormatInfo DisplayFormat { get; private set; }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)] public AppearanceObject AppearanceCell { get; private set; }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)] public AppearanceObject AppearanceHeader { get; private set; }
		[Browsable(false)] public ColumnFilterInfo FilterInfo {
			get { return filterInfo; }
			set {
				value = value ?? ColumnFilterInfo.Empty;
				bool same = value.FilterString == filterInfo.FilterString;
				filterInfo = value;
				if(View != null && !same) View.OnColumnFilterChanged(this);
			}
		}
		public ColumnSortOrder SortOrder {
			get { return sortOrder; }
			set { if(sortOrder == value) return; sortOrder = value; if(View != null) View.SortInfo.OnColumnSortOrder(this); }
		}
		internal void SetSortOrderCore(ColumnSortOrder value) { sortOrder = value; }
		/// <summary>The column's place among the grouping columns, or -1.</summary>
		public int GroupIndex {
			get { return View == null ? -1 : View.SortInfo.GetGroupIndex(this); }
			set { if(View != null) View.SortInfo.SetGroupIndex(this, value); }
		}
		void Changed(bool data) { if(View != null) View.OnColumnChanged(this, data); }
		public override string ToString() { return Caption; }
	}

	public class GridColumnCollection : CollectionBase {
		public GridColumnCollection(ColumnView view) { View = view; }
		public ColumnView View { get; private set; }
		public GridColumn this[int index] { get { return (GridColumn)List[index]; } }
		/// <summary>The column bound to the field, else the column of that name.</summary>
		public GridColumn this[string fieldName] { get { return ColumnByFieldName(fieldName) ?? ColumnByName(fieldName); } }
		public GridColumn ColumnByFieldName(string fieldName) { foreach(GridColumn c in List) if(string.Equals(c.FieldName, fieldName, StringComparison.OrdinalIgnoreCase)) return c; return null; }
		public GridColumn ColumnByName(string name) { foreach(GridColumn c in List) if(c.Name == name) return c; return null; }
		public int VisibleCount { get { int n = 0; foreach(GridColumn c in List) if(c.Visible) n++; return n; } }
		public int Add(GridColumn column) { return List.Add(column); }
		public GridColumn AddField(string fieldName) { GridColumn c = new GridColumn { FieldName = fieldName }; Add(c); return c; }
		public void AddRange(GridColumn[] columns) { foreach(GridColumn c in columns) Add(c); }
		public int IndexOf(GridColumn column) { return List.IndexOf(column); }
		protected override void OnInsertComplete(int index, object value) { ((GridColumn)value).View = View; View.OnColumnChanged(null, true); }
		protected override void OnRemoveComplete(int index, object value) { View.SortInfo.Remove((GridColumn)value); ((GridColumn)value).View = null; View.OnColumnChanged(null, true); }
		protected override void OnClear() { foreach(GridColumn c in List) { c.View = null; } View.SortInfo.ClearAll(); }
		protected override void OnClearComplete() { View.OnColumnChanged(null, true); }
	}

	public class GridColumnSortInfo {
		public GridColumnSortInfo(GridColumn column, ColumnSortOrder sortOrder) { Column = column; SortOrder = sortOrder; }
		public GridColumn Column { get; private set; }
		public ColumnSortOrder SortOrder { get; private set; }
	}

	/// <summary>The sorted columns in order; the first GroupCount of them group the rows.</summary>
	public class GridColumnSortInfoCollection {
		readonly ArrayList columns = new ArrayList();
		int groupCount;
		public GridColumnSortInfoCollection(ColumnView view) { View = view; }
		public ColumnView View { get; private set; }
		public int Count { get { return columns.Count; } }
		public GridColumn this[int index] { get { return (GridColumn)columns[index]; } }
		public int GroupCount {
			get { return Math.Min(groupCount, columns.Count); }
			set { groupCount = Math.Max(0, value); Changed(); }
		}
		public void Add(GridColumnSortInfo info) { Remove(info.Column); info.Column.SetSortOrderCore(info.SortOrder == ColumnSortOrder.None ? ColumnSortOrder.Ascending : info.SortOrder); columns.Add(info.Column); Changed(); }
		public void AddRange(GridColumnSortInfo[] infos) { foreach(GridColumnSortInfo i in infos) Add(i); }
		public void Remove(GridColumn column) {
			int i = columns.IndexOf(column);
			if(i < 0) return;
			if(i < groupCount) groupCount--;
			columns.RemoveAt(i);
			column.SetSortOrderCore(ColumnSortOrder.None);
			Changed();
		}
		internal void ClearAll() { foreach(GridColumn c in columns) c.SetSortOrderCore(ColumnSortOrder.None); columns.Clear(); groupCount = 0; }
		/// <summary>Removes the grouping columns from grouping and sorting.</summary>
		public void ClearGrouping() { while(GroupCount > 0) Remove(this[0]); }
		/// <summary>A click on a header sorts by that column alone, keeping the grouping.</summary>
		public void ClearSorting() { while(columns.Count > GroupCount) { GridColumn c = this[columns.Count - 1]; columns.RemoveAt(columns.Count - 1); c.SetSortOrderCore(ColumnSortOrder.None); } Changed(); }
		internal int GetGroupIndex(GridColumn column) { int i = columns.IndexOf(column); return i < GroupCount ? i : -1; }
		internal void SetGroupIndex(GridColumn column, int index) {
			int old = GetGroupIndex(column);
			if(old >= 0) { columns.RemoveAt(old); groupCount--; } else columns.Remove(column);
			if(index < 0) { column.SetSortOrderCore(ColumnSortOrder.None); Changed(); return; }
			if(column.SortOrder == ColumnSortOrder.None) column.SetSortOrderCore(ColumnSortOrder.Ascending);
			columns.Insert(Math.Min(index, GroupCount), column);
			groupCount++;
			Changed();
		}
		internal void OnColumnSortOrder(GridColumn column) {
			if(column.SortOrder == ColumnSortOrder.None) { column.SetSortOrderCore(ColumnSortOrder.Ascending); Remove(column); return; }
			if(!columns.Contains(column)) columns.Add(column);
			Changed();
		}
		void Changed() { View.OnColumnChanged(null, true); }
	}
}
