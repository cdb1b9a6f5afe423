// Stand-in for the DevExpress editors library: text-based editors (TextEdit, ButtonEdit, MemoEdit) and
// the drop-down editors built on them (PopupBaseEdit, PopupContainerEdit, PopupContainerControl, ColorEdit).
using System;
using System.ComponentModel;
using System.Drawing;
using System.Reflection;
using System.Windows.Forms;
using DevExpress.LookAndFeel;
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Registrator;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors {
	/// <summary>
	/// A single-line text box. EditValue holds the value (Text while the user types); changes raise
	/// EditValueChanging, which may cancel or replace the value, then EditValueChanged.
	/// </summary>
	public class TextEdit : TextBox, BaseEdit, IEditorSettingsOwner {
		RepositoryItem properties;
		object editValue;
		bool settingText;
		public TextEdit() { ApplyProperties(); }
		public virtual string EditorTypeName { get { return "TextEdit"; } }
		/// <summary>Settings made from the registry entry of EditorTypeName, so a derived editor gets its own settings type.</summary>
		protected RepositoryItem PropertiesCore {
			get {
				if(properties == null) {
					EditorClassInfo info = EditorRegistrationInfo.Default.Editors[EditorTypeName];
					properties = info != null ? (RepositoryItem)info.CreateRepositoryItem() : CreateDefaultProperties();
					properties.OwnerEdit = this;
				}
				return properties;
			}
		}
		protected virtual RepositoryItem CreateDefaultProperties() { return new RepositoryItemTextEdit(); }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public RepositoryItemTextEdit Properties { get { return (RepositoryItemTextEdit)PropertiesCore; } }
		RepositoryItem BaseEdit.Properties { get { return PropertiesCore; } }
		[Browsable(false)]
		public UserLookAndFeel LookAndFeel { get { return PropertiesCore.LookAndFeel; } }
		[Bindable(true), DefaultValue(null)]
		public virtual object EditValue {
			get { return editValue; }
			set { object v = value; EditorHelper.ChangeValue(PropertiesCore, editValue, ref v, ShowValue); }
		}
		public event EventHandler EditValueChanged { add { PropertiesCore.EditValueChanged += value; } remove { PropertiesCore.EditValueChanged -= value; } }
		public event ChangingEventHandler EditValueChanging { add { PropertiesCore.EditValueChanging += value; } remove { PropertiesCore.EditValueChanging -= value; } }
		[DefaultValue("")]
		public string ToolTip { get { return EditorHelper.GetToolTip(this); } set { EditorHelper.SetToolTip(this, value); } }
		public ToolTipIconType ToolTipIconType { get { return EditorHelper.GetToolTipIcon(this); } set { EditorHelper.SetToolTipIcon(this, value); } }
		protected override void OnValidating(CancelEventArgs e) { base.OnValidating(e); EditorHelper.AfterValidating(this, PropertiesCore, e, EditValue, null); }
		protected virtual string GetDisplayText(object value) {
			if(value == null || value is DBNull) return "";
			return value is string ? (string)value : PropertiesCore.GetDisplayText(value);
		}
		/// <summary>Stores a value and shows its text without taking the text back as a new value.</summary>
		protected virtual void ShowValue(object value) {
			editValue = value;
			string text = GetDisplayText(value);
			if(base.Text == text) return;
			settingText = true;
			try { base.Text = text; } finally { settingText = false; }
		}
		/// <summary>Typed text becomes the edit value; a cancelled change puts the old text back.</summary>
		protected override void OnTextChanged(EventArgs e) {
			if(!settingText) {
				object old = editValue, v = ParseText(base.Text);
				if(!EditorHelper.ChangeValue(PropertiesCore, old, ref v, ShowValue)) { ShowValue(old); return; }
			}
			base.OnTextChanged(e);
		}
		protected virtual object ParseText(string text) { return text; }
		public virtual void ApplyProperties() {
			RepositoryItemTextEdit p = PropertiesCore as RepositoryItemTextEdit;
			if(p != null) {
				MaxLength = p.MaxLength > 0 ? p.MaxLength : 32767;
				if(!Multiline) PasswordChar = p.PasswordChar;
				CharacterCasing = p.CharacterCasing;
				HideSelection = p.HideSelection;
			}
			ReadOnly = PropertiesCore.ReadOnly;
			BorderStyle = PropertiesCore.BorderStyle == BorderStyles.NoBorder ? System.Windows.Forms.BorderStyle.None : PropertiesCore.BorderStyle == BorderStyles.Simple ? System.Windows.Forms.BorderStyle.FixedSingle : System.Windows.Forms.BorderStyle.Fixed3D;
			EditorHelper.ApplyAppearance(this, PropertiesCore.Appearance);
			if(PropertiesCore.Appearance.Options.UseTextOptions) TextAlign = EditorHelper.ToHorizontal(PropertiesCore.Appearance.TextOptions.HAlignment, HorizontalAlignment.Left);
			if(editValue != null) ShowValue(editValue);
		}
		public override string ToString() { return Text; }
	}

	/// <summary>A text box with buttons; clicking one raises ButtonClick.</summary>
	public class ButtonEdit : TextEdit {
		EditorButtonsHost host;
		public ButtonEdit() {
			host = new EditorButtonsHost(this, IsDrawnByControl, OnClickButton);
			ApplyProperties();
		}
		public override string EditorTypeName { get { return "ButtonEdit"; } }
		protected override RepositoryItem CreateDefaultProperties() { return new RepositoryItemButtonEdit(); }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public new RepositoryItemButtonEdit Properties { get { return (RepositoryItemButtonEdit)PropertiesCore; } }
		public event ButtonPressedEventHandler ButtonClick { add { Properties.ButtonClick += value; } remove { Properties.ButtonClick -= value; } }
		protected virtual bool IsDrawnByControl(EditorButton button) { return false; }
		void OnClickButton(EditorButton button) { if(Enabled) OnEditorButtonClick(button); }
		protected virtual void OnEditorButtonClick(EditorButton button) {
			Properties.RaiseButtonClick(new ButtonPressedEventArgs(button));
		}
		/// <summary>A button's shortcut key clicks it.</summary>
		protected override void OnKeyDown(KeyEventArgs e) {
			foreach(EditorButton b in Properties.Buttons)
				if(b.Visible && b.Enabled && b.Shortcut.IsExist && b.Shortcut.Key == e.KeyData) { OnEditorButtonClick(b); e.Handled = true; return; }
			base.OnKeyDown(e);
		}
		public override void ApplyProperties() {
			base.ApplyProperties();
			if(host == null) return;
			RepositoryItemButtonEdit p = (RepositoryItemButtonEdit)PropertiesCore;
			if(p.TextEditStyle != TextEditStyles.Standard) ReadOnly = true;
			host.Update(p.ShownButtons);
		}
	}

	/// <summary>A multi-line text box.</summary>
	public class MemoEdit : TextEdit {
		public MemoEdit() { Multiline = true; AcceptsReturn = true; ApplyProperties(); }
		public override string EditorTypeName { get { return "MemoEdit"; } }
		protected override RepositoryItem CreateDefaultProperties() { return new RepositoryItemMemoEdit(); }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public new RepositoryItemMemoEdit Properties { get { return (RepositoryItemMemoEdit)PropertiesCore; } }
		public override void ApplyProperties() {
			base.ApplyProperties();
			RepositoryItemMemoEdit p = PropertiesCore as RepositoryItemMemoEdit;
			if(p == null || !Multiline) return;
			ScrollBars = p.ScrollBars; WordWrap = p.WordWrap; AcceptsReturn = p.AcceptsReturn;
		}
	}

	/// <summary>
	/// A button editor whose drop-down button opens a popup. QueryPopUp may cancel the opening; a
	/// popup closed without cancelling gives its value to the editor.
	/// </summary>
	public class PopupBaseEdit : ButtonEdit {
		ToolStripDropDown dropDown;
		PopupCloseMode closeMode;
		public override string EditorTypeName { get { return "PopupBaseEdit"; } }
		protected override RepositoryItem CreateDefaultProperties() { return new RepositoryItemPopupBase(); }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public new RepositoryItemPopupBase Properties { get { return (RepositoryItemPopupBase)PropertiesCore; } }
		public event CancelEventHandler QueryPopUp { add { Properties.QueryPopUp += value; } remove { Properties.QueryPopUp -= value; } }
		[Browsable(false)]
		public bool IsPopupOpen { get { return dropDown != null && dropDown.Visible; } }
		static bool IsPopupButton(EditorButton b) { return b.Kind == ButtonPredefines.Combo || b.Kind == ButtonPredefines.DropDown; }
		protected override void OnEditorButtonClick(EditorButton button) {
			if(IsPopupButton(button) && !Properties.ReadOnly) { if(IsPopupOpen) ClosePopup(); else ShowPopup(); return; }
			Properties.RaiseButtonClick(new ButtonPressedEventArgs(button));
		}
		protected override void OnKeyDown(KeyEventArgs e) {
			if((e.KeyData == (Keys.Alt | Keys.Down) || e.KeyData == Keys.F4) && !Properties.ReadOnly) { ShowPopup(); e.Handled = true; return; }
			base.OnKeyDown(e);
		}
		/// <summary>The control shown in the popup; null shows nothing.</summary>
		protected virtual Control GetPopupContent() { return null; }
		/// <summary>The value the popup gives when it closes with acceptance.</summary>
		protected virtual object GetPopupValue() { return EditValue; }
		protected virtual void OnPopupClosed(Control content) { }
		public virtual void ShowPopup() {
			if(IsPopupOpen || !IsHandleCreated || !Enabled) return;
			CancelEventArgs q = new CancelEventArgs();
			Properties.RaiseQueryPopUp(q);
			if(q.Cancel) return;
			Control content = GetPopupContent();
			if(content == null) return;
			// A host item disposes what it hosts, and Mono leaves a hosted control where it stood: the
			// content sits at the origin of a holder of its own, which goes with the drop-down.
			Panel holder = new Panel { Size = content.Size };
			content.Location = Point.Empty;
			holder.Controls.Add(content);
			dropDown = new PopupDropDown { AutoClose = true, Padding = Padding.Empty };
			ToolStripControlHost hostItem = new ToolStripControlHost(holder) { AutoSize = false, Size = content.Size, Margin = Padding.Empty, Padding = Padding.Empty };
			dropDown.Items.Add(hostItem);
			closeMode = PopupCloseMode.Normal;
			dropDown.Closing += OnDropDownClosing;
			dropDown.Closed += delegate {
				ToolStripDropDown d = dropDown;
				dropDown = null;
				holder.Controls.Remove(content);
				OnPopupClosed(content);
				object value = GetPopupValue();
				if(closeMode != PopupCloseMode.Cancel && !Equals(value, EditValue)) EditValue = value;
				d.Dispose();
				ToolStripDropDown outer = Parent as ToolStripDropDown;
				if(outer != null && outer.Visible) outer.BeginInvoke((MethodInvoker)delegate { GiveKeyboardBack(outer); });
			};
			content.Visible = true;
			dropDown.Show(this, new Point(0, Height));
		}
		/// <summary>
		/// An editor in a drop-down (a tool bar's overflow) gives the keyboard back to it once its own
		/// popup has closed and let go of it, so that the drop-down closes on a click outside or Escape
		/// again. Mono's tool strips take the keyboard only as they open; nothing public gives it back.
		/// </summary>
		static void GiveKeyboardBack(ToolStripDropDown outer) {
			const BindingFlags hidden = BindingFlags.Static | BindingFlags.NonPublic;
			if(!outer.Visible || typeof(Application).GetProperty("KeyboardCapture", hidden)?.GetValue(null, null) != null) return;
			typeof(ToolStripManager).GetMethod("SetActiveToolStrip", hidden)?.Invoke(null, new object[] { outer, false });
		}
		void OnDropDownClosing(object sender, ToolStripDropDownClosingEventArgs e) {
			if(e.CloseReason != ToolStripDropDownCloseReason.CloseCalled) closeMode = e.CloseReason == ToolStripDropDownCloseReason.Keyboard ? PopupCloseMode.Cancel : PopupCloseMode.Normal;
		}
		void Close(PopupCloseMode mode) { if(!IsPopupOpen) return; closeMode = mode; dropDown.Close(ToolStripDropDownCloseReason.CloseCalled); }
		public void ClosePopup() { Close(PopupCloseMode.Normal); }
		protected override void Dispose(bool disposing) { if(disposing && dropDown != null) dropDown.Dispose(); base.Dispose(disposing); }
		/// <summary>
		/// A drop-down that lets go of the keyboard however it closes. Closed by Close (as the program
		/// closes popups from inside their content), Mono's stays the keyboard's owner, so the next
		/// click went to the closed drop-down, and once it was disposed, ended the program.
		/// </summary>
		sealed class PopupDropDown : ToolStripDropDown {
			protected override void OnClosed(ToolStripDropDownClosedEventArgs e) { base.OnClosed(e); ProcessDialogKey(Keys.Escape); }
		}
	}

	/// <summary>A panel that a PopupContainerEdit shows as its popup; it goes back to its place when the popup closes.</summary>
	public class PopupContainerControl : Panel, ISupportInitialize {
		public void BeginInit() { SuspendLayout(); }
		public void EndInit() { ResumeLayout(true); }
		public PopupContainerControl() { BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle; Visible = false; }
		[Browsable(false)]
		public PopupContainerEdit OwnerEdit { get; internal set; }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel(null);
	}

	/// <summary>An editor whose popup is a PopupContainerControl placed elsewhere on the form.</summary>
	public class PopupContainerEdit : PopupBaseEdit {
		Control homeParent;
		Point homeLocation;
		public override string EditorTypeName { get { return "PopupContainerEdit"; } }
		protected override RepositoryItem CreateDefaultProperties() { return new RepositoryItemPopupContainerEdit(); }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public new RepositoryItemPopupContainerEdit Properties { get { return (RepositoryItemPopupContainerEdit)PropertiesCore; } }
		protected override Control GetPopupContent() {
			PopupContainerControl c = Properties.PopupControl;
			if(c == null) return null;
			c.OwnerEdit = this;
			homeParent = c.Parent;
			homeLocation = c.Location;
			if(homeParent != null) homeParent.Controls.Remove(c);
			if(c.Width < Width) c.Width = Width;
			return c;
		}
		protected override void OnPopupClosed(Control content) {
			content.Visible = false;
			content.Location = homeLocation;
			if(homeParent != null && !homeParent.IsDisposed) homeParent.Controls.Add(content);
			homeParent = null;
		}
	}

	/// <summary>A color editor; the drop-down button opens a color dialog and EditValue is the chosen Color.</summary>
	public class ColorEdit : PopupBaseEdit {
		readonly Panel swatch = new Panel { Width = 14, BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle };
		public ColorEdit() { Controls.Add(swatch); base.EditValue = Color.Empty; PlaceSwatch(); }
		/// <summary>The color swatch sits left of the buttons, clear of the text.</summary>
		void PlaceSwatch() {
			int buttons = 0;
			foreach(Control c in Controls) if(c is Button) buttons += c.Width;
			swatch.SetBounds(ClientSize.Width - buttons - swatch.Width - 2, 2, swatch.Width, Math.Max(4, ClientSize.Height - 4));
		}
		protected override void OnResize(EventArgs e) { base.OnResize(e); PlaceSwatch(); }
		public override void ApplyProperties() { base.ApplyProperties(); if(swatch != null) PlaceSwatch(); }
		public override string EditorTypeName { get { return "ColorEdit"; } }
		protected override RepositoryItem CreateDefaultProperties() { return new RepositoryItemColorEdit(); }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public new RepositoryItemColorEdit Properties { get { return (RepositoryItemColorEdit)PropertiesCore; } }
		public Color Color {
			get { object v = EditValue; return v is Color ? (Color)v : v is int ? Color.FromArgb((int)v) : Color.Empty; }
			set { EditValue = value; }
		}
		protected override string GetDisplayText(object value) {
			Color c = value is Color ? (Color)value : value is int ? Color.FromArgb((int)value) : Color.Empty;
			if(swatch != null) swatch.BackColor = c.IsEmpty ? SystemColors.Window : c;
			return c.IsEmpty ? "" : c.IsNamedColor ? c.Name : c.R + ", " + c.G + ", " + c.B;
		}
		protected override object ParseText(string text) { return EditValue; }
		public override void ShowPopup() {
			CancelEventArgs q = new CancelEventArgs();
			Properties.RaiseQueryPopUp(q);
			if(q.Cancel) return;
			using(ColorDialog dlg = new ColorDialog { Color = Color, FullOpen = true }) {
				if(dlg.ShowDialog(FindForm()) == DialogResult.OK) EditValue = dlg.Color;
			}
		}
	}
}
