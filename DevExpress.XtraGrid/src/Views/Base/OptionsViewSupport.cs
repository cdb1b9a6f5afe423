/*
 * Holds three groups of view settings as ViewBaseOptions subclasses: filter-popup and MRU
 * filter-list options, the selection mode, and editing and row-update behaviour. Every stored
 * setter follows one pattern: normalise the value where a range applies, return if it equals the
 * current value, store it, then call OnChanged with the property name and the old and new values.
 * Assign in each class copies another instance of the same type between BeginUpdate and EndUpdate,
 * writing fields directly rather than through the setters. The behaviour options can hold a
 * ColumnView and forward two obsolete properties to that view's filter options.
 */
namespace DevExpress.XtraGrid.Views.Base {
	using System;
	using System.ComponentModel;
	using DevExpress.Utils.Serializing;
	using DevExpress.Utils.Controls;

	/// <summary>
	/// Filter popup sizing and MRU filter-list settings. The int setters clamp their input before
	/// the equality check, so a value that clamps to the current one raises no OnChanged.
	/// </summary>
	public class ColumnViewOptionsFilter : ViewBaseOptions {
		private bool allowMRUFilterList, allowColumnMRUFilterList, useNewCustomFilterDialog, showAllTableValuesInFilterPopup;
		int mruFilterListCount, mruFilterListPopupCount, mruColumnFilterListCount;
		int columnFilterPopupMaxRecordsCount = -1;
		int columnFilterPopupRowCount = 20;

		/// <summary>
		/// The values set here match the DefaultValue attributes on the properties, so a new
		/// instance reports every property at its declared default.
		/// </summary>
		public ColumnViewOptionsFilter() {
			columnFilterPopupMaxRecordsCount = -1;
			columnFilterPopupRowCount = 20;
			allowMRUFilterList = allowColumnMRUFilterList = true;
			mruFilterListCount = 10;
			mruFilterListPopupCount = 7;
			mruColumnFilterListCount = 5;
			showAllTableValuesInFilterPopup = false;
			useNewCustomFilterDialog = false;
		}		
		
		[XtraSerializableProperty, DefaultValue(false), DXDescription("DevExpress.XtraGrid.Views.Base.ColumnViewOptionsFilter,ShowAllTableValuesInFilterPopup")]
		public virtual bool ShowAllTableValuesInFilterPopup {
			get { return showAllTableValuesInFilterPopup; }
			set {
				// The old value is read before the field is overwritten, so the change arguments
				// carry both the previous and the new value.
				if(ShowAllTableValuesInFilterPopup == value) return;
				bool oldvalue = ShowAllTableValuesInFilterPopup;
				showAllTableValuesInFilterPopup = value;
				OnChanged(new BaseOptionChangedEventArgs("ShowAllTableValuesInFilterPopup", oldvalue, ShowAllTableValuesInFilterPopup));
			}
		}

		[XtraSerializableProperty, DefaultValue(false), DXDescription("DevExpress.XtraGrid.Views.Base.ColumnViewOptionsFilter,UseNewCustomFilterDialog")]
		public virtual bool UseNewCustomFilterDialog {
			get { return useNewCustomFilterDialog; }
			set {
				if(UseNewCustomFilterDialog == value) return;
				bool oldvalue = UseNewCustomFilterDialog;
				useNewCustomFilterDialog = value;
				OnChanged(new BaseOptionChangedEventArgs("UseNewCustomFilterDialog", oldvalue, UseNewCustomFilterDialog));
			}
		}

		[XtraSerializableProperty, DefaultValue(-1), DXDescription("DevExpress.XtraGrid.Views.Base.ColumnViewOptionsFilter,ColumnFilterPopupMaxRecordsCount")]
		public virtual int ColumnFilterPopupMaxRecordsCount {
			get { return columnFilterPopupMaxRecordsCount; }
			set {
				// Every negative input collapses to -1, so setting -5 when the value is already -1
				// counts as no change and raises nothing. Zero and positive values are stored as
				// given.
				if(value < 0) value = -1;
				if(ColumnFilterPopupMaxRecordsCount == value) return;
				int oldvalue = ColumnFilterPopupMaxRecordsCount;
				columnFilterPopupMaxRecordsCount = value;
				OnChanged(new BaseOptionChangedEventArgs("ColumnFilterPopupMaxRecordsCount", oldvalue, ColumnFilterPopupMaxRecordsCount));
			}
		}

