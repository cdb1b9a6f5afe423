// Stand-in for the DevExpress editors library: combo boxes, spin, date and time editors, check
// editors, radio groups and progress bars, each built on the matching Windows Forms control.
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
	/// <summary>Makes the settings object an editor shows, from the registry entry of its type name.</summary>
	static class EditorSettings {
		public static RepositoryItem Create(Control owner, string editorTypeName, Func<RepositoryItem> defaultSettings) {
			EditorClassInfo info = EditorRegistrationInfo.Default.Editors[editorTypeName];
			RepositoryItem p = info != null ? (RepositoryItem)info.CreateRepositoryItem() : defaultSettings();
			p.OwnerEdit = owner;
			return p;
		}
	}

	/// <summary>
	/// A combo box whose items come from Properties.Items. Choosing an item raises EditValueChanging
	/// (a cancel restores the previous choice), then EditValueChanged and SelectedIndexChanged.
	/// </summary>
	public class ComboBoxEdit : ComboBox, BaseEdit, IEditorSettingsOwner {
		RepositoryItem properties;
		object editValue;
		bool syncing;
		EditorButtonsHost host;
		public ComboBoxEdit() {
			host = new EditorButtonsHost(this, b => b.Kind == ButtonPredefines.Combo || b.Kind == ButtonPredefines.DropDown || b.Kind == ButtonPredefines.Down, OnEditorButtonClick) { ReservedWidth = SystemInformation.VerticalScrollBarWidth + 2 };
			ApplyProperties();
		}
		public virtual string EditorTypeName { get { return "ComboBoxEdit"; } }
		protected RepositoryItem PropertiesCore { get { return properties ?? (properties = EditorSettings.Create(this, EditorTypeName, CreateDefaultProperties)); } }
		protected virtual RepositoryItem CreateDefaultProperties() { return new RepositoryItemComboBox(); }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public RepositoryItemComboBox Properties { get { return (RepositoryItemComboBox)PropertiesCore; } }
		RepositoryItem BaseEdit.Properties { get { return PropertiesCore; } }
		[Browsable(false)]
		public UserLookAndFeel LookAndFeel { get { return PropertiesCore.LookAndFeel; } }
		public event EventHandler EditValueChanged { add { PropertiesCore.EditValueChanged += value; } remove { PropertiesCore.EditValueChanged -= value; } }
		public event ChangingEventHandler EditValueChanging { add { PropertiesCore.EditValueChanging += value; } remove { PropertiesCore.EditValueChanging -= value; } }
		[DefaultValue("")]
		public string ToolTip { get { return EditorHelper.GetToolTip(this); } set { EditorHelper.SetToolTip(this, value); } }
		public ToolTipIconType ToolTipIconType { get { return EditorHelper.GetToolTipIcon(this); } set { EditorHelper.SetToolTipIcon(this, value); } }
		public event InvalidValueExceptionEventHandler InvalidValue { add { PropertiesCore.InvalidValue += value; } remove { PropertiesCore.InvalidValue -= value; } }
		protected override void OnValidating(CancelEventArgs e) { base.OnValidating(e); EditorHelper.AfterValidating(this, PropertiesCore, e, EditValue, null); }
		public event ButtonPressedEventHandler ButtonClick { add { Properties.ButtonClick += value; } remove { Properties.ButtonClick -= value; } }
		public event CancelEventHandler QueryPopUp { add { Properties.QueryPopUp += value; } remove { Properties.QueryPopUp -= value; } }
		[Bindable(true), DefaultValue(null)]
		public virtual object EditValue {
			get { return editValue; }
			set { object v = value; EditorHelper.ChangeValue(PropertiesCore, editValue, ref v, ShowValue); }
		}
		/// <summary>The position of a value among the items (-1 when absent).</summary>
		protected virtual int IndexOfValue(object value) { return value == null ? -1 : Properties.Items.IndexOf(value); }
		protected virtual object ValueAt(int index) { return index < 0 || index >= Items.Count ? null : Items[index]; }
		void ShowValue(object value) {
			editValue = value;
			int index = IndexOfValue(value);
			syncing = true;
			try {
				if(SelectedIndex != index) SelectedIndex = index;
				if(index < 0 && DropDownStyle == ComboBoxStyle.DropDown) Text = value == null ? "" : PropertiesCore.GetDisplayText(value);
			} finally { syncing = false; }
		}
		/// <summary>-1 leaves the box with no value and no text, also when its value is none of the items.</summary>
		public override int SelectedIndex {
			get { return base.SelectedIndex; }
			set { if(value < 0 && base.SelectedIndex < 0 && !syncing) EditValue = null; else base.SelectedIndex = value; }
		}
		bool rebuilding;
		protected override void OnSelectedIndexChanged(EventArgs e) {
			if(rebuilding) return;
			if(!syncing) {
				int index = SelectedIndex;
				object old = editValue, v = ValueAt(index);
				if(PropertiesCore.ReadOnly || !EditorHelper.ChangeValue(PropertiesCore, old, ref v, ShowValue)) { ShowValue(old); return; }
				if(SelectedIndex != index) return;
			}
			base.OnSelectedIndexChanged(e);
			Properties.RaiseSelectedIndexChanged(e);
		}
		/// <summary>
		/// The chosen item's text, else the value's, whatever the items are. Set, it chooses the item
		/// of that text, or else becomes the value (a list-only box included).
		/// </summary>
		public override string Text {
			get { return SelectedIndex < 0 && editValue != null ? PropertiesCore.GetDisplayText(editValue) : base.Text; }
			set { base.Text = value; if(!syncing && SelectedIndex < 0) EditValue = value; }
		}
		/// <summary>Text typed into an editable combo box that matches no item becomes the value.</summary>
		protected override void OnTextChanged(EventArgs e) {
			if(!syncing && DropDownStyle == ComboBoxStyle.DropDown && SelectedIndex < 0 && Focused) {
				object old = editValue, v = base.Text;
				if(!EditorHelper.ChangeValue(PropertiesCore, old, ref v, x => editValue = x)) { ShowValue(old); return; }
			}
			base.OnTextChanged(e);
		}
		protected override void OnDropDown(EventArgs e) {
			CancelEventArgs q = new CancelEventArgs(PropertiesCore.ReadOnly);
			Properties.RaiseQueryPopUp(q);
			if(q.Cancel) { BeginInvoke((MethodInvoker)delegate { DroppedDown = false; }); return; }
			base.OnDropDown(e);
		}
		void OnEditorButtonClick(EditorButton button) {
			if(!Enabled) return;
			Properties.RaiseButtonClick(new ButtonPressedEventArgs(button));
		}
		public void ShowPopup() { if(!PropertiesCore.ReadOnly) DroppedDown = true; }
		/// <summary>Shows Properties.Items and the other settings, keeping the current value chosen.</summary>
		public virtual void ApplyProperties() {
			if(host == null) return;
			RepositoryItemComboBox p = Properties;
			int before = SelectedIndex;
			syncing = rebuilding = true;
			try {
				DropDownStyle = p.TextEditStyle == TextEditStyles.Standard && !(this is ImageComboBoxEdit) ? ComboBoxStyle.DropDown : ComboBoxStyle.DropDownList;
				BeginUpdate();
				Items.Clear();
				foreach(object o in p.Items) Items.Add(o);
				EndUpdate();
				if(p.DropDownRows > 0) MaxDropDownItems = p.DropDownRows;
				EditorHelper.ApplyAppearance(this, p.Appearance);
				syncing = false;
				ShowValue(editValue);
			} finally { syncing = rebuilding = false; }
			host.Update(p.ShownButtons);
			if(SelectedIndex == before) return;
			base.OnSelectedIndexChanged(EventArgs.Empty);
			Properties.RaiseSelectedIndexChanged(EventArgs.Empty);
		}
		public override string ToString() { return Text; }
	}

	/// <summary>A combo box of ImageComboBoxItems drawn with their images; EditValue is the chosen item's Value.</summary>
	public class ImageComboBoxEdit : ComboBoxEdit {
		public ImageComboBoxEdit() { DrawMode = DrawMode.OwnerDrawFixed; ItemHeight = Math.Max(ItemHeight, 17); }
		public override string EditorTypeName { get { return "ImageComboBoxEdit"; } }
		protected override RepositoryItem CreateDefaultProperties() { return new RepositoryItemImageComboBox(); }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public new RepositoryItemImageComboBox Properties { get { return (RepositoryItemImageComboBox)PropertiesCore; } }
		/// <summary>The chosen item's value (the same as EditValue).</summary>
		[Browsable(false)]
		public object Value { get { return EditValue; } set { EditValue = value; } }
		protected override int IndexOfValue(object value) {
			ImageComboBoxItemCollection items = Properties.Items;
			for(int i = 0; i < items.Count; i++) if(Equals(items[i].Value, value)) return i;
			return -1;
		}
		protected override object ValueAt(int index) { ImageComboBoxItem item = index < 0 || index >= Items.Count ? null : Items[index] as ImageComboBoxItem; return item == null ? null : item.Value; }
		protected override void OnDrawItem(DrawItemEventArgs e) {
			e.DrawBackground();
			if(e.Index >= 0 && e.Index < Items.Count) {
				ImageComboBoxItem item = Items[e.Index] as ImageComboBoxItem;
				int x = e.Bounds.X + 2;
				Image img = item == null ? null : ImageCollection.GetImageListImage(Properties.SmallImages, item.ImageIndex);
				Size sz = ImageCollection.GetImageListSize(Properties.SmallImages);
				if(img != null) e.Graphics.DrawImage(img, x, e.Bounds.Y + (e.Bounds.Height - sz.Height) / 2, sz.Width, sz.Height);
				if(!sz.IsEmpty) x += sz.Width + 3;
				TextRenderer.DrawText(e.Graphics, Convert.ToString(Items[e.Index]), e.Font, new Rectangle(x, e.Bounds.Y, e.Bounds.Right - x, e.Bounds.Height), e.ForeColor, TextFormatFlags.VerticalCenter | TextFormatFlags.Left | TextFormatFlags.EndEllipsis);
			} else if(e.Index < 0) TextRenderer.DrawText(e.Graphics, Text, e.Font, e.Bounds, e.ForeColor, TextFormatFlags.VerticalCenter | TextFormatFlags.Left | TextFormatFlags.EndEllipsis);
			e.DrawFocusRectangle();
			base.OnDrawItem(e);
		}
	}

	/// <summary>A numeric up-down editor; EditValue is its decimal Value.</summary>
	public class SpinEdit : NumericUpDown, BaseEdit, IEditorSettingsOwner {
		RepositoryItem properties;
		bool syncing;
		decimal lastValue;
		EditorButtonsHost host;
		public SpinEdit() {
			host = new EditorButtonsHost(this, b => b == Properties.Buttons[0] || b.Kind == ButtonPredefines.SpinUp || b.Kind == ButtonPredefines.SpinDown || b.Kind == ButtonPredefines.Combo, OnEditorButtonClick) { ReservedWidth = 18 };
			ApplyProperties();
		}
		public virtual string EditorTypeName { get { return "SpinEdit"; } }
		protected RepositoryItem PropertiesCore { get { return properties ?? (properties = EditorSettings.Create(this, EditorTypeName, () => new RepositoryItemSpinEdit())); } }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public RepositoryItemSpinEdit Properties { get { return (RepositoryItemSpinEdit)PropertiesCore; } }
		RepositoryItem BaseEdit.Properties { get { return PropertiesCore; } }
		[Browsable(false)]
		public UserLookAndFeel LookAndFeel { get { return PropertiesCore.LookAndFeel; } }
		public event EventHandler EditValueChanged { add { PropertiesCore.EditValueChanged += value; } remove { PropertiesCore.EditValueChanged -= value; } }
		public event ChangingEventHandler EditValueChanging { add { PropertiesCore.EditValueChanging += value; } remove { PropertiesCore.EditValueChanging -= value; } }
		protected override void OnValidating(CancelEventArgs e) { base.OnValidating(e); EditorHelper.AfterValidating(this, PropertiesCore, e, EditValue, null); }
		public event ButtonPressedEventHandler ButtonClick { add { Properties.ButtonClick += value; } remove { Properties.ButtonClick -= value; } }
		[Bindable(true)]
		public object EditValue { get { return Value; } set { SetValue(value == null || value is DBNull ? Minimum : Convert.ToDecimal(value)); } }
		void SetValue(decimal v) { syncing = true; try { Value = Math.Max(Minimum, Math.Min(Maximum, v)); } finally { syncing = false; } Commit(); }
		/// <summary>A new value passes EditValueChanging first; a cancel puts the previous one back.</summary>
		void Commit() {
			if(Value == lastValue) return;
			object v = Value;
			if(!EditorHelper.ChangeValue(PropertiesCore, lastValue, ref v, x => { })) { syncing = true; Value = lastValue; syncing = false; return; }
			decimal nv = v == null ? Minimum : Convert.ToDecimal(v);
			lastValue = Math.Max(Minimum, Math.Min(Maximum, nv));
			if(Value != lastValue) { syncing = true; Value = lastValue; syncing = false; }
		}
		protected override void OnValueChanged(EventArgs e) {
			if(!syncing) { Commit(); }
			base.OnValueChanged(e);
		}
		/// <summary>
		/// Mono's box waits for the text it writes to come back as a change; the same text does not,
		/// and the next typed one would then only end the wait and be lost.
		/// </summary>
		protected override void UpdateEditText() { string shown = Text; base.UpdateEditText(); if(Text == shown) ChangingText = false; }
		public override void UpButton() { if(!PropertiesCore.ReadOnly) base.UpButton(); }
		public override void DownButton() { if(!PropertiesCore.ReadOnly) base.DownButton(); }
		void OnEditorButtonClick(EditorButton button) {
			if(!Enabled) return;
			Properties.RaiseButtonClick(new ButtonPressedEventArgs(button));
		}
		/// <summary>Equal MinValue and MaxValue leave the range open.</summary>
		public void ApplyProperties() {
			if(host == null) return;
			RepositoryItemSpinEdit p = Properties;
			syncing = true;
			try {
				if(p.MinValue == p.MaxValue) { Minimum = -1000000000m; Maximum = 1000000000m; }
				else { Minimum = p.MinValue; Maximum = Math.Max(p.MinValue, p.MaxValue); }
				Increment = p.Increment;
				int places = 0;
				string mask = p.Mask.EditMask ?? "";
				if(p.IsFloatValue) places = mask.Length > 1 && (mask[0] == 'N' || mask[0] == 'n' || mask[0] == 'F' || mask[0] == 'f') && int.TryParse(mask.Substring(1), out places) ? places : 2;
				DecimalPlaces = places;
				ReadOnly = p.ReadOnly;
				TextAlign = p.Appearance.Options.UseTextOptions ? EditorHelper.ToHorizontal(p.Appearance.TextOptions.HAlignment, HorizontalAlignment.Left) : HorizontalAlignment.Left;
				EditorHelper.ApplyAppearance(this, p.Appearance);
			} finally { syncing = false; }
			lastValue = Value;
			host.Update(p.ShownButtons);
		}
	}

	/// <summary>A date picker. EditValue is a DateTime, or null (or DateTime.MinValue), which shows an empty box.</summary>
	public class DateEdit : DateTimePicker, BaseEdit, IEditorSettingsOwner {
		RepositoryItem properties;
		object editValue;
		bool syncing;
		EditorButtonsHost host;
		public DateEdit() {
			Format = DateTimePickerFormat.Custom;
			host = new EditorButtonsHost(this, b => b.Kind == ButtonPredefines.Combo || b.Kind == ButtonPredefines.DropDown || b.Kind == ButtonPredefines.Down, OnEditorButtonClick) { ReservedWidth = SystemInformation.VerticalScrollBarWidth + 2 };
			ApplyProperties();
			FitCalendarFont();
			MonthCalendar calendar = typeof(DateTimePicker).GetField("month_calendar", BindingFlags.Instance | BindingFlags.NonPublic)?.GetValue(this) as MonthCalendar;
			if(calendar != null) calendar.DateSelected += delegate { OnCloseUp(EventArgs.Empty); };
		}
		/// <summary>
		/// Mono's drop-down calendar draws a day only if its line fits the day's cell, which is as
		/// tall as the font's Height: the calendar takes the largest size, from the editor's down, that fits.
		/// </summary>
		void FitCalendarFont() {
			using(Bitmap b = new Bitmap(1, 1)) using(Graphics g = Graphics.FromImage(b)) using(StringFormat f = new StringFormat(StringFormat.GenericTypographic)) {
				f.FormatFlags |= StringFormatFlags.MeasureTrailingSpaces | StringFormatFlags.NoWrap;
				for(float size = Font.SizeInPoints; size > 1; size -= 0.25f) {
					Font c = new Font(Font.FontFamily, size, Font.Style);
					if(g.MeasureString("30", c, PointF.Empty, f).Height <= c.Height) { CalendarFont = c; return; }
					c.Dispose();
				}
			}
		}
		protected override void OnFontChanged(EventArgs e) { base.OnFontChanged(e); FitCalendarFont(); }
		string indent = "";
		/// <summary>
		/// Mono's picker draws its text from its left edge: the pattern shown starts with spaces (one
		/// quoted part) as wide as the left buttons.
		/// </summary>
		internal void MoveTextPast(int left) {
			string spaces = "";
			using(Bitmap b = new Bitmap(1, 1)) using(Graphics g = Graphics.FromImage(b)) using(StringFormat f = new StringFormat(StringFormat.GenericTypographic) { FormatFlags = StringFormatFlags.MeasureTrailingSpaces })
				while(spaces.Length < left && g.MeasureString(spaces, Font, PointF.Empty, f).Width < left) spaces += " ";
			if(spaces.Length > 0) spaces = "'" + spaces + "'";
			if(spaces != indent) { indent = spaces; ShowValue(editValue); }
		}
		public virtual string EditorTypeName { get { return "DateEdit"; } }
		protected RepositoryItem PropertiesCore { get { return properties ?? (properties = EditorSettings.Create(this, EditorTypeName, CreateDefaultProperties)); } }
		protected virtual RepositoryItem CreateDefaultProperties() { return new RepositoryItemDateEdit(); }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public RepositoryItemDateEdit Properties { get { return (RepositoryItemDateEdit)PropertiesCore; } }
		RepositoryItem BaseEdit.Properties { get { return PropertiesCore; } }
		[Browsable(false)]
		public UserLookAndFeel LookAndFeel { get { return PropertiesCore.LookAndFeel; } }
		public event EventHandler EditValueChanged { add { PropertiesCore.EditValueChanged += value; } remove { PropertiesCore.EditValueChanged -= value; } }
		public event ChangingEventHandler EditValueChanging { add { PropertiesCore.EditValueChanging += value; } remove { PropertiesCore.EditValueChanging -= value; } }
		[DefaultValue("")]
		public string ToolTip { get { return EditorHelper.GetToolTip(this); } set { EditorHelper.SetToolTip(this, value); } }
		public ToolTipIconType ToolTipIconType { get { return EditorHelper.GetToolTipIcon(this); } set { EditorHelper.SetToolTipIcon(this, value); } }
		public event InvalidValueExceptionEventHandler InvalidValue { add { PropertiesCore.InvalidValue += value; } remove { PropertiesCore.InvalidValue -= value; } }
		protected override void OnValidating(CancelEventArgs e) { base.OnValidating(e); EditorHelper.AfterValidating(this, PropertiesCore, e, EditValue, null); }
		public event ButtonPressedEventHandler ButtonClick { add { ButtonProperties.ButtonClick += value; } remove { ButtonProperties.ButtonClick -= value; } }
		// A TimeEdit's settings are a spin editor's, not a date editor's: ButtonClick reaches whichever the settings are.
		RepositoryItemButtonEdit ButtonProperties { get { return (RepositoryItemButtonEdit)PropertiesCore; } }
		[Bindable(true), DefaultValue(null)]
		public virtual object EditValue {
			get { return editValue; }
			set { object v = value is DBNull ? null : value; EditorHelper.ChangeValue(PropertiesCore, editValue, ref v, ShowValue); }
		}
		/// <summary>The chosen date; DateTime.MinValue when the editor is empty.</summary>
		[Browsable(false)]
		public DateTime DateTime { get { return editValue is DateTime ? (DateTime)editValue : DateTime.MinValue; } set { EditValue = value; } }
		protected virtual string DisplayPattern {
			get {
				RepositoryItemDateEdit p = PropertiesCore as RepositoryItemDateEdit;
				string f = p == null ? null : EditorHelper.DatePattern(p.DisplayFormat.FormatString);
				if(f == null && p != null && p.Mask.MaskType == Mask.MaskType.DateTime) f = EditorHelper.DatePattern(p.Mask.EditMask);
				return f ?? System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern;
			}
		}
		void ShowValue(object value) {
			editValue = value;
			syncing = true;
			try {
				if(value is DateTime && (DateTime)value != DateTime.MinValue) {
					DateTime d = (DateTime)value;
					if(d < MinDate) d = MinDate; if(d > MaxDate) d = MaxDate;
					Value = d;
					CustomFormat = indent + DisplayPattern;
				} else { Value = DateTime.Today; CustomFormat = " "; } // an empty editor's drop-down opens on today
			} finally { syncing = false; }
			Invalidate(); // Mono's picker redraws on a new date, not on a new format
		}
		protected override void OnValueChanged(EventArgs e) {
			if(!syncing) {
				object old = editValue, v = Value;
				if(PropertiesCore.ReadOnly || !EditorHelper.ChangeValue(PropertiesCore, old, ref v, ShowValue)) { ShowValue(old); return; }
			}
			base.OnValueChanged(e);
		}
		/// <summary>
		/// Mono's picker changes a part of the date (by arrow keys or digits) only once one is chosen,
		/// which only a click did: entering the editor chooses the first part, as the arrow key Right
		/// does, so the keys work when it is reached from the keyboard (a click still chooses its own).
		/// </summary>
		protected override void OnEnter(EventArgs e) {
			base.OnEnter(e);
			if(CustomFormat != " ") base.OnKeyDown(new KeyEventArgs(Keys.Right));
		}
		/// <summary>
		/// A click focuses the editor: Mono leaves that to a container, which a drop-down's content
		/// (the Task Editor's reminder time) lacks, so its keys went elsewhere.
		/// </summary>
		protected override void OnMouseDown(MouseEventArgs e) { Focus(); base.OnMouseDown(e); }
		/// <summary>
		/// Delete clears the value when null input is allowed. Ctrl+A chooses the first part, so a
		/// whole date or time typed then fills it from the start.
		/// </summary>
		protected override void OnKeyDown(KeyEventArgs e) {
			if((e.KeyCode == Keys.Delete || e.KeyCode == Keys.Back) && ((RepositoryItemTextEdit)PropertiesCore).AllowNullInput && !PropertiesCore.ReadOnly) { EditValue = null; e.Handled = true; return; }
			if(e.KeyData == (Keys.Control | Keys.A)) { typeof(DateTimePicker).GetMethod("SelectPart", BindingFlags.Instance | BindingFlags.NonPublic)?.Invoke(this, new object[] { -1 }); base.OnKeyDown(new KeyEventArgs(Keys.Right)); e.Handled = true; return; }
			base.OnKeyDown(e);
		}
		/// <summary>A separator typed (19:05) goes on to the next part, as Right does.</summary>
		protected override void OnKeyPress(KeyPressEventArgs e) {
			if(char.IsPunctuation(e.KeyChar) || e.KeyChar == ' ') base.OnKeyDown(new KeyEventArgs(Keys.Right));
			base.OnKeyPress(e);
		}
		/// <summary>
		/// An empty editor takes the day picked even when it equals the hidden value. Mono's picker
		/// raises no CloseUp: its calendar's DateSelected (a day clicked) does here.
		/// </summary>
		protected override void OnCloseUp(EventArgs e) {
			base.OnCloseUp(e);
			if((editValue == null || Equals(editValue, DateTime.MinValue)) && !PropertiesCore.ReadOnly) { object v = Value; EditorHelper.ChangeValue(PropertiesCore, editValue, ref v, ShowValue); }
		}
		void OnEditorButtonClick(EditorButton button) {
			if(!Enabled) return;
			ButtonProperties.RaiseButtonClick(new ButtonPressedEventArgs(button));
		}
		public virtual void ApplyProperties() {
			if(host == null) return;
			RepositoryItemDateEdit p = PropertiesCore as RepositoryItemDateEdit;
			if(p != null) {
				syncing = true;
				try { MinDate = p.MinValue < DateTimePicker.MinimumDateTime ? DateTimePicker.MinimumDateTime : p.MinValue; MaxDate = p.MaxValue > DateTimePicker.MaximumDateTime ? DateTimePicker.MaximumDateTime : p.MaxValue; } finally { syncing = false; }
				host.Update(p.ShownButtons);
			}
			EditorHelper.ApplyAppearance(this, PropertiesCore.Appearance);
			ShowValue(editValue);
		}
	}

	/// <summary>A time editor: a date picker showing the time with up-down buttons.</summary>
	public class TimeEdit : DateEdit {
		public TimeEdit() { ShowUpDown = true; EditValue = DateTime.Today; }
		public override string EditorTypeName { get { return "TimeEdit"; } }
		protected override RepositoryItem CreateDefaultProperties() { return new RepositoryItemTimeEdit(); }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public new RepositoryItemTimeEdit Properties { get { return (RepositoryItemTimeEdit)PropertiesCore; } }
		public DateTime Time { get { return DateTime; } set { DateTime = value; } }
		protected override string DisplayPattern {
			get {
				RepositoryItemTimeEdit p = PropertiesCore as RepositoryItemTimeEdit;
				string f = p == null ? null : EditorHelper.DatePattern(p.Mask.EditMask) ?? EditorHelper.DatePattern(p.DisplayFormat.FormatString);
				return f ?? System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortTimePattern;
			}
		}
		public override void ApplyProperties() { EditorHelper.ApplyAppearance(this, PropertiesCore.Appearance); EditValue = EditValue; }
	}

	/// <summary>
	/// A check box. Caption is its text; check editors with the same RadioGroupIndex (0 or more) in
	/// one container act as radio buttons of one group.
	/// </summary>
	public class CheckEdit : CheckBox, BaseEdit, IEditorSettingsOwner {
		RepositoryItem properties;
		bool lastChecked;
		public CheckEdit() { ApplyProperties(); }
		public virtual string EditorTypeName { get { return "CheckEdit"; } }
		protected RepositoryItem PropertiesCore { get { return properties ?? (properties = EditorSettings.Create(this, EditorTypeName, () => new RepositoryItemCheckEdit())); } }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public RepositoryItemCheckEdit Properties { get { return (RepositoryItemCheckEdit)PropertiesCore; } }
		RepositoryItem BaseEdit.Properties { get { return PropertiesCore; } }
		[Browsable(false)]
		public UserLookAndFeel LookAndFeel { get { return PropertiesCore.LookAndFeel; } }
		public event EventHandler EditValueChanged { add { PropertiesCore.EditValueChanged += value; } remove { PropertiesCore.EditValueChanged -= value; } }
		public event ChangingEventHandler EditValueChanging { add { PropertiesCore.EditValueChanging += value; } remove { PropertiesCore.EditValueChanging -= value; } }
		public ToolTipIconType ToolTipIconType { get { return EditorHelper.GetToolTipIcon(this); } set { EditorHelper.SetToolTipIcon(this, value); } }
		protected override void OnValidating(CancelEventArgs e) { base.OnValidating(e); EditorHelper.AfterValidating(this, PropertiesCore, e, EditValue, null); }
		[Bindable(true)]
		public object EditValue {
			get { return Checked ? Properties.ValueChecked : Properties.ValueUnchecked; }
			set {
				Checked = Equals(value, Properties.ValueChecked) || (value is bool && (bool)value);
			}
		}
		bool InRadioGroup { get { return Properties.RadioGroupIndex >= 0; } }
		/// <summary>A click asks EditValueChanging first; a checked radio-group member stays checked.</summary>
		protected override void OnClick(EventArgs e) {
			if(!PropertiesCore.ReadOnly && !(InRadioGroup && Checked)) {
				bool next = !Checked;
				ChangingEventArgs c = new ChangingEventArgs(EditValue, next ? Properties.ValueChecked : Properties.ValueUnchecked);
				PropertiesCore.RaiseEditValueChanging(c);
				if(!c.Cancel) { Checked = next; }
			}
			base.OnClick(e);
		}
		protected override void OnCheckedChanged(EventArgs e) {
			if(Checked && InRadioGroup && Parent != null)
				foreach(Control c in Parent.Controls) {
					CheckEdit other = c as CheckEdit;
					if(other != null && other != this && other.Properties.RadioGroupIndex == Properties.RadioGroupIndex) other.Checked = false;
				}
			ShowPicture();
			base.OnCheckedChanged(e);
			if(Checked != lastChecked) { lastChecked = Checked; PropertiesCore.RaiseEditValueChanged(EventArgs.Empty); }
		}
		void ShowPicture() {
			RepositoryItemCheckEdit p = Properties;
			Image img = p.CheckStyle == CheckStyles.UserDefined ? (Checked ? p.PictureChecked : p.PictureUnchecked) : null;
			if(img != null) { Appearance = System.Windows.Forms.Appearance.Button; FlatStyle = FlatStyle.Flat; FlatAppearance.BorderSize = 0; Image = img; }
			else if(Image != null) { Image = null; Appearance = System.Windows.Forms.Appearance.Normal; FlatStyle = FlatStyle.Standard; }
		}
		public void ApplyProperties() {
			RepositoryItemCheckEdit p = Properties;
			AutoCheck = false;
			Text = p.Caption;
			Enabled = Enabled;
			EditorHelper.ApplyAppearance(this, p.Appearance);
			ShowPicture();
		}
		public override string Text { get { return base.Text; } set { base.Text = value; if(Properties.Caption != (value ?? "")) Properties.Caption = value; } }
		[DefaultValue("")]
		public string ToolTip { get { return EditorHelper.GetToolTip(this); } set { EditorHelper.SetToolTip(this, value); } }
	}

	/// <summary>A set of radio buttons built from Properties.Items; EditValue is the chosen item's Value.</summary>
	public class RadioGroup : Panel, BaseEdit, IEditorSettingsOwner {
		RepositoryItem properties;
		int selectedIndex = -1;
		object pendingValue;
		bool syncing;
		public RadioGroup() { BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D; ApplyProperties(); }
		public virtual string EditorTypeName { get { return "RadioGroup"; } }
		protected RepositoryItem PropertiesCore { get { return properties ?? (properties = EditorSettings.Create(this, EditorTypeName, () => new RepositoryItemRadioGroup())); } }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public RepositoryItemRadioGroup Properties { get { return (RepositoryItemRadioGroup)PropertiesCore; } }
		RepositoryItem BaseEdit.Properties { get { return PropertiesCore; } }
		[Browsable(false)]
		public UserLookAndFeel LookAndFeel { get { return PropertiesCore.LookAndFeel; } }
		public event EventHandler EditValueChanged { add { PropertiesCore.EditValueChanged += value; } remove { PropertiesCore.EditValueChanged -= value; } }
		public event ChangingEventHandler EditValueChanging { add { PropertiesCore.EditValueChanging += value; } remove { PropertiesCore.EditValueChanging -= value; } }
		protected override void OnValidating(CancelEventArgs e) { base.OnValidating(e); EditorHelper.AfterValidating(this, PropertiesCore, e, EditValue, null); }
		public event EventHandler SelectedIndexChanged { add { Properties.SelectedIndexChanged += value; } remove { Properties.SelectedIndexChanged -= value; } }
		[Bindable(true)]
		public object EditValue {
			get { return selectedIndex >= 0 && selectedIndex < Properties.Items.Count ? Properties.Items[selectedIndex].Value : null; }
			set { SelectedIndex = Properties.Items.GetItemIndexByValue(value); pendingValue = selectedIndex < 0 ? value : null; }
		}
		[Browsable(false)]
		public int SelectedIndex {
			get { return selectedIndex; }
			set {
				if(value < -1 || value >= Properties.Items.Count || value == selectedIndex) return;
				object old = EditValue, v = value < 0 ? null : Properties.Items[value].Value;
				ChangingEventArgs c = new ChangingEventArgs(old, v);
				PropertiesCore.RaiseEditValueChanging(c);
				if(c.Cancel) { ShowSelection(); return; }
				selectedIndex = Equals(c.NewValue, v) ? value : Properties.Items.GetItemIndexByValue(c.NewValue);
				ShowSelection();
				PropertiesCore.RaiseEditValueChanged(EventArgs.Empty);
				Properties.RaiseSelectedIndexChanged(EventArgs.Empty);
			}
		}
		void ShowSelection() {
			syncing = true;
			try { for(int i = 0; i < Controls.Count; i++) ((RadioButton)Controls[i]).Checked = i == selectedIndex; } finally { syncing = false; }
		}
		/// <summary>Lays the items out in Properties.Columns columns (one row of all items when 0 and the box is wide).</summary>
		protected override void OnLayout(LayoutEventArgs e) {
			base.OnLayout(e);
			int n = Controls.Count;
			if(n == 0) return;
			int cols = Properties.Columns > 0 ? Properties.Columns : (ClientSize.Width > ClientSize.Height * 3 ? n : 1);
			int rows = (n + cols - 1) / cols;
			int w = ClientSize.Width / cols, h = Math.Max(1, ClientSize.Height / rows);
			for(int i = 0; i < n; i++) Controls[i].SetBounds((i % cols) * w + 4, (i / cols) * h, w - 4, h);
		}
		public void ApplyProperties() {
			SuspendLayout();
			while(Controls.Count > 0) Controls[0].Dispose();
			for(int i = 0; i < Properties.Items.Count; i++) {
				RadioGroupItem item = Properties.Items[i];
				RadioButton rb = new RadioButton { Text = item.Description, Enabled = item.Enabled, Tag = i, AutoCheck = false };
				int index = i;
				rb.Click += delegate { if(!PropertiesCore.ReadOnly) SelectedIndex = index; };
				Controls.Add(rb);
			}
			if(selectedIndex >= Properties.Items.Count) selectedIndex = -1;
			// A value set before its item was there (designer code sets EditValue first) is chosen once it is.
			if(selectedIndex < 0) selectedIndex = Properties.Items.GetItemIndexByValue(pendingValue);
			EditorHelper.ApplyAppearance(this, PropertiesCore.Appearance);
			ShowSelection();
			ResumeLayout(true);
		}
	}

	/// <summary>A progress bar; Position is its value.</summary>
	public class ProgressBarControl : ProgressBar, IEditorSettingsOwner {
		RepositoryItem properties;
		public ProgressBarControl() { ApplyProperties(); }
		public virtual string EditorTypeName { get { return "ProgressBarControl"; } }
		protected RepositoryItem PropertiesCore { get { return properties ?? (properties = EditorSettings.Create(this, EditorTypeName, () => new RepositoryItemProgressBar())); } }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public RepositoryItemProgressBar Properties { get { return (RepositoryItemProgressBar)PropertiesCore; } }
		[Browsable(false)]
		public UserLookAndFeel LookAndFeel { get { return PropertiesCore.LookAndFeel; } }
		public int Position { get { return Value; } set { Value = Math.Max(Minimum, Math.Min(Maximum, value)); } }
		public object EditValue { get { return Position; } set { Position = value == null ? Minimum : Convert.ToInt32(value); } }
		public void ApplyProperties() {
			RepositoryItemProgressBar p = Properties;
			Minimum = p.Minimum; Maximum = Math.Max(p.Minimum, p.Maximum); Step = p.Step;
			Style = p.ProgressViewStyle == ProgressViewStyle.Broken ? ProgressBarStyle.Blocks : ProgressBarStyle.Continuous;
		}
	}
}
