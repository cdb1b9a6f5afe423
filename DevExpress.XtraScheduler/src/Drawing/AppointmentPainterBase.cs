/*
 * Paints a single appointment from its view info. DrawAppointment stores the view info, its cache
 * and its appearance in fields that the protected steps read, so those steps only work during that
 * call. It narrows the clip to the appointment's full bounds, lets CustomDrawAppointment handlers
 * take over, then paints background, borders, time, images and text in that order and restores the
 * clip in a finally block. AppointmentSelectionPainter draws the two selection strips, and Shadow
 * paints five shadow pieces from its stored rectangles.
 */
#region Using Directives

using System.Windows.Forms;
using System.Drawing;
using System.Drawing.Drawing2D;
using DevExpress.XtraEditors;
using DevExpress.Utils;
using DevExpress.Utils.Drawing;
using DevExpress.Data;
using DevExpress.LookAndFeel;

using System.Drawing.Imaging;

#endregion
namespace DevExpress.XtraScheduler.Drawing {
	#region AppointmentPainterBase
	public class AppointmentPainterBase : ObjectPainter {
		SchedulerControl control;
		AppearanceObject appearance;
		AppointmentViewInfo viewInfo;
		GraphicsCache cache;
		public AppointmentPainterBase(SchedulerControl control) {
			this.control = control;
		}
		public AppearanceObject Appearance { get { return appearance; } set { appearance = value; } }
		protected AppointmentViewInfo ViewInfo { get { return viewInfo; } }
		protected GraphicsCache Cache { get { return cache; } set { cache = value; } }
		protected SchedulerControl Control { get { return control; } }
		protected UserLookAndFeel LookAndFeel { get { return Control.LookAndFeel; } }
		/// <summary>
		/// Hidden view infos return before any field is set, so the fields keep whatever the
		/// previous call left.
		/// </summary>
		public virtual void DrawAppointment(AppointmentViewInfo vi) {
			if (vi.Hidden)
				return;
			this.viewInfo = vi; 
			this.cache = ViewInfo.Cache; 
			this.appearance = ViewInfo.Appearance;
			// The old maximum bounds are kept and put back in finally, even when a handler throws;
			// the intersection keeps painting inside both the existing clip and FullBounds, which
			// may include shadow or selection.
			Rectangle clip = Cache.ClipInfo.MaximumBounds;
			Rectangle r = Rectangle.Intersect(clip, ViewInfo.FullBounds);
			Cache.ClipInfo.MaximumBounds = r;
			GraphicsClipState state = Cache.ClipInfo.SaveAndSetClip(r);
			try {
				CustomDrawObjectEventArgs args = new CustomDrawObjectEventArgs(vi, ViewInfo.Bounds);
				Control.RaiseCustomDrawAppointment(args);
				// A handled event skips default painting and the grey overlay as well.
				if (args.Handled)
					return;
				DrawAppointmentCore();
				// Appointments that cannot be dropped get a light grey overlay with alpha 220 of
				// 255 across their full bounds.
				if (!vi.Appointment.CanDrop) {
					Color shade = Color.FromArgb(220, 240, 240, 240);
					Cache.FillRectangle(Cache.GetSolidBrush(shade), ViewInfo.FullBounds);
				}
			}
			finally {
				Cache.ClipInfo.RestoreClipRelease(state);
				Cache.ClipInfo.MaximumBounds = clip;
			}
		}
		/// <summary>
		/// Background comes first and text last, so borders, time and images are drawn over the
		/// fill and text is not overdrawn.
		/// </summary>
		protected virtual void DrawAppointmentCore() {
			bool longTimeAppointment = ViewInfo.Appointment.LongerThanADay;
			Brush bgBrush = Cache.GetSolidBrush(ViewInfo.BackColor);
			DrawBackground(bgBrush);
			if (longTimeAppointment)
				DrawSeveralDaysAppointment();
			else
				DrawShortTimeAppointment();
			if (ViewInfo.CanShowStartTime || ViewInfo.CanShowEndTime)
				DrawTime();
			DrawImages();
			DrawText(longTimeAppointment);
		}
		protected virtual Brush GetBorderBrush() {
			return Appearance.GetBorderBrush(Cache);
		}
		/// <summary>
		/// Multi-day pieces always get top and bottom strips, and a left or right strip only when
		/// that side starts or ends the appointment.
		/// </summary>
		void DrawSeveralDaysAppointment() {
			Brush br = GetBorderBrush();
			Cache.FillRectangle(br, ViewInfo.TopRect);
			Cache.FillRectangle(br, ViewInfo.BottomRect);
			if (ViewInfo.StartBorder)
				Cache.FillRectangle(br, ViewInfo.LeftRect);
			if (ViewInfo.EndBorder)
				Cache.FillRectangle(br, ViewInfo.RightRect);
			if (ViewInfo.Selected)
				DrawSelection(br);
		}
		/// <summary>
		/// Short appointments get only top and bottom strips here.
		/// </summary>
		protected virtual void DrawShortTimeAppointment() {
			Brush br = GetBorderBrush();
			Cache.FillRectangle(br, ViewInfo.TopRect);
			Cache.FillRectangle(br, ViewInfo.BottomRect);
			if (ViewInfo.Selected)
				DrawSelection(br);
		}
		/// <summary>
		/// Each border strip is filled again one pixel further inside, which thickens both borders
		/// while selected.
		/// </summary>
		protected void DrawSelection(Brush br) {
			Rectangle topSelectionRect = ViewInfo.TopRect;
			Rectangle bottomSelection = ViewInfo.BottomRect;
			topSelectionRect.Y += 1;
			bottomSelection.Y -= 1;
			Cache.FillRectangle(br, topSelectionRect);
			Cache.FillRectangle(br, bottomSelection);
		}
		/// <summary>
		/// Draws nothing by default; derived painters supply time drawing.
		/// </summary>
		protected virtual void DrawTime() {
		}
		/// <summary>
		/// Images are clipped to Bounds shrunk by one pixel on every side so they stay off the
		/// border; entries not marked Visible are skipped.
		/// </summary>
		protected virtual void DrawImages() {
			AppointmentImageInfoCollection images = ViewInfo.ImageInfoList;
			int count = images.Count;
			if (count <= 0)
				return;
			Rectangle r = ViewInfo.Bounds;
			r.Inflate(-1, -1);
			Rectangle clip = Cache.ClipInfo.MaximumBounds;
			Rectangle actualClip = Rectangle.Intersect(r, clip);
			Cache.ClipInfo.MaximumBounds = actualClip;
			GraphicsClipState state = Cache.ClipInfo.SaveAndSetClip(actualClip);
			try {
				for (int i = 0; i < count; i++) {
					if (images[i].Visible)
						DrawImageCore(images[i]);
				}
			}
			finally {
				Cache.ClipInfo.RestoreClipRelease(state);
				Cache.ClipInfo.MaximumBounds = clip;
			}
		}
		/// <summary>
		/// An explicit Image is drawn scaled to its bounds; otherwise its index is resolved through
		/// GetRealImageIndex into InnerImages.
		/// </summary>
		void DrawImageCore(AppointmentImageInfo imageInfo) {
			if (imageInfo.Image != null) {
				this.Cache.Graphics.DrawImage(imageInfo.Image, imageInfo.Bounds);
				return;
			}
			DevExpress.Utils.ImageCollection.DrawImageListImage(Cache, ViewInfo.ImageInfoList.InnerImages, ViewInfo.ImageInfoList.GetRealImageIndex(imageInfo), imageInfo.Bounds);
		}
		/// <summary>
		/// The flag is not used here and is only passed on for overrides.
		/// </summary>
		protected virtual void DrawText(bool longTimeAppointment) {
			Appearance.DrawString(Cache, ViewInfo.DisplayText, ViewInfo.TextRect);
		}
		void DrawBackground(Brush bgBrush) {
			Cache.FillRectangle(bgBrush, ViewInfo.Bounds);
		}
	}
	#endregion
	#region AppointmentSelectionPainter
	/// <summary>
	/// Both selection strips are filled with the status brush and given borders on all sides.
	/// </summary>
	public class AppointmentSelectionPainter : ObjectPainter {
		public virtual void DrawSelection(DayShortAppointmentViewInfo viewInfo, Brush borderBrush) {
			AppointmentPaintHelper.DrawStatusRect(viewInfo.Cache, viewInfo.TopSelectionRect, AppointmentViewInfoBorders.Both, viewInfo.Status.Brush, borderBrush);
			AppointmentPaintHelper.DrawStatusRect(viewInfo.Cache, viewInfo.BottomSelectionRect, AppointmentViewInfoBorders.Both, viewInfo.Status.Brush, borderBrush);
		}
	}
	#endregion
	#region Shadow
	/// <summary>
	/// The five rectangles default to empty here; Draw paints both bottom corners, the bottom side,
	/// the right side and the top-right corner.
	/// </summary>
	public class Shadow {
		Rectangle ownerBounds;
		Rectangle bounds;
		Rectangle bottomRect;
		Rectangle rightRect;
		Rectangle bottomLeftCorner;
		Rectangle bottomRightCorner;
		Rectangle topRightCorner;
		public Shadow() {
		}
		/// <summary>
		/// Thickness of one shadow cell, 5 pixels given the cell size used to load the strip.
		/// </summary>
		public static int Width { get { return AppointmentPaintHelper.Shadows.ImageSize.Width; } }
		public Rectangle Bounds { get { return bounds; } }
		public Rectangle OwnerBounds { get { return ownerBounds; } }
		public void Draw(GraphicsCache cache) {
			AppointmentPaintHelper.DrawShadow(cache, ShadowIndexes.BottomLeftCorner, bottomLeftCorner);
			AppointmentPaintHelper.DrawShadow(cache, ShadowIndexes.BottomSide, bottomRect);
			AppointmentPaintHelper.DrawShadow(cache, ShadowIndexes.BottomRightCorner, bottomRightCorner);
			AppointmentPaintHelper.DrawShadow(cache, ShadowIndexes.RightSide, rightRect);
			AppointmentPaintHelper.DrawShadow(cache, ShadowIndexes.TopRightCorner, topRightCorner);
		}
	}
	#endregion
}