		[XtraSerializableProperty, DefaultValue(20), DXDescription("DevExpress.XtraGrid.Views.Base.ColumnViewOptionsFilter,ColumnFilterPopupRowCount")]
		public virtual int ColumnFilterPopupRowCount {
			get { return columnFilterPopupRowCount; }
			set {
				// The value is clamped to 4..100 before the comparison: 2 is stored as 4 and 150
				// as 100. If the current value is already 100, setting 150 raises no OnChanged.
				if(value < 4) value = 4;
				if(value > 100) value = 100;
				if(ColumnFilterPopupRowCount == value) return;
				int oldvalue = ColumnFilterPopupRowCount;
				columnFilterPopupRowCount = value;
				OnChanged(new BaseOptionChangedEventArgs("ColumnFilterPopupRowCount", oldvalue, ColumnFilterPopupRowCount));

			}
		}

		[XtraSerializableProperty, DefaultValue(10), DXDescription("DevExpress.XtraGrid.Views.Base.ColumnViewOptionsFilter,MRUFilterListCount")]
		public virtual int MRUFilterListCount {
			get { return mruFilterListCount; }
			set {
				// Negative counts are raised to 0; the MRUColumnFilterListCount and
				// MRUFilterListPopupCount setters below use the same floor.
				if(value < 0) value = 0;
				if(MRUFilterListCount == value) return ;
				int oldvalue = MRUFilterListCount;
				mruFilterListCount = value;
				OnChanged(new BaseOptionChangedEventArgs("MRUFilterListCount", oldvalue, MRUFilterListCount));
			}
		}
		[XtraSerializableProperty, DefaultValue(5), DXDescription("DevExpress.XtraGrid.Views.Base.ColumnViewOptionsFilter,MRUColumnFilterListCount")]
		public virtual int MRUColumnFilterListCount {
			get { return mruColumnFilterListCount; }
			set {
				if(value < 0) value = 0;
				if(MRUColumnFilterListCount == value) return ;
				int oldvalue = MRUColumnFilterListCount;
				mruColumnFilterListCount = value;
				OnChanged(new BaseOptionChangedEventArgs("MRUColumnFilterListCount", oldvalue, MRUColumnFilterListCount));
			}
		}

		[XtraSerializableProperty, DefaultValue(7), DXDescription("DevExpress.XtraGrid.Views.Base.ColumnViewOptionsFilter,MRUFilterListPopupCount")]
		public virtual int MRUFilterListPopupCount {
			get { return mruFilterListPopupCount; }
			set {
				if(value < 0) value = 0;
				if(MRUFilterListPopupCount == value) return;
				int oldvalue = MRUFilterListPopupCount;
				mruFilterListPopupCount = value;
				OnChanged(new BaseOptionChangedEventArgs("MRUFilterListPopupCount", oldvalue, MRUFilterListPopupCount));
			}
		}

