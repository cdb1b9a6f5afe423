Imports System

Public Class User32
    ''' <summary>
    ''' Frees a native icon handle; Icon.FromHandle never takes ownership of one.
    ''' </summary>
    Declare Function DestroyIcon Lib "User32.dll" (ByVal hIcon As IntPtr) As Integer

    ''' <summary>
    ''' Set once DestroyIcon has been found missing (under Mono there is no user32).
    ''' </summary>
    Private Shared _NoDestroyIcon As Boolean

    ''' <summary>
    ''' Frees hIcon with DestroyIcon where the window library has it; elsewhere the handle is left.
    ''' </summary>
    Public Shared Sub FreeIcon(ByVal hIcon As IntPtr)
        If _NoDestroyIcon Then Exit Sub
        Try
            DestroyIcon(hIcon)
        Catch ex As DllNotFoundException
            _NoDestroyIcon = True
        Catch ex As EntryPointNotFoundException
            _NoDestroyIcon = True
        End Try
    End Sub
End Class
