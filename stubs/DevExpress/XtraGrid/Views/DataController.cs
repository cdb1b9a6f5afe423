// Stand-in for the rest of DevExpress.XtraGrid: the object that reads a view's data source and
// works out its rows: filtered, sorted, grouped (group rows have negative handles), expanded.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;
using DevExpress.Data;
using DevExpress.Data.Details;
using DevExpress.XtraGrid.Columns;

namespace DevExpress.XtraGrid.Views.Base {
	/// <summary>
	/// Data rows have handles 0..DataRowCount-1 in sorted order; group rows have -1, -2 ... in the
	/// order they are made. Visible rows are the group rows and the data rows of expanded groups.
	/// </summary>
	public class GridDataController {
		internal class GroupRow {
			public int Handle, Level, First, Last;
			public GridColumn Column;
			public object Value;
			public GroupRow Parent;
			public readonly List<GroupRow> Children = new List<GroupRow>();
			public string Key;
		}
		readonly ColumnView view;
		IList list;
		IBindingList bindingList;
		List<int> rows = new List<int>();
		readonly List<GroupRow> groups = new List<GroupRow>();
		readonly List<GroupRow> topGroups = new List<GroupRow>();
		readonly List<int> visible = new List<int>();
		readonly Dictionary<int, int> visibleIndexes = new Dictionary<int, int>();
		readonly HashSet<string> expanded = new HashSet<string>();
		int listCount = -1;
		public GridDataController(ColumnView view) { this.view = view; Columns = new DataColumnInfoCollection(this); }
		public IList List { get { return list; } }
		internal ColumnView View { get { return view; } }
		public object DataSource { get; private set; }
		public DataColumnInfoCollection Columns { get; private set; }
		public int VisibleCount { get { CheckList(); return visible.Count; } }
		public int DataRowCount { get { CheckList(); return rows.Count; } }
		public int CurrentControllerRow { get; set; }

		/// <summary>Takes a list, a list source (DataTable, DataSet) or any enumerable.</summary>
		public void SetDataSource(BindingContext context, object dataSource, string dataMember) {
			if(bindingList != null) bindingList.ListChanged -= OnListChanged;
			DataSource = dataSource;
			// The binding context and dataMember arguments are ignored here, so a DataSet is not
			// narrowed to the table named by dataMember as it is in DevExpress. Whatever the
			// source's IListSource.GetList returns is used as it stands.
			object source = dataSource;
			if(source is IListSource) source = ((IListSource)source).GetList();
			list = source as IList;
			if(list == null && source is IEnumerable) { list = new ArrayList(); foreach(object o in (IEnumerable)source) list.Add(o); }
			bindingList = list as IBindingList;
			if(bindingList != null) bindingList.ListChanged += OnListChanged;
			expanded.Clear();
			Rebuild();
		}
		void OnListChanged(object sender, ListChangedEventArgs e) {
			if(e.ListChangedType == ListChangedType.ItemChanged) { view.LayoutChanged(); return; }
			view.RefreshData();
			IDataControllerValidationSupport v = view as IDataControllerValidationSupport;
			if(v != null) v.OnControllerItemChanged(e);
		}
		/// <summary>A list changed behind the view's back is read again.</summary>
		internal void CheckList() { if(list != null && list.Count != listCount) Rebuild(); }

		public PropertyDescriptorCollection GetItemProperties() {
			if(list == null) return PropertyDescriptorCollection.Empty;
			PropertyDescriptorCollection props = ListBindingHelper.GetListItemProperties(list);
			if(props.Count == 0 && list.Count > 0 && list[0] != null) props = TypeDescriptor.GetProperties(list[0]);
			return props;
		}
		public object GetListRow(int listIndex) { return list == null || listIndex < 0 || listIndex >= list.Count ? null : list[listIndex]; }
		public object GetListValue(int listIndex, string fieldName) {
			object row = GetListRow(listIndex);
			if(row == null || string.IsNullOrEmpty(fieldName)) return null;
			PropertyDescriptor pd = TypeDescriptor.GetProperties(row).Find(fieldName, true);
			return pd == null ? null : pd.GetValue(row);
		}
		public void SetListValue(int listIndex, string fieldName, object value) {
			object row = GetListRow(listIndex);
			PropertyDescriptor pd = row == null ? null : TypeDescriptor.GetProperties(row).Find(fieldName, true);
			if(pd != null && !pd.IsReadOnly) pd.SetValue(row, value);
		}