		[XtraSerializableProperty, DefaultValue(true), DXDescription("DevExpress.XtraGrid.Views.Base.ColumnViewOptionsFilter,AllowColumnMRUFilterList")]
		public virtual bool AllowColumnMRUFilterList {
			get { return allowColumnMRUFilterList; }
			set {
				if(AllowColumnMRUFilterList == value) return;
				bool oldvalue = AllowColumnMRUFilterList;
				allowColumnMRUFilterList = value;
				OnChanged(new BaseOptionChangedEventArgs("AllowColumnMRUFilterList", oldvalue, AllowColumnMRUFilterList));
			}
		}
		[XtraSerializableProperty, DefaultValue(true), DXDescription("DevExpress.XtraGrid.Views.Base.ColumnViewOptionsFilter,AllowMRUFilterList")]
		public virtual bool AllowMRUFilterList {
			get { return allowMRUFilterList; }
			set {
				if(AllowMRUFilterList == value) return;
				bool oldvalue = AllowMRUFilterList;
				allowMRUFilterList = value;
				OnChanged(new BaseOptionChangedEventArgs("AllowMRUFilterList", oldvalue, AllowMRUFilterList));
			}
		}
		/// <summary>
		/// Fields are copied directly, so the setters' clamps are not reapplied and no per-property
		/// OnChanged fires. BeginUpdate/EndUpdate bracket the batch, and finally also covers the
		/// early return. When options is another type, only the base state is copied.
		/// </summary>
		public override void Assign(BaseOptions options) {
			BeginUpdate();
			try {
				base.Assign(options);
				ColumnViewOptionsFilter opt = options as ColumnViewOptionsFilter;
				if(opt == null) return;
				useNewCustomFilterDialog = opt.UseNewCustomFilterDialog;
				showAllTableValuesInFilterPopup = opt.ShowAllTableValuesInFilterPopup;

				allowColumnMRUFilterList = opt.AllowColumnMRUFilterList;
				allowMRUFilterList = opt.AllowMRUFilterList;
				mruColumnFilterListCount = opt.MRUColumnFilterListCount;
				mruFilterListCount = opt.MRUFilterListCount;
				mruFilterListPopupCount = opt.MRUFilterListPopupCount;
				columnFilterPopupMaxRecordsCount = opt.ColumnFilterPopupMaxRecordsCount;
				columnFilterPopupRowCount = opt.ColumnFilterPopupRowCount;
			}
			finally {
				EndUpdate();
			}
		}
	}
	/// <summary>
	/// Holds only a multi-select flag, which Assign copies inside the same BeginUpdate/EndUpdate
	/// bracket as the other option classes.
	/// </summary>
	public class ColumnViewOptionsSelection : ViewBaseOptions {
		private bool multiSelect;
		public ColumnViewOptionsSelection() {
			multiSelect = false;
		}
		[XtraSerializableProperty, DefaultValue(false), DXDescription("DevExpress.XtraGrid.Views.Base.ColumnViewOptionsSelection,MultiSelect")]
		public virtual bool MultiSelect {
			get { return multiSelect; }
			set {
				if(MultiSelect == value) return;
				bool oldvalue = MultiSelect;
				multiSelect = value;
				OnChanged(new BaseOptionChangedEventArgs("MultiSelect", oldvalue, MultiSelect));
			}
		}

		public override void Assign(BaseOptions options) {
			BeginUpdate();
			try {
				base.Assign(options);
				ColumnViewOptionsSelection opt = options as ColumnViewOptionsSelection;
				if(opt == null) return;
				multiSelect = opt.MultiSelect;
			}
			finally {
				EndUpdate();
			}
		}
	}
	/// <summary>
	/// Editing and row-update behaviour flags, plus an optional reference to the owning ColumnView
	/// that only the two obsolete forwarding properties use.
	/// </summary>
	public class ColumnViewOptionsBehavior : ViewBaseOptions {
		private bool autoSelectAllInEditor, editable, showEditorOnMouseUp, immediateUpdateRowPosition, keepFocusedRowOnUpdate, autoPopulateColumns;
		private ColumnView view;

		/// <summary>
		/// The constructor is internal, so a view is attached only from within this assembly; the
		/// public constructor passes null.
		/// </summary>
		internal ColumnViewOptionsBehavior(ColumnView view) {
			this.view = view;

			// These defaults agree with the DefaultValue attributes on the properties; only
			// ShowEditorOnMouseUp starts false.
			autoPopulateColumns = true;
			keepFocusedRowOnUpdate = true;
			immediateUpdateRowPosition = true;
			showEditorOnMouseUp = false;
			autoSelectAllInEditor = true;
			editable = true;
		}
		public ColumnViewOptionsBehavior() : this(null) {
		}

		/// <summary>
		/// Exposed to subclasses; it is null for an instance built with the parameterless
		/// constructor.
		/// </summary>
		protected ColumnView View { get { return view; } }

		[XtraSerializableProperty, DefaultValue(false), DXDescription("DevExpress.XtraGrid.Views.Base.ColumnViewOptionsBehavior,ShowEditorOnMouseUp")]
		public virtual bool ShowEditorOnMouseUp {
			get { return showEditorOnMouseUp; }
			set {
				if(ShowEditorOnMouseUp == value) return;
				bool oldvalue = ShowEditorOnMouseUp;
				showEditorOnMouseUp = value;
				OnChanged(new BaseOptionChangedEventArgs("ShowEditorOnMouseUp", oldvalue, ShowEditorOnMouseUp));
			}
		}

