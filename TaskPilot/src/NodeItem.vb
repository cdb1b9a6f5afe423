' Tree node with its own string identifier, a caller-set parent identifier, and a recursive
' collapse over its subtree. Every constructor sets image index 0.
Imports System.Windows.Forms
Imports System

Public Class NodeItem
    Inherits TreeNode
    Private _ParentUID As String
    ''' <summary>
    ''' Each instance gets a fresh GUID string unless the key constructor or the UID setter replaces
    ''' it.
    ''' </summary>
    Private _UID As String = Guid.NewGuid.ToString

    Public Sub New()
        MyBase.New()
        ImageIndex = 0
    End Sub
    Public Sub New(ByVal text As String)
        MyBase.New(text)
        ImageIndex = 0
    End Sub
    Public Sub New(ByVal text As String, ByVal key As String)
        MyBase.New(text)
        ImageIndex = 0
        Me.UID = key
    End Sub

    Public Property UID() As String
        Get
            Return _UID
        End Get
        Set(ByVal Value As String)
            _UID = Value
        End Set
    End Property

    Public Property ParentUID() As String
        Get
            Return _ParentUID
        End Get
        Set(ByVal Value As String)
            _ParentUID = Value
        End Set
    End Property
    Public Sub CollapseAll()
        MyBase.Collapse()
        Dim itm As NodeItem

        ' Every child must be a NodeItem, because each is cast on iteration.
        For Each itm In Nodes
            itm.CollapseAll()
        Next
    End Sub


End Class
