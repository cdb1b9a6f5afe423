// Stand-in for the DevExpress editors library: buttons, panels, group boxes, forms, user controls,
// splitters, list boxes and scroll bars, each built on the matching Windows Forms control.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.LookAndFeel;
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;

namespace DevExpress.XtraEditors {
	/// <summary>A push button; its appearance's used values go onto the button.</summary>
	public class SimpleButton : Button {
		ToolTipController toolTipController;
		string toolTip = "";
		public SimpleButton() {
			Appearance = new AppearanceObject();
			Appearance.Changed += delegate { EditorHelper.ApplyAppearance(this, Appearance); if(Appearance.Options.UseTextOptions) TextAlign = Appearance.TextOptions.HAlignment == HorzAlignment.Near ? ContentAlignment.MiddleLeft : Appearance.TextOptions.HAlignment == HorzAlignment.Far ? ContentAlignment.MiddleRight : ContentAlignment.MiddleCenter; };
			LookAndFeel = new UserLookAndFeel(this);
			AllowFocus = true;
			ImageAlign = ContentAlignment.MiddleLeft;
			TextImageRelation = TextImageRelation.ImageBeforeText;
		}
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public AppearanceObject Appearance { get; private set; }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public UserLookAndFeel LookAndFeel { get; private set; }
		/// <summary>False keeps the button out of the tab order and from taking focus on click.</summary>
		[DefaultValue(true)]
		public bool AllowFocus { get { return GetStyle(ControlStyles.Selectable); } set { SetStyle(ControlStyles.Selectable, value); TabStop = value; } }
		public ToolTipController ToolTipController { get { return toolTipController; } set { toolTipController = value; ShowToolTip(); } }
		[DefaultValue("")]
		public string ToolTip { get { return toolTip; } set { toolTip = value ?? ""; ShowToolTip(); } }
		public ToolTipIconType ToolTipIconType { get; set; }
		void ShowToolTip() { (toolTipController ?? ToolTipController.DefaultController).SetToolTip(this, toolTip); }
	}

	/// <summary>A panel; BorderStyle takes the editors' border styles.</summary>
	public class PanelControl : Panel, ISupportInitialize {
		public void BeginInit() { SuspendLayout(); }
		public void EndInit() { ResumeLayout(true); }
		BorderStyles borderStyle;
		public PanelControl() {
			Appearance = new AppearanceObject();
			Appearance.Changed += delegate { EditorHelper.ApplyAppearance(this, Appearance); };
			LookAndFeel = new UserLookAndFeel(this);
			BorderStyle = BorderStyles.Default;
		}
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public AppearanceObject Appearance { get; private set; }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public UserLookAndFeel LookAndFeel { get; private set; }
		public new BorderStyles BorderStyle {
			get { return borderStyle; }
			set {
				borderStyle = value;
				base.BorderStyle = value == BorderStyles.NoBorder ? System.Windows.Forms.BorderStyle.None : value == BorderStyles.Style3D ? System.Windows.Forms.BorderStyle.Fixed3D : System.Windows.Forms.BorderStyle.FixedSingle;
			}
		}
	}

	/// <summary>A group box; Text is its caption, hidden when ShowCaption is false.</summary>
	public class GroupControl : GroupBox, ISupportInitialize {
		public void BeginInit() { SuspendLayout(); }
		public void EndInit() { ResumeLayout(true); }
		string caption = "";
		bool showCaption = true;
		public GroupControl() {
			Appearance = new AppearanceObject();
			Appearance.Changed += delegate { EditorHelper.ApplyAppearance(this, Appearance); };
			AppearanceCaption = new AppearanceObject();
			AppearanceCaption.Changed += delegate { Invalidate(); };
			LookAndFeel = new UserLookAndFeel(this);
		}
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public AppearanceObject Appearance { get; private set; }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public AppearanceObject AppearanceCaption { get; private set; }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public UserLookAndFeel LookAndFeel { get; private set; }
		public override string Text { get { return caption; } set { caption = value ?? ""; base.Text = showCaption ? caption : ""; } }
		[DefaultValue(true)]
		public bool ShowCaption { get { return showCaption; } set { showCaption = value; base.Text = value ? caption : ""; } }
		/// <summary>Draws the caption with the caption appearance's font and color.</summary>
		protected override void OnPaint(PaintEventArgs e) {
			AppearanceOptions o = AppearanceCaption.Options;
			if(!showCaption || (!o.UseFont && !o.UseForeColor)) { base.OnPaint(e); return; }
			Font f = o.UseFont ? AppearanceCaption.Font : Font;
			Size sz = TextRenderer.MeasureText(caption, f);
			Rectangle frame = new Rectangle(0, sz.Height / 2, Width - 1, Height - sz.Height / 2 - 1);
			ControlPaint.DrawBorder(e.Graphics, frame, SystemColors.ControlDark, ButtonBorderStyle.Solid);
			Rectangle text = new Rectangle(8, 0, sz.Width, sz.Height);
			using(SolidBrush b = new SolidBrush(BackColor)) e.Graphics.FillRectangle(b, text);
			TextRenderer.DrawText(e.Graphics, caption, f, text, o.UseForeColor ? AppearanceCaption.ForeColor : ForeColor);
		}
	}

