/*
 * Paints the indent cell beside the grid's special top rows. The plain painter fills its bounds
 * with a vertical gradient from a lighter to a darker shade of the style's back color, and asks
 * for at least 10 by 5 pixels. The skin variant draws and measures the skin's special row indent
 * element instead.
 */
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using DevExpress.Skins;
using DevExpress.Utils;
using DevExpress.Utils.Drawing;

namespace DevExpress.XtraGrid.Drawing {
	public class GridSpecialTopRowIndentPainter : StyleObjectPainter {
		public override void DrawObject(ObjectInfoArgs e) {
			AppearanceObject app = GetStyle(e);
			// A new appearance is used so the gradient settings leave the style object unchanged.
			AppearanceObject paintApp = new AppearanceObject();
			paintApp.GradientMode = LinearGradientMode.Vertical;
			paintApp.BackColor = ControlPaint.Light(app.BackColor);
			paintApp.BackColor2 = ControlPaint.Dark(app.BackColor);
			paintApp.DrawBackground(e.Cache, e.Bounds);
		}
		public override Rectangle CalcObjectMinBounds(ObjectInfoArgs e) {
			return new Rectangle(0, 0, 10, 5);
		}
	}
	public class SkinGridSpecialTopRowIndentPainter : GridSpecialTopRowIndentPainter {
		private ISkinProvider provider;
		
		public SkinGridSpecialTopRowIndentPainter(ISkinProvider provider) {
			this.provider = provider;
		}
		public override void DrawObject(ObjectInfoArgs e) {
			ObjectPainter.DrawObject(e.Cache, SkinElementPainter.Default, UpdateInfo(e));
		}
		
		public override Rectangle CalcObjectMinBounds(ObjectInfoArgs e) {
			return ObjectPainter.CalcObjectMinBounds(e.Graphics, SkinElementPainter.Default, UpdateInfo(e));
		}
		private SkinElementInfo UpdateInfo(ObjectInfoArgs e) {
			SkinElementInfo info = new SkinElementInfo(GridSkins.GetSkin(provider)[GridSkins.SkinGridSpecialRowIndent], e.Bounds);
			info.Cache = e.Cache;
			return info;
		}
	}
}
