// Stand-in for the DevExpress editors library: the editors' settings objects ("repository items"),
// their collections and the registry that pairs an editor with its settings type
// (DevExpress.XtraEditors.Repository, DevExpress.XtraEditors.Registrator).
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.LookAndFeel;
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Mask;
using DevExpress.XtraEditors.Registrator;

namespace DevExpress.XtraEditors.Registrator {
	/// <summary>Pairs an editor's type name with the editor class and its settings class.</summary>
	public class EditorClassInfo {
		/// <summary>
		/// Only the name and the two types are taken here, whereas the DevExpress EditorClassInfo
		/// constructor also takes the view-info type, the painter and whether the editor shows at
		/// design time.
		/// </summary>
		public EditorClassInfo(string name, Type editorType, Type propertiesType) { Name = name; EditorType = editorType; PropertiesType = propertiesType; }
		public string Name { get; private set; }
		public Type EditorType { get; private set; }
		public Type PropertiesType { get; private set; }
		public RepositoryItemBase CreateRepositoryItem() { return (RepositoryItemBase)Activator.CreateInstance(PropertiesType); }
		public Control CreateEditor() { return (Control)Activator.CreateInstance(EditorType); }
	}
	public class EditorClassInfoCollection : CollectionBase {
		public EditorClassInfo this[int index] { get { return (EditorClassInfo)List[index]; } }
		public EditorClassInfo this[string name] { get { foreach(EditorClassInfo i in List) if(i.Name == name) return i; return null; } }
		public int Add(EditorClassInfo info) { EditorClassInfo old = this[info.Name]; if(old != null) List.Remove(old); return List.Add(info); }
		public EditorClassInfo FindByPropertiesType(Type t) { foreach(EditorClassInfo i in List) if(i.PropertiesType == t) return i; return null; }
	}
	/// <summary>The registry of editors; editors that derive from the stock ones register here.</summary>
	public class EditorRegistrationInfo {
		static readonly EditorRegistrationInfo defaultInfo = new EditorRegistrationInfo();
		public static EditorRegistrationInfo Default { get { return defaultInfo; } }
		public EditorClassInfoCollection Editors { get; } = new EditorClassInfoCollection();
	}
	/// <summary>The repository of stand-alone settings objects, not tied to one editor.</summary>
	public class RepositoryItemBase : Component {
	}
}

namespace DevExpress.XtraEditors {
	/// <summary>
	/// What every editor offers. Each editor derives from its own Windows Forms control, so this is an
	/// interface: EditValue, Text, the settings object and the change events.
	/// </summary>
	public interface BaseEdit {
		/// <summary>
		/// In DevExpress, BaseEdit is an abstract class derived from Control. As an interface here
		/// it offers only these members, so code that needs Control members must cast the editor.
		/// </summary>
		object EditValue { get; set; }
		string Text { get; set; }
		Repository.RepositoryItem Properties { get; }
		string EditorTypeName { get; }
		event EventHandler EditValueChanged;
		event ChangingEventHandler EditValueChanging;
	}
}

