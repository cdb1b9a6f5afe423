' Edits one category in a single-line button editor with a picture beside it, bound to a Category
' by LoadCategory. The editor's buttons switch between a read-only display mode (edit and delete
' shown, up/down arrows optional) and an edit mode (only save and cancel shown). Saving, pressing
' Enter or picking an icon writes the pending title or image into the Category's NewTitle or
' TempImage, sets Changed, and raises Changed. Delete and move requests are only raised as events
' for the container to act on. The comparer classes order these controls by displayed title, by
' on-screen Top, or by Category Position or TempPosition.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports System.Windows.Forms
Imports System.ComponentModel

Public Class CatControl
    Inherits DevExpress.XtraEditors.XtraUserControl
    Private _Category As Category
    Private _IconButtonVisible As Boolean
    Private _Loading As Boolean = True
    ''' <summary>
    ''' Remembers whether the last display mode showed the arrows, so save, cancel and Enter can
    ''' restore them to match.
    ''' </summary>
    Private _ShowUpDownButtons As Boolean
    ''' <summary>
    ''' Indexes into txtCategory.Properties.Buttons; apart from BTN_ICON, the methods below use
    ''' these indexes as bare literals, so reordering the buttons means updating both.
    ''' </summary>
    Private Const BTN_ICON As Integer = 0
    Private Const BTN_UP As Integer = 1
    Private Const BTN_DOWN As Integer = 2
    Private Const BTN_EDIT As Integer = 3
    Private Const BTN_DELETE As Integer = 4
    Private Const BTN_SAVE As Integer = 5
    Private Const BTN_CANCEL As Integer = 6
    Public Event MoveUp(ByVal sender As CatControl)
    Public Event MoveDown(ByVal sender As CatControl)
    Public Event DeleteMe(ByVal sender As CatControl)
    ''' <summary>
    ''' Raised only after the Category's pending fields have already been updated.
    ''' </summary>
    Public Event Changed(ByVal sender As CatControl)

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub CatControl_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles Me.Layout
        ' Reapplied on every layout pass, so the height stays 32 whatever the container sets.
        Me.Height = 32
    End Sub

    <DefaultValue(GetType(Boolean), "True")> _
    Public Property IconButtonVisible() As Boolean
        Get
            Return _IconButtonVisible
        End Get
        Set(ByVal value As Boolean)
            ' Besides storing the value, the setter shows or hides the icon button straight away.
            _IconButtonVisible = value
            txtCategory.Properties.Buttons(BTN_ICON).Visible = value
        End Set
    End Property
    Public Sub SetFocus()
        Me.txtCategory.Focus()
    End Sub
    ''' <summary>
    ''' Display mode with reorder arrows: read-only, with the text reset to NewTitle so any unsaved
    ''' typing is discarded. LoadCategory must have run first, since _Category is dereferenced.
    ''' </summary>
    Public Sub ShowUpDownButtons()
        txtCategory.Properties.Buttons(1).Visible = True
        txtCategory.Properties.Buttons(2).Visible = True
        txtCategory.Properties.Buttons(4).Visible = True
        txtCategory.Properties.Buttons(5).Visible = False
        txtCategory.Properties.Buttons(6).Visible = False
        txtCategory.Properties.Buttons(3).Visible = True
        _ShowUpDownButtons = True
        Me.txtCategory.Properties.ReadOnly = True
        txtCategory.Text = _Category.NewTitle
    End Sub
    ''' <summary>
    ''' Same display mode as ShowUpDownButtons but without the arrows.
    ''' </summary>
    Public Sub HideUpDownButtons()
        txtCategory.Properties.Buttons(1).Visible = False
        txtCategory.Properties.Buttons(2).Visible = False
        txtCategory.Properties.Buttons(4).Visible = True
        txtCategory.Properties.Buttons(5).Visible = False
        txtCategory.Properties.Buttons(6).Visible = False
        txtCategory.Properties.Buttons(3).Visible = True
        _ShowUpDownButtons = False
        Me.txtCategory.Properties.ReadOnly = True
        txtCategory.Text = _Category.NewTitle
    End Sub
    ''' <summary>
    ''' Edit mode: only save and cancel stay visible, and the whole text is selected so typing
    ''' replaces it.
    ''' </summary>
    Private Sub Edit()
        txtCategory.Properties.Buttons(1).Visible = False
        txtCategory.Properties.Buttons(2).Visible = False
        txtCategory.Properties.Buttons(4).Visible = False
        txtCategory.Properties.Buttons(5).Visible = True
        txtCategory.Properties.Buttons(6).Visible = True
        txtCategory.Properties.Buttons(3).Visible = False
        Me.txtCategory.Properties.ReadOnly = False
        Me.txtCategory.Focus()
        Me.txtCategory.SelectAll()
        Me.txtCategory.Cursor = Cursors.Default

    End Sub

    Private Sub txtCategory_ButtonClick(ByVal sender As Object, ByVal e As ButtonPressedEventArgs) Handles txtCategory.ButtonClick
        ' Dispatch is by each button's Tag string, not its index, so the tags must match these
        ' literals; an unknown tag does nothing.
        Select Case e.Button.Tag
            Case "edit"
                Me.Edit()
            Case "delete"
                RaiseEvent DeleteMe(Me)
            Case "save"

                ' A blank or whitespace-only title ignores the save and leaves the control in edit
                ' mode.
                If Me.txtCategory.Text.Trim().Length = 0 Then
                    Exit Sub
                End If
                txtCategory.Properties.Buttons(1).Visible = _ShowUpDownButtons
                txtCategory.Properties.Buttons(2).Visible = _ShowUpDownButtons
                txtCategory.Properties.Buttons(4).Visible = True
                txtCategory.Properties.Buttons(5).Visible = False
                txtCategory.Properties.Buttons(6).Visible = False
                txtCategory.Properties.Buttons(3).Visible = True
                Me.txtCategory.Cursor = Cursors.Arrow
                Me.txtCategory.Properties.ReadOnly = True
                ' Title keeps its loaded value; the trimmed text goes to NewTitle, e.g. "  Work "
                ' is stored as "Work".
                _Category.NewTitle = Me.txtCategory.Text.Trim()
                _Category.Changed = True
                RaiseEvent Changed(Me)

            Case "change"
                Me.GetIcon()
            Case "up"
                txtCategory.SelectAll()
                RaiseEvent MoveUp(Me)
            Case "down"
                txtCategory.SelectAll()
                RaiseEvent MoveDown(Me)
            Case "cancel"
                txtCategory.Properties.Buttons(1).Visible = _ShowUpDownButtons
                txtCategory.Properties.Buttons(2).Visible = _ShowUpDownButtons
                txtCategory.Properties.Buttons(4).Visible = True
                txtCategory.Properties.Buttons(5).Visible = False
                txtCategory.Properties.Buttons(6).Visible = False
                txtCategory.Properties.Buttons(3).Visible = True

                Me.txtCategory.Properties.ReadOnly = False
                ' Restores the last saved NewTitle, which after an earlier save is not necessarily
                ' the original Title.
                Me.txtCategory.Text = _Category.NewTitle

        End Select

    End Sub
    Private Sub GetIcon()
        Dim frmIcon As IconSelector = New IconSelector()
        ' Only OK applies the choice; the new image goes to TempImage while DefaultImage is left
        ' as loaded.
        If frmIcon.ShowDialog(Me.FindForm()) = Windows.Forms.DialogResult.OK Then
            Me.picMain.Image = frmIcon.SelectedImage
            _Category.TempImage = frmIcon.SelectedImage
            _Category.Changed = True
            RaiseEvent Changed(Me)
        End If
    End Sub

    Public ReadOnly Property CategoryTitle() As String
        Get
            ' Reads the editor, so while editing it returns unsaved text; the alphabetical
            ' comparer sorts by this value.
            Return Me.txtCategory.Text.Trim()
        End Get
    End Property
    ''' <summary>
    ''' Stores the Category and resets its pending state: NewTitle from Title, TempImage from
    ''' DefaultImage, Changed cleared.
    ''' </summary>
    Public Sub LoadCategory(ByRef Cate As Category)
        _Category = Cate
        _Category.NewTitle = Cate.Title

        _Category.TempImage = _Category.DefaultImage
        _Category.Changed = False

        Me.txtCategory.Text = Cate.Title

        Me.picMain.Image = Cate.DefaultImage
        _Loading = False

    End Sub
    Public ReadOnly Property Category() As Category
        Get
            Return _Category
        End Get
    End Property
    Private Sub CatControl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' When the app domain's friendly name is DefaultDomain (compared case-insensitively), both
        ' steps are skipped. Otherwise only the style kind comes from OptionsManager, while the
        ' XP-theme, default and skin settings come from the control's own LookAndFeel.
        If AppDomain.CurrentDomain.FriendlyName.ToUpper() <> "DEFAULTDOMAIN" Then
            Me.LookAndFeel.SetStyle(OptionsManager.CurrentLookAndFeel.LookandFeel, LookAndFeel.UseWindowsXPTheme, LookAndFeel.UseDefaultLookAndFeel, LookAndFeel.SkinName)
            Me.txtCategory.Properties.ReadOnly = True
        End If
    End Sub

    Private Sub txtCategory_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCategory.KeyPress

        If Me.txtCategory.Text.Trim().Length <> 0 Then
            ' Enter commits like save and swallows the key, but leaves ReadOnly and the cursor as
            ' they are. With blank text, Enter passes through and nothing is saved.
            If e.KeyChar = ChrW(13) Then
                e.Handled = True
                txtCategory.Properties.Buttons(1).Visible = _ShowUpDownButtons
                txtCategory.Properties.Buttons(2).Visible = _ShowUpDownButtons
                txtCategory.Properties.Buttons(4).Visible = True
                txtCategory.Properties.Buttons(5).Visible = False
                txtCategory.Properties.Buttons(6).Visible = False
                txtCategory.Properties.Buttons(3).Visible = True
                _Category.NewTitle = Me.txtCategory.Text.Trim() : _Category.Changed = True
                RaiseEvent Changed(Me)
            End If
        End If
    End Sub

    Private Sub txtCategory_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCategory.KeyUp
        ' A hidden save button (index 5) means the control is not already editing, so F2 enters
        ' edit mode only then.
        If e.KeyCode = Keys.F2 AndAlso txtCategory.Properties.Buttons(5).Visible = False Then Me.Edit()
    End Sub
End Class
''' <summary>
''' Nothing sorts before any control; otherwise String.CompareTo compares the displayed titles
''' culture-sensitively, e.g. "apple" against "Banana" gives a negative result. Any non-CatControl
''' argument makes CType throw.
''' </summary>
Public Class CatControlComparerAlpha
	Implements System.Collections.IComparer

	Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare

        Dim tbX As TaskPilot.CatControl = CType(x, TaskPilot.CatControl)
        Dim tbY As TaskPilot.CatControl = CType(y, TaskPilot.CatControl)
        If tbX Is Nothing And tbY Is Nothing Then
            Return 0
        ElseIf tbX Is Nothing And Not tbY Is Nothing Then
            Return -1
        ElseIf Not tbX Is Nothing And tbY Is Nothing Then
            Return 1
        Else
            Return tbX.CategoryTitle.CompareTo(tbY.CategoryTitle)
        End If
	End Function

End Class
''' <summary>
''' Accepts any Control and orders by Top, so a control at Top 0 sorts before one at Top 32 (result
''' -1).
''' </summary>
Public Class CatControlComparerPosition
	Implements System.Collections.IComparer

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare

        Dim tbX As System.Windows.Forms.Control = CType(x, System.Windows.Forms.Control)
        Dim tbY As System.Windows.Forms.Control = CType(y, System.Windows.Forms.Control)
        If tbX Is Nothing And tbY Is Nothing Then
            Return 0
        ElseIf tbX Is Nothing And Not tbY Is Nothing Then
            Return -1
        ElseIf Not tbX Is Nothing And tbY Is Nothing Then
            Return 1
        Else
            Return tbX.Top.CompareTo(tbY.Top)
        End If
    End Function

End Class
''' <summary>
''' Orders by Category.Position; a control whose Category was never loaded causes a
''' NullReferenceException here.
''' </summary>
Public Class CatControlComparerSortPosition
    Implements System.Collections.IComparer

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare

        Dim tbX As CatControl = CType(x, CatControl)
        Dim tbY As CatControl = CType(y, CatControl)
        If tbX Is Nothing And tbY Is Nothing Then
            Return 0
        ElseIf tbX Is Nothing And Not tbY Is Nothing Then
            Return -1
        ElseIf Not tbX Is Nothing And tbY Is Nothing Then
            Return 1
        Else
            Return tbX.Category.Position.CompareTo(tbY.Category.Position)
        End If
    End Function

End Class
''' <summary>
''' Same as the Position comparer but uses Category.TempPosition, so a reorder can be sorted without
''' touching Position.
''' </summary>
Public Class CatControlComparerTempSortPosition
    Implements System.Collections.IComparer

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare

        Dim tbX As CatControl = CType(x, CatControl)
        Dim tbY As CatControl = CType(y, CatControl)
        If tbX Is Nothing And tbY Is Nothing Then
            Return 0
        ElseIf tbX Is Nothing And Not tbY Is Nothing Then
            Return -1
        ElseIf Not tbX Is Nothing And tbY Is Nothing Then
            Return 1
        Else
            Return tbX.Category.TempPosition.CompareTo(tbY.Category.TempPosition)
        End If
    End Function

End Class
