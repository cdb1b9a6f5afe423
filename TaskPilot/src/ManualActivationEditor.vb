''' <summary>
''' Runs manual license activation in two stages on one dialog. First it checks a typed license key
''' and builds a hardware key: the encrypted license key, disk serial and computer name/manufacturer
''' are joined, encrypted again, split into 50-character lines and framed with START and END markers
''' for the user to copy. Then it takes a returned key, decrypts it and splits it into a license key
''' and a disk serial. It checks the license key with the license provider and the serial against
''' this machine's serial, then installs the license. On success it sets IsActivated and closes with
''' DialogResult OK.
''' </summary>
Public Class ManualActivationEditor
    Inherits BaseForm


    ''' <summary>
    ''' Sending WM_NCLBUTTONDOWN with HTCAPTION tells Windows the left button went down on the
    ''' caption, so it starts moving the window.
    ''' </summary>
    Const WM_NCLBUTTONDOWN As Integer = &HA1
    Const HTCAPTION As Integer = 2

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' The panel, picture and title all act as a drag handle. Capture is released first so the
    ''' system move loop can take over the mouse.
    ''' </summary>
    Private Sub picPictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlPanel1.MouseDown, picPictureBox1.MouseDown, lblTitle.MouseDown
        If e.Button = MouseButtons.Left Then
            ReleaseCapture()
            SendMessage(Me.FindForm.Handle, WM_NCLBUTTONDOWN, HTCAPTION, 0)
        End If
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub
    ' Manual Activation

    Private Function GetLicenseProvider() As EncryptedLicenseProvider
        ' A new provider is made on every call, so callers share no provider state.
        Return New EncryptedLicenseProvider
    End Function

    Private Sub cmdPasteKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPasteKey.Click
        Try
            ' Only string data is read, and clipboard errors are ignored so the click does nothing
            ' instead of failing.
            If Clipboard.GetDataObject.GetDataPresent("System.String") Then
                Dim key As String
                key = Clipboard.GetDataObject.GetData("System.String", True)
                ' Line breaks are removed after trimming, so a key pasted as "AB" + CRLF + "CD"
                ' becomes "ABCD".
                txtKey.Text = key.Trim.Replace(ChrW(13), "").Replace(ChrW(10), "")
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub simpleButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGenKey.Click
        ' Validation uses the same trimmed, line-break-free text. A failure disables copying so an
        ' earlier hardware key can't be copied for the wrong key.
        If Not GetLicenseProvider.IsActivateKeyValid(GetType(MainForm), txtKey.Text.Trim.Replace(ChrW(13), "").Replace(ChrW(10), "")) Then
            MessageBox.Show("License Key is Invalid.", "Invalid", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtKey.Focus()
            cmdCopyHardwareKey.Enabled = False
            Return
        End If

        Cursor = Cursors.WaitCursor

        ' Lets the form repaint with the wait cursor before the slower WMI and encryption work.
        Application.DoEvents()

        Dim sHDSerialNo As String
        Dim sComputerName As String
        Dim cWMI As New HDManager.clsWMI

        Dim sPosKey As String = Encryption.EncryptData(txtKey.Text.Trim)
        sHDSerialNo = Encryption.EncryptData(HDManager.HDSerialNo)
        sComputerName = "Computer Name: " & cWMI.ComputerName & "%%%%Computer Mfr: " & cWMI.Manufacturer

        If sComputerName IsNot Nothing Then
            ' Only the trimmed name text is cut to 200 characters, and only before encryption.
            If sComputerName.Trim.Length > 200 Then sComputerName = sComputerName.Trim.Substring(0, 200)
            sComputerName = Encryption.EncryptData(sComputerName)
        End If

        Dim sTpKey, sTpKeyFormatted As String

        ' The three separately encrypted parts are joined by "**||**" and then encrypted as a
        ' whole with a second routine.
        sTpKey = sPosKey & "**||**" & sHDSerialNo & "**||**" & sComputerName
        sTpKey = Encryption2.EncryptData(sTpKey)

        Dim sTempKey As String

        ' Reformat for multiple string (important for install package)
        sTpKeyFormatted = ""
        sTempKey = sTpKey
        ' Splits the key into 50-character lines. For 120 characters: lines of 50 and 50 (joined
        ' by a NewLine), then the last 20 after another NewLine. A key of 50 characters or fewer
        ' starts with a NewLine, because the else branch always adds one.
        Do
            If sTempKey.Length > 50 Then
                If sTpKeyFormatted = "" Then
                    sTpKeyFormatted = sTempKey.Substring(0, 50)
                Else
                    sTpKeyFormatted = sTpKeyFormatted & ControlChars.NewLine & sTempKey.Substring(0, 50)
                End If
            Else
                sTpKeyFormatted = sTpKeyFormatted & ControlChars.NewLine & sTempKey
                Exit Do
            End If
            sTempKey = sTempKey.Substring(50)
        Loop

        ' The block ends with CR LF before the END line, so the markers always sit on their own
        ' lines.
        txtHardwareKey.Text = "START****************************************START" & ControlChars.NewLine & sTpKeyFormatted & ControlChars.Cr & ControlChars.Lf & "END********************************************END"


        Cursor = Cursors.Default

        ' Copying is enabled only once a hardware key has been generated for a valid license key.
        cmdCopyHardwareKey.Enabled = True
    End Sub

    Private Sub cmdCopyHardwareKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCopyHardwareKey.Click
        Try
            ' Passing True keeps the text on the clipboard after the application exits.
            Clipboard.SetDataObject(txtHardwareKey.Text.Trim, True)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub cmdPasteKeyCode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPasteKeyCode.Click
        Try
            If Clipboard.GetDataObject.GetDataPresent("System.String") Then
                Dim key As String
                key = Clipboard.GetDataObject.GetData("System.String", True)
                ' Pasted as-is; cmdActivate removes whitespace and line breaks itself.
                txtReturnKey.Text = key
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub txtKey_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKey.EditValueChanged
        ' Key generation is available only while the license key is not blank.
        cmdGenKey.Enabled = txtKey.Text.Trim.Length > 0
    End Sub

    Private Sub txtReturnKey_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtReturnKey.EditValueChanged
        ' Activation is available, and shown in red, only while a returned key is present.
        cmdActivate.Enabled = txtReturnKey.Text.Trim.Length > 0
        If (cmdActivate.Enabled = True) Then
            cmdActivate.ForeColor = Color.Red
        Else
            cmdActivate.ForeColor = Color.Black
        End If
    End Sub
    ''' <summary>
    ''' Read returned (emailed) key to this application for activation.
    ''' </summary>
    Private Sub cmdActivate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdActivate.Click
        Dim sSerial, sKey, sLocalKey As String
        Try
            ' Decrypt returned activation key
            sLocalKey = txtReturnKey.Text.Trim.Replace(ChrW(13), "").Replace(ChrW(10), "")
            sLocalKey = Encryption3.DecryptData(sLocalKey)
            ' Limit the number of parts read so malformed keys are rejected
            Dim arrAppKey() As String
            ' Empty parts are skipped. The first non-empty part is the license key and the second
            ' is the disk serial, after which the loop stops. For example, "$ABC$$123$" gives key
            ' "ABC" and serial "123".
            arrAppKey = sLocalKey.Split("$"c)
            Dim nIndex As Integer = 0
            For Each arrKey As String In arrAppKey
                nIndex += 1
                If arrKey IsNot Nothing AndAlso arrKey <> "" Then
                    If sKey Is Nothing Then
                        sKey = arrKey
                    ElseIf sSerial Is Nothing Then
                        sSerial = arrKey
                        Exit For
                    End If
                End If
                ' The counter includes empty parts, so reaching the 100th part without finding the
                ' serial rejects the key.
                If nIndex = 100 Then
                    MessageBox.Show("License Key is Invalid. Please contact help@vendor.example.", "Invalid", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtReturnKey.Focus()
                    Exit Sub
                End If
            Next
            If Not GetLicenseProvider.IsActivateKeyValid(GetType(MainForm), sKey) Then
                MessageBox.Show("License Key is Invalid. Please contact help@vendor.example.", "Invalid", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtReturnKey.Focus()
                cmdCopyHardwareKey.Enabled = False
                Exit Sub
            Else
                Dim sSNo As String
                sSNo = HDManager.HDSerialNo
                ' The decrypted serial is compared with this machine's unencrypted disk serial.
                If sSNo <> sSerial Then
                    MessageBox.Show("License Key is Invalid. Please contact help@vendor.example.", "Invalid", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtReturnKey.Focus()
                    cmdCopyHardwareKey.Enabled = False
                    Exit Sub
                Else
                    ' State changes only after the provider accepts the installed key. A failed
                    ' install leaves the dialog open.
                    If (InstallLicenseKey(sKey)) Then
                        Dim sModel As String = GlobalVariables.AppModel.ToString
                        _IsActivated = True
                        Me.DialogResult = Windows.Forms.DialogResult.OK
                        Me.Close()
                    End If
                End If
            End If

        Catch ex As Exception
            ' Any error, including a failed decryption, gives the same message as a rejected key.
            MessageBox.Show("License Key is Invalid. Please contact help@vendor.example.", "Invalid", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtReturnKey.Focus()
        End Try
    End Sub

    ''' <summary>
    ''' Set only after a successful activation; callers read IsActivated once the dialog closes.
    ''' </summary>
    Private _IsActivated As Boolean

    Public ReadOnly Property IsActivated() As Boolean
        Get
            Return _IsActivated
        End Get
    End Property

    ''' <summary>
    ''' Installs the activation key so that the application is unlocked.
    ''' </summary>
    Private Function InstallLicenseKey(ByVal key As String) As Boolean
        Try
            ' The provider's result is stored globally; Nothing means the key was not accepted.
            GlobalVariables.Applicense = GetLicenseProvider.InstallLicense(GetType(MainForm), key)
            If GlobalVariables.Applicense Is Nothing Then
                Helper.ShowMessageBox("Invalid Registration key.", "Invalid Key", MessageBoxIcon.Exclamation, MessageBoxButtons.OK, False, False, False, Nothing, False)
            Else
                ' On success, the trial-expired setting for this key is cleared.
                [Global].applicationSettings("TRIAL_EXPIRED" & key) = False
            End If
            Return Not GlobalVariables.Applicense Is Nothing
        Catch Exception As Exception
            ' After this message the function ends without Return, so it yields False, the Boolean
            ' default.
            Helper.ShowMessageBox("Unable to license product due to an internal error. Please contact Example Vendor Corp. at " & _
                           "www.vendor.example to fix the problem.", "TaskPilot Error", MessageBoxIcon.Exclamation, MessageBoxButtons.OK, False, False, False, Nothing, False)
        End Try
    End Function

End Class
