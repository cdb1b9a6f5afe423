/*
 * Specializes the persistent object storage for appointments. Its factory overrides give the base
 * class an AppointmentCollection and an AppointmentDataManager, and the typed properties cast the
 * base members back to those types. Public collection operations forward to Items unchanged, while
 * date saving and the feature checks read the data manager. Label and status collections are
 * created with the storage and have designer hooks that persist them only when changed.
 */
#region Using Directives
using System;
using System.ComponentModel;
using System.Collections.Generic;
using DevExpress.Utils;
using DevExpress.XtraScheduler.Native;
using DevExpress.XtraScheduler.Data;
using DevExpress.XtraScheduler.Drawing;
#endregion

namespace DevExpress.XtraScheduler {
	#region AppointmentStorage
	public class AppointmentStorage : PersistentObjectStorage {
		/// <summary>
		/// Assigned only in the constructor; the Reset methods reload contents in place rather than
		/// replacing the collections.
		/// </summary>
		AppointmentLabelCollection labels;
		AppointmentStatusCollection statuses;
		public AppointmentStorage(SchedulerStorage storage)
			: base(storage) {
			this.labels = new AppointmentLabelCollection();
			this.statuses = new AppointmentStatusCollection();
		}
		#region Statuses
		[Category("Appearance"), Description("Gets the collection of appointment statuses."),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public AppointmentStatusCollection Statuses { get { return statuses; } }
		/// <summary>
		/// The designer finds ShouldSerializeStatuses and ResetStatuses by name. Statuses is
		/// written only when its content differs from the defaults, and a reset reloads the
		/// defaults into the same collection.
		/// </summary>
		bool ShouldSerializeStatuses() { return !statuses.HasDefaultContent(); }
		void ResetStatuses() { statuses.LoadDefaults(); }
		#endregion
		#region Labels
		[Category("Appearance"), Description("Gets the collection of appointment labels."),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public AppointmentLabelCollection Labels { get { return labels; } }
		/// <summary>
		/// Same pattern as Statuses: labels are persisted only when they differ from the defaults.
		/// </summary>
		bool ShouldSerializeLabels() { return !labels.HasDefaultContent(); }
		void ResetLabels() { labels.LoadDefaults(); }
		#endregion
		#region DataManager
		/// <summary>
		/// Hides the base property with a typed one; the cast expects the object made by
		/// CreateDataManager.
		/// </summary>
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public new AppointmentDataManager DataManager { get { return (AppointmentDataManager)base.DataManager; } }
		#endregion
		#region this[index]
		[Description("Provides indexed access to individual items in the collection which can be accessed via the storage's AppointmentStorage.Items property.")]
		public new Appointment this[int index] {
			get { return (Appointment)base[index]; }
		}
		#endregion
		[Category("Data"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(false)]
		public new AppointmentCollection Items { get { return (AppointmentCollection)base.Items; } }
		[Category("Data"), Description("Gets an object that allows the persistent properties of the appointments maintained by the current storage to be bound to appropriate fields in the data source."),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public AppointmentMappingInfo Mappings { get { return (AppointmentMappingInfo)base.Mappings; } }
		[Category("Data"), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public AppointmentCustomFieldMappingCollection CustomFieldMappings { get { return (AppointmentCustomFieldMappingCollection)base.CustomFieldMappings; } }
		#region DateSaving
		/// <summary>
		/// The value lives on the data manager, not here. DefaultValue lets the designer skip
		/// writing LocalTime.
		/// </summary>
		[Category("Behavior"), DefaultValue(DateSavingType.LocalTime), Description("Gets or sets a value indicating how the time of scheduled appointments should be saved.")]
		public DateSavingType DateSaving { get { return DataManager.DateSaving; } set { DataManager.DateSaving = value; } }
		#endregion
		/// <summary>
		/// Needs both the Type and RecurrenceInfo mappings; with only RecurrenceInfo mapped, it is
		/// false.
		/// </summary>
		[Browsable(false)]
		public bool SupportsRecurrence { get { return DataManager.Mappings["Type"] != null && DataManager.Mappings["RecurrenceInfo"] != null; } }
		/// <summary>
		/// True as soon as ReminderInfo has a mapping, whatever else is mapped.
		/// </summary>
		[Browsable(false)]
		public bool SupportsReminders { get { return DataManager.Mappings["ReminderInfo"] != null; } }
		#region Protected
		protected override PersistentObjectCollection CreateCollection() {
			return new AppointmentCollection(Storage);
		}
		/// <summary>
		/// Hands the data manager the current Items collection, the same one the public operations
		/// below work on.
		/// </summary>
		protected override DataManager CreateDataManager() {
			return new AppointmentDataManager((SchedulerStorage)Storage, Items);
		}
		#endregion
		public bool IsNewAppointment(Appointment apt) {
			return Items.IsNewAppointment(apt);
		}
		/// <summary>
		/// This and the following methods forward straight to Items with no checks of their own.
		/// Null, duplicate or unknown appointments are handled however the collection handles them,
		/// and Add returns the index the collection reports.
		/// </summary>
		public void AddRange(Appointment[] items) {
			Items.AddRange(items);
		}
		public int Add(Appointment apt) {
			return Items.Add(apt);
		}
		public void Remove(Appointment apt) {
			Items.Remove(apt);
		}
		public bool Contains(Appointment apt) {
			return Items.Contains(apt);
		}
		/// <summary>
		/// Exceptions, occurrences and conflicts are all computed by the collection from the given
		/// pattern or appointment.
		/// </summary>
		public AppointmentBaseCollection GetExceptions(Appointment pattern) {
			return Items.GetExceptions(pattern);
		}
		public Appointment GetOccurrence(Appointment pattern, int recurrenceIndex) {
			return Items.GetOccurrence(pattern, recurrenceIndex);
		}
		public Appointment CreateException(Appointment pattern, AppointmentType type, int recurrenceIndex) {
			return Items.CreateException(pattern, type, recurrenceIndex);
		}
		public void RestoreOccurrence(Appointment apt) {
			Items.RestoreOccurrence(apt);
		}
		public AppointmentBaseCollection GetConflicts(Appointment appointment, TimeInterval interval) {
			return Items.GetConflicts(appointment, interval);
		}
	}
	#endregion
}
