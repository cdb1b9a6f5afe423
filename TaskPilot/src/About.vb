' Shows the product's About details, with text chosen by whether the application is licensed, and
' offers vendor links, a key-copy button and a close button. The form can also be dragged by its
' header panel or title label.
Imports System.Windows.Forms

Public Class About

    Inherits BaseForm

    Private Sub linkQuavelor_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linkQuavelor.LinkClicked
        System.Diagnostics.Process.Start("http://www.vendor.example")
    End Sub

    Private Sub About_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Trial mode hides the key header and the copy button, so a trial user never sees a copy
        ' option for a key.
        If Not IsLicensed Then
            Me.lblVersion.Text = "Version " + appInfo.Version + "  TRIAL"
            Me.lblKeyHeader.Visible = False
            Me.lblKey.Text = "Trial Registration"
            Me.lblSerialNo.Text = "Serial No.: Trial"
            Me.cmdCopy.Visible = False
        Else
            Me.lblVersion.Text = "Version " + appInfo.Version
            Me.lblKey.Text = Applicense.LicenseKey
            Me.lblSerialNo.Text = "Serial No.: " + Applicense.SerialNo.ToString
        End If
        Me.lblTitle.Text = "TaskPilot " + AppModel.ToString
    End Sub

    Private Sub linkSupport_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linkSupport.LinkClicked
        ' The form closes first, then the mail client is launched for the support address.
        Me.Close()
        System.Diagnostics.Process.Start("mailto:support@vendor.example")
    End Sub

    Private Sub simpleButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles simpleButton1.Click
        Me.Close()
    End Sub

    Private Sub cmdCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCopy.Click
        ' Passing True keeps the key on the clipboard after the application exits.
        System.Windows.Forms.Clipboard.SetDataObject(Applicense.LicenseKey, True)
    End Sub

    Private Const WM_NCLBUTTONDOWN As Integer = &HA1
    Private Const HTCAPTION As Integer = 2


    Private Sub picPictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitle.MouseDown, panelHeader.MouseDown
        ' Only left-button presses start a move, and other buttons are ignored.
        If e.Button = MouseButtons.Left Then

            ' Releasing mouse capture and then sending a caption-area button-down tells Windows
            ' the title bar was pressed, so it moves the window as the mouse drags.
            ReleaseCapture()
            SendMessage(Me.FindForm().Handle, WM_NCLBUTTONDOWN, HTCAPTION, 0)
        End If
    End Sub

End Class
