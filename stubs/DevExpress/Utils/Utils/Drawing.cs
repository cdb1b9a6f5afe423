// Stand-in for the DevExpress core library: painting helpers (DevExpress.Utils.Drawing).
// Painters draw with plain GDI+; look-and-feel styles do not change how they draw.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using DevExpress.Utils;

namespace DevExpress.Utils.Drawing {
	/// <summary>
	/// This stub's ObjectState has only three states; the library's flags enum also has Hot and
	/// Selected. Because it is not marked as flags here, a check such as State ==
	/// ObjectState.Disabled matches only that exact value.
	/// </summary>
	public enum ObjectState { Normal = 0, Pressed = 2, Disabled = 4 }

	/// <summary>What a painter draws through: the Graphics plus GDI objects kept for reuse.</summary>
	public class XPaint {
		public virtual void DrawString(GraphicsCache cache, string text, Font font, Brush brush, Rectangle bounds, StringFormat format) {
			cache.Graphics.DrawString(text ?? "", font, brush, bounds, format);
		}
		public virtual void FillRectangle(Graphics g, Brush brush, Rectangle bounds) { g.FillRectangle(brush, bounds); }
		public virtual void DrawRectangle(Graphics g, Pen pen, Rectangle bounds) { g.DrawRectangle(pen, bounds); }
		public virtual void DrawLine(Graphics g, Pen pen, Point p1, Point p2) { g.DrawLine(pen, p1, p2); }
		public virtual void DrawImage(Graphics g, Image image, Rectangle bounds) { g.DrawImage(image, bounds); }
		public virtual void DrawImage(Graphics g, Image image, Rectangle dest, int srcX, int srcY, int srcWidth, int srcHeight, GraphicsUnit unit, System.Drawing.Imaging.ImageAttributes attributes) { g.DrawImage(image, dest, srcX, srcY, srcWidth, srcHeight, unit, attributes); }
		public virtual void FillPolygon(Graphics g, Brush brush, Point[] points) { g.FillPolygon(brush, points); }
		public virtual void DrawPolygon(Graphics g, Pen pen, Point[] points) { g.DrawPolygon(pen, points); }
	}

	public class GraphicsClipState {
		internal Region Region;
	}

	/// <summary>Saves and restores the clip of a Graphics.</summary>
	public class GraphicsClip {
		readonly GraphicsCache cache;
		public GraphicsClip(GraphicsCache cache) { this.cache = cache; }
		/// <summary>The largest area drawing may touch; SaveAndSetClip clips to it as well.</summary>
		public Rectangle MaximumBounds { get; set; } = new Rectangle(-100000, -100000, 200000, 200000);
		public GraphicsClipState SaveClip() { return new GraphicsClipState { Region = cache.Graphics.Clip }; }
		public void RestoreClipRelease(GraphicsClipState state) { RestoreClip(state); if(state != null && state.Region != null) state.Region.Dispose(); }
		public GraphicsClipState SaveAndSetClip(Rectangle bounds) { GraphicsClipState s = SaveClip(); cache.Graphics.SetClip(Rectangle.Intersect(bounds, MaximumBounds), CombineMode.Intersect); return s; }
		public void RestoreClip(GraphicsClipState state) { if(state != null && state.Region != null) cache.Graphics.Clip = state.Region; }
	}

