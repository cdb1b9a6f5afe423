' Loads and caches the images and icons used by this code. Most images come from resources
' embedded in the executing assembly and are looked up by file name through GetImageFromAssembly,
' which keeps each loaded image in a shared table so repeated requests return the same instance.
' The named properties and GetTimerImage add a second lazy cache on top of that lookup. Images can
' also be read from disk. The shell32 and user32 imports turn a file type's icon, or any image,
' into an Icon whose native handle is released once a managed copy exists.
Option Explicit On

Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.forms

Public Class Images


  ''' <summary>
  ''' Flag values passed to SHGetFileInfo; LargeIcon is zero, so combining it adds nothing and the
  ''' large size applies unless SmallIcon is set.
  ''' </summary>
  <Flags()> _
  Private Enum SHGFI
    SmallIcon = &H00000001
    LargeIcon = &H00000000
    Icon = &H00000100
    DisplayName = &H00000200
    Typename = &H00000400
    SysIconIndex = &H00004000
    UseFileAttributes = &H00000010
  End Enum
  ''' <summary>
  ''' Uses the same values as the matching SHGFI flags so GetDefaultIcon can add it straight onto
  ''' the flag word.
  ''' </summary>
  Public Enum IconSize
    SmallIcon = 1
    LargeIcon = 0
  End Enum
  Private Declare Auto Function SHGetFileInfo Lib "shell32" (ByVal pszPath As String, ByVal dwFileAttributes As Integer, ByRef psfi As SHFILEINFO, ByVal cbFileInfo As Integer, ByVal uFlagsn As SHGFI) As Integer
  Private Declare Function DestroyIcon Lib "user32" (ByVal hIcon As IntPtr) As Boolean
  ''' <summary>
  ''' The layout must match the native shell structure: the fixed 260- and 80-character buffers make
  ''' Marshal.SizeOf return the size passed as cbFileInfo.
  ''' </summary>
  <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto)> Private Structure SHFILEINFO
    Public hIcon As IntPtr  ' handle to the icon that represents the file
    Public iIcon As Int32  ' index of the icon image within the system image list
    Public dwAttributes As Int32 ' Specifies a set of SFGAO_XXX attribute values
    <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)> Public szDisplayName As String  ' the display name of the file
    <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=80)> Public szTypeName As String  ' the string that describes the type of file
    ''' <summary>
    ''' The Boolean is ignored; a structure cannot declare a parameterless constructor, so the
    ''' argument only provides a way to zero every field explicitly.
    ''' </summary>
    Public Sub New(ByVal B As Boolean)
      hIcon = IntPtr.Zero
      iIcon = 0
      dwAttributes = 0
      szDisplayName = Nothing
      szTypeName = Nothing
    End Sub
  End Structure

  Public Shared Event CustomIconsUpdated()
  Public Shared Event IconsUpdated()
  ''' <summary>
  ''' Reads the whole file into memory and decodes from a MemoryStream, so the file is closed on
  ''' return and not locked while the image is in use; the memory stream stays open because the
  ''' image may read from it later.
  ''' </summary>
  Shared Function GetImageFromStream(ByVal filePath As String) As Image
    Dim fs As New System.IO.FileStream(filePath, System.IO.FileMode.Open, System.IO.FileAccess.Read) ' Stream to stream file
    Dim br As New BinaryReader(fs) ' Binary reader
    Dim imageBytes() As Byte = br.ReadBytes(CInt(fs.Length)) ' Read all bytes
    br.Close() ' Close binary reader stream

    Dim ms As New MemoryStream(imageBytes) ' Adds bytes to memory
    Dim _Image As Image ' Create image
    _Image = Image.FromStream(ms) ' Read the image from the memory stream
    fs.Close() ' Close the file stream
    Return _Image
  End Function
  Private Shared _TimerImages As New Hashtable
  Shared Function GetTimerImage(ByVal number As Integer) As Image
    ' Cached per number, with the name zero-padded to two digits, so 5 loads "Image-05.png" and 12
    ' loads "Image-12.png"; a missing resource is stored as Nothing and never looked up again.
    If Not _TimerImages.ContainsKey(number) Then _TimerImages.Add(number, GetImageFromAssembly("Image-" & number.ToString("00") & ".png"))
    Return _TimerImages(number)
  End Function

  Private Shared _TaskImage As Image
  Private Shared _Internet As Image
  Private Shared _Link As Image
  Private Shared _OutlookMsg As Image
  Private Shared _OutlookContact As Image
  Private Shared _OutlookTask As Image
  Private Shared _OutlookAppointment As Image


  Private Shared _OutlookJournal As Image
  Private Shared _Journal As Image
  Private Shared _JournalItem As Image

  ''' <summary>
  ''' Each property keeps its own field so the resource table is consulted only once; if the
  ''' resource is missing, the field stays Nothing and the lookup repeats on the next read.
  ''' </summary>
  Public Shared ReadOnly Property Journal() As Image
    Get
      If _Journal Is Nothing Then _Journal = GetImageFromAssembly("history2.png")
      Return _Journal
    End Get
  End Property
  Public Shared ReadOnly Property JournalItem() As Image
    Get
      If _JournalItem Is Nothing Then _JournalItem = GetImageFromAssembly("document_time.png")
      Return _JournalItem
    End Get
  End Property


  Public Shared ReadOnly Property OutlookJournal() As Image
    Get
      If _OutlookJournal Is Nothing Then _OutlookJournal = GetImageFromAssembly("Journal16.png")
      Return _OutlookJournal
    End Get
  End Property
  Public Shared ReadOnly Property OutlookAppointment() As Image
    Get
      If _OutlookAppointment Is Nothing Then _OutlookAppointment = GetImageFromAssembly("Appointment16.png")
      Return _OutlookAppointment
    End Get
  End Property
  Public Shared ReadOnly Property OutlookMessage() As Image
    Get
      If _OutlookMsg Is Nothing Then _OutlookMsg = GetImageFromAssembly("Message16.png")
      Return _OutlookMsg
    End Get
  End Property
  Public Shared ReadOnly Property OutlookTask() As Image
    Get
      If _OutlookTask Is Nothing Then _OutlookTask = GetImageFromAssembly("Task16.png")
      Return _OutlookTask
    End Get
  End Property
  Public Shared ReadOnly Property OutlookContact() As Image
    Get
      If _OutlookContact Is Nothing Then _OutlookContact = GetImageFromAssembly("Contact16.png")
      Return _OutlookContact
    End Get
  End Property

  Public Shared ReadOnly Property TaskImage() As Image
    Get
      If _TaskImage Is Nothing Then _TaskImage = GetImageFromAssembly("16x16-XP.png")
      Return _TaskImage
    End Get
  End Property
  Public Shared ReadOnly Property Internet() As Image
    Get
      If _Internet Is Nothing Then _Internet = GetImageFromAssembly("earth.png")
      Return _Internet
    End Get
  End Property
  Public Shared ReadOnly Property Link() As Image
    Get
      Dim Im As Image = Nothing
      If Im Is Nothing Then Im = GetImageFromAssembly("link.png")
      Return Im
    End Get
  End Property

  ''' <summary>
  ''' Keyed by picName exactly as passed, so names that differ only in case are cached and looked up
  ''' separately.
  ''' </summary>
  Private Shared _Images As New Hashtable

  Shared Function GetImageFromAssembly(ByVal picName As String) As Image
    If _Images.ContainsKey(picName) Then
      Return _Images(picName)
    End If
    ' The simple assembly name is the text before the first comma of FullName; the resource is
    ' then requested as that name, a dot and picName, e.g. "Foo.earth.png" for an assembly named
    ' Foo.
    Dim j As Integer = System.Reflection.Assembly.GetExecutingAssembly.FullName.IndexOf(",")
    Dim assemblyname As String = System.Reflection.Assembly.GetExecutingAssembly.FullName.Substring(0, j)
    Dim strResourceName As String = String.Format(assemblyname & ".{0}", picName)
    Try
      Dim s As System.IO.Stream = System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(strResourceName)
      ' A missing resource returns Nothing and, unlike a loaded image, is not cached, so later
      ' calls search again; decoding errors are swallowed the same way.
      If s IsNot Nothing Then
        Dim loadedImage As Image = Image.FromStream(s)
        _Images.Add(picName, loadedImage)
        Return loadedImage
      End If
    Catch ex As Exception
    End Try
    Return Nothing
  End Function
  ''' <summary>
  ''' Turns any failure of GetImageFromStream, such as a missing file or data that is not an image,
  ''' into Nothing.
  ''' </summary>
  Shared Function GetImageFromPath(ByVal path As String) As Image
    Try
      Return GetImageFromStream(path)
    Catch ex As Exception
    End Try
    Return Nothing
  End Function
  Sub SaveImageToDisk(ByVal fileName As String)
    Dim bw As New BinaryWriter(New FileStream(fileName, FileMode.CreateNew))
    Try
      Dim imageBytes() As Byte = Nothing
      bw.Write(imageBytes)
    Finally
      bw.Close()
    End Try
  End Sub
  ''' <summary>
  ''' Returns the shell's icon for the file type of Path; with UseFileAttributes the shell works
  ''' from the name and the attributes passed rather than from the file itself.
  ''' </summary>
  Public Shared Function GetDefaultIcon(ByVal Path As String, _
                               Optional ByVal IconSize As IconSize = IconSize.SmallIcon, _
                               Optional ByVal SaveIconPath As String = "") As Icon

    Dim shfi As New SHFILEINFO(True)

    Dim cbFileInfo As Integer = Marshal.SizeOf(shfi)
    Dim uFlags As SHGFI

    uFlags = SHGFI.Icon Or SHGFI.UseFileAttributes

    ' Adding IconSize sets the size bit: Icon Or UseFileAttributes is &H110, so SmallIcon (1)
    ' gives &H111 and LargeIcon (0) leaves &H110.
    uFlags = CType(CInt(uFlags) + CInt(IconSize), SHGFI)
    ' The return value is not checked; the icon handle is read from shfi afterwards.
    SHGetFileInfo(Path, 256, shfi, cbFileInfo, uFlags)


    Dim ico As Icon = Nothing
    ' Clone makes a managed copy, so the shell's handle can be destroyed next without invalidating
    ' the returned icon; the caller owns ico.
    ico = CType(Icon.FromHandle(shfi.hIcon).Clone(), Icon)
    DestroyIcon(shfi.hIcon)

    ' An empty SaveIconPath skips saving; otherwise FileMode.Create overwrites any existing file.
    If SaveIconPath <> "" Then
      Dim fs As New FileStream(SaveIconPath, FileMode.Create)
      ico.Save(fs)
      fs.Close()
    End If

    Return ico
  End Function
  ''' <summary>
  ''' The bitmap copy can be disposed right away because the icon holds its own copy of the HICON from
  ''' GetHicon.
  ''' </summary>
  Public Shared Function ImageToIcon(ByVal SourceImage As Image) As Icon
    Dim MyBitmap As Bitmap
    ' Copying into a Bitmap makes GetHicon available for any Image subtype, such as a metafile.
    MyBitmap = New Bitmap(SourceImage)
    Dim hIcon As IntPtr = MyBitmap.GetHicon
    ImageToIcon = CType(System.Drawing.Icon.FromHandle(hIcon).Clone(), Icon)
    Try
      DestroyIcon(hIcon)
    Catch ex As DllNotFoundException ' no user32 under Mono: the handle is left as before
    Catch ex As EntryPointNotFoundException
    End Try
    MyBitmap.Dispose()
  End Function

End Class
