Imports System.Runtime.InteropServices

''' <summary>
''' The structure GetLastInputInfo fills: cbSize must hold the structure's size before the call,
''' dwTime receives the tick count of the last input.
''' </summary>
<StructLayout(LayoutKind.Sequential)> _
Public Structure LASTINPUTINFO
    Public cbSize As UInt32
    Public dwTime As UInt32
End Structure
