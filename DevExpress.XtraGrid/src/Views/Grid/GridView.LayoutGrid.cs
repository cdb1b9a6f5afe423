/*
 * Handles grid view layout and scrolling, bringing rows and columns into view, posting editor
 * values, and expanding or collapsing master-detail and group rows. LayoutChanged recalculates the
 * layout and applies any top-row check that SetTopRowIndexDirty has requested. The scroll handlers
 * either follow the scrollbar live or commit only at EndScroll, depending on the ScrollStyle
 * flags. To expand a master row, SetMasterRowExpandedEx first picks a relation and has the
 * DataController expand it. CreateLevelDefault and ApplyLevelDefaults then build and bind the
 * detail view, after which it is zoomed or sized. The visualExpander counter marks expansions
 * started from the UI, which are the only ones CheckDetailVisibility scrolls for.
 */
using System;

namespace DevExpress.XtraGrid.Views.Grid {
	using System.ComponentModel;
	using System.Drawing;
	using System.Windows.Forms;
	using DevExpress.XtraGrid.Scrolling;
	using DevExpress.XtraGrid.Views.Base;
	using DevExpress.XtraGrid.Views.Grid.ViewInfo;
	using DevExpress.XtraGrid.Views.Base.ViewInfo;
	using DevExpress.XtraGrid.Views.Grid.Customization;
	using DevExpress.Utils;
	using DevExpress.XtraEditors;
	using DevExpress.Utils.Drawing;

	public partial class GridView : ColumnView, IGridDesignTime, DevExpress.Data.IDataControllerRelationSupport, DevExpress.Data.IDataControllerValidationSupport, DevExpress.Accessibility.IAccessibleGrid {
		#region ViewLayout
		/// <summary>
		/// When CalculateLayout returns false, nothing else runs. A pending top-row check is
		/// consumed once: the flag is cleared before TopRowIndex is reassigned, so each
		/// SetTopRowIndexDirty request is applied a single time.
		/// </summary>
		public override void LayoutChanged() {
			if(!CalculateLayout()) return;
			if(requireCheckTopRowIndex) {
				requireCheckTopRowIndex = false;
				TopRowIndex = CheckTopRowIndex(TopRowIndex);
			}
			if(CustomizationForm != null) {
				CustomizationForm.CheckAndUpdate();
			}
			base.LayoutChanged();
		}
		
		protected internal override void ClearMasterCache() {
			base.ClearMasterCache();
			calculatedRealViewHeight = -1;
		}

		/// <summary>
		/// Follows the ShouldSerializeX convention: ScrollStyle is persisted only when it differs
		/// from DefaultScrollStyle.
		/// </summary>
		internal bool ShouldSerializeScrollStyle() {
			return ScrollStyle != DefaultScrollStyle;
		}

		[DevExpress.Utils.Serializing.XtraSerializableProperty(), Category("Behavior"),
		Description("Gets or sets a value specifying the behavior of the view's scrollbars."),
		Editor(typeof(DevExpress.Utils.Editors.AttributesEditor), typeof(System.Drawing.Design.UITypeEditor))]
		public ScrollStyleFlags ScrollStyle {
			get { return scrollStyle; }
			// No relayout happens here. The scroll handlers read the flags on every event, so a
			// new value takes effect on the next scroll.
			set {
				if(ScrollStyle == value) return;
				scrollStyle = value;
			}
		}

		[DefaultValue(DrawFocusRectStyle.CellFocus), 
		DevExpress.Utils.Serializing.XtraSerializableProperty(),
		Description("Gets or sets a value specifying how the focus rectangle is painted."),
		Category("Appearance")]
		public DrawFocusRectStyle FocusRectStyle {
			get { return focusRectStyle; }
			set {
				if(FocusRectStyle == value) return;
				focusRectStyle = value;
				LayoutChanged();
			}
		}

		[Category("Behavior"), Description("Gets or sets the offset by which the view is scrolled horizontally when clicking scrollbar buttons."), 
		DevExpress.Utils.Serializing.XtraSerializableProperty(), DefaultValue(3)]
		public int HorzScrollStep {
			get { return horzScrollStep; }
			set {
				// The value is clamped to 1..100 before the comparison, so 0 becomes 1 and 250
				// becomes 100. A value that clamps to the current step causes no relayout.
				if(value < 1) value = 1;
				if(value > 100) value = 100;
				if(HorzScrollStep == value) return;
				horzScrollStep = value;
				LayoutChanged();
			}
		}

