' Keeps three tables of a SQL Server Compact database in memory and writes whole-table
' replacements back to them. Each class loads its entire table into a DataSet when it is
' constructed, using an adapter from TcDbClassLite, and its methods then read or rebuild
' Tables(0). A replace runs inside one transaction: delete every stored row, clear the in-memory
' rows, add the new ones, push them with the adapter and commit. If an exception is thrown, the
' transaction is ended without commit and the in-memory table is restored from a copy taken
' beforehand. C_ArcPassList stores column 1 AES-encrypted and exposes it decrypted through TABLE.
Imports GarvaNex.Common

Public Class C_AplList
    ''' <summary>
    ''' The constructor sets these three fields, and every method shares them; _ds.Tables(0) holds
    ''' the whole table as Fill loaded it.
    ''' </summary>
    Private _dbc As TcDbClassLite
    Private _ds As DataSet
    Private _da As SqlServerCe.SqlCeDataAdapter

    ''' <summary>
    ''' Returns the live rows, so edits made through it change the loaded table directly.
    ''' </summary>
    Public ReadOnly Property ROWS() As DataRowCollection
        Get
            If _ds IsNot Nothing Then
                Return _ds.Tables(0).Rows
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property TABLE As DataTable
        Get
            If _ds IsNot Nothing Then
                Return _ds.Tables(0)
            End If
            Return Nothing
        End Get
    End Property

    Public Sub New()
        Try
            _dbc = New TcDbClassLite(CONNECTION_STRING, "T_APLLIST")
            _da = _dbc.DataAdapterCe()
            _ds = New DataSet()
            _da.AcceptChangesDuringUpdate = True
            ' Filled rows are marked Unchanged, so a later Update sends only rows added
            ' afterwards.
            _da.AcceptChangesDuringFill = True
            _da.Fill(_ds)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub New(ByVal targetdb As String)
        Try
            ' Every occurrence of NOWDBFILE in the connection string is replaced, which opens the
            ' same table in another database file; if NOWDBFILE does not occur, the default file
            ' is used.
            _dbc = New TcDbClassLite(CONNECTION_STRING.Replace(NOWDBFILE, targetdb), "T_APLLIST")
            _da = _dbc.DataAdapterCe()
            _ds = New DataSet()
            _da.AcceptChangesDuringUpdate = True
            _da.AcceptChangesDuringFill = True
            _da.Fill(_ds)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' The rows loaded by Fill are cleared after the DELETE, so Update sends only the copied rows
    ''' as inserts.
    ''' </summary>
    Public Function CopyAllData(ByVal rows As DataRowCollection) As Boolean
        Dim trn As SqlServerCe.SqlCeTransaction = _dbc.DoBeginTransaction()
        ' The copy is taken before anything changes, so the catch block can put back exactly the
        ' rows that were loaded.
        Dim bak As DataTable = _ds.Tables(0).Copy()
        Try
            Dim sql As String = "DELETE FROM T_APLLIST"
            If _dbc.UpdateData(sql, trn) < 0 Then Return False
            _ds.Tables(0).Rows.Clear()
            Dim newrow As DataRow = Nothing
            ' Values are copied by column index over this table's columns, so source rows need at
            ' least as many columns in the same order; with 5 source columns and 3 here, only 0 to
            ' 2 are copied.
            For Each dr As DataRow In rows
                newrow = _ds.Tables(0).NewRow()
                For i As Integer = 0 To _ds.Tables(0).Columns.Count - 1
                    newrow(i) = dr(i)
                Next
                _ds.Tables(0).Rows.Add(newrow)
            Next
            _da.Update(_ds)
            ' The method reports success only when the commit succeeds.
            Return _dbc.DoEndTransaction(trn)
        Catch ex As Exception
            ' The DELETE is rolled back with the inserts, and the loaded rows are put back.
            _dbc.DoEndTransaction(trn, False)
            _ds.Tables(0).Clear()
            _ds.Tables(0).Merge(bak)
            Return False
        End Try
    End Function
End Class
''' <summary>
''' Holds M_ARCLIST, whose AC_PATH column is searched by GetAPIName and whose column 2 is returned.
''' </summary>
Public Class C_ArcList
    Private _dbc As TcDbClassLite
    Private _ds As DataSet
    Private _da As SqlServerCe.SqlCeDataAdapter

    Public ReadOnly Property ROWS() As DataRowCollection
        Get
            If _ds IsNot Nothing Then
                Return _ds.Tables(0).Rows
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property TABLE As DataTable
        Get
            If _ds IsNot Nothing Then
                Return _ds.Tables(0)
            End If
            Return Nothing
        End Get
    End Property

    Public Sub New()
        Try
            _dbc = New TcDbClassLite(CONNECTION_STRING, "M_ARCLIST")
            _da = _dbc.DataAdapterCe()
            _ds = New DataSet()
            _da.AcceptChangesDuringUpdate = True
            _da.AcceptChangesDuringFill = True
            _da.Fill(_ds)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub New(ByVal targetdb As String)
        Try
            _dbc = New TcDbClassLite(CONNECTION_STRING.Replace(NOWDBFILE, targetdb), "M_ARCLIST")
            _da = _dbc.DataAdapterCe()
            _ds = New DataSet()
            _da.AcceptChangesDuringUpdate = True
            _da.AcceptChangesDuringFill = True
            _da.Fill(_ds)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function CopyAllData(ByVal rows As DataRowCollection) As Boolean
        Dim trn As SqlServerCe.SqlCeTransaction = _dbc.DoBeginTransaction()
        Dim bak As DataTable = _ds.Tables(0).Copy()
        Try
            Dim sql As String = "DELETE FROM M_ARCLIST"
            If _dbc.UpdateData(sql, trn) < 0 Then Return False
            _ds.Tables(0).Rows.Clear()
            Dim newrow As DataRow = Nothing
            For Each dr As DataRow In rows
                newrow = _ds.Tables(0).NewRow()
                For i As Integer = 0 To _ds.Tables(0).Columns.Count - 1
                    newrow(i) = dr(i)
                Next
                _ds.Tables(0).Rows.Add(newrow)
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

    Public Function UpdateList(ByVal dt As DataTable) As Boolean
        Dim trn As SqlServerCe.SqlCeTransaction = _dbc.DoBeginTransaction()
        Dim bak As DataTable = _ds.Tables(0).Copy()
        Try
            Dim sql As String = ""
            sql = "DELETE FROM M_ARCLIST"
            If _dbc.UpdateData(sql, trn) < 0 Then Return False
            _ds.Tables(0).Rows.Clear()
            ' Accepting both tables first drops rows the caller marked deleted, whose values could
            ' not be read in the loop, and commits the caller's edits in dt itself.
            _ds.AcceptChanges()
            dt.AcceptChanges()

            ' For an empty dt, only the DELETE is committed, and the table ends up empty.
            If dt.Rows.Count > 0 Then
                Dim newrow As DataRow = Nothing
                For Each dr As DataRow In dt.Rows
                    newrow = _ds.Tables(0).NewRow()
                    ' Exactly columns 0 to 3 are copied, so dt needs at least four columns in this
                    ' table's order.
                    newrow(0) = dr(0)
                    newrow(1) = dr(1)
                    newrow(2) = dr(2)
                    newrow(3) = dr(3)
                    _ds.Tables(0).Rows.Add(newrow)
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

    Public Function GetAPIName(ByVal arcname As String) As String
        Try
            Dim retval As String = ""
            ' Single quotes are doubled for the Select filter, so a'b is matched as 'a''b'.
            Dim dr() As DataRow = _ds.Tables(0).Select("AC_PATH='" & Replace(arcname, "'", "''") & "'")
            If dr.Length > 0 Then
                ' Only the first match counts; a DBNull value in column 2 makes CStr throw, and
                ' the catch then returns an empty string.
                Return CStr(dr(0)(2))
            Else
                Return ""
            End If
        Catch ex As Exception
            Return ""
        End Try
    End Function
