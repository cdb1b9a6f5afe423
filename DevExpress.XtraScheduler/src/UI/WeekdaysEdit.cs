/*
 * A combo box editor whose value is a WeekDays value. Its items and settings come from
 * RepositoryItemDayOfWeek, which the static constructor registers before any WeekDaysEdit instance
 * exists.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Registrator;

namespace DevExpress.XtraScheduler.UI {
	#region WeekDaysEdit
	[ToolboxItem(true),
	Designer("DevExpress.XtraScheduler.Design.BaseEditXtraSchedulerSuiteDesigner,DevExpress.XtraScheduler3.Design"),
	ToolboxBitmap(typeof(SchedulerControl), "Images.weekDaysEdit.bmp")
]
	public class WeekDaysEdit : ImageComboBoxEdit {
		#region Properties
		[BrowsableAttribute(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public WeekDays DayOfWeek {
			// Throws when EditValue is null or is not a WeekDays.
			get { return (WeekDays)EditValue; }
			set { EditValue = value; }
		}
		public override string EditorTypeName { get { return GetType().Name; } }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public new RepositoryItemDayOfWeek Properties { get { return base.Properties as RepositoryItemDayOfWeek; } }
		#endregion
		static WeekDaysEdit() {
			RepositoryItemDayOfWeek.RegisterWeekDaysEdit();
		}
	}
	#endregion
}
