' Looks up the shell's icons and type name for a file extension. GetFileIconFromFilename cuts the
' extension from a name and hands it to GetFileIcon. GetFileIcon calls SHGetFileInfo twice: once
' for the large icon, and once for the small icon together with the type name. Each native handle
' passes through TakeIcon, so callers receive managed icons whose shell handles have already been
' released.
Imports System.Drawing
Imports System.Runtime.InteropServices

Public Class FileSystemIcons
    Inherits System.ComponentModel.Component

    Private theShell32 As New Shell32()

    ''' <summary>
    ''' Clones the wrapper so the returned Icon owns its own copy, then disposes the wrapper and
    ''' frees the shell's handle, so hIcon must not be used afterwards.
    ''' </summary>
    Private Shared Function TakeIcon(ByVal hIcon As IntPtr) As Icon
        Dim wrapped As Icon = Icon.FromHandle(hIcon)
        Dim owned As Icon = CType(wrapped.Clone(), Icon)
        wrapped.Dispose()
        User32.FreeIcon(hIcon)
        Return owned
    End Function

    Public Sub GetFileIconFromFilename(ByVal filename As String, ByRef largeIcon As Icon, ByRef smallIcon As Icon, ByRef fileType As String)
        ' The extension keeps its dot and starts at the last dot, so "report.v2.txt" gives ".txt";
        ' with no dot, GetFileIcon is not called and the ByRef arguments are left untouched.
        Dim i As Integer = filename.LastIndexOf(".")
        If i > -1 Then
            Dim extention As String = filename.Substring(i)
            GetFileIcon(extention, largeIcon, smallIcon, fileType)
        End If
    End Sub


    ''' <summary>
    ''' With the use-file-attributes flag the shell answers from the name alone, so name need not be
    ''' an existing file; a bare extension such as ".txt" is enough.
    ''' </summary>
    Private Sub GetFileIcon(ByVal name As String, ByRef largeIcon As Icon, ByRef smallIcon As Icon, ByRef fileType As String)

        ' Create SHFILEINFO structure
        Dim shfi As Shell32.SHFILEINFO = New Shell32.SHFILEINFO()

        ' Get the large icon
        Shell32.SHGetFileInfo(name, Shell32.FILE_ATTRIBUTE_NORMAL, _
                    shfi, Convert.ToUInt32(Marshal.SizeOf(shfi)), _
                    Convert.ToUInt32(Convert.ToInt32(Shell32.SHGFI_USEFILEATTRIBUTES) _
                    Or Convert.ToInt32(Shell32.SHGFI_ICON)))

        ' Store the large icon
        largeIcon = TakeIcon(shfi.hIcon)

        ' Get the small icon
        Dim shfiSmall As Shell32.SHFILEINFO = New Shell32.SHFILEINFO()

        shfi = shfiSmall
        ' This call asks for the small icon and the type name together, and fileType is read from
        ' this call's result.
        Shell32.SHGetFileInfo(name, Shell32.FILE_ATTRIBUTE_NORMAL, _
                    shfi, Convert.ToUInt32(Marshal.SizeOf(shfi)), _
                    Convert.ToUInt32(Convert.ToInt32(Shell32.SHGFI_ICON) _
                    Or Convert.ToInt32(Shell32.SHGFI_TYPENAME) _
                    Or Convert.ToInt32(Shell32.SHGFI_SMALLICON) _
                    Or Convert.ToInt32(Shell32.SHGFI_USEFILEATTRIBUTES)))

        ' Store the small icon
        smallIcon = TakeIcon(shfi.hIcon)
        fileType = shfi.szTypeName

    End Sub

    Public Sub New()

    End Sub

End Class
