// Stand-in for the DevExpress core library (DevExpress.Utils): alignments, appearances, formats,
// shortcuts, image collections and tooltips, written from the callers in this project.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using DevExpress.Utils.Drawing;

namespace DevExpress.Utils {
	public enum HorzAlignment { Default, Near, Center, Far }
	public enum VertAlignment { Default, Top, Center, Bottom }
	public enum WordWrap { Default, Wrap, NoWrap }
	/// <summary>
	/// This stub's Trimming has no EllipsisWord or EllipsisPath, which the library's enum also
	/// offers, so only these five values can reach the StringTrimming cast in GetStringFormat.
	/// </summary>
	public enum Trimming { Default, None, Character, Word, EllipsisCharacter }
	public enum DefaultBoolean { True, False, Default }
	public enum FormatType { None, Numeric, DateTime, Custom }

	/// <summary>Text layout of an appearance, turned into a StringFormat when text is drawn.</summary>
	[TypeConverter(typeof(ExpandableObjectConverter))]
	public class TextOptions {
		public static readonly TextOptions DefaultOptions = new TextOptions();
		public static readonly TextOptions DefaultOptionsNoWrapEx = new TextOptions(HorzAlignment.Default, VertAlignment.Center, WordWrap.NoWrap, Trimming.EllipsisCharacter);
		public static readonly TextOptions DefaultOptionsCenteredWithEllipsis = new TextOptions(HorzAlignment.Center, VertAlignment.Center, WordWrap.NoWrap, Trimming.EllipsisCharacter);
		public static readonly TextOptions DefaultOptionsMultiLine = new TextOptions(HorzAlignment.Default, VertAlignment.Top, WordWrap.Wrap, Trimming.Default);
		HorzAlignment hAlignment;
		VertAlignment vAlignment;
		WordWrap wordWrap;
		Trimming trimming;
		public TextOptions() { }
		public TextOptions(HorzAlignment h, VertAlignment v, WordWrap w, Trimming t) { hAlignment = h; vAlignment = v; wordWrap = w; trimming = t; }
		internal event EventHandler Changed;
		void OnChanged() { if(Changed != null) Changed(this, EventArgs.Empty); }
		public HorzAlignment HAlignment { get { return hAlignment; } set { hAlignment = value; OnChanged(); } }
		public VertAlignment VAlignment { get { return vAlignment; } set { vAlignment = value; OnChanged(); } }
		public WordWrap WordWrap { get { return wordWrap; } set { wordWrap = value; OnChanged(); } }
		public Trimming Trimming { get { return trimming; } set { trimming = value; OnChanged(); } }
		public void Assign(TextOptions source) { hAlignment = source.hAlignment; vAlignment = source.vAlignment; wordWrap = source.wordWrap; trimming = source.trimming; OnChanged(); }
		public void Reset() { Assign(new TextOptions()); }
		public StringFormat GetStringFormat() { return GetStringFormat(DefaultOptions); }
		/// <summary>Values left at Default are taken from the given defaults.</summary>
		public StringFormat GetStringFormat(TextOptions defaultOptions) {
			StringFormat sf = new StringFormat();
			HorzAlignment h = HAlignment == HorzAlignment.Default ? defaultOptions.HAlignment : HAlignment;
			VertAlignment v = VAlignment == VertAlignment.Default ? defaultOptions.VAlignment : VAlignment;
			WordWrap w = WordWrap == WordWrap.Default ? defaultOptions.WordWrap : WordWrap;
			Trimming t = Trimming == Trimming.Default ? defaultOptions.Trimming : Trimming;
			sf.Alignment = h == HorzAlignment.Center ? StringAlignment.Center : h == HorzAlignment.Far ? StringAlignment.Far : StringAlignment.Near;
			sf.LineAlignment = v == VertAlignment.Center ? StringAlignment.Center : v == VertAlignment.Bottom ? StringAlignment.Far : StringAlignment.Near;
			if(w == WordWrap.NoWrap) sf.FormatFlags |= StringFormatFlags.NoWrap;
			if(t != Trimming.Default) sf.Trimming = (StringTrimming)(t - 1);
			return sf;
		}
	}

