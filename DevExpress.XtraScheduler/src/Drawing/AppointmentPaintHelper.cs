/*
 * Loads two image strips from embedded resources once and offers static helpers that paint
 * appointment decorations with them. A hashtable maps an AppointmentImageType to a cell of the
 * standard strip; clock faces are reached by fixed index instead. Clock hands are drawn as lines
 * whose angle comes from a minute-hand position (0–59) turned into degrees and then radians.
 * Shadows draw a 5x5 cell into a target rectangle with shared tiling attributes, and status
 * helpers fill a rectangle or triangle with a status brush plus border strips.
 */
#region Using Directives

using System;
using System.Collections;
using System.ComponentModel.Design;
using System.Drawing;
using System.Drawing.Design;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using DevExpress.Utils.Drawing;

using DevExpress.XtraScheduler.Native;
#endregion
namespace DevExpress.XtraScheduler.Drawing {
	#region AppointmentPaintHelper
	public class AppointmentPaintHelper {
		/// <summary>
		/// Cells of the standard strip: 0 and 1 are the day and night clock faces, 2 to 4 the
		/// images that can be looked up by type.
		/// </summary>
		const int IdxDayClock = 0;
		const int IdxNightClock = 1;
		const int IdxRecurrence = 2;
		const int IdxRecurrenceException = 3;
		const int IdxReminder = 4;
		/// <summary>
		/// Degrees in a half turn, used as the divisor when converting degrees to radians.
		/// </summary>
		const int pi = 180;
		/// <summary>
		/// Shared by every DrawShadow call; the static constructor sets tile wrap mode on it.
		/// </summary>
		static readonly System.Drawing.Imaging.ImageAttributes attr = new System.Drawing.Imaging.ImageAttributes();
		static readonly DevExpress.Utils.ImageCollection shadows;
		static readonly DevExpress.Utils.ImageCollection standardImages;
		/// <summary>
		/// Only Recurrence, RecurrenceException and Reminder are keys, so the clock faces can never
		/// be reached by type.
		/// </summary>
		static readonly Hashtable standardImageIndexes;
		/// <summary>
		/// Runs once before first use and cuts the resource strips into 5x5 shadow cells and 15x15
		/// standard cells.
		/// </summary>
		static AppointmentPaintHelper() {
		 	shadows = DevExpress.Utils.Controls.ImageHelper.CreateImageCollectionFromResources("DevExpress.XtraScheduler.Images.shadows.png", System.Reflection.Assembly.GetExecutingAssembly(), new System.Drawing.Size(5, 5));
		 	standardImages = DevExpress.Utils.Controls.ImageHelper.CreateImageCollectionFromResources("DevExpress.XtraScheduler.Images.appointment_images.png", System.Reflection.Assembly.GetExecutingAssembly(), new System.Drawing.Size(15, 15));
			standardImageIndexes = new Hashtable();
			standardImageIndexes[AppointmentImageType.Recurrence] = IdxRecurrence;
			standardImageIndexes[AppointmentImageType.RecurrenceException] = IdxRecurrenceException;
			standardImageIndexes[AppointmentImageType.Reminder] = IdxReminder;
			attr.SetWrapMode(WrapMode.Tile);
		}
		public static Size ImageSize { get { return StandardImages.ImageSize; } }
		public static DevExpress.Utils.ImageCollection StandardImages { get { return standardImages; } }
		public static DevExpress.Utils.ImageCollection Shadows { get { return shadows; } }
		/// <summary>
		/// Types absent from the table give null rather than an image.
		/// </summary>
		public static Image GetStandardImage(AppointmentImageType type) {
			int index = GetStandardImageAbsoluteIndex(type);
			if (index < 0)
				return null;
			else
				return standardImages.Images[index];
		}
		/// <summary>
		/// Index relative to the first type-indexed cell: Recurrence gives 0, RecurrenceException
		/// 1, Reminder 2; unknown types stay -1.
		/// </summary>
		public static int GetStandardImageIndexUI(AppointmentImageType type) {
			int index = GetStandardImageAbsoluteIndex(type);
			if (index < 0)
				return index;
			else
				return index - IdxRecurrence;
		}
		/// <summary>
		/// The Hashtable indexer yields null for a missing key, which is turned into -1.
		/// </summary>
		static int GetStandardImageAbsoluteIndex(AppointmentImageType type) {
			object val = standardImageIndexes[type];
			if (val == null)
				return -1;
			return (int)val;
		}
		/// <summary>
		/// Hours 0–11 use the day face with black hands, 12–23 the night face with white hands. The
		/// centre is r's top-left moved by half the smaller image side, so r should start at the
		/// image origin; with 15x15 cells the radius is 7, the hour hand 4 and the minute hand 6
		/// pixels long.
		/// </summary>
		public static void DrawTimeAsClock(GraphicsCache cache, Rectangle r, DateTime time) {
			int hour = time.Hour;
			int minute = time.Minute;
			bool night = hour >= 12;
			int imageIndex = night ? IdxNightClock : IdxDayClock;
			DevExpress.Utils.ImageCollection.DrawImageListImage(cache, StandardImages, imageIndex, r);
			int radius = Math.Min(StandardImages.ImageSize.Width, StandardImages.ImageSize.Height) / 2;
			Point center = r.Location;
			center.Offset(radius, radius);
			Pen pen = night ? Pens.White : Pens.Black;
			DrawClockLine(cache, pen, center, radius - 3, GetHourHandPosition(hour, minute));
			DrawClockLine(cache, pen, center, radius - 1, minute);
		}
		/// <summary>
		/// Y is subtracted because screen Y grows downward while the angle is measured
		/// counter-clockwise from the positive X axis.
		/// </summary>
		public static void DrawClockLine(GraphicsCache cache, Pen pen, Point center, int radius, int minuteHandPosition) {
			double angle = GetAngleByPosition(minuteHandPosition);
			Point p1 = Point.Empty;
			p1.X = center.X + Convert.ToInt32(radius * Math.Cos(angle));
			p1.Y = center.Y - Convert.ToInt32(radius * Math.Sin(angle));
			cache.Paint.DrawLine(cache.Graphics, pen, center, p1);
		}
		/// <summary>
		/// Moves the hour hand one position per 12 minutes, e.g. 14:36 gives 2*5 + 36/12 = 13.
		/// </summary>
		public static int GetHourHandPosition(int hour, int minute) {
			return (hour % 12) * 5 + minute / 12;
		}
		public static double GetAngleByPosition(int minuteHandPosition) {
			return Math.PI * GetAngleByPositionInDegrees(minuteHandPosition) / pi;
		}
		/// <summary>
		/// Position 0 is 90 degrees (straight up), 15 is 0 (right), 30 is -90 (down); each step is
		/// 6 degrees clockwise.
		/// </summary>
		public static int GetAngleByPositionInDegrees(int minuteHandPosition) {
			return 90 - 6 * minuteHandPosition;
		}
		/// <summary>
		/// The whole shadow cell is scaled into r using the tiling attributes.
		/// </summary>
		internal static void DrawShadow(GraphicsCache cache, ShadowIndexes index, Rectangle r) {
			cache.Paint.DrawImage(cache.Graphics, shadows.Images[(int)index], r, 0, 0, Shadows.ImageSize.Width, Shadows.ImageSize.Height, GraphicsUnit.Pixel, attr);
		}
		/// <summary>
		/// Left and right strips are always drawn; top only with the Start flag and bottom only
		/// with End, so a piece continued from or to another cell stays open on that side.
		/// </summary>
		public static void DrawStatusRect(GraphicsCache cache, Rectangle bounds, AppointmentViewInfoBorders borders, Brush br, Brush borderBrush) {
			cache.FillRectangle(br, bounds);
			cache.FillRectangle(borderBrush, RectUtils.GetLeftSideRect(bounds));
			cache.FillRectangle(borderBrush, RectUtils.GetRightSideRect(bounds));
			if ((borders & AppointmentViewInfoBorders.Start) != 0)
				cache.FillRectangle(borderBrush, RectUtils.GetTopSideRect(bounds));
			if ((borders & AppointmentViewInfoBorders.End) != 0)
				cache.FillRectangle(borderBrush, RectUtils.GetBottomSideRect(bounds));
		}
		/// <summary>
		/// Bounds are squared to width by width; the fill covers the upper-right half. The outline
		/// stops one pixel short on the right and bottom so the pen stays inside the square.
		/// </summary>
		public static void DrawStatusTriangle(GraphicsCache cache, Rectangle bounds, AppointmentViewInfo viewInfo, Brush borderBrush, Pen borderPen) {
			bounds = new Rectangle(bounds.Location, new Size(bounds.Width, bounds.Width));
			cache.FillRectangle(borderBrush, RectUtils.GetLeftSideRect(bounds));
			cache.FillRectangle(borderBrush, RectUtils.GetRightSideRect(bounds));
			Point[] fillPoints = new Point[] { 
				bounds.Location, 
				new Point(bounds.Right, bounds.Bottom), 
				new Point(bounds.Right, bounds.Top)
			};
			cache.Paint.FillPolygon(cache.Graphics, viewInfo.Status.Brush, fillPoints);
			Point[] drawPoints = new Point[] { 
				bounds.Location, 
				new Point(bounds.Right-1, bounds.Bottom-1), 
				new Point(bounds.Right-1, bounds.Top) 
			};
			cache.Paint.DrawPolygon(cache.Graphics, borderPen, drawPoints);
		}
		/// <summary>
		/// Same borders as DrawStatusRect but on a white fill instead of the status brush.
		/// </summary>
		public static void DrawStatusRectBackground(GraphicsCache cache, Rectangle bounds, AppointmentViewInfo viewInfo, Brush borderBrush) {
			DrawStatusRect(cache, bounds, viewInfo.Borders, Brushes.White, borderBrush);
		}
		public static void DrawStatusRect(GraphicsCache cache, Rectangle bounds,  AppointmentViewInfo viewInfo, Brush borderBrush) {
			DrawStatusRect(cache, bounds, viewInfo.Borders, viewInfo.Status.Brush, borderBrush);
		}
	}
	#endregion
}
