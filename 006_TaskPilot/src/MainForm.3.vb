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

End Class
