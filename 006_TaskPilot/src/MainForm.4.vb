Imports System.Data.OleDb
Imports System.Threading
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraEditors
Imports DevExpress.Data.Filtering
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraBars
Imports TaskPilot.BaseForm
Imports System.Web.Mail
Imports SkySoftware.ShellObjects
Imports System.Timers

Imports QUAVELOR.TaskPilotPlugin.IMainApplication
Imports QUAVELOR.TaskPilotPlugin
Imports QUAVELOR.TaskPilotPlugin.ITaskExplorer
Imports QUAVELOR.TaskPilotPlugin.ISystemPlugin


Partial Public Class MainForm
    Inherits BaseForm

End Class 'MainForm
