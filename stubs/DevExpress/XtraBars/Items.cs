// Stand-in for DevExpress XtraBars: the bar items. Every place an item stands in (main menu, tool bar,
// status bar, submenu, popup menu) gets a Windows Forms ToolStripItem of its own; the item keeps these
// "links" in step with its properties and raises its events when the user clicks one of them.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;

namespace DevExpress.XtraBars {
	public enum BarItemPaintStyle { Standard, Caption, CaptionInMenu, CaptionGlyph }
	public enum BarItemVisibility { Always, Never }
	public enum BarButtonStyle { Default, Check, DropDown, CheckDropDown }
	public enum BarStaticItemSize { None, Content, Spring }
	[Flags] public enum BarLinkUserDefines { Width = 8 }

	public delegate void ItemClickEventHandler(object sender, ItemClickEventArgs e);
	public class ItemClickEventArgs : EventArgs {
		public ItemClickEventArgs(BarItem item) { Item = item; }
		public BarItem Item { get; private set; }
	}
	public delegate void ListItemClickEventHandler(object sender, ListItemClickEventArgs e);
	public class ListItemClickEventArgs : EventArgs {
		public ListItemClickEventArgs(int index) { Index = index; }
		public int Index { get; private set; }
	}

	/// <summary>The keys that fire an item from anywhere in its manager's form.</summary>
	public class BarShortcut : KeyShortcut {
		public BarShortcut(Keys key) : base(key) { }
	}

	/// <summary>One entry of a bar, submenu or popup menu: which item, and whether a separator goes before it.</summary>
	public class LinkPersistInfo {
		public LinkPersistInfo() { Visible = true; }
		public LinkPersistInfo(BarItem item) : this(item, false) { }
		public LinkPersistInfo(BarItem item, bool beginGroup) : this() { Item = item; BeginGroup = beginGroup; }
		public LinkPersistInfo(BarLinkUserDefines userDefine, BarItem item, string userCaption, bool beginGroup, bool mostRecentlyUsed, bool visible, int width)
			: this(item, beginGroup) { Visible = visible; Width = width; }
		public BarItem Item { get; set; }
		public bool BeginGroup { get; set; }
		public bool Visible { get; set; }
		public int Width { get; set; }
	}

	/// <summary>The ordered entries of a bar, submenu or popup menu; its owner rebuilds when they change.</summary>
	public class LinksInfo : Collection<LinkPersistInfo> {
		internal event EventHandler Changed;
		public void AddRange(LinkPersistInfo[] links) { foreach(LinkPersistInfo l in links) Items.Add(l); OnChanged(); }
		protected override void InsertItem(int index, LinkPersistInfo item) { base.InsertItem(index, item); OnChanged(); }
		protected override void RemoveItem(int index) { base.RemoveItem(index); OnChanged(); }
		protected override void ClearItems() { base.ClearItems(); OnChanged(); }
		void OnChanged() { if(Changed != null) Changed(this, EventArgs.Empty); }

		/// <summary>Fills a strip with a link of each entry, a separator before each group.</summary>
		internal void Fill(ToolStrip strip) {
			foreach(ToolStripItem old in new List<ToolStripItem>(EnumItems(strip))) old.Dispose();
			strip.Items.Clear();
			foreach(LinkPersistInfo info in this) {
				if(info.Item == null) continue;
				if(info.BeginGroup && strip.Items.Count > 0) strip.Items.Add(new ToolStripSeparator { Font = strip.Font });
				strip.Items.Add(info.Item.CreateLink(strip, info));
			}
		}
		static IEnumerable<ToolStripItem> EnumItems(ToolStrip strip) { foreach(ToolStripItem t in strip.Items) yield return t; }
	}

	/// <summary>Base of all bar items: caption, glyph, hint, state, shortcut and the click events.</summary>
	[ToolboxItem(false), DesignTimeVisible(false)]
	public class BarItem : Component {
		readonly List<ToolStripItem> links = new List<ToolStripItem>();
		string caption = "", hint;
		Image glyph;
		int imageIndex = -1;
		bool enabled = true;
		BarItemVisibility visibility;
		BarItemPaintStyle paintStyle;
		BarShortcut shortcut;
		BarManager manager;

