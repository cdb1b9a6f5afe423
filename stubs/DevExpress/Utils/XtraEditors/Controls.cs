// Stand-in for the DevExpress editors library: editor enums, buttons, items and event arguments
// (DevExpress.XtraEditors.Controls, DevExpress.XtraEditors.Mask).
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;

namespace DevExpress.XtraEditors.Controls {
	public enum BorderStyles { Default, NoBorder, Simple, Flat, HotFlat, UltraFlat, Style3D, Office2003 }
	public enum TextEditStyles { Standard, DisableTextEditor, HideTextEditor }
	public enum CheckStyles { Standard, Radio, UserDefined, Style1, Style2, Style3, Style4, Style5, Style6, Style7, Style8, Style9, Style10, Style11, Style12, Style13, Style14, Style15, Style16 }
	public enum ButtonPredefines { Glyph, Close, Right, Left, Up, Down, Ellipsis, Undo, Redo, Delete, Combo, OK, Plus, Minus, SpinUp, SpinDown, SpinRight, SpinLeft, DropDown, Search, Clear, FileOpenDropDown }
	public enum WeekNumberRule { Default, FirstDay, FirstFullWeek, FirstFourDayWeek }
	public enum ProgressViewStyle { Broken, Solid }
	public enum PopupCloseMode { Normal, Cancel }
	public enum ExceptionMode { DisplayError, ThrowException, NoAction, Ignore }

	/// <summary>A button shown at the edge of an editor; Tag tells handlers which one was pressed.</summary>
	public class EditorButton {
		bool visible = true, enabled = true;
		public EditorButton() : this(ButtonPredefines.Ellipsis) { }
		public EditorButton(ButtonPredefines kind) : this(kind, "", -1, true, true, false, HorzAlignment.Center, null, KeyShortcut.Empty, "", null) { }
		public EditorButton(object tag, ButtonPredefines kind) : this(kind) { Tag = tag; }
		public EditorButton(ButtonPredefines kind, string caption, int width, bool enabled, bool visible, bool isLeft, HorzAlignment imageAlignment, Image image) : this(kind, caption, width, enabled, visible, isLeft, imageAlignment, image, KeyShortcut.Empty, "", null) { }
		public EditorButton(ButtonPredefines kind, string caption, int width, bool enabled, bool visible, bool isLeft, HorzAlignment imageAlignment, Image image, KeyShortcut shortcut, string toolTip, object tag) {
			Kind = kind; Caption = caption ?? ""; Width = width; this.enabled = enabled; this.visible = visible; IsLeft = isLeft;
			ImageAlignment = imageAlignment; Image = image; Shortcut = shortcut ?? KeyShortcut.Empty; ToolTip = toolTip ?? ""; Tag = tag;
		}
		public ButtonPredefines Kind { get; set; }
		public string Caption { get; set; }
		public int Width { get; set; }
		public bool Enabled { get { return enabled; } set { if(enabled == value) return; enabled = value; OnChanged(); } }
		public bool Visible { get { return visible; } set { if(visible == value) return; visible = value; OnChanged(); } }
		public bool IsLeft { get; set; }
		public HorzAlignment ImageAlignment { get; set; }
		public Image Image { get; set; }
		public KeyShortcut Shortcut { get; set; }
		public string ToolTip { get; set; }
		public object Tag { get; set; }
		[Browsable(false)]
		public EditorButtonCollection Collection { get; internal set; }
		void OnChanged() { if(Collection != null) Collection.RaiseChanged(); }
		/// <summary>The text a plain Windows Forms button shows for this kind.</summary>
		public string DisplayCaption {
			get {
				if(Kind == ButtonPredefines.Glyph) return Caption;
				switch(Kind) {
					case ButtonPredefines.Combo: case ButtonPredefines.Down: case ButtonPredefines.DropDown: case ButtonPredefines.FileOpenDropDown: return "\u25BE";
					case ButtonPredefines.Up: case ButtonPredefines.SpinUp: return "\u25B4";
					case ButtonPredefines.Left: case ButtonPredefines.SpinLeft: return "<";
					case ButtonPredefines.Right: case ButtonPredefines.SpinRight: return ">";
					case ButtonPredefines.Close: case ButtonPredefines.Delete: case ButtonPredefines.Clear: return "\u00D7";
					case ButtonPredefines.OK: return "OK";
					case ButtonPredefines.Plus: return "+";
					case ButtonPredefines.Minus: return "-";
					case ButtonPredefines.Undo: return "\u21B6";
					case ButtonPredefines.Redo: return "\u21B7";
					case ButtonPredefines.Search: return "?";
					default: return "...";
				}
			}
		}
		public override string ToString() { return Kind.ToString(); }
	}

