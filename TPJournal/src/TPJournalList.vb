' Shows journal entries as a TaskPilot plugin tab, on a Janus time line bound to the in-memory
' JournalItemCollection _Jitems. The host hands over its data service in LoadPlugin, switches the
' tool bar with DatabaseOpened and DatabaseClosed, and picks the folder with FolderChanged, which
' has LoadJournalItems fetch that folder's entries into _Jitems. Edits from the time line, the
' editor forms and the delete button are saved or deleted through the data service when one is
' set; when none is set, they are raised as ItemAdded, ItemUpdated or ItemDeleted instead.
' SetButtons runs after each change and reports the entry count to the host.
Imports QUAVELOR.TaskPilotPlugin

Public Class TPJournalList
    Implements IExternalObjectContainer
    Implements ITaskPilotPlugin

    Public Event ItemAdded(ByVal item As Object) Implements ITaskPilotPlugin.ItemAdded
    Public Event ItemDeleted(ByVal item As Object) Implements ITaskPilotPlugin.ItemDeleted
    Public Event ItemUpdated(ByVal item As Object) Implements ITaskPilotPlugin.ItemUpdated
    Public Event ItemCountChanged(ByVal Source As ITaskPilotPlugin, ByVal ItemCount As Integer) Implements QUAVELOR.TaskPilotPlugin.ITaskPilotPlugin.ItemCountChanged

    ''' <summary>
    ''' Folder ID of the single system tree item built in SystemTreeItems; FolderChanged matches it
    ''' to load every entry.
    ''' </summary>
    Private Const ALL_JOURNAL_ITEMS As String = "995EB3F0-AE0A-4a09-9AD8-D6CCDE067A3F"
    ''' <summary>
    ''' Parent UID given to entries added while the All Journal Entries folder is shown;
    ''' LoadJournalItems also reads it to spot that view.
    ''' </summary>
    Private Const UNASSIGNED_KEY As String = "2C2FDB4D-CBB6-4cda-A048-A7CCC9102988"