		protected void OnHorzScroll(object sender, ScrollEventArgs e) {
			// This handler serves non-live mode only; OnHScroll serves live mode. Intermediate
			// events are ignored, and only EndScroll commits the position.
			if((ScrollStyle & ScrollStyleFlags.LiveHorzScroll) != 0) return;
			ScrollEventType eventType = e.Type;
			if(eventType == ScrollEventType.EndScroll) {
				LeftCoord = fScrollInfo.HScrollPosition;
			}
		}

		/// <summary>
		/// Builds the hint shown while dragging the vertical bar. Group rows show their display
		/// text. Data rows show the VertScrollTipFieldName column's text, or the row handle number
		/// when that field is not a column. For an invalid handle, the data row count is shown
		/// instead.
		/// </summary>
		protected virtual string GetVertScrollTip(int visibleIndex) {
			int rowHandle = GetVisibleRowHandle(visibleIndex);
			string text = String.Empty;
			if(IsGroupRow(rowHandle)) {
				text = "Group: " + GetGroupRowDisplayText(rowHandle);
			}
			else {
				int colIndex = DataController.Columns.GetColumnIndex(VertScrollTipFieldName);
				string val = String.Empty;
				if(colIndex != -1) {
					val = DataController.GetRowDisplayText(rowHandle, colIndex);
				}
				else { 
					val = rowHandle.ToString();
					if(rowHandle == InvalidRowHandle) {
						if(DataRowCount == 0)
							text = "";
						else 
							val = DataRowCount.ToString();
					}
				}
				text = "DataRow: " + val;
			}
			return text;
		}

		protected bool IsScrolling { 
			get { return _isScrolling; }
			set {
				if(IsScrolling == value) return;
				_isScrolling = value;
			}
		}

		protected virtual void OnVertScroll(object sender, ScrollEventArgs e) {
			// In non-live mode, every event during a drag sets IsScrolling and shows the hint at
			// the scrollbar's screen origin. EndScroll clears the flag, applies the bar position
			// to TopRowIndex, and then hides the hint.
			if((ScrollStyle & ScrollStyleFlags.LiveVertScroll) != 0) return;
			ScrollEventType eventType = e.Type;
			if(eventType == ScrollEventType.EndScroll) {
				IsScrolling = false;
				TopRowIndex = fScrollInfo.VScrollPosition;
				HideHint();
			}			
			else {
				IsScrolling = true;
				ShowHint(ScrollInfo.VScroll.PointToScreen(Point.Empty), ToolTipLocation.RightBottom);
			}
		}

		protected virtual void OnHScroll(object sender, EventArgs e) {
			// In live mode, LeftCoord follows each change. If setting it throws HideException, the
			// bar is recalculated from the view's current state. End is in finally so every Begin
			// stays paired.
			if((ScrollStyle & ScrollStyleFlags.LiveHorzScroll) == 0) return;
			try {
				GridControl.EditorHelper.BeginAllowHideException();
				LeftCoord = fScrollInfo.HScrollPosition;
			} catch(HideException) {
				UpdateHScrollBar();
			} finally {
				GridControl.EditorHelper.EndAllowHideException();
			}
		}

		private void OnVScroll(object sender, EventArgs e) {
			if((ScrollStyle & ScrollStyleFlags.LiveVertScroll) == 0) return;
			try {
				GridControl.EditorHelper.BeginAllowHideException();
				TopRowIndex = fScrollInfo.VScrollPosition;
			} catch(HideException) {
				UpdateVScrollBar();
			} finally {
				GridControl.EditorHelper.EndAllowHideException();
			}
		}

		/// <summary>
		/// The scroll range is the total column width plus the separator lines. For example, 800 of
		/// columns with FixedLineWidth 2 and both fixed sides gives 800 + 2 + 1 = 803.
		/// </summary>
		protected virtual int CalcHScrollRange() {
			int result = this.ViewInfo.ViewRects.ColumnTotalWidth;
			if(this.ViewInfo.HasFixedLeft) result +=  FixedLineWidth;
			if(this.ViewInfo.HasFixedRight) result += FixedLineWidth - 1;
			return result;
		}

