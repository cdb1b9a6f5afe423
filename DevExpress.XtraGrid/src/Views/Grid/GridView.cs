/*
 * Extends a grid view with filter-row criteria building, option objects, layout properties, legacy
 * flag properties and data synchronization from another view. A filter-row value passes through
 * CreateFilterRowInfo, which picks an equality or prefix-like condition and pairs the criteria
 * string with display text built by GetAutoFilterDisplayText. Most layout setters clamp the
 * incoming value, return early when nothing changed and then call LayoutChanged. The obsolete flag
 * properties read as None and only write into the option objects while IsLoading is true.
 * SynchronizeData holds back sorting, synchronization and total-summary updates until the base
 * copy and the group-summary assignment finish.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Design;
using System.Drawing.Drawing2D;
using System.Runtime;
using System.Windows.Forms;

using DevExpress.XtraGrid;
using DevExpress.XtraGrid.Drawing;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Layout;
using DevExpress.XtraGrid.Views;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Views.Base.ViewInfo;
using DevExpress.XtraGrid.Views.Behaviors;
using DevExpress.XtraGrid.Views.Grid.ViewInfo;
using DevExpress.XtraGrid.Views.Grid.Handler;
using DevExpress.Utils;
using DevExpress.Utils.Serializing;
using DevExpress.Utils.DataAccess;
using DevExpress.XtraPrinting;
using DevExpress.XtraGrid.Printing;
using DevExpress.Accessibility;
using DevExpress.Data;
using DevExpress.XtraEditors.Repository;
using DevExpress.Data.Filtering;
using DevExpress.XtraGrid.Localization;
using DevExpress.XtraGrid.Views.Grid.Customization;
using DevExpress.XtraGrid.Frames;
using DevExpress.XtraGrid.Drawing.Frames;

#pragma warning disable 618
namespace DevExpress.XtraGrid.Views.Grid {
	#region GridView
	public partial class GridView : ColumnView, IGridDesignTime, IDataControllerRelationSupport, IDataControllerValidationSupport, IAccessibleGrid {
		#region FilterInfo
		/// <summary>
		/// Builds the auto-filter entry for one column from a value typed in the filter row. The
		/// condition starts as the column's AutoFilterCondition, with Default read as Like. Certain
		/// editor types switch it to Equals, and DisplayText filter mode switches it back to Like.
		/// For example, "Sm" under Like yields a criteria of FieldName Like 'Sm%', a prefix match,
		/// while a date under Equals yields FieldName = value.
		/// </summary>
		ColumnFilterInfo CreateFilterRowInfo(GridColumn column, object _value) {
			string strValue = _value == null ? null : _value.ToString();
			// A null value, or one whose ToString is empty, clears the column's auto filter
			// instead of building a criteria.
			if(_value == null || strValue == string.Empty) return ColumnFilterInfo.Empty;
			RepositoryItem ri = GetRowCellRepositoryItem(-999997, column);
			AutoFilterCondition afc = column.OptionsFilter.AutoFilterCondition;
			if(afc == AutoFilterCondition.Default) afc = AutoFilterCondition.Like;
			// Values from check, date, lookup and image combo editors are matched exactly, because
			// a text prefix of them is not used as the condition.
			if(ri is RepositoryItemCheckEdit || ri is RepositoryItemDateEdit
				|| ri is RepositoryItemLookUpEdit || ri is RepositoryItemImageComboBox) {
				afc = AutoFilterCondition.Equals;
			}
			// This check runs last, so DisplayText filter mode overrides the Equals chosen for the
			// editor types above.
			if(column.GetFilterMode() == ColumnFilterMode.DisplayText) 
				afc = AutoFilterCondition.Like;			
			CriteriaOperator co;
			if(afc == AutoFilterCondition.Equals) {
				// Equals keeps the original typed value. Like below uses its string form with a
				// trailing wildcard.
				co = new BinaryOperator(column.FieldName, _value, BinaryOperatorType.Equal);
			} else {
				co = new BinaryOperator(column.FieldName, strValue + "%", BinaryOperatorType.Like);
			}
			string filter = co.ToString();
			// The criteria is stored as its string form, next to the display text and the raw
			// value, and is tagged as an AutoFilter entry.
			return new ColumnFilterInfo(filter, GetAutoFilterDisplayText(column, _value, afc), _value, ColumnFilterType.AutoFilter);
		}
		/// <summary>
		/// Produces the text shown for the filter, e.g. caption "Name", text "Sm" and Like give
		/// "[Name] ~ 'Sm'", while Equals gives "[Name] = 'Sm'".
		/// </summary>
		string GetAutoFilterDisplayText(GridColumn column, object _value, AutoFilterCondition condition) {
			string text = GetFilterDisplayTextByColumn(column, _value);
			string expr = string.Format("{0} '{1}'",
				condition == AutoFilterCondition.Equals ? "=" : "~", text);
			return string.Format("[{0}] {1}", column.Caption, expr);
		}

		#endregion
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content), Description("Provides access to the view's behavior options."),
		Category("Options"), XtraSerializableProperty(XtraSerializationVisibility.Content, XtraSerializationFlags.UseAssign)] 
		public GridOptionsBehavior OptionsBehavior { get { return base.OptionsBehavior as GridOptionsBehavior; } }
		/// <summary>
		/// Each ShouldSerialize method here lets the options object decide, for this view, whether
		/// it differs from its defaults and must be written out.
		/// </summary>
		internal bool ShouldSerializeOptionsBehavior() { return this.OptionsBehavior.ShouldSerializeCore(this); }

		[Description("Provides access to the view's hint options."), 
		Category("Options"), XtraSerializableProperty(XtraSerializationVisibility.Content, XtraSerializationFlags.UseAssign), 
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public GridOptionsHint OptionsHint { get { return _optionsHint; } }
		bool ShouldSerializeOptionsHint() { return OptionsHint.ShouldSerializeCore(this); }
		
		[Description("Provides access to the view's master-detail options."), 
		Category("Options"), XtraSerializableProperty(XtraSerializationVisibility.Content, XtraSerializationFlags.UseAssign), 
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public GridOptionsDetail OptionsDetail { get { return _optionsDetail; } }
		bool ShouldSerializeOptionsDetail() { return OptionsDetail.ShouldSerializeCore(this);}
		
		[Description("Provides access to the view's customization options."), 
		Category("Options"), XtraSerializableProperty(XtraSerializationVisibility.Content, XtraSerializationFlags.UseAssign), 
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public GridOptionsCustomization OptionsCustomization { get { return _optionsCustomization; } }
		bool ShouldSerializeOptionsCustomization() { return OptionsCustomization.ShouldSerializeCore(this);}
		
		[Description("Gets options regarding cell navigation."), Category("Options"),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content), XtraSerializableProperty(XtraSerializationVisibility.Content, XtraSerializationFlags.UseAssign)]
		public GridOptionsNavigation OptionsNavigation { get { return _optionsNavigation; } }
		bool ShouldSerializeOptionsNavigation() { return OptionsNavigation.ShouldSerializeCore(this);}

		[Description("Provides access to the view's selection options."),
		Category("Options"),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content), XtraSerializableProperty(XtraSerializationVisibility.Content, XtraSerializationFlags.UseAssign)]
		public GridOptionsSelection OptionsSelection { get { return base.OptionsSelection as GridOptionsSelection; } }
		bool ShouldSerializeOptionsSelection() { return OptionsSelection.ShouldSerializeCore(this); }
		
		[Description("Provides access to the view's display options."), 
		Category("Options"), 
		XtraSerializablePropertyId(4),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content), XtraSerializableProperty(XtraSerializationVisibility.Content, XtraSerializationFlags.UseAssign)] 
		public GridOptionsView OptionsView { get { return base.OptionsView as GridOptionsView; } }
		bool ShouldSerializeOptionsView() { return OptionsView.ShouldSerializeCore(this); }

		[Description("Provides access to the view's menu options."), 
		Category("Options"), 
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content), XtraSerializableProperty(XtraSerializationVisibility.Content, XtraSerializationFlags.UseAssign)] 
		public GridOptionsMenu OptionsMenu { get { return _optionsMenu; } }
		bool ShouldSerializeOptionsMenu() { return OptionsMenu.ShouldSerializeCore(this); }
		
		[Description("Provides access to the view's printing options."), 
		Category("Options"), 
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content), XtraSerializableProperty(XtraSerializationVisibility.Content, XtraSerializationFlags.UseAssign)] 
		public GridOptionsPrint OptionsPrint { get { return _optionsPrint; } }
		bool ShouldSerializeOptionsPrint() { return OptionsPrint.ShouldSerializeCore(this);}

		#region View properties
		[DefaultValue(2), Description("Gets or sets the width of frozen panel separators."),
			Category("Appearance"), XtraSerializableProperty()]
		public virtual int FixedLineWidth { 
			get { return fixedLineWidth; }
			set {
				if(value < 1) value = 1;
				if(value > 12) value = 12;
				if(FixedLineWidth == value) return;
				fixedLineWidth = value;
				LayoutChanged();
			}
		}
		[DefaultValue(-1), Description("Gets or sets the width of the row indicator panel."),
		Category("Appearance"), XtraSerializableProperty()]
		public virtual int IndicatorWidth { 
			get { return indicatorWidth; }
			set {
				// Any value below 4 collapses to -1, the default, so widths 0 through 3 cannot be
				// set.
				if(value < 4) value = -1;
				if(IndicatorWidth == value) return;
				indicatorWidth = value;
				LayoutChanged();
			}
		}
		[DefaultValue(-1), Description("Gets or sets the column header row height."),
		Category("Appearance"), XtraSerializableProperty()]
		public virtual int ColumnPanelRowHeight {
			get { return columnPanelRowHeight; }
			set {
				// Values below -1 are raised to -1, the default marker. Zero and positive heights
				// pass through unchanged.
				if(value < -1) value = -1;
				if(ColumnPanelRowHeight == value) return;
				columnPanelRowHeight = value;
				LayoutChanged();
			}
		}
		[DefaultValue(0), Description("Gets or sets the distance between rows."),
		Category("Appearance"), XtraSerializableProperty()]
		public virtual int RowSeparatorHeight {
			get { return rowSeparatorHeight; }
			set {
				// Clamped to 0..100 pixels between rows.
				if(value < 0) value = 0;
				if(value > 100) value = 100;
				if(RowSeparatorHeight == value) return;
				rowSeparatorHeight = value;
				LayoutChanged();
			}
		}
		[DefaultValue(-1), Description("Gets or sets the height of the  view footer."),
		Category("Appearance"), XtraSerializableProperty()]
		public virtual int FooterPanelHeight {
			get { return footerPanelHeight; }
			set {
				// Same rule as ColumnPanelRowHeight: anything below -1 becomes -1.
				if(value < -1) value = -1;
				if(FooterPanelHeight == value) return;
				footerPanelHeight = value;
				LayoutChanged();
			}
		}
		[DefaultValue(ScrollVisibility.Auto), 
		Description("Gets or sets a value specifying when the horizontal scrollbar should be displayed. "),
		Category("Behavior"), XtraSerializableProperty()]
		public ScrollVisibility HorzScrollVisibility {
			get { return horzScrollVisibility; }
			set { 
				if(HorzScrollVisibility == value)return;
				horzScrollVisibility = value;
				LayoutChanged();
			}
		}
		[DefaultValue(ScrollVisibility.Auto),
		Description("Gets or sets a value specifying when the view's vertical scrollbar is visible."),
		Category("Behavior"), XtraSerializableProperty()]
		public ScrollVisibility VertScrollVisibility {
			get { return vertScrollVisibility; }
			set { 
				if(VertScrollVisibility == value)return;
				vertScrollVisibility = value;
				LayoutChanged();
			}
		}
		[DefaultValue(-1), Description("Gets or sets the height of cells within data rows."),
		Category("Appearance"), XtraSerializableProperty()]
		public int RowHeight {
			get { return rowHeight; }
			set {
				// Every negative height, e.g. -5, becomes -1, the default. Zero is kept as given.
				if(value < 0) value = -1;
				if(RowHeight != value) {
					rowHeight = value;
					LayoutChanged();
				}
			}
		}
		[DefaultValue(-1), Description("Gets or sets the height of group rows."),
		Category("Appearance"), XtraSerializableProperty()]
		public int GroupRowHeight {
			get { return groupRowHeight; }
			set {
				// Negatives become -1 and heights above 100 are cut to 100.
				if(value < 0) value = -1;
				if(value > 100) value = 100;
				if(GroupRowHeight != value) {
					groupRowHeight = value;
					LayoutChanged();
				}
			}
		}
		[Browsable(false), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Obsolete("The Customization form can be resized at runtime. Use the CustomizationFormBounds property to specify the size of the form, in pixels.")]
		public int CustomizationRowCount { get { return 7; } set {} }

		[DefaultValue("{0}: [#image]{1} {2}"), Localizable(true), Description("Gets or sets the text pattern for group rows."),
		Category("Appearance"), XtraSerializableProperty()]
		public string GroupFormat { get { return groupFormat; } 
			// No null normalization here, unlike the field-name properties below.
			set { 
				if(GroupFormat != value) {
					groupFormat = value;
					LayoutChanged();
				}
			} 
		}
		[Localizable(true), Description("Gets or sets the name of the child level whose grouping state is displayed by the joined group panel."),
		DefaultValue(""), Category("Appearance"), XtraSerializableProperty()]
		public string ChildGridLevelName {
			get { return childGridLevelName; }
			set {
				if(ChildGridLevelName == value)return;
				childGridLevelName = value;
				LayoutChanged();
			}
		}


		[Localizable(true), TypeConverter("DevExpress.XtraGrid.TypeConverters.FieldNameTypeConverter, DevExpress.XtraGrid3.Design"),
		 DefaultValue(""), Category("Appearance"), XtraSerializableProperty(),
		Description("Gets or sets the field whose values are displayed within the vertical scrollbar's tooltip.")]
		public string VertScrollTipFieldName {
			get { return vertScrollTipFieldName; }
			set {
				// Null is stored as an empty string. Changing this field name does not trigger a
				// relayout.
				if(value == null) value = "";
				if(VertScrollTipFieldName == value)return;
				vertScrollTipFieldName = value;
			}
		}

		[Description("Gets or sets the name of the field whose values are displayed within preview sections."),
		TypeConverter("DevExpress.XtraGrid.TypeConverters.FieldNameTypeConverter, DevExpress.XtraGrid3.Design"),
		DefaultValue(""), Category("Appearance"), XtraSerializableProperty(), Localizable(true)]
		public string PreviewFieldName {
			get { return previewFieldName; }
			set {
				// Null becomes an empty string. previewFieldHandle is reset to -1 together with
				// the name so it does not stay paired with the previous field.
				if(value == null) value = "";
				if(PreviewFieldName == value)return;
				previewFieldName = value;
				previewFieldHandle = -1;
				LayoutChanged();
			}
		}
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public GroupSummarySortInfoCollection GroupSummarySortInfo { get { return groupSummarySortInfo; } }
		[Description("Gets or sets the text displayed within the group panel."), Localizable(true), DefaultValue(""),
		Category("Appearance"), XtraSerializableProperty()]
		public string GroupPanelText {
			get { return groupPanelText; } 
			set { 
				if(GroupPanelText == value) return;
				groupPanelText = value;
				LayoutChanged();
			}
		}
		[Description("Gets or sets the text displayed within the new item row."), Localizable(true), DefaultValue(""),
		Category("Appearance"), XtraSerializableProperty()]
		public string NewItemRowText {
			get { return newItemRowText; } 
			set { 
				if(NewItemRowText == value) return;
				newItemRowText = value;
				LayoutChanged();
			}
		}
		[Description("Gets or sets which groups display footers."),
		DefaultValue(GroupFooterShowMode.VisibleIfExpanded), Category("Appearance"), XtraSerializableProperty()]
		public GroupFooterShowMode GroupFooterShowMode {
			get { return groupFooterShowMode; }
			set {
				if(value == this.GroupFooterShowMode) return;
				groupFooterShowMode = value;
				LayoutChanged();
			}
		}
		[Description("Gets or sets the number of text lines within preview sections."),
		DefaultValue(-1), Category("Appearance"), XtraSerializableProperty()]
		public int PreviewLineCount {
			get { return previewLineCount; }
			set {
				// Counts below 1 become -1, the default.
				if(value < 1) value = -1;
				if(previewLineCount != value) {
					previewLineCount = value;
					LayoutChanged();
				}
			}
		}
		#endregion 

		#region Obsolete
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),
		Obsolete("You must use the OptionsBehavior, OptionsNavigation, OptionsDetail, OptionsSelection, OptionsCustomization properties instead")]
		public BehaviorOptionsFlags BehaviorOptions { 
			get { return BehaviorOptionsFlags.None; }
			set {
				if(IsLoading) {
					OptionsBehavior.ConvertFromFlags(value);
					OptionsView.RowAutoHeight = ! (((value)&BehaviorOptionsFlags.RowAutoHeight) == 0);
					OptionsSelection.MultiSelect = ! (((value)&BehaviorOptionsFlags.MultiSelect) == 0);
					OptionsDetail.ConvertFromFlags(value);
					OptionsNavigation.ConvertFromFlags(value);
					OptionsCustomization.ConvertFromFlags(value);
				}
			} 
		}
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),
		Obsolete("You must use the OptionsPrint property instead")]
		public PrintOptionsFlags PrintOptions { 
			get { return PrintOptionsFlags.None; }
			set {
				if(IsLoading) {
					OptionsPrint.ConvertFromFlags(value);
				}
			} 
		}

		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),
		Obsolete("You must use the OptionsView property instead")]
		public ViewOptionsFlags ViewOptions { 
			get { return ViewOptionsFlags.None; }
			set {
				if(IsLoading) {
					OptionsView.ConvertFromFlags(value);
				}
			} 
		}
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),
		Obsolete("You must use the OptionsMenu property instead")]
		public MenuOptionsFlags MenuOptions { 
			get { return MenuOptionsFlags.None; }
			set {
				if(IsLoading) {
					OptionsMenu.ConvertFromFlags(value);
				}
			} 
		}
		#endregion

		[Category("Appearance"), DesignerSerializationVisibility(DesignerSerializationVisibility.Content),
		 Browsable(false), Editor("DevExpress.XtraGrid.Utils.GridStylesEditor, DevExpress.XtraGrid3.Design", typeof(UITypeEditor))]
		public override DevExpress.Utils.ViewStyles ViewStyles { get { return viewStyles; } }
		[DefaultValue(-1), XtraSerializableProperty(), Category("Behavior"),
		Description("Gets or sets the number of data rows whose contents are processed to apply best fit to columns.")]
		public int BestFitMaxRowCount {
			get { return bestFitMaxRowCount; }
			set { 
				if(value < 0) value = -1;
				bestFitMaxRowCount = value; 
			}
		}
		#region Browsable(false)
		[Browsable(false)]
		public override bool IsDefaultState { get { return State == GridState.Normal; } }
		[Browsable(false)]
		public override bool IsDraggingState {
			get {
				if(State == GridState.ColumnDragging) return true;
				return false;
			}
		}
		[Browsable(false)]
		public override bool IsSizingState {
			// True for column, row and row-detail sizing.
			get {
				return State == GridState.ColumnSizing || State == GridState.RowDetailSizing || State == GridState.RowSizing;
			}
		}
		[Browsable(false)]
		public override bool IsEditing { get { return State == GridState.Editing; } }

		/// <summary>
		/// Bounds are written out only after a non-empty rectangle has been stored.
		/// </summary>
		bool ShouldSerializeCustomizationFormBounds() { return !CustomizationFormBounds.IsEmpty; }
		[Browsable(false), XtraSerializableProperty()]
		public Rectangle CustomizationFormBounds {
			get { return customizationFormBounds; }
			set {
				if(value != Rectangle.Empty)  {
					Size size = value.Size;
					if(value.Width < 200) value.Width = 0;
					if(value.Height < 100) value.Height = 0;
					size.Width = Math.Max(200, value.Width);
					size.Height = Math.Max(100, value.Height);
					value.Location = ControlUtils.CalcLocation(value.Location, value.Location, size);
				}
				if(CustomizationFormBounds == value) return;
				customizationFormBounds = value;
				if(CustomizationForm != null && !value.IsEmpty) {
					if(value.Width == 0) value.Width = CustomizationForm.Bounds.Width;
					if(value.Height == 0) value.Height = CustomizationForm.Bounds.Height;
					CustomizationForm.Bounds = value;
				}
			}
		}

		[Browsable(false)]
		public CustomizationForm CustomizationForm { get { return customizationForm; } }
		[DefaultValue(0), Category("Behavior"), Description("Gets or sets the value indicating which detail level is processed by default.")]
		public virtual int DefaultRelationIndex {
			get { return defaultRelationIndex; }
			set {
				if(value < 0) value = 0;
				if(DefaultRelationIndex == value) return;
				defaultRelationIndex = value;
				LayoutChanged();
			}
		}
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public override object EditingValue {
			get {
				// Returns null unless the view is in the Editing state with an active editor.
				if(!IsEditing || ActiveEditor == null) return null;
				return base.EditingValue;
			}
			set { base.EditingValue = value; }
		}

		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public override GridColumn FocusedColumn {
			get { return fFocusedColumn; }
			set {
				if(FocusedColumn == value) return;
				GridColumn oldFocused = fFocusedColumn;
				CloseEditor();
				fFocusedColumn = value;
				if(value != null) MakeColumnVisible(value);
				// The old column is refreshed only if it still belongs to a view.
				if(oldFocused != null && oldFocused.View != null)
					UpdateCellViewInfo(FocusedRowHandle, oldFocused, BaseViewInfo.EmptyPoint);
				UpdateCellViewInfo(FocusedRowHandle, fFocusedColumn, BaseViewInfo.EmptyPoint);
				DoFocusedColumnChanged(oldFocused, FocusedColumn);
			}
		}

		[Browsable(false)]
		public bool IsShowDetailButtons { get { return OptionsDetail.EnableMasterViewMode && OptionsView.ShowDetailButtons && GetDetailInfo(InvalidRowHandle, true) != null; } }
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public int LeftCoord {
			get { if(OptionsView.ColumnAutoWidth) return 0; return leftCoord; }
			set { 
				if(value > CalcHScrollRange() - this.ViewInfo.ViewRects.ColumnPanelWidth)
					value = CalcHScrollRange() - this.ViewInfo.ViewRects.ColumnPanelWidth;
				if(value < 0 || OptionsView.ColumnAutoWidth) value = 0;
				if(LeftCoord != value) {
					CloseEditor();
					leftCoord = value;
					DoLeftCoordChanged();
				}
			}
		}
		[Browsable(false)]
		public virtual int LevelIndent { 
			get { 
				// Returns 14 before view info exists. Otherwise the indent is the plus/minus
				// button width plus 8.
				if(ViewInfo == null) return 14; 
				return this.ViewInfo.PlusMinusButtonSize.Width + 8;
			} 
		}
		[Browsable(false)]
		public GridColumn PressedColumn {
			get { 
				// Returns a column only in the ColumnDown state, taken from the handler's hit info
				// at the mouse-down point.
				if(State == GridState.ColumnDown) return ((GridHandler)Handler).DownPointHitInfo.Column;
				return null; 
			}
		}
		[Browsable(false)]
		public virtual int PreviewIndent { get { return 20; } }
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public int TopRowIndex {
			get { return topRowIndex; }
			set {
				if(value >= RowCount) value = RowCount - 1;
				if(value < 0) value = 0;
				if(value == TopRowIndex) return;
				requireCheckTopRowIndex = false;
				InternalSetTopRowIndex(CheckTopRowIndex(value));
			}
		}
		#endregion
		/// <summary>
		/// Copies data state from another view. A null source is ignored.
		/// </summary>
		public override void SynchronizeData(BaseView viewSource) {
			if(viewSource == null) return;
			BeginSynchronization();
			BeginSort();
			try {
				// lockSummary and the total-summary update stay raised for the whole copy. The
				// finally block then cancels the update, drops the lock and resynchronizes
				// summaries, even when the source is not a GridView.
				lockSummary++;
				TotalSummary.BeginUpdate();
				try {
					base.SynchronizeData(viewSource);
					GridView view = viewSource as GridView;
					// Returning here still runs both finally blocks. Only group summaries need a
					// GridView source.
					if(view == null) return;
					GroupSummary.Assign(view.GroupSummary);
				} finally {
					TotalSummary.CancelUpdate();
					lockSummary--;
					SynchronizeSummary();
				}
			} finally {
				// Sorting is released before synchronization ends, the reverse of the order in
				// which they were begun.
				EndSort();
				EndSynchronization();
			}
		}
	}
	#endregion
}
