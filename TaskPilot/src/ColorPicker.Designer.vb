Imports DevExpress.XtraEditors

Partial Class ColorPicker
	Inherits XtraUserControl

	'UserControl overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	Friend WithEvents colorDialog1 As System.Windows.Forms.ColorDialog

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.colorDialog1 = New System.Windows.Forms.ColorDialog
		'
		'ColorPicker
		'
		Me.Name = "ColorPicker"
		Me.Size = New System.Drawing.Size(292, 284)

	End Sub

End Class
