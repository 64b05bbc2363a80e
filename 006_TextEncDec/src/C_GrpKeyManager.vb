' Loads one group private key from T_GRPKEY, together with its row id, and takes a snapshot of the
' whole table at construction. GetGrpKeyId and GetTopGrpKey set SELECTEDID and GrpPrivateKey. They
' decrypt the stored key with SECRET_PASSWORD joined to LICENSEKEY, and fall back to
' SECRET_PASSWORD alone when that throws, so set LICENSEKEY before calling them. When no row is
' found, both set SELECTEDID to -1 and the key to an empty string, and C_keylist tests that empty
' key before calling DeletePrivateKey, which deletes by SELECTEDID.
Imports GarvaNex
Public Class C_GrpKeyManager

    Private _id As Integer

    ''' <summary>
    ''' 選択されたプライベートキーのID
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property SELECTEDID() As Integer
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            _id = value
        End Set
    End Property

    Private _grp_pubKey As String
    ''' <summary>
    ''' グループ公開鍵
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property GrpPublicKey() As String
        Get
            Return _grp_pubKey
        End Get
        Set(ByVal value As String)
            _grp_pubKey = value
        End Set
    End Property

    Private _grp_prvKey As String
    ''' <summary>
    ''' グループ非公開鍵
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property GrpPrivateKey() As String
        Get
            Return _grp_prvKey
        End Get
        Set(ByVal value As String)
            _grp_prvKey = value
        End Set
    End Property

    ''' <summary>
    ''' Only the constructors and this setter assign the snapshot, so InsertGKey and
    ''' DeletePrivateKey do not change it.
    ''' </summary>
    Private _ds As DataSet
    ''' <summary>
    ''' グループ鍵一覧
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property GRRPKEYLIST() As DataSet
        Get
            Return _ds
        End Get
        Set(ByVal value As DataSet)
            _ds = value
        End Set
    End Property

    Private _licenseKey As String
    ''' <summary>
    ''' ライセンスキー
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property LICENSEKEY() As String
        Get
            Return _licenseKey
        End Get
        Set(ByVal value As String)
            _licenseKey = value
        End Set
    End Property
    
    Private _dbc As GarvaNex.Common.TcDbClassLite
    Sub New()
        Try
            ' No table name is passed; this instance runs only SQL text through SelectData and
            ' UpdateData.
            _dbc = New GarvaNex.Common.TcDbClassLite(CONNECTION_STRING, "")
            _ds = _dbc.SelectData("SELECT * FROM T_GRPKEY")
            _licenseKey = ""
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Sub New(targetdb As String)
        Try
            _dbc = New GarvaNex.Common.TcDbClassLite(CONNECTION_STRING.Replace(NOWDBFILE, targetdb), "")
            _ds = _dbc.SelectData("SELECT * FROM T_GRPKEY")
            _licenseKey = ""
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' The inner join lists only public keys that have a group key row. Any error returns Nothing
    ''' instead of throwing.
    ''' </summary>
    Public Function SelectGrp() As DataSet
        Try
            Dim sql As String = ""
            Dim result As DataSet
            sql = "SELECT tp.pl_id, tp.pl_comment " _
                & "FROM T_PASSLIST AS tp INNER JOIN T_GRPKEY as tg on tp.pl_id=tg.gk_pl_id"
            result = _dbc.SelectData(sql)
            Return result
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Function DeletePrivateKey() As Boolean
        Try
            ' Returns True only when the database reports at least one deleted row for the current
            ' SELECTEDID.
            Dim res As Integer = _dbc.UpdateData("DELETE FROM T_GRPKEY WHERE gk_id=" & _id.ToString())
            If res > 0 Then Return True
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Sub GetGrpKeyId(ByVal listId As String)
        Try
            Dim sql As String = ""
            Dim result As DataSet
            ' listId goes into the SQL text as written, so a caller passing "12" gets gk_pl_id=12.
            sql = "SELECT * FROM T_GRPKEY WHERE gk_pl_id=" & listId
            result = _dbc.SelectData(sql)
            If result IsNot Nothing AndAlso result.Tables(0).Rows.Count > 0 Then
                ' Only the first matching row is used when several group keys point to the same
                ' public key.
                _id = CInt(result.Tables(0).Rows(0).Item(0))
                'ライセンスキーがあれば複合して行う
                Try
                    Try
                        _grp_prvKey = common.C_EncDec.DecryptString(Common.C_StringConverter.Null2Space(result.Tables(0).Rows(0).Item(1)), SECRET_PASSWORD & _licenseKey)
                    Catch ex As Exception
                        _grp_prvKey = common.C_EncDec.DecryptString(Common.C_StringConverter.Null2Space(result.Tables(0).Rows(0).Item(1)), SECRET_PASSWORD)
                    End Try
                Catch ex As Exception
                    _grp_prvKey = GarvaNex.Common.C_EncDec.DecryptString(GarvaNex.Common.C_StringConverter.Null2Space(result.Tables(0).Rows(0).Item(1)), SECRET_PASSWORD)
                End Try
            Else
                _id = -1
                _grp_prvKey = ""
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub GetTopGrpKey()
        Try
            Dim sql As String = ""
            Dim result As DataSet
            ' There is no WHERE or ORDER BY, so the key taken is whichever row the query returns
            ' first.
            sql = "SELECT gk_id, gk_key_private FROM T_GRPKEY"
            result = _dbc.SelectData(sql)
            If result IsNot Nothing AndAlso result.Tables(0).Rows.Count > 0 Then
                _id = CInt(result.Tables(0).Rows(0).Item(0))
                'ライセンスキーがあれば複合して行う
                Try
                    Try
                        _grp_prvKey = common.C_EncDec.DecryptString(Common.C_StringConverter.Null2Space(result.Tables(0).Rows(0).Item(1)), SECRET_PASSWORD & _licenseKey)
                    Catch ex As Exception
                        _grp_prvKey = common.C_EncDec.DecryptString(Common.C_StringConverter.Null2Space(result.Tables(0).Rows(0).Item(1)), SECRET_PASSWORD)
                    End Try
                Catch ex As Exception
                    _grp_prvKey = GarvaNex.Common.C_EncDec.DecryptString(GarvaNex.Common.C_StringConverter.Null2Space(result.Tables(0).Rows(0).Item(1)), SECRET_PASSWORD)
                End Try
            Else
                _id = -1
                _grp_prvKey = ""
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub InsertGKey(ByVal key As String, ByVal keyId As Integer)
        Dim gkid As String = _dbc.GetNewId("T_GRPKEY", "gk_id")
        ' An empty id from GetNewId ends the method silently, and nothing is inserted.
        If gkid = "" Then Exit Sub

        Dim sql As String = ""
        ' The values go in by column position: id, key text with quotes doubled, then keyId. The
        ' key is stored exactly as passed; this method encrypts nothing.
        sql = "INSERT INTO T_GRPKEY VALUES(" & gkid & ", '" & Replace(key, "'", "''") & "', " & keyId.ToString() & ")"
        _dbc.UpdateData(sql)
    End Sub

    ''' <summary>
    ''' The order here is the reverse of the lookups above: plain password first, then the
    ''' license-suffixed one, then plain again. If all three throw, the result is an empty string
    ''' rather than an exception.
    ''' </summary>
    Public Function EasyDecrypt(ByVal key As String) As String
        Try
            Try
                Return GarvaNex.Common.C_EncDec.DecryptString(key, SECRET_PASSWORD)
            Catch ex As Exception
                Return common.C_EncDec.DecryptString(key, SECRET_PASSWORD & _licenseKey)
            End Try
        Catch ex2 As Exception
            Try
                Return common.C_EncDec.DecryptString(key, SECRET_PASSWORD)
            Catch ex3 As Exception
                Return ""
            End Try
        End Try
    End Function

    Public Function CopyAllData(tbl As DataTable) As Boolean
        Try
            Dim drow, cp As DataRow
            Dim sql As String = "DELETE FROM T_GRPKEY"
            ' A separate connection is opened on CONNECTION_STRING instead of using _dbc, and the
            ' DELETE result is not checked.
            Dim dbc As New GarvaNex.Common.TcDbClassLite(CONNECTION_STRING, "T_GRPKEY")
            dbc.UpdateData(sql)
            Dim ds As New DataSet
            ' Fill supplies the T_GRPKEY schema that NewRow builds the copied rows from.
            dbc.DataAdapterCe.Fill(ds)
            drow = Nothing
            For Each cp In tbl.Rows
                drow = ds.Tables(0).NewRow
                ' The loop runs over the source table's columns, so tbl must not have more columns
                ' than T_GRPKEY.
                For i As Integer = 0 To tbl.Columns.Count - 1
                    drow.Item(i) = cp.Item(i)
                Next
                ds.Tables(0).Rows.Add(drow)
            Next
            dbc.DataAdapterCe.Update(ds)
            Return True
        Catch ex As Exception
            ' Any exception becomes False.
            Return False
        End Try
    End Function
End Class
