''' <summary>
''' Exposes, read-only, the Type of the object a container holds.
''' </summary>
Public Interface IExternalObjectContainer
    ReadOnly Property ObjectType() As Type
End Interface
