Imports System.Drawing.Printing
Imports DevExpress.XtraReports.UI

''' <summary>
''' The task list report that ReportManager previews: a heading with the folder's image and name,
''' then one line per row of TaskDS.Tasks, indented by Level, with the check box, number, icon and
''' subject on the left and due date, priority and reminder in columns on the right. Description
''' and notes, when a task has them, print under its subject.
''' </summary>
Public Class TaskBasicReport
    Inherits XtraReport

#Region " Members "
    Private _FolderImage As Image
    Private _Folder As String
    ''' <summary>
    ''' The next row to print. Reset before the first page, so a second preview or a print from
    ''' the preview starts again at the top.
    ''' </summary>
    Private _NextRow As Integer
    Private _Page As Integer
    ''' <summary>
    ''' Icons decoded from their Base64 text. Most tasks share one icon text (ReportManager reuses
    ''' the default one), so each is decoded once per report.
    ''' </summary>
    Private _Icons As New Hashtable

    Private Const INDENT As Integer = 20
    Private Const ICON_SIZE As Integer = 16
    Private Const COLUMN_WIDTH As Integer = 95
#End Region

#Region " Constructors "
    Public Sub New()
        MyBase.New()
    End Sub
#End Region

#Region " Properties "
    Public Property FolderImage() As Image
        Get
            Return _FolderImage
        End Get
        Set(ByVal Value As Image)
            _FolderImage = Value
        End Set
    End Property

    ''' <summary>
    ''' The folder's title; it heads the report and names the printed document.
    ''' </summary>
    Public Property Folder() As String
        Get
            Return _Folder
        End Get
        Set(ByVal Value As String)
            _Folder = Value
            Me.Name = Value & " Tasks"
        End Set
    End Property
#End Region

#Region " Methods "
    ''' <summary>
    ''' Builds the document and shows it in the printing system's preview window. The row counter
    ''' is reset each time the printing system starts the pages (preview, print or page setup).
    ''' </summary>
    Public Shadows Sub ShowPreview()
        MyBase.CreateDocument()
        Me.PrintingSystem.ContentStart = CType([Delegate].Combine(Me.PrintingSystem.ContentStart, New EventHandler(AddressOf ContentStartHandler)), EventHandler)
        Me.PrintingSystem.ShowPreview()
    End Sub

    Private Sub ContentStartHandler(ByVal sender As Object, ByVal e As EventArgs)
        _NextRow = 0
        _Page = 0
    End Sub

    Private Function GetIcon(ByVal iconText As String) As Image
        If iconText Is Nothing OrElse iconText.Length = 0 Then Return Nothing
        If Not _Icons.ContainsKey(iconText) Then _Icons.Add(iconText, mBitmapConverter.StringToBitmap(iconText))
        Return CType(_Icons(iconText), Image)
    End Function

    ''' <summary>
    ''' Draws one page: the heading on the first, the column captions on each, then as many task
    ''' lines as fit. A line taller than a whole page is printed clipped rather than never.
    ''' </summary>
    Protected Overrides Sub OnPrintPage(ByVal e As PrintPageEventArgs)
        Dim g As Graphics = e.Graphics
        Dim area As Rectangle = e.MarginBounds
        Dim y As Single = area.Top
        Dim ds As TaskDS = TryCast(Me.DataSource, TaskDS)
        _Page += 1

        Using bold As New Font(Me.Font, FontStyle.Bold), _
              small As New Font(Me.Font.FontFamily, Me.Font.Size - 1), _
              title As New Font(Me.Font.FontFamily, Me.Font.Size * 1.6!, FontStyle.Bold), _
              strike As New Font(Me.Font, FontStyle.Strikeout)

            Dim lineH As Single = Me.Font.GetHeight(g) + 4
            Dim rightCols As Single = area.Right - 3 * COLUMN_WIDTH

            ' Heading: the folder's image and name, and the date it was printed.
            If _Page = 1 Then
                Dim x As Single = area.Left
                If _FolderImage IsNot Nothing Then
                    g.DrawImage(_FolderImage, area.Left, CInt(y), 32, 32)
                    x += 40
                End If
                g.DrawString(_Folder & " Tasks", title, Brushes.Black, x, y)
                y += Math.Max(title.GetHeight(g), 32) + 4
                g.DrawString("Printed " & Date.Now.ToString("g"), small, Brushes.Gray, area.Left, y)
                y += small.GetHeight(g) + 8
            End If

            ' Column captions.
            g.DrawString("Task", bold, Brushes.Black, area.Left, y)
            g.DrawString("Due Date", bold, Brushes.Black, rightCols, y)
            g.DrawString("Priority", bold, Brushes.Black, rightCols + COLUMN_WIDTH, y)
            g.DrawString("Reminder", bold, Brushes.Black, rightCols + 2 * COLUMN_WIDTH, y)
            y += lineH
            g.DrawLine(Pens.Black, area.Left, y, area.Right, y)
            y += 3

            If ds Is Nothing Then
                e.HasMorePages = False
                Return
            End If

            Dim rows As TaskDS.TasksDataTable = ds.Tasks
            While _NextRow < rows.Rows.Count
                Dim row As TaskDS.TasksRow = rows(_NextRow)
                Dim left As Single = area.Left + row.Level * INDENT
                Dim textLeft As Single = left + 2 * (ICON_SIZE + 4)
                Dim textWidth As Single = Math.Max(rightCols - textLeft - 6, 40)

                Dim subject As String = row.No & " " & row.Subject
                Dim subjectSize As SizeF = g.MeasureString(subject, bold, CInt(textWidth))
                Dim detail As String = DetailText(row)
                Dim detailSize As SizeF = SizeF.Empty
                If detail.Length <> 0 Then detailSize = g.MeasureString(detail, small, CInt(textWidth))
                Dim h As Single = Math.Max(subjectSize.Height, ICON_SIZE) + detailSize.Height + 6

                ' Breaks to the next page unless this line would be the first one of the page.
                If y + h > area.Bottom AndAlso y > area.Top + 3 * lineH Then Exit While

                ' Check box.
                Dim box As New Rectangle(CInt(left), CInt(y + 1), ICON_SIZE - 2, ICON_SIZE - 2)
                g.DrawRectangle(Pens.Black, box)
                If row.Checked Then
                    g.DrawLine(Pens.Black, box.Left + 2, box.Top + box.Height \ 2, box.Left + box.Width \ 2, box.Bottom - 2)
                    g.DrawLine(Pens.Black, box.Left + box.Width \ 2, box.Bottom - 2, box.Right - 2, box.Top + 2)
                End If

                Dim icon As Image = GetIcon(row.Icon)
                If icon IsNot Nothing Then g.DrawImage(icon, CInt(left + ICON_SIZE + 4), CInt(y), ICON_SIZE, ICON_SIZE)

                ' A completed task prints struck through, as the task list shows it.
                g.DrawString(subject, If(row.Checked, strike, bold), Brushes.Black, New RectangleF(textLeft, y, textWidth, subjectSize.Height + 2))
                If detail.Length <> 0 Then
                    g.DrawString(detail, small, Brushes.DimGray, New RectangleF(textLeft, y + subjectSize.Height, textWidth, detailSize.Height + 2))
                End If

                g.DrawString(row.DueDateHolder, Me.Font, Brushes.Black, rightCols, y)
                g.DrawString(row.Priority, Me.Font, Brushes.Black, rightCols + COLUMN_WIDTH, y)
                g.DrawString(row.ReminderHolder, Me.Font, Brushes.Black, New RectangleF(rightCols + 2 * COLUMN_WIDTH, y, COLUMN_WIDTH, lineH * 2))

                y += h
                g.DrawLine(Pens.LightGray, area.Left, y - 2, area.Right, y - 2)
                _NextRow += 1
            End While

            ' Page number at the foot.
            Dim pageText As String = "Page " & _Page.ToString
            Dim pageSize As SizeF = g.MeasureString(pageText, small)
            g.DrawString(pageText, small, Brushes.Gray, area.Right - pageSize.Width, area.Bottom + 4)

            e.HasMorePages = _NextRow < rows.Rows.Count
        End Using
    End Sub

    ''' <summary>
    ''' The description and the notes, each on its own paragraph; empty when the task has neither.
    ''' </summary>
    Private Function DetailText(ByVal row As TaskDS.TasksRow) As String
        Dim parts As New ArrayList
        If row.Description IsNot Nothing AndAlso row.Description.Trim.Length <> 0 Then parts.Add(row.Description.Trim)
        If row.Notes IsNot Nothing AndAlso row.Notes.Trim.Length <> 0 Then parts.Add("Notes: " & row.Notes.Trim)
        Return String.Join(vbCrLf, CType(parts.ToArray(GetType(String)), String()))
    End Function

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            For Each img As Image In _Icons.Values
                If img IsNot Nothing Then img.Dispose()
            Next
            _Icons.Clear()
        End If
        MyBase.Dispose(disposing)
    End Sub
#End Region

End Class
