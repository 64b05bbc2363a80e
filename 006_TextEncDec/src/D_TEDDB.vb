''' <summary>
''' TEDDBのデータセット
''' </summary>
''' <remarks>
''' Holds the table T_PASSLIST (pl_id, pl_comment, pl_public_key) that the key grids of
''' D_KeyManager and D_SelectKey bind to at design time; the forms bind their grids to the rows
''' read by C_keylist when they load.
''' </remarks>
Public Class D_TEDDB
    Inherits System.Data.DataSet

    Public Sub New()
        MyBase.New()
        Me.DataSetName = "D_TEDDB"

        Dim tbl As New System.Data.DataTable("T_PASSLIST")
        Dim colId As System.Data.DataColumn = tbl.Columns.Add("pl_id", GetType(Integer))
        tbl.Columns.Add("pl_comment", GetType(String))
        tbl.Columns.Add("pl_public_key", GetType(String))
        tbl.PrimaryKey = New System.Data.DataColumn() {colId}
        Me.Tables.Add(tbl)
    End Sub

End Class
