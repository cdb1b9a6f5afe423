''' <summary>
''' Event data for OutlookList.SelectionChanged, carrying the folder that was just selected.
''' </summary>
Public Class OutlookListFolderArgs
    Inherits System.EventArgs

    Private _TaskPilotOutlookFolder As OutlookFolder
    Property OutlookFolder() As OutlookFolder
        Get
            Return _TaskPilotOutlookFolder
        End Get
        Set(ByVal Value As OutlookFolder)
            _TaskPilotOutlookFolder = Value
        End Set
    End Property


End Class
