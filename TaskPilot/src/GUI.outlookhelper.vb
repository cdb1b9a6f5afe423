' Orders Outlook mail items by subject for IComparer-based sorting; Option Strict Off lets the
' untyped arguments be assigned directly to MailItem variables.
Option Strict Off
Option Explicit On
Imports Microsoft.Office.Interop
Imports TPHelper

Public Class OutlookMailItemIComparer
    Implements IComparer

    Public Overloads Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        Dim Xr As Outlook.MailItem = x
        Dim Yr As Outlook.MailItem = y
        ' Nothing sorts before any mail item, and two Nothings compare equal.
        If Xr Is Nothing And Yr Is Nothing Then
            Return 0
        ElseIf Xr Is Nothing And Not Yr Is Nothing Then
            Return -1
        ElseIf Not Xr Is Nothing And Yr Is Nothing Then
            Return 1
        Else
            ' String.CompareTo compares subjects using current-culture rules.
            Return Xr.Subject.CompareTo(Yr.Subject)
        End If
    End Function

End Class
