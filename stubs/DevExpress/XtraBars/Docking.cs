// Stand-in for DevExpress XtraBars docking: dock panels with a caption, docked at a side of the form;
// a panel holding other panels stacks them; an auto-hide container shows a tab that slides its panel
// out and back. Panels can be resized at their inner edge and closed from their caption.
using System;
using System.Collections.Specialized;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using System.Xml.Linq;

namespace DevExpress.XtraBars.Docking {
	/// <summary>
	/// The manager registers its root panels and adds any parentless ones to its form at EndInit. A
	/// parent panel splits its length among visible child panels in proportion to the sizes last
	/// set from outside, which are kept as each panel's share. An auto-hide strip sizes itself from
	/// the share of the panel it shows.
	/// </summary>
	public enum DockingStyle { Float, Top, Bottom, Left, Right, Fill }
	public enum DockVisibility { Visible, Hidden, AutoHide }
	public enum TabsPosition { Bottom, Top }

	public delegate void DockPanelEventHandler(object sender, DockPanelEventArgs e);
	public class DockPanelEventArgs : EventArgs { }

	public class DockingOptions {
		public bool ShowCloseButton { get; set; } = true;
	}

	/// <summary>Owns the dock panels of a form; puts root panels that have no parent yet on the form.</summary>
	public class DockManager : Component, ISupportInitialize {
		public DockManager() {
			RootPanels = new BarCollection<DockPanel>(p => p.Manager = this, null);
			AutoHideContainers = new BarCollection<AutoHideContainer>(null, null);
		}
		public BarAndDockingController Controller { get; set; }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public DockingOptions DockingOptions { get; } = new DockingOptions();
		public Control Form { get; set; }
		public object Images { get; set; }
		public string LayoutVersion { get; set; }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public BarCollection<DockPanel> RootPanels { get; private set; }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public BarCollection<AutoHideContainer> AutoHideContainers { get; private set; }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public StringCollection TopZIndexControls { get; } = new StringCollection();
		public void BeginInit() { }
		public void EndInit() {
			if(Form == null) return;
			foreach(DockPanel p in RootPanels) if(p.Parent == null) { Form.Controls.Add(p); p.SendToBack(); }
		}
		/// <summary>Every panel: the root panels, the panels they hold, and the auto-hidden ones.</summary>
		System.Collections.Generic.IEnumerable<DockPanel> Panels() {
			var roots = RootPanels.Concat(AutoHideContainers.SelectMany(c => c.Controls.OfType<DockPanel>()));
			foreach(DockPanel r in roots) { yield return r; foreach(DockPanel p in r.Controls.OfType<DockPanel>()) yield return p; }
		}
		/// <summary>Writes each panel's visibility and size to the file.</summary>
		public void SaveLayoutToXml(string xmlFile) {
			// Only ID, name, visibility and size are written, so a restore cannot move panels
			// between sides, containers or floating windows as a DevExpress layout file can.
			new XElement("DockLayout", Panels().Select(p => new XElement("Panel", new XAttribute("ID", p.ID), new XAttribute("Name", p.Name ?? ""),
				new XAttribute("Visibility", p.Visibility), new XAttribute("Width", p.Width), new XAttribute("Height", p.Height)))).Save(xmlFile);
		}
		/// <summary>Gives each panel found in the file its saved visibility and size.</summary>
		public void RestoreLayoutFromXml(string xmlFile) {
			foreach(XElement e in XElement.Load(xmlFile).Elements("Panel")) {
				DockPanel p = Panels().FirstOrDefault(x => x.ID != Guid.Empty ? x.ID.ToString() == (string)e.Attribute("ID") : x.Name == (string)e.Attribute("Name"));
				if(p == null) continue;
				p.Size = new Size((int)e.Attribute("Width"), (int)e.Attribute("Height"));
				p.Visibility = (DockVisibility)Enum.Parse(typeof(DockVisibility), (string)e.Attribute("Visibility"));
			}
		}
	}

	/// <summary>
	/// A dock panel. A panel of panels stacks its visible panels along its length; a single panel
	/// shows its caption (with a close button when the manager allows it) over its ControlContainer.
	/// </summary>
	[ToolboxItem(false)]
	public class DockPanel : Panel {
		const int CaptionHeight = 20, Edge = 4;
		static readonly Font CaptionFont = new Font("Tahoma", 8.25f, FontStyle.Bold);
		DockingStyle dock = DockingStyle.Float;
		DockVisibility visibility;
		DockManager manager;
		int dragFrom = -1;
		internal Size Share { get; private set; }
		internal bool arranging;

