/*
 * Holds the end-user permissions of a grid view: filtering, grouping, row sizing, sorting, column
 * moving and column resizing. Every property follows one pattern: an unchanged value is ignored;
 * otherwise the field is stored and OnChanged receives the property name with the old and new
 * value. Assign copies all six fields from another instance inside a BeginUpdate/EndUpdate pair.
 * ConvertFromFlags maps a BehaviorOptionsFlags bit set onto four of them through the setters.
 */
using System.ComponentModel;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraEditors.Repository;
using DevExpress.Data;
using DevExpress.Utils.Controls;
using DevExpress.Utils.Serializing;
namespace DevExpress.XtraGrid.Views.Grid {
	using DevExpress.Accessibility;

	public class GridOptionsCustomization : ViewBaseOptions {
		/// <summary>
		/// The initial values set in the constructor must match each property's DefaultValue
		/// attribute; only allowRowSizing starts false.
		/// </summary>
		private bool allowFilter, allowGroup, allowRowSizing, allowSort, allowColumnMoving, allowColumnResizing;
		public GridOptionsCustomization() {
			this.allowFilter = true;
			this.allowGroup = true;
			this.allowRowSizing = false;
			this.allowSort = true;
			this.allowColumnMoving = true;
			this.allowColumnResizing = true;
		}
		[XtraSerializableProperty(), DefaultValue(true), Description("Gets or sets a value which specifies whether end users can filter data using the filter dropdowns.")]
		public virtual bool AllowFilter {
			get { return this.allowFilter; }
			set { 
				// Returning early keeps a repeated assignment from raising a change notification.
				if(AllowFilter == value) return;
				bool oldValue = AllowFilter;
				this.allowFilter = value;
				// oldValue was captured before the field write, so the args carry the prior state;
				// the new value is read through the virtual getter.
				OnChanged(new BaseOptionChangedEventArgs("AllowFilter", oldValue, AllowFilter));
			}
		}
		[DefaultValue(true), Description("Gets or sets whether end users are allowed to change the width of grid columns."), XtraSerializableProperty()]
		public virtual bool AllowColumnResizing {
			get { return this.allowColumnResizing; }
			set { 
				if(AllowColumnResizing == value) return;
				bool oldValue = AllowColumnResizing;
				this.allowColumnResizing = value;
				OnChanged(new BaseOptionChangedEventArgs("AllowColumnResizing", oldValue, AllowColumnResizing));
			}
		}
		[Description("Gets or sets whether end-users are allowed to move columns by dragging their headers."), DefaultValue(true), XtraSerializableProperty()]
		public virtual bool AllowColumnMoving {
			get { return this.allowColumnMoving; }
			set { 
				if(AllowColumnMoving == value) return;
				bool oldValue = AllowColumnMoving;
				this.allowColumnMoving = value;
				OnChanged(new BaseOptionChangedEventArgs("AllowColumnMoving", oldValue, AllowColumnMoving));
			}
		}
		[Description("Gets or sets a value specifying whether end users can apply data grouping."), XtraSerializableProperty(), DefaultValue(true)]
		public virtual bool AllowGroup {
			get { return this.allowGroup; }
			set { 
				if(AllowGroup == value) return;
				bool oldValue = AllowGroup;
				this.allowGroup = value;
				OnChanged(new BaseOptionChangedEventArgs("AllowGroup", oldValue, AllowGroup));
			}
		}
		[XtraSerializableProperty(), DefaultValue(false), Description("Gets or sets a value specifying whether end users can resize data rows vertically.")]
		public virtual bool AllowRowSizing {
			get { return this.allowRowSizing; }
			set { 
				if(AllowRowSizing == value) return;
				bool oldValue = AllowRowSizing;
				this.allowRowSizing = value;
				OnChanged(new BaseOptionChangedEventArgs("AllowRowSizing", oldValue, AllowRowSizing));
			}
		}
		[DefaultValue(true), Description("Gets or sets a value specifying whether end users can apply data sorting."), XtraSerializableProperty()]
		public virtual bool AllowSort {
			get { return this.allowSort; }
			set { 
				if(AllowSort == value) return;
				bool oldValue = AllowSort;
				this.allowSort = value;
				OnChanged(new BaseOptionChangedEventArgs("AllowSort", oldValue, AllowSort));
			}
		}
		/// <summary>
		/// Copies this level's fields after base.Assign has copied the inherited ones, all under
		/// one update block. EndUpdate runs in finally, even on the early return or an exception.
		/// </summary>
		public override void Assign(BaseOptions options) {
			BeginUpdate();
			try {
				base.Assign(options);
				GridOptionsCustomization opt = options as GridOptionsCustomization;
				if(opt == null) return;
				// Writes go to the fields, not the setters, so the copy raises no per-property
				// OnChanged.
				this.allowColumnResizing = opt.AllowColumnResizing;
				this.allowFilter = opt.AllowFilter;
				this.allowGroup = opt.AllowGroup;
				this.allowRowSizing = opt.AllowRowSizing;
				this.allowSort = opt.AllowSort;
				this.allowColumnMoving = opt.AllowColumnMoving;
			}
			finally {
				EndUpdate();
			}
		}
		/// <summary>
		/// Goes through the setters, so each property that actually changes raises its own
		/// OnChanged with no update block grouping them. AllowColumnMoving and AllowColumnResizing
		/// are left untouched. Example: flags holding only AllowSort set AllowFilter, AllowGroup
		/// and AllowRowSizing to false and AllowSort to true.
		/// </summary>
		internal void ConvertFromFlags(BehaviorOptionsFlags flags) {
			AllowFilter = (flags & BehaviorOptionsFlags.AllowFilter) != 0;
			AllowGroup	= (flags & BehaviorOptionsFlags.AllowGroup) != 0;
			AllowRowSizing = (flags & BehaviorOptionsFlags.AllowRowSizing) != 0;
			AllowSort = (flags & BehaviorOptionsFlags.AllowSort) != 0;
		}
	}
}
