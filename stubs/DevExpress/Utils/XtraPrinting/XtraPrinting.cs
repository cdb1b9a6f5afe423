// Stand-in for the DevExpress printing and reporting libraries (DevExpress.XtraPrinting,
// DevExpress.XtraReports.UI): a printing system that previews and prints through
// System.Drawing.Printing, and a report that prints the rows of its data source as a table.
using System;
using System.Collections;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Drawing.Printing;
using System.Windows.Forms;

namespace DevExpress.XtraPrinting {
	/// <summary>
	/// Paper and margins (hundredths of an inch); a change raises Changed. The values are kept here,
	/// so they work without an installed printer; PageSettings gives them to a printer.
	/// </summary>
	public class XtraPageSettings {
		PaperKind paperKind = PaperKind.Letter;
		Margins margins = new Margins(100, 100, 100, 100);
		bool landscape;
		internal XtraPageSettings() {
			try { PageSettings p = new PageSettings(); paperKind = p.PaperSize.Kind; margins = p.Margins; landscape = p.Landscape; } catch(Exception) { }
		}
		public event EventHandler Changed;
		void OnChanged() { if(Changed != null) Changed(this, EventArgs.Empty); }
		public PaperKind PaperKind { get { return paperKind; } set { if(paperKind == value) return; paperKind = value; OnChanged(); } }
		public int LeftMargin { get { return margins.Left; } set { margins.Left = value; OnChanged(); } }
		public int RightMargin { get { return margins.Right; } set { margins.Right = value; OnChanged(); } }
		public Margins Margins { get { return margins; } set { margins = value ?? new Margins(); OnChanged(); } }
		public bool Landscape { get { return landscape; } set { landscape = value; OnChanged(); } }
		/// <summary>Settings for a printer (needs one installed): the printer's paper of this kind, these margins.</summary>
		public PageSettings PageSettings {
			get {
				PageSettings p = new PageSettings();
				foreach(PaperSize size in p.PrinterSettings.PaperSizes) if(size.Kind == paperKind) { p.PaperSize = size; break; }
				p.Margins = (Margins)margins.Clone();
				p.Landscape = landscape;
				return p;
			}
		}
		internal void Assign(PageSettings source) {
			paperKind = source.PaperSize.Kind; margins = (Margins)source.Margins.Clone(); landscape = source.Landscape;
			OnChanged();
		}
	}

	public delegate void PrintPageDrawer(PrintPageEventArgs e);

	/// <summary>
	/// Shows the pages of a printing system as images, one under the other, with buttons to print
	/// and to change the page setup. The pages are drawn here, so the preview needs no printer.
	/// </summary>
	public class PrintPreviewFormEx : Form {
		readonly PrintingSystem ps;
		readonly FlowLayoutPanel pages = new FlowLayoutPanel { Dock = DockStyle.Fill, AutoScroll = true, FlowDirection = FlowDirection.TopDown, WrapContents = false, BackColor = SystemColors.AppWorkspace };
		public PrintPreviewFormEx(PrintingSystem ps) {
			this.ps = ps;
			Text = "Preview";
			Size = new Size(800, 600);
			ToolStrip bar = new ToolStrip();
			bar.Items.Add("Print...", null, delegate { ps.PrintDlg(); });
			bar.Items.Add("Page Setup...", null, delegate { if(ps.PageSetup()) ShowPages(); });
			bar.Items.Add("Close", null, delegate { Close(); });
			Controls.Add(pages);
			Controls.Add(bar);
		}
		protected override void OnShown(EventArgs e) { base.OnShown(e); ShowPages(); }
		/// <summary>Draws every page into an image and shows them.</summary>
		public void ShowPages() {
			foreach(Control c in pages.Controls) { PictureBox pb = c as PictureBox; if(pb != null && pb.Image != null) pb.Image.Dispose(); }
			pages.Controls.Clear();
			foreach(Bitmap page in ps.RenderPages()) pages.Controls.Add(new PictureBox { Image = page, Size = page.Size, Margin = new Padding(10), BorderStyle = BorderStyle.FixedSingle });
		}
	}

