' Lets the user choose an initial database kind from a radio group and exposes the choice after
' the form closes. OK reads the selected item's value into DatabaseType and derives DBType from
' it, while Cancel only closes, leaving both values as they were.
Imports QUAVELOR.TaskPilotPlugin
Imports DevExpress.XtraEditors

Public Class StartupDatabase

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call
	End Sub

#Region " Events "
	Public Event InitialDatabaseType(ByVal dbType As eInitialDatabaseType, ByVal parentForm As Form)
#End Region

#Region " Help "
	Private _DatabaseType As eInitialDatabaseType
	Private _DBType As eDatabaseType
#End Region

#Region " Properties "
	Public ReadOnly Property DBType() As eDatabaseType
		Get
			Return _DBType
		End Get
	End Property
#End Region

#Region " Events Handlers "
	Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
		_DatabaseType = radioGroup1.Properties.Items(radioGroup1.SelectedIndex).Value
		' DBType is the chosen value shifted up by one, so an item whose value is 2 gives a DBType
		' of 3.
		_DBType = _DatabaseType + 1
		Me.Close()
	End Sub
#End Region

#Region " Methods "
	Public Property DatabaseType() As eInitialDatabaseType
		Get
			Return _DatabaseType
		End Get
		Set(ByVal Value As eInitialDatabaseType)
			_DatabaseType = Value
		End Set
	End Property

	Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
           Me.Close()
	End Sub
#End Region

End Class
