Imports System.Security.Cryptography
Imports System.Web.Mail
Imports NodeLib

''' <summary>
''' Handles registration and validation
''' </summary>
Public Class RegistrationManager

    Private Shared _UserName As String

    ''' <summary>
    ''' Displays the Registration Form
    ''' </summary>
    Public Shared Sub ShowRegForm()
        Dim RegForm As New RegForm
        RegForm.ShowDialog()

    End Sub

    Public Shared Property RegisteredUserName() As String
        Get
            Return _UserName
        End Get
        Set(ByVal Value As String)
            _UserName = Value
        End Set
    End Property

End Class
