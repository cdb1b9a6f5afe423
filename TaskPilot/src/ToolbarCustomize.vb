''' <summary>
''' Closing from the border button clicks Cancel, so both exits behave the same.
''' </summary>
Public Class ToolbarCustomize

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub borderControl1_CloseButtonClicked() Handles borderControl1.CloseButtonClicked
        cmdCancel.PerformClick()
    End Sub
End Class
