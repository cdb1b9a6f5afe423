// Stand-in for the DevExpress core library: what the XtraGrid fragment needs from it and the
// core stand-in lacks, written from the fragment's calls.
using System.Drawing;
using System.Windows.Forms;

namespace DevExpress.Utils {
	public static class ControlUtils {
		/// <summary>A location near the wanted one at which a rectangle of the size lies wholly on the screen.</summary>
		public static Point CalcLocation(Point location, Point screenPoint, Size size) {
			Rectangle area = Screen.GetWorkingArea(screenPoint);
			int x = System.Math.Max(area.Left, System.Math.Min(location.X, area.Right - size.Width));
			int y = System.Math.Max(area.Top, System.Math.Min(location.Y, area.Bottom - size.Height));
			return new Point(x, y);
		}
	}
}
