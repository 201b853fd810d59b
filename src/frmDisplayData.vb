''' <summary>
''' Shows the student table in a grid, filtered by the string frmCriteria stores before opening this
''' form. The query runs once, on Load.
''' </summary>
Public Class frmDisplayData

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private strConn As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=ΜΑΘΗΤΕΣ.MDB"
    Private daStudents As OleDb.OleDbDataAdapter
    Private dsStudents As DataSet

    Private Sub frmDisplayData_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strSQL As String
        ' An empty string adds no WHERE clause, so every row is shown. Otherwise the string is
        ' appended as it stands.
        strSQL = "Select * from ΜΑΘΗΤΕΣ" & IIf(strCriteriaString.Length > 0, " where " & strCriteriaString, "")
        daStudents = New OleDb.OleDbDataAdapter(strSQL, strConn)
        dsStudents = New DataSet
        daStudents.Fill(dsStudents, "Students")
        DataGrid1.DataSource = dsStudents
        DataGrid1.DataMember = "Students"
    End Sub

End Class