	/// <summary>A Graphics with cached brushes, pens and fonts.</summary>
	public class GraphicsCache : IDisposable {
		readonly Dictionary<Color, SolidBrush> brushes = new Dictionary<Color, SolidBrush>();
		readonly Dictionary<Color, Pen> pens = new Dictionary<Color, Pen>();
		Graphics graphics;
		GraphicsClip clip;
		public GraphicsCache(Graphics g) : this(g, null) { }
		public GraphicsCache(PaintEventArgs e) : this(e.Graphics) { }
		public GraphicsCache(Graphics g, XPaint paint) { graphics = g; Paint = paint ?? new XPaint(); }
		public Graphics Graphics { get { return graphics; } set { graphics = value; clip = null; } }
		public XPaint Paint { get; set; }
		public GraphicsClip ClipInfo { get { return clip ?? (clip = new GraphicsClip(this)); } }
		public SolidBrush GetSolidBrush(Color color) {
			SolidBrush b;
			if(!brushes.TryGetValue(color, out b)) brushes[color] = b = new SolidBrush(color);
			return b;
		}
		public Pen GetPen(Color color) {
			Pen p;
			if(!pens.TryGetValue(color, out p)) pens[color] = p = new Pen(color);
			return p;
		}
		public Brush GetGradientBrush(Rectangle bounds, Color color1, Color color2, LinearGradientMode mode) {
			if(bounds.Width <= 0 || bounds.Height <= 0) return GetSolidBrush(color1);
			return new LinearGradientBrush(bounds, color1, color2, mode);
		}
		public void FillRectangle(Brush brush, Rectangle bounds) { Paint.FillRectangle(Graphics, brush, bounds); }
		public void FillRectangle(Color color, Rectangle bounds) { FillRectangle(GetSolidBrush(color), bounds); }
		public void DrawRectangle(Pen pen, Rectangle bounds) { Paint.DrawRectangle(Graphics, pen, bounds); }
		public void DrawLine(Pen pen, Point p1, Point p2) { Paint.DrawLine(Graphics, pen, p1, p2); }
		public void DrawImage(Image image, Rectangle bounds) { Paint.DrawImage(Graphics, image, bounds); }
		public void DrawString(string text, Font font, Brush brush, Rectangle bounds, StringFormat format) { Paint.DrawString(this, text, font, brush, bounds, format); }
		/// <summary>Draws text turned by the given angle (90 or 270) inside the bounds.</summary>
		public void DrawVString(string text, Font font, Brush brush, Rectangle bounds, StringFormat format, int angle) {
			GraphicsState state = Graphics.Save();
			Graphics.TranslateTransform(bounds.X + bounds.Width / 2f, bounds.Y + bounds.Height / 2f);
			Graphics.RotateTransform(angle);
			RectangleF r = new RectangleF(-bounds.Height / 2f, -bounds.Width / 2f, bounds.Height, bounds.Width);
			Graphics.DrawString(text ?? "", font, brush, r, format);
			Graphics.Restore(state);
		}
		public void Dispose() {
			foreach(SolidBrush b in brushes.Values) b.Dispose();
			foreach(Pen p in pens.Values) p.Dispose();
			brushes.Clear(); pens.Clear();
		}
	}

	/// <summary>Draws text measurement on a Graphics that is created on demand.</summary>
	public class GraphicsInfo {
		static readonly GraphicsInfo defaultInfo = new GraphicsInfo();
		Bitmap bitmap;
		Graphics graphics;
		int lockCount;
		public static GraphicsInfo Default { get { return defaultInfo; } }
		public Graphics Graphics { get { return graphics; } }
		public GraphicsCache Cache { get; private set; }
		public Graphics AddGraphics(Graphics g) {
			if(lockCount++ == 0) {
				if(g == null) { bitmap = new Bitmap(1, 1); g = Graphics.FromImage(bitmap); }
				graphics = g; Cache = new GraphicsCache(g);
			}
			return graphics;
		}
		public void ReleaseGraphics() {
			if(--lockCount > 0) return;
			lockCount = 0;
			if(bitmap != null) { graphics.Dispose(); bitmap.Dispose(); bitmap = null; }
			if(Cache != null) Cache.Dispose();
			graphics = null; Cache = null;
		}
	}

	/// <summary>What a painter needs to draw one element.</summary>
	public class ObjectInfoArgs {
		public ObjectInfoArgs() { }
		public ObjectInfoArgs(GraphicsCache cache, Rectangle bounds, ObjectState state) { Cache = cache; Bounds = bounds; State = state; }
		public virtual Rectangle Bounds { get; set; }
		public GraphicsCache Cache { get; set; }
		public Graphics Graphics { get { return Cache == null ? null : Cache.Graphics; } }
		public virtual ObjectState State { get; set; }
		public virtual Rectangle CalcRectangle(Rectangle r) { return r; }
	}

