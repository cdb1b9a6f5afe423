/*
 * Drag-and-drop of the selected appointments. While the mouse moves, the state builds shifted
 * clone appointments as a preview. On drop it applies the same time shift, and possibly a resource
 * change, to the real appointments. The shift is the distance from fStart, the start of the cell
 * where the drag began, to the start of the cell under the mouse. Holding Ctrl turns on
 * CopyAppointments, which keeps the originals visible and lifts the cross-resource restriction.
 * The days-view subclass also converts appointments between the all-day header area and the timed
 * cells.
 */
using System;
using System.Windows.Forms;
using DevExpress.XtraScheduler;
using DevExpress.XtraScheduler.Native;
namespace DevExpress.XtraScheduler.Drawing {
	#region AppointmentDragState
	public class AppointmentDragState : AppointmentStateBase {
		public AppointmentDragState(InputHandler handler)
			: base(handler) {
		}
		#region Properties
		public override sealed SchedulerViewStateType Type { get { return SchedulerViewStateType.AppointmentDrag; } }
		#region CopyAppointments
		bool copyAppointments = false;
		/// <summary>
		/// Setting a new value shows or hides the originals and replays the last mouse move so the
		/// preview clones are rebuilt in the new mode. It then relayouts the view. Assigning the
		/// current value does nothing.
		/// </summary>
		protected internal override bool CopyAppointments {
			get { return copyAppointments; }
			set {
				if (copyAppointments == value)
					return;
				copyAppointments = value;
				ShowModifiedAppointmens(copyAppointments);
				if (lastMouseMoveHit != null)
					HandleMouseMove(lastMouseMoveHit.MouseArgs);
				ViewInfo.View.LayoutChanged();
			}
		}
		#endregion
		#endregion
		/// <summary>
		/// The originals are hidden while moving, so only the preview shows, and shown while
		/// copying.
		/// </summary>
		protected void ShowModifiedAppointmens(bool show) {
			int count = fModifiedApts.Count;
			for (int i = 0; i < count; i++) {
				fModifiedApts[i].Hidden = !show;
			}
		}
		#region Overrides
		/// <summary>
		/// fStart anchors every offset. It is the start of the cell hit when the drag began or, if
		/// that hit has no view info, the first dragged appointment's start, which needs
		/// fModifiedApts to be non-empty.
		/// </summary>
		public override void Initialize() {
			SchedulerHitInfo startHit = CalcHitInfo(Handler.Data.DragStart.HitInfo.MouseArgs);
			// The drag-specific popup menu stays in place while this state is active;
			// HandleMouseDown clears it.
			this.SchedulerControl.PopupMenu = this.SchedulerControl.AppointmentDragMenu;
			if (startHit.ViewInfo != null)
				fStart = startHit.ViewInfo.Interval.Start;
			else
				fStart = fModifiedApts[0].Start;
		}
		/// <summary>
		/// Each dragged appointment yields one preview clone, even when it cannot be dropped;
		/// CanDrop then marks it false. Example: the drag began in a 9:00 cell and the mouse is now
		/// over an 11:00 cell, so the offset is 2 h and a 9:30 appointment's clone starts at 11:30.
		/// </summary>
		protected override AppointmentBaseCollection CreateClones(SchedulerHitInfo info) {
			TimeSpan offset = GetOffset(info);
			int count = fModifiedApts.Count;
			AppointmentBaseCollection list = new AppointmentBaseCollection();
			for (int i = 0; i < count; i++) {
				fModifiedApts[i].Hidden = false;
				bool canDrop = true;
				if (CopyAppointments && !this.SchedulerControl.CanCopyAppointment(fModifiedApts[i]))
					canDrop = false;
				if (!CanDragAppointmentToResource(fModifiedApts[i], info.ViewInfo.Resource))
					canDrop = false;
				Appointment clone = new Appointment();
				clone.CopyFrom(fModifiedApts[i]);
				clone.Interval.Start = fModifiedApts[i].Interval.Start + offset;
				SetCloneResourceId(clone, info.ViewInfo.Resource);
				// In move mode the original is hidden and excluded from layout so only the clone
				// shows at the target; in copy mode both stay visible.
				fModifiedApts[i].Hidden = !CopyAppointments;
				fModifiedApts[i].ExcludeFromLayout = fModifiedApts[i].Hidden;
				if (!IsConflictResolved(clone, fModifiedApts[i], CopyAppointments))
					canDrop = false;
				clone.CanDrop = canDrop;
				list.Add(clone);
			}
			return list;
		}
		/// <summary>
		/// A move to another resource is allowed when the control permits it for this appointment,
		/// in copy mode, or when ShouldChangeAppointmentResource finds no real resource change.
		/// </summary>
		protected bool CanDragAppointmentToResource(Appointment apt, Resource res) {
			if (this.SchedulerControl.CanDragAppointmentBetweenResources(apt) || CopyAppointments)
				return true;
			return !ShouldChangeAppointmentResource(apt, res);
		}
		/// <summary>
		/// Only selected appointments that the control lets be dragged are collected; the rest of
		/// the selection stays put.
		/// </summary>
		protected override void FillModifiedAppointmentList() {
			int count = ViewInfo.SelectedAppointments.Count;
			for (int i = 0; i < count; i++) {
				if (this.SchedulerControl.CanDragAppointment(ViewInfo.SelectedAppointments[i]))
					fModifiedApts.Add(ViewInfo.SelectedAppointments[i]);
			}
		}
		/// <summary>
		/// The result is negative when dragging back in time.
		/// </summary>
		protected TimeSpan GetOffset(SchedulerHitInfo info) {
			return info.ViewInfo.Interval.Start - fStart;
		}
		/// <summary>
		/// The appointment is left untouched when copying is not allowed, the resource move is
		/// forbidden, or the shifted interval still conflicts. Example: with fStart at 9:00 and a
		/// drop on 11:00, a 13:00 appointment moves to 15:00, keeping its duration and AllDay.
		/// </summary>
		protected override void CommitAppointmentChanges(Appointment modifiedApt, SchedulerHitInfo info, AppointmentBaseCollection newApts, AppointmentBaseCollection deletedApts) {
			if (CopyAppointments && !this.SchedulerControl.CanCopyAppointment(modifiedApt))
				return;
			if (!CanDragAppointmentToResource(modifiedApt, info.ViewInfo.Resource))
				return;
			DateTime newStart = info.ViewInfo.Interval.Start;
			TimeInterval newInterval = new TimeInterval();
			newInterval.Start = modifiedApt.Start + (newStart - fStart);
			newInterval.Duration = modifiedApt.Duration;
			newInterval.AllDay = modifiedApt.AllDay;
			if (!IsConflictResolved(modifiedApt, newInterval, info.ViewInfo.Resource))
				return;
			modifiedApt.Start = newInterval.Start;
			CommitAptResource(modifiedApt, info.ViewInfo.Resource, newApts, deletedApts);
		}
		#endregion
		/// <summary>
		/// Returns true only when the target is a real resource, the appointment's current
		/// ResourceId maps to a visible resource, and the two ids differ. An empty target, or an
		/// appointment whose resource is not visible, keeps its resource.
		/// </summary>
		bool ShouldChangeAppointmentResource(Appointment apt, Resource res) {
			if (res == Resource.Empty)
				return false;
			Resource targetResource = ViewInfo.VisibleResources.GetResourceById(apt.ResourceId);
			
			if(targetResource == Resource.Empty)
				return false;
			if (Resource.MatchIds(targetResource, res))
				return false;
			
			return true;
		}
		protected void SetCloneResourceId(Appointment apt, Resource res) {
			if (!ShouldChangeAppointmentResource(apt, res))
				return;
			// An occurrence clone becomes a normal appointment before its resource changes, in
			// line with CommitAptResource, which replaces an occurrence with a new appointment.
			if (apt.IsOccurrence)
				apt.SetTypeCore(AppointmentType.Normal);
			apt.ResourceId = res.Id;
		}
		/// <summary>
		/// For an occurrence, a copy with the new resource goes to newApts and the occurrence goes
		/// to deletedApts, so the caller applies the swap. A normal appointment gets its ResourceId
		/// set in place.
		/// </summary>
		protected void CommitAptResource(Appointment apt, Resource targetResource, AppointmentBaseCollection newApts, AppointmentBaseCollection deletedApts) {
			if (!ShouldChangeAppointmentResource(apt, targetResource))
				return;
			if (apt.IsOccurrence) {
				Appointment modifiedApt = apt.Copy();
				modifiedApt.ResourceId = targetResource.Id;
				newApts.Add(modifiedApt);
				deletedApts.Add(apt);
			}
			else
				apt.ResourceId = targetResource.Id;
		}
		#region Handlers
		/// <summary>
		/// A mouse press during a drag cancels it: the changes are rolled back and the drag menu is
		/// removed.
		/// </summary>
		public override void HandleMouseDown(MouseEventArgs e) {
			this.SchedulerControl.Focus();
			Handler.View.Control.PopupMenu = null;
			RollbackChanges();
		}
		public override void HandleKeyDown(KeyEventArgs e) {
			base.HandleKeyDown(e);
			if (e.KeyCode == Keys.ControlKey)
				CopyAppointments = true;
		}
		public override void HandleKeyUp(KeyEventArgs e) {
			base.HandleKeyDown(e);
			if (e.KeyCode == Keys.ControlKey)
				CopyAppointments = false;
		}
		#endregion
		/// <summary>
		/// The conflict check uses the resource the appointment would end up on: the target if the
		/// resource changes, otherwise its current one.
		/// </summary>
		protected bool IsConflictResolved(Appointment source, TimeInterval newAppointmentInterval, Resource targetResource) {
			object targetResourceId = source.ResourceId;
			if (ShouldChangeAppointmentResource(source, targetResource))
				targetResourceId = targetResource.Id;
			return this.SchedulerControl.IsConflictResolved(source, newAppointmentInterval, targetResourceId);
		}
	}
	#endregion
	#region DaysViewAppointmentDragState
	/// <summary>
	/// Dropping onto the days-view header (DaysViewDataHeader) versus a time cell can change
	/// whether the appointment spans more than a day. If it does not change, only the plain time
	/// shift applies.
	/// </summary>
	public class DaysViewAppointmentDragState : AppointmentDragState {
		public DaysViewAppointmentDragState(InputHandler handler)
			: base(handler) {
		}
		#region Overrides
		protected override AppointmentBaseCollection CreateClones(SchedulerHitInfo info) {
			TimeSpan offset = GetOffset(info);
			// True when the mouse is over the all-day header rather than a time cell.
			bool isLongTimeApt = info.HitTest == SchedulerHitTest.DaysViewDataHeader;
			TimeInterval vi = info.ViewInfo.Interval;
			AppointmentBaseCollection list = new AppointmentBaseCollection();
			int count = fModifiedApts.Count;
			for (int i = 0; i < count; i++) {
				fModifiedApts[i].Hidden = fModifiedApts[i].ExcludeFromLayout = false;
				bool canDrop = true;
				if (CopyAppointments && !this.SchedulerControl.CanCopyAppointment(fModifiedApts[i]))
					canDrop = false;
				if (!CanDragAppointmentToResource(fModifiedApts[i], info.ViewInfo.Resource))
					canDrop = false;
				Appointment clone = new Appointment();
				clone.CopyFrom(fModifiedApts[i]);
				DateTime newStart = fModifiedApts[i].Interval.Start + offset;
				InitializeAppointmentInterval(clone, newStart, isLongTimeApt, vi);
				// Clones placed among time cells are drawn TopMost; header clones are not.
				clone.TopMost = !isLongTimeApt;
				SetCloneResourceId(clone, info.ViewInfo.Resource);
				fModifiedApts[i].Hidden = !CopyAppointments;
				// An original stays in layout unless it is being moved and its clone spans more
				// than a day.
				fModifiedApts[i].ExcludeFromLayout = !CopyAppointments && clone.LongerThanADay;
				if (!IsConflictResolved(clone, fModifiedApts[i], CopyAppointments))
					canDrop = false;
				clone.CanDrop = canDrop;
				list.Add(clone);
			}
			return list;
		}
		protected override void CommitAppointmentChanges(Appointment modifiedApt, SchedulerHitInfo info, AppointmentBaseCollection newApts, AppointmentBaseCollection deletedApts) {
			if (CopyAppointments && !this.SchedulerControl.CanCopyAppointment(modifiedApt))
				return;
			if (!CanDragAppointmentToResource(modifiedApt, info.ViewInfo.Resource))
				return;
			DateTime newStart = info.ViewInfo.Interval.Start;
			bool isLongTimeApt = info.HitTest == SchedulerHitTest.DaysViewDataHeader;
			bool isCurrentlyLongTimeApt = modifiedApt.LongerThanADay;
			// The kind changes, so the appointment takes the target cell's start. Into the header
			// it becomes all-day with zero duration; onto a time cell it takes the cell's
			// duration. Example: a long item dropped on a 30-minute 10:00 cell becomes
			// 10:00–10:30.
			if (isCurrentlyLongTimeApt != isLongTimeApt) { 
				TimeInterval newInterval = new TimeInterval();
				newInterval.Start = newStart;
				TimeSpan newDuraion = isLongTimeApt ? DateTimeHelper.ZeroSpan : info.ViewInfo.Interval.Duration;
				newInterval.AllDay = isLongTimeApt;
				newInterval.Duration = newDuraion;
				if (!IsConflictResolved(modifiedApt, newInterval, info.ViewInfo.Resource))
					return;
				modifiedApt.Start = newInterval.Start;
				modifiedApt.AllDay = newInterval.AllDay;
				modifiedApt.Duration = newDuraion;
			}
			else {
				TimeInterval newInterval = new TimeInterval(modifiedApt.Start + (newStart - fStart), modifiedApt.Duration);
				newInterval.AllDay = modifiedApt.AllDay;
				if (!IsConflictResolved(modifiedApt, newInterval, info.ViewInfo.Resource))
					return;
				modifiedApt.Start = newInterval.Start;
			}
			CommitAptResource(modifiedApt, info.ViewInfo.Resource, newApts, deletedApts);
		}
		#endregion
		/// <summary>
		/// If the kind matches, only the start moves. Otherwise the clone takes the whole target
		/// cell interval, with AllDay set to match the area.
		/// </summary>
		void InitializeAppointmentInterval(Appointment apt, DateTime newStart, bool longTimeApt, TimeInterval interval) {
			if (apt.LongerThanADay == longTimeApt) {
				apt.Interval.Start = newStart;
				return;
			}
			apt.Interval.AllDay = longTimeApt;
			apt.Interval.Start = interval.Start;
			apt.Interval.End = interval.End;
		}
	}
	#endregion
}
