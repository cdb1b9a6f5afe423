/*
 * Keeps two hint switches for a grid view, one for truncated cell content and one for truncated
 * column header captions, both true by default. Each setter ignores an unchanged value and
 * otherwise reports the property name with the old and new value through OnChanged. Assign copies
 * both fields from another GridOptionsHint after the inherited options, wrapped in
 * BeginUpdate/EndUpdate.
 */
using System.ComponentModel;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Views.Grid;
using DevExpress.XtraEditors.Repository;
using DevExpress.Data;
using DevExpress.Utils.Controls;
using DevExpress.Utils.Serializing;
namespace DevExpress.XtraGrid.Views.Grid {
	using DevExpress.Accessibility;

	public class GridOptionsHint : ViewBaseOptions {
		private bool showCellHints, showColumnHeaderHints;
		public GridOptionsHint() {
			this.showCellHints = true;
			this.showColumnHeaderHints = true;
		}
		[XtraSerializableProperty(), DefaultValue(true), Description("Gets or sets a value specifying whether hints are displayed for cells with truncated content.")]
		public virtual bool ShowCellHints {
			get { return showCellHints; }
			set {
				if(ShowCellHints == value) return;
				bool oldValue = ShowCellHints;
				this.showCellHints = value;
				OnChanged(new BaseOptionChangedEventArgs("ShowCellHints", oldValue, ShowCellHints));
			}
		}
		[XtraSerializableProperty(), Description("Gets or sets a value specifying whether hints are displayed for column headers displaying truncated captions."), DefaultValue(true)]
		public virtual bool ShowColumnHeaderHints {
			get { return showColumnHeaderHints; }
			set {
				if(ShowColumnHeaderHints == value) return;
				bool oldValue = ShowColumnHeaderHints;
				this.showColumnHeaderHints = value;
				OnChanged(new BaseOptionChangedEventArgs("ShowColumnHeaderHints", oldValue, ShowColumnHeaderHints));
			}
		}
		/// <summary>
		/// EndUpdate sits in finally, so it runs on the early return for a source of another type
		/// as well as after a full copy. Fields are written directly, so no per-property OnChanged
		/// fires.
		/// </summary>
		public override void Assign(BaseOptions options) {
			BeginUpdate();
			try {
				base.Assign(options);
				GridOptionsHint opt = options as GridOptionsHint;
				if(opt == null) return;
				this.showCellHints = opt.ShowCellHints;
				this.showColumnHeaderHints = opt.ShowColumnHeaderHints;
			}
			finally {
				EndUpdate();
			}
		}
	}
}
