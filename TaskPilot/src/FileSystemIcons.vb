' Looks up a file type's shell icons and display name from its extension alone, using
' SHGetFileInfo with USEFILEATTRIBUTES, so the file need not exist. Two calls are made: one for
' the large icon, then one for the small icon and type name. Each native handle is cloned into a
' managed Icon and then released.
Imports System.Runtime.InteropServices

Public Class FileSystemIcons
    Inherits System.ComponentModel.Component
    Private theShell32 As Shell32
    Public Sub New()
        Me.theShell32 = New Shell32()
    End Sub
    ''' <summary>
    ''' Takes the text from the last dot onward, e.g. "report.pdf" gives ".pdf"; with no dot, the
    ''' ByRef outputs are left unchanged.
    ''' </summary>
    Public Sub GetFileIconFromFilename(ByVal filename As String, ByRef largeIcon As Icon, ByRef smallIcon As Icon, ByRef fileType As String)
        Dim index As Integer
        index = filename.LastIndexOf(".")
        If (index > -1) Then
            Dim extension As String = filename.Substring(index)
            GetFileIcon(extension, largeIcon, smallIcon, fileType)
        End If
    End Sub
    Private Sub GetFileIcon(ByVal name As String, ByRef largeIcon As Icon, ByRef smallIcon As Icon, ByRef fileType As String)
        Dim info As New Shell32.SHFILEINFO
        Shell32.SHGetFileInfo(name, Shell32.FILE_ATTRIBUTE_NORMAL, info, Convert.ToUInt32(Marshal.SizeOf(info)), Convert.ToUInt32(Convert.ToInt32(Shell32.SHGFI_USEFILEATTRIBUTES) Or Convert.ToInt32(Shell32.SHGFI_ICON)))
        largeIcon = CType(Icon.FromHandle(info.hIcon).Clone(), Icon)
        User32.FreeIcon(info.hIcon)

        info = New Shell32.SHFILEINFO
        Shell32.SHGetFileInfo(name, Shell32.FILE_ATTRIBUTE_NORMAL, info, Convert.ToUInt32(Marshal.SizeOf(info)), Convert.ToUInt32(Convert.ToInt32(Shell32.SHGFI_ICON) Or Convert.ToInt32(Shell32.SHGFI_TYPENAME) Or Convert.ToInt32(Shell32.SHGFI_SMALLICON) Or Convert.ToInt32(Shell32.SHGFI_USEFILEATTRIBUTES)))
        smallIcon = CType(Icon.FromHandle(info.hIcon).Clone(), Icon)
        User32.FreeIcon(info.hIcon)

        fileType = info.szTypeName

    End Sub

End Class
