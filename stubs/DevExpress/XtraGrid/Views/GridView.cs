// Stand-in for the rest of DevExpress.XtraGrid: the missing half of the partial GridView (its fields,
// constructor and the members the fragment and the program call), its options, appearances, enums
// and event data (DevExpress.XtraGrid.Views.Grid).
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Data;
using DevExpress.Utils;
using DevExpress.Utils.Controls;
using DevExpress.Utils.Drawing;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Drawing;
using DevExpress.XtraGrid.Scrolling;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Views.Grid.Customization;
using DevExpress.XtraGrid.Views.Grid.Drawing;
using DevExpress.XtraGrid.Views.Grid.Handler;
using DevExpress.XtraGrid.Views.Grid.ViewInfo;

namespace DevExpress.XtraGrid.Views.Grid {
	public partial class GridView {
		static readonly object customDrawCell = new object(), rowCellStyle = new object(), rowStyle = new object(), dragObjectDrop = new object(),
			dragObjectOver = new object(), dragObjectStart = new object(), hideCustomizationForm = new object(), showCustomizationForm = new object(),
			cellMerge = new object(), customDrawGroupPanel = new object(), customDrawColumnHeader = new object(), customDrawRowIndicator = new object(),
			customDrawRowFooterCell = new object(), customDrawFooterCell = new object(), customDrawRowPreview = new object(), customDrawGroupRow = new object(),
			customDrawRowFooter = new object(), customDrawFooter = new object(), groupLevelStyle = new object(), masterRowEmpty = new object(),
			masterRowExpanding = new object(), masterRowExpanded = new object(), masterRowCollapsing = new object(), masterRowCollapsed = new object(),
			masterRowGetLevelDefaultView = new object(), masterRowGetChildList = new object(), masterRowGetRelationName = new object(),
			masterRowGetRelationDisplayCaption = new object(), masterRowGetRelationCount = new object(), customRowCellEdit = new object(),
			leftCoordChanged = new object(), columnWidthChanged = new object(), topRowChanged = new object(), gridMenuItemClick = new object(),
			showGridMenu = new object(), calcRowHeight = new object(), customSummaryCalculate = new object(), customSummaryExists = new object(),
			calcPreviewText = new object(), groupRowExpanded = new object(), groupRowCollapsed = new object(), groupRowCollapsing = new object(),
			groupRowExpanding = new object(), customColumnGroup = new object(), customDrawEmptyForeground = new object(), endGrouping = new object();
		const ScrollStyleFlags DefaultScrollStyle = ScrollStyleFlags.LiveVertScroll | ScrollStyleFlags.LiveHorzScroll;
		int fixedLineWidth = 2, indicatorWidth = -1, columnPanelRowHeight = -1, rowSeparatorHeight, footerPanelHeight = -1, rowHeight = -1, groupRowHeight = -1,
			previewLineCount = -1, bestFitMaxRowCount = -1, defaultRelationIndex, leftCoord, topRowIndex, previewFieldHandle = -1, lockSummary,
			calculatedRealViewHeight = -1, horzScrollStep = 3, postingEditorValue, visualExpander;
		ScrollVisibility horzScrollVisibility = ScrollVisibility.Auto, vertScrollVisibility = ScrollVisibility.Auto;
		string groupFormat = "{0}: [#image]{1} {2}", childGridLevelName = "", vertScrollTipFieldName = "", previewFieldName = "", groupPanelText = "", newItemRowText = "";
		GroupFooterShowMode groupFooterShowMode = GroupFooterShowMode.VisibleIfExpanded;
		GroupSummarySortInfoCollection groupSummarySortInfo = new GroupSummarySortInfoCollection();
		DevExpress.Utils.ViewStyles viewStyles = new DevExpress.Utils.ViewStyles();
		Rectangle customizationFormBounds = Rectangle.Empty;
		CustomizationForm customizationForm;
		GridColumn fFocusedColumn;
		bool requireCheckTopRowIndex, _isScrolling;
		ScrollStyleFlags scrollStyle = DefaultScrollStyle;
		DrawFocusRectStyle focusRectStyle = DrawFocusRectStyle.CellFocus;
		readonly GridOptionsHint _optionsHint = new GridOptionsHint();
		readonly GridOptionsDetail _optionsDetail = new GridOptionsDetail();
		readonly GridOptionsCustomization _optionsCustomization = new GridOptionsCustomization();
		readonly GridOptionsNavigation _optionsNavigation = new GridOptionsNavigation();
		readonly GridOptionsMenu _optionsMenu = new GridOptionsMenu();
		readonly GridOptionsPrint _optionsPrint = new GridOptionsPrint();
		readonly RowCellStyleEventArgs styleEventArgs = new RowCellStyleEventArgs();
		readonly MasterRowEmptyEventArgs isMasterRowEmptyEventArgs = new MasterRowEmptyEventArgs();
		readonly ScrollInfo fScrollInfo;
		readonly ToolTip hint = new ToolTip();
		GridCellInfo fEditingCell;

