/*
 * Drives the scheduler's mouse and keyboard handling through interchangeable state objects. The
 * InputHandler holds the current state and one SchedulerViewStateData: the latest hit, the drag
 * start box and the selection anchors. Because that data outlives any single state, values stored
 * by one state are read by the next. CreateInstance builds the state for a requested
 * SchedulerViewStateType, and ChangeState swaps states through the handler and then calls
 * Initialize on the new one. NormalViewState handles clicks, context menus, keyboard commands and
 * a delayed in-place editor start; leaving the drag box switches it to a drag or resize state.
 * AppointmentStateBase shows clones of the selected appointments as the mouse moves, then commits
 * or rolls back on mouse up and returns to Normal.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.Collections;
using DevExpress.XtraEditors;
using DevExpress.XtraScheduler.Commands;
using DevExpress.XtraScheduler;
using DevExpress.XtraScheduler.Native;
using DevExpress.XtraScheduler.Localization;
using DevExpress.XtraScheduler.UI;
namespace DevExpress.XtraScheduler.Drawing {
	#region SchedulerHitInfo
	/// <summary>
	/// Result of one hit test: what kind of element was hit (None until set), the element's view
	/// info, the mouse arguments that produced it, and a free Tag.
	/// </summary>
	public class SchedulerHitInfo {
		SelectableIntervalViewInfo viewInfo;
		SchedulerHitTest schedulerHitTest;
		MouseEventArgs mouseArgs;
		object tag;
		public SchedulerHitInfo() {
			schedulerHitTest = SchedulerHitTest.None;
		}
		public SchedulerHitTest HitTest { get { return schedulerHitTest; } set { schedulerHitTest = value; } }
		public SelectableIntervalViewInfo ViewInfo { get { return viewInfo; } set { viewInfo = value; } }
		public MouseEventArgs MouseArgs { get { return mouseArgs; } set { mouseArgs = value; } }
		public object Tag { get { return tag; } set { tag = value; } }
	}
	#endregion
	#region SchedulerViewStateData
	/// <summary>
	/// Input data held by the handler rather than by a state, so it survives state changes: the
	/// last hit, the hit used for the context menu, the drag start box, selection anchors and
	/// whether cells should be selected.
	/// </summary>
	public class SchedulerViewStateData {
		#region Fields
		SchedulerHitInfo htInfo;
		SchedulerHitInfo contextMenuHitInfo;
		DragStartInfo dragStartInfo = new DragStartInfo();
		/// <summary>
		/// Keyed by SchedulerViewStateType (CellSelection or ColumnSelection); each value is the
		/// view info where the selection began, read back by ChangeSelection as the anchor.
		/// </summary>
		Hashtable selectionStartHT = new Hashtable();
		bool shouldSelectCells = true;
		#endregion
		#region Properties
		public SchedulerHitInfo SchedulerHitInfo { get { return htInfo; } set { htInfo = value; } }
		public Hashtable SelectionStartHT { get { return selectionStartHT; } }
		public bool ShouldSelectCells { get { return shouldSelectCells; } set { shouldSelectCells = value; } }
		public DragStartInfo DragStart { get { return dragStartInfo; } set { dragStartInfo = value; } }
		public SchedulerHitInfo ContextMenuHitInfo { get { return contextMenuHitInfo; } set { contextMenuHitInfo = value; } }
		#endregion
	}
	#endregion
	#region SchedulerViewStateBase (abstract class)
	/// <summary>
	/// Base of all input states; handler, view, view info and control are captured once in the
	/// constructor, so a state stays bound to the view that was current when it was created.
	/// </summary>
	public abstract class SchedulerViewStateBase : IDisposable {
		/// <summary>
		/// Last interval passed to ChangeSelection, used to skip repeated selection updates while
		/// the pointer stays over the same interval; ChangeState resets it to Empty.
		/// </summary>
		TimeInterval lastSelectionInterval;
		#region Fields
		InputHandler handler;
		SchedulerViewInfoBase viewInfo;
		SchedulerViewBase view;
		SchedulerControl control;
		#endregion
		#region Properties
		public InputHandler Handler { get { return handler; } }
		public SchedulerViewInfoBase ViewInfo { get { return viewInfo; } }
		public SchedulerViewBase View { get { return view; } }
		protected SchedulerControl SchedulerControl { get { return control; } }
		public abstract SchedulerViewStateType Type { get; }
		#endregion
		public SchedulerViewStateBase(InputHandler handler) {
			this.handler = handler;
			this.view = handler.View;
			this.viewInfo = view.ViewInfo;
			this.control = view.Control;
		}
		#region Factory methods
		/// <summary>
		/// Day views get their own cell selection and drag states; other view types share the
		/// general ones. An unknown type raises an internal exception, and null is returned only if
		/// that call returns.
		/// </summary>
		public static SchedulerViewStateBase CreateInstance(SchedulerViewStateType type, InputHandler handler) {
			bool isDayView = handler.View is DayView;
			switch (type) {
				case SchedulerViewStateType.Normal:
					return new NormalViewState(handler);
				case SchedulerViewStateType.CellSelection:
					if (!isDayView)
						return new CellSelectionViewState(handler);
					else
						return new DaysViewCellSelectionViewState(handler);
				case SchedulerViewStateType.ColumnSelection:
					return new ColumnSelectionState(handler);
				case SchedulerViewStateType.AppointmentDrag:
					return CreateAppointmentDragState(handler);
				case SchedulerViewStateType.AppointmentResize:
					return CreateAppointmentResizeState(handler);
				default:
					SchedulerUtils.RaiseInternalException();
					return null;
			}
		}
		static SchedulerViewStateBase CreateAppointmentDragState(InputHandler handler) {
			// The drag start hit is cast to an appointment; on the path through NormalViewState,
			// SetDragBox stores that hit only when an appointment was pressed. If the control
			// forbids dragging this appointment, a Normal state is returned instead.
			AppointmentViewInfo appt = (AppointmentViewInfo)handler.Data.DragStart.HitInfo.ViewInfo;
			if (!handler.Control.CanDragAppointment(appt.Appointment))
				return new NormalViewState(handler);
			bool isDayView = handler.View is DayView;
			if (!isDayView)
				return new AppointmentDragState(handler);
			else
				return new DaysViewAppointmentDragState(handler);
		}
		static SchedulerViewStateBase CreateAppointmentResizeState(InputHandler handler) {
			// Same pattern as the drag case: fall back to Normal when the control does not allow
			// resizing the pressed appointment.
			AppointmentViewInfo appt = (AppointmentViewInfo)handler.Data.DragStart.HitInfo.ViewInfo;
			if (!handler.Control.CanResizeAppointment(appt.Appointment))
				return new NormalViewState(handler);
			return new AppointmentResizeState(handler);
		}
		#endregion
		/// <summary>
		/// Clears this state's lastSelectionInterval, asks the handler to install a state of the
		/// given type, and initializes it before returning it.
		/// </summary>
		protected SchedulerViewStateBase ChangeState(SchedulerViewStateType type) {
			this.lastSelectionInterval = TimeInterval.Empty;
			SchedulerViewStateBase newState = Handler.ChangeViewState(type);
			newState.Initialize();
			return newState;
		}
		protected void ChangeStateToSelection(SchedulerViewStateType type, SelectableIntervalViewInfo info) {
			// ChangeSelection then runs on this object, whose lastSelectionInterval ChangeState
			// has just cleared, so the first selection update is never skipped.
			this.ChangeState(type);
			this.ChangeSelection(info, type);
		}
		/// <summary>
		/// Selects the union of the anchor's interval and vi's interval for the anchor's resource,
		/// and clears the selected appointments. For example, an anchor cell of 9:00-9:30 and a
		/// current cell of 10:00-10:30 select 9:00-10:30. Nothing happens when vi's interval equals
		/// the last one applied.
		/// </summary>
		protected void ChangeSelection(SelectableIntervalViewInfo vi, SchedulerViewStateType type) {
			if (lastSelectionInterval != null && lastSelectionInterval.Equals(vi.Interval))
				return;
			// The anchor must already be stored under this type; HandleLeftMouseButton does that
			// before changing state.
			SelectableIntervalViewInfo startInfo = (SelectableIntervalViewInfo)Handler.Data.SelectionStartHT[type];
			this.lastSelectionInterval = vi.Interval;
			ViewInfo.SelectedAppointments.Clear();
			this.Handler.SetViewSelection(TimeInterval.Union(startInfo.Interval, vi.Interval), startInfo.Resource);
		}
		#region Default handlers
		/// <summary>
		/// Empty defaults; each state overrides only the events it reacts to.
		/// </summary>
		public virtual void HandleMouseDown(MouseEventArgs e) { }
		public virtual void HandleMouseMove(MouseEventArgs e) { }
		public virtual void HandleMouseUp(MouseEventArgs e) { }
		public virtual void HandleMouseDoubleClick(MouseEventArgs e) { }
		public virtual void HandleMouseWheel(MouseEventArgs e) { }
		public virtual void HandleKeyDown(KeyEventArgs e) { }
		public virtual void HandleKeyPress(KeyPressEventArgs e) { }
		public virtual void HandleKeyUp(KeyEventArgs e) { }
		#endregion
		/// <summary>
		/// The result is stored in the shared data so the handler and later states see the latest
		/// hit. NormalViewState overrides this and passes false where this passes true.
		/// </summary>
		public virtual SchedulerHitInfo CalcHitInfo(MouseEventArgs e) {
			Handler.Data.SchedulerHitInfo = ViewInfo.CalcHitInfo(new Point(e.X, e.Y), true);
			Handler.Data.SchedulerHitInfo.MouseArgs = e;
			return Handler.Data.SchedulerHitInfo;
		}
		public virtual void Initialize() { }
		#region IDisposable Members
		public virtual void Dispose() { }
		#endregion
	}
	#endregion
	#region DragStartInfo
	/// <summary>
	/// Bounds is a drag-threshold box around the press point, left Empty when no appointment was
	/// pressed; HitInfo is the hit recorded at press time.
	/// </summary>
	public class DragStartInfo {
		Rectangle bounds = Rectangle.Empty;
		SchedulerHitInfo hitInfo = new SchedulerHitInfo();
		public Rectangle Bounds { get { return bounds; } set { bounds = value; } }
		public SchedulerHitInfo HitInfo { get { return hitInfo; } set { hitInfo = value; } }
	}
	#endregion
	#region NormalViewState
	public class NormalViewState : SchedulerViewStateBase {
		#region Fields
		/// <summary>
		/// Delays in-place editor activation by the system double-click time, so a double click can
		/// cancel it and open the edit form instead.
		/// </summary>
		System.Windows.Forms.Timer timer;
		/// <summary>
		/// Set on mouse down when the pressed appointment was already selected and editable in
		/// place; read on mouse up to decide whether to start the timer.
		/// </summary>
		bool canRunTimer = false;
		#endregion
		public NormalViewState(InputHandler handler)
			: base(handler) {
		}
		#region Properties
		public sealed override SchedulerViewStateType Type { get { return SchedulerViewStateType.Normal; } }
		#endregion
		/// <summary>
		/// Starts with an empty drag box so a new Normal state never switches to drag from a box
		/// left by earlier input.
		/// </summary>
		public override void Initialize() {
			Handler.Data.DragStart = new DragStartInfo();
		}
		#region IDisposable Members
		/// <summary>
		/// Leaving this state stops any pending timer and ends in-place editing.
		/// </summary>
		public override void Dispose() {
			this.CancelEditing();
		}
		#endregion
		#region HandleMouseDown
		/// <summary>
		/// Only appointment hits set a box: it is centred on the press point and sized by
		/// SystemInformation.DragSize. For example, a 4x4 drag size and a press at (100,50) give
		/// the rectangle (98,48,4,4).
		/// </summary>
		void SetDragBox(SchedulerHitInfo info) {
			if (!InputHandler.IsAppointmentHit(info.HitTest))
				return;
			int x = info.MouseArgs.X;
			int y = info.MouseArgs.Y;
			Size dragSizeHotSpot = SystemInformation.DragSize;
			DragStartInfo dragStart = Handler.Data.DragStart;
			dragStart.Bounds = new Rectangle(x - dragSizeHotSpot.Width / 2, y - dragSizeHotSpot.Height / 2, dragSizeHotSpot.Width, dragSizeHotSpot.Height);
			dragStart.HitInfo = info;
		}
		/// <summary>
		/// An appointment already in the selection is not reselected, which keeps a multi-selection
		/// intact for the context menu. A ruler hit picks the ruler menu; any other hit keeps the
		/// default menu set in HandleMouseDown.
		/// </summary>
		void HandleRightMouseButton(SchedulerHitInfo info) {
			if (InputHandler.IsAppointmentHit(info.HitTest)) {
				AppointmentViewInfo apt = (AppointmentViewInfo)info.ViewInfo;
				if (!ViewInfo.AppointmentSelection.Contains(apt))
					this.View.ChangeAppointmentSelection(apt.Appointment);
				this.SchedulerControl.PopupMenu = SchedulerControl.AppointmentContextMenu;
			} else if (info.HitTest == SchedulerHitTest.Ruler)
				this.SchedulerControl.PopupMenu = this.SchedulerControl.RulerContextMenu;
		}
		void HandleLeftMouseButton(SchedulerHitInfo info) {
			if (info.ViewInfo != null)
				info.ViewInfo.UpdateCursor(info, this.SchedulerControl);
			// A cell press stores the cell as the cell-selection anchor and, for day view cells,
			// its column as the column anchor, then enters CellSelection.
			if (info.HitTest == SchedulerHitTest.Cell) {
				Handler.Data.SelectionStartHT[SchedulerViewStateType.CellSelection] = info.ViewInfo;
				DayViewCell cell = info.ViewInfo as DayViewCell;
				if (cell != null)
					Handler.Data.SelectionStartHT[SchedulerViewStateType.ColumnSelection] = cell.Column;
				Handler.Data.ShouldSelectCells = true;
				ChangeStateToSelection(SchedulerViewStateType.CellSelection, info.ViewInfo);
			}
			if (info.HitTest == SchedulerHitTest.DaysViewDataHeader) {
				DayViewColumn column = (DayViewColumn)info.ViewInfo;
				// A column without cells stores a null cell anchor.
				Handler.Data.SelectionStartHT[SchedulerViewStateType.CellSelection] = (column.Cells.Count > 0 ? column.Cells[0] : null);
				Handler.Data.SelectionStartHT[SchedulerViewStateType.ColumnSelection] = column;
				Handler.Data.ShouldSelectCells = false;
				this.ChangeStateToSelection(SchedulerViewStateType.ColumnSelection, info.ViewInfo);
			}
			if (InputHandler.IsAppointmentHit(info.HitTest)) {
				AppointmentViewInfo apt = (AppointmentViewInfo)info.ViewInfo;
				// Ctrl toggles, Shift adds and a plain click replaces the selection; Ctrl is
				// tested first, so Ctrl+Shift toggles.
				if ((Control.ModifierKeys & Keys.Control) != 0)
					View.ReverseAppointmentSelection(apt.Appointment);
				else if ((Control.ModifierKeys & Keys.Shift) != 0)
					View.AddAppointmentSelection(apt.Appointment);
				else 
					View.ChangeAppointmentSelection(apt.Appointment);
			}
			// A press on a "more" button navigates the view to that button's date.
			if (info.HitTest == SchedulerHitTest.MoreButton) {
				MoreButton btn = (MoreButton)info.ViewInfo;
				View.GotoMoreButtonDate(btn);
			}
		}
		/// <summary>
		/// Order matters here. The default menu is set before the right-button branch may replace
		/// it, and canRunTimer is computed before the left-button branch changes the selection, so
		/// it reflects whether the appointment was selected before this click. Both branches run if
		/// both buttons are reported.
		/// </summary>
		public override void HandleMouseDown(MouseEventArgs e) {
			this.SchedulerControl.Focus();
			SchedulerHitInfo info = CalcHitInfo(e);
			this.SchedulerControl.PopupMenu = this.SchedulerControl.DefaultContextMenu;
			canRunTimer = this.ShouldActivateInplaceEditor(info);
			this.SetDragBox(info);
			if ((info.MouseArgs.Button & MouseButtons.Right) != 0)
				HandleRightMouseButton(info);
			if ((info.MouseArgs.Button & MouseButtons.Left) != 0)
				HandleLeftMouseButton(info);
		}
		bool ShouldActivateInplaceEditor(SchedulerHitInfo info) {
			// Requires a hit on appointment content, an appointment that is already selected, and
			// CanActivateInplaceEditor.
			return info.HitTest == SchedulerHitTest.AppointmentContent && ((AppointmentViewInfo)info.ViewInfo).Selected && CanActivateInplaceEditor;
		}
		bool CanActivateInplaceEditor {
			// True only when exactly one appointment is selected and the control allows both the
			// in-place editor and editing for it.
			get { return (ViewInfo.SelectedAppointments.Count == 1) && SchedulerControl.CanUseInplaceEditor(ViewInfo.SelectedAppointments[0]) && SchedulerControl.CanEditAppointment(ViewInfo.SelectedAppointments[0]); }
		}
		#endregion
		#region HandleMouseMove
		public override void HandleMouseMove(MouseEventArgs e) {
			SchedulerHitInfo info = this.CalcHitInfo(e);
			DragStartInfo dragStart = Handler.Data.DragStart;
			// An empty box means no appointment press is pending (none was made, or mouse up or
			// Initialize reset it), so no drag check is done.
			if (dragStart.Bounds != Rectangle.Empty) {
				if (!dragStart.Bounds.Contains(new Point(e.X, e.Y)))
					ChangeToAppointmentState();
			}
			if (info.ViewInfo != null)
				info.ViewInfo.UpdateCursor(info, this.SchedulerControl);
		}
		/// <summary>
		/// A move edge or content hit becomes a drag and a resizing edge becomes a resize. Any
		/// other appointment hit keeps Normal, so a fresh Normal state is installed and its
		/// Initialize clears the drag box.
		/// </summary>
		void ChangeToAppointmentState() {
			SchedulerHitTest hitTest = Handler.Data.DragStart.HitInfo.HitTest;
			if (!InputHandler.IsAppointmentHit(hitTest))
				return;
			SchedulerViewStateType type = this.Type;
			if (hitTest == SchedulerHitTest.AppointmentMoveEdge || hitTest == SchedulerHitTest.AppointmentContent)
				type = SchedulerViewStateType.AppointmentDrag;
			else if (hitTest == SchedulerHitTest.AppointmentResizingEdge)
				type = SchedulerViewStateType.AppointmentResize;
			this.ChangeState(type);
		}
		#endregion
		#region HandleMouseUp
		/// <summary>
		/// Every button release clears the drag box and the selection anchors. After that, a left
		/// release on content without Shift, following a press that set canRunTimer, starts the
		/// delayed editor; every other left release cancels editing.
		/// </summary>
		public override void HandleMouseUp(MouseEventArgs e) {
			SchedulerHitInfo info = this.CalcHitInfo(e);
			Handler.Data.DragStart = new DragStartInfo();
			Handler.Data.SelectionStartHT.Clear();
			if ((info.MouseArgs.Button & MouseButtons.Left) == 0)
				return;
			if (canRunTimer && info.HitTest == SchedulerHitTest.AppointmentContent && (Control.ModifierKeys & Keys.Shift) == 0) {
				this.RunTimer();
				return;
			}
			this.CancelEditing();
		}
		/// <summary>
		/// A timer that is already pending is neither replaced nor restarted.
		/// </summary>
		public void RunTimer() {
			if (timer == null) {
				timer = new Timer();
				timer.Interval = SystemInformation.DoubleClickTime;
				timer.Tick += new EventHandler(OnTimerTick);
				timer.Enabled = true;
			}
		}
		/// <summary>
		/// Stops and releases the timer if one exists, and always clears canRunTimer.
		/// </summary>
		public void DeleteTimer() { 
			if(timer != null) {
				timer.Enabled = false;
				timer.Tick -= new EventHandler(OnTimerTick);
				timer.Dispose();
				timer = null;
			}
			canRunTimer = false;
		}
		/// <summary>
		/// Fires once: the finally block removes the timer even if activation throws.
		/// </summary>
		void OnTimerTick(object sender, EventArgs e) {
			try {
				this.ActivateEditing();
			} finally {
				DeleteTimer();
			}
		}
		void ActivateEditing() {
			// The flag is true when at least one appointment is selected.
			bool makeSelectionVisible = ViewInfo.AppointmentSelection.Count >= 1;
			this.Handler.ChangeEditing(makeSelectionVisible);
		}
		void CancelEditing() {
			DeleteTimer();
			this.Handler.ChangeEditing(false);
		}
		#endregion
		#region HandleMouseDoubleClick
		/// <summary>
		/// Deleting the timer keeps a pending in-place editor from opening; the edit form opens
		/// instead if the appointment may be edited.
		/// </summary>
		public override void HandleMouseDoubleClick(MouseEventArgs e) {
			SchedulerHitInfo info = CalcHitInfo(e);
			DeleteTimer();
			if (InputHandler.IsAppointmentHit(info.HitTest)) {
				AppointmentViewInfo apt = (AppointmentViewInfo)info.ViewInfo;
				if (this.SchedulerControl.CanEditAppointment(apt.Appointment))
					this.SchedulerControl.ShowEditAppointmentForm(apt.Appointment);
			}
		}
		#endregion
		#region HandleMouseWheel
		public override void HandleMouseWheel(MouseEventArgs e) {
			SchedulerHitInfo info = CalcHitInfo(e);
			DevExpress.XtraEditors.VScrollBar scrollBar = SchedulerControl.VScrollBar;
			if(scrollBar.Visible) {
				// Each 120 units of wheel delta is one step, with the sign reversed: a delta of
				// 240 passes -2 to View.VScroll, and deltas under 120 truncate to 0.
				int delta = e.Delta / 120;
				View.VScroll(scrollBar, -delta);
			}
		}
		#endregion
		#region HandleKeyDown
		/// <summary>
		/// The first matching key wins. Keys.Control compared with == requires Ctrl alone, so
		/// Ctrl+Shift+N does nothing here. Enter prefers creating an in-place appointment and
		/// otherwise opens the form for the single editable selected appointment. Keys not handled
		/// here fall through to View.HandleSelectionKey.
		/// </summary>
		public override void HandleKeyDown(KeyEventArgs e) {
			if (e.KeyCode == Keys.Escape) {
				CancelEditing();
				return;
			} else if (e.KeyCode == Keys.Enter) {
				if (CanCreateAppointmentViaInplaceEditor(SchedulerControl.OptionsCustomization)) {
					CreateNewInplaceAppointment(string.Empty);
					return;
				} else if (CanEditSelectedAppointment()) {
					SchedulerControl.ShowEditAppointmentForm(SchedulerControl.SelectedAppointments[0]);
					return;
				}
			} else if (e.KeyCode == Keys.N && Control.ModifierKeys == Keys.Control && CanCreateAppointment(SchedulerControl.OptionsCustomization)) {
				SchedulerControl.CreateNewAppointment();
				return;
			} else if (e.KeyCode == Keys.O && Control.ModifierKeys == Keys.Control && CanEditSelectedAppointment()) {
				SchedulerControl.ShowEditAppointmentForm(SchedulerControl.SelectedAppointments[0]);
				return;
			} else if (e.KeyCode == Keys.F2 && CanActivateInplaceEditor) {
				ActivateEditing();
				return;
			} else if (DeleteAppointmentKey(e) && SchedulerControl.CanDeleteAppointments()) {
				SchedulerControl.DeleteSelectedAppointments();
				return;
			} else if (e.KeyCode == Keys.Tab) {
				if ((e.Modifiers & Keys.Shift) != 0)
					SchedulerControl.SelectPrevAppointment();
				else
					SchedulerControl.SelectNextAppointment();
				return;
			} else if (View.HandleSelectionKey(e)) {
				return;
			}
		}
		bool CanEditSelectedAppointment() {
			return (SchedulerControl.SelectedAppointments.Count == 1) && SchedulerControl.CanEditAppointment(SchedulerControl.SelectedAppointments[0]);
		}
		bool DeleteAppointmentKey(KeyEventArgs e) {
			return e.KeyCode == Keys.Delete || (e.KeyCode == Keys.D && Control.ModifierKeys == Keys.Control);
		}
		#endregion
		#region HandleKeyPress
		/// <summary>
		/// A printable character (letter, digit, punctuation or separator) starts a new in-place
		/// appointment whose subject begins with that character, and the key press is marked
		/// handled.
		/// </summary>
		public override void HandleKeyPress(KeyPressEventArgs e) {
			this.SchedulerControl.CheckForNullScheduler();
			if (!IsValidChar(e.KeyChar))
				return;
			if (CanCreateAppointmentViaInplaceEditor(SchedulerControl.OptionsCustomization)) {
				CreateNewInplaceAppointment(e.KeyChar.ToString());
				e.Handled = true;
			}
		}
		bool CanCreateAppointmentAtSelectedInterval(SchedulerOptionsCustomization opt) {
			// Allowed when conflicts are permitted or no stored appointment intersects the
			// selected interval on the selected resource.
			return (opt.AllowAppointmentConflicts == AppointmentConflictsMode.Allowed || !SchedulerControl.Storage.Appointments.Items.IsIntersecting(View.SelectedInterval, View.SelectedResource));
		}
		bool CanCreateAppointment(SchedulerOptionsCustomization opt) {
			// Requires no selected appointment and a creation setting that includes non-recurring
			// appointments.
			return (SchedulerControl.SelectedAppointments.Count <= 0 && (opt.AllowAppointmentCreate == UsedAppointmentType.All || opt.AllowAppointmentCreate == UsedAppointmentType.NonRecurring));
		}
		bool CanCreateAppointmentViaInplaceEditor(SchedulerOptionsCustomization opt) {
			if (CanCreateAppointment(opt))
				if (opt.AllowInplaceEditor == UsedAppointmentType.All || opt.AllowInplaceEditor == UsedAppointmentType.NonRecurring)
					return CanCreateAppointmentAtSelectedInterval(opt);
			return false;
		}
		bool IsValidChar(char c) {
			return char.IsLetterOrDigit(c) || char.IsPunctuation(c) || char.IsSeparator(c);
		}
		/// <summary>
		/// The new appointment becomes the only selected and modified appointment, and the layout
		/// is recalculated before the editor is activated on it.
		/// </summary>
		void CreateNewInplaceAppointment(string subject) {
			Appointment apt = SchedulerControl.CreateAppointmentForSelection();
			apt.Subject = subject;
			ViewInfo.SelectedAppointments.Clear();
			ViewInfo.SelectedAppointments.Add(apt);
			ViewInfo.ModifiedAppointments.Clear();
			ViewInfo.ModifiedAppointments.Add(apt);
			View.LayoutChanged();
			ActivateEditing();
		}
		#endregion
		/// <summary>
		/// Same as the base except that false is passed where the base passes true.
		/// </summary>
		public override SchedulerHitInfo CalcHitInfo(MouseEventArgs e) {
			Handler.Data.SchedulerHitInfo = ViewInfo.CalcHitInfo(new Point(e.X, e.Y), false);
			Handler.Data.SchedulerHitInfo.MouseArgs = e;
			return Handler.Data.SchedulerHitInfo;
		}
	}
	#endregion
	#region AppointmentStateBase
	/// <summary>
	/// Base of the drag and resize states. The constructor copies the current selection into
	/// fModifiedApts as the originals. Mouse moves show subclass-built clones in place of the
	/// selection; mouse up commits over a cell or day header and rolls back elsewhere, then returns
	/// to Normal.
	/// </summary>
	public abstract class AppointmentStateBase : SchedulerViewStateBase {
		protected DateTime fStart;
		protected AppointmentBaseCollection fModifiedApts;
		protected SchedulerHitInfo mouseUpHit = null;
		protected SchedulerHitInfo lastMouseMoveHit = null;
		/// <summary>
		/// False in this base, and its setter ignores the value.
		/// </summary>
		protected internal virtual bool CopyAppointments { get { return false; } set { } }
		public AppointmentStateBase(InputHandler handler)
			: base(handler) {
			fModifiedApts = new AppointmentBaseCollection();
			FillModifiedAppointmentList();
		}
		protected virtual void FillModifiedAppointmentList() {
			fModifiedApts.AddRange(ViewInfo.SelectedAppointments);
		}
		/// <summary>
		/// A move that hits the same element with the same hit kind as the last valid move is
		/// skipped, so clones are not rebuilt on every pixel.
		/// </summary>
		bool IsSameAsLastHit(SchedulerHitInfo info) {
			return lastMouseMoveHit != null &&  info.HitTest == lastMouseMoveHit.HitTest && info.ViewInfo == lastMouseMoveHit.ViewInfo;
		}
		#region HandleMouseMove
		public override void HandleMouseMove(MouseEventArgs e) {
			SchedulerHitInfo info = this.CalcHitInfo(e);
			if (IsSameAsLastHit(info))
				return;
			if (IsValidHitPoint(info.HitTest)) {
				ShowClones(info);
				// Only valid hits are remembered, so moving over other areas leaves the clones at
				// the last valid position.
				this.lastMouseMoveHit = info;
			}
		}
		/// <summary>
		/// The view's modified and selected lists are replaced by the clones; the originals remain
		/// in fModifiedApts.
		/// </summary>
		protected void ShowClones(SchedulerHitInfo info) {
			ViewInfo.ModifiedAppointments.Clear();
			ViewInfo.SelectedAppointments.Clear();
			AppointmentBaseCollection clones = CreateClones(info);
			ViewInfo.ModifiedAppointments.AddRange(clones);
			ViewInfo.SelectedAppointments.AddRange(clones);
			this.ViewInfo.View.LayoutChanged();
		}
		protected bool IsValidHitPoint(SchedulerHitTest htType) {
			return htType == SchedulerHitTest.Cell || htType == SchedulerHitTest.DaysViewDataHeader;
		}
		protected virtual AppointmentBaseCollection CreateClones(SchedulerHitInfo info) {
			return new AppointmentBaseCollection();
		}
		#endregion
		#region HandleMouseUp
		/// <summary>
		/// The hit is stored even for a non-left release so the parameterless CommitChanges can use
		/// it later; a non-left release changes nothing else.
		/// </summary>
		public override void HandleMouseUp(MouseEventArgs e) {
			SchedulerHitInfo info = this.CalcHitInfo(e);
			mouseUpHit = info;
			if ((e.Button & MouseButtons.Left) == 0)
				return;
			if (IsValidHitPoint(info.HitTest))
				CommitChanges(info);
			else
				RollbackChanges();
		}
		/// <summary>
		/// Clears Hidden and ExcludeFromLayout on every original so each is laid out and shown
		/// again.
		/// </summary>
		protected void RestoreModifiedAppointmens() {
			for (int i = 0; i < fModifiedApts.Count; i++) {
				fModifiedApts[i].Hidden = false;
				fModifiedApts[i].ExcludeFromLayout = false;
			}
		}
		/// <summary>
		/// For each original, copy mode with copying allowed applies the changes to a copy and
		/// queues that copy for storage if its conflict is resolved. Otherwise the subclass applies
		/// changes to the original and may queue new or deleted appointments. Originals are
		/// restored before new ones are stored and queued ones deleted.
		/// </summary>
		void CommitChanges(SchedulerHitInfo info) {
			AppointmentBaseCollection newApts = new AppointmentBaseCollection();
			AppointmentBaseCollection deletedApts = new AppointmentBaseCollection();
			AppointmentBaseCollection copiedApts = new AppointmentBaseCollection();
			int count = fModifiedApts.Count;
			for (int i = 0; i < count; i++) {
				if (this.CopyAppointments && this.SchedulerControl.CanCopyAppointment(fModifiedApts[i])) {
					Appointment apt = fModifiedApts[i].Copy();
					CommitAppointmentChanges(apt, info, newApts, deletedApts);
					if (this.IsConflictResolved(apt, fModifiedApts[i], CopyAppointments)) {
						newApts.Add(apt);
						copiedApts.Add(apt);
					}
				}
				else {
					CommitAppointmentChanges(fModifiedApts[i], info, newApts, deletedApts);
				}
			}
			RestoreModifiedAppointmens();
			SchedulerControl.Storage.Appointments.Items.AddRange(newApts);
			count = deletedApts.Count;
			for (int i = 0; i < count; i++)
				deletedApts[i].Delete();
			// In copy mode the copies replace the originals in fModifiedApts, so FinishState
			// selects the copies; if none were copied, the selection ends up empty.
			if (CopyAppointments) {
				fModifiedApts.Clear();
				fModifiedApts.AddRange(copiedApts);
			}
			FinishState();
		}
		/// <summary>
		/// Does nothing until a mouse up has been recorded.
		/// </summary>
		protected internal void CommitChanges() {
			if (mouseUpHit != null)
				CommitChanges(mouseUpHit);
		}
		protected internal void RollbackChanges() {
			RestoreModifiedAppointmens();
			FinishState();
		}
		/// <summary>
		/// Clears the modified list, reselects fModifiedApts inside a single BeginUpdate/EndUpdate
		/// pair, relayouts the view and returns to Normal.
		/// </summary>
		void FinishState() {
			ViewInfo.ModifiedAppointments.Clear();
			ViewInfo.SelectedAppointments.BeginUpdate();
			ViewInfo.SelectedAppointments.Clear();
			ViewInfo.SelectedAppointments.AddRange(fModifiedApts);
			ViewInfo.SelectedAppointments.EndUpdate();
			ViewInfo.View.LayoutChanged();
			ChangeState(SchedulerViewStateType.Normal);
		}
		protected virtual void CommitAppointmentChanges(Appointment modifiedApt, SchedulerHitInfo info, AppointmentBaseCollection newApts, AppointmentBaseCollection deletedApts) { }
		#endregion
		#region HandleKeyDown
		/// <summary>
		/// Escape restores and reselects the originals and returns to the Normal state.
		/// </summary>
		public override void HandleKeyDown(KeyEventArgs e) {
			if (e.KeyCode == Keys.Escape) {
				RollbackChanges();
				ChangeState(SchedulerViewStateType.Normal);
			}
		}
		#endregion
		/// <summary>
		/// The copy flag tells the control whether the clone is a new copy or a changed version of
		/// the source.
		/// </summary>
		protected bool IsConflictResolved(Appointment clone, Appointment source, bool copy){
			return this.SchedulerControl.IsConflictResolved(clone, source, copy);
		}
	}
	#endregion
}