		private void UpdateHScrollBar() {
			// When the bar is hidden, its previous args are left as they are. The page size is the
			// column panel width capped at Maximum: a Maximum of 803 with a panel of 500 gives
			// LargeChange 500, which is enabled unless ColumnAutoWidth is on. Args equal to the
			// current ones are not reassigned.
			fScrollInfo.HScrollVisible = IsVisible && (this.ViewInfo.HScrollBarPresence == ScrollBarPresence.Visible);
			if(fScrollInfo.HScrollVisible) {
				ScrollArgs e = new ScrollArgs();
				e.Maximum = CalcHScrollRange();
				e.Value = this.LeftCoord;
				e.SmallChange = HorzScrollStep;
				if(this.ViewInfo.ViewRects.ColumnPanelWidth > 0)
					e.LargeChange = Math.Min(this.ViewInfo.ViewRects.ColumnPanelWidth, e.Maximum);
				else 
					e.LargeChange = 0;
				e.Enabled = (e.Maximum > e.LargeChange) && (!OptionsView.ColumnAutoWidth);
				e.Check();
				ScrollArgs prev = fScrollInfo.HScrollArgs;
				if(e.IsEquals(prev))
					return;
				fScrollInfo.HScrollArgs = e;
			}
		}

		protected virtual void UpdateScrollBars() {
			// The client rectangle is set first so both bar updates use the current scroll area.
			// UpdateScrollRects runs last, once each bar's visibility is known.
			fScrollInfo.ClientRect = this.ViewInfo.ViewRects.Scroll;
			UpdateVScrollBar();
			UpdateHScrollBar();
			fScrollInfo.UpdateScrollRects();
		}
		#endregion

		public virtual void MakeColumnVisible(DevExpress.XtraGrid.Columns.GridColumn column) {
			// Hidden columns, auto-width mode and fixed columns return at once, since fixed bands
			// do not scroll. Otherwise LeftCoord moves only as far as needed to show the column.
			if(column.VisibleIndex < 0) return;
			if(OptionsView.ColumnAutoWidth) return;
			DevExpress.XtraGrid.Drawing.GridColumnInfoArgs indColInfo = this.ViewInfo.ColumnsInfo[column];
			if(indColInfo != null) {
				if(this.ViewInfo.IsFixedLeftPaint(indColInfo)) return;
				if(this.ViewInfo.IsFixedRightPaint(indColInfo)) return;
			}
			if(column.Fixed != DevExpress.XtraGrid.Columns.FixedStyle.None) return;
			int cellLeft = this.ViewInfo.GetColumnLeftCoord(column);
			int fixedShift = 0;
			if(this.ViewInfo.HasFixedLeft) {
				fixedShift = this.ViewInfo.ViewRects.FixedLeft.Right - this.ViewInfo.ViewRects.IndicatorWidth;
				// Converts the column's left edge to scroll coordinates. With FixedLeft.Right 150,
				// IndicatorWidth 20 and FixedLineWidth 2, fixedShift is 130, so a left of 400
				// becomes 400 - 128 = 272.
				cellLeft -= fixedShift - FixedLineWidth;
			} else {
				fixedShift = this.ViewInfo.ViewRects.Rows.Left;
			}
			int cellRight = cellLeft + column.VisibleWidth;
			if(cellLeft < LeftCoord) {
				LeftCoord = cellLeft;
				return;
			}		
			// viewWidth is the width of the scrollable area. With a right fixed band, that area
			// ends at the band's left edge minus its separator.
			int viewWidth = this.ViewInfo.ViewRects.Rows.Right - fixedShift - this.ViewInfo.ViewRects.IndicatorWidth - 1;
			if(this.ViewInfo.HasFixedRight) {
				viewWidth = this.ViewInfo.ViewRects.FixedRight.Left - FixedLineWidth- this.ViewInfo.ViewRects.IndicatorWidth - fixedShift;
			}
			// A column wider than the viewport is left-aligned; otherwise its right edge is
			// aligned. For example, cellLeft 272, width 100 and viewWidth 300 give LeftCoord 72,
			// so 372 = 72 + 300.
			if(cellRight > LeftCoord + viewWidth) {
				if(cellRight - cellLeft >= viewWidth) {
					LeftCoord = cellLeft;
					return;
				}
				LeftCoord = cellLeft - viewWidth + column.VisibleWidth;
			}
		}

