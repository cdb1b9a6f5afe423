/*
 * A checked list of the visible resources in a scheduler's storage that also acts as that
 * storage's resource filter. While attached, it handles InternalFilterResource and cancels every
 * resource that has no checked item. Setting SchedulerControl detaches from the old control and
 * storage, takes the new control's storage, reattaches and rebuilds the list; a storage change on
 * the control repeats these steps for the storage alone. Resource events trigger RefreshData,
 * which rebuilds the items and keeps earlier unchecked resources unchecked by matching their ids.
 * ResourceCheckedListBoxItem wraps one resource and shows its caption.
 */
using System;
using System.Drawing;
using System.Collections;
using System.ComponentModel;
using System.Windows.Forms;
using DevExpress.XtraScheduler;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Controls;

namespace DevExpress.XtraScheduler.UI {
	#region ResourcesCheckedListBoxControl
	[ToolboxBitmap(typeof(SchedulerControl), "Images.ResourcesCheckedListBoxControl.bmp")]
	[ToolboxItem(true), DesignerAttribute("DevExpress.XtraScheduler.Design.XtraSchedulerSuiteControlDesigner," + "DevExpress.XtraScheduler3.Design")]
	public class ResourcesCheckedListBoxControl : CheckedListBoxControl {
		SchedulerControl control;
		SchedulerStorage storage;
		/// <summary>
		/// Ids of resources that were unchecked before a rebuild; RefreshData fills and clears it,
		/// so it is empty between rebuilds.
		/// </summary>
		ArrayList uncheckedResourceIdList = new ArrayList();

