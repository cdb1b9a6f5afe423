Imports TaskPilot.Controls
Imports QUAVELOR.TaskPilotPlugin
Partial Class MainForm
    Inherits TaskPilot.BaseForm

    Friend WithEvents btnViewTasksNext7Days As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnViewTasksNext30Days As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnToolbarCaptions As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarButtonItem5 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem19 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem20 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem21 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem22 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem23 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem24 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem25 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem26 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuImportanceAnalyzer As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuTaskRefresh As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuPassword As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents passwordContainer As DevExpress.XtraBars.PopupControlContainer
    Friend WithEvents txtPassword As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtPasswordVerify As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblLabel1 As System.Windows.Forms.Label
    Friend WithEvents lblLabel2 As System.Windows.Forms.Label
    Friend WithEvents cmdSavePassword As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblLabel3 As System.Windows.Forms.Label
    Friend WithEvents txtCurrentPassword As DevExpress.XtraEditors.TextEdit
    Friend WithEvents cmdRemovePasswordConfirmed As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents tabAssignPassword As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tabChangePassword As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tabRemovePassword As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents lblLabel4 As System.Windows.Forms.Label
    Friend WithEvents lblLabel5 As System.Windows.Forms.Label
    Friend WithEvents lblLabel6 As System.Windows.Forms.Label
    Friend WithEvents txtChangePasswordCurrent As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtChangePasswordNewPassword As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtChangePasswordNewPasswordVerify As DevExpress.XtraEditors.TextEdit
    Friend WithEvents cmdSaveChangePassword As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents tabPassword As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents cmdClosePassword As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents tmrPasswordFocus As System.Windows.Forms.Timer
    Friend WithEvents staticPassword As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BarSubItem12 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents projectTree1 As TaskPilot.ProjectTree
    Friend WithEvents ControlContainer1 As DevExpress.XtraBars.Docking.ControlContainer
    Friend WithEvents dockFolders As DevExpress.XtraBars.Docking.DockPanel
    Friend WithEvents BarButtonItem29 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuDateRange As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents tmrUpdateChecker As System.Timers.Timer
    Friend WithEvents BarButtonItem30 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarSubItem13 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarButtonItem27 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarSubItem14 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarButtonItem31 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnPrint As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents statDateTime As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents tmrDateTimer As System.Timers.Timer
    Friend WithEvents tmrOutlookReaderLoader As System.Timers.Timer
End Class
