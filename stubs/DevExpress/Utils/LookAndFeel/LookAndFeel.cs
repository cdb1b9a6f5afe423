// Stand-in for the DevExpress core library: look-and-feel and skins (DevExpress.LookAndFeel, DevExpress.Skins).
// Styles and skin names are stored and reported; drawing does not change with them.
using System;
using System.ComponentModel;
using System.Drawing;
using DevExpress.Utils;
using DevExpress.Utils.Drawing;

namespace DevExpress.LookAndFeel {
	public enum LookAndFeelStyle { Flat, UltraFlat, Style3D, Office2003, Skin, WindowsXP = 5, Office2000 = 6 }

	/// <summary>
	/// The look-and-feel of one control. With UseDefaultLookAndFeel it follows its parent, or the
	/// application default; StyleChanged is raised on every change.
	/// </summary>
	[TypeConverter(typeof(ExpandableObjectConverter))]
	public class UserLookAndFeel : DevExpress.Skins.ISkinProvider, IDisposable {
		static UserLookAndFeel defaultLookAndFeel;
		LookAndFeelStyle style = LookAndFeelStyle.Skin;
		bool useWindowsXPTheme, useDefaultLookAndFeel = true;
		string skinName = "Caramel";
		UserLookAndFeel parent;
		/// <summary>
		/// The owner argument is ignored in this stub, whereas DevExpress keeps the owning control.
		/// </summary>
		public UserLookAndFeel(object owner) { }
		public static UserLookAndFeel Default { get { return defaultLookAndFeel ?? (defaultLookAndFeel = new UserLookAndFeel(null) { useDefaultLookAndFeel = false }); } }
		public event EventHandler StyleChanged;
		[Browsable(false)]
		public UserLookAndFeel ParentLookAndFeel {
			get { return parent; }
			set {
				if(parent == value) return;
				if(parent != null) parent.StyleChanged -= OnParentStyleChanged;
				parent = value;
				if(parent != null) parent.StyleChanged += OnParentStyleChanged;
				OnStyleChanged();
			}
		}
		void OnParentStyleChanged(object sender, EventArgs e) { if(UseDefaultLookAndFeel) OnStyleChanged(); }
		public LookAndFeelStyle Style { get { return style; } set { if(style == value) return; style = value; OnStyleChanged(); } }
		public bool UseWindowsXPTheme { get { return useWindowsXPTheme; } set { if(useWindowsXPTheme == value) return; useWindowsXPTheme = value; OnStyleChanged(); } }
		[DefaultValue(true)]
		public bool UseDefaultLookAndFeel { get { return useDefaultLookAndFeel; } set { if(useDefaultLookAndFeel == value) return; useDefaultLookAndFeel = value; OnStyleChanged(); } }
		public string SkinName { get { return skinName; } set { if(skinName == value) return; skinName = value; OnStyleChanged(); } }
		public void SetStyle(LookAndFeelStyle style, bool useWindowsXPTheme, bool useDefaultLookAndFeel) { SetStyle(style, useWindowsXPTheme, useDefaultLookAndFeel, skinName); }
		/// <summary>Sets all four values at once and raises StyleChanged once.</summary>
		public void SetStyle(LookAndFeelStyle style, bool useWindowsXPTheme, bool useDefaultLookAndFeel, string skinName) {
			this.style = style; this.useWindowsXPTheme = useWindowsXPTheme; this.useDefaultLookAndFeel = useDefaultLookAndFeel;
			if(skinName != null) this.skinName = skinName;
			OnStyleChanged();
		}
		public void SetFlatStyle() { SetStyle(LookAndFeelStyle.Flat, false, false); }
		public void SetUltraFlatStyle() { SetStyle(LookAndFeelStyle.UltraFlat, false, false); }
		public void SetOffice2003Style() { SetStyle(LookAndFeelStyle.Office2003, false, false); }
		public void SetWindowsXPStyle() { SetStyle(LookAndFeelStyle.Flat, true, false); }
		public virtual void Assign(UserLookAndFeel source) { if(source != null) SetStyle(source.Style, source.UseWindowsXPTheme, source.UseDefaultLookAndFeel, source.SkinName); }
		protected virtual void OnStyleChanged() { if(StyleChanged != null) StyleChanged(this, EventArgs.Empty); }
		public virtual void Dispose() { ParentLookAndFeel = null; StyleChanged = null; }
		public override string ToString() { return Style.ToString(); }
	}