		public void MakeRowVisible(int rowHandle, bool invalidate) { MakeRowVisibleCore(rowHandle, invalidate); }
		protected override void MakeRowVisibleCore(int rowHandle, bool invalidate) {
			// When unlocked and initialized, a fully visible row returns, or is only invalidated
			// if requested. A partial row is scrolled by single rows. Hidden rows, and every row
			// while locked or uninitialized, go to DataController.MakeRowVisible. A top-row change
			// follows only when unlocked and initialized.
			if(rowHandle == InvalidRowHandle) return;
			bool initialized = IsInitialized && this.ViewInfo.IsReady;
			RowVisibleState state = IsRowVisible(rowHandle);
			if(fLockUpdate == 0) {
				if(initialized) {
					if(state == RowVisibleState.Visible && !invalidate) {
						return;
					} else
						if(state == RowVisibleState.Visible) {
						InvalidateRow(rowHandle);
						return;
					} else {
						if(state == RowVisibleState.Partially) {
							// Each pass moves the top row down by one. The loop repeats while the
							// row is partially visible and stops once the top index can no longer
							// advance; the trailing return then ends the method.
							while(IsRowVisible(rowHandle) == RowVisibleState.Partially) {
								int prevTopRowIndex = this.TopRowIndex;
								InternalSetTopRowIndex(this.TopRowIndex + 1);
								if(TopRowIndex == prevTopRowIndex) break;
							}
							return;
						}
					}
				}
			}
			this.DataController.MakeRowVisible(rowHandle);
			if(fLockUpdate > 0 || !initialized) return;
			// A visible index of -1 leaves TopRowIndex unchanged.
			int visibleIndex = GetVisibleIndex(rowHandle);
			if(visibleIndex != -1)
				TopRowIndex = CheckTopRowIndex(visibleIndex);
		}

		public override bool PostEditor() {
			// postingEditorValue makes a call that arrives during a post return true without
			// posting again. The result is false only when ValidateEditor fails; having nothing to
			// post also returns true.
			if(postingEditorValue != 0) return true;
			try {
				postingEditorValue ++;
				// A return inside try still runs the finally block, so the counter is always
				// decremented.
				if(ActiveEditor == null || !EditingValueModified || fEditingCell == null) return true;
				if(!ValidateEditor()) return false;
				// The editor value is converted for the edited column before it is written to the
				// edited cell's row.
				object val = ExtractEditingValue(fEditingCell.ColumnInfo.Column, EditingValue);
				SetRowCellValueCore(this.fEditingCell.RowHandle, this.fEditingCell.ColumnInfo.Column, val, true);
			}
			finally {
				postingEditorValue --;
			}
			return true;
		}

		/// <summary>
		/// The template comes from the level node's child for the relation name. A
		/// MasterRowGetLevelDefaultView handler can replace it, including with null.
		/// </summary>
		protected virtual BaseView GetLevelDefault(int rowHandle , int relationIndex, out string levelName) {
			levelName = GetRelationName(rowHandle, relationIndex);
			GridLevelNode node = GetLevelNode();
			BaseView result = node != null ? node.GetChildTemplate(levelName) : null;
			MasterRowGetLevelDefaultViewEventHandler handler = (MasterRowGetLevelDefaultViewEventHandler)Events[masterRowGetLevelDefaultView];
			if(handler != null) {
				MasterRowGetLevelDefaultViewEventArgs ee = new MasterRowGetLevelDefaultViewEventArgs(rowHandle, relationIndex, result);
				handler(this, ee);
				result = ee.DefaultView;
			}
			return result;
		}

		protected internal override System.Collections.IList GetChildDataView(int rowHandle, int relationIndex) {
			System.Collections.IList result = base.GetChildDataView(rowHandle, relationIndex);
			// A MasterRowGetChildList handler may substitute the list returned by the base class.
			MasterRowGetChildListEventHandler handler = (MasterRowGetChildListEventHandler)Events[masterRowGetChildList];
			if(handler != null) {
				MasterRowGetChildListEventArgs ee = new MasterRowGetChildListEventArgs(rowHandle, relationIndex, result);
				handler(this, ee);
				result = ee.ChildList;
			}
			return result;
		}
		
		public virtual int GetRelationIndex(int rowHandle, string relationName) {
			return DataController.GetRelationIndex(rowHandle, relationName);
		}

		public virtual string GetRelationName(int rowHandle, int relationIndex) {
			return DataController.GetRelationName(rowHandle, relationIndex);
		}

		public virtual string GetRelationDisplayName(int rowHandle, int relationIndex) {
			return DataController.GetRelationDisplayName(rowHandle, relationIndex);
		}
		
		public virtual int GetRelationCount(int rowHandle) {
			// With no DataController there are 0 relations, so the index checks in the expand and
			// collapse methods reject every non-negative relation index.
			if(this.DataController == null) return 0;
			return DataController.GetRelationCount(rowHandle);
		}

		protected internal virtual BaseView CreateLevelDefault(int rowHandle, int relationIndex, 
			out BaseView defaultView, out string levelName) {
			// With no template, this view is copied with assign false and reported as defaultView.
			// ApplyLevelDefaults detects that case. The new view's update is ended in finally even
			// if Assign throws.
			levelName = string.Empty;
			defaultView = null;
			defaultView = GetLevelDefault(rowHandle, relationIndex, out levelName);
			BaseView res;
			bool assign = true;
			if(defaultView != null) {
				res = defaultView.CreateInstance();
			} else {
				res = this.CreateInstance();
			}
			if(defaultView == null) {
				defaultView = this;
				assign = false;
			}
			res.BeginUpdate();
			try {
				res.Assign(defaultView, assign);
			}
			finally {
				res.CancelUpdate();
			}
			return res;
		}