namespace DevExpress.XtraEditors.Repository {
	/// <summary>
	/// The settings of an editor. The editor created for it follows its changes; the editor's own
	/// events are stored here, so an editor made by CreateEditor from a column's settings raises the
	/// handlers attached to those settings.
	/// </summary>
	[ToolboxItem(false), DesignTimeVisible(false)]
	public class RepositoryItem : RepositoryItemBase, ISupportInitialize {
		int lockUpdate;
		readonly EventHandlerList events = new EventHandlerList();
		static readonly object editValueChanged = new object(), editValueChanging = new object(), invalidValue = new object();
		public RepositoryItem() {
			Appearance = new AppearanceObject();
			LookAndFeel = new UserLookAndFeel(this);
			DisplayFormat = new FormatInfo(); EditFormat = new FormatInfo();
			AutoHeight = true; AllowFocused = true; NullText = ""; AccessibleName = ""; AccessibleDescription = "";
			Appearance.Changed += delegate { OnPropertiesChanged(); };
			LookAndFeel.StyleChanged += delegate { OnPropertiesChanged(); };
		}
		/// <summary>The editor these settings belong to, or null for stand-alone settings.</summary>
		[Browsable(false)]
		public Control OwnerEdit { get; protected internal set; }
		public string Name { get; set; }
		public object Tag { get; set; }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public AppearanceObject Appearance { get; private set; }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public UserLookAndFeel LookAndFeel { get; private set; }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public FormatInfo DisplayFormat { get; private set; }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public FormatInfo EditFormat { get; private set; }
		bool readOnly, autoHeight;
		BorderStyles borderStyle;
		public bool ReadOnly { get { return readOnly; } set { if(readOnly == value) return; readOnly = value; OnPropertiesChanged(); } }
		public bool AutoHeight { get { return autoHeight; } set { autoHeight = value; OnPropertiesChanged(); } }
		public BorderStyles BorderStyle { get { return borderStyle; } set { borderStyle = value; OnPropertiesChanged(); } }
		public bool AllowFocused { get; set; }
		public string NullText { get; set; }
		public string AccessibleName { get; set; }
		public string AccessibleDescription { get; set; }
		public virtual string EditorTypeName {
			get {
				EditorClassInfo info = EditorRegistrationInfo.Default.Editors.FindByPropertiesType(GetType());
				if(info != null) return info.Name;
				string n = GetType().Name;
				return n.StartsWith("RepositoryItem") ? n.Substring("RepositoryItem".Length) + (n == "RepositoryItemComboBox" ? "Edit" : "") : n;
			}
		}
		protected EventHandlerList EventsList { get { return events; } }

		public event EventHandler EditValueChanged { add { events.AddHandler(editValueChanged, value); } remove { events.RemoveHandler(editValueChanged, value); } }
		public event ChangingEventHandler EditValueChanging { add { events.AddHandler(editValueChanging, value); } remove { events.RemoveHandler(editValueChanging, value); } }
		public event InvalidValueExceptionEventHandler InvalidValue { add { events.AddHandler(invalidValue, value); } remove { events.RemoveHandler(invalidValue, value); } }

		/// <summary>Calls the handlers stored under the key (called directly, so their exceptions pass unchanged).</summary>
		protected internal void RaiseEvent(object key, object sender, EventArgs e) {
			Delegate d = events[key];
			if(d == null) return;
			if(d is EventHandler) ((EventHandler)d)(sender, e);
			else if(d is ChangingEventHandler) ((ChangingEventHandler)d)(sender, (ChangingEventArgs)e);
			else if(d is ButtonPressedEventHandler) ((ButtonPressedEventHandler)d)(sender, (ButtonPressedEventArgs)e);
			else if(d is CancelEventHandler) ((CancelEventHandler)d)(sender, (CancelEventArgs)e);
			else if(d is InvalidValueExceptionEventHandler) ((InvalidValueExceptionEventHandler)d)(sender, (InvalidValueExceptionEventArgs)e);
			else d.DynamicInvoke(sender, e);
		}
		protected internal virtual void RaiseEditValueChanged(EventArgs e) { RaiseEvent(editValueChanged, OwnerEdit ?? (object)this, e); }
		protected internal virtual void RaiseEditValueChanging(ChangingEventArgs e) { RaiseEvent(editValueChanging, OwnerEdit ?? (object)this, e); }
		protected internal virtual void RaiseInvalidValue(InvalidValueExceptionEventArgs e) { RaiseEvent(invalidValue, OwnerEdit ?? (object)this, e); }

		public virtual void BeginUpdate() { lockUpdate++; }
		public virtual void EndUpdate() { if(--lockUpdate == 0) OnPropertiesChanged(); }
		/// <summary>Designer code brackets the settings with these; changes are shown once at the end.</summary>
		public virtual void BeginInit() { BeginUpdate(); }
		public virtual void EndInit() { EndUpdate(); }
		/// <summary>Tells the editor to show the new settings.</summary>
		protected internal virtual void OnPropertiesChanged() {
			if(lockUpdate > 0) return;
			IEditorSettingsOwner owner = OwnerEdit as IEditorSettingsOwner;
			if(owner != null) owner.ApplyProperties();
		}

