// Stand-in for DevExpress XtraBars: the bar manager, its bars and dock controls, and the controller that
// holds the look-and-feel. When the manager's initialization ends, each bar becomes a real strip (the main
// menu a MenuStrip, the status bar a StatusStrip, the others ToolStrips) inside the BarDockControl of its
// side. Look-and-feel and paint styles are stored and otherwise ignored.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using System.Xml.Linq;
using DevExpress.LookAndFeel;
using DevExpress.Utils;

namespace DevExpress.XtraBars {
	public enum BarDockStyle { None, Left, Top, Right, Bottom }
	[Flags] public enum BarCanDockStyle { Bottom = 16, All = 63 }
	public enum AnimationType { System, Fade }

	/// <summary>A list with AddRange that tells its owner of each entry added.</summary>
	public class BarCollection<T> : Collection<T> {
		readonly Action<T> added, removed;
		internal BarCollection(Action<T> added, Action<T> removed) { this.added = added; this.removed = removed; }
		public void AddRange(T[] items) { foreach(T i in items) Add(i); }
		protected override void InsertItem(int index, T item) { base.InsertItem(index, item); if(added != null) added(item); }
		protected override void RemoveItem(int index) { T item = this[index]; base.RemoveItem(index); if(removed != null) removed(item); }
	}

	public class BarOptions {
		public bool AllowQuickCustomization { get; set; }
		public bool DisableClose { get; set; }
		public bool DisableCustomization { get; set; }
		public bool DrawDragBorder { get; set; }
		public bool MultiLine { get; set; }
		public bool UseWholeRow { get; set; }
	}

	/// <summary>A bar: a row of item links docked at one side of the manager's form.</summary>
	[ToolboxItem(false), DesignTimeVisible(false)]
	public class Bar : Component {
		bool visible = true;
		public Bar() { LinksPersistInfo.Changed += delegate { if(Strip != null) LinksPersistInfo.Fill(Strip); }; }
		public BarManager Manager { get; internal set; }
		public string BarName { get; set; }
		public string Text { get; set; }
		public BarDockStyle DockStyle { get; set; }
		public int DockRow { get; set; }
		public int DockCol { get; set; }
		public BarCanDockStyle CanDockStyle { get; set; } = BarCanDockStyle.All;
		public int BarItemHorzIndent { get; set; }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public BarOptions OptionsBar { get; } = new BarOptions();
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public LinksInfo LinksPersistInfo { get; } = new LinksInfo();
		public bool Visible { get { return visible; } set { visible = value; if(Strip != null) Strip.Visible = value; } }
		internal ToolStrip Strip { get; private set; }

		internal ToolStrip CreateStrip() {
			if(Strip != null) Strip.Dispose();
			ToolStrip s = Manager != null && Manager.MainMenu == this ? new MenuStrip() : Manager != null && Manager.StatusBar == this ? new StatusStrip() : new ToolStrip();
			s.Text = Text;
			s.Name = BarName;
			s.Dock = System.Windows.Forms.DockStyle.Top;
			s.GripStyle = ToolStripGripStyle.Hidden;
			s.ShowItemToolTips = true;
			s.Visible = visible;
			if(s is StatusStrip) s.LayoutStyle = ToolStripLayoutStyle.Table; // spring panes need the table layout
			Strip = s;
			LinksPersistInfo.Fill(s);
			return s;
		}
		protected override void Dispose(bool disposing) { if(disposing && Strip != null) Strip.Dispose(); base.Dispose(disposing); }
	}

	/// <summary>The strip of one side of a form that holds the bars docked there; it grows to fit them.</summary>
	[ToolboxItem(false)]
	public class BarDockControl : Control {
		public BarDockControl() { TabStop = false; }
		internal void SetBars(IList<ToolStrip> strips) {
			SuspendLayout();
			Controls.Clear();
			// The last control added is docked first, so the first row goes in last.
			for(int i = strips.Count - 1; i >= 0; i--) Controls.Add(strips[i]);
			foreach(ToolStrip s in strips) { s.SizeChanged += delegate { Fit(); }; s.VisibleChanged += delegate { Fit(); }; }
			ResumeLayout(true);
			Fit();
		}
		void Fit() {
			bool vertical = Dock == DockStyle.Left || Dock == DockStyle.Right;
			int size = 0;
			foreach(Control c in Controls) if(c.Visible) size += vertical ? c.Width : c.Height;
			if(vertical) Width = size; else Height = size;
		}
		protected override void OnLayout(LayoutEventArgs levent) { base.OnLayout(levent); Fit(); }
	}

