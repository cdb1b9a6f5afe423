/*
 * Keeps an editable copy of an appointment and a separately tracked recurrence pattern, so a form
 * can change them while the source appointment stays as it was. The constructor copies the source.
 * If that copy is a pattern, it serves as the edited pattern; otherwise the source's own pattern,
 * if any, is copied. PrepareToRecurrenceEdit hands out a pattern copy for editing, and
 * ApplyRecurrence writes its recurrence, start and duration back. IsConflictResolved checks the
 * edited state against the control's conflict mode.
 */
using System;
using DevExpress.XtraScheduler;
namespace DevExpress.XtraScheduler.UI {
	public class AppointmentFormController {
		Appointment sourceApt;
		Appointment editedAptCopy;
		Appointment editedPattern;
		SchedulerControl control;
		public AppointmentFormController(SchedulerControl control, Appointment apt) {
			this.control = control;
			this.sourceApt = apt;
			this.editedAptCopy = this.sourceApt.Copy();
			// When the copy is a pattern, editedPattern and editedAptCopy are the same object, so
			// pattern edits change the copy too.
			if (this.editedAptCopy.Type == AppointmentType.Pattern)
				this.editedPattern = this.editedAptCopy;
			else {
				if (this.sourceApt.RecurrencePattern != null)
					this.editedPattern = this.sourceApt.RecurrencePattern.Copy();
			}
		}
		public Appointment EditedAppointmentCopy { get { return editedAptCopy; } }
		public Appointment SourceAppointment { get { return sourceApt; } }
		public Appointment EditedPattern { get { return editedPattern; } }
		public bool IsConflictResolved() {
			if (this.control.OptionsCustomization.AllowAppointmentConflicts == AppointmentConflictsMode.Allow)
				return true;
			// For a recurring source, the edited pattern is checked against the source's pattern.
			// An edited appointment that is not the pattern itself must also not intersect it.
			if (this.sourceApt.RecurrenceInfo != null && this.editedPattern != null) {
				if (!this.control.IsConflictResolved(this.editedPattern, this.sourceApt.RecurrencePattern, false))
					return false;
				if (this.editedPattern != this.editedAptCopy && AppointmentCollection.AreIntersecting(this.editedPattern, this.editedAptCopy))
					return false;
				return true;
			}
			if (!this.control.IsConflictResolved(this.editedAptCopy, this.sourceApt, false))
				return false;
			return true;
		}
		Appointment CreateNewEditedAptPattern() {
			Appointment pattern = this.editedAptCopy.Copy();
			pattern.SetType(AppointmentType.Pattern);
			return pattern;
		}
		public Appointment PrepareToRecurrenceEdit() {
			// The new pattern built here is not stored; it is kept only once ApplyRecurrence runs.
			if (this.editedPattern == null)
				return CreateNewEditedAptPattern();
			Appointment copy = new Appointment();
			copy.CopyFrom(this.editedPattern);
			return copy;
		}
		public void RemoveRecurrence() {
			if (this.editedAptCopy.IsBase)
				this.editedAptCopy.SetType(AppointmentType.Normal);
			this.editedPattern = null;
		}
		public void ApplyRecurrence(Appointment patternCopy) {
			if (this.editedPattern == null) {
				// A base appointment is turned into the pattern itself; other appointments get a
				// fresh pattern copy.
				if (this.sourceApt.IsBase) {
					this.editedAptCopy.SetType(AppointmentType.Pattern);
					this.editedPattern = this.editedAptCopy;
				}
				else
					this.editedPattern = CreateNewEditedAptPattern();
			}
			// Only the recurrence info, start and duration are taken from patternCopy.
			this.editedPattern.RecurrenceInfo.CopyFrom(patternCopy.RecurrenceInfo);
			this.editedPattern.Start = patternCopy.Start;
			this.editedPattern.Duration = patternCopy.Duration;
		}
	}
}
