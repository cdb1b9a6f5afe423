Imports System

Public Interface ITaskPilotData
    Sub Save(ByVal item As Object)
    Sub Delete(ByVal item As Object)
    ''' <summary>
    ''' Results come back as Object(), so callers must cast each element.
    ''' </summary>
    Function GetItems(ByVal itemType As Type) As Object()
    Function GetItems(ByVal itemType As Type, ByVal filters As FilterItemCollection) As Object()
    Function GetItems(ByVal itemType As Type, ByVal filter As FilterItem) As Object()
End Interface
