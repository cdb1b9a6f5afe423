// Stand-in for the DevExpress navigation bar (DevExpress.XtraNavBar): groups of item links shown as a
// tree (a group is a node, its links are child nodes); clicking a link raises LinkClicked.
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace DevExpress.XtraNavBar {
	public enum NavBarGroupStyle { Default, LargeIconsText, SmallIconsText }

	/// <summary>An item that groups show through links: caption, images, tag.</summary>
	[DesignTimeVisible(false), ToolboxItem(false)]
	public class NavBarItem : Component {
		string caption = "";
		public NavBarItem() { }
		public string Caption { get { return caption; } set { caption = value ?? ""; if(NavBar != null) NavBar.Rebuild(); } }
		public string Name { get; set; }
		public object Tag { get; set; }
		/// <summary>
		/// Changing Visible here does not rebuild the tree, so a new value shows only at the next
		/// rebuild, while the DevExpress item updates the bar at once.
		/// </summary>
		public bool Visible { get; set; } = true;
		public bool Enabled { get; set; } = true;
		public Image SmallImage { get; set; }
		/// <summary>
		/// LargeImageIndex is kept but never drawn, because only SmallImage reaches the tree;
		/// DevExpress shows large icons from the bar's LargeImages list by this index.
		/// </summary>
		public int LargeImageIndex { get; set; } = -1;
		[Browsable(false)]
		public NavBarControl NavBar { get; internal set; }
	}

	/// <summary>A link of a group to an item.</summary>
	public class NavBarItemLink {
		public NavBarItemLink(NavBarItem item) { Item = item; }
		public NavBarItem Item { get; private set; }
		public NavBarGroup Group { get; internal set; }
		public string Caption { get { return Item.Caption; } }
		public bool Visible { get { return Item.Visible; } }
	}

	public class NavLinkCollection : CollectionBase {
		readonly NavBarGroup group;
		internal NavLinkCollection(NavBarGroup group) { this.group = group; }
		public NavBarItemLink this[int index] { get { return (NavBarItemLink)List[index]; } }
		public int Add(NavBarItemLink link) { return List.Add(link); }
		public void AddRange(NavBarItemLink[] links) { foreach(NavBarItemLink l in links) Add(l); }
		public int IndexOf(NavBarItemLink link) { return List.IndexOf(link); }
		protected override void OnInsertComplete(int index, object value) { ((NavBarItemLink)value).Group = group; group.Changed(); }
		protected override void OnRemoveComplete(int index, object value) { group.Changed(); }
		protected override void OnClearComplete() { group.Changed(); }
	}

	/// <summary>A group of links; Expanded shows or hides them.</summary>
	[DesignTimeVisible(false), ToolboxItem(false)]
	public class NavBarGroup : Component {
		string caption = "";
		bool expanded;
		public NavBarGroup() { ItemLinks = new NavLinkCollection(this); }
		public string Caption { get { return caption; } set { caption = value ?? ""; Changed(); } }
		public string Name { get; set; }
		public bool Visible { get; set; } = true;
		public bool Expanded { get { return expanded; } set { expanded = value; Changed(); } }
		/// <summary>
		/// GroupStyle is stored but Rebuild ignores it, so every group looks the same, unlike
		/// DevExpress, where it picks large or small icons with text.
		/// </summary>
		public NavBarGroupStyle GroupStyle { get; set; }
		public int SelectedLinkIndex { get; set; } = -1;
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public NavLinkCollection ItemLinks { get; private set; }
		[Browsable(false)]
		public NavBarControl NavBar { get; internal set; }
		internal void Changed() { if(NavBar != null) NavBar.Rebuild(); }
	}

	public class NavBarLinkEventArgs : EventArgs {
		public NavBarLinkEventArgs(NavBarItemLink link) { Link = link; }
		public NavBarItemLink Link { get; private set; }
	}
	public delegate void NavBarLinkEventHandler(object sender, NavBarLinkEventArgs e);

	public class NavBarGroupCollection : CollectionBase {
		readonly NavBarControl owner;
		internal NavBarGroupCollection(NavBarControl owner) { this.owner = owner; }
		public int Add(NavBarGroup group) { return List.Add(group); }
		public void AddRange(NavBarGroup[] groups) { foreach(NavBarGroup g in groups) Add(g); }
		protected override void OnInsertComplete(int index, object value) { ((NavBarGroup)value).NavBar = owner; owner.Rebuild(); }
		protected override void OnRemoveComplete(int index, object value) { ((NavBarGroup)value).NavBar = null; owner.Rebuild(); }
		protected override void OnClearComplete() { owner.Rebuild(); }
	}
	public class NavItemCollection : CollectionBase {
		readonly NavBarControl owner;
		internal NavItemCollection(NavBarControl owner) { this.owner = owner; }
		public int Add(NavBarItem item) { return List.Add(item); }
		public void AddRange(NavBarItem[] items) { foreach(NavBarItem i in items) Add(i); }
		protected override void OnInsertComplete(int index, object value) { ((NavBarItem)value).NavBar = owner; }
	}

	/// <summary>
	/// The navigation bar. Groups are tree nodes and their links child nodes; a click on a link selects
	/// it (with AllowSelectedLink) and raises LinkClicked.
	/// </summary>
	public class NavBarControl : TreeView, ISupportInitialize {
		int initCount;
		bool rebuilding;
		public NavBarControl() {
			Groups = new NavBarGroupCollection(this);
			Items = new NavItemCollection(this);
			ShowLines = false; ShowRootLines = false; HideSelection = false; FullRowSelect = true; ItemHeight = 20;
			ImageList = new ImageList { ColorDepth = ColorDepth.Depth32Bit, ImageSize = new Size(16, 16) };
		}
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public NavBarGroupCollection Groups { get; private set; }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public NavItemCollection Items { get; private set; }
		public bool AllowSelectedLink { get; set; }
		NavBarGroup activeGroup;
		public NavBarGroup ActiveGroup { get { return activeGroup; } set { activeGroup = value; Rebuild(); } }
		public event NavBarLinkEventHandler LinkClicked;
		public void BeginInit() { initCount++; }
		public void EndInit() { if(--initCount == 0) Rebuild(); }
		/// <summary>Builds the nodes from the groups and their links.</summary>
		internal void Rebuild() {
			if(initCount > 0 || rebuilding) return;
			rebuilding = true;
			BeginUpdate();
			try {
				Nodes.Clear();
				ImageList.Images.Clear();
				foreach(NavBarGroup g in Groups) {
					if(!g.Visible) continue;
					TreeNode gn = Nodes.Add(g.Caption);
					gn.Tag = g;
					gn.NodeFont = new Font(Font, FontStyle.Bold);
					gn.ImageIndex = gn.SelectedImageIndex = -1;
					for(int i = 0; i < g.ItemLinks.Count; i++) {
						NavBarItemLink l = g.ItemLinks[i];
						if(!l.Visible) continue;
						TreeNode ln = gn.Nodes.Add(l.Caption);
						ln.Tag = l;
						Image img = l.Item.SmallImage;
						if(img != null) { ImageList.Images.Add(img); ln.ImageIndex = ln.SelectedImageIndex = ImageList.Images.Count - 1; }
						if(AllowSelectedLink && g == (activeGroup ?? g) && i == g.SelectedLinkIndex) SelectedNode = ln;
					}
					if(g.Expanded || g == activeGroup) gn.Expand();
				}
			} finally { EndUpdate(); rebuilding = false; }
		}
		protected override void OnAfterExpand(TreeViewEventArgs e) { base.OnAfterExpand(e); NavBarGroup g = e.Node.Tag as NavBarGroup; if(g != null && !rebuilding) g.Expanded = true; }
		protected override void OnAfterCollapse(TreeViewEventArgs e) { base.OnAfterCollapse(e); NavBarGroup g = e.Node.Tag as NavBarGroup; if(g != null && !rebuilding) g.Expanded = false; }
		protected override void OnNodeMouseClick(TreeNodeMouseClickEventArgs e) {
			base.OnNodeMouseClick(e);
			if(e.Button == MouseButtons.Left) OnLinkNode(e.Node);
		}
		protected override void OnKeyDown(KeyEventArgs e) {
			base.OnKeyDown(e);
			if(e.KeyCode == Keys.Enter || e.KeyCode == Keys.Space) OnLinkNode(SelectedNode);
		}
		void OnLinkNode(TreeNode node) {
			NavBarItemLink link = node == null ? null : node.Tag as NavBarItemLink;
			if(link == null) { if(node != null && node.Tag is NavBarGroup) node.Toggle(); return; }
			if(!link.Item.Enabled) return;
			if(AllowSelectedLink) {
				link.Group.SelectedLinkIndex = link.Group.ItemLinks.IndexOf(link);
				activeGroup = link.Group;
				SelectedNode = node;
			}
			NavBarLinkEventArgs e = new NavBarLinkEventArgs(link);
			if(LinkClicked != null) LinkClicked(this, e);
		}
		protected override void Dispose(bool disposing) { if(disposing && ImageList != null) ImageList.Dispose(); base.Dispose(disposing); }
	}
}
