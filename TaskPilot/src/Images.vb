Imports System.IO

''' <summary>
''' The program's images. What the plug-ins already serve (GetImageFromPath, GetImageFromStream,
''' TaskImage, OutlookTask, file icons ...) comes from TPLinks.Images, which this class extends.
''' It adds the pictures embedded in the program itself, the default folder and search folder
''' images, and the custom icons the user adds through Tools > Get Custom Icons, which the icon
''' pickers offer.
''' </summary>
Public Class Images
    Inherits TPLinks.Images

#Region " Members "
    ''' <summary>
    ''' Keyed by resource file name, like the plug-in's own cache; only images that loaded are
    ''' kept, so a missing one is looked up again on the next call.
    ''' </summary>
    Private Shared _OwnImages As New Hashtable
    ''' <summary>
    ''' Custom icons keyed by full file path, so each file is decoded once until it is replaced.
    ''' </summary>
    Private Shared _CustomIcons As New Hashtable
    Private Shared _DefaultFolderImage As Image
    Private Shared _CustomSearch As Image

    ''' <summary>
    ''' The folder, beside the program, that holds the custom icons.
    ''' </summary>
    Private Const CUSTOM_ICONS_FOLDER As String = "Icons"
    Private Const ICON_FILE_FILTER As String = "Image files (*.png; *.ico; *.gif; *.bmp; *.jpg)|*.png;*.ico;*.gif;*.bmp;*.jpg|All Files (*.*)|*.*"
#End Region

#Region " Embedded Images "
    ''' <summary>
    ''' Looks for the picture among the program's own embedded resources first ("TaskPilot." and
    ''' picName, as the plug-ins name theirs), then among those the plug-in shares. The plug-in's
    ''' method reads only its own assembly, which is why the program needs this one. Returns
    ''' Nothing when neither has the picture.
    ''' </summary>
    Public Shared Shadows Function GetImageFromAssembly(ByVal picName As String) As Image
        If _OwnImages.ContainsKey(picName) Then Return CType(_OwnImages(picName), Image)

        Dim pic As Image = Nothing
        Dim asm As System.Reflection.Assembly = GetType(Images).Assembly
        Try
            ' The stream stays open: an image from Image.FromStream needs it while it is used.
            Dim st As Stream = asm.GetManifestResourceStream(asm.GetName().Name & "." & picName)
            If st IsNot Nothing Then pic = Image.FromStream(st)
        Catch ex As Exception
            pic = Nothing
        End Try

        If pic Is Nothing Then pic = TPLinks.Images.GetImageFromAssembly(picName)
        If pic IsNot Nothing Then _OwnImages(picName) = pic
        Return pic
    End Function

    ''' <summary>
    ''' The image of a folder that has neither its own image nor a database default.
    ''' </summary>
    Public Shared ReadOnly Property DefaultFolderImage() As Image
        Get
            If _DefaultFolderImage Is Nothing Then _DefaultFolderImage = GetImageFromAssembly("folder_closed.png")
            Return _DefaultFolderImage
        End Get
    End Property

    ''' <summary>
    ''' The image of a saved search folder.
    ''' </summary>
    Public Shared ReadOnly Property CustomSearch() As Image
        Get
            If _CustomSearch Is Nothing Then _CustomSearch = GetImageFromAssembly("folder_search.png")
            Return _CustomSearch
        End Get
    End Property
#End Region

#Region " Custom Icons "
    Private Shared ReadOnly Property CustomIconsFolder() As String
        Get
            Return Path.Combine([Global].appInfo.CurrentDirectory, CUSTOM_ICONS_FOLDER)
        End Get
    End Property

    ''' <summary>
    ''' The custom icons, in file name order; files that are not images are left out. Read again
    ''' on each call, so icons added meanwhile show the next time a picker opens.
    ''' </summary>
    Friend Shared Function GetCustomIcons() As ArrayList
        Dim icons As New ArrayList
        If Not Directory.Exists(CustomIconsFolder) Then Return icons

        Dim files As String() = Directory.GetFiles(CustomIconsFolder)
        Array.Sort(files, StringComparer.OrdinalIgnoreCase)
        For Each fileName As String In files
            If Not _CustomIcons.ContainsKey(fileName) Then
                Dim img As Image = GetImageFromPath(fileName)
                If img Is Nothing Then Continue For
                _CustomIcons(fileName) = img
            End If
            icons.Add(_CustomIcons(fileName))
        Next
        Return icons
    End Function

    ''' <summary>
    ''' Tools > Get Custom Icons: the user picks image files, and those that load as images are
    ''' copied into the custom icons folder (a file of the same name is replaced), from where every
    ''' icon picker offers them. Says how many were added and which files were not images.
    ''' </summary>
    Public Shared Sub CustomizeIcons()
        Dim dlg As New OpenFileDialog
        dlg.Title = "Get Custom Icons"
        dlg.Filter = ICON_FILE_FILTER
        dlg.Multiselect = True
        dlg.CheckFileExists = True
        Dim result As DialogResult = dlg.ShowDialog(GlobalVariables.MainUI)
        Dim fileNames As String() = dlg.FileNames
        dlg.Dispose()
        If result <> DialogResult.OK OrElse fileNames.Length = 0 Then Exit Sub

        Dim added As Integer
        Dim skipped As New ArrayList
        Try
            Directory.CreateDirectory(CustomIconsFolder)
            For Each fileName As String In fileNames
                Dim img As Image = GetImageFromPath(fileName)
                If img Is Nothing Then
                    skipped.Add(Path.GetFileName(fileName))
                    Continue For
                End If
                img.Dispose()

                Dim target As String = Path.Combine(CustomIconsFolder, Path.GetFileName(fileName))
                ' The same file picked from the icons folder itself needs no copy.
                If Not String.Equals(Path.GetFullPath(fileName), Path.GetFullPath(target), StringComparison.OrdinalIgnoreCase) Then
                    File.Copy(fileName, target, True)
                    ' A replaced file is decoded afresh.
                    _CustomIcons.Remove(target)
                End If
                added += 1
            Next
        Catch ex As Exception
            Helper.ShowMessageBox("Unable to copy the icons into " & CustomIconsFolder & "." & vbCrLf & ex.Message, "Get Custom Icons", MessageBoxIcon.Warning, MessageBoxButtons.OK)
            Exit Sub
        End Try

        Dim msg As String = added.ToString & If(added = 1, " icon was", " icons were") & " added. Custom icons are offered wherever an icon is chosen."
        If skipped.Count <> 0 Then
            msg &= vbCrLf & vbCrLf & "These files are not images and were left out: " & String.Join(", ", CType(skipped.ToArray(GetType(String)), String()))
        End If
        Helper.ShowMessageBox(msg, "Get Custom Icons", If(added = 0, MessageBoxIcon.Warning, MessageBoxIcon.Information), MessageBoxButtons.OK)
    End Sub
#End Region

End Class
