''' <summary>
''' Lets the user build up to four filter conditions over the columns of a DataTable and turns them
''' into a criteria string plus a list of CriteriaArrayListItem values. Setting DataTableSource,
''' SetCaption or SetFieldVisible rebuilds the field combos, and setting CriteriaArrayList loads
''' saved items back into the rows. CreateCriteriaStringAndCollection runs from the OK button or a
''' direct call. It reads the rows in order, skips rows with no field and checks each value against
''' its column's type through CriteriaTerm. It replaces CriteriaString and CriteriaArrayList only
''' when every term passes. The remaining properties style the buttons, labels, combos and text
''' boxes as groups.
''' </summary>
Public Class CriteriaControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' One row of criteria: Syndesi is the connective written before the term and is empty for the
    ''' first kept item. FieldName is the column name, never the caption; Operator is one of the
    ''' operator combo's texts; Value is the raw typed text.
    ''' </summary>
    Public Structure CriteriaArrayListItem
        Public Syndesi As String
        Public FieldName As String
        Public [Operator] As String
        Public Value As String
    End Structure

    'The items of the field combos: the caption is shown, the name goes into the criteria.
    Private Class FieldItem
        Public Name, Caption As String
        Public Overrides Function ToString() As String
            ' Hashtable returns Nothing for a column with no caption set, so the combo then shows
            ' the column name.
            Return If(Caption, Name)
        End Function
    End Class

    Public Event OnOKPressed()
    Public Event OnCancelPressed()
    ''' <summary>
    ''' Raised just before CreateCriteriaStringAndCollection returns False, when ErrorMsg already
    ''' holds the reason.
    ''' </summary>
    Public Event OnErrorCriteria()

    ''' <summary>
    ''' Every row array is sized from this, and CriteriaArrayList loads at most this many items into
    ''' the rows.
    ''' </summary>
    Private Const ROWS As Integer = 4
    Private lblHeaders(3) As Label
    Private cboSyndesi(ROWS - 1) As ComboBox 'the first row's is not shown
    ''' <summary>
    ''' Friend, so code in the same assembly, such as the tests, can read the combo items.
    ''' </summary>
    Friend cboFields(ROWS - 1) As ComboBox
    Private cboOperators(ROWS - 1) As ComboBox
    Private txtValues(ROWS - 1) As TextBox
    Friend WithEvents btnOK, btnCancel As Button

    Private dtSource As DataTable
    ''' <summary>
    ''' The last criteria built or assigned; CreateCriteriaStringAndCollection replaces it only on
    ''' success.
    ''' </summary>
    Private arrCriteria As New ArrayList
    ''' <summary>
    ''' Stays empty until the first successful build.
    ''' </summary>
    Private strCriteria As String = ""
    ''' <summary>
    ''' Maps column name to the caption shown in the field combos.
    ''' </summary>
    Private htCaptions As New Hashtable
    ''' <summary>
    ''' Column names left out of the field combos; only the presence of the key matters.
    ''' </summary>
    Private htHidden As New Hashtable

    Public Sub New()
        MyBase.New()
        ' Left edge and width of the connective, field, operator and value columns, shared by the
        ' headers and every row.
        Dim intLeft() As Integer = {4, 68, 212, 296}
        Dim intWidth() As Integer = {60, 140, 80, 156}
        Dim strHeaders() As String = {"Σύνδεση", "Πεδίο", "Τελεστής", "Τιμή"}
        For j As Integer = 0 To 3
            lblHeaders(j) = New Label
            lblHeaders(j).Text = strHeaders(j)
            lblHeaders(j).SetBounds(intLeft(j), 4, intWidth(j), 16)
        Next
        Controls.AddRange(lblHeaders)
        For i As Integer = 0 To ROWS - 1
            cboSyndesi(i) = NewCombo("AND", "OR")
            cboFields(i) = NewCombo()
            cboOperators(i) = NewCombo("=", "<>", "<", ">", "<=", ">=", "LIKE%", "%LIKE%", "%LIKE")
            txtValues(i) = New TextBox
            Dim ctlRow() As Control = {cboSyndesi(i), cboFields(i), cboOperators(i), txtValues(i)}
            ' Row 0 starts at j = 1, so its connective combo is created but never sized or added,
            ' since the first term takes no connective.
            For j As Integer = If(i = 0, 1, 0) To 3
                ' Rows are 28 pixels apart under a 24-pixel header band, so row 2 sits at 24 + 2 *
                ' 28 = 80.
                ctlRow(j).SetBounds(intLeft(j), 24 + i * 28, intWidth(j), 21)
                Controls.Add(ctlRow(j))
            Next
        Next
        btnOK = New Button
        btnOK.Text = "OK"
        btnOK.SetBounds(296, 138, 75, 24)
        btnCancel = New Button
        btnCancel.Text = "Άκυρο"
        btnCancel.SetBounds(377, 138, 75, 24)
        Controls.AddRange(New Control() {btnOK, btnCancel})
        Size = New Size(456, 168)
        ' Puts AND, = and an empty value in every row; with no source yet, the field combos are
        ' empty.
        ClearRows()
    End Sub

    Private Function NewCombo(ByVal ParamArray strItems() As String) As ComboBox
        Dim cbo As New ComboBox
        cbo.DropDownStyle = ComboBoxStyle.DropDownList
        cbo.Items.AddRange(strItems)
        Return cbo
    End Function

    Public Property DataTableSource() As DataTable
        Get
            Return dtSource
        End Get
        Set(ByVal Value As DataTable)
            ' ClearRows runs after the combos are refilled, so a new source starts with no field
            ' selected in any row.
            dtSource = Value
            FillFieldCombos()
            ClearRows()
        End Set
    End Property

    Public Property CriteriaArrayList() As ArrayList
        Get
            Return arrCriteria
        End Get
        Set(ByVal Value As ArrayList)
            ' The list is kept as given. Each element must convert to CriteriaArrayListItem for
            ' SetRow. Rows past its count keep the cleared defaults, and items past the fourth are
            ' not shown but stay in CriteriaArrayList until the next successful build.
            arrCriteria = Value
            ClearRows()
            For i As Integer = 0 To Math.Min(Value.Count, ROWS) - 1
                SetRow(i, Value(i))
            Next
        End Set
    End Property

    ''' <summary>
    ''' Terms joined by their connectives with no WHERE keyword, for example "ID &lt; 5".
    ''' </summary>
    Public ReadOnly Property CriteriaString() As String
        Get
            Return strCriteria
        End Get
    End Property

    ''' <summary>
    ''' Set to Nothing at the start of each term check and to a message naming the field when a
    ''' value is rejected.
    ''' </summary>
    Public Property ErrorMsg() As String

    Public Sub SetCaption(ByVal FieldName As String, ByVal Caption As String)
        ' The indexer adds or replaces, so the last caption set for a field wins; the rebuild
        ' keeps each row's selection by column name.
        htCaptions(FieldName) = Caption
        FillFieldCombos()
    End Sub

    Public Sub SetFieldVisible(ByVal FieldName As String, ByVal Visible As Boolean)
        ' Removing a name that is not hidden does nothing; a row whose selected field becomes
        ' hidden is left with no field.
        If Visible Then htHidden.Remove(FieldName) Else htHidden(FieldName) = True
        FillFieldCombos()
    End Sub

    'Fills the field combos from the columns of the DataTableSource, keeping each row's field.
    Private Sub FillFieldCombos()
        For Each cbo As ComboBox In cboFields
            ' The selection is remembered by column name, because the rebuilt FieldItem objects
            ' are new instances; ?. yields Nothing when no field is selected.
            Dim strName As String = CType(cbo.SelectedItem, FieldItem)?.Name
            cbo.Items.Clear()
            ' With no source, every field combo ends up empty.
            If Not dtSource Is Nothing Then
                For Each col As DataColumn In dtSource.Columns
                    If Not htHidden.Contains(col.ColumnName) Then
                        cbo.Items.Add(New FieldItem With {.Name = col.ColumnName, .Caption = htCaptions(col.ColumnName)})
                    End If
                Next
            End If
            ' Reselects the remembered column if it is still listed, otherwise leaves the row with
            ' no field.
            SelectField(cbo, strName)
        Next
    End Sub

    Private Sub SelectField(ByVal cbo As ComboBox, ByVal strName As String)
        ' Clearing first makes a name that is not found leave no selection rather than the old
        ' one; matching is by column name, not caption.
        cbo.SelectedIndex = -1
        For Each Item As FieldItem In cbo.Items
            If Item.Name = strName Then cbo.SelectedItem = Item
        Next
    End Sub

    Private Sub SetRow(ByVal i As Integer, ByVal Item As CriteriaArrayListItem)
        ' Connective and operator are selected by their text, which must equal one of the combo
        ' items.
        cboSyndesi(i).SelectedItem = Item.Syndesi
        SelectField(cboFields(i), Item.FieldName)
        cboOperators(i).SelectedItem = Item.Operator
        txtValues(i).Text = Item.Value
    End Sub

    Private Sub ClearRows()
        Dim Item As CriteriaArrayListItem
        ' FieldName stays Nothing, so SelectField clears each row's field.
        Item.Syndesi = "AND"
        Item.Operator = "="
        Item.Value = ""
        For i As Integer = 0 To ROWS - 1
            SetRow(i, Item)
        Next
    End Sub

    'Builds CriteriaString and CriteriaArrayList from the rows; on a wrong value it sets ErrorMsg,
    'raises OnErrorCriteria, keeps what they held and returns False.
    Public Function CreateCriteriaStringAndCollection() As Boolean
        Dim arr As New ArrayList
        Dim strWhere As String = ""
        For i As Integer = 0 To ROWS - 1
            ' Rows with no field are skipped whatever their value, so a later row can become the
            ' first term.
            If cboFields(i).SelectedItem Is Nothing Then Continue For
            Dim Item As CriteriaArrayListItem
            ' The first kept term gets an empty connective even when it sits in a later row, so
            ' the string never starts with AND or OR.
            Item.Syndesi = If(arr.Count = 0, "", cboSyndesi(i).Text)
            Item.FieldName = CType(cboFields(i).SelectedItem, FieldItem).Name
            Item.Operator = cboOperators(i).Text
            Item.Value = txtValues(i).Text
            Dim strTerm As String = CriteriaTerm(Item)
            ' Returning here leaves arrCriteria and strCriteria untouched and drops the partial
            ' arr and strWhere.
            If strTerm Is Nothing Then
                RaiseEvent OnErrorCriteria()
                Return False
            End If
            ' Rows ID < 5 and then OR with ID > 7 give "ID < 5 OR ID > 7".
            strWhere = strWhere & If(arr.Count = 0, "", " " & Item.Syndesi & " ") & strTerm
            arr.Add(Item)
        Next
        ' Reached only after every row passed; if no row has a field, this stores an empty list
        ' and an empty string and still returns True.
        arrCriteria = arr
        strCriteria = strWhere
        Return True
    End Function

    'Field, operator and value, the value written by the column's type; Nothing and ErrorMsg when it does not fit.
    Private Function CriteriaTerm(ByVal Item As CriteriaArrayListItem) As String
        Dim strValue As String = Item.Value
        ' Needs DataTableSource set and the field still one of its columns; the CLR type name
        ' decides how the value is checked and written.
        Dim strType As String = dtSource.Columns(Item.FieldName).DataType.Name
        ErrorMsg = Nothing
        ' An empty value is rejected for every column type and operator.
        If strValue = "" Then
            ErrorMsg = "Δεν δόθηκε τιμή για το πεδίο " & Item.FieldName
        ElseIf strType = "Boolean" Then
            ' Boolean accepts true or false in any case and writes it upper-cased without quotes,
            ' so "true" gives ΔΙΕΚΟΨΕ = TRUE.
            strValue = UCase(strValue)
            If strValue <> "TRUE" And strValue <> "FALSE" Then ErrorMsg = "Το πεδίο " & Item.FieldName & " δέχεται μόνο TRUE ή FALSE"
        ElseIf InStr("Byte Int16 Int32 Int64 Single Double Decimal", strType) > 0 Then
            If Not IsNumeric(strValue) Then ErrorMsg = "Το πεδίο " & Item.FieldName & " δέχεται μόνο αριθμούς"
        ElseIf Item.Operator.Contains("%") Then
            ' The word LIKE inside the operator is replaced by the escaped value, so %LIKE% with
            ' Ο'Ν gives ΕΠΩΝΥΜΟ LIKE '%Ο''Ν%'; the term returns at once because ErrorMsg is still
            ' Nothing.
            Return Item.FieldName & " LIKE '" & Item.Operator.Replace("LIKE", strValue.Replace("'", "''")) & "'"
        Else
            ' Every other type is quoted with embedded single quotes doubled, so Ο'Ν becomes
            ' 'Ο''Ν'.
            strValue = "'" & strValue.Replace("'", "''") & "'"
        End If
        If ErrorMsg Is Nothing Then Return Item.FieldName & " " & Item.Operator & " " & strValue
        Return Nothing
    End Function

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        ' OnOKPressed follows only a successful build; on failure, OnErrorCriteria has already
        ' been raised instead.
        If CreateCriteriaStringAndCollection() Then RaiseEvent OnOKPressed()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        ' Only raises the event; the rows and the stored criteria stay as they are.
        RaiseEvent OnCancelPressed()
    End Sub

    ''' <summary>
    ''' Like the other button properties, the getter reads btnOK and the setter applies to both
    ''' buttons.
    ''' </summary>
    Public Property BackColorButtons() As Color
        Get
            Return btnOK.BackColor
        End Get
        Set(ByVal Value As Color)
            btnOK.BackColor = Value
            btnCancel.BackColor = Value
        End Set
    End Property

    Public Property ForeColorButtons() As Color
        Get
            Return btnOK.ForeColor
        End Get
        Set(ByVal Value As Color)
            btnOK.ForeColor = Value
            btnCancel.ForeColor = Value
        End Set
    End Property

    Public Property FontButtons() As Font
        Get
            Return btnOK.Font
        End Get
        Set(ByVal Value As Font)
            btnOK.Font = Value
            btnCancel.Font = Value
        End Set
    End Property

    Public Property VisibleBtnOK() As Boolean
        Get
            Return btnOK.Visible
        End Get
        Set(ByVal Value As Boolean)
            btnOK.Visible = Value
        End Set
    End Property

    Public Property VisibleBtnCancel() As Boolean
        Get
            Return btnCancel.Visible
        End Get
        Set(ByVal Value As Boolean)
            btnCancel.Visible = Value
        End Set
    End Property

    ''' <summary>
    ''' The getter reports the first header, and the setter applies to all four.
    ''' </summary>
    Public Property BackColorLabels() As Color
        Get
            Return lblHeaders(0).BackColor
        End Get
        Set(ByVal Value As Color)
            For Each ctl As Control In lblHeaders : ctl.BackColor = Value : Next
        End Set
    End Property

    Public Property ForeColorLabels() As Color
        Get
            Return lblHeaders(0).ForeColor
        End Get
        Set(ByVal Value As Color)
            For Each ctl As Control In lblHeaders : ctl.ForeColor = Value : Next
        End Set
    End Property

    Public Property FontLabels() As Font
        Get
            Return lblHeaders(0).Font
        End Get
        Set(ByVal Value As Font)
            For Each ctl As Control In lblHeaders : ctl.Font = Value : Next
        End Set
    End Property

    Public Property ForeColorFieldCombos() As Color
        Get
            Return cboFields(0).ForeColor
        End Get
        Set(ByVal Value As Color)
            For Each ctl As Control In cboFields : ctl.ForeColor = Value : Next
        End Set
    End Property

    Public Property FontFieldCombos() As Font
        Get
            Return cboFields(0).Font
        End Get
        Set(ByVal Value As Font)
            For Each ctl As Control In cboFields : ctl.Font = Value : Next
        End Set
    End Property

    Public Property SortedFieldCombos() As Boolean
        Get
            Return cboFields(0).Sorted
        End Get
        Set(ByVal Value As Boolean)
            ' Sorting orders items by their shown text, caption or name; the selections kept by
            ' FillFieldCombos are found by name, so the order does not affect them.
            For Each cbo As ComboBox In cboFields : cbo.Sorted = Value : Next
        End Set
    End Property

    Public Property ForeColorOperatorCombos() As Color
        Get
            Return cboOperators(0).ForeColor
        End Get
        Set(ByVal Value As Color)
            For Each ctl As Control In cboOperators : ctl.ForeColor = Value : Next
        End Set
    End Property

    Public Property FontOperatorCombos() As Font
        Get
            Return cboOperators(0).Font
        End Get
        Set(ByVal Value As Font)
            For Each ctl As Control In cboOperators : ctl.Font = Value : Next
        End Set
    End Property

    Public Property ForeColorSyndesiCombos() As Color
        Get
            Return cboSyndesi(0).ForeColor
        End Get
        Set(ByVal Value As Color)
            ' Includes row 0's connective combo, which is never shown.
            For Each ctl As Control In cboSyndesi : ctl.ForeColor = Value : Next
        End Set
    End Property

    Public Property FontSyndesiCombos() As Font
        Get
            Return cboSyndesi(0).Font
        End Get
        Set(ByVal Value As Font)
            For Each ctl As Control In cboSyndesi : ctl.Font = Value : Next
        End Set
    End Property

    Public Property ForeColorValueTextbox() As Color
        Get
            Return txtValues(0).ForeColor
        End Get
        Set(ByVal Value As Color)
            For Each ctl As Control In txtValues : ctl.ForeColor = Value : Next
        End Set
    End Property

    Public Property FontValueTextbox() As Font
        Get
            Return txtValues(0).Font
        End Get
        Set(ByVal Value As Font)
            For Each ctl As Control In txtValues : ctl.Font = Value : Next
        End Set
    End Property

End Class
