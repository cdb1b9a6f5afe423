/*
 * Options for the advanced banded grid view. They extend the banded options and turn column auto
 * width off by default. Cell merging and automatic row height are pinned to false: their setters
 * discard any value, and attributes hide both from serialization, the designer and the property
 * grid.
 */
using DevExpress.Utils;
using DevExpress.Utils.Serializing;
using DevExpress.Utils.Controls;
using System.ComponentModel;

using DevExpress.XtraGrid.Views.Base;

namespace DevExpress.XtraGrid.Views.BandedGrid {
	public class AdvBandedGridOptionsView : BandedGridOptionsView {
		public AdvBandedGridOptionsView() : base() {
			// The base constructor has already set this to true, so this write goes through the
			// base setter and raises one OnChanged from true to false; the DefaultValue(false) on
			// the override matches it.
			ColumnAutoWidth = false;
		}

		#region Properties
		[XtraSerializableProperty(XtraSerializationVisibility.Hidden), EditorBrowsable(EditorBrowsableState.Never),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(false)]
		public override bool AllowCellMerge {
			get { return false; }
			set { }
		}

		[XtraSerializableProperty(XtraSerializationVisibility.Hidden), EditorBrowsable(EditorBrowsableState.Never),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(false)]
		public override bool RowAutoHeight {
			get { return false; }
			set { }
		}

		[DefaultValue(false), Description("Gets or sets a value which specifies whether column widths are automatically modified so that the total width of all the columns matches the view's width.")]
		public override bool ColumnAutoWidth {
			get { return base.ColumnAutoWidth; }
			set { base.ColumnAutoWidth = value; }
		}		
		#endregion
	}
}
