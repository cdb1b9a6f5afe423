'this class is for special folders
'that will not need to save to db
Public Class SpecialProject
    Inherits Project
    ''' <summary>
    ''' Every instance has saving turned off at construction.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me._AllowSaving = False
    End Sub
End Class
