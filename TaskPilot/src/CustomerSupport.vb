' Collects a feedback message from the user, checks it, wraps it in a FeedbackItem with licence
' details, and sends it to a web service. The Finally block then stores the item through AppDB4
' whether or not the send succeeds; a successful or network-failed send also records a SendStatus.
' The window position is written to application settings when the form closes and restored when it
' loads. Earlier feedback can be reloaded into the fields through a FeedbackItems dialog.
Imports QUAVELOR.TaskPilotPlugin.TaskPilot
Imports DevExpress.XtraEditors

Public Class CustomerSupport
    Inherits TaskPilot.BaseForm

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Starts the subject list on its first entry, so the list must hold at least one item or
        ' this assignment throws.
        cboSubject.SelectedIndex = 0
        RefreshLookAndFeel()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub borderControl1_CloseButtonClicked() Handles borderControl1.CloseButtonClicked
        ' Sends the border's close button through the Cancel handler, so both ways out close the
        ' form the same way.
        Me.cmdCancel.PerformClick()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Whitespace-only text counts as missing, and leaving here comes before any FeedbackItem
        ' is built, so nothing is stored.
        If txtFeedback.Text.Trim.Length = 0 Then
            ShowMessageDialog("Missing the Feedback message.", "Missing Information", MessageBoxIcon.Information, MessageBoxButtons.OK, False, False, False, Nothing, False)
            txtFeedback.Focus()
            Exit Sub
        End If

        ' The email is only tested for being non-blank, and only when a reply is requested.
        If chkContactMe.Checked AndAlso txtEmail.Text.Trim.Length = 0 Then
            ShowMessageDialog("If you want us to contact you please enter a valid email address.", "Missing Information", MessageBoxIcon.Information, MessageBoxButtons.OK, False, False, False, Nothing, False)
            txtEmail.Focus()
            Exit Sub
        End If

#Region " Save Issue "
        'Record Feedback Issue
        _FeedbackIssue = New FeedbackItem
        With _FeedbackIssue
            .Subject = cboSubject.Text
            .Email = txtEmail.Text.Trim
            .FirstName = txtFirstName.Text.Trim
            .LastName = txtLastName.Text.Trim
            .Feedback = txtFeedback.Text.Trim
            ' When the checkbox is disabled, ContactMe keeps the FeedbackItem's own default.
            If chkContactMe.Enabled Then .ContactMe = chkContactMe.Checked
            .DateSent = Date.Now
        End With
#End Region

#Region " Send Feedback Message to QUAVELOR Software "

        Me.Cursor = Cursors.WaitCursor
        Dim feedbackItem As FeedbackItem = Me.FeedbackIssue

        If Not GlobalVariables.IsLicensed Then
            feedbackItem.IsTrial = True
            feedbackItem.LicenseKey = GlobalVariables.ApplicationKey
        Else
            ' Licensed copies send a leading newline, the licence key and the application key on
            ' separate lines. Trial copies send only the application key, with IsTrial set.
            feedbackItem.LicenseKey = ControlChars.NewLine & GlobalVariables.Applicense.LicenseKey & ControlChars.NewLine & GlobalVariables.ApplicationKey
        End If

        Dim webService As TaskPilot.TaskPilotWebService.taskpilot = Nothing
        Try
            webService = New TaskPilot.TaskPilotWebService.taskpilot
            ' Takes the system default proxy and gives it the current user's credentials, so a
            ' proxy that requires sign-in accepts the request.
            Dim SmartProxy As Net.WebProxy = CType(System.Net.GlobalProxySelection.Select, Net.WebProxy)
            SmartProxy.Credentials = System.Net.CredentialCache.DefaultCredentials
            webService.Proxy = SmartProxy
            ' The timeout is in milliseconds (10 seconds), and a timeout arrives as a WebException
            ' in the handler below.
            webService.Timeout = 10000

            With feedbackItem
                webService.CustomerFeedback([Global].appInfo.Title, [Global].appInfo.Version, .Subject, .Feedback, .FirstName, .LastName, .Email, .ContactMe, [Global].appInfo.Title, .LicenseKey, .IsTrial, .DateSent.ToString)
            End With
            Me.Cursor = Cursors.Default
            _FeedbackIssue.SendStatus = "Sent"

            'Notification
            Me.Cursor = Cursors.Default
            ShowMessageDialog("Message Sent.", "TaskPilot Info", MessageBoxIcon.Information, MessageBoxButtons.OK, False, False, False, Nothing, False)
            Me.Close()


        Catch ex As Net.WebException
            ' Only WebException is handled here. Any other exception still runs Finally and then
            ' propagates to the caller.
            _FeedbackIssue.SendStatus = "Network Error, Unable to Send"
            Me.Cursor = Cursors.Default
            ShowMessageDialog("Unable to connect to send your Feedback to QUAVELOR Software. Your Firewall permissions may be blocking Internet access for TaskPilot.", "Internet Access Denied", MessageBoxIcon.Warning, MessageBoxButtons.OK, False, False, False, Nothing, False)

        Finally
            Me.Cursor = Cursors.Default
            If Not (webService Is Nothing) Then
                webService.Dispose()
            End If
            ' Runs after both success and failure, so the stored record shows whether the message
            ' left the machine.
            AppDB4.Instance.Save(_FeedbackIssue)
        End Try

