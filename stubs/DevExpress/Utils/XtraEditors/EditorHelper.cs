// Stand-in for the DevExpress editors library: what all editors share (applying settings to the
// Windows Forms control, showing editor buttons, raising the change events).
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Reflection;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors {
	static class EditorHelper {
		/// <summary>Puts the used values of an appearance on a control.</summary>
		public static void ApplyAppearance(Control c, AppearanceObject a) {
			if(a.Options.UseFont) c.Font = a.Font;
			if(a.Options.UseForeColor && !a.ForeColor.IsEmpty) c.ForeColor = a.ForeColor;
			if(a.Options.UseBackColor && !a.BackColor.IsEmpty && a.BackColor.A == 255) c.BackColor = a.BackColor;
		}
		public static HorizontalAlignment ToHorizontal(HorzAlignment h, HorizontalAlignment def) {
			switch(h) { case HorzAlignment.Near: return HorizontalAlignment.Left; case HorzAlignment.Center: return HorizontalAlignment.Center; case HorzAlignment.Far: return HorizontalAlignment.Right; default: return def; }
		}
		/// <summary>
		/// Runs the change of an edit value: EditValueChanging first (a handler may cancel it or give
		/// another value), then stores it and raises EditValueChanged. Returns false when cancelled.
		/// </summary>
		public static bool ChangeValue(RepositoryItem properties, object oldValue, ref object newValue, Action<object> store) {
			if(Equals(oldValue, newValue)) { store(newValue); return true; }
			ChangingEventArgs e = new ChangingEventArgs(oldValue, newValue);
			properties.RaiseEditValueChanging(e);
			if(e.Cancel) return false;
			newValue = e.NewValue;
			store(newValue);
			properties.RaiseEditValueChanged(EventArgs.Empty);
			return true;
		}
		/// <summary>
		/// After the Validating handlers: a cancelled validation raises InvalidValue, whose handlers
		/// give the error text and say how to report it (shown, thrown, ignored or put back).
		/// </summary>
		public static void AfterValidating(Control c, RepositoryItem properties, System.ComponentModel.CancelEventArgs e, object value, Action revert) {
			if(!e.Cancel) return;
			InvalidValueExceptionEventArgs a = new InvalidValueExceptionEventArgs("Invalid value", null, value);
			properties.RaiseInvalidValue(a);
			switch(a.ExceptionMode) {
				case ExceptionMode.DisplayError: MessageBox.Show(c.FindForm(), a.ErrorText, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error); break;
				case ExceptionMode.ThrowException: throw new ArgumentException(a.ErrorText);
				case ExceptionMode.Ignore: e.Cancel = false; if(revert != null) revert(); break;
			}
		}
		static readonly System.Runtime.CompilerServices.ConditionalWeakTable<Control, object> toolTipIcons = new System.Runtime.CompilerServices.ConditionalWeakTable<Control, object>();
		/// <summary>Shows the text as the control's tooltip.</summary>
		public static void SetToolTip(Control c, string text) { ToolTipController.DefaultController.SetToolTip(c, text ?? ""); }
		public static string GetToolTip(Control c) { return ToolTipController.DefaultController.GetToolTip(c); }
		public static ToolTipIconType GetToolTipIcon(Control c) { object v; return toolTipIcons.TryGetValue(c, out v) ? (ToolTipIconType)v : ToolTipIconType.None; }
		public static void SetToolTipIcon(Control c, ToolTipIconType icon) { toolTipIcons.Remove(c); toolTipIcons.Add(c, icon); }
		/// <summary>Turns a format string ("d", "g", "dd/MM/yyyy" ...) into a DateTimePicker custom format.</summary>
		public static string DatePattern(string format) {
			if(string.IsNullOrEmpty(format)) return null;
			if(format.Length > 1) return format;
			try {
				string[] p = System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.GetAllDateTimePatterns(format[0]);
				return p.Length > 0 ? p[0] : null;
			} catch(FormatException) { return null; }
		}
	}

	/// <summary>A small push button that draws its caption itself, so it stays readable at editor height.</summary>
	class FlatTextButton : Button {
		bool down;
		protected override void OnMouseDown(MouseEventArgs e) { down = true; Invalidate(); base.OnMouseDown(e); }
		protected override void OnMouseUp(MouseEventArgs e) { down = false; Invalidate(); base.OnMouseUp(e); }
		protected override void OnPaint(PaintEventArgs e) {
			ControlPaint.DrawButton(e.Graphics, ClientRectangle, !Enabled ? ButtonState.Inactive : down ? ButtonState.Pushed : ButtonState.Normal);
			if(Image != null) { e.Graphics.DrawImage(Image, (Width - Image.Width) / 2, (Height - Image.Height) / 2, Image.Width, Image.Height); return; }
			TextRenderer.DrawText(e.Graphics, Text, Font, ClientRectangle, Enabled ? ForeColor : SystemColors.GrayText, TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter | TextFormatFlags.SingleLine | TextFormatFlags.NoPadding);
		}
	}

	/// <summary>
	/// Shows the editor buttons of a settings object as small Windows Forms buttons at the right edge
	/// of the editor (the ones the control draws itself are skipped) and reports their clicks.
	/// </summary>
	class EditorButtonsHost {
		readonly Control owner;
		readonly Func<EditorButton, bool> drawnByControl;
		readonly Action<EditorButton> click;
		readonly List<Button> shown = new List<Button>();
		public EditorButtonsHost(Control owner, Func<EditorButton, bool> drawnByControl, Action<EditorButton> click) {
			this.owner = owner; this.drawnByControl = drawnByControl; this.click = click;
			// Layout, not Resize: a form's scaling moves and widens the buttons after the owner's Resize.
			owner.Layout += delegate { Layout(); };
		}
		/// <summary>Width kept free at the right for the control's own arrow or spin buttons.</summary>
		public int ReservedWidth { get; set; }
		public void Update(EditorButtonCollection buttons) {
			foreach(Button b in shown) { owner.Controls.Remove(b); b.Dispose(); }
			shown.Clear();
			if(buttons == null) return;
			foreach(EditorButton eb in buttons) {
				if(!eb.Visible || drawnByControl(eb)) continue;
				Button b = new FlatTextButton();
				b.Text = eb.Image == null ? eb.DisplayCaption : "";
				b.Image = eb.Image;
				b.Enabled = eb.Enabled;
				b.Tag = eb;
				b.TabStop = false;
				b.FlatStyle = FlatStyle.Standard;
				b.Padding = Padding.Empty;
				b.Cursor = Cursors.Default;
				b.Margin = Padding.Empty;
				b.Width = eb.Width > 0 ? eb.Width : Math.Max(18, TextRenderer.MeasureText(b.Text, owner.Font).Width + 8);
				EditorButton captured = eb;
				b.Click += delegate { click(captured); };
				shown.Add(b);
				owner.Controls.Add(b);
			}
			Layout();
		}
		void Layout() {
			int right = owner.ClientSize.Width - ReservedWidth, left = 0, h = owner.ClientSize.Height;
			foreach(Button b in shown) {
				EditorButton eb = (EditorButton)b.Tag;
				if(eb.IsLeft) { b.SetBounds(left, 0, b.Width, h); left += b.Width; }
				else { right -= b.Width; b.SetBounds(right, 0, b.Width, h); }
				b.BringToFront();
			}
			MoveTextPast(left);
		}
		int textMargin, textMarginSet = -1;
		/// <summary>
		/// A text box's text (a spin box's and a date box's too) starts after its left buttons. Mono's
		/// text box starts it at its document's left margin, which nothing public sets (and which a
		/// new border style puts back).
		/// </summary>
		void MoveTextPast(int left) {
			if(owner is DateEdit) { ((DateEdit)owner).MoveTextPast(left); return; }
			const BindingFlags hidden = BindingFlags.Instance | BindingFlags.NonPublic;
			Control box = owner is UpDownBase ? (Control)typeof(UpDownBase).GetField("txtView", hidden)?.GetValue(owner) : owner;
			object document = box is TextBoxBase ? typeof(TextBoxBase).GetField("document", hidden)?.GetValue(box) : null;
			FieldInfo margin = document?.GetType().GetField("left_margin", hidden);
			if(margin == null) return;
			int now = (int)margin.GetValue(document);
			if(now != textMarginSet) textMargin = now;
			textMarginSet = textMargin + left;
			if(now == textMarginSet) return;
			margin.SetValue(document, textMarginSet);
			typeof(TextBoxBase).GetMethod("CalculateDocument", hidden)?.Invoke(box, null);
			box.Invalidate();
		}
	}
}
