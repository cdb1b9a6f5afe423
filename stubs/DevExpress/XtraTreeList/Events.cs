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
	public enum SummaryItemType { None, Sum, Min, Max, Count, Average, Custom }
	public enum HitInfoType { None, Empty, Column, RowIndicator, RowIndent, Button, NodeCheckBox, StateImage, SelectImage, Cell, RowPreview }

	/// <summary>What lies under a point of the tree list (see TreeList.CalcHitInfo).</summary>
	public class TreeListHitInfo {
		public HitInfoType HitInfoType { get; internal set; }
		public TreeListNode Node { get; internal set; }
		public TreeListColumn Column { get; internal set; }
		public Point MousePoint { get; internal set; }
	}

	public class NodeEventArgs : EventArgs {
		public NodeEventArgs(TreeListNode node) { Node = node; }
		public TreeListNode Node { get; private set; }
	}
	public delegate void NodeEventHandler(object sender, NodeEventArgs e);

	public class BeforeFocusNodeEventArgs : NodeEventArgs {
		public BeforeFocusNodeEventArgs(TreeListNode oldNode, TreeListNode node) : base(node) { OldNode = oldNode; CanFocus = true; }
		public TreeListNode OldNode { get; private set; }
		public bool CanFocus { get; set; }
	}
	public delegate void BeforeFocusNodeEventHandler(object sender, BeforeFocusNodeEventArgs e);

	public class FocusedNodeChangedEventArgs : NodeEventArgs {
		public FocusedNodeChangedEventArgs(TreeListNode oldNode, TreeListNode node) : base(node) { OldNode = oldNode; }
		public TreeListNode OldNode { get; private set; }
	}
	public delegate void FocusedNodeChangedEventHandler(object sender, FocusedNodeChangedEventArgs e);

	public class FocusedColumnChangedEventArgs : EventArgs {
		public FocusedColumnChangedEventArgs(TreeListColumn oldColumn, TreeListColumn column) { OldColumn = oldColumn; Column = column; }
		public TreeListColumn OldColumn { get; private set; }
		public TreeListColumn Column { get; private set; }
	}
	public delegate void FocusedColumnChangedEventHandler(object sender, FocusedColumnChangedEventArgs e);

	public class BeforeExpandEventArgs : NodeEventArgs {
		public BeforeExpandEventArgs(TreeListNode node) : base(node) { CanExpand = true; }
		public bool CanExpand { get; set; }
	}
	public delegate void BeforeExpandEventHandler(object sender, BeforeExpandEventArgs e);

	public class BeforeCollapseEventArgs : NodeEventArgs {
		public BeforeCollapseEventArgs(TreeListNode node) : base(node) { CanCollapse = true; }
		public bool CanCollapse { get; set; }
	}
	public delegate void BeforeCollapseEventHandler(object sender, BeforeCollapseEventArgs e);

	public class CheckNodeEventArgs : NodeEventArgs {
		public CheckNodeEventArgs(TreeListNode node, CheckState prevState, CheckState state) : base(node) { PrevState = prevState; State = state; CanCheck = true; }
		public CheckState PrevState { get; private set; }
		public CheckState State { get; set; }
		public bool CanCheck { get; set; }
	}
	public delegate void CheckNodeEventHandler(object sender, CheckNodeEventArgs e);

	public class CellValueChangedEventArgs : NodeEventArgs {
		public CellValueChangedEventArgs(TreeListColumn column, TreeListNode node, object value) : base(node) { Column = column; Value = value; }
		public TreeListColumn Column { get; private set; }
		public object Value { get; private set; }
	}
	public delegate void CellValueChangedEventHandler(object sender, CellValueChangedEventArgs e);

	/// <summary>Image index of a node's state image (GetStateImage) or select image (GetSelectImage); a handler may change it.</summary>
	public class GetStateImageEventArgs : NodeEventArgs {
		public GetStateImageEventArgs(TreeListNode node, int imageIndex) : base(node) { NodeImageIndex = imageIndex; }
		public int NodeImageIndex { get; set; }
	}
	public delegate void GetStateImageEventHandler(object sender, GetStateImageEventArgs e);

	public class GetSelectImageEventArgs : GetStateImageEventArgs {
		public GetSelectImageEventArgs(TreeListNode node, bool focusedNode, int imageIndex) : base(node, imageIndex) { FocusedNode = focusedNode; }
		public bool FocusedNode { get; private set; }
	}
	public delegate void GetSelectImageEventHandler(object sender, GetSelectImageEventArgs e);

	/// <summary>The appearance one cell is drawn with; a handler changes it (NodeCellStyle).</summary>
	public class GetCustomNodeCellStyleEventArgs : NodeEventArgs {
		public GetCustomNodeCellStyleEventArgs(TreeListColumn column, TreeListNode node, AppearanceObject appearance) : base(node) { Column = column; Appearance = appearance; }
		public TreeListColumn Column { get; private set; }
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
		public CustomDrawNodeCellEventArgs(Graphics graphics, Rectangle bounds, AppearanceObject appearance, TreeListNode node, TreeListColumn column, object cellValue, string cellText, bool focused)
			: base(graphics, bounds) { Appearance = appearance; Node = node; Column = column; CellValue = cellValue; CellText = cellText; Focused = focused; }
		public AppearanceObject Appearance { get; private set; }
		public TreeListNode Node { get; private set; }
		public TreeListColumn Column { get; private set; }
		public object CellValue { get; private set; }
		public string CellText { get; set; }
		public bool Focused { get; private set; }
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

	/// <summary>Comparison of two nodes while sorting; Result comes in with the tree's own answer and a handler may replace it.</summary>
	public class CompareNodeValuesEventArgs : EventArgs {
		public CompareNodeValuesEventArgs(TreeListNode node1, TreeListNode node2, object value1, object value2, TreeListColumn column, SortOrder sortOrder, int result) {
			Node1 = node1; Node2 = node2; NodeValue1 = value1; NodeValue2 = value2; Column = column; SortOrder = sortOrder; Result = result;
		}
		public TreeListNode Node1 { get; private set; }
		public TreeListNode Node2 { get; private set; }
		public object NodeValue1 { get; private set; }
		public object NodeValue2 { get; private set; }
		public TreeListColumn Column { get; private set; }
		public SortOrder SortOrder { get; private set; }
		public int Result { get; set; }
	}
	public delegate void CompareNodeValuesEventHandler(object sender, CompareNodeValuesEventArgs e);
}
