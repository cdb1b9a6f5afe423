/*
 * Pairs each menu icon's index in the context menu helper's image list with the name of the
 * embedded resource it is loaded from. The indices must follow the order in which LoadMenuImages
 * adds the images.
 */
using System.Drawing.Imaging;

namespace DevExpress.XtraScheduler.Native {
	#region SchedulerIcons
	public class SchedulerIcons {
		public static int Appointment = 0;
		public static int RecurringAppointment = 1;
		public static int GoToDate = 2;
		public static int Reminder = 3;
	}
	#endregion
	#region SchedulerIconNames
	public class SchedulerIconNames {
		public static string Appointment = "DevExpress.XtraScheduler.Images.Appointment.ico";
		public static string RecurringAppointment = "DevExpress.XtraScheduler.Images.RecurringAppointment.ico";
		public static string GoToDate = "DevExpress.XtraScheduler.Images.GoToDate.ico";
		public static string Reminder = "DevExpress.XtraScheduler.Images.Reminder.ico";
	}
	#endregion
}