		public GridView() {
			Appearance = new GridViewAppearances();
			Appearance.Changed += delegate { LayoutChanged(); };
			GroupSummary = new GridSummaryItemCollection();
			TotalSummary = new GridSummaryItemCollection();
			ViewInfo = new GridViewInfo(this);
			Painter = new GridPainter(this);
			Handler = new GridHandler(this);
			fScrollInfo = new ScrollInfo();
			fScrollInfo.VScrollValueChanged += OnVScroll;
			fScrollInfo.VScrollScroll += OnVertScroll;
			fScrollInfo.HScrollValueChanged += OnHScroll;
			fScrollInfo.HScrollScroll += OnHorzScroll;
			foreach(ViewBaseOptions o in new ViewBaseOptions[] { _optionsHint, _optionsDetail, _optionsCustomization, _optionsNavigation, _optionsMenu }) o.Changed += delegate { LayoutChanged(); };
		}
		public GridView(GridControl ownerGrid) : this() { GridControl = ownerGrid; }
		protected override ColumnViewOptionsBehavior CreateOptionsBehavior() { return new GridOptionsBehavior(this); }
		protected override ColumnViewOptionsSelection CreateOptionsSelection() { return new GridOptionsSelection(); }
		protected override ColumnViewOptionsView CreateOptionsView() { return new GridOptionsView(); }
		protected override void OnGridControlChanged() { fScrollInfo.SetOwner(GridControl); LayoutChanged(); }

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)] public GridViewAppearances Appearance { get; private set; }
		[Browsable(false)] public GridViewInfo ViewInfo { get; private set; }
		[Browsable(false)] public GridPainter Painter { get; private set; }
		[Browsable(false)] public GridHandler Handler { get; private set; }
		[Browsable(false)] public GridState State { get; internal set; }
		[Browsable(false)] public GridSummaryItemCollection GroupSummary { get; private set; }
		[Browsable(false)] public GridSummaryItemCollection TotalSummary { get; private set; }
		protected internal ScrollInfo ScrollInfo { get { return fScrollInfo; } }
		int fLockUpdate { get { return IsLockUpdate ? 1 : 0; } }

		#region Layout
		/// <summary>Works out where everything is drawn; false while there is nothing to lay out.</summary>
		protected bool CalculateLayout() {
			if(GridControl == null || IsLockUpdate || IsLoading) return false;
			DataController.CheckList();
			if(IsDataRow(FocusedRowHandle) && GetVisibleIndex(FocusedRowHandle) < 0) SetFocusedRowHandle(GetParentRowHandle(FocusedRowHandle), false);
			ViewInfo.Calc();
			if(topRowIndex > 0 && topRowIndex != CheckTopRowIndex(topRowIndex)) { topRowIndex = CheckTopRowIndex(topRowIndex); ViewInfo.Calc(); }
			UpdateScrollBars();
			return true;
		}
		protected override void SetLayoutDirty() { ViewInfo.IsReady = false; base.SetLayoutDirty(); }
		protected internal override void Draw(GraphicsCache cache) {
			if(!ViewInfo.IsReady && !CalculateLayout()) { cache.Graphics.Clear(GridControl.BackColor); return; }
			Painter.Draw(cache);
		}
		protected internal override void OnResize() { SetTopRowIndexDirty(); LayoutChanged(); }
		/// <summary>The highest top row that still fills the rows area.</summary>
		protected int CheckTopRowIndex(int value) {
			int h = ViewInfo.ViewRects.Rows.Height, i = RowCount - 1;
			for(; i >= 0; i--) { h -= ViewInfo.CalcRowHeight(GetVisibleRowHandle(i)); if(h < 0) break; }
			return Math.Max(0, Math.Min(value, i + 1));
		}
		protected void InternalSetTopRowIndex(int value) {
			value = Math.Max(0, value);
			if(value == topRowIndex) return;
			topRowIndex = value;
			if(CalculateLayout()) base.LayoutChanged();
			RaiseEvent(topRowChanged, EventArgs.Empty);
		}
		void DoLeftCoordChanged() { if(CalculateLayout()) base.LayoutChanged(); RaiseEvent(leftCoordChanged, EventArgs.Empty); }
		void UpdateVScrollBar() {
			int page = Math.Max(1, ViewInfo.FullRowCount);
			fScrollInfo.VScrollVisible = IsVisible && VertScrollVisibility != ScrollVisibility.Never && (VertScrollVisibility == ScrollVisibility.Always || RowCount > page || TopRowIndex > 0);
			fScrollInfo.SetVScroll(RowCount - 1, page, TopRowIndex);
		}
		void UpdateCellViewInfo(int rowHandle, GridColumn column, Point p) { InvalidateRow(rowHandle); }
		void UpdateNavigator() { }
		RowVisibleState IsRowVisible(int rowHandle) {
			GridRowInfo ri = ViewInfo.GetGridRowInfo(rowHandle);
			if(ri == null) return RowVisibleState.Hidden;
			return ri.Bounds.Bottom > ViewInfo.ViewRects.Rows.Bottom ? RowVisibleState.Partially : RowVisibleState.Visible;
		}
		public override void InvalidateRow(int rowHandle) { GridRowInfo ri = ViewInfo.GetGridRowInfo(rowHandle); if(GridControl != null) { if(ri != null) GridControl.Invalidate(ri.TotalBounds); else GridControl.Invalidate(); } }
		/// <summary>
		/// Empty here, since this stub's painter draws no footer; in DevExpress this repaints the
		/// footer area.
		/// </summary>
		void InvalidateFooter() { }
		void HideHint() { if(GridControl != null) hint.Hide(GridControl); }
		void ShowHint(Point screenPoint, ToolTipLocation location) {
			if(GridControl == null) return;
			Point p = GridControl.PointToClient(screenPoint);
			hint.Show(GetVertScrollTip(fScrollInfo.VScrollPosition), GridControl, p.X - 120, p.Y);
		}
		void HideDetailTip() { }
		public GridHitInfo CalcHitInfo(Point pt) { return ViewInfo.CalcHitInfo(pt); }
		/// <summary>Sets each shown column's width to fit its caption and the texts of its cells.</summary>
		public void BestFitColumns() {
			// Widths come from text alone, measured with GDI+ and padded by a fixed 20 pixels for
			// the caption and 8 for cells. DevExpress measures through the column editors and
			// header painters, so glyphs and images count there.
			using(Bitmap b = new Bitmap(1, 1))
			using(Graphics g = Graphics.FromImage(b)) {
				Font font = Appearance.Row.Font;
				int count = BestFitMaxRowCount < 0 ? DataRowCount : Math.Min(BestFitMaxRowCount, DataRowCount);
				foreach(GridColumn c in ViewInfo.GetDisplayColumns()) {
					if(c.OptionsColumn.FixedWidth) continue;
					int w = (int)g.MeasureString(c.Caption, Appearance.HeaderPanel.Font).Width + 20;
					for(int h = 0; h < count; h++) w = Math.Max(w, (int)g.MeasureString(GetRowCellDisplayText(h, c), font).Width + 8);
					c.Width = w;
				}
			}
		}
		#endregion

		#region Rows and groups
		public object GetGroupRowValue(int rowHandle) { return DataController.GetGroupRowValue(rowHandle); }
		/// <summary>The group row's text made from GroupFormat: "Caption: value".</summary>
		public string GetGroupRowDisplayText(int rowHandle) {
			GridColumn c = DataController.GetGroupColumn(rowHandle);
			if(c == null) return "";
			// DevExpress fills {2} of GroupFormat with the group summary text and [#image] with
			// the group's image. Here the image mark is removed and {2} is always empty, and the
			// result is trimmed so no trailing space is left.
			return string.Format(GroupFormat.Replace("[#image]", ""), c.Caption, GetDisplayText(c, GetGroupRowValue(rowHandle)), "").Trim();
		}
		public bool GetRowExpanded(int rowHandle) { return DataController.IsRowExpanded(rowHandle); }
		public void ExpandAllGroups() { DataController.ExpandAll(); SetTopRowIndexDirty(); LayoutChanged(); }
		public void CollapseAllGroups() { DataController.CollapseAll(); SetTopRowIndexDirty(); LayoutChanged(); }
		public void ClearGrouping() { if(GroupCount == 0) return; SortInfo.ClearGrouping(); RaiseEndGrouping(); }
		protected internal void RaiseEndGrouping() { RaiseEvent(endGrouping, EventArgs.Empty); }
		internal void RaiseColumnWidthChanged(GridColumn column) { RaiseEvent(columnWidthChanged, new ColumnEventArgs(column)); }
		/// <summary>The preview text of a data row: the PreviewFieldName value, as CalcPreviewText handlers change it.</summary>
		public string GetRowPreviewDisplayText(int rowHandle) {
			object v = IsDataRow(rowHandle) ? GetRowCellValue(rowHandle, PreviewFieldName) : null;
			string text = v == null || v is DBNull ? "" : Convert.ToString(v);
			CalcPreviewTextEventHandler handler = (CalcPreviewTextEventHandler)Events[calcPreviewText];
			if(handler != null) { CalcPreviewTextEventArgs e = new CalcPreviewTextEventArgs(rowHandle, text); handler(this, e); text = e.PreviewText; }
			return text ?? "";
		}
		internal int RaiseCalcRowHeight(int rowHandle, int height) {
			RowHeightEventHandler handler = (RowHeightEventHandler)Events[calcRowHeight];
			if(handler == null) return height;
			RowHeightEventArgs e = new RowHeightEventArgs(rowHandle, height);
			handler(this, e);
			return e.RowHeight;
		}
		bool IsMasterRow(int rowHandle) { return IsDataRow(rowHandle) && GetRelationCount(rowHandle) > 0; }
		/// <summary>
		/// Master-detail is not kept here: these members always report no expanded detail and no
		/// detail view, and collapsing all details does nothing. DevExpress tracks each master
		/// row's open details.
		/// </summary>
		bool GetMasterRowExpanded(int rowHandle) { return false; }
		bool GetMasterRowExpandedEx(int rowHandle, int relationIndex) { return false; }
		BaseView GetVisibleDetailView(int rowHandle) { return null; }
		void CollapseAllDetails() { }
		GridLevelNode GetLevelNode() { return GridControl == null ? null : GridControl.LevelTree; }
		void SynchronizeSummary() { }
		void BeginSort() { BeginUpdate(); }
		void EndSort() { EndUpdate(); }
		void ActivateEditor(GridCellInfo cell) { fEditingCell = cell; }
		/// <summary>
		/// Always false, so no header gets a filter button. In DevExpress a header shows one when
		/// filtering is allowed for the view and the column.
		/// </summary>
		internal bool CanShowFilterButton(GridColumn column) { return false; }
		int GetAccessibleHeaderCount() { return ViewInfo.ColumnsInfo.Count; }
		int RowHandle2AccessibleIndex(int rowHandle) { return GetVisibleIndex(rowHandle) + (OptionsView.ShowColumnHeaders ? 1 : 0); }
		/// <summary>Sets a column's filter from text typed into the auto filter row.</summary>
		internal void SetAutoFilterValue(GridColumn column, object value) { column.FilterInfo = CreateFilterRowInfo(column, value); }
		#endregion

		#region Raising events
		void RaiseEvent(object key, EventArgs e) { Raise(key, e); }
		internal void RaiseCustomDrawCell(RowCellCustomDrawEventArgs e) { Raise(customDrawCell, e); }
		internal void RaiseCustomDrawGroupRow(RowObjectCustomDrawEventArgs e) { Raise(customDrawGroupRow, e); }
		internal void RaiseCustomDrawRowPreview(RowObjectCustomDrawEventArgs e) { Raise(customDrawRowPreview, e); }
		internal void RaiseCustomDrawColumnHeader(ColumnHeaderCustomDrawEventArgs e) { Raise(customDrawColumnHeader, e); }
		internal void RaiseCustomDrawRowIndicator(RowIndicatorCustomDrawEventArgs e) { Raise(customDrawRowIndicator, e); }
		internal void RaiseCustomDrawGroupPanel(CustomDrawEventArgs e) { Raise(customDrawGroupPanel, e); }
		internal void RaiseCustomDrawEmptyForeground(CustomDrawEventArgs e) { Raise(customDrawEmptyForeground, e); }
		internal void RaiseGroupLevelStyle(GroupLevelStyleEventArgs e) { Raise(groupLevelStyle, e); }
		internal AppearanceObject GetRowStyle(int rowHandle, AppearanceObject appearance) { return RaiseGetRowStyle(rowHandle, appearance); }
		internal AppearanceObject GetRowCellStyle(int rowHandle, GridColumn column, AppearanceObject appearance) { return RaiseGetRowCellStyle(rowHandle, column, appearance); }
		bool RaiseAllow(object key, int rowHandle) { RowAllowEventArgs e = new RowAllowEventArgs(rowHandle, true); Raise(key, e); return e.Allow; }
		bool RaiseGroupRowExpanding(int rowHandle) { return RaiseAllow(groupRowExpanding, rowHandle); }
		bool RaiseGroupRowCollapsing(int rowHandle) { return RaiseAllow(groupRowCollapsing, rowHandle); }
		void RaiseGroupRowExpanded(int rowHandle) { Raise(groupRowExpanded, new RowEventArgs(rowHandle)); }
		void RaiseGroupRowCollapsed(int rowHandle) { Raise(groupRowCollapsed, new RowEventArgs(rowHandle)); }
		bool CanExpandMasterRowEx(int rowHandle, int relationIndex) { MasterRowCanExpandEventArgs e = new MasterRowCanExpandEventArgs(rowHandle, relationIndex); Raise(masterRowExpanding, e); return e.Allow; }
		bool CanCollapseMasterRowEx(int rowHandle, int relationIndex) { MasterRowCanExpandEventArgs e = new MasterRowCanExpandEventArgs(rowHandle, relationIndex); Raise(masterRowCollapsing, e); return e.Allow; }
		void RaiseMasterRowExpanded(int rowHandle, int relationIndex) { Raise(masterRowExpanded, new CustomMasterRowEventArgs(rowHandle, relationIndex)); }
		void RaiseMasterRowCollapsed(int rowHandle, int relationIndex) { Raise(masterRowCollapsed, new CustomMasterRowEventArgs(rowHandle, relationIndex)); }
		void RaiseMasterRowEmpty(MasterRowEmptyEventArgs e) { Raise(masterRowEmpty, e); }
		string RaiseGetRelationName(MasterRowGetRelationNameEventArgs e) { Raise(masterRowGetRelationName, e); return e.RelationName; }
		string RaiseGetRelationDisplayCaption(MasterRowGetRelationNameEventArgs e) { Raise(masterRowGetRelationDisplayCaption, e); return e.RelationName; }
		public event CustomDrawEventHandler CustomDrawEmptyForeground { add { Events.AddHandler(customDrawEmptyForeground, value); } remove { Events.RemoveHandler(customDrawEmptyForeground, value); } }
		public event EventHandler EndGrouping { add { Events.AddHandler(endGrouping, value); } remove { Events.RemoveHandler(endGrouping, value); } }
		#endregion

		#region Input (passed on to the handler after the view's own event)
		protected internal override void OnMouseDown(MouseEventArgs e) { base.OnMouseDown(e); Handler.OnMouseDown(e); }
		protected internal override void OnMouseUp(MouseEventArgs e) { base.OnMouseUp(e); Handler.OnMouseUp(e); }
		/// <summary>
		/// Unlike the other input methods, this one and OnMouseWheel skip the base method. A
		/// DevExpress view raises its MouseMove and MouseWheel events for these.
		/// </summary>
		protected internal override void OnMouseMove(MouseEventArgs e) { Handler.OnMouseMove(e); }
		protected internal override void OnMouseWheel(MouseEventArgs e) { TopRowIndex -= e.Delta / 120 * 3; }
		protected internal override void OnDoubleClick(EventArgs e) { Handler.OnDoubleClick(); base.OnDoubleClick(e); }
		protected internal override void OnKeyDown(KeyEventArgs e) { base.OnKeyDown(e); if(!e.Handled) Handler.OnKeyDown(e); }
		#endregion
	}

	public interface IGridDesignTime { }

	public enum GridState { Normal, ColumnDown, ColumnDragging, ColumnSizing, RowDetailSizing, RowSizing, Editing }
	public enum DrawFocusRectStyle { None, CellFocus, RowFocus }
	[Flags] public enum ScrollStyleFlags { LiveVertScroll = 1, LiveHorzScroll = 2 }
	public enum GroupDrawMode { Default }
	public enum NewItemRowPosition { None, Top, Bottom }
	public enum GroupFooterShowMode { VisibleIfExpanded }
	[Flags] public enum BehaviorOptionsFlags { None = 0, AllowFilter = 1, AllowGroup = 2, AllowRowSizing = 4, AllowSort = 8, RowAutoHeight = 16, MultiSelect = 32, Editable = 64, AutoFocusNewRow = 128, EnableMasterViewMode = 256 }
	[Flags] public enum ViewOptionsFlags { None = 0, AutoCalcPreviewLineCount = 1, AutoWidth = 2, ShowChildrenInGroupPanel = 4, ShowColumns = 8, ShowDetailButtons = 16, ShowFilterPanel = 32, ShowFooter = 64, ShowGroupedColumns = 128, ShowGroupPanel = 256, ShowHorzLines = 512, ShowIndicator = 1024, ShowNewItemRow = 2048, ShowPreview = 4096, ShowVertLines = 8192 }
	[Flags] public enum PrintOptionsFlags { None = 0, AutoWidth = 1, ExpandAllDetails = 2, ExpandAllGroups = 4, PrintDetails = 8, PrintFilterInfo = 16, PrintFooter = 32, PrintGroupFooter = 64, PrintHeader = 128, PrintHorzLines = 256, PrintPreview = 512, PrintVertLines = 1024, UsePrintStyles = 2048 }
	[Flags] public enum MenuOptionsFlags { None = 0, EnableColumnMenu = 1, EnableFooterMenu = 2, EnableGroupPanelMenu = 4 }

	#region Options
	public class GridOptionsBehavior : ColumnViewOptionsBehavior {
		public GridOptionsBehavior() { }
		internal GridOptionsBehavior(ColumnView view) : base(view) { }
		internal void ConvertFromFlags(BehaviorOptionsFlags flags) { Editable = (flags & BehaviorOptionsFlags.Editable) != 0; }
	}
	public class GridOptionsSelection : ColumnViewOptionsSelection {
		bool enableAppearanceFocusedCell = true;
		[DefaultValue(true)] public bool EnableAppearanceFocusedCell { get { return enableAppearanceFocusedCell; } set { enableAppearanceFocusedCell = value; OnChanged(new BaseOptionChangedEventArgs("EnableAppearanceFocusedCell", !value, value)); } }
	}
	public class GridOptionsDetail : ViewBaseOptions {
		public GridOptionsDetail() { EnableMasterViewMode = AllowZoomDetail = SmartDetailExpand = true; }
		[DefaultValue(true)] public bool EnableMasterViewMode { get; set; }
		[DefaultValue(true)] public bool AllowZoomDetail { get; set; }
		[DefaultValue(false)] public bool AutoZoomDetail { get; set; }
		[DefaultValue(true)] public bool SmartDetailExpand { get; set; }
		[DefaultValue(false)] public bool AllowOnlyOneMasterRowExpanded { get; set; }
		internal void ConvertFromFlags(BehaviorOptionsFlags flags) { EnableMasterViewMode = (flags & BehaviorOptionsFlags.EnableMasterViewMode) != 0; }
	}
	public class GridOptionsNavigation : ViewBaseOptions {
		[DefaultValue(false)] public bool AutoFocusNewRow { get; set; }
		internal void ConvertFromFlags(BehaviorOptionsFlags flags) { AutoFocusNewRow = (flags & BehaviorOptionsFlags.AutoFocusNewRow) != 0; }
	}
	public class GridOptionsMenu : ViewBaseOptions {
		public GridOptionsMenu() { EnableColumnMenu = EnableFooterMenu = EnableGroupPanelMenu = true; }
		[DefaultValue(true)] public bool EnableColumnMenu { get; set; }
		[DefaultValue(true)] public bool EnableFooterMenu { get; set; }
		[DefaultValue(true)] public bool EnableGroupPanelMenu { get; set; }
		internal void ConvertFromFlags(MenuOptionsFlags flags) {
			EnableColumnMenu = (flags & MenuOptionsFlags.EnableColumnMenu) != 0;
			EnableFooterMenu = (flags & MenuOptionsFlags.EnableFooterMenu) != 0;
			EnableGroupPanelMenu = (flags & MenuOptionsFlags.EnableGroupPanelMenu) != 0;
		}
	}
	#endregion

	/// <summary>The appearances of a grid view's elements, each made on first use by name.</summary>
	public class GridViewAppearances : BaseAppearanceCollection {
		AppearanceObject Get(string name) { return GetAppearance(name) ?? CreateAppearance(name); }
		public AppearanceObject Row { get { return Get("Row"); } }
		public AppearanceObject EvenRow { get { return Get("EvenRow"); } }
		public AppearanceObject OddRow { get { return Get("OddRow"); } }
		public AppearanceObject FocusedRow { get { return Get("FocusedRow"); } }
		public AppearanceObject SelectedRow { get { return Get("SelectedRow"); } }
		public AppearanceObject HideSelectionRow { get { return Get("HideSelectionRow"); } }
		public AppearanceObject HorzLine { get { return Get("HorzLine"); } }
		public AppearanceObject VertLine { get { return Get("VertLine"); } }
		public AppearanceObject Preview { get { return Get("Preview"); } }
		public AppearanceObject GroupRow { get { return Get("GroupRow"); } }
		public AppearanceObject GroupPanel { get { return Get("GroupPanel"); } }
		public AppearanceObject HeaderPanel { get { return Get("HeaderPanel"); } }
		public AppearanceObject FooterPanel { get { return Get("FooterPanel"); } }
		public AppearanceObject GroupFooter { get { return Get("GroupFooter"); } }
		public AppearanceObject GroupButton { get { return Get("GroupButton"); } }
		public AppearanceObject FilterPanel { get { return Get("FilterPanel"); } }
		public AppearanceObject FilterCloseButton { get { return Get("FilterCloseButton"); } }
		public AppearanceObject ColumnFilterButton { get { return Get("ColumnFilterButton"); } }
		public AppearanceObject ColumnFilterButtonActive { get { return Get("ColumnFilterButtonActive"); } }
		public AppearanceObject Empty { get { return Get("Empty"); } }
	}

	#region Event data and delegates
	public class RowCellStyleEventArgs : EventArgs {
		internal int rowHandle;
		internal GridColumn column;
		AppearanceObject appearance;
		public int RowHandle { get { return rowHandle; } }
		public GridColumn Column { get { return column; } }
		public AppearanceObject Appearance { get { return appearance; } }
		public void SetAppearance(AppearanceObject value) { appearance = value; }
	}
	public delegate void RowCellStyleEventHandler(object sender, RowCellStyleEventArgs e);
	public class InitNewRowEventArgs : RowEventArgs { public InitNewRowEventArgs(int rowHandle) : base(rowHandle) { } }
	public class RowStyleEventArgs : RowEventArgs {
		public RowStyleEventArgs(int rowHandle, AppearanceObject appearance) : base(rowHandle) { Appearance = appearance; }
		public AppearanceObject Appearance { get; private set; }
	}
	public delegate void RowStyleEventHandler(object sender, RowStyleEventArgs e);
	public class GroupLevelStyleEventArgs : EventArgs {
		public GroupLevelStyleEventArgs(AppearanceObject appearance) { LevelAppearance = appearance; }
		public AppearanceObject LevelAppearance { get; private set; }
	}
	public delegate void GroupLevelStyleEventHandler(object sender, GroupLevelStyleEventArgs e);
	public class CellMergeEventArgs : EventArgs { }
	public delegate void CellMergeEventHandler(object sender, CellMergeEventArgs e);
	public class ColumnHeaderCustomDrawEventArgs : CustomDrawEventArgs {
		public ColumnHeaderCustomDrawEventArgs(GraphicsCache cache, GridColumnInfoArgs info) : base(cache, info.Bounds, info.Appearance) { }
	}
	public delegate void ColumnHeaderCustomDrawEventHandler(object sender, ColumnHeaderCustomDrawEventArgs e);
	public class RowIndicatorCustomDrawEventArgs : CustomDrawEventArgs {
		public RowIndicatorCustomDrawEventArgs(GraphicsCache cache, Rectangle bounds, AppearanceObject appearance) : base(cache, bounds, appearance) { }
	}
	public delegate void RowIndicatorCustomDrawEventHandler(object sender, RowIndicatorCustomDrawEventArgs e);
	public class FooterCellCustomDrawEventArgs : CustomDrawEventArgs {
		public FooterCellCustomDrawEventArgs(GraphicsCache cache, Rectangle bounds, AppearanceObject appearance) : base(cache, bounds, appearance) { }
	}
	public delegate void FooterCellCustomDrawEventHandler(object sender, FooterCellCustomDrawEventArgs e);
	public class MasterRowEventArgs : EventArgs {
		public MasterRowEventArgs() { }
		public MasterRowEventArgs(int rowHandle, int relationIndex) { this.rowHandle = rowHandle; this.relationIndex = relationIndex; }
		internal int rowHandle, relationIndex;
		public int RowHandle { get { return rowHandle; } }
		public int RelationIndex { get { return relationIndex; } }
	}
	public class MasterRowEmptyEventArgs : MasterRowEventArgs {
		internal bool isEmpty;
		public bool IsEmpty { get { return isEmpty; } set { isEmpty = value; } }
	}
	public delegate void MasterRowEmptyEventHandler(object sender, MasterRowEmptyEventArgs e);
	public class MasterRowCanExpandEventArgs : MasterRowEventArgs {
		public MasterRowCanExpandEventArgs(int rowHandle, int relationIndex) : base(rowHandle, relationIndex) { Allow = true; }
		public bool Allow { get; set; }
	}
	public delegate void MasterRowCanExpandEventHandler(object sender, MasterRowCanExpandEventArgs e);
	public class CustomMasterRowEventArgs : MasterRowEventArgs { public CustomMasterRowEventArgs(int rowHandle, int relationIndex) : base(rowHandle, relationIndex) { } }
	public delegate void CustomMasterRowEventHandler(object sender, CustomMasterRowEventArgs e);
	public class MasterRowGetLevelDefaultViewEventArgs : MasterRowEventArgs {
		public MasterRowGetLevelDefaultViewEventArgs(int rowHandle, int relationIndex, BaseView defaultView) : base(rowHandle, relationIndex) { DefaultView = defaultView; }
		public BaseView DefaultView { get; set; }
	}
	public delegate void MasterRowGetLevelDefaultViewEventHandler(object sender, MasterRowGetLevelDefaultViewEventArgs e);
	public class MasterRowGetChildListEventArgs : MasterRowEventArgs {
		public MasterRowGetChildListEventArgs(int rowHandle, int relationIndex, IList childList) : base(rowHandle, relationIndex) { ChildList = childList; }
		public IList ChildList { get; set; }
	}
	public delegate void MasterRowGetChildListEventHandler(object sender, MasterRowGetChildListEventArgs e);
	public class MasterRowGetRelationNameEventArgs : MasterRowEventArgs {
		public MasterRowGetRelationNameEventArgs(int rowHandle, int relationIndex, string name) : base(rowHandle, relationIndex) { RelationName = name; }
		public string RelationName { get; set; }
	}
	public delegate void MasterRowGetRelationNameEventHandler(object sender, MasterRowGetRelationNameEventArgs e);
	public class MasterRowGetRelationCountEventArgs : MasterRowEventArgs {
		public MasterRowGetRelationCountEventArgs(int rowHandle, int relationCount) : base(rowHandle, -1) { RelationCount = relationCount; }
		public int RelationCount { get; set; }
	}
	public delegate void MasterRowGetRelationCountEventHandler(object sender, MasterRowGetRelationCountEventArgs e);
	public class CustomRowCellEditEventArgs : EventArgs { }
	public delegate void CustomRowCellEditEventHandler(object sender, CustomRowCellEditEventArgs e);
	public class GridMenuEventArgs : EventArgs { }
	public delegate void GridMenuEventHandler(object sender, GridMenuEventArgs e);
	public class GridMenuItemClickEventArgs : EventArgs { }
	public delegate void GridMenuItemClickEventHandler(object sender, GridMenuItemClickEventArgs e);
	public class RowHeightEventArgs : RowEventArgs {
		public RowHeightEventArgs(int rowHandle, int rowHeight) : base(rowHandle) { RowHeight = rowHeight; }
		public int RowHeight { get; set; }
	}
	public delegate void RowHeightEventHandler(object sender, RowHeightEventArgs e);
	public class CalcPreviewTextEventArgs : RowEventArgs {
		public CalcPreviewTextEventArgs(int rowHandle, string previewText) : base(rowHandle) { PreviewText = previewText; }
		public string PreviewText { get; set; }
	}
	public delegate void CalcPreviewTextEventHandler(object sender, CalcPreviewTextEventArgs e);
	#endregion
}

namespace DevExpress.XtraGrid.Views.Base {
	public enum ScrollVisibility { Never, Always, Auto }
}

namespace DevExpress.XtraGrid {
	/// <summary>Summary items; kept, not calculated (the program sets none).</summary>
	public class GridSummaryItemCollection : CollectionBase {
		int lockUpdate;
		public void BeginUpdate() { lockUpdate++; }
		public void CancelUpdate() { lockUpdate--; }
		public void Assign(GridSummaryItemCollection source) { InnerList.Clear(); if(source != null) InnerList.AddRange(source.InnerList); }
	}
	public class GroupSummarySortInfoCollection : CollectionBase { }
}

namespace DevExpress.XtraGrid.Views.Grid.Customization {
	/// <summary>The form listing hidden columns; the program never opens it, so it is never made.</summary>
	public class CustomizationForm : Form {
		public void CheckAndUpdate() { }
		public void UpdateListBox() { }
	}
}
