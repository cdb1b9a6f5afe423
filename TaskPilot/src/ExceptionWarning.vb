' Shows an unhandled exception to the user: the exception constructor fills a text box with the
' application title, the exception text and the version. The "show all errors" checkbox is loaded
' from application settings when the form opens and written back when it closes. Callers can read
' both checkboxes through the read-only properties. Ticking the send checkbox enables a view
' button that opens a popup.
Partial Public Class ExceptionWarning

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Public Sub New(ByVal Ex As System.Exception)
        ' Chains to the parameterless constructor first so InitializeComponent has already created
        ' txtError; without it the assignment below would reach Nothing.
        MyClass.New()

        ' The report is the title, then the exception's ToString output (type, message and stack
        ' trace), then the version, each separated by blank lines.
        Me.txtError.Text = "Application: " & appInfo.Title & vbCrLf & vbCrLf & vbCrLf & Ex.ToString & _
                            vbCrLf & vbCrLf & vbCrLf & "Version: " & appInfo.Version

    End Sub

#Region "Variables"
    Private Const WM_NCLBUTTONDOWN As Int32 = &HA1
    Private Const HTCAPTION As Int32 = 2
#End Region

#Region "Methods"
    '==============
    'Private Methods
    '==============
    Private Sub ExceptionWarning_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        ' Saving the checkbox on close means the next form's Load starts from the user's last
        ' choice.
        applicationSettings("SHOW_ALL_ERRORS") = Me.chkShowError.Checked

    End Sub
    Private Sub ExceptionWarning_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.chkShowError.Checked = CBool(applicationSettings.DefaultItem("SHOW_ALL_ERRORS", True))

    End Sub
    Private Sub picPictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        If (e.Button = System.Windows.Forms.MouseButtons.Left) Then

            ReleaseCapture()

            ' Releasing mouse capture and sending WM_NCLBUTTONDOWN with HTCAPTION makes Windows
            ' treat the left-button press as a press on the title bar, so dragging moves the form.
            SendMessage(Me.FindForm.Handle, WM_NCLBUTTONDOWN, HTCAPTION, 0)

        End If

    End Sub
    Private Sub cmdWebServices_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Close()

    End Sub


#End Region

#Region "Properties"
    '===============
    'Public Properties
    '===============

    Public ReadOnly Property SendError() As Boolean
        Get
            Return Me.chkSend.Checked
        End Get
    End Property
    Public ReadOnly Property ShowErrors() As Boolean
        Get
            Return Me.chkShowError.Checked
        End Get
    End Property

    Private Sub borderControl1_CloseButtonClicked() Handles borderControl1.CloseButtonClicked
        Me.Close()
    End Sub

    Private Sub chkSend_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSend.CheckedChanged
        ' View stays usable only while sending is ticked.
        Me.cmdView.Enabled = Me.chkSend.Checked
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click

        Me.PopupControlContainer1.HidePopup()

    End Sub

    Private Sub cmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdView.Click

        Me.PopupControlContainer1.ShowPopup(MainUI.BarManager1, Control.MousePosition)

    End Sub

#End Region

End Class
