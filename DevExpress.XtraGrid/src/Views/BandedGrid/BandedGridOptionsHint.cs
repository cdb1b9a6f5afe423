/*
 * Adds one switch to the grid hint options: whether band headers with truncated captions show
 * hints, true by default. Its setter reports real changes, and Assign copies it after the
 * inherited hint settings.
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

	public class BandedGridOptionsHint : GridOptionsHint {
		private bool showBandHeaderHints;
		public BandedGridOptionsHint() {
			this.showBandHeaderHints = true;
		}
		[Description("Gets or sets a value spoecifying whether hints are displayed for band headers with truncated captions."), XtraSerializableProperty(), DefaultValue(true)]
		public virtual bool ShowBandHeaderHints {
			get { return showBandHeaderHints; }
			set {
				// Setting the current value returns before OnChanged, so repeated assignments
				// raise nothing.
				if(ShowBandHeaderHints == value) return;
				bool oldValue = ShowBandHeaderHints;
				this.showBandHeaderHints = value;
				OnChanged(new BaseOptionChangedEventArgs("ShowBandHeaderHints", oldValue, ShowBandHeaderHints));
			}
		}
		public override void Assign(BaseOptions options) {
			BeginUpdate();
			try {
				base.Assign(options);
				BandedGridOptionsHint opt = options as BandedGridOptionsHint;
				// A plain GridOptionsHint source leaves showBandHeaderHints unchanged; only the
				// inherited fields are copied.
				if(opt == null) return;
				this.showBandHeaderHints = opt.ShowBandHeaderHints;
			}
			finally {
				EndUpdate();
			}
		}
	}
}
