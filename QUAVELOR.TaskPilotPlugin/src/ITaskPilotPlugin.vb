Imports System.Drawing

''' <summary>
''' Contract that each plug-in tab implements. The host hands it the application, plug-in folder,
''' data store, look and feel and Outlook manager through LoadPlugin, and calls the database, focus,
''' folder and look-and-feel notifications. The plug-in raises events as its items change and
''' exposes its tab's name, control, image and tree items.
''' </summary>
Public Interface ITaskPilotPlugin
    Event ItemUpdated(ByVal item As Object)
    ''' <summary>
    ''' Passes the plug-in itself, so one handler can serve several plug-ins.
    ''' </summary>
    Event ItemCountChanged(ByVal sender As ITaskPilotPlugin, ByVal count As Integer)
    Event ItemDeleted(ByVal item As Object)
    Event ItemAdded(ByVal item As Object)

    Sub LoadPlugin(ByVal mainApplication As IMainApplication, ByVal pluginFolderPath As String, ByVal data As ITaskPilotData, ByVal lookAndFeel As TaskLookAndFeel, ByVal OutlookManager As IOutlookManager)

    ReadOnly Property TabName() As String
    ReadOnly Property TabControl() As System.Windows.Forms.Control
    ReadOnly Property TabImage() As Image
    ReadOnly Property [Namespace]() As String
    ReadOnly Property SystemTreeItems() As ITreeItem()
    ReadOnly Property PluginKey() As Guid
    ReadOnly Property ItemCount() As Integer

    Sub DatabaseOpened()
    Sub DatabaseClosed()
    Sub TabHasFocus(ByVal folder As IProjectFolder)
    Sub TabLostFocus()
    Sub FolderChanged(ByVal folder As IProjectFolder)
    Sub ParentItemDeleting(ByVal key As String)

    ''' <summary>
    ''' Hands the host's bar controller and tool tips to the plug-in, so its bars look like the host's.
    ''' </summary>
    Sub BarManagerController(ByVal bar As DevExpress.XtraBars.BarAndDockingController, ByVal toolTip As DevExpress.Utils.ToolTipController)
    Sub LookAndFeelChangedHandler(ByVal lookAndFeel As TaskLookAndFeel)
End Interface
