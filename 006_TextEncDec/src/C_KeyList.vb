' Manages the T_PASSLIST table of public keys and their comments. It holds the current listing in
' LISTDATASET and a selected row id in SELECTID. SELECTKEY_COMMENT and SELECTED_KEY run a query
' for SELECTID on every read, and SELECTED_KEY also decrypts the key, trying SECRET_PASSWORD
' joined to LICENSEKEY before SECRET_PASSWORD alone. GetList reloads the listing and resets
' SELECTID to -1; it runs in the constructors, after a successful InsertKey and from RefreshList.
' DeletePublicKey first removes the matching group key through C_GrpKeyManager, then deletes the
' selected row.
Imports System.Data.SqlServerCe
Imports GarvaNex
Public Class C_keylist
    ''' <summary>
    ''' GetList resets this to -1, so set the selection again after any refresh.
    ''' </summary>
    Private _id As Integer
    Public Property SELECTID() As Integer
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            _id = value
        End Set
    End Property

    Public Property SELECTKEY_COMMENT() As String
        Get
            ' Each read queries the database for the current SELECTID instead of returning a
            ' stored value.
            Return GetComment()
        End Get
        Set(ByVal value As String)
            _selectKeyComment = value
        End Set
    End Property

    Public Property SELECTED_KEY() As String
        Get
            ' Each read queries and decrypts the key for the current SELECTID; see GetPublicKey
            ' for the fallback order.
            Return GetPublicKey()
        End Get
        Set(ByVal value As String)
            _selectPublicKey = value
        End Set
    End Property

    Public Property LISTDATASET() As DataSet
        Get
            Return _ds
        End Get
        Set(ByVal value As DataSet)
            _ds = value
        End Set
    End Property

    Private _selectKeyComment As String
    Private _selectPublicKey As String
    Private _ds As DataSet = Nothing
    ''' <summary>
    ''' The license key picks both the listing query in GetList and the first decryption password.
    ''' The constructors call GetList while this is still Nothing, and VB compares Nothing as equal
    ''' to "", so the first listing always uses the join query. Call RefreshList after setting the
    ''' key to load the plain listing.
    ''' </summary>
    Private _licenseKey As String
    Public Property LICENSEKEY() As String
        Get
            Return _licenseKey
        End Get
        Set(ByVal value As String)
            _licenseKey = value
        End Set
    End Property

    Private _con As GarvaNex.Common.TcDbClassLite

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Sub New()
        _selectKeyComment = ""
        _con = New GarvaNex.Common.TcDbClassLite(CONNECTION_STRING, "")
        GetList()
    End Sub

    Sub New(targetdb As String)
        _selectKeyComment = ""
        _con = New GarvaNex.Common.TcDbClassLite(CONNECTION_STRING.Replace(NOWDBFILE, targetdb), "")
        GetList()
    End Sub

    ''' <summary>
    ''' 公開鍵を挿入する
    ''' </summary>
    ''' <param name="coment">コメント</param>
    ''' <param name="key">公開鍵</param>
    ''' <param name="id">戻り値</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function InsertKey(ByVal coment As String, ByVal key As String, Optional ByRef id As String = "") As Boolean
        Try
            ' id is ByRef, so the caller receives the new id even if the INSERT then affects no
            ' rows. An empty id returns False.
            id = _con.GetNewId("T_PASSLIST", "pl_id")
            If id <> "" Then
                ' The values go in by column position: id, comment, key, with quotes doubled. True
                ' is returned once an id exists, and only a positive row count triggers the
                ' reload.
                If _con.UpdateData("INSERT INTO T_PASSLIST VALUES(" & id & ", '" & Replace(coment, "'", "''") & "', '" & Replace(key, "'", "''") & "')") > 0 Then
                    GetList()
                End If
            Else
                Return False
            End If
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' 公開鍵を削除する
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function DeletePublicKey() As Boolean
        Try
            ' The manager gets the same license key so that its decryption attempts match this
            ' class's. Its group key row is deleted only when the lookup found a non-empty key.
            Dim grpMng As New C_GrpKeyManager
            grpMng.LICENSEKEY = _licenseKey
            grpMng.GetGrpKeyId(_id.ToString)
            If grpMng.GrpPrivateKey <> "" Then
                grpMng.DeletePrivateKey()
            End If

            ' Returns True only when a T_PASSLIST row with the selected id was deleted.
            Dim res As Integer = _con.UpdateData("DELETE FROM T_PASSLIST WHERE pl_id=" & _id.ToString())
            If res > 0 Then Return True
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' 引数で指定されたコメントを返す
    ''' </summary>
    ''' <param name="plid">対象のシーケンスナンバー</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetComment(ByVal plid As Integer) As String
        Try
            ' This public overload takes the id as an argument; the private GetComment below uses
            ' SELECTID instead. A missing row gives the fixed text meaning that no comment was
            ' entered.
            Dim set_com As DataSet = _con.SelectData("SELECT pl_comment FROM T_PASSLIST WHERE pl_id=" & plid.ToString)
            If set_com IsNot Nothing AndAlso set_com.Tables(0).Rows.Count > 0 Then
                Return Common.C_StringConverter.Null2Space(set_com.Tables(0).Rows(0).Item(0))
            End If
            Return "コメントが未入力"
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' リストを更新する
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function RefreshList() As Boolean
        ' Reloading also resets SELECTID to -1.
        GetList()
    End Function

    Public Function CopyAllData(tbl As DataTable) As Boolean
        Dim dbc As GarvaNex.Common.TcDbClassLite = Nothing
        Dim trn As SqlCeTransaction = Nothing
        Try
            Dim drow, cp As DataRow
            Dim sql As String = "DELETE FROM T_PASSLIST"
            dbc = New GarvaNex.Common.TcDbClassLite(CONNECTION_STRING, "T_PASSLIST")
            ' The DELETE and the inserts run in one transaction, rolled back if any step fails.
            trn = dbc.DoBeginTransaction()
            If dbc.UpdateData(sql, trn) < 0 Then Return False
            Dim ds As New DataSet
            ' Fill supplies the T_PASSLIST schema that NewRow builds the copied rows from.
            dbc.DataAdapterCe.Fill(ds)
            drow = Nothing
            For Each cp In tbl.Rows
                drow = ds.Tables(0).NewRow
                ' The loop runs over the source table's columns, so tbl must not have more columns
                ' than T_PASSLIST.
                For i As Integer = 0 To tbl.Columns.Count - 1
                    drow.Item(i) = cp.Item(i)
                Next
                ds.Tables(0).Rows.Add(drow)
            Next
            dbc.DataAdapterCe.Update(ds)
            Return dbc.DoEndTransaction(trn)
        Catch ex As Exception
            If dbc IsNot Nothing Then dbc.DoEndTransaction(trn, False)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' データセットを更新する
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetList() As DataSet
        Try
            _id = -1
            If _licenseKey <> "" Then
                _ds = _con.SelectData("SELECT * FROM T_PASSLIST")
            Else
                ' DISTINCT removes the repeated rows that the join produces when there are several
                ' T_GRPKEY rows.
                Dim sql As String = "SELECT DISTINCT pl_id, pl_comment, pl_public_key FROM T_PASSLIST LEFT JOIN T_GRPKEY ON pl_id != gk_pl_id"
                _ds = _con.SelectData(sql)
            End If
            ' Captions are set by position to ID, description and public key, so the first three
            ' columns must come in that order.
            If _ds IsNot Nothing AndAlso _ds.Tables.Count > 0 Then
                _ds.Tables(0).Columns(0).Caption = "ID"
                _ds.Tables(0).Columns(1).Caption = "説　明"
                _ds.Tables(0).Columns(2).Caption = "公開鍵"
            End If
            Return _ds
        Catch ex As Exception
            ' On an error, Nothing is returned, and _ds keeps whatever it held before.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' 選択されたシーケンスナンバーのコメントを返す
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetComment() As String
        Try
            Dim set_com As DataSet = _con.SelectData("SELECT pl_comment FROM T_PASSLIST WHERE pl_id=" & _id.ToString)
            If set_com IsNot Nothing AndAlso set_com.Tables(0).Rows.Count > 0 Then
                Return Common.C_StringConverter.Null2Space(set_com.Tables(0).Rows(0).Item(0))
            End If
            Return "コメントが未入力"
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' 選択されたシーケンスナンバーの公開鍵を返す
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetPublicKey() As String
        Try
            Dim set_key As DataSet = _con.SelectData("SELECT pl_public_key FROM T_PASSLIST WHERE pl_id=" & _id.ToString)
            ' When no row exists, the method returns the fixed text meaning "no key" instead of
            ' Nothing, so callers must compare against that text.
            If set_key IsNot Nothing AndAlso set_key.Tables(0).Rows.Count > 0 Then
                Try
                    ' The license-suffixed password is tried first, then the plain one, then the
                    ' plain one through the fully qualified class. An exception from the last
                    ' attempt reaches the outer Catch and is rethrown.
                    Return common.C_EncDec.DecryptString(common.C_StringConverter.Null2Space(set_key.Tables(0).Rows(0).Item(0)), SECRET_PASSWORD & _licenseKey)
                Catch ex As Exception
                    Try
                        Return common.C_EncDec.DecryptString(common.C_StringConverter.Null2Space(set_key.Tables(0).Rows(0).Item(0)), SECRET_PASSWORD)
                    Catch ex2 As Exception
                        Return GarvaNex.Common.C_EncDec.DecryptString(GarvaNex.Common.C_StringConverter.Null2Space(set_key.Tables(0).Rows(0).Item(0)), SECRET_PASSWORD)
                    End Try
                End Try
            End If
            Return "鍵がない"
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' プライベートキーを含んでいるかを返す
    ''' </summary>
    ''' <param name="key">公開鍵</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsWithPrivateKey(key As String) As Boolean
        Try
            ' The match is against pl_public_key exactly as it sits in LISTDATASET, not against
            ' the decrypted text that SELECTED_KEY returns. No match throws an exception with the
            ' message "DB error".
            Dim row As DataRow() = _ds.Tables(0).Select("pl_public_key='" & Replace(key, "'", "''") & "'")
            If row.Length = 0 Then Throw New Exception("DBエラー")
            Dim id As String = CType(row(0).Item(0), String)
            Dim dbc As New GarvaNex.Common.TcDbClassLite(CONNECTION_STRING, "T_GRPKEY")
            Dim rs As DataSet = _
                dbc.SelectData("SELECT * FROM T_GRPKEY WHERE gk_pl_id='" & Replace(id, "'", "''") & "'")
            ' True when at least one group key row references this public key's id.
            If rs IsNot Nothing AndAlso rs.Tables(0).Rows.Count > 0 Then
                Return True
            End If
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class