		public BarManager Manager {
			get { return manager; }
			set { if(manager == value) return; if(manager != null) manager.Items.Remove(this); manager = value; if(value != null && !value.Items.Contains(this)) value.Items.Add(this); }
		}
		internal void SetManager(BarManager m) { manager = m; }
		public string Name { get; set; }
		public int Id { get; set; }
		[DefaultValue(null)] public object Tag { get; set; }
		public string Description { get; set; }
		public string Caption { get { return caption; } set { caption = value ?? ""; Refresh(); } }
		public Image Glyph { get { return glyph; } set { glyph = value; Refresh(); } }
		public int ImageIndex { get { return imageIndex; } set { imageIndex = value; Refresh(); } }
		public string Hint { get { return hint; } set { hint = value; Refresh(); } }
		public bool Enabled { get { return enabled; } set { enabled = value; Refresh(); } }
		public BarItemVisibility Visibility { get { return visibility; } set { visibility = value; Refresh(); } }
		public BarItemPaintStyle PaintStyle { get { return paintStyle; } set { paintStyle = value; Refresh(); } }
		public BarShortcut ItemShortcut { get { return shortcut; } set { shortcut = value; Refresh(); } }
		public int Width { get; set; }
		Font ownFont;
		/// <summary>The item's own font; the default font until one is set.</summary>
		public Font OwnFont { get { return ownFont ?? Control.DefaultFont; } set { ownFont = value; } }
		public bool UseOwnFont { get; set; }

		public event ItemClickEventHandler ItemClick;
		public event ItemClickEventHandler ItemPress;

		/// <summary>Fires the item as a click by the user does.</summary>
		public void PerformClick() { OnClick(); }

		/// <summary>What a click does: press, then click on the item, then on its manager.</summary>
		protected internal virtual void OnClick() {
			ItemClickEventArgs e = new ItemClickEventArgs(this);
			if(ItemPress != null) ItemPress(this, e);
			if(ItemClick != null) ItemClick(this, e);
			if(manager != null) manager.RaiseItemClick(e);
		}
		protected void RaisePress() { if(ItemPress != null) ItemPress(this, new ItemClickEventArgs(this)); }

		internal bool HasLinks { get { return links.Count > 0; } }
		internal bool CanFire { get { return enabled && visibility != BarItemVisibility.Never; } }
		internal Image ActualGlyph { get { return glyph ?? (manager != null ? ImageCollection.GetImageListImage(manager.Images, imageIndex) : null); } }
		protected IList<ToolStripItem> Links { get { return links; } }
		protected static bool IsMenu(ToolStrip owner) { return owner is ToolStripDropDown || owner is MenuStrip; }

		/// <summary>
		/// Makes the link, with its strip's font: Mono's ToolStripItem makes a new font on each read
		/// of a Font never set, and such fonts, freed by the finalizer while this thread draws, crashed
		/// the drawing library.
		/// </summary>
		internal ToolStripItem CreateLink(ToolStrip owner, LinkPersistInfo info) {
			ToolStripItem t = CreateItem(owner, info);
			t.Font = owner.Font;
			t.Tag = info;
			links.Add(t);
			t.Disposed += delegate { links.Remove(t); };
			UpdateItem(t);
			return t;
		}
		/// <summary>Makes the Windows Forms item that shows this bar item in the given strip.</summary>
		protected virtual ToolStripItem CreateItem(ToolStrip owner, LinkPersistInfo info) {
			ToolStripItem t = IsMenu(owner) ? (ToolStripItem)new ToolStripMenuItem() : new ToolStripButton();
			t.Click += delegate { if(CanFire) OnClick(); };
			return t;
		}
		/// <summary>Brings one link up to date with caption, glyph, hint, state and paint style.</summary>
		protected virtual void UpdateItem(ToolStripItem t) {
			LinkPersistInfo info = t.Tag as LinkPersistInfo;
			t.Text = caption;
			t.Image = ActualGlyph;
			t.ToolTipText = string.IsNullOrEmpty(hint) ? caption.Replace("&", "") : hint;
			t.Enabled = enabled;
			t.Visible = visibility != BarItemVisibility.Never && (info == null || info.Visible);
			if(UseOwnFont && OwnFont != null) t.Font = OwnFont;
			if(t is ToolStripMenuItem) {
				t.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText;
				ToolStripMenuItem m = (ToolStripMenuItem)t;
				m.ShortcutKeyDisplayString = shortcut != null && shortcut.IsExist ? shortcut.ToString() : null;
				m.ShowShortcutKeys = m.ShortcutKeyDisplayString != null;
			} else if(paintStyle == BarItemPaintStyle.Caption || t.Image == null) t.DisplayStyle = ToolStripItemDisplayStyle.Text;
			else if(paintStyle == BarItemPaintStyle.CaptionGlyph) t.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText;
			else t.DisplayStyle = ToolStripItemDisplayStyle.Image;
		}
		/// <summary>Brings every link up to date.</summary>
		protected void Refresh() { foreach(ToolStripItem t in links.ToArray()) UpdateItem(t); }
		internal void RefreshLinks() { Refresh(); }
		/// <summary>The screen point below (tool bar) or beside (menu) a link, where its drop-down opens.</summary>
		protected static Point DropPoint(ToolStripItem t) {
			if(t.Owner == null) return Control.MousePosition;
			Rectangle b = t.Bounds;
			return t.Owner.PointToScreen(t.Owner is ToolStripDropDown ? new Point(b.Right, b.Top) : new Point(b.Left, b.Bottom));
		}
		protected override void Dispose(bool disposing) {
			if(disposing) { foreach(ToolStripItem t in links.ToArray()) t.Dispose(); if(manager != null) manager.Items.Remove(this); }
			base.Dispose(disposing);
		}
	}