	public class StyleObjectInfoArgs : ObjectInfoArgs {
		AppearanceObject appearance;
		public StyleObjectInfoArgs() : this(null, Rectangle.Empty, null, ObjectState.Normal) { }
		public StyleObjectInfoArgs(GraphicsCache cache, Rectangle bounds, AppearanceObject appearance) : this(cache, bounds, appearance, ObjectState.Normal) { }
		public StyleObjectInfoArgs(GraphicsCache cache, Rectangle bounds, AppearanceObject appearance, ObjectState state) : base(cache, bounds, state) { this.appearance = appearance; }
		public virtual AppearanceObject Appearance { get { return appearance ?? (appearance = new AppearanceObject()); } set { appearance = value; } }
		public virtual void SetAppearance(AppearanceObject value) { appearance = value; }
	}

	/// <summary>Draws one kind of element and works out its bounds.</summary>
	public class ObjectPainter {
		public virtual Rectangle GetObjectClientRectangle(ObjectInfoArgs e) { return e.Bounds; }
		public virtual Rectangle CalcObjectBounds(ObjectInfoArgs e) { return e.Bounds; }
		public virtual Rectangle CalcObjectMinBounds(ObjectInfoArgs e) { return Rectangle.Empty; }
		public virtual Rectangle CalcBoundsByClientRectangle(ObjectInfoArgs e, Rectangle client) { return client; }
		public virtual Rectangle CalcBoundsByClientRectangle(ObjectInfoArgs e) { return CalcBoundsByClientRectangle(e, e.Bounds); }
		public virtual void DrawObject(ObjectInfoArgs e) { }
		public virtual AppearanceObject GetStyle(ObjectInfoArgs e) {
			StyleObjectInfoArgs s = e as StyleObjectInfoArgs;
			return s != null ? s.Appearance : new AppearanceObject();
		}
		/// <summary>Gives the painter a Graphics for the call, making a cache when the info has none.</summary>
		static T WithGraphics<T>(Graphics g, ObjectInfoArgs info, Func<T> action) {
			GraphicsCache saved = info.Cache;
			if(saved == null || saved.Graphics == null) info.Cache = new GraphicsCache(g ?? GraphicsInfo.Default.AddGraphics(null));
			try { return action(); } finally {
				if(saved == null || saved.Graphics == null) { if(g == null) GraphicsInfo.Default.ReleaseGraphics(); info.Cache = saved; }
			}
		}
		public static Rectangle CalcObjectMinBounds(Graphics g, ObjectPainter painter, ObjectInfoArgs info) { return WithGraphics(g, info, () => painter.CalcObjectMinBounds(info)); }
		public static Rectangle CalcObjectBounds(Graphics g, ObjectPainter painter, ObjectInfoArgs info) { return WithGraphics(g, info, () => info.Bounds = painter.CalcObjectBounds(info)); }
		public static Rectangle CalcBoundsByClientRectangle(Graphics g, ObjectPainter painter, ObjectInfoArgs info, Rectangle client) { return WithGraphics(g, info, () => painter.CalcBoundsByClientRectangle(info, client)); }
		public static Rectangle GetObjectClientRectangle(Graphics g, ObjectPainter painter, ObjectInfoArgs info) { return WithGraphics(g, info, () => painter.GetObjectClientRectangle(info)); }
		public static void DrawObject(GraphicsCache cache, ObjectPainter painter, ObjectInfoArgs info) {
			GraphicsCache saved = info.Cache;
			info.Cache = cache;
			try { painter.DrawObject(info); } finally { info.Cache = saved; }
		}
	}

	public class StyleObjectPainter : ObjectPainter {
	}