	public class EditorButtonCollection : CollectionBase {
		public event EventHandler Changed;
		public EditorButton this[int index] { get { return (EditorButton)List[index]; } }
		public int Add(EditorButton button) { return List.Add(button); }
		public void AddRange(EditorButton[] buttons) { foreach(EditorButton b in buttons) Add(b); }
		public void Assign(EditorButtonCollection source) {
			Clear();
			foreach(EditorButton b in source) Add(new EditorButton(b.Kind, b.Caption, b.Width, b.Enabled, b.Visible, b.IsLeft, b.ImageAlignment, b.Image, b.Shortcut, b.ToolTip, b.Tag));
		}
		internal void RaiseChanged() { if(Changed != null) Changed(this, EventArgs.Empty); }
		protected override void OnInsertComplete(int index, object value) { ((EditorButton)value).Collection = this; RaiseChanged(); }
		protected override void OnRemoveComplete(int index, object value) { ((EditorButton)value).Collection = null; RaiseChanged(); }
		protected override void OnClearComplete() { RaiseChanged(); }
	}

	public class ButtonPressedEventArgs : EventArgs {
		public ButtonPressedEventArgs(EditorButton button) { Button = button; }
		public EditorButton Button { get; private set; }
	}
	public delegate void ButtonPressedEventHandler(object sender, ButtonPressedEventArgs e);

	/// <summary>A value about to change; handlers may cancel it or put another value in NewValue.</summary>
	public class ChangingEventArgs : CancelEventArgs {
		public ChangingEventArgs(object oldValue, object newValue) : this(oldValue, newValue, false) { }
		/// <summary>
		/// In this stub, oldValue is dropped and there is no OldValue property, unlike DevExpress,
		/// where handlers can read the old value from the event arguments; only NewValue and Cancel
		/// reach a handler here.
		/// </summary>
		public ChangingEventArgs(object oldValue, object newValue, bool cancel) : base(cancel) { NewValue = newValue; }
		public object NewValue { get; set; }
	}
	public delegate void ChangingEventHandler(object sender, ChangingEventArgs e);

	public class InvalidValueExceptionEventArgs : EventArgs {
		public InvalidValueExceptionEventArgs(string errorText, Exception exception, object value) { ErrorText = errorText; Exception = exception; Value = value; ExceptionMode = ExceptionMode.DisplayError; }
		public string ErrorText { get; set; }
		public Exception Exception { get; private set; }
		public object Value { get; private set; }
		public ExceptionMode ExceptionMode { get; set; }
	}
	public delegate void InvalidValueExceptionEventHandler(object sender, InvalidValueExceptionEventArgs e);

	/// <summary>An item of an image combo box: caption, value and image index.</summary>
	public class ImageComboBoxItem {
		public ImageComboBoxItem() : this("", null, -1) { }
		public ImageComboBoxItem(string description, object value, int imageIndex) { Description = description ?? ""; Value = value; ImageIndex = imageIndex; }
		public string Description { get; set; }
		public object Value { get; set; }
		public int ImageIndex { get; set; }
		public override string ToString() { return Description; }
	}

	/// <summary>Items of a combo box; changes are reported so the editor showing them follows.</summary>
	public class ComboBoxItemCollection : CollectionBase {
		int lockUpdate;
		public event CollectionChangeEventHandler CollectionChanged;
		public object this[int index] { get { return List[index]; } set { List[index] = value; } }
		public int Add(object item) { return List.Add(item); }
		public void AddRange(object[] items) { BeginUpdate(); try { foreach(object o in items) Add(o); } finally { EndUpdate(); } }
		public int IndexOf(object item) { return List.IndexOf(item); }
		public void BeginUpdate() { lockUpdate++; }
		public void EndUpdate() { if(--lockUpdate == 0) RaiseChanged(); }
		public void Assign(ComboBoxItemCollection source) { BeginUpdate(); try { Clear(); foreach(object o in source) Add(o); } finally { EndUpdate(); } }
		protected void RaiseChanged() { if(lockUpdate == 0 && CollectionChanged != null) CollectionChanged(this, new CollectionChangeEventArgs(CollectionChangeAction.Refresh, null)); }
		protected override void OnInsertComplete(int index, object value) { RaiseChanged(); }
		protected override void OnRemoveComplete(int index, object value) { RaiseChanged(); }
		protected override void OnSetComplete(int index, object oldValue, object newValue) { RaiseChanged(); }
		protected override void OnClearComplete() { RaiseChanged(); }
	}

