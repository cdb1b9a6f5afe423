' Drives the product's registration dialog: on load it works out how much of the 31-day trial is
' used and shows the days left, and in the trial it holds the continue button behind a short
' count-down. The user can type or paste a twelve-part key, which is joined with dashes, checked
' by a license provider and then installed into GlobalVariables.Applicense. The results are
' exposed to the caller through IsActivated, CloseButtonClicked and DialogResult.
' CalledFromApplication must be called before the form loads, or Load cannot hide the cancel
' button or skip the timer.
Imports Microsoft.Win32
Imports QUAVELOR.TaskPilot
Imports SkySoftware.ShellObjects
Imports System.Security.Cryptography
Imports QUAVELOR
Imports QUAVELOR.TaskPilot.Plugin
Imports TPHelper
Imports System.Threading
Imports DevExpress.XtraBars


Public Class RegForm

#Region "Windows API Calls"
    Private Const WM_NCLBUTTONDOWN As Integer = &HA1
    Private Const HTCAPTION As Integer = 2
#End Region

    Private _Counter As Integer = 5

#Region "Constructors"
    Public Sub New()
        'ensures the AppModel is always set to Pro as the base installation has no idea which version it is
        GlobalVariables.AppModel = eAppModelType.Pro

        '
        ' The Me.InitializeComponent call is required for Windows Form designer support.'

        InitializeComponent()
    End Sub
#End Region

