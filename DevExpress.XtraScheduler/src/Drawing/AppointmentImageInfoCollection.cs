/*
 * Holds the images shown on one appointment and lays them out in columns. Entries are either
 * explicit images or indexes into an image list. The list is the assigned Images when set, and the
 * standard appointment images otherwise. Standard entries are created with their type set, using
 * an image for public callers and an index for internal ones. CalcLayout measures every entry
 * through GetRealImage and writes each one's bounds.
 */
using System;
using System.Collections;
using System.Drawing;
using DevExpress.Utils;
namespace DevExpress.XtraScheduler.Drawing {
	#region AppointmentImageInfoCollection
	public class AppointmentImageInfoCollection : CollectionBase {
		/// <summary>
		/// Pixel gap between columns and between images within a column.
		/// </summary>
		const int imageSpan = 1;
		#region Fields
		object images;
		#endregion
		#region Properties
		public object Images { get { return images; } set { images = value; } }
		/// <summary>
		/// Falls back to the standard appointment image list when no Images object is assigned.
		/// </summary>
		protected internal object InnerImages { get { return (images != null) ? images : AppointmentPaintHelper.StandardImages; } }
		public AppointmentImageInfo this[int index] { get { return (AppointmentImageInfo)List[index]; } }
		#endregion
		#region AddStandard
		/// <summary>
		/// Custom cannot be added as a standard image, so it returns -1. Otherwise the entry
		/// carries the standard Image itself rather than an index.
		/// </summary>
		public int AddStandard(AppointmentImageType type) {
			if (type == AppointmentImageType.Custom)
				return -1;
			AppointmentImageInfo imageInfo = CreateStandardImage(type, false);
			if (imageInfo == null)
				return -1;
			return Add(imageInfo);
		}
		/// <summary>
		/// Internal variant that stores a list index, so the image is resolved later against
		/// InnerImages.
		/// </summary>
		internal int AddStandardInternal(AppointmentImageType type) {
			AppointmentImageInfo imageInfo = CreateStandardImage(type, true);
			if (imageInfo == null)
				return -1;
			return Add(imageInfo);
		}
		#endregion
		#region GetAppointmentImageInfos
		public AppointmentImageInfo[] GetAppointmentImageInfos(AppointmentImageType type) {
			ArrayList list = new ArrayList();
			int count = Count;
			for (int i = 0; i < count; i++) {
				AppointmentImageInfo imageInfo = this[i];
				if (imageInfo.ImageType == type)
					list.Add(imageInfo);
			}
			return (AppointmentImageInfo[])list.ToArray(typeof(AppointmentImageInfo));
		}
		#endregion
		/// <summary>
		/// Null returns -1. An info already in the list is not added again, and its existing index
		/// is returned.
		/// </summary>
		public int Add(AppointmentImageInfo info) {
			if (info == null)
				return -1;
			if (!List.Contains(info))
				return List.Add(info);
			return List.IndexOf(info);
		}
		/// <summary>
		/// Null and duplicate infos are silently ignored.
		/// </summary>
		public void Insert(int index, AppointmentImageInfo info) {
			if (info == null)
				return;
			if (!List.Contains(info))
				List.Insert(index, info);
		}
		/// <summary>
		/// Called by CollectionBase after each Add or Insert, so every stored info knows its owner.
		/// </summary>
		protected override void OnInsertComplete(int index, object val) {
			AppointmentImageInfo imageInfo = (AppointmentImageInfo)val;
			imageInfo.SetCollection(this);
			base.OnInsertComplete(index, val);
		}
		public void Remove(AppointmentImageInfo info) {
			if (List.Contains(info))
				List.Remove(info);
		}
		AppointmentImageInfo CreateStandardImage(AppointmentImageType type, bool useIndex) {
			AppointmentImageInfo info = new AppointmentImageInfo();
			info.SetImageTypeCore(type);
			if (useIndex)
			    info.ImageIndex = AppointmentPaintHelper.GetStandardImageIndexUI(type);
			else
				info.Image = AppointmentPaintHelper.GetStandardImage(type);
			return info;
		}
		/// <summary>
		/// Stacks images top to bottom and starts a new column when the next image would pass
		/// r.Bottom. Example: with r at (0,0) and 20 pixels high and two 16x16 images, the first is
		/// placed at (1,0). The second would end at 33, so it moves to (18,0). The result is 34
		/// pixels wide and 20 high.
		/// </summary>
		internal Rectangle CalcLayout(Rectangle r) {
			if (Count <= 0)
				return new Rectangle(r.Location, Size.Empty);
			// The first column starts one gap in from the left edge.
			int x = r.Left + imageSpan;
			int y = r.Top;
			int maxWidth = 0;
			for (int i = 0; i < Count; i++) {
				AppointmentImageInfo imageInfo = this[i];
				Size imageSize = GetImageSizeCore(imageInfo);
				// The y != r.Top test keeps an image taller than r in the current empty column
				// instead of opening an empty column.
				if (y + imageSize.Height > r.Bottom && y != r.Top) {
					x += maxWidth + imageSpan;
					y = r.Top;
					maxWidth = imageSize.Width;
				}
				else
					maxWidth = Math.Max(maxWidth, imageSize.Width);
				imageInfo.SetBounds(new Rectangle(new Point(x, y), imageSize));
				y += imageSize.Height + imageSpan;
			}
			// The width covers everything from r.Left to the right edge of the last column. The
			// height is r's height unchanged.
			return new Rectangle(r.Location, new Size(x + maxWidth - r.Left, r.Height));
		}
		/// <summary>
		/// An explicit Image takes precedence. Otherwise the index is resolved against InnerImages,
		/// and null is returned when that index has no image.
		/// </summary>
		protected internal Image GetRealImage(AppointmentImageInfo info) {
			if (info.Image != null)
				return info.Image;
			int imageIndex = GetRealImageIndex(info);
			if (ImageCollection.IsImageListImageExists(InnerImages, imageIndex))
				return ImageCollection.GetImageListImage(InnerImages, imageIndex);
			return null;
		}
		/// <summary>
		/// Indexes are used as they stand against a user-assigned list. Against the standard list
		/// they are shifted by two.
		/// </summary>
		protected internal int GetRealImageIndex(AppointmentImageInfo info) {
			int index = info.ImageIndex;
			if (this.images != null)
				return index;
			return index + 2;
		}
		Size GetImageSizeCore(AppointmentImageInfo info) {
			Image image = GetRealImage(info);
			if (image == null)
				return Size.Empty;
			return image.Size;
		}
	}
	#endregion
}