#End Region

    End Sub

    Private Sub SavePosition()
        With [Global].applicationSettings
            .Item("CustomerFeedbackWindowLeft") = Me.Left
            .Item("CustomerFeedbackWindowTop") = Me.Top
        End With
    End Sub

    Private Sub LoadPosition()
        With [Global].applicationSettings
            ' Uses 10 as a "never saved" marker. A stored Left of 350 restores both coordinates,
            ' while a stored 10 is treated as unsaved and keeps the default placement.
            If Not .DefaultItem("CustomerFeedbackWindowLeft", 10) = 10 Then
                Me.Left = .DefaultItem("CustomerFeedbackWindowLeft", 200)
                Me.Top = .DefaultItem("CustomerFeedbackWindowTop", 100)
            End If
        End With
    End Sub

    Private _FeedbackIssue As FeedbackItem
    ''' <summary>
    ''' Holds Nothing until OK passes validation, and is replaced by a new item on each valid OK.
    ''' </summary>
    Public ReadOnly Property FeedbackIssue() As FeedbackItem
        Get
            Return _FeedbackIssue
        End Get
    End Property

    Private Sub CustomerSupport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        txtFeedback.Focus()
    End Sub

    ''' <summary>
    ''' Save Window Position before closing.
    ''' </summary>
    Private Sub CustomerSupport_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        SavePosition()
    End Sub

    ''' <summary>
    ''' Load Window Position when loading.
    ''' </summary>
    Private Sub CustomerSupport_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        LoadPosition()
    End Sub


    ''' <summary>
    ''' Create and display an instance of FeedbackItems.
    ''' </summary>
    Private Sub cmdViewFeedback_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdViewFeedback.Click
        Dim viewFeedback As New FeedbackItems
        ' Fields change only when the dialog returns OK, and they overwrite whatever the user has
        ' already typed.
        If viewFeedback.ShowDialog() = Global.System.Windows.Forms.DialogResult.OK Then
            Dim feedbackItem As FeedbackItem = viewFeedback.FeedbackItem
            cboSubject.Text = feedbackItem.Subject
            txtEmail.Text = feedbackItem.Email
            txtFirstName.Text = feedbackItem.FirstName
            txtLastName.Text = feedbackItem.LastName
            txtFeedback.Text = feedbackItem.Feedback
            chkContactMe.Checked = feedbackItem.ContactMe
            ' Puts the caret at the start of the loaded text with no selection.
            txtFeedback.SelectionStart = 0
            txtFeedback.SelectionLength = 0
            txtFeedback.Focus()
        End If
        ' Closes and disposes the dialog on every result, because it was shown modally and is not
        ' reused.
        viewFeedback.Close()
        viewFeedback.Dispose()
    End Sub

End Class
