Imports System
Imports QUAVELOR.TaskPilotPlugin
Imports System.Drawing

''' <summary>
''' Immutable holder for ITreeItem: every property is read-only, and each backing field is set only
''' in the constructor.
''' </summary>
Public Class TreeItem
    Implements ITreeItem
    Private _ID As String
    Private _ParentKey As String
    Private _Title As String
    Private _IsActionFolder As Boolean
    Private _Image As Image
    Private _SortOrder As Integer

    ''' <summary>
    ''' Arguments are stored exactly as passed, with no checks, so Nothing values are kept. The
    ''' second parameter is the action-folder flag, not the parent key, so positional calls must
    ''' follow this order.
    ''' </summary>
    Public Sub New(ByVal id As String, ByVal IsActionFolder As Boolean, ByVal parentkey As String, _
                   ByVal title As String, ByVal customImage As Image, _
                   ByVal sortOrder As Integer)
        _ID = id
        _ParentKey = parentkey
        _IsActionFolder = IsActionFolder
        _Title = title
        ' Only the Image reference is stored, so CustomImage returns the caller's own object.
        _Image = customImage
        _SortOrder = sortOrder
    End Sub

#Region "ITreeItem Interface"
    ''' <summary>
    ''' Each property returns the value captured at construction.
    ''' </summary>
    Public ReadOnly Property ID() As String Implements QUAVELOR.TaskPilotPlugin.ITreeItem.ID
        Get
            Return _ID
        End Get
    End Property

    Public ReadOnly Property IsActionFolder() As Boolean Implements QUAVELOR.TaskPilotPlugin.ITreeItem.IsActionFolder
        Get
            Return _IsActionFolder
        End Get
    End Property

    Public ReadOnly Property ParentKey() As String Implements QUAVELOR.TaskPilotPlugin.ITreeItem.ParentKey
        Get
            Return _ParentKey
        End Get
    End Property

    Public ReadOnly Property Title() As String Implements QUAVELOR.TaskPilotPlugin.ITreeItem.Title
        Get
            Return _Title
        End Get
    End Property

    Public ReadOnly Property CustomImage() As Image Implements QUAVELOR.TaskPilotPlugin.ITreeItem.CustomImage
        Get
            Return _Image
        End Get
    End Property

    Public ReadOnly Property SortOrder() As Integer Implements QUAVELOR.TaskPilotPlugin.ITreeItem.SortOrder
        Get
            Return _SortOrder
        End Get
    End Property
#End Region
End Class
