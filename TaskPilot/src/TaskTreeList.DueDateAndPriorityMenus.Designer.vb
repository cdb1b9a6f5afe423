Imports Microsoft.Win32
Imports DevExpress.Utils
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList
Imports System.Drawing.Printing
Imports DevExpress.XtraPrintingLinks
Partial Public Class TaskTreeList
    Inherits DevExpress.XtraEditors.XtraUserControl
#Region " Windows Form Designer generated code "

    Friend WithEvents BarCheckItem1 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents menuPreviewDescription As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents menuPreviewNotes As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents menuPreviewHide As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents cmdViewTasksByDateRange As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cboDateType As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents RepositoryItemCheckEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents btnExportOutlook As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem3 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnImportOutlookTasks As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarStaticItem1 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents pnlQuickAdd As DevExpress.XtraEditors.PanelControl
    Friend WithEvents txtQuickAdd As DevExpress.XtraEditors.TextEdit
    Friend WithEvents dtQuickAdd As DevExpress.XtraEditors.DateEdit
    Friend WithEvents menuSelectAll As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuSetPriorityNone As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuSetPriorityLow As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuSetPriorityHigh As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuSetPriorityUrgent As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuSetPriority As DevExpress.XtraBars.BarSubItem
    Friend WithEvents menuSetPriorityNormal As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem20 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupDueDate As DevExpress.XtraBars.BarSubItem
    Friend WithEvents popupDueToday As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupDueTomorrow As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupDueDayAfterTomorrow As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupDueUpcomingFriday As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupDueNextMonday As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupDueOneWeek As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupDueTwoWeeks As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupDueLastDayOfMonth As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupDueFirstDayOfNextMonth As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupDueTwoMonths As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupDueThreeMonths As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupDueLastDayOfThisYear As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupDueOneYearFromToday As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupDueOneMonth As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnShowFilter As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarButtonItem7 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnPrioritize As DevExpress.XtraBars.BarButtonItem
#End Region

End Class
