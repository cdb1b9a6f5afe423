' Paints a captioned panel and runs its header buttons. OnPaint fills the body and header, draws
' the collapse and close buttons, and stores their hit rectangles in _CollapseRectangle and
' _CloseButtonRectangle, which the mouse handlers and hover timers then test against. Mouse moves,
' presses and releases choose which stored button image is current and invalidate only that
' button, so the next paint shows the normal, hover or pressed state; the timers poll the cursor
' to restore the normal image once it has left. Collapsing goes through the CollapsedMode setter,
' which hides the tracked children and shrinks the control to its header, while OnResize keeps the
' height to restore on expand.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D


Partial Public Class FormCaption
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Raised from MouseUp only when a left press that began on the close button is released on it,
    ''' and before the control is hidden when HideOnCloseClick is set.
    ''' </summary>
    Public Event CloseButtonClicked As CloseButtonClickedEventHandler
    ''' <summary>
    ''' Collapsed and Expanded are raised on the mouse press over the collapse button, after
    ''' CollapsedMode has changed and the control has been resized; setting CollapsedMode in code
    ''' raises neither.
    ''' </summary>
    Public Event Collapsed As CollapsedEventHandler
    ''' <summary>
    ''' Raised straight after Hide when HideOnCloseClick is set, following CloseButtonClicked.
    ''' </summary>
    Public Event ControlHidden As ControlHiddenEventHandler
    Public Event Expanded As ExpandedEventHandler

    ''' <summary>
    ''' Draws in a fixed order so later layers cover earlier ones: body fill and fill image, header
    ''' background and bottom line, collapse then close button, border and corner pixels, and last
    ''' the header image and caption. Both button rectangles are reset to empty first, so a button
    ''' not drawn on this paint has an empty rectangle and every hit test against it fails.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)

        Me._CloseButtonRectangle = New Rectangle
        Me._CollapseRectangle = New Rectangle

        Dim LinearBrush As Brush = Nothing
        Dim i As Integer
        Dim intImageHeight As Integer
        Dim intControlHeight As Integer
        Dim intFillControlHeight As Integer

        Dim ControlRectangle As Rectangle
        Dim FillRectangle As Rectangle
        Dim LocationPoint As Point
        Dim x As Integer
        Dim penBlack As New Pen(New SolidBrush(Color.Transparent), 1)

        For x = 0 To Me.TopMargin
            e.Graphics.DrawLine(penBlack, 0, x, Me.Width - 1, x)
        Next

        ' Anchor for both header buttons, HeaderHeight - 2 in from the right edge and 5 below the
        ' top margin; Width 200, HeaderHeight 24 and TopMargin 4 give (178, 9).
        Me._StartingPoint = New Point(Me.Width - (Me.HeaderHeight - 2), Me.TopMargin + 5)

        ' Body heights below the header: intControlHeight for a body starting right at the
        ' header's bottom edge, intFillControlHeight one row less for a body starting under the
        ' header's bottom line. Height 300, TopMargin 4 and HeaderHeight 24 give 272 and 271.
        intControlHeight = Me.Height - (Me.TopMargin + Me.HeaderHeight)
        intFillControlHeight = Me.Height - (Me.TopMargin + Me.HeaderHeight + 1)

        ' -1 means the gradient and image cover the whole body: i is the height used when the
        ' header bottom line is drawn and intImageHeight when it is not, so both reach the
        ' control's bottom. Any other value is used as is for both and limits only
        ' ControlRectangle, never FillRectangle.
        If Me.FillBackgroundImageHeight = -1 Then
            'Set area for left control border to start clipping at Bottom Header border
            i = Me.Height - (Me.TopMargin + Me.HeaderHeight + 1)
            'Set area for entire left background and image fill to start at bottom Header border
            'so it doesn't over-lay.
            intImageHeight = Me.Height - (Me.TopMargin + Me.HeaderHeight)
        Else
            'Else, use the assigned Image fill height.
            intImageHeight = Me.FillBackgroundImageHeight
            i = Me.FillBackgroundImageHeight
        End If

        ' ControlRectangle takes the gradient and image, FillRectangle the solid color used when a
        ' fill height is set, and LocationPoint the unscaled image. With a header bottom line they
        ' start one row lower so the line is not painted over; bordered, they are inset one pixel
        ' from the left and one narrower, x 1 and width 198 on a 200-wide control.
        If Me.BorderStyle = BorderControlBorderStyle.None Then
            If Me.HeaderBottomBorder = True Then
                ControlRectangle = New Rectangle(0, Me.TopMargin + Me.HeaderHeight + 1, Me.Width - 1, i)
                FillRectangle = New Rectangle(0, Me.TopMargin + Me.HeaderHeight + 1, Me.Width - 1, intFillControlHeight)
                LocationPoint = New Point(0, Me.TopMargin + Me.HeaderHeight + 1)
            Else
                ControlRectangle = New Rectangle(0, Me.TopMargin + Me.HeaderHeight, Me.Width - 1, intImageHeight)
                FillRectangle = New Rectangle(0, Me.TopMargin + Me.HeaderHeight, Me.Width - 1, intControlHeight)
                LocationPoint = New Point(0, Me.TopMargin + Me.HeaderHeight)
            End If
        ElseIf Me.BorderStyle = BorderControlBorderStyle.Border Then
            If Me.HeaderBottomBorder = True Then
                ControlRectangle = New Rectangle(1, Me.TopMargin + Me.HeaderHeight + 1, Me.Width - 2, i)
                FillRectangle = New Rectangle(1, Me.TopMargin + Me.HeaderHeight + 1, Me.Width - 2, intFillControlHeight)
                LocationPoint = New Point(1, Me.TopMargin + Me.HeaderHeight + 1)
            Else
                ControlRectangle = New Rectangle(1, Me.TopMargin + Me.HeaderHeight, Me.Width - 2, intImageHeight)
                FillRectangle = New Rectangle(1, Me.TopMargin + Me.HeaderHeight, Me.Width - 2, intControlHeight)
                LocationPoint = New Point(1, Me.TopMargin + Me.HeaderHeight)
            End If
        End If

        'Color, Gradient, and Office 2003 theme background and center background
        If Me.CollapsedMode <> CollapsePosition.Collapsed Then
            ' Nothing in the body is painted while collapsed, since the control is then only as
            ' tall as its header. A Normal style uses a solid FillColor brush; the other styles
            ' build a gradient over ControlRectangle, three of them fading vertically from white
            ' to a fixed color.
            If Me._FillStyle = FillStyle.Normal Then
                LinearBrush = New SolidBrush(Me.FillColor)
            Else
                Select Case Me.FillStyle
                    Case Is = FillStyle.FillGradientValues
                        LinearBrush = New LinearGradientBrush(ControlRectangle, Me.FillGradientColor1, Me.FillGradientColor2, Me.FillGradientDirection)
                    Case Is = FillStyle.Office2003
                        LinearBrush = New LinearGradientBrush(ControlRectangle, Color.White, SystemColors.ActiveCaption, LinearGradientMode.Vertical)
                    Case Is = FillStyle.Silver
                        LinearBrush = New LinearGradientBrush(ControlRectangle, Color.White, Color.Silver, LinearGradientMode.Vertical)
                    Case Is = FillStyle.LightGray
                        LinearBrush = New LinearGradientBrush(ControlRectangle, Color.White, Color.LightGray, LinearGradientMode.Vertical)
                End Select
            End If

            'if a specific height is entered for the FillBackgroundImageHeight then
            'fill with background color for the assigned height.
            If Me.FillBackgroundImageHeight <> -1 Then
                ' With a fill height set, the whole body is first painted FillColor so the part
                ' below the shorter ControlRectangle is still colored. With
                ' FillBackgroundImageHeight 100, the sizes above and a header bottom line, rows 29
                ' to 299 get FillColor and rows 29 to 128 then get the gradient.
                Dim brush As New SolidBrush(Me.FillColor)
                e.Graphics.FillRectangle(brush, FillRectangle)
            End If

            'Fill gradient
            If Not LinearBrush Is Nothing Then
                ' LinearBrush stays Nothing only when FillStyle matches none of the cases above,
                ' and then the body keeps what the solid fill step drew, if anything.
                e.Graphics.FillRectangle(LinearBrush, ControlRectangle)
            End If

            ' The image is drawn over the gradient: Normal at its own size at LocationPoint, Tile
            ' repeated across ControlRectangle, Center on the control's width and the body's
            ' height, Stretch scaled to ControlRectangle.
            If Not Me.FillBackgroundImage Is Nothing Then
                Select Case Me.FillBackGroundImageStyle
                    Case BackGroundImageStyle.Normal
                        e.Graphics.DrawImage(Me.FillBackgroundImage, LocationPoint)

                    Case BackGroundImageStyle.Tile
                        ' A TextureBrush tiles from the Graphics origin by default, not from the
                        ' rectangle's corner, so the tile pattern lines up with the control's
                        ' top-left.
                        LinearBrush = New TextureBrush(Me.FillBackgroundImage, WrapMode.Tile)
                        e.Graphics.FillRectangle(LinearBrush, ControlRectangle)

                    Case BackGroundImageStyle.Center
                        ' Centers by taking half the image size off the body's midpoint. Width
                        ' 200, ControlRectangle Y 28 and height 272, and a 64 by 32 image give
                        ' (100, 164), then (68, 148). Convert.ToInt32 rounds halves to even, so
                        ' 201 / 2 becomes 100.
                        Dim mp As New Point(Convert.ToInt32(Me.Width / 2), ControlRectangle.Y)
                        mp.Y += Convert.ToInt32(ControlRectangle.Height / 2)
                        mp.X -= Convert.ToInt32(Me.FillBackgroundImage.Width / 2)
                        mp.Y -= Convert.ToInt32(Me.FillBackgroundImage.Height / 2)

                        e.Graphics.DrawImage(Me.FillBackgroundImage, mp)

                    Case BackGroundImageStyle.Stretch
                        If Me.FillBackgroundImageAngle <> System.Drawing.RotateFlipType.RotateNoneFlipNone Then
                            ' RotateFlip changes the image it is called on, so the turn is applied
                            ' to a clone that is drawn and then disposed; FillBackgroundImage
                            ' stays unturned and each paint turns a fresh copy rather than
                            ' compounding.
                            Dim TempImage As Image = DirectCast(Me.FillBackgroundImage.Clone(), Image)
                            TempImage.RotateFlip(Me.FillBackgroundImageAngle)
                            e.Graphics.DrawImage(TempImage, ControlRectangle)
                            TempImage.Dispose()
                        Else
                            e.Graphics.DrawImage(Me.FillBackgroundImage, ControlRectangle)
                        End If
                End Select
            End If
        End If
        Me._ImageFlipped = False

        'Draw header background and determines height of header.
        'Does NOT draw text of header, only the header itself.
        If Me.ShowHeader = True Then
            ' The header covers rows TopMargin through TopMargin + HeaderHeight - 1. A header
            ' image is stretched into it, inset one pixel on the sides and top when bordered;
            ' otherwise a brush fills the full width.
            If Not Me.HeaderBackgroundImage Is Nothing Then
                If Me.BorderStyle = BorderControlBorderStyle.Border Then
                    e.Graphics.DrawImage(Me.HeaderBackgroundImage, 1, 1 + Me.TopMargin, Me.Width - 2, Me.HeaderHeight)
                Else
                    e.Graphics.DrawImage(Me.HeaderBackgroundImage, 0, 0 + Me.TopMargin, Me.Width, Me.HeaderHeight)
                End If
            Else
                Dim headerRectangle As New Rectangle(0, 0 + Me.TopMargin, MyBase.Width, Me.HeaderHeight)
                Dim CaptionBrush As Brush

                ' With GradientHeader off both gradient colors are _HeaderBackColor, so the brush
                ' paints one solid color.
                If Me.GradientHeader = False Then
                    CaptionBrush = New LinearGradientBrush(headerRectangle, _HeaderBackColor, _HeaderBackColor, LinearGradientMode.Horizontal)
                Else
                    CaptionBrush = New LinearGradientBrush(headerRectangle, Me.HeaderGradientColor1, Me.HeaderGradientColor2, LinearGradientMode.Horizontal)
                End If

                e.Graphics.FillRectangle(CaptionBrush, headerRectangle)
            End If

            If Me.HeaderBottomBorder = True Then
                Dim bottombordercolor As Brush = New SolidBrush(Me.HeaderBottomBorderColor)
                Dim bottomborder As New Pen(bottombordercolor, 1)

                ' The line sits on the first row below the header, which is why the body
                ' rectangles start one row lower when it is drawn.
                e.Graphics.DrawLine(bottomborder, 0, Me.HeaderHeight + Me.TopMargin, Me.Width, Me.HeaderHeight + Me.TopMargin)
            End If

            '-- Code for Collapse Button --
            If Me.ShowCollapseButton = True Then
                ' Offsets from the anchor are 2 left and 2 up, then HeaderHeight - 5 further left
                ' when the close button is shown. With anchor (178, 9) and HeaderHeight 24 the
                ' button is 18 square at (176, 7), or at (157, 7) beside a close button spanning x
                ' 177 to 195.
                Dim pt As New Point(Me._StartingPoint.X, Me._StartingPoint.Y)

                'center on the image in the button
                pt.X -= 2
                pt.Y -= 2

                If Me.ShowCloseButton = True Then
                    pt.X -= (Me.HeaderHeight - 5)
                End If

                ' Falls back to the plain collapse image until a mouse handler or a collapse
                ' change has chosen one.
                If Me._CurrentCollapseButtonImage Is Nothing Then
                    Me._CurrentCollapseButtonImage = Me._CollapseImage
                End If

                e.Graphics.DrawImage(Me._CurrentCollapseButtonImage, _
                            pt.X, _
                            pt.Y, _
                            Me.HeaderHeight - 6, Me.HeaderHeight - 6)

                ' Stored so the mouse handlers, the hover timer and the drag strip all test
                ' against where the button was last drawn.
                Me._CollapseRectangle = New Rectangle(pt.X, pt.Y, Me.HeaderHeight - 6, Me.HeaderHeight - 6)
            End If


            '-- Code for Close Button --
            If Me.ShowCloseButton = True Then
                ' The close button is HeaderHeight - 5 square, one pixel left of and two above the
                ' anchor. Its three state images are built once through the Get methods and
                ' cached, and the current image starts as the normal one.
                Dim pt As New Point(Me._StartingPoint.X - 1, Me._StartingPoint.Y - 2)

                If Me._CloseButtonImage Is Nothing Then
                    Me._CloseButtonImage = Me.GetCloseButtonImage
                End If

                If Me._CloseButtonHoverImage Is Nothing Then
                    Me._CloseButtonHoverImage = Me.GetCloseButtonHoverImage
                End If

                If Me._CloseButtonDownImage Is Nothing Then
                    Me._CloseButtonDownImage = Me.GetCloseButtonDownImage()
                End If

                If Me._CurrentCloseButtonImage Is Nothing Then
                    Me._CurrentCloseButtonImage = Me._CloseButtonImage
                End If

                e.Graphics.DrawImage(Me._CurrentCloseButtonImage, _
                            pt.X, _
                            pt.Y, _
                            Me.HeaderHeight - 5, Me.HeaderHeight - 5)

                Me._CloseButtonRectangle = New Rectangle(pt.X, pt.Y, Me.HeaderHeight - 5, Me.HeaderHeight - 5)

            End If
        End If

        ' The border is drawn after the header so it covers the header's edges. Rounded tops use
        ' short diagonals: the top edge runs from x 2 to Width - 4, with lines down to (0,
        ' TopMargin + 2) on the left and to (Width, TopMargin + 3) on the right.
        If Me.BorderStyle = BorderControlBorderStyle.Border Then

            'Draws top and the right corner border
            Dim BorderColor As Brush = New SolidBrush(Me._BorderColor)
            Dim penBorderColor As New Pen(BorderColor, 1)

            If Me.RoundCorners = RoundCorners.TopOnly OrElse Me.RoundCorners = RoundCorners.Both Then
                e.Graphics.DrawLine(penBorderColor, 2, Me.TopMargin, Me.Width - 4, 0 + Me.TopMargin)
                e.Graphics.DrawLine(penBorderColor, 2, Me.TopMargin, 0, 2 + Me.TopMargin)
                e.Graphics.DrawLine(penBorderColor, Me.Width - 3, Me.TopMargin, Me.Width, 3 + Me.TopMargin)
            Else
                e.Graphics.DrawLine(penBorderColor, 0, Me.TopMargin, Me.Width, Me.TopMargin)
            End If

            'Draws the left and right borders
            Select Case (Me.RoundCorners)
                ' Side lines start 2 below the top margin where the top is rounded and stop at
                ' Height - 3 where the bottom is rounded, leaving room for the diagonals.
                Case Is = RoundCorners.Both
                    e.Graphics.DrawLine(penBorderColor, 0, 2 + Me.TopMargin, 0, Me.Height - 3)
                    e.Graphics.DrawLine(penBorderColor, Me.Width - 1, 2 + Me.TopMargin, Me.Width - 1, Me.Height - 3)

                Case Is = RoundCorners.BottomOnly
                    e.Graphics.DrawLine(penBorderColor, 0, Me.TopMargin, 0, Me.Height - 3)
                    e.Graphics.DrawLine(penBorderColor, Me.Width - 1, Me.TopMargin, Me.Width - 1, Me.Height - 3)

                Case Is = RoundCorners.None
                    e.Graphics.DrawLine(penBorderColor, 0, Me.TopMargin, 0, Me.Height)
                    e.Graphics.DrawLine(penBorderColor, Me.Width - 1, Me.TopMargin, Me.Width - 1, Me.Height)

                Case Is = RoundCorners.TopOnly
                    e.Graphics.DrawLine(penBorderColor, 0, 2 + Me.TopMargin, 0, Me.Height)
                    e.Graphics.DrawLine(penBorderColor, Me.Width - 1, 2 + Me.TopMargin, Me.Width - 1, Me.Height)
            End Select

            'Actual rounded border on bottom of control
            If Me.RoundCorners = RoundCorners.BottomOnly OrElse Me.RoundCorners = RoundCorners.Both Then
                ' Bottom corners are diagonals from (0, Height - 3) to (2, Height - 1), mirrored
                ' on the right, joined by the bottom edge on row Height - 1.
                e.Graphics.DrawLine(penBorderColor, 0, Me.Height - 3, 2, Me.Height - 1)
                e.Graphics.DrawLine(penBorderColor, Me.Width - 3, Me.Height - 1, Me.Width - 1, Me.Height - 3)
                e.Graphics.DrawLine(penBorderColor, 2, Me.Height - 1, Me.Width - 3, Me.Height - 1)
            Else
                e.Graphics.DrawLine(penBorderColor, 0, Me.Height - 1, Me.Width, Me.Height - 1)
            End If

            'Actual rounded border on top and bottom of control
            Dim bodyBrush As Pen

            ' Corner pixels outside the diagonals are overpainted in BackColor, or in magenta when
            ' ShowMagentaCorners is set, so the square corner does not show the fill or header
            ' beneath.
            If Me.ShowMagentaCorners = True Then
                bodyBrush = New Pen(New SolidBrush(Color.Magenta), 1)
            Else
                bodyBrush = New Pen(New SolidBrush(Me.BackColor), 1)
            End If

            If Me.RoundCorners = RoundCorners.TopOnly OrElse Me.RoundCorners = RoundCorners.Both Then
                'corner wiping code for top corners
                e.Graphics.DrawLine(bodyBrush, 0, 0 + Me.TopMargin, 0, 1 + Me.TopMargin)
                e.Graphics.DrawLine(bodyBrush, 0, 0 + Me.TopMargin, 1, 0 + Me.TopMargin)
                e.Graphics.DrawLine(bodyBrush, Me.Width - 2, 0 + Me.TopMargin, Me.Width - 1, 0 + Me.TopMargin)
                e.Graphics.DrawLine(bodyBrush, Me.Width - 1, 0 + Me.TopMargin, Me.Width - 1, 1 + Me.TopMargin)
            End If

            If Me.RoundCorners = RoundCorners.BottomOnly OrElse Me.RoundCorners = RoundCorners.Both Then
                'corner wiping code for bottom corners
                e.Graphics.DrawLine(bodyBrush, 0, Me.Height - 2, 0, Me.Height - 1)
                e.Graphics.DrawLine(bodyBrush, 0, Me.Height - 1, 1, Me.Height - 1)
                e.Graphics.DrawLine(bodyBrush, Me.Width - 2, Me.Height - 1, Me.Width, Me.Height - 1)
                e.Graphics.DrawLine(bodyBrush, Me.Width - 1, Me.Height - 2, Me.Width - 1, Me.Height - 1)
            End If
        End If

        'Display image for left hand side of caption
        If Not Me.HeaderImage Is Nothing Then
            ' Header image and caption come last so they lie over the header fill and the buttons;
            ' both use the stored location fields rather than anything computed in this method,
            ' and the image keeps its own size.
            e.Graphics.DrawImage(Me.HeaderImage, Me._HeaderImageLocation.X, Me._HeaderImageLocation.Y, Me.HeaderImage.Width, Me.HeaderImage.Height)
        End If

        'Display Header Text
        e.Graphics.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
        ' Drawn after the buttons, so long caption text overlaps them rather than being cut off.
        e.Graphics.DrawString(Me.Text, Me.HeaderFont, New SolidBrush(Me.HeaderForecolor), Me._CaptionLocation.X, Me._CaptionLocation.Y)
    End Sub

    ''' <summary>
    ''' DefaultValue only tells the designer which value needs no serializing; it does not set the
    ''' field. Each drawing property's setter invalidates so the next paint uses the new value.
    ''' </summary>
    <DefaultValue(GetType(BackGroundImageStyle), "None")> _
    Public Property FillBackGroundImageStyle() As BackGroundImageStyle
        Get
            Return Me._BackGroundImageStyle
        End Get

        Set(ByVal Value As BackGroundImageStyle)
            Me._BackGroundImageStyle = Value
            Me.Invalidate()
        End Set
    End Property

    <DefaultValue(GetType(System.Drawing.Image), "Nothing")> _
    Public Property FillBackgroundImage() As System.Drawing.Image
        Get
            Return Me._FillBackgroundImage
        End Get
        Set(ByVal Value As System.Drawing.Image)
            Me._FillBackgroundImage = Value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Overridden so a text change invalidates and the caption OnPaint draws is redrawn; the
    ''' attributes keep Text visible and serialized in the designer.
    ''' </summary>
    <BrowsableAttribute(True)> _
    <DescriptionAttribute("Text that appears in the Header.")> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
    Public Overrides Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal value As String)
            MyBase.Text = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Only the Stretch image style reads this; the other styles draw the image unturned.
    ''' </summary>
    <DefaultValue(GetType(System.Drawing.RotateFlipType), "RotateNoneFlipNone")> _
    <DescriptionAttribute("Designate the angle and flipping attitude of the background image")> _
    Public Property FillBackgroundImageAngle() As System.Drawing.RotateFlipType
        Get
            Return Me._FillBackgroundImageAngle
        End Get
        Set(ByVal Value As System.Drawing.RotateFlipType)
            Me._FillBackgroundImageAngle = Value
            ' This flag is cleared again after the next paint.
            Me._ImageFlipped = True
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Toggling this also moves the collapse button, because OnPaint shifts it left by the close
    ''' button's width.
    ''' </summary>
    <DefaultValue(False)> _