		public bool IsGroupRowHandle(int handle) { return handle < 0 && -handle - 1 < groups.Count; }
		public bool IsValidDataRow(int handle) { return handle >= 0 && handle < rows.Count; }
		public int GetListSourceRowIndex(int handle) { return IsValidDataRow(handle) ? rows[handle] : -1; }
		public int GetControllerRow(int listIndex) { return rows.IndexOf(listIndex); }
		public object GetRow(int handle) { return GetListRow(GetListSourceRowIndex(handle)); }
		public object GetRowValue(int handle, GridColumn column) { return column == null ? null : GetListValue(GetListSourceRowIndex(handle), column.FieldName); }
		public string GetRowDisplayText(int handle, int columnIndex) {
			GridColumn c = view.Columns[columnIndex];
			return view.GetDisplayText(c, GetRowValue(handle, c));
		}
		internal GroupRow GetGroup(int handle) { return IsGroupRowHandle(handle) ? groups[-handle - 1] : null; }
		public int GetVisibleIndex(int handle) { CheckList(); int i; return visibleIndexes.TryGetValue(handle, out i) ? i : -1; }
		public int GetVisibleRowHandle(int visibleIndex) { CheckList(); return visibleIndex >= 0 && visibleIndex < visible.Count ? visible[visibleIndex] : BaseView.InvalidRowHandle; }
		public int GetRowLevel(int handle) { GroupRow g = GetGroup(handle); return g != null ? g.Level : groups.Count == 0 ? 0 : view.SortInfo.GroupCount; }
		/// <summary>The group row a row belongs to, or InvalidRowHandle.</summary>
		public int GetParentRowHandle(int handle) {
			GroupRow g = GetGroup(handle);
			if(g != null) return g.Parent == null ? BaseView.InvalidRowHandle : g.Parent.Handle;
			foreach(GroupRow gr in groups) if(gr.Children.Count == 0 && handle >= gr.First && handle <= gr.Last) return gr.Handle;
			return BaseView.InvalidRowHandle;
		}
		public object GetGroupRowValue(int handle) { GroupRow g = GetGroup(handle); return g == null ? null : g.Value; }
		public GridColumn GetGroupColumn(int handle) { GroupRow g = GetGroup(handle); return g == null ? null : g.Column; }
		public bool IsRowExpanded(int handle) { GroupRow g = GetGroup(handle); return g != null && expanded.Contains(g.Key); }
		public void ExpandRow(int handle, bool recursive) { SetExpanded(GetGroup(handle), true, recursive); BuildVisible(); }
		public void CollapseRow(int handle, bool recursive) { SetExpanded(GetGroup(handle), false, recursive); BuildVisible(); }
		public void ExpandAll() { foreach(GroupRow g in groups) expanded.Add(g.Key); BuildVisible(); }
		public void CollapseAll() { expanded.Clear(); BuildVisible(); }
		void SetExpanded(GroupRow g, bool value, bool recursive) {
			if(g == null) return;
			if(value) expanded.Add(g.Key); else expanded.Remove(g.Key);
			if(recursive) foreach(GroupRow c in g.Children) SetExpanded(c, value, true);
		}
		/// <summary>Expands the groups above a row so that it can be shown.</summary>
		public void MakeRowVisible(int handle) {
			for(int p = GetParentRowHandle(handle); p != BaseView.InvalidRowHandle; p = GetParentRowHandle(p)) expanded.Add(GetGroup(p).Key);
			BuildVisible();
		}

