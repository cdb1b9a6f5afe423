''' <summary>
''' A borderless dialog that lists OutlookItems as check-box rows and reports which ones are
''' checked. The caller assigns OutlookItems before the form loads. Load then builds one
''' OutlookSelectItem row per item inside pnlContainer. SelectedItems later walks those rows to
''' collect the checked items. Select all and unselect set every row, and each row writes the change
''' through to its own item.
''' </summary>
Public Class OutlookTaskSelector

    Private Const WM_NCLBUTTONDOWN As Int32 = &HA1
    Private Const HTCAPTION As Int32 = 2
    Private Sub picPictureBox1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblLabel4.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' Releasing mouse capture and sending a left-button-down on the caption area lets the
            ' user drag the form by this label as if it were a title bar.
            ReleaseCapture()
            SendMessage(Me.FindForm.Handle, WM_NCLBUTTONDOWN, HTCAPTION, 0)
        End If
    End Sub

    Dim _OutlookItems As OutLookItemCollection
    Public Property OutlookItems() As OutLookItemCollection
        Get
            Return _OutlookItems
        End Get
        Set(ByVal Value As OutLookItemCollection)
            _OutlookItems = Value
        End Set
    End Property

    Public ReadOnly Property SelectedItems() As OutLookItemCollection
        Get

            Dim oReturn As New OutLookItemCollection
            Dim item As OutlookSelectItem
            ' Every control in pnlContainer is read as a row. A new collection is built on each
            ' read, and it is empty when nothing is checked.
            For Each item In pnlContainer.Controls
                If item.Selected Then
                    oReturn.Add(item.OutlookItem)
                End If
            Next
            Return oReturn
        End Get
    End Property



    Private Sub OutlookTaskSelector_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Rows are built only here, so items assigned after Load never appear.
        If Not _OutlookItems Is Nothing Then

            Dim oOutlookItem As OutlookSelectItem
            Dim item As OutlookItem
            For Each item In _OutlookItems
                oOutlookItem = New OutlookSelectItem
                oOutlookItem.OutlookItem = item
                pnlContainer.Controls.Add(oOutlookItem)
                oOutlookItem.Dock = DockStyle.Top
                ' Moving each new top-docked row to the front of the z-order places it below the
                ' earlier rows, so the list keeps collection order from top to bottom.
                oOutlookItem.BringToFront()
            Next


        End If
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' On a form shown modally, setting DialogResult closes it and returns OK to the caller.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub borderControl1_CloseButtonClicked() Handles borderControl1.CloseButtonClicked
        Me.Close()
    End Sub

    Private Sub cmdSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectAll.Click
        Dim item As OutlookSelectItem
        For Each item In pnlContainer.Controls
            item.Selected = True
        Next
    End Sub

    Private Sub cmdUnselect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUnselect.Click
        Dim item As OutlookSelectItem
        For Each item In pnlContainer.Controls
            item.Selected = False
        Next
    End Sub
End Class