		public DockPanel() {
			SetStyle(ControlStyles.ResizeRedraw | ControlStyles.OptimizedDoubleBuffer | ControlStyles.AllPaintingInWmPaint, true);
		}
		public DockManager Manager { get { return manager ?? (Parent is DockPanel ? ((DockPanel)Parent).Manager : null); } internal set { manager = value; } }
		public Guid ID { get; set; }
		public Size FloatSize { get; set; }
		public DockingStyle SavedDock { get; set; }
		public int SavedIndex { get; set; }
		/// <summary>
		/// Stored only: a panel of panels here always stacks its children side by side, whereas
		/// DevExpress can also show them as tabs.
		/// </summary>
		public TabsPosition TabsPosition { get; set; }
		public new DockingStyle Dock {
			get { return dock; }
			set {
				dock = value;
				// Float leaves the panel undocked in its parent; this stub never opens a floating
				// window as DevExpress does.
				base.Dock = Parent is DockPanel || Parent is AutoHideContainer ? DockStyle.None
					: value == DockingStyle.Left ? DockStyle.Left : value == DockingStyle.Right ? DockStyle.Right : value == DockingStyle.Top ? DockStyle.Top
					: value == DockingStyle.Bottom ? DockStyle.Bottom : value == DockingStyle.Fill ? DockStyle.Fill : DockStyle.None;
			}
		}
		public DockVisibility Visibility {
			get { return visibility; }
			set {
				visibility = value;
				AutoHideContainer c = Parent as AutoHideContainer;
				if(c != null) c.Show(this, value);
				else Visible = value != DockVisibility.Hidden;
				if(Parent != null) Parent.PerformLayout();
			}
		}
		public event DockPanelEventHandler ClosedPanel;

		/// <summary>Hides the panel as its close button does, raising ClosedPanel.</summary>
		public void Close() {
			Visibility = DockVisibility.Hidden;
			if(ClosedPanel != null) ClosedPanel(this, new DockPanelEventArgs());
		}

		bool HasPanels { get { foreach(Control c in Controls) if(c is DockPanel) return true; return false; } }
		bool ShowClose { get { return Manager == null || Manager.DockingOptions.ShowCloseButton; } }
		Rectangle CloseBounds { get { return new Rectangle(Width - EdgeWidth - CaptionHeight, 2, CaptionHeight - 4, CaptionHeight - 4); } }
		int EdgeWidth { get { return base.Dock == DockStyle.Left || base.Dock == DockStyle.Right ? Edge : 0; } }
		internal int Weight(bool across) { return Math.Max(1, across ? Share.Width : Share.Height); }

		// A size set from outside (designer, code, saved layout) becomes the panel's share in its container.
		protected override void OnSizeChanged(EventArgs e) { base.OnSizeChanged(e); if(!arranging) Share = Size; }
		protected override void OnParentChanged(EventArgs e) { base.OnParentChanged(e); Dock = dock; }
		protected override void OnControlAdded(ControlEventArgs e) { base.OnControlAdded(e); PerformLayout(); }
		protected override void OnLayout(LayoutEventArgs levent) {
			Rectangle r = new Rectangle(base.Dock == DockStyle.Right ? Edge : 0, 0, Width - EdgeWidth, Height);
			if(HasPanels) {
				bool across = dock == DockingStyle.Top || dock == DockingStyle.Bottom;
				int total = 0, at = 0, n = 0, count = 0;
				foreach(Control c in Controls) if(c is DockPanel && c.Visible) { total += ((DockPanel)c).Weight(across); count++; }
				foreach(Control c in Controls) {
					DockPanel p = c as DockPanel;
					if(p == null || !p.Visible) continue;
					n++;
					int length = across ? r.Width : r.Height;
					int size = n == count ? length - at : length * p.Weight(across) / Math.Max(1, total);
					p.arranging = true;
					p.Bounds = across ? new Rectangle(r.X + at, r.Y, size, r.Height) : new Rectangle(r.X, r.Y + at, r.Width, size);
					p.arranging = false;
					at += size;
				}
			} else {
				foreach(Control c in Controls) c.Bounds = new Rectangle(r.X + 2, CaptionHeight + 2, Math.Max(0, r.Width - 4), Math.Max(0, r.Height - CaptionHeight - 4));
			}
		}
		protected override void OnPaint(PaintEventArgs e) {
			base.OnPaint(e);
			if(HasPanels) return;
			Rectangle cap = new Rectangle(base.Dock == DockStyle.Right ? Edge : 0, 0, Width - EdgeWidth, CaptionHeight);
			e.Graphics.FillRectangle(SystemBrushes.ActiveCaption, cap);
			TextRenderer.DrawText(e.Graphics, Text, CaptionFont, new Rectangle(cap.X + 4, 0, cap.Width - 8 - CaptionHeight, CaptionHeight), SystemColors.ActiveCaptionText, TextFormatFlags.VerticalCenter | TextFormatFlags.EndEllipsis);
			if(ShowClose) {
				Rectangle b = CloseBounds;
				using(Pen pen = new Pen(SystemColors.ActiveCaptionText, 2)) { e.Graphics.DrawLine(pen, b.Left + 3, b.Top + 3, b.Right - 3, b.Bottom - 3); e.Graphics.DrawLine(pen, b.Right - 3, b.Top + 3, b.Left + 3, b.Bottom - 3); }
			}
		}
		protected override void OnTextChanged(EventArgs e) { base.OnTextChanged(e); Invalidate(); }
		bool OnEdge(int x) { return base.Dock == DockStyle.Left ? x >= Width - Edge : base.Dock == DockStyle.Right && x < Edge; }
		protected override void OnMouseDown(MouseEventArgs e) {
			base.OnMouseDown(e);
			if(e.Button != MouseButtons.Left) return;
			if(OnEdge(e.X)) { dragFrom = e.X; Capture = true; }
			else if(!HasPanels && ShowClose && CloseBounds.Contains(e.Location)) Close();
		}
		protected override void OnMouseMove(MouseEventArgs e) {
			base.OnMouseMove(e);
			Cursor = dragFrom >= 0 || OnEdge(e.X) ? Cursors.VSplit : Cursors.Default;
			if(dragFrom < 0) return;
			int w = base.Dock == DockStyle.Left ? e.X + Edge / 2 : Width - e.X;
			Width = Math.Max(40, w);
		}
		protected override void OnMouseUp(MouseEventArgs e) { base.OnMouseUp(e); dragFrom = -1; Capture = false; }
	}

