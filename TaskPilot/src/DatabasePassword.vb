' Modal prompt that asks for the open database's password: on load it shows the database file name
' and title, and each time it is activated it puts focus back in the password box. OK closes the
' form with DialogResult.OK only when the box holds non-blank text; the caller then reads the
' trimmed text through Password. A left mouse press on the header label lets the user drag the
' borderless form.
Option Strict On
Option Explicit On 

Partial Public Class DatabasePassword
    Inherits BaseForm

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Whitespace-only input counts as missing, and Password trims the same way, so after an OK
        ' result Password is never empty.
        If Me.txtPassword.Text.Trim.Length = 0 Then
            ShowMessageBox("Missing the Password.", "TaskPilot Info", MessageBoxIcon.Information, MessageBoxButtons.OK)
            Me.txtPassword.Focus()
        Else
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Shows a Notifier dialog modally over this form and returns the button the user chose;
    ''' CheckBoxChecked is ByRef so the caller gets the checkbox state back after the dialog closes.
    ''' </summary>
    Private Function ShowMessageBox(ByVal message As String, ByVal caption As String, ByVal displayIcon As MessageBoxIcon, ByVal buttonStyle As MessageBoxButtons, Optional ByVal ShowAtTopRightCorner As Boolean = False, Optional ByVal AutomaticallyHide As Boolean = False, Optional ByVal CheckBoxVisible As Boolean = False, Optional ByVal CheckBoxMessage As String = Nothing, Optional ByRef CheckBoxChecked As Boolean = False) As DialogResult
        Dim msg As New Notifier
        msg.MessageText = message
        msg.TopMost = True
        msg.ImageType = displayIcon
        msg.Buttons = buttonStyle
        If caption IsNot Nothing Then
            msg.Title = caption
        End If
        msg.AutoHide = AutomaticallyHide
        msg.ShowAtTopRightCorner = ShowAtTopRightCorner
        msg.ShowButton = True
        msg.CheckButtonVisible = CheckBoxVisible
        msg.CheckButtonMessage = CheckBoxMessage
        msg.IsButtonChecked = CheckBoxChecked
        Dim dlgResult As DialogResult = msg.ShowDialog(Me)
        ' The checkbox state is read back before Close and Dispose, while the dialog object is
        ' still usable.
        CheckBoxChecked = msg.IsButtonChecked
        msg.Close()
        msg.Dispose()

        Return dlgResult
    End Function

    Public ReadOnly Property Password() As String
        Get
            Return Me.txtPassword.Text.Trim
        End Get
    End Property

    ''' <summary>
    ''' Releasing mouse capture and then sending a non-client button-down with HTCAPTION makes
    ''' Windows treat the press as a press on the title bar, so the window manager drags the form.
    ''' </summary>
    Private Sub picPictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblLabel4.MouseDown
        If e.Button = MouseButtons.Left Then
            ReleaseCapture()
            SendMessage(Me.FindForm.Handle, WM_NCLBUTTONDOWN, HTCAPTION, 0)
        End If

    End Sub

#Region " Private Declares "
    Private Const WM_NCLBUTTONDOWN As Integer = &HA1
    Private Const HTCAPTION As Integer = 2

#End Region

    Private Sub DatabasePassword_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.lblPath.Text = DB4.Instance().FileName
        Me.lblTitle.Text = GlobalVariables.DBSettings.Title
    End Sub

    Private Sub DatabasePassword_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Me.txtPassword.Focus()
    End Sub
End Class
