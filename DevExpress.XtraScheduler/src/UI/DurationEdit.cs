/*
 * A combo box editor that works with a TimeSpan through its text: reading Duration parses the
 * current Text with HumanReadableTimeSpanHelper, and writing it stores that helper's string form
 * in EditValue. The static constructor registers the editor before the first instance is built.
 * Properties is the base repository item cast to RepositoryItemDuration, and both LoadDefaults
 * overloads pass straight through to it.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using System.Drawing;
using DevExpress.XtraScheduler;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.ViewInfo;
using DevExpress.XtraEditors.Popup;
using DevExpress.Utils;
using DevExpress.XtraScheduler.Native;
using DevExpress.XtraEditors.Controls;

namespace DevExpress.XtraScheduler.UI {
	#region DurationEdit

	[ToolboxItem(true), DesignerAttribute("DevExpress.XtraScheduler.Design.BaseEditXtraSchedulerSuiteDesigner," + "DevExpress.XtraScheduler3.Design"), ToolboxBitmap(typeof(SchedulerControl), "Images.durationEdit.bmp")]
	public class DurationEdit : ComboBoxEdit {
		static DurationEdit() {
			RepositoryItemDuration.RegisterDurationEdit();
		}
		#region Properties
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public TimeSpan Duration { get { return HumanReadableTimeSpanHelper.Parse(this.Text); } set { EditValue = HumanReadableTimeSpanHelper.ToString(value); } }

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public new RepositoryItemDuration Properties { get { return base.Properties as RepositoryItemDuration; } }

		public override string EditorTypeName { get { return GetType().Name; } }
		#endregion
		public void LoadDefaults() {
			Properties.LoadDefaults();
		}
		public void LoadDefaults(TimeSpan maxDuration) {
			Properties.LoadDefaults(maxDuration);
		}
	}
	#endregion
}