	/// <summary>A form carrying a look-and-feel.</summary>
	public class XtraForm : Form {
		public XtraForm() { LookAndFeel = new UserLookAndFeel(this); Appearance = new AppearanceObject(); Appearance.Changed += delegate { EditorHelper.ApplyAppearance(this, Appearance); }; }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public UserLookAndFeel LookAndFeel { get; private set; }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public AppearanceObject Appearance { get; private set; }
		/// <summary>
		/// The window keeps the client size its designer gave: Mono reckons the frame of a dialog with
		/// neither caption text nor control box as a bare border, then draws it a caption, which took
		/// the caption's height from the client area and cut off the buttons at its foot.
		/// </summary>
		protected override void CreateHandle() { designedClientSize = ClientSize; base.CreateHandle(); }
		protected override void OnHandleCreated(EventArgs e) { base.OnHandleCreated(e); if(ClientSize != designedClientSize) Size += designedClientSize - ClientSize; }
		Size designedClientSize;
	}

	/// <summary>A user control carrying a look-and-feel.</summary>
	public class XtraUserControl : UserControl {
		public XtraUserControl() { LookAndFeel = new UserLookAndFeel(this); Appearance = new AppearanceObject(); Appearance.Changed += delegate { EditorHelper.ApplyAppearance(this, Appearance); }; }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public UserLookAndFeel LookAndFeel { get; private set; }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public AppearanceObject Appearance { get; private set; }
	}

	public class SplitterControl : Splitter {
		public SplitterControl() { LookAndFeel = new UserLookAndFeel(this); }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public UserLookAndFeel LookAndFeel { get; private set; }
	}

	/// <summary>A list box; SortOrder keeps the items sorted.</summary>
	public class ListBoxControl : ListBox, ISupportInitialize {
		public void BeginInit() { BeginUpdate(); }
		public void EndInit() { EndUpdate(); }
		SortOrder sortOrder;
		public ListBoxControl() { Appearance = new AppearanceObject(); Appearance.Changed += delegate { EditorHelper.ApplyAppearance(this, Appearance); }; LookAndFeel = new UserLookAndFeel(this); IntegralHeight = false; }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public AppearanceObject Appearance { get; private set; }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public UserLookAndFeel LookAndFeel { get; private set; }
		public SortOrder SortOrder { get { return sortOrder; } set { sortOrder = value; Sorted = value != SortOrder.None; } }
		public new BorderStyles BorderStyle { get { return base.BorderStyle == System.Windows.Forms.BorderStyle.None ? BorderStyles.NoBorder : BorderStyles.Default; } set { base.BorderStyle = value == BorderStyles.NoBorder ? System.Windows.Forms.BorderStyle.None : System.Windows.Forms.BorderStyle.Fixed3D; } }
		/// <summary>Grown to hold all its items, the list shows them from the first (Mono keeps the scroll of its smaller size).</summary>
		protected override void OnSizeChanged(EventArgs e) { base.OnSizeChanged(e); if(Items.Count * ItemHeight <= ClientSize.Height) TopIndex = 0; }
	}