#Region "Global Properties"

    Private _TreeItems As ArrayList
    Private _Key As Guid = New Guid("C9881BFE-8BE8-44c2-8361-45920CED9F7E")
    Private _MainApplication As IMainApplication
    Private _PluginData As ITaskPilotData
    ''' <summary>
    ''' Data source of the time line; SetDataBinding and Refetch read it, so it is changed in place
    ''' and never replaced.
    ''' </summary>
    Private _Jitems As New JournalItemCollection
    ''' <summary>
    ''' Parent given to new entries by AddJournal; Nothing when no folder or an unsupported special
    ''' folder is selected.
    ''' </summary>
    Private _parentUID As String
    Private _TimerCounter As Integer = 1
    ''' <summary>
    ''' Open editor forms keyed by window handle; EditJournalItem adds them.
    ''' </summary>
    Private _Forms As New Hashtable

#End Region

    Public Sub New()
        '
        ' Required for Windows Form Designer support
        '
        InitializeComponent()

        ' A Fill-docked control brought to the front gets whatever space the other docked
        ' controls, such as the bars, leave over.
        Me.timeLine1.Dock = DockStyle.Fill
        Me.timeLine1.BringToFront()

        ' When the AppDomain's friendly name is DEFAULTDOMAIN in any case, construction stops
        ' before FirstDate is set; TPJournalList_Load makes the same test.
        If AppDomain.CurrentDomain.FriendlyName.ToUpper = "DEFAULTDOMAIN" Then
            Exit Sub
        End If

        'add local fields
        Me.timeLine1.FirstDate = Date.Now.Date

    End Sub

    ReadOnly Property ObjectType() As System.Type Implements QUAVELOR.TaskPilotPlugin.IExternalObjectContainer.ObjectType
        Get
            Return GetType(JournalItem)
        End Get
    End Property

    Public Sub DatabaseClosed() Implements QUAVELOR.TaskPilotPlugin.ITaskPilotPlugin.DatabaseClosed
        ' Only the flag changes here; _Jitems stays as it is, and SetButtons disables every tool
        ' bar button.
        _DBOpen = False
        SetButtons()
    End Sub


    Dim _DBOpen As Boolean
    Public Sub DatabaseOpened() Implements QUAVELOR.TaskPilotPlugin.ITaskPilotPlugin.DatabaseOpened
        _DBOpen = True
        SetButtons()
    End Sub

    ''' <summary>
    ''' LoadJournalItems runs before _parentUID is given the new folder, because its skip test
    ''' compares against the parent of the folder shown before.
    ''' </summary>
    Public Sub FolderChanged(ByVal folder As QUAVELOR.TaskPilotPlugin.IProjectFolder) Implements QUAVELOR.TaskPilotPlugin.ITaskPilotPlugin.FolderChanged
        If folder Is Nothing Then
            Me.timeLine1.DataSource = Nothing
            If Not _Jitems Is Nothing Then
                _Jitems.Clear()
            End If
            _parentUID = Nothing

        Else
            ' Ordinary folders and plugin folders load their own entries by ID; any other special
            ' folder type empties the view like a Nothing folder does.
            Select Case folder.SpecialFoldterType
                Case eSpecialFolderType.None
                    LoadJournalItems(folder.ID)
                    _parentUID = folder.ID

                Case eSpecialFolderType.PluginFolder
                    Select Case folder.ID
                        Case ALL_JOURNAL_ITEMS
                            LoadJournalItems(Nothing)
                            ' The All folder loads with a Nothing filter, yet new entries still
                            ' get UNASSIGNED_KEY as parent rather than Nothing.
                            _parentUID = UNASSIGNED_KEY
                        Case Else
                            LoadJournalItems(folder.ID)
                            _parentUID = folder.ID
                    End Select
                Case Else
                    _parentUID = Nothing
                    Me.timeLine1.DataSource = Nothing
                    If Not Me._Jitems Is Nothing Then
                        Me._Jitems.Clear()
                    End If
            End Select
        End If

        SetButtons()
    End Sub

    Public ReadOnly Property ItemCount() As Integer Implements ITaskPilotPlugin.ItemCount
        Get
            ' Counts _Jitems, the loaded entries, not the items the time line shows; gives 0 when
            ' there is no collection.
            Try
                If Not _Jitems Is Nothing Then
                    Return _Jitems.Count
                End If
                Return 0
            Catch ex As Exception
            End Try
        End Get
    End Property

    Public Sub LoadPlugin(ByVal mainApplication As IMainApplication, ByVal pluginFolderPath As String, ByVal data As ITaskPilotData, ByVal lookAndFeel As TaskLookAndFeel, ByVal OutlookManager As IOutlookManager) Implements ITaskPilotPlugin.LoadPlugin
        _PluginData = data
        _MainApplication = mainApplication
    End Sub

    ''' <summary>
    ''' The journal's tool bar takes the host's bar controller and tool tips, so it looks like the
    ''' host's bars.
    ''' </summary>
    Public Sub BarManagerController(ByVal bar As DevExpress.XtraBars.BarAndDockingController, ByVal toolTip As DevExpress.Utils.ToolTipController) Implements ITaskPilotPlugin.BarManagerController
        Me.BarManager1.Controller = bar
        Me.BarManager1.ToolTipController = toolTip
    End Sub

    Public Sub LookAndFeelChangedHandler(ByVal lookAndFeel As TaskLookAndFeel) Implements ITaskPilotPlugin.LookAndFeelChangedHandler
        Me.LookAndFeel.SetStyle(lookAndFeel.LookandFeel, lookAndFeel.UseWindowsXPTheme, lookAndFeel.UseDefaultLookAndFeel, lookAndFeel.SkinName)
    End Sub

    Public ReadOnly Property [Namespace]() As String Implements ITaskPilotPlugin.[Namespace]
        Get
            ' The assembly's full display name serves as the namespace, so it changes whenever the
            ' assembly name or version does.
            Return System.Reflection.Assembly.GetExecutingAssembly().FullName
        End Get
    End Property

    Public ReadOnly Property PluginKey() As Guid Implements ITaskPilotPlugin.PluginKey
        Get
            Return _Key
        End Get
    End Property

    Public ReadOnly Property SystemTreeItems() As ITreeItem() Implements ITaskPilotPlugin.SystemTreeItems
        Get
            ' The list is built on first read only; each read then returns a new ITreeItem array
            ' copied from it.
            If _TreeItems Is Nothing Then
                _TreeItems = New ArrayList
                Dim allItems As New TreeItem(ALL_JOURNAL_ITEMS, True, Nothing, "All Journal Entries", Images.JournalItem, 0)
                _TreeItems.Add(allItems)
            End If
            Return DirectCast(_TreeItems.ToArray(GetType(ITreeItem)), ITreeItem())
        End Get
    End Property

    Public ReadOnly Property TabControl() As Control Implements ITaskPilotPlugin.TabControl
        Get
            Return Me
        End Get
    End Property

    Public Sub TabHasFocus(ByVal folder As IProjectFolder) Implements ITaskPilotPlugin.TabHasFocus
    End Sub

    Public ReadOnly Property TabImage() As Image Implements ITaskPilotPlugin.TabImage
        Get
            Return Images.JournalItem
        End Get
    End Property

    Public Sub TabLostFocus() Implements ITaskPilotPlugin.TabLostFocus
    End Sub

    Public ReadOnly Property TabName() As String Implements ITaskPilotPlugin.TabName
        Get
            Return "Journal"
        End Get
    End Property

    Private Sub TPJournalList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If AppDomain.CurrentDomain.FriendlyName.ToUpper = "DEFAULTDOMAIN" Then
        Else
            If Not _MainApplication Is Nothing Then
                ' The host's bar controller is applied again on Load, when LoadPlugin has already
                ' supplied the main application.
                BarManager1.Controller = CType(_MainApplication.BarAndToolbarController, DevExpress.XtraBars.BarAndDockingController)
            End If
            ' The view always opens in Week mode; SetButtons then reflects whether a database is
            ' open.
            SetView(eTimeViewType.Week)
            SetButtons()
        End If
    End Sub

    Private _CurrentFolderID As String
    Private _TimeLineLoaded As Boolean
    ''' <summary>
    ''' Reloads _Jitems from the data service. It does nothing when there is no data service,
    ''' when this folder is already loaded and is still the parent, or when all entries are already
    ''' loaded and the All view is still shown.
    ''' </summary>
    Private Sub LoadJournalItems(ByVal folderID As String)

        If Me._PluginData Is Nothing Then Exit Sub

        ' Trace for folder "A": the first FolderChanged loads, since _parentUID is still the
        ' previous folder; a second call with "A" finds _CurrentFolderID and _parentUID both "A"
        ' and stops. After an All load, _CurrentFolderID is Nothing and _parentUID is
        ' UNASSIGNED_KEY, so the ElseIf stops a repeat All load.
        If _CurrentFolderID IsNot Nothing Then
            If _CurrentFolderID = folderID Then
                If _parentUID = folderID Then
                    Exit Sub
                End If
            End If
        ElseIf _parentUID = UNASSIGNED_KEY AndAlso folderID Is Nothing Then
            Exit Sub
        End If

        Me._CurrentFolderID = folderID
        Try
            Dim _rFilter As FilterItem
            ' With no folder ID the filter stays Nothing and GetItems gets no _ParentUID
            ' constraint.
            If Not folderID Is Nothing Then
                _rFilter = New FilterItem
                _rFilter.FilterType = eFilterConstrainType.EqualTo
                _rFilter.PrivateMemberName = "_ParentUID"
                _rFilter.Value = folderID

            End If

            Dim listOfItems() As Object = Me._PluginData.GetItems(GetType(JournalItem), _rFilter)
            ' Clear runs before the DirectCast is evaluated, so if the returned array is not a
            ' JournalItem array the cast throws into the Catch with _Jitems left empty.
            Me._Jitems.Clear()
            Me._Jitems.AddRange(DirectCast(listOfItems, TPJournal.JournalItem()))


            timeLine1.SetDataBinding(Me._Jitems, "")
            ' Fields, value list and grouping are set up once; later loads only rebind, since
            ' Groups.Add would otherwise add another EntryType group each time.
            If Not Me._TimeLineLoaded Then
                Me.timeLine1.EndTimeMember = "StopTime"
                Me.timeLine1.StartTimeMember = "StartTime"


                With Me.timeLine1
                    .TextMember = "Subject"
                    .ToolTipMember = "Notes"
                    ' RetrieveFields builds the field list from the bound collection, which must
                    ' already be bound for Fields("EntryType") to be found.
                    .RetrieveFields()
                    Dim lightning As Janus.Windows.TimeLine.TimeLineField = .Fields("EntryType")
                    lightning.HasValueList = True
                    Dim groupByItemType As New Janus.Windows.TimeLine.TimeLineGroup( _
                    .Fields("EntryType"))
                    ' Entries are grouped one row per distinct EntryType, compared by their
                    ' value-list entry rather than the raw field value.
                    groupByItemType.Field.CompareTarget = Janus.Windows.TimeLine.FieldCompareTarget.ValueList
                    groupByItemType.GroupInterval = Janus.Windows.TimeLine.GroupInterval.Item
                    .Groups.Add(groupByItemType)
                End With

                Me._TimeLineLoaded = True

            End If
            Me.SetButtons()
        Catch ex As Exception
            Debug.WriteLine(ex.ToString)

        End Try


    End Sub

    Private Sub AddJournal(ByVal journal As JournalItem)
        ' The entry takes the currently shown folder as parent before it is saved, so it stays
        ' visible after the next load of that folder.
        journal.ParentUID = Me._parentUID

        Me._Jitems.Add(journal)
        If Not Me._PluginData Is Nothing Then
            Me._PluginData.Save(journal)
        Else
            RaiseEvent ItemAdded(journal)
        End If
        ' Refetch makes the time line pick up the entry just added to _Jitems.
        Me.timeLine1.Refetch()
        SetButtons()



    End Sub

    Private Sub btmMoveFirst_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btmMoveFirst.ItemClick
        Me.timeLine1.MoveFirst()
    End Sub

    Private Sub btnMoveLast_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnMoveLast.ItemClick
        Me.timeLine1.MoveLast()
    End Sub

    Private Sub SetView(ByVal viewType As eTimeViewType)
        Select Case viewType
            Case eTimeViewType.Day
                ' Only Day wraps the tier changes in SuspendLayout and ResumeLayout; its empty
                ' CustomFormat drops any format that Week or Month set.
                Me.timeLine1.SuspendLayout()
                Me.timeLine1.BottomTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Hours
                Me.timeLine1.MiddleTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Days
                Me.timeLine1.BottomTier.CustomFormat = ""
                Me.timeLine1.ResumeLayout()
                ' Exactly one of the three view buttons is left down in each case, so they act as
                ' a radio group.
                btnDay.Down = True
                btnWeek.Down = False
                btnMonth.Down = False

            Case eTimeViewType.Week
                Me.timeLine1.MiddleTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Weeks
                Me.timeLine1.BottomTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Days
                ' With "ddd d" a day shows as, for example, "Mon 3"; Month's "dd" shows "03", as
                ' day numbers pad to two digits.
                Me.timeLine1.BottomTier.CustomFormat = "ddd d"
                Me.btnDay.Down = False
                Me.btnWeek.Down = True
                Me.btnMonth.Down = False

            Case eTimeViewType.Month
                Me.timeLine1.MiddleTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Weeks
                Me.timeLine1.BottomTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Days
                Me.timeLine1.BottomTier.CustomFormat = "dd"
                Me.btnDay.Down = False
                Me.btnWeek.Down = False
                Me.btnMonth.Down = True
        End Select


    End Sub

    Private Sub btnDay_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnDay.ItemClick
        SetView(eTimeViewType.Day)

    End Sub

    Private Sub btnWeek_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnWeek.ItemClick
        SetView(eTimeViewType.Week)

    End Sub

    Private Sub btnMonth_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnMonth.ItemClick
        SetView(eTimeViewType.Month)

    End Sub

    Private Sub btnToday_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnToday.ItemClick

        ' Only the first visible date moves; the view type stays as it is.
        Me.timeLine1.FirstDate = Date.Today
    End Sub
    Private Sub SetButtons()
        Dim cItems As Integer
        ' The navigation and delete buttons depend on the time line's item count, while
        ' ItemCountChanged reports _Jitems through ItemCount.
        If Not Me.timeLine1.Items Is Nothing Then
            cItems = Me.timeLine1.Items.Count
        End If
        ' A closed database disables every button, including the view buttons; an open one enables
        ' them all and gates delete and move on having at least one item.
        If Me._DBOpen = False Then
            Me.btnDelete.Enabled = False
            Me.btnMoveLast.Enabled = False
            Me.btmMoveFirst.Enabled = False
            Me.btnJournalItem.Enabled = False
            Me.btnDay.Enabled = False
            Me.btnWeek.Enabled = False
            Me.btnMonth.Enabled = False
            Me.btnToday.Enabled = False
        Else
            Me.btnDay.Enabled = True
            Me.btnWeek.Enabled = True
            Me.btnMonth.Enabled = True
            Me.btnToday.Enabled = True
            Me.btnJournalItem.Enabled = True
            Me.btnDelete.Enabled = (cItems > 0)
            Me.btnMoveLast.Enabled = (cItems > 0)
            Me.btmMoveFirst.Enabled = (cItems > 0)

        End If
        RaiseEvent ItemCountChanged(Me, Me.ItemCount)
    End Sub


    ''' <summary>
    ''' Deletes, through the data service, every stored entry whose _ParentUID equals the key of the
    ''' parent being deleted; _Jitems and the time line are not touched here.
    ''' </summary>
    Public Sub ParentItemDeleting(ByVal key As String) Implements ITaskPilotPlugin.ParentItemDeleting

        Dim cf As New FilterItem
        cf.FilterType = eFilterConstrainType.EqualTo
        cf.PrivateMemberName = "_ParentUID"
        cf.Value = key

        Dim col() As Object = _PluginData.GetItems(GetType(JournalItem), cf)

        For Each j As Object In col
            _PluginData.Delete(j)
        Next
    End Sub

    Private Sub EditJournalItem(ByVal journal As JournalItem)
        ' A Nothing journal is passed for a new entry; the editor reports back through
        ' JournalAdded or JournalUpdated, which save the entry and refresh the time line.
        Dim form As New JournalEditor
        AddHandler form.JournalUpdated, AddressOf JournalUpdated
        AddHandler form.JournalAdded, AddressOf JournalAdded
        form.LoadJournal(journal, _MainApplication, Me)
        form.Show()
        ' The handle is read after Show, so the window exists and each open form gets its own key.
        Me._Forms.Add(form.Handle, form)
    End Sub

    Private Sub btnJournalItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnJournalItem.ItemClick
        EditJournalItem(Nothing)
    End Sub

    Private Sub JournalAdded(ByVal journal As JournalItem)
        AddJournal(journal)
    End Sub


    Private Sub JournalUpdated(ByVal journal As JournalItem)
        If Not Me._PluginData Is Nothing Then
            Me._PluginData.Save(journal)
        Else
            RaiseEvent ItemUpdated(journal)
        End If
        Me.timeLine1.Refetch()
        SetButtons()
    End Sub

    Private Sub timeLine1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timeLine1.DoubleClick
        If Me._DBOpen Then
            ' Double-clicking empty background opens a new entry, an item opens that item's
            ' JournalItem, and any other area does nothing.
            Select Case Me.timeLine1.HitTest
                Case Janus.Windows.TimeLine.TimeLineArea.Background
                    EditJournalItem(Nothing)
                Case Janus.Windows.TimeLine.TimeLineArea.Item

                    Dim journal As JournalItem = Me.timeLine1.GetItemAt.DataRow
                    EditJournalItem(journal)
            End Select

        Else
        End If
    End Sub

    Private Sub timeLine1_ItemDropped(ByVal sender As Object, ByVal e As Janus.Windows.TimeLine.ItemEventArgs) Handles timeLine1.ItemDropped
        ' DataRow is the bound JournalItem, already moved by the drop, so saving it persists the
        ' new times.
        Dim journal As JournalItem = e.Item.DataRow
        If Not Me._PluginData Is Nothing Then
            Me._PluginData.Save(journal)
        Else
            RaiseEvent ItemUpdated(journal)
        End If
        SetButtons()
    End Sub

    Private Sub timeLine1_ItemChanged(ByVal sender As Object, ByVal e As Janus.Windows.TimeLine.ItemChangeEventArgs) Handles timeLine1.ItemChanged
        Dim journal As JournalItem = e.Item.DataRow
        If Not Me._PluginData Is Nothing Then
            Me._PluginData.Save(journal)
        Else
            RaiseEvent ItemUpdated(journal)
        End If
        SetButtons()
    End Sub

    ''' <summary>
    ''' Fires for items removed in the time line itself, not for btnDelete, which deletes and
    ''' refetches on its own.
    ''' </summary>
    Private Sub timeLine1_ItemRemoved(ByVal sender As Object, ByVal e As Janus.Windows.TimeLine.ItemEventArgs) Handles timeLine1.ItemRemoved
        Dim journal As JournalItem = e.Item.DataRow
        If Not Me._PluginData Is Nothing Then
            Me._PluginData.Delete(journal)
        Else
            RaiseEvent ItemDeleted(journal)
        End If
        SetButtons()
    End Sub

    ''' <summary>
    ''' Deletes the selected entries and removes them from _Jitems by UID, inside SuspendLayout
    ''' and ResumeLayout, then refetches.
    ''' </summary>
    Private Sub btnDelete_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnDelete.ItemClick

        ' UIDs are collected first so that the selection is not read while _Jitems and the time
        ' line change below.
        Dim itemCol As New ArrayList
        Dim item As Janus.Windows.TimeLine.TimeLineItem
        For Each item In Me.timeLine1.SelectedItems
            itemCol.Add(DirectCast(item.DataRow, JournalItem).UID)
        Next
        Me.timeLine1.SuspendLayout()
        Dim i As Integer
        Dim f As Integer
        For i = 0 To itemCol.Count - 1

            ' The backward loop lets RemoveAt run without shifting the entries still to be
            ' checked; Exit For stops after the first match, so each UID removes at most one
            ' entry.
            For f = Me._Jitems.Count - 1 To 0 Step -1
                If Me._Jitems(f).UID = itemCol(i) Then
                    ' Refetch raises no ItemRemoved, so the entry leaves the data here.
                    If Not Me._PluginData Is Nothing Then
                        Me._PluginData.Delete(Me._Jitems(f))
                    Else
                        RaiseEvent ItemDeleted(Me._Jitems(f))
                    End If
                    Me._Jitems.RemoveAt(f)
                    Exit For
                End If
            Next
        Next
        Me.timeLine1.Refetch()
        Me.timeLine1.ResumeLayout()
        SetButtons()
    End Sub

End Class
