Imports System.Windows.Forms
Imports Microsoft.Win32
Imports System.Threading

Imports DevExpress
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList.Registrator
Imports DevExpress.XtraTreeList.ViewInfo
Imports DevExpress.XtraEditors.Drawing
Imports DevExpress.XtraEditors.ViewInfo
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraScheduler
Imports DevExpress.XtraScheduler.UI
Imports DevExpress.Utils.Paint
Imports DevExpress.Utils.Menu
Partial Public Class TaskTreeList
    Inherits DevExpress.XtraEditors.XtraUserControl

    Friend WithEvents cmdCalToday As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents hideContainerRight As DevExpress.XtraBars.Docking.AutoHideContainer
    Friend WithEvents pnlCalDaily As System.Windows.Forms.Panel
    Friend WithEvents pnlCalWeek As System.Windows.Forms.Panel
    Friend WithEvents pnlCalWorkWeek As System.Windows.Forms.Panel
    Friend WithEvents pnlCalMonth As System.Windows.Forms.Panel
    Friend WithEvents lblDaysCount As System.Windows.Forms.Label
    Friend WithEvents spinDaysCount As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents lblWeeksCount As System.Windows.Forms.Label
    Friend WithEvents spinWeekCount As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents chkShowWorkTimeOnly As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents pnlCalMain As System.Windows.Forms.Panel
    Friend WithEvents pnlCalLeft As System.Windows.Forms.Panel
    Friend WithEvents cboCalViewType As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents groupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents chkCompressWeekEnd As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShowWeekend As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents weekDaysCheckEdit1 As DevExpress.XtraScheduler.UI.WeekDaysCheckEdit
    Friend WithEvents lblLabel4 As System.Windows.Forms.Label
    Friend WithEvents chkWorkWeekWorkTimeOnly As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents dateNavDaily As DevExpress.XtraScheduler.DateNavigator
    Friend WithEvents TabChange_TEMP As System.Timers.Timer
End Class
