// Stand-in for the Actipro wizard control used by DemoWizard and TaskSorter: pages shown one at a
// time under a caption header, with Help, Back, Next, Finish and Cancel buttons.
// Fills, renderer and images are stored and otherwise ignored.
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using ActiproSoftware.Drawing;

namespace ActiproSoftware.Drawing
{
    public class SolidColorBackgroundFill
    {
        public SolidColorBackgroundFill(Color color) { Color = color; }

        public Color Color { get; set; }
    }
}

namespace ActiproSoftware.Wizard
{
    /// <summary>Whether a page's Next button is enabled. Boolean False converts to False (0).</summary>
    public enum WizardButtonEnabledDefault { False = 0, True = 1, Default = 2 }

    public class WindowsClassicWizardRenderer
    {
        public SolidColorBackgroundFill WizardInteriorPageDefaultBackgroundFill { get; set; }
        public Image WizardInteriorPageHeaderDefaultImage { get; set; }
    }

    public class WizardPage : Panel
    {
        private WizardButtonEnabledDefault _nextButtonEnabled = WizardButtonEnabledDefault.Default;

        public WizardPage() { IsInteriorPage = true; HelpButtonVisible = true; }

        public SolidColorBackgroundFill BackgroundFill { get; set; }
        public SolidColorBackgroundFill InteriorPageHeaderBackgroundFill { get; set; }
        public Image InteriorPageHeaderImage { get; set; }
        public bool HelpButtonVisible { get; set; }
        /// <summary>Interior pages show the caption header above them; welcome pages use the whole area.</summary>
        public bool IsInteriorPage { get; set; }
        public string PageCaption { get; set; }
        public string PageDescription { get; set; }
        public string PageTitleBarText { get; set; }

        public WizardButtonEnabledDefault NextButtonEnabled
        {
            get { return _nextButtonEnabled; }
            set
            {
                _nextButtonEnabled = value;
                Wizard wizard = Parent as Wizard;
                if (wizard != null) wizard.UpdateButtons();
            }
        }
    }

    public class WizardWelcomePage : WizardPage
    {
        public WizardWelcomePage() { IsInteriorPage = false; }

        public Image WatermarkImage { get; set; }
        public Point WatermarkImageLocation { get; set; }
        public int WatermarkWidth { get; set; }
    }

    public class WizardPageCollection : IEnumerable
    {
        private readonly Wizard _owner;
        private readonly ArrayList _pages = new ArrayList();

        internal WizardPageCollection(Wizard owner) { _owner = owner; }

        public int Count { get { return _pages.Count; } }

        public WizardPage this[int index] { get { return (WizardPage)_pages[index]; } }

        public void AddRange(WizardPage[] pages)
        {
            foreach (WizardPage page in pages)
            {
                _pages.Add(page);
                _owner.AddPage(page);
            }
        }

        public IEnumerator GetEnumerator() { return _pages.GetEnumerator(); }
    }

    public class Wizard : Control, ISupportInitialize
    {
        private const int HeaderHeight = 64, ButtonBarHeight = 44;
        private readonly Panel _header = new Panel();
        private readonly Label _caption = new Label();
        private readonly Label _description = new Label();
        private readonly Panel _buttonBar = new Panel();
        private readonly Button _help = new Button(), _back = new Button(), _next = new Button(), _finish = new Button(), _cancel = new Button();
        private int _selectedIndex = -1;

        public Wizard()
        {
            Pages = new WizardPageCollection(this);
            _header.BackColor = SystemColors.Window;
            _caption.Font = new Font(Control.DefaultFont, FontStyle.Bold);
            _caption.SetBounds(16, 10, 600, 18);
            _description.SetBounds(32, 32, 600, 28);
            _header.Controls.Add(_caption);
            _header.Controls.Add(_description);
            _help.Text = "Help";
            _back.Text = "< Back";
            _next.Text = "Next >";
            _finish.Text = "Finish";
            _cancel.Text = "Cancel";
            foreach (Button b in new[] { _help, _back, _next, _finish, _cancel })
            {
                b.Size = new Size(75, 23);
                _buttonBar.Controls.Add(b);
            }
            _help.Click += (s, e) => OnHelpButtonClick(EventArgs.Empty);
            _back.Click += (s, e) => SelectPage(_selectedIndex - 1);
            // Back and Next move one page at once without raising any event a handler could
            // cancel, unlike Actipro's wizard, which raises page-change events around such a move.
            _next.Click += (s, e) => SelectPage(_selectedIndex + 1);
            _finish.Click += (s, e) => OnFinishButtonClick(EventArgs.Empty);
            _cancel.Click += (s, e) => OnCancelButtonClick(EventArgs.Empty);
            Controls.Add(_header);
            Controls.Add(_buttonBar);
        }

