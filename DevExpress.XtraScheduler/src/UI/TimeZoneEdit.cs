/*
 * An image combo box editor whose EditValue holds a TimeZoneId. The static constructor registers
 * the editor once, before any instance exists. Properties is the base repository item cast to
 * RepositoryItemTimeZone.
 */
using System.ComponentModel;
using System.Windows.Forms;
using System.Drawing;
using DevExpress.XtraScheduler;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.ViewInfo;
using DevExpress.XtraEditors.Popup;
using DevExpress.XtraScheduler.Native;

namespace DevExpress.XtraScheduler.UI {
	#region TimeZoneEdit

	[ToolboxItem(true), DesignerAttribute("DevExpress.XtraScheduler.Design.BaseEditXtraSchedulerSuiteDesigner," + "DevExpress.XtraScheduler3.Design"), ToolboxBitmap(typeof(SchedulerControl), "Images.TimeZoneEdit.bmp")]
	public class TimeZoneEdit : ImageComboBoxEdit {
		static TimeZoneEdit() {
			RepositoryItemTimeZone.RegisterTimeZoneEdit();
		}
		public TimeZoneEdit() {
		}
		#region Properties
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public TimeZoneId TimeZoneId { get { return (TimeZoneId)EditValue; } set { EditValue = value; } } 

		public override string EditorTypeName { get { return GetType().Name; } }
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public new RepositoryItemTimeZone Properties { get { return base.Properties as RepositoryItemTimeZone; } }
		#endregion
	}
	#endregion
}
