' Lists every stored FeedbackItem from AppDB4 in a grid. From there the user can either purge all
' of them after a confirmation, or pick one and close the form with OK so the caller can read it
' through the FeedbackItem property. GetItems reloads the grid and resets the buttons after
' loading and after each purge.
Imports DevExpress.XtraGrid.Views.Base

Public Class FeedbackItems
    Inherits BaseForm

#Region "Private Members"
    Private _FeedbackItem As FeedbackItem
    ''' <summary>
    ''' Holds the list from the last load; the purge loop deletes exactly these items, so it is
    ''' reloaded after every change.
    ''' </summary>
    Private values As ArrayList
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "Private Methods"
    Private Sub borderControl1_CloseButtonClicked() Handles borderControl1.CloseButtonClicked
        Me.Close()
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub FeedbackItems_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GetItems()
    End Sub

    Private Sub GetItems()
        values = AppDB4.Instance.GetItems(GetType(FeedbackItem))
        Me.GridControl1.DataSource = values

        gridView1.BestFitColumns()
        SetButtons()
    End Sub

    Private Sub SetButtons()
        ' Purge and Edit both act on existing rows, so they are off whenever the grid is empty.
        Me.cmdPurge.Enabled = gridView1.RowCount <> 0
        Me.cmdEdit.Enabled = gridView1.RowCount <> 0
    End Sub

    Private Sub cmdPurge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPurge.Click
        Dim rslt As DialogResult = MyBase.ShowMessageDialog("Purge/Remove all Feedback items?", "Confirm Purge", _
            System.Windows.Forms.MessageBoxIcon.Question, MessageBoxButtons.OKCancel, False, False, False, Nothing, False)
        If rslt <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If

        ' Deletes only the items from the last load, not items stored after it; GetItems then
        ' reloads the grid and resets the buttons.
        For Each item As FeedbackItem In values
            AppDB4.Instance.Delete(item)
        Next
        GetItems()
    End Sub
#End Region

    Private Sub gridView1_CustomDrawEmptyForeground(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.CustomDrawEventArgs) Handles gridView1.CustomDrawEmptyForeground
        Using boldFont As New Font(Me.gridView1.Appearance.Row.Font, FontStyle.Bold)
            e.Graphics.DrawString("There are no Feedback Items.", boldFont, Brushes.Black, 100, 100)
        End Using
    End Sub

    ''' <summary>
    ''' Returns Nothing until Edit sets it from the focused row.
    ''' </summary>
    Public ReadOnly Property FeedbackItem() As TaskPilot.FeedbackItem
        Get
            Return _FeedbackItem
        End Get
    End Property

    Private Sub cmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEdit.Click
        ' The focused row's object becomes the form's result, and the OK dialog result tells the
        ' caller a row was chosen rather than the form being closed.
        _FeedbackItem = CType(Me.gridView1.GetRow(Me.gridView1.FocusedRowHandle), FeedbackItem)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
