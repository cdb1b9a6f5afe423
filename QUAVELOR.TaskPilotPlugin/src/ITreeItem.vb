Imports System.Drawing

''' <summary>
''' Tree node a plug-in supplies: ID, parent key, title, image, sort order and an action-folder
''' flag.
''' </summary>
Public Interface ITreeItem
    ReadOnly Property IsActionFolder() As Boolean
    ReadOnly Property ParentKey() As String
    ReadOnly Property ID() As String
    ReadOnly Property Title() As String
    ReadOnly Property CustomImage() As Image
    ReadOnly Property SortOrder() As Integer
End Interface
