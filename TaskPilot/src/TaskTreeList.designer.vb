Option Strict Off
Option Explicit On

Imports DevExpress.XtraBars
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList
Imports DevExpress.Utils
Imports System
Imports System.Windows.Forms
Partial Public Class TaskTreeList
	Inherits DevExpress.XtraEditors.XtraUserControl

    Friend WithEvents treeListPriority As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents imgPriority As System.Windows.Forms.ImageList
    Friend WithEvents statusMode As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents treeListCompleted As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents statusInfo As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents treeListPercent As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents puGrid As DevExpress.XtraBars.PopupMenu
    Friend WithEvents menuGridNewTask As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuGridNewSubtask As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuGridEdit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuGridDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuGridClearFormatting As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RepositoryItemColorEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemColorEdit
    Friend WithEvents RepositoryItemColorEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemColorEdit
    Friend WithEvents tbtnBackgroundColor As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnFontColor As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnBold As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnItalic As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnNormal As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnNewTask As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnNewSubTask As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnPrint As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem4 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem5 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem6 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnCollapse As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnExpand As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnColumnIndicator As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnLevelUp As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnLevelDown As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnColumns As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnPreview As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuGridBold As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuGridItalic As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuGridMoveTo As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuGridCopyTo As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuGridExpandAllSubTasks As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuGridCollapseAllSubTasks As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuGridExpandAll As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuGridCollapseAll As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents puOptions As DevExpress.XtraBars.PopupMenu
    Friend WithEvents menuOptionsRowIndicators As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuOptionsInPlaceEditing As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents puColumns As DevExpress.XtraBars.PopupMenu
    Friend WithEvents menuOptionsButtonCaptions As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Toolbar As DevExpress.XtraBars.Bar
    Friend WithEvents treeListCreated As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents RepositoryItemProgressBar1 As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
    Friend WithEvents treeListCategory As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents popupContainerForecolor As DevExpress.XtraBars.PopupControlContainer
    Friend WithEvents CategoryImageList As System.Windows.Forms.ImageList
    Friend WithEvents tbtnBestFit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuChangeIcon As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents iconContainer As DevExpress.XtraBars.PopupControlContainer
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents treeListIimportance As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents btnEdit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnRefresh As DevExpress.XtraBars.BarButtonItem
End Class
