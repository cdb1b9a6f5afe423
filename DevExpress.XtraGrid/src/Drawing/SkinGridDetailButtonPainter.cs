/*
 * Picks the skin plus/minus image for a detail button from its disabled and expanded state.
 */
using System.Windows.Forms;
using DevExpress.Skins;
using DevExpress.Utils;
using DevExpress.Utils.Drawing;

namespace DevExpress.XtraGrid.Drawing {
	public class SkinGridDetailButtonPainter : SkinCustomPainter {
		public SkinGridDetailButtonPainter(ISkinProvider provider) : base(provider) {
		}
		
		#region CreateInfo
		protected override SkinElementInfo CreateInfo(ObjectInfoArgs e) {
			DetailButtonObjectInfoArgs ex = (DetailButtonObjectInfoArgs)e;
			SkinElementInfo info = new SkinElementInfo(GridSkins.GetSkin(Provider)[GridSkins.SkinPlusMinusEx]);
			// Images 0 and 1 serve disabled buttons and images 2 and 3 serve all other states;
			// expanded adds 1, so an enabled expanded button uses image 3.
			int baseIndex = ex.State == ObjectState.Disabled ? 0 : 2;
			info.ImageIndex = baseIndex + (ex.Expanded ? 1 : 0);
			return info;
		}
		#endregion
	}
}
