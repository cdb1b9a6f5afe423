// Stand-in for the DevExpress core library: named view styles and their collection, the style
// editor type, the menu items of context menus and the licence provider base
// (DevExpress.Utils, .Editors, .Menu, .LicenseProvider).
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace DevExpress.Utils {
	/// <summary>Which values of a view style are in use.</summary>
	[Flags]
	public enum StyleOptions {
		UseBackColor = 1, UseForeColor = 2, UseFont = 4, UseHorzAlignment = 8, UseVertAlignment = 16,
		UseWordWrap = 32, UseImage = 64
	}

	/// <summary>A named appearance that controls look up by name (for example to paint a node).</summary>
	public class ViewStyle : AppearanceObject {
		public ViewStyle(string name) : base(name) { }
		public ViewStyle(string name, string parentName, Font font, string parentStyleName, StyleOptions options, bool wordWrap, bool drawFocusRect, bool drawEndEllipsis,
			HorzAlignment hAlignment, VertAlignment vAlignment, Image image, Color backColor, Color foreColor) : base(name) {
			ParentName = parentName; ParentStyleName = parentStyleName; StyleOptions = options;
			if(font != null) Font = font;
			BackColor = backColor; ForeColor = foreColor; Image = image;
			TextOptions.HAlignment = hAlignment; TextOptions.VAlignment = vAlignment;
			TextOptions.WordWrap = wordWrap ? WordWrap.Wrap : WordWrap.NoWrap;
			Options.UseFont = (options & StyleOptions.UseFont) != 0 && font != null;
			Options.UseBackColor = (options & StyleOptions.UseBackColor) != 0;
			Options.UseForeColor = (options & StyleOptions.UseForeColor) != 0;
			Options.UseTextOptions = (options & (StyleOptions.UseHorzAlignment | StyleOptions.UseVertAlignment | StyleOptions.UseWordWrap)) != 0;
			Options.UseImage = (options & StyleOptions.UseImage) != 0;
			DrawFocusRect = drawFocusRect; DrawEndEllipsis = drawEndEllipsis;
		}
		public string ParentName { get; set; }
		public string ParentStyleName { get; set; }
		public StyleOptions StyleOptions { get; set; }
		public bool DrawFocusRect { get; set; }
		public bool DrawEndEllipsis { get; set; }
		public override object Clone() { ViewStyle s = new ViewStyle(Name); s.Assign(this); s.ParentName = ParentName; s.ParentStyleName = ParentStyleName; s.StyleOptions = StyleOptions; s.DrawFocusRect = DrawFocusRect; s.DrawEndEllipsis = DrawEndEllipsis; return s; }
	}

	/// <summary>View styles by name.</summary>
	public class ViewStyles : IEnumerable {
		readonly Dictionary<string, ViewStyle> styles = new Dictionary<string, ViewStyle>(StringComparer.OrdinalIgnoreCase);
		readonly List<ViewStyle> order = new List<ViewStyle>();
		public event EventHandler Changed;
		/// <summary>Adds the style under the name, replacing one of the same name.</summary>
		public void AddReplace(string name, ViewStyle style) {
			ViewStyle old;
			if(styles.TryGetValue(name, out old)) order.Remove(old);
			style.Name = name;
			styles[name] = style;
			order.Add(style);
			if(Changed != null) Changed(this, EventArgs.Empty);
		}
		public IEnumerator GetEnumerator() { return order.GetEnumerator(); }
	}
}

namespace DevExpress.Utils.Editors {
	/// <summary>The property-grid editor of attribute collections; it edits nothing beyond the default.</summary>
	public class AttributesEditor : System.Drawing.Design.UITypeEditor {
	}
}