		/// <summary>The text shown for a value: NullText, or the value through DisplayFormat.</summary>
		public virtual string GetDisplayText(object editValue) { return GetDisplayText(DisplayFormat, editValue); }
		public virtual string GetDisplayText(FormatInfo format, object editValue) {
			return editValue == null || editValue is DBNull ? NullText : format.GetDisplayText(editValue);
		}
		/// <summary>Copies the settings and the event handlers of another settings object.</summary>
		public virtual void Assign(RepositoryItem item) {
			if(item == null) return;
			BeginUpdate();
			try {
				Appearance.Assign(item.Appearance);
				LookAndFeel.Assign(item.LookAndFeel); DisplayFormat.Assign(item.DisplayFormat); EditFormat.Assign(item.EditFormat);
				ReadOnly = item.ReadOnly; AutoHeight = item.AutoHeight; BorderStyle = item.BorderStyle; AllowFocused = item.AllowFocused;
				NullText = item.NullText; Name = item.Name; Tag = item.Tag; AccessibleName = item.AccessibleName; AccessibleDescription = item.AccessibleDescription;
				events.AddHandlers(item.events);
			} finally { EndUpdate(); }
		}
		/// <summary>A new editor of this kind carrying a copy of these settings.</summary>
		public virtual BaseEdit CreateEditor() {
			EditorClassInfo info = EditorRegistrationInfo.Default.Editors[EditorTypeName];
			Control c = info != null ? info.CreateEditor() : CreateDefaultEditor();
			BaseEdit edit = c as BaseEdit;
			if(edit != null) edit.Properties.Assign(this);
			return edit;
		}
		protected virtual Control CreateDefaultEditor() { return new TextEdit(); }
	}

	/// <summary>Implemented by editors so their settings can push changes to them.</summary>
	public interface IEditorSettingsOwner {
		void ApplyProperties();
	}

	public class RepositoryItemTextEdit : RepositoryItem {
		int maxLength;
		char passwordChar;
		CharacterCasing characterCasing;
		public RepositoryItemTextEdit() { Mask = new MaskProperties(); }
		public int MaxLength { get { return maxLength; } set { maxLength = value; OnPropertiesChanged(); } }
		public char PasswordChar { get { return passwordChar; } set { passwordChar = value; OnPropertiesChanged(); } }
		public CharacterCasing CharacterCasing { get { return characterCasing; } set { characterCasing = value; OnPropertiesChanged(); } }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public MaskProperties Mask { get; private set; }
		public bool AllowNullInput { get; set; } = true;
		public bool HideSelection { get; set; } = true;
		protected override Control CreateDefaultEditor() { return new TextEdit(); }
		public override void Assign(RepositoryItem item) {
			base.Assign(item);
			RepositoryItemTextEdit s = item as RepositoryItemTextEdit;
			if(s == null) return;
			maxLength = s.maxLength; passwordChar = s.passwordChar; characterCasing = s.characterCasing; Mask.Assign(s.Mask); AllowNullInput = s.AllowNullInput; HideSelection = s.HideSelection;
		}
	}

	public class RepositoryItemMemoEdit : RepositoryItemTextEdit {
		ScrollBars scrollBars = ScrollBars.Vertical;
		bool wordWrap = true;
		public ScrollBars ScrollBars { get { return scrollBars; } set { scrollBars = value; OnPropertiesChanged(); } }
		public bool WordWrap { get { return wordWrap; } set { wordWrap = value; OnPropertiesChanged(); } }
		public bool AcceptsReturn { get; set; } = true;
		protected override Control CreateDefaultEditor() { return new MemoEdit(); }
		public override void Assign(RepositoryItem item) {
			base.Assign(item);
			RepositoryItemMemoEdit s = item as RepositoryItemMemoEdit;
			if(s != null) { scrollBars = s.scrollBars; wordWrap = s.wordWrap; AcceptsReturn = s.AcceptsReturn; }
		}
	}

