' Holds one feedback submission: who sent it and their email, its subject and text, whether to
' reply, trial and license details, and when it was sent and its send status.
Option Explicit On 

Imports DevExpress.XtraGrid.Views.Base

Public Class FeedbackItem
    Public Property Email() As String
    Public Property FirstName() As String
    Public Property LastName() As String
    Public Property Feedback() As String
    Public Property ContactMe() As Boolean
    Public Property Subject() As String
    Public Property IsTrial() As Boolean
    Public Property LicenseKey() As String
    Public Property DateSent() As Date
    Public Property SendStatus() As String
End Class