	/// <summary>
	/// Holds the page settings and the content to print; PreviewForm shows it, with buttons for
	/// printing and for page setup, whose changes raise PageSettingsChanged.
	/// </summary>
	public class PrintingSystem : Component {
		PrintPreviewFormEx previewForm;
		public PrintingSystem() {
			PageSettings = new XtraPageSettings();
			PageSettings.Changed += delegate { OnPageSettingsChanged(EventArgs.Empty); };
		}
		public XtraPageSettings PageSettings { get; private set; }
		public event EventHandler PageSettingsChanged;
		protected virtual void OnPageSettingsChanged(EventArgs e) { if(PageSettingsChanged != null) PageSettingsChanged(this, e); }
		/// <summary>Draws the pages; set by the report that prints through this system.</summary>
		public PrintPageDrawer Content { get; set; }
		/// <summary>Called before the first page so the content can start over.</summary>
		public EventHandler ContentStart { get; set; }
		public void ClearContent() { Content = null; ContentStart = null; }
		public string DocumentName { get; set; } = "Document";
		[Browsable(false)]
		public Form PreviewForm {
			get {
				if(previewForm == null || previewForm.IsDisposed) previewForm = new PrintPreviewFormEx(this);
				return previewForm;
			}
		}
		/// <summary>The page size in hundredths of an inch, from the paper kind and orientation.</summary>
		Size PageSize {
			get {
				Size sz;
				switch(PageSettings.PaperKind) {
					case PaperKind.A4: sz = new Size(827, 1169); break;
					case PaperKind.A5: sz = new Size(583, 827); break;
					case PaperKind.A3: sz = new Size(1169, 1654); break;
					case PaperKind.Legal: sz = new Size(850, 1400); break;
					default:
						try { PaperSize p = PageSettings.PageSettings.PaperSize; sz = new Size(p.Width, p.Height); } catch(InvalidPrinterException) { sz = new Size(850, 1100); }
						break;
				}
				return PageSettings.Landscape ? new Size(sz.Height, sz.Width) : sz;
			}
		}
		/// <summary>Draws all pages into images of one pixel per hundredth of an inch.</summary>
		public System.Collections.Generic.List<Bitmap> RenderPages() {
			System.Collections.Generic.List<Bitmap> list = new System.Collections.Generic.List<Bitmap>();
			if(Content == null) return list;
			if(ContentStart != null) ContentStart(this, EventArgs.Empty);
			Size size = PageSize;
			Margins m = PageSettings.Margins;
			Rectangle page = new Rectangle(Point.Empty, size), margins = new Rectangle(m.Left, m.Top, size.Width - m.Left - m.Right, size.Height - m.Top - m.Bottom);
			bool more = true;
			while(more && list.Count < 500) {
				Bitmap bmp = new Bitmap(size.Width, size.Height);
				using(Graphics g = Graphics.FromImage(bmp)) {
					g.Clear(Color.White);
					PrintPageEventArgs e = new PrintPageEventArgs(g, margins, page, null);
					Content(e);
					more = e.HasMorePages;
				}
				list.Add(bmp);
			}
			return list;
		}
		PrintDocument CreateDocument() {
			PrintDocument document = new PrintDocument { DocumentName = DocumentName };
			document.BeginPrint += delegate { if(ContentStart != null) ContentStart(this, EventArgs.Empty); };
			document.PrintPage += (s, e) => { if(Content != null) Content(e); else e.HasMorePages = false; };
			document.DefaultPageSettings = PageSettings.PageSettings;
			return document;
		}
		/// <summary>Shows the page setup dialog; accepted changes go into PageSettings.</summary>
		public bool PageSetup() {
			try {
				using(PageSetupDialog dlg = new PageSetupDialog { PageSettings = PageSettings.PageSettings, EnableMetric = false }) {
					if(dlg.ShowDialog() != DialogResult.OK) return false;
					PageSettings.Assign(dlg.PageSettings);
					return true;
				}
			} catch(InvalidPrinterException ex) { MessageBox.Show(ex.Message, DocumentName); return false; }
		}
		public void ShowPreview() { ShowPreview(null); }
		public void ShowPreview(IWin32Window owner) { Form f = PreviewForm; if(owner == null) f.Show(); else f.Show(owner); }
		public void PrintDlg() {
			try {
				using(PrintDocument d = CreateDocument())
				using(PrintDialog dlg = new PrintDialog { Document = d, UseEXDialog = true })
					if(dlg.ShowDialog() == DialogResult.OK) d.Print();
			} catch(InvalidPrinterException ex) { MessageBox.Show(ex.Message, DocumentName); }
		}
		protected override void Dispose(bool disposing) {
			if(disposing && previewForm != null) previewForm.Dispose();
			base.Dispose(disposing);
		}
	}
}

namespace DevExpress.XtraReports.UI {
	using DevExpress.XtraPrinting;

