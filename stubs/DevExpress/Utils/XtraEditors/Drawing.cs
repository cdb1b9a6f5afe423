// Stand-in for the DevExpress editors library: painters of editor buttons and check boxes, the
// filter button of column headers (DevExpress.XtraEditors.Drawing) and the message box
// (DevExpress.XtraEditors.XtraMessageBox).
using System;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Skins;
using DevExpress.Utils;
using DevExpress.Utils.Drawing;
using DevExpress.XtraEditors.Controls;

namespace DevExpress.XtraEditors.Drawing {
	/// <summary>What is needed to draw one editor button.</summary>
	public class EditorButtonObjectInfoArgs : StyleObjectInfoArgs {
		public EditorButtonObjectInfoArgs(EditorButton button, AppearanceObject appearance) : base(null, Rectangle.Empty, appearance) { Button = button; }
		public EditorButton Button { get; set; }
	}

	/// <summary>Draws an editor button as a push button with its caption or glyph.</summary>
	public class EditorButtonPainter : ObjectPainter {
		public override Rectangle CalcObjectMinBounds(ObjectInfoArgs e) {
			EditorButtonObjectInfoArgs b = (EditorButtonObjectInfoArgs)e;
			int w = b.Button.Width > 0 ? b.Button.Width : 16;
			if(b.Button.Kind == ButtonPredefines.Glyph && !string.IsNullOrEmpty(b.Button.Caption) && e.Graphics != null) w = Math.Max(w, TextRenderer.MeasureText(e.Graphics, b.Button.Caption, GetStyle(e).Font).Width + 6);
			return new Rectangle(0, 0, w, 16);
		}
		public override void DrawObject(ObjectInfoArgs e) {
			EditorButtonObjectInfoArgs b = (EditorButtonObjectInfoArgs)e;
			if(e.Bounds.IsEmpty) return;
			ButtonState st = e.State == ObjectState.Pressed ? ButtonState.Pushed : e.State == ObjectState.Disabled ? ButtonState.Inactive : ButtonState.Normal;
			ControlPaint.DrawButton(e.Graphics, e.Bounds, st);
			if(b.Button.Image != null) { e.Cache.DrawImage(b.Button.Image, new Rectangle(e.Bounds.X + (e.Bounds.Width - b.Button.Image.Width) / 2, e.Bounds.Y + (e.Bounds.Height - b.Button.Image.Height) / 2, b.Button.Image.Width, b.Button.Image.Height)); return; }
			StringFormat sf = new StringFormat { Alignment = StringAlignment.Center, LineAlignment = StringAlignment.Center };
			e.Cache.DrawString(b.Button.DisplayCaption, GetStyle(e).Font, e.Cache.GetSolidBrush(SystemColors.ControlText), e.Bounds, sf);
		}
	}
	/// <summary>The skinned editor button painter; skins are not drawn, so it paints as the plain one.</summary>
	public class SkinEditorButtonPainter : EditorButtonPainter {
		public SkinEditorButtonPainter(ISkinProvider provider) { }
	}
	/// <summary>The skinned check painter; skins are not drawn, so it paints as the plain one.</summary>
	public class SkinCheckObjectPainter : CheckObjectPainter {
		public SkinCheckObjectPainter(ISkinProvider provider) { }
	}

	/// <summary>The filter drop-down button in a column header.</summary>
	public class GridFilterButtonInfoArgs : StyleObjectInfoArgs {
	}
}

namespace DevExpress.XtraEditors {
	/// <summary>A message box; shows the Windows Forms one.</summary>
	public static class XtraMessageBox {
		public static DialogResult Show(IWin32Window owner, string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon) { return MessageBox.Show(owner, text, caption, buttons, icon); }
	}
}
