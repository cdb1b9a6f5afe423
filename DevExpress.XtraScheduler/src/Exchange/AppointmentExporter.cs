/*
 * Abstract exporter built on AppointmentExchanger. A subclass implements Export to write
 * appointments to a stream and calls RaiseOnExportAppointment to hand an
 * ExportAppointmentEventArgs to the ExportAppointment handlers.
 */
using System.IO;
using System.ComponentModel;

namespace DevExpress.XtraScheduler.Exchange {
	public abstract class AppointmentExporter : AppointmentExchanger {
		public AppointmentExporter(SchedulerStorage storage) : base(storage) { }

        public abstract void Export(Stream stream);

        #region ExportAppointment
        ExportAppointmentEventHandler onExportAppointment;
        [Description("")]
        public event ExportAppointmentEventHandler ExportAppointment {
            add { this.onExportAppointment += value; }
            remove { this.onExportAppointment -= value; }
        }

        /// <summary>
        /// With no subscribers the call does nothing, so subclasses need not check before calling.
        /// </summary>
        protected void RaiseOnExportAppointment(ExportAppointmentEventArgs e) {
            if (this.onExportAppointment != null)
                this.onExportAppointment(this, e);
        }
        #endregion
    }
}
