''' <summary>
''' Makes or edits a saved search (a SearchFolder of the system tree): its name, whether a task
''' must meet all conditions (AND) or any one (OR), and the conditions, one SearchItem row each,
''' stacked in a panel the way CategoryDialog stacks CatControl rows. OK stores the folder and
''' raises FolderAdded for a new search or FolderUpdated for an edited one.
''' </summary>
Public Class SearchDialog

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        ' A new search asks for all conditions until the user chooses otherwise.
        Me.radioSearchType.SelectedIndex = 0
    End Sub

#Region " Events "
    Public Event FolderAdded(ByVal folder As SearchFolder)
    Public Event FolderUpdated(ByVal folder As SearchFolder)
#End Region

#Region " Members "
    ''' <summary>
    ''' The search being edited; Nothing while a new one is made.
    ''' </summary>
    Private _Folder As SearchFolder
    ''' <summary>
    ''' Conditions waiting for their row to load. A SearchItem fills its field list in its Load
    ''' event, and LoadParam needs that list, so a row is given its condition only once loaded.
    ''' </summary>
    Private _PendingParams As New Hashtable
#End Region

#Region " Methods "
    ''' <summary>
    ''' Opens an existing search for editing: its name, its AND/OR choice and one row per
    ''' condition.
    ''' </summary>
    Public Sub LoadSearchFolder(ByVal folder As SearchFolder)
        _Folder = folder
        borderControl1.Text = "Edit Search"
        txtName.Text = folder.Name
        If folder.SearchType = eSearchByType.AND Then
            radioSearchType.SelectedIndex = 0
        Else
            radioSearchType.SelectedIndex = 1
        End If

        ClearRows()
        If folder.Params IsNot Nothing Then
            For Each p As SearchParam In folder.Params
                AddRow(p)
            Next
        End If
    End Sub

    Private Sub ClearRows()
        For Each row As SearchItem In New ArrayList(pnlContainer.Controls)
            RemoveHandler row.DeleteMe, AddressOf RemoveRow
            RemoveHandler row.Load, AddressOf RowLoaded
            pnlContainer.Controls.Remove(row)
            row.Dispose()
        Next
        _PendingParams.Clear()
    End Sub

    ''' <summary>
    ''' Adds a condition row under the others; with a condition it shows it, without one it starts
    ''' on the row's defaults (Subject contains ...).
    ''' </summary>
    Private Function AddRow(ByVal param As SearchParam) As SearchItem
        Dim row As New SearchItem
        row.Dock = DockStyle.Top
        If param IsNot Nothing Then
            _PendingParams(row) = param
            AddHandler row.Load, AddressOf RowLoaded
        End If
        AddHandler row.DeleteMe, AddressOf RemoveRow
        pnlContainer.Controls.Add(row)
        ' Each BringToFront docks the row below the earlier ones, so rows read in the order added.
        row.BringToFront()
        ' A row added while the dialog is shown is created, and so loaded, at once.
        If param IsNot Nothing AndAlso _PendingParams.ContainsKey(row) AndAlso row.Created Then RowLoaded(row, EventArgs.Empty)
        pnlContainer.ScrollControlIntoView(row)
        SetTabOrder()
        Return row
    End Function

    ''' <summary>
    ''' Runs after the row's own Load handler (added when the row was built), so its field list is
    ''' filled before the condition is shown.
    ''' </summary>
    Private Sub RowLoaded(ByVal sender As Object, ByVal e As EventArgs)
        Dim row As SearchItem = CType(sender, SearchItem)
        RemoveHandler row.Load, AddressOf RowLoaded
        If Not _PendingParams.ContainsKey(row) Then Exit Sub
        Dim param As SearchParam = CType(_PendingParams(row), SearchParam)
        _PendingParams.Remove(row)
        row.LoadParam(param)
    End Sub

    Private Sub RemoveRow(ByVal row As SearchItem)
        RemoveHandler row.DeleteMe, AddressOf RemoveRow
        RemoveHandler row.Load, AddressOf RowLoaded
        _PendingParams.Remove(row)
        pnlContainer.Controls.Remove(row)
        row.Dispose()
        SetTabOrder()
    End Sub

    ''' <summary>
    ''' The rows in the order they show, top first.
    ''' </summary>
    Private Function Rows() As ArrayList
        Dim list As New ArrayList
        ' Docked Top, the last control of the collection sits highest.
        For i As Integer = pnlContainer.Controls.Count - 1 To 0 Step -1
            list.Add(pnlContainer.Controls(i))
        Next
        Return list
    End Function

    ''' <summary>
    ''' Tab goes name, match choice, the rows top to bottom, then the buttons.
    ''' </summary>
    Private Sub SetTabOrder()
        Dim i As Integer
        For Each row As SearchItem In Rows()
            row.TabIndex = i
            i += 1
        Next
    End Sub
#End Region

#Region " Event Handlers "
    ''' <summary>
    ''' A new search starts with one empty condition.
    ''' </summary>
    Private Sub SearchDialog_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        If _Folder Is Nothing AndAlso pnlContainer.Controls.Count = 0 Then AddRow(Nothing)
        txtName.Focus()
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        AddRow(Nothing)
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        If txtName.Text.Trim.Length = 0 Then
            ShowMessageDialog("Please enter a name for the search.", "Missing Information", MessageBoxIcon.Information, MessageBoxButtons.OK, False, False, False, Nothing, False)
            txtName.Focus()
            Exit Sub
        End If
        If pnlContainer.Controls.Count = 0 Then
            ShowMessageDialog("Please add at least one condition.", "Missing Information", MessageBoxIcon.Information, MessageBoxButtons.OK, False, False, False, Nothing, False)
            cmdAdd.Focus()
            Exit Sub
        End If

        Dim params As New ArrayList
        For Each row As SearchItem In Rows()
            Dim p As SearchParam = row.Param
            ' A category, owner or status condition with nothing picked would match nothing.
            If p.Value Is Nothing OrElse (TypeOf p.Value Is String AndAlso CStr(p.Value).Length = 0) Then
                ShowMessageDialog("Please give every condition a value, or remove it.", "Missing Information", MessageBoxIcon.Information, MessageBoxButtons.OK, False, False, False, Nothing, False)
                row.Focus()
                Exit Sub
            End If
            params.Add(p)
        Next

        Dim isNew As Boolean = _Folder Is Nothing
        If isNew Then _Folder = New SearchFolder
        _Folder.Name = txtName.Text.Trim
        _Folder.Params = params
        If radioSearchType.SelectedIndex = 0 Then
            _Folder.SearchType = eSearchByType.AND
        Else
            _Folder.SearchType = eSearchByType.OR
        End If

        ' Stored with the database's other search folders, which the system tree lists.
        DB4.Instance.Save(_Folder)

        If isNew Then
            RaiseEvent FolderAdded(_Folder)
        Else
            RaiseEvent FolderUpdated(_Folder)
        End If

        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub borderControl1_CloseButtonClicked() Handles borderControl1.CloseButtonClicked
        Me.cmdCancel.PerformClick()
    End Sub
#End Region

End Class
