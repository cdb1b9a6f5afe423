Imports Outlook = Microsoft.Office.Interop.Outlook
Imports dxprg = DevExpress.XtraEditors.Repository
Imports DevExpress.Utils
Imports DevExpress.Data
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports System.ComponentModel

Partial Public Class TaskEditor
    Inherits TaskPilot.BaseForm

    ''' <summary>
    ''' These two flags stop the completion-date and percent handlers from re-entering each other,
    ''' since each one sets the other control.
    ''' </summary>
    Private _CompletedDateChanging As Boolean
    Private _PercentChanging As Boolean
    ''' <summary>
    ''' While set, the change handlers return early, so values being loaded into the form are not
    ''' synced and the reminder popup is not opened.
    ''' </summary>
    Private _Loading As Boolean

    Friend WithEvents dtCompleted As DevExpress.XtraEditors.DateEdit
    Friend WithEvents popupReminder As DevExpress.XtraEditors.PopupContainerEdit

    ''' <summary>
    ''' The combo shows ToString's text; TimeSpan holds the span the item stands for.
    ''' </summary>
    Private Class ReminderComboItem

        Private _TS As TimeSpan
        Private _DisplayText As String

        Public Sub New(ByVal ts As TimeSpan, ByVal DisplayText As String)
            _TS = ts
            _DisplayText = DisplayText
        End Sub

        Public ReadOnly Property TimeSpan() As TimeSpan
            Get
                Return _TS
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return _DisplayText
        End Function
    End Class

    Private Sub dtStart_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles dtStart.ButtonClick

        Select Case e.Button.Tag
            Case "now"
                Me.dtStart.EditValue = Date.Now
            Case "clear"
                ' Date.MinValue marks "no date"; the completion-date handler treats it the same
                ' way.
                Me.dtStart.EditValue = Date.MinValue
        End Select
    End Sub

    Private Sub cboStatus_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles cboStatus.ButtonClick
        If e.Button.Tag Is Nothing Then Return
        Select Case e.Button.Tag
            Case "clear"
                ' Index -1 leaves the combo with no selection.
                Me.cboStatus.SelectedIndex = -1
            Case "custom"
                CategoryManager.EditCategories(DBSettings.GetCats(eCategoryType.Status), Me)
        End Select
    End Sub

    Private Sub cboOwner_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles cboOwner.ButtonClick
        If e.Button.Tag Is Nothing Then Return
        Select Case e.Button.Tag
            Case "clear"
                Me.cboOwner.SelectedIndex = -1
            Case "custom"
                CategoryManager.EditCategories(DBSettings.GetCats(eCategoryType.Owner), Me)
        End Select
    End Sub

    ''' <summary>
    ''' The item valued -1 opens the category editor and is never kept as the value, because the
    ''' change is cancelled; -999 is stored as no value.
    ''' </summary>
    Private Sub cboOwner_EditValueChanging(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles cboOwner.EditValueChanging
        If TypeOf e.NewValue Is Integer Then
            Select Case CInt(e.NewValue)
                Case -1
                    Application.DoEvents()
                    e.Cancel = True
                    CategoryManager.EditCategories(DBSettings.GetCats(eCategoryType.Owner), Me)
                Case -999
                    e.NewValue = Nothing
            End Select
        End If
    End Sub

    Private Sub cboStatus_EditValueChanging(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles cboStatus.EditValueChanging
        If TypeOf e.NewValue Is Integer Then
            Select Case CInt(e.NewValue)
                Case -1
                    Application.DoEvents()
                    e.Cancel = True
                    CategoryManager.EditCategories(DBSettings.GetCats(eCategoryType.Status), Me)
                Case -999
                    e.NewValue = Nothing
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Having no date, an empty string or Date.MinValue gives 0%. Any other date gives 100%.
    ''' </summary>
    Private Sub dtCompleted_EditValueChanging(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ChangingEventArgs)
        If _Loading Then Return
        If _PercentChanging Then Return
        _CompletedDateChanging = True
        If e.NewValue Is Nothing Then
            spinPercent.Value = 0
        ElseIf TypeOf e.NewValue Is String Then
            spinPercent.Value = 0
        ElseIf TypeOf e.NewValue Is Date Then
            If CType(e.NewValue, Date) = Date.MinValue Then
                spinPercent.Value = 0
            Else
                spinPercent.Value = 100
            End If
        End If
        _CompletedDateChanging = False
    End Sub

    ''' <summary>
    ''' Only exactly 100 stamps the completion date with the current time. Any other percent clears
    ''' it, so 99 leaves no date.
    ''' </summary>
    Private Sub spinPercent_EditValueChanging(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles spinPercent.EditValueChanging
        If _Loading Then Return
        If _CompletedDateChanging Then Return
        If e.NewValue Is Nothing Then Return
        Try
            If TypeOf e.NewValue Is String Then
                ' An empty string is ignored, so clearing the spin box leaves the date unchanged.
                If e.NewValue = "" Then Return
            ElseIf TypeOf e.NewValue Is Double Then
            End If
            _PercentChanging = True
            If e.NewValue = 100 Then
                Me.dtCompleted.DateTime = Date.Now
            Else
                Me.dtCompleted.DateTime = CType(Nothing, Date)
                Me.dtCompleted.EditValue = Nothing
            End If
            _PercentChanging = False
        Catch ex As System.InvalidCastException
        Catch ex As Exception
        Finally
            ' Resetting here keeps the flag from staying set after a failed cast.
            _PercentChanging = False
        End Try
    End Sub

    Private Sub chkReminder_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkReminder.CheckedChanged
        If Me._Loading Then Return
        ' The reminder popup is usable only while the box is checked, and it opens as soon as the
        ' box is checked.
        Me.popupReminder.Enabled = Me.chkReminder.Checked
        If Me.popupReminder.Enabled Then
            Me.popupReminder.ShowPopup()
        End If
    End Sub

    Private Sub cmdRecurrence_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRecurrence.Click
        SetRecurrence()
    End Sub

#Region " Saving "

    Public Delegate Sub SaveTaskEventHandler(ByVal item As Task)


#End Region

End Class
