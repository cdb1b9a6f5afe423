Imports TPLinks
Imports TPLinks.DateUtil

Imports DevExpress.XtraTreeList

Imports System.Timers
Imports System.Threading
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors
Imports QUAVELOR.TaskPilotPlugin

Partial Public Class ProjectTree
    Inherits DevExpress.XtraEditors.XtraUserControl
    Implements ITaskExplorer

#Region " Declarations "
    ''' <summary>
    ''' Until assigned, these fields hold False, 0 or Nothing. The node, font, image, project
    ''' and collection fields can therefore be Nothing when they are first read.
    ''' </summary>
    Private _AlwaysFocused As Boolean
    Private _ExitFocusedNode As Boolean
    Private _DragDropProject As Project
    Private _DragDropTasks As ArrayList
    Private _NewFolderClickRectangle As RectangleF
    Private _CurrentFolderShown As Boolean
    Private _currentFolder As TreeListNode
    Private _NodeHeight As Integer
    Private _ProjectFont As Font
    Private _FolderBackColor As Color
    Private _FolderFontColor As Color
    Private _SortType As eProjectSortType
    Private _SearchImage As Image
    Private _BlankCalendar As Image
    Private _SplitterSize As Integer
    Private _LoadingSplitter As Boolean
    Private dragStartHitInfo As TreeListHitInfo
    Private _Datasource As ProjectCollection
    Private prevColumn As TreeListColumn
    Private prevNode As TreeListNode
    Private _IsNewNode As Boolean
    Private _SelectedProject As Project
    Private _ShowTaskCount As Boolean
    Private SavedFocused As TreeListNode
    Private _Loading As Boolean
    Private NeedRestoreFocused As Boolean
    Private _RenameFolder As Boolean
    Private _AllTasksFolder As SpecialProject
    Private _DueDateRootImage As Image
    Private _OutlinePics As ArrayList
    Private Const PROP_ALPHA_POS As Integer = 168
    Private Const PROP_USER_POS As Integer = 216
    ''' <summary>
    ''' Other code compares against this constant by its exact text, so the string must stay
    ''' exactly as written.
    ''' </summary>
    Private Const PROJECT_EXPANDED As String = "Projects Exanded"
    Private _SearchParentNode As TreeListNode
    ''' <summary>
    ''' Code compares against these constants by their exact text, so editing either string
    ''' means it no longer matches values produced with the old text.
    ''' </summary>
    Private Const LAYOUT_KEY_BAR_MANAGER As String = "B48554DC-DE4D-4ee5-A594-45EDDF16567C"
    Private Const LAYOUT_KEY_NAV_BAR As String = "AFF5F50D-6A24-4038-B8E0-EC43CB008CF3"
    Private _FoundNode As TreeListNode
    Private _FolderOpen As Image
    Private _FolderClosed As Image
    Private _CompletedImage As Image
    Private _SystemFoldersMax As Rectangle
#End Region

