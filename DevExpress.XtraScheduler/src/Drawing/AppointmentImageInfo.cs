/*
 * Describes one image drawn on an appointment: either an explicit Image or an index into an image
 * list, with its type, visibility and layout bounds. The owning collection sets the type, the
 * owner and the bounds.
 */
using System.Drawing;
namespace DevExpress.XtraScheduler.Drawing {
	#region AppointmentImageInfo
	public class AppointmentImageInfo {
		/// <summary>
		/// Set when the info is inserted into an AppointmentImageInfoCollection.
		/// </summary>
		AppointmentImageInfoCollection owner;
		Image image;
		bool visible = true;
		AppointmentImageType type = AppointmentImageType.Custom;
		/// <summary>
		/// Minus one means no list index has been assigned.
		/// </summary>
		int imageIndex = -1;
		Rectangle bounds = Rectangle.Empty;
		public AppointmentImageInfo() {
			type = AppointmentImageType.Custom;
		}
		#region Properties
		public AppointmentImageType ImageType { get { return type; } }
		public Image Image { get { return image; } set { image = value; } }
		public int ImageIndex { get { return imageIndex; } set { imageIndex = value; } }
		public bool Visible { get { return visible; } set { visible = value; } }
		protected internal Rectangle Bounds { get { return bounds; } }
		#endregion
		protected internal void SetCollection(AppointmentImageInfoCollection owner) {
			this.owner = owner;
		}
		internal void SetImageTypeCore(AppointmentImageType type) {
			this.type = type;
		}
		internal void SetBounds(Rectangle bounds) {
			this.bounds = bounds;
		}
	}
	#endregion
}
