// Stand-in for the DevExpress tab control (DevExpress.XtraTab): a Windows Forms TabControl whose pages
// may carry an image; paint style and look-and-feel are stored.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.LookAndFeel;
using DevExpress.Utils;

namespace DevExpress.XtraTab {
	/// <summary>A tab control; SelectedTabPage is the page shown.</summary>
	public class XtraTabControl : TabControl, ISupportInitialize {
		public void BeginInit() { SuspendLayout(); }
		public void EndInit() { ResumeLayout(true); }
		public XtraTabControl() { LookAndFeel = new UserLookAndFeel(this); ImageList = new ImageList { ColorDepth = ColorDepth.Depth32Bit }; PaintStyleName = "Default"; }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public UserLookAndFeel LookAndFeel { get; private set; }
		public string PaintStyleName { get; set; }
		public DefaultBoolean ShowHeaderFocus { get; set; } = DefaultBoolean.Default;
		[Browsable(false)]
		public XtraTabPage SelectedTabPage { get { return SelectedTab as XtraTabPage; } set { SelectedTab = value; } }
		protected override void OnControlAdded(ControlEventArgs e) {
			base.OnControlAdded(e);
			XtraTabPage p = e.Control as XtraTabPage;
			if(p != null) p.ShowImage();
		}
		/// <summary>
		/// Mono's TabControl leaves hidden a page that an insert or a removal brings to the selected
		/// index (and TabPage.Visible does nothing there), so after each change of the pages the
		/// selected page is shown and the others hidden.
		/// </summary>
		protected override void OnLayout(LayoutEventArgs e) {
			base.OnLayout(e);
			foreach(TabPage p in TabPages) { Control c = p; if(c.Visible != (p == SelectedTab)) c.Visible = p == SelectedTab; }
		}
		protected override void Dispose(bool disposing) { if(disposing && ImageList != null) ImageList.Dispose(); base.Dispose(disposing); }
	}

	/// <summary>A tab page; its Image is shown on the tab.</summary>
	public class XtraTabPage : TabPage {
		Image image;
		public XtraTabPage() { }
		public Image Image { get { return image; } set { image = value; ShowImage(); } }
		internal void ShowImage() {
			TabControl tc = Parent as TabControl;
			if(tc == null || tc.ImageList == null || image == null) { if(image == null) ImageIndex = -1; return; }
			int i = tc.ImageList.Images.IndexOf(image);
			if(i < 0) { tc.ImageList.Images.Add(image); i = tc.ImageList.Images.Count - 1; }
			ImageIndex = i;
		}
	}
}
