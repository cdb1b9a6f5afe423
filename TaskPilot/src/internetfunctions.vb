' Checks internet reachability by requesting one fixed web page and reporting whether a response
' came back.
Imports System.Net
Imports System.IO

Public Class InternetFunctions

    Public Shared Function IsConnectionAvailable() As Boolean


        Dim FileRequested As Uri = New Uri("http://www.productsite.example/support/connectiontester.htm")
        Dim Request As WebRequest = WebRequest.Create(FileRequested)
        Dim Response As WebResponse

        Try
            Response = Request.GetResponse()
            Response.Close()
            Request = Nothing
            Return True
        Catch ex As Exception
            If Response IsNot Nothing Then Response.Close()
            If TypeOf ex Is WebException AndAlso DirectCast(ex, WebException).Response IsNot Nothing Then DirectCast(ex, WebException).Response.Close()
            Request = Nothing
            Return False
        End Try
    End Function
End Class
