''' <summary>
''' Holds one category list's key and sort order; the sort type is exposed as eCategoryListSortType
''' but kept in an Integer field.
''' </summary>
Public Class CategoryListDef

#Region "Member Variables"
Private _Key As String
Private _SortType As Integer
#End Region

#Region "Properties"
Public Property SortType() As eCategoryListSortType
Get
    Return _SortType
End Get
Set(Value As eCategoryListSortType)
    _SortType = Value
End Set
End Property

Public Property Key() As String
Get
    Return _Key
End Get
Set(Value As String)
    _Key = Value
End Set
End Property

#End Region


End Class