		protected internal override void ApplyLevelDefaults(BaseView newGV, BaseView defaultView, DevExpress.Data.Details.DetailInfo di, string levelName) {
			base.ApplyLevelDefaults(newGV, defaultView, di, levelName);
			// The detail list is bound through the GridControl's BindingContext. A copy of this
			// view has its columns cleared and its group panel hidden, so columns are repopulated
			// from the detail list. The view is then reloaded and its tabs refreshed.
			newGV.DataController.SetDataSource(this.GridControl.BindingContext, di.DetailList, null);
			if(defaultView == this) {
				GridView gv = newGV as GridView;
				gv.Columns.Clear();
				gv.OptionsView.ShowGroupPanel = false;
			}
			if(newGV is ColumnView) {
				ColumnView cv = newGV as ColumnView;
				if(cv.Columns.Count == 0) {
					cv.PopulateColumns();
				}
			}
			if(newGV != null) newGV.Reload();
			if(newGV.TabControl != null) {
				newGV.TabControl.Populate();
			}
		}

		public void CollapseMasterRow(int rowHandle) {
			CollapseMasterRow(rowHandle, -1);
		}

		/// <summary>
		/// Checks run in order: index range, master row, current expansion, then the CanCollapse
		/// query. Index -1 collapses the row's detail regardless of relation. A specific index also
		/// refreshes the active detail view. The collapsed event is raised after EndUpdateCore.
		/// </summary>
		public void CollapseMasterRow(int rowHandle, int relationIndex) {
			if(this.DataController == null) return;
			if(relationIndex >= GetRelationCount(rowHandle)) return;
			if(!IsMasterRow(rowHandle)) return;
			HideDetailTip();
			bool expanded = GetMasterRowExpandedEx(rowHandle, relationIndex);
			if(!expanded) return;
			if(!CanCollapseMasterRowEx(rowHandle, relationIndex)) return;
			BeginUpdate();
			try {
				if(relationIndex == -1)
					DataController.CollapseDetailRow(rowHandle);
				else {
					DataController.CollapseDetailRow(rowHandle, relationIndex);
					UpdateActiveDetailView(rowHandle);
				}
			} finally {
				EndUpdateCore(true);
			}
			RaiseMasterRowCollapsed(rowHandle, relationIndex);
		}

		protected void UpdateActiveDetailView(int rowHandle) {
			// Refreshes the detail's tabs, then zooms it when auto zoom and zoom are both enabled
			// and either the view allows zoom or its X equals the checked value.
			BaseView view = GetVisibleDetailView(rowHandle);
			if(view != null) {
				if(view.TabControl != null)
					view.TabControl.Populate();
				if(OptionsDetail.AutoZoomDetail && OptionsDetail.AllowZoomDetail) {
					if(view.IsAllowZoomDetail || view.ViewRect.X == -10000) {
						view.ZoomView(this);
					}
				}
			}
		}
		internal int CalcDefaultRelationIndex(int rowHandle) {
			// DefaultRelationIndex is clamped to the last listed detail: an index of 3 with 2
			// details picks details[1]. With no details, relation 0 is returned.
			GridDetailInfo[] details = GetDetailInfo(rowHandle, true);
			if(details == null || details.Length == 0) return 0;
			GridDetailInfo info = details[Math.Min(this.DefaultRelationIndex, details.Length - 1)];
			return info.RelationIndex;
		}
		internal GridDetailInfo[] GetDetailInfo(int rowHandle, bool shortInfo) {
			// Returns null when master view mode is off, there is no GridControl, or the list ends
			// up empty. With ShowOnlyPredefinedDetails, only relations that have level nodes are
			// listed, in node order, and indexes below -1 are skipped. Otherwise every relation is
			// listed, and shortInfo uses the name as the display text.
			if(!OptionsDetail.EnableMasterViewMode || this.GridControl == null) return null;
			GridLevelNode node = GetLevelNode();
			if(this.GridControl.ShowOnlyPredefinedDetails) {
				if(node == null || !node.HasChildren) return null;
			}
			System.Collections.ArrayList list = new System.Collections.ArrayList();
			if(this.GridControl.ShowOnlyPredefinedDetails) {
				foreach(GridLevelNode nd in node.Nodes) {
					int ri = GetRelationIndex(rowHandle, nd.RelationName);
					if(ri < -1) continue;
					list.Add(new GridDetailInfo(ri, nd.RelationName,
						GetRelationDisplayName(rowHandle,ri)));
				}
			} else {
				int rCount = GetRelationCount(rowHandle);
				for(int i=0;i < rCount; i++) {
					string rName = GetRelationName(rowHandle, i);
					list.Add(new GridDetailInfo(i, rName, shortInfo ? rName : GetRelationDisplayName(rowHandle, i)));
				}
			}
			if(list.Count == 0) return null;
			return list.ToArray(typeof(GridDetailInfo)) as GridDetailInfo[];
		}

