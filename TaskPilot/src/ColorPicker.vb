' Draws a fixed 6-by-8 grid of color swatches on a custom control and reports which swatch the
' user clicks. The constructor fills a palette list in row-major order. Each paint rebuilds a list
' of ColorItem hit regions from that palette while drawing the swatches, and the mouse-up handler
' searches that list to set the selected color and raise ColorSelected. Because the hit list is
' filled only during painting, clicks made before the first paint find nothing.
Option Strict Off
Imports System
Imports System.Drawing
Imports System.ComponentModel
Imports System.Windows.Forms
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraEditors

Public Class ColorPicker
	''' <summary>
	''' Raised by the mouse-up handler with the clicked swatch's color, after SelectedColor has
	''' already been updated.
	''' </summary>
	Public Event ColorSelected(ByVal color As System.Drawing.Color)
#Region "Interface"

	''' <summary>
	''' Pairs one swatch's on-screen rectangle with its color, so a click point can be mapped back
	''' to a color.
	''' </summary>
	Private Class ColorItem
		Private _IsCustom As Boolean

		Private _Rec As Rectangle
		Public Property Color() As System.Drawing.Color
			Get
				Return _Color
			End Get
			Set(ByVal Value As System.Drawing.Color)
				_Color = Value
			End Set
		End Property

		Private _Color As System.Drawing.Color
		Public Property Rectangle() As Rectangle
			Get
				Return _Rec
			End Get
			Set(ByVal Value As Rectangle)
				_Rec = Value
			End Set
		End Property

		Public Sub New()
		End Sub

		Public Sub New(ByVal rec As Rectangle, ByVal color As System.Drawing.Color)
			_Rec = rec
			_Color = color
		End Sub

		Public Property IsCustom() As Boolean
			Get
				Return _IsCustom
			End Get
			Set(ByVal Value As Boolean)
				_IsCustom = Value
			End Set
		End Property
	End Class
