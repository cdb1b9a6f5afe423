/*
 * Holds the banded-view customization switches on top of the grid ones: whether bands may move
 * between parents, whether columns may move between bands, and whether bands appear in the
 * customization form. Each setter ignores an unchanged value and otherwise reports the property
 * name, old value and new value through OnChanged. Assign first copies the inherited options, then
 * copies these three fields from another instance, all inside one update block.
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

	public class BandedGridOptionsCustomization : GridOptionsCustomization {
		/// <summary>
		/// Both start false, so parent changes are off until enabled; the DefaultValue(false)
		/// attributes below must stay in step with this.
		/// </summary>
		private bool allowChangeBandParent, allowChangeColumnParent;
		bool showBandsInCustomizationForm;
		public BandedGridOptionsCustomization() {
			this.allowChangeBandParent = false;
			this.allowChangeColumnParent = false;
			this.showBandsInCustomizationForm = true;
		}
		[Description("Gets or sets a value specifying whether end users can move bands between parents."), XtraSerializableProperty(), DefaultValue(false)]
		public virtual bool AllowChangeBandParent {
			get { return this.allowChangeBandParent; }
			set { 
				if(AllowChangeBandParent == value) return;
				bool oldValue = AllowChangeBandParent;
				this.allowChangeBandParent = value;
				// The new value is read back through the virtual getter, so an overriding getter
				// decides what gets reported.
				OnChanged(new BaseOptionChangedEventArgs("AllowChangeBandParent", oldValue, AllowChangeBandParent));
			}
		}
		[Description("Gets or sets a value specifying whether end users can move columns between bands."), XtraSerializableProperty(), DefaultValue(false)]
		public virtual bool AllowChangeColumnParent {
			get { return this.allowChangeColumnParent; }
			set { 
				if(AllowChangeColumnParent == value) return;
				bool oldValue = AllowChangeColumnParent;
				this.allowChangeColumnParent = value;
				OnChanged(new BaseOptionChangedEventArgs("AllowChangeColumnParent", oldValue, AllowChangeColumnParent));
			}
		}
		[XtraSerializableProperty(), DefaultValue(true), Description("Gets or sets a value specifying whether hidden bands can be shown within the customization form.")]
		public virtual bool ShowBandsInCustomizationForm {
			get { return showBandsInCustomizationForm; }
			set { 
				if(ShowBandsInCustomizationForm == value) return;
				bool oldValue = ShowBandsInCustomizationForm;
				this.showBandsInCustomizationForm = value;
				OnChanged(new BaseOptionChangedEventArgs("ShowBandsInCustomizationForm", oldValue, ShowBandsInCustomizationForm));
			}
		}
		public override void Assign(BaseOptions options) {
			BeginUpdate();
			try {
				// The base copy runs first and brackets itself in its own update block, which
				// nests inside this one.
				base.Assign(options);
				BandedGridOptionsCustomization opt = options as BandedGridOptionsCustomization;
				// A source of another options type still passes its grid-level settings through
				// base.Assign, and the finally still runs EndUpdate on this early return.
				if(opt == null) return;
				// Fields are set directly rather than through the properties, so no per-property
				// OnChanged fires during the copy.
				this.allowChangeBandParent = opt.AllowChangeBandParent;
				this.allowChangeColumnParent = opt.AllowChangeColumnParent;
				this.showBandsInCustomizationForm = opt.ShowBandsInCustomizationForm;
			}
			finally {
				EndUpdate();
			}
		}
	}
}
