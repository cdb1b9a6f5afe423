// Stand-in for the Janus TimeLine library: the drawing helpers and the design-time editor and
// converter that the TimeLine fragment names.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Design;
using System.Drawing.Drawing2D;

namespace Janus.Windows._2007
{
	internal static class _HelperMethods
	{
		public static Rectangle ConvertBounds(RectangleF r) { return Rectangle.Round(r); }

		public static Pen CreateDotedPen(Color back, Color fore)
		{
			Pen p = new Pen(fore);
			p.DashStyle = DashStyle.Dot;
			return p;
		}

		public static void DrawRectangle(Graphics g, Pen pen, Rectangle r)
		{
			g.DrawRectangle(pen, r.X, r.Y, r.Width - 1, r.Height - 1);
		}

		/// <summary>A 9x9 box with a right-pointing (collapsed) arrow.</summary>
		public static Image CreateArrow(Color back, Color fore, Color border, bool framed)
		{
			return Arrow(back, fore, border, framed, new[] { new Point(3, 2), new Point(6, 4), new Point(3, 6) });
		}

		/// <summary>A 9x9 box with a down-pointing (expanded) arrow.</summary>
		public static Image CreateExpandedArrow(Color back, Color fore, Color border, bool framed)
		{
			return Arrow(back, fore, border, framed, new[] { new Point(2, 3), new Point(6, 3), new Point(4, 6) });
		}

		private static Image Arrow(Color back, Color fore, Color border, bool framed, Point[] triangle)
		{
			Bitmap bmp = new Bitmap(9, 9);
			using (Graphics g = Graphics.FromImage(bmp))
			using (Brush b = new SolidBrush(back))
			using (Brush f = new SolidBrush(fore))
			using (Pen p = new Pen(border))
			{
				g.FillRectangle(b, 0, 0, 9, 9);
				if (framed) g.DrawRectangle(p, 0, 0, 8, 8);
				g.FillPolygon(f, triangle);
			}
			return bmp;
		}
	}
}

namespace Janus.Windows.TimeLine.Design
{
	/// <summary>Design-time editor of flag enumerations; the default editing serves.</summary>
	public class FlagsEnumEditor : UITypeEditor { }

	/// <summary>Converts flag enumerations such as WorkWeek to and from text.</summary>
	public class FlagsEnumConverter : EnumConverter
	{
		public FlagsEnumConverter(Type type) : base(type) { }
	}
}