		public void ExpandMasterRow(int rowHandle, string relationName) {
			SetMasterRowExpanded(rowHandle, relationName, true);
		}

		public void ExpandMasterRow(int rowHandle) {
			ExpandMasterRow(rowHandle, -1);
		}

		public void ExpandMasterRow(int rowHandle, int relationIndex) {
			SetMasterRowExpandedEx(rowHandle, relationIndex, true);
		}

		public void CollapseMasterRow(int rowHandle, string relationName) {
			SetMasterRowExpanded(rowHandle, relationName, false);
		}

		public void SetMasterRowExpanded(int rowHandle, string relationName, bool expand) {
			int relationIndex = GetRelationIndex(rowHandle, relationName);
			// Indexes below -1 end the call. -1 passes through and is treated as the default
			// relation.
			if (relationIndex < -1)
				return;
			SetMasterRowExpandedEx(rowHandle, relationIndex, expand);
		}

		public void SetMasterRowExpanded(int rowHandle, bool expand) {
			SetMasterRowExpandedEx(rowHandle, -1, expand);
		}


		public void SetMasterRowExpandedEx(int rowHandle, int relationIndex, bool expand) {
			CheckLoaded();
			// New item rows never expand. Collapsing is routed to CollapseMasterRow. Before
			// expanding, the tip is hidden, the editor closed and the current row updated.
			if(IsNewItemRow(rowHandle)) return;
			if(!expand) {
				CollapseMasterRow(rowHandle, relationIndex);
				return;
			}
			if(this.DataController == null) return;
			if (relationIndex >= GetRelationCount(rowHandle))
				return;
			if(!IsMasterRow(rowHandle)) return;
			HideDetailTip();
			CloseEditor();
			UpdateCurrentRow();
			bool isNewView = false;
			bool oldHasFocus = false;
			if(relationIndex == -1) {
				if(GetMasterRowExpanded(rowHandle) == expand)
					return;
			} else {
				// The row is already expanded with this relation, so if a different detail is the
				// one shown, the shown detail switches to this relation. The old view's editor is
				// closed and its row posted, and a failed post aborts. The old view's rectangle is
				// reset, and synchronization is suspended until the finally block.
				if(GetMasterRowExpandedEx(rowHandle, relationIndex) == expand) {
					DevExpress.Data.Details.MasterRowInfo mri = DataController.GetRowDetailInfo(rowHandle);
					if(mri == null) return;
					DevExpress.Data.Details.DetailInfo detail = mri.FindDetail(-1);
					if(detail == null || detail.RelationIndex == relationIndex) return;
					if(!CanExpandMasterRowEx(rowHandle, relationIndex)) return;
					BeginUpdate();
					try {
						this.AllowSynchronization = false;
						BaseView dgv = GetVisibleDetailView(rowHandle);
						if(dgv != null) {
							oldHasFocus = this.GridControl != null && this.GridControl.FocusedView == dgv;
							dgv.CloseEditor();
							if(!dgv.UpdateCurrentRow()) return;
							dgv.InternalSetViewRectCore(new Rectangle(DevExpress.XtraGrid.Views.Base.ViewInfo.BaseViewInfo.EmptyPoint, dgv.ViewRect.Size));
						}
						mri.MakeDetailVisible(relationIndex);
						UpdateActiveDetailView(rowHandle);
						if(OptionsDetail.SmartDetailExpand) {
							Size detailSize = ViewInfo.CalcDetailRowSize(rowHandle);
							CheckDetailVisibility(rowHandle, detailSize);
						}
					} finally {
						EndUpdateCore(true);
						this.AllowSynchronization = true;
					}
					// Focus moves to the newly shown detail only if the previous detail had it.
					if(oldHasFocus) this.GridControl.FocusedView = GetVisibleDetailView(rowHandle);
					RaiseMasterRowExpanded(rowHandle, relationIndex);
					
					return;
				}
				// expand some children
				if(expand && GetMasterRowExpanded(rowHandle)) isNewView = true;
			}
			// The default relation comes from DefaultRelationIndex. If CanExpandMasterRowEx
			// rejects it, the first allowed index is used; if none is allowed, the check below
			// returns.
			if(relationIndex == -1) {
				relationIndex = CalcDefaultRelationIndex(rowHandle);
				if(!CanExpandMasterRowEx(rowHandle, relationIndex)) {
					int rCount = GetRelationCount(rowHandle);
					for(int i = 0; i < rCount; i ++){
						if(CanExpandMasterRowEx(rowHandle, i)) {
							relationIndex = i;
							break;
						}
					}
				}
				
			}
			if(!CanExpandMasterRowEx(rowHandle, relationIndex)) {
				return;
			}
			DevExpress.Data.Details.DetailInfo di = null;
			BaseView res = null;
			try {
				// The row is already expanded with another relation. The old detail is closed and
				// posted, and BeginUpdate here pairs with CancelUpdate in the finally block.
				if(isNewView) {
					BeginUpdate();
					BaseView oldDv = GetVisibleDetailView(rowHandle);
					if(oldDv != null) {
						oldDv.CloseEditor();
						if(!oldDv.UpdateCurrentRow()) return;
						oldDv.InternalSetViewRectCore(new Rectangle(DevExpress.XtraGrid.Views.Base.ViewInfo.BaseViewInfo.EmptyPoint, oldDv.ViewRect.Size));
						oldHasFocus = this.GridControl != null && oldDv == this.GridControl.FocusedView;
					}
				}
				if(OptionsDetail.AllowOnlyOneMasterRowExpanded) {
					CollapseAllDetails();
				}
				// A null DetailInfo aborts, but the finally block still runs.
				di = DataController.ExpandDetailRow(rowHandle, relationIndex);
				if(di == null) return;
				BaseView defaultView;
				string levelName;
				res = CreateLevelDefault(rowHandle, relationIndex, out defaultView, out levelName);
				res.BeginUpdate();
				di.DetailOwner= res;
				di.MasterRow.MakeDetailVisible(di);
				// When there is no detail list, the row is collapsed and the new view disposed.
				// Otherwise defaults are applied, and the view is registered with the grid control
				// and notified.
				if(di.DetailList == null) {
					DataController.CollapseDetailRow(rowHandle);
					res.Dispose();
					res = null;
				} else {
					ApplyLevelDefaults(res, defaultView, di, levelName);
					this.GridControl.RegisterView(res);
					res.OnDetailInitialized();
				}
				if(res == null) DataController.CollapseDetailRow(rowHandle);
			} finally {
				if(isNewView) {
					CancelUpdate();
				}
				if(res != null) {
					res.CancelUpdate();
					// The detail is either zoomed, or sized to CalcDetailRowSize with scrolling
					// checked. Synchronization is off during that check, and the DefaultView's
					// previous flag is restored afterwards.
					if(OptionsDetail.AutoZoomDetail && OptionsDetail.AllowZoomDetail && res.IsAllowZoomDetail) {
						res.ZoomView();
					} else {
						Size detailSize = ViewInfo.CalcDetailRowSize(rowHandle);
						res.InternalSetViewRectCore(new Rectangle(DevExpress.XtraGrid.Views.Base.ViewInfo.BaseViewInfo.EmptyPoint, detailSize));
						BaseView dv = GridControl.DefaultView;
						bool prevAllowSync = dv.AllowSynchronization; 
						this.AllowSynchronization = false;
						try {
							try {
								BeginUpdate();
								if(OptionsDetail.SmartDetailExpand) {
									CheckDetailVisibility(rowHandle, detailSize);
								}
							} finally {
								EndUpdateCore(true);
							}
						} finally {
							AllowSynchronization = true;
							dv.AllowSynchronization = prevAllowSync;
						}
					}
					res.AllowSynchronization = true;
				} else {
					// When no detail view was created, only a synchronized relayout is done.
					LayoutChangedSynchronized();
				}
			}
			if(res != null && oldHasFocus && this.GridControl != null) GridControl.FocusedView = res;
			RaiseMasterRowExpanded(rowHandle, relationIndex);
		}

