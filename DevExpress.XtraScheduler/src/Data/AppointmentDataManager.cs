/*
 * Builds scheduler appointments from the rows of a bound data source and reports collection and
 * item changes to the owning storage. Loading goes through AppointmentCollectionLoadHelper, which
 * can read from any IAppointmentLoaderProvider, this manager included. For each index the helper
 * asks the provider for an appointment and keeps only the top-level ones in the target collection.
 * It then attaches each recurrence exception to the pattern whose id the provider reports for it.
 * Row handles of exceptions are renumbered together with their owner's when a row is deleted.
 */
using System;
using System.Collections;
using DevExpress.Data.Helpers;
using DevExpress.Data.Native;
using DevExpress.XtraScheduler;
namespace DevExpress.XtraScheduler.Data {
	public class AppointmentDataManager : DataManager, IAppointmentLoaderProvider {
        /// <summary>
        /// Defaults to local time; it is only stored and returned here.
        /// </summary>
        DateSavingType dateSavingType = DateSavingType.LocalTime;
		public AppointmentDataManager(SchedulerStorage storage, AppointmentCollection objCollection) : base(storage, objCollection) {
		}
		#region Properties
        public DateSavingType DateSaving { get { return dateSavingType; } set { dateSavingType = value; } }
		public AppointmentMappingInfo MappingInfo { get { return (AppointmentMappingInfo)base.MappingInfo; } }
			#endregion
		#region Create Mappings
		protected override MappingInfoBase CreateMappingInfo() {
			return new AppointmentMappingInfo(this);
		}
		protected override MappingCollection CreateCustomMappingsCollection() {
			return new AppointmentCustomFieldMappingCollection(this);
		}
		#endregion
		#region RenumberRowHandle
		/// <summary>
		/// Exceptions are held by their pattern rather than being separate rows in the target
		/// collection, so they are renumbered here recursively along with the appointment that owns
		/// them.
		/// </summary>
		protected override void RenumberRowHandle(PersistentObject row, int deletedRowHandle) {
			base.RenumberRowHandle(row, deletedRowHandle);
			Appointment apt = (Appointment)row;
			AppointmentBaseCollection exceptions = apt.GetExceptions();
			int count = exceptions.Count;
			for (int i = 0; i < count; i++)
				RenumberRowHandle(exceptions[i], deletedRowHandle);
		}
		#endregion
		#region Create Default Mappings
		/// <summary>
		/// Adds one mapping for each value of the mapping type enumeration, in declaration order,
		/// after the base reset.
		/// </summary>
		protected override void ResetMappings() {
			base.ResetMappings();
			Native.AppointmentMappingType[] mappingTypes = (Native.AppointmentMappingType[])Enum.GetValues(typeof(Native.AppointmentMappingType));
			int count = mappingTypes.Length;
			for (int i = 0; i < count; i++)
				this.Mappings.Add(MappingInfo.CreateMapping(mappingTypes[i]));
		}
		#endregion
		#region IAppointmentProvider
		/// <summary>
		/// The manager serves as its own loader provider: an object index is a row index of the
		/// data source.
		/// </summary>
		int IAppointmentLoaderProvider.TotalObjectCount { get { return this.RowCount; } }
		Appointment IAppointmentLoaderProvider.LoadAppointment(int objectIndex) {
			return (Appointment)this.LoadObject(objectIndex);
		}
		bool IAppointmentLoaderProvider.SupportsRecurrence { get { return Storage.SupportsRecurrence; } }
		Guid IAppointmentLoaderProvider.GetPatternId(Appointment apt) {
			// The pattern id is read from the raw mapped "RecurrenceInfo" value of the exception's
			// row and parsed by the appointment.
			string val = Convert.ToString(this.GetMappedValue(apt.RowHandle, "RecurrenceInfo"));
			return apt.ReadPatternId(val);
		}
		#endregion
		protected override void LoadCollectionItems(PersistentObjectCollection target) {
			AppointmentCollectionLoadHelper.LoadAppointments(this, target);
		}
		/// <summary>
		/// The appointment type has to be known before the object exists, so it is read from the
		/// row first.
		/// </summary>
		protected override PersistentObject CreateObject(int rowHandle) {
			AppointmentType type = GetAppointmentType(rowHandle);
			return new Appointment(type);
		}
		AppointmentType GetAppointmentType(int rowHandle) {
			// A DBNull "Type" cell yields a normal appointment; any other value is converted to an
			// integer and cast to the enumeration.
			object val = GetMappedValue(rowHandle, "Type");
			if (val != DBNull.Value)
				return (AppointmentType)Convert.ToInt32(val);
			return AppointmentType.Normal;
		}
		#region Raise Events
		/// <summary>
		/// Every raise method does nothing when the manager has no storage.
		/// </summary>
		protected internal override void RaiseObjectCollectionLoaded() {
			if (Storage != null)
				Storage.RaiseAppointmentCollectionLoaded();
		}
		protected override void RaiseObjectCollectionCleared() {
			if (Storage != null)
				Storage.RaiseAppointmentCollectionCleared();
		}
		protected internal override void RaiseObjectCollectionAutoReloading(CancelListChangedEventArgs args) {
			if (Storage != null)
				Storage.RaiseAppointmentCollectionAutoReloading(args);
		}
		/// <summary>
		/// Single-object notifications are wrapped in a one-element array because the storage's
		/// inserted, changed and deleted events take a list; only the changing event takes a single
		/// object.
		/// </summary>
		protected override void RaiseObjectInserted(PersistentObject obj) {
			if (Storage != null)
				Storage.RaiseAppointmentsInserted(new PersistentObjectsEventArgs(new PersistentObject[] { obj }));
		}
		protected override void RaiseObjectChanging(PersistentObject obj) {
			if (Storage != null)
				Storage.RaiseAppointmentChanging(new PersistentObjectEventArgs(obj));
		}
		protected override void RaiseObjectChanged(PersistentObject obj) {
			if (Storage != null)
				Storage.RaiseAppointmentsChanged(new PersistentObjectsEventArgs(new PersistentObject[] { obj }));
		}
		protected override void RaiseObjectDeleted(PersistentObject obj) {
			if (Storage != null)
				Storage.RaiseAppointmentsDeleted(new PersistentObjectsEventArgs(new PersistentObject[] { obj }));
		}
		#endregion
	}
	#region AppointmentCollectionLoadHelper
	public class AppointmentCollectionLoadHelper {
		/// <summary>
		/// Works in two passes. The second pass runs only after every row is loaded, so an
		/// exception can find its pattern even when the exception comes first in the source.
		/// </summary>
		public static void LoadAppointments(IAppointmentLoaderProvider provider, PersistentObjectCollection target) {
			int count = provider.TotalObjectCount;
			// Patterns are keyed by their recurrence id. If two patterns share an id, the later
			// one replaces the earlier.
			Hashtable patterns = new Hashtable();
			ArrayList exceptions = new ArrayList();
			// A null from the provider (an unreadable or skipped row) is ignored.
			for (int i = 0; i < count; i++) {
				Appointment apt = provider.LoadAppointment(i);
				if (apt != null) {
					// Patterns and exceptions are gathered only when the provider supports
					// recurrence. Without it, the second pass has nothing to do.
					if (provider.SupportsRecurrence) {
						if (apt.Type == AppointmentType.Pattern)
							patterns[apt.RecurrenceInfo.Id] = apt;
						else if (apt.IsException)
							exceptions.Add(apt);
					}
					// Patterns and exceptions are not added here unless they count as base
					// appointments. Exceptions reach the model through their pattern instead.
					if (CanAddAppointment(apt, provider.SupportsRecurrence))
						target.Add(apt);
				}
			}
			// An exception whose pattern id matches no loaded pattern is left unregistered.
			count = exceptions.Count;
			for (int i = 0; i < count; i++) {
				Appointment exception = (Appointment)exceptions[i];
				Guid id = provider.GetPatternId(exception);
				Appointment pattern = (Appointment)patterns[id];
				if (pattern != null)
					pattern.RegisterException(exception);
			}
		}
		/// <summary>
		/// Without recurrence support, only normal appointments are accepted. With it, the
		/// appointment's IsBase flag decides.
		/// </summary>
		static bool CanAddAppointment(Appointment apt, bool supportsRecurrence) {
			if (!supportsRecurrence)
                return apt.Type == AppointmentType.Normal;
			return apt.IsBase;
		}
	}
	#endregion
}
