''' <summary>
''' Displays a message dialog whose header image, title, message, optional checkbox and buttons are
''' set through properties before it is shown. Placement is decided once in the Load handler from
''' ShowAtTopRightCorner, so that property must be set before the form is shown. On the first
''' activation the Loaded flag is set and, if AutoHide is true, a timer starts that closes the form
''' on its first tick. OK and Cancel both just close the form, and a left press on the header image,
''' title or picture box lets the user drag the window.
''' </summary>
Public Class Notifier

    ''' <summary>
    ''' Win32 message and hit-test values, used together in the mouse-down handler to make a press
    ''' in the client area act like a press on the title bar.
    ''' </summary>
    Private Const WM_NCLBUTTONDOWN As Integer = &HA1
    Private Const HTCAPTION As Integer = 2


    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#Region "Special properties"


    ''' <summary>
    ''' Reads and writes the checkbox state directly, so the value can be read after the dialog
    ''' closes.
    ''' </summary>
    Public Property IsButtonChecked() As Boolean
        Get
            Return chkUserSetting.Checked
        End Get
        Set(ByVal Value As Boolean)
            chkUserSetting.Checked = Value
        End Set
    End Property

    Public WriteOnly Property CheckButtonMessage() As String
        Set(ByVal Value As String)
            chkUserSetting.Text = Value
        End Set
    End Property

    Public WriteOnly Property CheckButtonVisible() As Boolean
        Set(ByVal Value As Boolean)
            chkUserSetting.Visible = Value
        End Set
    End Property

    ''' <summary>
    ''' Holds the last assigned icon even when no image matches it.
    ''' </summary>
    Dim _ImageType As MessageBoxIcon
    Public Property ImageType() As MessageBoxIcon
        Get
            Return _ImageType
        End Get
        Set(ByVal Value As MessageBoxIcon)
            _ImageType = Value

            Dim oImage As System.Drawing.Image = Nothing

            ' Only one Case runs, the first whose value matches; a value matching no Case leaves
            ' the current header image in place.
            Select Case Value
                Case MessageBoxIcon.Warning
                    oImage = Images.GetImageFromAssembly("msgbox_Warning.png")
                Case MessageBoxIcon.Information
                    oImage = Images.GetImageFromAssembly("msgbox_Information.png")
                Case MessageBoxIcon.Question
                    oImage = Images.GetImageFromAssembly("msgbox_Question.png")
                Case MessageBoxIcon.Exclamation
                    oImage = Images.GetImageFromAssembly("msgbox_Exclamation.png")
                Case MessageBoxIcon.Error
                    oImage = Images.GetImageFromAssembly("msgbox_Error.png")
                Case MessageBoxIcon.Asterisk
                    oImage = Images.GetImageFromAssembly("msgbox_Asterisk.png")
                ' The raw value 128 is not one of the named icons used here and selects the clock
                ' image.
                Case 128
                    oImage = Images.GetImageFromAssembly("msgbox_clock.png")
                Case MessageBoxIcon.Stop
                    oImage = Images.GetImageFromAssembly("msgbox_Stop.png")
            End Select

            If (Not oImage Is Nothing) Then
                picHeader.Image = oImage
            End If
        End Set
    End Property

    ''' <summary>
    ''' Puts the text in the title label, not the message label, and forces the OK button visible.
    ''' </summary>
    Sub LoadWarning(ByVal text As String)
        lblTitle.Text = text
        ImageType = MessageBoxIcon.Warning
        cmdOK.Visible = True
    End Sub

    Public WriteOnly Property Buttons() As System.Windows.Forms.MessageBoxButtons


        Set(ByVal Value As System.Windows.Forms.MessageBoxButtons)
            ' Values other than these three change nothing, so any buttons shown by the designer
            ' stay as they were.
            Select Case Value
                Case MessageBoxButtons.OK
                    Me.cmdOK.Visible = True
                Case MessageBoxButtons.OKCancel
                    Me.cmdOK.Visible = True
                    Me.cmdCancel.Visible = True
                    ' The 30-pixel shift is applied each time the property is set, so setting
                    ' OKCancel twice moves both buttons 60 pixels left.
                    cmdOK.Left -= 30
                    cmdCancel.Left -= 30
                Case System.Windows.Forms.MessageBoxButtons.YesNo
                    Me.cmdOK.Visible = True
                    Me.cmdCancel.Visible = True
                    cmdOK.Left -= 30
                    cmdCancel.Left -= 30
                    cmdOK.Text = "Yes"
                    cmdCancel.Text = "No"
                    cmdOK.DialogResult = DialogResult.Yes
                    cmdCancel.DialogResult = DialogResult.No
            End Select
        End Set
    End Property

    Public WriteOnly Property ShowButton() As Boolean


        Set(ByVal Value As Boolean)
            Me.cmdOK.Visible = Value
        End Set
    End Property

    Public WriteOnly Property Title() As String
        Set(ByVal Value As String)
            Me.lblTitle.Text = Value
        End Set
    End Property

    Dim _Message As String
    Public Property MessageText() As String
        Get
            Return _Message
        End Get
        Set(ByVal Value As String)
            _Message = Value
            ' The getter returns this cached copy, not the label's current text.
            Me.lblNotification.Text = _Message
        End Set
    End Property



