''' <summary>
''' Defines a task owner as a Category, adding no members or behavior.
''' </summary>
Public Class TaskOwner
    Inherits Category
End Class
