#Region " Imports "
Imports System.Net
Imports System.Management
Imports System.Windows.Forms
Imports TaskPilot.TaskPilotVerifyLicense
Imports System.IO

#End Region

Public Class LicenseValidator

#Region " Field Declarations "
    Private updateWS As License
    Private _DisplayErrorMessage As Boolean
#End Region

#Region " Public Methods "

    Public Sub ValidateLicense()
        Dim strHDSerialNo As String
        Dim strComputerInfo As String
        Dim returnValue As Integer

        'The "DoEvents" command here deals with a problem where the Splash Screen
        'doesn't appear sometimes, when it's supposed to.
        Application.DoEvents()

        Try
            Dim cWMI As HDManager.clsWMI = New HDManager.clsWMI()
            Dim EncryptedLicenseKey As String = Encryption.EncryptData(GlobalVariables.Applicense.LicenseKey)

            strHDSerialNo = Encryption.EncryptData(CStr(HDManager.HDSerialNo))
            strComputerInfo = "Computer Name: " & cWMI.ComputerName & "%%%%Computer Mfr: " & _
                                                        cWMI.Manufacturer
            'If strComputerInfo is longer than 200 chars, cut it down to 200 chars.
            If strComputerInfo IsNot Nothing Then
                If strComputerInfo.Trim.Length > 200 Then
                    strComputerInfo = strComputerInfo.Trim.Substring(0, 200)
                End If
                'Encrypt it.
                strComputerInfo = Encryption.EncryptData(strComputerInfo)
            End If

            'Verify the License
            returnValue = 2

            'Connect to Licensing Webservice and Call this function.
            updateWS = New License()
            updateWS.Timeout = 10000
            '' '' By Asynchronus Web-Service calls, we don't have to worry about Timeouts
            Dim asr As IAsyncResult = updateWS.BeginVerifyLicense(EncryptedLicenseKey, strHDSerialNo, strComputerInfo, _
                                                                    returnValue, AddressOf Responder, Nothing)
        Catch ex As System.Net.WebException
            If updateWS IsNot Nothing Then
                'Cleanup
                updateWS.Dispose()
            End If
        End Try
    End Sub

#End Region


