' Keeps a DevExpress form's skin in step with the look and feel held by OptionsManager. The
' constructor subscribes to OptionsManager's change event and applies the current style. Each
' later change reaches the private handler, which restyles the form and re-raises
' LookAndFeelChanged to this form's listeners. Disposal unsubscribes. ShowMessageDialog shows a
' Notifier modally over the form and returns its result.
Imports System.Windows.Forms
Imports DevExpress.XtraEditors

Public Class BaseForm
    Inherits DevExpress.XtraEditors.XtraForm


    Public Event LookAndFeelChanged(ByVal lookAndFeel As QUAVELOR.TaskPilotPlugin.TaskLookAndFeel)
    Public Sub New()
        MyBase.New()

        ' Check for updates to the look and feel from the options
        AddHandler OptionsManager.LookAndFeelChanged, AddressOf LookAndFeelChangedHandler
        ' Without this, the OptionsManager event would keep this form reachable and keep calling
        ' the handler after the form is disposed.
        AddHandler Me.Disposed, AddressOf BaseFormDisposedHandler

        ' Get the current look and feel from the options
        Options.Load()
        Dim laf As QUAVELOR.TaskPilotPlugin.TaskLookAndFeel = OptionsManager.CurrentLookAndFeel
        Me.LookAndFeel.SetStyle(laf.LookandFeel, laf.UseWindowsXPTheme, laf.UseDefaultLookAndFeel, laf.SkinName)
    End Sub

    ''' <summary>
    ''' CheckBoxChecked is ByRef: its value seeds the notifier's check button and is then
    ''' overwritten with the state the user left, so callers read the final state from the variable
    ''' they passed. A Nothing caption leaves the Notifier's own title.
    ''' </summary>
    Public Overloads Function ShowMessageDialog(ByVal message As String, ByVal caption As String, _
        ByVal displayIcon As MessageBoxIcon, ByVal buttonStyle As MessageBoxButtons, _
        Optional ByVal ShowAtTopRightCorner As Boolean = False, _
        Optional ByVal AutomaticallyHide As Boolean = False, _
        Optional ByVal CheckBoxVisible As Boolean = False, _
        Optional ByVal CheckBoxMessage As String = Nothing, _
        Optional ByRef CheckBoxChecked As Boolean = False) As DialogResult

        Dim appNotify As New Notifier()
        appNotify.MessageText = message
        appNotify.TopMost = True
        appNotify.ImageType = displayIcon
        appNotify.Buttons = buttonStyle
        If caption IsNot Nothing Then appNotify.Title = caption
        appNotify.AutoHide = AutomaticallyHide
        appNotify.ShowAtTopRightCorner = ShowAtTopRightCorner
        appNotify.ShowButton = True
        appNotify.CheckButtonVisible = CheckBoxVisible
        appNotify.CheckButtonMessage = CheckBoxMessage
        appNotify.IsButtonChecked = CheckBoxChecked

        Dim res As DialogResult = appNotify.ShowDialog(Me)
        ' Read after the modal ShowDialog returns and before Close and Dispose release the
        ' notifier.
        CheckBoxChecked = appNotify.IsButtonChecked

        appNotify.Close()
        appNotify.Dispose()

        Return res

    End Function
    Private Sub LookAndFeelChangedHandler(ByVal newLookAndFeel As QUAVELOR.TaskPilotPlugin.TaskLookAndFeel)

        ' Exceptions from restyling or from LookAndFeelChanged listeners are swallowed, so they
        ' never reach the code that raised OptionsManager's event.
        Try
            If Not LookAndFeel Is Nothing Then
                LookAndFeel.SetStyle(newLookAndFeel.LookandFeel, newLookAndFeel.UseWindowsXPTheme, newLookAndFeel.UseDefaultLookAndFeel, newLookAndFeel.SkinName)
                RaiseEvent LookAndFeelChanged(newLookAndFeel)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub BaseFormDisposedHandler(ByVal sender As Object, ByVal e As EventArgs)
        RemoveHandler OptionsManager.LookAndFeelChanged, AddressOf LookAndFeelChangedHandler
    End Sub

    ''' <summary>
    ''' Goes through the same handler, so it also raises LookAndFeelChanged.
    ''' </summary>
    Protected Sub RefreshLookAndFeel()
        LookAndFeelChangedHandler(OptionsManager.CurrentLookAndFeel())
    End Sub

End Class
