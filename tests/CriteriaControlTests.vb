''' <summary>
''' xUnit tests that drive the criteria control inside frmCriteria and on a bare form over the
''' students table read through OleDbDataAdapter. They check the field combo contents, the string
''' built from filled rows and value formatting per column type. They also check that a rejected
''' value raises OnErrorCriteria and keeps the earlier criteria, that cancel disposes the form, and
''' that frmDisplayData lists the rows matching strCriteriaString.
''' </summary>
Public Class CriteriaControlTests
    ''' <summary>
    ''' Expected criteria string after btnFillCriteria: three terms joined with AND, the first in
    ''' the form the LIKE% operator writes.
    ''' </summary>
    Const FILLED As String = "ΕΠΩΝΥΜΟ LIKE 'ΠΑΠ%' AND ΕΤΟΣ_ΓΕΝΝΗΣΗΣ >= 1988 AND ΔΙΕΚΟΨΕ = FALSE"

    Private Function ShownCriteriaForm() As frmCriteria
        Dim frm As New frmCriteria
        frm.Show()
        Return frm
    End Function

    Private Function FieldComboItems(ByVal frm As frmCriteria) As String
        ' Joins each item's ToString, so a caption appears in place of a column name once set.
        Return String.Join(",", frm.CriteriaControl1.cboFields(0).Items.Cast(Of Object))
    End Function

    'A control on a shown form of its own, over the students table, with one row of criteria.
    Private Function ShownControl(ByVal strFieldName As String, ByVal strOperator As String, ByVal strValue As String) As CriteriaControl
        Dim ctl As New CriteriaControl
        Dim ds As New DataSet
        ' Call New builds the adapter and fills the DataSet in one statement without a variable.
        Call New OleDb.OleDbDataAdapter("Select * from ΜΑΘΗΤΕΣ", "Data Source=ΜΑΘΗΤΕΣ.MDB").Fill(ds, "Students")
        ctl.DataTableSource = ds.Tables("Students")
        ' The single item has no Syndesi, which is not needed because it is the first term.
        ctl.CriteriaArrayList = Criteria(strFieldName, strOperator, strValue)
        Dim frm As New Windows.Forms.Form
        frm.Controls.Add(ctl)
        frm.Show()
        Return ctl
    End Function

    Private Function Criteria(ByVal strFieldName As String, ByVal strOperator As String, ByVal strValue As String) As ArrayList
        Dim Item As CriteriaControl.CriteriaArrayListItem
        Item.FieldName = strFieldName
        Item.Operator = strOperator
        Item.Value = strValue
        Return New ArrayList From {Item}
    End Function

    <Fact> Public Sub LoadGivesTheControlTheStudentsTable()
        Dim frm = ShownCriteriaForm()
        ' Eight student rows, and the four columns appear in table order because no caption or
        ' hidden field is set yet.
        Assert.Equal(8, frm.CriteriaControl1.DataTableSource.Rows.Count)
        Assert.Equal("ID,ΕΠΩΝΥΜΟ,ΕΤΟΣ_ΓΕΝΝΗΣΗΣ,ΔΙΕΚΟΨΕ", FieldComboItems(frm))
    End Sub

    <Fact> Public Sub FilledCriteriaGiveTheStringAndTheSameItems()
        Dim frm = ShownCriteriaForm()
        Dim ctl = frm.CriteriaControl1
        frm.btnFillCriteria.PerformClick()
        Dim arrFilled As ArrayList = ctl.CriteriaArrayList
        ' Rebuilding from the rows that the fill loaded must give back equal items, compared field
        ' by field.
        Assert.True(ctl.CreateCriteriaStringAndCollection())
        Assert.Equal(FILLED, ctl.CriteriaString)
        Assert.Equal(arrFilled.ToArray(), ctl.CriteriaArrayList.ToArray())
    End Sub

    <Fact> Public Sub CaptionHiddenFieldAndNoSourceChangeTheFieldCombos()
        Dim frm = ShownCriteriaForm()
        frm.btnCaption.PerformClick()
        frm.btnSetVisibleID.PerformClick()
        ' The expected list shows a caption for ΕΠΩΝΥΜΟ and no ID column.
        Assert.Equal("Surname,ΕΤΟΣ_ΓΕΝΝΗΣΗΣ,ΔΙΕΚΟΨΕ", FieldComboItems(frm))
        frm.btnResetCriteria.PerformClick()
        ' After the reset, the combos are empty, as with a control that has no DataTableSource.
        Assert.Equal("", FieldComboItems(frm))
        frm.btnFillCriteria.PerformClick()
        ' Caption and hidden field persist when the source is set again, since they are kept by
        ' column name in the hashtables.
        Assert.Equal("Surname,ΕΤΟΣ_ΓΕΝΝΗΣΗΣ,ΔΙΕΚΟΨΕ", FieldComboItems(frm))
        frm.CriteriaControl1.CreateCriteriaStringAndCollection()
        Assert.Equal(FILLED, frm.CriteriaControl1.CriteriaString)
    End Sub

    <Fact> Public Sub CancelClosesTheForm()
        Dim frm = ShownCriteriaForm()
        frm.CriteriaControl1.btnCancel.PerformClick()
        Assert.True(frm.IsDisposed)
    End Sub

    <Theory>
    <InlineData("ΕΠΩΝΥΜΟ", "%LIKE%", "Ο'Ν", "ΕΠΩΝΥΜΟ LIKE '%Ο''Ν%'")>
    <InlineData("ΕΠΩΝΥΜΟ", "<>", "Ο'Ν", "ΕΠΩΝΥΜΟ <> 'Ο''Ν'")>
    <InlineData("ΔΙΕΚΟΨΕ", "=", "true", "ΔΙΕΚΟΨΕ = TRUE")>
    Public Sub ValuesAreWrittenByTheColumnType(ByVal strFieldName As String, ByVal strOperator As String, ByVal strValue As String, ByVal strExpected As String)
        Dim ctl = ShownControl(strFieldName, strOperator, strValue)
        Assert.True(ctl.CreateCriteriaStringAndCollection())
        Assert.Equal(strExpected, ctl.CriteriaString)
    End Sub

    <Theory>
    <InlineData("ΕΠΩΝΥΜΟ", "")>
    <InlineData("ΕΤΟΣ_ΓΕΝΝΗΣΗΣ", "19Χ8")>
    <InlineData("ΔΙΕΚΟΨΕ", "ΟΧΙ")>
    Public Sub AWrongValueRaisesOnErrorCriteriaAndKeepsTheCriteria(ByVal strFieldName As String, ByVal strValue As String)
        ' The first click builds ID < 5 successfully, so intPressed is already 1 before the bad
        ' value is tried.
        Dim ctl = ShownControl("ID", "<", "5")
        Dim intPressed, intErrors As Integer
        AddHandler ctl.OnOKPressed, Sub() intPressed += 1
        AddHandler ctl.OnErrorCriteria, Sub() intErrors += 1
        ctl.btnOK.PerformClick()
        ctl.CriteriaArrayList = Criteria(strFieldName, "=", strValue)
        ctl.btnOK.PerformClick()
        ' The second click must raise OnErrorCriteria and not OnOKPressed.
        Assert.Equal({1, 1}, {intPressed, intErrors})
        Assert.Contains(strFieldName, ctl.ErrorMsg)
        ' The criteria from the first click remain in place.
        Assert.Equal("ID < 5", ctl.CriteriaString)
    End Sub

    <Theory>
    <InlineData(FILLED, "1,6")>
    <InlineData("", "1,2,3,4,5,6,7,8")>
    Public Sub DisplayDataShowsTheMatchingStudents(ByVal strCriteria As String, ByVal strIDs As String)
        ' Empty criteria select every row, giving IDs 1 through 8 in table order.
        strCriteriaString = strCriteria
        Dim frm As New frmDisplayData
        frm.Show()
        Dim dt As DataTable = CType(frm.DataGrid1.DataSource, DataSet).Tables(frm.DataGrid1.DataMember)
        ' Reads the ID of each row bound to the grid, in order.
        Assert.Equal(strIDs, String.Join(",", dt.Rows.Cast(Of DataRow).Select(Function(row) row("ID"))))
        frm.Dispose()
    End Sub
End Class
