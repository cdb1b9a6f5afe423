''' <summary>
''' Shows machine details supplied by the caller and lets the user drag the window by its picture,
''' panel or title label. ComputerInfo must run before the unlock button is used, since it stores
''' the key sent to the licensing service. A successful unlock sets Unlocked and closes with
''' DialogResult OK, while Purchase closes with Abort.
''' </summary>
Public Class UnlockCurrentLicense

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        lblComputerInfo.Text = Nothing
    End Sub

    Const WM_NCLBUTTONDOWN As Integer = &HA1
    Const HTCAPTION As Integer = 2


    ''' <summary>
    ''' Telling Windows that the left button went down on the caption makes the window move with the
    ''' mouse, as a title-bar drag would.
    ''' </summary>
    Private Sub picPictureBox1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picPictureBox1.MouseDown, pnlPanel1.MouseDown, lblTitle.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ReleaseCapture()
            SendMessage(MyBase.FindForm.Handle, WM_NCLBUTTONDOWN, HTCAPTION, 0)
        End If
    End Sub

    Private _Key As Guid

    Public Sub ComputerInfo(ByVal info As String, ByVal appActivateKey As Guid)
        Dim infos() As String = info.Split("%")

        _Key = appActivateKey

        For Each line As String In infos
            ' A nonzero trimmed length counts as true, so blank entries are skipped: "A%%B" gives
            ' the lines "A" and "B".
            If Not line Is Nothing AndAlso line.Trim.Length Then
                Me.lblComputerInfo.Text &= line & Environment.NewLine
            End If
        Next
    End Sub

    Private Sub cmdPurchase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPurchase.Click
        ' Abort is set before closing so the caller can tell a purchase apart from a plain close,
        ' which leaves the default result.
        Me.DialogResult = DialogResult.Abort
        Me.Close()

        Try
            System.Diagnostics.Process.Start("http://www.vendor-shop.example/purchase.aspx?model=" & GlobalVariables.AppModel.ToString)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Public ReadOnly Property Unlocked() As Boolean
        Get
            Return _Unlocked
        End Get
    End Property

    Private _Unlocked As Boolean

    Private Sub cmdActivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdActivate.Click
        Me.Cursor = Cursors.WaitCursor

        Try
            Dim license As New TaskPilotVerifyLicense.License
            license.Timeout = 10000

            Dim result As TaskPilotVerifyLicense.LicenseResults
            result = license.UnActivateLicense(_Key)

            Me.Cursor = Cursors.Default

            ' Only a positive Value unlocks; any other result leaves the form open and Unlocked
            ' false.
            If result.Value > 0 Then
                _Unlocked = True

                Me.DialogResult = DialogResult.OK
                Me.Close()
            End If

        Catch exp As Exception
            MessageBox.Show(exp.Message)
        End Try

    End Sub
End Class
