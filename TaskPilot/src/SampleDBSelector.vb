''' <summary>
''' File > Open Sample Database: lists the sample databases of the program's Samples folder by
''' name, shows the description of the one selected (each sample's own database description) and
''' returns the one the user opens.
''' </summary>
Public Class SampleDBSelector

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

#Region " Members "
    Private _Samples As New SampleCollection
    Private _SelectedSample As Sample
#End Region

#Region " Properties "
    ''' <summary>
    ''' The sample opened with OK; Nothing after Cancel.
    ''' </summary>
    Public ReadOnly Property SelectedSample() As Sample
        Get
            Return _SelectedSample
        End Get
    End Property
#End Region

#Region " Methods "
    ''' <summary>
    ''' Lists the samples in the order given and selects the first.
    ''' </summary>
    Public Sub LoadSamples(ByVal samples As SampleCollection)
        _Samples = samples
        listSamples.Items.Clear()
        For Each s As Sample In samples
            listSamples.Items.Add(s.Name)
        Next
        If listSamples.Items.Count > 0 Then
            listSamples.SelectedIndex = 0
        Else
            txtDescription.Text = "There are no sample databases in the Samples folder."
        End If
        cmdOK.Enabled = listSamples.Items.Count > 0
    End Sub
#End Region

#Region " Event Handlers "
    Private Sub listSamples_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles listSamples.SelectedIndexChanged
        If listSamples.SelectedIndex < 0 Then
            txtDescription.Text = Nothing
        Else
            txtDescription.Text = _Samples(listSamples.SelectedIndex).Description
        End If
    End Sub

    Private Sub listSamples_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles listSamples.DoubleClick
        If listSamples.SelectedIndex >= 0 Then cmdOK.PerformClick()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        If listSamples.SelectedIndex < 0 Then Exit Sub
        _SelectedSample = _Samples(listSamples.SelectedIndex)
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub borderControl1_CloseButtonClicked() Handles borderControl1.CloseButtonClicked
        Me.cmdCancel.PerformClick()
    End Sub
#End Region

End Class
