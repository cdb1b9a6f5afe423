''' <summary>
''' The start screen: the program's name and version and what the start is doing, which the start
''' code writes into GlobalVariables.SplashInfo (e.g. "Loading last database..."). It stays until
''' MainForm's tmrSplashCloser closes it after the main window has come up.
''' </summary>
Public Class Splash

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.lblVersion.Text = "Version " & [Global].appInfo.Version
        ShowInfo()
    End Sub

#Region " Methods "
    ''' <summary>
    ''' Shows the current SplashInfo; while it is empty the designer's "Starting..." stays.
    ''' </summary>
    Private Sub ShowInfo()
        Dim info As String = GlobalVariables.SplashInfo
        If info IsNot Nothing AndAlso info.Length <> 0 AndAlso info <> lblInfo.Text Then
            lblInfo.Text = info
            lblInfo.Refresh()
        End If
    End Sub
#End Region

#Region " Event Handlers "
    ''' <summary>
    ''' SplashInfo is a plain field with no change event, so it is read a few times a second
    ''' while the start runs (and whenever the start lets messages through).
    ''' </summary>
    Private Sub tmrInfo_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrInfo.Tick
        ShowInfo()
    End Sub

    Private Sub Splash_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        tmrInfo.Start()
    End Sub

    Private Sub Splash_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        tmrInfo.Stop()
    End Sub
#End Region

End Class