	/// <summary>
	/// Owns the bars and items of a form (or user control). Items fire their ItemClick and then the
	/// manager's; item shortcuts fire while the focus is inside the manager's form.
	/// </summary>
	public class BarManager : Component, ISupportInitialize {
		int initCount;
		bool built;
		Control form;
		public BarManager() {
			Bars = new BarCollection<Bar>(b => { b.Manager = this; if(built) Build(); }, b => { b.Manager = null; });
			Items = new BarCollection<BarItem>(i => { i.SetManager(this); i.RefreshLinks(); }, i => { if(i.Manager == this) i.SetManager(null); });
			DockControls = new BarCollection<BarDockControl>(null, null);
			RepositoryItems = new DevExpress.XtraEditors.Repository.RepositoryItemCollection(this);
		}
		public BarManager(IContainer container) : this() { if(container != null) container.Add(this); }

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public BarCollection<Bar> Bars { get; private set; }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public BarCollection<BarItem> Items { get; private set; }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public BarCollection<BarDockControl> DockControls { get; private set; }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public DevExpress.XtraEditors.Repository.RepositoryItemCollection RepositoryItems { get; private set; }
		public BarAndDockingController Controller { get; set; }
		public Docking.DockManager DockManager { get; set; }
		public Control Form {
			get { return form; }
			set {
				form = value;
				if(form == null) return;
				form.HandleCreated += delegate { if(!built && initCount == 0) Build(); };
				form.Disposed += delegate { ShortcutFilter.Unregister(this); };
			}
		}
		public object Images { get; set; }
		public ToolTipController ToolTipController { get; set; }
		public Bar MainMenu { get; set; }
		public Bar StatusBar { get; set; }
		public string LayoutVersion { get; set; }
		public int MaxItemId { get; set; }
		public bool ShowFullMenus { get; set; }
		public bool AllowCustomization { get; set; }
		public bool AllowMoveBarOnToolbar { get; set; }
		public bool AllowQuickCustomization { get; set; }
		public bool AllowShowToolbarsPopup { get; set; }
		public bool CloseButtonAffectAllTabs { get; set; }
		public Font DockWindowTabFont { get; set; }

		public event ItemClickEventHandler ItemClick;
		internal void RaiseItemClick(ItemClickEventArgs e) { if(ItemClick != null) ItemClick(this, e); }

		public void BeginInit() { initCount++; }
		public void EndInit() { if(--initCount <= 0) { initCount = 0; Build(); } }
		public void BeginUpdate() { }
		public void EndUpdate() { }

		/// <summary>The popup menu opens when the user right-clicks the control.</summary>
		public void SetPopupContextMenu(Control control, PopupMenu menu) {
			if(menu == null) { control.ContextMenuStrip = null; return; }
			if(menu.Manager == null) menu.Manager = this;
			control.ContextMenuStrip = menu.Strip;
		}

		/// <summary>Makes a strip of every bar and puts it in the dock control of its side, rows in order.</summary>
		void Build() {
			built = true;
			ShortcutFilter.Register(this);
			// Dock controls the form did not dock stand at the sides in the order they were added: top, bottom, left, right.
			DockStyle[] sides = { DockStyle.Top, DockStyle.Bottom, DockStyle.Left, DockStyle.Right };
			for(int i = 0; i < DockControls.Count; i++) if(DockControls[i].Dock == DockStyle.None) DockControls[i].Dock = sides[i % 4];
			foreach(BarDockControl dc in DockControls) {
				List<Bar> bars = new List<Bar>();
				foreach(Bar b in Bars) if(SideOf(b.DockStyle) == dc.Dock) bars.Add(b);
				bars.Sort((a, b) => a.DockRow != b.DockRow ? a.DockRow.CompareTo(b.DockRow) : a.DockCol.CompareTo(b.DockCol));
				if(dc.Dock == DockStyle.Bottom) bars.Reverse();
				dc.SetBars(bars.ConvertAll(b => b.CreateStrip()));
			}
			if(form is Form && MainMenu != null && MainMenu.Strip is MenuStrip) ((Form)form).MainMenuStrip = (MenuStrip)MainMenu.Strip; // for Alt and the menu's access keys
		}
		static DockStyle SideOf(BarDockStyle s) {
			switch(s) {
				case BarDockStyle.Top: return DockStyle.Top;
				case BarDockStyle.Bottom: return DockStyle.Bottom;
				case BarDockStyle.Left: return DockStyle.Left;
				case BarDockStyle.Right: return DockStyle.Right;
				default: return DockStyle.None;
			}
		}

