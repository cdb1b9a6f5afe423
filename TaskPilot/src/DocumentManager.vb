''' <summary>
''' Turns files on disk into Document objects and passes them to and from DB4 storage.
''' GetNewDocument reads a file's bytes, dates, size and shell icons. SaveDocument and AddDocument
''' then give the result a new GUID and a parent link, and each persists it only under its own
''' conditions. Lookups and deletions go straight to DB4, and the two task-level deletions raise the
''' shared DocumentDeleted event once per removed document. One shared instance from Instance holds
''' the reusable open dialog and the cached text icon.
''' </summary>
Public Class DocumentManager
    'deletes
    Public Shared Event DocumentDeleted(ByVal docUID As String)

    ''' <summary>
    ''' Single shared instance, created on the first call to Instance and kept for the rest of the
    ''' process.
    ''' </summary>
    Private Shared _Docs As DocumentManager
    'icons for text document
    Private _TextImage As Image
    Private Sub New()

    End Sub

    ''' <summary>
    ''' Creates the instance lazily on first use; every later call returns that same object.
    ''' </summary>
    Public Shared Function Instance() As DocumentManager
        If _Docs Is Nothing Then
            _Docs = New DocumentManager
        End If
        Return _Docs
    End Function

    ''' <summary>
    ''' Builds a document from filePath and decides whether to store it at once. It is written to
    ''' DB4 when there is no parent, or when the parent's IsNew() is False. Under a parent that is
    ''' still new, for example a task being created, it is returned with IsNew True and is not
    ''' stored. parentItem is late-bound, so it must expose UID and IsNew. Returns Nothing when the
    ''' file could not be read.
    ''' </summary>
    Public Function SaveDocument(ByVal filePath As String, ByVal parentItem As Object, ByVal documentSection As String, ByVal parentForm As Windows.Forms.Form, Optional ByVal fileName As String = Nothing, Optional ByVal getIcon As Boolean = True) As Document
        Dim currentDocument As Document = Instance.GetNewDocument(filePath, getIcon, parentForm)
        If Not currentDocument Is Nothing Then

            currentDocument.IsNew = True
            If Not fileName Is Nothing Then
                currentDocument.FileName = fileName
            End If

            currentDocument.UID = System.Guid.NewGuid.ToString
            With currentDocument
                If Not parentItem Is Nothing Then
                    .ParentUID = parentItem.UID
                End If

                .Section = documentSection
                .IsNew = True
            End With

            If Not parentItem Is Nothing Then
                If Not parentItem.IsNew() Then
                    currentDocument.IsNew = False
                    DB4.Instance().Save(currentDocument)
                End If
            Else
                currentDocument.IsNew = False
                DB4.Instance().Save(currentDocument)
            End If

            Return currentDocument
        End If

        Return Nothing
    End Function


    ''' <summary>
    ''' Created on first use and then reused, so its filter and title are set only once.
    ''' </summary>
    Private _OpenDialog As OpenFileDialog
    Private ReadOnly Property OpenDialog() As OpenFileDialog
        Get
            If _OpenDialog Is Nothing Then
                _OpenDialog = New OpenFileDialog
                With _OpenDialog
                    .Filter = "Word Document (*.doc)|*.doc|" & _
                    "Microsoft Excel Workbook (*.xls)|*.xls|" & _
                    "Power Point (*.ppt)|*.ppt|" & _
                    "Microsoft File Types (*.doc; *.xls; *.ppt; *.mdb)|*.doc; *.xls; *.ppt; *.mdb|" & _
                    "Text (*.txt)|*.txt|" & _
                    "PDF (*.pdf)|*.pdf|" & _
                    "Image files (*.jpg; *.gif; *.png; *.bmp;*.tif)|*.jpg; *.gif; *.png; *.bmp;*.tif|" & _
                    "All Files (*.*)|*.*"
                    .Title = "Add Document"
                End With
            End If
            Return _OpenDialog
        End Get
    End Property
    ''' <summary>
    ''' Lets the user pick a single file and builds a document from it. The document is stored only
    ''' if the editor form closes with OK. Cancelling either dialog, or picking a file that cannot
    ''' be read, returns Nothing and saves nothing.
    ''' </summary>
    Public Function AddDocument(ByVal parentUID As String, ByVal parentForm As Windows.Forms.Form) As Document
        ' Clears the previous pick so the reused dialog does not preselect the last file.
        OpenDialog.FileName = Nothing
        'only 1 allowed at a time
        OpenDialog.Multiselect = False
        If OpenDialog.ShowDialog(GlobalVariables.MainUI) = Windows.Forms.DialogResult.OK Then
            ' Processes pending window messages so the closed dialog is repainted away before the
            ' file is read.
            Windows.Forms.Application.DoEvents()
            Dim currentDocument As Document = Nothing
            Dim currentFile As String = OpenDialog.FileName
            currentDocument = GetNewDocument(currentFile, True, parentForm)
            If Not currentDocument Is Nothing Then
                currentDocument.IsNew = True
                currentDocument.UID = System.Guid.NewGuid.ToString
                With currentDocument
                    .ParentUID = parentUID
                    .IsNew = True
                End With
                ' Using disposes the editor form whether or not the user confirms.
                Using dce As New DocumentEditorForm(currentDocument)
                    If dce.ShowDialog(parentForm) = Windows.Forms.DialogResult.OK Then
                        currentDocument.IsNew = False
                        DB4.Instance().Save(currentDocument)
                        Return currentDocument
                    End If
                End Using

            End If
        End If

        Return Nothing
    End Function

    Public Function GetAllDocs() As DocumentCollection
        Return DB4.Instance().GetDocuments()
    End Function

    Public Function GetUnassignedDocs() As DocumentCollection
        Return DB4.Instance().GetUnassignedDocuments
    End Function

    Public Function GetAllDocs(ByVal parentUID As String) As DocumentCollection
        Return DB4.Instance().GetDocuments(parentUID)
    End Function

    ''' <summary>
    ''' Removes the item from DB4 and always reports True; unlike the task-level deletes, it raises
    ''' no DocumentDeleted event.
    ''' </summary>
    Public Function DeleteDocument(ByVal docItem As Document) As Boolean
        DB4.Instance().Delete(docItem)
        Return True
    End Function

    ''' <summary>
    ''' Scans every stored document instead of letting DB4 filter them. A Nothing taskUID removes
    ''' the documents that have no parent. Any other value removes only those whose ParentUID equals
    ''' it, e.g. taskUID "abc" matches ParentUID "abc" and nothing else. The event fires after each
    ''' delete.
    ''' </summary>
    Public Sub DeleteAllTaskDocuments(ByVal taskUID As String)
        Dim docs As DocumentCollection = DB4.Instance().GetDocuments()
        Dim doc As Document
        For Each doc In docs
            ' The both-Nothing case is handled here because the next branch skips documents whose
            ' ParentUID is Nothing.
            If doc.ParentUID Is Nothing AndAlso taskUID Is Nothing Then
                DB4.Instance().Delete(doc)
                RaiseEvent DocumentDeleted(doc.UID)
            ElseIf Not doc.ParentUID Is Nothing AndAlso doc.ParentUID.Equals(taskUID) Then
                DB4.Instance().Delete(doc)
                RaiseEvent DocumentDeleted(doc.UID)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Lets DB4 select the children of taskUID, then deletes each one and raises DocumentDeleted
    ''' with its UID.
    ''' </summary>
    Public Sub DeleteTaskDocuments(ByVal taskUID As String)
        Dim docs As DocumentCollection = DB4.Instance().GetDocuments(taskUID)

        Dim doc As Document
        For Each doc In docs
            DB4.Instance().Delete(doc)
            RaiseEvent DocumentDeleted(doc.UID)
        Next
    End Sub

    ''' <summary>
    ''' Re-reads filePath into an existing document, replacing its bytes, dates, size, name and
    ''' title but not its UID, parent or icons. An IOException goes back to the caller; any other
    ''' error is shown in a message box and swallowed.
    ''' </summary>
    Public Function RefreshDocument(ByVal currentDocument As Document, ByVal filePath As String)
        Dim damFile As New System.IO.FileInfo(filePath)
        Try
            Dim buf() As Byte
            Using s As New System.IO.FileStream(filePath, IO.FileMode.Open, IO.FileAccess.Read)
                Dim br As New System.IO.BinaryReader(s)
                buf = br.ReadBytes(s.Length)
            End Using
            With currentDocument
                .FileCreated = damFile.CreationTime
                .FileModified = damFile.LastWriteTime
                .FileExtension = damFile.Extension
                .FileSize = damFile.Length
                .FileName = damFile.Name
                ' The title is the name with the extension text removed, e.g. "notes.txt" gives
                ' "notes".
                .Title = damFile.Name.Replace(damFile.Extension, "")

                .FileData = buf
            End With
        Catch ex As IO.IOException
            Throw
        Catch e As System.Exception
            MessageBox.Show(e.ToString())
        End Try

    End Function

    ''' <summary>
    ''' Reads the whole file into memory and fills a new Document with its metadata. Icons and the
    ''' type name come from the shell only when getIcon is True; otherwise FileType stays Nothing
    ''' and both images stay unset. On a failure it shows a message and returns Nothing, which both
    ''' SaveDocument and AddDocument check for.
    ''' </summary>
    Public Function GetNewDocument(ByVal filePath As String, ByVal getIcon As Boolean, ByVal parentForm As Windows.Forms.Form) As Document
        Dim fsic As New FileSystemIcons
        Dim damFile As New System.IO.FileInfo(filePath)
        Try
            Dim largeImage As System.Drawing.Icon
            Dim smallImage As System.Drawing.Icon
            Dim fileType As String

            If getIcon Then fsic.GetFileIconFromFilename(filePath, largeImage, smallImage, fileType)

            Dim buf() As Byte
            Using s As New System.IO.FileStream(filePath, IO.FileMode.Open, IO.FileAccess.Read)
                Dim br As New System.IO.BinaryReader(s)
                buf = br.ReadBytes(s.Length)
            End Using
            Dim currentDocument As New Document()
            With currentDocument
                .FileCreated = damFile.CreationTime
                .FileModified = damFile.LastWriteTime
                .FileExtension = damFile.Extension
                .FileType = fileType
                .FileSize = damFile.Length
                .FileName = damFile.Name
                If getIcon Then
                    .LargeImage = largeImage.ToBitmap
                    ' Text documents get the bundled image instead of the shell's small icon.
                    If .FileType = "Text Document" Then
                        .SmallImage = Me.TextImage
                    Else
                        .SmallImage = smallImage.ToBitmap
                    End If

                End If
                .Title = damFile.Name.Replace(damFile.Extension, "")
                .FileData = buf
            End With
            Return currentDocument
        Catch ex As IO.IOException
            ' A sharing violation is told apart from other IO errors by searching the exception
            ' text. parentForm must be a BaseForm for either message.
            If ex.ToString.IndexOf("The process cannot access the file") <> -1 Then
                CType(parentForm, BaseForm).ShowMessageDialog("File """ & filePath & """ is being used by another application and cannot be added to TaskPilot at this time.", "Access Violation", MessageBoxIcon.Exclamation, MessageBoxButtons.OK, False, False, False, Nothing, False)
            Else
                CType(parentForm, BaseForm).ShowMessageDialog("Unable to access file """ & filePath & """.", "Access Violation", MessageBoxIcon.Exclamation, MessageBoxButtons.OK, False, False, False, Nothing, False)
            End If

        Catch e As System.Exception
            MessageBox.Show(e.ToString())
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Loaded from embedded resources on first access and cached in _TextImage.
    ''' </summary>
    Public ReadOnly Property TextImage() As Image
        Get
            If _TextImage Is Nothing Then
                _TextImage = Images.GetImageFromAssembly("TextDocument.png")
            End If
            Return _TextImage
        End Get
    End Property

    Private _AllDocs As DocumentCollection
End Class
