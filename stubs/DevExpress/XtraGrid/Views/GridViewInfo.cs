// Stand-in for the rest of DevExpress.XtraGrid: where a grid view's parts lie (view info), what lies
// under a point (hit info), and the scroll bars (DevExpress.XtraGrid.Views.Grid.ViewInfo,
// DevExpress.XtraGrid.Scrolling), written from the calls of the fragment and the program.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils.Drawing;
using DevExpress.XtraEditors;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Drawing;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Views.Base.ViewInfo;

namespace DevExpress.XtraGrid.Views.Grid.ViewInfo {
	/// <summary>
	/// Lays out a grid view inside its control's client area and maps points back onto the result.
	/// Calc stores the panel rectangles in ViewRects, the header cells in ColumnsInfo and the row
	/// and cell bounds in RowsInfo, and CalcHitInfo later reads only those stored parts. So the
	/// layout must be calculated again after the control is resized, scrolled or regrouped, or hit
	/// tests use stale bounds. Calc first lays out without the vertical scroll bar's width, unless
	/// the bar is always shown. It then checks whether every row fits, and if not, it lays out
	/// again with the bar's width taken off. ScrollInfo places two scroll bars in an owner control,
	/// and ScrollArgs clamps each value into the range the bar can reach before it is applied.
	/// </summary>
	public class GridViewRects {
		public Rectangle Bounds, Scroll, GroupPanel, ColumnPanel, FilterRow, Rows, FilterPanel, FixedLeft, FixedRight;
		public int IndicatorWidth, LevelIndent, ColumnPanelWidth, ColumnTotalWidth;
	}

	/// <summary>A row on screen: its handle, place in the visible rows, nesting level and bounds.</summary>
	public class GridRowInfo : ObjectInfoArgs {
		public int RowHandle, VisibleIndex, Level;
		/// <summary>The row with its indicator cell.</summary>
		public Rectangle TotalBounds;
		public Rectangle IndicatorBounds;
		/// <summary>The row without the indents of the group levels.</summary>
		public Rectangle DataBounds;
		public virtual bool IsGroupRow { get { return false; } }
	}
	public class GridDataRowInfo : GridRowInfo {
		public readonly List<GridCellInfo> Cells = new List<GridCellInfo>();
		public Rectangle PreviewBounds;
	}
	public class GridGroupRowInfo : GridRowInfo {
		public GridColumn Column;
		public object EditValue;
		public Rectangle ButtonBounds;
		public string GroupText;
		public override bool IsGroupRow { get { return true; } }
	}
	public class GridCellInfo {
		public GridCellInfo(GridColumnInfoArgs columnInfo, int rowHandle, Rectangle bounds) { ColumnInfo = columnInfo; RowHandle = rowHandle; Bounds = bounds; }
		public GridColumnInfoArgs ColumnInfo { get; private set; }
		public GridColumn Column { get { return ColumnInfo.Column; } }
		public int RowHandle { get; private set; }
		public Rectangle Bounds { get; private set; }
	}
	public class GridDetailInfo {
		public GridDetailInfo(int relationIndex, string relationName, string caption) { RelationIndex = relationIndex; RelationName = relationName; Caption = caption; }
		public int RelationIndex { get; private set; }
		public string RelationName { get; private set; }
		public string Caption { get; private set; }
	}
	public class GridColumnsInfo : List<GridColumnInfoArgs> {
		public GridColumnInfoArgs this[GridColumn column] { get { return Find(c => c.Column == column); } }
	}
	public class GridFooterInfo {
		public bool IsDirty { get; private set; }
		public void SetDirty() { IsDirty = true; }
	}