	/// <summary>
	/// A report. By default it prints the rows of DataSource (a DataSet, DataTable or list) as a table
	/// with one line per row, repeating the column captions on each page; a derived report may draw
	/// its own pages in OnPrintPage.
	/// </summary>
	public class XtraReport : Component {
		PrintingSystem printingSystem;
		int nextRow, page;
		public XtraReport() { }
		public static PrintingSystem CreatePrintingSystem() { return new PrintingSystem(); }
		public PrintingSystem PrintingSystem { get { return printingSystem ?? (printingSystem = CreatePrintingSystem()); } set { printingSystem = value; } }
		public PaperKind PaperKind { get { return PrintingSystem.PageSettings.PaperKind; } set { PrintingSystem.PageSettings.PaperKind = value; } }
		public object DataSource { get; set; }
		public string DataMember { get; set; } = "";
		public string Name { get; set; } = "";
		public Font Font { get; set; } = new Font("Arial", 9f);
		/// <summary>The table the report prints: DataMember of a DataSet (or its first table), a DataTable, or a list's items.</summary>
		protected virtual DataTable GetTable() {
			DataSet ds = DataSource as DataSet;
			if(ds != null) return ds.Tables.Count == 0 ? null : !string.IsNullOrEmpty(DataMember) && ds.Tables.Contains(DataMember) ? ds.Tables[DataMember] : ds.Tables[0];
			DataTable dt = DataSource as DataTable;
			if(dt != null) return dt;
			IEnumerable list = DataSource as IEnumerable;
			if(list == null) return null;
			dt = new DataTable();
			dt.Columns.Add("Item");
			foreach(object o in list) dt.Rows.Add(Convert.ToString(o));
			return dt;
		}
		/// <summary>Hands the pages of this report to its printing system.</summary>
		public void CreateDocument() {
			PrintingSystem ps = PrintingSystem;
			ps.DocumentName = string.IsNullOrEmpty(Name) ? GetType().Name : Name;
			ps.ContentStart = delegate { nextRow = 0; page = 0; };
			ps.Content = OnPrintPage;
		}
		/// <summary>Draws one page: the title (Name) on the first, the column captions, then as many rows as fit.</summary>
		protected virtual void OnPrintPage(PrintPageEventArgs e) {
			Graphics g = e.Graphics;
			Rectangle area = e.MarginBounds;
			float y = area.Top;
			page++;
			using(Font bold = new Font(Font, FontStyle.Bold)) {
				if(page == 1 && !string.IsNullOrEmpty(Name)) {
					using(Font title = new Font(Font.FontFamily, Font.Size * 1.6f, FontStyle.Bold)) { g.DrawString(Name, title, Brushes.Black, area.Left, y); y += title.GetHeight(g) * 1.5f; }
				}
				DataTable table = GetTable();
				if(table == null || table.Columns.Count == 0) { e.HasMorePages = false; return; }
				float colWidth = (float)area.Width / table.Columns.Count, lineH = Font.GetHeight(g) + 4;
				for(int c = 0; c < table.Columns.Count; c++)
					g.DrawString(table.Columns[c].Caption, bold, Brushes.Black, new RectangleF(area.Left + c * colWidth, y, colWidth - 4, lineH));
				y += lineH;
				g.DrawLine(Pens.Black, area.Left, y, area.Right, y);
				y += 2;
				while(nextRow < table.Rows.Count) {
					DataRow row = table.Rows[nextRow];
					float h = lineH;
					for(int c = 0; c < table.Columns.Count; c++) {
						SizeF sz = g.MeasureString(CellText(row[c]), Font, (int)colWidth - 4);
						h = Math.Max(h, Math.Min(sz.Height + 2, lineH * 5));
					}
					if(y + h > area.Bottom && y > area.Top + 3 * lineH) break;
					for(int c = 0; c < table.Columns.Count; c++) {
						RectangleF cell = new RectangleF(area.Left + c * colWidth, y, colWidth - 4, h);
						Image img = row[c] is byte[] || row[c] is Image ? CellImage(row[c]) : null;
						if(img != null) g.DrawImage(img, cell.X, cell.Y, Math.Min(16, img.Width), Math.Min(16, img.Height));
						else g.DrawString(CellText(row[c]), Font, Brushes.Black, cell);
					}
					y += h;
					nextRow++;
				}
			}
			DataTable t2 = GetTable();
			e.HasMorePages = t2 != null && nextRow < t2.Rows.Count;
		}
		static string CellText(object value) { return value == null || value is DBNull ? "" : value is bool ? ((bool)value ? "\u2611" : "\u2610") : Convert.ToString(value); }
		static Image CellImage(object value) {
			Image img = value as Image;
			if(img != null) return img;
			try { using(System.IO.MemoryStream ms = new System.IO.MemoryStream((byte[])value)) return new Bitmap(Image.FromStream(ms)); } catch(Exception) { return null; }
		}
		protected override void Dispose(bool disposing) { if(disposing && Font != null) Font.Dispose(); base.Dispose(disposing); }
	}
}
