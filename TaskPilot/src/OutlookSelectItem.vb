''' <summary>
''' A single row that pairs a check box with a subject label and mirrors one wrapped OutlookItem's
''' Selected flag. Ticking the box, clicking the label or setting Selected each push the checked
''' state into that item, so the item always reflects the row.
''' </summary>
Public Class OutlookSelectItem

    Private Sub OutlookSelectItem_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles Me.Layout
        ' Each layout pass forces the height back to 21 pixels, so rows docked to the top stack at
        ' a fixed height.
        Me.Height = 21
    End Sub
    Public Property Subject() As String
        Get
            Return lblTaskSubject.Text
        End Get
        Set(ByVal Value As String)
            lblTaskSubject.Text = Value
        End Set
    End Property

    Public Property Selected() As Boolean
        Get
            Return checkEdit1.Checked
        End Get
        Set(ByVal Value As Boolean)
            checkEdit1.Checked = Value
            _OutlookItem.Selected = Value
        End Set
    End Property
    Dim _OutlookItem As OutlookItem
    Public Property OutlookItem() As OutlookItem
        Get
            Return _OutlookItem
        End Get
        Set(ByVal Value As OutlookItem)
            ' A Nothing value is ignored, so the previous item and subject text stay in place.
            If Not Value Is Nothing Then
                lblTaskSubject.Text = Value.Subject
                _OutlookItem = Value
            End If
        End Set
    End Property

    Private Sub checkEdit1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles checkEdit1.CheckedChanged
        If Not _OutlookItem Is Nothing Then
            _OutlookItem.Selected = checkEdit1.Checked
        End If
    End Sub

    Private Sub lblTaskSubject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblTaskSubject.Click
        ' Clicking the subject toggles the box, so the whole row acts as the click target.
        checkEdit1.Checked = Not checkEdit1.Checked
        _OutlookItem.Selected = checkEdit1.Checked
    End Sub
End Class
