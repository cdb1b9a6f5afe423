Imports System.Collections
Imports SkySoftware.Data.Filters
Imports ActiproSoftware.WinUICore

''' <summary>
''' Keeps one shared instance, created on first call to Instance, and passes changes made in the
''' search dialog to listeners. The events are Shared, so listeners subscribe on the class and never
''' need a reference to the instance.
''' </summary>
Public Class SearchManager

#Region " Members "
    Private shared _SearchManager As SearchManager

#End Region

#Region " Events "
    Public Shared Event UpdateFolder(ByVal folder As SearchFolder)
    Public Shared Event AddFolder(ByVal folder As SearchFolder)
#End Region

#Region " Constructors "
    ''' <summary>
    ''' Private so that Instance is the only way to get an object, which keeps a single owner for
    ''' the dialog handlers.
    ''' </summary>
    Private Sub New()

    End Sub

    ''' <summary>
    ''' Creates the instance on the first call and returns that same object on every later call.
    ''' </summary>
    Public Shared Function Instance() As SearchManager
        If _SearchManager Is Nothing Then
            _SearchManager = New SearchManager()
        End If

        Return _SearchManager
    End Function

#End Region

#Region " Private Method "

    ''' <summary>
    ''' Sets the image before raising the event, so listeners already see the custom-search image
    ''' when they add the folder.
    ''' </summary>
    Private Sub FolderAdded(ByVal folder As SearchFolder)

        folder.DefaultImage = Images.CustomSearch
        RaiseEvent AddFolder(folder)
    End Sub
    Private Sub FolderUpdated(ByVal folder As SearchFolder)
        RaiseEvent UpdateFolder(folder)
    End Sub
#End Region

#Region " Public Method "
    ''' <summary>
    ''' Passes the folder to DB4 only; no event is raised, so listeners are not told about the
    ''' removal.
    ''' </summary>
    Public Sub Delete(ByVal folder As SearchFolder)
        'Delete the Search Froder
        DB4.Instance.Delete(folder)

    End Sub
    ''' <summary>
    ''' The handler is attached before loading and showing the dialog, so updates saved during the
    ''' modal session reach UpdateFolder. ShowDialog blocks until the dialog closes, and only then
    ''' is it disposed.
    ''' </summary>
    Public Sub EditSearch(ByVal folder As SearchFolder)
        Dim frm As New SearchDialog
        AddHandler frm.FolderUpdated, AddressOf Me.FolderUpdated
        frm.LoadSearchFolder(folder)
        frm.ShowDialog()
        frm.Dispose()
    End Sub
    ''' <summary>
    ''' Only FolderAdded is wired here, so new folders get the custom-search image and raise
    ''' AddFolder.
    ''' </summary>
    Public Sub Search()
        Dim frm As New SearchDialog
        AddHandler frm.FolderAdded, AddressOf Me.FolderAdded
        frm.ShowDialog()
        frm.Dispose()
    End Sub
#End Region

End Class

#Region " Search Comparer"
Public Class SearchNameIComparer
    Implements IComparer

    ''' <summary>
    ''' Nothing sorts before any folder; otherwise folders order by Name through String.CompareTo.
    ''' For example, Nothing against "Work" gives -1. Arguments that are not SearchFolder make CType
    ''' throw.
    ''' </summary>
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        Dim sx As SearchFolder = CType(x, SearchFolder)
        Dim sy As SearchFolder = CType(y, SearchFolder)

        ' Check for nothing, and organize accordingly
        If (sx Is Nothing) And (sy Is Nothing) Then
            Return 0
        ElseIf (sx Is Nothing) And Not (sy Is Nothing) Then
            Return (-1)
        ElseIf Not (sx Is Nothing) And (sy Is Nothing) Then
            Return (1)
        Else :    ' Perform comparison
            Return (sx.Name.CompareTo(sy.Name))
        End If
    End Function 'Compare

End Class 'SearchNameIComparer
#End Region

#Region " MRUItem Comparer "
Public Class MRUIComparer
    Implements IComparer

    ''' <summary>
    ''' Orders items by LastAccessDate ascending, oldest first, with Nothing before any item.
    ''' </summary>
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        Dim mru1 As MRUItem = CType(x, MRUItem)
        Dim mru2 As MRUItem = CType(y, MRUItem)

        ' Check for nothing, and organize accordingly
        If (mru1 Is Nothing) And (mru2 Is Nothing) Then
            Return 0
        ElseIf (mru1 Is Nothing) And Not (mru2 Is Nothing) Then
            Return (-1)
        ElseIf Not (mru1 Is Nothing) And (mru2 Is Nothing) Then
            Return (1)
        Else :    ' Perform comparison
            ' An earlier date gives a negative value, so an item accessed on the 1st sorts before
            ' one accessed on the 5th.
            Return (mru1.LastAccessDate.CompareTo(mru2.LastAccessDate))
        End If
    End Function 'Compare

End Class 'MRUIComparer

#End Region

#Region " SearchParam "
''' <summary>
''' Describes one search condition: which field, the value to compare, and the kind of comparison.
''' </summary>
Public Class SearchParam
    Public Property FieldName() As eSearchField
    Public Property Value() As Object
    Public Property Equilizer() As eSearchEquiv
End Class
#End Region
