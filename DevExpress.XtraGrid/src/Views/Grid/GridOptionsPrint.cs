/*
 * Stores the switches that decide how a grid view is printed. They cover which parts are output
 * (headers, footers, group footers, filter info, preview sections, details, grid lines), whether
 * groups and master rows are expanded for printing, whether columns are fit to the page width, and
 * whether print appearances and the odd/even row appearances are applied. All fourteen properties
 * share one setter pattern that drops unchanged values and otherwise calls OnChanged with the
 * name, old value and new value. Assign copies every field from another GridOptionsPrint in one
 * update block, and ConvertFromFlags sets twelve of them from a PrintOptionsFlags bit set.
 */
using System.ComponentModel;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraEditors.Repository;
using DevExpress.Data;
using DevExpress.Utils.Controls;
using DevExpress.Utils.Serializing;
namespace DevExpress.XtraGrid.Views.Grid {
	using DevExpress.Accessibility;

	public class GridOptionsPrint : ViewBaseOptions {
		/// <summary>
		/// There are fourteen flags, one per public property. A new one needs its own field, a
		/// constructor default, a property with a matching DefaultValue, and a line in Assign;
		/// without that line, copies will not carry it.
		/// </summary>
		private bool autoWidth,
			expandAllDetails,
			expandAllGroups,
			printDetails,
			printFilterInfo,
			printFooter,
			printGroupFooter,
			printHeader,
			printHorzLines,
			printPreview,
			printVertLines,
			usePrintStyles, enableAppearanceEvenRow, enableAppearanceOddRow;
		/// <summary>
		/// By default, printing expands groups, fits columns to the page width, and outputs
		/// headers, footers, group footers and both kinds of grid lines. Details, master-row
		/// expansion, filter info, preview, print styles and the odd/even row appearances start
		/// off. Each starting value must equal its property's DefaultValue, since that attribute is
		/// what designers and serializers compare against.
		/// </summary>
		public GridOptionsPrint() {
			this.enableAppearanceEvenRow = false;
			this.enableAppearanceOddRow = false;
			this.autoWidth = true;
			this.expandAllDetails = false;
			this.expandAllGroups = true;
			this.printDetails = false;
			this.printFilterInfo = false;
			this.printFooter = true;
			this.printGroupFooter = true;
			this.printHeader = true;
			this.printHorzLines = true;
			this.printPreview = false;
			this.printVertLines = true;
			this.usePrintStyles = false;
		}
		/// <summary>
		/// The description ties this to the OddRow print appearance. Like EnableAppearanceEvenRow,
		/// ConvertFromFlags never touches it, so only Assign or a direct set changes it.
		/// </summary>
		[XtraSerializableProperty(), DefaultValue(false), Description("Gets or sets whether the odd rows are painted using the appearance settings provided by the GridViewPrintAppearances.OddRow property when the grid control is printed.")]
		public virtual bool EnableAppearanceOddRow { 
			get { return enableAppearanceOddRow; }
			set {
				// This is the same guard as every setter here: assigning the current value returns
				// before OnChanged, so nothing is reported.
				if(EnableAppearanceOddRow == value) return;
				bool oldValue = EnableAppearanceOddRow;
				this.enableAppearanceOddRow = value;
				// The args carry the value captured before the write and the value read back
				// through the virtual getter afterwards.
				OnChanged(new BaseOptionChangedEventArgs("EnableAppearanceOddRow", oldValue, EnableAppearanceOddRow));
			}
		}
		[XtraSerializableProperty(), DefaultValue(false), Description("Gets or sets whether the even rows are painted using the appearance settings provided by the GridViewPrintAppearances.EvenRow property when the grid control is printed.")]
		public virtual bool EnableAppearanceEvenRow { 
			get { return enableAppearanceEvenRow; }
			set {
				if(EnableAppearanceEvenRow == value) return;
				bool oldValue = EnableAppearanceEvenRow;
				this.enableAppearanceEvenRow = value;
				OnChanged(new BaseOptionChangedEventArgs("EnableAppearanceEvenRow", oldValue, EnableAppearanceEvenRow));
			}
		}
		[DefaultValue(true), Description("Gets or sets a value specifying whether printed columns' widths are automatically changed so that the view fits the page width.")]
		[XtraSerializableProperty()]
		public virtual bool AutoWidth {
			get { return this.autoWidth; }
			set { 
				if(AutoWidth == value) return;
				bool oldValue = AutoWidth;
				this.autoWidth = value;
				OnChanged(new BaseOptionChangedEventArgs("AutoWidth", oldValue, AutoWidth));
			}
		}
		/// <summary>
		/// ExpandAllDetails and PrintDetails are separate switches; setting one does not change the
		/// other here.
		/// </summary>
		[XtraSerializableProperty(), DefaultValue(false), Description("Gets or sets a value specifying whether the view is printed with all master rows expanded.")]
		public virtual bool ExpandAllDetails {
			get { return this.expandAllDetails; }
			set { 
				if(ExpandAllDetails == value) return;
				bool oldValue = ExpandAllDetails;
				this.expandAllDetails = value;
				OnChanged(new BaseOptionChangedEventArgs("ExpandAllDetails", oldValue, ExpandAllDetails));
			}
		}
		[XtraSerializableProperty(), DefaultValue(true), Description("Gets or sets a value specifying whether the view is printed with all group rows expanded.")]
		public virtual bool ExpandAllGroups {
			get { return this.expandAllGroups; }
			set { 
				if(ExpandAllGroups == value) return;
				bool oldValue = ExpandAllGroups;
				this.expandAllGroups = value;
				OnChanged(new BaseOptionChangedEventArgs("ExpandAllGroups", oldValue, ExpandAllGroups));
			}
		}
		[XtraSerializableProperty(), DefaultValue(false), Description("Gets or sets a value specifying whether details can be visible within the printed view.")]
		public virtual bool PrintDetails {
			get { return this.printDetails; }
			set { 
				if(PrintDetails == value) return;
				bool oldValue = PrintDetails;
				this.printDetails = value;
				OnChanged(new BaseOptionChangedEventArgs("PrintDetails", oldValue, PrintDetails));
			}
		}
		[DefaultValue(false), Description("Gets or sets a value specifying whether the filter panel is printed.")]
		[XtraSerializableProperty()]
		public virtual bool PrintFilterInfo {
			get { return this.printFilterInfo; }
			set { 
				if(PrintFilterInfo == value) return;
				bool oldValue = PrintFilterInfo;
				this.printFilterInfo = value;
				OnChanged(new BaseOptionChangedEventArgs("PrintFilterInfo", oldValue, PrintFilterInfo));
			}
		}
		[Description("Gets or sets a value specifying whether the view footer is printed."), DefaultValue(true), XtraSerializableProperty()]
		public virtual bool PrintFooter {
			get { return this.printFooter; }
			set { 
				if(PrintFooter == value) return;
				bool oldValue = PrintFooter;
				this.printFooter = value;
				OnChanged(new BaseOptionChangedEventArgs("PrintFooter", oldValue, PrintFooter));
			}
		}
		[Description("Gets or sets a value specifying whether group footers are printed."), DefaultValue(true), XtraSerializableProperty()]
		public virtual bool PrintGroupFooter {
			get { return this.printGroupFooter; }
			set { 
				if(PrintGroupFooter == value) return;
				bool oldValue = PrintGroupFooter;
				this.printGroupFooter = value;
				OnChanged(new BaseOptionChangedEventArgs("PrintGroupFooter", oldValue, PrintGroupFooter));
			}
		}
		[XtraSerializableProperty(), DefaultValue(true), Description("Gets or sets a value specifying whether column headers are printed.")]
		public virtual bool PrintHeader {
			get { return this.printHeader; }
			set { 
				if(PrintHeader == value) return;
				bool oldValue = PrintHeader;
				this.printHeader = value;
				OnChanged(new BaseOptionChangedEventArgs("PrintHeader", oldValue, PrintHeader));
			}
		}
		[Description("Gets or sets a value specifying whether horizontal grid lines are printed."), DefaultValue(true), XtraSerializableProperty()]
		public virtual bool PrintHorzLines {
			get { return this.printHorzLines; }
			set { 
				if(PrintHorzLines == value) return;
				bool oldValue = PrintHorzLines;
				this.printHorzLines = value;
				OnChanged(new BaseOptionChangedEventArgs("PrintHorzLines", oldValue, PrintHorzLines));
			}
		}
		[DefaultValue(false), Description("Gets or sets a value specifying whether the preview sections are printed."), XtraSerializableProperty()]
		public virtual bool PrintPreview {
			get { return this.printPreview; }
			set { 
				if(PrintPreview == value) return;
				bool oldValue = PrintPreview;
				this.printPreview = value;
				OnChanged(new BaseOptionChangedEventArgs("PrintPreview", oldValue, PrintPreview));
			}
		}
		[DefaultValue(true), XtraSerializableProperty(), Description("Gets or sets a value specifying whether vertical grid lines are printed.")]
		public virtual bool PrintVertLines {
			get { return this.printVertLines; }
			set { 
				if(PrintVertLines == value) return;
				bool oldValue = PrintVertLines;
				this.printVertLines = value;
				OnChanged(new BaseOptionChangedEventArgs("PrintVertLines", oldValue, PrintVertLines));
			}
		}
		[XtraSerializableProperty(), DefaultValue(false), Description("Gets or sets a value specifying whether print appearances are used when the grid control is printed.")]
		public virtual bool UsePrintStyles {
			get { return this.usePrintStyles; }
			set { 
				if(UsePrintStyles == value) return;
				bool oldValue = UsePrintStyles;
				this.usePrintStyles = value;
				OnChanged(new BaseOptionChangedEventArgs("UsePrintStyles", oldValue, UsePrintStyles));
			}
		}
		/// <summary>
		/// Mirrors the constructor for all fourteen fields, copied after base.Assign. The copy runs
		/// inside BeginUpdate/EndUpdate, with EndUpdate in finally so the block also closes on the
		/// early return.
		/// </summary>
		public override void Assign(BaseOptions options) {
			BeginUpdate();
			try {
				base.Assign(options);
				GridOptionsPrint opt = options as GridOptionsPrint;
				// A source that is not a GridOptionsPrint keeps these fields unchanged, while the
				// inherited settings are still copied.
				if(opt == null) return;
				// Direct field writes mean the copy raises none of the OnChanged calls the setters
				// would make.
				this.enableAppearanceOddRow = opt.EnableAppearanceOddRow;
				this.enableAppearanceEvenRow = opt.EnableAppearanceEvenRow;
				this.autoWidth = opt.AutoWidth;
				this.expandAllDetails = opt.ExpandAllDetails;
				this.expandAllGroups = opt.ExpandAllGroups;
				this.printDetails = opt.PrintDetails;
				this.printFilterInfo = opt.PrintFilterInfo;
				this.printFooter = opt.PrintFooter;
				this.printGroupFooter = opt.PrintGroupFooter;
				this.printHeader = opt.PrintHeader;
				this.printHorzLines = opt.PrintHorzLines; 
				this.printPreview = opt.PrintPreview;
				this.printVertLines = opt.PrintVertLines;
				this.usePrintStyles = opt.UsePrintStyles;
			}
			finally {
				EndUpdate();
			}
		}
		/// <summary>
		/// Each line tests one bit, so a missing bit turns the property off rather than leaving it
		/// alone. For example, flags holding only PrintHeader and AutoWidth leave those two true
		/// and set the other ten false, including ExpandAllGroups and PrintFooter, which default to
		/// true.
		/// </summary>
		internal void ConvertFromFlags(PrintOptionsFlags flags) {
			// Setting through the properties means each value that really changes raises its own
			// OnChanged, one call per change, with no enclosing BeginUpdate.
			AutoWidth = (flags & PrintOptionsFlags.AutoWidth) != 0;
			ExpandAllDetails = (flags & PrintOptionsFlags.ExpandAllDetails) != 0;
			ExpandAllGroups = (flags & PrintOptionsFlags.ExpandAllGroups) != 0;
			PrintDetails = (flags & PrintOptionsFlags.PrintDetails) != 0;
			PrintFilterInfo = (flags & PrintOptionsFlags.PrintFilterInfo) != 0;
			PrintFooter = (flags & PrintOptionsFlags.PrintFooter) != 0;
			PrintGroupFooter = (flags & PrintOptionsFlags.PrintGroupFooter) != 0;
			PrintHeader = (flags & PrintOptionsFlags.PrintHeader) != 0;
			PrintHorzLines = (flags & PrintOptionsFlags.PrintHorzLines) != 0;
			PrintPreview = (flags & PrintOptionsFlags.PrintPreview) != 0;
			PrintVertLines = (flags & PrintOptionsFlags.PrintVertLines) != 0;
			// EnableAppearanceOddRow and EnableAppearanceEvenRow are not set here and keep their
			// current values.
			UsePrintStyles = (flags & PrintOptionsFlags.UsePrintStyles) != 0;
		}
	}
}