#Region "Form Events"
    ''' <summary>
    ''' Releasing mouse capture and then sending a non-client left-button-down with HTCAPTION makes
    ''' Windows treat the press as a click on the title bar. The title label, the picture and the
    ''' panel therefore all drag the whole window.
    ''' </summary>
    Private Sub picPictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitle.MouseDown, picPictureBox1.MouseDown, pnlPanel1.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            'Below are two lines of code that make form dragging possible... The 
            'advantage of using these two lines is that they work for all forms
            ReleaseCapture()
            SendMessage(Me.FindForm.Handle, WM_NCLBUTTONDOWN, HTCAPTION, 0)
        End If
    End Sub

    ''' <summary>
    ''' Read only in RegForm_Load, so it takes effect only if it is set before the form is shown.
    ''' </summary>
    Private _CalledFromApplication As Boolean
    Public Sub CalledFromApplication()
        _CalledFromApplication = True
    End Sub

    ''' <summary>
    ''' In an expired trial Load disables this button, and when the form is opened from the
    ''' application the button is hidden, so in those cases the user cannot continue unlicensed this
    ''' way.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        GlobalVariables.IsLicensed = False
        Me.Close()
    End Sub

    Private _Clicked As Boolean
    ''' <summary>
    ''' Set only by cmdClose_Click, so the caller can tell that button apart from cancel or
    ''' activation.
    ''' </summary>
    Public ReadOnly Property CloseButtonClicked() As Boolean
        Get
            Return _Clicked
        End Get
    End Property

    Private _IsActivated As Boolean
    ''' <summary>
    ''' True only after a key passes validation and installs in cmdActivate_Click.
    ''' </summary>
    Public ReadOnly Property IsActivated() As Boolean
        Get
            Return _IsActivated
        End Get
    End Property

    Private Sub RegForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim daysLeft As Integer
        Dim daysLeftInt As Integer

        Me.lblVersion.Text = "Version " & appInfo.Version

        If _CalledFromApplication Then
            cmdCancel.Visible = False
        End If

        lblTitle.Text = "TaskPilot Pro Registration"

        Dim trialExpired As Integer
        Dim daysInUse As Integer
        ' The stored count defaults to the monitor's current DaysInUse on first run.
        daysInUse = CInt(applicationSettings.DefaultItem("REGISTRATION_DAYS_IN_USE", GlobalVariables.evalMon.DaysInUse))
        'rerset daysinsue to avoid circumvention of the system
        If daysInUse > GlobalVariables.evalMon.DaysInUse - 1 Then
            trialExpired = daysInUse
        Else
            trialExpired = GlobalVariables.evalMon.DaysInUse - 1
            applicationSettings.Item("REGISTRATION_DAYS_IN_USE") = GlobalVariables.evalMon.DaysInUse
        End If

        ' Used days 0 to 31 map to 31 down to 0 days left. For example, 30 used gives "1 Day
        ' left", 31 gives the last-day text, and 32 or more falls to the expired branch.
        If trialExpired <= 31 Then ' trial extended from 30 days to 31 days
            ' The nag timer runs only for a live trial opened outside the application.
            If Not _CalledFromApplication Then tmrTimer1.Start()

            daysLeftInt = 31 - trialExpired ' trial extended from 30 days to 31 days
            If (31 - trialExpired) = 1 Then ' trial extended from 30 days to 31 days
                daysLeft = daysLeftInt
                lblDaysLeft.Text = CStr(daysLeft) & " Day left of your trial use"
            ElseIf (31 - trialExpired) = 0 Then ' trial extended from 30 days to 31 days
                lblDaysLeft.Text = "Today is the last day of your trial use"
            Else
                daysLeft = daysLeftInt
                lblDaysLeft.Text = CStr(daysLeft) & " Days left of trial use"
            End If
        Else
            ' An expired trial leaves no way to continue: cancel is disabled and the timer never
            ' starts.
            applicationSettings.Item("TRIAL_EXPIRED") = True
            lblDaysLeft.Text = "TRIAL PERIOD HAS EXPIRED"

            cmdCancel.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The trial nag: started by RegForm_Load while the trial runs (not when the form is opened from
    ''' inside the application), it holds "Continue Trial Use" disabled for _Counter seconds and
    ''' shows the seconds left on the button. At zero the button is enabled and the timer stops.
    ''' An expired trial never starts the timer, so the button stays disabled as Load left it.
    ''' </summary>
    Private Sub RegForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' The count-down holds the button from the moment the form shows, not from the first tick.
        If tmrTimer1.Enabled Then
            cmdCancel.Enabled = False
            cmdCancel.Text = "&Continue Trial Use (" & CStr(_Counter) & ")"
        End If
    End Sub

    Private Sub tmrTimer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrTimer1.Tick
        ' With _Counter starting at 5, ticks show 4, 3, 2 and 1, and the fifth tick enables the
        ' button and stops the timer.
        _Counter -= 1
        If _Counter > 0 Then
            cmdCancel.Enabled = False
            cmdCancel.Text = "&Continue Trial Use (" & CStr(_Counter) & ")"
        Else
            tmrTimer1.Stop()
            cmdCancel.Text = "&Continue Trial Use"
            cmdCancel.Enabled = True
        End If
    End Sub

    Private Sub RegForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' Focus returns to the purchase button each time the form is activated, not only the first
        ' time.
        cmdPurchase.Focus()
    End Sub

    Private Sub cmdPurchase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPurchase.Click
        Try
            ' The query string carries the edition set in the constructor. A failure to launch the
            ' browser is ignored without notice.
            System.Diagnostics.Process.Start("http://www.vendor.example/purchase.aspx?model=" & GlobalVariables.AppModel.ToString)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when the provider hands back a license object. A Nothing result shows the
    ''' invalid-key warning. An exception shows the internal-error message and falls through to
    ''' Return False.
    ''' </summary>
    Private Function InstallLicenseKey(ByVal key As String) As Boolean
        Try
            GlobalVariables.Applicense = Me.GetLicenseProvider.InstallLicense(GetType(MainForm), key)

            If GlobalVariables.Applicense Is Nothing Then
                MessageBox.Show("Invalid Registration key.", "Invalid Key", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                applicationSettings.Item("TRIAL_EXPIRED" & key) = False
            End If

            Return (Not GlobalVariables.Applicense Is Nothing)
        Catch
            MessageBox.Show("Unable to license product due to an internal error. Please contact QUAVELOR Software Technologies, Inc. at www.vendor.example to fix the problem.", "TaskPilot Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        Return False
    End Function

    ''' <summary>
    ''' A new provider is made on each call, so validation and installation in cmdActivate_Click use
    ''' separate instances.
    ''' </summary>
    Private Function GetLicenseProvider() As EncryptedLicenseProvider
        Dim licensPro As New EncryptedLicenseProvider
        Return licensPro
    End Function

    Private Sub cmdActivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdActivate.Click
        Dim sError As String 'license key
        Dim bError As Boolean = False

        ' Builds the key from the text edits tagged 0 to 11. Each one needs at least 4 non-blank
        ' characters. Every part but the last gets a trailing dash, so twelve "ABCD" parts give
        ' twelve groups joined by eleven dashes.
        For i As Integer = 0 To 11
            For Each ctl As Control In Me.Controls
                ' Every text edit directly on the form must carry an integer Tag, or Integer.Parse
                ' throws.
                If TypeOf ctl Is DevExpress.XtraEditors.TextEdit AndAlso Integer.Parse(CStr(ctl.Tag)) = i Then
                    If ctl.Text Is Nothing OrElse ctl.Text.Trim.Length < 4 Then
                        bError = True
                        Exit For
                    Else
                        If i <> 11 Then
                            sError &= ctl.Text & "-" 'Dash is prekey seperator
                        Else
                            sError &= ctl.Text
                        End If
                    End If
                End If
            Next

            ' The error is checked after each tag index, so the message appears before any
            ' controls are locked.
            If bError Then
                MessageBox.Show("Missing some portions of the license key. Please try again.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If
        Next

        Me.Cursor = Cursors.WaitCursor
        Me.lblWait.Visible = True
        Me.cmdActivate.Enabled = False
        Me.cmdCancel.Enabled = False
        Me.cmdClose.Enabled = False
        Me.cmdPaste.Enabled = False
        Me.cmdPurchase.Enabled = False
        Me.cmdRequestLostKey.Enabled = False
        Me.cmdTaskPilotWebsite.Enabled = False

        ' Lets the wait label and cursor paint before the provider call blocks the UI thread.
        Application.DoEvents()

        'everything checked out - try to install it
        If Not Me.GetLicenseProvider.IsActivateKeyValid(GetType(MainForm), sError) Then
            ' Growing the form reveals the failure group. The controls disabled above are then
            ' restored so the user can retry.
            Me.Height = 344
            Me.grpFailed.Visible = True
            lblFailed.Text = "Invalid Key. The License Key has not been correctly entered or is missing information."
            cmdPaste.Focus()
            Me.Cursor = Cursors.Default
            Me.cmdActivate.Enabled = True
            Me.cmdCancel.Enabled = True
            Me.cmdClose.Enabled = True
            Me.cmdPaste.Enabled = True
            Me.cmdPurchase.Enabled = True
            Me.cmdRequestLostKey.Enabled = True
            Me.cmdTaskPilotWebsite.Enabled = True
            Me.lblWait.Visible = False
        ElseIf Me.InstallLicenseKey(sError) Then
            'set a public variable indicating product can be used
            Dim sProduct As String = GlobalVariables.AppModel.ToString

            'now finished and activated
            _IsActivated = True

            Thread.Sleep(3000)

            ' Setting DialogResult returns OK to a caller that opened the form with ShowDialog.
            DialogResult = Windows.Forms.DialogResult.OK
            Close()
        End If
    End Sub
    Private Sub cmdRequestLostKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRequestLostKey.Click
        Try
            System.Diagnostics.Process.Start("http://www.vendor.example/supportLostKey.aspx")
        Catch ex As Exception
        End Try
    End Sub
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        GlobalVariables.IsLicensed = False
        _Clicked = True
    End Sub
    Private Sub cmdTaskPilotWebsite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTaskPilotWebsite.Click
        Try
            System.Diagnostics.Process.Start("http://www.vendor.example")
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Splits the clipboard text on dashes and puts part i into the text edit tagged i. Boxes with
    ''' no matching part keep their text.
    ''' </summary>
    Private Sub cmdPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPaste.Click
        If (Clipboard.GetDataObject().GetDataPresent("System.String")) Then
            Dim License As String = _
                CType(Clipboard.GetDataObject().GetData("System.String", True), _
                      String)
            Try
                Dim keyParts As String() = License.Trim.Split("-"c)
                If Not keyParts Is Nothing AndAlso keyParts.Length > 0 Then
                    Dim i As Integer
                    For i = 0 To keyParts.Length - 1
                        For Each ctl As Control In Me.Controls
                            If TypeOf ctl Is DevExpress.XtraEditors.TextEdit AndAlso Integer.Parse(CStr(ctl.Tag)) = i Then
                                ctl.Text = keyParts(i)
                            End If
                        Next
                    Next
                End If
            Catch ex As Exception
                ' Any exception while spreading the parts, such as a non-numeric Tag, is reported
                ' as a format problem.
                MessageBox.Show("License key is not in the correct format. Please try again.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
        End If
    End Sub

#End Region

End Class
