' Stand-in for the Jet OLE DB provider, which is not to be had here: the database is read from
' the XML file of the same name (extension .xml), and the criteria go to DataTable.Select.
Namespace OleDb
    Public Class OleDbDataAdapter
        Private strSQL, strConn As String

        Public Sub New(ByVal selectCommandText As String, ByVal selectConnectionString As String)
            strSQL = selectCommandText
            strConn = selectConnectionString
        End Sub

        Public Function Fill(ByVal dataSet As DataSet, ByVal srcTable As String) As Integer
            Dim csb As New Common.DbConnectionStringBuilder
            csb.ConnectionString = strConn
            Dim dsDatabase As New DataSet
            dsDatabase.ReadXml(IO.Path.ChangeExtension(IO.Path.GetFullPath(csb("Data Source")), ".xml"))
            Dim strParts() As String = Split(strSQL, " where ", 2, CompareMethod.Text)
            Dim dtSource As DataTable = dsDatabase.Tables(Mid(strParts(0), InStrRev(strParts(0), " ") + 1))
            Dim dt As DataTable = dtSource.Clone()
            dt.TableName = srcTable
            For Each row As DataRow In dtSource.Select(If(strParts.Length > 1, strParts(1), ""))
                dt.ImportRow(row)
            Next
            dataSet.Tables.Add(dt)
            Return dt.Rows.Count
        End Function
    End Class
End Namespace
