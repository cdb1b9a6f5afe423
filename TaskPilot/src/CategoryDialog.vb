Imports DevExpress.XtraBars
Public Class CategoryDialog
    Inherits BaseForm
#Region " Designer Code "
    Public Sub New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()


    End Sub
#End Region

    ''' <summary>
    ''' Holds the caller's value until OK. The option handlers never change it, so after Cancel
    ''' SortOrder still reports the order passed to LoadCategories.
    ''' </summary>
    Private _SortOrder As eCategoryListSortType
    Private _Changed As Boolean
    Private _Cats As CategoryCollection
    Private _Label As String
    Private _Loading As Boolean

    Public Sub LoadCategories(ByRef cats As CategoryCollection, ByVal newSortOrder As eCategoryListSortType)
        ' Keeps the optAlpha/optUser CheckedChanged handlers from re-sorting the panel and setting
        ' _Changed while LoadControls sets the initial option.
        _Loading = True
        _SortOrder = newSortOrder
        _Cats = cats
        ' An unlisted CatType keeps the designer caption "Categories" and leaves _Label Nothing.
        Select Case cats.CatType
            Case eCategoryType.Status
                borderControl1.Text = "Statuses"
                _Label = "Status"
            Case eCategoryType.Category
                borderControl1.Text = "Categories"
                _Label = "Category"
            Case eCategoryType.Owner
                borderControl1.Text = "Owners"
                _Label = "Owner"
        End Select

        LoadControls()
        _Loading = False
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub
    Private Sub BarButtonItem1_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Me.Hide()
        System.Windows.Forms.Application.DoEvents()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub LoadControls()
        If _SortOrder = eCategoryListSortType.Alpha Then
            optAlpha.Checked = True
        Else
            optUser.Checked = True
        End If

        Dim sortedCats As ArrayList = _Cats.GetSortedList
        Dim catCount As Integer
        Dim cc As CatControl
        Dim cat As Category
        For Each cat In sortedCats
            cc = New CatControl()
            cc.LoadCategory(cat)
            pnlContainer.Controls.Add(cc)

            'dock it so it resizes and moves automatically when the form is resized
            cc.Dock = DockStyle.Top
            ' Each BringToFront moves this control to index 0, which docks below all earlier ones.
            ' So the list shows top-down in GetSortedList order.
            cc.BringToFront()
            ' Seeds TempPosition from the stored Position so the user-order sort has a value for
            ' every loaded item.
            cc.Category.TempPosition = cc.Category.Position
            cc.TabIndex = catCount + 2
            catCount += 1
            If _SortOrder = eCategoryListSortType.Alpha Then
                cc.HideUpDownButtons()
            Else
                cc.ShowUpDownButtons()
            End If

            AddHandler cc.DeleteMe, AddressOf removeCategory
            AddHandler cc.MoveDown, AddressOf MoveDown
            AddHandler cc.MoveUp, AddressOf MoveUp
            AddHandler cc.Changed, AddressOf ItemChanged
        Next

        'set the buttons to be last in the taborder and set focus to the first one
        If pnlContainer.Controls.Count > 0 Then
            ' Items take tab indexes 2 to catCount+1 and the buttons follow them. With 3 items,
            ' the items take 2-4, OK 6 and Cancel 7.
            cmdOK.TabIndex = catCount + 3
            cmdClose.TabIndex = catCount + 4

            'set focus to the first item in the list
            Dim ctrls As New ArrayList
            ctrls.AddRange(pnlContainer.Controls)
            ctrls.Sort(New CatControlComparerPosition)
            pnlContainer.ScrollControlIntoView(ctrls(0))
            CType(ctrls(0), CatControl).SetFocus()
        End If
    End Sub

    Private Sub NewCategory()
        Try
            Dim posit As Integer = 1
            Dim newCat As New Category
            newCat.CatType = _Cats.CatType
            _Cats.Add(newCat)
            newCat.IsNew = True
            newCat.Title = txtAdd.Text.Trim
            Dim newTitle As String = newCat.Title

            'add it displaying it
            Dim cc As New CatControl
            cc.LoadCategory(newCat)
            pnlContainer.Controls.Add(cc)
            cc.Dock = DockStyle.Top
            ' The new item docks at the bottom of the list. In alphabetical mode it stays there
            ' until an order option is chosen again.
            cc.BringToFront()
            pnlContainer.ScrollControlIntoView(cc)

            If optAlpha.Checked Then
                cc.HideUpDownButtons()
            Else
                cc.ShowUpDownButtons()
            End If

            AddHandler cc.DeleteMe, AddressOf removeCategory
            AddHandler cc.MoveDown, AddressOf MoveDown
            AddHandler cc.MoveUp, AddressOf MoveUp
            AddHandler cc.Changed, AddressOf ItemChanged

            txtAdd.Text = Nothing
            txtAdd.Focus()

            'set the tab order of the buttons
            If pnlContainer.Controls.Count <> 0 Then
                Dim ctrls As New ArrayList
                Dim i As Integer
                Dim total As Integer
                ctrls.AddRange(pnlContainer.Controls)
                ctrls.Sort(New CatControlComparerPosition)
                Dim ct As Integer
                For ct = 0 To ctrls.Count - 1
                    CType(ctrls(ct), CatControl).TabIndex = ct + 2
                    total = ct
                Next
                'now track the previous last tabindex;
                total += 1
                ' With 3 items, ct ends at 2 and total becomes 3, so the items take 2-4, OK 5 and
                ' Cancel 6.
                cmdOK.TabIndex = total + 2
                cmdClose.TabIndex = total + 3
            End If

            _Changed = True

        Catch ex As Exception
        End Try
    End Sub

    Private Sub ItemChanged(ByVal catCtrl As CatControl)
        _Changed = True
    End Sub

    Private Sub MoveUp(ByVal catCtrl As CatControl)
        Dim ctrls As New ArrayList
        ctrls.AddRange(pnlContainer.Controls)
        ctrls.Sort(New CatControlComparerPosition)
        If ctrls(0) Is catCtrl Then Exit Sub

        'this is moving to the BACK of the controls collection meaning the higher the index, the higher up the control is physically on the window
        Me.pnlContainer.SuspendLayout()
        Dim index As Integer = ctrls.IndexOf(catCtrl)

        ' Z-order drives the Top docking. SendToBack puts a control at the highest index, which
        ' docks at the top. Sending the predecessor back, then the moved control, then everything
        ' above it swaps just that pair. With A,B,C,D and C moved, the list reads A,C,B,D from the
        ' top.
        CType(ctrls(index - 1), CatControl).SendToBack()
        CType(ctrls(index), CatControl).SendToBack()

        Dim i As Integer
        For i = index - 2 To 0 Step -1
            CType(ctrls(i), CatControl).SendToBack()
        Next

        'reset the autoscroll so it scrolls up to the top item
        'versions 1.1.3 and below did NOT do this so scrolling down to see the first item is not the same in versions after 1.1.3 because you now only have to move up one step instead of scrolling through everything
        Me.pnlContainer.AutoScroll = False
        Me.pnlContainer.AutoScroll = True
        Me.pnlContainer.ResumeLayout()

        'now reset the tabindex of the controls
        Dim totalCatControls As Integer
        If pnlContainer.Controls.Count <> 0 Then
            Dim ctrls2 As New ArrayList
            ctrls2.AddRange(pnlContainer.Controls)
            ctrls2.Sort(New CatControlComparerPosition)
            Dim ct As Integer
            For ct = 0 To ctrls2.Count - 1
                CType(ctrls2(ct), CatControl).TabIndex = ct + 2
                totalCatControls = ct
            Next
            'now track the previous last tabindex;
            totalCatControls += 1
            cmdOK.TabIndex = totalCatControls + 2
            cmdClose.TabIndex = totalCatControls + 3
        End If

        'in case they are scrolled down and the move control is moving up and out of the visible area
        'to ensure that the moved control is visible and correct the scroll, force it into view here
        pnlContainer.ScrollControlIntoView(catCtrl)

        _Changed = True

    End Sub

    Private Sub MoveDown(ByVal catCtrl As CatControl)
        Dim ctrls As New ArrayList
        ctrls.AddRange(pnlContainer.Controls)
        ctrls.Sort(New CatControlComparerPosition)
        If ctrls(ctrls.Count - 1) Is catCtrl Then Exit Sub

        'this is moving to the BACK of the controls collection meaning the higher the index, the higher up the control is physically on the window
        Me.pnlContainer.SuspendLayout()
        Dim index As Integer = ctrls.IndexOf(catCtrl)
        ' BringToFront puts a control at index 0, which docks lowest. Bringing the successor
        ' forward, then the moved control, then everything after it swaps just that pair. With
        ' A,B,C,D and B moved, the list reads A,C,B,D from the top.
        CType(ctrls(index + 1), CatControl).BringToFront()
        CType(ctrls(index), CatControl).BringToFront()

        Dim i As Integer
        For i = index + 2 To ctrls.Count - 1
            CType(ctrls(i), CatControl).BringToFront()
        Next

        'reset the autoscroll so it scrolls up to the top item
        'versions 1.1.3 and below did NOT do this so scrolling down to see the first item is not the same in versions after 1.1.3 because you now only have to move up one step instead of scrolling through everything
        Me.pnlContainer.AutoScroll = False
        Me.pnlContainer.AutoScroll = True
        Me.pnlContainer.ResumeLayout()

        'now reset the tabindex of the controls
        If pnlContainer.Controls.Count <> 0 Then
            Dim ctrls2 As New ArrayList
            ctrls2.AddRange(pnlContainer.Controls)
            ctrls2.Sort(New CatControlComparerPosition)
            Dim ct As Integer
            Dim total As Integer
            For ct = 0 To ctrls2.Count - 1
                CType(ctrls2(ct), CatControl).TabIndex = ct + 2
                total = ct
            Next
            'now track the previous last tabindex;
            total += 1
            cmdOK.TabIndex = total + 2
            cmdClose.TabIndex = total + 3
        End If

        'in case they are scrolled down and the move control is moving up and out of the visible area
        'to ensure that the moved control is visible and correct the scroll, force it into view here
        pnlContainer.ScrollControlIntoView(catCtrl)

        _Changed = True
    End Sub

    Private Sub removeCategory(ByVal catCtrl As CatControl)
        ' The category stays in _Cats, only flagged Deleted. Just its control leaves the panel, so
        ' the focus and tab order below see the remaining items only.
        catCtrl.Category.Deleted = True
        pnlContainer.Controls.Remove(catCtrl)

        If pnlContainer.Controls.Count > 0 Then
            Dim ctrls As New ArrayList
            ctrls.AddRange(pnlContainer.Controls)
            ctrls.Sort(New CatControlComparerPosition)
            pnlContainer.ScrollControlIntoView(ctrls(0))

            'set focus to the first item in the list
            CType(ctrls(0), CatControl).SetFocus()
        End If

        'set the tab order of the buttons
        If pnlContainer.Controls.Count <> 0 Then
            Dim ctrls As New ArrayList
            Dim i As Integer
            Dim total As Integer
            ctrls.AddRange(pnlContainer.Controls)
            ctrls.Sort(New CatControlComparerPosition)
            Dim ct As Integer
            For ct = 0 To ctrls.Count - 1
                CType(ctrls(ct), CatControl).TabIndex = ct + 2
                total = ct
            Next
            'now track the previous last tabindex;
            total += 1
            cmdOK.TabIndex = total + 2
            cmdClose.TabIndex = total + 3
        End If

        _Changed = True
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' ControlBox is False, so this header button is the title-bar close. Escape reaches cmdClose
    ''' through CancelButton and closes without this prompt.
    ''' </summary>
    Private Sub borderControl1_CloseButtonClicked() Handles borderControl1.CloseButtonClicked
        If _Changed = False Then
            cmdClose.PerformClick()
            Exit Sub
        End If

        Dim msgstring As String = "List items have not been saved. Do you want to save your changes?"
        Dim answer As DialogResult = MessageBox.Show(msgstring, "Save Changes", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
        Select Case answer
            Case Windows.Forms.DialogResult.Yes
                cmdOK.PerformClick()
            Case Windows.Forms.DialogResult.No
                cmdClose.PerformClick()
            ' Cancelling the prompt keeps the dialog open with the edits intact.
            Case Else
                Exit Sub
        End Select
    End Sub

    Private Sub cmdOK_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' In user mode the on-screen order is written to TempPosition as 0 to n-1, and every
        ' category is marked Changed, even ones that did not move. In alphabetical mode
        ' TempPosition keeps what optAlpha_CheckedChanged stored.
        If optUser.Checked Then
            Dim ctrls As New ArrayList
            Dim i As Integer
            ctrls.AddRange(pnlContainer.Controls)
            ctrls.Sort(New CatControlComparerPosition)
            For i = 0 To ctrls.Count - 1
                Dim oC As Category = CType(ctrls(i), CatControl).Category
                oC.TempPosition = i
                oC.Changed = True
            Next
            _SortOrder = eCategoryListSortType.User
        Else
            _SortOrder = eCategoryListSortType.Alpha
        End If
        ' Callers see OK here; cmdClose carries Cancel from the designer.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Public ReadOnly Property SortOrder() As eCategoryListSortType
        Get
            Return _SortOrder
        End Get
    End Property

    Private Sub optUser_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optUser.CheckedChanged
        If _Loading Then Exit Sub
        ' CheckedChanged fires on both radio options when the choice flips. Only the newly checked
        ' one does the work.
        If optUser.Checked = False Then Exit Sub

        Dim catCtrl As CatControl
        For Each catCtrl In pnlContainer.Controls
            catCtrl.ShowUpDownButtons()
        Next

        Dim ctrls As ArrayList = New ArrayList
        ctrls.AddRange(pnlContainer.Controls)
        ctrls.Sort(New CatControlComparerTempSortPosition)

        Dim tabIndexCount As Integer
        Dim i As Integer
        For i = 0 To ctrls.Count - 1
            ' Bringing the controls forward in sorted order leaves ctrls(0) at the top of the
            ' docked list.
            CType(ctrls(i), CatControl).BringToFront()
            CType(ctrls(i), CatControl).TabIndex = i + 2
            tabIndexCount = i
        Next

        'set the tab order of the buttons
        If pnlContainer.Controls.Count > 0 Then
            cmdOK.TabIndex = tabIndexCount + 3
            cmdClose.TabIndex = tabIndexCount + 4

            'set focus to the first item in the list
            pnlContainer.ScrollControlIntoView(ctrls(0))
            CType(ctrls(0), CatControl).SetFocus()
        End If
        _Changed = True

    End Sub

    Private Sub optAlpha_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optAlpha.CheckedChanged
        If _Loading Then Exit Sub
        If optAlpha.Checked = False Then Exit Sub

        'set the temp index to the current index setting
        Dim ctrlsPre As New ArrayList
        ctrlsPre.AddRange(pnlContainer.Controls)
        ctrlsPre.Sort(New CatControlComparerPosition)
        Dim i As Integer
        For i = 0 To ctrlsPre.Count - 1
            Dim oC As Category = CType(ctrlsPre(i), CatControl).Category
            oC.TempPosition = i
            oC.Changed = True
        Next

        Dim catCtrl As CatControl
        For Each catCtrl In pnlContainer.Controls
            catCtrl.HideUpDownButtons()
        Next

        Dim ctrls As New ArrayList
        ctrls.AddRange(pnlContainer.Controls)
        ctrls.Sort(New CatControlComparerAlpha)
        Dim total As Integer
        For i = 0 To ctrls.Count - 1
            CType(ctrls(i), CatControl).BringToFront()
            CType(ctrls(i), CatControl).TabIndex = i + 2
            total = i
        Next

        'set the tab order of the buttons
        If pnlContainer.Controls.Count > 0 Then
            cmdOK.TabIndex = total + 3
            cmdClose.TabIndex = total + 4

            'set focus to the first item in the list
            pnlContainer.ScrollControlIntoView(ctrls(0))
            CType(ctrls(0), CatControl).SetFocus()

        End If
        _Changed = True
    End Sub

    Private Sub txtAdd_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAdd.KeyPress
        ' The placeholder literal, leading space included, must match the designer's EditValue and
        ' the checks in the Enter, Leave and TextChanged handlers.
        If txtAdd.Text = " Click here to add a new item" Then Exit Sub
        ' Enter adds the trimmed text, and Handled keeps the key from reaching the editor. Blank
        ' entries are ignored.
        If e.KeyChar = Chr(13) Then
            ' add a new category here
            If txtAdd.Text.Trim.Length > 0 Then
                e.Handled = True
                NewCategory()
                txtAdd.Text = Nothing
            End If
        End If
    End Sub

    Private Sub txtAdd_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAdd.Enter
        If txtAdd.Text = " Click here to add a new item" Then
            txtAdd.Text = Nothing
        End If
    End Sub

    Private Sub txtAdd_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAdd.Leave
        ' Blank or whitespace-only input gets the placeholder back when focus leaves.
        If txtAdd.Text = Nothing OrElse txtAdd.Text.Trim.Length = 0 Then
            txtAdd.Text = " Click here to add a new item"
        End If
    End Sub

    Private Sub txtAdd_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAdd.TextChanged
        If txtAdd.Text = " Click here to add a new item" Then
            txtAdd.ForeColor = Color.DimGray
        Else
            txtAdd.ForeColor = SystemColors.WindowText
        End If

    End Sub

    Private Sub CategoryDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Starts dim because the box opens showing the placeholder.
        txtAdd.ForeColor = Color.DimGray
    End Sub
End Class
