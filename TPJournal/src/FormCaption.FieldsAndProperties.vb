Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices

''' <summary>
''' The caption control's state: its fields, its constructor, the properties that OnPaint and the
''' mouse handlers read, and the window calls that let the header move the form. The host
''' program shows the same control under the name BorderControl.
''' </summary>
Partial Public Class FormCaption
    Inherits System.Windows.Forms.UserControl

#Region "Fields"

    ' Button images. The close images are built on the first paint that shows the close button;
    ' the four arrow images are built in New.
    Private _CloseButtonImage As Image
    Private _CloseButtonHoverImage As Image
    Private _CloseButtonDownImage As Image
    Private _CurrentCloseButtonImage As Image
    Private _CollapseImage As Image
    Private _CollapseImageHover As Image
    Private _CollapseImageExpand As Image
    Private _CollapseImageExpandHover As Image
    Private _CurrentCollapseButtonImage As Image

    ' Hit-test state, set by OnPaint and the mouse handlers.
    Private _CloseButtonRectangle As Rectangle
    Private _CollapseRectangle As Rectangle
    Private _StartingPoint As Point
    Private _CloseButtonHasFocus As Boolean
    Private _CollapseButtonHasFocus As Boolean
    Private _MouseDownPressed As Boolean

    ' Collapsing: the children and their visibility, and the height to restore.
    Private _ChildControls As New ArrayList
    Private _CollapsedMode As CollapsePosition = CollapsePosition.Expanded
    Private _TempHeight As Integer
    Private _CurrentControl As Control

    ' Behaviour switches.
    Private _bShowCloseButton As Boolean
    Private _bShowCollapseButton As Boolean = True
    Private _HideOnCloseClick As Boolean
    Private _bMagentaCorners As Boolean
    Private _bDragFormByHeader As Boolean
    Private _bEnterKeyTabsNextControl As Boolean

    ' Border.
    Private _BorderStyle As BorderControlBorderStyle
    Private _BorderColor As Color = Color.SteelBlue
    Private _RoundCorners As RoundCorners
    Private _TopMargin As Integer

    ' Header.
    Private _bShowHeader As Boolean = True
    Private _HeaderHeight As Integer = 24
    Private _bGradientHeader As Boolean = True
    Private _HeaderBackColor As Color = Color.LightSteelBlue
    Private _HeaderGradientColor1 As Color = Color.LightSteelBlue
    Private _HeaderGradientColor2 As Color = Color.White
    Private _HeaderBackgroundImage As Image
    Private _bHeaderBottomBorder As Boolean
    Private _HeaderBottomBorderColor As Color = Color.SteelBlue
    Private _HeaderFont As Font = New Font("Tahoma", 8.25!, FontStyle.Bold)
    Private _HeaderForecolor As Color = Color.Black
    Private _HeaderImage As Image
    Private _HeaderImageLocation As Point = New Point(3, 3)
    Private _CaptionLocation As Point = New Point(5, 5)

    ' Body fill.
    Private _FillStyle As FillStyle = FillStyle.Normal
    Private _FillColor As Color = Color.White
    Private _FillGradientColor1 As Color = Color.White
    Private _FillGradientColor2 As Color = Color.LightSteelBlue
    Private _FillGradientDirection As LinearGradientMode = LinearGradientMode.Vertical
    Private _BackGroundImageStyle As BackGroundImageStyle = BackGroundImageStyle.None
    Private _FillBackgroundImage As Image
    Private _FillBackgroundImageAngle As RotateFlipType = RotateFlipType.RotateNoneFlipNone
    Private _intFillBackgroundImageHeight As Integer = -1
    Private _ImageFlipped As Boolean

    ' The form being moved by the header where the window manager cannot be asked to do it.
    Private _DragForm As Form
    Private _DragCursorStart As Point
    Private _DragFormStart As Point

#End Region

    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

        ' Everything is painted here, and the buttons and border follow the width, so a resize
        ' repaints the whole control.
        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or _
                    ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or _
                    ControlStyles.SupportsTransparentBackColor, True)

        ' The up arrow collapses an expanded control, the down arrow expands a collapsed one.
        Me._CollapseImage = Me.GetArrowButton()
        Me._CollapseImageHover = Me.GetArrowHover()
        Me._CollapseImageExpand = Me.GetArrowButtonExpand()
        Me._CollapseImageExpandHover = Me.GetArrowButtonExpandHover()

        AddHandler Me.MouseMove, AddressOf Me.HeaderDrag_MouseMove
        AddHandler Me.MouseUp, AddressOf Me.HeaderDrag_MouseUp
        AddHandler Me.MouseCaptureChanged, AddressOf Me.HeaderDrag_CaptureChanged
    End Sub

#Region "Border"

    ''' <summary>
    ''' Border draws the frame in BorderColor with the corners that RoundCorners asks for, and keeps
    ''' the body fill inside it. It hides the UserControl's own border style.
    ''' </summary>
    <DefaultValue(GetType(BorderControlBorderStyle), "None")> _
    <DescriptionAttribute("Draw a one pixel border around the control.")> _
    Public Shadows Property BorderStyle() As BorderControlBorderStyle
        Get
            Return Me._BorderStyle
        End Get
        Set(ByVal Value As BorderControlBorderStyle)
            Me._BorderStyle = Value
            Me.Invalidate()
        End Set
    End Property

    <DefaultValue(GetType(Color), "SteelBlue")> _
    Public Property BorderColor() As Color
        Get
            Return Me._BorderColor
        End Get
        Set(ByVal Value As Color)
            Me._BorderColor = Value
            Me.Invalidate()
        End Set
    End Property

    <DefaultValue(GetType(RoundCorners), "None")> _
    <DescriptionAttribute("Which corners of the border are rounded.")> _
    Public Property RoundCorners() As RoundCorners
        Get
            Return Me._RoundCorners
        End Get
        Set(ByVal Value As RoundCorners)
            Me._RoundCorners = Value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Rows left empty above the header; the header, the buttons and the drag strip move down by
    ''' this much.
    ''' </summary>
    <DefaultValue(0)> _
    Public Property TopMargin() As Integer
        Get
            Return Me._TopMargin
        End Get
        Set(ByVal Value As Integer)
            Me._TopMargin = Value
            Me.Invalidate()
        End Set
    End Property

#End Region

#Region "Header"

    <DefaultValue(True)> _
    Public Property ShowHeader() As Boolean
        Get
            Return Me._bShowHeader
        End Get
        Set(ByVal Value As Boolean)
            Me._bShowHeader = Value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' The buttons are sized from it: the close button is HeaderHeight - 5 square, the collapse
    ''' button HeaderHeight - 6.
    ''' </summary>
    <DefaultValue(24)> _
    Public Property HeaderHeight() As Integer
        Get
            Return Me._HeaderHeight
        End Get
        Set(ByVal Value As Integer)
            Me._HeaderHeight = Value
            Me.Invalidate()
        End Set
    End Property

    <DefaultValue(True)> _
    <DescriptionAttribute("Fill the header from HeaderGradientColor1 to HeaderGradientColor2; otherwise with HeaderBackColor.")> _
    Public Property GradientHeader() As Boolean
        Get
            Return Me._bGradientHeader
        End Get
        Set(ByVal Value As Boolean)
            Me._bGradientHeader = Value
            Me.Invalidate()
        End Set
    End Property

    <DefaultValue(GetType(Color), "LightSteelBlue")> _
    Public Property HeaderBackColor() As Color
        Get
            Return Me._HeaderBackColor
        End Get
        Set(ByVal Value As Color)
            Me._HeaderBackColor = Value
            Me.Invalidate()
        End Set
    End Property

    <DefaultValue(GetType(Color), "LightSteelBlue")> _
    Public Property HeaderGradientColor1() As Color
        Get
            Return Me._HeaderGradientColor1
        End Get
        Set(ByVal Value As Color)
            Me._HeaderGradientColor1 = Value
            Me.Invalidate()
        End Set
    End Property

    <DefaultValue(GetType(Color), "White")> _
    Public Property HeaderGradientColor2() As Color
        Get
            Return Me._HeaderGradientColor2
        End Get
        Set(ByVal Value As Color)
            Me._HeaderGradientColor2 = Value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' When set, it is stretched over the header in place of the colour fill.
    ''' </summary>
    <DefaultValue(GetType(System.Drawing.Image), "Nothing")> _
    Public Property HeaderBackgroundImage() As System.Drawing.Image
        Get
            Return Me._HeaderBackgroundImage
        End Get
        Set(ByVal Value As System.Drawing.Image)
            Me._HeaderBackgroundImage = Value
            Me.Invalidate()
        End Set
    End Property

    <DefaultValue(False)> _
    <DescriptionAttribute("Draw a line under the header.")> _
    Public Property HeaderBottomBorder() As Boolean
        Get
            Return Me._bHeaderBottomBorder
        End Get
        Set(ByVal Value As Boolean)
            Me._bHeaderBottomBorder = Value
            Me.Invalidate()
        End Set
    End Property

    <DefaultValue(GetType(Color), "SteelBlue")> _
    Public Property HeaderBottomBorderColor() As Color
        Get
            Return Me._HeaderBottomBorderColor
        End Get
        Set(ByVal Value As Color)
            Me._HeaderBottomBorderColor = Value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Font of the header text. Nothing keeps the current font, because the text is always drawn.
    ''' </summary>
    Public Property HeaderFont() As Font
        Get
            Return Me._HeaderFont
        End Get
        Set(ByVal Value As Font)
            If Not Value Is Nothing Then
                Me._HeaderFont = Value
                Me.Invalidate()
            End If
        End Set
    End Property

    <DefaultValue(GetType(Color), "Black")> _
    Public Property HeaderForecolor() As Color
        Get
            Return Me._HeaderForecolor
        End Get
        Set(ByVal Value As Color)
            Me._HeaderForecolor = Value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Drawn at its own size at HeaderImageLocation, before the text.
    ''' </summary>
    <DefaultValue(GetType(System.Drawing.Image), "Nothing")> _
    Public Property HeaderImage() As System.Drawing.Image
        Get
            Return Me._HeaderImage
        End Get
        Set(ByVal Value As System.Drawing.Image)
            Me._HeaderImage = Value
            Me.Invalidate()
        End Set
    End Property

    Public Property HeaderImageLocation() As Point
        Get
            Return Me._HeaderImageLocation
        End Get
        Set(ByVal Value As Point)
            Me._HeaderImageLocation = Value
            Me.Invalidate()
        End Set
    End Property

    <DescriptionAttribute("Where the header text starts.")> _
    Public Property CaptionLocation() As Point
        Get
            Return Me._CaptionLocation
        End Get
        Set(ByVal Value As Point)
            Me._CaptionLocation = Value
            Me.Invalidate()
        End Set
    End Property

    <DefaultValue(True)> _
    <DescriptionAttribute("Show the arrow button that collapses the control to its header")> _
    Public Property ShowCollapseButton() As Boolean
        Get
            Return Me._bShowCollapseButton
        End Get
        Set(ByVal Value As Boolean)
            Me._bShowCollapseButton = Value
            Me.Invalidate()
        End Set
    End Property