	/// <summary>Which values of an appearance are in use.</summary>
	[TypeConverter(typeof(ExpandableObjectConverter))]
	public class AppearanceOptions {
		bool useFont, useForeColor, useBackColor, useBorderColor, useTextOptions, useImage;
		internal event EventHandler Changed;
		bool Set(ref bool field, bool value) { if(field != value) { field = value; if(Changed != null) Changed(this, EventArgs.Empty); } return value; }
		public bool UseFont { get { return useFont; } set { Set(ref useFont, value); } }
		public bool UseForeColor { get { return useForeColor; } set { Set(ref useForeColor, value); } }
		public bool UseBackColor { get { return useBackColor; } set { Set(ref useBackColor, value); } }
		public bool UseBorderColor { get { return useBorderColor; } set { Set(ref useBorderColor, value); } }
		public bool UseTextOptions { get { return useTextOptions; } set { Set(ref useTextOptions, value); } }
		public bool UseImage { get { return useImage; } set { Set(ref useImage, value); } }
		public void Assign(AppearanceOptions source) { useFont = source.useFont; useForeColor = source.useForeColor; useBackColor = source.useBackColor; useBorderColor = source.useBorderColor; useTextOptions = source.useTextOptions; useImage = source.useImage; if(Changed != null) Changed(this, EventArgs.Empty); }
		public void Reset() { Assign(new AppearanceOptions()); }
	}

