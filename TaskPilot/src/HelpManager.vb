Imports System.IO

''' <summary>
''' Where the help file is. The help menus, the help buttons of the dialogs and the F1 help
''' providers all open their topics (Folders.htm, Tasks.htm, ImportanceWizard.htm ...) in this one
''' compiled help file, which is installed beside the program.
''' </summary>
Public Class HelpManager

#Region " Constants "
    Private Const HELP_FILE As String = "TaskPilot.chm"
#End Region

#Region " Properties "
    ''' <summary>
    ''' The full path of the help file in the program's folder. It is built on each call, so it
    ''' follows the folder the program runs from.
    ''' </summary>
    Public Shared ReadOnly Property HelpPath() As String
        Get
            Return Path.Combine([Global].appInfo.CurrentDirectory, HELP_FILE)
        End Get
    End Property
#End Region

End Class