	/// <summary>A button; as a check button it stays down, as a drop-down it opens its DropDownControl.</summary>
	public class BarButtonItem : BarItem {
		bool down;
		BarButtonStyle buttonStyle;
		public BarButtonStyle ButtonStyle { get { return buttonStyle; } set { buttonStyle = value; Refresh(); } }
		public bool ActAsDropDown { get; set; }
		/// <summary>A PopupMenu or PopupControlContainer.</summary>
		public IPopupControl DropDownControl { get; set; }
		public int GroupIndex { get; set; }
		public bool AllowAllUp { get; set; }
		[DefaultValue(true)] public bool CloseSubMenuOnClick { get; set; } = true;
		public bool Down {
			get { return down; }
			set {
				if(down == value) return;
				down = value;
				if(down && GroupIndex != 0 && Manager != null)
					foreach(BarItem i in Manager.Items) { BarButtonItem b = i as BarButtonItem; if(b != null && b != this && b.GroupIndex == GroupIndex) b.Down = false; }
				Refresh();
			}
		}
		bool IsCheck { get { return buttonStyle == BarButtonStyle.Check || buttonStyle == BarButtonStyle.CheckDropDown; } }
		bool IsDropDown { get { return buttonStyle == BarButtonStyle.DropDown || buttonStyle == BarButtonStyle.CheckDropDown; } }

		protected override ToolStripItem CreateItem(ToolStrip owner, LinkPersistInfo info) {
			ToolStripItem t = IsMenu(owner) ? new ToolStripMenuItem() : IsDropDown ? (ToolStripItem)new ToolStripDropDownButton() : new ToolStripButton();
			t.Click += delegate { OnLinkClick(t); };
			return t;
		}
		void OnLinkClick(ToolStripItem t) {
			if(!CanFire) return;
			if(IsDropDown && DropDownControl != null) {
				Point p = DropPoint(t);
				RaisePress();
				DropDownControl.ShowPopup(Manager, p);
				return;
			}
			OnClick();
		}
		protected internal override void OnClick() {
			if(IsCheck) Down = GroupIndex != 0 && !AllowAllUp ? true : !Down;
			base.OnClick();
		}
		protected override void UpdateItem(ToolStripItem t) {
			base.UpdateItem(t);
			if(t is ToolStripButton) ((ToolStripButton)t).Checked = IsCheck && down;
			if(t is ToolStripMenuItem) ((ToolStripMenuItem)t).Checked = IsCheck && down;
		}
	}

