''' <summary>
''' Downloads a URL's resource straight to a local file, disposing the client afterwards.
''' </summary>
Class WebRetrieve
    Public Shared Sub GetFile(ByVal url As String, ByVal savePath As String)
        Using client As New Net.WebClient()
            client.DownloadFile(url, savePath)
        End Using
    End Sub
End Class
