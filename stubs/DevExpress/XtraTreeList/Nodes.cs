// Stand-in for the DevExpress tree list control: its nodes (DevExpress.XtraTreeList.Nodes) and the
// selection, written from the callers in this project.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Windows.Forms;
using DevExpress.XtraTreeList.Nodes;

namespace DevExpress.XtraTreeList.Nodes {
	/// <summary>
	/// One row of the tree. Bound to data, Id is the index of its record in the data source and the
	/// values are the record's fields; unbound, the values are kept in the node, one per column.
	/// </summary>
	public class TreeListNode {
		internal object[] data;
		internal object key;
		internal TreeListNodes owner;
		internal bool expanded;
		CheckState checkState;
		int imageIndex = -1, selectImageIndex = -1, stateImageIndex = -1;
		internal TreeListNode(TreeList tree, int id) { TreeList = tree; Id = id; Nodes = new TreeListNodes(this); }
		public TreeList TreeList { get; private set; }
		public int Id { get; internal set; }
		public object Tag { get; set; }
		public TreeListNodes Nodes { get; private set; }
		public TreeListNode ParentNode { get { return owner == null ? null : owner.ParentNode; } }
		public int Level { get { int l = 0; for(TreeListNode p = ParentNode; p != null; p = p.ParentNode) l++; return l; } }
		public bool HasChildren { get { return Nodes.Count > 0; } }
		public bool Expanded { get { return expanded; } set { TreeList.SetExpanded(this, value); } }
		public CheckState CheckState { get { return checkState; } set { checkState = value; TreeList.Invalidate(); } }
		public int ImageIndex { get { return imageIndex; } set { imageIndex = value; TreeList.Invalidate(); } }
		public int SelectImageIndex { get { return selectImageIndex; } set { selectImageIndex = value; TreeList.Invalidate(); } }
		public int StateImageIndex { get { return stateImageIndex; } set { stateImageIndex = value; TreeList.Invalidate(); } }
		public bool Focused { get { return TreeList.FocusedNode == this; } }
		public TreeListNode FirstNode { get { return Nodes.FirstNode; } }
		public TreeListNode LastNode { get { return Nodes.LastNode; } }
		public TreeListNode NextNode { get { return Sibling(1); } }
		public TreeListNode PrevNode { get { return Sibling(-1); } }
		TreeListNode Sibling(int step) { return owner == null ? null : owner[owner.IndexOf(this) + step]; }
		/// <summary>The value in a column, given as a TreeListColumn, a column index or a field name.</summary>
		public object this[object columnID] { get { return GetValue(columnID); } set { SetValue(columnID, value); } }
		public object GetValue(object columnID) { return TreeList.GetNodeValue(this, columnID); }
		public void SetValue(object columnID, object value) { TreeList.SetNodeValue(this, columnID, value); }
		public string GetDisplayText(object columnID) { return TreeList.GetDisplayText(this, columnID); }
		public void ExpandAll() { TreeList.BeginUpdate(); try { Expanded = true; foreach(TreeListNode n in Nodes) n.ExpandAll(); } finally { TreeList.EndUpdate(); } }
		public void CollapseAll() { TreeList.BeginUpdate(); try { foreach(TreeListNode n in Nodes) n.CollapseAll(); Expanded = false; } finally { TreeList.EndUpdate(); } }
		public bool IsChildOf(TreeListNode node) { for(TreeListNode p = ParentNode; p != null; p = p.ParentNode) if(p == node) return true; return false; }
	}

	/// <summary>The child nodes of a node, or the root nodes of the tree.</summary>
	public class TreeListNodes : IEnumerable {
		internal List<TreeListNode> list = new List<TreeListNode>();
		internal TreeListNodes(TreeListNode parent) { ParentNode = parent; }
		public TreeListNode ParentNode { get; private set; }
		public int Count { get { return list.Count; } }
		public TreeListNode this[int index] { get { return index >= 0 && index < list.Count ? list[index] : null; } }
		public TreeListNode FirstNode { get { return this[0]; } }
		public TreeListNode LastNode { get { return this[list.Count - 1]; } }
		public int IndexOf(TreeListNode node) { return list.IndexOf(node); }
		internal void Attach(TreeListNode node, int index) {
			node.owner = this;
			if(index < 0 || index > list.Count) list.Add(node); else list.Insert(index, node);
		}
		public IEnumerator GetEnumerator() { return list.ToArray().GetEnumerator(); }
	}
}

namespace DevExpress.XtraTreeList {
	/// <summary>The selected nodes; every change raises the tree's SelectionChanged.</summary>
	public class TreeListMultiSelection : IEnumerable {
		readonly List<TreeListNode> list = new List<TreeListNode>();
		readonly TreeList tree;
		internal TreeListMultiSelection(TreeList tree) { this.tree = tree; }
		public bool Contains(TreeListNode node) { return list.Contains(node); }
		public void Add(TreeListNode node) { if(node != null && !list.Contains(node)) { list.Add(node); tree.OnSelectionChanged(); } }
		public void Add(IEnumerable nodes) { foreach(TreeListNode n in nodes) if(!list.Contains(n)) list.Add(n); tree.OnSelectionChanged(); }
		public void Remove(TreeListNode node) { if(list.Remove(node)) tree.OnSelectionChanged(); }
		public void Clear() { if(list.Count == 0) return; list.Clear(); tree.OnSelectionChanged(); }
		/// <summary>Makes the node the only selected one (none for null).</summary>
		public void Set(TreeListNode node) {
			if(list.Count == (node == null ? 0 : 1) && (node == null || list[0] == node)) return;
			list.Clear();
			if(node != null) list.Add(node);
			tree.OnSelectionChanged();
		}
		internal void RemoveDead(Predicate<TreeListNode> dead) { if(list.RemoveAll(dead) > 0) tree.OnSelectionChanged(); }
		public IEnumerator GetEnumerator() { return list.ToArray().GetEnumerator(); }
	}
}