	/// <summary>A text editor with buttons; ButtonClick is raised when one is clicked.</summary>
	public class RepositoryItemButtonEdit : RepositoryItemTextEdit {
		static readonly object buttonClick = new object();
		TextEditStyles textEditStyle;
		public RepositoryItemButtonEdit() {
			Buttons = new EditorButtonCollection();
			Buttons.Changed += delegate { OnPropertiesChanged(); };
		}
		/// <summary>The button an editor of this kind shows while Buttons is empty (designer code adds its own).</summary>
		protected virtual EditorButton CreateDefaultButton() { return new EditorButton(ButtonPredefines.Ellipsis); }
		/// <summary>The buttons to show: Buttons, or the default button when there are none.</summary>
		protected internal EditorButtonCollection ShownButtons {
			get {
				if(Buttons.Count > 0) return Buttons;
				EditorButtonCollection c = new EditorButtonCollection();
				EditorButton b = CreateDefaultButton();
				if(b != null) c.Add(b);
				return c;
			}
		}
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public EditorButtonCollection Buttons { get; private set; }
		public TextEditStyles TextEditStyle { get { return textEditStyle; } set { textEditStyle = value; OnPropertiesChanged(); } }
		public event ButtonPressedEventHandler ButtonClick { add { EventsList.AddHandler(buttonClick, value); } remove { EventsList.RemoveHandler(buttonClick, value); } }
		protected internal void RaiseButtonClick(ButtonPressedEventArgs e) { RaiseEvent(buttonClick, OwnerEdit ?? (object)this, e); }
		protected override Control CreateDefaultEditor() { return new ButtonEdit(); }
		public override void Assign(RepositoryItem item) {
			base.Assign(item);
			RepositoryItemButtonEdit s = item as RepositoryItemButtonEdit;
			if(s != null) { Buttons.Assign(s.Buttons); textEditStyle = s.textEditStyle; }
		}
	}

	/// <summary>Settings of editors with a drop-down part.</summary>
	public class RepositoryItemPopupBase : RepositoryItemButtonEdit {
		static readonly object queryPopUp = new object();
		protected override EditorButton CreateDefaultButton() { return new EditorButton(ButtonPredefines.Combo); }
		public bool ShowPopupCloseButton { get; set; } = true;
		public bool PopupSizeable { get; set; } = true;
		public event CancelEventHandler QueryPopUp { add { EventsList.AddHandler(queryPopUp, value); } remove { EventsList.RemoveHandler(queryPopUp, value); } }
		protected internal void RaiseQueryPopUp(CancelEventArgs e) { RaiseEvent(queryPopUp, OwnerEdit ?? (object)this, e); }
		public override void Assign(RepositoryItem item) {
			base.Assign(item);
			RepositoryItemPopupBase s = item as RepositoryItemPopupBase;
			if(s != null) { ShowPopupCloseButton = s.ShowPopupCloseButton; PopupSizeable = s.PopupSizeable; }
		}
	}

