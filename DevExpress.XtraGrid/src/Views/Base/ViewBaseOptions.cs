/*
 * Base option classes for grid views. ViewBaseOptions exposes the change notification of
 * BaseOptions as an internal Changed event, and its ShouldSerialize check to internal callers.
 * ColumnViewOptionsView adds the filter panel visibility switch, raising OnChanged when it changes
 * and copying it in Assign.
 */
using System.ComponentModel;
using System.ComponentModel.Design.Serialization;
using DevExpress.Utils;
using DevExpress.Utils.Controls;
using DevExpress.Utils.Serializing;

namespace DevExpress.XtraGrid.Views.Base {
	// base view options
	public class ViewBaseOptions : BaseOptions {
		public ViewBaseOptions() : base() {
		}
		/// <summary>
		/// Adding or removing a handler forwards to the ChangedCore event inherited from
		/// BaseOptions.
		/// </summary>
		internal event BaseOptionChangedEventHandler Changed {
			add { ChangedCore += value; }
			remove { ChangedCore -= value; }
		}
		protected internal bool ShouldSerializeCore(IComponent owner) { return ShouldSerialize(owner); }
	}

	public class ColumnViewOptionsView : ViewBaseOptions {
		public ColumnViewOptionsView() : base () {
			showFilterPanel = true;
		}

		#region Properties
		bool showFilterPanel;

		[XtraSerializableProperty, DefaultValue(true), DXDescription("DevExpress.XtraGrid.Views.Base.ColumnViewOptionsView,ShowFilterPanel")]
		public virtual bool ShowFilterPanel {
			get { return showFilterPanel; }
			set {
				if(ShowFilterPanel == value) return;
				bool val = ShowFilterPanel;
				showFilterPanel = value;
				OnChanged(new BaseOptionChangedEventArgs("ShowFilterPanel", val, ShowFilterPanel));
			}
		}
		#endregion
		#region Assign
		public override void Assign(BaseOptions options) {
			BeginUpdate();
			try {
				base.Assign(options);
				ColumnViewOptionsView source = options as ColumnViewOptionsView;
				if(source == null) return;
				// This writes the field, so Assign raises no per-property notice here; a source of
				// another option type leaves it unchanged.
				showFilterPanel = source.ShowFilterPanel;
			} finally {
				EndUpdate();
			}
		}
		
		#endregion
	}
}
