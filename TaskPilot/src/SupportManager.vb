''' <summary>
''' Opens the customer feedback form (Help > Customer Feedback), which sends the message to the
''' support web service and keeps a copy of each one in the program's own feedback store.
''' </summary>
Public Class SupportManager

#Region " Constructors "
    Public Sub New()
    End Sub
#End Region

#Region " Public Methods "
    ''' <summary>
    ''' Shows CustomerSupport modally over owner and disposes it when the user is done.
    ''' </summary>
    Public Sub CustomerFeedback(ByVal owner As Form)
        Dim frm As New CustomerSupport
        frm.ShowDialog(owner)
        frm.Close()
        frm.Dispose()
    End Sub
#End Region

End Class