		protected internal void VisualSetMasterRowExpandedEx(int rowHandle, int relationIndex, bool expand) {
			// A specific relation must appear among the listed details; -1 needs at least one
			// listed detail. The counter marks the expansion as coming from the UI, which enables
			// CheckDetailVisibility.
			GridDetailInfo[] details = GetDetailInfo(rowHandle, true);
			if(details == null || details.Length == 0) return;
			if(relationIndex != -1) {
				bool visible = false;
				foreach(GridDetailInfo info in details) {
					if(info.RelationIndex == relationIndex) {
						visible = true;
						break;
					}
				}
				if(!visible) return;
			}
			try {
				visualExpander ++;
				SetMasterRowExpandedEx(rowHandle, relationIndex, expand);
			}
			finally {
				visualExpander --;
			}
		}

		protected virtual void CheckDetailVisibility(int rowHandle, Size detailSize) {
			// Acts only for UI-driven expansion. Nested views other than the DefaultView, hidden
			// rows and rows already at the top are skipped.
			if(visualExpander == 0) return;
			if(this.ParentView != null && this != this.GridControl.DefaultView) return;
			RowVisibleState rv = IsRowVisible(rowHandle);
			if(rv == RowVisibleState.Hidden) return;
			GridRowInfo ri = ViewInfo.GetGridRowInfo(rowHandle);
			if(ri == null) return;
			int vi = GetVisibleIndex(rowHandle);
			if(TopRowIndex == vi) return;
			Rectangle r = ViewInfo.ViewRects.Rows;
			// h is the vertical overflow of the row plus its detail. With rows bottom 500, row
			// bottom 400 and detail 250, h = -150.
			int h = r.Bottom - (ri.Bounds.Bottom + detailSize.Height);
			if(h >= 0) return;
			int newTopIndex = ri.VisibleIndex;
			int rowsCount = this.ViewInfo.RowsInfo.IndexOf(ri);
			// Adds row heights from the top until the overflow is absorbed. For 60-high rows, h
			// goes -90, -30, 30 at i = 2, so RowsInfo[3] becomes the top row. If nothing absorbs
			// it, the row itself becomes the top row.
			for(int i = 0; i < rowsCount; i ++) {
				GridRowInfo r1 = this.ViewInfo.RowsInfo[i];
				h += r1.Bounds.Height;
				if(h >= 0) {
					if(i + 1 >=this.ViewInfo.RowsInfo.Count) {
						break;
					}
					newTopIndex = ViewInfo.RowsInfo[i + 1].VisibleIndex;
					break;
				}
			}
			TopRowIndex = newTopIndex;
		}

