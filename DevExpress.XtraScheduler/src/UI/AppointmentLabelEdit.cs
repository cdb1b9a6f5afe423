/*
 * Shows the appointment labels of a scheduler storage in an image combo box, where each item pairs
 * a label's display name with a 16x16 bitmap that the label draws. The base class's Storage setter
 * detaches the event hooks, swaps the storage, attaches them again and calls RefreshData. Here the
 * hooks watch the storage's label collection, so any change to it rebuilds the whole item list.
 * The edit value is the chosen AppointmentLabel object itself.
 */
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.ComponentModel;
using System.Windows.Forms;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.ViewInfo;
using DevExpress.XtraEditors.Registrator;

namespace DevExpress.XtraScheduler.UI {
	#region AppointmentLabelEdit
	[ToolboxItem(true),
	Designer("DevExpress.XtraScheduler.Design.BaseEditXtraSchedulerSuiteDesigner,DevExpress.XtraScheduler3.Design"),
	ToolboxBitmap(typeof(SchedulerControl), "Images.appointmentLabelEdit.bmp")
]
	public class AppointmentLabelEdit : StorageBindedImageComboBoxEdit {
		#region Properties
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public AppointmentLabel Label {
			// A non-null EditValue of any other type makes this cast throw.
			get { return (AppointmentLabel)EditValue; }
			set { EditValue = value; }
		}
		[BrowsableAttribute(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public override object EditValue { get { return base.EditValue; } set { base.EditValue = value; } }
		public override string EditorTypeName { get { return GetType().Name; } }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public new RepositoryItemAppointmentLabel Properties { get { return base.Properties as RepositoryItemAppointmentLabel; } }
		#endregion
		/// <summary>
		/// Runs once, before the first instance is created or a static member is used, so the
		/// editor is registered before any AppointmentLabelEdit is built.
		/// </summary>
		static AppointmentLabelEdit() {
			RepositoryItemAppointmentLabel.RegisterAppointmentLabelEdit();
		}
		protected override void SubscribeStorageEvents() {
			if (Storage == null)
				return;
			Storage.Appointments.Labels.CollectionChanged += new EventHandler(OnLabelsCollectionChanged);
		}
		protected override void UnsubscribeStorageEvents() {
			if (Storage == null)
				return;
			// A new delegate still removes the one added earlier, because delegates compare equal
			// by target and method.
			Storage.Appointments.Labels.CollectionChanged -= new EventHandler(OnLabelsCollectionChanged);
		}
		void OnLabelsCollectionChanged(object sender, EventArgs e) {
			RefreshData();
		}
		public override void RefreshData() {
			// With no storage or no label collection, the method returns before touching the
			// items.
			if (Storage == null)
				return;
			AppointmentLabelCollection labels = Storage.Appointments.Labels;
			if (labels == null)
				return;
			// A fresh list on each refresh makes image indexes start at 0, in step with the item
			// indexes.
			ImageList list = new ImageList();
			list.ImageSize = new Size(16, 16);
			list.TransparentColor = Color.Transparent;
			// Batches the clear and re-add, and the finally runs EndUpdate even when CreateBitmap
			// throws partway through.
			BeginUpdate();
			try {
				Properties.Items.Clear();
				Properties.SmallImages = list;
				int count = labels.Count;
				Rectangle imageBounds = new Rectangle(0, 0, list.ImageSize.Width, list.ImageSize.Height);
				for (int i = 0; i < count; i++) {
					AppointmentLabel label = labels[i];
					Bitmap image = label.CreateBitmap(imageBounds.Width, imageBounds.Height);
					list.Images.Add(image);
					// Image index i points at the bitmap just added, because the list started
					// empty and images go in the same order as the items. For example, the third
					// label gets image 2.
					Properties.Items.Add(new ImageComboBoxItem(label.DisplayName, label, i));
				}
			} finally {
				EndUpdate();
			}
		}
	}
	#endregion
}