	/// <summary>A check button or check menu entry; a click toggles Checked and raises CheckedChanged.</summary>
	public class BarCheckItem : BarItem {
		bool isChecked;
		public int GroupIndex { get; set; }
		public bool Checked {
			get { return isChecked; }
			set {
				if(isChecked == value) return;
				isChecked = value;
				if(isChecked && GroupIndex != 0 && Manager != null)
					foreach(BarItem i in Manager.Items) { BarCheckItem c = i as BarCheckItem; if(c != null && c != this && c.GroupIndex == GroupIndex) c.Checked = false; }
				Refresh();
				if(CheckedChanged != null) CheckedChanged(this, new ItemClickEventArgs(this));
			}
		}
		public event ItemClickEventHandler CheckedChanged;
		protected internal override void OnClick() {
			Checked = GroupIndex != 0 ? true : !Checked;
			base.OnClick();
		}
		protected override void UpdateItem(ToolStripItem t) {
			base.UpdateItem(t);
			if(t is ToolStripButton) ((ToolStripButton)t).Checked = isChecked;
			if(t is ToolStripMenuItem) ((ToolStripMenuItem)t).Checked = isChecked;
		}
	}

	/// <summary>A submenu: its LinksPersistInfo gives its entries; Popup is raised as it opens.</summary>
	public class BarSubItem : BarItem {
		public BarSubItem() { LinksPersistInfo.Changed += delegate { foreach(ToolStripItem t in Links) LinksPersistInfo.Fill(((ToolStripDropDownItem)t).DropDown); }; }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public LinksInfo LinksPersistInfo { get; } = new LinksInfo();
		public event EventHandler Popup;
		protected override ToolStripItem CreateItem(ToolStrip owner, LinkPersistInfo info) {
			ToolStripDropDownItem t = IsMenu(owner) ? (ToolStripDropDownItem)new ToolStripMenuItem() : new ToolStripDropDownButton();
			LinksPersistInfo.Fill(t.DropDown);
			t.DropDownOpening += delegate { if(Popup != null) Popup(this, EventArgs.Empty); };
			return t;
		}
	}

	/// <summary>A text in a bar, most often a pane of the status bar.</summary>
	public class BarStaticItem : BarItem {
		StringAlignment textAlignment = StringAlignment.Center;
		BarStaticItemSize autoSize = BarStaticItemSize.Content;
		public StringAlignment TextAlignment { get { return textAlignment; } set { textAlignment = value; Refresh(); } }
		public BarStaticItemSize AutoSize { get { return autoSize; } set { autoSize = value; Refresh(); } }
		protected override ToolStripItem CreateItem(ToolStrip owner, LinkPersistInfo info) {
			ToolStripItem t = owner is StatusStrip ? new ToolStripStatusLabel() : new ToolStripLabel();
			t.Click += delegate { if(CanFire) OnClick(); };
			return t;
		}
		protected override void UpdateItem(ToolStripItem t) {
			base.UpdateItem(t);
			t.DisplayStyle = t.Image == null ? ToolStripItemDisplayStyle.Text : ToolStripItemDisplayStyle.ImageAndText;
			t.TextAlign = textAlignment == StringAlignment.Near ? ContentAlignment.MiddleLeft : textAlignment == StringAlignment.Far ? ContentAlignment.MiddleRight : ContentAlignment.MiddleCenter;
			ToolStripStatusLabel s = t as ToolStripStatusLabel;
			if(s != null) s.Spring = autoSize == BarStaticItemSize.Spring;
			if(autoSize == BarStaticItemSize.None && Width > 0) { t.AutoSize = false; t.Width = Width; }
		}
	}

	/// <summary>
	/// An editor in a bar: each link hosts an editor made from the Edit repository item, a combo showing
	/// the item's list as it changes. EditValue is
	/// shared by all links; EditValueChanged is raised when it changes, by code or by the user.
	/// </summary>
	public class BarEditItem : BarItem {
		object editValue;
		bool syncing;
		public DevExpress.XtraEditors.Repository.RepositoryItem Edit { get; set; }
		public object EditValue {
			get { return editValue; }
			set {
				if(Equals(editValue, value)) return;
				editValue = value;
				Refresh();
				if(EditValueChanged != null) EditValueChanged(this, EventArgs.Empty);
			}
		}
		public event EventHandler EditValueChanged;
		protected override ToolStripItem CreateItem(ToolStrip owner, LinkPersistInfo info) {
			Control editor = EditorFactory.Create(Edit);
			int w = info != null && info.Width > 0 ? info.Width : Width > 0 ? Width : 100;
			editor.Width = w;
			ToolStripControlHost t = new ToolStripControlHost(editor) { AutoSize = false, Width = w };
			EditorFactory.WatchValue(editor, delegate { if(!syncing) EditValue = EditorFactory.GetValue(editor); });
			EditorFactory.FollowItems(editor, Edit, t);
			return t;
		}
		protected override void UpdateItem(ToolStripItem t) {
			LinkPersistInfo info = t.Tag as LinkPersistInfo;
			t.Enabled = Enabled;
			t.Visible = Visibility != BarItemVisibility.Never && (info == null || info.Visible);
			t.ToolTipText = string.IsNullOrEmpty(Hint) ? Caption.Replace("&", "") : Hint;
			ToolStripControlHost h = t as ToolStripControlHost;
			if(h == null) return;
			syncing = true;
			try { EditorFactory.SetValue(h.Control, editValue); } finally { syncing = false; }
		}
	}

