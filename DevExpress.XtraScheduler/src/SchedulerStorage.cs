/*
 * A designer component that owns one appointment storage and one resource storage and routes their
 * notifications out as public events. Appointment handlers run inside a data manager
 * BeginUpdate/EndUpdate pair, and appointment loads, clears, inserts, changes and deletes also
 * reach a reminder engine whose alerts are forwarded back out. BeginUpdate/EndUpdate, which
 * BeginInit/EndInit also use, nest a lock. While it holds, inserted, changed and deleted
 * appointments are queued into three lists and data-source changes are only recorded, to be raised
 * when the lock is released. Mapping changes on either data manager raise DataSourceChanged and
 * refresh data. Import, export and synchronization use types created by name from companion
 * assemblies.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Reflection;
using System.Runtime.Serialization.Formatters;
using System.Xml.Serialization;
using System.IO;
using DevExpress.XtraScheduler;
using DevExpress.XtraScheduler.Data;
using DevExpress.XtraScheduler.Exchange;
using DevExpress.XtraScheduler.Native;
namespace DevExpress.XtraScheduler {
	#region SchedulerStorage
	[
	DesignerAttribute("DevExpress.XtraScheduler.Design.SchedulerStorageDesigner,DevExpress.XtraScheduler3.Design"),
	ToolboxItem(true),
	ToolboxBitmap(typeof(SchedulerStorage), "Images.SchedulerStorage.bmp")
	]
	public class SchedulerStorage : Component, ISupportInitialize {
		#region Fields
		ResourceStorage resources;
		AppointmentStorage appointments;
		/// <summary>
		/// Created in the constructor; its ReminderAlert is forwarded through OnRemindersAlerted,
		/// and Dispose detaches, disposes and nulls it.
		/// </summary>
		ReminderEngine remindersEngine;
		EventHandler onDataSourceChanged;
		EventHandler onNewDBObjectError;
		EventHandler onAppointmentCollectionLoaded;
		EventHandler onAppointmentCollectionCleared;
		CancelListChangedEventHandler onAppointmentCollectionAutoReloading;
		PersistentObjectCancelEventHandler onAppointmentInserting;
		PersistentObjectCancelEventHandler onAppointmentDeleting;
		PersistentObjectsEventHandler onAppointmentsInserted;
		PersistentObjectEventHandler onAppointmentChanging;
		PersistentObjectsEventHandler onAppointmentsChanged;
		PersistentObjectsEventHandler onAppointmentsDeleted;
		EventHandler onResourceCollectionLoaded;
		EventHandler onResourceCollectionCleared;
		CancelListChangedEventHandler onResourceCollectionAutoReloading;
		PersistentObjectCancelEventHandler onResourceInserting;
		PersistentObjectCancelEventHandler onResourceDeleting;
		PersistentObjectCancelEventHandler onFilterResource;
		PersistentObjectCancelEventHandler onInternalFilterResource;
		PersistentObjectEventHandler onResourceInserted;
		PersistentObjectEventHandler onResourceChanging;
		PersistentObjectEventHandler onResourceChanged;
		PersistentObjectEventHandler onResourceDeleted;
		TimeIntervalEventHandler onFetchAppointments;
		ReminderEventHandler onReminderAlert;
		/// <summary>
		/// True between BeginInit and EndInit; during that time EnableReminders only stores the
		/// flag, and EndInit applies it to the engine.
		/// </summary>
		bool isLoading = false;
		/// <summary>
		/// Set when RaiseDataSourceChanged is called under the update lock, so the outermost
		/// EndUpdate raises the event and refreshes data; every BeginUpdate resets it.
		/// </summary>
		bool dataSourceChangedRaised;
		/// <summary>
		/// Pending batches filled while appointment events are suspended; RaiseSuspendedEvents
		/// raises one event for each non-empty list.
		/// </summary>
		AppointmentBaseCollection insertedAppointments = new AppointmentBaseCollection();
		AppointmentBaseCollection changedAppointments = new AppointmentBaseCollection();
		AppointmentBaseCollection deletedAppointments = new AppointmentBaseCollection();
		/// <summary>
		/// Nesting depth of SuspendAppointmentEvents; inserted, changed and deleted events are
		/// queued while it is above zero.
		/// </summary>
		int suspendAppointmentEventsCount = 0;
		bool enableReminders = true;
		/// <summary>
		/// Nesting depth of BeginUpdate; IsUpdateLocked is true while it is above zero.
		/// </summary>
		int updateCount = 0;
		/// <summary>
		/// Re-entry guard for RaiseFetchAppointments: if a handler or the refresh after it calls
		/// GetAppointments again, that nested call raises nothing.
		/// </summary>
		int onGetAppointmentsRecurseCount = 0;
		#endregion
		#region ctor
		/// <summary>
		/// The storages are created before SubscribeDataManagerEvents, which reads their
		/// DataManager objects; the alert handler attached here is removed in Dispose.
		/// </summary>
		public SchedulerStorage() {
			this.appointments = new AppointmentStorage(this);
			this.resources = new ResourceStorage(this);
			this.remindersEngine = new ReminderEngine();
			this.remindersEngine.ReminderAlert += new ReminderEventHandler(OnRemindersAlerted);
			SubscribeDataManagerEvents();
		}
		/// <summary>
		/// Adds itself to the container when one is given; a null container is ignored.
		/// </summary>
		public SchedulerStorage(IContainer components) :this() {
			if ((components != null))
				components.Add(this);
		}
		#endregion
		#region Properties
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		[Description("Gets a storage object that contains appointment related information.")]		
		[Category("Data")]
		public AppointmentStorage Appointments { get { return appointments; } }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		[Description("Gets the object which manages resources for appointments.")]		
		[Category("Data")]
		public ResourceStorage Resources { get { return resources; } }
		[ Browsable(false) ]
		public bool SupportsRecurrence {
			get { return this.appointments.SupportsRecurrence; }
		}
		[ Browsable(false) ]
		public bool SupportsReminders {
			get { return this.appointments.SupportsReminders; }
		}
		[ Browsable(false) ]
		public bool UnboundMode { get { return this.appointments.UnboundMode; } }
		[DefaultValue(true)]
		[Description("Gets or sets whether reminders are enabled.")]
		[Category("Behavior")]
		public bool EnableReminders {
			get { return enableReminders; }
			set {
				if (enableReminders == value)
					return;
				enableReminders = value;
				if (isLoading)
					return;
				this.remindersEngine.Enabled = enableReminders;
			}
		}
		[Browsable(false)]
		public bool RemindersEnabled { get { return EnableReminders && SupportsReminders; } }
		bool IsAppointmentEventsSuspended { get { return suspendAppointmentEventsCount > 0; } }
		[Browsable(false)]
		public bool IsUpdateLocked { get { return updateCount > 0; } }
		#endregion 
		#region Events
		/// <summary>
		/// Internal notifications; DataSourceChanged is held back while the update lock is active.
		/// </summary>
		protected internal event EventHandler DataSourceChanged { add { onDataSourceChanged += value; } remove { onDataSourceChanged -= value; } }
		protected internal event EventHandler NewDBObjectError { add { onNewDBObjectError += value; } remove { onNewDBObjectError -= value; } }
		#region AppointmentStorage
		[Description("Fires after appointments have been loaded into the AppointmentStorage.Items collection.")]
		public event EventHandler AppointmentCollectionLoaded { add { onAppointmentCollectionLoaded += value; } remove { onAppointmentCollectionLoaded -= value; } }
		[Description("Fires after the appointment collection has been cleared.")]
		public event EventHandler AppointmentCollectionCleared { add { onAppointmentCollectionCleared += value; } remove { onAppointmentCollectionCleared -= value; } }
		[Description("Occurs when the data source which contains appointment records is modified and appointments are set to be automatically reloaded.")]
		public event CancelListChangedEventHandler AppointmentCollectionAutoReloading { add { onAppointmentCollectionAutoReloading += value; } remove { onAppointmentCollectionAutoReloading -= value; } }
		[Description("Allows you to cancel the insertion of an appointment.")]
		public event PersistentObjectCancelEventHandler AppointmentInserting { add { onAppointmentInserting += value; } remove { onAppointmentInserting -= value; } } 
		[Description("Allows you to cancel the deletion of an appointment.")]
		public event PersistentObjectCancelEventHandler AppointmentDeleting { add { onAppointmentDeleting += value; } remove { onAppointmentDeleting -= value; } }
		[Description("Fires after an appointment has been added to the collection.")]
		public event PersistentObjectsEventHandler AppointmentsInserted { add { onAppointmentsInserted += value; } remove { onAppointmentsInserted -= value; } }
		public event PersistentObjectEventHandler AppointmentChanging { add { onAppointmentChanging += value; } remove { onAppointmentChanging -= value; } }
		[Description("Fires when the appointment's property(s) has been changed.")]
		public event PersistentObjectsEventHandler AppointmentsChanged { add { onAppointmentsChanged += value; } remove { onAppointmentsChanged -= value; } }
		[Description("Fires after an appointment has been deleted.")]
		public event PersistentObjectsEventHandler AppointmentsDeleted { add { onAppointmentsDeleted += value; } remove { onAppointmentsDeleted -= value; } }
		#endregion
		#region ResourceStorage
		[Description("Fires after resource appointments have been loaded into the ResourceStorage.Items collection.")]
		public event EventHandler ResourceCollectionLoaded { add { onResourceCollectionLoaded += value; } remove { onResourceCollectionLoaded -= value; } }
		[Description("Fires after the resource collection has been cleared.")]
		public event EventHandler ResourceCollectionCleared { add { onResourceCollectionCleared += value; } remove { onResourceCollectionCleared -= value; } }
		[Description("Occurs when the data source which contains resources is modified and the automatic reloading of resources is enabled.")]
		public event CancelListChangedEventHandler ResourceCollectionAutoReloading { add { onResourceCollectionAutoReloading += value; } remove { onResourceCollectionAutoReloading -= value; } }
		[Description("Allows the adding of a resource to be cancelled.")]
		public event PersistentObjectCancelEventHandler ResourceInserting { add { onResourceInserting += value; } remove { onResourceInserting -= value; } }
		[Description("Fires after a resource appointment has been added to the collection.")]
		public event PersistentObjectEventHandler ResourceInserted { add { onResourceInserted += value; } remove { onResourceInserted -= value; } }
		public event PersistentObjectEventHandler ResourceChanging { add { onResourceChanging += value; } remove { onResourceChanging -= value; } }
		[Description("Fires when the resource's properties are changed.")]
		public event PersistentObjectEventHandler ResourceChanged { add { onResourceChanged += value; } remove { onResourceChanged -= value; } }
		[Description("Allows the deletion of a resource to be cancelled.")]
		public event PersistentObjectCancelEventHandler ResourceDeleting { add { onResourceDeleting += value; } remove { onResourceDeleting -= value; } }
		[Description("Fires after a resource appointment has been deleted.")]
		public event PersistentObjectEventHandler ResourceDeleted { add { onResourceDeleted += value; } remove { onResourceDeleted -= value; } }
		[Description("Enables specific resources to be hidden in the XtraScheduler control.")]
		public event PersistentObjectCancelEventHandler FilterResource { add { onFilterResource += value; } remove { onFilterResource -= value; } }
		internal event PersistentObjectCancelEventHandler InternalFilterResource { add { onInternalFilterResource += value; } remove { onInternalFilterResource -= value; } }
		#endregion
		#region FetchAppointments
		[Description("Occurs before the  starts retrieving the appointments for the specified time interval.")]
		public event TimeIntervalEventHandler FetchAppointments { add { onFetchAppointments += value; } remove { onFetchAppointments -= value; } }
		#endregion
		#region Reminders
		public event ReminderEventHandler ReminderAlert { add { onReminderAlert += value; } remove { onReminderAlert -= value; } }
		#endregion
		#endregion
		#region DataSource Events
		/// <summary>
		/// Under the update lock this only records the change; EndUpdate raises it once the
		/// outermost lock is released.
		/// </summary>
		protected internal virtual void RaiseDataSourceChanged() {
			if (IsUpdateLocked) {
				this.dataSourceChangedRaised = true;
				return;
			}
			if (onDataSourceChanged != null)
				onDataSourceChanged(this, EventArgs.Empty);
		}
		protected internal virtual void RaiseNewDBObjectError() {
			if (onNewDBObjectError != null) onNewDBObjectError(this, EventArgs.Empty);
		}
		#endregion
		#region AppointmentStorge Events
		/// <summary>
		/// The reminder engine receives the loaded items before any subscriber is notified.
		/// </summary>
		protected internal virtual void RaiseAppointmentCollectionLoaded() {
			this.remindersEngine.OnAppointmentCollectionLoaded(appointments.Items);
			if (onAppointmentCollectionLoaded != null) onAppointmentCollectionLoaded(this, EventArgs.Empty);
		}
		protected internal virtual void RaiseAppointmentCollectionCleared() {
			this.remindersEngine.OnAppointmentCollectionCleared();
			if (onAppointmentCollectionCleared != null) onAppointmentCollectionCleared(this, EventArgs.Empty);
		}
		protected internal virtual void RaiseAppointmentCollectionAutoReloading(CancelListChangedEventArgs e) {
			if (onAppointmentCollectionAutoReloading != null) onAppointmentCollectionAutoReloading(this, e);
		}
		/// <summary>
		/// Nested calls return at once. Nothing happens without a FetchAppointments handler; after
		/// handlers run, RefreshData is called only when Appointments.AutoReload is false, and
		/// finally restores the counter even if a handler throws.
		/// </summary>
		protected internal virtual void RaiseFetchAppointments(TimeInterval interval) {
			if (onGetAppointmentsRecurseCount > 0)
				return;
			onGetAppointmentsRecurseCount++;
			try {
				if (onFetchAppointments != null) {
					onFetchAppointments(this, new TimeIntervalEventArgs(interval));
					if (!Appointments.AutoReload)
						RefreshData();
				}
			}
			finally {
				onGetAppointmentsRecurseCount--;
			}
		}
		/// <summary>
		/// Skipped entirely while the data manager is loading, so neither custom fields nor the
		/// event are produced then; custom fields are created before any handler receives the
		/// object.
		/// </summary>
		protected internal virtual void RaiseAppointmentInserting(PersistentObjectCancelEventArgs e) {
			if (this.Appointments.DataManager.IsLoadingInProgress)
				return;
			this.Appointments.DataManager.CreateCustomFields(e.Object);
			if (onAppointmentInserting != null) {
				this.Appointments.DataManager.BeginUpdate();
				try {
					onAppointmentInserting(this, e);
				}
				finally {
					this.Appointments.DataManager.EndUpdate();
				}
			}
		}
		/// <summary>
		/// While suspended, the objects are only queued, and neither the engine nor handlers hear
		/// of them; otherwise the engine is told first, then handlers run inside a data manager
		/// update.
		/// </summary>
		protected internal virtual void RaiseAppointmentsInserted(PersistentObjectsEventArgs e) {
			if (this.IsAppointmentEventsSuspended) {
				this.insertedAppointments.AddRange(e.Objects);
				return;
			}
			this.remindersEngine.OnAppointmentsInserted(e.Objects);
			if (onAppointmentsInserted != null) {
				this.Appointments.DataManager.BeginUpdate();
				try {
					onAppointmentsInserted(this, e);
				}
				finally {
					this.Appointments.DataManager.EndUpdate();
				}
			}
		}
		protected internal virtual void RaiseAppointmentChanging(PersistentObjectEventArgs e) {
			if (onAppointmentChanging != null) {
				this.Appointments.DataManager.BeginUpdate();
				try {
					onAppointmentChanging(this, e);
				}
				finally {
					this.Appointments.DataManager.EndUpdate();
				}
			}
		}
		/// <summary>
		/// Same pattern as inserts: queued while suspended, otherwise the engine first and then
		/// handlers inside a data manager update.
		/// </summary>
		protected internal virtual void RaiseAppointmentsChanged(PersistentObjectsEventArgs e) {
			if (this.IsAppointmentEventsSuspended) {
				this.changedAppointments.AddRange(e.Objects);
				return;
			}
			this.remindersEngine.OnAppointmentsChanged(e.Objects);
			if (onAppointmentsChanged != null) {
				this.Appointments.DataManager.BeginUpdate();
				try {
					onAppointmentsChanged(this, e);
				}
				finally {
					this.Appointments.DataManager.EndUpdate();
				}
			}
		}
		protected internal virtual void RaiseAppointmentDeleting(PersistentObjectCancelEventArgs e) {
			if (onAppointmentDeleting != null) {
				this.Appointments.DataManager.BeginUpdate();
				try {
					onAppointmentDeleting(this, e);
				}
				finally {
					this.Appointments.DataManager.EndUpdate();
				}
			}
		}
		/// <summary>
		/// While suspended, deletions are merged with the pending insert and change lists instead
		/// of simply appended.
		/// </summary>
		protected internal virtual void RaiseAppointmentsDeleted(PersistentObjectsEventArgs e) {
			if (this.IsAppointmentEventsSuspended) {
				RegisterDeletedAppointments(e.Objects);
				return;
			}
			this.remindersEngine.OnAppointmentsDeleted(e.Objects);
			if (onAppointmentsDeleted != null) {
				this.Appointments.DataManager.BeginUpdate();
				try {
					onAppointmentsDeleted(this, e);
				}
				finally {
					this.Appointments.DataManager.EndUpdate();
				}
			}
		}
		void RegisterDeletedAppointments(ICollection apts) {
			foreach (Appointment apt in apts)
				RegisterDeletedAppointment(apt);
		}
		/// <summary>
		/// Merges a deletion into the pending lists so the replay shows the net result: inserted
		/// then deleted gives no event at all; changed then deleted is reported only as deleted.
		/// E.g. insert A, change B, delete A and B gives no Inserted, no Changed, and Deleted with
		/// B only.
		/// </summary>
		void RegisterDeletedAppointment(Appointment apt) {
			if (this.insertedAppointments.Contains(apt)) {
				this.insertedAppointments.Remove(apt);
				return;
			}
			if (this.changedAppointments.Contains(apt)) {
				this.changedAppointments.Remove(apt);
				this.deletedAppointments.Add(apt);
				return;
			}
			this.deletedAppointments.Add(apt);
		}
		#endregion
		#region ResourceStorage Events
		protected internal virtual void RaiseResourceCollectionLoaded() {
			if (onResourceCollectionLoaded != null) onResourceCollectionLoaded(this, EventArgs.Empty);
		}
		protected internal virtual void RaiseResourceCollectionCleared() {
			if (onResourceCollectionCleared != null) onResourceCollectionCleared(this, EventArgs.Empty);
		}
		protected internal virtual void RaiseResourceCollectionAutoReloading(CancelListChangedEventArgs e) {
			if (onResourceCollectionAutoReloading != null) onResourceCollectionAutoReloading(this, e);
		}
		/// <summary>
		/// Like the appointment version, this is skipped during loading and creates custom fields
		/// first, but handlers run without a data manager update.
		/// </summary>
		protected internal virtual void RaiseResourceInserting(PersistentObjectCancelEventArgs e) {
			if (this.Resources.DataManager.IsLoadingInProgress)
				return;
			this.Resources.DataManager.CreateCustomFields(e.Object);
			if (onResourceInserting != null) onResourceInserting(this, e);
		}
		/// <summary>
		/// Suppressed while the resource data manager is loading.
		/// </summary>
		protected internal virtual void RaiseResourceInserted(PersistentObjectEventArgs e) {
			if (this.Resources.DataManager.IsLoadingInProgress)
				return;
			if (onResourceInserted != null) onResourceInserted(this, e);
		}
		protected internal virtual void RaiseResourceChanging(PersistentObjectEventArgs e) {
			if (onResourceChanging != null) onResourceChanging(this, e);
		}
		protected internal virtual void RaiseResourceChanged(PersistentObjectEventArgs e) {
			if (onResourceChanged != null) onResourceChanged(this, e);
		}
		protected internal virtual void RaiseResourceDeleting(PersistentObjectCancelEventArgs e) {
			if (onResourceDeleting != null) onResourceDeleting(this, e);
		}
		protected internal virtual void RaiseResourceDeleted(PersistentObjectEventArgs e) {
			if (onResourceDeleted != null) onResourceDeleted(this, e);
		}
		protected internal virtual void RaiseFilterResource(PersistentObjectCancelEventArgs e) {
			if (onFilterResource != null) onFilterResource(this, e);
		}
		protected internal virtual void RaiseInternalFilterResource(PersistentObjectCancelEventArgs e) {
			if (onInternalFilterResource != null) onInternalFilterResource(this, e);
		}
		#endregion
		#region Reminders events
		protected internal virtual void RaiseReminderAlert(object sender, ReminderEventArgs e) {
			if (onReminderAlert != null) onReminderAlert(sender, e);
		}
		#endregion 
		/// <summary>
		/// The null check lets a second Dispose skip the engine; data manager mapping handlers are
		/// detached on every call.
		/// </summary>
		protected override void Dispose(bool disposing) {
			if (this.remindersEngine != null) {
				this.remindersEngine.ReminderAlert -= new ReminderEventHandler(OnRemindersAlerted);
				this.remindersEngine.Dispose();
				this.remindersEngine = null;
			}
			UnsubscribeDataManagerEvents();
			base.Dispose(disposing);
		}
		#region Transaction
		/// <summary>
		/// Each call raises the lock depth, resets the recorded data-source change and suspends
		/// appointment events, which also empties the pending lists; each call needs a matching
		/// EndUpdate.
		/// </summary>
		public void BeginUpdate() {
			this.updateCount++;
			this.dataSourceChangedRaised = false;
			SuspendAppointmentEvents();
		}
		/// <summary>
		/// Calls made without a lock are ignored. Only the call that brings the depth to zero calls
		/// ResumeAppointmentEvents and, if a change was recorded, raises DataSourceChanged and
		/// refreshes. E.g. BeginUpdate, a mapping change, EndUpdate gives one DataSourceChanged and
		/// one RefreshData at EndUpdate.
		/// </summary>
		public void EndUpdate() {
			if (this.IsUpdateLocked) {
				this.updateCount--;
				if (!IsUpdateLocked) {
					ResumeAppointmentEvents();
					if (this.dataSourceChangedRaised) {
						this.dataSourceChangedRaised = false;
						RaiseDataSourceChanged();
						RefreshData();
					}
				}
			}
		}
		#endregion
		#region ISupportInitialize Members
		/// <summary>
		/// Labels and statuses are emptied so that only those added before EndInit remain; the
		/// update lock holds events back during initialization.
		/// </summary>
		public void BeginInit() {
			Appointments.Labels.Clear();
			Appointments.Statuses.Clear();
			BeginUpdate();
			this.isLoading = true;
		}
		/// <summary>
		/// Collections still empty get their defaults; isLoading is cleared before EndUpdate
		/// releases held events, and the reminder engine receives the final EnableReminders value
		/// last.
		/// </summary>
		public void EndInit() {
			if (Appointments.Labels.Count <= 0)
				Appointments.Labels.LoadDefaults();
			if (Appointments.Statuses.Count <= 0)
				Appointments.Statuses.LoadDefaults();
			this.isLoading = false;
			EndUpdate();
			this.remindersEngine.Enabled = EnableReminders;
		}
		#endregion
		#region Suspended events
		/// <summary>
		/// Every call empties all three pending lists, including any filled under an outer
		/// suspension, before raising the depth.
		/// </summary>
		internal void SuspendAppointmentEvents() {
			ClearSuspendedAppointmentEventsList();
			this.suspendAppointmentEventsCount++;
		}
		/// <summary>
		/// Unbalanced calls are ignored. When the depth reaches zero, queued batches go through the
		/// normal Raise methods, which now take the non-suspended path, and the lists are emptied
		/// afterwards.
		/// </summary>
		internal void ResumeAppointmentEvents() {
			if (IsAppointmentEventsSuspended) {
				this.suspendAppointmentEventsCount--;
				if (!IsAppointmentEventsSuspended) {
					RaiseSuspendedEvents();
					ClearSuspendedAppointmentEventsList();
				}
			}
		}
		void ClearSuspendedAppointmentEventsList() {
			this.insertedAppointments.Clear();
			this.changedAppointments.Clear();
			this.deletedAppointments.Clear();
		}
		/// <summary>
		/// Raised in the order inserted, changed, deleted; an empty list raises nothing.
		/// </summary>
		void RaiseSuspendedEvents() {
			if (this.insertedAppointments.Count > 0)
				RaiseAppointmentsInserted(new PersistentObjectsEventArgs(this.insertedAppointments));
			if (this.changedAppointments.Count > 0)
				RaiseAppointmentsChanged(new PersistentObjectsEventArgs(this.changedAppointments));
			if (this.deletedAppointments.Count > 0)
				RaiseAppointmentsDeleted(new PersistentObjectsEventArgs(this.deletedAppointments));
		}
		#endregion
		#region Mapping
		/// <summary>
		/// Changes to field mappings or custom field mappings of either storage go to
		/// OnMappingChanged; each storage is skipped when it or its data manager is null.
		/// </summary>
		void SubscribeDataManagerEvents() {
			if (this.appointments != null && this.appointments.DataManager != null) {
				this.appointments.DataManager.MappingInfo.Changed += new EventHandler(OnMappingChanged);
				this.appointments.DataManager.CustomFieldMappings.CollectionChanged += new EventHandler(OnMappingChanged);
			}
			if (this.resources != null && this.resources.DataManager != null) {
				this.resources.DataManager.MappingInfo.Changed += new EventHandler(OnMappingChanged);
				this.resources.DataManager.CustomFieldMappings.CollectionChanged += new EventHandler(OnMappingChanged);
			}
		}
		void UnsubscribeDataManagerEvents() {
			if (this.appointments != null && this.appointments.DataManager != null && this.appointments.DataManager.MappingInfo != null)
				this.appointments.DataManager.MappingInfo.Changed -= new EventHandler(OnMappingChanged);
			if (this.resources != null && this.resources.DataManager != null && this.resources.DataManager.MappingInfo != null)
				this.resources.DataManager.MappingInfo.Changed -= new EventHandler(OnMappingChanged);
		}
		/// <summary>
		/// Under the lock the change is only recorded and EndUpdate refreshes; otherwise the event
		/// is raised and data is refreshed at once.
		/// </summary>
		void OnMappingChanged(object sender, EventArgs e) {
			RaiseDataSourceChanged();
			if (!IsUpdateLocked)
				RefreshData();
		}
		#endregion
		#region Reminder Events
		void OnRemindersAlerted(object sender, ReminderEventArgs e) {
			RaiseReminderAlert(sender, e);
		}
		#endregion 
		#region Helper methods
		/// <summary>
		/// A Resource uses the resource data manager; any other persistent object is treated as an
		/// appointment.
		/// </summary>
		DataManager GetDataManager(PersistentObject obj) {
			if (obj is Resource)
				return Resources.DataManager;
			return Appointments.DataManager;
		}
		#endregion
		/// <summary>
		/// Unbound storages are skipped; resources are refreshed before appointments.
		/// </summary>
		public void RefreshData() {
			if (!this.Resources.UnboundMode)
				this.Resources.DataManager.Refresh(true);
			if (!this.Appointments.UnboundMode)
				this.Appointments.DataManager.Refresh(true);
		}
		/// <summary>
		/// Falls back to AppointmentLabelColor.None when the indexer returns null for labelId.
		/// </summary>
		public Color GetLabelColor(int labelId) {
			AppointmentLabel label = Appointments.Labels[labelId];
			if (label == null)
				return AppointmentLabelColor.None;
			return label.Color;
		}
		/// <summary>
		/// The id of Resource.Empty is accepted without being looked up in Items.
		/// </summary>
		protected internal bool IsValidResourceId(object id) {
			if (object.Equals(id, Resource.Empty.Id))
				return true;
			return Resources.Items.ResourceExists(id);
		}
		public object GetObjectRow(PersistentObject obj) {
			if (obj == null)
				return null;
			DataManager dataManager = GetDataManager(obj);
			if (dataManager == null)
				return null;
			return dataManager.GetObjectRow(obj);
		}
		/// <summary>
		/// Returns null for a null object or an unassigned column name; the data manager is chosen
		/// as in GetDataManager.
		/// </summary>
		public object GetObjectValue(PersistentObject obj, string columnName) {
			if (obj == null || SchedulerUtils.StringNotAssigned(columnName)) return null;
			DataManager dataManager = GetDataManager(obj);
			if (dataManager == null) return null;
			return dataManager.GetObjectValue(obj, columnName);
		}
		/// <summary>
		/// Does nothing for a null object or an unassigned column name.
		/// </summary>
		public void SetObjectValue(PersistentObject obj, string columnName, object val) {
			if (obj == null || SchedulerUtils.StringNotAssigned(columnName))
				return;
			DataManager dataManager = GetDataManager(obj);
			if (dataManager == null)
				return;
			dataManager.SetObjectValue(obj, columnName, val);
		}
		public AppointmentBaseCollection GetAppointments(DateTime start, DateTime end) {
			return GetAppointmentsCore(start, end);
		}
		public AppointmentBaseCollection GetAppointments(TimeInterval interval) {
			return GetAppointmentsCore(interval.Start, interval.End);
		}
		public AppointmentBaseCollection GetAppointments(TimeIntervalCollection interval) {
			return GetAppointmentsCore(interval.Start, interval.End);
		}
		/// <summary>
		/// Every GetAppointments overload ends here; FetchAppointments is raised for the interval
		/// before the items are queried.
		/// </summary>
		AppointmentBaseCollection GetAppointmentsCore(DateTime start, DateTime end) {
			this.RaiseFetchAppointments(new TimeInterval(start, end));
			return Appointments.Items.GetAppointments(start, end);
		}
		#region Import and Export methods
		/// <summary>
		/// Keeps everything after this assembly's simple name in its full name and appends it to
		/// shortAssemblyName. E.g. full name "X, Version=v, Culture=c, PublicKeyToken=t" with
		/// simple name "X" gives shortAssemblyName + ", Version=v, Culture=c, PublicKeyToken=t", so
		/// the companion assembly must share this assembly's version and key.
		/// </summary>
		string CreateValidAssemblyName(string shortAssemblyName) {
			Assembly assembly = Assembly.GetExecutingAssembly();
			string fullName = assembly.GetName().FullName;
			string name = assembly.GetName().Name;
			return string.Format(shortAssemblyName + fullName.Substring(name.Length));
		}
		#region Outlook exchange
		/// <summary>
		/// Passes Stream.Null as the stream; nothing happens when the importer cannot be created.
		/// </summary>
		public void ImportFromOutlook() {
			AppointmentImporter importer = CreateOutlookImporter();
			if (importer != null)
				importer.Import(Stream.Null);
		}
		public void ExportToOutlook() {
			AppointmentExporter exporter = CreateOutlookExporter();
			if (exporter != null)
				exporter.Export(Stream.Null);
		}
		/// <summary>
		/// Data is refreshed after changes are pulled into the storage; the reverse direction below
		/// does not refresh.
		/// </summary>
		public void SynchronizeStorageWithOutlook(string outlookEntryIdFieldName) {
			AppointmentImportSynchronizer synchronizer = CreateOutlookImportSynchronizer();
			if (synchronizer != null) {
				synchronizer.ForeignIdFieldName = outlookEntryIdFieldName;
				synchronizer.Synchronize();
				RefreshData();
			}
		}
		public void SynchronizeOutlookWithStorage(string outlookEntryIdFieldName) {
			AppointmentExportSynchronizer synchronizer = CreateOutlookExportSynchronizer();
			if (synchronizer != null) {
				synchronizer.ForeignIdFieldName = outlookEntryIdFieldName;
				synchronizer.Synchronize();
			}
		}
		/// <summary>
		/// Each factory hands ExchangeHelper this storage, the companion assembly name and a type
		/// name; the methods above treat a null result as nothing to do.
		/// </summary>
		public AppointmentImporter CreateOutlookImporter() {
			return ExchangeHelper.CreateImporter(this, GetOutlookAssemblyName(), "DevExpress.XtraScheduler.Outlook.OutlookImport");
		}
		public AppointmentExporter CreateOutlookExporter() {
			return ExchangeHelper.CreateExporter(this, GetOutlookAssemblyName(), "DevExpress.XtraScheduler.Outlook.OutlookExport");
		}
		public AppointmentImportSynchronizer CreateOutlookImportSynchronizer() {
			return ExchangeHelper.CreateImportSynchronizer(this, GetOutlookAssemblyName(), "DevExpress.XtraScheduler.Outlook.OutlookImportSynchronizer");
		}
		public AppointmentExportSynchronizer CreateOutlookExportSynchronizer() {
			return ExchangeHelper.CreateExportSynchronizer(this, GetOutlookAssemblyName(), "DevExpress.XtraScheduler.Outlook.OutlookExportSynchronizer");
		}
		string GetOutlookAssemblyName() {
			return CreateValidAssemblyName("DevExpress.XtraScheduler3.OutlookExchange");
		}
		#endregion
		#region VCalendar
		/// <summary>
		/// Opens the file read-only with shared read access and closes it once the stream overload
		/// returns.
		/// </summary>
		public void ImportFromVCalendar(string path) {
			using (FileStream stream = new FileStream(path, FileMode.Open, FileAccess.Read, FileShare.Read)) {
				ImportFromVCalendar(stream);
			}
		}
		/// <summary>
		/// The importer type comes from the companion calendar-exchange assembly; nothing happens
		/// when it cannot be created.
		/// </summary>
		public void ImportFromVCalendar(Stream stream) {
			AppointmentImporter importer = ExchangeHelper.CreateImporter(this, GetVCalendarAssemblyName(), "DevExpress.XtraScheduler.VCalendar.VCalendarImporter");
			if (importer != null)
				importer.Import(stream);
		}
		/// <summary>
		/// FileMode.Create replaces any existing file at path.
		/// </summary>
		public void ExportToVCalendar(string path) {
			using (FileStream stream = new FileStream(path, FileMode.Create, FileAccess.Write, FileShare.Read)) {
				ExportToVCalendar(stream);
			}
		}
		/// <summary>
		/// Same as import: the exporter is created by name, and a null result means nothing is
		/// written.
		/// </summary>
		public void ExportToVCalendar(Stream stream) {
			AppointmentExporter exporter = ExchangeHelper.CreateExporter(this, GetVCalendarAssemblyName(), "DevExpress.XtraScheduler.VCalendar.VCalendarExporter");
			if (exporter != null)
				exporter.Export(stream);
		}
		string GetVCalendarAssemblyName() {
			return CreateValidAssemblyName("DevExpress.XtraScheduler3.VCalendarExchange");
		}
		#endregion
		#endregion
	}
	#endregion
}