		/// <summary>Writes which bars are shown to the file.</summary>
		public void SaveLayoutToXml(string xmlFile) {
			new XElement("BarLayout", Bars.Select(b => new XElement("Bar", new XAttribute("Name", b.BarName ?? ""), new XAttribute("Visible", b.Visible)))).Save(xmlFile);
		}
		/// <summary>Shows or hides each bar found in the file as saved.</summary>
		public void RestoreLayoutFromXml(string xmlFile) {
			foreach(XElement e in XElement.Load(xmlFile).Elements("Bar")) {
				Bar b = Bars.FirstOrDefault(x => (x.BarName ?? "") == (string)e.Attribute("Name"));
				if(b != null) b.Visible = (bool)e.Attribute("Visible");
			}
		}

		/// <summary>Finds the item whose shortcut the keys are; it must be placed somewhere and be enabled.</summary>
		internal BarItem FindShortcut(Keys keys) {
			foreach(BarItem i in Items)
				if(i.ItemShortcut != null && i.ItemShortcut.Key == keys && i.CanFire && i.HasLinks) return i;
			return null;
		}
		protected override void Dispose(bool disposing) { if(disposing) ShortcutFilter.Unregister(this); base.Dispose(disposing); }
	}

	/// <summary>
	/// Watches key presses for the whole application and fires the item whose shortcut they are,
	/// taking the manager closest to the focused control first.
	/// </summary>
	static class ShortcutFilter {
		static readonly List<BarManager> managers = new List<BarManager>();
		static Filter filter;
		public static void Register(BarManager m) {
			if(!managers.Contains(m)) managers.Add(m);
			if(filter == null) { filter = new Filter(); Application.AddMessageFilter(filter); }
		}
		public static void Unregister(BarManager m) { managers.Remove(m); }

		/// <summary>Fires the item of the keys for a key press in the given control; true if one fired.</summary>
		public static bool Process(Control target, Keys keys) {
			if(target == null || (keys & Keys.KeyCode) == Keys.None) return false;
			BarManager best = null;
			int bestDepth = -1;
			foreach(BarManager m in managers.ToArray()) {
				if(m.Form == null || m.Form.IsDisposed || !(m.Form == target || m.Form.Contains(target))) continue;
				int depth = 0;
				for(Control c = m.Form; c != null; c = c.Parent) depth++;
				BarItem item = m.FindShortcut(keys);
				if(item != null && depth > bestDepth) { best = m; bestDepth = depth; }
			}
			if(best == null) return false;
			best.FindShortcut(keys).PerformClick();
			return true;
		}
		class Filter : IMessageFilter {
			public bool PreFilterMessage(ref Message m) {
				if(m.Msg != 0x100 && m.Msg != 0x104) return false; // key down, system key down
				Keys key = (Keys)((int)(long)m.WParam & (int)Keys.KeyCode);
				if(key == Keys.ControlKey || key == Keys.ShiftKey || key == Keys.Menu) return false;
				return Process(Control.FromChildHandle(m.HWnd), key | Control.ModifierKeys);
			}
		}
	}

	public class BarProperties {
		public bool AllowLinkLighting { get; set; } = true;
		public AnimationType MenuAnimationType { get; set; }
	}
	public class DockingAppearances {
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public AppearanceObject PanelCaption { get; } = new AppearanceObject("PanelCaption");
	}

	/// <summary>Holds the look-and-feel and paint style shared by bar and dock managers; stored only.</summary>
	public class BarAndDockingController : Component, ISupportInitialize {
		public BarAndDockingController() { LookAndFeel = new UserLookAndFeel(this); }
		public BarAndDockingController(IContainer container) : this() { if(container != null) container.Add(this); }
		public string PaintStyleName { get; set; }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public UserLookAndFeel LookAndFeel { get; private set; }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public BarProperties PropertiesBar { get; } = new BarProperties();
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public DockingAppearances AppearancesDocking { get; } = new DockingAppearances();
		public void BeginInit() { }
		public void EndInit() { }
	}

	/// <summary>Gives a form a controller of its own.</summary>
	public class DefaultBarAndDockingController : Component {
		public DefaultBarAndDockingController() { }
		public DefaultBarAndDockingController(IContainer container) : this() { if(container != null) container.Add(this); }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public BarAndDockingController Controller { get; } = new BarAndDockingController();
	}
}