#End Region

#Region "Body fill"

    ''' <summary>
    ''' Normal fills the body with FillColor; the other styles fill it with a gradient.
    ''' </summary>
    <DefaultValue(GetType(FillStyle), "Normal")> _
    Public Property FillStyle() As FillStyle
        Get
            Return Me._FillStyle
        End Get
        Set(ByVal Value As FillStyle)
            Me._FillStyle = Value
            Me.Invalidate()
        End Set
    End Property

    <DefaultValue(GetType(Color), "White")> _
    Public Property FillColor() As Color
        Get
            Return Me._FillColor
        End Get
        Set(ByVal Value As Color)
            Me._FillColor = Value
            Me.Invalidate()
        End Set
    End Property

    <DefaultValue(GetType(Color), "White")> _
    Public Property FillGradientColor1() As Color
        Get
            Return Me._FillGradientColor1
        End Get
        Set(ByVal Value As Color)
            Me._FillGradientColor1 = Value
            Me.Invalidate()
        End Set
    End Property

    <DefaultValue(GetType(Color), "LightSteelBlue")> _
    Public Property FillGradientColor2() As Color
        Get
            Return Me._FillGradientColor2
        End Get
        Set(ByVal Value As Color)
            Me._FillGradientColor2 = Value
            Me.Invalidate()
        End Set
    End Property

    <DefaultValue(GetType(LinearGradientMode), "Vertical")> _
    Public Property FillGradientDirection() As LinearGradientMode
        Get
            Return Me._FillGradientDirection
        End Get
        Set(ByVal Value As LinearGradientMode)
            Me._FillGradientDirection = Value
            Me.Invalidate()
        End Set
    End Property

#End Region

#Region "Moving the form by the header"

    ' ReleaseCapture and SendMessage(WM_NCLBUTTONDOWN, HTCAPTION) hand a press on the header to
    ' the window manager, which then moves the form as if its title bar had been pressed. Where
    ' the window library is missing, or lacks ReleaseCapture (a stand-in library may answer
    ' SendMessage without doing anything), the press stays with this control instead, and the
    ' form follows the cursor from the mouse moves it brings.

    Private Const HTCAPTION As Integer = 2

    ''' <summary>
    ''' Set once a window call has been found missing; from then on the form is moved here.
    ''' </summary>
    Private Shared _NoNativeWindowCalls As Boolean

    Private Declare Function NativeReleaseCapture Lib "user32" Alias "ReleaseCapture" () As Boolean
    Private Declare Auto Function NativeSendMessage Lib "user32" Alias "SendMessage" (ByVal hWnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer

    Private Function ReleaseCapture() As Boolean
        If Not _NoNativeWindowCalls Then
            Try
                Return NativeReleaseCapture()
            Catch ex As DllNotFoundException
                _NoNativeWindowCalls = True
            Catch ex As EntryPointNotFoundException
                _NoNativeWindowCalls = True
            End Try
        End If
        ' The capture is kept: the managed move needs the mouse moves that it brings.
        Return False
    End Function

    Private Function SendMessage(ByVal hWnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
        If Not _NoNativeWindowCalls Then
            Try
                Return NativeSendMessage(hWnd, wMsg, wParam, lParam)
            Catch ex As DllNotFoundException
                _NoNativeWindowCalls = True
            Catch ex As EntryPointNotFoundException
                _NoNativeWindowCalls = True
            End Try
        End If

        If wMsg = WM_NCLBUTTONDOWN AndAlso wParam = HTCAPTION Then
            Dim frm As Form = TryCast(Control.FromHandle(hWnd), Form)
            If Not frm Is Nothing Then
                Me._DragForm = frm
                Me._DragCursorStart = System.Windows.Forms.Cursor.Position
                Me._DragFormStart = frm.Location
                Me.Capture = True
            End If
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Screen coordinates are used, so moving the form under the cursor does not feed back into
    ''' the offset.
    ''' </summary>
    Private Sub HeaderDrag_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If Me._DragForm Is Nothing Then Exit Sub
        If e.Button <> Windows.Forms.MouseButtons.Left Then
            Me._DragForm = Nothing
            Exit Sub
        End If

        Dim pos As Point = System.Windows.Forms.Cursor.Position
        Me._DragForm.Location = New Point(Me._DragFormStart.X + (pos.X - Me._DragCursorStart.X), _
                                          Me._DragFormStart.Y + (pos.Y - Me._DragCursorStart.Y))
    End Sub

    Private Sub HeaderDrag_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If Me._DragForm Is Nothing Then Exit Sub
        Me._DragForm = Nothing
        Me.Capture = False
    End Sub

    Private Sub HeaderDrag_CaptureChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not Me.Capture Then
            Me._DragForm = Nothing
        End If
    End Sub

#End Region

End Class
