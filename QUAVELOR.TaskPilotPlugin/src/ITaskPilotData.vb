Imports System

''' <summary>
''' Storage contract: save, delete and query items by Type, optionally narrowed by one FilterItem or
''' a FilterItemCollection, plus opening and closing a database file.
''' </summary>
Public Interface ITaskPilotData
    Sub Save(ByVal item As Object)
    Sub Delete(ByVal item As Object)
    ''' <summary>
    ''' Each GetItems overload returns a plain Object array, so callers cast its entries to the
    ''' requested type.
    ''' </summary>
    Function GetItems(ByVal itemType As Type) As Object()
    Function GetItems(ByVal itemType As Type, ByVal filters As FilterItemCollection) As Object()
    Function GetItems(ByVal itemType As Type, ByVal filter As FilterItem) As Object()

    Sub Save(ByVal item As Object, ByVal commit As Boolean)
    Sub CommitUpdates()
    Sub SaveSettings(ByVal item As Object)
    ''' <summary>
    ''' Opens the database file and returns its path.
    ''' </summary>
    Function Open(ByVal filePath As String) As String
    Sub Close()
    Property FileName() As String
    Property Closed() As Boolean
    Function GetDates(ByVal dateType As eSpecialFolderType) As System.Collections.ArrayList
    Function DeleteLinksByParentUID(ByVal taskUID As String) As System.Collections.ArrayList
End Interface
