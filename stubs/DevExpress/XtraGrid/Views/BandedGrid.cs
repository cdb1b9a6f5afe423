// Stand-in for the rest of DevExpress.XtraGrid: the banded grid view the fragment's handler names
// (DevExpress.XtraGrid.Views.BandedGrid). It shows its rows as a grid view does; bands are not drawn.
using DevExpress.XtraGrid.Dragging;
using DevExpress.XtraGrid.Views.BandedGrid.Handler;
using DevExpress.XtraGrid.Views.BandedGrid.ViewInfo;
using DevExpress.XtraGrid.Views.Grid;
using DevExpress.XtraGrid.Views.Grid.Handler;
using DevExpress.XtraGrid.Views.Grid.ViewInfo;
using DevExpress.XtraGrid.Views.BandedGrid;

namespace DevExpress.XtraGrid.Views.BandedGrid {
	public class AdvBandedGridView : GridView {
		public AdvBandedGridView() { }
	}
}

namespace DevExpress.XtraGrid.Views.BandedGrid.ViewInfo {
	public class AdvBandedGridViewInfo : GridViewInfo {
		public AdvBandedGridViewInfo(AdvBandedGridView view) : base(view) { }
	}
}

namespace DevExpress.XtraGrid.Views.BandedGrid.Handler {
	public class BandedGridHandler : GridHandler {
		public BandedGridHandler(GridView view) : base(view) { }
	}
	public class BandedGridRegularRowNavigator : GridRowNavigator {
		public BandedGridRegularRowNavigator(GridHandler handler) : base(handler) { }
	}
}

namespace DevExpress.XtraGrid.Dragging {
	public class AdvBandedGridDragManager : GridDragManager {
		public AdvBandedGridDragManager(AdvBandedGridView view) : base(view) { }
	}
}
