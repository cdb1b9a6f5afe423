Imports System.Net.NetworkInformation

''' <summary>
''' Checks whether a newer version of the program is available (Help > Check for Update, and the
''' automatic check of the options). The program knows no address of an update service, so no
''' check can reach one: the result is always "cannot check now", which the user is told when
''' asking, with the reason the machine can give (no network at all, or no update service).
''' </summary>
Public Class Updater

#Region " Constructors "
    Public Sub New()
    End Sub
#End Region

#Region " Public Methods "
    ''' <summary>
    ''' Returns True only when a newer version was found, which without an update service never
    ''' happens. showMessages is True when the user asked for the check; the automatic check passes
    ''' False and stays silent.
    ''' </summary>
    Public Function CheckForUpdate(ByVal showMessages As Boolean) As Boolean
        Dim networkUp As Boolean
        Try
            networkUp = NetworkInterface.GetIsNetworkAvailable()
        Catch ex As Exception
            networkUp = False
        End Try

        If showMessages Then
            If networkUp Then
                Helper.ShowMessageBox("The update service cannot be reached, so TaskPilot cannot check for a newer version now." & vbCrLf & vbCrLf & _
                    "You are running version " & [Global].appInfo.Version & ".", "Check for Update", MessageBoxIcon.Warning, MessageBoxButtons.OK)
            Else
                Helper.ShowMessageBox("No network connection is available, so TaskPilot cannot check for a newer version now." & vbCrLf & vbCrLf & _
                    "You are running version " & [Global].appInfo.Version & ".", "Check for Update", MessageBoxIcon.Warning, MessageBoxButtons.OK)
            End If
        End If

        Return False
    End Function
#End Region

End Class
