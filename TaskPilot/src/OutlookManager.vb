' Connects the task application to a running Outlook. It reads Outlook's folder tree and items,
' turns Outlook items into application tasks and .msg documents, and writes application tasks back
' as Outlook tasks. All callers share one object from Instance. Calls that start from the Outlook
' session go through the OutlookApp property, which attaches to or starts Outlook the first time
' and then reuses that connection. Item fields are read and written late-bound through Redemption
' wrapper objects made with CreateObject, and the raw Outlook item is assigned to the wrapper's
' Item property before any field is touched. Files pass through temp folders and are handed to
' DocumentManager, and most loops swallow errors per item, so a failing item is skipped while the
' rest go on.
Option Explicit On 

Imports QUAVELOR.TaskPilotPlugin
Imports Microsoft.Office.Interop.Outlook
Imports System.Runtime.InteropServices
Imports Exception = System.Exception
Public Class OutlookManager
    Implements IOutlookManager
    Private Shared WithEvents olApp As Microsoft.Office.Interop.Outlook.Application
    Private Shared _OutlookManager As TaskPilot.OutlookManager
    Private _Folders As OutlookFolderCollection

    ''' <summary>
    ''' Cached Outlook application object, filled lazily by the OutlookApp property and reused for
    ''' the life of the shared instance; ReleaseOutlook releases the COM reference held here.
    ''' </summary>
    Private _OutlookApp As Microsoft.Office.Interop.Outlook.Application

    ''' <summary>
    ''' The constructor is private, so Instance is the only way to get an object and every caller
    ''' shares the same Outlook connection.
    ''' </summary>
    Private Sub New()
    End Sub
    ''' <summary>
    ''' Creates the single instance on the first call and returns that same object on every later
    ''' call.
    ''' </summary>
    Public Shared Function Instance() As OutlookManager
        If _OutlookManager Is Nothing Then
            _OutlookManager = New OutlookManager

        End If
        Return _OutlookManager

    End Function


    ''' <summary>
    ''' Releases the runtime callable wrapper of the cached application object; an error during the
    ''' release is ignored, and nothing happens when Outlook was never reached.
    ''' </summary>
    Public Sub ReleaseOutlook() Implements QUAVELOR.TaskPilotPlugin.IOutlookManager.ReleaseOutlook
        If Not _OutlookApp Is Nothing Then
            Try
                Marshal.ReleaseComObject(_OutlookApp)
            Catch ex As Exception

            End Try
        End If
    End Sub
    ''' <summary>
    ''' Copies every attachment of an Outlook item into the application's temp folder and stores
    ''' each one as a document of taskItem; safeItem is read late-bound, and
    ''' GetNewTaskFromOutlookItem passes a Redemption wrapper here. Each attachment has its own Try,
    ''' so one that fails is skipped and the others still go through.
    ''' </summary>
    Public Sub SaveOutlookAttachmentsToTask(ByVal taskItem As Task, ByVal safeItem As Object, ByVal parentForm As Form)
        Try
            Dim re As Microsoft.Office.Interop.Outlook.Attachments = safeItem.Attachments
            ' The application's own temp folder from AppInformation is used here, not the system
            ' temp path used by SaveOutlookItemsToFile.
            Dim tempPath As String = AppInformation.Instance.GetTempFolder()

            For Each attach As Microsoft.Office.Interop.Outlook.Attachment In safeItem.Attachments
                Try
                    ' GetFileName keeps only the last path segment, so a name such as
                    ' "..\docs\a.txt" becomes "a.txt" and the file lands directly in tempPath;
                    ' names that reduce to empty, "." or ".." are skipped.
                    Dim localFileName As String = System.IO.Path.GetFileName(attach.FileName)
                    If String.IsNullOrEmpty(localFileName) OrElse localFileName = "." OrElse localFileName = ".." Then
                        Continue For
                    End If
                    Dim fullFileName As String = System.IO.Path.Combine(tempPath, localFileName)


                    ' The attachment is written to disk first because SaveDocument works from a
                    ' path; the attachment's own FileName, not the stripped one, is passed on as
                    ' the document name. Two attachments with the same name share one temp path,
                    ' and the second overwrites the first after the first has been stored.
                    attach.SaveAsFile(fullFileName)
                    DocumentManager.Instance.SaveDocument(fullFileName, _
                                                            taskItem, _
                                                            Nothing, _
                                                            parentForm, _
                                                            attach.FileName, _
                                                            True)



                Catch ex As Exception

                End Try

            Next
        Catch ex As Exception

        End Try
    End Sub

    ''<summary>
    ''Returns int of how many items were exported
    ''and set each Task's Entry ID if sync true, otherwise don't
    ''</summary>
    Public Function ExportToOutlook(ByVal items As System.Collections.ArrayList, ByVal folder As TaskPilot.OutlookFolder, ByVal sync As Boolean) As Integer

        ' Counts only the items that get through Save without an exception; this is the value
        ' returned.
        Dim nmbItemsExported As Integer = 0
        Dim taskInCOM As DocumentCollection
        Dim olkTask As Task
        Dim olkEntryID As String
        Dim olkNew As Object = Nothing
        Dim safeTask As Object = Nothing
        Dim propTag, propFlag As Integer
        Dim priority As Long
        Try
            For Each olkTask In items
                Try

                    olkEntryID = Nothing
                    ' A new wrapper is made for each task, and the new Outlook item is bound to it
                    ' through Item before any field is set, so every property write below goes
                    ' through the wrapper.
                    safeTask = CreateObject("Redemption.SafeTaskItem")


                    ' Adds a blank task item to the chosen folder's Items; its fields are filled
                    ' below and kept by the Save at the end of this With block.
                    olkNew = folder.MAPIFolder.Items.Add(eOutlookFolderType.olTaskItem)
                    safeTask.Item = olkNew
                    With safeTask
                        .Subject = olkTask.Name
                        ' CDate(Nothing) is Date.MinValue and serves as the "no date" marker, so a
                        ' task whose DueDate was never set leaves Outlook's due date alone;
                        ' StartDate and Completed are tested the same way below.
                        If Not olkTask.DueDate.Equals(CDate(Nothing)) Then
                            .DueDate = olkTask.DueDate
                        End If
                        ' A reminder is exported whenever the task holds one, but it is switched
                        ' on only if it has not been shown yet, so an already fired reminder
                        ' reaches Outlook disabled with its time kept.
                        If (olkTask.ReminderHolder IsNot Nothing) Then
                            .ReminderTime = olkTask.Reminder
                            .ReminderSet = Not olkTask.ReminderShown

                        Else
                            .ReminderSet = False
                        End If
                        If olkTask.StartDate <> CDate(Nothing) Then
                            .StartDate = olkTask.StartDate
                        End If

                        ' Body joins description and notes with a blank line between them, and a
                        ' value that is Nothing or only whitespace counts as absent. For example,
                        ' Description "Call supplier" and Notes "ask for price" give "Call
                        ' supplier", CR LF, CR LF, "ask for price"; notes alone give just the
                        ' notes, and when both are empty Body is not written.
                        If olkTask.Description IsNot Nothing AndAlso olkTask.Description.Trim.Length <> 0 Then
                            If olkTask.Notes IsNot Nothing AndAlso olkTask.Notes.Trim.Length <> 0 Then
                                .Body = olkTask.Description & vbCrLf & vbCrLf & olkTask.Notes

                            Else
                                .Body = olkTask.Description
                            End If
                        ElseIf olkTask.Notes IsNot Nothing AndAlso olkTask.Notes.Trim.Length <> 0 Then


                            .Body = olkTask.Notes

                        End If
                        .Categories = olkTask.Category


                        ' Complete mirrors Checked first; the branches below then set the status,
                        ' and for an open task the percentage is written only when it is above 0,
                        ' so an open task at 0 percent keeps Outlook's default.
                        .Complete = olkTask.Checked

                        If olkTask.Checked Then
                            .Status = eOutlookTaskStatus.olTaskComplete
                            .Complete = True
                        Else
                            .Status = eOutlookTaskStatus.olTaskInProgress
                            If olkTask.Percent > 0 Then
                                .PercentComplete = olkTask.Percent
                            End If
                        End If

                        ' The completion date is copied whenever it is set, whether or not the
                        ' task is Checked.
                        If (Not olkTask.Completed.Equals(CDate(Nothing))) Then
                            .DateCompleted = olkTask.Completed
                        End If
                        propTag = 269025538
                        propFlag = 2490371
                        ' Low, Normal and High map to -1, 0 and 1. High and Urgent both become
                        ' 1, so the two cannot be told apart after export. None writes nothing.
                        Select Case olkTask.Priority
                            Case ePriority.None
                            Case ePriority.Low
                                priority = -1
                                .Fields(propFlag) = priority
                            Case ePriority.Normal
                                priority = 0
                                .Fields(propFlag) = priority
                            Case ePriority.High, ePriority.Urgent
                                priority = 1
                                .Fields(propFlag) = priority
                        End Select
                        ' Every document stored under the task's UID is attached to the Outlook
                        ' task; GetFilePath(True) supplies the local file to attach, and a
                        ' document for which it returns Nothing is skipped.
                        taskInCOM = DocumentManager.Instance.GetAllDocs(olkTask.UID)
                        If Not taskInCOM Is Nothing AndAlso taskInCOM.Count <> 0 Then
                            For Each doc As Document In taskInCOM
                                Dim tempfilepath As String = doc.GetFilePath(True)
                                If Not tempfilepath Is Nothing Then

                                    Try
                                        ' If Add throws, a warning with the error text is shown
                                        ' and the loop goes on to the next document; an error
                                        ' while setting the attachment's numbered fields below is
                                        ' ignored without any message.
                                        Dim retVal As Object = .Attachments.Add(tempfilepath)

                                        Try
                                            If Not retVal Is Nothing Then
                                                retVal.fields(2147352587) = False
                                                retVal.fields(805371934) = doc.FileName
                                                retVal.fields(923205662) = doc.FileName
                                            End If

                                        Catch ex As Exception

                                        End Try


                                    Catch ex As Exception
                                        MessageBox.Show(ex.Message, "Error saving attachment with Outlook Task", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    End Try
                                End If


                            Next
                        End If
                        ' Save comes before EntryID is read because the store gives the new item
                        ' its ID when it is saved.
                        .Save()
                        olkEntryID = .EntryID
                        ' With sync, the new EntryID is written back only to a task that has none,
                        ' so a task already linked to an Outlook item keeps that link even though
                        ' a new copy was made here.
                        If sync Then
                            If olkTask.EntryID Is Nothing OrElse olkTask.EntryID.Trim.Length = 0 Then
                                olkTask.EntryID = olkEntryID
                            End If
                        End If
                        nmbItemsExported += 1

                        ' Releases the wrapper's COM reference once the item has been saved and
                        ' counted.
                        Marshal.ReleaseComObject(safeTask)
                    End With


                Catch ex As Exception

                End Try

            Next

            ' Reached after every item has been tried; failed items are just missing from the
            ' count, so 5 items with one failing Save return 4.
            Return nmbItemsExported
        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Reading this property runs the OutlookApp getter, so it can attach to Outlook or even start
    ''' it; it is True as soon as any connection attempt has succeeded.
    ''' </summary>
    Public ReadOnly Property HasOutlook() As Boolean Implements QUAVELOR.TaskPilotPlugin.IOutlookManager.HasOutlook
        Get
            If OutlookApp Is Nothing Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    ''' <summary>
    ''' Builds a new application task from an Outlook task item read through a Redemption wrapper,
    ''' then brings in the item's attachments as documents. Exceptions are swallowed, so a task
    ''' filled only up to the field that failed is still returned.
    ''' </summary>
    Public Function GetNewTaskFromOutlookItem(ByVal outlookItem As Object, ByVal parentForm As System.Windows.Forms.Form) As TaskPilot.Task
        Dim tItem As New Task

        Try
            Dim safeTask As Object = CreateObject("Redemption.SafeTaskItem")

            safeTask.Item = outlookItem

            With tItem
                .EntryID = safeTask.EntryID
                .Name = safeTask.Subject
                ' The row ID comes from the database settings, so the returned task can be saved
                ' as a new row.
                .RowID = GlobalVariables.DBSettings.NewRowID
                .Notes = safeTask.Body
                .Percent = safeTask.PercentComplete
                ' The due date is taken only when the wrapper returns a real Date no later than 1
                ' December 4000; a later value, such as one in the year 4500, leaves DueDate at
                ' its default.
                If safeTask.DueDate IsNot Nothing AndAlso TypeOf safeTask.DueDAte Is Date Then
                    Dim dte As Date = safeTask.DueDate
                    Dim maxDate As Date = New Date(4000, 12, 1)
                    If dte <= maxDate Then
                        .DueDate = safeTask.DueDate
                    End If

                End If
                ' A completed item forces Percent to 100, overriding the PercentComplete copied
                ' above, and copies the completion date.
                If safeTask.Complete = True Then
                    .Checked = True
                    .Percent = 100
                    .Completed = safeTask.DateCompleted
                End If
                ' An active reminder is copied with ReminderShown False, so the application treats
                ' it as still pending; when ReminderSet is off, no reminder is copied.
                If safeTask.ReminderSet Then
                    .Reminder = safeTask.ReminderTime
                    .ReminderShown = False
                End If
            End With

            ' Attachments are copied only after the fields are filled, using the same wrapper; the
            ' wrapper is released afterwards.
            OutlookManager.Instance.SaveOutlookAttachmentsToTask(tItem, safeTask, parentForm)
            Marshal.ReleaseComObject(safeTask)
        Catch ex As Exception
        End Try
        Return tItem
    End Function
    ''' <summary>
    ''' Reads the selection in Outlook's active explorer window. There is no Try here, so an error
    ''' reaching Outlook or its explorer goes to the caller.
    ''' </summary>
    Public Function GetSelectedOutlookItems(ByRef OutlookItemTypeValue As OutlookItemType) As System.Collections.ArrayList Implements QUAVELOR.TaskPilotPlugin.IOutlookManager.GetSelectedOutlookItems
        Dim arr As New ArrayList()
        ' Only selected items of the current folder's default type are taken; an item of another
        ' type, such as a meeting request in a mail folder, is left out. For other folder types
        ' the list comes back empty and OutlookItemTypeValue is left unchanged.
        Select Case OutlookApp.ActiveExplorer.CurrentFolder.DefaultItemType
            Case OlItemType.olAppointmentItem
                For Each item As Object In OutlookApp.ActiveExplorer.Selection
                    If TypeOf item Is AppointmentItem Then arr.Add(item)
                Next
                OutlookItemTypeValue = OutlookItemType.AppointmentItem
            Case OlItemType.olMailItem
                For Each item As Object In OutlookApp.ActiveExplorer.Selection
                    If TypeOf item Is MailItem Then arr.Add(item)
                Next
                OutlookItemTypeValue = OutlookItemType.MailItem
            Case OlItemType.olTaskItem
                For Each item As Object In OutlookApp.ActiveExplorer.Selection
                    If TypeOf item Is TaskItem Then arr.Add(item)
                Next

                OutlookItemTypeValue = OutlookItemType.TaskItem
            Case OlItemType.olContactItem
                For Each item As Object In OutlookApp.ActiveExplorer.Selection
                    If TypeOf item Is ContactItem Then arr.Add(item)

                Next
                OutlookItemTypeValue = OutlookItemType.ContactItem
            Case OlItemType.olJournalItem
                For Each item As Object In OutlookApp.ActiveExplorer.Selection
                    If TypeOf item Is JournalItem Then arr.Add(item)

                Next

                OutlookItemTypeValue = OutlookItemType.JournalItem
        End Select

        Return arr
    End Function
    ''' <summary>
    ''' Shows the folder picker modally for the requested type and caption and returns the folder
    ''' chosen; any result other than OK returns Nothing.
    ''' </summary>
    Public Function GetOutlookFolder(ByVal folderType As eOutlookFolderType, ByVal caption As String, ByVal parentForm As Form) As TaskPilot.OutlookFolder
        Dim selector As New OutlookFolderSelector
        selector.FolderCaption = caption
        selector.FolderType = folderType
        Dim n As TaskPilot.OutlookFolder
        If selector.ShowDialog(parentForm) = Windows.Forms.DialogResult.OK Then
            ' The chosen folder is read from the dialog's list before the dialog is disposed.
            n = selector.outlookList1.SelectedFolder
        End If
        ' Errors from Close and Dispose are ignored, so they cannot replace the returned
        ' selection.
        Try
            selector.Close()
            selector.Dispose()
        Catch ex As Exception

        End Try
        Return n
    End Function
    ''' <summary>
    ''' Saves each Outlook item as a .msg file and stores it as a document of baseItem, with icons
    ''' that match the item type. Returns True once the loop finishes, and False when an exception
    ''' escapes it, for example when the temp folder cannot be created; items stored before the
    ''' error stay stored.
    ''' </summary>
    Public Function SaveOutlookItemsToFile(ByVal baseItem As Object, _
                                           ByVal outlookItems As System.Collections.ArrayList, _
                                           ByVal outlookType As Microsoft.Office.Interop.Outlook.OlItemType, _
                                           ByVal parentForm As Form) As Boolean Implements QUAVELOR.TaskPilotPlugin.IOutlookManager.SaveOutlookItemsToFile

        Dim tempFolder As String = System.IO.Path.GetTempPath()
        Dim imageFilePath As String
        Dim tempIcon16 As String

        Dim documentToSave As Object
        Dim theTempFile As String
        ' The current time in ticks names a new subfolder of the system temp folder; GetTempPath
        ' ends with a separator, so the folder is Temp followed directly by the tick count.
        Dim longHandle As Long = System.DateTime.Now.Ticks
        Dim uniqueTempFolder As String
        Dim createdFiles As Integer = 0


        'Create File Attachments And save the objects
        uniqueTempFolder = tempFolder & longHandle.ToString
        Try
            System.IO.Directory.CreateDirectory(uniqueTempFolder)
            For Each o As Object In outlookItems
                ' The counter rises for every item, including types skipped below, so file names
                ' never repeat: the third item is saved as 3.msg even if the second was skipped.
                createdFiles += 1
                documentToSave = Nothing
                ' Only mail, task, contact and appointment items get a wrapper; any other type
                ' leaves documentToSave Nothing and the item is skipped. Appointments reuse the
                ' message icons.
                Select Case outlookType


                    Case OlItemType.olMailItem
                        documentToSave = CreateObject("Redemption.SafeMailItem")
                        imageFilePath = "Message32.png"
                        tempIcon16 = "Message16.png"


                    Case OlItemType.olTaskItem
                        documentToSave = CreateObject("Redemption.SafeTaskItem")
                        imageFilePath = "Task32.png"
                        tempIcon16 = "Task16.png"
                    Case OlItemType.olContactItem
                        documentToSave = CreateObject("Redemption.SafeContactItem")
                        imageFilePath = "Contact32.png"
                        tempIcon16 = "Contact16.png"
                    Case OlItemType.olAppointmentItem
                        documentToSave = CreateObject("Redemption.SafeAppointmentItem")
                        imageFilePath = "Message32.png"
                        tempIcon16 = "Message16.png"
                End Select
                If documentToSave IsNot Nothing Then
                    documentToSave.Item = o
                    ' The file is named by its number rather than by its subject, so its path is
                    ' known in advance and holds no characters taken from the subject.
                    theTempFile = uniqueTempFolder & "\" & createdFiles.ToString & ".msg"
                    documentToSave.SaveAs(theTempFile, 3)

                    Dim documentName As String
                    ' The document name is the subject with characters such as ? * < > \ / ( ) and
                    ' several symbols removed, and a blank subject gives "No subject.msg". For
                    ' example, "Re: Q&A?" becomes "Re: QA.msg" because the colon is kept.
                    If documentToSave.Subject Is Nothing OrElse documentToSave.Subject.Trim.Length = 0 Then
                        documentName = "No subject.msg"
                    Else
                        documentName = documentToSave.Subject.Replace("?", "").Replace("~", "").Replace("!", "").Replace("@", "").Replace("#", "").Replace("$", "").Replace("%", "").Replace("^", "").Replace("&", "").Replace("*", "").Replace("*", "").Replace("(", "").Replace(")", "").Replace("<", "").Replace(">", "").Replace("?", "").Replace("\", "").Replace("/", "").Replace("?", "") & ".msg"
                    End If
                    ' SaveDocument stores the temp file under the cleaned name; the icons are then
                    ' set on the returned document, and DB4 saves it again with them.
                    Dim returnedDocument As TaskPilot.Document = DocumentManager.Instance.SaveDocument(theTempFile, baseItem, Nothing, parentForm, documentName, False)
                    If returnedDocument IsNot Nothing Then
                        With returnedDocument
                            .SmallImage = Images.GetImageFromAssembly(tempIcon16)
                            .LargeImage = Images.GetImageFromAssembly(imageFilePath)
                        End With
                        DB4.Instance.Save(returnedDocument)
                    End If
                    ' The temp file is deleted as soon as it has been stored, and a failed delete
                    ' is ignored.
                    Try
                        IO.File.Delete(theTempFile)
                    Catch ex As Exception
                    End Try

                End If


            Next
            Try

                ' Directory.Delete without recursion removes only an empty folder, so the call
                ' fails silently if any temp file could not be deleted.
                IO.Directory.Delete(uniqueTempFolder)
            Catch ex As Exception
            End Try
            Return True
        Catch ex As Exception

        End Try
    End Function
    
    ''' <summary>
    ''' Connects lazily: it first tries GetObject and, if that throws, falls back to CreateObject,
    ''' which starts Outlook. Up to 10 rounds are tried before the property returns Nothing, and
    ''' once a connection is cached it is returned with no new attempt.
    ''' </summary>
    Public ReadOnly Property OutlookApp() As Microsoft.Office.Interop.Outlook.Application

        Get
            Dim intCount As Integer
            If _OutlookApp Is Nothing Then
                Do While intCount < 10
                    Try
                        _OutlookApp = GetObject("Outlook.Application")
                        Exit Do
                    Catch ex As Exception
                        Try
                            _OutlookApp = CreateObject("Outlook.Application")
                            Exit Do
                        Catch ex2 As Exception

                        End Try

                    End Try
                    ' A round in which both calls fail leaves _OutlookApp as Nothing and the loop
                    ' goes on; this check ends the loop for any round that did set it.
                    If Not _OutlookApp Is Nothing Then
                        Exit Do
                    End If
                    intCount += 1
                Loop
            End If
            Return _OutlookApp
        End Get

    End Property
    ''' <summary>
    ''' Lists the folders whose default type is outlookItemType, or every folder for olAllFolders. A
    ''' top-level folder, one per store, is kept only if at least one of its direct subfolders was
    ''' collected, and it is added after its descendants, so each root follows its subtree in the
    ''' collection.
    ''' </summary>
    Public Function GetFolders(ByVal outlookItemType As eOutlookFolderType) As OutlookFolderCollection
        Dim folderCollection As New OutlookFolderCollection

        Dim olNs As Microsoft.Office.Interop.Outlook.NameSpace = OutlookApp.GetNamespace("MAPI")

        For Each folder As Microsoft.Office.Interop.Outlook.MAPIFolder In olNs.Folders

            Try
                Dim primaryOutlookFolder As New OutlookFolder
                With primaryOutlookFolder
                    .Name = folder.Name
                    .EntryID = folder.EntryID
                    .DefaultItemType = folder.DefaultItemType

                    .MAPIFolder = folder
                End With
                Select Case folder.DefaultItemType
                    Case OlItemType.olTaskItem
                        primaryOutlookFolder.CustomImage = Images.OutlookTask
                End Select

                ' The subtree is gathered first so that the loop below can look for a folder whose
                ' ParentID is this root's EntryID.
                Call GetSubFolders(outlookItemType, primaryOutlookFolder, folder, folderCollection)
                Dim bFound As Boolean = False

                Dim olFolder As OutlookFolder
                For Each olFolder In folderCollection
                    If olFolder.ParentID = primaryOutlookFolder.EntryID Then
                        bFound = True


                        Exit For
                    End If

                Next
                If bFound Then
                    folderCollection.Add(primaryOutlookFolder)
                End If
            Catch ex As System.Runtime.InteropServices.COMException

            Catch ex As Exception
                ' Only COMException is swallowed, which skips that store's root, though any
                ' subfolders already added by GetSubFolders stay in the collection; every other
                ' exception is rethrown to the caller.
                Throw
            End Try
        Next

        Return folderCollection
    End Function
    ''' <summary>
    ''' Adds each matching subfolder and then descends into it, so matches appear depth-first with
    ''' parents before children. A folder that does not match is not entered, so a matching folder
    ''' below a non-matching one is not listed; the type test compares the two enums by numeric
    ''' value.
    ''' </summary>
    Private Sub GetSubFolders(ByVal outlookItemType As eOutlookFolderType, ByRef olFolder As OutlookFolder, ByRef folder As Microsoft.Office.Interop.Outlook.MAPIFolder, ByRef folderCollection As OutlookFolderCollection)
        Dim olNs As Microsoft.Office.Interop.Outlook.NameSpace = OutlookApp.GetNamespace("MAPI")
        For Each subFolder As Microsoft.Office.Interop.Outlook.MAPIFolder In folder.Folders
            If outlookItemType = eOutlookFolderType.olAllFolders OrElse subFolder.DefaultItemType = CType(outlookItemType, Microsoft.Office.Interop.Outlook.OlItemType) Then
                Dim secondaryOutlookFolder As New OutlookFolder
                With secondaryOutlookFolder
                    .Name = subFolder.Name
                    .EntryID = subFolder.EntryID
                    secondaryOutlookFolder.ParentID = olFolder.EntryID
                    .DefaultItemType = subFolder.DefaultItemType
                    .MAPIFolder = subFolder
                End With
                Select Case subFolder.DefaultItemType
                    Case OlItemType.olTaskItem
                        secondaryOutlookFolder.CustomImage = Images.OutlookTask
                End Select

                folderCollection.Add(secondaryOutlookFolder)
                Call GetSubFolders(outlookItemType, secondaryOutlookFolder, subFolder, folderCollection)
            End If
        Next

    End Sub
    ''<summary>
    ''gets all outlook folders regardless of DefaultItemType
    ''and add as an outlook folder and if a task folder put a task icon in the image
    ''</summary>
    Public ReadOnly Property Folders() As OutlookFolderCollection
        Get

            ' Unlike GetFolders, every folder is listed and each root is added before its subtree,
            ' so the collection is in plain depth-first order; each entry keeps a reference to its
            ' live MAPIFolder.
            Dim folderCollection As New OutlookFolderCollection
            Dim olNs As Microsoft.Office.Interop.Outlook.NameSpace = OutlookApp.GetNamespace("MAPI")

            For Each folder As Microsoft.Office.Interop.Outlook.MAPIFolder In olNs.Folders
                Dim primaryOutlookFolder As New OutlookFolder

                With primaryOutlookFolder
                    .Name = folder.Name
                    .EntryID = folder.EntryID
                    .DefaultItemType = folder.DefaultItemType
                    .MAPIFolder = folder
                End With
                Select Case folder.DefaultItemType
                    Case OlItemType.olTaskItem
                        primaryOutlookFolder.CustomImage = Images.OutlookTask
                End Select

                folderCollection.Add(primaryOutlookFolder)
                Call LoadFolders(primaryOutlookFolder, folder, folderCollection)


            Next

            Return folderCollection
        End Get
    End Property
    
    ''' <summary>
    ''' Walks the tree the same way as GetSubFolders but without a type filter: each child is tagged
    ''' with its parent's EntryID, added, and then descended into.
    ''' </summary>
    Private Sub LoadFolders(ByRef olFolder As OutlookFolder, ByRef folder As Microsoft.Office.Interop.Outlook.MAPIFolder, ByRef folderCollection As OutlookFolderCollection)

        Dim olNs As Microsoft.Office.Interop.Outlook.NameSpace = OutlookApp.GetNamespace("MAPI")

        For Each subFolder As Microsoft.Office.Interop.Outlook.MAPIFolder In folder.Folders
            Dim secondaryOutlookFolder As New OutlookFolder
            With secondaryOutlookFolder
                .Name = subFolder.Name
                .EntryID = subFolder.EntryID
                secondaryOutlookFolder.ParentID = olFolder.EntryID
                .DefaultItemType = subFolder.DefaultItemType
                .MAPIFolder = subFolder
            End With

            Select Case subFolder.DefaultItemType
                Case OlItemType.olTaskItem
                    secondaryOutlookFolder.CustomImage = Images.OutlookTask


            End Select

            folderCollection.Add(secondaryOutlookFolder)
            Call LoadFolders(secondaryOutlookFolder, subFolder, folderCollection)
        Next

    End Sub
    ''' <summary>
    ''' Looks up an item by EntryID in the MAPI namespace; any error, such as an unknown ID, returns
    ''' Nothing.
    ''' </summary>
    Public Function GetOutlookItem(ByVal entryID As String) As Object Implements QUAVELOR.TaskPilotPlugin.IOutlookManager.GetOutlookItem
        Try
            Dim t As Object
            Dim olNs As Microsoft.Office.Interop.Outlook.NameSpace = OutlookApp.GetNamespace("MAPI")
            t = olNs.GetItemFromID(entryID)
            Return t
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Wraps one Outlook item in an OutlookItem, picking the fields by the folder's default item
    ''' type rather than by the item's own type. A subfolder passed as the item returns Nothing. If
    ''' the item's type differs from the folder's, DirectCast throws and the exception goes to the
    ''' caller.
    ''' </summary>
    Public Function GetTaskPilotOutlookItemFromRealOutlookItem(ByVal MAPIfolder As Microsoft.Office.Interop.Outlook.MAPIFolder, _
                                                              ByVal mapiItem As Object) As OutlookItem
      
            If Not TypeOf mapiItem Is Microsoft.Office.Interop.Outlook.MAPIFolder Then


                Dim item As New OutlookItem
                item.OutlookItem = mapiItem

                Dim s As Object
                Select Case MAPIfolder.DefaultItemType
                    Case OlItemType.olMailItem
                        item.OutlookItemType = OlItemType.olMailItem
                        s = CreateObject("Redemption.SafeMailItem")
                        s.Item = mapiItem
                        With DirectCast(mapiItem, Microsoft.Office.Interop.Outlook.MailItem)
                            item.Subject = .Subject
                            item.LastModifiedTime = .LastModificationTime
                            item.CreationTime = .CreationTime
                            ' EntryID and Body are read through the wrapper, while the subject and
                            ' times come from the typed item.
                            item.EntryID = s.Entryid
                        End With
                        item.Body = s.Body
                    Case OlItemType.olTaskItem
                        item.OutlookItemType = OlItemType.olTaskItem
                        s = CreateObject("Redemption.SafeTaskItem")


                        s.Item = mapiItem
                        With DirectCast(mapiItem, Microsoft.Office.Interop.Outlook.TaskItem)
                            item.Subject = .Subject
                            item.LastModifiedTime = .LastModificationTime
                            item.CreationTime = .CreationTime
                            item.EntryID = s.EntryID
                        End With
                        item.Body = s.Body
                        item.Percent = s.PercentComplete
                        item.DueDate = s.DueDate
                        item.ReminderSet = s.ReminderSet
                        item.Reminder = s.ReminderTime
                        ' For a completed task, Percent is forced to 100 and the completion date
                        ' is copied.
                        If s.Complete = True Then
                            item.Completed = True
                            item.Percent = 100
                            item.DateCompleted = s.DateCompleted
                        End If
                    Case OlItemType.olJournalItem


                        item.OutlookItemType = OlItemType.olJournalItem

                        s = CreateObject("Redemption.SafeJournalItem")
                        s.Item = mapiItem
                        Dim j As Microsoft.Office.Interop.Outlook.JournalItem
                        j = DirectCast(mapiItem, Microsoft.Office.Interop.Outlook.JournalItem)

                        With j
                            item.Subject = .Subject
                            item.EntryID = s.EntryID

                        End With
                        item.Body = s.Body
                    ' Notes, posts, appointments and distribution lists carry only their subject;
                    ' EntryID is filled in only for mail, task, journal and contact items.
                    Case OlItemType.olNoteItem
                        
                        item.OutlookItemType = OlItemType.olNoteItem
                        Dim n As Microsoft.Office.Interop.Outlook.NoteItem
                        n = DirectCast(mapiItem, Microsoft.Office.Interop.Outlook.NoteItem)
                        item.Subject = n.Subject
                        n = Nothing
                    Case OlItemType.olPostItem
                        
                        item.OutlookItemType = OlItemType.olPostItem
                        Dim p As Microsoft.Office.Interop.Outlook.PostItem
                        p = DirectCast(mapiItem, Microsoft.Office.Interop.Outlook.PostItem)
                        item.Subject = p.Subject
                        p = Nothing
                    Case OlItemType.olAppointmentItem
                       
                        item.OutlookItemType = 1
                        Dim a As Microsoft.Office.Interop.Outlook.AppointmentItem
                        a = DirectCast(mapiItem, Microsoft.Office.Interop.Outlook.AppointmentItem)
                        item.Subject = a.Subject
                        a = Nothing
                    Case OlItemType.olContactItem
                        
                        item.OutlookItemType = OlItemType.olContactItem
                        s = CreateObject("Redemption.SafeContactItem")


                        s.Item = mapiItem
                        Dim c As Microsoft.Office.Interop.Outlook.ContactItem
                        c = DirectCast(mapiItem, Microsoft.Office.Interop.Outlook.ContactItem)
                        item.Subject = c.Subject
                        item.EntryID = s.EntryID
                        c = Nothing
                    Case OlItemType.olDistributionListItem
                        
                        item.OutlookItemType = OlItemType.olDistributionListItem
                        Dim d As Microsoft.Office.Interop.Outlook.DistListItem
                        d = DirectCast(mapiItem, Microsoft.Office.Interop.Outlook.DistListItem)
                        item.Subject = d.Subject
                        d = Nothing
                End Select
                Return item
            End If
    End Function
    ''' <summary>
    ''' Walks the folder's Items from Count down to 1, since the collection is 1-based, so the
    ''' result is in reverse Items order. An item that throws, including one whose type does not fit
    ''' the folder, is skipped, and Nothing results are not added.
    ''' </summary>
    Public Function GetFolderItems(ByVal CurrentFolder As Microsoft.Office.Interop.Outlook.MAPIFolder) As OutLookItemCollection
        Dim items As New OutLookItemCollection

        Dim nCtr As Long
        For nCtr = CurrentFolder.Items.Count To 1 Step -1
            Try
                Dim item As OutlookItem = GetTaskPilotOutlookItemFromRealOutlookItem(CurrentFolder, CurrentFolder.Items.Item(nCtr))

                If Not item Is Nothing Then
                    items.Add(item)
                End If
            Catch ex As Exception

            End Try
           
        Next

        Return items
    End Function
    ''<summary>
    ''Not used yet
    ''</summary>
    Private Shared Sub ProcessFolder(ByVal CurrentFolder As MAPIFolder, ByRef arr As ArrayList, ByVal importItem As eOutlookImportItemType)

        ' Collects raw items from mail folders when importItem is Mail and from task folders when
        ' it is Task, then recurses into every subfolder except one named exactly "Deleted Items",
        ' which is skipped along with its whole subtree. Folders of other types add nothing but
        ' are still descended into.
        Dim nCtr As Long
        For nCtr = CurrentFolder.Items.Count To 1 Step -1

            Dim s As Object = CurrentFolder.Items.Item(nCtr)

            ' The folder's default type, not each item's own type, decides whether an item is
            ' taken, so every item of a matching folder is added.
            Select Case CurrentFolder.DefaultItemType
                Case OlItemType.olDistributionListItem
                Case OlItemType.olMailItem
                    If importItem <> eOutlookImportItemType.Mail Then

                        Continue For
                    End If

                    arr.Add(s)



                Case OlItemType.olTaskItem
                    If importItem <> eOutlookImportItemType.Task Then

                        Continue For
                    End If

                    arr.Add(s)

                Case OlItemType.olJournalItem
                Case OlItemType.olNoteItem
                Case OlItemType.olPostItem
                Case OlItemType.olAppointmentItem
                Case OlItemType.olContactItem
            End Select

        Next

        For Each subFolder As MAPIFolder In CurrentFolder.Folders
            If subFolder.Name = "Deleted Items" Then
                Continue For
            End If
            ProcessFolder(subFolder, arr, importItem)
        Next
    End Sub


    Private Shared Sub _MainFolder_NewMail()

    End Sub
    Private Shared Sub _MainFolder_ItemSend(ByVal Item As Object, ByRef Cancel As Boolean)

    End Sub
    ''' <summary>
    ''' Creates the Redemption wrapper that matches OutlookItemTypeValue and binds the item to it; a
    ''' type outside the five cases returns Nothing without binding anything.
    ''' </summary>
    Public Function GetSafeOutlookItem(ByVal originalOutlookItem As Object, ByVal OutlookItemTypeValue As OutlookItemType) As Object Implements QUAVELOR.TaskPilotPlugin.IOutlookManager.GetSafeOutlookItem
        Dim safeItem As Object
        Select Case OutlookItemTypeValue
            Case OutlookItemType.AppointmentItem
                safeItem = CreateObject("Redemption.SafeAppointmentItem")
            Case QUAVELOR.TaskPilotPlugin.OutlookItemType.ContactItem
                safeItem = CreateObject("Redemption.SafeContactItem")
            Case QUAVELOR.TaskPilotPlugin.OutlookItemType.JournalItem
                safeItem = CreateObject("Redemption.SafeJournalItem")
            Case QUAVELOR.TaskPilotPlugin.OutlookItemType.MailItem
                safeItem = CreateObject("Redemption.SafeMailItem")
            Case QUAVELOR.TaskPilotPlugin.OutlookItemType.TaskItem
                safeItem = CreateObject("Redemption.SafeTaskItem")
        End Select
        If Not safeItem Is Nothing Then
            safeItem.Item = originalOutlookItem
        End If
        Return safeItem

    End Function

    ''' <summary>
    ''' Opens the item with the given EntryID in an Outlook window; errors during the lookup or the
    ''' display are ignored.
    ''' </summary>
    Public Sub OpenItem(ByVal entryID As String) Implements QUAVELOR.TaskPilotPlugin.IOutlookManager.OpenItem
        Try
            Dim olItem As Object = OutlookApp.Session.GetItemFromID(entryID)
            If Not olItem Is Nothing Then
                olItem.Display()

            End If
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Returns the item's subject, or Nothing when the item is not found or any error occurs.
    ''' </summary>
    Public Function GetSubjectLine(ByVal entryID As String) As String Implements QUAVELOR.TaskPilotPlugin.IOutlookManager.GetSubjectLine
        Try
            Dim olItem As Object = OutlookApp.Session.GetItemFromID(entryID)
            If Not olItem Is Nothing Then
                Return olItem.Subject

            End If
        Catch ex As Exception

        End Try

    End Function
    Public Function GetItemFromStream(ByVal stream As System.IO.MemoryStream, ByRef returnOutlookType As QUAVELOR.TaskPilotPlugin.OutlookItemType) As Object Implements QUAVELOR.TaskPilotPlugin.IOutlookManager.GetItemFromStream


    End Function
End Class
