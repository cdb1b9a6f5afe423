/*
 * Input handler for the advanced banded grid view, supplying a banded row navigator and an
 * advanced banded drag manager through the factory overrides.
 */
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.Utils.Drawing;
using DevExpress.XtraGrid;
using DevExpress.XtraGrid.Drawing;
using DevExpress.XtraGrid.Views.Grid;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.BandedGrid.ViewInfo;
using DevExpress.XtraGrid.Dragging;
using DevExpress.XtraGrid.Views.Grid.Handler;

namespace DevExpress.XtraGrid.Views.BandedGrid.Handler {
	public class AdvBandedGridHandler : BandedGridHandler {
		public AdvBandedGridHandler(AdvBandedGridView gridView) : base(gridView) {}
		/// <summary>
		/// Both accessors cast with as, so they return null when the base view or view info is not
		/// the advanced banded type.
		/// </summary>
		public AdvBandedGridView View { get { return base.View as AdvBandedGridView; } }
		public AdvBandedGridViewInfo ViewInfo { get { return base.ViewInfo as AdvBandedGridViewInfo; } }

		protected override GridRowNavigator CreateRowNavigator() {
			return new BandedGridRegularRowNavigator(this);
		}

		protected override GridDragManager CreateDragManager() {
			return new AdvBandedGridDragManager(View);
		}
	}
}
