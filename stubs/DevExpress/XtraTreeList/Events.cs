// Stand-in for the DevExpress tree list control (DevExpress.XtraTreeList): states, hit information,
// event arguments and delegates, written from the callers in this project.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraTreeList.Columns;
using DevExpress.XtraTreeList.Nodes;

namespace DevExpress.XtraTreeList {
	public enum TreeListState { Regular, Editing, NodeDragging }
	public enum SummaryItemType { None }
	public enum HitInfoType { None, Empty, Column, RowIndicator, RowIndent, Button, NodeCheckBox, StateImage, SelectImage, Cell, RowPreview }

	/// <summary>What lies under a point of the tree list (see TreeList.CalcHitInfo).</summary>
	public class TreeListHitInfo {
		public HitInfoType HitInfoType { get; internal set; }
		public TreeListNode Node { get; internal set; }
		public TreeListColumn Column { get; internal set; }
	}

	public class NodeEventArgs : EventArgs {
		public NodeEventArgs(TreeListNode node) { Node = node; }
		public TreeListNode Node { get; private set; }
	}
	public delegate void NodeEventHandler(object sender, NodeEventArgs e);

	public class FocusedNodeChangedEventArgs : NodeEventArgs {
		public FocusedNodeChangedEventArgs(TreeListNode node) : base(node) { }
	}
	public delegate void FocusedNodeChangedEventHandler(object sender, FocusedNodeChangedEventArgs e);

	public class CellValueChangedEventArgs : NodeEventArgs {
		public CellValueChangedEventArgs(TreeListColumn column, TreeListNode node) : base(node) { Column = column; }
		public TreeListColumn Column { get; private set; }
	}
	public delegate void CellValueChangedEventHandler(object sender, CellValueChangedEventArgs e);

	/// <summary>The appearance one cell is drawn with; a handler changes it (NodeCellStyle).</summary>
	public class GetCustomNodeCellStyleEventArgs : NodeEventArgs {
		public GetCustomNodeCellStyleEventArgs(TreeListNode node, AppearanceObject appearance) : base(node) { Appearance = appearance; }
		public AppearanceObject Appearance { get; private set; }
	}
	public delegate void GetCustomNodeCellStyleEventHandler(object sender, GetCustomNodeCellStyleEventArgs e);

	/// <summary>Base of the custom-draw events: Handled = true keeps the tree from drawing the element itself.</summary>
	public class CustomDrawEventArgs : EventArgs {
		public CustomDrawEventArgs(Graphics graphics, Rectangle bounds) { Graphics = graphics; Bounds = bounds; }
		public Graphics Graphics { get; private set; }
		public Rectangle Bounds { get; private set; }
		public bool Handled { get; set; }
	}
	public class CustomDrawEmptyAreaEventArgs : CustomDrawEventArgs {
		public CustomDrawEmptyAreaEventArgs(Graphics graphics, Rectangle bounds) : base(graphics, bounds) { }
	}
	public delegate void CustomDrawEmptyAreaEventHandler(object sender, CustomDrawEmptyAreaEventArgs e);

	public class CustomDrawNodeCellEventArgs : CustomDrawEventArgs {
		public CustomDrawNodeCellEventArgs(Graphics graphics, Rectangle bounds, AppearanceObject appearance, TreeListNode node, string cellText)
			: base(graphics, bounds) { Appearance = appearance; Node = node; CellText = cellText; }
		public AppearanceObject Appearance { get; private set; }
		public TreeListNode Node { get; private set; }
		public string CellText { get; set; }
	}
	public delegate void CustomDrawNodeCellEventHandler(object sender, CustomDrawNodeCellEventArgs e);

	/// <summary>The image area of a node: Bounds covers it, the two locations are where the images go.</summary>
	public class CustomDrawNodeImagesEventArgs : CustomDrawEventArgs {
		public CustomDrawNodeImagesEventArgs(Graphics graphics, Rectangle bounds, TreeListNode node, Point stateImageLocation, Point selectImageLocation, int stateImageIndex, int selectImageIndex)
			: base(graphics, bounds) { Node = node; StateImageLocation = stateImageLocation; SelectImageLocation = selectImageLocation; StateImageIndex = stateImageIndex; SelectImageIndex = selectImageIndex; }
		public TreeListNode Node { get; private set; }
		public Point StateImageLocation { get; private set; }
		public Point SelectImageLocation { get; private set; }
		public int StateImageIndex { get; set; }
		public int SelectImageIndex { get; set; }
	}
	public delegate void CustomDrawNodeImagesEventHandler(object sender, CustomDrawNodeImagesEventArgs e);

}