	/// <summary>A list of strings shown as entries in place of the item; a click raises ListItemClick with the index.</summary>
	public class BarListItem : BarItem {
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public System.Collections.Specialized.StringCollection Strings { get; } = new System.Collections.Specialized.StringCollection();
		public event ListItemClickEventHandler ListItemClick;
		protected override ToolStripItem CreateItem(ToolStrip owner, LinkPersistInfo info) {
			ToolStripSeparator marker = new ToolStripSeparator();
			List<ToolStripItem> made = new List<ToolStripItem>();
			EventHandler fill = delegate {
				ToolStrip o = marker.Owner;
				if(o == null) return;
				foreach(ToolStripItem old in made) { o.Items.Remove(old); old.Dispose(); }
				made.Clear();
				int at = o.Items.IndexOf(marker);
				for(int i = 0; i < Strings.Count; i++) {
					int index = i;
					ToolStripItem t = IsMenu(o) ? (ToolStripItem)new ToolStripMenuItem(Strings[i]) : new ToolStripButton(Strings[i]);
					t.Enabled = Enabled;
					t.Font = o.Font;
					t.Click += delegate { if(ListItemClick != null) ListItemClick(this, new ListItemClickEventArgs(index)); };
					o.Items.Insert(at + 1 + i, t);
					made.Add(t);
				}
			};
			ToolStripDropDown dd = owner as ToolStripDropDown;
			if(dd != null) dd.Opening += delegate { fill(null, EventArgs.Empty); };
			else owner.HandleCreated += fill;
			return marker;
		}
		protected override void UpdateItem(ToolStripItem t) { t.Visible = false; }
	}

	/// <summary>Makes the editor a BarEditItem link hosts, and reads and writes its value.</summary>
	static class EditorFactory {
		public static Control Create(DevExpress.XtraEditors.Repository.RepositoryItem item) {
			return (item != null ? item.CreateEditor() as Control : null) ?? new DevExpress.XtraEditors.TextEdit();
		}
		public static object GetValue(Control c) { return ((DevExpress.XtraEditors.BaseEdit)c).EditValue; }
		public static void SetValue(Control c, object value) { ((DevExpress.XtraEditors.BaseEdit)c).EditValue = value; }
		public static void WatchValue(Control c, EventHandler changed) { ((DevExpress.XtraEditors.BaseEdit)c).EditValueChanged += changed; }
		/// <summary>A combo made from a copy of the repository item shows the item's list (and images) as the program fills it later.</summary>
		public static void FollowItems(Control c, DevExpress.XtraEditors.Repository.RepositoryItem item, ToolStripItem link) {
			DevExpress.XtraEditors.Repository.RepositoryItemComboBox source = item as DevExpress.XtraEditors.Repository.RepositoryItemComboBox;
			DevExpress.XtraEditors.ComboBoxEdit combo = c as DevExpress.XtraEditors.ComboBoxEdit;
			if(source == null || combo == null) return;
			CollectionChangeEventHandler follow = delegate {
				DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox images = source as DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox;
				if(images != null && combo is DevExpress.XtraEditors.ImageComboBoxEdit) ((DevExpress.XtraEditors.ImageComboBoxEdit)combo).Properties.SmallImages = images.SmallImages;
				combo.Properties.Items.Assign(source.Items);
			};
			source.Items.CollectionChanged += follow;
			link.Disposed += delegate { source.Items.CollectionChanged -= follow; };
		}
	}
}
