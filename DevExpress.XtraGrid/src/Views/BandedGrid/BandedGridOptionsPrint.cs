/*
 * Extends the grid print options with whether band headers are printed, true by default. The
 * setter reports real changes through OnChanged, and Assign copies the flag after the inherited
 * print settings inside one BeginUpdate/EndUpdate block.
 */
using System.ComponentModel;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Views.Grid;
using DevExpress.XtraEditors.Repository;
using DevExpress.Data;
using DevExpress.Utils.Controls;
using DevExpress.Utils.Serializing;
namespace DevExpress.XtraGrid.Views.BandedGrid {
	using DevExpress.Accessibility;

	public class BandedGridOptionsPrint : GridOptionsPrint {
		private bool printBandHeader;
		public BandedGridOptionsPrint() {
			this.printBandHeader = true;
		}
		[XtraSerializableProperty(), DefaultValue(true), Description("Gets or sets a value specifying whether band headers are printed.")]
		public virtual bool PrintBandHeader {
			get { return printBandHeader; } 
			set {
				if(PrintBandHeader == value) return;
				bool oldValue = PrintBandHeader;
				this.printBandHeader = value;
				OnChanged(new BaseOptionChangedEventArgs("PrintBandHeader", oldValue, PrintBandHeader));
			}
		}
		public override void Assign(BaseOptions options) {
			BeginUpdate();
			try {
				base.Assign(options);
				BandedGridOptionsPrint opt = options as BandedGridOptionsPrint;
				if(opt == null) return;
				// This is a direct field write, so the copy raises no OnChanged of its own; a
				// non-banded source leaves this flag as it was.
				this.printBandHeader = opt.PrintBandHeader;
			}
			finally {
				EndUpdate();
			}
		}
	}
}