	public class RepositoryItemComboBox : RepositoryItemPopupBase {
		static readonly object selectedIndexChanged = new object();
		int dropDownRows = 7;
		bool sorted;
		public RepositoryItemComboBox() { Items = CreateItemCollection(); Items.CollectionChanged += delegate { OnPropertiesChanged(); }; }
		protected virtual ComboBoxItemCollection CreateItemCollection() { return new ComboBoxItemCollection(); }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public ComboBoxItemCollection Items { get; private set; }
		public int DropDownRows { get { return dropDownRows; } set { dropDownRows = value; OnPropertiesChanged(); } }
		public bool Sorted { get { return sorted; } set { sorted = value; OnPropertiesChanged(); } }
		public event EventHandler SelectedIndexChanged { add { EventsList.AddHandler(selectedIndexChanged, value); } remove { EventsList.RemoveHandler(selectedIndexChanged, value); } }
		protected internal void RaiseSelectedIndexChanged(EventArgs e) { RaiseEvent(selectedIndexChanged, OwnerEdit ?? (object)this, e); }
		protected override Control CreateDefaultEditor() { return new ComboBoxEdit(); }
		public override void Assign(RepositoryItem item) {
			base.Assign(item);
			RepositoryItemComboBox s = item as RepositoryItemComboBox;
			if(s != null) { Items.Assign(s.Items); dropDownRows = s.dropDownRows; sorted = s.sorted; }
		}
	}

	/// <summary>A combo box of ImageComboBoxItems; the edit value is the chosen item's Value.</summary>
	public class RepositoryItemImageComboBox : RepositoryItemComboBox {
		object smallImages;
		protected override ComboBoxItemCollection CreateItemCollection() { return new ImageComboBoxItemCollection(); }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public new ImageComboBoxItemCollection Items { get { return (ImageComboBoxItemCollection)base.Items; } }
		public object SmallImages { get { return smallImages; } set { smallImages = value; OnPropertiesChanged(); } }
		public override string EditorTypeName { get { EditorClassInfo i = EditorRegistrationInfo.Default.Editors.FindByPropertiesType(GetType()); return i != null ? i.Name : "ImageComboBoxEdit"; } }
		protected override Control CreateDefaultEditor() { return new ImageComboBoxEdit(); }
		public override string GetDisplayText(FormatInfo format, object editValue) {
			ImageComboBoxItem item = Items.GetItem(editValue);
			return item != null ? item.Description : base.GetDisplayText(format, editValue);
		}
		public override void Assign(RepositoryItem item) {
			base.Assign(item);
			RepositoryItemImageComboBox s = item as RepositoryItemImageComboBox;
			if(s != null) smallImages = s.smallImages;
		}
	}

	/// <summary>Settings of a look-up editor; grids test for this kind to filter on whole values.</summary>
	public class RepositoryItemLookUpEdit : RepositoryItemPopupBase {
	}

	public class RepositoryItemDateEdit : RepositoryItemPopupBase {
		DateTime minValue = DateTimePicker.MinimumDateTime, maxValue = DateTimePicker.MaximumDateTime;
		public RepositoryItemDateEdit() { DisplayFormat.FormatType = FormatType.DateTime; DisplayFormat.FormatString = "d"; EditFormat.FormatType = FormatType.DateTime; EditFormat.FormatString = "d"; }
		public DateTime MinValue { get { return minValue; } set { minValue = value; OnPropertiesChanged(); } }
		public DateTime MaxValue { get { return maxValue; } set { maxValue = value; OnPropertiesChanged(); } }
		public WeekNumberRule WeekNumberRule { get; set; }
		public bool ShowWeekNumbers { get; set; }
		public DayOfWeek FirstDayOfWeek { get; set; } = System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.FirstDayOfWeek;
		protected override Control CreateDefaultEditor() { return new DateEdit(); }
		/// <summary>The empty date (DateTime.MinValue) shows as the null text.</summary>
		public override string GetDisplayText(FormatInfo format, object editValue) {
			return editValue is DateTime && (DateTime)editValue == DateTime.MinValue ? NullText : base.GetDisplayText(format, editValue);
		}
		public override void Assign(RepositoryItem item) {
			base.Assign(item);
			RepositoryItemDateEdit s = item as RepositoryItemDateEdit;
			if(s != null) { minValue = s.minValue; maxValue = s.maxValue; WeekNumberRule = s.WeekNumberRule; ShowWeekNumbers = s.ShowWeekNumbers; FirstDayOfWeek = s.FirstDayOfWeek; }
		}
	}

	public class RepositoryItemColorEdit : RepositoryItemPopupBase {
		protected override Control CreateDefaultEditor() { return new ColorEdit(); }
	}

