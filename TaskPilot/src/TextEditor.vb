''' <summary>
''' The rich-text editor of a task's Notes and Description (the tabs of TaskEditor and of the task
''' list's details). It keeps the text as RTF for Task.RTFNotes / RTFDescription. HasChanged tells
''' the owner whether the user has edited since the text was loaded, so unchanged text need not
''' be written back.
''' </summary>
Public Class TextEditor

#Region " Members "
    Private _HasChanged As Boolean
    Private _IsLoaded As Boolean
    ''' <summary>
    ''' True while LoadText fills the control, so loading is not taken for an edit.
    ''' </summary>
    Private _Loading As Boolean
#End Region

#Region " Constructors "
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub
#End Region

#Region " Properties "
    ''' <summary>
    ''' True once the user has edited the text since it was last loaded.
    ''' </summary>
    Public Property HasChanged() As Boolean
        Get
            Return _HasChanged
        End Get
        Set(ByVal Value As Boolean)
            _HasChanged = Value
        End Set
    End Property

    ''' <summary>
    ''' True once a text has been loaded. Lets an owner load a tab's text
    ''' only when the tab is first shown.
    ''' </summary>
    Public Property IsLoaded() As Boolean
        Get
            Return _IsLoaded
        End Get
        Set(ByVal Value As Boolean)
            _IsLoaded = Value
        End Set
    End Property

    ''' <summary>
    ''' The text with its formatting, as RTF.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property RTF() As String
        Get
            Return textControl1.Rtf
        End Get
        Set(ByVal Value As String)
            LoadText(Value, Nothing)
        End Set
    End Property

#End Region

#Region " Methods "
    ''' <summary>
    ''' Shows a task's text: its RTF when it has one, else its plain text (tasks written before
    ''' they kept RTF, or imported ones). Marks the editor loaded and unchanged.
    ''' </summary>
    Public Sub LoadText(ByVal rtfText As String, ByVal plainText As String)
        _Loading = True
        Try
            If rtfText IsNot Nothing AndAlso rtfText.TrimStart().StartsWith("{\rtf") Then
                Try
                    textControl1.Rtf = rtfText
                Catch ex As ArgumentException
                    ' Damaged RTF: show what text there is rather than nothing.
                    textControl1.Text = If(plainText, String.Empty)
                End Try
            ElseIf rtfText IsNot Nothing AndAlso plainText Is Nothing Then
                textControl1.Text = rtfText
            Else
                textControl1.Text = If(plainText, String.Empty)
            End If
            textControl1.SelectionStart = 0
            _IsLoaded = True
            _HasChanged = False
        Finally
            _Loading = False
        End Try
    End Sub

#End Region

#Region " Event Handlers "
    ''' <summary>
    ''' An edit marks the editor changed and is passed on as this control's TextChanged, which the
    ''' owners handle to save the text; loading raises neither.
    ''' </summary>
    Private Sub textControl1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles textControl1.TextChanged
        If _Loading Then Exit Sub
        _HasChanged = True
        Me.OnTextChanged(EventArgs.Empty)
    End Sub

#End Region

End Class