		#region Properties
		[DefaultValue(null), Category("Scheduler")]
		public SchedulerControl SchedulerControl {
			get { return control; }
			set {
				if (control == value)
					return;
				// Detaching has to come before the assignment, while control and storage still
				// refer to the objects that hold the handlers.
				UnsubscribeEvents();
				this.control = value;
				AssignStorage();
				SubscribeEvents();
				RefreshData();
			}
		}
		#endregion
		protected override void Dispose(bool disposing) {
			// Detach so the control and storage, which may outlive this list, stop calling into a
			// disposed control.
			if (disposing)
				UnsubscribeEvents();
			base.Dispose(disposing);
		}
		#region EventSubscribers
		void SubscribeEvents() {
			if (control == null)
				return;
			control.StorageChanged += new EventHandler(OnStorageChanged);
			SubscribeStorageEvents();
		}
		void SubscribeStorageEvents() {
			if (storage == null)
				return;
			StartFiltering();
			SubscribeResourceChangedEvent();
			storage.ResourceDeleted += new PersistentObjectEventHandler(OnResourceChanged);
			storage.ResourceInserted += new PersistentObjectEventHandler(OnResourceChanged);
			storage.ResourceCollectionCleared += new EventHandler(OnResourceCollectionChanged);
			storage.ResourceCollectionLoaded += new EventHandler(OnResourceCollectionChanged);

		}
		void SubscribeResourceChangedEvent() {
			storage.ResourceChanged += new PersistentObjectEventHandler(OnResourceChanged);
		}
		void UnsubscribeResourceChangedEvent() {
			storage.ResourceChanged -= new PersistentObjectEventHandler(OnResourceChanged);
		}
		void UnsubscribeEvents() {
			if (control == null)
				return;
			control.StorageChanged -= new EventHandler(OnStorageChanged);
			UnsubscribeStorageEvents();
		}
		void UnsubscribeStorageEvents() {
			if (storage == null)
				return;
			StopFiltering();
			UnsubscribeResourceChangedEvent();
			storage.ResourceDeleted -= new PersistentObjectEventHandler(OnResourceChanged);
			storage.ResourceInserted -= new PersistentObjectEventHandler(OnResourceChanged);
			storage.ResourceCollectionCleared -= new EventHandler(OnResourceCollectionChanged);
			storage.ResourceCollectionLoaded -= new EventHandler(OnResourceCollectionChanged);
		}
		void StartFiltering() {
			if (storage == null)
				return;
			storage.InternalFilterResource += new PersistentObjectCancelEventHandler(OnInternalFilterResource);
		}
		void StopFiltering() {
			if (storage == null)
				return;
			storage.InternalFilterResource -= new PersistentObjectCancelEventHandler(OnInternalFilterResource);
		}
		/// <summary>
		/// Only checked indices are scanned. With item A checked and item B unchecked, filtering B
		/// finds no match and is cancelled, as is any resource that has no item at all.
		/// </summary>
		void OnInternalFilterResource(object sender, PersistentObjectCancelEventArgs e) {
			Resource res = (Resource) e.Object;
			int count = this.CheckedIndices.Count;
			for (int i = 0; i < count; i++) {
				CheckedListBoxItem item = Items[CheckedIndices[i]];
				ResourceCheckedListBoxItem resItem = (ResourceCheckedListBoxItem) item.Value;
				if (resItem.Resource.Id == res.Id) {
					// A match is cancelled unless its state is exactly Checked.
					e.Cancel = item.CheckState != CheckState.Checked;
					return;
				}
			}
			e.Cancel = true;
		}
		void OnResourceChanged(object sender, PersistentObjectEventArgs e) {
			RefreshData();
		}
		void OnStorageChanged(object sender, EventArgs e) {
			// Runs while storage still holds the old storage, so its handlers are removed before
			// AssignStorage replaces it.
			UnsubscribeStorageEvents();
			AssignStorage();
			SubscribeStorageEvents();
			RefreshData();
		}
		#endregion
		void AssignStorage() {
			this.storage = control != null ? control.Storage : null;
		}
		void OnResourceCollectionChanged(object sender, EventArgs e) {
			RefreshData();
		}
		#region Synchronization
		public void RefreshData() {
			// The filter handler reads Items, so it is detached while they are cleared and
			// refilled; the finally blocks reattach it and end the update even if the rebuild
			// throws.
			StopFiltering();
			try {
				BeginUpdate();
				try {
					PrepareCheckedResourcesList();
					Items.Clear();
					CreateNewItems();
					uncheckedResourceIdList.Clear();
				}
				finally {
					EndUpdate();
				}
			}
			finally {
				StartFiltering();
			}
		}
		/// <summary>
		/// Must run before Items.Clear, because the check states exist only on the old items.
		/// </summary>
		void PrepareCheckedResourcesList() {
			uncheckedResourceIdList.Clear();
			int count = Items.Count;
			for (int i = 0; i < count; i++) {
				CheckedListBoxItem item = Items[i];
				ResourceCheckedListBoxItem resItem = (ResourceCheckedListBoxItem) item.Value;
				if (item.CheckState != CheckState.Checked)
					uncheckedResourceIdList.Add(resItem.Resource.Id);
			}
		}
		void CreateNewItems() {
			if (storage == null)
				return;
			// ResourceChanged is detached while visible resources are fetched; a ResourceChanged
			// raised during the fetch would otherwise call RefreshData again in the middle of this
			// rebuild.
			UnsubscribeResourceChangedEvent();
			ResourceBaseCollection resources;
			try {
				resources = storage.Resources.GetVisibleResources();
			} finally {
				SubscribeResourceChangedEvent();
			}
			int count = resources.Count;
			for (int i = 0; i < count; i++) {
				Resource res = resources[i];
				// An item is checked unless its id was recorded as unchecked, so resources new to
				// the list start checked.
				Items.Add(new ResourceCheckedListBoxItem(res), uncheckedResourceIdList.IndexOf(res.Id) < 0);
			}
		}
		#endregion
		#region OnChangeCheck
		protected override void OnChangeCheck(int index, bool cyclic) {
			base.OnChangeCheck(index, cyclic);
			// Asks the active view to redo its layout after any check change, since the checks
			// decide which resources pass the filter.
			if (control != null)
				control.ActiveView.LayoutChanged();
		}
		#endregion
	}
	#endregion
	#region ResourceCheckedListBoxItem
	/// <summary>
	/// The object stored as each list item's Value; ToString supplies the caption shown as the
	/// item's text.
	/// </summary>
	public class ResourceCheckedListBoxItem {
		Resource resource;
		public ResourceCheckedListBoxItem(Resource resource) {
			this.resource = resource;
		}
		public Resource Resource { get { return resource; } }
		public override string ToString() {
			return resource.Caption;
		}
	}
	#endregion
}
