Partial Public Class TaskTreeList
    Inherits DevExpress.XtraEditors.XtraUserControl

#Region "Component Designer generated code "

    Friend WithEvents cmdDefaultColor1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdCloseColor1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdDefaultColor2 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdCloseColor2 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents treeListIcons As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents checkEdit As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents popupPercentCompleteMain As DevExpress.XtraBars.BarSubItem
    Friend WithEvents chkSubTask As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents btnSummary As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents pnlNotice As System.Windows.Forms.Panel
    Friend WithEvents lblLabel3 As System.Windows.Forms.Label
    Friend WithEvents menuOptionsPreview As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem1 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem2 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents popupCreateNextRecurringTask As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents imgTreeColumns As System.Windows.Forms.ImageList
    Friend WithEvents puColumnEdit As DevExpress.XtraBars.PopupMenu
    Friend WithEvents popupColumnEdit_SortAsc As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupColumnEdit_SortDesc As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupColumnEdit_ColumnChooser As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupColumnEdit_BestFit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupColumnEdit_BestFitAll As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupColumnEdit_Hide As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupColumnEdit_KeepLayout As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupColumnEdit_SaveLayoutToDatabase As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupColumnEdit_Rename As DevExpress.XtraBars.BarEditItem
    Friend WithEvents columnCaptionEdit As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents pnlTree As System.Windows.Forms.Panel
    Friend WithEvents pnlCustomLayout As System.Windows.Forms.Panel
    Friend WithEvents tPLinksGrid1 As TPLinks.TPLinksGrid
    Friend WithEvents lblCustomColumns As System.Windows.Forms.Label
    Friend WithEvents btnGoto As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupGoTo As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents treeListFolder As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents treeListFolderPath As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents barFormat As DevExpress.XtraBars.Bar
    Friend WithEvents tabTaskDetails As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tabNotes As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tabDescription As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tabAttachments As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tabLinks As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents pnlListRecursively As System.Windows.Forms.Panel
    Friend WithEvents chkListRecursively As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents tabMain As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tabTreeView As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tabCalendar As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents splitterControl1 As DevExpress.XtraEditors.SplitterControl
    Friend WithEvents cal As DevExpress.XtraScheduler.SchedulerControl
    Friend WithEvents calStorage As DevExpress.XtraScheduler.SchedulerStorage
    Friend WithEvents splitterDetails As DevExpress.XtraEditors.SplitterControl
#End Region

End Class
