/*
 * Base for the appointment exchange classes. It keeps the SchedulerStorage passed to its
 * constructor and exposes a GetAppointmentForeignId event whose handlers receive an
 * ExchangeAppointmentEventArgs. Derived classes raise that event through
 * RaiseGetAppointmentForeignId.
 */
using System.ComponentModel;

namespace DevExpress.XtraScheduler.Exchange {
	public class AppointmentExchanger {
		SchedulerStorage storage;
		public AppointmentExchanger(SchedulerStorage storage) {
			this.storage = storage;
		}

        [Description("")]
		public SchedulerStorage Storage { get { return storage; } }

        #region GetAppointmentForeignId
        ExchangeAppointmentEventHandler onGetAppointmentForeignId;
        public event ExchangeAppointmentEventHandler GetAppointmentForeignId {
            add { this.onGetAppointmentForeignId += value; }
            remove { this.onGetAppointmentForeignId -= value; }
        }

        /// <summary>
        /// Handlers run in the order they subscribed; with no subscribers the call does nothing.
        /// </summary>
        protected void RaiseGetAppointmentForeignId(ExchangeAppointmentEventArgs e) {
            if (this.onGetAppointmentForeignId != null)
                this.onGetAppointmentForeignId(this, e);
        }
        #endregion
    }
}