	/// <summary>Colors, font and text layout of one element; it also draws text and backgrounds with them.</summary>
	[TypeConverter(typeof(ExpandableObjectConverter))]
	public class AppearanceObject : ICloneable {
		static Font defaultFont;
		Font font;
		Color backColor = Color.Empty, foreColor = Color.Empty, borderColor = Color.Empty;
		public AppearanceObject() {
			TextOptions = new TextOptions(); Options = new AppearanceOptions();
			TextOptions.Changed += delegate { OnChanged(); };
			Options.Changed += delegate { OnChanged(); };
		}
		public AppearanceObject(string name) : this() { Name = name; }
		public AppearanceObject(AppearanceObject parent) : this() { if(parent != null) Assign(parent); }
		public static Font DefaultFont { get { return defaultFont ?? (defaultFont = Control.DefaultFont); } set { defaultFont = value; } }
		public event EventHandler Changed;
		public string Name { get; set; }
		public Font Font { get { return font ?? DefaultFont; } set { font = value; Options.UseFont = value != null; OnChanged(); } }
		public Color BackColor { get { return backColor; } set { backColor = value; Options.UseBackColor = !value.IsEmpty; OnChanged(); } }
		public Color BackColor2 { get; set; }
		public Color ForeColor { get { return foreColor; } set { foreColor = value; Options.UseForeColor = !value.IsEmpty; OnChanged(); } }
		public Color BorderColor { get { return borderColor; } set { borderColor = value; Options.UseBorderColor = !value.IsEmpty; OnChanged(); } }
		public LinearGradientMode GradientMode { get; set; }
		public Image Image { get; set; }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public TextOptions TextOptions { get; private set; }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public AppearanceOptions Options { get; private set; }
		protected void OnChanged() { if(Changed != null) Changed(this, EventArgs.Empty); }
		public virtual void Assign(AppearanceObject source) {
			if(source == null) return;
			font = source.font; backColor = source.backColor; foreColor = source.foreColor; borderColor = source.borderColor;
			BackColor2 = source.BackColor2; GradientMode = source.GradientMode; Image = source.Image;
			TextOptions.Assign(source.TextOptions); Options.Assign(source.Options); OnChanged();
		}
		public virtual void Reset() { font = null; backColor = foreColor = borderColor = BackColor2 = Color.Empty; Image = null; TextOptions.Reset(); Options.Reset(); OnChanged(); }
		public bool ShouldSerialize() { return font != null || !backColor.IsEmpty || !foreColor.IsEmpty || !borderColor.IsEmpty || Image != null; }
		public virtual object Clone() { AppearanceObject a = new AppearanceObject(Name); a.Assign(this); return a; }
		public StringFormat GetStringFormat() { return TextOptions.GetStringFormat(); }
		public StringFormat GetStringFormat(TextOptions defaultOptions) { return TextOptions.GetStringFormat(defaultOptions); }
		public Brush GetForeBrush(GraphicsCache cache) { return cache.GetSolidBrush(foreColor.IsEmpty ? SystemColors.ControlText : foreColor); }
		public Brush GetBackBrush(GraphicsCache cache) { return cache.GetSolidBrush(backColor.IsEmpty ? SystemColors.Control : backColor); }
		public Brush GetBackBrush(GraphicsCache cache, Rectangle bounds) {
			if(!BackColor2.IsEmpty && !backColor.IsEmpty && bounds.Width > 0 && bounds.Height > 0) return new LinearGradientBrush(bounds, backColor, BackColor2, GradientMode);
			return GetBackBrush(cache);
		}
		public Brush GetBorderBrush(GraphicsCache cache) { return cache.GetSolidBrush(borderColor.IsEmpty ? SystemColors.ControlDark : borderColor); }
		public Pen GetBorderPen(GraphicsCache cache) { return cache.GetPen(borderColor.IsEmpty ? SystemColors.ControlDark : borderColor); }
		public SizeF CalcTextSize(Graphics g, string text, int width) { return CalcTextSize(g, GetStringFormat(), text, width); }
		public SizeF CalcTextSize(GraphicsCache cache, string text, int width) { return CalcTextSize(cache.Graphics, text, width); }
		public SizeF CalcTextSize(Graphics g, StringFormat format, string text, int width) {
			if(width <= 0) return g.MeasureString(text ?? "", Font, new PointF(0, 0), format);
			return g.MeasureString(text ?? "", Font, width, format);
		}
		public void FillRectangle(GraphicsCache cache, Rectangle bounds) { cache.FillRectangle(GetBackBrush(cache, bounds), bounds); }
		public void DrawBackground(GraphicsCache cache, Rectangle bounds) { FillRectangle(cache, bounds); }
		public void DrawString(GraphicsCache cache, string text, Rectangle bounds) { DrawString(cache, text, bounds, Font, GetStringFormat()); }
		public void DrawString(GraphicsCache cache, string text, Rectangle bounds, Brush foreBrush) { cache.DrawString(text, Font, foreBrush, bounds, GetStringFormat()); }
		public void DrawString(GraphicsCache cache, string text, Rectangle bounds, StringFormat format) { DrawString(cache, text, bounds, Font, format); }
		public void DrawString(GraphicsCache cache, string text, Rectangle bounds, Font font, StringFormat format) { cache.DrawString(text, font, GetForeBrush(cache), bounds, format); }
		public override string ToString() { return Name ?? ""; }
	}

	/// <summary>A named set of appearances; derived classes create theirs in CreateAppearances.</summary>
	public class BaseAppearanceCollection : IDisposable {
		readonly System.Collections.Generic.Dictionary<string, AppearanceObject> appearances = new System.Collections.Generic.Dictionary<string, AppearanceObject>();
		public BaseAppearanceCollection() { CreateAppearances(); }
		public event EventHandler Changed;
		protected virtual void CreateAppearances() { }
		protected virtual AppearanceObject CreateAppearance(string name) {
			AppearanceObject a = new AppearanceObject(name);
			a.Changed += delegate { if(Changed != null) Changed(this, EventArgs.Empty); };
			appearances[name] = a;
			return a;
		}
		public AppearanceObject GetAppearance(string name) { AppearanceObject a; appearances.TryGetValue(name, out a); return a; }
		public AppearanceObject this[string name] { get { return GetAppearance(name); } }
		public virtual void Dispose() { }
	}

