' Declares the state of a DevExpress user control that shows tasks in a TreeList. This state
' includes the designer-managed controls and editors (tree columns, bar menus and buttons, image
' lists, a filter popup, a dock manager, and custom picker and editor controls), the events the
' control exposes, and private fields for view, filter, column, drag and image state. The fields
' carry no logic of their own. Instance fields start at their type defaults, while the two Shared
' fields are a single copy used by every instance of the control.
Imports Microsoft.Office.Interop
Imports DevExpress.Data.Filtering

Partial Public Class TaskTreeList
    Inherits DevExpress.XtraEditors.XtraUserControl

    ''' <summary>
    ''' Every control and editor below is declared WithEvents, so handlers bound with Handles
    ''' clauses attach to whatever object is assigned. If the field is reassigned they move to the
    ''' new object, and assigning Nothing detaches them.
    ''' </summary>
    Friend WithEvents lblLabel1 As System.Windows.Forms.Label
    Friend WithEvents categoryCombo As DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox
    Friend WithEvents dockManager1 As DevExpress.XtraBars.Docking.DockManager
    Friend WithEvents treeListReminder As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents backGroundColorMenu As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupContainerBackcolor As DevExpress.XtraBars.PopupControlContainer
    Friend WithEvents importanceCombo As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents colorPicker2 As TaskPilot.ColorPicker
    Friend WithEvents documentEditor1 As TaskPilot.DocumentEditor
    Friend WithEvents dockTabImages As System.Windows.Forms.ImageList
    Friend WithEvents priorityEditor As DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox
    Friend WithEvents menuRaisePriority As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuLowerPriority As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuOutdent As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuIndent As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnRaisePriority As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnLowerPriority As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents cboPriority As DevExpress.XtraEditors.ImageComboBoxEdit
    Friend WithEvents popupContainerControlFilter As DevExpress.XtraEditors.PopupContainerControl
    Friend WithEvents priorityImages As System.Windows.Forms.ImageList
    Friend WithEvents cmdClearFilter As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdCancelFilter As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents containerEditFilter As DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit
    Friend WithEvents cboCompletedFilter As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents btnFilter As DevExpress.XtraBars.BarEditItem
    Friend WithEvents btnPercentUp As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnPercentDown As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuPercentUp As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuPercentDown As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' The fixed-percentage menu items are separate fields rather than an array, so each one needs
    ''' its own handler or a place in a shared Handles list, and adding another step means adding
    ''' another field.
    ''' </summary>
    Friend WithEvents menuPercent100 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuPercent0 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuPercent10 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuPercent20 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuPercent30 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuPercent40 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuPercent50 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuPercent60 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents menuPercent70 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuPercent80 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuPercent90 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents statusTasks As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents iconPicker1 As TaskPilot.IconPicker
    Friend WithEvents treeListDueDate As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents lblLabel2 As System.Windows.Forms.Label
    Friend WithEvents fontColorMenu As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents defaultIconMenu As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents colorPicker1 As TaskPilot.ColorPicker
    Friend WithEvents RepositoryItemPopupContainerEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit
    Friend WithEvents imgImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents treeListName As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents duedateEditor As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
    Friend WithEvents treeList1 As DevExpress.XtraTreeList.TreeList
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl

    ''' <summary>
    ''' CategoriesUpdated, SetButtonsRaised and TasksDeleted are Shared, so a handler added with
    ''' AddHandler receives raises from every instance of the control. The event also keeps its
    ''' subscribers referenced until RemoveHandler is called, so a short-lived subscriber that never
    ''' unsubscribes stays alive.
    ''' </summary>
    Public Shared Event CategoriesUpdated As CategoriesUpdatedEventHandler
    ''' <summary>
    ''' The remaining events are per instance, so a subscriber hears only the control it attached
    ''' to.
    ''' </summary>
    Public Event SelectedTaskChanged As SelectedTaskChangedEventHandler
    Public Event TaskCountChanged As TaskCountChangedEventHandler
    Public Shared Event SetButtonsRaised As SetButtonsRaisedEventHandler
    Public Shared Event TasksDeleted As TasksDeletedEventHandler
    Public Event DateRangeDockClosed As DateRangeDockClosedEventHandler
    Public Event DetailsDockClosed As DetailsDockClosedEventHandler

    ''' <summary>
    ''' Holds components that are disposed together with the control; it remains Nothing until
    ''' something assigns a container.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

#Region " Variables "
    ''' <summary>
    ''' Instance-level collection that is distinct from the Shared _Datasource declared below, so
    ''' assigning one does not change the other.
    ''' </summary>
    Private _tasks As TaskCollection
    Private _DisableCalView As Boolean
    Private _DisableFolderCheck As Boolean
    Private _UpdateCount As Integer
    Private _CurrentColumnFormat As eTaskListColumnFormat
    Private _ColumnPrefsDefault As ColumnPrefCollection
    Private _LoadingColumnRenameEditValue As Boolean
    Private _DisableColumnSaving As Boolean
    Private _SizingColumn As Boolean
    Private _ColumnPopupCurrentColumn As DevExpress.XtraTreeList.Columns.TreeListColumn
    Private _PreviewType As String
    Private _AllowSavingColumnOrder As Boolean
    Private _DraggingNode As Boolean
    Private _LoadingCombo As Boolean
    Private _DueDateIndex As Integer
    Private _BestFit As Boolean
    ''' <summary>
    ''' With no access modifier it is Private, and being Shared it is one TreeList reference for all
    ''' instances. Whichever instance assigns it last determines what every instance sees.
    ''' </summary>
    Shared _TaskTree As DevExpress.XtraTreeList.TreeList
    Private _CalendarCounter As Integer
    ''' <summary>
    ''' _FontColor and _BackgroundColor are Color structures, so before assignment they hold
    ''' Color.Empty rather than Nothing, while _Font, a reference type, stays Nothing.
    ''' </summary>
    Private _FontColor As Color
    Private _Font As Font
    ''' <summary>
    ''' The two quick-add captions are compile-time constants, so every instance shows the same text
    ''' and changing it requires a rebuild.
    ''' </summary>
    Private Const QUICK_ADD_TEXT As String = "Click here to add a new Task"
    Private Const QUICK_ADD_SUB_TEXT As String = "Click here to add a new Sub Task"
    Private _DisableAutoCompleteDate As Boolean
    Private _BackgroundColor As Color
    Private _DatabaseOpen As Boolean
    ''' <summary>
    ''' The four priority images are independent reference fields that stay Nothing until each is
    ''' assigned separately.
    ''' </summary>
    Private _PriorityImage_Normal As Image
    Private _PriorityImage_High As Image
    Private _PriorityImage_Low As Image
    Private _PriorityImage_Urgent As Image
    Private _DockShown As Boolean
    Private _Task As Task
    Private _CurrentFolder As IFolder
    Private _InitialLoading As Boolean
    Private _TaskImageSelectedPastDue As Image
    Private _TaskImagePastDue As Image
    Private _TaskSelectedImage As Image
    Private _InPlaceEdit As Boolean
    Private _TaskImage As Image
    Private _Count As Integer
    ''' <summary>
    ''' dragStartHitInfo, SavedFocused and prevNode only hold references into the tree and do not
    ''' keep those nodes in it, so a node removed from treeList1 can still be referenced here.
    ''' </summary>
    Private dragStartHitInfo As DevExpress.XtraTreeList.TreeListHitInfo
    Private SavedFocused As DevExpress.XtraTreeList.Nodes.TreeListNode
    Private NeedRestoreFocused As Boolean
    Private _AllCollapsed As Boolean
    Private _TaskType As eTaskFilterType
    ''' <summary>
    ''' Like _TaskTree, this is implicitly Private and Shared, so one collection is visible to every
    ''' instance and stays referenced for the life of the process once assigned.
    ''' </summary>
    Shared _Datasource As TaskCollection
    Private prevColumn As DevExpress.XtraTreeList.Columns.TreeListColumn
    Private prevNode As DevExpress.XtraTreeList.Nodes.TreeListNode
    Private _IsNewNode As Boolean
    Private _Loading As Boolean
    Private _App As AppSettings
    Private _prevState As DevExpress.XtraTreeList.TreeListState
    Private _ShowFilterHeader As Boolean
    ''' <summary>
    ''' The date and week fields are Date values, so unassigned they hold Date.MinValue rather than
    ''' Nothing. The month and year integers start at 0, which lies outside the valid month range of
    ''' 1 to 12 until they are set.
    ''' </summary>
    Private _CurrentDate As Date
    Private _CurrentMonth As Integer
    Private _CurrentYear As Integer
    Private _CurrentWorkWeekStart As Date
    Private _CurrentWorkWeekFinish As Date
    Private _CurrentWeekStart As Date
    Private _CurrentWeekFinish As Date
    Private _InitialLayout As Boolean
#End Region

    Private Const TREE_LIST_UNIQUE_NAME As String = "{0486E2C8-B69D-4666-9575-03BEEECED689}"


    Private _DisableAutoGenTasks As Boolean
    ''' <summary>
    ''' The checkbox and sort-arrow Image fields stay Nothing until assigned, so code that reads
    ''' them earlier gets Nothing.
    ''' </summary>
    Private _Checkbox As System.Drawing.Image
    Private _Checkbox_Checked As System.Drawing.Image
    Private _Checkbox_Dithered As System.Drawing.Image
    Private _SortDescImage As System.Drawing.Image
    Private _sortAscImage As System.Drawing.Image
    Private _IsCheckBoxVisible As Boolean

End Class
