' Loads pictures for links and turns them into icons. Embedded pictures are read by
' GetImageFromAssembly, which caches each one by name in a shared table, and each lazy property
' also keeps its picture in its own shared field after first use. GetImageFromStream and
' GetImageFromPath read image files from disk. GetDefaultIcon asks the shell for an extension's
' icon through the private SHGetFileInfo declaration, the SHFILEINFO structure and the SHGFI
' flags. ImageToIcon converts an image into an icon that owns its handle.
Imports System
Imports System.IO
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports Microsoft.Win32

Public Class Images

    ''' <summary>
    ''' Maps a resource picture name to the Image loaded for it; only successful loads are stored,
    ''' so a missing name is looked up again on every call.
    ''' </summary>
    Private Shared _Images As New Hashtable
    Public Shared Event IconsUpdated()
    Private Declare Auto Function SHGetFileInfo Lib "shell32" Alias "SHGetFileInfo" (ByVal pszPath As String, ByVal dwFileAttributes As Integer, ByRef psfi As SHFILEINFO, ByVal cbFileInfo As Integer, ByVal uFlagsn As SHGFI) As Integer


    ''' <summary>
    ''' The values are picked so that adding one to the SHGFI flags in GetDefaultIcon sets the
    ''' small-icon bit (1) or leaves the flags unchanged (0).
    ''' </summary>
    Public Enum IconSize
        SmallIcon = 1
        LargeIcon = 0
    End Enum

    ''' <summary>
    ''' Reads the whole file into a byte array and builds the image from a MemoryStream, so the file
    ''' is closed before the image is returned; the memory stream is left open because the image
    ''' keeps reading from it.
    ''' </summary>
    Public Shared Function GetImageFromStream(ByVal filePath As String) As Image
        Dim bt() As Byte = Nothing
        Dim fs As System.IO.FileStream
        Dim br As System.IO.BinaryReader
        fs = New System.IO.FileStream(filePath, IO.FileMode.Open, IO.FileAccess.Read)
        br = New System.IO.BinaryReader(fs)
        bt = br.ReadBytes(CInt(fs.Length))
        br.Close()
        Dim bm As System.IO.MemoryStream
        Dim img As Image
        bm = New System.IO.MemoryStream(bt)
        img = Image.FromStream(bm)
        fs.Close()
        Return img

    End Function

    ''' <summary>
    ''' The first call loads folder_closed.png from the resources and later calls return the stored
    ''' image; if the resource is missing the field stays Nothing and every call tries again.
    ''' </summary>
    Public Shared ReadOnly Property Folder() As Image
        Get
            If _Folder Is Nothing Then
                _Folder = GetImageFromAssembly("folder_closed.png")
            End If
            Return _Folder
        End Get
    End Property

    Public Shared ReadOnly Property OutlookJournal() As Image
        Get
            If _OutlookJournal Is Nothing Then
                _OutlookJournal = GetImageFromAssembly("Journal16.png")
            End If
            Return _OutlookJournal
        End Get
    End Property

    Public Shared ReadOnly Property OutlookAppointment() As Image
        Get
            If _OutlookAppointment Is Nothing Then
                _OutlookAppointment = GetImageFromAssembly("Appointment16.png")
            End If
            Return _OutlookAppointment
        End Get
    End Property

    Public Shared ReadOnly Property OutlookMessage() As Image
        Get
            If _OutlookMsg Is Nothing Then
                _OutlookMsg = GetImageFromAssembly("Message16.png")
            End If

            Return _OutlookMsg
        End Get
    End Property

    Public Shared ReadOnly Property OutlookTask() As Image
        Get
            If _OutlookTask Is Nothing Then
                _OutlookTask = GetImageFromAssembly("Task16.png")
            End If
            Return _OutlookTask
        End Get
    End Property

    Public Shared ReadOnly Property OutlookContact() As Image
        Get
            If _OutlookContact Is Nothing Then
                _OutlookContact = GetImageFromAssembly("Contact16.png")
            End If
            Return _OutlookContact
        End Get
    End Property


    Public Shared ReadOnly Property TaskImage() As Image
        Get
            If _TaskImage Is Nothing Then
                _TaskImage = GetImageFromAssembly("16x16-XP.png")
            End If
            Return _TaskImage
        End Get
    End Property

    Public Shared ReadOnly Property Internet() As Image
        Get
            If _Internet Is Nothing Then
                _Internet = GetImageFromAssembly("earth.png")
            End If

            Return _Internet
        End Get
    End Property

    Public Shared ReadOnly Property Link() As Image
        Get
            If Link Is Nothing Then
                Link = GetImageFromAssembly("link.png")
            End If
            Return Link
        End Get
    End Property

    ''' <summary>
    ''' The resource name is the assembly's simple name (the part of FullName before the first
    ''' comma), then ".", then picName; for a FullName starting "Foo, Version=" and picName
    ''' "link.png" it looks for "Foo.link.png". Returns Nothing when no such resource exists or
    ''' loading throws.
    ''' </summary>
    Public Shared Function GetImageFromAssembly(ByVal picName As String) As Image
        Dim pic As Image
        If _Images.ContainsKey(picName) Then
            Return CType(_Images.Item(picName), Image)
        Else
            Dim ix As Integer
            ix = System.Reflection.Assembly.GetExecutingAssembly.FullName.IndexOf(",")
            Dim st As IO.Stream
            Dim AssemnlyName As String = System.Reflection.Assembly.GetExecutingAssembly.FullName.Substring(0, ix)
            Dim FullPicName As String = String.Format(AssemnlyName & ".{0}", picName)
            Try
                st = System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(FullPicName)
                If Not st Is Nothing Then
                    pic = Image.FromStream(st)
                    _Images.Add(picName, pic)
                    Return pic
                End If
            Catch ex As Exception
            End Try
        End If
    End Function


    ''' <summary>
    ''' Field order and the fixed string sizes follow the native structure, so Marshal.SizeOf gives
    ''' the size SHGetFileInfo expects and the shell can fill both strings in place.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto)> Private Structure SHFILEINFO
        Public hIcon As IntPtr ' : icon  
        Public iIcon As Integer ' : icoIndex  
        Public dwAttributes As Integer ' : SFGAO_ flags  
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)> Public szDisplayName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=80)> Public szTypeName As String

        ''' <summary>
        ''' A Visual Basic structure cannot declare a parameterless constructor, so this one takes a
        ''' flag it ignores, only to start every field empty.
        ''' </summary>
        Public Sub New(ByVal B As Boolean)
            hIcon = IntPtr.Zero
            iIcon = 0
            dwAttributes = 0
            szDisplayName = Nothing
            szTypeName = Nothing
        End Sub
    End Structure

    ''' <summary>
    ''' The values are the shell's SHGFI_ flag bits; they are combined with Or and passed as uFlags.
    ''' </summary>
    <Flags()> Private Enum SHGFI
        SmallIcon = &H1
        LargeIcon = &H0
        Icon = &H100
        ' get icon   
        DisplayName = &H200
        ' get display name   
        Typename = &H400
        ' get type name   
        SysIconIndex = &H4000
        'get system icon index   
        UseFileAttributes = &H10
        ' use file attributes   
    End Enum

    ''' <summary>
    ''' Any exception is caught, so the result is Nothing when the file cannot be opened or is not
    ''' an image.
    ''' </summary>
    Public Shared Function GetImageFromPath(ByVal path As String) As Image
        Try

            Dim img As Image
            img = GetImageFromStream(path)
            Return img
        Catch ex As Exception

        End Try
    End Function

    Private Shared _TaskImage As Image
    Private Shared _Internet As Image
    Private Shared _Link As Image

    Private Shared _OutlookMsg As Image
    Private Shared _OutlookContact As Image
    Private Shared _OutlookTask As Image
    Private Shared _OutlookAppointment As Image
    Private Shared _OutlookJournal As Image
    Private Shared _Folder As Image

    Public Shared Event CustomIconsUpdated()

    Public Sub SaveImageToDisk(ByVal fileName As String)
        Dim bt() As Byte = Nothing
        Dim fs As IO.FileStream
        Dim br As IO.BinaryWriter
        fs = New IO.FileStream(fileName, IO.FileMode.CreateNew)
        Try
            br = New IO.BinaryWriter(fs)
            br.Write(bt)
            br.Close()
        Finally
            fs.Close()
        End Try
    End Sub
    Public Shared Function GetDefaultIcon(ByVal Path As String, Optional ByVal IconSize As IconSize = IconSize.SmallIcon, Optional ByVal SaveIconPath As String = "") As Icon

        Dim shinfo As New SHFILEINFO(True)
        Dim cbFileInfo As Integer = Marshal.SizeOf(shinfo)
        Dim uFlags As SHGFI
        Dim icon As Icon
        ' &H100 Or &H10 gives &H110; adding IconSize.SmallIcon (1) makes &H111, while
        ' IconSize.LargeIcon (0) leaves &H110.
        uFlags = SHGFI.Icon Or SHGFI.UseFileAttributes
        uFlags += IconSize
        SHGetFileInfo(Path, 256, shinfo, cbFileInfo, uFlags)
        ' Cloned before the handle is freed, so the returned icon does not depend on the shell's
        ' handle.
        icon = CType(icon.FromHandle(shinfo.hIcon).Clone(), Icon)
        User32.FreeIcon(shinfo.hIcon)
        ' An empty SaveIconPath skips saving; any other path is created or overwritten with the
        ' icon's data.
        If SaveIconPath <> "" Then
            Dim fs As New FileStream(SaveIconPath, FileMode.Create)
            icon.Save(fs)
            fs.Close()
        End If
        Return icon
    End Function

    ''' <summary>
    ''' The Icon doesn't own the handle from GetHicon, so it is cloned and the handle freed.
    ''' </summary>
    Public Shared Function ImageToIcon(ByVal SourceImage As Image) As Icon
        Dim bmp As New Bitmap(SourceImage)
        Dim tempIcon As Icon
        Dim hIcon As IntPtr = bmp.GetHicon
        tempIcon = CType(System.Drawing.Icon.FromHandle(hIcon).Clone(), Icon)
        User32.FreeIcon(hIcon)
        bmp.Dispose()
        Return tempIcon
    End Function


End Class