	public class RepositoryItemPopupContainerEdit : RepositoryItemPopupBase {
		PopupContainerControl popupControl;
		public PopupContainerControl PopupControl { get { return popupControl; } set { popupControl = value; OnPropertiesChanged(); } }
		public bool CloseOnOuterMouseClick { get; set; } = true;
		protected override Control CreateDefaultEditor() { return new PopupContainerEdit(); }
		public override void Assign(RepositoryItem item) {
			base.Assign(item);
			RepositoryItemPopupContainerEdit s = item as RepositoryItemPopupContainerEdit;
			if(s != null) { popupControl = s.popupControl; CloseOnOuterMouseClick = s.CloseOnOuterMouseClick; }
		}
	}

	/// <summary>
	/// This stub has no members of its own, while the DevExpress image editor settings carry
	/// picture options such as the size mode and how the image is stored.
	/// </summary>
	public class RepositoryItemImageEdit : RepositoryItemPopupBase {
	}

	public class RepositoryItemHyperLinkEdit : RepositoryItemButtonEdit {
		protected override EditorButton CreateDefaultButton() { return null; }
	}

	/// <summary>Settings of numeric up-down editors.</summary>
	public class RepositoryItemBaseSpinEdit : RepositoryItemButtonEdit {
		protected override EditorButton CreateDefaultButton() { return null; }
		public bool UseCtrlIncrement { get; set; }
		public override void Assign(RepositoryItem item) {
			base.Assign(item);
			RepositoryItemBaseSpinEdit s = item as RepositoryItemBaseSpinEdit;
			if(s != null) UseCtrlIncrement = s.UseCtrlIncrement;
		}
	}

	public class RepositoryItemSpinEdit : RepositoryItemBaseSpinEdit {
		decimal minValue, maxValue, increment = 1;
		bool isFloatValue = true;
		public decimal MinValue { get { return minValue; } set { minValue = value; OnPropertiesChanged(); } }
		public decimal MaxValue { get { return maxValue; } set { maxValue = value; OnPropertiesChanged(); } }
		public decimal Increment { get { return increment; } set { increment = value; OnPropertiesChanged(); } }
		public bool IsFloatValue { get { return isFloatValue; } set { isFloatValue = value; OnPropertiesChanged(); } }
		protected override Control CreateDefaultEditor() { return new SpinEdit(); }
		public override void Assign(RepositoryItem item) {
			base.Assign(item);
			RepositoryItemSpinEdit s = item as RepositoryItemSpinEdit;
			if(s != null) { minValue = s.minValue; maxValue = s.maxValue; increment = s.increment; isFloatValue = s.isFloatValue; }
		}
	}

	public class RepositoryItemTimeEdit : RepositoryItemBaseSpinEdit {
		public RepositoryItemTimeEdit() { DisplayFormat.FormatType = FormatType.DateTime; DisplayFormat.FormatString = "t"; EditFormat.FormatType = FormatType.DateTime; EditFormat.FormatString = "t"; }
		protected override Control CreateDefaultEditor() { return new TimeEdit(); }
	}