#Region " Events "

    ''' <summary>
    ''' Instance events live and die with this control. RaiseEvent does nothing when no handler
    ''' is attached, so raising them needs no Nothing check.
    ''' </summary>
    Public Event DocumentAdded As DocumentAddedEventHandler
    ''' <summary>
    ''' A shared event keeps its handlers in a static delegate. Every subscriber stays
    ''' referenced until it removes its own handler, even after this control is disposed.
    ''' Handlers also fire no matter which instance raised the event.
    ''' </summary>
    Public Shared Event SetFolderButtons As SetFolderButtonsEventHandler
    Public Event ProjectCountChanged As ProjectCountChangedEventHandler
    ''' <summary>
    ''' Handlers here follow the same rule as SetFolderButtons and must be removed explicitly,
    ''' because the shared delegate outlives any single tree.
    ''' </summary>
    Public Shared Event ProjectRenamed As ProjectRenamedEventHandler
    ''' <summary>
    ''' These three events fulfil ITaskExplorer. Their delegate types come from the interface,
    ''' so their signatures cannot change here unless the interface changes too.
    ''' </summary>
    Public Event DockLoaded As QUAVELOR.TaskPilotPlugin.ITaskExplorer.DockLoadedEventHandler Implements QUAVELOR.TaskPilotPlugin.ITaskExplorer.DockLoaded
    Public Event BarLoaded As QUAVELOR.TaskPilotPlugin.ITaskExplorer.BarLoadedEventHandler Implements QUAVELOR.TaskPilotPlugin.ITaskExplorer.BarLoaded
    Public Event ExplorerSelected As QUAVELOR.TaskPilotPlugin.ITaskExplorer.ExplorerSelectedEventHandler Implements QUAVELOR.TaskPilotPlugin.ITaskExplorer.ExplorerSelected
#End Region

#Region " Component Designer generated code "

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#End Region

#Region " Properties "

    ''' <summary>
    ''' The folder whose tasks the work area shows: set when a folder node gets the focus, cleared
    ''' when another explorer takes over or the database closes. Outlook items brought in through
    ''' the task list become tasks of this folder.
    ''' </summary>
    Public Property SelectedProject() As Project
        Get
            Return _SelectedProject
        End Get
        Set(ByVal Value As Project)
            _SelectedProject = Value
        End Set
    End Property

    ''' <summary>
    ''' True keeps the focused folder highlighted when the user selects in another explorer (the
    ''' system folders); False, the default, drops the highlight, so that a click on the same
    ''' folder shows it again.
    ''' </summary>
    Public Property AlwaysFocused() As Boolean
        Get
            Return _AlwaysFocused
        End Get
        Set(ByVal Value As Boolean)
            _AlwaysFocused = Value
        End Set
    End Property

    ''' <summary>
    ''' While True a change of the focused node only moves the highlight: the folder is not
    ''' announced to the work area. SetCurrentProject sets it for the length of its own change.
    ''' </summary>
    Public Property ExitFocusedNode() As Boolean
        Get
            Return _ExitFocusedNode
        End Get
        Set(ByVal Value As Boolean)
            _ExitFocusedNode = Value
        End Set
    End Property

    ''' <summary>
    ''' The tree list of the folders, for callers that edit or query it directly.
    ''' </summary>
    Public ReadOnly Property Tree() As DevExpress.XtraTreeList.TreeList
        Get
            Return treeList1
        End Get
    End Property

    ''' <summary>
    ''' The stock images of an expanded and a collapsed folder. Loaded from the assembly on first
    ''' use and then cached; where the art is not in the assembly a plain folder is drawn, so a
    ''' node always has an image to draw.
    ''' </summary>
    Friend ReadOnly Property FolderOpen() As Image
        Get
            If _FolderOpen Is Nothing Then
                _FolderOpen = Images.GetImageFromAssembly("folder_open.png")
                If _FolderOpen Is Nothing Then _FolderOpen = DrawFolderImage(True)
            End If

            Return _FolderOpen
        End Get
    End Property

    Friend ReadOnly Property FolderClosed() As Image
        Get
            If _FolderClosed Is Nothing Then
                _FolderClosed = Images.GetImageFromAssembly("folder_closed.png")
                If _FolderClosed Is Nothing Then _FolderClosed = DrawFolderImage(False)
            End If

            Return _FolderClosed
        End Get
    End Property

    ''' <summary>
    ''' A 16x16 folder: a tab and a body, with the front of an open folder tilted forward. The
    ''' system folders tree draws its folders with the same image.
    ''' </summary>
    Friend Shared Function DrawFolderImage(ByVal open As Boolean) As Image
        Dim Bmp As New Bitmap(16, 16)
        Dim Back As New SolidBrush(Color.FromArgb(230, 190, 80))
        Dim Front As New SolidBrush(Color.FromArgb(250, 215, 110))
        Dim Outline As New Pen(Color.FromArgb(160, 120, 30))

        Using g As Graphics = Graphics.FromImage(Bmp)
            g.Clear(Color.Transparent)
            g.FillRectangle(Back, 1, 3, 6, 3)
            g.DrawRectangle(Outline, 1, 3, 6, 2)
            g.FillRectangle(Back, 1, 5, 13, 9)
            g.DrawRectangle(Outline, 1, 5, 13, 9)
            If open Then
                Dim Body() As Point = {New Point(4, 8), New Point(15, 8), New Point(13, 14), New Point(1, 14)}
                g.FillPolygon(Front, Body)
                g.DrawPolygon(Outline, Body)
            End If
        End Using

        Back.Dispose()
        Front.Dispose()
        Outline.Dispose()

        Return Bmp
    End Function

#End Region

End Class
