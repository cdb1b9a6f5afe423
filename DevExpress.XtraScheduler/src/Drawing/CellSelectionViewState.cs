/*
 * Mouse-driven selection states. Dragging over time cells or the days-view all-day header extends
 * the selection; crossing between those two areas swaps the state, and mouse-up returns to Normal.
 * Double-clicking either area creates a new appointment. The days-view variant scrolls vertically
 * on a timer while the mouse sits on the first or last visible row.
 */
using System;
using System.Windows.Forms;
using DevExpress.XtraEditors;
using DevExpress.Data;
namespace DevExpress.XtraScheduler.Drawing {
	#region SelectionViewState
	public abstract class SelectionViewState : SchedulerViewStateBase {
		public SelectionViewState(InputHandler handler)
			: base(handler) {
		}
		public override void HandleMouseUp(MouseEventArgs e) {
			ChangeState(SchedulerViewStateType.Normal);
		}
		protected void ChangeSelection(SelectableIntervalViewInfo vi) {
			ChangeSelection(vi, Type);
		}
	}
	#endregion
	#region CellSelectionViewState
	public class CellSelectionViewState : SelectionViewState {
		public CellSelectionViewState(InputHandler handler)
			: base(handler) {
		}
		public override sealed SchedulerViewStateType Type { get { return SchedulerViewStateType.CellSelection; } }
		public override void HandleMouseMove(MouseEventArgs e) {
			SchedulerHitInfo info = CalcHitInfo(e);
			if (info.HitTest == SchedulerHitTest.DaysViewDataHeader) {
				// Entering the header switches to column selection. ShouldSelectCells is cleared
				// first, and ColumnSelectionState sets it again when the mouse returns to cells.
				Handler.Data.ShouldSelectCells = false;
				ChangeStateToSelection(SchedulerViewStateType.ColumnSelection, info.ViewInfo);
			}
			else if (info.HitTest == SchedulerHitTest.Cell) {
				ChangeSelection(info.ViewInfo);
			}
		}
		public override void HandleMouseDoubleClick(MouseEventArgs e) {
			SchedulerHitInfo info = CalcHitInfo(e);
			if (info.HitTest == SchedulerHitTest.DaysViewDataHeader || info.HitTest == SchedulerHitTest.Cell)
				this.SchedulerControl.CreateNewAppointment();
		}
	}
	#endregion
	#region DaysViewCellSelectionViewState
	public class DaysViewCellSelectionViewState : CellSelectionViewState {
		System.Windows.Forms.Timer timer;
		bool scrollUp;
		bool scrollDown;
		DevExpress.XtraEditors.VScrollBar vScrollBar;
		/// <summary>
		/// The mouse position that started the scrolling. Each tick replays it, and it is used to
		/// require that the mouse keeps moving in the scroll direction.
		/// </summary>
		MouseEventArgs mouseEventArgs;
		public DaysViewCellSelectionViewState(InputHandler handler)
			: base(handler) {
			this.vScrollBar = this.SchedulerControl.VScrollBar;
		}
		#region Dispose
		/// <summary>
		/// Leaving the state stops the timer and calls ChangeEditing(false).
		/// </summary>
		public override void Dispose() {
			DeleteTimer();
			Handler.ChangeEditing(false);
		}
		#endregion
		/// <summary>
		/// Ticks every 100 ms; calling it while the timer runs does nothing.
		/// </summary>
		public void RunTimer() {
			if (timer == null) {
				this.timer = new System.Windows.Forms.Timer();
				this.timer.Interval = 100;
				this.timer.Tick += new EventHandler(OnTimerTick);
				this.timer.Enabled = true;
			}
		}
		public void DeleteTimer() {
			if (this.timer != null) {
				this.timer.Enabled = false;
				this.timer.Tick -= new EventHandler(OnTimerTick);
				timer.Dispose();
				timer = null;
			}
		}
		/// <summary>
		/// Each tick scrolls one step and replays the stored mouse move so the selection reaches
		/// the newly visible row.
		/// </summary>
		void OnTimerTick(object sender, EventArgs e) {
			if (scrollUp)
				vScrollBar.Value--;
			if (scrollDown)
				vScrollBar.Value++;
			View.OnMouseMove(mouseEventArgs);
		}
		public override void HandleMouseMove(MouseEventArgs e) {
			base.HandleMouseMove(e);
			SchedulerHitInfo info = CalcHitInfo(e);
			DayViewCell dayViewCell = info.ViewInfo as DayViewCell;
			// Scrolling needs a day cell and a visible scroll bar; otherwise any running timer
			// stops.
			if (dayViewCell == null || !vScrollBar.Visible) {
				DeleteTimer();
				return;
			}
			DayViewRowCollection rows = dayViewCell.Column.ViewInfo.VisibleRows;
			int count = rows.Count;
			// A single row would be both first and last, so no scroll direction is chosen.
			if (count <= 1) {
				DeleteTimer();
				return;
			}
			// Scroll up when the cell is in the first visible row, the bar is above its minimum
			// and the mouse has not moved down since the stored position. Scrolling down mirrors
			// this with the last row and the maximum.
			scrollUp = rows[0].Bounds.Top == dayViewCell.Bounds.Top && vScrollBar.Value > vScrollBar.Minimum && (mouseEventArgs == null || info.MouseArgs.Y <= mouseEventArgs.Y);
			scrollDown = rows[count - 1].Bounds.Top == dayViewCell.Bounds.Top && vScrollBar.Value < vScrollBar.Maximum && (mouseEventArgs == null || info.MouseArgs.Y >= mouseEventArgs.Y);
			if (scrollUp || scrollDown) {
				this.mouseEventArgs = info.MouseArgs;
				RunTimer();
			}
			else {
				DeleteTimer();
			}
		}
	}
	#endregion
	#region ColumnSelectionState
	public class ColumnSelectionState : SelectionViewState {
		public ColumnSelectionState(InputHandler handler)
			: base(handler) {
		}
		#region Properties
		public override sealed SchedulerViewStateType Type { get { return SchedulerViewStateType.ColumnSelection; } }
		#endregion
		#region Handlers
		public override void HandleMouseMove(MouseEventArgs e) {
			SchedulerHitInfo info = CalcHitInfo(e);
			if (info.HitTest == SchedulerHitTest.Cell) {
				Handler.Data.ShouldSelectCells = true;
				ChangeStateToSelection(SchedulerViewStateType.CellSelection, info.ViewInfo);
			}
			else if (info.HitTest == SchedulerHitTest.DaysViewDataHeader)
				ChangeSelection(info.ViewInfo);
		}
		public override void HandleMouseDoubleClick(MouseEventArgs e) {
			SchedulerHitInfo info = CalcHitInfo(e);
			if (info.HitTest == SchedulerHitTest.DaysViewDataHeader || info.HitTest == SchedulerHitTest.Cell)
				this.SchedulerControl.CreateNewAppointment();
		}
		#endregion
	}
	#endregion
}
