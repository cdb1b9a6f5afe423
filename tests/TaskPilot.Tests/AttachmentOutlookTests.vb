Imports System.Reflection
Imports System.Xml.Linq
Imports System.Linq

''' <summary>
''' Attachments and Outlook (jobs 56-59): files and Outlook items dropped on the attachments grid
''' (DocumentEditor, DocumentManager, OutlookManager.SaveOutlookItemsToFile), an attachment edited,
''' saved back, saved as and deleted, Outlook tasks imported into a folder and tasks exported to an
''' Outlook folder. The database is a file made in the test, and the Outlook stand-in keeps its
''' items in a file of the test's own settings folder. Results are read back from the database
''' after it is closed and opened again, and from the Outlook file.
''' </summary>
<TestFixture(), Apartment(System.Threading.ApartmentState.STA)> _
Public Class AttachmentOutlookTests

    Private Shared _StoreCount As Integer
    Private _Folder As String
    Private _DatabasePath As String
    Private _ConfigHome As String
    Private _Project As Global.TaskPilot.Project

#Region " Set up "

    <SetUp()> _
    Public Sub MakeDatabaseAndOutlook()
        _Folder = IO.Path.Combine(IO.Path.GetTempPath(), "AttachmentOutlookTests-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(_Folder)
        ' The Outlook stand-in keeps its file under the user's application data folder.
        _ConfigHome = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", IO.Path.Combine(_Folder, "config"))

        _Project = New Global.TaskPilot.Project
        _Project.Name = "Garden"
        _DatabasePath = IO.Path.Combine(_Folder, "attachments.tpt")
        Global.TaskPilot.DB4.Instance.OpenNew(_DatabasePath)
        Global.TaskPilot.GlobalVariables.DBSettings = New Global.TaskPilot.DatabaseSettings
        Global.TaskPilot.DB4.Instance.Save(_Project)
    End Sub

    <TearDown()> _
    Public Sub RemoveDatabase()
        Global.TaskPilot.DB4.Instance.Close()
        Global.TaskPilot.CategoryManager.Reset()
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", _ConfigHome)
        Try
            IO.Directory.Delete(_Folder, True)
        Catch ex As IO.IOException
        End Try
    End Sub

    ''' <summary>
    ''' The Outlook file: a store with an Inbox (shown, its mail selected) and a Tasks folder.
    ''' </summary>
    Private Function WriteOutlook(ByVal mail As Object, ByVal task As XElement) As String
        Dim path As String = IO.Path.Combine(IO.Path.Combine(IO.Path.Combine(_Folder, "config"), "Outlook"), "Outlook.xml")
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(path))
        Dim doc As New XDocument(New XElement("Outlook", _
            New XElement("Folder", New XAttribute("Name", "Personal Folders"), New XAttribute("Type", "olMailItem"), _
                New XElement("Folder", New XAttribute("Name", "Inbox"), New XAttribute("Type", "olMailItem"), New XAttribute("Current", "true"), mail), _
                New XElement("Folder", New XAttribute("Name", "Tasks"), New XAttribute("Type", "olTaskItem"), task))))
        doc.Save(path)
        ' Each test's file carries its own time, so the stand-in reads it afresh.
        _StoreCount += 1
        IO.File.SetLastWriteTimeUtc(path, New Date(2001, 1, 1).AddMinutes(_StoreCount))
        Return path
    End Function

    Private Shared Function Attachment(ByVal fileName As String, ByVal data() As Byte) As XElement
        Return New XElement("Attachment", New XAttribute("FileName", fileName), New XElement("Data", Convert.ToBase64String(data)))
    End Function

    Private Function TasksFolder() As Global.TaskPilot.OutlookFolder
        For Each f As Global.TaskPilot.OutlookFolder In Global.TaskPilot.OutlookManager.Instance.GetFolders(Global.TaskPilot.eOutlookFolderType.olTaskItem)
            If f.Name = "Tasks" Then Return f
        Next
        Return Nothing
    End Function

    Private Sub Reopen()
        Global.TaskPilot.DB4.Instance.Close()
        Global.TaskPilot.DB4.Instance.Open(_DatabasePath)
    End Sub

    Private Function NewTask(ByVal name As String) As Global.TaskPilot.Task
        Dim t As New Global.TaskPilot.Task
        t.Name = name
        t.Created = Date.Now
        t.FolderUID = _Project.UID
        t.Save()
        Return t
    End Function

    ''' <summary>The user's drag on the attachments grid: DragEnter sets the effect, then DragDrop.</summary>
    Private Shared Sub Drop(ByVal editor As Global.TaskPilot.DocumentEditor, ByVal data As System.Windows.Forms.DataObject)
        Dim e As New System.Windows.Forms.DragEventArgs(data, 0, 0, 0, System.Windows.Forms.DragDropEffects.All, System.Windows.Forms.DragDropEffects.None)
        For Each name As String In New String() {"OnDragEnter", "OnDragDrop"}
            GetType(System.Windows.Forms.Control).GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(editor.GridControl1, New Object() {e})
        Next
    End Sub

#End Region

    ''' <summary>
    ''' Job 56: a file and an Outlook mail dropped on a task's attachments grid are stored with
    ''' their bytes under the task; of the Outlook selection only the mail is taken. A file dropped
    ''' in the editor of a new task is listed and stored with the task.
    ''' </summary>
    <Test()> _
    Public Sub DroppedFileAndMailAreStoredWithTheirBytes()
        WriteOutlook(New XElement() {New XElement("Item", New XAttribute("Class", "MailItem"), New XAttribute("Selected", "true"), _
                        New XElement("Subject", "Seeds (order)?"), New XElement("Body", "Two packets")), _
                     New XElement("Item", New XAttribute("Class", "PostItem"), New XAttribute("Selected", "true"), New XElement("Subject", "Notice"))}, Nothing)
        Dim t As Global.TaskPilot.Task = NewTask("Sow beans")
        Dim file As String = IO.Path.Combine(_Folder, "plan.txt")
        Dim bytes() As Byte = System.Text.Encoding.UTF8.GetBytes("row 1: beans" & vbLf & "row 2: peas")
        IO.File.WriteAllBytes(file, bytes)

        Dim editor As New Global.TaskPilot.DocumentEditor
        Dim counts As New List(Of Integer)
        AddHandler editor.DocumentCountChanged, Sub(count As Integer) counts.Add(count)
        editor.LoadItem(t)
        editor.StartLoading()
        Dim files As New System.Windows.Forms.DataObject(System.Windows.Forms.DataFormats.FileDrop, New String() {file})
        Drop(editor, files)
        Drop(editor, New System.Windows.Forms.DataObject("RenPrivateMessages", New IO.MemoryStream(New Byte() {0})))
        editor.Dispose()
        Assert.AreEqual(2, counts(counts.Count - 1))

        Dim fresh As New Global.TaskPilot.Task With {.Name = "Stake peas", .IsNew = True, .FolderUID = _Project.UID}
        Dim taskEditor As New Global.TaskPilot.TaskEditor
        taskEditor.LoadTask(fresh)
        Drop(taskEditor.documentEditor1, files)
        Assert.AreEqual(1, taskEditor.documentEditor1.grdDocs.RowCount)
        taskEditor.Save()
        taskEditor.Dispose()

        Reopen()
        Dim docs As Global.TaskPilot.DocumentCollection = Global.TaskPilot.DocumentManager.Instance.GetAllDocs(t.UID)
        Assert.AreEqual(2, docs.Count)
        Assert.AreEqual(1, Global.TaskPilot.DocumentManager.Instance.GetAllDocs(fresh.UID).Count)
        Dim byName As New Dictionary(Of String, Global.TaskPilot.Document)
        For Each d As Global.TaskPilot.Document In docs
            byName(d.FileName) = d
        Next
        Assert.AreEqual(bytes, byName("plan.txt").FileData)
        Assert.AreEqual(".txt", byName("plan.txt").FileExtension)
        ' The mail is kept as the saved message, named after its subject.
        Dim message As XElement = XDocument.Load(New IO.MemoryStream(byName("Seeds order.msg").FileData)).Root
        Assert.AreEqual("Two packets", CStr(message.Element("Body")))
    End Sub

    ''' <summary>
    ''' Job 56: with the attachments grouped by type, a task's attachments are shown and its stored
    ''' attachment count is still the number of its attachments, not the number of grid rows.
    ''' </summary>
    <Test()> _
    Public Sub GroupedAttachmentsKeepTheTasksDocumentCount()
        Dim t As Global.TaskPilot.Task = NewTask("Mulch beds")
        For Each name As String In New String() {"bark.txt", "straw.txt"}
            Dim file As String = IO.Path.Combine(_Folder, name)
            IO.File.WriteAllText(file, name)
            Global.TaskPilot.DocumentManager.Instance.SaveDocument(file, t, Nothing, Nothing, Nothing, False)
        Next

        Dim editor As New Global.TaskPilot.DocumentEditor
        ' What dragging the Type column onto the group panel does.
        editor.grdDocs.Columns("FileType").GroupIndex = 0
        editor.LoadItem(t)
        editor.StartLoading()
        editor.Dispose()
        Assert.AreEqual(2, t.DocumentCount)
    End Sub

    ''' <summary>
    ''' Job 57: an attachment's title, description and category edited in its dialog, the opened
    ''' copy saved back, saved as a file, and deleted.
    ''' </summary>
    <Test()> _
    Public Sub AttachmentIsEditedSavedBackSavedAsAndDeleted()
        Dim t As Global.TaskPilot.Task = NewTask("Prune roses")
        Dim file As String = IO.Path.Combine(_Folder, "roses.txt")
        IO.File.WriteAllText(file, "cut back by a third")
        Dim doc As Global.TaskPilot.Document = Global.TaskPilot.DocumentManager.Instance.SaveDocument(file, t, Nothing, Nothing, Nothing, True)

        Dim compost As Global.TaskPilot.Category = DatabaseFixture.StoredCategory("Compost")

        Dim frm As New Global.TaskPilot.DocumentEditorForm(doc)
        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public
        Dim field As Func(Of String, System.Windows.Forms.Control) = Function(name As String) CType(GetType(Global.TaskPilot.DocumentEditorForm).GetProperty(name, flags).GetValue(frm), System.Windows.Forms.Control)
        field("txtTitle").Text = "Rose pruning"
        field("txtDescription").Text = "Late winter"
        ' The category is picked from the dialog's list, which the dialog fills when it shows.
        GetType(Global.TaskPilot.DocumentEditorForm).GetMethod("SetCategoryList", flags).Invoke(frm, Nothing)
        Dim category As Object = field("cboCategory")
        category.SelectedIndex = 1
        Assert.AreEqual("Compost", category.Text)
        GetType(Global.TaskPilot.DocumentEditorForm).GetMethod("cmdOK_Click_1", flags).Invoke(frm, New Object() {frm, EventArgs.Empty})
        Assert.AreEqual(System.Windows.Forms.DialogResult.OK, frm.DialogResult)
        frm.Dispose()
        doc.Save()

        ' What the closed viewer hands back when the user agrees to update the attachment.
        Dim edited As String = IO.Path.Combine(_Folder, "roses.txt")
        IO.File.WriteAllText(edited, "cut back by a half")
        Global.TaskPilot.DocumentManager.Instance.RefreshDocument(doc, edited)
        doc.Save()

        Reopen()
        Dim stored As Global.TaskPilot.Document = Global.TaskPilot.DocumentManager.Instance.GetAllDocs(t.UID)(0)
        Assert.AreEqual("Late winter", stored.Description)
        Assert.AreEqual("Compost", stored.Category)
        Dim copy As String = IO.Path.Combine(_Folder, "copy.txt")
        stored.SaveAs(copy)
        Assert.AreEqual("cut back by a half", IO.File.ReadAllText(copy))

        Global.TaskPilot.DocumentManager.Instance.DeleteDocument(stored)
        Reopen()
        Assert.AreEqual(0, Global.TaskPilot.DocumentManager.Instance.GetAllDocs(t.UID).Count)
    End Sub

    ''' <summary>
    ''' When the viewer of an opened attachment closes and the user agrees to update it,
    ''' a copy still locked by the viewer is not read, and the user is told so.
    ''' </summary>
    <Test()> _
    Public Sub LockedCopyOfAnEditedAttachmentIsReported()
        Dim file As String = IO.Path.Combine(_Folder, "ties.txt")
        IO.File.WriteAllText(file, "twine")
        Dim doc As Global.TaskPilot.Document = Global.TaskPilot.DocumentManager.Instance.SaveDocument(file, NewTask("Tie tomatoes"), Nothing, Nothing, Nothing, True)
        ' The copy the viewer was started on, changed since, and still held by it.
        Dim viewer As New Process
        viewer.StartInfo.FileName = file
        IO.File.WriteAllText(file, "wire")
        Dim caption As String = Nothing
        Using answers As New DialogAnswers, held As New IO.FileStream(file, IO.FileMode.Open, IO.FileAccess.ReadWrite, IO.FileShare.None)
            answers.AddOK()
            answers.Add(Of System.Windows.Forms.Form)(Sub(f)
                                                          caption = f.Text
                                                          f.Close()
                                                      End Sub)
            GetType(Global.TaskPilot.Document).GetMethod("OnProcessExited", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(doc, New Object() {viewer, EventArgs.Empty})
        End Using
        Assert.AreEqual("Error Saving File", caption)
    End Sub

    ''' <summary>
    ''' Job 58: an Outlook task read from the chosen Outlook folder becomes a task of the current
    ''' folder with its text, percent, dates, reminder and attachment.
    ''' </summary>
    <Test()> _
    Public Sub OutlookTaskIsImportedIntoTheFolder()
        Dim due As New Date(2026, 3, 14, 17, 0, 0)
        Dim done As New Date(2026, 3, 12, 9, 30, 0)
        Dim remind As New Date(2026, 3, 13, 8, 0, 0)
        Dim data() As Byte = System.Text.Encoding.UTF8.GetBytes("compost: 3 bags")
        WriteOutlook(Nothing, New XElement("Item", New XAttribute("Class", "TaskItem"), _
            New XElement("Subject", "Spread compost"), New XElement("Body", "Front beds first"), _
            New XElement("DueDate", due.ToString("s")), New XElement("PercentComplete", "40"), _
            New XElement("Complete", "true"), New XElement("DateCompleted", done.ToString("s")), _
            New XElement("ReminderSet", "true"), New XElement("ReminderTime", remind.ToString("s")), _
            Attachment("list.txt", data)))

        Dim items As Global.TaskPilot.OutLookItemCollection = Global.TaskPilot.OutlookManager.Instance.GetFolderItems(TasksFolder().MAPIFolder)
        Assert.AreEqual(1, items.Count)
        Dim imported As Global.TaskPilot.Task = Global.TaskPilot.OutlookManager.Instance.GetNewTaskFromOutlookItem(items(0).OutlookItem, Nothing)
        Global.TaskPilot.TaskManager.Instance.QuickTask(imported, Nothing, _Project)

        Reopen()
        Dim tasks As Global.TaskPilot.TaskCollection = Global.TaskPilot.DB4.Instance.GetTasks(_Project.UID)
        Assert.AreEqual(1, tasks.Count)
        Dim t As Global.TaskPilot.Task = tasks(0)
        Assert.AreEqual("Spread compost", t.Name)
        Assert.AreEqual("Front beds first", t.Notes)
        Assert.AreEqual(due, t.DueDate)
        Assert.IsTrue(t.Checked)
        Assert.AreEqual(100, t.Percent)
        Assert.AreEqual(done, t.Completed)
        Assert.AreEqual(remind, t.Reminder)
        Dim docs As Global.TaskPilot.DocumentCollection = Global.TaskPilot.DocumentManager.Instance.GetAllDocs(t.UID)
        Assert.AreEqual(1, docs.Count)
        Assert.AreEqual("list.txt", docs(0).FileName)
        Assert.AreEqual(data, docs(0).FileData)
    End Sub

    ''' <summary>
    ''' Job 59: tasks exported to the chosen Outlook folder are found in the Outlook file, and
    ''' reading one back gives the same subject, due date and percent.
    ''' </summary>
    <Test()> _
    Public Sub TasksExportedToOutlookAreInItsFile()
        Dim path As String = WriteOutlook(Nothing, Nothing)
        Dim due As New Date(2026, 4, 2, 12, 0, 0)
        Dim t As Global.TaskPilot.Task = NewTask("Mow the lawn")
        t.DueDate = due
        t.Percent = 25
        t.Description = "Back garden"
        t.Save()
        Dim sheet As String = IO.Path.Combine(_Folder, "lawn.txt")
        IO.File.WriteAllText(sheet, "blade height 4 cm")
        Global.TaskPilot.DocumentManager.Instance.SaveDocument(sheet, t, Nothing, Nothing, Nothing, True)
        Dim other As Global.TaskPilot.Task = NewTask("Water the pots")
        other.Priority = Global.TaskPilot.ePriority.High
        other.Save()

        Dim count As Integer = Global.TaskPilot.OutlookManager.Instance.ExportToOutlook(New ArrayList(New Object() {t, other}), TasksFolder(), True)
        Assert.AreEqual(2, count)

        Dim file As XDocument = XDocument.Load(path)
        Dim saved As XElement = Nothing
        For Each item As XElement In file.Descendants("Item")
            If CStr(item.Element("Subject")) = "Mow the lawn" Then saved = item
        Next
        Assert.IsNotNull(saved)
        Assert.AreEqual("Tasks", CStr(saved.Parent.Attribute("Name")))
        Assert.AreEqual(due.ToString("s"), CStr(saved.Element("DueDate")))
        Assert.AreEqual("25", CStr(saved.Element("PercentComplete")))
        Assert.AreEqual("Back garden", CStr(saved.Element("Body")))
        Assert.AreEqual(CStr(saved.Attribute("EntryID")), t.EntryID)
        ' The attachment goes along under its own name.
        Dim attached As XElement = saved.Element("Attachment")
        Assert.AreEqual("blade height 4 cm", System.Text.Encoding.UTF8.GetString(Convert.FromBase64String(CStr(attached.Element("Data")))))
        Assert.AreEqual("lawn.txt", CStr(attached.Elements("Field").Where(Function(f) CStr(f.Attribute("Tag")) = "0x3707001E").Single()))
        ' High priority is written as Outlook's high importance property.
        Dim pots As XElement = file.Descendants("Item").Where(Function(i) CStr(i.Element("Subject")) = "Water the pots").Single()
        Assert.AreEqual("1", CStr(pots.Elements("Field").Where(Function(f) CStr(f.Attribute("Tag")) = "0x00260003").Single()))

        Dim back As Global.TaskPilot.Task = Global.TaskPilot.OutlookManager.Instance.GetNewTaskFromOutlookItem(Global.TaskPilot.OutlookManager.Instance.GetOutlookItem(t.EntryID), Nothing)
        Assert.AreEqual("Mow the lawn", back.Name)
        Assert.AreEqual(due, back.DueDate)
        Assert.AreEqual(25, back.Percent)
    End Sub

End Class