        public event EventHandler CancelButtonClick;
        public event EventHandler FinishButtonClick;
        public event EventHandler HelpButtonClick;

        public WizardPageCollection Pages { get; private set; }
        public WindowsClassicWizardRenderer Renderer { get; set; }

        public FlatStyle ButtonFlatStyle
        {
            get { return _next.FlatStyle; }
            set { foreach (Control b in _buttonBar.Controls) ((Button)b).FlatStyle = value; }
        }

        public string CancelButtonText
        {
            get { return _cancel.Text; }
            set { _cancel.Text = value; }
        }

        public int HelpButtonTabIndex
        {
            get { return _help.TabIndex; }
            set { _help.TabIndex = value; }
        }

        public void BeginInit() { }

        public void EndInit()
        {
            // Captions and button settings of the pages are set after AddRange: show them now.
            if (Pages.Count > 0) SelectPage(Math.Max(0, _selectedIndex));
        }

        internal void AddPage(WizardPage page)
        {
            page.Visible = false;
            Controls.Add(page);
            if (_selectedIndex < 0) SelectPage(0);
        }

        private void SelectPage(int index)
        {
            if (index < 0 || index >= Pages.Count) return;
            _selectedIndex = index;
            WizardPage page = Pages[index];
            for (int i = 0; i < Pages.Count; i++) Pages[i].Visible = i == index;
            _caption.Text = page.PageCaption;
            _description.Text = page.PageDescription;
            Form form = FindForm();
            if (form != null && !string.IsNullOrEmpty(page.PageTitleBarText)) form.Text = page.PageTitleBarText;
            UpdateButtons();
            PerformLayout();
        }

        internal void UpdateButtons()
        {
            if (_selectedIndex < 0) return;
            WizardPage page = Pages[_selectedIndex];
            bool last = _selectedIndex == Pages.Count - 1;
            _help.Visible = page.HelpButtonVisible;
            _back.Enabled = _selectedIndex > 0;
            _next.Enabled = !last && page.NextButtonEnabled != WizardButtonEnabledDefault.False;
            _finish.Enabled = last;
        }

        protected override void OnLayout(LayoutEventArgs levent)
        {
            base.OnLayout(levent);
            int w = ClientSize.Width, h = ClientSize.Height;
            _buttonBar.SetBounds(0, h - ButtonBarHeight, w, ButtonBarHeight);
            _header.SetBounds(0, 0, w, HeaderHeight);
            _header.Visible = _selectedIndex >= 0 && Pages[_selectedIndex].IsInteriorPage;
            foreach (WizardPage page in Pages)
            {
                int top = page.IsInteriorPage ? HeaderHeight : 0;
                page.SetBounds(0, top, w, Math.Max(0, h - ButtonBarHeight - top));
            }
            _help.Location = new Point(8, 10);
            int x = w - 8;
            foreach (Button b in new[] { _cancel, _finish, _next, _back })
            {
                x -= b.Width + (b == _cancel ? 0 : 8);
                b.Location = new Point(x, 10);
            }
        }

        protected virtual void OnCancelButtonClick(EventArgs e) { if (CancelButtonClick != null) CancelButtonClick(this, e); }
        protected virtual void OnFinishButtonClick(EventArgs e) { if (FinishButtonClick != null) FinishButtonClick(this, e); }
        protected virtual void OnHelpButtonClick(EventArgs e) { if (HelpButtonClick != null) HelpButtonClick(this, e); }
    }
}
