' Builds a task report and shows it in a print preview. ShowTaskReport turns each TaskReportItem
' into a row of a TaskDS dataset, picks an icon for each task and an image for the folder, and
' binds the rows to a TaskBasicReport. The printing system is held WithEvents, so a paper change
' made in the preview runs the handler, which applies the same margin rule again. _PaperKind is
' the paper kind both methods compare against. The one instance is made by Instance on its first
' call.
Imports DevExpress.XtraPrinting
Imports System.Drawing.Printing

Public Class ReportManager

    Private WithEvents printingSystem As PrintingSystem

    Private Sub New()

    End Sub

    ''' <summary>
    ''' Creates the manager on the first call and returns the same object on every later call.
    ''' </summary>
    Public Shared Function Instance() As ReportManager
        If _Manager Is Nothing Then _Manager = New ReportManager
        Return _Manager
    End Function

    ' shows the report for the specified tasks and project
    Public Sub ShowTaskReport(ByVal tasks As ArrayList, ByVal folder As Project)
        Dim basic_rpt As New TaskBasicReport
        Dim dsTasks As New TaskDS
        ' Running row number, shown as "1.", "2." and so on, in list order.
        Dim no As Integer = 1
        Dim strIcon As String
        Dim drIcon As String

        Dim drTask As TaskDS.TasksRow
        printingSystem = DevExpress.XtraReports.UI.XtraReport.CreatePrintingSystem
        ' Kept so that the handler can tell a real paper change from any other settings change.
        _PaperKind = printingSystem.PageSettings.PaperKind
        ' A4 and A5 get margins of 100 and Custom gets 80; any other paper kind keeps the default
        ' margins.
        If (_PaperKind = System.Drawing.Printing.PaperKind.A5 Or _PaperKind = System.Drawing.Printing.PaperKind.A4) Then
            'check whether we have to set new values...
            printingSystem.PageSettings.LeftMargin = 100
            printingSystem.PageSettings.RightMargin = 100

        ElseIf _PaperKind = System.Drawing.Printing.PaperKind.Custom Then
            printingSystem.PageSettings.LeftMargin = 80
            printingSystem.PageSettings.RightMargin = 80


        End If
        With printingSystem
            .PreviewForm.Text = folder.Title & " Tasks"
            .PreviewForm.WindowState = FormWindowState.Maximized
        End With

        basic_rpt.PrintingSystem = printingSystem
        basic_rpt.PaperKind = _PaperKind
        printingSystem.ClearContent()

        Dim taskItem As TaskReportItem
        Dim t As Task
        For Each taskItem In tasks
            t = taskItem.Task
            drTask = dsTasks.Tasks.NewTasksRow
            drTask.Subject = t.Name
            drTask.Level = taskItem.Level
            ' Date.MinValue means there is no due date, so the field is left unset.
            If Not t.DueDate.Equals(Date.MinValue) Then
                drTask.DueDateHolder = t.DueDate.ToShortDateString
            End If
            drTask.No = no.ToString & "."
            drTask.Description = t.Description
            drTask.Notes = t.Notes
            If Not t.ReminderHolder Is Nothing Then
                drTask.ReminderHolder = t.Reminder.ToString("g")
            End If
            ' A priority of zero or less leaves the field empty; a positive one is shown by its
            ' ePriority name.
            If t.Priority > 0 Then
                drTask.Priority = CType(t.Priority, ePriority).ToString
            End If


            ' The task's own image comes first, then the database default, then the built-in
            ' image. Each of the last two is encoded only once per call and reused for every later
            ' row.
            If Not t.CustomImage Is Nothing Then
                drTask.Icon = mBitmapConverter.BitmapToString(t.CustomImage)
            ElseIf Not GlobalVariables.DBSettings.DefaultTaskImage Is Nothing Then
                If strIcon Is Nothing Then
                    strIcon = mBitmapConverter.BitmapToString(GlobalVariables.DBSettings.DefaultTaskImage)
                End If
                drTask.Icon = strIcon
            Else
                If drIcon Is Nothing Then
                    drIcon = mBitmapConverter.BitmapToString(Images.TaskImage)
                End If
                drTask.Icon = drIcon
            End If
            drTask.Checked = t.Checked

            dsTasks.Tasks.Rows.Add(drTask)
            no += 1
        Next

        ' The folder image follows the same order: the custom image, then the default image, then
        ' the built-in one.
        If Not folder.CustomImage Is Nothing Then
            basic_rpt.FolderImage = folder.CustomImage
        ElseIf Not folder.DefaultImage Is Nothing Then
            basic_rpt.FolderImage = folder.DefaultImage
        Else
            basic_rpt.FolderImage = Images.DefaultFolderImage
        End If

        basic_rpt.Folder = folder.Title
        basic_rpt.DataSource = dsTasks
        basic_rpt.ShowPreview()
    End Sub


    Private Sub printingSystem_PageSettingsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles printingSystem.PageSettingsChanged
        ' _PaperKind is updated before the margins are set, so a later event for the same paper
        ' kind does nothing. Margins the user changes without changing the paper are left as they
        ' are.
        If Not printingSystem.PageSettings.PaperKind = _PaperKind Then
            'set the new values... but never override these two with the old ones...
            _PaperKind = printingSystem.PageSettings.PaperKind
            If (_PaperKind = System.Drawing.Printing.PaperKind.A5 Or _PaperKind = System.Drawing.Printing.PaperKind.A4) Then
                'check whether we have to set new values...
                printingSystem.PageSettings.LeftMargin = 100
                printingSystem.PageSettings.RightMargin = 100

            ElseIf _PaperKind = System.Drawing.Printing.PaperKind.Custom Then
                printingSystem.PageSettings.LeftMargin = 80
                printingSystem.PageSettings.RightMargin = 80

            End If


        End If
    End Sub
    Private Shared _Manager As ReportManager
    Private _PaperKind As System.Drawing.Printing.PaperKind

End Class