	public enum GridHitTest { None, Row, RowCell, RowPreview, RowIndicator, RowGroupButton, GroupPanel, GroupPanelColumn, ColumnPanel, Column, ColumnEdge, FilterRow, FilterPanel, FilterPanelCloseButton, EmptyRow }
	/// <summary>What lies under a point of the grid control.</summary>
	public class GridHitInfo {
		public GridHitInfo() { RowHandle = BaseView.InvalidRowHandle; }
		public Point HitPoint { get; set; }
		public GridHitTest HitTest { get; set; }
		public GridColumn Column { get; set; }
		public int RowHandle { get; set; }
		public bool InRow { get { return HitTest == GridHitTest.Row || HitTest == GridHitTest.RowCell || HitTest == GridHitTest.RowPreview || HitTest == GridHitTest.RowIndicator || HitTest == GridHitTest.RowGroupButton; } }
		public bool InRowCell { get { return HitTest == GridHitTest.RowCell; } }
		public bool InColumn { get { return HitTest == GridHitTest.Column || HitTest == GridHitTest.ColumnEdge; } }
		public bool InGroupPanel { get { return HitTest == GridHitTest.GroupPanel || HitTest == GridHitTest.GroupPanelColumn; } }
		public bool InGroupColumn { get { return HitTest == GridHitTest.GroupPanelColumn; } }
	}

	/// <summary>Lays out a grid view: group panel, headers, filter row, rows (from TopRowIndex on) and filter panel.</summary>
	public class GridViewInfo {
		static readonly Graphics measure = Graphics.FromImage(new Bitmap(1, 1));
		public GridViewInfo(GridView view) {
			View = view; ViewRects = new GridViewRects(); ColumnsInfo = new GridColumnsInfo(); RowsInfo = new List<GridRowInfo>();
			FooterInfo = new GridFooterInfo(); GroupPanelColumns = new List<KeyValuePair<GridColumn, Rectangle>>(); FilterPanelInfo = new GridFilterPanelInfoArgs();
			PlusMinusButtonSize = new Size(9, 9);
		}
		public GridView View { get; private set; }
		public GridViewRects ViewRects { get; private set; }
		public GridColumnsInfo ColumnsInfo { get; private set; }
		public List<GridRowInfo> RowsInfo { get; private set; }
		public GridFooterInfo FooterInfo { get; private set; }
		public List<KeyValuePair<GridColumn, Rectangle>> GroupPanelColumns { get; private set; }
		public GridFilterPanelInfoArgs FilterPanelInfo { get; private set; }
		public Size PlusMinusButtonSize { get; private set; }
		public bool IsReady { get; set; }
		/// <summary>
		/// Always false in this stub, and IsFixedLeftPaint and IsFixedRightPaint below are too, so
		/// no column is ever laid out or painted as fixed. In DevExpress these report whether any
		/// visible column is fixed to that side.
		/// </summary>
		public bool HasFixedLeft { get { return false; } }
		public bool HasFixedRight { get { return false; } }
		public bool IsFixedLeftPaint(GridColumnInfoArgs info) { return false; }
		public bool IsFixedRightPaint(GridColumnInfoArgs info) { return false; }
		public ScrollBarPresence HScrollBarPresence { get; private set; }
		public bool VScrollVisible { get; private set; }
		/// <summary>The rows that fit wholly in the rows area.</summary>
		public int FullRowCount { get; private set; }
		public int CellHeight { get; private set; }
		public int GroupRowHeight { get; private set; }