End Class
Public Class C_ArcPassList
    Private _dbc As TcDbClassLite
    Private _ds As DataSet
    Private _da As SqlServerCe.SqlCeDataAdapter
    ''' <summary>
    ''' Holds the decrypted copy rebuilt on each read of TABLE.
    ''' </summary>
    Private _dtDec As DataTable


    Public ReadOnly Property ROWS() As DataRowCollection
        Get
            If _ds IsNot Nothing Then
                Return _ds.Tables(0).Rows
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property TABLE As DataTable
        Get
            If _ds IsNot Nothing Then
                _dtDec = New DataTable
                ' Clone copies only the schema, so each read returns a new snapshot, and edits to
                ' it never reach _ds; changes go back through UpdateList.
                _dtDec = _ds.Tables(0).Clone
                Dim drdec As DataRow = Nothing
                For Each dr As DataRow In _ds.Tables(0).Rows
                    drdec = _dtDec.NewRow()
                    drdec(0) = dr(0)
                    ' Column 1 is stored AES-encrypted with DEF_PASS; this is the only place it is
                    ' decrypted for callers.
                    drdec(1) = GarvaNex.common.C_EncDec.DecryptString(CStr(dr(1)), DEF_PASS, GarvaNex.common.C_EncDec.EDMODE.AES)
                    drdec(2) = dr(2)
                    _dtDec.Rows.Add(drdec)
                Next
                ' The snapshot's rows start as Unchanged, so UpdateList's AcceptChanges keeps all
                ' of them.
                _dtDec.AcceptChanges()
                Return _dtDec
            End If
            Return Nothing
        End Get
    End Property

    Public Sub New()
        Try
            _dbc = New TcDbClassLite(CONNECTION_STRING, "T_ARCPASSLIST")
            _da = _dbc.DataAdapterCe()
            _ds = New DataSet()
            _da.AcceptChangesDuringUpdate = True
            _da.AcceptChangesDuringFill = True
            _da.Fill(_ds)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub New(ByVal targetdb As String)
        Try
            _dbc = New TcDbClassLite(CONNECTION_STRING.Replace(NOWDBFILE, targetdb), "T_ARCPASSLIST")
            _da = _dbc.DataAdapterCe()
            _ds = New DataSet()
            _da.AcceptChangesDuringUpdate = True
            _da.AcceptChangesDuringFill = True
            _da.Fill(_ds)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function CopyAllData(ByVal rows As DataRowCollection) As Boolean
        Dim trn As SqlServerCe.SqlCeTransaction = _dbc.DoBeginTransaction()
        Dim bak As DataTable = _ds.Tables(0).Copy()
        Try
            Dim sql As String = "DELETE FROM T_ARCPASSLIST"
            If _dbc.UpdateData(sql, trn) < 0 Then Return False
            _ds.Tables(0).Rows.Clear()
            Dim newrow As DataRow = Nothing
            For Each dr As DataRow In rows
                newrow = _ds.Tables(0).NewRow()
                For i As Integer = 0 To _ds.Tables(0).Columns.Count - 1
                    newrow(i) = dr(i)
                Next
                _ds.Tables(0).Rows.Add(newrow)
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

    Public Function UpdateList(ByVal dt As DataTable) As Boolean
        Dim trn As SqlServerCe.SqlCeTransaction = _dbc.DoBeginTransaction()
        Dim bak As DataTable = _ds.Tables(0).Copy()
        Try
            Dim sql As String = ""
            sql = "DELETE FROM T_ARCPASSLIST"
            If _dbc.UpdateData(sql, trn) < 0 Then Return False
            _ds.Tables(0).Rows.Clear()
            _ds.AcceptChanges()
            dt.AcceptChanges()

            ' An empty dt leaves the table empty after commit.
            If dt.Rows.Count > 0 Then
                Dim newrow As DataRow = Nothing
                For Each dr As DataRow In dt.Rows
                    newrow = _ds.Tables(0).NewRow()
                    newrow(0) = dr(0)
                    ' dt is expected to hold plaintext, such as the snapshot from TABLE;
                    ' encrypting here keeps stored values in the form TABLE decrypts.
                    newrow(1) = GarvaNex.common.C_EncDec.EncryptString(CStr(dr(1)), DEF_PASS, GarvaNex.common.C_EncDec.EDMODE.AES)
                    newrow(2) = dr(2)
                    _ds.Tables(0).Rows.Add(newrow)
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
    ''' 固定リストにパスワードを追加する
    ''' </summary>
    ''' <param name="pass">パスワード</param>
    ''' <param name="coment">コメント</param>
    ''' <returns>成否</returns>
    Public Function AddFixPassword(ByVal pass As String, Optional ByVal coment As String = "") As Boolean
        Try
            ' The match is made against the decrypted snapshot, because the stored values are
            ' encrypted; an existing password returns True without adding a row.
            Dim drs() As DataRow = Me.TABLE.Select("AP_ARCPASSWORD='" & Replace(pass, "'", "''") & "'")
            If drs.Length > 0 Then
                Return True
            End If
            Dim newrow As DataRow = _ds.Tables(0).NewRow()
            ' GetNewId supplies the AP_ID for the new row.
            newrow(0) = _dbc.GetNewId("T_ARCPASSLIST", "AP_ID")
            newrow(1) = GarvaNex.common.C_EncDec.EncryptString(pass, DEF_PASS, GarvaNex.common.C_EncDec.EDMODE.AES)
            ' An empty comment is replaced by the current time as 14 digits, year through seconds.
            newrow(2) = IIf(coment = "", Date.Now.ToString("yyyyMMddHHmmss"), coment)
            _ds.Tables(0).Rows.Add(newrow)
            ' The row is written outside any transaction, then marked Unchanged so a later Update
            ' does not send it again.
            _da.Update(_ds)
            _ds.AcceptChanges()
            Return True
        Catch ex As Exception
            ' Only the pending row is dropped; the loaded rows stay usable.
            _ds.Tables(0).RejectChanges()
            Return False
        End Try
    End Function

    '暗号化せずに渡す
    Public Function GetPasswords() As String()
        Dim al As New ArrayList
        ' TABLE decrypts, so the strings returned are plaintext.
        For Each dr As DataRow In TABLE.Rows
            al.Add(dr(1))
        Next
        ' With no rows, the result is Nothing, not an empty array, so callers must check for
        ' Nothing.
        If al.Count > 0 Then
            ' The array gets Count - 1 as its upper bound, so 3 passwords fill indices 0 to 2.
            Dim ret(al.Count - 1) As String
            al.CopyTo(ret)
            Return ret
        Else
            al.Add("")
            Return Nothing
        End If
    End Function

End Class
