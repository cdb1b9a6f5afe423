Imports System.Runtime.InteropServices

''' <summary>
''' The shell's file information as FileSystemIcons asks for it: the large or small icon and the
''' type name of a file name. There is no shell here, so the answer is made in managed code from
''' the name's extension alone, as SHGFI_USEFILEATTRIBUTES asks; TaskPilot shares this class.
''' </summary>
Public Class Shell32

    Public Const FILE_ATTRIBUTE_NORMAL As UInteger = &H80
    Public Const SHGFI_ICON As UInteger = &H100
    Public Const SHGFI_TYPENAME As UInteger = &H400
    Public Const SHGFI_SMALLICON As UInteger = &H1
    Public Const SHGFI_USEFILEATTRIBUTES As UInteger = &H10

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto)> _
    Public Structure SHFILEINFO
        Public hIcon As IntPtr
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)> Public szDisplayName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=80)> Public szTypeName As String
    End Structure

    ''' <summary>
    ''' Fills psfi with the icon (SHGFI_ICON, small with SHGFI_SMALLICON) and the type name
    ''' (SHGFI_TYPENAME, "DOCX File" for ".docx") of pszPath, and returns the icon's handle.
    ''' </summary>
    Public Shared Function SHGetFileInfo(ByVal pszPath As String, ByVal dwFileAttributes As UInteger, ByRef psfi As SHFILEINFO, ByVal cbFileInfo As UInteger, ByVal uFlags As UInteger) As IntPtr
        Dim extension As String = System.IO.Path.GetExtension(pszPath).TrimStart("."c).ToUpperInvariant()
        psfi.szDisplayName = System.IO.Path.GetFileName(pszPath)
        If (uFlags And SHGFI_TYPENAME) <> 0 Then
            psfi.szTypeName = If(extension.Length = 0, "File", extension & " File")
        End If
        If (uFlags And SHGFI_ICON) <> 0 Then
            Dim size As Integer = If((uFlags And SHGFI_SMALLICON) <> 0, 16, 32)
            psfi.hIcon = New Bitmap(SystemIcons.WinLogo.ToBitmap(), size, size).GetHicon()
        End If
        Return psfi.hIcon
    End Function

End Class