		/// <summary>The shown columns: visible, not grouped (unless ShowGroupedColumns), by VisibleIndex.</summary>
		public List<GridColumn> GetDisplayColumns() {
			List<GridColumn> list = new List<GridColumn>();
			foreach(GridColumn c in View.Columns) if(c.Visible && (c.GroupIndex < 0 || View.OptionsView.ShowGroupedColumns)) list.Add(c);
			List<GridColumn> order = new List<GridColumn>(list);
			list.Sort((a, b) => a.VisibleIndex != b.VisibleIndex ? a.VisibleIndex.CompareTo(b.VisibleIndex) : order.IndexOf(a).CompareTo(order.IndexOf(b)));
			return list;
		}
		public void UpdateRowIndexes(int topRowIndex) { Calc(); }
		public Size CalcDetailRowSize(int rowHandle) { return Size.Empty; }
		public void Calc() {
			if(View.GridControl == null) return;
			bool always = View.VertScrollVisibility == ScrollVisibility.Always, never = View.VertScrollVisibility == ScrollVisibility.Never;
			CalcCore(always ? SystemInformation.VerticalScrollBarWidth : 0);
			VScrollVisible = always || !never && (FullRowCount < View.RowCount || View.TopRowIndex > 0);
			if(VScrollVisible && !always) CalcCore(SystemInformation.VerticalScrollBarWidth);
			IsReady = true;
		}
		void CalcCore(int scrollWidth) {
			GridOptionsView ov = View.OptionsView;
			Font font = View.Appearance.Row.Font;
			CellHeight = View.RowHeight > 0 ? View.RowHeight : Math.Max(font.Height + 5, 18);
			GroupRowHeight = View.GroupRowHeight > 0 ? View.GroupRowHeight : Math.Max(font.Height + 8, 21);
			GridViewRects r = new GridViewRects();
			r.Bounds = r.Scroll = View.GridControl.ClientRectangle;
			Rectangle client = r.Bounds;
			client.Width -= scrollWidth;
			int y = client.Top, bottom = client.Bottom;
			if(ov.ShowGroupPanel) { r.GroupPanel = new Rectangle(client.X, y, client.Width, Math.Max(View.Appearance.GroupPanel.Font.Height * 2 + 8, 32)); y = r.GroupPanel.Bottom; }
			r.IndicatorWidth = ov.ShowIndicator ? (View.IndicatorWidth > 0 ? View.IndicatorWidth : 12) : 0;
			r.LevelIndent = View.GroupCount * View.LevelIndent;
			int left = client.X + r.IndicatorWidth + r.LevelIndent;
			r.ColumnPanelWidth = Math.Max(0, client.Right - left);
			int headerHeight = ov.ShowColumnHeaders ? (View.ColumnPanelRowHeight > 0 ? View.ColumnPanelRowHeight : View.Appearance.HeaderPanel.Font.Height + 8) : 0;
			r.ColumnPanel = new Rectangle(client.X, y, client.Width, headerHeight); y += headerHeight;
			if(ov.ShowAutoFilterRow) { r.FilterRow = new Rectangle(client.X, y, client.Width, CellHeight); y += CellHeight; }
			List<GridColumn> columns = GetDisplayColumns();
			int[] widths = CalcWidths(columns, r.ColumnPanelWidth);
			foreach(int w in widths) r.ColumnTotalWidth += w;
			HScrollBarPresence = !ov.ColumnAutoWidth && r.ColumnTotalWidth > r.ColumnPanelWidth && View.HorzScrollVisibility != ScrollVisibility.Never || View.HorzScrollVisibility == ScrollVisibility.Always ? ScrollBarPresence.Visible : ScrollBarPresence.Hidden;
			if(HScrollBarPresence == ScrollBarPresence.Visible) bottom -= SystemInformation.HorizontalScrollBarHeight;
			if(ov.ShowFilterPanel && View.FilteredColumnsCount > 0) { r.FilterPanel = new Rectangle(client.X, bottom - (font.Height + 11), client.Width, font.Height + 11); bottom = r.FilterPanel.Top; }
			r.Rows = new Rectangle(client.X, y, client.Width, Math.Max(0, bottom - y));
			ViewRects = r;
			ColumnsInfo.Clear();
			int x = left - View.LeftCoord;
			for(int i = 0; i < columns.Count; i++) {
				GridColumn c = columns[i];
				c.VisibleWidth = widths[i];
				GridColumnInfoArgs info = new GridColumnInfoArgs(c);
				info.Bounds = new Rectangle(x, r.ColumnPanel.Y, widths[i], r.ColumnPanel.Height);
				info.Appearance = View.Painter.Merge(View.Painter.HeaderDefault, View.Appearance.HeaderPanel, c.AppearanceHeader);
				for(int k = 0; k < info.InnerElements.Count; k++) { SortedShapeObjectInfoArgs s = info.InnerElements[k].ElementInfo as SortedShapeObjectInfoArgs; if(s != null) s.Ascending = c.SortOrder != DevExpress.Data.ColumnSortOrder.Descending; }
				info.Info.Location = i == 0 ? GridColumnLocation.Left : i == columns.Count - 1 ? GridColumnLocation.Right : GridColumnLocation.Center;
				ColumnsInfo.Add(info);
				x += widths[i];
			}
			CalcRows();
			CalcGroupPanel();
		}
		int[] CalcWidths(List<GridColumn> columns, int available) {
			int[] w = new int[columns.Count];
			int total = 0, fixedTotal = 0;
			for(int i = 0; i < w.Length; i++) { w[i] = columns[i].Width; if(columns[i].OptionsColumn.FixedWidth) fixedTotal += w[i]; else total += w[i]; }
			if(!View.OptionsView.ColumnAutoWidth || total == 0) return w;
			int rest = Math.Max(available - fixedTotal, 10 * w.Length), used = 0, last = -1;
			for(int i = 0; i < w.Length; i++) {
				if(columns[i].OptionsColumn.FixedWidth) continue;
				w[i] = Math.Max(10, (int)((long)columns[i].Width * rest / total)); used += w[i]; last = i;
			}
			if(last >= 0) w[last] = Math.Max(10, w[last] + rest - used);
			return w;
		}
		void CalcRows() {
			RowsInfo.Clear();
			GridViewRects r = ViewRects;
			int y = r.Rows.Top, full = 0;
			for(int vi = View.TopRowIndex; vi < View.RowCount && y < r.Rows.Bottom; vi++) {
				int handle = View.GetVisibleRowHandle(vi), level = View.GetRowLevel(handle), height = CalcRowHeight(handle);
				GridRowInfo ri;
				Rectangle total = new Rectangle(r.Rows.X, y, r.Rows.Width, height);
				Rectangle bounds = new Rectangle(total.X + r.IndicatorWidth, y, total.Width - r.IndicatorWidth, height);
				int indent = level * View.LevelIndent;
				if(View.IsGroupRow(handle)) {
					GridGroupRowInfo g = new GridGroupRowInfo { Column = View.DataController.GetGroupColumn(handle), EditValue = View.GetGroupRowValue(handle), GroupText = View.GetGroupRowDisplayText(handle) };
					g.DataBounds = new Rectangle(bounds.X + indent, y, Math.Max(0, bounds.Width - indent), height - 1);
					g.ButtonBounds = new Rectangle(g.DataBounds.X + 4, y + (height - PlusMinusButtonSize.Height) / 2, PlusMinusButtonSize.Width, PlusMinusButtonSize.Height);
					ri = g;
				} else {
					GridDataRowInfo d = new GridDataRowInfo();
					d.DataBounds = new Rectangle(bounds.X + indent, y, Math.Max(0, bounds.Width - indent), height);
					foreach(GridColumnInfoArgs ci in ColumnsInfo) d.Cells.Add(new GridCellInfo(ci, handle, new Rectangle(ci.Bounds.X, y, ci.Bounds.Width, CellHeight)));
					int previewHeight = CalcPreviewHeight(handle);
					if(previewHeight > 0) d.PreviewBounds = new Rectangle(d.DataBounds.X, y + CellHeight, d.DataBounds.Width, previewHeight);
					ri = d;
				}
				ri.RowHandle = handle; ri.VisibleIndex = vi; ri.Level = level;
				ri.TotalBounds = total; ri.Bounds = bounds;
				ri.IndicatorBounds = new Rectangle(total.X, y, r.IndicatorWidth, height);
				RowsInfo.Add(ri);
				y += height;
				if(y <= r.Rows.Bottom) full++;
			}
			FullRowCount = full;
		}
		/// <summary>A row's height: group rows one line; data rows their cells, preview text and line.</summary>
		public int CalcRowHeight(int rowHandle) {
			if(View.IsGroupRow(rowHandle)) return GroupRowHeight + View.RowSeparatorHeight;
			return View.RaiseCalcRowHeight(rowHandle, CellHeight) + CalcPreviewHeight(rowHandle) + View.RowSeparatorHeight;
		}
		int CalcPreviewHeight(int rowHandle) {
			if(!View.OptionsView.ShowPreview || View.PreviewFieldName == "" || !View.IsDataRow(rowHandle)) return 0;
			Font font = View.Appearance.Preview.Font;
			if(!View.OptionsView.AutoCalcPreviewLineCount) return font.Height * (View.PreviewLineCount > 0 ? View.PreviewLineCount : 1) + 4;
			string text = View.GetRowPreviewDisplayText(rowHandle);
			if(text == "") return 0;
			int width = Math.Max(20, ViewRects.ColumnTotalWidth - View.PreviewIndent);
			return (int)Math.Ceiling(measure.MeasureString(text, font, width).Height) + 4;
		}
		void CalcGroupPanel() {
			GroupPanelColumns.Clear();
			if(ViewRects.GroupPanel.IsEmpty) return;
			int x = ViewRects.GroupPanel.X + 8, y = ViewRects.GroupPanel.Y + 6, h = View.Appearance.HeaderPanel.Font.Height + 6;
			for(int i = 0; i < View.GroupCount; i++) {
				GridColumn c = View.SortInfo[i];
				int w = (int)measure.MeasureString(c.Caption, View.Appearance.HeaderPanel.Font).Width + 24;
				GroupPanelColumns.Add(new KeyValuePair<GridColumn, Rectangle>(c, new Rectangle(x, Math.Min(y + i * 4, ViewRects.GroupPanel.Bottom - h - 2), w, h)));
				x += w + 6;
			}
		}
		public GridRowInfo GetGridRowInfo(int rowHandle) { return RowsInfo.Find(r => r.RowHandle == rowHandle); }
		public GridCellInfo GetGridCellInfo(int rowHandle, int columnAbsoluteIndex) {
			GridDataRowInfo r = GetGridRowInfo(rowHandle) as GridDataRowInfo;
			return r == null ? null : r.Cells.Find(c => c.Column.AbsoluteIndex == columnAbsoluteIndex);
		}
		/// <summary>The column's left edge from the start of the columns, as scrolling counts it.</summary>
		public int GetColumnLeftCoord(GridColumn column) {
			int x = 0;
			foreach(GridColumnInfoArgs ci in ColumnsInfo) { if(ci.Column == column) return x; x += ci.Bounds.Width; }
			return 0;
		}
		public GridHitInfo CalcHitInfo(Point p) {
			GridHitInfo hi = new GridHitInfo { HitPoint = p };
			GridViewRects r = ViewRects;
			if(r.GroupPanel.Contains(p)) {
				hi.HitTest = GridHitTest.GroupPanel;
				foreach(KeyValuePair<GridColumn, Rectangle> g in GroupPanelColumns) if(g.Value.Contains(p)) { hi.HitTest = GridHitTest.GroupPanelColumn; hi.Column = g.Key; }
			} else if(r.ColumnPanel.Contains(p)) {
				hi.HitTest = GridHitTest.ColumnPanel;
				foreach(GridColumnInfoArgs ci in ColumnsInfo) if(ci.Bounds.Contains(p)) { hi.Column = ci.Column; hi.HitTest = p.X >= ci.Bounds.Right - 3 ? GridHitTest.ColumnEdge : GridHitTest.Column; }
			} else if(r.FilterRow.Contains(p)) {
				hi.HitTest = GridHitTest.FilterRow; hi.RowHandle = -999997;
				foreach(GridColumnInfoArgs ci in ColumnsInfo) if(p.X >= ci.Bounds.Left && p.X < ci.Bounds.Right) hi.Column = ci.Column;
			} else if(r.FilterPanel.Contains(p)) {
				hi.HitTest = FilterPanelInfo.CloseButtonInfo.Bounds.Contains(p) ? GridHitTest.FilterPanelCloseButton : GridHitTest.FilterPanel;
			} else if(r.Rows.Contains(p)) {
				hi.HitTest = GridHitTest.EmptyRow;
				GridRowInfo ri = RowsInfo.Find(x => x.TotalBounds.Contains(p));
				if(ri != null) {
					hi.RowHandle = ri.RowHandle;
					hi.HitTest = ri.IndicatorBounds.Contains(p) ? GridHitTest.RowIndicator : GridHitTest.Row;
					GridGroupRowInfo g = ri as GridGroupRowInfo;
					if(g != null && Rectangle.Inflate(g.ButtonBounds, 2, 2).Contains(p)) hi.HitTest = GridHitTest.RowGroupButton;
					GridDataRowInfo d = ri as GridDataRowInfo;
					if(d != null) {
						if(d.PreviewBounds.Contains(p)) hi.HitTest = GridHitTest.RowPreview;
						foreach(GridCellInfo c in d.Cells) if(c.Bounds.Contains(p)) { hi.HitTest = GridHitTest.RowCell; hi.Column = c.Column; }
					}
				}
			}
			return hi;
		}
	}
}

