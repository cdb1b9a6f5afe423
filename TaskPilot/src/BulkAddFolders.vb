''' <summary>
''' A borderless dialog that collects a list of folder names, one per line of its text box, and
''' whether they go at the root or under a given project. The caller runs SetFolder before showing
''' it, then reads IsRootFolder and Folders after an OK result.
''' </summary>
Public Class BulkAddFolders
    Inherits BaseForm
    Const WM_NCLBUTTONDOWN As Integer = &HA1
    Const HTCAPTION As Integer = 2

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Public ReadOnly Property IsRootFolder() As Boolean
        Get
            ' With the subfolder option disabled (no project given to SetFolder), the folders can
            ' only go at the root.
            If chkSubFolders.Enabled = False Then Return True
            If chkRoot.Checked = True Then Return True
            Return False
        End Get
    End Property

    Public Sub SetFolder(ByVal folder As Project)
        If folder Is Nothing = True Then
            chkRoot.Checked = True
            chkSubFolders.Enabled = False
        Else
            ' The checkbox caption serves as the format string, so its {0} placeholder becomes the
            ' project name.
            chkSubFolders.Text = String.Format(chkSubFolders.Text, folder.Name)
            chkSubFolders.Checked = True
        End If
    End Sub

#Region " Windows Form Designer generated code "

    Private Sub picPictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblLabel4.MouseDown
        If e.Button = MouseButtons.Left Then
            ' Releasing mouse capture and posting a caption hit to the form makes Windows drag the
            ' window as if its title bar were grabbed.
            ReleaseCapture()
            SendMessage(Me.FindForm().Handle, WM_NCLBUTTONDOWN, HTCAPTION, 0)
        End If
    End Sub

    ReadOnly Property Folders() As String()
        Get
            Return Me._Folders
        End Get
    End Property

    ''' <summary>
    ''' Stays Nothing unless the dialog closes through OK, so callers should check DialogResult
    ''' first.
    ''' </summary>
    Private _Folders As String()

    Private Sub borderControl1_CloseButtonClicked() Handles borderControl1.CloseButtonClicked
        Me.Close()
    End Sub

    Private Sub BulkAddFolders_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        txtFolders.Focus()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Me.DialogResult = DialogResult.OK
        ' Lines gives one entry per text line, blank lines included.
        _Folders = txtFolders.Lines
        Me.Close()
    End Sub

#End Region

End Class