	/// <summary>A checked list box; a click or the space key on an item goes through OnChangeCheck.</summary>
	public class CheckedListBoxControl : CheckedListBox, ISupportInitialize {
		public void BeginInit() { BeginUpdate(); }
		public void EndInit() { EndUpdate(); }
		bool userAction, changing;
		public CheckedListBoxControl() { Appearance = new AppearanceObject(); Appearance.Changed += delegate { EditorHelper.ApplyAppearance(this, Appearance); }; LookAndFeel = new UserLookAndFeel(this); CheckOnClick = true; IntegralHeight = false; Items = new CheckedListBoxItemCollection(this); }
		/// <summary>The items, each a CheckedListBoxItem whose CheckState follows the box.</summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public new CheckedListBoxItemCollection Items { get; private set; }
		internal ObjectCollection BaseItems { get { return base.Items; } }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public AppearanceObject Appearance { get; private set; }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public UserLookAndFeel LookAndFeel { get; private set; }
		/// <summary>Turns the item's check over (through the grey state when cyclic and three-state).</summary>
		protected virtual void OnChangeCheck(int index, bool cyclic) {
			CheckState s = GetItemCheckState(index);
			CheckState next = s == CheckState.Checked ? (cyclic && ThreeDCheckBoxes ? CheckState.Indeterminate : CheckState.Unchecked) : CheckState.Checked;
			changing = true;
			try { SetItemCheckState(index, next); } finally { changing = false; }
		}
		protected override void OnMouseDown(MouseEventArgs e) { userAction = true; base.OnMouseDown(e); }
		protected override void OnMouseUp(MouseEventArgs e) { base.OnMouseUp(e); userAction = false; }
		protected override void OnKeyDown(KeyEventArgs e) { userAction = true; base.OnKeyDown(e); }
		protected override void OnKeyUp(KeyEventArgs e) { base.OnKeyUp(e); userAction = false; }
		/// <summary>A change the user makes is held back and made by OnChangeCheck instead.</summary>
		protected override void OnItemCheck(ItemCheckEventArgs ice) {
			if(userAction && !changing) {
				int index = ice.Index;
				ice.NewValue = ice.CurrentValue;
				BeginInvoke((MethodInvoker)delegate { OnChangeCheck(index, false); });
				return;
			}
			base.OnItemCheck(ice);
			CheckedListBoxItem item = base.Items[ice.Index] as CheckedListBoxItem;
			if(item != null) item.CheckState = ice.NewValue;
		}
	}

	/// <summary>The items of a CheckedListBoxControl, shown by the box itself.</summary>
	public class CheckedListBoxItemCollection : System.Collections.IEnumerable {
		readonly CheckedListBoxControl owner;
		internal CheckedListBoxItemCollection(CheckedListBoxControl owner) { this.owner = owner; }
		public int Count { get { return owner.BaseItems.Count; } }
		public CheckedListBoxItem this[int index] {
			get {
				CheckedListBoxItem item = owner.BaseItems[index] as CheckedListBoxItem ?? new CheckedListBoxItem(owner.BaseItems[index]);
				item.CheckState = owner.GetItemCheckState(index);
				return item;
			}
		}
		public int Add(CheckedListBoxItem item) { int i = owner.BaseItems.Add(item); owner.SetItemCheckState(i, item.CheckState); return i; }
		public int Add(object value, bool isChecked) { return Add(new CheckedListBoxItem(value, isChecked)); }
		public void Clear() { owner.BaseItems.Clear(); }
		public System.Collections.IEnumerator GetEnumerator() { for(int i = 0; i < Count; i++) yield return this[i]; }
	}

	/// <summary>
	/// A scroll bar. It holds a Windows Forms scroll bar of the right direction and passes on its
	/// value, range and events.
	/// </summary>
	public abstract class ScrollBarBase : Control {
		readonly ScrollBar bar;
		protected ScrollBarBase(ScrollBar bar) {
			this.bar = bar;
			bar.Dock = DockStyle.Fill;
			bar.Scroll += (s, e) => OnScroll(e);
			bar.ValueChanged += (s, e) => OnValueChanged(e);
			Controls.Add(bar);
		}
		public event ScrollEventHandler Scroll;
		public event EventHandler ValueChanged;
		protected virtual void OnScroll(ScrollEventArgs e) { if(Scroll != null) Scroll(this, e); }
		protected virtual void OnValueChanged(EventArgs e) { if(ValueChanged != null) ValueChanged(this, e); }
		public int Value { get { return bar.Value; } set { bar.Value = Math.Max(bar.Minimum, Math.Min(bar.Maximum, value)); } }
		public int Minimum { get { return bar.Minimum; } set { bar.Minimum = value; } }
		public int Maximum { get { return bar.Maximum; } set { bar.Maximum = value; } }
		public int SmallChange { get { return bar.SmallChange; } set { bar.SmallChange = value; } }
		public int LargeChange { get { return bar.LargeChange; } set { bar.LargeChange = value; } }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel(null);
	}
	public class HScrollBar : ScrollBarBase {
		public HScrollBar() : base(new System.Windows.Forms.HScrollBar()) { Height = SystemInformation.HorizontalScrollBarHeight; }
	}
	public class VScrollBar : ScrollBarBase {
		public VScrollBar() : base(new System.Windows.Forms.VScrollBar()) { Width = SystemInformation.VerticalScrollBarWidth; }
	}
}
