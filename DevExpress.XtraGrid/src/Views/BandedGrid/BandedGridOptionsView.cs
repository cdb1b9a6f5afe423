/*
 * Display options for banded grid views. They add the band panel visibility switch, which raises
 * change notification when set and is copied in Assign. ShowGroupedColumns is pinned to true: its
 * setter discards writes, and attributes hide it from serialization and the designer.
 */
using System.ComponentModel;
using System.ComponentModel.Design.Serialization;
using DevExpress.Utils;
using DevExpress.Utils.Controls;
using DevExpress.Utils.Serializing;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Grid;

namespace DevExpress.XtraGrid.Views.BandedGrid {
	public class BandedGridOptionsView : GridOptionsView {
		public BandedGridOptionsView() : base () {
			showBands = true;
		}

		#region Properties
		bool showBands;

		[XtraSerializableProperty(XtraSerializationVisibility.Hidden), EditorBrowsable(EditorBrowsableState.Never), DefaultValue(true),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(false),
		Description("Gets or sets a value specifying whether grouping columns should be displayed within the view.")]
		public override bool ShowGroupedColumns {
			get { return true; }
			set {}
		}

		[XtraSerializableProperty, DefaultValue(true), Description("Gets or sets a value specifying whether the band panel is displayed.")]
		public virtual bool ShowBands {
			get { return showBands; }
			set {
				// Comparing first means that writing the current value raises no OnChanged.
				if(ShowBands == value) return;
				bool val = ShowBands;
				showBands = value;
				OnChanged(new BaseOptionChangedEventArgs("ShowBands", val, ShowBands));
			}
		}
		#endregion
		#region Assign
		public override void Assign(BaseOptions options) {
			BeginUpdate();
			try {
				base.Assign(options);
				BandedGridOptionsView source = options as BandedGridOptionsView;
				if(source == null) return;
				// This writes the field inside the BeginUpdate/EndUpdate pair, so no ShowBands
				// notice fires here. A source that is not banded leaves the value as it is, and
				// the finally block still ends the update after the early return.
				showBands = source.ShowBands;
			} finally {
				EndUpdate();
			}
		}
		#endregion
	}
}
