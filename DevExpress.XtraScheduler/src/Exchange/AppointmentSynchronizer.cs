/*
 * Abstract synchronizers that, unlike the stream-based importer and exporter, expose a
 * parameterless Synchronize. AppointmentSynchronizer adds a ForeignIdFieldName setting. The import
 * and export variants each add a SynchronizeAppointment event that subclasses raise through
 * RaiseOnSynchronizeAppointment: the import variant carries ImportAppointmentEventArgs and the
 * export variant carries ExportAppointmentEventArgs.
 */
using System.ComponentModel;

namespace DevExpress.XtraScheduler.Exchange {
	public abstract class AppointmentSynchronizer : AppointmentExchanger {
        /// <summary>
        /// Null until assigned; the property stores whatever it is given, with no validation.
        /// </summary>
        string foreignIdFieldName;
		public AppointmentSynchronizer(SchedulerStorage storage) : base(storage) { }
        public abstract void Synchronize();
        #region ForeignIdFieldName
        public string ForeignIdFieldName {
            get { return foreignIdFieldName;  }
            set { foreignIdFieldName = value; }
        }
        #endregion
    }

    /// <summary>
    /// Its SynchronizeAppointment event has the same name as the one in
    /// AppointmentExportSynchronizer but a different handler type, so a subscriber must match the
    /// synchronizer's direction.
    /// </summary>
    public abstract class AppointmentImportSynchronizer : AppointmentSynchronizer {
        public AppointmentImportSynchronizer(SchedulerStorage storage) : base(storage) { }

        #region SynchronizeAppointment
        ImportAppointmentEventHandler onSynchronizeAppointment;
        [Description("")]
        public event ImportAppointmentEventHandler SynchronizeAppointment {
            add { this.onSynchronizeAppointment += value; }
            remove { this.onSynchronizeAppointment -= value; }
        }

        protected void RaiseOnSynchronizeAppointment(ImportAppointmentEventArgs e) {
            if (this.onSynchronizeAppointment != null)
                this.onSynchronizeAppointment(this, e);
        }
        #endregion
    }

    public abstract class AppointmentExportSynchronizer : AppointmentSynchronizer {
        public AppointmentExportSynchronizer(SchedulerStorage storage) : base(storage) { }


        #region SynchronizeAppointment
        ExportAppointmentEventHandler onSynchronizeAppointment;
        public event ExportAppointmentEventHandler SynchronizeAppointment {
            add { this.onSynchronizeAppointment += value; }
            remove { this.onSynchronizeAppointment -= value; }
        }

        protected void RaiseOnSynchronizeAppointment(ExportAppointmentEventArgs e) {
            if (this.onSynchronizeAppointment != null)
                this.onSynchronizeAppointment(this, e);
        }
        #endregion
    }
}
