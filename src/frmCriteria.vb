Option Strict On

''' <summary>
''' Lets the user build a filter over the loaded student table with CriteriaControl1, then shows the
''' filter and the matching rows.
''' </summary>
Public Class frmCriteria

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Both forms open the same Jet database through this relative file path.
    ''' </summary>
    Private strConn As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=ΜΑΘΗΤΕΣ.MDB"
    Private daStudents As OleDb.OleDbDataAdapter
    Private dsStudents As DataSet

    ''' <summary>
    ''' Reads every row once at startup and hands the filled table to the control. The same DataSet
    ''' is reused later by the fill button.
    ''' </summary>
    Private Sub frmCriteria_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        daStudents = New OleDb.OleDbDataAdapter("Select * from ΜΑΘΗΤΕΣ", strConn)
        dsStudents = New DataSet
        daStudents.Fill(dsStudents, "Students")
        CriteriaControl1.DataTableSource = dsStudents.Tables("Students")
    End Sub

    ''' <summary>
    ''' Pressing OK in the control and clicking the create button both end in the same display
    ''' routine.
    ''' </summary>
    Private Sub CriteriaControl1_OnOKPressed() Handles CriteriaControl1.OnOKPressed
        DisplayCriteriaAndArrayList()
    End Sub

    Private Sub CriteriaControl1_OnErrorCriteria() Handles CriteriaControl1.OnErrorCriteria
        MsgBox(CriteriaControl1.ErrorMsg)
    End Sub

    Private Sub btnCaption_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCaption.Click
        CriteriaControl1.SetCaption("ΕΠΩΝΥΜΟ", "Surname")
    End Sub

    ''' <summary>
    ''' Asks the control to rebuild its CriteriaString and CriteriaArrayList before they are read
    ''' for display.
    ''' </summary>
    Private Sub btnCreateCriteria_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreateCriteria.Click
        CriteriaControl1.CreateCriteriaStringAndCollection()
        DisplayCriteriaAndArrayList()
    End Sub

    Private Sub btnFillCriteria_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFillCriteria.Click
        ' The reset button may have cleared the source, so the table loaded in Load is attached
        ' again before preset criteria are pushed in.
        If CriteriaControl1.DataTableSource Is Nothing Then
            CriteriaControl1.DataTableSource = dsStudents.Tables("Students")
        End If
        ' Builds three preset criteria rows in order. The first has an empty Syndesi, and the next
        ' two are joined with AND.
        Dim arrl As New ArrayList
        Dim Item As CriteriaControl.CriteriaControl.CriteriaArrayListItem
        Item.Syndesi = ""
        Item.FieldName = "ΕΠΩΝΥΜΟ"
        Item.Operator = "LIKE%"
        Item.Value = "ΠΑΠ"
        arrl.Add(Item)
        ' Item is given a New value before each later entry, so no field carries over from the
        ' previous row.
        Item = New CriteriaControl.CriteriaControl.CriteriaArrayListItem
        Item.Syndesi = "AND"
        Item.FieldName = "ΕΤΟΣ_ΓΕΝΝΗΣΗΣ"
        Item.Operator = ">="
        Item.Value = "1988"
        arrl.Add(Item)
        Item = New CriteriaControl.CriteriaControl.CriteriaArrayListItem
        Item.Syndesi = "AND"
        Item.FieldName = "ΔΙΕΚΟΨΕ"
        Item.Operator = "="
        Item.Value = "FALSE"
        arrl.Add(Item)
        ' Assigning the list hands all three preset rows to the control at once.
        CriteriaControl1.CriteriaArrayList = arrl
    End Sub

    Private Sub CriteriaControl1_OnCancelPressed() Handles CriteriaControl1.OnCancelPressed
        Me.Close()
    End Sub

    Private Sub DisplayCriteriaAndArrayList()
        Dim arr As ArrayList = CriteriaControl1.CriteriaArrayList
        Dim Item As CriteriaControl.CriteriaControl.CriteriaArrayListItem
        Dim strMessage As String = "Criteria ArrayList" & vbCrLf & vbCrLf
        MsgBox("Criteria String for SQL : " & CriteriaControl1.CriteriaString)
        For i As Integer = 0 To arr.Count - 1
            Item = CType(arr.Item(i), CriteriaControl.CriteriaControl.CriteriaArrayListItem)
            strMessage = strMessage & "Syndesi= " & Item.Syndesi & " FieldName= " & Item.FieldName & " Operator=" & Item.Operator & " Value= " & Item.Value & vbCrLf
        Next
        MsgBox(strMessage)
        arr = Nothing
        ' This must be stored in the shared module variable before the dialog opens, because
        ' frmDisplayData reads it in its Load handler.
        strCriteriaString = CriteriaControl1.CriteriaString
        Dim frmDpyData As New frmDisplayData
        frmDpyData.ShowDialog()
        ' ShowDialog does not dispose the form when it closes, so it is disposed here.
        frmDpyData.Dispose()

    End Sub

    Private Sub btnResetCriteria_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnResetCriteria.Click
        ' This leaves the control with no data source until btnFillCriteria attaches the table
        ' again.
        CriteriaControl1.DataTableSource = Nothing
    End Sub

    Private Sub btnSetVisibleID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetVisibleID.Click
        CriteriaControl1.SetFieldVisible("ID", False)
    End Sub

End Class
