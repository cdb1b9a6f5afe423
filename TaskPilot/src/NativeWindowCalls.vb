''' <summary>
''' The two window calls by which the captionless dialogs (About, RegForm, SyncDB, TaskSorter and
''' the others that drag by their header) let a press on their header move the window. ReleaseCapture and SendMessage(WM_NCLBUTTONDOWN, HTCAPTION) hand
''' the press to the window manager as if the title bar had been pressed. Where the window
''' library is missing (under Mono there is no user32), the press stays with the control and the
''' form follows the cursor here until the left button is let go, as the header control
''' (BorderControl) does.
''' </summary>
Friend Module NativeWindowCalls

    Private Const WM_NCLBUTTONDOWN As Integer = &HA1
    Private Const HTCAPTION As Integer = 2

    ''' <summary>
    ''' Set once a window call has been found missing; from then on the form is moved here.
    ''' </summary>
    Private _NoNativeWindowCalls As Boolean

    Private Declare Function NativeReleaseCapture Lib "user32" Alias "ReleaseCapture" () As Integer
    Private Declare Function NativeSendMessage Lib "user32" Alias "SendMessageA" (ByVal hwnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer

    Public Function ReleaseCapture() As Integer
        If Not _NoNativeWindowCalls Then
            Try
                Return NativeReleaseCapture()
            Catch ex As DllNotFoundException
                _NoNativeWindowCalls = True
            Catch ex As EntryPointNotFoundException
                _NoNativeWindowCalls = True
            End Try
        End If
        ' The capture is kept: the pressed control goes on receiving the mouse while it moves.
        Return 0
    End Function

    Public Function SendMessage(ByVal hwnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
        If Not _NoNativeWindowCalls Then
            Try
                Return NativeSendMessage(hwnd, wMsg, wParam, lParam)
            Catch ex As DllNotFoundException
                _NoNativeWindowCalls = True
            Catch ex As EntryPointNotFoundException
                _NoNativeWindowCalls = True
            End Try
        End If

        If wMsg = WM_NCLBUTTONDOWN AndAlso wParam = HTCAPTION Then
            Dim frm As Form = TryCast(Control.FromHandle(hwnd), Form)
            If Not frm Is Nothing Then FollowCursor(frm)
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Moves the form with the cursor while the left button stays down. Screen coordinates are
    ''' used, so moving the form under the cursor does not feed back into the offset.
    ''' </summary>
    Private Sub FollowCursor(ByVal frm As Form)
        Dim cursorStart As Point = Cursor.Position
        Dim formStart As Point = frm.Location
        Dim mover As New Timer
        mover.Interval = 15
        AddHandler mover.Tick, Sub(sender As Object, e As EventArgs)
                                   If frm.IsDisposed OrElse (Control.MouseButtons And MouseButtons.Left) = 0 Then
                                       mover.Stop()
                                       mover.Dispose()
                                       Return
                                   End If
                                   Dim pos As Point = Cursor.Position
                                   frm.Location = New Point(formStart.X + (pos.X - cursorStart.X), formStart.Y + (pos.Y - cursorStart.Y))
                               End Sub
        mover.Start()
    End Sub

End Module
