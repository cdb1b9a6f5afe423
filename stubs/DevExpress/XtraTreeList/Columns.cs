// Stand-in for the DevExpress tree list control: its columns (DevExpress.XtraTreeList.Columns),
// written from the callers in this project.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraTreeList.Columns {
	[TypeConverter(typeof(ExpandableObjectConverter))]
	public class TreeListOptionsColumn {
		public bool AllowEdit { get; set; } = true;
		public bool ReadOnly { get; set; }
		public bool AllowSize { get; set; } = true;
		public bool AllowSort { get; set; } = true;
		public bool FixedWidth { get; set; }
		public bool AllowMoveToCustomizationForm { get; set; } = true;
		public bool ShowInCustomizationForm { get; set; } = true;
	}

	/// <summary>
	/// A column: FieldName names the data field (or, unbound, the column's slot in each node).
	/// A column is shown while VisibleIndex is 0 or more.
	/// </summary>
	public class TreeListColumn {
		string caption = "";
		int width = 75, visibleIndex = -1;
		SortOrder sortOrder;
		public TreeListColumn() { FieldName = ""; Name = ""; ImageIndex = -1; }
		[Browsable(false)]
		public TreeList TreeList { get; internal set; }
		public string Name { get; set; }
		public string FieldName { get; set; }
		public object Tag { get; set; }
		public string Caption { get { return caption; } set { caption = value ?? ""; Changed(); } }
		public int Width { get { return width; } set { width = Math.Max(value, 8); Changed(); } }
		public int VisibleIndex { get { return visibleIndex; } set { visibleIndex = Math.Max(value, -1); Changed(); } }
		public bool Visible {
			get { return visibleIndex >= 0; }
			set { if(value == Visible) return; VisibleIndex = value ? (TreeList == null ? 0 : TreeList.VisibleColumnCount) : -1; }
		}
		public RepositoryItem ColumnEdit { get; set; }
		/// <summary>Sorting on several columns follows the order in which their SortOrder was set.</summary>
		public SortOrder SortOrder {
			get { return sortOrder; }
			set {
				if(sortOrder == value) return;
				if(sortOrder == SortOrder.None) sortKey = ++sortCounter;
				sortOrder = value;
				if(TreeList != null) TreeList.SortChanged();
			}
		}
		static int sortCounter;
		internal int sortKey;
		/// <summary>The column's place among the sorted columns (-1 when not sorted); setting it moves the column there.</summary>
		public int SortIndex {
			get { return sortOrder == SortOrder.None || TreeList == null ? -1 : TreeList.Columns.Cast<TreeListColumn>().Count(c => c.sortOrder != SortOrder.None && c.sortKey < sortKey); }
			set { if(value < 0) { SortOrder = SortOrder.None; return; } sortKey = value; if(TreeList != null) TreeList.SortChanged(); }
		}
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public TreeListOptionsColumn OptionsColumn { get; } = new TreeListOptionsColumn();
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public FormatInfo Format { get; } = new FormatInfo();
		public int ImageIndex { get; set; }
		public StringAlignment ImageAlignment { get; set; }
		public SummaryItemType RowFooterSummary { get; set; }
		public string RowFooterSummaryStrFormat { get; set; }
		public SummaryItemType SummaryFooter { get; set; }
		public string SummaryFooterStrFormat { get; set; }
		public string GetCaption() { return caption.Length > 0 ? caption : FieldName; }
		/// <summary>Widens or narrows the column to its widest text.</summary>
		public void BestFit() { if(TreeList != null) TreeList.BestFit(this); }
		void Changed() { if(TreeList != null) TreeList.LayoutChanged(); }
		public override string ToString() { return GetCaption(); }
	}

	public class TreeListColumnCollection : IEnumerable {
		readonly List<TreeListColumn> list = new List<TreeListColumn>();
		readonly TreeList tree;
		public TreeListColumnCollection(TreeList tree) { this.tree = tree; }
		public int Count { get { return list.Count; } }
		public TreeListColumn this[int index] { get { return index >= 0 && index < list.Count ? list[index] : null; } }
		/// <summary>The column of that field name, or else of that name.</summary>
		public TreeListColumn this[string fieldName] { get { return ColumnByFieldName(fieldName) ?? ColumnByName(fieldName); } }
		public TreeListColumn ColumnByFieldName(string fieldName) { return list.Find(c => string.Equals(c.FieldName, fieldName, StringComparison.OrdinalIgnoreCase)); }
		public TreeListColumn ColumnByName(string name) { return list.Find(c => c.Name == name); }
		public void Add(TreeListColumn column) {
			if(column == null || list.Contains(column)) return;
			list.Add(column);
			column.TreeList = tree;
			tree.LayoutChanged();
		}
		public void AddRange(TreeListColumn[] columns) { foreach(TreeListColumn c in columns) Add(c); }
		public int IndexOf(TreeListColumn column) { return list.IndexOf(column); }
		public IEnumerator GetEnumerator() { return list.GetEnumerator(); }
	}
}
