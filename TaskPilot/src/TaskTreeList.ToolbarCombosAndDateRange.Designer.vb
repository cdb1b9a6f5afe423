Partial Class TaskTreeList
  Inherits DevExpress.XtraEditors.XtraUserControl


  Friend WithEvents pnlDates As DevExpress.XtraEditors.PanelControl
    Friend WithEvents btnProperties As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupProperties As DevExpress.XtraBars.PopupControlContainer
    Friend WithEvents colorPropFolders As DevExpress.XtraEditors.ColorEdit
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents colorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents menuCompleted As DevExpress.XtraBars.BarSubItem
    Friend WithEvents menuCompletedToday As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuUncomplete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents dateNavigator1 As DevExpress.XtraScheduler.DateNavigator
    Friend WithEvents menuDueDateNone As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents colorFontColor As DevExpress.XtraEditors.ColorEdit
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtFont As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents fontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents cmdCloseColors As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents dockDateRange As DevExpress.XtraBars.Docking.DockPanel
    Friend WithEvents DockPanel1_Container As DevExpress.XtraBars.Docking.ControlContainer
    Friend WithEvents textEditorDescription As TaskPilot.TextEditor
    Friend WithEvents textEditorNotes As TaskPilot.TextEditor
    Friend WithEvents tmrCalendarDates As System.Timers.Timer
    Friend WithEvents _ReminderStorage As DevExpress.XtraScheduler.SchedulerStorage
    Friend WithEvents _ReminderDates As DevExpress.XtraScheduler.SchedulerControl
    Friend WithEvents statInfo As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents statSelected As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents statFilter As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents statHidden As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents treeListTimeToComplete As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents treeListStartDate As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents BarButtonItem8 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnCategoryCombo As DevExpress.XtraBars.BarEditItem
    Friend WithEvents categoryToolbarCombo As DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox
    Friend WithEvents btnPriorityCombo As DevExpress.XtraBars.BarEditItem
    Friend WithEvents priorityToolbarCombo As DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox
    Friend WithEvents treeListOwner As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents OwnerCombo As DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox
    Friend WithEvents btnOwnerCombo As DevExpress.XtraBars.BarEditItem
    Friend WithEvents ownerToolbarCombo As DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox
    Friend WithEvents OwnerImageList As System.Windows.Forms.ImageList
    Friend WithEvents btnPercentCombo As DevExpress.XtraBars.BarEditItem
    Friend WithEvents percentToolbarCombo As DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox
    Friend WithEvents popupCatCustom As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupCategory As DevExpress.XtraBars.BarSubItem
    Friend WithEvents popupOwner As DevExpress.XtraBars.BarSubItem
    Friend WithEvents btnStatusCombo As DevExpress.XtraBars.BarEditItem
    Friend WithEvents statusToolbarCombo As DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox
    Friend WithEvents statusImageList As System.Windows.Forms.ImageList
    Friend WithEvents treeListStatus As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents StatusCombo As DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox
    Friend WithEvents popupStatus As DevExpress.XtraBars.BarSubItem
  Friend WithEvents imgOutlook As System.Windows.Forms.ImageList
  Friend WithEvents treeListModified As DevExpress.XtraTreeList.Columns.TreeListColumn
End Class