	/// <summary>How a value is formatted for display.</summary>
	[TypeConverter(typeof(ExpandableObjectConverter))]
	public class FormatInfo {
		public FormatInfo() { FormatString = ""; }
		public FormatType FormatType { get; set; }
		public string FormatString { get; set; }
		public IFormatProvider Format { get; set; }
		public bool IsEmpty { get { return FormatType == FormatType.None && string.IsNullOrEmpty(FormatString); } }
		public void Assign(FormatInfo source) { FormatType = source.FormatType; FormatString = source.FormatString; Format = source.Format; }
		public virtual string GetDisplayText(object val) {
			if(val == null || val is DBNull) return "";
			if(string.IsNullOrEmpty(FormatString) || !(val is IFormattable)) return Convert.ToString(val);
			string f = FormatString.Contains("{") ? FormatString : "{0:" + FormatString + "}";
			return string.Format(Format, f, val);
		}
	}

	/// <summary>A keyboard shortcut of a menu or bar item.</summary>
	[TypeConverter(typeof(ExpandableObjectConverter))]
	public class KeyShortcut {
		public static readonly KeyShortcut Empty = new KeyShortcut(Keys.None);
		public KeyShortcut() : this(Keys.None) { }
		public KeyShortcut(Keys key) { Key = key; }
		public Keys Key { get; private set; }
		public bool IsExist { get { return Key != Keys.None; } }
		public override bool Equals(object obj) { KeyShortcut k = obj as KeyShortcut; return k != null && k.Key == Key; }
		public override int GetHashCode() { return (int)Key; }
		public override string ToString() { return Key == Keys.None ? "" : new KeysConverter().ConvertToString(Key); }
	}

	/// <summary>A list of images shared by controls; kept in an ImageList so Windows Forms controls can use it.</summary>
	public class ImageCollection : Component {
		readonly ImageList list = new ImageList();
		public ImageCollection() { }
		public ImageList.ImageCollection Images { get { return list.Images; } }
		public Size ImageSize { get { return list.ImageSize; } set { list.ImageSize = value; } }
		public void AddImageStrip(Image image) { if(image != null) list.Images.AddStrip(image); }
		public static Image GetImageListImage(object images, int index) {
			ImageList il = images as ImageList ?? (images is ImageCollection ? ((ImageCollection)images).list : null);
			if(il == null || index < 0 || index >= il.Images.Count) return null;
			return il.Images[index];
		}
		public static Size GetImageListSize(object images) {
			ImageList il = images as ImageList ?? (images is ImageCollection ? ((ImageCollection)images).list : null);
			return il == null ? Size.Empty : il.ImageSize;
		}
		public static bool IsImageListImageExists(object images, int index) { return GetImageListImage(images, index) != null; }
		public static void DrawImageListImage(GraphicsCache cache, object images, int index, Rectangle bounds) {
			Image img = GetImageListImage(images, index);
			if(img != null) cache.Graphics.DrawImage(img, bounds);
		}
		protected override void Dispose(bool disposing) { if(disposing) list.Dispose(); base.Dispose(disposing); }
	}

	public enum ToolTipLocation { Default, BottomLeft, BottomCenter, BottomRight, TopLeft, TopCenter, TopRight, LeftTop, LeftCenter, LeftBottom, RightTop, RightCenter, RightBottom }
	/// <summary>
	/// This stub's ToolTipIconType has only None, while the library's enum also lists icon kinds
	/// such as Information, Warning and Error.
	/// </summary>
	public enum ToolTipIconType { None }

	/// <summary>Shows tooltips for controls through a Windows Forms ToolTip.</summary>
	public class ToolTipController : Component {
		static ToolTipController defaultController;
		readonly ToolTip tip = new ToolTip();
		public ToolTipController() { }
		public ToolTipController(IContainer container) : this() { if(container != null) container.Add(this); }
		public static ToolTipController DefaultController { get { return defaultController ?? (defaultController = new ToolTipController()); } }
		public int AutoPopDelay { get { return tip.AutoPopDelay; } set { tip.AutoPopDelay = value; } }
		public string GetToolTip(Control control) { return tip.GetToolTip(control); }
		public void SetToolTip(Control control, string text) { tip.SetToolTip(control, text); }
		protected override void Dispose(bool disposing) { if(disposing) tip.Dispose(); base.Dispose(disposing); }
	}
}