namespace DevExpress.Utils.Menu {
	/// <summary>A context menu command.</summary>
	public class DXMenuItem {
		public DXMenuItem(string caption) : this(caption, null, null) { }
		public DXMenuItem(string caption, EventHandler click, Image image) { Caption = caption ?? ""; Image = image; Enabled = true; Visible = true; if(click != null) Click += click; }
		public string Caption { get; set; }
		public Image Image { get; set; }
		public bool Enabled { get; set; }
		public bool Visible { get; set; }
		public bool BeginGroup { get; set; }
		public object Tag { get; set; }
		public event EventHandler Click;
		protected virtual void OnClick() { if(Click != null) Click(this, EventArgs.Empty); }
		/// <summary>The Windows Forms menu item that shows this command.</summary>
		protected internal virtual ToolStripItem CreateToolStripItem() {
			ToolStripMenuItem t = new ToolStripMenuItem(Caption, Image) { Enabled = Enabled, Visible = Visible };
			t.Click += delegate { OnClick(); };
			return t;
		}
	}

	/// <summary>A menu command with a check mark; clicking it turns the mark over and raises CheckedChanged.</summary>
	public class DXMenuCheckItem : DXMenuItem {
		bool check;
		public DXMenuCheckItem(string caption, bool check) : this(caption, check, null, null) { }
		public DXMenuCheckItem(string caption, bool check, Image image, EventHandler checkedChanged) : base(caption, null, image) { this.check = check; if(checkedChanged != null) CheckedChanged += checkedChanged; }
		public bool Checked { get { return check; } set { if(check == value) return; check = value; OnCheckedChanged(); } }
		public event EventHandler CheckedChanged;
		protected virtual void OnCheckedChanged() { if(CheckedChanged != null) CheckedChanged(this, EventArgs.Empty); }
		protected override void OnClick() { Checked = !Checked; base.OnClick(); }
		protected internal override ToolStripItem CreateToolStripItem() {
			ToolStripMenuItem t = (ToolStripMenuItem)base.CreateToolStripItem();
			t.Checked = Checked;
			return t;
		}
	}

	public class DXMenuItemCollection : CollectionBase {
		public int Add(DXMenuItem item) { return List.Add(item); }
	}

	/// <summary>A menu item that opens a sub-menu of items.</summary>
	public class DXSubMenuItem : DXMenuItem {
		public DXSubMenuItem() : this("") { }
		public DXSubMenuItem(string caption) : base(caption) { Items = new DXMenuItemCollection(); }
		public DXMenuItemCollection Items { get; private set; }
		internal static void Fill(ToolStripItemCollection target, DXMenuItemCollection items) {
			foreach(DXMenuItem item in items) {
				if(!item.Visible) continue;
				if(item.BeginGroup && target.Count > 0) target.Add(new ToolStripSeparator());
				target.Add(item.CreateToolStripItem());
			}
		}
		protected internal override ToolStripItem CreateToolStripItem() {
			ToolStripMenuItem t = new ToolStripMenuItem(Caption, Image) { Enabled = Enabled };
			Fill(t.DropDownItems, Items);
			return t;
		}
	}

	/// <summary>A context menu; ShowPopup shows it as a Windows Forms context menu at a point of a control.</summary>
	public class DXPopupMenu : DXSubMenuItem {
		public DXPopupMenu() { }
		public void ShowPopup(Control control, Point location) {
			ContextMenuStrip menu = new ContextMenuStrip();
			Fill(menu.Items, Items);
			menu.Closed += delegate { control.BeginInvoke((MethodInvoker)menu.Dispose); };
			menu.Show(control, location);
		}
	}
}

namespace DevExpress.Utils.LicenseProvider {
	/// <summary>
	/// The licence provider of the libraries. The product codes are kept; no licence is found here
	/// and none is granted.
	/// </summary>
	public abstract class DXLicenseProvider : System.ComponentModel.LicenseProvider {
		protected virtual int[] Product { get { return new int[0]; } }
		public override License GetLicense(LicenseContext context, Type type, object instance, bool allowExceptions) {
			if(allowExceptions) throw new LicenseException(type, instance, "No licence was found for " + type.FullName + ".");
			return null;
		}
	}
}
