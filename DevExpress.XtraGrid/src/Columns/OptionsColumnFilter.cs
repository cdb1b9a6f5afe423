/*
 * Holds one column's filter switches and its auto-filter condition. Each setter calls OnChanged
 * only when the value actually changes. Assign copies another instance's settings as one batch
 * between BeginUpdate and EndUpdate. The two internal methods translate AllowFilter to and from
 * the CanFiltered bit of ColumnOptions.
 */
namespace DevExpress.XtraGrid.Columns {
	using DevExpress.Utils.Controls;
	using DevExpress.XtraGrid.Views.Base;
	using DevExpress.Utils.Serializing;
	using System.ComponentModel;

	public class OptionsColumnFilter : ViewBaseOptions {
		private bool allowFilter = true, allowAutoFilter = true, immediateUpdateAutoFilter = true;
		AutoFilterCondition autoFilterCondition = AutoFilterCondition.Default;
		public OptionsColumnFilter() {
		}

		/// <summary>
		/// Base state is copied first; if options is not an OptionsColumnFilter, only that base
		/// part is taken. Fields are written directly rather than through the setters, so no
		/// per-property OnChanged fires. The finally block makes EndUpdate run after the early
		/// return or an exception.
		/// </summary>
		public override void Assign(BaseOptions options) {
			BeginUpdate();
			try {
				base.Assign(options);
				OptionsColumnFilter saver = options as OptionsColumnFilter;
				if(saver == null) return;
				autoFilterCondition = saver.AutoFilterCondition;
				allowFilter = saver.AllowFilter;
				allowAutoFilter = saver.AllowAutoFilter;
				immediateUpdateAutoFilter = saver.ImmediateUpdateAutoFilter;
			}
			finally {
				EndUpdate();
			}
		}

		[XtraSerializableProperty, DefaultValue(true), DXDescription("DevExpress.XtraGrid.Columns.OptionsColumnFilter,AllowFilter")]
		public virtual bool AllowFilter {
			get { return allowFilter; }
			set {
				// Returning on an equal value means that assigning the current value raises no
				// OnChanged; every setter in this class uses the same guard.
				if(AllowFilter == value) return;
				bool oldvalue = AllowFilter;
				allowFilter = value;
				OnChanged(new BaseOptionChangedEventArgs("AllowFilter", oldvalue, AllowFilter));
			}
		}
		[XtraSerializableProperty, DefaultValue(AutoFilterCondition.Default), DXDescription("DevExpress.XtraGrid.Columns.OptionsColumnFilter,AutoFilterCondition")]
		public virtual AutoFilterCondition AutoFilterCondition {
			get { return autoFilterCondition; }
			set {
				if(AutoFilterCondition == value) return;
				AutoFilterCondition oldvalue = AutoFilterCondition;
				autoFilterCondition = value;
				OnChanged(new BaseOptionChangedEventArgs("AutoFilterCondition", oldvalue, AutoFilterCondition));
			}
		}

		[XtraSerializableProperty, DefaultValue(true), DXDescription("DevExpress.XtraGrid.Columns.OptionsColumnFilter,AllowAutoFilter")]
		public virtual bool AllowAutoFilter {
			get { return allowAutoFilter; }
			set {
				if(AllowAutoFilter == value) return;
				bool oldvalue = AllowAutoFilter;
				allowAutoFilter = value;
				OnChanged(new BaseOptionChangedEventArgs("AllowAutoFilter", oldvalue, AllowAutoFilter));
			}
		}
		
		[XtraSerializableProperty, DefaultValue(true), DXDescription("DevExpress.XtraGrid.Columns.OptionsColumnFilter,ImmediateUpdateAutoFilter")]
		public virtual bool ImmediateUpdateAutoFilter {
			get { return immediateUpdateAutoFilter; }
			set {
				if(ImmediateUpdateAutoFilter == value) return;
				bool oldvalue = ImmediateUpdateAutoFilter;
				immediateUpdateAutoFilter = value;
				OnChanged(new BaseOptionChangedEventArgs("ImmediateUpdateAutoFilter", oldvalue, ImmediateUpdateAutoFilter));
			}
		}

		/// <summary>
		/// Only AllowFilter is mapped here: false gives None and true gives CanFiltered.
		/// </summary>
		internal ColumnOptions ConvertToOptions() {
			if(!AllowFilter) return ColumnOptions.None;
			return ColumnOptions.CanFiltered;
		}

		internal void FromOptions(ColumnOptions options) {
			// Any other bits in options are ignored. For example, a value with CanFiltered set
			// makes AllowFilter true, and because this goes through the setter, OnChanged fires
			// only if AllowFilter was false.
			AllowFilter = (options & ColumnOptions.CanFiltered) != 0;
		}
	}
}
