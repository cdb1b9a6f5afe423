''' <summary>
''' Abstract serializable base class with no members beyond a parameterless constructor.
''' </summary>
<Serializable()> _
Public MustInherit Class EntityBase
    Public Sub New()
        MyBase.New()
    End Sub

End Class