		[XtraSerializableProperty, DefaultValue(true), DXDescription("DevExpress.XtraGrid.Views.Base.ColumnViewOptionsBehavior,ImmediateUpdateRowPosition")]
		public virtual bool ImmediateUpdateRowPosition {
			get { return immediateUpdateRowPosition; }
			set {
				if(ImmediateUpdateRowPosition == value) return;
				bool oldvalue = ImmediateUpdateRowPosition;
				immediateUpdateRowPosition = value;
				OnChanged(new BaseOptionChangedEventArgs("ImmediateUpdateRowPosition", oldvalue, ImmediateUpdateRowPosition));
			}
		}
		[XtraSerializableProperty, DefaultValue(true), DXDescription("DevExpress.XtraGrid.Views.Base.ColumnViewOptionsBehavior,KeepFocusedRowOnUpdate")]
		public virtual bool KeepFocusedRowOnUpdate {
			get { return keepFocusedRowOnUpdate; }
			set {
				if(KeepFocusedRowOnUpdate == value) return;
				bool oldvalue = KeepFocusedRowOnUpdate;
				keepFocusedRowOnUpdate = value;
				OnChanged(new BaseOptionChangedEventArgs("KeepFocusedRowOnUpdate", oldvalue, KeepFocusedRowOnUpdate));
			}
		}

		[XtraSerializableProperty, DefaultValue(true), DXDescription("DevExpress.XtraGrid.Views.Base.ColumnViewOptionsBehavior,AutoSelectAllInEditor")]
		public virtual bool AutoSelectAllInEditor {
			get { return autoSelectAllInEditor; }
			set {
				if(AutoSelectAllInEditor == value) return;
				bool oldvalue = AutoSelectAllInEditor;
				autoSelectAllInEditor = value;
				OnChanged(new BaseOptionChangedEventArgs("AutoSelectAllInEditor", oldvalue, AutoSelectAllInEditor));
			}
		}
		[XtraSerializableProperty, DefaultValue(true), DXDescription("DevExpress.XtraGrid.Views.Base.ColumnViewOptionsBehavior,AutoPopulateColumns")]
		public virtual bool AutoPopulateColumns {
			get { return autoPopulateColumns; }
			set {
				if(AutoPopulateColumns == value) return;
				bool oldvalue = AutoPopulateColumns;
				autoPopulateColumns = value;
				OnChanged(new BaseOptionChangedEventArgs("AutoPopulateColumns", oldvalue, AutoPopulateColumns));
			}
		}
		[XtraSerializableProperty, DefaultValue(true), DXDescription("DevExpress.XtraGrid.Views.Base.ColumnViewOptionsBehavior,Editable")]
		public virtual bool Editable {
			get { return editable; }
			set {
				if(Editable == value) return;
				bool oldvalue = Editable;
				editable = value;
				OnChanged(new BaseOptionChangedEventArgs("Editable", oldvalue, Editable));
			}
		}

		/// <summary>
		/// Stores nothing itself: reads and writes go to the view's OptionsFilter, so it needs an
		/// instance built with a view, because view is null after the parameterless constructor.
		/// Changes raise OnChanged on that filter object, not on this one.
		/// </summary>
		[Obsolete("Use the OptionsFilter.ShowAllTableValuesInFilterPopup property instead."), EditorBrowsable(EditorBrowsableState.Never), Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual bool ShowAllTableValuesInFilterPopup {
			get { return view.OptionsFilter.ShowAllTableValuesInFilterPopup; }
			set { view.OptionsFilter.ShowAllTableValuesInFilterPopup = value; }
		}

		/// <summary>
		/// Forwards in the same way as ShowAllTableValuesInFilterPopup and has the same need for a
		/// non-null view.
		/// </summary>
		[Obsolete("Use the OptionsFilter.UseNewCustomFilterDialog property instead."), Browsable(false), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual bool UseNewCustomFilterDialog {
			get { return view.OptionsFilter.UseNewCustomFilterDialog; }
			set { view.OptionsFilter.UseNewCustomFilterDialog = value; }
		}

		/// <summary>
		/// Copies only the six flags held in this class. The two forwarded properties live on the
		/// view's filter options and are left untouched, and the view reference itself is not
		/// copied.
		/// </summary>
		public override void Assign(BaseOptions options) {
			BeginUpdate();
			try {
				base.Assign(options);
				ColumnViewOptionsBehavior val = options as ColumnViewOptionsBehavior;
				if(val == null) return;
				autoPopulateColumns = val.AutoPopulateColumns;
				keepFocusedRowOnUpdate = val.KeepFocusedRowOnUpdate;
				immediateUpdateRowPosition = val.ImmediateUpdateRowPosition;
				showEditorOnMouseUp = val.ShowEditorOnMouseUp;
				autoSelectAllInEditor = val.AutoSelectAllInEditor;
				editable = val.Editable;
			}
			finally {
				EndUpdate();
			}
		}
	}
}
