''' <summary>
''' The message that GlobalVariables.SystemMessageDelegate hands on; nothing reads a member of it yet.
''' </summary>
Public Class SystemMessage
End Class
