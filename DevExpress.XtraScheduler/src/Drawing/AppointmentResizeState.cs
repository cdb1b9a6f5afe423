/*
 * Resizes a single appointment by dragging its start or end border. Initialize records which
 * border was grabbed, stores the opposite end in fStart and shows a preview clone. CreateClones
 * moves only the grabbed edge to the cell under the mouse. On commit, the preview's start and end
 * are copied to the real appointment if no conflict remains.
 */
using System;
using System.Windows.Forms;
using System.Drawing;
using DevExpress.XtraScheduler.Native;
namespace DevExpress.XtraScheduler.Drawing {
	#region AppointmentResizeState
	public class AppointmentResizeState : AppointmentStateBase {
		public AppointmentResizeState(InputHandler handler)
			: base(handler) {
		}
		#region Properties
		public override sealed SchedulerViewStateType Type { get { return SchedulerViewStateType.AppointmentResize; } }
		#endregion
		#region Overrides
		bool changeStart = false;
		public override void Initialize() {
			SchedulerHitInfo startHit = Handler.Data.DragStart.HitInfo;
			AppointmentViewInfo apt = (AppointmentViewInfo) startHit.ViewInfo;
			Point pt = new Point(startHit.MouseArgs.X, startHit.MouseArgs.Y);
			// True when the grabbed point lies on the start border.
			changeStart = (apt.GetResizingBorder(pt) & AppointmentViewInfoBorders.Start) != 0;
			fModifiedApts.Clear();
			fModifiedApts.Add(apt.Appointment);
			fStart = changeStart ? apt.Interval.End : apt.Interval.Start;
			SchedulerHitInfo clonedInfo = CalcHitInfo(startHit.MouseArgs);
			ShowClones(clonedInfo);
		}
		protected override AppointmentBaseCollection CreateClones(SchedulerHitInfo info) {
			AppointmentBaseCollection list = new AppointmentBaseCollection();
			Appointment clone = new Appointment();
			clone.CopyFrom(fModifiedApts[0]);
			DateTime newVal = changeStart ? info.ViewInfo.Interval.Start : info.ViewInfo.Interval.End;
			InitAppointmentInterval(clone, newVal);
			clone.CanDrop = IsConflictResolved(clone, fModifiedApts[0], false);
			list.Add(clone);
			fModifiedApts[0].ExcludeFromLayout = true;
			return list;
		}
		void InitAppointmentInterval(Appointment apt, DateTime val) {
			if (changeStart) {
				// The edge is clamped so the clone never gets a negative duration, and a start
				// drag keeps the original end fixed. Example: dragging the start of 9:00–10:00
				// onto an 11:00 cell gives 10:00–10:00.
				apt.Interval.Start = val < apt.End ? val : apt.End;
				apt.Interval.End = fModifiedApts[0].End;
			}
			else
				apt.Interval.End = val > apt.Start ? val : apt.Start;
		}
		protected override void CommitAppointmentChanges(Appointment modifiedApt, SchedulerHitInfo info, AppointmentBaseCollection newApts, AppointmentBaseCollection deletedApts) {
			if (!IsConflictResolved(ViewInfo.ModifiedAppointments[0], fModifiedApts[0], false))
				return;
			fModifiedApts[0].Start = ViewInfo.ModifiedAppointments[0].Start;
			fModifiedApts[0].End = ViewInfo.ModifiedAppointments[0].End;
		}
		#endregion
	}
	#endregion
}