namespace DevExpress.XtraGrid.Scrolling {
	/// <summary>What a scroll bar is set to.</summary>
	public class ScrollArgs {
		public ScrollArgs() { SmallChange = 1; LargeChange = 1; Enabled = true; }
		public int Minimum { get; set; }
		public int Maximum { get; set; }
		public int Value { get; set; }
		public int SmallChange { get; set; }
		public int LargeChange { get; set; }
		public bool Enabled { get; set; }
		/// <summary>Keeps the value in the range a scroll bar can reach.</summary>
		public void Check() { if(LargeChange < 1) LargeChange = 1; Value = Math.Max(Minimum, Math.Min(Value, Math.Max(Minimum, Maximum - LargeChange + 1))); }
		public bool IsEquals(ScrollArgs a) { return a != null && a.Minimum == Minimum && a.Maximum == Maximum && a.Value == Value && a.SmallChange == SmallChange && a.LargeChange == LargeChange && a.Enabled == Enabled; }
	}
	public class HideException : Exception { }

	/// <summary>The two scroll bars of a view, placed in its grid control; changes made by the view are not reported back.</summary>
	public class ScrollInfo {
		readonly DevExpress.XtraEditors.VScrollBar vscroll = new DevExpress.XtraEditors.VScrollBar();
		readonly DevExpress.XtraEditors.HScrollBar hscroll = new DevExpress.XtraEditors.HScrollBar();
		ScrollArgs hargs;
		bool updating;
		public ScrollInfo() {
			vscroll.Visible = hscroll.Visible = false;
			vscroll.ValueChanged += (s, e) => { if(!updating && VScrollValueChanged != null) VScrollValueChanged(this, e); };
			hscroll.ValueChanged += (s, e) => { if(!updating && HScrollValueChanged != null) HScrollValueChanged(this, e); };
			vscroll.Scroll += (s, e) => { if(!updating && VScrollScroll != null) VScrollScroll(this, e); };
			hscroll.Scroll += (s, e) => { if(!updating && HScrollScroll != null) HScrollScroll(this, e); };
		}
		public event EventHandler VScrollValueChanged, HScrollValueChanged;
		public event ScrollEventHandler VScrollScroll, HScrollScroll;
		public ScrollBarBase VScroll { get { return vscroll; } }
		public ScrollBarBase HScroll { get { return hscroll; } }
		public bool VScrollVisible { get; set; }
		public bool HScrollVisible { get; set; }
		public int VScrollPosition { get { return vscroll.Value; } }
		public int HScrollPosition { get { return hscroll.Value; } }
		public Rectangle ClientRect { get; set; }
		public void SetOwner(Control owner) {
			if(vscroll.Parent != null) { vscroll.Parent.Controls.Remove(vscroll); hscroll.Parent.Controls.Remove(hscroll); }
			if(owner != null) owner.Controls.AddRange(new Control[] { vscroll, hscroll });
		}
		public void SetVScroll(int maximum, int largeChange, int value) { Apply(vscroll, new ScrollArgs { Maximum = Math.Max(0, maximum), LargeChange = largeChange, Value = value }); }
		public ScrollArgs HScrollArgs { get { return hargs; } set { hargs = value; Apply(hscroll, value); } }
		void Apply(ScrollBarBase bar, ScrollArgs a) {
			updating = true;
			try {
				a.Check();
				bar.Value = 0; bar.Minimum = a.Minimum; bar.Maximum = a.Maximum; bar.SmallChange = a.SmallChange; bar.LargeChange = a.LargeChange; bar.Value = a.Value; bar.Enabled = a.Enabled;
			} finally { updating = false; }
		}
		public void UpdateScrollRects() {
			Rectangle r = ClientRect;
			int w = SystemInformation.VerticalScrollBarWidth, h = SystemInformation.HorizontalScrollBarHeight;
			vscroll.Bounds = new Rectangle(r.Right - w, r.Top, w, r.Height - (HScrollVisible ? h : 0));
			hscroll.Bounds = new Rectangle(r.Left, r.Bottom - h, r.Width - (VScrollVisible ? w : 0), h);
			vscroll.Visible = VScrollVisible;
			hscroll.Visible = HScrollVisible;
		}
	}
}
