/*
 * Appearance containers that expose an "Appointment" AppearanceObject to the designer. The
 * ShouldSerialize and Reset pair follows the designer's naming convention, so the property is
 * written only when changed and can be reset. SchedulerAppearance creates it in its constructor,
 * and BaseViewAppearance in its CreateAppearances override.
 */
#region Using Directives

using System.Windows.Forms;
using System.ComponentModel;

using DevExpress.XtraScheduler.Native;
using DevExpress.Utils;
#endregion
namespace DevExpress.XtraScheduler {
	#region SchedulerAppearance
	public class SchedulerAppearance : BaseHeaderAppearance {
		AppearanceObject appointment;
		public SchedulerAppearance() {
			this.appointment = CreateAppearance("Appointment");
		}
		[
		Description("Gets the appearance settings used to paint an appointment within the scheduler's current View. "),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content)
		]
		public AppearanceObject Appointment { get { return appointment; } } 
		/// <summary>
		/// Found by name by the component designer through the ShouldSerializeX and ResetX pattern,
		/// so these stay private and unreferenced in code.
		/// </summary>
		bool ShouldSerializeAppointment() { return Appointment.ShouldSerialize(); }
		void ResetAppointment() { Appointment.Reset(); }
	}
	#endregion
	#region BaseViewAppearance
	public class BaseViewAppearance : BaseHeaderAppearance {
		AppearanceObject fAppointment;
		/// <summary>
		/// The base appearances are created first, then Appointment is added.
		/// </summary>
		protected override void CreateAppearances() {
			base.CreateAppearances();
			fAppointment = CreateAppearance("Appointment");
		}
		[
		Description("Gets the appearance settings used to paint an appointment within the View. "),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content)
		]
		public AppearanceObject Appointment { get { return fAppointment; } }
		bool ShouldSerializeAppointment() { return Appointment.ShouldSerialize(); }
		void ResetAppointment() { Appointment.Reset(); }
	}
	#endregion
}
