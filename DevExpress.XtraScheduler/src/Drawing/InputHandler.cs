/*
 * Routes a scheduler view's mouse and keyboard input to its current view state object, which is
 * swapped as interactions start and end. The handler begins in the Normal state. ChangeViewState
 * disposes the old state before creating the new one, while the shared SchedulerViewStateData
 * survives every switch. It also supplies selection step sizes and keeps the hit info used by the
 * context menu.
 */
using System;
using System.Windows.Forms;
using System.Drawing;
using DevExpress.XtraScheduler.Native;
namespace DevExpress.XtraScheduler.Drawing {
	#region InputHandler
	public class InputHandler {
		public InputHandler(SchedulerViewBase view) {
			this.view = view;
			this.viewData = new SchedulerViewStateData();
			this.viewState = SchedulerViewStateBase.CreateInstance(SchedulerViewStateType.Normal, this);
		}
		#region Fields
		SchedulerViewBase view;
		SchedulerViewStateBase viewState;
		SchedulerViewStateData viewData;
		MouseButtons lastMouseButtons = MouseButtons.None;
		#endregion
		#region Properties
		protected internal SchedulerViewBase View { get { return view; } }
		protected internal SchedulerControl Control { get { return view.Control; } }
		protected internal MouseButtons LastMouseButtons { get { return lastMouseButtons; } }
		protected internal SchedulerViewStateBase ViewState { get { return viewState; } }
		public SchedulerViewStateData Data { get { return viewData; } }
		#endregion
		#region static: IsAppointmentHit
		public static bool IsAppointmentHit(SchedulerHitTest type) {
			switch (type) {
				case SchedulerHitTest.AppointmentContent:
				case SchedulerHitTest.AppointmentMoveEdge:
				case SchedulerHitTest.AppointmentResizingEdge:
					return true;
			}
			return false;
		}
		#endregion
		/// <summary>
		/// Asking for the current type returns the existing instance. If disposing the old state
		/// throws, a Normal state is installed before the exception is rethrown.
		/// </summary>
		protected internal SchedulerViewStateBase ChangeViewState(SchedulerViewStateType type) {
			if (viewState.Type == type)
				return viewState;
			try {
				ReleaseViewState();
			} catch (Exception ex) {
				viewState = SchedulerViewStateBase.CreateInstance(SchedulerViewStateType.Normal, this);
				throw ex;
			}
			viewState = SchedulerViewStateBase.CreateInstance(type, this);
			return viewState;
		}
		void ReleaseViewState() {
			viewState.Dispose();
		}
		protected internal void SetViewSelection(TimeInterval interval, Resource resource) {
			View.SetSelection(interval, resource);
		}
		#region ChangeEditing
		protected internal void ChangeEditing(bool activate) {
			View.Control.UpdateEditController(activate);
		}
		#endregion
		#region GetVerticalSelectionOffset
		/// <summary>
		/// A vertical step is the day view's time scale, otherwise one day; the horizontal step is
		/// always one day.
		/// </summary>
		public TimeSpan GetVerticalSelectionOffset() {
			if (this.View is DayView)
				return ((DayView)this.View).TimeScale;
			return DateTimeHelper.DaySpan;
		}
		#endregion
		#region GetHorizontalSelectionOffset
		public TimeSpan GetHorizontalSelectionOffset() {
			return DateTimeHelper.DaySpan;
		}
		#endregion
		#region Handlers
		public void HandleMouseDown(MouseEventArgs e) {
			// The button is recorded on press and on release so that states can read
			// LastMouseButtons.
			lastMouseButtons = e.Button;
			ViewState.HandleMouseDown(e);
		}
		public void HandleMouseMove(MouseEventArgs e) {
			ViewState.HandleMouseMove(e);
		}
		public void HandleMouseUp(MouseEventArgs e) {
			lastMouseButtons = e.Button;
			ViewState.HandleMouseUp(e);
		}
		public void HandleMouseDoubleClick(MouseEventArgs e) {
			ViewState.HandleMouseDoubleClick(e);
		}
		public void HandleMouseWheel(MouseEventArgs e) {
			ViewState.HandleMouseWheel(e);
		}
		public void HandleKeyDown(KeyEventArgs e) {
			ViewState.HandleKeyDown(e);
		}
		public void HandleKeyPress(KeyPressEventArgs e) {
			ViewState.HandleKeyPress(e);
		}
		public void HandleKeyUp(KeyEventArgs e) {
			ViewState.HandleKeyUp(e);
		}
		#endregion
		#region ContextMenuHitInfo
		public void UpdateContextMenuHit(Point pt) {
			// Builds a single left click at the point so the current state's hit testing can be
			// reused.
			MouseEventArgs args = new MouseEventArgs(MouseButtons.Left, 0x1, pt.X, pt.Y, 0x1);
			this.Data.ContextMenuHitInfo = this.ViewState.CalcHitInfo(args);
		}
		public void ResetContextMenuHit() {
			this.Data.ContextMenuHitInfo = null;
		}
		#endregion
	}
	#endregion
}
