' Holds one entry for the host's tree as an immutable value that implements the plugin interface
' ITreeItem. The constructor stores every value once, and each read-only property hands it back
' unchanged. The constructor takes the action-folder flag second, before the parent key, so
' callers must pass arguments in that order even though the properties are declared differently.
Imports System
Imports System.Drawing

Public Class TreeItem
  Implements QUAVELOR.TaskPilotPlugin.ITreeItem

  Private _ID As String
  Private _ParentKey As String
  Private _Title As String
  Private _IsActionFolder As Boolean
  Private _Image As Image
  Private _SortOrder As Integer

  ''' <summary>
  ''' Nothing is checked: Nothing is accepted for the strings and the image, and the properties
  ''' return it as given.
  ''' </summary>
  Sub New(ByVal id As String, ByVal IsActionFolder As Boolean, _
  ByVal parentkey As String, ByVal title As String, ByVal customImage As Image, ByVal sortOrder As Integer)
    _ID = id
    _ParentKey = parentkey
    _IsActionFolder = IsActionFolder
    _Title = title
    _Image = customImage
    _SortOrder = sortOrder
  End Sub

  ReadOnly Property ID() As String Implements QUAVELOR.TaskPilotPlugin.ITreeItem.ID
    Get
      Return _ID
    End Get
  End Property

  ReadOnly Property IsActionFolder() As Boolean Implements QUAVELOR.TaskPilotPlugin.ITreeItem.IsActionFolder
    Get
      Return _IsActionFolder
    End Get
  End Property

  ReadOnly Property ParentKey() As String Implements QUAVELOR.TaskPilotPlugin.ITreeItem.ParentKey
    Get
      Return _ParentKey
    End Get
  End Property

  ReadOnly Property Title() As String Implements QUAVELOR.TaskPilotPlugin.ITreeItem.Title
    Get
      Return _Title
    End Get
  End Property

  ReadOnly Property CustomImage() As Image Implements QUAVELOR.TaskPilotPlugin.ITreeItem.CustomImage
    Get
      Return _Image
    End Get
  End Property

  ReadOnly Property SortOrder() As Integer Implements QUAVELOR.TaskPilotPlugin.ITreeItem.SortOrder
    Get
      Return _SortOrder
    End Get
  End Property

End Class