	/// <summary>Frames the bounds with a border; the client area lies inside it.</summary>
	public class BorderPainter : ObjectPainter {
		public virtual int BorderWidth { get { return 1; } }
		public override Rectangle GetObjectClientRectangle(ObjectInfoArgs e) { return Rectangle.Inflate(e.Bounds, -BorderWidth, -BorderWidth); }
		public override Rectangle CalcBoundsByClientRectangle(ObjectInfoArgs e, Rectangle client) { return Rectangle.Inflate(client, BorderWidth, BorderWidth); }
		public override void DrawObject(ObjectInfoArgs e) {
			if(BorderWidth == 0 || e.Bounds.Width <= 0) return;
			Rectangle r = e.Bounds; r.Width--; r.Height--;
			e.Cache.DrawRectangle(GetStyle(e).GetBorderPen(e.Cache), r);
		}
	}
	public class SimpleBorderPainter : BorderPainter { }
	/// <summary>An inner element of a header: its painter, its info and where it sits.</summary>
	public class DrawElementInfo {
		public DrawElementInfo(ObjectPainter painter, ObjectInfoArgs info) : this(painter, info, StringAlignment.Near) { }
		public DrawElementInfo(ObjectPainter painter, ObjectInfoArgs info, StringAlignment alignment) { ElementPainter = painter; ElementInfo = info; Alignment = alignment; Visible = true; }
		public ObjectPainter ElementPainter { get; set; }
		public ObjectInfoArgs ElementInfo { get; set; }
		public StringAlignment Alignment { get; set; }
		public bool Visible { get; set; }
	}
	public class DrawElementInfoCollection : CollectionBase {
		public DrawElementInfo this[int index] { get { return (DrawElementInfo)List[index]; } }
		public int Add(DrawElementInfo info) { return List.Add(info); }
		public int Add(ObjectPainter painter, ObjectInfoArgs info) { return Add(new DrawElementInfo(painter, info)); }
	}

	/// <summary>A header: a caption plus inner elements (sort glyph, filter button, image).</summary>
	public class HeaderObjectInfoArgs : StyleObjectInfoArgs {
		public HeaderObjectInfoArgs() { Caption = ""; InnerElements = new DrawElementInfoCollection(); }
		public string Caption { get; set; }
		public DrawElementInfoCollection InnerElements { get; private set; }
	}

	public class GlyphElementInfoArgs : ObjectInfoArgs {
		public GlyphElementInfoArgs(object imageList, int imageIndex, Image image) { ImageList = imageList; ImageIndex = imageIndex; Image = image; }
		public object ImageList { get; set; }
		public int ImageIndex { get; set; }
		public Image Image { get; set; }
		public Image GetImage() { return Image ?? ImageCollection.GetImageListImage(ImageList, ImageIndex); }
	}
	public class GlyphElementPainter : ObjectPainter {
		public override Rectangle CalcObjectMinBounds(ObjectInfoArgs e) {
			Image img = ((GlyphElementInfoArgs)e).GetImage();
			return img == null ? Rectangle.Empty : new Rectangle(Point.Empty, img.Size);
		}
		public override void DrawObject(ObjectInfoArgs e) {
			Image img = ((GlyphElementInfoArgs)e).GetImage();
			if(img != null && !e.Bounds.IsEmpty) e.Graphics.DrawImage(img, e.Bounds.Location);
		}
	}

	public class SortedShapeObjectInfoArgs : ObjectInfoArgs {
		public bool Ascending { get; set; }
	}

	/// <summary>A check box glyph.</summary>
	public class CheckObjectInfoArgs : StyleObjectInfoArgs {
		public CheckObjectInfoArgs(AppearanceObject appearance) : base(null, Rectangle.Empty, appearance) { Caption = ""; }
		public CheckState CheckState { get; set; }
		public string Caption { get; set; }
	}
	public class CheckObjectPainter : ObjectPainter {
		public override Rectangle CalcObjectMinBounds(ObjectInfoArgs e) { return new Rectangle(0, 0, 14, 14); }
		public override void DrawObject(ObjectInfoArgs e) {
			CheckObjectInfoArgs ci = (CheckObjectInfoArgs)e;
			ButtonState st = ci.CheckState == CheckState.Checked ? ButtonState.Checked : ButtonState.Normal;
			if(ci.State == ObjectState.Disabled) st |= ButtonState.Inactive;
			ControlPaint.DrawCheckBox(e.Graphics, e.Bounds, st);
		}
	}
}
