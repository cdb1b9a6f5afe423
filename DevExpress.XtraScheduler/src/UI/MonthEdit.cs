/*
 * A combo box editor whose value is a month number stored as an int. Its items and property set
 * come from RepositoryItemMonth, which the static constructor registers once, before any MonthEdit
 * is created.
 */
#region Using Directives

using System.ComponentModel;
using System.Drawing;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Registrator;

#endregion

namespace DevExpress.XtraScheduler.UI {
	#region MonthEdit
	[ToolboxItem(true),
	Designer("DevExpress.XtraScheduler.Design.BaseEditXtraSchedulerSuiteDesigner,DevExpress.XtraScheduler3.Design"),
	ToolboxBitmap(typeof(SchedulerControl), "Images.monthEdit.bmp")
]
	public class MonthEdit : ImageComboBoxEdit {
		#region Properties
		[BrowsableAttribute(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public int Month {
			// Unboxes EditValue, so it must hold a boxed int. A null or any other type throws.
			get { return (int)EditValue; }
			set { EditValue = value; }
		}
		public override string EditorTypeName { get { return GetType().Name; } }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public new RepositoryItemMonth Properties { get { return base.Properties as RepositoryItemMonth; } }
		#endregion
		static MonthEdit() {
			RepositoryItemMonth.RegisterMonthEdit();
		}
	}
	#endregion
}
