' Shows version history in a form that has no standard border: a timer tick loads an RTF file from
' the application folder into the text control once. A left-button press in the picture box
' handler lets the user drag the window by posing as a title-bar click. Cancel and the border
' control's close button both close the form.
Imports System
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.IO


Partial Public Class ChangeHistory

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Sending WM_NCLBUTTONDOWN with HTCAPTION makes Windows treat the press as a title-bar click,
    ''' so it starts a window move.
    ''' </summary>
    Private Const WM_NCLBUTTONDOWN As Integer = &HA1
    Private Const HTCAPTION = 2

    Private Sub picPictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            ' Capture must be released first, or the control keeps the mouse and the move never
            ' starts.
            ReleaseCapture()
            SendMessage(FindForm.Handle, WM_NCLBUTTONDOWN, HTCAPTION, 0)
        End If
    End Sub

    <DllImport("user32", EntryPoint:="ReleaseCapture", CharSet:=CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)> Private Shared Function ReleaseCapture() As Integer

    End Function

    <DllImport("user32", EntryPoint:="SendMessageA", CharSet:=CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)> Private Shared Function SendMessage(ByVal hwnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer

    End Function

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub borderControl1_CloseButtonClicked()
        Me.Close()
    End Sub

    Private Sub borderControl1_CloseButtonClicked1() Handles borderControl1.CloseButtonClicked
        Me.Close()
    End Sub

    Private Sub tmrTimer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrTimer1.Tick
        Try
            ' Stopping the timer first means the file is loaded on only one tick.
            tmrTimer1.Stop()

            Dim filepath As String = [Global].appInfo.Path & "\VersionHistory.rtf"

            ' If the file is missing, the control stays empty and no error is raised.
            If File.Exists(filepath) Then
                Dim loadSettings As New TXTextControl.LoadSettings()
                ' Any read or load failure is caught and ignored, so the form stays open with
                ' whatever text was already loaded.
                Using inputStream As New FileStream(filepath, FileMode.Open, FileAccess.Read)
                    textControl1.Load(inputStream, TXTextControl.StreamType.RichTextFormat, loadSettings)
                End Using
            End If
        Catch ex As IOException
        Catch ex As Exception

        End Try

    End Sub
End Class