#End Region


    Private Sub pnlPanel1_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Hide()
    End Sub

    Dim _PositionTopRight As Boolean = False
    Public Property ShowAtTopRightCorner() As Boolean
        Get
            Return _PositionTopRight
        End Get
        Set(ByVal Value As Boolean)
            _PositionTopRight = Value
        End Set
    End Property
    Private Sub Notifier_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Example: with a 1920 x 1040 working area and a 400 x 200 form, the top-right branch
        ' gives Left 1520 and Top at the working area's top, and the centred branch gives Left 760
        ' and Top 420.
        If ShowAtTopRightCorner Then
            Me.Left = Screen.PrimaryScreen.WorkingArea.Right - Me.Width
            Me.Top = Screen.PrimaryScreen.WorkingArea.Top
        Else
            Me.Left = CInt(Screen.PrimaryScreen.WorkingArea.Width / 2 - Me.Width / 2)
            Me.Top = CInt(Screen.PrimaryScreen.WorkingArea.Height / 2 - Me.Height / 2)
        End If
    End Sub

    Dim _AutoHide As Boolean = False
    Public Property AutoHide() As Boolean
        Get
            Return _AutoHide
        End Get
        Set(ByVal Value As Boolean)
            _AutoHide = Value
            ' Turning AutoHide off stops a running timer, but turning it on after the first
            ' activation does not start it, because only the Activated handler starts it.
            If Not Value Then tmrTimer1.Stop()
        End Set
    End Property

    Private Sub tmrTimer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrTimer1.Tick
        ' Stopping first ensures the form is closed only once, after exactly one interval.
        tmrTimer1.Stop()
        Me.Close()
    End Sub

    Private Sub Notifier_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' Activated fires again whenever the form regains focus, and this flag limits the timer
        ' start to the first activation.
        If Not Loaded Then
            Loaded = True
            If AutoHide Then tmrTimer1.Start()
        End If
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Me.Close()
    End Sub

    Dim _Loaded As Boolean
    Public Property Loaded() As Boolean
        Get
            Return _Loaded
        End Get
        Set(ByVal Value As Boolean)
            _Loaded = Value
        End Set
    End Property

    Private Sub picPictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picHeader.MouseDown, lblTitle.MouseDown, picPictureBox1.MouseDown
        If e.Button = MouseButtons.Left Then
            ' Releasing mouse capture and sending a non-client button-down with the caption
            ' hit-test value makes Windows begin its normal window drag, as if the title bar had
            ' been pressed.
            Call ReleaseCapture()
            Call SendMessage(Me.FindForm.Handle, WM_NCLBUTTONDOWN, HTCAPTION, 0)
        End If
    End Sub

End Class
