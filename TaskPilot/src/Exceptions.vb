''' <summary>
''' Acts as the central error sink, shared through Instance. Each published exception is counted,
''' optionally shown to the user and optionally reported to a web service. The counter never resets,
''' so once more than 20 errors have been published in a run, the application ends after a message.
''' Anything thrown while an error is being handled is swallowed.
''' </summary>
Public Class Exceptions


    Private Shared _Execptions As Exceptions

    Private _ErrorCount As Integer

    Private Sub New()

    End Sub

    Public Shared Function Instance() As Exceptions
        If _Execptions Is Nothing Then
            _Execptions = New Exceptions
        End If
        Return _Execptions
    End Function

    Public Sub PublishError(ByVal e As Exception)
        Try

            ' Counted before the filters below, so exceptions that are ignored still move toward
            ' the limit of 20.
            _ErrorCount = _ErrorCount + 1

            If _ErrorCount > 20 Then
                If Not GlobalVariables.MainUI Is Nothing Then
                    MessageBox.Show(GlobalVariables.MainUI, "TaskPilot is unable to continue due to errors. Please email support@helpdesk.example for assistance.", "Shutting Down TaskPilot", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End
                Else
                    End
                End If

            End If

            Dim tp As New TaskPilotWebService.taskpilot()
            tp.Timeout = 10000

            Dim errorString As String
            If e.ToString().Length >= 4000 Then
                errorString = e.ToString.Substring(0, 4000)
            Else
                errorString = e.ToString
            End If

            If (TypeOf e Is NullReferenceException) AndAlso e.ToString.IndexOf("DevExpress.") <> -1 Then
                Return
            End If

            If [Global].applicationSettings.DefaultItem("SHOW_ALL_ERRORS", True) = True Then
                Dim ew As New ExceptionWarning(e)
                ew.ShowDialog()
                ' Unticking the option in the dialog turns the setting off, so later errors skip
                ' the dialog and are never sent.
                If Not ew.ShowErrors Then
                    [Global].applicationSettings.Item("SHOW_ALL_ERRORS") = False
                End If

                If ew.SendError = True Then
                    ' Sent asynchronously with no callback; the 10-second timeout set above bounds
                    ' the call.
                    Dim asynch As IAsyncResult = tp.BeginSubmitException(errorString, [Global].appInfo.Title, [Global].appInfo.Version, "Key No Longer Sent", Nothing, Nothing)
                End If
                ew.Close()
                ew.Dispose()
            End If


        Catch ex As Exception

        End Try
    End Sub

End Class
