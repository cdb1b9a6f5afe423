Imports System.IO

''' <summary>
''' Outlook access for the host and plug-ins: finding items by entry ID, reading the current
''' selection, opening items, saving them to files and rebuilding one from a stream.
''' </summary>
Public Interface IOutlookManager

    Sub ReleaseOutlook()
    ReadOnly Property HasOutlook() As Boolean
    Function GetOutlookItem(ByVal entryID As String) As Object
    Function SaveOutlookItemsToFile(ByVal baseItem As Object, ByVal outlookItems As ArrayList, ByVal outlookType As Microsoft.Office.Interop.Outlook.OlItemType, ByVal parentForm As System.Windows.Forms.Form) As Boolean

    ''' <summary>
    ''' The ByRef argument hands back the kind of the selected items alongside the list.
    ''' </summary>
    Function GetSelectedOutlookItems(ByRef OutlookItemTypeValue As OutlookItemType) As ArrayList

    Function GetSafeOutlookItem(ByVal originalOutlookItem As Object, ByVal OutlookItemTypeValue As OutlookItemType) As Object

    Sub OpenItem(ByVal entryID As String)
    Function GetSubjectLine(ByVal entryID As String) As String

    Function GetItemFromStream(ByVal stream As MemoryStream, ByRef returnOutlookType As OutlookItemType) As Object
End Interface
