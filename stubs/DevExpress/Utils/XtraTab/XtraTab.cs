// Stand-in for the DevExpress tab control (DevExpress.XtraTab): a Windows Forms TabControl whose pages
// may carry an image; paint style and look-and-feel are stored.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.LookAndFeel;
using DevExpress.Utils;

namespace DevExpress.XtraTab {
	public class TabPageChangedEventArgs : EventArgs {
		public TabPageChangedEventArgs(XtraTabPage prevPage, XtraTabPage page) { PrevPage = prevPage; Page = page; }
		public XtraTabPage PrevPage { get; private set; }
		public XtraTabPage Page { get; private set; }
	}
	public delegate void TabPageChangedEventHandler(object sender, TabPageChangedEventArgs e);

	/// <summary>A tab control; SelectedTabPage is the page shown, and SelectedPageChanged follows a change of it.</summary>
	public class XtraTabControl : TabControl, ISupportInitialize {
		public void BeginInit() { SuspendLayout(); }
		public void EndInit() { ResumeLayout(true); }
		XtraTabPage lastPage;
		public XtraTabControl() { LookAndFeel = new UserLookAndFeel(this); ImageList = new ImageList { ColorDepth = ColorDepth.Depth32Bit }; PaintStyleName = "Default"; }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public UserLookAndFeel LookAndFeel { get; private set; }
		public string PaintStyleName { get; set; }
		public DefaultBoolean ShowHeaderFocus { get; set; } = DefaultBoolean.Default;
		[Browsable(false)]
		public XtraTabPage SelectedTabPage { get { return SelectedTab as XtraTabPage; } set { SelectedTab = value; } }
		public int SelectedTabPageIndex { get { return SelectedIndex; } set { SelectedIndex = value; } }
		public event TabPageChangedEventHandler SelectedPageChanged;
		protected override void OnSelectedIndexChanged(EventArgs e) {
			base.OnSelectedIndexChanged(e);
			XtraTabPage prev = lastPage;
			lastPage = SelectedTabPage;
			if(SelectedPageChanged != null) SelectedPageChanged(this, new TabPageChangedEventArgs(prev, lastPage));
		}
		protected override void OnControlAdded(ControlEventArgs e) {
			base.OnControlAdded(e);
			XtraTabPage p = e.Control as XtraTabPage;
			if(p != null) p.ShowImage();
			if(lastPage == null) lastPage = SelectedTabPage;
		}
		protected override void Dispose(bool disposing) { if(disposing && ImageList != null) ImageList.Dispose(); base.Dispose(disposing); }
	}

	/// <summary>A tab page; its Image is shown on the tab.</summary>
	public class XtraTabPage : TabPage {
		Image image;
		public XtraTabPage() { Appearance = new AppearanceObject(); }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public AppearanceObject Appearance { get; private set; }
		public Image Image { get { return image; } set { image = value; ShowImage(); } }
		public bool PageVisible { get; set; } = true;
		public string Tooltip { get { return ToolTipText; } set { ToolTipText = value; } }
		internal void ShowImage() {
			TabControl tc = Parent as TabControl;
			if(tc == null || tc.ImageList == null || image == null) { if(image == null) ImageIndex = -1; return; }
			int i = tc.ImageList.Images.IndexOf(image);
			if(i < 0) { tc.ImageList.Images.Add(image); i = tc.ImageList.Images.Count - 1; }
			ImageIndex = i;
		}
	}
}
