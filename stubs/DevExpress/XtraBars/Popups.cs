// Stand-in for DevExpress XtraBars: popup menus and popup control containers. A popup menu is a
// ContextMenuStrip filled from its LinksPersistInfo; a popup control container shows its controls in a
// borderless window of their own, so that text boxes in it take the keyboard.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.LookAndFeel;
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;

namespace DevExpress.XtraBars {
	/// <summary>What a drop-down button opens: a PopupMenu or a PopupControlContainer.</summary>
	public interface IPopupControl {
		void ShowPopup(BarManager manager, Point screenPoint);
		void HidePopup();
	}

	/// <summary>A context menu of bar items.</summary>
	public class PopupMenu : Component, IPopupControl, ISupportInitialize {
		ContextMenuStrip strip;
		// The menu is made as soon as it has entries, so the shortcuts of its items work before it first opens.
		public PopupMenu() { LinksPersistInfo.Changed += delegate { if(strip != null) LinksPersistInfo.Fill(strip); else _ = Strip; }; }
		public PopupMenu(IContainer container) : this() { if(container != null) container.Add(this); }
		public BarManager Manager { get; set; }
		public void BeginInit() { }
		public void EndInit() { }
		public string Name { get; set; }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public LinksInfo LinksPersistInfo { get; } = new LinksInfo();
		/// <summary>Raised before the menu opens; setting Cancel keeps it closed.</summary>
		public event CancelEventHandler BeforePopup;
		public event EventHandler Popup;
		public event EventHandler CloseUp;

		internal ContextMenuStrip Strip {
			get {
				if(strip != null) return strip;
				strip = new ContextMenuStrip();
				strip.ShowItemToolTips = true;
				LinksPersistInfo.Fill(strip);
				strip.Opening += (s, e) => {
					e.Cancel = false;
					if(BeforePopup != null) BeforePopup(this, e);
					if(!e.Cancel && Popup != null) Popup(this, EventArgs.Empty);
				};
				strip.Closed += delegate { if(CloseUp != null) CloseUp(this, EventArgs.Empty); };
				return strip;
			}
		}
		/// <summary>Opens the menu at a point on the screen.</summary>
		public void ShowPopup(Point screenPoint) { Strip.Show(screenPoint); }
		public void ShowPopup(BarManager manager, Point screenPoint) { if(manager != null && Manager == null) Manager = manager; ShowPopup(screenPoint); }
		public void HidePopup() { if(strip != null) strip.Close(); }
		protected override void Dispose(bool disposing) { if(disposing && strip != null) strip.Dispose(); base.Dispose(disposing); }
	}

	/// <summary>
	/// A panel of controls that drops down from a button or opens at a point. It stays open until
	/// HidePopup unless CloseOnLostFocus or CloseOnOuterMouseClick let a click elsewhere close it.
	/// </summary>
	[ToolboxItem(false)]
	public class PopupControlContainer : Panel, IPopupControl, ISupportInitialize {
		Form window;
		public PopupControlContainer() {
			LookAndFeel = new UserLookAndFeel(this);
			Appearance = new AppearanceObject();
			Appearance.Changed += delegate { if(Appearance.Options.UseBackColor) BackColor = Appearance.BackColor; };
			CloseOnLostFocus = CloseOnOuterMouseClick = true;
		}
		public BarManager Manager { get; set; }
		public new BorderStyles BorderStyle { get; set; }
		public bool CloseOnLostFocus { get; set; }
		public bool CloseOnOuterMouseClick { get; set; }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public UserLookAndFeel LookAndFeel { get; private set; }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public AppearanceObject Appearance { get; private set; }
		public event EventHandler Popup;
		public event EventHandler CloseUp;

		/// <summary>Opens the container at a point on the screen, kept inside the screen's working area.</summary>
		public void ShowPopup(BarManager manager, Point screenPoint) {
			if(manager != null && Manager == null) Manager = manager;
			if(window == null || window.IsDisposed) {
				window = new Form { FormBorderStyle = FormBorderStyle.None, ShowInTaskbar = false, StartPosition = FormStartPosition.Manual, KeyPreview = true };
				window.Deactivate += delegate { if(CloseOnLostFocus || CloseOnOuterMouseClick) HidePopup(); };
				window.KeyDown += (s, e) => { if(e.KeyCode == Keys.Escape) HidePopup(); };
			}
			if(Parent != window) {
				Parent = window;
				Location = Point.Empty;
			}
			Visible = true;
			// The container grows to the controls it holds, which may stand beyond its designer size.
			foreach(Control c in Controls) Size = new Size(Math.Max(Width, c.Right), Math.Max(Height, c.Bottom));
			window.ClientSize = Size;
			Rectangle area = Screen.FromPoint(screenPoint).WorkingArea;
			window.Location = new Point(Math.Max(area.Left, Math.Min(screenPoint.X, area.Right - window.Width)), Math.Max(area.Top, Math.Min(screenPoint.Y, area.Bottom - window.Height)));
			if(Popup != null) Popup(this, EventArgs.Empty);
			if(window.Visible) return;
			Form owner = Manager != null && Manager.Form != null ? Manager.Form.FindForm() : Form.ActiveForm;
			if(owner == window) owner = null;
			if(owner != null && !owner.IsDisposed) window.Show(owner); else window.Show();
			window.Activate();
		}
		/// <summary>Closes the container and raises CloseUp.</summary>
		public void HidePopup() {
			if(window == null || !window.Visible) return;
			window.Hide();
			if(CloseUp != null) CloseUp(this, EventArgs.Empty);
		}
		public void BeginInit() { }
		public void EndInit() { }
		protected override void Dispose(bool disposing) { if(disposing && window != null) { Form w = window; window = null; w.Controls.Remove(this); w.Dispose(); } base.Dispose(disposing); }
	}
}
