' Builds one row of a search form: a field chooser, a comparison chooser, a value editor whose
' kind depends on the field, and a delete picture that asks the owner to drop the row. All value
' editors sit at one spot, and only one is made visible at a time. The field-change handler
' arranges this when the user picks a field, and LoadParam does it when an existing SearchParam is
' shown. The Param property reads the other way: it turns the field text into a position in
' _Fields, turns the comparison text into an eSearchEquiv value, and takes the value from
' whichever editor is visible. The Load handler fills _Fields, so it must run before LoadParam or
' Param is used.
Imports DevExpress.XtraEditors.Controls

Public Class SearchItem
    Inherits DevExpress.XtraEditors.XtraUserControl

#Region " Windows Form Designer generated code "


    ''' <summary>
    ''' Raised with this row as sender when the delete picture is clicked, so the owner can remove
    ''' the row; the control does nothing to remove itself.
    ''' </summary>
    Public Event DeleteMe(ByVal sender As SearchItem)

    ''' <summary>
    ''' The criterion last loaded or read; Param fills in and returns this same instance, creating a
    ''' new one only when none was loaded.
    ''' </summary>
    Private _Param As SearchParam
    ''' <summary>
    ''' Field names whose positions are stored as SearchParam.FieldName, so position i here must
    ''' name the eSearchField value i; the combo shows them sorted, but this array keeps its own
    ''' order.
    ''' </summary>
    Private _Fields() As String

#End Region

#Region "Member Classes"
    ''' <summary>
    ''' Pairs display text with an integer value; ToString returns the text, which is what a combo
    ''' shows for an object item.
    ''' </summary>
    Private Class SearchComboItem
        Private _DisplayValue As String
        Private _Value As Integer

        Public Property Value() As Integer
            Get
                Return _Value
            End Get
            Set(ByVal Value As Integer)
                _Value = Value
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return _DisplayValue
        End Function

        Public Property DisplayValue() As String
            Get
                Return _DisplayValue
            End Get
            Set(ByVal Value As String)
                _DisplayValue = Value
            End Set
        End Property
    End Class


#End Region

#Region "Constructor"
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        ' Set locations after control is added to panel for top anchoring
        dateEdit1.Location = txtValue.Location
        ' Every value editor takes txtValue's position, so they overlap, and the visibility
        ' switching in the handlers below decides which one the user sees.
        cboPriority.Location = txtValue.Location
        cboCombo.Location = txtValue.Location
        spinEdit1.Location = txtValue.Location
        cboCategory.Location = txtValue.Location

    End Sub

#End Region

    Private Sub SearchItem_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        _Fields = New String() {"Subject", "Description", "Priority", "Importance", "Completed Date", _
         "Created Date", "Completed", "Notes", "Percent Completed", "Category", "Owner", "Status"}
        ' Sorting changes only the list shown; the index stored later comes from the unsorted
        ' _Fields array, not from the combo position.
        Me.cboField.Properties.Sorted = True
        Me.cboField.Properties.Items.AddRange(_Fields)

        ' Selecting Subject starts the row in the default text case, with Contains and Doesn't
        ' Contain as the comparisons.
        Me.cboField.SelectedIndex = Me.cboField.Properties.Items.IndexOf("Subject")
    End Sub

    Private Sub SearchItem_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles MyBase.Layout
        ' Each layout pass forces the row back to 26 pixels high, whatever the designer or parent
        ' set, so rows keep a fixed height.
        Me.Height = 26
    End Sub

    Private Sub cboField_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboField.SelectedIndexChanged
        ' Chooses comparison words and a value editor from the displayed field text. The words
        ' added here are the ones Param maps back, so a new word needs a matching case there.
        Select Case cboField.Text
            Case "Percent Completed"
                Me.cboEquiv.Properties.Items.Clear()
                ' Below and above reuse IsBefore and IsAfter in Param; for example, is above with
                ' 50 reads back as IsAfter with value 50.
                Me.cboEquiv.Properties.Items.AddRange(New String() {"is", "isn't", "is below", "is above"})
                Me.cboEquiv.SelectedIndex = 0

                Me.cboPriority.Visible = False
                Me.spinEdit1.Visible = True
                ' Each switch to this field restarts the percentage at zero.
                Me.spinEdit1.Value = 0
                Me.txtValue.Visible = False
                Me.dateEdit1.Visible = False
                Me.cboCombo.Visible = False
                Me.cboCategory.Visible = False

                Me.spinEdit1.Focus()

            Case "Category", "Owner", "Status"
                Me.cboEquiv.Properties.Items.Clear()
                Me.cboEquiv.Properties.Items.AddRange(New String() {"Contains", "Doesn't Contain"})
                Me.cboEquiv.SelectedIndex = 0

                Me.cboCategory.Properties.Items.Clear()
                Dim cats As ArrayList
                Dim cat As Category
                ' Owner and Status lists come from the same settings store as categories, chosen
                ' by eCategoryType, so all three share the category combo.
                If cboField.Text = "Category" Then
                    cats = GlobalVariables.DBSettings.GetCats(eCategoryType.Category).GetSortedList
                ElseIf cboField.Text = "Owner" Then
                    cats = GlobalVariables.DBSettings.GetCats(eCategoryType.Owner).GetSortedList
                ElseIf cboField.Text = "Status" Then
                    cats = GlobalVariables.DBSettings.GetCats(eCategoryType.Status).GetSortedList
                End If
                For Each cat In cats
                    ' Each item shows the Title but carries the UID as its value, so Param reads
                    ' back the UID rather than the text; -1 means no image.
                    Me.cboCategory.Properties.Items.Add(New ImageComboBoxItem(cat.Title, cat.UID, -1))
                Next
                Me.cboCategory.Properties.TextEditStyle = TextEditStyles.Standard
                ' No entry starts selected, so nothing is chosen until the user picks one.
                Me.cboCategory.SelectedIndex = -1
                Me.cboCategory.Visible = True
                Me.cboPriority.Visible = False
                Me.txtValue.Visible = False
                Me.spinEdit1.Visible = False
                Me.dateEdit1.Visible = False
                Me.cboCombo.Visible = False

                Me.cboCategory.Focus()


            Case "Completed Date", "Created Date"
                Me.cboEquiv.Properties.Items.Clear()
                Me.cboEquiv.Properties.Items.AddRange(New String() {"is", "isn't", "is before", "is after"})
                Me.cboEquiv.SelectedIndex = 0

                Me.dateEdit1.Visible = True
                Me.spinEdit1.Visible = False
                Me.dateEdit1.Focus()
                Me.txtValue.Visible = False
                Me.cboPriority.Visible = False
                Me.cboCombo.Visible = False
                Me.cboCategory.Visible = False

                ' Dates start at today with the time part dropped; Param also keeps only the date
                ' part.
                Me.dateEdit1.EditValue = Date.Today.Date


            Case "Priority"
                Me.cboEquiv.Properties.Items.Clear()
                Me.cboEquiv.Properties.Items.AddRange(New String() {"is", "isn't", "is before", "is after"})
                Me.cboEquiv.SelectedIndex = 0
                Me.cboPriority.Visible = True
                Me.txtValue.Visible = False
                Me.spinEdit1.Visible = False
                Me.dateEdit1.Visible = False
                Me.cboPriority.SelectedIndex = 0
                Me.cboCombo.Visible = False
                Me.cboCategory.Visible = False

                Me.cboPriority.Focus()

            Case "Importance"
                Me.cboEquiv.Properties.Items.Clear()
                Me.cboEquiv.Properties.Items.AddRange(New String() {"is", "isn't", "is before", "is after"})
                Me.cboEquiv.SelectedIndex = 0

                Me.cboCombo.Properties.Items.Clear()
                Me.cboCombo.Properties.Items.AddRange(New String() {"A", "B", "C"})
                ' Standard style leaves typing on, so a letter can be typed as well as picked;
                ' Param reads the trimmed text.
                Me.cboCombo.Properties.TextEditStyle = TextEditStyles.Standard
                Me.cboCombo.SelectedIndex = 0
                Me.cboPriority.Visible = False
                Me.txtValue.Visible = False
                Me.spinEdit1.Visible = False
                Me.dateEdit1.Visible = False
                Me.cboCombo.Visible = True
                Me.cboCategory.Visible = False

                Me.cboCombo.Focus()

            Case "Completed"
                Me.cboEquiv.Properties.Items.Clear()
                Me.cboEquiv.Properties.Items.AddRange(New String() {"is"})
                Me.cboEquiv.SelectedIndex = 0

                Me.cboCombo.Properties.Items.Clear()
                Me.cboCombo.Properties.Items.AddRange(New String() {"Completed", "Not Completed"})
                Me.cboCombo.SelectedIndex = 0
                ' Typing is turned off so the user can only choose one of the two entries that
                ' Param maps to 1 and 0.
                Me.cboCombo.Properties.TextEditStyle = TextEditStyles.DisableTextEditor
                Me.cboPriority.Visible = False
                Me.txtValue.Visible = False
                Me.dateEdit1.Visible = False
                Me.spinEdit1.Visible = False
                Me.cboCombo.Visible = True
                Me.cboCategory.Visible = False

                Me.cboCombo.Focus()

            Case Else
                Me.cboEquiv.Properties.Items.Clear()
                Me.cboEquiv.Properties.Items.AddRange(New String() {"Contains", "Doesn't Contain"})
                Me.cboEquiv.SelectedIndex = 0

                Me.dateEdit1.Visible = False
                Me.cboPriority.Visible = False
                Me.txtValue.Visible = True
                ' The text is cleared on each switch to a text field, so an old value is not
                ' carried over.
                Me.txtValue.Text = Nothing
                Me.cboCombo.Visible = False
                Me.spinEdit1.Visible = False
                Me.cboCategory.Visible = False

                Me.txtValue.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' Shows an existing criterion. It selects the field by indexing _Fields with FieldName, then
    ''' sets visibility, the comparison list and the value from the stored enums rather than from
    ''' the field text.
    ''' </summary>
    Public Sub LoadParam(ByVal param As SearchParam)
        _Param = param

        ' If this selection raises the field-change handler, the defaults it sets (empty text,
        ' today's date, zero) are then replaced by the stored values below.
        Me.cboField.EditValue = _Fields(_Param.FieldName)

        Select Case _Param.FieldName

            Case eSearchField.Percent
                Me.dateEdit1.Visible = False
                Me.cboPriority.Visible = False
                Me.txtValue.Visible = False
                Me.cboCombo.Visible = False
                Me.cboCategory.Visible = False

                Me.spinEdit1.Visible = True

                Me.cboEquiv.Properties.Items.Clear()
                Me.cboEquiv.Properties.Items.AddRange(New String() {"is", "isn't", "is below", "is above"})
                ' Indexes follow the list just added: is 0, isn't 1, below 2, above 3. An
                ' Equilizer outside these four sets no index here.
                Select Case _Param.Equilizer
                    Case eSearchEquiv.[is]
                        Me.cboEquiv.SelectedIndex = 0
                    Case eSearchEquiv.IsAfter
                        Me.cboEquiv.SelectedIndex = 3
                    Case eSearchEquiv.IsBefore
                        Me.cboEquiv.SelectedIndex = 2
                    Case eSearchEquiv.isnt
                        Me.cboEquiv.SelectedIndex = 1
                End Select
                ' The spin editor holds a Decimal, so the stored value is converted with CDec.
                Me.spinEdit1.Value = CDec(_Param.Value)

            Case eSearchField.Category, eSearchField.Owner, eSearchField.Status
                Me.cboCategory.Visible = True
                Me.cboPriority.Visible = False
                Me.txtValue.Visible = False
                Me.spinEdit1.Visible = False
                Me.dateEdit1.Visible = False
                Me.cboCombo.Visible = False

                Me.cboEquiv.Properties.Items.Clear()
                Me.cboEquiv.Properties.Items.AddRange(New String() {"Contains", "Doesn't Contain"})
                Me.cboEquiv.SelectedIndex = 0
                Me.cboCategory.Properties.Items.Clear()
                Dim catColl As ArrayList
                If _Param.FieldName = eSearchField.Category Then
                    catColl = GlobalVariables.DBSettings.GetCats(eCategoryType.Category).GetSortedList
                ElseIf _Param.FieldName = eSearchField.Owner Then
                    catColl = GlobalVariables.DBSettings.GetCats(eCategoryType.Owner).GetSortedList
                ElseIf _Param.FieldName = eSearchField.Status Then
                    catColl = GlobalVariables.DBSettings.GetCats(eCategoryType.Status).GetSortedList
                End If
                Dim cat As Category
                For Each cat In catColl
                    Me.cboCategory.Properties.Items.Add(New ImageComboBoxItem(cat.Title, cat.UID, -1))
                Next
                Me.cboCategory.Properties.TextEditStyle = TextEditStyles.Standard
                ' The stored UID is matched against the item values, which selects the entry whose
                ' UID it is.
                Me.cboCategory.Value = _Param.Value

            Case eSearchField.Completed
                Me.dateEdit1.Visible = False
                Me.cboPriority.Visible = False
                Me.txtValue.Visible = False
                Me.cboCombo.Visible = True
                Me.spinEdit1.Visible = False
                Me.cboCategory.Visible = False

                Me.cboEquiv.Properties.Items.Clear()
                ' cboCombo is not refilled here; indexes 0 and 1 assume it holds Completed and Not
                ' Completed, as the field-change handler leaves it for this field.
                Me.cboEquiv.Properties.Items.Add("is")
                Me.cboEquiv.SelectedIndex = 0

                ' A stored 1 selects Completed; any other value selects Not Completed.
                If _Param.Value = 1 Then
                    Me.cboCombo.SelectedIndex = 0
                Else
                    Me.cboCombo.SelectedIndex = 1
                End If

            Case eSearchField.Completed_Date, eSearchField.Created_Date
                Me.dateEdit1.Visible = True
                Me.cboPriority.Visible = False
                Me.txtValue.Visible = False
                Me.cboCombo.Visible = False
                Me.spinEdit1.Visible = False
                Me.cboCategory.Visible = False

                Me.cboEquiv.Properties.Items.Clear()
                Me.cboEquiv.Properties.Items.AddRange(New String() {"is", "isn't", "is before", "is after"})
                ' Same index mapping as the percent case: is 0, isn't 1, before 2, after 3.
                Select Case _Param.Equilizer
                    Case eSearchEquiv.[is]
                        Me.cboEquiv.SelectedIndex = 0
                    Case eSearchEquiv.IsAfter
                        Me.cboEquiv.SelectedIndex = 3
                    Case eSearchEquiv.IsBefore
                        Me.cboEquiv.SelectedIndex = 2
                    Case eSearchEquiv.isnt
                        Me.cboEquiv.SelectedIndex = 1
                End Select
                Me.dateEdit1.EditValue = _Param.Value

            Case eSearchField.Importance
                Me.dateEdit1.Visible = False
                Me.cboPriority.Visible = False
                Me.txtValue.Visible = False
                Me.cboCombo.Visible = True
                Me.spinEdit1.Visible = False
                Me.cboCategory.Visible = False

                Me.cboEquiv.Properties.Items.Clear()
                Me.cboEquiv.Properties.Items.AddRange(New String() {"is", "isn't", "is before", "is after"})
                Select Case _Param.Equilizer
                    Case eSearchEquiv.[is]
                        Me.cboEquiv.SelectedIndex = 0
                    Case eSearchEquiv.IsAfter
                        Me.cboEquiv.SelectedIndex = 3
                    Case eSearchEquiv.IsBefore
                        Me.cboEquiv.SelectedIndex = 2
                    Case eSearchEquiv.isnt
                        Me.cboEquiv.SelectedIndex = 1
                End Select
                ' Importance is set by text, so a stored letter shows as typed even if it is not
                ' one of the listed entries.
                Me.cboCombo.Text = _Param.Value

            Case eSearchField.Priority
                Me.dateEdit1.Visible = False
                Me.cboPriority.Visible = True
                Me.txtValue.Visible = False
                Me.cboCombo.Visible = False
                Me.spinEdit1.Visible = False
                Me.cboCategory.Visible = False

                Me.cboEquiv.Properties.Items.Clear()
                Me.cboEquiv.Properties.Items.AddRange(New String() {"is", "isn't", "is before", "is after"})
                Select Case _Param.Equilizer
                    Case eSearchEquiv.[is]
                        Me.cboEquiv.SelectedIndex = 0
                    Case eSearchEquiv.IsAfter
                        Me.cboEquiv.SelectedIndex = 3
                    Case eSearchEquiv.IsBefore
                        Me.cboEquiv.SelectedIndex = 2
                    Case eSearchEquiv.isnt
                        Me.cboEquiv.SelectedIndex = 1
                End Select
                ' The stored priority is matched against the priority combo's item values.
                Me.cboPriority.Value = _Param.Value

            Case Else
                Me.dateEdit1.Visible = False
                Me.cboPriority.Visible = False
                Me.txtValue.Visible = True
                Me.cboCombo.Visible = False
                Me.spinEdit1.Visible = False
                Me.cboCategory.Visible = False

                Me.cboEquiv.Properties.Items.Clear()
                Me.cboEquiv.Properties.Items.AddRange(New String() {"Contains", "Doesn't Contain"})
                ' Only Contains and DoesNotContain set an index for text fields.
                Select Case _Param.Equilizer
                    Case eSearchEquiv.Contains
                        Me.cboEquiv.SelectedIndex = 0
                    Case eSearchEquiv.DoesNotContain
                        Me.cboEquiv.SelectedIndex = 1
                End Select
                Me.txtValue.Text = _Param.Value
        End Select
    End Sub

    ''' <summary>
    ''' Rebuilds the criterion from the current controls on every read. It updates the loaded
    ''' SearchParam in place, so a caller still holding the object passed to LoadParam sees the same
    ''' changes.
    ''' </summary>
    Public ReadOnly Property Param() As SearchParam
        Get
            If _Param Is Nothing Then _Param = New SearchParam

            ' FieldName is the position in _Fields, not in the sorted combo; for example, Priority
            ' gives 2. Text that is not in the array gives -1.
            _Param.FieldName = Array.IndexOf(_Fields, Me.cboField.Text)

            ' Maps comparison words back to enums. Below and above share IsBefore and IsAfter with
            ' the date words, and text outside these cases leaves Equilizer as it was.
            Select Case Me.cboEquiv.Text
                Case "is"
                    _Param.Equilizer = eSearchEquiv.[is]
                Case "isn't"
                    _Param.Equilizer = eSearchEquiv.isnt
                Case "Contains"
                    _Param.Equilizer = eSearchEquiv.Contains
                Case "Doesn't Contain"
                    _Param.Equilizer = eSearchEquiv.DoesNotContain
                Case "is before", "is below"
                    _Param.Equilizer = eSearchEquiv.IsBefore
                Case "is after", "is above"
                    _Param.Equilizer = eSearchEquiv.IsAfter
            End Select

            ' The value comes from the first visible editor in this order, which relies on the
            ' handlers showing exactly one editor.
            If Me.txtValue.Visible = True Then
                _Param.Value = Me.txtValue.Text.Trim
            ElseIf Me.cboCategory.Visible = True Then
                _Param.Value = Me.cboCategory.Value
            ElseIf Me.cboPriority.Visible = True Then
                _Param.Value = Me.cboPriority.Value
            ElseIf Me.dateEdit1.Visible = True Then
                _Param.Value = Me.dateEdit1.DateTime.Date
            ElseIf Me.cboCombo.Visible = True Then
                ' The combo serves two fields, so FieldName decides whether its text becomes 1 or
                ' 0 or stays as trimmed text. Any other field leaves Value unchanged.
                If _Param.FieldName = eSearchField.Completed Then
                    Select Case Me.cboCombo.Text
                        Case "Completed"
                            _Param.Value = 1
                        Case "Not Completed"
                            _Param.Value = 0
                    End Select
                ElseIf _Param.FieldName = eSearchField.Importance Then
                    _Param.Value = Me.cboCombo.Text.Trim
                End If
            ElseIf Me.spinEdit1.Visible = True Then
                ' The spin value is turned into a whole number before it is stored.
                _Param.Value = Integer.Parse(Me.spinEdit1.Value)
            End If

            Return _Param
        End Get
    End Property


#Region " Event Methods "

    Private Sub picDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picDelete.Click
        RaiseEvent DeleteMe(Me)
    End Sub

#End Region


    ''' <summary>
    ''' An extra spin button tagged 100 sets the value straight to 100; buttons with any other tag
    ''' are ignored by this handler.
    ''' </summary>
    Private Sub spinEdit1_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles spinEdit1.ButtonClick
        Dim btnTag As Object = e.Button.Tag

        Select Case btnTag
            Case "100"
                Me.spinEdit1.Value = 100
        End Select
    End Sub
End Class
