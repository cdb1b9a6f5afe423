/*
 * A combo box editor whose value is a WeekOfMonth. The item list and settings live in
 * RepositoryItemWeekOfMonth, which the static constructor registers once per type, before the
 * first WeekOfMonthEdit is created.
 */
#region Using Directives

using System.ComponentModel;
using System.Drawing;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Registrator;

#endregion

namespace DevExpress.XtraScheduler.UI {
	#region WeekOfMonthEdit
	[ToolboxItem(true),
	Designer("DevExpress.XtraScheduler.Design.BaseEditXtraSchedulerSuiteDesigner,DevExpress.XtraScheduler3.Design"),
	ToolboxBitmap(typeof(SchedulerControl), "Images.weekOfMonthEdit.bmp")
]
	public class WeekOfMonthEdit : ImageComboBoxEdit {
		#region Properties
		[BrowsableAttribute(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public WeekOfMonth WeekOfMonth {
			// The cast throws if EditValue is null or holds another type, so the property is only
			// safe to read once a WeekOfMonth value has been set.
			get { return (WeekOfMonth)EditValue; }
			set { EditValue = value; }
		}
		public override string EditorTypeName { get { return GetType().Name; } }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public new RepositoryItemWeekOfMonth Properties { get { return base.Properties as RepositoryItemWeekOfMonth; } }
		#endregion
		static WeekOfMonthEdit() {
			RepositoryItemWeekOfMonth.RegisterWeekOfMonthEdit();
		}
	}
	#endregion
}
