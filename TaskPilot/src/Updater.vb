''' <summary>
''' Checks whether a newer version of the program is available (Help > Check for Update, and the
''' automatic check of the options). The support web service (TaskPilotWebService.taskpilot, its
''' address in the setting SUPPORT_SERVICE_URL) names the latest version on offer; it is compared
''' with the version of the running program and the user is told.
''' </summary>
Public Class Updater

#Region " Constructors "
    Public Sub New()
    End Sub
#End Region

#Region " Public Methods "
    ''' <summary>
    ''' Returns True when the service offers a newer version than the one running; the user is
    ''' told of it even by the automatic check. showMessages is True when the user asked for the
    ''' check: only then are "up to date" and "cannot check" said; the automatic check (False) is
    ''' otherwise silent.
    ''' </summary>
    Public Function CheckForUpdate(ByVal showMessages As Boolean) As Boolean
        Dim running As New Version([Global].appInfo.Version)
        Dim offered As String = Nothing
        Dim webService As TaskPilotWebService.taskpilot = Nothing
        Try
            webService = New TaskPilotWebService.taskpilot
            ' Timeout is in milliseconds, as for the other calls of the service.
            webService.Timeout = 10000
            offered = webService.LatestVersion()
        Catch ex As Net.WebException
            If showMessages Then
                Helper.ShowMessageBox("The update service cannot be reached, so TaskPilot cannot check for a newer version now." & vbCrLf & vbCrLf & _
                    "You are running version " & running.ToString & ".", "Check for Update", MessageBoxIcon.Warning, MessageBoxButtons.OK)
            End If
            Return False
        Catch ex As Web.Services.Protocols.SoapException
            If showMessages Then
                Helper.ShowMessageBox("The update service could not answer, so TaskPilot cannot check for a newer version now." & vbCrLf & vbCrLf & _
                    "You are running version " & running.ToString & ".", "Check for Update", MessageBoxIcon.Warning, MessageBoxButtons.OK)
            End If
            Return False
        Finally
            If Not webService Is Nothing Then webService.Dispose()
        End Try

        Dim latest As Version = Nothing
        If offered Is Nothing OrElse Not Version.TryParse(offered.Trim, latest) Then latest = Nothing

        If Not latest Is Nothing AndAlso latest > running Then
            Helper.ShowMessageBox("TaskPilot version " & latest.ToString & " is available." & vbCrLf & vbCrLf & _
                "You are running version " & running.ToString & ".", "Check for Update", MessageBoxIcon.Information, MessageBoxButtons.OK)
            Return True
        End If

        If showMessages AndAlso latest Is Nothing Then
            Helper.ShowMessageBox("The update service names no version, so TaskPilot cannot tell whether a newer one is available." & vbCrLf & vbCrLf & _
                "You are running version " & running.ToString & ".", "Check for Update", MessageBoxIcon.Warning, MessageBoxButtons.OK)
        ElseIf showMessages Then
            Helper.ShowMessageBox("You are running the latest version of TaskPilot (" & running.ToString & ").", "Check for Update", MessageBoxIcon.Information, MessageBoxButtons.OK)
        End If
        Return False
    End Function
#End Region

End Class
