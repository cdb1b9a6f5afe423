' A details panel for a single task, with a notes tab that edits the task's Notes and an
' attachments tab backed by a document editor. The current task is set by LoadTask or by a
' selection change on the attached TaskTree, and edits from elsewhere come in through
' TaskManager's update event. Those updates refresh the panel only when their UID matches the
' current task. A _Loading flag stops the programmatic text changes from being written back to the
' task. Text typed by the user is copied into the task unless auto-update is False.
Partial Public Class TaskDetails

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Enables double-buffered, user-drawn painting so the tabs redraw without flicker.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint _
                    Or ControlStyles.UserPaint _
                    Or ControlStyles.DoubleBuffer, True)
        Me.UpdateStyles()

        ' The shared manager events are hooked only when the app domain's name, compared
        ' case-insensitively, is not DefaultDomain. Otherwise the panel gets no edit-form updates
        ' or look-and-feel changes.
        If AppDomain.CurrentDomain.FriendlyName.ToUpper <> "DEFAULTDOMAIN" Then
            AddHandler documentEditor1.DocumentCountChanged, AddressOf DocumentCountChangedHandler
            AddHandler TaskManager.TaskUpdatedFromEditForm, AddressOf TaskUpdatedFromEditFormHandler
            AddHandler OptionsManager.LookAndFeelChanged, AddressOf LookAndFeelChangedHandler
        End If

        tabMain.SelectedTabPage = tabNotes
    End Sub

    Private _Task As Task

    Private Sub LookAndFeelChangedHandler(ByVal taskLookAndFeel As QUAVELOR.TaskPilotPlugin.TaskLookAndFeel)
        ' The stored look-and-feel value is cast to the DevExpress style enum, so both must use
        ' the same numbering.
        Me.tabMain.LookAndFeel.SetStyle(CType(taskLookAndFeel.LookandFeel, DevExpress.LookAndFeel.LookAndFeelStyle), taskLookAndFeel.UseWindowsXPTheme, taskLookAndFeel.UseDefaultLookAndFeel, taskLookAndFeel.SkinName)
        Me.tabMain.PaintStyleName = taskLookAndFeel.PaintStyleName
    End Sub

    Public Sub LoadTask(ByVal item As Task, ByVal autoUpdate As TriState)
        ' _Task is set before the update handler runs so that its UID check matches and the notes
        ' become editable.
        Me._Task = item
        Me._autoUpdate = autoUpdate
        Me.documentEditor1.LoadItem(Me._Task)
        Me.documentEditor1.StartLoading()
        TaskUpdatedFromEditFormHandler(item)
    End Sub

    Private Sub DocumentCountChangedHandler(ByVal count As Integer)
        If count = 0 Then
            tabDocuments.Text = "Attachments"
        Else
            ' Counts use group separators, so 1234 documents show "Attachments (1,234)".
            tabDocuments.Text = "Attachments (" & count.ToString("#,##0") & ")"
        End If
    End Sub

    Private _Loading As Boolean
    Private Sub TaskUpdatedFromEditFormHandler(ByVal item As Task)
        ' Setting the notes text below raises TextChanged, and this flag makes that handler ignore
        ' it instead of writing the text back into the task.
        _Loading = True

        If item Is Nothing Then
            memoEdit1.Text = Nothing
        End If


        If item IsNot Nothing Then

            ' An update for a task other than the one shown leaves the attachment caption alone
            ' and, further down, blanks and locks the notes.
            If Not _Task Is Nothing AndAlso _Task.UID.Equals(item.UID) Then
                If item.DocumentCount = 0 Then
                    tabDocuments.Text = "Attachments"
                Else
                    tabDocuments.Text = "Attachments (" & item.DocumentCount.ToString("#,##0") & ")"
                End If
            End If
        Else
            tabDocuments.Text = "Attachments"
        End If

        tabNotes.Text = "Notes"

        If Not item Is Nothing Then
            If Not _Task Is Nothing AndAlso _Task.UID.Equals(item.UID) Then
                memoEdit1.Text = item.Notes
                memoEdit1.Properties.ReadOnly = False
            Else
                memoEdit1.Text = String.Empty
                memoEdit1.Properties.ReadOnly = True
            End If
        Else
            memoEdit1.Text = String.Empty
            memoEdit1.Properties.ReadOnly = True
        End If

        ' The attachment list is reloaded only when its tab is visible and the update concerns the
        ' current task.
        If tabMain.SelectedTabPage Is tabDocuments AndAlso Not Me._Task Is Nothing AndAlso item IsNot Nothing AndAlso Me._Task.UID.Equals(item.UID) Then
            Me.documentEditor1.LoadItem(item)
            Me.documentEditor1.StartLoading()
        End If

        _Loading = False
    End Sub

    Private Sub SelectedTaskChanged(ByVal item As Task, ByVal node As DevExpress.XtraTreeList.Nodes.TreeListNode)
        _Loading = True

        Me.documentEditor1.LoadItem(item)
        Me.documentEditor1.StartLoading()


        tabNotes.Text = "Notes"

        If Not item Is Nothing Then
            ' A tree selection replaces the current task outright, and a null selection leaves the
            ' notes empty and read-only.
            _Task = item
            memoEdit1.Text = item.Notes
            memoEdit1.Properties.ReadOnly = False
        Else
            _Task = Nothing
            memoEdit1.Text = String.Empty
            memoEdit1.Properties.ReadOnly = True
        End If


        If tabMain.SelectedTabPage Is tabDocuments Then

            Me.documentEditor1.LoadItem(item)
        End If

        _Loading = False
    End Sub

    Private _Tree As TaskTreeList
    <System.ComponentModel.DefaultValueAttribute(GetType(TaskTreeList), "Nothing")> _
    Public Property TaskTree() As TaskTreeList
        Get
            Return _Tree

        End Get
        Set(ByVal Value As TaskTreeList)

            _Tree = Value

            If Not _Tree Is Nothing Then
                ' Removing before adding means that setting the same tree twice still subscribes
                ' only once.
                RemoveHandler _Tree.SelectedTaskChanged, AddressOf SelectedTaskChanged
                AddHandler _Tree.SelectedTaskChanged, AddressOf SelectedTaskChanged
            End If
        End Set
    End Property

    Public Sub SaveNotes()
        ' Requires a current task, because _Task is used without a null check.
        _Task.Notes = memoEdit1.Text
    End Sub

    Public Sub SaveDocuments()
        Me.documentEditor1.Saved()
    End Sub

    Private _autoUpdate As TriState = TriState.UseDefault
    Private Sub memoEdit1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles memoEdit1.TextChanged
        If _Loading Then Exit Sub
        If _Task Is Nothing Then Exit Sub
        ' Only an explicit False turns off live saving, so both True and UseDefault copy each edit
        ' straight into the task's Notes.
        If _autoUpdate = TriState.False Then
            Exit Sub

        End If

        _Task.Notes = memoEdit1.Text
    End Sub

    Private Sub TaskDetails_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LookAndFeelChangedHandler(OptionsManager.CurrentLookAndFeel)
    End Sub

    Private Sub TaskDetails_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        ' Detaches from the shared manager events so they stop calling into a disposed control.
        RemoveHandler TaskManager.TaskUpdatedFromEditForm, AddressOf TaskUpdatedFromEditFormHandler
        RemoveHandler OptionsManager.LookAndFeelChanged, AddressOf LookAndFeelChangedHandler
    End Sub

End Class
