' Provides shared helpers for creating folders, binary-serializing objects to and from files, and
' showing Notifier messages. Each modal prompt builds its own Notifier. ShowMessage reuses one
' shared window and ShowWarningMessage reuses another. An auto-hidden message needs two calls in
' order: ShowMessage with autoHide creates a 400 ms HideTimer, then HideMessage starts it, and the
' Elapsed handler hides the window. A later ShowMessage without autoHide cancels a timer that is
' still pending. DateCalendarTask only holds a start date and an end date.
Imports System.Runtime.Serialization.formatters.binary
Imports System.IO
Public Class DateCalendarTask
    Private _EndDate As Date
    Private _StartDate As Date

    Public Property StartDate() As Date
        Get
            Return _StartDate
        End Get

        Set(ByVal Value As Date)
            _StartDate = Value
        End Set
    End Property
    Public Property EndDate() As Date
        Get
            Return _EndDate
        End Get

        Set(ByVal Value As Date)
            _EndDate = Value
        End Set
    End Property

End Class
Public Class Helper
    Public Shared Function IsFolderAvailable(ByVal folderName As String) As Boolean
        Return Helper.IsFolderAvailable(folderName, False)
    End Function
    ''' <summary>
    ''' Returns True if the folder exists or was just created. If creation was not requested, or it
    ''' failed and an error box was shown, the function falls through to the Boolean default, False.
    ''' </summary>
    Public Shared Function IsFolderAvailable(ByVal folderName As String, ByVal createIfNotThere As Boolean) As Boolean
        If Directory.Exists(folderName) Then Return True

        If createIfNotThere Then
            Try
                Directory.CreateDirectory(folderName)
                Return True
            Catch ex As Exception
                helper.ShowMessageBox("Unable to Create Subfolder """ & folderName & """.", "Error", MessageBoxIcon.Exclamation, MessageBoxButtons.OK)
            End Try
        End If
    End Function

    ' Serialize an object to a file...
    Public Shared Sub SerializeObjectToFile(ByVal objectToSave As Object, ByVal path As String)
        Dim binaryFormatter As New BinaryFormatter
        Try
            ' FileMode.Create overwrites an existing file, and FileShare.None keeps other readers
            ' and writers out until the stream closes. Serialization errors propagate to the
            ' caller.
            Using fileStream As New FileStream(path, FileMode.Create, FileAccess.Write, FileShare.None)
                binaryFormatter.Serialize(fileStream, objectToSave)
            End Using
        Catch
            Throw
        End Try
    End Sub
    'Deserialize a file to an object...
    Public Shared Function DeserializeObjectFromFile(ByVal path As String) As Object
        Dim binaryFormatter As New BinaryFormatter
        Try
            ' A missing file yields Nothing rather than an exception; callers must cast the
            ' returned object to the type they expect.
            If Not File.Exists(path) Then Return Nothing
            Using fileStream As New FileStream(path, FileMode.Open, FileAccess.Read)
                Dim objectToSerialize As Object
                objectToSerialize = binaryFormatter.Deserialize(fileStream)
                Return objectToSerialize
            End Using
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' WithEvents lets the Handles clauses below attach to whichever timer instance is assigned
    ''' later.
    ''' </summary>
    Private Shared WithEvents HideTimer As Timers.Timer
    Private Shared WithEvents HideTimerWarning As Timers.Timer


    ''' <summary>
    ''' Set by HideMessage. Cleared by HideCurrentMessageNow or by a ShowMessage without autoHide,
    ''' which also stops the timer.
    ''' </summary>
    Private Shared _TimeStarted As Boolean
    Private Shared _Notification As Notifier
    Private Shared _NotificationWarning As Notifier
    Public Shared Function ShowMessageBox(ByVal message As String, ByVal caption As String, ByVal displayIcon As System.Windows.Forms.MessageBoxIcon, ByVal buttonStyle As System.Windows.Forms.MessageBoxButtons, Optional ByVal ShowAtTopRightCorner As Boolean = False _
    , Optional ByVal AutomaticallyHide As Boolean = False, Optional ByVal CheckBoxVisible As Boolean = False, Optional ByVal CheckBoxMessage As String = Nothing, Optional ByRef CheckBoxChecked As Boolean = False, Optional ByVal TopMost As Boolean = False) As DialogResult
        ' Every call uses its own modal Notifier, which is closed and disposed before the chosen
        ' DialogResult is returned.
        Dim tp As New Notifier
        tp.MessageText = message
        tp.ImageType = displayIcon

        tp.Buttons = buttonStyle
        If Not caption Is Nothing Then tp.Title = caption
        tp.AutoHide = AutomaticallyHide
        tp.ShowAtTopRightCorner = ShowAtTopRightCorner
        tp.ShowButton = True
        tp.TopMost = TopMost
        tp.CheckButtonVisible = CheckBoxVisible
        tp.CheckButtonMessage = CheckBoxMessage
        tp.IsButtonChecked = CheckBoxChecked

        Dim RES As DialogResult = tp.ShowDialog
        ' Copies the check box state back through the ByRef parameter; this must come before
        ' Dispose.
        CheckBoxChecked = tp.IsButtonChecked
        tp.Close()
        tp.Dispose()
        Return RES
    End Function
    Public Shared Sub ShowMessage(ByVal message As String, ByVal messageType As System.Windows.Forms.MessageBoxIcon)

        Helper.ShowMessage(message, messageType, False)
    End Sub
    Public Shared Sub ShowMessage(ByVal message As String, ByVal messageType As System.Windows.Forms.MessageBoxIcon, ByVal autoHide As Boolean)
        Try
            If _Notification Is Nothing Then _Notification = New Notifier
            ' In auto-hide mode the button is hidden and the timer is created, but it does not
            ' start until HideMessage is called. In the other mode a running timer is stopped, so
            ' it cannot hide the new message early.
            If autoHide Then
                _Notification.AutoHide = True
                _Notification.ShowButton = False

                ' Setting SynchronizingObject makes Elapsed run on the Notifier's UI thread.
                ' HideMessage rebinds it in case the Notifier has been replaced since then.
                If HideTimer Is Nothing Then HideTimer = New Timers.Timer(400) : HideTimer.SynchronizingObject = _Notification
            Else
                _Notification.AutoHide = False
                _Notification.ShowButton = True
                If _TimeStarted Then
                    HideTimer.Stop()
                    _TimeStarted = False
                End If
            End If
            _Notification.MessageText = message
            _Notification.ImageType = messageType
            _Notification.Show()
            ' DoEvents lets the non-modal window paint right away, even if the caller keeps the UI
            ' thread busy afterwards.
            Application.DoEvents()
        Catch ex As ObjectDisposedException
            ' If the shared Notifier has already been disposed, a new one is created and the same
            ' setup runs again.
            _Notification = New Notifier
            If autoHide Then
                _Notification.AutoHide = True
                _Notification.ShowButton = False

                If HideTimer Is Nothing Then HideTimer = New Timers.Timer(400) : HideTimer.SynchronizingObject = _Notification
            Else
                _Notification.AutoHide = False
                _Notification.ShowButton = True
                If _TimeStarted Then
                    HideTimer.Stop()
                    _TimeStarted = False
                End If
            End If
            _Notification.MessageText = message
            _Notification.ImageType = messageType
            _Notification.Show()
            Application.DoEvents()
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Does nothing until an auto-hide ShowMessage has created the timer; otherwise the current
    ''' message hides about 400 ms later.
    ''' </summary>
    Public Shared Sub HideMessage()
        If HideTimer Is Nothing Then Exit Sub
        HideTimer.SynchronizingObject = _Notification
        HideTimer.Start()
        _TimeStarted = True
    End Sub
    Public Shared Sub HideCurrentMessageNow()
        If HideTimer IsNot Nothing Then HideTimer.Stop()
        _TimeStarted = False
        If Not _Notification Is Nothing Then
            _Notification.Hide()
            Application.DoEvents()
        End If
    End Sub

    ''' <summary>
    ''' The timer stops itself first, so each HideMessage call causes only one hide.
    ''' </summary>
    Private Shared Sub HideTimer_Elapsed(ByVal sender As System.Object, ByVal e As System.Timers.ElapsedEventArgs) Handles HideTimer.Elapsed
        HideTimer.Stop()
        If Not _Notification Is Nothing Then
            _Notification.Hide()
            Application.DoEvents()
        End If
    End Sub
    Private Shared Property msg As String

    Public Shared Sub ShowWarningMessage(ByVal message As String)
        ' Exits early when the same text is already showing in a visible warning window. A
        ' different text, or a hidden window, is shown again.
        If Not _NotificationWarning Is Nothing AndAlso msg = message AndAlso _NotificationWarning.Visible Then Exit Sub
        msg = message
        If _NotificationWarning Is Nothing Then _NotificationWarning = New Notifier
        _NotificationWarning.ShowButton = True
        _NotificationWarning.LoadWarning(message)
        _NotificationWarning.Show()
        Application.DoEvents()
    End Sub
    Private Shared Sub HideTimerWarning_Elapsed(ByVal sender As System.Object, ByVal e As System.Timers.ElapsedEventArgs) Handles HideTimerWarning.Elapsed
        HideTimerWarning.Stop()
        If Not _NotificationWarning Is Nothing Then
            _NotificationWarning.Hide()
            Application.DoEvents()
        End If
    End Sub
End Class
