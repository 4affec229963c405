' The project's data: the four tables that Startup fills from the project's working copy.
Public Class BbkDataSet
    Inherits DataSet

    Public ReadOnly 构件总表 As DataTable = Tables.Add("构件总表")
    Public ReadOnly 设置 As DataTable = Tables.Add("设置")
    Public ReadOnly 修正状态 As DataTable = Tables.Add("修正状态")
    Public ReadOnly 报表 As DataTable = Tables.Add("报表")
End Class

Namespace BbkDataSetTableAdapters

    ' Fills a table of BbkDataSet from the table of the same name. The OLE DB objects are made
    ' only when Fill runs.
    Public Class TableAdapter

        Public Function Fill(ByVal dataTable As DataTable) As Integer
            Using connection As New System.Data.OleDb.OleDbConnection(My.Settings.BbkConnectionString)
                Using adapter As New System.Data.OleDb.OleDbDataAdapter("SELECT * FROM [" & dataTable.TableName & "]", connection)
                    Return adapter.Fill(dataTable)
                End Using
            End Using
        End Function
    End Class
End Namespace
