' Keeps an in-memory copy of the T_FIXPASSLIST table and writes changes back to the database
' through one data adapter. Column 1 holds each password encrypted with DEF_PASS. TABLE gives a
' decrypted copy for display and lookup, while UpdateList and AddFixPassword encrypt on the way
' in, so a table read from TABLE can be edited and passed back. CopyAllData and UpdateList replace
' the whole table inside one transaction, and on an exception they rebuild the loaded rows from a
' copy taken first. Columns are addressed by position: 0 is the id, 1 the password and 2 the
' comment or timestamp.
Imports GarvaNex
Public Class C_FixPassList
    Private _dbc As GarvaNex.Common.TcDbClassLite
    Private _ds As DataSet
    Private _da As SqlServerCe.SqlCeDataAdapter
    Private _dtDec As DataTable

    ''' <summary>
    ''' 結果を返す
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ROWS() As DataRowCollection
        Get
            ' These rows still hold the encrypted passwords in column 1; use TABLE to get plain
            ' text.
            If _ds IsNot Nothing Then
                Return _ds.Tables(0).Rows
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' テーブルを返す
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property TABLE() As DataTable
        Get
            Dim row, drow As DataRow
            If _ds IsNot Nothing Then
                _dtDec = New DataTable()
                ' Clone copies only the schema, and every read builds a new table, so edits to a
                ' returned table never reach _ds.
                _dtDec = _ds.Tables(0).Clone
                row = Nothing
                For Each drow In _ds.Tables(0).Rows
                    row = _dtDec.NewRow
                    row(0) = drow(0)
                    row(1) = common.C_EncDec.DecryptString(CStr(drow(1)), DEF_PASS)
                    row(2) = drow(2)
                    _dtDec.Rows.Add(row)
                Next
                ' The rebuilt rows are marked Unchanged, so the copy carries no pending inserts.
                _dtDec.AcceptChanges()
                Return _dtDec
            End If
            Return Nothing
        End Get
    End Property

    Sub New()
        Try
            _dbc = New GarvaNex.Common.TcDbClassLite(CONNECTION_STRING, "T_FIXPASSLIST")
            _da = _dbc.DataAdapterCe
            _ds = New DataSet()
            ' With these flags, rows become Unchanged after Fill and after each Update, so a later
            ' Update sends only rows added since.
            _da.AcceptChangesDuringUpdate = True
            _da.AcceptChangesDuringFill = True
            _da.Fill(_ds)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Sub New(targetdb As String)
        Try
            ' Swapping NOWDBFILE for targetdb in the connection string opens the same table in
            ' another database file.
            _dbc = New GarvaNex.Common.TcDbClassLite(CONNECTION_STRING.Replace(NOWDBFILE, targetdb), "T_FIXPASSLIST")
            _da = _dbc.DataAdapterCe
            _ds = New DataSet()
            _da.AcceptChangesDuringUpdate = True
            _da.AcceptChangesDuringFill = True
            _da.Fill(_ds)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function CopyAllData(rows As DataRowCollection) As Boolean
        Dim trn As SqlServerCe.SqlCeTransaction = _dbc.DoBeginTransaction()
        ' The copy is taken before anything changes, so the Catch block can restore the rows
        ' exactly as loaded.
        Dim bak As DataTable = _ds.Tables(0).Copy()
        Try
            Dim drow, cp As DataRow
            Dim i As Integer
            Dim sql As String = "DELETE FROM T_FIXPASSLIST"
            ' Rows are deleted in the database, and the loaded rows with them, before the new ones
            ' are added, in one transaction that a failing later step rolls back.
            If _dbc.UpdateData(sql, trn) < 0 Then Return False
            ' Rows.Clear removes rows instead of marking them Deleted, so Update sends only the
            ' inserts; the DELETE already emptied the table.
            _ds.Tables(0).Rows.Clear()
            drow = Nothing
            For Each cp In rows
                drow = _ds.Tables(0).NewRow
                ' Values are copied by column position, so each source row needs at least as many
                ' columns as T_FIXPASSLIST.
                For i = 0 To _ds.Tables(0).Columns.Count - 1
                    drow.Item(i) = cp.Item(i)
                Next
                _ds.Tables(0).Rows.Add(drow)
            Next
            _da.Update(_ds)
            Return _dbc.DoEndTransaction(trn)
        Catch ex As Exception
            ' The DELETE is rolled back with the inserts, and the loaded rows are put back.
            _dbc.DoEndTransaction(trn, False)
            _ds.Tables(0).Clear()
            _ds.Tables(0).Merge(bak)
            Return False
        End Try
    End Function


    Public Function UpdateList(dt As DataTable) As Boolean
        Dim trn As SqlServerCe.SqlCeTransaction = _dbc.DoBeginTransaction()
        Dim bak As DataTable = _ds.Tables(0).Copy()
        Try
            Dim sql As String = ""
            Dim row, drow As DataRow
            sql = "DELETE FROM T_FIXPASSLIST"
            If _dbc.UpdateData(sql, trn) < 0 Then Return False
            _ds.Tables(0).Rows.Clear()
            ' AcceptChanges on the caller's table drops rows in the Deleted state, so the loop
            ' below never reads a deleted row, which would throw.
            _ds.AcceptChanges()
            dt.AcceptChanges()
            ' An empty dt still commits the DELETE, which leaves the table empty.
            If dt.Rows.Count > 0 Then
                row = Nothing
                For Each drow In dt.Rows
                    row = _ds.Tables(0).NewRow
                    row(0) = drow(0)
                    ' Plain text coming from the caller is encrypted here, mirroring the
                    ' decryption in TABLE.
                    row(1) = common.C_EncDec.EncryptString(CStr(drow(1)), DEF_PASS)
                    row(2) = drow(2)
                    _ds.Tables(0).Rows.Add(row)
                Next
                _da.Update(_ds)
            End If
            Return _dbc.DoEndTransaction(trn)
        Catch ex As Exception
            ' The DELETE is rolled back with the inserts, and the loaded rows are put back.
            _dbc.DoEndTransaction(trn, False)
            _ds.Tables(0).Clear()
            _ds.Tables(0).Merge(bak)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 固定パスワードを追加する
    ''' </summary>
    ''' <param name="pass">パスワード</param>
    ''' <param name="coment">コメント</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function AddFixPassword(ByVal pass As String, Optional coment As String = "") As Boolean
        Try
            Dim drow As DataRow
            ' Stored passwords are encrypted, so the duplicate check runs on the decrypted TABLE,
            ' with quotes doubled for the filter syntax. A duplicate returns False and adds
            ' nothing.
            Dim existcheck As DataRow() = TABLE.Select("FP_FIXPASSWORD='" & Replace(pass, "'", "''") & "'")
            If existcheck.Length > 0 Then
                Return False
            End If
            drow = _ds.Tables(0).NewRow
            drow.Item(0) = _dbc.GetNewId("T_FIXPASSLIST", "FP_ID")
            drow.Item(1) = common.C_EncDec.EncryptString(pass, DEF_PASS)
            ' An empty comment is replaced by the current time as 14 digits in yyyyMMddHHmmss
            ' order.
            drow.Item(2) = IIf(coment = "", Now.ToString("yyyyMMddHHmmss"), coment)
            _ds.Tables(0).Rows.Add(drow)
            ' This single insert runs outside any transaction.
            _da.Update(_ds)
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class