#Region " Callbacks "
    'Async Web-Service Method Response Handling
    'See: http://msdn.microsoft.com/en-us/library/aa480516.aspx
    Private Sub Responder(ByVal Result As IAsyncResult)

        'Open License Dialog
        Dim blnShutDown As Boolean
        Try
            Dim CancelExitIcon As DialogResult

            Dim licenseResult As LicenseResults = updateWS.EndVerifyLicense(Result)

            'Examine Return Values
            If licenseResult.IsValid = False Then

                Select Case licenseResult.Value

                    'If the hard disk serial numbers don't match, this user's license is no longer valid.
                    Case -999 'HD Manager is telling us this is a Different Workstation.  LicenseResults.Value = -999
                        blnShutDown = True

                        'If there's only one seat left and the license is on a
                        ' different machine, tell them they can't install this license on this machine
                    Case -100

                        blnShutDown = True

                        'If all seats are already in use
                    Case -200

                        blnShutDown = True

                        'If this machine has a license that is virtual (Referenced but not activated)
                        'and all seats are full
                    Case -300

                        Dim strServerMessage As String = licenseResult.Message
                        Dim objUnlockCurrentLic As New UnlockCurrentLicense()
                        objUnlockCurrentLic.ComputerInfo(strServerMessage, licenseResult.CurrentAppLicenseKey)
                        CancelExitIcon = objUnlockCurrentLic.ShowDialog(GlobalVariables.MainUI)

                        Select Case CancelExitIcon
                            Case DialogResult.Abort
                                ' User selected the "Exit TaskPilot" button.
                                blnShutDown = True
                            Case DialogResult.OK
                                ' "Process is complete, continue running TaskPilot."
                            Case DialogResult.Cancel
                                blnShutDown = True
                            Case Else
                                ' "Process is complete, exit TaskPilot."
                                blnShutDown = True
                        End Select

                        If blnShutDown Then
                            'Delete TaskPilot.MainForm.lic
                            Try
                                Dim CurrentLicFile As String = Path.Combine(appInfo.Path, "TaskPilot.MainForm.lic")
                                If File.Exists(CurrentLicFile) Then
                                    File.Delete(CurrentLicFile)
                                End If
                            Catch ex As Exception
                            End Try
                            'If user selected the "Exit TaskPilot" button.
                            ShowMessageBox("TaskPilot is now shutting down.", "Invalid License", System.Windows.Forms.MessageBoxIcon.Error, _
                                           System.Windows.Forms.MessageBoxButtons.OK)
                            End
                        End If

                    Case 200, 100
                    Case Else
                        Throw New Exception("Unknown return value from Verifying license in LicenseValidator. ")
                End Select

                'Shutdown
                If blnShutDown Then
                    'Delete TaskPilot.MainForm.lic
                    Try
                        Dim CurrentLicFile As String = Path.Combine(appInfo.Path, "TaskPilot.MainForm.lic")
                        If File.Exists(CurrentLicFile) Then
                            File.Delete(CurrentLicFile)
                        End If
                    Catch ex As Exception
                    End Try
                    'If user selected the "Exit TaskPilot" button.
                    ShowMessageBox(licenseResult.Message & vbCrLf & vbCrLf & "TaskPilot is now shutting down.", _
                                   "Invalid License", System.Windows.Forms.MessageBoxIcon.Error, _
                                   System.Windows.Forms.MessageBoxButtons.OK)
                    End
                End If

                'End of If (licenseResult.IsValid = False)
            End If
            'Else: Isvalid = True, so let the program continue.

        Catch ex As System.Net.WebException
            If updateWS IsNot Nothing Then
                'Cleanup the webservice
                updateWS.Dispose()
            End If
            If _DisplayErrorMessage = True Then
                Helper.ShowMessageBox("Unable to connect to the Internet to check for an updated version of TaskPilot. " & _
                                      "Your Firewall permissions may be blocking Internet access for TaskPilot.", _
                                      "Internet Access Denied", MessageBoxIcon.Warning, MessageBoxButtons.OK, _
                                      False, False, False, Nothing, False, False)
            End If

        End Try

    End Sub
#End Region

    Private Sub ShowMessageBox(ByVal message As String, ByVal caption As String, ByVal displayIcon As System.Windows.Forms.MessageBoxIcon, _
                                        ByVal buttonStyle As System.Windows.Forms.MessageBoxButtons, Optional ByVal ShowAtTopRightCorner As Boolean = False, _
                                        Optional ByVal AutomaticallyHide As Boolean = False, _
                                        Optional ByVal CheckBoxVisible As Boolean = False, _
                                        Optional ByVal CheckBoxMessage As String = Nothing, _
                                            Optional ByRef CheckBoxChecked As Boolean = False)
        Dim notifierForm As New Notifier
        notifierForm.MessageText = message
        notifierForm.ImageType = displayIcon
        notifierForm.Buttons = buttonStyle
        notifierForm.TopMost = True
        If caption IsNot Nothing Then
            notifierForm.Title = caption
        End If
        notifierForm.AutoHide = AutomaticallyHide
        notifierForm.ShowAtTopRightCorner = ShowAtTopRightCorner
        notifierForm.ShowButton = True
        notifierForm.CheckButtonVisible = CheckBoxVisible
        notifierForm.CheckButtonMessage = CheckBoxMessage
        notifierForm.IsButtonChecked = CheckBoxChecked
        Dim result As DialogResult = notifierForm.ShowDialog()
        CheckBoxChecked = notifierForm.IsButtonChecked
        notifierForm.Close()
        notifierForm.Dispose()
    End Sub
    Private Function GetLicenseProvider() As EncryptedLicenseProvider
        Return New EncryptedLicenseProvider
    End Function
End Class
