#Region "ImPorts"
Imports System
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Drawing
Imports Microsoft.Win32
Imports system.IntPtr
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.XtraScheduler
Imports DevExpress.Utils
Imports TaskPilot.Sounds
Imports System.Web
Imports System.Runtime.Serialization.Formatters.Binary
Imports DevExpress.XtraNavBar
Imports DevExpress.XtraTreeList
Imports TaskPilot.PrintingSystem
Imports DevExpress.Data
Imports ActiproSoftware.Wizard
Imports System.Data.SqlClient
Imports System.Web.Services.Protocols
Imports TaskPilot.TaskAssignment.SendCompleted
Imports TaskPilot.TaskAssignment.SendInit
Imports TaskPilot.ProjectAssignment.SendCompleted
Imports TaskPilot.ProjectAssignment.SendInit
Imports TaskPilot.ProjectAssignment
Imports TaskPilot.TaskAssignment
Imports TaskPilot.TaskStatusHandler
Imports Microsoft.Office.Interop
Imports DevExpress.XtraBars.Docking
Imports SkySoftware.ShellObjects
Imports QUAVELOR.TaskPilotPlugin
Imports TaskPilot.MailIntegration
#End Region

Partial Public Class MainForm
    Inherits BaseForm

#Region "Component Designer generated code"

#End Region

End Class
