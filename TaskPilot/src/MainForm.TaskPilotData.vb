#Region " Imports "

Imports System.Threading
Imports TaskPilot.ThreadAnimator
Imports TPHelper.Outlook
Imports outlook = Microsoft.Office.Interop.Outlook
Imports corTaskPilotPlugin = QUAVELOR.TaskPilotPlugin
Imports TPAction = TaskPilot.PluginActions
Imports TPReturnContext = TaskPilot.ReturnContexts

#End Region

Partial Public Class MainForm
	Inherits BaseForm
	Implements corTaskPilotPlugin.IMainApplication

#Region " IMainApplication and ITaskPilotData members "

    ''' <summary>
    ''' The controller of this window's bars and docks. Plug-ins set it on their own bar managers
    ''' so their bars look like the host's.
    ''' </summary>
    Public ReadOnly Property BarAndToolbarController() As Object Implements corTaskPilotPlugin.IMainApplication.BarAndToolbarController
        Get
            Return barAndDockingController1
        End Get
    End Property

    ' The data members below are the open database's: they forward to DB4.Instance, which keeps
    ' the file, as Delete and Save do.

    Public Function GetItems(ByVal itemType As Type) As Object() Implements corTaskPilotPlugin.ITaskPilotData.GetItems
        Return DB4.Instance.GetItems(itemType)
    End Function

    Public Function GetItems(ByVal itemType As Type, ByVal filters As corTaskPilotPlugin.FilterItemCollection) As Object() Implements corTaskPilotPlugin.ITaskPilotData.GetItems
        Return DB4.Instance.GetItems(itemType, filters)
    End Function

    Public Function GetItems(ByVal itemType As Type, ByVal filter As corTaskPilotPlugin.FilterItem) As Object() Implements corTaskPilotPlugin.ITaskPilotData.GetItems
        Return DB4.Instance.GetItems(itemType, filter)
    End Function

    Public Sub Save(ByVal item As Object, ByVal commit As Boolean) Implements corTaskPilotPlugin.ITaskPilotData.Save
        DB4.Instance.Save(item, commit)
    End Sub

    Public Sub CommitUpdates() Implements corTaskPilotPlugin.ITaskPilotData.CommitUpdates
        DB4.Instance.CommitUpdates()
    End Sub

    Public Sub SaveSettings(ByVal item As Object) Implements corTaskPilotPlugin.ITaskPilotData.SaveSettings
        DB4.Instance.SaveSettings(item)
    End Sub

    Public Function Open(ByVal filePath As String) As String Implements corTaskPilotPlugin.ITaskPilotData.Open
        Return DB4.Instance.Open(filePath)
    End Function

    ''' <summary>
    ''' Named apart from Form.Close, which this member must not hide: Me.Close closes the window,
    ''' this closes the database file.
    ''' </summary>
    Private Sub DataClose() Implements corTaskPilotPlugin.ITaskPilotData.Close
        DB4.Instance.Close()
    End Sub

    Public Property FileName() As String Implements corTaskPilotPlugin.ITaskPilotData.FileName
        Get
            Return DB4.Instance.FileName
        End Get
        Set(ByVal Value As String)
            DB4.Instance.FileName = Value
        End Set
    End Property

    ''' <summary>
    ''' Named apart from the form's Closed event, which a property of that name would hide.
    ''' </summary>
    Private Property DataClosed() As Boolean Implements corTaskPilotPlugin.ITaskPilotData.Closed
        Get
            Return DB4.Instance.Closed
        End Get
        Set(ByVal Value As Boolean)
            DB4.Instance.Closed = Value
        End Set
    End Property

    Public Function GetDates(ByVal dateType As corTaskPilotPlugin.eSpecialFolderType) As ArrayList Implements corTaskPilotPlugin.ITaskPilotData.GetDates
        Return DB4.Instance.GetDates(dateType)
    End Function

    Public Function DeleteLinksByParentUID(ByVal taskUID As String) As ArrayList Implements corTaskPilotPlugin.ITaskPilotData.DeleteLinksByParentUID
        Return DB4.Instance.DeleteLinksByParentUID(taskUID)
    End Function

#End Region

End Class