	public class RepositoryItemCheckEdit : RepositoryItem {
		string caption = "";
		CheckStyles checkStyle;
		int radioGroupIndex = -1;
		Image pictureChecked, pictureUnchecked;
		public RepositoryItemCheckEdit() { ValueChecked = true; ValueUnchecked = false; }
		public string Caption { get { return caption; } set { caption = value ?? ""; OnPropertiesChanged(); } }
		public CheckStyles CheckStyle { get { return checkStyle; } set { checkStyle = value; OnPropertiesChanged(); } }
		/// <summary>Check editors of one form with the same index (0 or more) behave as radio buttons of one group.</summary>
		public int RadioGroupIndex { get { return radioGroupIndex; } set { radioGroupIndex = value; OnPropertiesChanged(); } }
		public Image PictureChecked { get { return pictureChecked; } set { pictureChecked = value; OnPropertiesChanged(); } }
		public Image PictureUnchecked { get { return pictureUnchecked; } set { pictureUnchecked = value; OnPropertiesChanged(); } }
		public object ValueChecked { get; set; }
		public object ValueUnchecked { get; set; }
		protected override Control CreateDefaultEditor() { return new CheckEdit(); }
		public override string GetDisplayText(FormatInfo format, object editValue) { return Equals(editValue, ValueChecked) ? "Checked" : "Unchecked"; }
		public override void Assign(RepositoryItem item) {
			base.Assign(item);
			RepositoryItemCheckEdit s = item as RepositoryItemCheckEdit;
			if(s != null) { caption = s.caption; checkStyle = s.checkStyle; radioGroupIndex = s.radioGroupIndex; pictureChecked = s.pictureChecked; pictureUnchecked = s.pictureUnchecked; ValueChecked = s.ValueChecked; ValueUnchecked = s.ValueUnchecked; }
		}
	}

	public class RepositoryItemRadioGroup : RepositoryItem {
		static readonly object selectedIndexChanged = new object();
		public RepositoryItemRadioGroup() { Items = new RadioGroupItemCollection(); Items.CollectionChanged += delegate { OnPropertiesChanged(); }; }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public RadioGroupItemCollection Items { get; private set; }
		public int Columns { get; set; }
		public event EventHandler SelectedIndexChanged { add { EventsList.AddHandler(selectedIndexChanged, value); } remove { EventsList.RemoveHandler(selectedIndexChanged, value); } }
		protected internal void RaiseSelectedIndexChanged(EventArgs e) { RaiseEvent(selectedIndexChanged, OwnerEdit ?? (object)this, e); }
		protected override Control CreateDefaultEditor() { return new RadioGroup(); }
		public override string GetDisplayText(FormatInfo format, object editValue) {
			int i = Items.GetItemIndexByValue(editValue);
			return i >= 0 ? Items[i].Description : base.GetDisplayText(format, editValue);
		}
		public override void Assign(RepositoryItem item) {
			base.Assign(item);
			RepositoryItemRadioGroup s = item as RepositoryItemRadioGroup;
			if(s != null) { Items.Assign(s.Items); Columns = s.Columns; }
		}
	}

	public class RepositoryItemProgressBar : RepositoryItem {
		int minimum, maximum = 100, step = 10;
		public int Minimum { get { return minimum; } set { minimum = value; OnPropertiesChanged(); } }
		public int Maximum { get { return maximum; } set { maximum = value; OnPropertiesChanged(); } }
		public int Step { get { return step; } set { step = value; OnPropertiesChanged(); } }
		public ProgressViewStyle ProgressViewStyle { get; set; }
		public bool ShowTitle { get; set; }
		public Color StartColor { get; set; }
		public Color EndColor { get; set; }
		protected override Control CreateDefaultEditor() { return new ProgressBarControl(); }
		public override void Assign(RepositoryItem item) {
			base.Assign(item);
			RepositoryItemProgressBar s = item as RepositoryItemProgressBar;
			if(s != null) { minimum = s.minimum; maximum = s.maximum; step = s.step; ProgressViewStyle = s.ProgressViewStyle; ShowTitle = s.ShowTitle; StartColor = s.StartColor; EndColor = s.EndColor; }
		}
	}

	/// <summary>Settings objects kept by a control for its cells or columns.</summary>
	public class RepositoryItemCollection : CollectionBase {
		public RepositoryItemCollection(object owner) { }
		public RepositoryItem this[int index] { get { return (RepositoryItem)List[index]; } }
		public RepositoryItem this[string name] { get { foreach(RepositoryItem i in List) if(i.Name == name) return i; return null; } }
		public int Add(RepositoryItem item) { return List.Contains(item) ? List.IndexOf(item) : List.Add(item); }
		public void AddRange(RepositoryItem[] items) { foreach(RepositoryItem i in items) Add(i); }
	}
}
