' Declares the controls of the task editor form as fields of one part of a partial class that
' derives from BaseForm. Every control field is Friend and WithEvents, so code in the same
' assembly can reach it and event handlers can bind with Handles clauses. Assigning any of these
' fields detaches the handlers from the old control and attaches them to the new one. Field names
' carry no behavior of their own, so renaming one also requires updating every Handles clause that
' cites it.
Imports DevExpress.XtraEditors

Partial Public Class TaskEditor
    Inherits BaseForm


#Region "Windows Control Variables"

    ''' <summary>
    ''' WithEvents makes each field a property whose setter moves Handles-bound handlers, so
    ''' reassigning a field keeps its handlers on the live control; setting it to Nothing unhooks
    ''' them.
    ''' </summary>
    Friend WithEvents lblLabel6 As System.Windows.Forms.Label
    ''' <summary>
    ''' ImageComboBoxEdit items pair a value with an image index, which differs from the plain
    ''' ComboBoxEdit used for importance.
    ''' </summary>
    Friend WithEvents cboCategory As DevExpress.XtraEditors.ImageComboBoxEdit
    Friend WithEvents groupControl3 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents panelControl2 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents cmdHelp As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdSaveClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents toolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents lblLabel2 As System.Windows.Forms.Label
    Friend WithEvents cboImportance As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lblLabel8 As System.Windows.Forms.Label
    Friend WithEvents spinPercent As DevExpress.XtraEditors.SpinEdit
    ''' <summary>
    ''' An ImageList is a component rather than a control, so it has no place on the form surface
    ''' and only supplies images to whatever control references it.
    ''' </summary>
    Friend WithEvents priorityImages As System.Windows.Forms.ImageList
    Friend WithEvents popupContainerDueDate As DevExpress.XtraEditors.PopupContainerControl
    Friend WithEvents cmdOKDueDate As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdCancelDueDate As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdDue_Today As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdDue_Tomorrow As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdDue_DayAfterTomorrow As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdDue_OneWeekFromToday As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdDue_UpcomingFriday As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdDue_NextMonday As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdDue_FirstDayOfNextMonth As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdDue_OneYearFromToday As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdDue_OneMonthFromToday As DevExpress.XtraEditors.SimpleButton
    ''' <summary>
    ''' PopupContainerEdit is the field that opens a drop-down; the PopupContainerControl fields
    ''' hold what that drop-down can show.
    ''' </summary>
    Friend WithEvents popupContainerEditDueDate As DevExpress.XtraEditors.PopupContainerEdit
    Friend WithEvents cmdApplyDueDateDays As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents spinDueDate As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents lblLabel9 As System.Windows.Forms.Label
    Friend WithEvents cmdDue_LastDayOfMonth As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdReminderOneDay As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdReminderTwoDays As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdReminderThreeDays As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdReminderOneWeek As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdReminderTwoWeeks As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdReminderOneMonth As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdOKReminder As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdCancelReminder As DevExpress.XtraEditors.SimpleButton
    ''' <summary>
    ''' BorderControl is not qualified by a library namespace, so it must resolve through the
    ''' project's own types or the file's imports.
    ''' </summary>
    Friend WithEvents borderControl1 As BorderControl
    Friend WithEvents cmdAddFifteenMinutes As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdSubtractFifteenMinutes As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkDefaultTime As DevExpress.XtraEditors.CheckEdit
    ''' <summary>
    ''' DateNavigator lives in DevExpress.XtraScheduler, which the Imports line does not cover, so
    ''' both navigator fields use the full name.
    ''' </summary>
    Friend WithEvents dueDateNavigator As DevExpress.XtraScheduler.DateNavigator
    Friend WithEvents reminderNavigator As DevExpress.XtraScheduler.DateNavigator
    Friend WithEvents panelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblLabel10 As System.Windows.Forms.Label
    ''' <summary>
    ''' Controls that InitializeComponent creates and places (subject, priority, the details
    ''' group and the reminder popup with its time list and time editor).
    ''' </summary>
    Friend WithEvents lblLabel1 As System.Windows.Forms.Label
    Friend WithEvents lblLabel3 As System.Windows.Forms.Label
    Friend WithEvents lblLabel4 As System.Windows.Forms.Label
    Friend WithEvents lblLabel5 As System.Windows.Forms.Label
    Friend WithEvents txtSubject As DevExpress.XtraEditors.TextEdit
    Friend WithEvents cboPriority As DevExpress.XtraEditors.ImageComboBoxEdit
    Friend WithEvents groupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents listReminderTimes As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents popupContainerReminder As DevExpress.XtraEditors.PopupContainerControl
    Friend WithEvents timeEdit1 As DevExpress.XtraEditors.TimeEdit
    ''' <summary>
    ''' System.Windows.Forms.Timer raises Tick on the UI thread, so a Tick handler can update these
    ''' controls without marshalling.
    ''' </summary>
    Friend WithEvents tmrTimer1 As System.Windows.Forms.Timer

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#End Region

End Class
