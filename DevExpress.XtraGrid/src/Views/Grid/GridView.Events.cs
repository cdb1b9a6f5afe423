/*
 * Exposes the grid view's events and raises them, implements the data controller's relation and
 * validation callbacks, and answers accessibility queries. Each event property stores its
 * delegates in the shared Events list under a key field. The matching Raise method reads that same
 * key. When nothing is registered it does nothing or returns its input; otherwise it hands the
 * handler an args object and takes the possibly changed values from it. The relation-support
 * members let handlers override relation names, captions, counts and emptiness before the data
 * controller uses them. The visual-client overrides turn controller notifications into layout,
 * scroll and footer refreshes, and each one is skipped while IsLockUpdate is set.
 */
namespace DevExpress.XtraGrid.Views.Grid {
	public partial class GridView : DevExpress.XtraGrid.Views.Base.ColumnView, IGridDesignTime, DevExpress.Data.IDataControllerRelationSupport, DevExpress.Data.IDataControllerValidationSupport, DevExpress.Accessibility.IAccessibleGrid {
		/// <summary>
		/// Reports whether any delegate is stored under the customDrawCell key, so a caller can
		/// test it before preparing per-cell custom-draw arguments.
		/// </summary>
		protected internal bool CanRaiseCustomDrawCell { 
			get {
				return Events[customDrawCell] != null;
			}
		}
		/// <summary>
		/// Reuses the single styleEventArgs field on every call instead of allocating args per
		/// cell. With no RowCellStyle handler, the incoming appearance is returned untouched.
		/// Otherwise the result is whatever Appearance the args hold after the handler runs.
		/// </summary>
		protected virtual DevExpress.Utils.AppearanceObject RaiseGetRowCellStyle(int rowHandle, DevExpress.XtraGrid.Columns.GridColumn column, DevExpress.Utils.AppearanceObject appearance) {
			RowCellStyleEventHandler handler = (RowCellStyleEventHandler)Events[rowCellStyle];
			if(handler == null) return appearance;
			// All three fields are reset before each call, so a handler never sees the handle or
			// column of the previously styled cell. Because the instance is shared, a handler
			// should not keep a reference to it past the call.
			styleEventArgs.SetAppearance(appearance);
			styleEventArgs.rowHandle = rowHandle;
			styleEventArgs.column = column;
			handler(this, styleEventArgs);
			return styleEventArgs.Appearance;
		}
		/// <summary>
		/// Unlike the cell-style path, this builds fresh args for every call. The handler works on
		/// the object returned by Clone rather than on the passed appearance itself, and that
		/// object is what gets returned.
		/// </summary>
		protected internal virtual DevExpress.Utils.AppearanceObject RaiseGetRowStyle(int rowHandle, DevExpress.Utils.AppearanceObject appearance) {
			RowStyleEventHandler handler = (RowStyleEventHandler)Events[rowStyle];
			if(handler == null) return appearance;
			RowStyleEventArgs rse = new RowStyleEventArgs(rowHandle, appearance.Clone() as DevExpress.Utils.AppearanceObject);
			handler(this, rse);
			return rse.Appearance;
		}
		/// <summary>
		/// Pure notification: the caller reads any results from e after this returns.
		/// </summary>
		protected internal virtual void RaiseDragObjectDrop(DevExpress.XtraGrid.Views.Base.DragObjectDropEventArgs e) {
			DevExpress.XtraGrid.Views.Base.DragObjectDropEventHandler handler = (DevExpress.XtraGrid.Views.Base.DragObjectDropEventHandler)Events[dragObjectDrop];
			if(handler != null) handler(this, e);
		}
		protected internal virtual void RaiseDragObjectOver(DevExpress.XtraGrid.Views.Base.DragObjectOverEventArgs e) {
			DevExpress.XtraGrid.Views.Base.DragObjectOverEventHandler handler = (DevExpress.XtraGrid.Views.Base.DragObjectOverEventHandler)Events[dragObjectOver];
			if(handler != null) handler(this, e);
		}
		/// <summary>
		/// Returns e.Allow whether or not a handler ran. With no handler, the result is whatever
		/// Allow the caller put into e.
		/// </summary>
		protected internal virtual bool RaiseDragObjectStart(DevExpress.XtraGrid.Views.Base.DragObjectStartEventArgs e) {
			DevExpress.XtraGrid.Views.Base.DragObjectStartEventHandler handler = (DevExpress.XtraGrid.Views.Base.DragObjectStartEventHandler)Events[dragObjectStart];
			if(handler != null) handler(this, e);
			return e.Allow;
		}
		/// <summary>
		/// Notifications with no return value; handlers receive the EventArgs exactly as passed in.
		/// </summary>
		protected virtual void RaiseHideCustomizationForm(System.EventArgs e) {
			System.EventHandler handler = (System.EventHandler)Events[hideCustomizationForm];
			if(handler != null) handler(this, e);
		}
		protected virtual void RaiseShowCustomizationForm(System.EventArgs e) {
			System.EventHandler handler = (System.EventHandler)Events[showCustomizationForm];
			if(handler != null) handler(this, e);
		}
		/// <summary>
		/// Handlers change e in place, and the caller reads the merge decision from e afterwards.
		/// </summary>
		protected internal virtual void RaiseCellMerge(CellMergeEventArgs e) {
			CellMergeEventHandler handler = (CellMergeEventHandler)Events[cellMerge];
			if(handler != null) handler(this, e);
		}
		/// <summary>
		/// Like every event that follows, CellMerge keeps its delegates in Events under its own key
		/// field. The key used here must be the one the raising code reads, or the handlers are
		/// never found.
		/// </summary>
		[System.ComponentModel.DescriptionAttribute("Provides the ability to customize cell merging behavior."), System.ComponentModel.CategoryAttribute("Merge")]
		public event CellMergeEventHandler CellMerge {
			add { Events.AddHandler(cellMerge, value); }
			remove { Events.RemoveHandler(cellMerge, value); }
		}
		[System.ComponentModel.DescriptionAttribute("Fires immediately after a drag and drop operation on a column header or band header has been completed."), System.ComponentModel.CategoryAttribute("DragDrop")]
		public event DevExpress.XtraGrid.Views.Base.DragObjectDropEventHandler DragObjectDrop {
			add { Events.AddHandler(dragObjectDrop, value); }
			remove { Events.RemoveHandler(dragObjectDrop, value); }
		}
		/// <summary>
		/// A handler can clear Allow in the args, and RaiseDragObjectStart passes that value back
		/// to its caller.
		/// </summary>
		[System.ComponentModel.DescriptionAttribute("Fires when the end user attempts to drag a  column header or band header."), System.ComponentModel.CategoryAttribute("DragDrop")]
		public event DevExpress.XtraGrid.Views.Base.DragObjectStartEventHandler DragObjectStart {
			add { Events.AddHandler(dragObjectStart, value); }
			remove { Events.RemoveHandler(dragObjectStart, value); }
		}
		[System.ComponentModel.DescriptionAttribute("Enables you to control whether the dragged column header or band header can be dropped at the current position."), System.ComponentModel.CategoryAttribute("DragDrop")]
		public event DevExpress.XtraGrid.Views.Base.DragObjectOverEventHandler DragObjectOver {
			add { Events.AddHandler(dragObjectOver, value); }
			remove { Events.RemoveHandler(dragObjectOver, value); }
		}
		[System.ComponentModel.DescriptionAttribute("Enables you to paint the group panel manually."), System.ComponentModel.CategoryAttribute("CustomDraw")]
		public event DevExpress.XtraGrid.Views.Base.CustomDrawEventHandler CustomDrawGroupPanel {
			add { Events.AddHandler(customDrawGroupPanel, value); }
			remove { Events.RemoveHandler(customDrawGroupPanel, value); }
		}
		[System.ComponentModel.DescriptionAttribute("Enables you to paint column headers manually."), System.ComponentModel.CategoryAttribute("CustomDraw")]
		public event ColumnHeaderCustomDrawEventHandler CustomDrawColumnHeader {
			add { Events.AddHandler(customDrawColumnHeader, value); }
			remove { Events.RemoveHandler(customDrawColumnHeader, value); }
		}
		[System.ComponentModel.DescriptionAttribute("Enables you to custom paint cells within the row indicator panel."), System.ComponentModel.CategoryAttribute("CustomDraw")]
		public event RowIndicatorCustomDrawEventHandler CustomDrawRowIndicator {
			add { Events.AddHandler(customDrawRowIndicator, value); }
			remove { Events.RemoveHandler(customDrawRowIndicator, value); }
		}
		/// <summary>
		/// Registering here makes CanRaiseCustomDrawCell return true; removing the last handler
		/// makes it false again.
		/// </summary>
		[System.ComponentModel.DescriptionAttribute("Enables data cells to be painted manually."), System.ComponentModel.CategoryAttribute("CustomDraw")]
		public event DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventHandler CustomDrawCell {
			add { Events.AddHandler(customDrawCell, value); }
			remove { Events.RemoveHandler(customDrawCell, value); }
		}
		[System.ComponentModel.DescriptionAttribute("Enables you to paint group footer cells manually."), System.ComponentModel.CategoryAttribute("CustomDraw")]
		public event FooterCellCustomDrawEventHandler CustomDrawRowFooterCell {
			add { Events.AddHandler(customDrawRowFooterCell, value); }
			remove { Events.RemoveHandler(customDrawRowFooterCell, value); }
		}
		[System.ComponentModel.DescriptionAttribute("Enables you to paint view footer cells manually."), System.ComponentModel.CategoryAttribute("CustomDraw")]
		public event FooterCellCustomDrawEventHandler CustomDrawFooterCell {
			add { Events.AddHandler(customDrawFooterCell, value); }
			remove { Events.RemoveHandler(customDrawFooterCell, value); }
		}
		[System.ComponentModel.DescriptionAttribute("Enables you to paint preview sections manually."), System.ComponentModel.CategoryAttribute("CustomDraw")]
		public event DevExpress.XtraGrid.Views.Base.RowObjectCustomDrawEventHandler CustomDrawRowPreview {
			add { Events.AddHandler(customDrawRowPreview, value); }
			remove { Events.RemoveHandler(customDrawRowPreview, value); }
		}
		[System.ComponentModel.DescriptionAttribute("Enables you to paint group rows manually."), System.ComponentModel.CategoryAttribute("CustomDraw")]
		public event DevExpress.XtraGrid.Views.Base.RowObjectCustomDrawEventHandler CustomDrawGroupRow {
			add { Events.AddHandler(customDrawGroupRow, value); }
			remove { Events.RemoveHandler(customDrawGroupRow, value); }
		}
		[System.ComponentModel.DescriptionAttribute("Enables you to paint group footers manually."), System.ComponentModel.CategoryAttribute("CustomDraw")]
		public event DevExpress.XtraGrid.Views.Base.RowObjectCustomDrawEventHandler CustomDrawRowFooter {
			add { Events.AddHandler(customDrawRowFooter, value); }
			remove { Events.RemoveHandler(customDrawRowFooter, value); }
		}
		[System.ComponentModel.DescriptionAttribute("Enables you to paint the view footer manually."), System.ComponentModel.CategoryAttribute("CustomDraw")]
		public event DevExpress.XtraGrid.Views.Base.RowObjectCustomDrawEventHandler CustomDrawFooter {
			add { Events.AddHandler(customDrawFooter, value); }
			remove { Events.RemoveHandler(customDrawFooter, value); }
		}
		[System.ComponentModel.DescriptionAttribute("Enables you to specify custom styles for group rows (and corresponding indents) residing at particular nesting levels."), System.ComponentModel.CategoryAttribute("Appearance")]
		public event GroupLevelStyleEventHandler GroupLevelStyle {
			add { Events.AddHandler(groupLevelStyle, value); }
			remove { Events.RemoveHandler(groupLevelStyle, value); }
		}
		/// <summary>
		/// Handlers for this event receive the shared styleEventArgs instance described in
		/// RaiseGetRowCellStyle.
		/// </summary>
		[System.ComponentModel.DescriptionAttribute("Enables styles to be assigned to individual cells."), System.ComponentModel.CategoryAttribute("Appearance")]
		public event RowCellStyleEventHandler RowCellStyle {
			add { Events.AddHandler(rowCellStyle, value); }
			remove { Events.RemoveHandler(rowCellStyle, value); }
		}
		/// <summary>
		/// Handlers for this event receive a fresh RowStyleEventArgs holding a cloned appearance,
		/// as built in RaiseGetRowStyle.
		/// </summary>
		[System.ComponentModel.DescriptionAttribute("Enables the appearance settings of individual rows to be changed."), System.ComponentModel.CategoryAttribute("Appearance")]
		public event RowStyleEventHandler RowStyle {
			add { Events.AddHandler(rowStyle, value); }
			remove { Events.RemoveHandler(rowStyle, value); }
		}
		/// <summary>
		/// Consumed by IsMasterRowEmpty below, which hands its handlers the reused
		/// isMasterRowEmptyEventArgs field.
		/// </summary>
		[System.ComponentModel.DescriptionAttribute("Enables you to specify whether a particular detail has data."), System.ComponentModel.CategoryAttribute("MasterDetail")]
		public event MasterRowEmptyEventHandler MasterRowEmpty {
			add { Events.AddHandler(masterRowEmpty, value); }
			remove { Events.RemoveHandler(masterRowEmpty, value); }
		}
		[System.ComponentModel.DescriptionAttribute("Enables you to control whether particular detail clones can be displayed."), System.ComponentModel.CategoryAttribute("MasterDetail")]
		public event MasterRowCanExpandEventHandler MasterRowExpanding {
			add { Events.AddHandler(masterRowExpanding, value); }
			remove { Events.RemoveHandler(masterRowExpanding, value); }
		}
		[System.ComponentModel.DescriptionAttribute("Fires immediately after a particular detail clone has become visible."), System.ComponentModel.CategoryAttribute("MasterDetail")]
		public event CustomMasterRowEventHandler MasterRowExpanded {
			add { Events.AddHandler(masterRowExpanded, value); }
			remove { Events.RemoveHandler(masterRowExpanded, value); }
		}
		[System.ComponentModel.DescriptionAttribute("Enables you to control whether master rows can be collapsed."), System.ComponentModel.CategoryAttribute("MasterDetail")]
		public event MasterRowCanExpandEventHandler MasterRowCollapsing {
			add { Events.AddHandler(masterRowCollapsing, value); }
			remove { Events.RemoveHandler(masterRowCollapsing, value); }
		}
		[System.ComponentModel.DescriptionAttribute("Fires immediately after a detail clone has been destroyed."), System.ComponentModel.CategoryAttribute("MasterDetail")]
		public event CustomMasterRowEventHandler MasterRowCollapsed {
			add { Events.AddHandler(masterRowCollapsed, value); }
			remove { Events.RemoveHandler(masterRowCollapsed, value); }
		}
		[System.ComponentModel.DescriptionAttribute("Enables you to specify a pattern view to represent a particular detail."), System.ComponentModel.CategoryAttribute("MasterDetail")]
		public event MasterRowGetLevelDefaultViewEventHandler MasterRowGetLevelDefaultView {
			add { Events.AddHandler(masterRowGetLevelDefaultView, value); }
			remove { Events.RemoveHandler(masterRowGetLevelDefaultView, value); }
		}
		[System.ComponentModel.DescriptionAttribute("Enables you to supply detail data manually."), System.ComponentModel.CategoryAttribute("MasterDetail")]
		public event MasterRowGetChildListEventHandler MasterRowGetChildList {
			add { Events.AddHandler(masterRowGetChildList, value); }
			remove { Events.RemoveHandler(masterRowGetChildList, value); }
		}
		/// <summary>
		/// MasterRowGetRelationName and MasterRowGetRelationDisplayCaption share one delegate type
		/// but use separate keys. A handler attached to one is never called for the other.
		/// </summary>
		[System.ComponentModel.DescriptionAttribute("Enables you to specify the pattern view that will represent a particular detail clone."), System.ComponentModel.CategoryAttribute("MasterDetail")]
		public event MasterRowGetRelationNameEventHandler MasterRowGetRelationName {
			add { Events.AddHandler(masterRowGetRelationName, value); }
			remove { Events.RemoveHandler(masterRowGetRelationName, value); }
		}
		[System.ComponentModel.DescriptionAttribute("Enables the display caption for a particular relationship (detail clone) to be specified."), System.ComponentModel.CategoryAttribute("MasterDetail")]
		public event MasterRowGetRelationNameEventHandler MasterRowGetRelationDisplayCaption {
			add { Events.AddHandler(masterRowGetRelationDisplayCaption, value); }
			remove { Events.RemoveHandler(masterRowGetRelationDisplayCaption, value); }
		}
		/// <summary>
		/// Read directly by GetRelationCount below, which lets a handler replace the controller's
		/// relation count.
		/// </summary>
		[System.ComponentModel.DescriptionAttribute("Enables you to specify the number of details for individual master rows."), System.ComponentModel.CategoryAttribute("MasterDetail")]
		public event MasterRowGetRelationCountEventHandler MasterRowGetRelationCount {
			add { Events.AddHandler(masterRowGetRelationCount, value); }
			remove { Events.RemoveHandler(masterRowGetRelationCount, value); }
		}
		[System.ComponentModel.DescriptionAttribute("Enables you to assign editors to individual cells."), System.ComponentModel.CategoryAttribute("Editor")]
		public event CustomRowCellEditEventHandler CustomRowCellEdit {
			add { Events.AddHandler(customRowCellEdit, value); }
			remove { Events.RemoveHandler(customRowCellEdit, value); }
		}
		/// <summary>
		/// LeftCoordChanged and TopRowChanged are plain EventHandler notifications for horizontal
		/// and vertical scrolling.
		/// </summary>
		[System.ComponentModel.DescriptionAttribute("Fires when the view is scrolled horizontally."), System.ComponentModel.CategoryAttribute("Property Changed")]
		public event System.EventHandler LeftCoordChanged { 
			add { Events.AddHandler(leftCoordChanged, value); }
			remove { Events.RemoveHandler(leftCoordChanged, value); }
		}
		[System.ComponentModel.DescriptionAttribute("Occurs after a column's width has been changed."), System.ComponentModel.CategoryAttribute("Property Changed")]
		public event DevExpress.XtraGrid.Views.Base.ColumnEventHandler ColumnWidthChanged {
			add { Events.AddHandler(columnWidthChanged, value); }
			remove { Events.RemoveHandler(columnWidthChanged, value); }
		}
		[System.ComponentModel.DescriptionAttribute("Fires when the view is scrolled vertically."), System.ComponentModel.CategoryAttribute("Property Changed")]
		public event System.EventHandler TopRowChanged {
			add { Events.AddHandler(topRowChanged, value); }
			remove { Events.RemoveHandler(topRowChanged, value); }
		}
		[System.ComponentModel.DescriptionAttribute("Enables you to provide custom responses to clicking context menu items."), System.ComponentModel.CategoryAttribute("Behavior")]
		public event GridMenuItemClickEventHandler GridMenuItemClick {
			add { Events.AddHandler(gridMenuItemClick, value); }
			remove { Events.RemoveHandler(gridMenuItemClick, value); }
		}
		[System.ComponentModel.DescriptionAttribute("Enables you to customize or prohibit grid context menus."), System.ComponentModel.CategoryAttribute("Behavior")]
		public event GridMenuEventHandler ShowGridMenu {
			add { Events.AddHandler(showGridMenu, value); }
			remove { Events.RemoveHandler(showGridMenu, value); }
		}
		[System.ComponentModel.DescriptionAttribute("Enables you to specify the height of individual rows."), System.ComponentModel.CategoryAttribute("Appearance")]
		public event RowHeightEventHandler CalcRowHeight {
			add { Events.AddHandler(calcRowHeight, value); }
			remove { Events.RemoveHandler(calcRowHeight, value); }
		}
		[System.ComponentModel.DescriptionAttribute("Enables you to calculate summary values manually."), System.ComponentModel.CategoryAttribute("Data")]
		public event DevExpress.Data.CustomSummaryEventHandler CustomSummaryCalculate {
			add { Events.AddHandler(customSummaryCalculate, value); }
			remove { Events.RemoveHandler(customSummaryCalculate, value); }
		}
		[System.ComponentModel.DescriptionAttribute("Enables you to specify which summaries should be calculated and displayed."), System.ComponentModel.CategoryAttribute("Data")]
		public event DevExpress.Data.CustomSummaryExistEventHandler CustomSummaryExists {
			add { Events.AddHandler(customSummaryExists, value); }
			remove { Events.RemoveHandler(customSummaryExists, value); }
		}
		[System.ComponentModel.DescriptionAttribute("Enables you to provide custom text for preview sections."), System.ComponentModel.CategoryAttribute("Data")]
		public event CalcPreviewTextEventHandler CalcPreviewText {
			add { Events.AddHandler(calcPreviewText, value); }
			remove { Events.RemoveHandler(calcPreviewText, value); }
		}
		[System.ComponentModel.DescriptionAttribute("Fires immediately after a group row has been expanded."), System.ComponentModel.CategoryAttribute("Behavior")]
		public event DevExpress.XtraGrid.Views.Base.RowEventHandler GroupRowExpanded {
			add { Events.AddHandler(groupRowExpanded, value); }
			remove { Events.RemoveHandler(groupRowExpanded, value); }
		}
		[System.ComponentModel.DescriptionAttribute("Fires immediately after a group row has been collapsed."), System.ComponentModel.CategoryAttribute("Behavior")]
		public event DevExpress.XtraGrid.Views.Base.RowEventHandler GroupRowCollapsed {
			add { Events.AddHandler(groupRowCollapsed, value); }
			remove { Events.RemoveHandler(groupRowCollapsed, value); }
		}
		/// <summary>
		/// GroupRowCollapsing and GroupRowExpanding use RowAllowEventHandler, so their args carry
		/// an allow decision; GroupRowExpanded and GroupRowCollapsed use the plain RowEventHandler.
		/// </summary>
		[System.ComponentModel.DescriptionAttribute("Occurs before group rows are collapsed."), System.ComponentModel.CategoryAttribute("Behavior")]
		public event DevExpress.XtraGrid.Views.Base.RowAllowEventHandler GroupRowCollapsing {
			add { Events.AddHandler(groupRowCollapsing, value); }
			remove { Events.RemoveHandler(groupRowCollapsing, value); }
		}
		[System.ComponentModel.DescriptionAttribute("Occurs when a group row is about to be expanded."), System.ComponentModel.CategoryAttribute("Behavior")]
		public event DevExpress.XtraGrid.Views.Base.RowAllowEventHandler GroupRowExpanding {
			add { Events.AddHandler(groupRowExpanding, value); }
			remove { Events.RemoveHandler(groupRowExpanding, value); }
		}
		[System.ComponentModel.DescriptionAttribute("Fires immediately after the customization form has been invoked."), System.ComponentModel.CategoryAttribute("Customization")]
		public event System.EventHandler ShowCustomizationForm {
			add { Events.AddHandler(showCustomizationForm, value); }
			remove { Events.RemoveHandler(showCustomizationForm, value); }
		}
		[System.ComponentModel.DescriptionAttribute("Fires before the customization form is closed."), System.ComponentModel.CategoryAttribute("Customization")]
		public event System.EventHandler HideCustomizationForm {
			add { Events.AddHandler(hideCustomizationForm, value); }
			remove { Events.RemoveHandler(hideCustomizationForm, value); }
		}
		[System.ComponentModel.DescriptionAttribute("Provides the ability to group data using custom rules."), System.ComponentModel.CategoryAttribute("Sort")]
		public event DevExpress.XtraGrid.Views.Base.CustomColumnSortEventHandler CustomColumnGroup {
			add { Events.AddHandler(customColumnGroup, value); }
			remove { Events.RemoveHandler(customColumnGroup, value); }
		}
		/// <summary>
		/// Wraps the controller's default name, row and relation index in args and returns the
		/// string RaiseGetRelationName yields.
		/// </summary>
		string DevExpress.Data.IDataControllerRelationSupport.GetRelationName(string name, int controllerRow, int relationIndex) {
			return RaiseGetRelationName(new MasterRowGetRelationNameEventArgs(controllerRow, relationIndex, name));
		}
		/// <summary>
		/// The caption is built in three steps. GetLevelDefault supplies a starting caption, a
		/// non-empty ViewCaption on the level's view replaces it, and
		/// MasterRowGetRelationDisplayCaption handlers get the final say. For example, if the
		/// level's view has ViewCaption "Orders", the handler receives "Orders" and may change it.
		/// </summary>
		string DevExpress.Data.IDataControllerRelationSupport.GetRelationDisplayName(string displayName, int controllerRow, int relationIndex) { 
			string caption = displayName;
			DevExpress.XtraGrid.Views.Base.BaseView view = null;
			// The out argument assigns caption, replacing the value copied from displayName on the
			// line above.
			if(view == null)
				view = GetLevelDefault(controllerRow, relationIndex, out caption);
			// A null view, or one whose ViewCaption is the empty string, leaves the caption from
			// GetLevelDefault in place.
			if(view != null && view.ViewCaption != "")
				caption = view.ViewCaption;
			return RaiseGetRelationDisplayCaption(
				new MasterRowGetRelationNameEventArgs(controllerRow, relationIndex, caption));
		}
		/// <summary>
		/// Reuses the isMasterRowEmptyEventArgs field and resets all three fields before raising,
		/// so no earlier row's values survive. The return value is IsEmpty after handlers run. If
		/// the controller passes true and a handler sets it to false, false is returned.
		/// </summary>
		bool DevExpress.Data.IDataControllerRelationSupport.IsMasterRowEmpty(bool isEmpty, int controllerRow, int relationIndex) {
			isMasterRowEmptyEventArgs.rowHandle = controllerRow;
			isMasterRowEmptyEventArgs.relationIndex = relationIndex;
			isMasterRowEmptyEventArgs.isEmpty = isEmpty;
			RaiseMasterRowEmpty(isMasterRowEmptyEventArgs);
			return isMasterRowEmptyEventArgs.IsEmpty;
		}
		/// <summary>
		/// Detail rows come from GetChildDataView; the controller receives that list as it stands.
		/// </summary>
		System.Collections.IList DevExpress.Data.IDataControllerRelationSupport.GetDetailList(int controllerRow, int relationIndex) {
			return GetChildDataView(controllerRow, relationIndex);
		}
		/// <summary>
		/// With no handler, the controller's count comes back unchanged. With one, the handler's
		/// RelationCount wins: a controller count of 2 that a handler sets to 0 returns 0.
		/// </summary>
		int DevExpress.Data.IDataControllerRelationSupport.GetRelationCount(int relationCount, int controllerRow) {
			MasterRowGetRelationCountEventHandler handler = (MasterRowGetRelationCountEventHandler)Events[masterRowGetRelationCount];
			if(handler != null) {
				MasterRowGetRelationCountEventArgs e = new MasterRowGetRelationCountEventArgs(controllerRow, relationCount);
				handler(this, e);
				relationCount = e.RelationCount;
			}
			return relationCount;
		}
		/// <summary>
		/// While updates are locked, nothing changes, not even the stored topRowIndex. Negative
		/// indexes are clamped, so -3 becomes 0. ViewInfo is updated and topRowIndex stored before
		/// the scroll bars are refreshed, so the refresh sees the new position.
		/// </summary>
		protected override void VisualClientUpdateRowIndexes(int newTopRowIndex) {
			if(IsLockUpdate) return;
			newTopRowIndex = System.Math.Max(0, newTopRowIndex);
			ViewInfo.UpdateRowIndexes(newTopRowIndex);
			topRowIndex = newTopRowIndex;
			VisualClientUpdateScrollBar();
		}
		/// <summary>
		/// For a view that is not the grid's DefaultView, this defers to VisualClientUpdateLayout,
		/// which also clears ViewInfo.IsReady. The default view, or a view with no GridControl,
		/// only has its layout marked dirty.
		/// </summary>
		protected override void VisualClientUpdateRows() {
			if(IsLockUpdate) return;
			if(GridControl != null && GridControl.DefaultView != this) {
				VisualClientUpdateLayout();
				return;
			}
			SetLayoutDirty();
		}
		/// <summary>
		/// Returns early when updates are locked, when ViewInfo is null, or when no GridControl is
		/// attached. Both remaining branches mark the layout dirty, but only views other than the
		/// DefaultView also clear ViewInfo.IsReady.
		/// </summary>
		protected override void VisualClientUpdateLayout() {
			if(IsLockUpdate || ViewInfo == null) return;
			if(GridControl == null) return;
			if(GridControl.DefaultView == this) {
				SetLayoutDirty();
				return;
			}
			SetLayoutDirty();
			ViewInfo.IsReady = false;
		}
		/// <summary>
		/// Skipped under lock like the other visual-client callbacks; otherwise it recalculates the
		/// scroll bars at once.
		/// </summary>
		protected override void VisualClientUpdateScrollBar() {
			if(IsLockUpdate) return;
			UpdateScrollBars();
		}		
		/// <summary>
		/// Marks the footer info dirty before invalidating, so the repaint that follows does not
		/// reuse the previous summary layout.
		/// </summary>
		protected override void VisualClientUpdateTotalSummary() {
			if(IsLockUpdate) return;
			ViewInfo.FooterInfo.SetDirty();
			InvalidateFooter();
		}
		protected override int VisualClientTopRowIndex { get { return TopRowIndex; }}
		/// <summary>
		/// One more than the number of row info entries, so 20 laid-out rows report a page of 21.
		/// </summary>
		protected override int VisualClientPageRowCount { get { return ViewInfo.RowsInfo.Count + 1; } }
		/// <summary>
		/// Returns GridControl, which is null while the view is not attached to a grid.
		/// </summary>
		System.Windows.Forms.Control DevExpress.Data.IDataControllerValidationSupport.BoundControl { get { return GridControl; } }
		/// <summary>
		/// For a top-positioned new item row, layout is synchronized first so the row exists when
		/// focus moves to it. The row edit begins only if FocusedRowHandle actually took the value
		/// -999998, because the setter may leave focus elsewhere. InitNewRow is raised in either
		/// case.
		/// </summary>
		void DevExpress.Data.IDataControllerValidationSupport.OnStartNewItemRow() {
			if(OptionsView.NewItemRowPosition == NewItemRowPosition.Top) LayoutChangedSynchronized();
			FocusedRowHandle = -999998;
			if(FocusedRowHandle == -999998) DataController.BeginCurrentRowEdit();
			RaiseInitNewRow(new InitNewRowEventArgs(-999998));
		}
		/// <summary>
		/// For a top-positioned new item row, layout is synchronized again, and if focus is still
		/// on -999998 it moves to the last visible row. That row handle is refreshed whatever the
		/// position.
		/// </summary>
		void DevExpress.Data.IDataControllerValidationSupport.OnEndNewItemRow() {
			if(OptionsView.NewItemRowPosition == NewItemRowPosition.Top) {
				LayoutChangedSynchronized();
				if(FocusedRowHandle == -999998) {
					 MoveLastVisible();
				}
			}
			RefreshRow(-999998);
		}
		/// <summary>
		/// Left empty: the grid takes no action when the controller begins editing the current row.
		/// </summary>
		void DevExpress.Data.IDataControllerValidationSupport.OnBeginCurrentRowEdit() {
		}
		/// <summary>
		/// Forwards the controller's handle and row object unchanged as a RowUpdated notification.
		/// </summary>
		void DevExpress.Data.IDataControllerValidationSupport.OnCurrentRowUpdated(DevExpress.Data.ControllerRowEventArgs e) {
			RaiseRowUpdated(new DevExpress.XtraGrid.Views.Base.RowObjectEventArgs(e.RowHandle, e.Row));
		}
		/// <summary>
		/// Only the focused row is validated here; for any other handle the method returns and the
		/// controller's verdict stands. Handlers start from the controller's Valid and ErrorText.
		/// If the row is still invalid afterwards, a WarningException carrying ErrorText is thrown
		/// back to the controller.
		/// </summary>
		void DevExpress.Data.IDataControllerValidationSupport.OnValidatingCurrentRow(DevExpress.Data.ValidateControllerRowEventArgs e) {
			if(e.RowHandle != FocusedRowHandle) return;
			DevExpress.XtraGrid.Views.Base.ValidateRowEventArgs args = new DevExpress.XtraGrid.Views.Base.ValidateRowEventArgs(FocusedRowHandle, e.Row);
			args.Valid = e.Valid;
			args.ErrorText = e.ErrorText;
			RaiseValidateRow(args);
			if(!args.Valid)
				throw new System.ComponentModel.WarningException(args.ErrorText);
		}
		/// <summary>
		/// Row posting errors go through the view's own OnPostRowException handling.
		/// </summary>
		void DevExpress.Data.IDataControllerValidationSupport.OnPostRowException(DevExpress.Data.ControllerRowExceptionEventArgs e) {
			OnPostRowException(e);
		}
		/// <summary>
		/// Cell posting errors are not handled here; the exception from the args is thrown back to
		/// the controller's caller.
		/// </summary>
		void DevExpress.Data.IDataControllerValidationSupport.OnPostCellException(DevExpress.Data.ControllerRowCellExceptionEventArgs e) {
			throw e.Exception;
		}
		/// <summary>
		/// Focus follows the controller's current row. The row is scrolled into view only once the
		/// view is initialized, so during initialization focus changes without scrolling.
		/// </summary>
		void DevExpress.Data.IDataControllerValidationSupport.OnCurrentControllerRowChanged() {
			FocusedRowHandle = DataController.CurrentControllerRow;
			if(!IsInitialized) return;
			MakeRowVisible(FocusedRowHandle, true);
		}
		/// <summary>
		/// Reacts only to ItemAdded when AutoFocusNewRow is on. NewIndex is used directly as a row
		/// handle, and focus moves only if IsValidRowHandle accepts it; every other change type is
		/// ignored.
		/// </summary>
		void DevExpress.Data.IDataControllerValidationSupport.OnControllerItemChanged(System.ComponentModel.ListChangedEventArgs e) {
			if(OptionsNavigation.AutoFocusNewRow && e.ListChangedType == System.ComponentModel.ListChangedType.ItemAdded) {
				if(IsValidRowHandle(e.NewIndex))
					FocusedRowHandle = e.NewIndex;
			}
		}
		/// <summary>
		/// The base styles are updated first, then border appearance is applied to each of the
		/// seven grid-specific appearances listed below.
		/// </summary>
		protected override void UpdateViewSpecificStyles() {
			base.UpdateViewSpecificStyles();
			UpdateBorderAppearance(Appearance.HeaderPanel);
			UpdateBorderAppearance(Appearance.FooterPanel);
			UpdateBorderAppearance(Appearance.GroupFooter);
			UpdateBorderAppearance(Appearance.GroupButton);
			UpdateBorderAppearance(Appearance.FilterCloseButton);
			UpdateBorderAppearance(Appearance.ColumnFilterButton);
			UpdateBorderAppearance(Appearance.ColumnFilterButtonActive);
		}
		int DevExpress.Accessibility.IAccessibleGrid.HeaderCount { get { return GetAccessibleHeaderCount(); } }
		/// <summary>
		/// Adds one row for the auto filter row and one for a top-positioned new item row. RowCount
		/// 10 with both shown gives 12. A new item row at any other position is not counted here.
		/// </summary>
		int DevExpress.Accessibility.IAccessibleGrid.RowCount { get { 
			int result = RowCount + (OptionsView.ShowAutoFilterRow ? 1 : 0);
			if(OptionsView.NewItemRowPosition == NewItemRowPosition.Top) 
				result ++;
			return result;
		} }
		/// <summary>
		/// The focused row handle is converted with RowHandle2AccessibleIndex, so the index matches
		/// the accessible row numbering rather than raw handles.
		/// </summary>
		int DevExpress.Accessibility.IAccessibleGrid.SelectedRow { get { return RowHandle2AccessibleIndex(FocusedRowHandle); } }
		/// <summary>
		/// Returns null while the horizontal scroll bar is hidden, so accessibility clients see no
		/// horizontal scroll bar rather than a hidden one.
		/// </summary>
		DevExpress.XtraEditors.ScrollBarBase DevExpress.Accessibility.IAccessibleGrid.HScroll { 
			get { 
				if(!ScrollInfo.HScrollVisible) return null;
				return ScrollInfo.HScroll;
			}
		}
	}
}
