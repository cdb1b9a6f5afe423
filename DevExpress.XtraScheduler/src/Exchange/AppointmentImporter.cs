/*
 * Abstract importer built on AppointmentExchanger. A subclass implements Import to read
 * appointments from a stream and calls RaiseOnImportAppointment to hand an
 * ImportAppointmentEventArgs to the ImportAppointment handlers.
 */
using System.IO;
using System.ComponentModel;

namespace DevExpress.XtraScheduler.Exchange {
	public abstract class AppointmentImporter : AppointmentExchanger {
        public AppointmentImporter(SchedulerStorage storage) : base(storage) { }

        public abstract void Import(Stream stream);
        
        #region ImportAppointment
        ImportAppointmentEventHandler onImportAppointment;
        [Description("")]
        public event ImportAppointmentEventHandler ImportAppointment {
            add { this.onImportAppointment += value;  }
            remove { this.onImportAppointment -= value; }
        }

        /// <summary>
        /// With no subscribers the call does nothing, so subclasses need not check before calling.
        /// </summary>
        protected void RaiseOnImportAppointment(ImportAppointmentEventArgs e) {
            if (this.onImportAppointment != null)
                this.onImportAppointment(this, e);
        }
        #endregion
    }
}
