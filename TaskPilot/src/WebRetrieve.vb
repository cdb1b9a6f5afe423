Class WebRetrieve
    Public Shared Sub GetFile(ByVal url As String, ByVal savePath As String)
        Dim client As New Net.WebClient()
        ' Blocks until done, overwrites any existing savePath file, and throws WebException on
        ' failure.
        client.DownloadFile(url, savePath)
    End Sub
End Class
