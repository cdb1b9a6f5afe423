Imports System

Public Class User32
    ''' <summary>
    ''' Frees a native icon handle; Icon.FromHandle never takes ownership of one.
    ''' </summary>
    Declare Function DestroyIcon Lib "User32.dll" (ByVal hIcon As IntPtr) As Integer
End Class
