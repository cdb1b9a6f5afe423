/*
 * Sizes and draws one image from an ImageList for a grid column element. GridColumnImageInfoArgs
 * carries the list and index, and reports an empty size when there is nothing it can draw.
 * GridColumnImagePainter uses that empty size to return zero minimum bounds and to skip drawing.
 * Otherwise it reserves a 2-pixel horizontal and 1-pixel vertical margin around the image.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.Drawing.Drawing2D;
using DevExpress.Utils;
using DevExpress.Utils.Drawing;

namespace DevExpress.XtraGrid.Drawing {
	public class GridColumnImageInfoArgs : StyleObjectInfoArgs {
		int imageIndex;
		ImageList images;
		public GridColumnImageInfoArgs(GraphicsCache cache, Rectangle bounds, ImageList images, int imageIndex, AppearanceObject appearance, ObjectState state) : base(cache, bounds, appearance, state) {
			this.imageIndex = imageIndex;
			this.images = images;
		}
		public int ImageIndex {
			get { return imageIndex; }
			set { imageIndex = value; }
		}
		public ImageList Images {
			get { return images; }
			set { images = value; }
		}
		public virtual Size ImageSize { 
			get { 
				// Empty when there is no list, when the index is -1, or when the index is at or
				// past the image count, so callers can test IsEmpty instead of repeating these
				// checks.
				if(Images == null || Images.Images.Count <= ImageIndex || ImageIndex == -1) return Size.Empty;
				return Images.ImageSize; 
			} 
		}
	}
	public class GridColumnImagePainter : ObjectPainter {
	
		public GridColumnImagePainter() {
		}
		public override Rectangle GetObjectClientRectangle(ObjectInfoArgs e) {
			return e.Bounds;
		}
		public override Rectangle CalcObjectBounds(ObjectInfoArgs e) {
			return e.Bounds;
		}
		public override Rectangle CalcBoundsByClientRectangle(ObjectInfoArgs e, Rectangle client) {
			return client;
		}
		public override Rectangle CalcObjectMinBounds(ObjectInfoArgs e) {
			e.Bounds = Rectangle.Empty;
			GridColumnImageInfoArgs ex = e as GridColumnImageInfoArgs;
			Size sz = ex.ImageSize;
			if(sz.IsEmpty) return e.Bounds;
			// Adds 2 pixels on each side horizontally and 1 pixel on each side vertically,
			// matching the offsets DrawObject uses; for example, a 16x16 list gives 20x18.
			sz.Width += 4; sz.Height += 2;
			e.Bounds = new Rectangle(Point.Empty, sz);
			return e.Bounds;
		}
		public override void DrawObject(ObjectInfoArgs e) {
			GridColumnImageInfoArgs ex = e as GridColumnImageInfoArgs;
			Graphics g = e.Graphics;
			Rectangle bounds = e.Bounds;
			if(bounds.IsEmpty) return;
			if(ex.ImageSize.IsEmpty) return;
			bounds = e.CalcRectangle(bounds);
			ex.Images.Draw(g, bounds.X + 2, bounds.Y + 1, ex.ImageIndex);
		}
	}
}
