' A tree control that lists Outlook folders of the type set in FolderType and announces the folder
' the user focuses. LoadFolders fetches the folder collection from OutlookManager, binds it,
' expands every node and marks the list as loaded; until then an empty tree shows a red loading
' message. When LoadFolderItemsOnSelect is true, focusing a node starts a timer. The timer's
' Elapsed handler loads that folder's items on first use and raises SelectionChanged with the
' folder wrapped in OutlookListFolderArgs. A folder with a CustomImage has that image drawn in
' place of the standard node icon.
Imports DevExpress.XtraTreeList.Nodes
Imports Microsoft.Office.Interop
Imports DevExpress.XtraTreeList

Public Class OutlookList

    Inherits DevExpress.XtraEditors.XtraUserControl
    Public Event SelectionChanged(ByVal sender As Object, ByVal e As OutlookListFolderArgs)

#Region "Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub


#End Region


#Region " Startup and Loadings"

    ''' <summary>
    ''' Stays False until LoadFolders has bound the data. It only decides whether the loading
    ''' message is painted.
    ''' </summary>
    Dim _Loaded As Boolean
    Public Sub LoadFolders()
        _Datasource = OutlookManager.Instance.GetFolders(FolderType)
        Me.tlOutlook.DataSource = _Datasource
        Me.tlOutlook.ExpandAll()
        _Loaded = True
    End Sub

    Private _LoadFolderItemsOnSelect As Boolean
    <System.ComponentModel.DefaultValue(GetType(Boolean), "False")> _
    Public Property LoadFolderItemsOnSelect() As Boolean
        Get
            Return _LoadFolderItemsOnSelect
        End Get
        Set(ByVal Value As Boolean)
            _LoadFolderItemsOnSelect = Value
        End Set
    End Property

    Private Sub tlOutlook_AfterFocusNode(ByVal sender As Object, ByVal e As NodeEventArgs) Handles tlOutlook.AfterFocusNode
        If Not LoadFolderItemsOnSelect Then
            Exit Sub 'we're loading outlook items by the parent
        End If
        If e.Node Is Nothing Then
            Exit Sub
        End If

        ' Loading is handed to the timer. Its Elapsed handler reads the node that is focused at
        ' that moment, not e.Node.
        tmrOutlookReaderLoader.Start()
    End Sub

    Private Sub tmrOutlookReaderLoader_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles tmrOutlookReaderLoader.Elapsed

        Dim taskPilotOutlookFolder As OutlookFolder = Me.tlOutlook.GetDataRecordByNode(Me.tlOutlook.FocusedNode)
        ' Items are fetched from the MAPI folder only the first time and are then cached on the
        ' folder object, so later selections reuse the same collection.
        If taskPilotOutlookFolder.Items Is Nothing Then
            taskPilotOutlookFolder.Items = OutlookManager.Instance.GetFolderItems(taskPilotOutlookFolder.MAPIFolder)
        End If

        Dim Args As New OutlookListFolderArgs
        With Args
            .OutlookFolder = taskPilotOutlookFolder
        End With

        RaiseEvent SelectionChanged(Me, Args)

    End Sub

#End Region

#Region " Properties "

    Private _Datasource As OutlookFolderCollection


    ''' <summary>
    ''' Returns the folder record behind the focused node, or Nothing when no node has focus.
    ''' </summary>
    Public ReadOnly Property SelectedFolder() As OutlookFolder
        Get
            If Not tlOutlook.FocusedNode Is Nothing Then
                Dim focusedFolder As OutlookFolder
                focusedFolder = tlOutlook.GetDataRecordByNode(Me.tlOutlook.FocusedNode)
                Return focusedFolder
            End If
        End Get
    End Property


#End Region

#Region " Populating the treelist "
    Private Sub tlOutlook_CustomDrawEmptyArea(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.CustomDrawEmptyAreaEventArgs) Handles tlOutlook.CustomDrawEmptyArea
        ' The message is drawn only before LoadFolders completes and while the tree has no nodes.
        ' Setting e.Handled stops the default empty-area painting.
        If _Loaded = False Then
            If tlOutlook.Nodes.Count = 0 Then
                Using boldFont As New Font(Me.tlOutlook.Appearance.Row.Font, FontStyle.Bold), redBrush As New SolidBrush(Color.Red)
                    e.Graphics.DrawString("Loading Folders...Please wait", boldFont, redBrush, 20, 20)
                End Using
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Defaults to all folders. It is read by LoadFolders, so set it before that call.
    ''' </summary>
    Private _FolderType As eOutlookFolderType = eOutlookFolderType.olAllFolders
    Public Property FolderType() As eOutlookFolderType
        Get
            Return _FolderType
        End Get
        Set(ByVal Value As eOutlookFolderType)
            _FolderType = Value
        End Set
    End Property

    Private Sub tlOutlook_CustomDrawNodeImages(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.CustomDrawNodeImagesEventArgs) Handles tlOutlook.CustomDrawNodeImages
        If e.Node Is Nothing Then
            Exit Sub
        End If

        If _Datasource Is Nothing Then
            Exit Sub
        End If

        If _Datasource.Count = 0 Then
            Exit Sub
        End If

        ' The node Id is used directly as an index into _Datasource. For example, Id 5 with 5
        ' folders (indexes 0 to 4) is skipped, and the default image is drawn.
        If _Datasource.Count - 1 < e.Node.Id Then
            Exit Sub
        End If

        Dim tpOutlookFolder As OutlookFolder
        tpOutlookFolder = Me._Datasource.Item(e.Node.Id)
        If Not tpOutlookFolder.CustomImage Is Nothing Then
            ' The custom image is drawn at 16x16, one pixel right of the select-image location.
            ' Handled suppresses the standard image.
            e.Graphics.DrawImage(tpOutlookFolder.CustomImage, e.SelectImageLocation.X + 1, e.SelectImageLocation.Y, 16, 16)
            e.Handled = True
        End If
    End Sub

#End Region


End Class