		/// <summary>Filters, sorts and groups the list again, keeping which groups are open.</summary>
		public void Rebuild() {
			rows = new List<int>();
			listCount = list == null ? -1 : list.Count;
			if(list != null) {
				List<GridColumn> filtered = new List<GridColumn>();
				foreach(GridColumn c in view.Columns) if(!c.FilterInfo.IsEmpty) filtered.Add(c);
				for(int i = 0; i < list.Count; i++) {
					bool fits = true;
					foreach(GridColumn c in filtered) { object v = GetListValue(i, c.FieldName); if(!c.FilterInfo.Fits(v, view.GetDisplayText(c, v))) { fits = false; break; } }
					if(fits) rows.Add(i);
				}
				if(view.SortInfo.Count > 0)
					rows.Sort((a, b) => { int r = CompareRows(a, b); return r != 0 ? r : a.CompareTo(b); });
			}
			BuildGroups();
			BuildVisible();
		}
		int CompareRows(int a, int b) {
			for(int i = 0; i < view.SortInfo.Count; i++) {
				GridColumn c = view.SortInfo[i];
				int r = CompareValues(c, GetListValue(a, c.FieldName), GetListValue(b, c.FieldName));
				if(r != 0) return c.SortOrder == ColumnSortOrder.Descending ? -r : r;
			}
			return 0;
		}
		int CompareValues(GridColumn c, object x, object y) {
			if(c.SortMode == ColumnSortMode.DisplayText) return string.Compare(view.GetDisplayText(c, x), view.GetDisplayText(c, y), StringComparison.CurrentCulture);
			if(x is DBNull) x = null;
			if(y is DBNull) y = null;
			if(x == null || y == null) return x == null ? (y == null ? 0 : -1) : 1;
			try { return Comparer.Default.Compare(x, y); } catch(ArgumentException) { return string.Compare(x.ToString(), y.ToString(), StringComparison.CurrentCulture); }
		}
		void BuildGroups() {
			groups.Clear(); topGroups.Clear();
			int count = view.SortInfo.GroupCount;
			if(count > 0 && rows.Count > 0) AddGroups(null, 0, rows.Count - 1, 0, count, topGroups);
		}
		void AddGroups(GroupRow parent, int first, int last, int level, int count, List<GroupRow> target) {
			GridColumn c = view.SortInfo[level];
			int start = first;
			for(int i = first; i <= last + 1; i++) {
				if(i <= last && i > start && CompareValues(c, GetListValue(rows[i], c.FieldName), GetListValue(rows[start], c.FieldName)) == 0) continue;
				if(i == start) continue;
				GroupRow g = new GroupRow { Handle = -(groups.Count + 1), Level = level, First = start, Last = i - 1, Column = c, Parent = parent, Value = GetListValue(rows[start], c.FieldName) };
				g.Key = (parent == null ? "" : parent.Key + "\u0001") + Convert.ToString(g.Value);
				groups.Add(g); target.Add(g);
				if(level + 1 < count) AddGroups(g, start, i - 1, level + 1, count, g.Children);
				start = i;
			}
		}
		void BuildVisible() {
			visible.Clear(); visibleIndexes.Clear();
			if(groups.Count == 0) { for(int i = 0; i < rows.Count; i++) visible.Add(i); }
			else AddVisible(topGroups);
			for(int i = 0; i < visible.Count; i++) visibleIndexes[visible[i]] = i;
		}
		void AddVisible(List<GroupRow> list) {
			foreach(GroupRow g in list) {
				visible.Add(g.Handle);
				if(!expanded.Contains(g.Key)) continue;
				if(g.Children.Count > 0) AddVisible(g.Children);
				else for(int i = g.First; i <= g.Last; i++) visible.Add(i);
			}
		}

		#region Relations (a plain list has none)
		/// <summary>
		/// This stub always reports no relations and ignores the data source. DevExpress finds
		/// master-detail relations in the data, such as the DataRelations of a DataSet, and lets
		/// detail rows open. So every relation name and index call here gives a fixed empty value,
		/// and ExpandDetailRow gives null instead of a detail.
		/// </summary>
		public int GetRelationCount(int handle) { return 0; }
		public int GetRelationIndex(int handle, string relationName) { return -2; }
		public string GetRelationName(int handle, int relationIndex) { return ""; }
		public string GetRelationDisplayName(int handle, int relationIndex) { return ""; }
		public MasterRowInfo GetRowDetailInfo(int handle) { return null; }
		public DetailInfo ExpandDetailRow(int handle, int relationIndex) { return null; }
		public void CollapseDetailRow(int handle) { }
		public void CollapseDetailRow(int handle, int relationIndex) { }
		/// <summary>
		/// This body is empty, so no edit is started on the current row's object here. DevExpress
		/// begins an edit on that row, which for an IEditableObject item means calling BeginEdit.
		/// </summary>
		public void BeginCurrentRowEdit() { }
		#endregion
	}

	public class DataColumnInfoCollection {
		readonly GridDataController controller;
		internal DataColumnInfoCollection(GridDataController controller) { this.controller = controller; }
		/// <summary>The index of the view column bound to the field, or -1.</summary>
		public int GetColumnIndex(string fieldName) {
			GridColumn c = controller.View.Columns.ColumnByFieldName(fieldName);
			return c == null ? -1 : c.AbsoluteIndex;
		}
	}
}
