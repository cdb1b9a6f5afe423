// Stand-in for the DevExpress tree list control (DevExpress.XtraTreeList): option sets and appearances,
// written from the callers in this project.
using System;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Xml;
using DevExpress.Utils;

namespace DevExpress.XtraTreeList {
	/// <summary>Options whose change alters what the tree shows: setting one redraws the tree.</summary>
	[TypeConverter(typeof(ExpandableObjectConverter))]
	public class TreeListOptionsBase {
		internal TreeList tree;
		protected void Set<T>(ref T field, T value) { field = value; if(tree != null) tree.LayoutChanged(); }
	}

	public class TreeListOptionsBehavior : TreeListOptionsBase {
		public bool Editable { get; set; } = true;
		public bool DragNodes { get; set; }
		public bool KeepSelectedOnClick { get; set; } = true;
		public bool AutoFocusNewNode { get; set; }
		public bool AllowExpandOnDblClick { get; set; } = true;
	}

	public class TreeListOptionsView : TreeListOptionsBase {
		bool showColumns = true, showHorzLines = true, showVertLines = true, showIndicator = true, showButtons = true, showRoot = true, autoWidth = true;
		bool showPreview, showCheckBoxes, showIndentAsRowStyle, evenRow, oddRow, autoCalcPreviewLineCount;
		public bool ShowColumns { get { return showColumns; } set { Set(ref showColumns, value); } }
		public bool ShowHorzLines { get { return showHorzLines; } set { Set(ref showHorzLines, value); } }
		public bool ShowVertLines { get { return showVertLines; } set { Set(ref showVertLines, value); } }
		public bool ShowIndicator { get { return showIndicator; } set { Set(ref showIndicator, value); } }
		public bool ShowButtons { get { return showButtons; } set { Set(ref showButtons, value); } }
		public bool ShowRoot { get { return showRoot; } set { Set(ref showRoot, value); } }
		public bool ShowPreview { get { return showPreview; } set { Set(ref showPreview, value); } }
		public bool ShowCheckBoxes { get { return showCheckBoxes; } set { Set(ref showCheckBoxes, value); } }
		public bool ShowIndentAsRowStyle { get { return showIndentAsRowStyle; } set { Set(ref showIndentAsRowStyle, value); } }
		public bool EnableAppearanceEvenRow { get { return evenRow; } set { Set(ref evenRow, value); } }
		public bool EnableAppearanceOddRow { get { return oddRow; } set { Set(ref oddRow, value); } }
		public bool AutoWidth { get { return autoWidth; } set { Set(ref autoWidth, value); } }
		public bool AutoCalcPreviewLineCount { get { return autoCalcPreviewLineCount; } set { Set(ref autoCalcPreviewLineCount, value); } }
	}

	public class TreeListOptionsSelection : TreeListOptionsBase {
		bool multiSelect, focusedCell = true, focusedRow = true;
		public bool MultiSelect { get { return multiSelect; } set { Set(ref multiSelect, value); } }
		public bool EnableAppearanceFocusedCell { get { return focusedCell; } set { Set(ref focusedCell, value); } }
		public bool EnableAppearanceFocusedRow { get { return focusedRow; } set { Set(ref focusedRow, value); } }
	}

	/// <summary>Kept for the callers; the stand-in shows no built-in column or footer menus.</summary>
	public class TreeListOptionsMenu : TreeListOptionsBase {
		public bool EnableColumnMenu { get; set; } = true;
		public bool EnableFooterMenu { get; set; } = true;
	}

	/// <summary>The appearances of the tree's parts; a change redraws the tree.</summary>
	public class TreeListAppearanceCollection : BaseAppearanceCollection {
		static readonly string[] names = { "Row", "FocusedRow", "FocusedCell", "SelectedRow", "Empty", "EvenRow", "OddRow", "HeaderPanel", "Preview", "HorzLine", "VertLine" };
		protected override void CreateAppearances() { foreach(string n in names) CreateAppearance(n); }
		public AppearanceObject Row { get { return this["Row"]; } }
		public AppearanceObject FocusedRow { get { return this["FocusedRow"]; } }
		public AppearanceObject FocusedCell { get { return this["FocusedCell"]; } }
		public AppearanceObject SelectedRow { get { return this["SelectedRow"]; } }
		public AppearanceObject Empty { get { return this["Empty"]; } }
		public AppearanceObject EvenRow { get { return this["EvenRow"]; } }
		public AppearanceObject OddRow { get { return this["OddRow"]; } }
		public AppearanceObject HeaderPanel { get { return this["HeaderPanel"]; } }
		public AppearanceObject Preview { get { return this["Preview"]; } }
		/// <summary>
		/// Reads appearances from an XML file whose elements are named after the appearances, e.g.
		/// &lt;Row BackColor="White" ForeColor="Black" Font="Tahoma, 8.25pt" /&gt;. A missing file changes nothing.
		/// </summary>
		public void RestoreLayoutFromXml(string xmlFile) {
			if(!File.Exists(xmlFile)) return;
			XmlDocument doc = new XmlDocument();
			doc.Load(xmlFile);
			foreach(XmlNode n in doc.DocumentElement.ChildNodes) {
				AppearanceObject a = n is XmlElement ? this[n.Name] : null;
				if(a == null) continue;
				XmlElement e = (XmlElement)n;
				ColorConverter cc = new ColorConverter();
				if(e.HasAttribute("BackColor")) a.BackColor = (Color)cc.ConvertFromInvariantString(e.GetAttribute("BackColor"));
				if(e.HasAttribute("BackColor2")) a.BackColor2 = (Color)cc.ConvertFromInvariantString(e.GetAttribute("BackColor2"));
				if(e.HasAttribute("ForeColor")) a.ForeColor = (Color)cc.ConvertFromInvariantString(e.GetAttribute("ForeColor"));
				if(e.HasAttribute("Font")) a.Font = (Font)new FontConverter().ConvertFromInvariantString(e.GetAttribute("Font"));
			}
		}
	}
}
