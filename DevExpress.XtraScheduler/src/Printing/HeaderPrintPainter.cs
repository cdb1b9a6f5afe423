/*
 * Paints a printed header across two page areas: fills and borders both, clips drawing to the
 * header inset by one pixel, draws the date navigator's calendars at the top right, then both
 * texts.
 */
using System.Drawing;
using DevExpress.Utils.Drawing;
using DevExpress.XtraScheduler.Drawing;

namespace DevExpress.XtraScheduler.Printing {
	#region HeaderPrintPainter
	public class HeaderPrintPainter : ObjectPainter {
		public override void DrawObject(DevExpress.Utils.Drawing.ObjectInfoArgs info) {
			HeaderPrintInfo hInfo = (HeaderPrintInfo)info;
			hInfo.Appearance.FillRectangle(info.Cache, hInfo.FirstPageBounds);
			hInfo.Appearance.FillRectangle(info.Cache, hInfo.SecondPageBounds);
			info.Cache.DrawRectangle(hInfo.BorderPen, hInfo.FirstPageBounds);
			info.Cache.DrawRectangle(hInfo.BorderPen, hInfo.SecondPageBounds);
			GraphicsClipState savedClip = info.Cache.ClipInfo.SaveAndSetClip(Rectangle.Inflate(hInfo.Bounds, -1, -1));
			if (hInfo.DateNavigatorControl != null) {
				int calendarCount = hInfo.Calendars.Count;
				DateNavigatorPrintPainter painter = new DateNavigatorPrintPainter(hInfo.DateNavigatorControl);
				{
					// Offsets painting so the calendars start one pixel inside the header's
					// top-right corner, allowing for the navigator's width; the previous offset is
					// restored after the loop.
					Point origin = ((XBrickPaint)info.Cache.Paint).SetOffset(new Point(hInfo.Bounds.Right - 1 - hInfo.DateNavigatorControl.Size.Width, hInfo.Bounds.Top + 1));
					for (int i = 0; i < calendarCount; i++) {
						hInfo.Calendars[i].Cache = info.Cache;
						painter.DrawObject(hInfo.Calendars[i]);
					}
					((XBrickPaint)info.Cache.Paint).SetOffset(origin);
				}
			}
			hInfo.FirstText.Draw(info.Cache);
			hInfo.SecondText.Draw(info.Cache);
			info.Cache.ClipInfo.RestoreClip(savedClip);
		}
	}
	#endregion
}
