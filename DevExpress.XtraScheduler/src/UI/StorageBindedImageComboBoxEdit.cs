/*
 * The base for image combo boxes that are filled from a SchedulerStorage. Setting Storage moves
 * the subclass's event hooks from the old storage to the new one and rebuilds the items, and
 * Dispose removes the hooks.
 */
using System.ComponentModel;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Registrator;

namespace DevExpress.XtraScheduler.UI {
	#region StorageBindedImageComboBoxEdit (abstract class)
	[ToolboxItem(false)]
	public abstract class StorageBindedImageComboBoxEdit : ImageComboBoxEdit {
		#region Fields
		SchedulerStorage storage;
		#endregion
		#region Properties
		[DefaultValue(null), Category("Scheduler")]
		public SchedulerStorage Storage {
			get { return storage; }
			set {
				// Returning early on the same storage avoids subscribing twice and a needless
				// rebuild.
				if (storage == value)
					return;
				// Must run while the field still holds the old storage, so the hooks come off the
				// right one.
				UnsubscribeStorageEvents();
				this.storage = value;
				SubscribeStorageEvents();
				RefreshData();
			}
		}
		#endregion
		#region Overrides
		protected override void Dispose(bool disposing) {
			// Only on explicit disposal; detaching stops the storage's collection from holding
			// this control and calling RefreshData on it.
			if (disposing)
				UnsubscribeStorageEvents();
			base.Dispose(disposing);
		}
		#endregion
		public abstract void RefreshData();
		protected abstract void SubscribeStorageEvents();
		protected abstract void UnsubscribeStorageEvents();
	}
	#endregion
}
