' Shows the items of the Outlook folder selected in an attached OutlookList in a grid, and turns
' selected rows into tasks. Assigning OutlookTree subscribes to the list's SelectionChanged event.
' On each selection the grid is rebound to that folder's Items, the folder's RefreshItem and
' RefreshView events are hooked once, and the folder is passed on through FolderChanged. The
' import menu command builds a Task from each selected row and hands it to TaskManager with the
' project selected in FolderTree, so FolderTree must be set before importing.
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraBars
Imports QUAVELOR.TaskPilotPlugin
Imports DevExpress.XtraGrid.Views.Base

Public Class OutlookItemReader
    Inherits DevExpress.XtraEditors.XtraUserControl

    Private WithEvents _DataSource As OutlookList

    Public Event FolderChanged(ByVal folder As OutlookFolder)


    Public Sub New()
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call

    End Sub

    Public Property OutlookTree() As OutlookList
        Get
            Return _DataSource
        End Get
        Set(ByVal Value As OutlookList)
            ' Detach from the previous list so a replaced list no longer drives this grid.
            If Not _DataSource Is Nothing Then
                RemoveHandler _DataSource.SelectionChanged, AddressOf CurrentFolderChanged
            End If
            _DataSource = Value
            If Not Value Is Nothing Then
                ' Removing before adding keeps exactly one subscription when the same list is
                ' assigned again.
                RemoveHandler Value.SelectionChanged, AddressOf CurrentFolderChanged
                AddHandler Value.SelectionChanged, AddressOf CurrentFolderChanged
            End If
        End Set
    End Property

    ''' <summary>
    ''' Handles a folder's RefreshItem event. It reloads the view, finds the item's index in the
    ''' bound collection and converts that index to a grid row handle, so the correct row is
    ''' repainted even when sorting puts it elsewhere on screen.
    ''' </summary>
    Private Sub RefreshOutlookItem(ByVal olItem As OutlookItem)
        viewOutlook.RefreshData()
        Dim sourceItems As OutLookItemCollection

        sourceItems = viewOutlook.DataSource
        Dim ItemIndex As Integer = sourceItems.IndexOf(olItem)
        Dim RowHandle As Integer = viewOutlook.GetRowHandle(ItemIndex)
        viewOutlook.InvalidateRow(RowHandle)
    End Sub

    Private Sub RefreshViewHandler()
        viewOutlook.RefreshData()
    End Sub

    Private Sub CurrentFolderChanged(ByVal sender As Object, ByVal e As OutlookListFolderArgs)

        grdOutlook.DataSource = e.OutlookFolder.Items
        ' The AddHandlersSet flag is stored on the folder itself, so revisiting a folder does not
        ' attach its refresh handlers a second time.
        If (Not e.OutlookFolder.AddHandlersSet) Then
            'configure connections to this folder object and folder items
            e.OutlookFolder.AddHandlersSet = True
            AddHandler e.OutlookFolder.RefreshItem, AddressOf RefreshOutlookItem
            AddHandler e.OutlookFolder.RefreshView, AddressOf RefreshViewHandler
        End If
        RaiseEvent FolderChanged(e.OutlookFolder)
    End Sub

    Private Sub popupImport_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popupImport.ItemClick
        If viewOutlook.GetSelectedRows.Length = 0 Then
            Exit Sub
        End If

        Dim Index As Integer
        ' GetSelectedRows yields row handles. Each row becomes a new Task with the subject,
        ' creation and modification times, and EntryID copied from it.
        For Each Index In viewOutlook.GetSelectedRows
            Dim Item As OutlookItem
            Dim taskPilotTask As New Task

            Item = viewOutlook.GetRow(Index)
            With taskPilotTask
                .Name = Item.Subject
                .Created = Item.CreationTime
                .Modified = Item.LastModifiedTime
                .EntryID = Item.EntryID
            End With
            Dim olItem As Object = OutlookManager.Instance.GetOutlookItem(Item.EntryID)

            ' The new task goes into whatever project is currently selected in FolderTree.
            TaskManager.Instance.QuickTask(taskPilotTask, Nothing, Me.FolderTree.SelectedProject)
        Next

    End Sub

    Private _FolderTree As ProjectTree
    Public Property FolderTree() As ProjectTree
        Get
            Return _FolderTree
        End Get
        Set(ByVal Value As ProjectTree)
            _FolderTree = Value
        End Set
    End Property

    Private Sub popupOpen_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popupOpen.ItemClick
        Dim olItem As OutlookItem

        ' GetRow returns Nothing when no row is focused, and the method then exits.
        olItem = viewOutlook.GetRow(viewOutlook.FocusedRowHandle)
        If olItem Is Nothing Then
            Exit Sub
        End If

        Select Case olItem.OutlookItemType
            Case eOutlookFolderType.olAppointmentItem

        End Select
    End Sub
End Class
