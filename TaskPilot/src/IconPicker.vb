Imports System.ComponentModel
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraEditors

''' <summary>
''' A grid of the icons a folder, a task or a database default can take, shown in the icon popups
''' and in IconSelector. Like ColorPicker it is drawn by hand: a click on an icon raises
''' ImageSelected; the icons are the custom icons of Images, read again each time the picker is
''' shown, so icons added through Tools > Get Custom Icons appear without a restart.
''' </summary>
Public Class IconPicker
    Public Event ImageSelected(ByVal image As System.Drawing.Image)

#Region " Members "
    Private _Icons As New ArrayList
    ''' <summary>
    ''' The icon under the mouse, or -1. It is drawn highlighted.
    ''' </summary>
    Private _HotIndex As Integer = -1
    Private _SelectedIndex As Integer = -1

    Private Const BORDER As Integer = 4
    Private Const CELL As Integer = 24
    Private Const ICON_SIZE As Integer = 16
    Private Const EMPTY_TEXT As String = "No icons yet." & vbCrLf & vbCrLf & "Add your own icons with Tools > Get Custom Icons..."
#End Region

#Region " Constructors "
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        ' Painted in one pass, so scrolling and the hover highlight do not flicker.
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw, True)

        If System.AppDomain.CurrentDomain.FriendlyName.ToUpper <> "DEFAULTDOMAIN" Then
            AddHandler OptionsManager.LookAndFeelChanged, AddressOf LookAndFeelChangedHandler
        End If
    End Sub
#End Region

#Region " Properties "
    ''' <summary>
    ''' The icon last clicked, or Nothing.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SelectedImage() As Image
        Get
            If _SelectedIndex < 0 OrElse _SelectedIndex >= _Icons.Count Then Return Nothing
            Return CType(_Icons(_SelectedIndex), Image)
        End Get
    End Property
#End Region

#Region " Methods "
    Private Sub LookAndFeelChangedHandler(ByVal taskLookAndFeel As QUAVELOR.TaskPilotPlugin.TaskLookAndFeel)
        LookAndFeel.SetStyle(CType(taskLookAndFeel.LookandFeel, DevExpress.LookAndFeel.LookAndFeelStyle), taskLookAndFeel.UseWindowsXPTheme, taskLookAndFeel.UseDefaultLookAndFeel, taskLookAndFeel.SkinName)
    End Sub

    ''' <summary>
    ''' Reads the icons again and sizes the scroll area to hold them all.
    ''' </summary>
    Private Sub LoadIcons()
        Dim selected As Image = Me.SelectedImage
        _Icons = Images.GetCustomIcons()
        _SelectedIndex = _Icons.IndexOf(selected)
        _HotIndex = -1
        UpdateScrollSize()
        Invalidate()
    End Sub

    Private ReadOnly Property Columns() As Integer
        Get
            Return Math.Max(1, (Me.ClientSize.Width - 2 * BORDER) \ CELL)
        End Get
    End Property

    Private Sub UpdateScrollSize()
        Dim rows As Integer = (_Icons.Count + Columns - 1) \ Columns
        Me.AutoScrollMinSize = New Size(0, rows * CELL + 2 * BORDER)
    End Sub

    ''' <summary>
    ''' The cell of icon index in content coordinates (not moved by the scroll position).
    ''' </summary>
    Private Function CellRectangle(ByVal index As Integer) As Rectangle
        Return New Rectangle(BORDER + (index Mod Columns) * CELL, BORDER + (index \ Columns) * CELL, CELL, CELL)
    End Function

    ''' <summary>
    ''' The icon under a point of the control, or -1 for the margins, the gaps after the last icon
    ''' and the space right of the last column.
    ''' </summary>
    Private Function IndexAt(ByVal pt As Point) As Integer
        Dim x As Integer = pt.X - Me.AutoScrollPosition.X - BORDER
        Dim y As Integer = pt.Y - Me.AutoScrollPosition.Y - BORDER
        If x < 0 OrElse y < 0 Then Return -1
        Dim col As Integer = x \ CELL
        If col >= Columns Then Return -1
        Dim index As Integer = (y \ CELL) * Columns + col
        If index >= _Icons.Count Then Return -1
        Return index
    End Function
#End Region

#Region " Event Handlers "
    Protected Overrides Sub OnVisibleChanged(ByVal e As System.EventArgs)
        MyBase.OnVisibleChanged(e)
        If Me.Visible AndAlso Not Me.DesignMode Then LoadIcons()
    End Sub

    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        MyBase.OnResize(e)
        UpdateScrollSize()
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        Dim g As Graphics = e.Graphics
        g.Clear(Me.BackColor)

        If _Icons.Count = 0 Then
            Dim fmt As New StringFormat
            fmt.Alignment = StringAlignment.Center
            fmt.LineAlignment = StringAlignment.Center
            g.DrawString(EMPTY_TEXT, Me.Font, SystemBrushes.GrayText, New RectangleF(BORDER, BORDER, Me.ClientSize.Width - 2 * BORDER, Me.ClientSize.Height - 2 * BORDER), fmt)
            fmt.Dispose()
            Return
        End If

        g.TranslateTransform(Me.AutoScrollPosition.X, Me.AutoScrollPosition.Y)
        For i As Integer = 0 To _Icons.Count - 1
            Dim rec As Rectangle = CellRectangle(i)
            If i = _HotIndex Then
                g.FillRectangle(SystemBrushes.Highlight, rec)
            ElseIf i = _SelectedIndex Then
                g.FillRectangle(SystemBrushes.ControlLight, rec)
            End If
            If i = _HotIndex OrElse i = _SelectedIndex Then
                g.DrawRectangle(SystemPens.ControlDark, rec.X, rec.Y, rec.Width - 1, rec.Height - 1)
            End If
            ' Every icon is drawn at 16 by 16, whatever the size of its file.
            Dim img As Image = CType(_Icons(i), Image)
            g.DrawImage(img, New Rectangle(rec.X + (CELL - ICON_SIZE) \ 2, rec.Y + (CELL - ICON_SIZE) \ 2, ICON_SIZE, ICON_SIZE))
        Next
    End Sub

    Private Sub IconPicker_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        Dim index As Integer = IndexAt(New Point(e.X, e.Y))
        If index <> _HotIndex Then
            _HotIndex = index
            Invalidate()
        End If
    End Sub

    Private Sub IconPicker_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseLeave
        If _HotIndex <> -1 Then
            _HotIndex = -1
            Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' The handler gets a copy of the icon, so the folder, task or setting that keeps it owns it
    ''' and the picker's icons stay intact.
    ''' </summary>
    Private Sub IconPicker_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
        If e.Button <> MouseButtons.Left Then Exit Sub
        Dim index As Integer = IndexAt(New Point(e.X, e.Y))
        If index < 0 Then Exit Sub
        _SelectedIndex = index
        Invalidate()
        RaiseEvent ImageSelected(New Bitmap(CType(_Icons(index), Image)))
    End Sub
#End Region

End Class
