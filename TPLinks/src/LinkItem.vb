Imports System
Imports QUAVELOR.TaskPilotPlugin

''' <summary>
''' LinkItem holds one link's data for the ILink interface: its name, description, parent UID,
''' external id and an integer link type. Its UID is a new GUID string from construction, and the
''' UID setter may replace it. LinkDescription turns the stored type number into a short label for
''' display.
''' </summary>
Public Class LinkItem
    Implements ILink
    ''' <summary>
    ''' The LinkType setter stores any Integer without a check. Only LinkDescription reads it
    ''' through eLinkType.
    ''' </summary>
    Private m_eLiLinkType As Integer
    ''' <summary>
    ''' Name, Description, ParentUID and ExternalID start as Nothing until they are set.
    ''' </summary>
    Private _ExternalID As String
    Private _Description As String
    Private _ParentUID As String
    ''' <summary>
    ''' Each new item gets its own GUID, so items whose UID is never set do not share one.
    ''' </summary>
    Private m_strUID As String = System.Guid.NewGuid.ToString
    Private m_strName As String

    Public ReadOnly Property LinkDescription() As String
        Get
            ' The cast lets any number through, so a value with no Case below, including one
            ' outside eLinkType, gives "Unknown".
            Select Case CType(m_eLiLinkType, eLinkType)
                Case eLinkType.OutlookMessage
                    Return "Outlook Msg"
                Case eLinkType.OutlookTask
                    Return "Outlook Task"
                Case eLinkType.OutlookAppointment
                    Return "Outlook Appt"
                Case eLinkType.OutlookJournal
                    Return "Outlook Journal"
                Case eLinkType.OutlookContact
                    Return "Outlook Contact"
                Case eLinkType.Attachment
                    Return "Attachment"
                Case eLinkType.Document
                    Return "Document"
                Case eLinkType.File
                    Return "File"
                Case eLinkType.Folder
                    Return "Folder"
                Case eLinkType.Internet
                    Return "Internet"
                Case eLinkType.None
                    Return "None"
                Case eLinkType.Task
                    Return "Task"
                Case Else
                    Return "Unknown"
            End Select
        End Get
    End Property

    Public Property Name() As String Implements QUAVELOR.TaskPilotPlugin.ILink.Name
        Get
            Return m_strName
        End Get
        Set(ByVal Value As String)
            m_strName = Value
        End Set
    End Property

    Public Property UID() As String Implements QUAVELOR.TaskPilotPlugin.ILink.UID
        Get
            Return m_strUID
        End Get
        Set(ByVal Value As String)
            m_strUID = Value
        End Set
    End Property
    Public Property ParentUID() As String Implements QUAVELOR.TaskPilotPlugin.ILink.ParentUID
        Get
            Return _ParentUID
        End Get
        Set(ByVal value As String)
            _ParentUID = value
        End Set
    End Property
    Public Property LinkType() As Integer Implements QUAVELOR.TaskPilotPlugin.ILink.LinkType
        Get
            Return m_eLiLinkType
        End Get
        Set(ByVal Value As Integer)
            ' An out-of-range value is kept as it is here. It only shows up later as "Unknown" in
            ' LinkDescription.
            m_eLiLinkType = Value
        End Set
    End Property

    Public Property Description() As String Implements QUAVELOR.TaskPilotPlugin.ILink.Description
        Get
            Return _Description
        End Get
        Set(ByVal value As String)
            _Description = value
        End Set
    End Property

    Public Property ExternalID() As String Implements QUAVELOR.TaskPilotPlugin.ILink.ExternalID
        Get
            Return _ExternalID
        End Get
        Set(ByVal value As String)
            _ExternalID = value
        End Set
    End Property

End Class