	public class ImageComboBoxItemCollection : ComboBoxItemCollection {
		public new ImageComboBoxItem this[int index] { get { return (ImageComboBoxItem)List[index]; } set { List[index] = value; } }
		public int Add(ImageComboBoxItem item) { return base.Add(item); }
		/// <summary>The item whose Value equals the given value, or null.</summary>
		public ImageComboBoxItem GetItem(object value) {
			foreach(ImageComboBoxItem i in List) if(Equals(i.Value, value)) return i;
			return null;
		}
	}

	/// <summary>One choice of a radio group.</summary>
	public class RadioGroupItem {
		public RadioGroupItem() : this(null, "") { }
		public RadioGroupItem(object value, string description) { Value = value; Description = description ?? ""; Enabled = true; }
		public object Value { get; set; }
		public string Description { get; set; }
		public bool Enabled { get; set; }
		public override string ToString() { return Description; }
	}
	public class RadioGroupItemCollection : ComboBoxItemCollection {
		public new RadioGroupItem this[int index] { get { return (RadioGroupItem)List[index]; } }
		public void AddRange(RadioGroupItem[] items) { base.AddRange(items); }
		public int GetItemIndexByValue(object value) { for(int i = 0; i < Count; i++) if(Equals(this[i].Value, value)) return i; return -1; }
	}

	/// <summary>An item of a checked list box.</summary>
	public class CheckedListBoxItem {
		public CheckedListBoxItem() : this(null, "", CheckState.Unchecked, true) { }
		public CheckedListBoxItem(object value) : this(value, Convert.ToString(value), CheckState.Unchecked, true) { }
		public CheckedListBoxItem(object value, bool isChecked) : this(value, Convert.ToString(value), isChecked ? CheckState.Checked : CheckState.Unchecked, true) { }
		public CheckedListBoxItem(object value, string description) : this(value, description, CheckState.Unchecked, true) { }
		public CheckedListBoxItem(object value, string description, CheckState checkState, bool enabled) { Value = value; Description = description; CheckState = checkState; Enabled = enabled; }
		public object Value { get; set; }
		public string Description { get; set; }
		public CheckState CheckState { get; set; }
		public bool Enabled { get; set; }
		public override string ToString() { return string.IsNullOrEmpty(Description) ? Convert.ToString(Value) : Description; }
	}
}

namespace DevExpress.XtraEditors.Mask {
	public enum MaskType { None, DateTime, DateTimeAdvancingCaret, Numeric, RegEx, Regular, Simple, Custom }
	public enum AutoCompleteType { Default, None, Strong, Optimistic }

	/// <summary>Input mask settings; the edit mask and type are kept, and numeric or date masks format the text.</summary>
	[TypeConverter(typeof(ExpandableObjectConverter))]
	public class MaskProperties {
		public MaskProperties() { EditMask = ""; PlaceHolder = '_'; SaveLiteral = true; ShowPlaceHolders = true; }
		public MaskType MaskType { get; set; }
		public string EditMask { get; set; }
		public bool UseMaskAsDisplayFormat { get; set; }
		public bool ShowPlaceHolders { get; set; }
		public char PlaceHolder { get; set; }
		public bool SaveLiteral { get; set; }
		public bool IgnoreMaskBlank { get; set; }
		public bool BeepOnError { get; set; }
		public AutoCompleteType AutoComplete { get; set; }
		public void Assign(MaskProperties source) { MaskType = source.MaskType; EditMask = source.EditMask; UseMaskAsDisplayFormat = source.UseMaskAsDisplayFormat; ShowPlaceHolders = source.ShowPlaceHolders; PlaceHolder = source.PlaceHolder; SaveLiteral = source.SaveLiteral; IgnoreMaskBlank = source.IgnoreMaskBlank; BeepOnError = source.BeepOnError; AutoComplete = source.AutoComplete; }
	}
}