	/// <summary>Puts the application-wide look-and-feel on a form's component tray.</summary>
	public class DefaultLookAndFeel : Component {
		public DefaultLookAndFeel() { }
		public DefaultLookAndFeel(IContainer container) : this() { if(container != null) container.Add(this); }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public UserLookAndFeel LookAndFeel { get { return UserLookAndFeel.Default; } }
	}
}

namespace DevExpress.LookAndFeel.Helpers {
	/// <summary>A look-and-feel owned by one element, not following the default.</summary>
	public class EmbeddedLookAndFeel : UserLookAndFeel {
		public EmbeddedLookAndFeel() : base(null) { UseDefaultLookAndFeel = false; }
	}
	public class SkinEmbeddedLookAndFeel : EmbeddedLookAndFeel {
		public SkinEmbeddedLookAndFeel(DevExpress.Skins.ISkinProvider provider) { SetStyle(LookAndFeelStyle.Skin, false, false, provider.SkinName); }
	}
}

namespace DevExpress.Skins {
	public interface ISkinProvider {
		string SkinName { get; }
	}

	/// <summary>One part of a skin: colors and an optional image strip.</summary>
	public class SkinElement {
		public SkinElement(string name) { Name = name; BackColor = SystemColors.Control; }
		public string Name { get; private set; }
		public Color BackColor { get; set; }
		public ImageCollection Image { get; set; }
	}

	/// <summary>A named set of skin elements; missing elements are made plain on first use.</summary>
	public class Skin {
		readonly System.Collections.Generic.Dictionary<string, SkinElement> elements = new System.Collections.Generic.Dictionary<string, SkinElement>();
		public Skin(string name) { Name = name; }
		public string Name { get; private set; }
		public SkinElement this[string name] {
			get {
				SkinElement e;
				if(!elements.TryGetValue(name, out e)) elements[name] = e = new SkinElement(name);
				return e;
			}
		}
	}

	/// <summary>Keeps one Skin per product and skin name.</summary>
	public class SkinManager {
		static readonly SkinManager defaultManager = new SkinManager();
		readonly System.Collections.Generic.Dictionary<string, Skin> skins = new System.Collections.Generic.Dictionary<string, Skin>();
		public static SkinManager Default { get { return defaultManager; } }
		public Skin GetSkin(string product, ISkinProvider provider) {
			string key = product + "/" + (provider == null ? "" : provider.SkinName);
			Skin s;
			if(!skins.TryGetValue(key, out s)) skins[key] = s = new Skin(key);
			return s;
		}
	}

	public class SkinElementInfo : ObjectInfoArgs {
		public SkinElementInfo(SkinElement element) : this(element, Rectangle.Empty) { }
		public SkinElementInfo(SkinElement element, Rectangle bounds) { Element = element; Bounds = bounds; }
		public SkinElement Element { get; set; }
		public int ImageIndex { get; set; }
	}

	/// <summary>Draws a skin element: its image, or its colors when it has none.</summary>
	public class SkinElementPainter : ObjectPainter {
		public static readonly SkinElementPainter Default = new SkinElementPainter();
		public override void DrawObject(ObjectInfoArgs e) {
			SkinElementInfo info = e as SkinElementInfo;
			if(info == null || info.Element == null || e.Bounds.IsEmpty) return;
			Image img = info.Element.Image == null ? null : ImageCollection.GetImageListImage(info.Element.Image, info.ImageIndex);
			if(img != null) { e.Graphics.DrawImage(img, e.Bounds); return; }
			e.Cache.FillRectangle(info.Element.BackColor, e.Bounds);
		}
		public override Rectangle CalcObjectMinBounds(ObjectInfoArgs e) {
			SkinElementInfo info = e as SkinElementInfo;
			Size sz = info == null || info.Element == null || info.Element.Image == null ? new Size(9, 9) : info.Element.Image.ImageSize;
			return new Rectangle(Point.Empty, sz);
		}
	}

	/// <summary>A painter that draws through a skin element made for the info in CreateInfo.</summary>
	public abstract class SkinCustomPainter : ObjectPainter {
		protected SkinCustomPainter(ISkinProvider provider) { Provider = provider; }
		public ISkinProvider Provider { get; private set; }
		protected abstract SkinElementInfo CreateInfo(ObjectInfoArgs e);
		SkinElementInfo Info(ObjectInfoArgs e) { SkinElementInfo i = CreateInfo(e); i.Bounds = e.Bounds; i.Cache = e.Cache; i.State = e.State; return i; }
		public override void DrawObject(ObjectInfoArgs e) { SkinElementPainter.Default.DrawObject(Info(e)); }
		public override Rectangle CalcObjectMinBounds(ObjectInfoArgs e) { return SkinElementPainter.Default.CalcObjectMinBounds(Info(e)); }
	}
}
