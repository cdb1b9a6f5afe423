/*
 * Defines the argument classes the scheduler passes to event handlers: change notifications,
 * persistent-object events with optional cancel, custom-draw data, form-display results,
 * reminders, images, context menus, appointment exchange, time intervals and cancellable list
 * changes. Most are read-only holders filled by their constructor. The settable members (Cancel,
 * Handled, DialogResult, DeleteSeries, Date, SchedulerViewType, Menu, Id) are how handlers send
 * answers back to the code that raised the event.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;

using DevExpress.Utils.Drawing;
using DevExpress.XtraScheduler.Drawing;
using DevExpress.XtraEditors.Controls;

namespace DevExpress.XtraScheduler {
    #region Commong
    /// <summary>
    /// Both values are typed object, so handlers cast them to the type of the changed property.
    /// </summary>
    public class ChangeEventArgs : EventArgs {
        object oldValue;
        object newValue;

        public ChangeEventArgs(object oldValue, object newValue) {
            this.oldValue = oldValue;
            this.newValue = newValue;
        }

        public object OldValue { get { return this.oldValue; } }
        public object NewValue { get { return this.newValue; } }
    }
    public class PersistentObjectEventArgs : EventArgs {
        PersistentObject obj;
        public PersistentObjectEventArgs(PersistentObject obj) {
            this.obj = obj;
        }

        public PersistentObject Object { get { return this.obj;  } }
    }
    public class PersistentObjectsEventArgs : EventArgs {
        IList objects;
        public PersistentObjectsEventArgs(IList objects) {
            this.objects = objects;
        }

        public IList Objects { get { return this.objects; } }
    }
    /// <summary>
    /// Cancel starts false and only changes when a handler sets it.
    /// </summary>
    public class PersistentObjectCancelEventArgs : PersistentObjectEventArgs {
        bool cancel;
        public PersistentObjectCancelEventArgs(PersistentObject obj)
            : base(obj) {
        }
        public bool Cancel {
            get { return this.cancel; }
            set { this.cancel = value; }
        }
    }
    /// <summary>
    /// Internal to the assembly; pairs the object with a PersistentObjectState value.
    /// </summary>
    class PersistentObjectStateChangedEventArgs : PersistentObjectEventArgs {
        PersistentObjectState state;
        public PersistentObjectStateChangedEventArgs(PersistentObject obj, PersistentObjectState state)
            : base(obj) {
            this.state = state;
        }
        public PersistentObjectState State {
            get { return this.state; }
        }

    }
    #endregion
    #region Drawing
    /// <summary>
    /// Graphics and Cache are read from ObjectInfo, so ObjectInfo must be non-null when they are
    /// used.
    /// </summary>
    public class CustomDrawObjectEventArgs : EventArgs {
        ObjectInfoArgs objectInfo;
        Rectangle bounds;
        bool handled;

        public CustomDrawObjectEventArgs(ObjectInfoArgs objectInfo, Rectangle bounds) {
            this.objectInfo = objectInfo;
            this.bounds = bounds;
        }
        public Rectangle Bounds { get { return this.bounds; } }

        public ObjectInfoArgs ObjectInfo { get { return this.objectInfo; } }
        /// <summary>
        /// Starts false; handlers can set it, and derived classes can override it.
        /// </summary>
        public virtual bool Handled { 
            get { return this.handled; }
            set { this.handled = value; }
        }

        public virtual Graphics Graphics { get { return this.ObjectInfo.Graphics; } }
        public virtual DevExpress.Utils.Drawing.GraphicsCache Cache { get { return this.ObjectInfo.Cache; } }
        /// <summary>
        /// Lets derived classes change the drawing area after construction, since Bounds has no
        /// setter.
        /// </summary>
        protected void SetBounds(Rectangle bounds) { this.bounds = bounds;  }

    }
    #endregion
    #region UI
    /// <summary>
    /// Not derived from EventArgs; DialogResult starts as None and Handled as false until a handler
    /// sets them.
    /// </summary>
    public class ShowFormEventArgs {
        DialogResult dialogResult = DialogResult.None;
        #region Properties
        bool handled;
        public bool Handled { get { return this.handled; } set { this.handled = value; } }
        public DialogResult DialogResult { get { return this.dialogResult; } set { this.dialogResult = value; } }
        #endregion
    }
    public class AppointmentFormEventArgs : ShowFormEventArgs {
        Appointment apt;
        public AppointmentFormEventArgs(Appointment apt) {
            this.apt = apt;
        }

        public Appointment Appointment { get { return this.apt; } }
    }
    /// <summary>
    /// DeleteSeries starts false and only changes when a handler sets it.
    /// </summary>
    public class DeleteRecurrentAppointmentFormEventArgs : AppointmentFormEventArgs {
        bool deleteSeries = false;
        public DeleteRecurrentAppointmentFormEventArgs(Appointment apt)
            : base(apt) {
        }

        public bool DeleteSeries {
            get { return this.deleteSeries; }
            set { this.deleteSeries = value; }
        }
    }
    public class RemindersFormEventArgs : ShowFormEventArgs {
        ReminderAlertNotificationCollection alerts;
        public RemindersFormEventArgs(ReminderAlertNotificationCollection alerts) {
            this.alerts = alerts;
        }

        public ReminderAlertNotificationCollection AlertNotifications { get { return this.alerts; } }
    }
    public class GotoDateFormEventArgs : ShowFormEventArgs {
        /// <summary>
        /// Date starts at DateTime.MinValue and the view type at Day until a handler changes them.
        /// </summary>
        DateTime date = DateTime.MinValue;
        SchedulerViewType viewType;

        public GotoDateFormEventArgs() {
            this.viewType = SchedulerViewType.Day;
        }

        public DateTime Date {
            get { return this.date; }
            set { this.date = value; }
        }

        public SchedulerViewType SchedulerViewType {
            get { return this.viewType; }
            set { this.viewType = value; }
        }
    }
    /// <summary>
    /// Not derived from EventArgs; only exposes the alert collection passed in.
    /// </summary>
    public class ReminderEventArgs {
        ReminderAlertNotificationCollection alertNotifications;
        public ReminderEventArgs(ReminderAlertNotificationCollection alertNotifications) {
            this.alertNotifications = alertNotifications;
        }

        public ReminderAlertNotificationCollection AlertNotifications {
            get { return this.alertNotifications; }
        }
    }
    public class AppointmentImagesEventArgs : EventArgs {
        AppointmentImageInfoCollection imageInfos;
        Appointment apt;
        public AppointmentImagesEventArgs(Appointment apt, AppointmentImageInfoCollection imageInfos) {
            this.apt = apt;
            this.imageInfos = imageInfos;
        }

        public AppointmentImageInfoCollection ImageInfoList { get { return this.imageInfos; } }
        public Appointment Appointment { get { return this.apt; } }
    }
    /// <summary>
    /// Menu is settable, so a handler can put a different menu object in its place.
    /// </summary>
    public class PrepareContextMenuEventArgs : EventArgs {
        SchedulerPopupMenu menu;
        public PrepareContextMenuEventArgs(SchedulerPopupMenu menu) {
            this.menu = menu;
        }

        public SchedulerPopupMenu Menu {
            get { return this.menu; }
            set { this.menu = value; }
        }
    }
    #endregion
    #region Exchange
    public class AppointmentEventArgs : PersistentObjectEventArgs {
        public AppointmentEventArgs(Appointment apt)
            : base(apt) {
        }

        /// <summary>
        /// The cast cannot fail, because the constructor only accepts an Appointment; a null
        /// appointment yields null.
        /// </summary>
        public Appointment Appointment { get { return (Appointment)Object; } }
    }
    public class ExchangeAppointmentEventArgs : AppointmentEventArgs { 
        public ExchangeAppointmentEventArgs(Appointment apt)
            : base(apt) {
        }
        #region Id
        /// <summary>
        /// Null until a handler assigns it; typed object, so any key type fits.
        /// </summary>
        object id;
        public object Id {
            get { return this.id;  }
            set { this.id = value; }
        }
        #endregion
    }
    public class ImportAppointmentEventArgs : AppointmentEventArgs {
        public ImportAppointmentEventArgs(Appointment apt) : base(apt) {}
    }
    public class ExportAppointmentEventArgs : AppointmentEventArgs {
        public ExportAppointmentEventArgs(Appointment apt)  : base(apt) {}
    }
    /// <summary>
    /// Not derived from EventArgs; wraps the interval passed in.
    /// </summary>
    public class TimeIntervalEventArgs {
        TimeInterval interval;
        public TimeIntervalEventArgs(TimeInterval interval) {
            this.interval = interval;
        }

        public TimeInterval Interval { get { return this.interval; } }
    }

    /// <summary>
    /// Adds a Cancel flag, false by default, to the standard list-change arguments.
    /// </summary>
    public class CancelListChangedEventArgs : ListChangedEventArgs {
        public CancelListChangedEventArgs(ListChangedType listChangedType, int newIndex, int oldIndex) 
            : base(listChangedType, newIndex, oldIndex) {
        }
        #region Calcel
        bool cancel;
        public bool Cancel {
            get { return this.cancel; }
            set { this.cancel = value; }
        }
        #endregion
    }
    #endregion
}