		public void CollapseGroupRow(int rowHandle) {
			CollapseGroupRow(rowHandle, false);
		}

		public void CollapseGroupRow(int rowHandle, bool recursive) {
			SetRowExpanded(rowHandle, false, recursive);
		}

		public void ExpandGroupRow(int rowHandle) {
			ExpandGroupRow(rowHandle, false);
		}

		public void ExpandGroupRow(int rowHandle, bool recursive) {
			SetRowExpanded(rowHandle, true, recursive);
		}

		public void SetRowExpanded(int rowHandle, bool expanded, bool recursive) {
			// Only group rows are handled, and the Expanding or Collapsing handler can cancel the
			// change. Afterwards the top row index is marked dirty so the next LayoutChanged
			// clamps it.
			CheckLoaded();
			if(!IsGroupRow(rowHandle)) return;
			if(expanded) {
				if(!RaiseGroupRowExpanding(rowHandle)) return;
				DataController.ExpandRow(rowHandle, recursive);
				RaiseGroupRowExpanded(rowHandle);
			} else {
				if(!RaiseGroupRowCollapsing(rowHandle)) return;
				DataController.CollapseRow(rowHandle, recursive);
				RaiseGroupRowCollapsed(rowHandle);
			}
			UpdateNavigator();
			SetTopRowIndexDirty();
			LayoutChangedSynchronized();
		}

		protected internal override void SetTopRowIndexDirty() {
			this.requireCheckTopRowIndex = true;
		}

		public void SetRowExpanded(int rowHandle, bool expanded) {
			// Unlike the three-argument overload, this one skips rows already in the requested
			// state, so no events are raised for them.
			if(GetRowExpanded(rowHandle) == expanded) return;
			SetRowExpanded(rowHandle, expanded, false);
		}

		public override void ShowEditor() {
			// Runs only in the default state for an editable column. The column is scrolled into
			// view first and the view is focused. If there is no cell info, no editor opens.
			if(!IsDefaultState) return;
			if(!GetCanShowEditor(this.FocusedColumn)) return;
			MakeColumnVisible(this.FocusedColumn);
			this.GridControl.FocusedView = this;
			GridCellInfo cell = this.ViewInfo.GetGridCellInfo(FocusedRowHandle, FocusedColumn.AbsoluteIndex);
			if(cell == null) return;
			ActivateEditor(cell);
		}

		public void UpdateColumnsCustomization() {
			if(this.CustomizationForm != null)
				CustomizationForm.UpdateListBox();
		}
	}
}