	/// <summary>The area below a dock panel's caption that holds its controls.</summary>
	[ToolboxItem(false)]
	public class ControlContainer : Panel { }

	/// <summary>
	/// The strip at a side of the form that holds auto-hidden panels: a tab for each; clicking a tab
	/// slides its panel out beside the strip, clicking it again slides it back.
	/// </summary>
	[ToolboxItem(false)]
	public class AutoHideContainer : Panel {
		const int Strip = 22;
		DockPanel shown;
		public AutoHideContainer() { SetStyle(ControlStyles.ResizeRedraw, true); }
		internal void Show(DockPanel panel, DockVisibility v) {
			if(v == DockVisibility.Visible) { if(shown != panel) { if(shown != null) shown.Visible = false; shown = panel; } panel.Visible = true; }
			else { panel.Visible = false; if(shown == panel) shown = null; }
			UpdateVisible();
			PerformLayout();
			Invalidate();
		}
		/// <summary>The strip shows while one of its panels is not hidden.</summary>
		void UpdateVisible() { Visible = Controls.OfType<DockPanel>().Any(p => p.Visibility != DockVisibility.Hidden); }
		bool Vertical { get { return Dock != DockStyle.Top && Dock != DockStyle.Bottom; } }
		protected override void OnControlAdded(ControlEventArgs e) {
			base.OnControlAdded(e);
			DockPanel p = e.Control as DockPanel;
			if(p != null) { p.Visible = p.Visibility == DockVisibility.Visible; if(p.Visible) shown = p; }
			UpdateVisible();
			PerformLayout();
		}
		protected override void OnLayout(LayoutEventArgs levent) {
			int extent = shown == null ? 0 : Vertical ? PanelWidth(shown) : Math.Max(1, shown.Share.Height);
			if(Vertical) {
				if(Width != Strip + extent) Width = Strip + extent;
				if(shown != null) Arrange(shown, new Rectangle(Dock == DockStyle.Right ? 0 : Strip, 0, extent, Height));
			} else {
				if(Height != Strip + extent) Height = Strip + extent;
				if(shown != null) Arrange(shown, new Rectangle(0, Dock == DockStyle.Bottom ? 0 : Strip, Width, extent));
			}
		}
		static void Arrange(DockPanel p, Rectangle r) { p.arranging = true; p.Bounds = r; p.arranging = false; }
		static int PanelWidth(DockPanel p) { return p.Share.Width > 0 ? p.Share.Width : p.Width; }
		Rectangle TabBounds(int index) {
			int len = 120;
			if(Vertical) return new Rectangle(Dock == DockStyle.Right ? Width - Strip : 0, index * len, Strip, len);
			return new Rectangle(index * len, Dock == DockStyle.Bottom ? Height - Strip : 0, len, Strip);
		}
		protected override void OnPaint(PaintEventArgs e) {
			base.OnPaint(e);
			int i = 0;
			foreach(Control c in Controls) {
				DockPanel p = c as DockPanel;
				if(p == null || p.Visibility == DockVisibility.Hidden) continue;
				Rectangle b = TabBounds(i++);
				e.Graphics.FillRectangle(p == shown ? SystemBrushes.ControlLightLight : SystemBrushes.Control, b);
				e.Graphics.DrawRectangle(SystemPens.ControlDark, b.X, b.Y, b.Width - 1, b.Height - 1);
				if(Vertical) {
					e.Graphics.TranslateTransform(b.Right - 4, b.Top + 4);
					e.Graphics.RotateTransform(90);
					e.Graphics.DrawString(p.Text, Font, SystemBrushes.ControlText, 0, 0);
					e.Graphics.ResetTransform();
				} else e.Graphics.DrawString(p.Text, Font, SystemBrushes.ControlText, b.X + 4, b.Y + 4);
			}
		}
		protected override void OnMouseClick(MouseEventArgs e) {
			base.OnMouseClick(e);
			int i = 0;
			foreach(Control c in Controls) {
				DockPanel p = c as DockPanel;
				if(p == null || p.Visibility == DockVisibility.Hidden) continue;
				if(TabBounds(i++).Contains(e.Location)) { Show(p, shown == p ? DockVisibility.AutoHide : DockVisibility.Visible); return; }
			}
		}
	}
}
