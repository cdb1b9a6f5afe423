' Holds file attachments as in-memory records and moves their bytes between memory and disk.
' DocumentCollection is a typed list of Document objects built on CollectionBase, and its nested
' enumerator casts each item to Document. A Document carries the file bytes plus descriptive
' metadata. It writes those bytes to a new folder under the temp path whenever it is opened,
' printed or exported. Open records the temp copy's write time in a shared field and subscribes to
' the launched process's exit; the exit handler compares the file against that time and, if the
' user confirms, refreshes the document from the edited file and saves it through DB4.
#Region " Imports "

Imports System
Imports System.IO
Imports System.Collections

#End Region

#Region " DocumentCollection "

''' <summary>
''' Typed list of Document objects; every member delegates to the base class's List, so the base
''' class's index checks and change hooks apply.
''' </summary>
Public Class DocumentCollection
    Inherits System.Collections.CollectionBase

#Region " Constructors "

    Public Sub New()

        MyBase.New()

    End Sub

    ''' <summary>
    ''' Copies the source collection's items in order into a new list; the items are the same
    ''' Document references, not clones. Passing Nothing throws when its Count is read.
    ''' </summary>
    Public Sub New(ByVal docValue As DocumentCollection)

        MyBase.New()

        Me.AddRange(docValue)

    End Sub

    ''' <summary>
    ''' Fills the new list from an array in array order; a Nothing array throws when its Length is
    ''' read.
    ''' </summary>
    Public Sub New(ByVal docValue() As Document)

        MyBase.New()

        Me.AddRange(docValue)

    End Sub

#End Region

#Region " Properties "

    ''' <summary>
    ''' Get casts the stored object back to Document; an index outside 0 to Count - 1 throws
    ''' ArgumentOutOfRangeException from the base list. Set replaces the item in place without
    ''' changing Count.
    ''' </summary>
    Default Property Item(ByVal intIndex As Integer) As Document

        Get

            Return CType(List.Item(intIndex), Document)

        End Get
        Set(ByVal Value As Document)

            List.Item(intIndex) = Value

        End Set

    End Property

#End Region

#Region " Methods "

    ''' <summary>
    ''' Appends the item and returns the position it landed at, so with three items already present
    ''' the result is 3.
    ''' </summary>
    Function Add(ByVal docValue As Document) As Integer

        Return (List.Add(docValue))

    End Function

    ''' <summary>
    ''' Appends each array element through Add, so the original order is kept after any existing
    ''' items; an empty array adds nothing.
    ''' </summary>
    Sub AddRange(ByVal docValue() As Document)

        Dim intCounter As Integer

        For intCounter = 0 To docValue.Length - 1

            Me.Add(docValue(intCounter))

        Next

    End Sub

    Sub AddRange(ByVal docValue As DocumentCollection)

        Dim intCounter As Integer

        For intCounter = 0 To docValue.Count - 1

            Me.Add(docValue.Item(intCounter))

        Next

    End Sub

    ''' <summary>
    ''' Contains and IndexOf compare with Equals, and Document does not override it, so a match
    ''' means the very same instance, not one with equal fields; IndexOf gives -1 when there is
    ''' none.
    ''' </summary>
    Function Contains(ByVal docValue As Document) As Boolean

        Contains = List.Contains(docValue)

    End Function

    Sub CopyTo(ByVal docArray() As Document, ByVal intIndex As Integer)

        List.CopyTo(docArray, intIndex)

    End Sub

    Function IndexOf(ByVal docValue As Document) As Integer

        IndexOf = List.IndexOf(docValue)

    End Function

    Sub Insert(ByVal intIndex As Integer, ByVal docValue As Document)

        List.Insert(intIndex, docValue)

    End Sub

    ''' <summary>
    ''' Hides the base GetEnumerator so that code working through a DocumentCollection variable gets
    ''' the typed enumerator, whose Current is already a Document.
    ''' </summary>
    Function GetEnumerator() As DocumentEnumerator

        GetEnumerator = New DocumentEnumerator(Me)

    End Function

    ''' <summary>
    ''' Matching is by reference, as in IndexOf.
    ''' </summary>
    Sub Remove(ByVal docValue As Document)

        List.Remove(docValue)

    End Sub

#End Region

#Region " DocumentEnumerator "

    ''' <summary>
    ''' Wraps the base list's enumerator and exposes Current as Document; position, Reset and
    ''' behavior after the list changes all come from the wrapped enumerator.
    ''' </summary>
    Public Class DocumentEnumerator
        Implements System.Collections.IEnumerator

#Region " Variables "

        Private Enumerator As IEnumerator
        Private Collection As IEnumerable

#End Region

#Region " Constructors "

        Public Sub New(ByVal docMappings As DocumentCollection)

            MyBase.New()

            Collection = docMappings
            ' The call goes through the IEnumerable interface, so it reaches CollectionBase's own
            ' list enumerator rather than the hiding GetEnumerator above, which would only build
            ' another wrapper.
            Enumerator = Collection.GetEnumerator

        End Sub

#End Region

#Region " Properties "


        ''' <summary>
        ''' Casts the wrapped enumerator's current object; before the first MoveNext or after the
        ''' last item, the wrapped enumerator decides what happens.
        ''' </summary>
        ReadOnly Property Current() As Document

            Get

                Return CType(Enumerator.Current, Document)

            End Get

        End Property

        Private ReadOnly Property IEnumerator_Current() As Object Implements IEnumerator.Current

            Get

                Return Enumerator.Current

            End Get

        End Property

#End Region

#Region " Methods "

        ''' <summary>
        ''' The public method and the interface implementation both advance the same wrapped
        ''' enumerator, so calling either one moves the shared position.
        ''' </summary>
        Public Function MoveNext() As Boolean

            Return Enumerator.MoveNext

        End Function 'MoveNext 

        Public Function System_Collections_IEnumerator_MoveNext() As Boolean Implements IEnumerator.MoveNext

            Return Enumerator.MoveNext

        End Function

        ''' <summary>
        ''' Both Reset methods rewind the same wrapped enumerator to before the first item.
        ''' </summary>
        Public Sub Reset()

            Enumerator.Reset()

        End Sub 'Reset 

        Public Sub System_Collections_IEnumerator_Reset() Implements IEnumerator.Reset

            Enumerator.Reset()

        End Sub

