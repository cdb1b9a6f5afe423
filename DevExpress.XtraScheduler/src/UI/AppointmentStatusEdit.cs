/*
 * Shows the appointment statuses of a scheduler storage in an image combo box, where each item
 * carries a status's display name, the status object as its value and a 16x16 bitmap drawn by the
 * status. When the base class's Storage setter swaps storages, these hooks follow the status
 * collection. Every change to that collection clears and rebuilds the list, so items always mirror
 * the collection's order.
 */
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.Windows.Forms;
using System.ComponentModel;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.ViewInfo;
using DevExpress.XtraEditors.Registrator;

namespace DevExpress.XtraScheduler.UI {
	[ToolboxItem(true),
	Designer("DevExpress.XtraScheduler.Design.BaseEditXtraSchedulerSuiteDesigner,DevExpress.XtraScheduler3.Design"),
	ToolboxBitmap(typeof(SchedulerControl), "Images.appointmentStatusEdit.bmp")
]
	public class AppointmentStatusEdit : StorageBindedImageComboBoxEdit {
		#region Properties
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public AppointmentStatus Status {
			// A non-null EditValue that is not an AppointmentStatus makes this cast throw.
			get { return (AppointmentStatus)EditValue; }
			set { EditValue = value; }
		}
		[BrowsableAttribute(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public override object EditValue { get { return base.EditValue; } set { base.EditValue = value; } }
		public override string EditorTypeName { get { return GetType().Name; } }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public new RepositoryItemAppointmentStatus Properties { get { return base.Properties as RepositoryItemAppointmentStatus; } }
		#endregion
		/// <summary>
		/// The static constructor runs once per type, before any instance exists, so the status
		/// editor is registered before first use.
		/// </summary>
		static AppointmentStatusEdit() {
			RepositoryItemAppointmentStatus.RegisterAppointmentStatusEdit();
		}
		protected override void SubscribeStorageEvents() {
			if (Storage == null)
				return;
			Storage.Appointments.Statuses.CollectionChanged += new EventHandler(OnStatusesCollectionChanged);
		}
		protected override void UnsubscribeStorageEvents() {
			if (Storage == null)
				return;
			// Removal works with a new delegate instance, since equality is by target object and
			// method.
			Storage.Appointments.Statuses.CollectionChanged -= new EventHandler(OnStatusesCollectionChanged);
		}
		void OnStatusesCollectionChanged(object sender, EventArgs e) {
			RefreshData();
		}
		public override void RefreshData() {
			if (Storage == null)
				return;
			AppointmentStatusCollection statuses = Storage.Appointments.Statuses;
			if (statuses == null)
				return;
			// The list is rebuilt from nothing, so the image at position i belongs to the status
			// at position i.
			ImageList list = new ImageList();
			list.ImageSize = new Size(16, 16);
			list.TransparentColor = Color.Transparent;
			// The finally makes sure EndUpdate is reached even if drawing a bitmap throws, leaving
			// the editor out of update mode.
			BeginUpdate();
			try {
				Properties.Items.Clear();
				Properties.SmallImages = list;
				int count = statuses.Count;
				Rectangle imageBounds = new Rectangle(0, 0, list.ImageSize.Width, list.ImageSize.Height);
				for (int i = 0; i < count; i++) {
					AppointmentStatus status = statuses[i];
					Bitmap image = status.CreateBitmap(imageBounds.Width, imageBounds.Height);
					list.Images.Add(image);
					// The item's value is the status object and its image index is i. For example,
					// the first status shows image 0.
					Properties.Items.Add(new ImageComboBoxItem(status.DisplayName, status, i));
				}
			} finally {
				EndUpdate();
			}
		}
	}
}
