/*
 * Moves the appointment selection of the active view one step forward or back among the
 * appointments its view info marks visible. Both public step methods share one core routine. With
 * a selection, it steps from the selection's edge. Without one, it picks the appointment nearest
 * the view's selected interval. View and SelectionController are read through the control on each
 * use, so they follow whichever view is active.
 */
using System;
using DevExpress.XtraScheduler.Native;

namespace DevExpress.XtraScheduler {
	#region AppointmentSelector
	public class AppointmentSelector {
		#region Fields
		SchedulerControl control;
		#endregion
		public AppointmentSelector(SchedulerControl control) {
			this.control = control;
		}
		#region Properties
		SchedulerViewBase View { get { return control.ActiveView; } }
		ViewSelectionController SelectionController { get { return View.SelectionController; } }
		#endregion
		public void SelectAppointment(Appointment apt) {
		}
		public void SelectPrevAppointment() {
			SelectPrevNextAppointmentCore(false);
		}
		public void SelectNextAppointment() {
			SelectPrevNextAppointmentCore(true);
		}
		/// <summary>
		/// Does nothing when no appointment is visible. When a step runs past either end, nothing
		/// is selected: the selection is cleared and the view goes to the first visible
		/// appointment's interval for next, or the last one's for previous.
		/// </summary>
		void SelectPrevNextAppointmentCore(bool next) {
			AppointmentBaseCollection apts = View.ViewInfo.VisibleAppointments;
			if (apts.Count <= 0)
				return;
			Appointment newSelectedAppointment = null;
			AppointmentBaseCollection selected = View.ViewInfo.SelectedAppointments;
			if (selected.Count > 0) {
				int index = next ? GetNextValidIndex(selected, apts) : GetPrevValidIndex(selected, apts);
				if (index >= 0)
					newSelectedAppointment = apts[index];
				else
					JumpToFirstOrLastAppointment(apts, next);
			}
			else
				newSelectedAppointment = FindNearestAppointment(apts, View.SelectedInterval, next);
			if (newSelectedAppointment != null)
				View.SelectAppointment(newSelectedAppointment);				
		}
		void JumpToFirstOrLastAppointment(AppointmentBaseCollection apts, bool next) {
			TimeInterval interval = next ? apts[0].Interval : apts[apts.Count - 1].Interval;
			View.ViewInfo.SelectedAppointments.Clear();
			View.GotoTimeInterval(interval);
		}
		/// <summary>
		/// When FindNearest finds nothing, falls back to the first visible appointment going
		/// forward and the last going back.
		/// </summary>
		Appointment FindNearestAppointment(AppointmentBaseCollection apts, TimeInterval interval, bool forward) {
			Appointment apt = apts.FindNearest(interval, forward);
			if (apt == null) {
				if (!forward)
					return apts[apts.Count - 1];
				else
					return apts[0];
			}
			else
				return apt;
		}
		int GetNextValidIndex(AppointmentBaseCollection selected, AppointmentBaseCollection apts) {
			// With more than one selected, this steps from the last selected appointment.
			int selectedIndex = selected.Count - 1;
			// If the last selected appointment is not visible, IndexOf gives -1, so the search
			// starts at index 0. With five visible and index 4 selected, -1 is returned.
			int aptIndex = apts.IndexOf(selected[selectedIndex]);
			if (aptIndex == apts.Count - 1)
				return -1;
			return SchedulerUtils.GetValidIndex(apts, ++aptIndex);
		}
		int GetPrevValidIndex(AppointmentBaseCollection selected, AppointmentBaseCollection apts) {
			// Steps back from the first selected appointment; if that one is not visible, the
			// result is the last index.
			int aptIndex = apts.IndexOf(selected[0]);
			if (aptIndex == 0)
				return -1;
			if (aptIndex < 0)
				return apts.Count - 1;
			return SchedulerUtils.GetValidIndex(apts, --aptIndex);
		}
	}
	#endregion
}