#End Region

    End Class

#End Region

End Class

#End Region

#Region " Document "

Public Class Document

#Region " Variables "

    Private _Deleted As Boolean
    Private _Documents As DocumentCollection
    Private _Section As String
    Private _Category As String
    Private _IsPrivate As Boolean
    Private _fileType As String
    Private _FileExtension As String
    ''' <summary>
    ''' Raw file contents; GetFilePath, Open, Print and SaveAs all write this array to disk
    ''' unchanged.
    ''' </summary>
    Private _Document As Byte()
    Private _FileName As String
    Private _FileSize As Integer
    Private _SmallImage As Image
    Private _LargeIcon As Image
    Private _strDescription As String
    Private _strTitle As String
    Private _Image As Image
    Private _Version As Integer
    Private _ModifiedUserUID As String
    Private _CreatedUserUID As String
    Private _Created As DateTime
    Private _Modified As DateTime
    Private _FileModified As DateTime
    Private _FileCreated As DateTime
    Private _CreatedUser As String
    Private _ModifiedUser As String
    Private _ISNew As Boolean
    Private _UID As String
    Private _ParentUID As String
    Private _THUMBNAIL As Image

    Dim committed As Boolean
    ''' <summary>
    ''' Write time of the temp copy last created by Open; OnProcessExited compares against it to
    ''' tell whether the external program changed the file. Each Open call overwrites it.
    ''' </summary>
    Private _LastModified As Date

#End Region

#Region " Constructors "

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Creates a document already linked to its parent through ParentUID; every other field starts
    ''' at its type default.
    ''' </summary>
    Public Sub New(ByVal parentUID As String)
        Me.New()
        _ParentUID = parentUID
    End Sub

#End Region

