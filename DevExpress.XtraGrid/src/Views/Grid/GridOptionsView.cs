/*
 * Holds the display switches of the grid view: line, header, panel, footer, indicator and preview
 * visibility, automatic sizing, cell merging, odd and even row appearance, group row painting and
 * the new item row position. Each public setter ignores a value equal to the current one;
 * otherwise it stores the value and calls OnChanged with the property name and the old and new
 * values. The constructor and Assign write the backing fields directly, so neither raises those
 * per-property notifications. ConvertFromFlags maps a ViewOptionsFlags bit set onto the properties
 * through their setters.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.Design.Serialization;
using DevExpress.Utils;
using DevExpress.Utils.Controls;
using DevExpress.Utils.Serializing;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Grid.ViewInfo;
using DevExpress.XtraGrid.Views.Base;
namespace DevExpress.XtraGrid.Views.Grid {
	public class GridOptionsView : ColumnViewOptionsView {

		public GridOptionsView()
			: base() {
			// Defaults go to the fields rather than the properties, so building an instance calls
			// no OnChanged. Each value here matches the DefaultValue attribute on its property
			// below.
			enableAppearanceEvenRow = enableAppearanceOddRow = false;
			allowCellMerge = false;
			groupDrawMode = GroupDrawMode.Default;
			newItemRowPosition = NewItemRowPosition.None;
			autoCalcPreviewLineCount = false;
			columnAutoWidth = true;
			rowAutoHeight = false;
			showChildrenInGroupPanel = false;
			showColumnHeaders = true;
			showDetailButtons = true;
			showAutoFilterRow = false;
			showFooter = false;
			showGroupedColumns = false;
			showGroupPanel = true;
			showHorzLines = true;
			showIndicator = true;
			showPreview = false;
			showVertLines = true;
		}
		#region Properties
		/// <summary>
		/// These are the backing fields for the properties below; within this class only the
		/// constructor, the property setters and Assign write them.
		/// </summary>
		bool autoCalcPreviewLineCount;
		bool allowCellMerge;
		bool columnAutoWidth;
		bool rowAutoHeight;
		bool showChildrenInGroupPanel;
		bool showColumnHeaders;
		bool showDetailButtons;
		bool showFooter;
		bool showGroupedColumns;
		bool showGroupPanel;
		bool showHorzLines;
		bool showIndicator;
		bool showPreview;
		bool showVertLines;
		bool showAutoFilterRow;
		bool enableAppearanceEvenRow;
		bool enableAppearanceOddRow;
		NewItemRowPosition newItemRowPosition;
		GroupDrawMode groupDrawMode;

		[XtraSerializableProperty, DefaultValue(GroupDrawMode.Default)]
		[Description("Gets or sets a value specifying how the group rows should be painted.")]
		public virtual GroupDrawMode GroupDrawMode {
			get { return groupDrawMode; }
			set {
				// Each setter follows the same order: compare through the getter, keep the old
				// value, store the new one, then notify with the name and the old and new values.
				// The early return means that setting GroupDrawMode to its current value raises
				// nothing.
				if(GroupDrawMode == value) return;
				GroupDrawMode val = GroupDrawMode;
				groupDrawMode = value;
				OnChanged(new BaseOptionChangedEventArgs("GroupDrawMode", val, GroupDrawMode));
			}
		}

		[XtraSerializableProperty, DefaultValue(NewItemRowPosition.None)]
		[Description("Gets or sets the new item row's position within the view.")]
		public virtual NewItemRowPosition NewItemRowPosition {
			get { return newItemRowPosition; }
			set {
				if(NewItemRowPosition == value) return;
				NewItemRowPosition val = NewItemRowPosition;
				newItemRowPosition = value;
				OnChanged(new BaseOptionChangedEventArgs("NewItemRowPosition", val, NewItemRowPosition));
			}
		}

		[DefaultValue(false), XtraSerializableProperty, Description("Gets or sets a value specifying whether the number of text lines within preview sections is calculated automatically depending on their contents.")]
		public virtual bool AutoCalcPreviewLineCount {
			get { return autoCalcPreviewLineCount; }
			set {
				if(AutoCalcPreviewLineCount == value) return;
				bool val = AutoCalcPreviewLineCount;
				autoCalcPreviewLineCount = value;
				OnChanged(new BaseOptionChangedEventArgs("AutoCalcPreviewLineCount", val, AutoCalcPreviewLineCount));
			}
		}

		[DefaultValue(true), XtraSerializableProperty, Description("Gets or sets a value specifying whether column widths are automatically modified so that the total columns' width matches the view's width.")]
		public virtual bool ColumnAutoWidth {
			get { return columnAutoWidth; }
			set {
				if(ColumnAutoWidth == value) return;
				bool val = ColumnAutoWidth;
				columnAutoWidth = value;
				OnChanged(new BaseOptionChangedEventArgs("ColumnAutoWidth", val, ColumnAutoWidth));
			}
		}

		[XtraSerializableProperty, DefaultValue(false), Description("Gets or sets whether neighboring cells with identical values can merge.")]
		public virtual bool AllowCellMerge {
			get { return allowCellMerge; }
			set {
				if(AllowCellMerge == value) return;
				bool val = AllowCellMerge;
				allowCellMerge = value;
				OnChanged(new BaseOptionChangedEventArgs("AllowCellMerge", val, AllowCellMerge));
			}
		}

		[DefaultValue(false), XtraSerializableProperty, Description("Gets or sets a value specifying whether the height of each data row is automatically adjusted to completely display the contents of its cells.")]
		public virtual bool RowAutoHeight {
			get { return rowAutoHeight; }
			set {
				if(RowAutoHeight == value) return;
				bool val = RowAutoHeight;
				rowAutoHeight = value;
				OnChanged(new BaseOptionChangedEventArgs("RowAutoHeight", val, RowAutoHeight));
			}
		}

		[XtraSerializableProperty, DefaultValue(false), Description("Gets or sets a value specifying whether the view's group panel acts as a joined group panel.")]
		public virtual bool ShowChildrenInGroupPanel {
			get { return showChildrenInGroupPanel; }
			set {
				if(ShowChildrenInGroupPanel == value) return;
				bool val = ShowChildrenInGroupPanel;
				showChildrenInGroupPanel = value;
				OnChanged(new BaseOptionChangedEventArgs("ShowChildrenInGroupPanel", val, ShowChildrenInGroupPanel));
			}
		}

		[XtraSerializableProperty, DefaultValue(true), Description("Gets or sets a value specifying whether column headers are displayed.")]
		public virtual bool ShowColumnHeaders {
			get { return showColumnHeaders; }
			set {
				if(ShowColumnHeaders == value) return;
				bool val = ShowColumnHeaders;
				showColumnHeaders = value;
				OnChanged(new BaseOptionChangedEventArgs("ShowColumnHeaders", val, ShowColumnHeaders));
			}
		}

		[XtraSerializableProperty, DefaultValue(false), Description("Gets or sets whether the auto filter row is displayed.")]
		public virtual bool ShowAutoFilterRow {
			get { return showAutoFilterRow; }
			set {
				if(ShowAutoFilterRow == value) return;
				bool val = ShowAutoFilterRow;
				showAutoFilterRow = value;
				OnChanged(new BaseOptionChangedEventArgs("ShowAutoFilterRow", val, ShowAutoFilterRow));
			}
		}

		[DefaultValue(true), XtraSerializableProperty, Description("Gets or sets a value specifying whether master rows display master-detail expand buttons.")]
		public virtual bool ShowDetailButtons {
			get { return showDetailButtons; }
			set {
				if(ShowDetailButtons == value) return;
				bool val = ShowDetailButtons;
				showDetailButtons = value;
				OnChanged(new BaseOptionChangedEventArgs("ShowDetailButtons", val, ShowDetailButtons));
			}
		}

		[XtraSerializableProperty, DefaultValue(false), Description("Gets or sets a value specifying whether the view footer is displayed.")]
		public virtual bool ShowFooter {
			get { return showFooter; }
			set {
				if(ShowFooter == value) return;
				bool val = ShowFooter;
				showFooter = value;
				OnChanged(new BaseOptionChangedEventArgs("ShowFooter", val, ShowFooter));
			}
		}

		[XtraSerializableProperty, DefaultValue(false), Description("Gets or sets a value specifying whether grouping columns are displayed within the view.")]
		public virtual bool ShowGroupedColumns {
			get { return showGroupedColumns; }
			set {
				if(ShowGroupedColumns == value) return;
				bool val = ShowGroupedColumns;
				showGroupedColumns = value;
				OnChanged(new BaseOptionChangedEventArgs("ShowGroupedColumns", val, ShowGroupedColumns));
			}
		}

		[DefaultValue(true), XtraSerializableProperty, Description("Gets or sets a value specifying whether the group panel is displayed.")]
		public virtual bool ShowGroupPanel {
			get { return showGroupPanel; }
			set {
				if(ShowGroupPanel == value) return;
				bool val = ShowGroupPanel;
				showGroupPanel = value;
				OnChanged(new BaseOptionChangedEventArgs("ShowGroupPanel", val, ShowGroupPanel));
			}
		}

		[DefaultValue(true), XtraSerializableProperty, Description("Gets or sets a value specifying whether horizontal grid lines are displayed.")]
		public virtual bool ShowHorzLines {
			get { return showHorzLines; }
			set {
				if(ShowHorzLines == value) return;
				bool val = ShowHorzLines;
				showHorzLines = value;
				OnChanged(new BaseOptionChangedEventArgs("ShowHorzLines", val, ShowHorzLines));
			}
		}

		[XtraSerializableProperty, DefaultValue(true), Description("Gets or sets a value specifying whether the row indicator panel is displayed.")]
		public virtual bool ShowIndicator {
			get { return showIndicator; }
			set {
				if(ShowIndicator == value) return;
				bool val = ShowIndicator;
				showIndicator = value;
				OnChanged(new BaseOptionChangedEventArgs("ShowIndicator", val, ShowIndicator));
			}
		}

		[Obsolete("Use the NewItemRowPosition property of the view's OptionsView object instead."),
		EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(false)]
		public bool ShowNewItemRow {
			// This is a view of NewItemRowPosition: it reads true for any position other than
			// None, so Top and Bottom both give true.
			get { return NewItemRowPosition != NewItemRowPosition.None; }
			// Writing true selects Bottom, so setting true while the position is Top moves the row
			// to Bottom; writing false selects None. The NewItemRowPosition setter raises the
			// change notice, and nothing if the position is unchanged.
			set { NewItemRowPosition = value ? NewItemRowPosition.Bottom : NewItemRowPosition.None; }
		}
		
		[DefaultValue(false), XtraSerializableProperty, Description("Gets or sets a value specifying whether preview sections are displayed.")]
		public virtual bool ShowPreview {
			get { return showPreview; }
			set {
				if(ShowPreview == value) return;
				bool val = ShowPreview;
				showPreview = value;
				OnChanged(new BaseOptionChangedEventArgs("ShowPreview", val, ShowPreview));
			}
		}

		[DefaultValue(true), XtraSerializableProperty, Description("Gets or sets a value specifying whether vertical grid lines are displayed.")]
		public virtual bool ShowVertLines {
			get { return showVertLines; }
			set {
				if(ShowVertLines == value) return;
				bool val = ShowVertLines;
				showVertLines = value;
				OnChanged(new BaseOptionChangedEventArgs("ShowVertLines", val, ShowVertLines));
			}
		}

		[DefaultValue(false), XtraSerializableProperty, Description("Gets or sets whether the odd rows are painted using the appearance settings provided by the GridViewAppearances.OddRow property.")]
		public virtual bool EnableAppearanceOddRow {
			get { return enableAppearanceOddRow; }
			set {
				if(EnableAppearanceOddRow == value) return;
				bool val = EnableAppearanceOddRow;
				enableAppearanceOddRow = value;
				OnChanged(new BaseOptionChangedEventArgs("EnableAppearanceOddRow", val, EnableAppearanceOddRow));
			}
		}

		[DefaultValue(false), XtraSerializableProperty, Description("Gets or sets whether the even rows are painted using the appearance settings provided by the GridViewAppearances.EvenRow property.")]
		public virtual bool EnableAppearanceEvenRow {
			get { return enableAppearanceEvenRow; }
			set {
				if(EnableAppearanceEvenRow == value) return;
				bool val = EnableAppearanceEvenRow;
				enableAppearanceEvenRow = value;
				OnChanged(new BaseOptionChangedEventArgs("EnableAppearanceEvenRow", val, EnableAppearanceEvenRow));
			}
		}

		#endregion
		#region Assign
		/// <summary>
		/// Copies the options of another GridOptionsView inside a BeginUpdate/EndUpdate pair.
		/// base.Assign runs first, so the base classes' settings are copied even when the source is
		/// not a GridOptionsView. In that case the method returns early, and the finally block
		/// still calls EndUpdate.
		/// </summary>
		public override void Assign(BaseOptions options) {
			BeginUpdate();
			try {
				base.Assign(options);
				GridOptionsView source = options as GridOptionsView;
				if(source == null) return;
				// Fields are written directly, bypassing the setters, so no per-property OnChanged
				// fires here. Values are read through the source's virtual getters, so an advanced
				// banded source yields false for allowCellMerge and rowAutoHeight, and any banded
				// source yields true for showGroupedColumns, whatever their fields hold.
				enableAppearanceEvenRow = source.EnableAppearanceEvenRow;
				enableAppearanceOddRow = source.EnableAppearanceOddRow;

				allowCellMerge = source.AllowCellMerge;
				showAutoFilterRow = source.ShowAutoFilterRow;
				autoCalcPreviewLineCount = source.AutoCalcPreviewLineCount;
				columnAutoWidth = source.ColumnAutoWidth;
				rowAutoHeight = source.RowAutoHeight;
				showChildrenInGroupPanel = source.ShowChildrenInGroupPanel;
				showColumnHeaders = source.ShowColumnHeaders;
				showDetailButtons = source.ShowDetailButtons;
				showFooter = source.ShowFooter;
				showGroupedColumns = source.ShowGroupedColumns;
				showGroupPanel = source.ShowGroupPanel;
				showHorzLines = source.ShowHorzLines;
				showIndicator = source.ShowIndicator;
				showPreview = source.ShowPreview;
				showVertLines = source.ShowVertLines;
				newItemRowPosition = source.NewItemRowPosition;
				groupDrawMode = source.GroupDrawMode;
			} finally {
				EndUpdate();
			}
		}
		#endregion
		/// <summary>
		/// Sets each listed option from one bit of a ViewOptionsFlags value: a set bit gives true
		/// and a clear bit gives false. It goes through the public setters without BeginUpdate, so
		/// every option that actually changes raises its own OnChanged. Options with no flag here,
		/// such as AllowCellMerge, RowAutoHeight, ShowAutoFilterRow, GroupDrawMode and both
		/// appearance switches, keep their current values.
		/// </summary>
		internal void ConvertFromFlags(ViewOptionsFlags flags) {
			AutoCalcPreviewLineCount = ((flags & ViewOptionsFlags.AutoCalcPreviewLineCount) != 0);
			// On advanced banded options ColumnAutoWidth forwards to this class's setter, so the
			// AutoWidth bit still applies there.
			ColumnAutoWidth = ((flags & ViewOptionsFlags.AutoWidth) != 0);
			ShowChildrenInGroupPanel = ((flags & ViewOptionsFlags.ShowChildrenInGroupPanel) != 0);
			ShowColumnHeaders = ((flags & ViewOptionsFlags.ShowColumns) != 0);
			ShowDetailButtons = ((flags & ViewOptionsFlags.ShowDetailButtons) != 0);
			// ShowFilterPanel is declared in ColumnViewOptionsView but is mapped here together
			// with the other view flags.
			ShowFilterPanel = ((flags & ViewOptionsFlags.ShowFilterPanel) != 0);
			ShowFooter = ((flags & ViewOptionsFlags.ShowFooter) != 0);
			// On banded options the ShowGroupedColumns setter is overridden to do nothing, so this
			// bit has no effect there.
			ShowGroupedColumns = ((flags & ViewOptionsFlags.ShowGroupedColumns) != 0);
			ShowGroupPanel = ((flags & ViewOptionsFlags.ShowGroupPanel) != 0);
			ShowHorzLines = ((flags & ViewOptionsFlags.ShowHorzLines) != 0);
			ShowIndicator = ((flags & ViewOptionsFlags.ShowIndicator) != 0);
			// Only two positions can come from this flag: a set bit gives Bottom and a clear bit
			// gives None. A current Top position is therefore replaced either way.
			NewItemRowPosition = ((flags & ViewOptionsFlags.ShowNewItemRow) != 0) ? NewItemRowPosition.Bottom : NewItemRowPosition.None;
			ShowPreview = ((flags & ViewOptionsFlags.ShowPreview) != 0);
			ShowVertLines = ((flags & ViewOptionsFlags.ShowVertLines) != 0);
		}

	}
}