#End Region

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call

		If System.AppDomain.CurrentDomain.FriendlyName.ToUpper <> "DEFAULTDOMAIN" Then
			AddHandler OptionsManager.LookAndFeelChanged, AddressOf LookAndFeelChangedHandler
		End If


		' Palette order is row-major with eight colors per row, at index (row-1)*8 + (column-1),
		' so White is the top-left swatch and index 8 starts the second row.
		colors.Add(Color.White)
		colors.Add(Color.FromArgb(255, 192, 192))
		colors.Add(Color.FromArgb(255, 224, 192))
		colors.Add(Color.FromArgb(255, 255, 192))
		colors.Add(Color.FromArgb(192, 255, 192))
		colors.Add(Color.FromArgb(192, 255, 255))
		colors.Add(Color.FromArgb(192, 192, 255))
		colors.Add(Color.FromArgb(255, 192, 255))
		colors.Add(Color.FromArgb(224, 224, 224))
		colors.Add(Color.FromArgb(255, 128, 128))
		colors.Add(Color.FromArgb(255, 192, 128))
		colors.Add(Color.FromArgb(255, 255, 128))
		colors.Add(Color.FromArgb(128, 255, 128))
		colors.Add(Color.FromArgb(128, 255, 255))
		colors.Add(Color.FromArgb(128, 128, 255))
		colors.Add(Color.FromArgb(255, 128, 255))
		colors.Add(Color.Silver)
		colors.Add(Color.Red)
		colors.Add(Color.FromArgb(255, 128, 0))
		colors.Add(Color.Yellow)
		colors.Add(Color.Lime)
		colors.Add(Color.Aqua)
		colors.Add(Color.Blue)
		colors.Add(Color.Magenta)
		colors.Add(Color.Gray)
		colors.Add(Color.FromArgb(192, 0, 0))
		colors.Add(Color.FromArgb(192, 64, 0))
		colors.Add(Color.FromArgb(192, 192, 0))
		colors.Add(Color.FromArgb(0, 192, 0))
		colors.Add(Color.FromArgb(0, 192, 192))
		colors.Add(Color.FromArgb(0, 0, 192))
		colors.Add(Color.FromArgb(192, 0, 192))
		colors.Add(Color.FromArgb(64, 64, 64))
		colors.Add(Color.Maroon)
		colors.Add(Color.FromArgb(128, 64, 0))
		colors.Add(Color.Olive)
		colors.Add(Color.Green)
		colors.Add(Color.Teal)
		colors.Add(Color.Navy)
		colors.Add(Color.Purple)
		colors.Add(Color.Black)
		colors.Add(Color.FromArgb(64, 0, 0))
		colors.Add(Color.FromArgb(128, 64, 64))
		colors.Add(Color.FromArgb(64, 64, 0))
		colors.Add(Color.FromArgb(0, 64, 0))
		colors.Add(Color.FromArgb(0, 64, 64))
		colors.Add(Color.FromArgb(0, 0, 64))
		colors.Add(Color.FromArgb(64, 0, 64))
		' Appends 20 Transparent entries after the 48 fixed colors, giving 68 entries in all.
		For i As Integer = 1 To 20
			colors.Add(Color.Transparent)
		Next
	End Sub

	Private colors As New ArrayList
	''' <summary>
	''' Holds ColorItem objects rather than bare rectangles, and is rebuilt on every paint.
	''' </summary>
	Private recs As New ArrayList

	Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
		' Base painting runs first so that the swatches are drawn on top of it.
		MyBase.OnPaint(e)
		DrawCustomTab(e)
	End Sub

	Private Sub LookAndFeelChangedHandler(ByVal taskLookAndFeel As QUAVELOR.TaskPilotPlugin.TaskLookAndFeel)
		' The plugin's LookandFeel value is cast directly to the DevExpress LookAndFeelStyle enum,
		' so the two must share numeric values.
		LookAndFeel.SetStyle(CType(taskLookAndFeel.LookandFeel, DevExpress.LookAndFeel.LookAndFeelStyle), taskLookAndFeel.UseWindowsXPTheme, taskLookAndFeel.UseDefaultLookAndFeel, taskLookAndFeel.SkinName)
	End Sub

	Private Sub DrawCustomTab(ByVal e As System.Windows.Forms.PaintEventArgs)
		Dim cellLeft As Integer
		Dim cellTop As Integer = TOP_BORDER
		cellLeft = LEFT_BORDER
		Dim num As Integer
		Dim cellSize As New Size(19, 19)

		' Clearing first keeps one ColorItem per visible cell; without it, each repaint would
		' append another 48 entries.
		recs.Clear()
		' Each cell is 19 pixels plus a 5-pixel gutter, so column c starts at x = 4 + (c-1)*24.
		' Column 8 spans x 172 to 191 and row 6 spans y 124 to 143, both inside the 196 by 147
		' size set in the Layout handler.
		For group As Integer = 1 To 6
			cellLeft = LEFT_BORDER
			For item As Integer = 1 To 8
				Dim pnt As New Point(cellLeft, cellTop)
				Dim rec As New Rectangle(pnt, cellSize)
				' num runs from 0 to 47, reading the palette in the same row-major order it was
				' built in.
				Dim item2 As New ColorItem(rec, CType(colors.Item(num), Color))
				If group = 7 OrElse group = 8 Then
					item2.IsCustom = True
				Else
					item2.IsCustom = False
				End If
				recs.Add(item2)
				e.Graphics.FillRectangle(New System.Drawing.SolidBrush(CType(colors.Item(num), Color)), rec)
				cellLeft += GUTTER + cellSize.Width
				num += 1

				' Dark lines on the top and left, with white and near-white lines on the bottom
				' and right, give each swatch a sunken bevel.
				e.Graphics.DrawLine(New System.Drawing.Pen(System.Drawing.Color.FromArgb(113, 111, 100)), rec.X, rec.Y, rec.X + rec.Width + 1, rec.Y)
				e.Graphics.DrawLine(New System.Drawing.Pen(System.Drawing.Color.FromArgb(113, 111, 100)), rec.X, rec.Y, rec.X, rec.Y + rec.Height)

				e.Graphics.DrawLine(New System.Drawing.Pen(System.Drawing.Color.FromArgb(172, 168, 153)), rec.X + 1, rec.Y + 1, rec.X + rec.Width - 1, rec.Y + 1)
				e.Graphics.DrawLine(New System.Drawing.Pen(System.Drawing.Color.FromArgb(172, 168, 153)), rec.X + 1, rec.Y + 1, rec.X + 1, rec.Y + rec.Height - 1)

				e.Graphics.DrawLine(New System.Drawing.Pen(System.Drawing.Color.White), rec.X, rec.Y + rec.Height, rec.X + rec.Width + 1, rec.Y + rec.Height)
				e.Graphics.DrawLine(New System.Drawing.Pen(System.Drawing.Color.White), rec.X + rec.Width, rec.Y + rec.Height, rec.X + rec.Width, rec.Y)

				e.Graphics.DrawLine(New System.Drawing.Pen(System.Drawing.Color.FromArgb(241, 239, 226)), rec.X + 1, rec.Y + rec.Height - 1, rec.X + rec.Width - 1, rec.Y + rec.Height - 1)
				e.Graphics.DrawLine(New System.Drawing.Pen(System.Drawing.Color.FromArgb(241, 239, 226)), rec.X + rec.Width - 1, rec.Y + rec.Height - 1, rec.X + rec.Width - 1, rec.Y + 1)
			Next item
			cellTop += GUTTER + cellSize.Height
		Next group
	End Sub

	Private Sub ColorPicker_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
		Dim pt As New Point(e.X, e.Y)
		For Each item As ColorItem In recs
			Dim rec As Rectangle = item.Rectangle
			' A 1-by-1 rectangle at the pointer turns IntersectsWith into a point test. A click at
			' (30, 10) hits column 2, row 1 (x 28 to 46), giving FromArgb(255, 192, 192). Clicks
			' in a gutter match nothing.
			If rec.IntersectsWith(New Rectangle(pt, New Size(1, 1))) = True Then
				_SelectedColor = item.Color
				RaiseEvent ColorSelected(item.Color)
				Return
			End If
		Next item
	End Sub

	Private Sub ColorPicker_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles MyBase.Layout
		' The size is reset on every layout pass, so the control stays 196 by 147 however a
		' container sizes it.
		Me.Width = 196
		Me.Height = 147
	End Sub

	Private _PanelWeb As Panel

	Public ReadOnly Property IsEmpty() As Boolean
		Get
			' True until a swatch is clicked or SelectedColor is set, because the backing field
			' starts as Color.Empty.
			Return _SelectedColor.Equals(Color.Empty)
		End Get
	End Property

	Private _SelectedColor As Color
	''' <summary>
	''' Setting this neither raises ColorSelected nor repaints; only a click raises the event.
	''' </summary>
	Public Property SelectedColor() As System.Drawing.Color
		Get
			Return _SelectedColor
		End Get
		Set(ByVal Value As System.Drawing.Color)
			_SelectedColor = Value
		End Set
	End Property


	''' <summary>
	''' Offsets of the first swatch from the control's top-left corner, used together with GUTTER to
	''' place every cell.
	''' </summary>
	Private Const LEFT_BORDER As Integer = 4
	Private Const TOP_BORDER As Integer = 4
	Private Const GUTTER As Integer = 5
End Class
