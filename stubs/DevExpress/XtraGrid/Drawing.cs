// Stand-in for the rest of DevExpress.XtraGrid: kinds and places of header cells, the skin elements
// of the grid and the detail button's data (DevExpress.XtraGrid.Drawing), as the fragment's painters use them.
using DevExpress.Skins;
using DevExpress.Utils.Drawing;

namespace DevExpress.XtraGrid.Drawing {
	public enum GridColumnInfoType { Column }
	public enum GridColumnLocation { Left, Center, Right }

	/// <summary>The grid's skin: its elements by name, from the skin manager.</summary>
	public static class GridSkins {
		public const string SkinGridFilterPanel = "GridFilterPanel", SkinGridSpecialRowIndent = "GridSpecialRowIndent", SkinPlusMinusEx = "PlusMinusEx";
		public static Skin GetSkin(ISkinProvider provider) { return SkinManager.Default.GetSkin("Grid", provider); }
	}

	/// <summary>The expand button of a master row.</summary>
	public class DetailButtonObjectInfoArgs : StyleObjectInfoArgs {
		public bool Expanded { get; set; }
	}
}