#Region " Properties "


    Public Property Created() As DateTime
        Get
            Return _Created
        End Get
        Set(ByVal Value As DateTime)
            _Created = Value
        End Set
    End Property

    Public Property CreatedUser() As String
        Get
            Return _CreatedUser
        End Get
        Set(ByVal Value As String)
            _CreatedUser = Value
        End Set
    End Property

    Public Property IsNew() As Boolean
        Get
            Return _ISNew
        End Get
        Set(ByVal Value As Boolean)
            _ISNew = Value
        End Set
    End Property


    Public Property Modified() As DateTime
        Get
            Return _Modified
        End Get
        Set(ByVal Value As DateTime)
            _Modified = Value
        End Set
    End Property

    Public Property UID() As String

        Get
            Return _UID
        End Get

        Set(ByVal Value As String)
            _UID = Value
        End Set

    End Property

    Public Property Title() As String

        Get
            Return _strTitle
        End Get
        Set(ByVal Value As String)
            _strTitle = Value
        End Set

    End Property

    Public Property Description() As String

        Get
            Return _strDescription
        End Get
        Set(ByVal Value As String)
            _strDescription = Value
        End Set

    End Property

    Public Property FileData() As Byte()

        Get
            Return _Document
        End Get
        Set(ByVal Value As Byte())
            _Document = Value
        End Set

    End Property

    Public Property FileExtension() As String

        Get
            Return _FileExtension
        End Get
        Set(ByVal Value As String)
            _FileExtension = Value
        End Set

    End Property

    Public Property FileName() As String

        Get
            Return _FileName
        End Get
        Set(ByVal Value As String)
            _FileName = value
        End Set

    End Property

    Public Property FileSize() As Integer

        Get
            Return _FileSize
        End Get
        Set(ByVal Value As Integer)
            _FileSize = value
        End Set

    End Property

    ''' <summary>
    ''' Turns the byte count into whole kilobytes with a trailing space; CInt rounds halves to even,
    ''' so 1536 bytes gives "2 KB " and 2560 bytes also gives "2 KB ".
    ''' </summary>
    Public ReadOnly Property FileSizeDescription() As String

        Get

            Dim intSize As Integer

            ' A FileSize of 0 equals Nothing for an Integer, so the division is skipped and the
            ' text is "0 KB ".
            If Not Me.FileSize = Nothing Then

                intSize = CInt(Me.FileSize / 1024)

            End If

            Return intSize.ToString & " KB "

        End Get

    End Property

    Public Property LargeImage() As Image

        Get
            Return _LargeIcon
        End Get
        Set(ByVal Value As Image)
            _LargeIcon = value
        End Set
    End Property

    Public Property ParentUID() As String

        Get
            Return _ParentUID
        End Get
        Set(ByVal Value As String)
            _ParentUID = Value
        End Set

    End Property

    Public Property SmallImage() As Image

        Get
            Return _SmallImage
        End Get
        Set(ByVal Value As Image)
            _SmallImage = value
        End Set
    End Property

    Public Property FileCreated() As DateTime

        Get
            Return _FileCreated
        End Get
        Set(ByVal Value As DateTime)
            _FileCreated = Value
        End Set

    End Property

    Public Property FileModified() As DateTime

        Get
            Return _FileModified
        End Get
        Set(ByVal Value As DateTime)
            _FileModified = Value
        End Set

    End Property

    Public Property FileType() As String

        Get
            Return _fileType
        End Get
        Set(ByVal Value As String)
            _fileType = Value
        End Set

    End Property

    Public Property Category() As String

        Get
            Return _Category
        End Get
        Set(ByVal Value As String)
            _Category = Value
        End Set

    End Property

    Public Property Section() As String

        Get
            Return _Section
        End Get
        Set(ByVal Value As String)
            _Section = Value
        End Set

    End Property

#End Region