<DescriptionAttribute("Show the red close button at the top right")> _
    Public Property ShowCloseButton() As Boolean
        Get
            Return Me._bShowCloseButton
        End Get
        Set(ByVal Value As Boolean)
            Me._bShowCloseButton = Value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' -1 is the value OnPaint tests for a full-body fill; any other value, including 0, limits the
    ''' gradient and image to that many rows, and 0 leaves the body solid FillColor.
    ''' </summary>
    <DefaultValue(-1)> _
        <DescriptionAttribute("Set value to -1 to fill entire control. Any other value will set the fill size.")> _
    Public Property FillBackgroundImageHeight() As Integer
        Get
            Return Me._intFillBackgroundImageHeight
        End Get
        Set(ByVal value As Integer)
            Me._intFillBackgroundImageHeight = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' The image changes only on entering or leaving a button, tracked by the HasFocus flags, so
    ''' moving within a button does not repaint it each time, and only the button's rectangle is
    ''' invalidated. The hover timer starts on entry because MouseMove stops arriving once the
    ''' pointer leaves the control, and the timer then resets the button.
    ''' </summary>
    Private Sub BorderControl_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        'Uses the MouseMove e.X and e.Y location rather than Cursor.Position
        'to test whether the cursor is over the collapse / close button.

        If Me.ShowCollapseButton = True Then
            Dim TrayPoint As New Point(e.X, e.Y)
            If Me._CollapseRectangle.IntersectsWith(New Rectangle(TrayPoint, New Size(1, 1))) = True Then
                If Me._CollapseButtonHasFocus = False Then
                    Me._CollapseButtonHasFocus = True
                    ' Collapsed shows the expand-style hover image and Expanded the collapse-style
                    ' one, matching what a press would do next.
                    Select Case Me.CollapsedMode
                        Case Is = CollapsePosition.Collapsed
                            Me._CurrentCollapseButtonImage = Me._CollapseImageExpandHover
                        Case Is = CollapsePosition.Expanded
                            Me._CurrentCollapseButtonImage = Me._CollapseImageHover
                    End Select

                    Me.Invalidate(Me._CollapseRectangle)

                    'Start the timer.
                    Me.CollapseButtonHoverTimer.Start()
                End If
            Else
                If Me._CollapseButtonHasFocus = True Then
                    Me._CollapseButtonHasFocus = False
                    Select Case Me.CollapsedMode
                        Case Is = CollapsePosition.Collapsed
                            Me._CurrentCollapseButtonImage = Me._CollapseImageExpand
                        Case Is = CollapsePosition.Expanded
                            Me._CurrentCollapseButtonImage = Me._CollapseImage
                    End Select
                    Me.Invalidate(Me._CollapseRectangle)
                End If
            End If
        End If

        If Me.ShowCloseButton = True Then
            Dim TrayPoint As New Point(e.X, e.Y)
            If Me._CloseButtonRectangle.IntersectsWith(New Rectangle(TrayPoint, New Size(1, 1))) = True Then
                If Me._CloseButtonHasFocus = False Then
                    Me._CloseButtonHasFocus = True
                    ' Re-entering with a press from the close button still active shows the
                    ' pressed image again instead of the hover one.
                    If Me._MouseDownPressed = True Then
                        Me._CurrentCloseButtonImage = Me._CloseButtonDownImage
                    Else
                        Me._CurrentCloseButtonImage = Me._CloseButtonHoverImage
                    End If

                    Me.Invalidate(Me._CloseButtonRectangle)

                    'Start the timer.
                    Me.CloseButtonHoverTimer.Start()
                End If
            Else
                If Me._CloseButtonHasFocus = True Then
                    Me._CloseButtonHasFocus = False
                    Me._CurrentCloseButtonImage = Me._CloseButtonImage
                    Me.Invalidate(Me._CloseButtonRectangle)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Polls the cursor, converted from screen to client coordinates, because no mouse event fires
    ''' here. Leaving the close button ends any press, so a press that leaves and returns after a
    ''' tick gives no click on release, while a return before the next tick keeps it.
    ''' </summary>
    Private Sub ButtonHoverTimer_Elapsed(ByVal sender As Object, ByVal ex As System.Timers.ElapsedEventArgs)

        If Me.ShowCloseButton = True Then
            Dim ptMousePosition As Point = Me.PointToClient(System.Windows.Forms.Cursor.Position)
            If Me._CloseButtonRectangle.IntersectsWith(New Rectangle(ptMousePosition, New Size(1, 1))) = False Then
                'MouseOver is false so stop timer and redraw button.
                Me.CloseButtonHoverTimer.Stop()
                Me._MouseDownPressed = False

                If Me._CloseButtonHasFocus = True Then
                    Me._CurrentCloseButtonImage = Me._CloseButtonImage
                    Me._CloseButtonHasFocus = False
                    Me._MouseDownPressed = False
                    Me.Invalidate(Me._CloseButtonRectangle)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles, in order, a press on the close button, a collapse toggle and the start of a form
    ''' drag. The toggle acts on the press, not the release, and goes through CollapsedMode, which
    ''' hides or shows children and resizes before Expanded or Collapsed is raised.
    ''' </summary>
    Private Sub BorderControl_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        If Me.ShowCloseButton = True Then
            If e.Button = Windows.Forms.MouseButtons.Left Then
                Dim clickPoint As New Point(e.X, e.Y)
                If Me._CloseButtonRectangle.IntersectsWith(New Rectangle(clickPoint, New Size(1, 1))) = True Then
                    ' Marks the press so a release over the button counts as a click.
                    Me._MouseDownPressed = True
                    Me._CurrentCloseButtonImage = Me._CloseButtonDownImage
                    Me.Invalidate(Me._CloseButtonRectangle)
                End If
            End If
        End If

        If Me.ShowCollapseButton = True Then
            If e.Button = Windows.Forms.MouseButtons.Left Then
                Dim clickPoint As New Point(e.X, e.Y)
                If Me._CollapseRectangle.IntersectsWith(New Rectangle(clickPoint, New Size(1, 1))) = True Then

                    If Me.CollapsedMode = CollapsePosition.Collapsed Then
                        Me.CollapsedMode = CollapsePosition.Expanded
                        RaiseEvent Expanded()
                    Else
                        Me.CollapsedMode = CollapsePosition.Collapsed
                        RaiseEvent Collapsed()
                    End If
                End If
            End If
        End If

        If Me.DragFormByHeader = True Then
            If e.Button = Windows.Forms.MouseButtons.Left Then

                ' The drag strip spans the top margin and header, from x 0 to _StartingPoint.X -
                ' 4, or to the collapse button's left edge when that is less, so presses on the
                ' buttons never start a drag. With Width 200 and HeaderHeight 24, _StartingPoint.X
                ' is 178 and the strip is at most 174 wide.
                Dim TrayRectangle As New Rectangle(0, 0, Me.Width - (Me.Width - Me._StartingPoint.X + 4), Me.HeaderHeight + Me.TopMargin)
                If Not Me._CollapseRectangle.IsEmpty Then
                    TrayRectangle.Width = Math.Min(TrayRectangle.Width, Me._CollapseRectangle.X)
                End If
                If TrayRectangle.IntersectsWith(New Rectangle(e.X, e.Y, 1, 1)) = True Then
                    ' Capture taken by the control on the press is released first so it does not
                    ' keep the mouse in this control while the system moves the form.
                    ReleaseCapture()

                    ' Sending WM_NCLBUTTONDOWN with hit test HTCAPTION to the form makes
                    ' Windows run its own move loop, as if the form's title bar had been pressed.
                    SendMessage(Me.FindForm.Handle, WM_NCLBUTTONDOWN, HTCAPTION, 0)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' A release on the close button restores the hover image, and counts as a click only while
    ''' _MouseDownPressed is still set, meaning the press began on the button and the timer has not
    ''' seen the cursor leave. The flag is cleared before the event, so one press gives at most one
    ''' click.
    ''' </summary>
    Private Sub BorderControl_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If Me.ShowCloseButton = True Then
            Dim clickPoint As New Point(e.X, e.Y)
            If Me._CloseButtonRectangle.IntersectsWith(New Rectangle(clickPoint, New Size(1, 1))) = True Then
                Me._CurrentCloseButtonImage = Me._CloseButtonHoverImage
                Me.Invalidate(Me._CloseButtonRectangle)

                'Start the timer.
                If Me._CloseButtonHasFocus = False Then
                    Me.CloseButtonHoverTimer.Start()
                End If

                If Me._MouseDownPressed = True Then
                    Me._MouseDownPressed = False
                    RaiseEvent CloseButtonClicked()

                    If Me._HideOnCloseClick = True Then
                        ' Hide runs after CloseButtonClicked, so its handlers still see the
                        ' control visible.
                        Me.Hide()

                        RaiseEvent ControlHidden()

                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Works like the close button's timer: once the cursor is outside the collapse button it stops
    ''' itself and, if the hover image was shown, restores the normal image for the current mode.
    ''' </summary>
    Private Sub CollapseButtonHoverTimer_Elapsed(ByVal sender As Object, ByVal ex As System.Timers.ElapsedEventArgs)

        If Me.ShowCollapseButton = True Then
            Dim ptMousePosition As Point = Me.PointToClient(System.Windows.Forms.Cursor.Position)
            If Me._CollapseRectangle.IntersectsWith(New Rectangle(ptMousePosition, New Size(1, 1))) = False Then
                'MouseOver is false so stop timer and redraw button.
                Me.CollapseButtonHoverTimer.Stop()
                If Me._CollapseButtonHasFocus = True Then
                    Select Case Me.CollapsedMode
                        Case Is = CollapsePosition.Collapsed
                            Me._CurrentCollapseButtonImage = Me._CollapseImageExpand
                        Case Is = CollapsePosition.Expanded
                            Me._CurrentCollapseButtonImage = Me._CollapseImage
                    End Select
                    Me._CollapseButtonHasFocus = False
                    Me.Invalidate(Me._CollapseRectangle)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Setting this in code collapses or expands just as the button does but raises no event. The
    ''' field changes before ProcessCollapseChange runs, which that method and OnResize both rely
    ''' on.
    ''' </summary>
    <DefaultValue(GetType(CollapsePosition), "Expanded")> _
    Public Property CollapsedMode() As CollapsePosition
        Get
            Return Me._CollapsedMode
        End Get

        Set(ByVal Value As CollapsePosition)
            ' A repeated value changes nothing, so a second collapse keeps what the first recorded.
            If Me._CollapsedMode = Value Then Exit Property
            Me._CollapsedMode = Value
            Me.ProcessCollapseChange()
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Docked Fill, Left or Right, only the button image follows the mode and children and height
    ''' are left alone. Otherwise expanding shows each child whose recorded visibility is True and
    ''' restores _TempHeight inside a suspended layout, while collapsing records and hides every
    ''' child and cuts the height to the header.
    ''' </summary>
    Private Sub ProcessCollapseChange()
        If Me.Dock = Windows.Forms.DockStyle.Fill OrElse Me.Dock = Windows.Forms.DockStyle.Left OrElse Me.Dock = Windows.Forms.DockStyle.Right Then
            'Do NOT perform collapsing of control in any of these methods. Do NOT collapse control when docked right, left, or fill.
            If Me.CollapsedMode = CollapsePosition.Expanded Then
                Me._CurrentCollapseButtonImage = Me._CollapseImage
            Else
                Me._CurrentCollapseButtonImage = Me._CollapseImageExpand
            End If

            Exit Sub
        End If

        ' Any exception from showing, hiding or resizing ends the remaining steps without being
        ' passed on; CollapsedMode keeps the new value either way.
        Try
            If Me.CollapsedMode = CollapsePosition.Expanded Then
                Me.SuspendLayout()

                For Each items As ChildControl In Me._ChildControls
                    'Puts child controls back to what they used to be at
                    'some point. If they were visible, then show them, else
                    'keep the hidden controls hidden. Basically only show
                    'those controls that were originally visible at some time.
                    If items.CurrentVisibleValue = True Then
                        items.Control.Show()
                    End If
                Next

                Me._CurrentCollapseButtonImage = Me._CollapseImage
                ' Restores the last height OnResize saved while not collapsed, so a 300-high
                ' control that was collapsed returns to 300.
                Me.Height = Me._TempHeight
                Me.ResumeLayout()

            Else
                'Assigns all child nodes' current properties to new variables.
                For Each items As ChildControl In Me._ChildControls
                    ' Visibility must be read before Hide, because Hide sets Visible to False. While
                    ' this control is not shown, every child reads False, so each counts as visible.
                    items.CurrentVisibleValue = items.Control.Visible OrElse Not Me.Visible
                    items.Control.Hide()
                Next

                Dim IntBorderHeight As Integer
                Me._CurrentCollapseButtonImage = Me._CollapseImageExpand
                If Me.BorderStyle = BorderControlBorderStyle.Border Then
                    IntBorderHeight = 1
                End If
                ' Collapsed height is the top margin and header plus one row for the border's
                ' bottom line, 4 + 24 + 1 = 29 when bordered. Since _CollapsedMode already reads
                ' Collapsed, the resize this triggers is not saved into _TempHeight.
                Me.Height = Me.TopMargin + Me.HeaderHeight + IntBorderHeight

            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Every height reached while not collapsed, including the expand's own restore and any layout
    ''' or user resize, becomes the height the next expand returns to.
    ''' </summary>
    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        ' Call the base class method.
        MyBase.OnResize(e)

        If Me.CollapsedMode <> CollapsePosition.Collapsed Then
            Me._TempHeight = Me.Height
        End If
    End Sub

    ''' <summary>
    ''' Each child gets a ChildControl whose recorded visibility starts False, so a child added
    ''' after a collapse is not shown by the next expand. The Enter handler is attached only if
    ''' EnterKeyTabsNextControl is set when the child is added; changing it later leaves existing
    ''' children as they are. Every child reports focus to ControlHasFocus.
    ''' </summary>
    Protected Overrides Sub OnControlAdded(ByVal e As System.Windows.Forms.ControlEventArgs)
        Me._ChildControls.Add(New ChildControl(e.Control))
        MyBase.OnControlAdded(e)
        If Me.EnterKeyTabsNextControl = True Then
            AddHandler e.Control.KeyPress, AddressOf Me.HandleEnterKey
        End If

        AddHandler e.Control.GotFocus, AddressOf Me.ControlHasFocus
    End Sub

    ''' <summary>
    ''' Drops the first entry wrapping the removed child and detaches both handlers; removing a
    ''' KeyPress handler that was never attached does nothing.
    ''' </summary>
    Protected Overrides Sub OnControlRemoved(ByVal e As System.Windows.Forms.ControlEventArgs)
        For i As Integer = 0 To Me._ChildControls.Count - 1
            If CType(Me._ChildControls(i), ChildControl).Control Is e.Control Then
                Me._ChildControls.RemoveAt(i)
                Exit For
            End If
        Next
        RemoveHandler e.Control.KeyPress, AddressOf Me.HandleEnterKey
        RemoveHandler e.Control.GotFocus, AddressOf Me.ControlHasFocus
        MyBase.OnControlRemoved(e)
    End Sub

    ''' <summary>
    ''' Read only when a close click completes, so the setter needs no repaint.
    ''' </summary>
    <DefaultValue(GetType(Boolean), "False")> _
    <DescriptionAttribute("When clicking the Close button does the controls automatially hide?")> _
    Public Property HideOnCloseClick() As Boolean
        Get
            Return Me._HideOnCloseClick
        End Get
        Set(ByVal Value As Boolean)
            Me._HideOnCloseClick = Value
        End Set
    End Property

    ''' <summary>
    ''' Affects only the bordered, rounded-corner drawing in OnPaint.
    ''' </summary>
    <DefaultValue(GetType(Boolean), "False")> _
    Public Property ShowMagentaCorners() As Boolean
        Get
            Return Me._bMagentaCorners
        End Get
        Set(ByVal Value As Boolean)
            Me._bMagentaCorners = Value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Read on each left press; changing it needs no repaint.
    ''' </summary>
    <DefaultValue(GetType(Boolean), "False")> _
    Public Property DragFormByHeader() As Boolean
        Get
            Return Me._bDragFormByHeader
        End Get
        Set(ByVal Value As Boolean)
            Me._bDragFormByHeader = Value
        End Set
    End Property

    ''' <summary>
    ''' Read when a child is added, not when Enter is pressed.
    ''' </summary>
    <DefaultValue(GetType(Boolean), "False")> _
        <DescriptionAttribute("When pressing the Enter Key, handle the noise and move focus to next control.")> _
    Public Property EnterKeyTabsNextControl() As Boolean
        Get
            Return Me._bEnterKeyTabsNextControl
        End Get
        Set(ByVal Value As Boolean)
            Me._bEnterKeyTabsNextControl = Value
        End Set
    End Property

    ''' <summary>
    ''' Chr(13) is the carriage return Enter produces. Marking it handled keeps the child from
    ''' receiving it, and focus then moves forward from the last child that had focus, over tab
    ''' stops only, into nested controls and wrapping past the end. Until some child has had focus,
    ''' Enter is left to the child.
    ''' </summary>
    Private Sub HandleEnterKey(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Chr(13) Then
            If Not Me._CurrentControl Is Nothing Then
                e.Handled = True
                Me.SelectNextControl(Me._CurrentControl, True, True, True, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Keeps the child that last had focus as the starting point for HandleEnterKey.
    ''' </summary>
    Private Sub ControlHasFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not sender Is Nothing Then
            If TypeOf sender Is Control Then
                Me._CurrentControl = CType(sender, Control)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Pairs a child with the visibility recorded at its last collapse, exposed as
    ''' CurrentVisibleValue; the parameterless constructor leaves Control Nothing.
    ''' </summary>
    Private Class ChildControl
        Private _OriginalVisibleValue As Boolean
        Private _Control As System.Windows.Forms.Control

        Public Sub New()
        End Sub

        Public Sub New(ByVal child As System.Windows.Forms.Control)
            Me._Control = child
        End Sub

        Public Property Control() As System.Windows.Forms.Control
            Get
                Return Me._Control
            End Get
            Set(ByVal Value As System.Windows.Forms.Control)
                Me._Control = Value
            End Set
        End Property

        Public Property CurrentVisibleValue() As Boolean
            Get
                Return Me._OriginalVisibleValue
            End Get
            Set(ByVal Value As Boolean)
                Me._OriginalVisibleValue = Value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' These events carry no arguments, so handlers get neither a sender nor event data.
    ''' </summary>
    Public Delegate Sub CloseButtonClickedEventHandler()
    Public Delegate Sub CollapsedEventHandler()
    Public Delegate Sub ControlHiddenEventHandler()
    Public Delegate Sub ExpandedEventHandler()
End Class
