/*
 * Edits one scheduler appointment in a dialog by way of a controller that holds the source
 * appointment, an edited copy and, after recurrence editing, an edited pattern. The constructor
 * fills the editors from the copy while a shared suspend counter is raised. Change and Validated
 * handlers then write date, time, all-day and reminder edits back into the copy, and
 * UpdateIntervalControls reloads the date and time editors from it. On OK the copy's times and the
 * editors' text, status, label, resource and reminder are written to the source appointment, or to
 * its pattern, inside BeginUpdate/EndUpdate. A new appointment is added to storage only after
 * that. Recurrence is edited on a pattern copy from the controller, and the dialog result decides
 * whether it is removed or applied.
 */
using System;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.Utils.Controls;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraEditors.Mask;
using DevExpress.XtraScheduler.Localization;
using DevExpress.XtraScheduler.Native;
using System.Drawing;
using System.Reflection;

namespace DevExpress.XtraScheduler.UI {
	#region AppointmentForm
	public class AppointmentForm : XtraForm {
		#region Fields
		/// <summary>
		/// Nesting counter: UpdateIntervalControls and the Validated handlers skip their work while
		/// it is above zero.
		/// </summary>
		int suspendUpdateCount = 0;
		/// <summary>
		/// When true, the first Activated event opens the recurrence dialog, and the handler clears
		/// the flag there.
		/// </summary>
		bool openRecurrenceForm = false;
		Label lblSubject;
		Label lblLocation;
		Label lblLabel;
		Label lblStartTime;
		Label lblEndTime;
		Label lblShowTimeAs;
		TextEdit tbLocation;
		CheckEdit chkAllDay;
		SimpleButton btnOk;
		SimpleButton lblCancel;
		SimpleButton btnDelete;
		SimpleButton btnRecurrence;
		DateEdit edtStartDate;
		DateEdit edtEndDate;
		TimeEdit edtStartTime;
		TimeEdit edtEndTime;
		AppointmentLabelEdit edtLabel;
		AppointmentStatusEdit edtShowTimeAs;
		TextEdit tbSubject;
		SchedulerStorage storage;
		SchedulerControl control;
		CheckEdit chkReminder;
		MemoEdit tbDescription;
		DurationEdit cbReminder;
		/// <summary>
		/// Both icons are loaded from the executing assembly's resources; UpdateIcon shows this one
		/// while the edited copy is a Pattern.
		/// </summary>
		Icon recurringIcon;
		AppointmentResourceEdit edtResources;
		Label lblResource;
		Icon normalIcon;
		/// <summary>
		/// Source of every appointment the form touches: the source appointment, the edited copy
		/// that editors read and write, and the edited pattern read on OK.
		/// </summary>
		AppointmentFormController controller;
		#endregion
		public AppointmentForm(SchedulerControl control, Appointment apt, bool openRecurrenceForm)
		{
			this.openRecurrenceForm = openRecurrenceForm;
			// The controller must exist before the fields are filled below, because the all-day
			// and reminder change handlers fired by those assignments read the edited copy through
			// it.
			controller = new AppointmentFormController(control, apt);
			InitializeComponent();
			LoadIcons();
			this.control = control;
			this.storage = control.Storage;
			UpdateIcon();
			// UpdateReminderCombo derives the duration box's enabled state from this checkbox, so
			// reminders being off in the control also disables the box.
			this.chkReminder.Enabled = this.chkReminder.Visible = control.RemindersEnabled;
			// Suspension keeps the editor change handlers from writing back into the edited copy
			// or cascading status changes while the fields are first filled.
			SuspendUpdate();
			try
			{
				Appointment editedAppointment = controller.EditedAppointmentCopy;
				this.tbSubject.Text = editedAppointment.Subject;
				this.tbLocation.Text = editedAppointment.Location;
				this.tbDescription.Text = editedAppointment.Description;
				this.edtShowTimeAs.Storage = storage;
				this.edtShowTimeAs.Status = storage.Appointments.Statuses[editedAppointment.StatusId];
				ResourceBaseCollection resCollection = new ResourceBaseCollection();
				resCollection.AddRange(control.Storage.Resources.GetVisibleResources());
				this.edtResources.Storage = control.Storage;
				this.edtResources.ResourceId = editedAppointment.ResourceId;
				// Setting Checked can fire chkAllDay_EditValueChanged, which writes AllDay to the
				// copy but skips the Busy/Free switch and the interval refresh while suspended.
				this.chkAllDay.Checked = editedAppointment.AllDay;
				this.chkReminder.Checked = editedAppointment.HasReminder;
				edtLabel.Storage = storage;
				edtLabel.Label = storage.Appointments.Labels[editedAppointment.LabelId];
				// Called directly so the reminder box is filled whether or not the checkbox change
				// handler ran above.
				UpdateReminderCombo();
			}
			finally
			{
				ResumeUpdate();
			}
			// These run after ResumeUpdate on purpose: UpdateIntervalControls returns at once
			// while the counter is above zero, so called earlier it would leave the date and time
			// editors unfilled.
			UpdateFormCaption();
			UpdateIntervalControls();
			UpdateDeleteButton();
			this.btnRecurrence.Enabled = this.btnRecurrence.Visible = control.SupportsRecurrence;
			// The resource may change only on a base appointment, and for an existing one only
			// when the control allows dragging it between resources.
			this.edtResources.Enabled = controller.SourceAppointment.IsBase && (IsNewAppointment || control.CanDragAppointmentBetweenResources(controller.SourceAppointment));
			this.lblResource.Enabled = this.edtResources.Enabled;
		}
		public AppointmentForm(SchedulerControl control, Appointment apt)
			: this(control, apt, false) {
		}
		#region LoadIcons
		void LoadIcons() {
			this.recurringIcon = ImageHelper.CreateIconFromResources(SchedulerIconNames.RecurringAppointment, Assembly.GetExecutingAssembly());
			this.normalIcon = ImageHelper.CreateIconFromResources(SchedulerIconNames.Appointment, Assembly.GetExecutingAssembly());
		}
		#endregion
		void UpdateIcon() {
			if (controller.EditedAppointmentCopy.Type == AppointmentType.Pattern)
				this.Icon = recurringIcon;
			else
				this.Icon = normalIcon;
		}
		/// <summary>
		/// Asks storage about the source appointment, not the copy, so the answer changes once OK
		/// adds the appointment.
		/// </summary>
		bool IsNewAppointment { get { return storage.Appointments.IsNewAppointment(controller.SourceAppointment); } }
		bool IsUpdateSuspended { get { return suspendUpdateCount > 0; } }
		#region Dispose
		protected override void Dispose(bool disposing) {
			if (disposing && (components != null))
				components.Dispose();
			base.Dispose(disposing);
		}
		#endregion
		#region InitializeComponent
		System.ComponentModel.IContainer components = null;
		/// <summary>
		/// Every layout value is read from the form's resources by control name. Each change or
		/// validation handler is attached after that control's EditValue is set, so the design-time
		/// values fire none of them.
		/// </summary>
		private void InitializeComponent() {
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(AppointmentForm));
			this.lblSubject = new System.Windows.Forms.Label();
			this.lblLocation = new System.Windows.Forms.Label();
			this.tbSubject = new DevExpress.XtraEditors.TextEdit();
			this.tbLocation = new DevExpress.XtraEditors.TextEdit();
			this.lblLabel = new System.Windows.Forms.Label();
			this.lblStartTime = new System.Windows.Forms.Label();
			this.lblEndTime = new System.Windows.Forms.Label();
			this.chkAllDay = new DevExpress.XtraEditors.CheckEdit();
			this.lblShowTimeAs = new System.Windows.Forms.Label();
			this.btnOk = new DevExpress.XtraEditors.SimpleButton();
			this.lblCancel = new DevExpress.XtraEditors.SimpleButton();
			this.btnDelete = new DevExpress.XtraEditors.SimpleButton();
			this.btnRecurrence = new DevExpress.XtraEditors.SimpleButton();
			this.edtStartDate = new DevExpress.XtraEditors.DateEdit();
			this.edtEndDate = new DevExpress.XtraEditors.DateEdit();
			this.edtStartTime = new DevExpress.XtraEditors.TimeEdit();
			this.edtEndTime = new DevExpress.XtraEditors.TimeEdit();
			this.edtLabel = new DevExpress.XtraScheduler.UI.AppointmentLabelEdit();
			this.edtShowTimeAs = new DevExpress.XtraScheduler.UI.AppointmentStatusEdit();
			this.chkReminder = new DevExpress.XtraEditors.CheckEdit();
			this.tbDescription = new DevExpress.XtraEditors.MemoEdit();
			this.cbReminder = new DevExpress.XtraScheduler.UI.DurationEdit();
			this.lblResource = new System.Windows.Forms.Label();
			this.edtResources = new DevExpress.XtraScheduler.UI.AppointmentResourceEdit();
			((System.ComponentModel.ISupportInitialize) (this.tbSubject.Properties)).BeginInit();
			((System.ComponentModel.ISupportInitialize) (this.tbLocation.Properties)).BeginInit();
			((System.ComponentModel.ISupportInitialize) (this.chkAllDay.Properties)).BeginInit();
			((System.ComponentModel.ISupportInitialize) (this.edtStartDate.Properties)).BeginInit();
			((System.ComponentModel.ISupportInitialize) (this.edtEndDate.Properties)).BeginInit();
			((System.ComponentModel.ISupportInitialize) (this.edtStartTime.Properties)).BeginInit();
			((System.ComponentModel.ISupportInitialize) (this.edtEndTime.Properties)).BeginInit();
			((System.ComponentModel.ISupportInitialize) (this.edtLabel.Properties)).BeginInit();
			((System.ComponentModel.ISupportInitialize) (this.edtShowTimeAs.Properties)).BeginInit();
			((System.ComponentModel.ISupportInitialize) (this.chkReminder.Properties)).BeginInit();
			((System.ComponentModel.ISupportInitialize) (this.tbDescription.Properties)).BeginInit();
			((System.ComponentModel.ISupportInitialize) (this.cbReminder.Properties)).BeginInit();
			((System.ComponentModel.ISupportInitialize) (this.edtResources.Properties)).BeginInit();
			this.SuspendLayout();
			// 
			// lblSubject
			// 
			this.lblSubject.AccessibleDescription = ((string) (resources.GetObject("lblSubject.AccessibleDescription")));
			this.lblSubject.AccessibleName = ((string) (resources.GetObject("lblSubject.AccessibleName")));
			this.lblSubject.Anchor = ((System.Windows.Forms.AnchorStyles) (resources.GetObject("lblSubject.Anchor")));
			this.lblSubject.AutoSize = ((bool) (resources.GetObject("lblSubject.AutoSize")));
			this.lblSubject.BackColor = System.Drawing.Color.Transparent;
			this.lblSubject.Dock = ((System.Windows.Forms.DockStyle) (resources.GetObject("lblSubject.Dock")));
			this.lblSubject.Enabled = ((bool) (resources.GetObject("lblSubject.Enabled")));
			this.lblSubject.Font = ((System.Drawing.Font) (resources.GetObject("lblSubject.Font")));
			this.lblSubject.Image = ((System.Drawing.Image) (resources.GetObject("lblSubject.Image")));
			this.lblSubject.ImageAlign = ((System.Drawing.ContentAlignment) (resources.GetObject("lblSubject.ImageAlign")));
			this.lblSubject.ImageIndex = ((int) (resources.GetObject("lblSubject.ImageIndex")));
			this.lblSubject.ImeMode = ((System.Windows.Forms.ImeMode) (resources.GetObject("lblSubject.ImeMode")));
			this.lblSubject.Location = ((System.Drawing.Point) (resources.GetObject("lblSubject.Location")));
			this.lblSubject.Name = "lblSubject";
			this.lblSubject.RightToLeft = ((System.Windows.Forms.RightToLeft) (resources.GetObject("lblSubject.RightToLeft")));
			this.lblSubject.Size = ((System.Drawing.Size) (resources.GetObject("lblSubject.Size")));
			this.lblSubject.TabIndex = ((int) (resources.GetObject("lblSubject.TabIndex")));
			this.lblSubject.Text = resources.GetString("lblSubject.Text");
			this.lblSubject.TextAlign = ((System.Drawing.ContentAlignment) (resources.GetObject("lblSubject.TextAlign")));
			this.lblSubject.Visible = ((bool) (resources.GetObject("lblSubject.Visible")));
			// 
			// lblLocation
			// 
			this.lblLocation.AccessibleDescription = ((string) (resources.GetObject("lblLocation.AccessibleDescription")));
			this.lblLocation.AccessibleName = ((string) (resources.GetObject("lblLocation.AccessibleName")));
			this.lblLocation.Anchor = ((System.Windows.Forms.AnchorStyles) (resources.GetObject("lblLocation.Anchor")));
			this.lblLocation.AutoSize = ((bool) (resources.GetObject("lblLocation.AutoSize")));
			this.lblLocation.BackColor = System.Drawing.Color.Transparent;
			this.lblLocation.Dock = ((System.Windows.Forms.DockStyle) (resources.GetObject("lblLocation.Dock")));
			this.lblLocation.Enabled = ((bool) (resources.GetObject("lblLocation.Enabled")));
			this.lblLocation.Font = ((System.Drawing.Font) (resources.GetObject("lblLocation.Font")));
			this.lblLocation.Image = ((System.Drawing.Image) (resources.GetObject("lblLocation.Image")));
			this.lblLocation.ImageAlign = ((System.Drawing.ContentAlignment) (resources.GetObject("lblLocation.ImageAlign")));
			this.lblLocation.ImageIndex = ((int) (resources.GetObject("lblLocation.ImageIndex")));
			this.lblLocation.ImeMode = ((System.Windows.Forms.ImeMode) (resources.GetObject("lblLocation.ImeMode")));
			this.lblLocation.Location = ((System.Drawing.Point) (resources.GetObject("lblLocation.Location")));
			this.lblLocation.Name = "lblLocation";
			this.lblLocation.RightToLeft = ((System.Windows.Forms.RightToLeft) (resources.GetObject("lblLocation.RightToLeft")));
			this.lblLocation.Size = ((System.Drawing.Size) (resources.GetObject("lblLocation.Size")));
			this.lblLocation.TabIndex = ((int) (resources.GetObject("lblLocation.TabIndex")));
			this.lblLocation.Text = resources.GetString("lblLocation.Text");
			this.lblLocation.TextAlign = ((System.Drawing.ContentAlignment) (resources.GetObject("lblLocation.TextAlign")));
			this.lblLocation.Visible = ((bool) (resources.GetObject("lblLocation.Visible")));
			// 
			// tbSubject
			// 
			this.tbSubject.Anchor = ((System.Windows.Forms.AnchorStyles) (resources.GetObject("tbSubject.Anchor")));
			this.tbSubject.BackgroundImage = ((System.Drawing.Image) (resources.GetObject("tbSubject.BackgroundImage")));
			this.tbSubject.Dock = ((System.Windows.Forms.DockStyle) (resources.GetObject("tbSubject.Dock")));
			this.tbSubject.EditValue = resources.GetString("tbSubject.EditValue");
			this.tbSubject.ImeMode = ((System.Windows.Forms.ImeMode) (resources.GetObject("tbSubject.ImeMode")));
			this.tbSubject.Location = ((System.Drawing.Point) (resources.GetObject("tbSubject.Location")));
			this.tbSubject.Name = "tbSubject";
			this.tbSubject.Properties.AccessibleDescription = ((string) (resources.GetObject("tbSubject.Properties.AccessibleDescription")));
			this.tbSubject.Properties.AccessibleName = ((string) (resources.GetObject("tbSubject.Properties.AccessibleName")));
			this.tbSubject.Properties.Mask.AutoComplete = ((DevExpress.XtraEditors.Mask.AutoCompleteType) (resources.GetObject("tbSubject.Properties.Mask.AutoComplete")));
			this.tbSubject.Properties.Mask.BeepOnError = ((bool) (resources.GetObject("tbSubject.Properties.Mask.BeepOnError")));
			this.tbSubject.Properties.Mask.EditMask = resources.GetString("tbSubject.Properties.Mask.EditMask");
			this.tbSubject.Properties.Mask.IgnoreMaskBlank = ((bool) (resources.GetObject("tbSubject.Properties.Mask.IgnoreMaskBlank")));
			this.tbSubject.Properties.Mask.MaskType = ((DevExpress.XtraEditors.Mask.MaskType) (resources.GetObject("tbSubject.Properties.Mask.MaskType")));
			this.tbSubject.Properties.Mask.PlaceHolder = ((char) (resources.GetObject("tbSubject.Properties.Mask.PlaceHolder")));
			this.tbSubject.Properties.Mask.SaveLiteral = ((bool) (resources.GetObject("tbSubject.Properties.Mask.SaveLiteral")));
			this.tbSubject.Properties.Mask.ShowPlaceHolders = ((bool) (resources.GetObject("tbSubject.Properties.Mask.ShowPlaceHolders")));
			this.tbSubject.Properties.Mask.UseMaskAsDisplayFormat = ((bool) (resources.GetObject("tbSubject.Properties.Mask.UseMaskAsDisplayFormat")));
			this.tbSubject.Properties.NullText = resources.GetString("tbSubject.Properties.NullText");
			this.tbSubject.RightToLeft = ((System.Windows.Forms.RightToLeft) (resources.GetObject("tbSubject.RightToLeft")));
			this.tbSubject.Size = ((System.Drawing.Size) (resources.GetObject("tbSubject.Size")));
			this.tbSubject.TabIndex = ((int) (resources.GetObject("tbSubject.TabIndex")));
			this.tbSubject.ToolTip = resources.GetString("tbSubject.ToolTip");
			this.tbSubject.ToolTipIconType = ((DevExpress.Utils.ToolTipIconType) (resources.GetObject("tbSubject.ToolTipIconType")));
			this.tbSubject.Visible = ((bool) (resources.GetObject("tbSubject.Visible")));
			this.tbSubject.EditValueChanged += new System.EventHandler(this.tbSubject_EditValueChanged);
			// 
			// tbLocation
			// 
			this.tbLocation.Anchor = ((System.Windows.Forms.AnchorStyles) (resources.GetObject("tbLocation.Anchor")));
			this.tbLocation.BackgroundImage = ((System.Drawing.Image) (resources.GetObject("tbLocation.BackgroundImage")));
			this.tbLocation.Dock = ((System.Windows.Forms.DockStyle) (resources.GetObject("tbLocation.Dock")));
			this.tbLocation.EditValue = resources.GetString("tbLocation.EditValue");
			this.tbLocation.ImeMode = ((System.Windows.Forms.ImeMode) (resources.GetObject("tbLocation.ImeMode")));
			this.tbLocation.Location = ((System.Drawing.Point) (resources.GetObject("tbLocation.Location")));
			this.tbLocation.Name = "tbLocation";
			this.tbLocation.Properties.AccessibleDescription = ((string) (resources.GetObject("tbLocation.Properties.AccessibleDescription")));
			this.tbLocation.Properties.AccessibleName = ((string) (resources.GetObject("tbLocation.Properties.AccessibleName")));
			this.tbLocation.Properties.Mask.AutoComplete = ((DevExpress.XtraEditors.Mask.AutoCompleteType) (resources.GetObject("tbLocation.Properties.Mask.AutoComplete")));
			this.tbLocation.Properties.Mask.BeepOnError = ((bool) (resources.GetObject("tbLocation.Properties.Mask.BeepOnError")));
			this.tbLocation.Properties.Mask.EditMask = resources.GetString("tbLocation.Properties.Mask.EditMask");
			this.tbLocation.Properties.Mask.IgnoreMaskBlank = ((bool) (resources.GetObject("tbLocation.Properties.Mask.IgnoreMaskBlank")));
			this.tbLocation.Properties.Mask.MaskType = ((DevExpress.XtraEditors.Mask.MaskType) (resources.GetObject("tbLocation.Properties.Mask.MaskType")));
			this.tbLocation.Properties.Mask.PlaceHolder = ((char) (resources.GetObject("tbLocation.Properties.Mask.PlaceHolder")));
			this.tbLocation.Properties.Mask.SaveLiteral = ((bool) (resources.GetObject("tbLocation.Properties.Mask.SaveLiteral")));
			this.tbLocation.Properties.Mask.ShowPlaceHolders = ((bool) (resources.GetObject("tbLocation.Properties.Mask.ShowPlaceHolders")));
			this.tbLocation.Properties.Mask.UseMaskAsDisplayFormat = ((bool) (resources.GetObject("tbLocation.Properties.Mask.UseMaskAsDisplayFormat")));
			this.tbLocation.Properties.NullText = resources.GetString("tbLocation.Properties.NullText");
			this.tbLocation.RightToLeft = ((System.Windows.Forms.RightToLeft) (resources.GetObject("tbLocation.RightToLeft")));
			this.tbLocation.Size = ((System.Drawing.Size) (resources.GetObject("tbLocation.Size")));
			this.tbLocation.TabIndex = ((int) (resources.GetObject("tbLocation.TabIndex")));
			this.tbLocation.ToolTip = resources.GetString("tbLocation.ToolTip");
			this.tbLocation.ToolTipIconType = ((DevExpress.Utils.ToolTipIconType) (resources.GetObject("tbLocation.ToolTipIconType")));
			this.tbLocation.Visible = ((bool) (resources.GetObject("tbLocation.Visible")));
			// 
			// lblLabel
			// 
			this.lblLabel.AccessibleDescription = ((string) (resources.GetObject("lblLabel.AccessibleDescription")));
			this.lblLabel.AccessibleName = ((string) (resources.GetObject("lblLabel.AccessibleName")));
			this.lblLabel.Anchor = ((System.Windows.Forms.AnchorStyles) (resources.GetObject("lblLabel.Anchor")));
			this.lblLabel.AutoSize = ((bool) (resources.GetObject("lblLabel.AutoSize")));
			this.lblLabel.BackColor = System.Drawing.Color.Transparent;
			this.lblLabel.Dock = ((System.Windows.Forms.DockStyle) (resources.GetObject("lblLabel.Dock")));
			this.lblLabel.Enabled = ((bool) (resources.GetObject("lblLabel.Enabled")));
			this.lblLabel.Font = ((System.Drawing.Font) (resources.GetObject("lblLabel.Font")));
			this.lblLabel.Image = ((System.Drawing.Image) (resources.GetObject("lblLabel.Image")));
			this.lblLabel.ImageAlign = ((System.Drawing.ContentAlignment) (resources.GetObject("lblLabel.ImageAlign")));
			this.lblLabel.ImageIndex = ((int) (resources.GetObject("lblLabel.ImageIndex")));
			this.lblLabel.ImeMode = ((System.Windows.Forms.ImeMode) (resources.GetObject("lblLabel.ImeMode")));
			this.lblLabel.Location = ((System.Drawing.Point) (resources.GetObject("lblLabel.Location")));
			this.lblLabel.Name = "lblLabel";
			this.lblLabel.RightToLeft = ((System.Windows.Forms.RightToLeft) (resources.GetObject("lblLabel.RightToLeft")));
			this.lblLabel.Size = ((System.Drawing.Size) (resources.GetObject("lblLabel.Size")));
			this.lblLabel.TabIndex = ((int) (resources.GetObject("lblLabel.TabIndex")));
			this.lblLabel.Text = resources.GetString("lblLabel.Text");
			this.lblLabel.TextAlign = ((System.Drawing.ContentAlignment) (resources.GetObject("lblLabel.TextAlign")));
			this.lblLabel.Visible = ((bool) (resources.GetObject("lblLabel.Visible")));
			// 
			// lblStartTime
			// 
			this.lblStartTime.AccessibleDescription = ((string) (resources.GetObject("lblStartTime.AccessibleDescription")));
			this.lblStartTime.AccessibleName = ((string) (resources.GetObject("lblStartTime.AccessibleName")));
			this.lblStartTime.Anchor = ((System.Windows.Forms.AnchorStyles) (resources.GetObject("lblStartTime.Anchor")));
			this.lblStartTime.AutoSize = ((bool) (resources.GetObject("lblStartTime.AutoSize")));
			this.lblStartTime.BackColor = System.Drawing.Color.Transparent;
			this.lblStartTime.Dock = ((System.Windows.Forms.DockStyle) (resources.GetObject("lblStartTime.Dock")));
			this.lblStartTime.Enabled = ((bool) (resources.GetObject("lblStartTime.Enabled")));
			this.lblStartTime.Font = ((System.Drawing.Font) (resources.GetObject("lblStartTime.Font")));
			this.lblStartTime.Image = ((System.Drawing.Image) (resources.GetObject("lblStartTime.Image")));
			this.lblStartTime.ImageAlign = ((System.Drawing.ContentAlignment) (resources.GetObject("lblStartTime.ImageAlign")));
			this.lblStartTime.ImageIndex = ((int) (resources.GetObject("lblStartTime.ImageIndex")));
			this.lblStartTime.ImeMode = ((System.Windows.Forms.ImeMode) (resources.GetObject("lblStartTime.ImeMode")));
			this.lblStartTime.Location = ((System.Drawing.Point) (resources.GetObject("lblStartTime.Location")));
			this.lblStartTime.Name = "lblStartTime";
			this.lblStartTime.RightToLeft = ((System.Windows.Forms.RightToLeft) (resources.GetObject("lblStartTime.RightToLeft")));
			this.lblStartTime.Size = ((System.Drawing.Size) (resources.GetObject("lblStartTime.Size")));
			this.lblStartTime.TabIndex = ((int) (resources.GetObject("lblStartTime.TabIndex")));
			this.lblStartTime.Text = resources.GetString("lblStartTime.Text");
			this.lblStartTime.TextAlign = ((System.Drawing.ContentAlignment) (resources.GetObject("lblStartTime.TextAlign")));
			this.lblStartTime.Visible = ((bool) (resources.GetObject("lblStartTime.Visible")));
			// 
			// lblEndTime
			// 
			this.lblEndTime.AccessibleDescription = ((string) (resources.GetObject("lblEndTime.AccessibleDescription")));
			this.lblEndTime.AccessibleName = ((string) (resources.GetObject("lblEndTime.AccessibleName")));
			this.lblEndTime.Anchor = ((System.Windows.Forms.AnchorStyles) (resources.GetObject("lblEndTime.Anchor")));
			this.lblEndTime.AutoSize = ((bool) (resources.GetObject("lblEndTime.AutoSize")));
			this.lblEndTime.BackColor = System.Drawing.Color.Transparent;
			this.lblEndTime.Dock = ((System.Windows.Forms.DockStyle) (resources.GetObject("lblEndTime.Dock")));
			this.lblEndTime.Enabled = ((bool) (resources.GetObject("lblEndTime.Enabled")));
			this.lblEndTime.Font = ((System.Drawing.Font) (resources.GetObject("lblEndTime.Font")));
			this.lblEndTime.Image = ((System.Drawing.Image) (resources.GetObject("lblEndTime.Image")));
			this.lblEndTime.ImageAlign = ((System.Drawing.ContentAlignment) (resources.GetObject("lblEndTime.ImageAlign")));
			this.lblEndTime.ImageIndex = ((int) (resources.GetObject("lblEndTime.ImageIndex")));
			this.lblEndTime.ImeMode = ((System.Windows.Forms.ImeMode) (resources.GetObject("lblEndTime.ImeMode")));
			this.lblEndTime.Location = ((System.Drawing.Point) (resources.GetObject("lblEndTime.Location")));
			this.lblEndTime.Name = "lblEndTime";
			this.lblEndTime.RightToLeft = ((System.Windows.Forms.RightToLeft) (resources.GetObject("lblEndTime.RightToLeft")));
			this.lblEndTime.Size = ((System.Drawing.Size) (resources.GetObject("lblEndTime.Size")));
			this.lblEndTime.TabIndex = ((int) (resources.GetObject("lblEndTime.TabIndex")));
			this.lblEndTime.Text = resources.GetString("lblEndTime.Text");
			this.lblEndTime.TextAlign = ((System.Drawing.ContentAlignment) (resources.GetObject("lblEndTime.TextAlign")));
			this.lblEndTime.Visible = ((bool) (resources.GetObject("lblEndTime.Visible")));
			// 
			// chkAllDay
			// 
			this.chkAllDay.Anchor = ((System.Windows.Forms.AnchorStyles) (resources.GetObject("chkAllDay.Anchor")));
			this.chkAllDay.BackgroundImage = ((System.Drawing.Image) (resources.GetObject("chkAllDay.BackgroundImage")));
			this.chkAllDay.Dock = ((System.Windows.Forms.DockStyle) (resources.GetObject("chkAllDay.Dock")));
			this.chkAllDay.EditValue = ((object) (resources.GetObject("chkAllDay.EditValue")));
			this.chkAllDay.ImeMode = ((System.Windows.Forms.ImeMode) (resources.GetObject("chkAllDay.ImeMode")));
			this.chkAllDay.Location = ((System.Drawing.Point) (resources.GetObject("chkAllDay.Location")));
			this.chkAllDay.Name = "chkAllDay";
			this.chkAllDay.Properties.AccessibleDescription = ((string) (resources.GetObject("chkAllDay.Properties.AccessibleDescription")));
			this.chkAllDay.Properties.AccessibleName = ((string) (resources.GetObject("chkAllDay.Properties.AccessibleName")));
			this.chkAllDay.Properties.Caption = resources.GetString("chkAllDay.Properties.Caption");
			this.chkAllDay.Properties.NullText = resources.GetString("chkAllDay.Properties.NullText");
			this.chkAllDay.RightToLeft = ((System.Windows.Forms.RightToLeft) (resources.GetObject("chkAllDay.RightToLeft")));
			this.chkAllDay.Size = ((System.Drawing.Size) (resources.GetObject("chkAllDay.Size")));
			this.chkAllDay.TabIndex = ((int) (resources.GetObject("chkAllDay.TabIndex")));
			this.chkAllDay.ToolTip = resources.GetString("chkAllDay.ToolTip");
			this.chkAllDay.ToolTipIconType = ((DevExpress.Utils.ToolTipIconType) (resources.GetObject("chkAllDay.ToolTipIconType")));
			this.chkAllDay.Visible = ((bool) (resources.GetObject("chkAllDay.Visible")));
			this.chkAllDay.EditValueChanged += new System.EventHandler(this.chkAllDay_EditValueChanged);
			// 
			// lblShowTimeAs
			// 
			this.lblShowTimeAs.AccessibleDescription = ((string) (resources.GetObject("lblShowTimeAs.AccessibleDescription")));
			this.lblShowTimeAs.AccessibleName = ((string) (resources.GetObject("lblShowTimeAs.AccessibleName")));
			this.lblShowTimeAs.Anchor = ((System.Windows.Forms.AnchorStyles) (resources.GetObject("lblShowTimeAs.Anchor")));
			this.lblShowTimeAs.AutoSize = ((bool) (resources.GetObject("lblShowTimeAs.AutoSize")));
			this.lblShowTimeAs.BackColor = System.Drawing.Color.Transparent;
			this.lblShowTimeAs.Dock = ((System.Windows.Forms.DockStyle) (resources.GetObject("lblShowTimeAs.Dock")));
			this.lblShowTimeAs.Enabled = ((bool) (resources.GetObject("lblShowTimeAs.Enabled")));
			this.lblShowTimeAs.Font = ((System.Drawing.Font) (resources.GetObject("lblShowTimeAs.Font")));
			this.lblShowTimeAs.Image = ((System.Drawing.Image) (resources.GetObject("lblShowTimeAs.Image")));
			this.lblShowTimeAs.ImageAlign = ((System.Drawing.ContentAlignment) (resources.GetObject("lblShowTimeAs.ImageAlign")));
			this.lblShowTimeAs.ImageIndex = ((int) (resources.GetObject("lblShowTimeAs.ImageIndex")));
			this.lblShowTimeAs.ImeMode = ((System.Windows.Forms.ImeMode) (resources.GetObject("lblShowTimeAs.ImeMode")));
			this.lblShowTimeAs.Location = ((System.Drawing.Point) (resources.GetObject("lblShowTimeAs.Location")));
			this.lblShowTimeAs.Name = "lblShowTimeAs";
			this.lblShowTimeAs.RightToLeft = ((System.Windows.Forms.RightToLeft) (resources.GetObject("lblShowTimeAs.RightToLeft")));
			this.lblShowTimeAs.Size = ((System.Drawing.Size) (resources.GetObject("lblShowTimeAs.Size")));
			this.lblShowTimeAs.TabIndex = ((int) (resources.GetObject("lblShowTimeAs.TabIndex")));
			this.lblShowTimeAs.Text = resources.GetString("lblShowTimeAs.Text");
			this.lblShowTimeAs.TextAlign = ((System.Drawing.ContentAlignment) (resources.GetObject("lblShowTimeAs.TextAlign")));
			this.lblShowTimeAs.Visible = ((bool) (resources.GetObject("lblShowTimeAs.Visible")));
			// 
			// btnOk
			// 
			this.btnOk.AccessibleDescription = ((string) (resources.GetObject("btnOk.AccessibleDescription")));
			this.btnOk.AccessibleName = ((string) (resources.GetObject("btnOk.AccessibleName")));
			this.btnOk.Anchor = ((System.Windows.Forms.AnchorStyles) (resources.GetObject("btnOk.Anchor")));
			this.btnOk.BackgroundImage = ((System.Drawing.Image) (resources.GetObject("btnOk.BackgroundImage")));
			this.btnOk.Dock = ((System.Windows.Forms.DockStyle) (resources.GetObject("btnOk.Dock")));
			this.btnOk.Enabled = ((bool) (resources.GetObject("btnOk.Enabled")));
			this.btnOk.ImeMode = ((System.Windows.Forms.ImeMode) (resources.GetObject("btnOk.ImeMode")));
			this.btnOk.Location = ((System.Drawing.Point) (resources.GetObject("btnOk.Location")));
			this.btnOk.Name = "btnOk";
			this.btnOk.RightToLeft = ((System.Windows.Forms.RightToLeft) (resources.GetObject("btnOk.RightToLeft")));
			this.btnOk.Size = ((System.Drawing.Size) (resources.GetObject("btnOk.Size")));
			this.btnOk.TabIndex = ((int) (resources.GetObject("btnOk.TabIndex")));
			this.btnOk.Text = resources.GetString("btnOk.Text");
			this.btnOk.ToolTip = resources.GetString("btnOk.ToolTip");
			this.btnOk.ToolTipIconType = ((DevExpress.Utils.ToolTipIconType) (resources.GetObject("btnOk.ToolTipIconType")));
			this.btnOk.Visible = ((bool) (resources.GetObject("btnOk.Visible")));
			this.btnOk.Click += new System.EventHandler(this.btnOk_Click);
			// 
			// lblCancel
			// 
			this.lblCancel.AccessibleDescription = ((string) (resources.GetObject("lblCancel.AccessibleDescription")));
			this.lblCancel.AccessibleName = ((string) (resources.GetObject("lblCancel.AccessibleName")));
			this.lblCancel.Anchor = ((System.Windows.Forms.AnchorStyles) (resources.GetObject("lblCancel.Anchor")));
			this.lblCancel.BackgroundImage = ((System.Drawing.Image) (resources.GetObject("lblCancel.BackgroundImage")));
			this.lblCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this.lblCancel.Dock = ((System.Windows.Forms.DockStyle) (resources.GetObject("lblCancel.Dock")));
			this.lblCancel.Enabled = ((bool) (resources.GetObject("lblCancel.Enabled")));
			this.lblCancel.ImeMode = ((System.Windows.Forms.ImeMode) (resources.GetObject("lblCancel.ImeMode")));
			this.lblCancel.Location = ((System.Drawing.Point) (resources.GetObject("lblCancel.Location")));
			this.lblCancel.Name = "lblCancel";
			this.lblCancel.RightToLeft = ((System.Windows.Forms.RightToLeft) (resources.GetObject("lblCancel.RightToLeft")));
			this.lblCancel.Size = ((System.Drawing.Size) (resources.GetObject("lblCancel.Size")));
			this.lblCancel.TabIndex = ((int) (resources.GetObject("lblCancel.TabIndex")));
			this.lblCancel.Text = resources.GetString("lblCancel.Text");
			this.lblCancel.ToolTip = resources.GetString("lblCancel.ToolTip");
			this.lblCancel.ToolTipIconType = ((DevExpress.Utils.ToolTipIconType) (resources.GetObject("lblCancel.ToolTipIconType")));
			this.lblCancel.Visible = ((bool) (resources.GetObject("lblCancel.Visible")));
			// 
			// btnDelete
			// 
			this.btnDelete.AccessibleDescription = ((string) (resources.GetObject("btnDelete.AccessibleDescription")));
			this.btnDelete.AccessibleName = ((string) (resources.GetObject("btnDelete.AccessibleName")));
			this.btnDelete.Anchor = ((System.Windows.Forms.AnchorStyles) (resources.GetObject("btnDelete.Anchor")));
			this.btnDelete.BackgroundImage = ((System.Drawing.Image) (resources.GetObject("btnDelete.BackgroundImage")));
			this.btnDelete.Dock = ((System.Windows.Forms.DockStyle) (resources.GetObject("btnDelete.Dock")));
			this.btnDelete.Enabled = ((bool) (resources.GetObject("btnDelete.Enabled")));
			this.btnDelete.ImeMode = ((System.Windows.Forms.ImeMode) (resources.GetObject("btnDelete.ImeMode")));
			this.btnDelete.Location = ((System.Drawing.Point) (resources.GetObject("btnDelete.Location")));
			this.btnDelete.Name = "btnDelete";
			this.btnDelete.RightToLeft = ((System.Windows.Forms.RightToLeft) (resources.GetObject("btnDelete.RightToLeft")));
			this.btnDelete.Size = ((System.Drawing.Size) (resources.GetObject("btnDelete.Size")));
			this.btnDelete.TabIndex = ((int) (resources.GetObject("btnDelete.TabIndex")));
			this.btnDelete.Text = resources.GetString("btnDelete.Text");
			this.btnDelete.ToolTip = resources.GetString("btnDelete.ToolTip");
			this.btnDelete.ToolTipIconType = ((DevExpress.Utils.ToolTipIconType) (resources.GetObject("btnDelete.ToolTipIconType")));
			this.btnDelete.Visible = ((bool) (resources.GetObject("btnDelete.Visible")));
			this.btnDelete.Click += new System.EventHandler(this.btnDelete_Click);
			// 
			// btnRecurrence
			// 
			this.btnRecurrence.AccessibleDescription = ((string) (resources.GetObject("btnRecurrence.AccessibleDescription")));
			this.btnRecurrence.AccessibleName = ((string) (resources.GetObject("btnRecurrence.AccessibleName")));
			this.btnRecurrence.Anchor = ((System.Windows.Forms.AnchorStyles) (resources.GetObject("btnRecurrence.Anchor")));
			this.btnRecurrence.BackgroundImage = ((System.Drawing.Image) (resources.GetObject("btnRecurrence.BackgroundImage")));
			this.btnRecurrence.Dock = ((System.Windows.Forms.DockStyle) (resources.GetObject("btnRecurrence.Dock")));
			this.btnRecurrence.Enabled = ((bool) (resources.GetObject("btnRecurrence.Enabled")));
			this.btnRecurrence.ImeMode = ((System.Windows.Forms.ImeMode) (resources.GetObject("btnRecurrence.ImeMode")));
			this.btnRecurrence.Location = ((System.Drawing.Point) (resources.GetObject("btnRecurrence.Location")));
			this.btnRecurrence.Name = "btnRecurrence";
			this.btnRecurrence.RightToLeft = ((System.Windows.Forms.RightToLeft) (resources.GetObject("btnRecurrence.RightToLeft")));
			this.btnRecurrence.Size = ((System.Drawing.Size) (resources.GetObject("btnRecurrence.Size")));
			this.btnRecurrence.TabIndex = ((int) (resources.GetObject("btnRecurrence.TabIndex")));
			this.btnRecurrence.Text = resources.GetString("btnRecurrence.Text");
			this.btnRecurrence.ToolTip = resources.GetString("btnRecurrence.ToolTip");
			this.btnRecurrence.ToolTipIconType = ((DevExpress.Utils.ToolTipIconType) (resources.GetObject("btnRecurrence.ToolTipIconType")));
			this.btnRecurrence.Visible = ((bool) (resources.GetObject("btnRecurrence.Visible")));
			this.btnRecurrence.Click += new System.EventHandler(this.btnRecurrence_Click);
			// 
			// edtStartDate
			// 
			this.edtStartDate.Anchor = ((System.Windows.Forms.AnchorStyles) (resources.GetObject("edtStartDate.Anchor")));
			this.edtStartDate.BackgroundImage = ((System.Drawing.Image) (resources.GetObject("edtStartDate.BackgroundImage")));
			this.edtStartDate.Dock = ((System.Windows.Forms.DockStyle) (resources.GetObject("edtStartDate.Dock")));
			this.edtStartDate.EditValue = ((System.DateTime) (resources.GetObject("edtStartDate.EditValue")));
			this.edtStartDate.ImeMode = ((System.Windows.Forms.ImeMode) (resources.GetObject("edtStartDate.ImeMode")));
			this.edtStartDate.Location = ((System.Drawing.Point) (resources.GetObject("edtStartDate.Location")));
			this.edtStartDate.Name = "edtStartDate";
			this.edtStartDate.Properties.AccessibleDescription = ((string) (resources.GetObject("edtStartDate.Properties.AccessibleDescription")));
			this.edtStartDate.Properties.AccessibleName = ((string) (resources.GetObject("edtStartDate.Properties.AccessibleName")));
			this.edtStartDate.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
																												 new DevExpress.XtraEditors.Controls.EditorButton(((DevExpress.XtraEditors.Controls.ButtonPredefines) (resources.GetObject("edtStartDate.Properties.Buttons"))))});
			this.edtStartDate.Properties.Mask.AutoComplete = ((DevExpress.XtraEditors.Mask.AutoCompleteType) (resources.GetObject("edtStartDate.Properties.Mask.AutoComplete")));
			this.edtStartDate.Properties.Mask.BeepOnError = ((bool) (resources.GetObject("edtStartDate.Properties.Mask.BeepOnError")));
			this.edtStartDate.Properties.Mask.EditMask = resources.GetString("edtStartDate.Properties.Mask.EditMask");
			this.edtStartDate.Properties.Mask.IgnoreMaskBlank = ((bool) (resources.GetObject("edtStartDate.Properties.Mask.IgnoreMaskBlank")));
			this.edtStartDate.Properties.Mask.MaskType = ((DevExpress.XtraEditors.Mask.MaskType) (resources.GetObject("edtStartDate.Properties.Mask.MaskType")));
			this.edtStartDate.Properties.Mask.PlaceHolder = ((char) (resources.GetObject("edtStartDate.Properties.Mask.PlaceHolder")));
			this.edtStartDate.Properties.Mask.SaveLiteral = ((bool) (resources.GetObject("edtStartDate.Properties.Mask.SaveLiteral")));
			this.edtStartDate.Properties.Mask.ShowPlaceHolders = ((bool) (resources.GetObject("edtStartDate.Properties.Mask.ShowPlaceHolders")));
			this.edtStartDate.Properties.Mask.UseMaskAsDisplayFormat = ((bool) (resources.GetObject("edtStartDate.Properties.Mask.UseMaskAsDisplayFormat")));
			this.edtStartDate.Properties.NullText = resources.GetString("edtStartDate.Properties.NullText");
			this.edtStartDate.RightToLeft = ((System.Windows.Forms.RightToLeft) (resources.GetObject("edtStartDate.RightToLeft")));
			this.edtStartDate.Size = ((System.Drawing.Size) (resources.GetObject("edtStartDate.Size")));
			this.edtStartDate.TabIndex = ((int) (resources.GetObject("edtStartDate.TabIndex")));
			this.edtStartDate.ToolTip = resources.GetString("edtStartDate.ToolTip");
			this.edtStartDate.ToolTipIconType = ((DevExpress.Utils.ToolTipIconType) (resources.GetObject("edtStartDate.ToolTipIconType")));
			this.edtStartDate.Visible = ((bool) (resources.GetObject("edtStartDate.Visible")));
			this.edtStartDate.Validated += new System.EventHandler(this.edtStartDate_Validated);
			// 
			// edtEndDate
			// 
			this.edtEndDate.Anchor = ((System.Windows.Forms.AnchorStyles) (resources.GetObject("edtEndDate.Anchor")));
			this.edtEndDate.BackgroundImage = ((System.Drawing.Image) (resources.GetObject("edtEndDate.BackgroundImage")));
			this.edtEndDate.Dock = ((System.Windows.Forms.DockStyle) (resources.GetObject("edtEndDate.Dock")));
			this.edtEndDate.EditValue = ((System.DateTime) (resources.GetObject("edtEndDate.EditValue")));
			this.edtEndDate.ImeMode = ((System.Windows.Forms.ImeMode) (resources.GetObject("edtEndDate.ImeMode")));
			this.edtEndDate.Location = ((System.Drawing.Point) (resources.GetObject("edtEndDate.Location")));
			this.edtEndDate.Name = "edtEndDate";
			this.edtEndDate.Properties.AccessibleDescription = ((string) (resources.GetObject("edtEndDate.Properties.AccessibleDescription")));
			this.edtEndDate.Properties.AccessibleName = ((string) (resources.GetObject("edtEndDate.Properties.AccessibleName")));
			this.edtEndDate.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
																												   new DevExpress.XtraEditors.Controls.EditorButton(((DevExpress.XtraEditors.Controls.ButtonPredefines) (resources.GetObject("edtEndDate.Properties.Buttons"))))});
			this.edtEndDate.Properties.Mask.AutoComplete = ((DevExpress.XtraEditors.Mask.AutoCompleteType) (resources.GetObject("edtEndDate.Properties.Mask.AutoComplete")));
			this.edtEndDate.Properties.Mask.BeepOnError = ((bool) (resources.GetObject("edtEndDate.Properties.Mask.BeepOnError")));
			this.edtEndDate.Properties.Mask.EditMask = resources.GetString("edtEndDate.Properties.Mask.EditMask");
			this.edtEndDate.Properties.Mask.IgnoreMaskBlank = ((bool) (resources.GetObject("edtEndDate.Properties.Mask.IgnoreMaskBlank")));
			this.edtEndDate.Properties.Mask.MaskType = ((DevExpress.XtraEditors.Mask.MaskType) (resources.GetObject("edtEndDate.Properties.Mask.MaskType")));
			this.edtEndDate.Properties.Mask.PlaceHolder = ((char) (resources.GetObject("edtEndDate.Properties.Mask.PlaceHolder")));
			this.edtEndDate.Properties.Mask.SaveLiteral = ((bool) (resources.GetObject("edtEndDate.Properties.Mask.SaveLiteral")));
			this.edtEndDate.Properties.Mask.ShowPlaceHolders = ((bool) (resources.GetObject("edtEndDate.Properties.Mask.ShowPlaceHolders")));
			this.edtEndDate.Properties.Mask.UseMaskAsDisplayFormat = ((bool) (resources.GetObject("edtEndDate.Properties.Mask.UseMaskAsDisplayFormat")));
			this.edtEndDate.Properties.NullText = resources.GetString("edtEndDate.Properties.NullText");
			this.edtEndDate.RightToLeft = ((System.Windows.Forms.RightToLeft) (resources.GetObject("edtEndDate.RightToLeft")));
			this.edtEndDate.Size = ((System.Drawing.Size) (resources.GetObject("edtEndDate.Size")));
			this.edtEndDate.TabIndex = ((int) (resources.GetObject("edtEndDate.TabIndex")));
			this.edtEndDate.ToolTip = resources.GetString("edtEndDate.ToolTip");
			this.edtEndDate.ToolTipIconType = ((DevExpress.Utils.ToolTipIconType) (resources.GetObject("edtEndDate.ToolTipIconType")));
			this.edtEndDate.Visible = ((bool) (resources.GetObject("edtEndDate.Visible")));
			this.edtEndDate.Validating += new System.ComponentModel.CancelEventHandler(this.edtEndDate_Validating);
			this.edtEndDate.Validated += new System.EventHandler(this.edtEndDate_Validated);
			this.edtEndDate.InvalidValue += new DevExpress.XtraEditors.Controls.InvalidValueExceptionEventHandler(this.edtEndDate_InvalidValue);
			// 
			// edtStartTime
			// 
			this.edtStartTime.Anchor = ((System.Windows.Forms.AnchorStyles) (resources.GetObject("edtStartTime.Anchor")));
			this.edtStartTime.BackgroundImage = ((System.Drawing.Image) (resources.GetObject("edtStartTime.BackgroundImage")));
			this.edtStartTime.Dock = ((System.Windows.Forms.DockStyle) (resources.GetObject("edtStartTime.Dock")));
			this.edtStartTime.EditValue = ((System.DateTime) (resources.GetObject("edtStartTime.EditValue")));
			this.edtStartTime.ImeMode = ((System.Windows.Forms.ImeMode) (resources.GetObject("edtStartTime.ImeMode")));
			this.edtStartTime.Location = ((System.Drawing.Point) (resources.GetObject("edtStartTime.Location")));
			this.edtStartTime.Name = "edtStartTime";
			this.edtStartTime.Properties.AccessibleDescription = ((string) (resources.GetObject("edtStartTime.Properties.AccessibleDescription")));
			this.edtStartTime.Properties.AccessibleName = ((string) (resources.GetObject("edtStartTime.Properties.AccessibleName")));
			this.edtStartTime.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
																												 new DevExpress.XtraEditors.Controls.EditorButton()});
			this.edtStartTime.Properties.Mask.AutoComplete = ((DevExpress.XtraEditors.Mask.AutoCompleteType) (resources.GetObject("edtStartTime.Properties.Mask.AutoComplete")));
			this.edtStartTime.Properties.Mask.BeepOnError = ((bool) (resources.GetObject("edtStartTime.Properties.Mask.BeepOnError")));
			this.edtStartTime.Properties.Mask.EditMask = resources.GetString("edtStartTime.Properties.Mask.EditMask");
			this.edtStartTime.Properties.Mask.IgnoreMaskBlank = ((bool) (resources.GetObject("edtStartTime.Properties.Mask.IgnoreMaskBlank")));
			this.edtStartTime.Properties.Mask.MaskType = ((DevExpress.XtraEditors.Mask.MaskType) (resources.GetObject("edtStartTime.Properties.Mask.MaskType")));
			this.edtStartTime.Properties.Mask.PlaceHolder = ((char) (resources.GetObject("edtStartTime.Properties.Mask.PlaceHolder")));
			this.edtStartTime.Properties.Mask.SaveLiteral = ((bool) (resources.GetObject("edtStartTime.Properties.Mask.SaveLiteral")));
			this.edtStartTime.Properties.Mask.ShowPlaceHolders = ((bool) (resources.GetObject("edtStartTime.Properties.Mask.ShowPlaceHolders")));
			this.edtStartTime.Properties.Mask.UseMaskAsDisplayFormat = ((bool) (resources.GetObject("edtStartTime.Properties.Mask.UseMaskAsDisplayFormat")));
			this.edtStartTime.Properties.NullText = resources.GetString("edtStartTime.Properties.NullText");
			this.edtStartTime.Properties.UseCtrlIncrement = false;
			this.edtStartTime.RightToLeft = ((System.Windows.Forms.RightToLeft) (resources.GetObject("edtStartTime.RightToLeft")));
			this.edtStartTime.Size = ((System.Drawing.Size) (resources.GetObject("edtStartTime.Size")));
			this.edtStartTime.TabIndex = ((int) (resources.GetObject("edtStartTime.TabIndex")));
			this.edtStartTime.ToolTip = resources.GetString("edtStartTime.ToolTip");
			this.edtStartTime.ToolTipIconType = ((DevExpress.Utils.ToolTipIconType) (resources.GetObject("edtStartTime.ToolTipIconType")));
			this.edtStartTime.Visible = ((bool) (resources.GetObject("edtStartTime.Visible")));
			this.edtStartTime.Validated += new System.EventHandler(this.edtStartTime_Validated);
			// 
			// edtEndTime
			// 
			this.edtEndTime.Anchor = ((System.Windows.Forms.AnchorStyles) (resources.GetObject("edtEndTime.Anchor")));
			this.edtEndTime.BackgroundImage = ((System.Drawing.Image) (resources.GetObject("edtEndTime.BackgroundImage")));
			this.edtEndTime.Dock = ((System.Windows.Forms.DockStyle) (resources.GetObject("edtEndTime.Dock")));
			this.edtEndTime.EditValue = ((System.DateTime) (resources.GetObject("edtEndTime.EditValue")));
			this.edtEndTime.ImeMode = ((System.Windows.Forms.ImeMode) (resources.GetObject("edtEndTime.ImeMode")));
			this.edtEndTime.Location = ((System.Drawing.Point) (resources.GetObject("edtEndTime.Location")));
			this.edtEndTime.Name = "edtEndTime";
			this.edtEndTime.Properties.AccessibleDescription = ((string) (resources.GetObject("edtEndTime.Properties.AccessibleDescription")));
			this.edtEndTime.Properties.AccessibleName = ((string) (resources.GetObject("edtEndTime.Properties.AccessibleName")));
			this.edtEndTime.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
																												   new DevExpress.XtraEditors.Controls.EditorButton()});
			this.edtEndTime.Properties.Mask.AutoComplete = ((DevExpress.XtraEditors.Mask.AutoCompleteType) (resources.GetObject("edtEndTime.Properties.Mask.AutoComplete")));
			this.edtEndTime.Properties.Mask.BeepOnError = ((bool) (resources.GetObject("edtEndTime.Properties.Mask.BeepOnError")));
			this.edtEndTime.Properties.Mask.EditMask = resources.GetString("edtEndTime.Properties.Mask.EditMask");
			this.edtEndTime.Properties.Mask.IgnoreMaskBlank = ((bool) (resources.GetObject("edtEndTime.Properties.Mask.IgnoreMaskBlank")));
			this.edtEndTime.Properties.Mask.MaskType = ((DevExpress.XtraEditors.Mask.MaskType) (resources.GetObject("edtEndTime.Properties.Mask.MaskType")));
			this.edtEndTime.Properties.Mask.PlaceHolder = ((char) (resources.GetObject("edtEndTime.Properties.Mask.PlaceHolder")));
			this.edtEndTime.Properties.Mask.SaveLiteral = ((bool) (resources.GetObject("edtEndTime.Properties.Mask.SaveLiteral")));
			this.edtEndTime.Properties.Mask.ShowPlaceHolders = ((bool) (resources.GetObject("edtEndTime.Properties.Mask.ShowPlaceHolders")));
			this.edtEndTime.Properties.Mask.UseMaskAsDisplayFormat = ((bool) (resources.GetObject("edtEndTime.Properties.Mask.UseMaskAsDisplayFormat")));
			this.edtEndTime.Properties.NullText = resources.GetString("edtEndTime.Properties.NullText");
			this.edtEndTime.Properties.UseCtrlIncrement = false;
			this.edtEndTime.RightToLeft = ((System.Windows.Forms.RightToLeft) (resources.GetObject("edtEndTime.RightToLeft")));
			this.edtEndTime.Size = ((System.Drawing.Size) (resources.GetObject("edtEndTime.Size")));
			this.edtEndTime.TabIndex = ((int) (resources.GetObject("edtEndTime.TabIndex")));
			this.edtEndTime.ToolTip = resources.GetString("edtEndTime.ToolTip");
			this.edtEndTime.ToolTipIconType = ((DevExpress.Utils.ToolTipIconType) (resources.GetObject("edtEndTime.ToolTipIconType")));
			this.edtEndTime.Visible = ((bool) (resources.GetObject("edtEndTime.Visible")));
			this.edtEndTime.Validating += new System.ComponentModel.CancelEventHandler(this.edtEndTime_Validating);
			this.edtEndTime.Validated += new System.EventHandler(this.edtEndTime_Validated);
			this.edtEndTime.InvalidValue += new DevExpress.XtraEditors.Controls.InvalidValueExceptionEventHandler(this.edtEndTime_InvalidValue);
			// 
			// edtLabel
			// 
			this.edtLabel.Anchor = ((System.Windows.Forms.AnchorStyles) (resources.GetObject("edtLabel.Anchor")));
			this.edtLabel.BackgroundImage = ((System.Drawing.Image) (resources.GetObject("edtLabel.BackgroundImage")));
			this.edtLabel.Dock = ((System.Windows.Forms.DockStyle) (resources.GetObject("edtLabel.Dock")));
			this.edtLabel.EditValue = resources.GetString("edtLabel.EditValue");
			this.edtLabel.ImeMode = ((System.Windows.Forms.ImeMode) (resources.GetObject("edtLabel.ImeMode")));
			this.edtLabel.Location = ((System.Drawing.Point) (resources.GetObject("edtLabel.Location")));
			this.edtLabel.Name = "edtLabel";
			this.edtLabel.Properties.AccessibleDescription = ((string) (resources.GetObject("edtLabel.Properties.AccessibleDescription")));
			this.edtLabel.Properties.AccessibleName = ((string) (resources.GetObject("edtLabel.Properties.AccessibleName")));
			this.edtLabel.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
																											 new DevExpress.XtraEditors.Controls.EditorButton(((DevExpress.XtraEditors.Controls.ButtonPredefines) (resources.GetObject("edtLabel.Properties.Buttons"))))});
			this.edtLabel.Properties.Mask.AutoComplete = ((DevExpress.XtraEditors.Mask.AutoCompleteType) (resources.GetObject("edtLabel.Properties.Mask.AutoComplete")));
			this.edtLabel.Properties.Mask.BeepOnError = ((bool) (resources.GetObject("edtLabel.Properties.Mask.BeepOnError")));
			this.edtLabel.Properties.Mask.EditMask = resources.GetString("edtLabel.Properties.Mask.EditMask");
			this.edtLabel.Properties.Mask.IgnoreMaskBlank = ((bool) (resources.GetObject("edtLabel.Properties.Mask.IgnoreMaskBlank")));
			this.edtLabel.Properties.Mask.MaskType = ((DevExpress.XtraEditors.Mask.MaskType) (resources.GetObject("edtLabel.Properties.Mask.MaskType")));
			this.edtLabel.Properties.Mask.PlaceHolder = ((char) (resources.GetObject("edtLabel.Properties.Mask.PlaceHolder")));
			this.edtLabel.Properties.Mask.SaveLiteral = ((bool) (resources.GetObject("edtLabel.Properties.Mask.SaveLiteral")));
			this.edtLabel.Properties.Mask.ShowPlaceHolders = ((bool) (resources.GetObject("edtLabel.Properties.Mask.ShowPlaceHolders")));
			this.edtLabel.Properties.Mask.UseMaskAsDisplayFormat = ((bool) (resources.GetObject("edtLabel.Properties.Mask.UseMaskAsDisplayFormat")));
			this.edtLabel.Properties.NullText = resources.GetString("edtLabel.Properties.NullText");
			this.edtLabel.RightToLeft = ((System.Windows.Forms.RightToLeft) (resources.GetObject("edtLabel.RightToLeft")));
			this.edtLabel.Size = ((System.Drawing.Size) (resources.GetObject("edtLabel.Size")));
			this.edtLabel.TabIndex = ((int) (resources.GetObject("edtLabel.TabIndex")));
			this.edtLabel.ToolTip = resources.GetString("edtLabel.ToolTip");
			this.edtLabel.ToolTipIconType = ((DevExpress.Utils.ToolTipIconType) (resources.GetObject("edtLabel.ToolTipIconType")));
			this.edtLabel.Visible = ((bool) (resources.GetObject("edtLabel.Visible")));
			// 
			// edtShowTimeAs
			// 
			this.edtShowTimeAs.Anchor = ((System.Windows.Forms.AnchorStyles) (resources.GetObject("edtShowTimeAs.Anchor")));
			this.edtShowTimeAs.BackgroundImage = ((System.Drawing.Image) (resources.GetObject("edtShowTimeAs.BackgroundImage")));
			this.edtShowTimeAs.Dock = ((System.Windows.Forms.DockStyle) (resources.GetObject("edtShowTimeAs.Dock")));
			this.edtShowTimeAs.EditValue = resources.GetString("edtShowTimeAs.EditValue");
			this.edtShowTimeAs.ImeMode = ((System.Windows.Forms.ImeMode) (resources.GetObject("edtShowTimeAs.ImeMode")));
			this.edtShowTimeAs.Location = ((System.Drawing.Point) (resources.GetObject("edtShowTimeAs.Location")));
			this.edtShowTimeAs.Name = "edtShowTimeAs";
			this.edtShowTimeAs.Properties.AccessibleDescription = ((string) (resources.GetObject("edtShowTimeAs.Properties.AccessibleDescription")));
			this.edtShowTimeAs.Properties.AccessibleName = ((string) (resources.GetObject("edtShowTimeAs.Properties.AccessibleName")));
			this.edtShowTimeAs.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
																												  new DevExpress.XtraEditors.Controls.EditorButton(((DevExpress.XtraEditors.Controls.ButtonPredefines) (resources.GetObject("edtShowTimeAs.Properties.Buttons"))))});
			this.edtShowTimeAs.Properties.Mask.AutoComplete = ((DevExpress.XtraEditors.Mask.AutoCompleteType) (resources.GetObject("edtShowTimeAs.Properties.Mask.AutoComplete")));
			this.edtShowTimeAs.Properties.Mask.BeepOnError = ((bool) (resources.GetObject("edtShowTimeAs.Properties.Mask.BeepOnError")));
			this.edtShowTimeAs.Properties.Mask.EditMask = resources.GetString("edtShowTimeAs.Properties.Mask.EditMask");
			this.edtShowTimeAs.Properties.Mask.IgnoreMaskBlank = ((bool) (resources.GetObject("edtShowTimeAs.Properties.Mask.IgnoreMaskBlank")));
			this.edtShowTimeAs.Properties.Mask.MaskType = ((DevExpress.XtraEditors.Mask.MaskType) (resources.GetObject("edtShowTimeAs.Properties.Mask.MaskType")));
			this.edtShowTimeAs.Properties.Mask.PlaceHolder = ((char) (resources.GetObject("edtShowTimeAs.Properties.Mask.PlaceHolder")));
			this.edtShowTimeAs.Properties.Mask.SaveLiteral = ((bool) (resources.GetObject("edtShowTimeAs.Properties.Mask.SaveLiteral")));
			this.edtShowTimeAs.Properties.Mask.ShowPlaceHolders = ((bool) (resources.GetObject("edtShowTimeAs.Properties.Mask.ShowPlaceHolders")));
			this.edtShowTimeAs.Properties.Mask.UseMaskAsDisplayFormat = ((bool) (resources.GetObject("edtShowTimeAs.Properties.Mask.UseMaskAsDisplayFormat")));
			this.edtShowTimeAs.Properties.NullText = resources.GetString("edtShowTimeAs.Properties.NullText");
			this.edtShowTimeAs.RightToLeft = ((System.Windows.Forms.RightToLeft) (resources.GetObject("edtShowTimeAs.RightToLeft")));
			this.edtShowTimeAs.Size = ((System.Drawing.Size) (resources.GetObject("edtShowTimeAs.Size")));
			this.edtShowTimeAs.TabIndex = ((int) (resources.GetObject("edtShowTimeAs.TabIndex")));
			this.edtShowTimeAs.ToolTip = resources.GetString("edtShowTimeAs.ToolTip");
			this.edtShowTimeAs.ToolTipIconType = ((DevExpress.Utils.ToolTipIconType) (resources.GetObject("edtShowTimeAs.ToolTipIconType")));
			this.edtShowTimeAs.Visible = ((bool) (resources.GetObject("edtShowTimeAs.Visible")));
			// 
			// chkReminder
			// 
			this.chkReminder.Anchor = ((System.Windows.Forms.AnchorStyles) (resources.GetObject("chkReminder.Anchor")));
			this.chkReminder.BackgroundImage = ((System.Drawing.Image) (resources.GetObject("chkReminder.BackgroundImage")));
			this.chkReminder.Dock = ((System.Windows.Forms.DockStyle) (resources.GetObject("chkReminder.Dock")));
			this.chkReminder.EditValue = ((object) (resources.GetObject("chkReminder.EditValue")));
			this.chkReminder.ImeMode = ((System.Windows.Forms.ImeMode) (resources.GetObject("chkReminder.ImeMode")));
			this.chkReminder.Location = ((System.Drawing.Point) (resources.GetObject("chkReminder.Location")));
			this.chkReminder.Name = "chkReminder";
			this.chkReminder.Properties.AccessibleDescription = ((string) (resources.GetObject("chkReminder.Properties.AccessibleDescription")));
			this.chkReminder.Properties.AccessibleName = ((string) (resources.GetObject("chkReminder.Properties.AccessibleName")));
			this.chkReminder.Properties.Caption = resources.GetString("chkReminder.Properties.Caption");
			this.chkReminder.Properties.NullText = resources.GetString("chkReminder.Properties.NullText");
			this.chkReminder.RightToLeft = ((System.Windows.Forms.RightToLeft) (resources.GetObject("chkReminder.RightToLeft")));
			this.chkReminder.Size = ((System.Drawing.Size) (resources.GetObject("chkReminder.Size")));
			this.chkReminder.TabIndex = ((int) (resources.GetObject("chkReminder.TabIndex")));
			this.chkReminder.ToolTip = resources.GetString("chkReminder.ToolTip");
			this.chkReminder.ToolTipIconType = ((DevExpress.Utils.ToolTipIconType) (resources.GetObject("chkReminder.ToolTipIconType")));
			this.chkReminder.Visible = ((bool) (resources.GetObject("chkReminder.Visible")));
			this.chkReminder.EditValueChanged += new System.EventHandler(this.chkReminder_EditValueChanged);
			// 
			// tbDescription
			// 
			this.tbDescription.Anchor = ((System.Windows.Forms.AnchorStyles) (resources.GetObject("tbDescription.Anchor")));
			this.tbDescription.BackgroundImage = ((System.Drawing.Image) (resources.GetObject("tbDescription.BackgroundImage")));
			this.tbDescription.Dock = ((System.Windows.Forms.DockStyle) (resources.GetObject("tbDescription.Dock")));
			this.tbDescription.EditValue = resources.GetString("tbDescription.EditValue");
			this.tbDescription.ImeMode = ((System.Windows.Forms.ImeMode) (resources.GetObject("tbDescription.ImeMode")));
			this.tbDescription.Location = ((System.Drawing.Point) (resources.GetObject("tbDescription.Location")));
			this.tbDescription.Name = "tbDescription";
			this.tbDescription.Properties.AccessibleDescription = ((string) (resources.GetObject("tbDescription.Properties.AccessibleDescription")));
			this.tbDescription.Properties.AccessibleName = ((string) (resources.GetObject("tbDescription.Properties.AccessibleName")));
			this.tbDescription.Properties.NullText = resources.GetString("tbDescription.Properties.NullText");
			this.tbDescription.RightToLeft = ((System.Windows.Forms.RightToLeft) (resources.GetObject("tbDescription.RightToLeft")));
			this.tbDescription.Size = ((System.Drawing.Size) (resources.GetObject("tbDescription.Size")));
			this.tbDescription.TabIndex = ((int) (resources.GetObject("tbDescription.TabIndex")));
			this.tbDescription.ToolTip = resources.GetString("tbDescription.ToolTip");
			this.tbDescription.ToolTipIconType = ((DevExpress.Utils.ToolTipIconType) (resources.GetObject("tbDescription.ToolTipIconType")));
			this.tbDescription.Visible = ((bool) (resources.GetObject("tbDescription.Visible")));
			// 
			// cbReminder
			// 
			this.cbReminder.Anchor = ((System.Windows.Forms.AnchorStyles) (resources.GetObject("cbReminder.Anchor")));
			this.cbReminder.BackgroundImage = ((System.Drawing.Image) (resources.GetObject("cbReminder.BackgroundImage")));
			this.cbReminder.Dock = ((System.Windows.Forms.DockStyle) (resources.GetObject("cbReminder.Dock")));
			this.cbReminder.EditValue = resources.GetString("cbReminder.EditValue");
			this.cbReminder.ImeMode = ((System.Windows.Forms.ImeMode) (resources.GetObject("cbReminder.ImeMode")));
			this.cbReminder.Location = ((System.Drawing.Point) (resources.GetObject("cbReminder.Location")));
			this.cbReminder.Name = "cbReminder";
			this.cbReminder.Properties.AccessibleDescription = ((string) (resources.GetObject("cbReminder.Properties.AccessibleDescription")));
			this.cbReminder.Properties.AccessibleName = ((string) (resources.GetObject("cbReminder.Properties.AccessibleName")));
			this.cbReminder.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
																											   new DevExpress.XtraEditors.Controls.EditorButton(((DevExpress.XtraEditors.Controls.ButtonPredefines) (resources.GetObject("cbReminder.Properties.Buttons"))))});
			this.cbReminder.Properties.Mask.AutoComplete = ((DevExpress.XtraEditors.Mask.AutoCompleteType) (resources.GetObject("cbReminder.Properties.Mask.AutoComplete")));
			this.cbReminder.Properties.Mask.BeepOnError = ((bool) (resources.GetObject("cbReminder.Properties.Mask.BeepOnError")));
			this.cbReminder.Properties.Mask.EditMask = resources.GetString("cbReminder.Properties.Mask.EditMask");
			this.cbReminder.Properties.Mask.IgnoreMaskBlank = ((bool) (resources.GetObject("cbReminder.Properties.Mask.IgnoreMaskBlank")));
			this.cbReminder.Properties.Mask.MaskType = ((DevExpress.XtraEditors.Mask.MaskType) (resources.GetObject("cbReminder.Properties.Mask.MaskType")));
			this.cbReminder.Properties.Mask.PlaceHolder = ((char) (resources.GetObject("cbReminder.Properties.Mask.PlaceHolder")));
			this.cbReminder.Properties.Mask.SaveLiteral = ((bool) (resources.GetObject("cbReminder.Properties.Mask.SaveLiteral")));
			this.cbReminder.Properties.Mask.ShowPlaceHolders = ((bool) (resources.GetObject("cbReminder.Properties.Mask.ShowPlaceHolders")));
			this.cbReminder.Properties.Mask.UseMaskAsDisplayFormat = ((bool) (resources.GetObject("cbReminder.Properties.Mask.UseMaskAsDisplayFormat")));
			this.cbReminder.Properties.NullText = resources.GetString("cbReminder.Properties.NullText");
			this.cbReminder.RightToLeft = ((System.Windows.Forms.RightToLeft) (resources.GetObject("cbReminder.RightToLeft")));
			this.cbReminder.Size = ((System.Drawing.Size) (resources.GetObject("cbReminder.Size")));
			this.cbReminder.TabIndex = ((int) (resources.GetObject("cbReminder.TabIndex")));
			this.cbReminder.ToolTip = resources.GetString("cbReminder.ToolTip");
			this.cbReminder.ToolTipIconType = ((DevExpress.Utils.ToolTipIconType) (resources.GetObject("cbReminder.ToolTipIconType")));
			this.cbReminder.Visible = ((bool) (resources.GetObject("cbReminder.Visible")));
			this.cbReminder.Validating += new System.ComponentModel.CancelEventHandler(this.cbReminder_Validating);
			this.cbReminder.Validated += new System.EventHandler(this.cbReminder_Validated);
			this.cbReminder.InvalidValue += new DevExpress.XtraEditors.Controls.InvalidValueExceptionEventHandler(this.cbReminder_InvalidValue);
			// 
			// lblResource
			// 
			this.lblResource.AccessibleDescription = ((string) (resources.GetObject("lblResource.AccessibleDescription")));
			this.lblResource.AccessibleName = ((string) (resources.GetObject("lblResource.AccessibleName")));
			this.lblResource.Anchor = ((System.Windows.Forms.AnchorStyles) (resources.GetObject("lblResource.Anchor")));
			this.lblResource.AutoSize = ((bool) (resources.GetObject("lblResource.AutoSize")));
			this.lblResource.Dock = ((System.Windows.Forms.DockStyle) (resources.GetObject("lblResource.Dock")));
			this.lblResource.Enabled = ((bool) (resources.GetObject("lblResource.Enabled")));
			this.lblResource.Font = ((System.Drawing.Font) (resources.GetObject("lblResource.Font")));
			this.lblResource.Image = ((System.Drawing.Image) (resources.GetObject("lblResource.Image")));
			this.lblResource.ImageAlign = ((System.Drawing.ContentAlignment) (resources.GetObject("lblResource.ImageAlign")));
			this.lblResource.ImageIndex = ((int) (resources.GetObject("lblResource.ImageIndex")));
			this.lblResource.ImeMode = ((System.Windows.Forms.ImeMode) (resources.GetObject("lblResource.ImeMode")));
			this.lblResource.Location = ((System.Drawing.Point) (resources.GetObject("lblResource.Location")));
			this.lblResource.Name = "lblResource";
			this.lblResource.RightToLeft = ((System.Windows.Forms.RightToLeft) (resources.GetObject("lblResource.RightToLeft")));
			this.lblResource.Size = ((System.Drawing.Size) (resources.GetObject("lblResource.Size")));
			this.lblResource.TabIndex = ((int) (resources.GetObject("lblResource.TabIndex")));
			this.lblResource.Text = resources.GetString("lblResource.Text");
			this.lblResource.TextAlign = ((System.Drawing.ContentAlignment) (resources.GetObject("lblResource.TextAlign")));
			this.lblResource.Visible = ((bool) (resources.GetObject("lblResource.Visible")));
			// 
			// edtResources
			// 
			this.edtResources.Anchor = ((System.Windows.Forms.AnchorStyles) (resources.GetObject("edtResources.Anchor")));
			this.edtResources.BackgroundImage = ((System.Drawing.Image) (resources.GetObject("edtResources.BackgroundImage")));
			this.edtResources.Dock = ((System.Windows.Forms.DockStyle) (resources.GetObject("edtResources.Dock")));
			this.edtResources.EditValue = resources.GetString("edtResources.EditValue");
			this.edtResources.ImeMode = ((System.Windows.Forms.ImeMode) (resources.GetObject("edtResources.ImeMode")));
			this.edtResources.Location = ((System.Drawing.Point) (resources.GetObject("edtResources.Location")));
			this.edtResources.Name = "edtResources";
			this.edtResources.Properties.AccessibleDescription = ((string) (resources.GetObject("edtResources.Properties.AccessibleDescription")));
			this.edtResources.Properties.AccessibleName = ((string) (resources.GetObject("edtResources.Properties.AccessibleName")));
			this.edtResources.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
																												new DevExpress.XtraEditors.Controls.EditorButton(((DevExpress.XtraEditors.Controls.ButtonPredefines) (resources.GetObject("edtResources.Properties.Buttons"))))});
			this.edtResources.Properties.Mask.AutoComplete = ((DevExpress.XtraEditors.Mask.AutoCompleteType) (resources.GetObject("edtResources.Properties.Mask.AutoComplete")));
			this.edtResources.Properties.Mask.BeepOnError = ((bool) (resources.GetObject("edtResources.Properties.Mask.BeepOnError")));
			this.edtResources.Properties.Mask.EditMask = resources.GetString("edtResources.Properties.Mask.EditMask");
			this.edtResources.Properties.Mask.IgnoreMaskBlank = ((bool) (resources.GetObject("edtResources.Properties.Mask.IgnoreMaskBlank")));
			this.edtResources.Properties.Mask.MaskType = ((DevExpress.XtraEditors.Mask.MaskType) (resources.GetObject("edtResources.Properties.Mask.MaskType")));
			this.edtResources.Properties.Mask.PlaceHolder = ((char) (resources.GetObject("edtResources.Properties.Mask.PlaceHolder")));
			this.edtResources.Properties.Mask.SaveLiteral = ((bool) (resources.GetObject("edtResources.Properties.Mask.SaveLiteral")));
			this.edtResources.Properties.Mask.ShowPlaceHolders = ((bool) (resources.GetObject("edtResources.Properties.Mask.ShowPlaceHolders")));
			this.edtResources.Properties.Mask.UseMaskAsDisplayFormat = ((bool) (resources.GetObject("edtResources.Properties.Mask.UseMaskAsDisplayFormat")));
			this.edtResources.Properties.NullText = resources.GetString("edtResources.Properties.NullText");
			this.edtResources.RightToLeft = ((System.Windows.Forms.RightToLeft) (resources.GetObject("edtResources.RightToLeft")));
			this.edtResources.Size = ((System.Drawing.Size) (resources.GetObject("edtResources.Size")));
			this.edtResources.TabIndex = ((int) (resources.GetObject("edtResources.TabIndex")));
			this.edtResources.ToolTip = resources.GetString("edtResources.ToolTip");
			this.edtResources.ToolTipIconType = ((DevExpress.Utils.ToolTipIconType) (resources.GetObject("edtResources.ToolTipIconType")));
			this.edtResources.Visible = ((bool) (resources.GetObject("edtResources.Visible")));
			// 
			// AppointmentForm
			// 
			this.AcceptButton = this.btnOk;
			this.AccessibleDescription = ((string) (resources.GetObject("$this.AccessibleDescription")));
			this.AccessibleName = ((string) (resources.GetObject("$this.AccessibleName")));
			this.Anchor = ((System.Windows.Forms.AnchorStyles) (resources.GetObject("$this.Anchor")));
			this.AutoScaleBaseSize = ((System.Drawing.Size) (resources.GetObject("$this.AutoScaleBaseSize")));
			this.AutoScroll = ((bool) (resources.GetObject("$this.AutoScroll")));
			this.AutoScrollMargin = ((System.Drawing.Size) (resources.GetObject("$this.AutoScrollMargin")));
			this.AutoScrollMinSize = ((System.Drawing.Size) (resources.GetObject("$this.AutoScrollMinSize")));
			this.BackgroundImage = ((System.Drawing.Image) (resources.GetObject("$this.BackgroundImage")));
			this.CancelButton = this.lblCancel;
			this.ClientSize = ((System.Drawing.Size) (resources.GetObject("$this.ClientSize")));
			this.Controls.AddRange(new System.Windows.Forms.Control[] {
																		  this.edtResources,
																		  this.lblResource,
																		  this.cbReminder,
																		  this.tbDescription,
																		  this.chkReminder,
																		  this.edtLabel,
																		  this.edtStartTime,
																		  this.edtStartDate,
																		  this.btnOk,
																		  this.chkAllDay,
																		  this.lblStartTime,
																		  this.tbSubject,
																		  this.lblLocation,
																		  this.lblSubject,
																		  this.tbLocation,
																		  this.lblLabel,
																		  this.lblEndTime,
																		  this.lblShowTimeAs,
																		  this.lblCancel,
																		  this.btnDelete,
																		  this.btnRecurrence,
																		  this.edtEndDate,
																		  this.edtEndTime,
																		  this.edtShowTimeAs});
			this.Dock = ((System.Windows.Forms.DockStyle) (resources.GetObject("$this.Dock")));
			this.Enabled = ((bool) (resources.GetObject("$this.Enabled")));
			this.Icon = ((System.Drawing.Icon) (resources.GetObject("$this.Icon")));
			this.ImeMode = ((System.Windows.Forms.ImeMode) (resources.GetObject("$this.ImeMode")));
			this.Location = ((System.Drawing.Point) (resources.GetObject("$this.Location")));
			this.MaximumSize = ((System.Drawing.Size) (resources.GetObject("$this.MaximumSize")));
			this.MinimumSize = ((System.Drawing.Size) (resources.GetObject("$this.MinimumSize")));
			this.Name = "AppointmentForm";
			this.RightToLeft = ((System.Windows.Forms.RightToLeft) (resources.GetObject("$this.RightToLeft")));
			this.ShowInTaskbar = false;
			this.StartPosition = ((System.Windows.Forms.FormStartPosition) (resources.GetObject("$this.StartPosition")));
			this.Text = resources.GetString("$this.Text");
			this.Visible = ((bool) (resources.GetObject("$this.Visible")));
			this.Activated += new System.EventHandler(this.AppointmentForm_Activated);
			((System.ComponentModel.ISupportInitialize) (this.tbSubject.Properties)).EndInit();
			((System.ComponentModel.ISupportInitialize) (this.tbLocation.Properties)).EndInit();
			((System.ComponentModel.ISupportInitialize) (this.chkAllDay.Properties)).EndInit();
			((System.ComponentModel.ISupportInitialize) (this.edtStartDate.Properties)).EndInit();
			((System.ComponentModel.ISupportInitialize) (this.edtEndDate.Properties)).EndInit();
			((System.ComponentModel.ISupportInitialize) (this.edtStartTime.Properties)).EndInit();
			((System.ComponentModel.ISupportInitialize) (this.edtEndTime.Properties)).EndInit();
			((System.ComponentModel.ISupportInitialize) (this.edtLabel.Properties)).EndInit();
			((System.ComponentModel.ISupportInitialize) (this.edtShowTimeAs.Properties)).EndInit();
			((System.ComponentModel.ISupportInitialize) (this.chkReminder.Properties)).EndInit();
			((System.ComponentModel.ISupportInitialize) (this.tbDescription.Properties)).EndInit();
			((System.ComponentModel.ISupportInitialize) (this.cbReminder.Properties)).EndInit();
			((System.ComponentModel.ISupportInitialize) (this.edtResources.Properties)).EndInit();
			this.ResumeLayout(false);

		}
		#endregion
		#region SuspendUpdate
		/// <summary>
		/// Calls nest: each increment needs one matching ResumeUpdate, which callers place in a
		/// finally block so an exception cannot leave the form suspended.
		/// </summary>
		void SuspendUpdate() {
			suspendUpdateCount++;
		}
		#endregion
		#region ResumeUpdate
		void ResumeUpdate() {
			// Guarded so an unmatched resume cannot drive the counter below zero.
			if (suspendUpdateCount > 0) 
				suspendUpdateCount--;
		}
		#endregion
		#region btnOk_Click
		/// <summary>
		/// Saves only when the controller reports no conflict; otherwise a warning is shown and the
		/// form stays open with nothing written to the source appointment.
		/// </summary>
		void btnOk_Click(object sender, System.EventArgs e) {
			// Nothing is written before this check, so a refused save leaves both the source
			// appointment and storage untouched.
			if (!controller.IsConflictResolved()) {
				XtraMessageBox.Show(this, SchedulerLocalizer.GetString(SchedulerStringId.Msg_Conflict), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning);
				return;
			}
			Appointment apt = controller.SourceAppointment; 
			Appointment editedAppointment = controller.EditedAppointmentCopy;
			Appointment editedPattern = controller.EditedPattern; 
			// Batches all assignments into one update; the matching EndUpdate is in the finally
			// block below.
			apt.BeginUpdate();
			try {
				// Times come from the edited copy, which the Validated handlers keep current,
				// while the text fields are read straight from the editors.
				apt.Start = editedAppointment.Start;
				apt.Duration = editedAppointment.Duration;
				apt.AllDay = editedAppointment.AllDay;
				apt.Subject = this.tbSubject.Text;
				apt.Location = this.tbLocation.Text;
				// Status and label are stored as their index in the storage collections, not as
				// the objects.
				apt.StatusId = storage.Appointments.Statuses.IndexOf(this.edtShowTimeAs.Status);
				apt.LabelId = storage.Appointments.Labels.IndexOf(edtLabel.Label);
				apt.Description = this.tbDescription.Text;
				// A base appointment takes the copy's type, so applying or removing recurrence in
				// the dialog changes it to or from Pattern.
				if (apt.IsBase)
					apt.SetType(editedAppointment.Type);
				else 
					if (editedPattern == null) {
						// Editing an occurrence with no edited pattern means recurrence was
						// removed, so the update on the occurrence is closed without raising
						// changes and the edits move to its pattern, which becomes a normal
						// appointment.
						apt.EndUpdate(false);
						apt = apt.RecurrencePattern;
						apt.SetType(AppointmentType.Normal);
						apt.BeginUpdate();
						apt.Start = editedAppointment.Start;
						apt.Duration = editedAppointment.Duration;
						apt.AllDay = editedAppointment.AllDay;
						apt.Subject = this.tbSubject.Text;
						apt.Location = this.tbLocation.Text;
						apt.StatusId = storage.Appointments.Statuses.IndexOf(this.edtShowTimeAs.Status);
						apt.LabelId = storage.Appointments.Labels.IndexOf(edtLabel.Label);
						apt.Description = this.tbDescription.Text;
					}
				if (apt.IsBase) 
					apt.ResourceId = this.edtResources.ResourceId;
				// For an occurrence, the series start and duration live on the real pattern, so
				// they are copied there rather than onto the occurrence itself.
				if (apt.RecurrenceInfo != null && editedPattern != null) {
					apt.RecurrenceInfo.CopyFrom(editedPattern.RecurrenceInfo);
					if (apt.Type != AppointmentType.Pattern) {
						Appointment realPattern = apt.RecurrencePattern;
						realPattern.Start = editedPattern.Start;
						realPattern.Duration = editedPattern.Duration;
					}
				}
				// The reminder time is written only when a reminder is kept; clearing the checkbox
				// writes HasReminder false and leaves the time unset.
				apt.HasReminder = chkReminder.Checked;
				if (apt.HasReminder) 
					apt.Reminder.TimeBeforeStart = cbReminder.Duration;
			}
			finally {
				// On the occurrence path, EndUpdate(false) has already closed the occurrence's
				// update, so this one closes the update opened on the pattern.
				apt.EndUpdate();
			}
			// A new appointment is added to storage only after all fields are set, so storage
			// never sees a half-filled one.
			if (IsNewAppointment) 
				storage.Appointments.Add(apt);
			// Refreshed after the add because a just-stored appointment is no longer new and may
			// now be deletable.
			UpdateDeleteButton();
			// Setting DialogResult closes the modal dialog and reports the save to the caller.
			DialogResult = DialogResult.OK;
		}
		#endregion
		#region btnDelete_Click
		void btnDelete_Click(object sender, System.EventArgs e) {
			// A new appointment is not in storage, so delete does nothing; UpdateDeleteButton also
			// keeps the button disabled in that case.
			if (!IsNewAppointment) {
				Appointment apt = controller.SourceAppointment; 
				apt.Delete();
				// Abort tells the caller that the appointment was deleted rather than saved or
				// cancelled.
				DialogResult = DialogResult.Abort;
				this.Close();
			}
		}
		#endregion
		#region btnRecurrence_Click
		void btnRecurrence_Click(object sender, System.EventArgs e) {
			ShowRecurrenceForm();
		}
		/// <summary>
		/// Edits a copy of the pattern; Abort from the recurrence form removes recurrence and any
		/// other result except Cancel applies the copy.
		/// </summary>
		void ShowRecurrenceForm() {
			if (!control.SupportsRecurrence)
				return;
			// The recurrence dialog edits only this copy; the controller decides below whether it
			// replaces the current recurrence.
			Appointment patternCopy = controller.PrepareToRecurrenceEdit();
			AppointmentRecurrenceForm frm = new AppointmentRecurrenceForm(patternCopy, control.OptionsView.FirstDayOfWeek);
			frm.LookAndFeel.ParentLookAndFeel = LookAndFeel;
			// The result is kept and the dialog is disposed right away, before the controller acts
			// on that result.
			DialogResult result = frm.ShowDialog(this);
			frm.Dispose();
			if (result == DialogResult.Abort) 
				controller.RemoveRecurrence();
			else if (result != DialogResult.Cancel)
				controller.ApplyRecurrence(patternCopy);
			// Recurrence changes can alter the copy's type and times, so the editors, their
			// enabled state and the icon are refreshed.
			UpdateIntervalControls();
		}
		#endregion
		#region UpdateDeleteButton
		void UpdateDeleteButton() {
			Appointment apt = controller.SourceAppointment;
			// Deleting needs both a stored appointment and permission from the control.
			this.btnDelete.Enabled = !IsNewAppointment && control.CanDeleteAppointment(apt);
		}
		#endregion
		#region UpdateIntervalControls
		/// <summary>
		/// Re-entrant calls return at once, because setting the editor values below fires Validated
		/// handlers that call back here.
		/// </summary>
		void UpdateIntervalControls() {
			if (IsUpdateSuspended)
				return;
			SuspendUpdate();
			try {
				Appointment editedAppointment = controller.EditedAppointmentCopy;
				// TimeOfDay is turned into a DateTime because the time editors hold DateTime
				// values; only their time part is read back.
				this.edtStartDate.EditValue = editedAppointment.Start.Date;
				this.edtEndDate.EditValue = editedAppointment.End.Date;
				this.edtStartTime.EditValue = DateTimeHelper.ToDateTime(editedAppointment.Start.TimeOfDay);
				this.edtEndTime.EditValue = DateTimeHelper.ToDateTime(editedAppointment.End.TimeOfDay);
				this.edtStartTime.Enabled = !editedAppointment.AllDay;
				this.edtEndTime.Enabled = !editedAppointment.AllDay;
				// Date and time editors stay locked for an existing recurrence pattern, whose
				// times are edited through the recurrence form.
				bool enableDateTimeEditors = IsNewAppointment || 
					(editedAppointment.Type != AppointmentType.Pattern);
				this.edtStartDate.Enabled = enableDateTimeEditors;
				this.edtEndDate.Enabled = enableDateTimeEditors;
				this.edtStartTime.Enabled = enableDateTimeEditors && !editedAppointment.AllDay;
				this.edtEndTime.Enabled = enableDateTimeEditors && !editedAppointment.AllDay;
				this.chkAllDay.Enabled = enableDateTimeEditors;
				UpdateIcon();
			}
			finally {
				ResumeUpdate();
			}
		}
		#endregion
		#region UpdateFormCaption
		void UpdateFormCaption() {
			// The caption pattern depends on the all-day checkbox, and the subject fills its
			// placeholder through String.Format.
			string ptnFormCaption = SchedulerLocalizer.GetString(chkAllDay.Checked ? SchedulerStringId.Caption_FormForAllDayEvent : SchedulerStringId.Caption_FormForEvent);
			string subject = this.tbSubject.Text;
			// An empty subject falls back to the localized untitled caption.
			if (subject == null || subject == String.Empty)
				subject = SchedulerLocalizer.GetString(SchedulerStringId.Caption_UntitledAppointment);
			this.Text = String.Format(ptnFormCaption, subject);
		}
		#endregion
		#region UpdateReminderCombo
		void UpdateReminderCombo() {
			Appointment editedAppointment = controller.EditedAppointmentCopy;
			// The checkbox state is written to the edited copy first, so the reminder is present
			// before its time is read.
			editedAppointment.HasReminder = this.chkReminder.Checked;
			if (editedAppointment.HasReminder) 
				this.cbReminder.Duration = editedAppointment.Reminder.TimeBeforeStart;
			else 
				this.cbReminder.Text = String.Empty;
			// The duration box is enabled only when reminders are both available and checked.
			this.cbReminder.Enabled = this.chkReminder.Enabled && this.chkReminder.Checked;
			// Visibility follows the control alone, while the enabled state above also depends on
			// the checkbox.
			this.cbReminder.Visible = control.RemindersEnabled;
		}
		#endregion
		#region edtStartDate_Validated
		void edtStartDate_Validated(object sender, System.EventArgs e) {
			// While suspended, the copy is not written, and the UpdateIntervalControls call below
			// returns at once.
			if (!IsUpdateSuspended) {
				Appointment editedAppointment = controller.EditedAppointmentCopy;
				// Keeps the current time of day and replaces only the date, e.g. start 3 May 14:30
				// with new date 5 May gives 5 May 14:30.
				editedAppointment.Start = edtStartDate.DateTime + editedAppointment.Start.TimeOfDay;
			}
			// Reloads all four editors from the copy, so they show the start and end it now holds.
			UpdateIntervalControls();
		}
		#endregion
		#region edtStartTime_Validated
		void edtStartTime_Validated(object sender, System.EventArgs e) {
			if (!IsUpdateSuspended) {
				Appointment editedAppointment = controller.EditedAppointmentCopy;
				// Keeps the current date and replaces only the time of day.
				editedAppointment.Start = editedAppointment.Start.Date + DateTimeHelper.ToTimeSpan(edtStartTime.Time);
			}
			UpdateIntervalControls();
		}
		#endregion
		#region ValidateInterval
		/// <summary>
		/// Compares full start and end moments; equal values pass, so a zero-length appointment is
		/// allowed. For example, start 10:00 and end 10:00 on the same date is valid.
		/// </summary>
		bool ValidateInterval() {
			DateTime startDate = edtStartDate.DateTime;
			DateTime startTime = edtStartTime.Time;
			DateTime endDate = edtEndDate.DateTime;
			DateTime endTime = edtEndTime.Time;
			TimeSpan startTimeSpan = DateTimeHelper.ToTimeSpan(startTime);
			TimeSpan endTimeSpan = DateTimeHelper.ToTimeSpan(endTime);
			// Dates and times are added into full moments, so an interval may cross midnight:
			// start 5 May 23:00 and end 6 May 01:00 passes, while end 5 May 22:00 fails.
			return startDate + startTimeSpan <= endDate + endTimeSpan;
		}
		#endregion
		#region tbSubject_EditValueChanged
		void tbSubject_EditValueChanged(object sender, System.EventArgs e) {
			UpdateFormCaption();
		}
		#endregion
		#region chkAllDay_EditValueChanged
		/// <summary>
		/// The all-day flag is written to the edited copy even while updates are suspended, so the
		/// copy always matches the checkbox.
		/// </summary>
		void chkAllDay_EditValueChanged(object sender, System.EventArgs e) {
			Appointment editedAppointment = controller.EditedAppointmentCopy;
			editedAppointment.AllDay = this.chkAllDay.Checked;
			if (!IsUpdateSuspended) {
				UpdateAppointmentStatus();
			}
			// The interval refresh enables or disables the time editors to follow the flag, and
			// the caption switches between the all-day and event wording.
			UpdateIntervalControls();
			UpdateFormCaption();
		}
		#region UpdateAppointmentStatus
		/// <summary>
		/// Only Busy and Free are switched: all-day moves Busy to the default Free status, and
		/// clearing all-day moves Free back to the default Busy. Other statuses are left as chosen.
		/// </summary>
		void UpdateAppointmentStatus() {
			// Example: checking all-day with a Busy status sets the storage's default Free status,
			// and clearing it with Free sets the default Busy one; a status of any other type
			// returns here.
			AppointmentStatusType statusType = edtShowTimeAs.Status.Type;
			bool isBusyOrFree = statusType == AppointmentStatusType.Busy || statusType == AppointmentStatusType.Free;
			if (!isBusyOrFree)
				return;
			AppointmentStatus currentStatus = edtShowTimeAs.Status;
			AppointmentStatus newStatus = currentStatus;
			if (chkAllDay.Checked && statusType == AppointmentStatusType.Busy)
				newStatus = storage.Appointments.Statuses.GetDefaultStatus(AppointmentStatusType.Free);
			if (!chkAllDay.Checked && statusType == AppointmentStatusType.Free)
				newStatus = storage.Appointments.Statuses.GetDefaultStatus(AppointmentStatusType.Busy);
			// Compared by reference, so the editor is only set when a different status object was
			// picked.
			if (newStatus != currentStatus) {
				// Suspended so that setting the status does not trigger further automatic status
				// changes.
				SuspendUpdate();
				try {
					edtShowTimeAs.Status = newStatus;
				}
				finally {
					ResumeUpdate();
				}
			}
		}
		#endregion
		#endregion
		#region edtEndDate_Validating
		void edtEndDate_Validating(object sender, System.ComponentModel.CancelEventArgs e) {
			// Cancelling keeps the end date from being accepted until start is not after end; the
			// InvalidValue handler supplies the message.
			e.Cancel = !ValidateInterval();
		}
		#endregion
		#region edtEndDate_Validated
		/// <summary>
		/// Unlike the start handlers, this neither checks suspension nor reloads the editors.
		/// </summary>
		void edtEndDate_Validated(object sender, System.EventArgs e) {
			Appointment editedAppointment = controller.EditedAppointmentCopy;
			// The end is rebuilt from both end editors so that a date change keeps the chosen end
			// time.
			editedAppointment.End = edtEndDate.DateTime + DateTimeHelper.ToTimeSpan(edtEndTime.Time);
		}
		#endregion
		#region edtEndTime_Validated
		void edtEndTime_Validated(object sender, System.EventArgs e) {
			Appointment editedAppointment = controller.EditedAppointmentCopy;
			// Same rebuild as the end date handler, so either end editor yields the same end from
			// both values.
			editedAppointment.End = edtEndDate.DateTime + DateTimeHelper.ToTimeSpan(edtEndTime.Time);
		}
		#endregion
		#region edtEndTime_Validating
		void edtEndTime_Validating(object sender, System.ComponentModel.CancelEventArgs e) {
			e.Cancel = !ValidateInterval();
		}
		#endregion
		#region edtEndDate_InvalidValue
		void edtEndDate_InvalidValue(object sender, DevExpress.XtraEditors.Controls.InvalidValueExceptionEventArgs e) {
			// Both end editors show this one message.
			e.ErrorText = SchedulerLocalizer.GetString(SchedulerStringId.Msg_InvalidEndDate);
		}
		#endregion
		#region edtEndTime_InvalidValue
		void edtEndTime_InvalidValue(object sender, DevExpress.XtraEditors.Controls.InvalidValueExceptionEventArgs e) {
			e.ErrorText = SchedulerLocalizer.GetString(SchedulerStringId.Msg_InvalidEndDate);
		}
		#endregion
		#region AppointmentForm_Activated
		/// <summary>
		/// The flag is cleared before showing the form so that reactivation after the recurrence
		/// form closes does not open it again.
		/// </summary>
		void AppointmentForm_Activated(object sender, System.EventArgs e) {
			if (openRecurrenceForm) {
				openRecurrenceForm = false;
				ShowRecurrenceForm();
			}
		}
		#endregion
		#region chkReminder_EditValueChanged
		void chkReminder_EditValueChanged(object sender, System.EventArgs e) {
			// Writes the new HasReminder to the copy and refreshes the duration box's value and
			// enabled state.
			UpdateReminderCombo();
		}
		#endregion
		#region cbReminder_Validated
		void cbReminder_Validated(object sender, System.EventArgs e) {
			// The typed text is parsed into a duration, and the editor shows that duration in
			// readable form.
			TimeSpan newDuration = this.cbReminder.Duration;
			// Rewrites the entry in the normalized readable form of the parsed duration.
			this.cbReminder.Text = HumanReadableTimeSpanHelper.ToString(newDuration);
		}
		#endregion
		#region cbReminder_Validating
		void cbReminder_Validating(object sender, System.ComponentModel.CancelEventArgs e) {
			TimeSpan newDuration = this.cbReminder.Duration;
			// A blank or unparsable entry yields TimeSpan.MinValue, and negative durations are
			// also rejected; zero is accepted.
			e.Cancel = newDuration == TimeSpan.MinValue || newDuration.Ticks < 0;
		}
		#endregion
		#region cbReminder_InvalidValue
		void cbReminder_InvalidValue(object sender, DevExpress.XtraEditors.Controls.InvalidValueExceptionEventArgs e) {
			// Shown when the reminder entry is rejected by the Validating handler.
			e.ErrorText = SchedulerLocalizer.GetString(SchedulerStringId.Msg_InvalidReminderTimeBeforeStart);
		}
		#endregion
	}
	#endregion
}