#Region " Methods "


    ''' <summary>
    ''' Writes the bytes to a new temp folder and returns the full path of the written file, naming
    ''' it either with a random GUID or with the stored file name.
    ''' </summary>
    Public Function GetFilePath(ByVal saveAsGUID As Boolean) As String

        Try

            Dim bwWriter As BinaryWriter
            Dim stream As FileStream

            ' Now.Ticks gives each call its own folder, so two documents with the same FileName do
            ' not overwrite each other.
            Dim fileName As String = System.IO.Path.GetTempPath & Now.Ticks.ToString
            System.IO.Directory.CreateDirectory(fileName)

            If saveAsGUID Then

                ' A GUID in default format has hyphens and no braces, so the result is 32 hex
                ' digits; FileExtension is appended exactly as stored.
                fileName &= "\" & System.Guid.NewGuid.ToString.Replace("{", "").Replace("}", "").Replace("-", "") & Me.FileExtension

            Else

                ' GetFileName keeps only the last path segment, so directory parts in FileName
                ' cannot move the file out of the temp folder.
                fileName &= "\" & System.IO.Path.GetFileName(Me.FileName)

            End If

            stream = New FileStream(fileName, FileMode.Create)
            bwWriter = New BinaryWriter(stream)
            bwWriter.Write(Me.FileData)

            stream.Close()

            Return fileName

        Catch ex As Exception

            ' After the message box the function ends without a Return, so the caller receives
            ' Nothing.
            MessageBox.Show(ex.Message, "Error Saving File", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

    End Function

    ''' <summary>
    ''' Writes the bytes to a temp file and starts it with its associated program, then watches for
    ''' that process to exit so that edits can be saved back.
    ''' </summary>
    Public Sub Open()

        Dim filePath As String

        Try


            Dim bwWriter As BinaryWriter
            Dim stream As FileStream

            Dim tempPath As String = System.IO.Path.GetTempPath & Now.Ticks.ToString
            System.IO.Directory.CreateDirectory(tempPath)

            Dim fName As String = Me.FileName
            Dim illegalChar As Char
            ' Removes characters the path API rejects, one at a time, before the name is combined
            ' with the folder.
            For Each illegalChar In System.IO.Path.InvalidPathChars
                fName = fName.Replace(illegalChar.ToString(), "")
            Next
            fName = System.IO.Path.GetFileName(fName)

            filePath = tempPath & "\"
            Dim fileName As String = System.IO.Path.Combine(filePath, fName)


            stream = New FileStream(fileName, FileMode.Create)
            bwWriter = New BinaryWriter(stream)
            bwWriter.Write(Me.FileData)
            stream.Close()

            Dim myFile As New FileInfo(fileName)
            ' Captured right after the write so that OnProcessExited can tell an untouched file
            ' from one the user edited.
            _LastModified = myFile.LastWriteTime

            Dim objProcess As New System.Diagnostics.Process

            objProcess.StartInfo.FileName = fileName
            ' Without this flag the Exited event is not raised and edits would never be detected.
            objProcess.EnableRaisingEvents = True
            AddHandler objProcess.Exited, AddressOf OnProcessExited
            objProcess.Start()

        Catch ex As NotSupportedException

            ' A NotSupportedException from the name-based path is retried in the same folder with
            ' an uppercase GUID name and a dot before the extension; any error in this retry shows
            ' its own message and is not passed to the outer handlers.
            Try

                Dim bwWriter As BinaryWriter
                Dim stream As FileStream

                Dim fileName As String = System.IO.Path.Combine(filePath, System.Guid.NewGuid().ToString.ToUpper.Replace("{", "").Replace("}", "").Replace("-", "") & "." & Me.FileExtension)

                stream = New FileStream(fileName, FileMode.Create)
                bwWriter = New BinaryWriter(stream)
                bwWriter.Write(Me.FileData)
                stream.Close()

                Dim myFile As New FileInfo(fileName)
                _LastModified = myFile.LastWriteTime


                Dim objProcess As New System.Diagnostics.Process

                objProcess.StartInfo.FileName = fileName
                objProcess.EnableRaisingEvents = True
                AddHandler objProcess.Exited, AddressOf OnProcessExited
                objProcess.Start()

            Catch ex1 As Exception

                MessageBox.Show(ex1.Message, "Error Opening File", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try

        Catch ex2 As System.ComponentModel.Win32Exception

            MessageBox.Show("Unable to open file on your computer. Please contact support@company.example for further assistance.", "Error Opening File", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        Catch ex As System.Exception

            MessageBox.Show(ex.Message, "Error Opening File", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

    End Sub

    ''' <summary>
    ''' Runs when the viewer process exits; because no synchronizing object is set on the process,
    ''' it runs on a thread-pool thread rather than the UI thread.
    ''' </summary>
    Private Sub OnProcessExited(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            Dim proc As System.Diagnostics.Process = CType(sender, System.Diagnostics.Process)
            Dim file As String = proc.StartInfo.FileName

            ' The viewer or the user may have removed the temp file; then there is nothing to save
            ' back.
            If Not IO.File.Exists(file) Then

                Exit Sub

            End If

            Dim myFileinfo As New FileInfo(file)
            ' An unchanged write time means the file was not edited, so the user is not asked.
            If myFileinfo.LastWriteTime = _LastModified Then

                Exit Sub

            End If

            Dim message As String = String.Format("Update changes to attachment ""{0}""?", System.IO.Path.GetFileName(file))

            If (Helper.ShowMessageBox(message, "Confirm File Save", MessageBoxIcon.Question, MessageBoxButtons.YesNo, False, False, False, Nothing, False, True)) = Windows.Forms.DialogResult.Yes Then

                ' The document is refreshed from the edited file first, so that Save then persists
                ' the new contents instead of the old bytes.
                DocumentManager.Instance.RefreshDocument(Me, file)
                Me.Save()

            End If

        Catch ex As System.Exception

            MessageBox.Show(ex.Message, "Error Saving File", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try


    End Sub

    ''' <summary>
    ''' Persists this document through the shared DB4 instance; nothing else in this class keeps
    ''' track of whether it has been saved.
    ''' </summary>
    Public Sub Save()

        DB4.Instance().Save(Me)

    End Sub

    ''' <summary>
    ''' Writes the bytes to a temp file under the original name and asks the shell to print it.
    ''' Errors while writing the file are outside the Try and reach the caller; only a failure to
    ''' start the print is reported here.
    ''' </summary>
    Public Sub Print()

        Dim bwWriter As BinaryWriter
        Dim stream As FileStream
        Dim strFilePath As String = System.IO.Path.GetTempPath & Now.Ticks.ToString
        System.IO.Directory.CreateDirectory(strFilePath)

        strFilePath &= "\" & System.IO.Path.GetFileName(Me.FileName)
        stream = New FileStream(strFilePath, FileMode.Create)
        bwWriter = New BinaryWriter(stream)
        bwWriter.Write(Me.FileData)
        stream.Close()

        Dim p As New System.Diagnostics.Process
        Dim psi As System.Diagnostics.ProcessStartInfo
        psi = New System.Diagnostics.ProcessStartInfo
        psi.FileName = strFilePath
        ' The print verb makes the shell send the file to the printer through the program
        ' associated with its extension instead of opening it for viewing.
        psi.Verb = "print"

        Try
            p = System.Diagnostics.Process.Start(psi)
        Catch ex As Exception
            Helper.ShowMessageBox( _
                "Unable to Print this document.", _
                "Print Error", _
                MessageBoxIcon.Exclamation, _
                MessageBoxButtons.OK, _
                False, False, False, Nothing, False, False)
        End Try

    End Sub

    ''' <summary>
    ''' Exports the bytes to a path chosen by the caller. Any existing file is deleted first, and
    ''' the export is abandoned with a message if it cannot be removed.
    ''' </summary>
    Public Sub SaveAs(ByVal NewfileName As String)

        Dim bwWriter As BinaryWriter
        Dim stream As FileStream

        If System.IO.File.Exists(NewfileName) Then

            Try
                System.IO.File.Delete(NewfileName)
                ' Checks again after the delete so that a file that is still present stops the
                ' export instead of being written over.
                If System.IO.File.Exists(NewfileName) Then

                    Helper.ShowMessageBox( _
                    "Unable to Delete file you are trying to overwrite.", _
                    "Delete Error", _
                    MessageBoxIcon.Exclamation, _
                    MessageBoxButtons.OK, _
                    False, False, False, Nothing, False, False)
                    Exit Sub

                End If
            Catch ex As Exception
                Helper.ShowMessageBox( _
                "Unable to Delete file you are trying to overwrite.", _
                "Delete Error", _
                MessageBoxIcon.Exclamation, _
                MessageBoxButtons.OK, _
                False, False, False, Nothing, False, False)
                Exit Sub
            End Try
        End If

        ' Errors from creating or writing the file are not caught here and reach the caller.
        stream = New FileStream(NewfileName, FileMode.Create)
        bwWriter = New BinaryWriter(stream)
        bwWriter.Write(Me.FileData)
        stream.Close()

    End Sub


    ''' <summary>
    ''' Flag only: setting it removes nothing from disk or from any collection; what it means is up
    ''' to the callers that read it.
    ''' </summary>
    Public Property Deleted() As Boolean
        Get
            Return _Deleted
        End Get
        Set(ByVal Value As Boolean)
            _Deleted = Value
        End Set
    End Property
#End Region


End Class

#End Region
