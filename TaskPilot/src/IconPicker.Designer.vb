Imports DevExpress.XtraEditors

Partial Class IconPicker
    Inherits XtraUserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' The look-and-feel event is shared, so it would keep a disposed picker alive.
            If System.AppDomain.CurrentDomain.FriendlyName.ToUpper <> "DEFAULTDOMAIN" Then
                RemoveHandler OptionsManager.LookAndFeelChanged, AddressOf LookAndFeelChangedHandler
            End If
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'IconPicker
        '
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Name = "IconPicker"
        Me.Size = New System.Drawing.Size(372, 328)
        Me.ResumeLayout(False)

    End Sub

End Class
