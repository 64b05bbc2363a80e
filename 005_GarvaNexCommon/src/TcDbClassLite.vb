' Wraps one SQL Server Compact connection together with a data adapter and command builder for a
' single table. Over that connection it offers plain queries, non-query updates and two styles of
' transaction. The connection string comes either from the constructor or NewConnection, or is
' built by GetConstr from FileFullPath and Password. SelectData, GetNewId and the one-argument
' UpdateData open and close the connection themselves, so they expect it closed. The transaction
' methods leave it open until an End method closes it: DoBeginTransaction hands the transaction to
' the caller, while DoBeginTransactionAuto keeps it in the shared field.
Imports System.Data.SqlServerCe
Public Class TcDbClassLite

#Region "変数定義"
    ''' <summary>
    ''' Created by the parameterised constructor or NewConnection; the default constructor leaves it
    ''' Nothing, so Open, SelectData and the update methods fail until NewConnection has run.
    ''' </summary>
    Private _connectionCe As SqlCeConnection
    Private _dataAdapterCe As SqlCeDataAdapter
    Private _comandBuilderCe As SqlCeCommandBuilder
    ''' <summary>
    ''' Shared by both transaction styles and by the one-argument UpdateData, so each of them
    ''' overwrites whatever transaction the field held before.
    ''' </summary>
    Private _TrnsactionCe As SqlCeTransaction
    Private _pFileFillPath As String = ""
    Private _Password As String
    ''' <summary>
    ''' Replaced by NewTableInfomation each time it runs; no other shown method reads it.
    ''' </summary>
    Private _newTable As C_TableManager
#End Region

#Region "プロパティ定義"
    ''' <summary>
    ''' Relative to the data directory, because GetConstr places it straight after the
    ''' |DataDirectory| token; NewConnection uses it only when no connection string is passed.
    ''' </summary>
    Property FileFullPath() As String
        Get
            Return _pFileFillPath
        End Get
        Set(ByVal Value As String)
            _pFileFillPath = Value
        End Set
    End Property

    ''' <summary>
    ''' Appended to the connection string by GetConstr only when non-empty.
    ''' </summary>
    Property Password() As String
        Get
            Return _Password
        End Get
        Set(ByVal value As String)
            _Password = value
        End Set
    End Property


    Property NewTable() As C_TableManager
        Get
            Return _newTable
        End Get
        Set(ByVal value As C_TableManager)
            _newTable = value
        End Set
    End Property

    ''' <summary>
    ''' NewConnection and the transaction-begin methods replace this adapter, and SelectData and
    ''' GetNewId overwrite its SelectCommand, so a reference taken earlier by a caller can go stale.
    ''' </summary>
    Property DataAdapterCe() As SqlCeDataAdapter
        Get
            Return _dataAdapterCe
        End Get
        Set(ByVal Value As SqlCeDataAdapter)
            _dataAdapterCe = Value
        End Set
    End Property

    Property CommandBuilderCe() As SqlCeCommandBuilder
        Get
            Return _comandBuilderCe
        End Get
        Set(ByVal Value As SqlCeCommandBuilder)
            _comandBuilderCe = Value
        End Set
    End Property
#End Region

#Region "コンストラクタ"

    ''' <summary>
    ''' デフォルトコンストコンストラクタ
    ''' </summary>
    Public Sub New()
        ' An unset or empty setting stops construction; otherwise every member starts as Nothing
        ' or empty, and NewConnection must be called before use.
        If My.Settings.connectionCe = Nothing Then
            Throw New DataException()
        Else
            _dataAdapterCe = Nothing
            _connectionCe = Nothing
            _TrnsactionCe = Nothing
            _pFileFillPath = ""
        End If
    End Sub

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="constr">接続文字列</param>
    ''' <param name="tableName">テーブル名</param>
    Public Sub New(ByVal constr As String, Optional ByVal tableName As String = "")
        Try
            ' The connection is only created here, not opened.
            _connectionCe = New SqlCeConnection(constr)

            ' With a table name the builder generates the insert, delete and update commands at
            ' once; the builder needs key columns for update and delete, so a table without a
            ' primary key makes construction throw.
            If tableName <> "" Then
                _dataAdapterCe = New SqlCeDataAdapter("SELECT * FROM " & tableName, _connectionCe)
                _comandBuilderCe = New SqlCeCommandBuilder(_dataAdapterCe)
                _dataAdapterCe.DeleteCommand = _comandBuilderCe.GetDeleteCommand()
                _dataAdapterCe.InsertCommand = _comandBuilderCe.GetInsertCommand()
                _dataAdapterCe.UpdateCommand = _comandBuilderCe.GetUpdateCommand()
            Else
                ' An adapter with no commands, so SelectData and GetNewId can still attach their
                ' own SelectCommand to it.
                _dataAdapterCe = New SqlCeDataAdapter
            End If
            _TrnsactionCe = Nothing
            _pFileFillPath = ""
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

#Region "メソッド定義"

#Region "基本コマンド"
    ''' <summary>
    ''' Rebuilds the connection and adapter, disposing any previous connection first. An explicit
    ''' connection string wins over FileFullPath, and with neither one it throws.
    ''' </summary>
    Public Sub NewConnection(Optional ByVal constrIn As String = "", Optional ByVal tblName As String = "")
        Try
            If Not _connectionCe Is Nothing Then
                _connectionCe.Dispose()
                _connectionCe = Nothing
            End If

            Dim constr As String = ""
            'DirectPathが指定されればprivateパスは無効
            If constrIn <> "" Then
                constr = constrIn
            ElseIf _pFileFillPath <> "" Then
                ' Example: FileFullPath "a.sdf" with no password gives "Data
                ' Source=|DataDirectory|a.sdf;Persist Security Info=True".
                constr = GetConstr()
            Else
                Dim ex As New System.Exception("DBパス不明")
                Throw ex
            End If

            'Constructorでできることがわかった
            _connectionCe = New SqlCeConnection(constr)

            ' Same adapter setup as the parameterised constructor, so the adapter's commands now
            ' belong to the new connection.
            If tblName <> "" Then
                _dataAdapterCe = New SqlCeDataAdapter("SELECT * FROM " & tblName, _connectionCe)
                _comandBuilderCe = New SqlCeCommandBuilder(_dataAdapterCe)
                _dataAdapterCe.DeleteCommand = _comandBuilderCe.GetDeleteCommand()
                _dataAdapterCe.InsertCommand = _comandBuilderCe.GetInsertCommand()
                _dataAdapterCe.UpdateCommand = _comandBuilderCe.GetUpdateCommand()
            Else
                _dataAdapterCe = New SqlCeDataAdapter
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 開く
    ''' </summary>
    ''' <returns>成否</returns>
    Public Function Open() As Boolean
        Try
            ' Errors are rethrown, so in practice this returns True or throws; the same holds for
            ' Close and Dispose.
            _connectionCe.Open()
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' 閉じる
    ''' </summary>
    Public Function Close() As Boolean
        Try
            _connectionCe.Close()
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    Public Function Dispose() As Boolean
        Try
            ' Only the connection is disposed; the adapter and builder are left as they are.
            _connectionCe.Dispose()
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Runs the query through the shared adapter into a new DataSet. Any error, including a
    ''' connection that is already open or an adapter left Nothing, yields Nothing instead of an
    ''' exception.
    ''' </summary>
    Public Function SelectData(ByVal query As String) As DataSet
        Dim ds As New DataSet
        Try
            Dim cmd As SqlCeCommand = New SqlCeCommand(query, _connectionCe)
            _connectionCe.Open()
            _dataAdapterCe.SelectCommand = cmd
            _dataAdapterCe.Fill(ds)

        Catch ex As Exception
            ds = Nothing
        Finally
            ' Closing on every exit keeps the connection closed between calls, which the other
            ' self-opening methods rely on.
            If _connectionCe.State = ConnectionState.Open Then
                _connectionCe.Close()
            End If
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Returns the lowest non-negative integer missing from the column, as a string. Example:
    ''' values 0, 1, 3 take the count to 1 and then 2, and 2 &lt; 3 returns "2". Values 1, 2 return
    ''' "0" at once, and 0 to 4 with no gap return "5".
    ''' </summary>
    Public Function GetNewId(ByVal tableName As String, ByVal fieldName As String) As String
        Dim ds As New DataSet
        Dim count As Integer = 0
        ' Sorting in SQL is what lets the loop stop at the first gap rather than scan every value.
        Dim sql As String =
            "SELECT " & fieldName & " FROM " &
            tableName & " ORDER BY " & fieldName
        Try
            Dim cmd As SqlCeCommand = New SqlCeCommand(sql, _connectionCe)
            _connectionCe.Open()
            _dataAdapterCe.SelectCommand = cmd
            _dataAdapterCe.Fill(ds)

            'https://social.msdn.microsoft.com/Forums/ja-JP/e3dcdd8b-4f8a-4351-8d28-69b6f5ee505e/sqlcecheck?forum=linqtosqlja

            If Not ds Is Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then
                For Each dr As DataRow In ds.Tables(0).Rows
                    ' The values come ascending, so the first one above the count marks a gap. A
                    ' duplicate or smaller value still advances the count. For 0,0 the result is
                    ' "2". A null field makes CInt throw, which lands in the Catch below.
                    If count >= CInt(dr(0)) Then
                        count += 1
                    Else
                        Return count.ToString
                    End If
                Next dr
                ' A count of Integer.MaxValue is reported as "" rather than as an id.
                If count > 2147483646 Then
                    Return ""
                Else
                    Return count.ToString
                End If
            Else
                ' A table with no rows yields "0", the lowest possible id.
                If Not ds Is Nothing Then
                    Return "0"
                Else
                    Return ""
                End If
            End If

        Catch ex As Exception
            ds = Nothing
        Finally
            If _connectionCe.State = ConnectionState.Open Then
                _connectionCe.Close()
            End If
        End Try
        ' Reached only after an exception, which is reported as "".
        Return ""
    End Function

    ''' <summary>
    ''' Runs one statement inside its own transaction and returns the affected row count. It opens
    ''' the connection itself, so it expects the connection closed, and it closes it again on exit.
    ''' </summary>
    Public Function UpdateData(ByVal query As String) As Integer
        Try
            Dim cmd As SqlCeCommand = New SqlCeCommand(query, _connectionCe)
            Dim ret As Integer
            _connectionCe.Open()
            ' The new transaction is stored in the shared field, replacing any transaction held
            ' there.
            _TrnsactionCe = _connectionCe.BeginTransaction()
            cmd.Transaction = _TrnsactionCe
            ret = cmd.ExecuteNonQuery()
            _TrnsactionCe.Commit()
            Return ret
        Catch ex As Exception
            Try
                If Not _TrnsactionCe Is Nothing Then
                    _TrnsactionCe.Rollback()
                End If
            Catch exRoll As Exception
            Finally
                ' The return value is set through the function name; nothing overrides it
                ' afterwards, so every failure yields -1 whether or not the rollback succeeded,
                ' and rollback errors are dropped.
                UpdateData = -1
            End Try
        Finally
            If _connectionCe.State = ConnectionState.Open Then
                _connectionCe.Close()
            End If
        End Try
    End Function
#End Region

#Region "External Transaction"
    ''' <summary>
    ''' Returns the open transaction, or Nothing on any error, after which the connection is closed
    ''' and a transaction begun here ends with it. With no table name and no InsertCommand on the
    ''' adapter, the transaction is returned unbound, for UpdateData.
    ''' </summary>
    Public Function DoBeginTransaction(Optional ByVal tblName As String = "") As Object
        Try
            ' Checking the state lets this be called with the connection either open or closed.
            If _connectionCe.State <> ConnectionState.Open Then
                _connectionCe.Open()
            End If

            ' The transaction is begun before the adapter is rebuilt, so the commands bound below
            ' can be attached to it.
            _TrnsactionCe = _connectionCe.BeginTransaction

            If Not _dataAdapterCe Is Nothing Then
                If tblName <> "" Then
                    _dataAdapterCe.Dispose()
                    _dataAdapterCe = New SqlCeDataAdapter("SELECT * FROM " & tblName, _connectionCe)
                    _comandBuilderCe = New SqlCeCommandBuilder(_dataAdapterCe)
                    If Not _dataAdapterCe.InsertCommand Is Nothing Then
                        _dataAdapterCe.InsertCommand.Transaction.Dispose()
                        _dataAdapterCe.DeleteCommand.Transaction.Dispose()
                        _dataAdapterCe.UpdateCommand.Transaction.Dispose()
                    End If
                    _dataAdapterCe.InsertCommand = _comandBuilderCe.GetInsertCommand()
                    _dataAdapterCe.DeleteCommand = _comandBuilderCe.GetDeleteCommand()
                    _dataAdapterCe.UpdateCommand = _comandBuilderCe.GetUpdateCommand()
                Else
                    ' With no table name but an adapter that already has commands, those commands
                    ' are kept and rebound to the new transaction below.
                    If _dataAdapterCe.InsertCommand Is Nothing Then Return _TrnsactionCe
                End If
            Else
                If tblName <> "" Then
                    _dataAdapterCe = New SqlCeDataAdapter("SELECT * FROM " & tblName, _connectionCe)
                    _comandBuilderCe = New SqlCeCommandBuilder(_dataAdapterCe)
                    _dataAdapterCe.InsertCommand = _comandBuilderCe.GetInsertCommand()
                    _dataAdapterCe.DeleteCommand = _comandBuilderCe.GetDeleteCommand()
                    _dataAdapterCe.UpdateCommand = _comandBuilderCe.GetUpdateCommand()
                Else
                    Return _TrnsactionCe
                End If
            End If

            ' Binding all three commands lets DataAdapterCe.Update write inside the returned
            ' transaction.
            _dataAdapterCe.InsertCommand.Transaction = _TrnsactionCe
            _dataAdapterCe.UpdateCommand.Transaction = _TrnsactionCe
            _dataAdapterCe.DeleteCommand.Transaction = _TrnsactionCe

            Return _TrnsactionCe

        Catch ex As Exception
            ' A transaction begun before the failure is not rolled back here; it ends only through
            ' the close.
            If Not _connectionCe Is Nothing Then _connectionCe.Close()
            Return Nothing
        End Try
    End Function

#End Region

#Region "Internal Transaction"

    ''' <summary>
    ''' Same setup as DoBeginTransaction, but the transaction is kept in the field for
    ''' UpdateDataAuto and DoEndTransactionAuto. It returns True even when no commands were bound,
    ''' and False on any error, after which the connection is closed as in DoBeginTransaction.
    ''' </summary>
    Public Function DoBeginTransactionAuto(Optional ByVal tblName As String = "") As Boolean
        Try
            ' Identical steps to DoBeginTransaction; only the return value differs, since the
            ' transaction stays in the field.
            If _connectionCe.State <> ConnectionState.Open Then
                _connectionCe.Open()
            End If

            _TrnsactionCe = _connectionCe.BeginTransaction

            If Not _dataAdapterCe Is Nothing Then
                If tblName <> "" Then
                    _dataAdapterCe.Dispose()
                    _dataAdapterCe = New SqlCeDataAdapter("SELECT * FROM " & tblName, _connectionCe)
                    _comandBuilderCe = New SqlCeCommandBuilder(_dataAdapterCe)
                    If Not _dataAdapterCe.InsertCommand Is Nothing Then
                        _dataAdapterCe.InsertCommand.Transaction.Dispose()
                        _dataAdapterCe.DeleteCommand.Transaction.Dispose()
                        _dataAdapterCe.UpdateCommand.Transaction.Dispose()
                    End If
                    _dataAdapterCe.InsertCommand = _comandBuilderCe.GetInsertCommand()
                    _dataAdapterCe.DeleteCommand = _comandBuilderCe.GetDeleteCommand()
                    _dataAdapterCe.UpdateCommand = _comandBuilderCe.GetUpdateCommand()
                Else
                    If _dataAdapterCe.InsertCommand Is Nothing Then Return True
                End If
            Else
                If tblName <> "" Then
                    _dataAdapterCe = New SqlCeDataAdapter("SELECT * FROM " & tblName, _connectionCe)
                    _comandBuilderCe = New SqlCeCommandBuilder(_dataAdapterCe)
                    _dataAdapterCe.InsertCommand = _comandBuilderCe.GetInsertCommand()
                    _dataAdapterCe.DeleteCommand = _comandBuilderCe.GetDeleteCommand()
                    _dataAdapterCe.UpdateCommand = _comandBuilderCe.GetUpdateCommand()
                Else
                    Return True
                End If
            End If

            _dataAdapterCe.InsertCommand.Transaction = _TrnsactionCe
            _dataAdapterCe.UpdateCommand.Transaction = _TrnsactionCe
            _dataAdapterCe.DeleteCommand.Transaction = _TrnsactionCe

            Return True
        Catch ex As Exception
            If Not _connectionCe Is Nothing Then _connectionCe.Close()
            Return False
        End Try
    End Function

#End Region

#Region "External Transaction Update"
    ''' <summary>
    ''' Runs the statement on the caller's transaction without opening the connection, so
    ''' DoBeginTransaction must have succeeded first. Returns the row count, or -1 after rolling
    ''' back and closing the connection; if Rollback itself throws, that exception reaches the
    ''' caller after the close.
    ''' </summary>
    Public Function UpdateData(ByVal sql As String, ByVal trn As SqlCeTransaction) As Integer
        Dim ret As Integer = 0
        Try
            Dim cmd As SqlCeCommand = New SqlCeCommand(sql, _connectionCe, trn)
            ret = cmd.ExecuteNonQuery()
        Catch ex As Exception
            ret = -1
            Try
                If Not trn Is Nothing Then trn.Rollback()
            Finally
                If Not _connectionCe Is Nothing Then
                    _connectionCe.Close()
                End If
            End Try
        End Try
        Return ret
    End Function

#End Region

#Region "Internal Transaction Update"
    ''' <summary>
    ''' Counterpart for the field transaction. It neither opens the connection nor begins a
    ''' transaction, so DoBeginTransactionAuto must come first; otherwise execution fails and -1 is
    ''' returned.
    ''' </summary>
    Public Function UpdateDataAuto(ByVal sql As String) As Integer
        Dim ret As Integer = 0
        Try
            Dim cmd As SqlCeCommand = New SqlCeCommand(sql, _connectionCe)
            cmd.Transaction = _TrnsactionCe
            ret = cmd.ExecuteNonQuery()
        Catch ex As Exception
            ret = -1

            Try
                ' Unlike the other failure paths, an exception from this Rollback is not caught
                ' and escapes to the caller, after the connection has been closed if it was open.
                If Not _TrnsactionCe Is Nothing Then _TrnsactionCe.Rollback()
            Finally
                If _connectionCe.State = ConnectionState.Open Then
                    _connectionCe.Close()
                End If
            End Try
        End Try
        Return ret
    End Function

#End Region

#Region "External Transaction End"
    ''' <summary>
    ''' mode True commits and False rolls back. The connection is closed in every case. If Commit or
    ''' Rollback fails, as on a transaction that a failed UpdateData has already rolled back, a
    ''' rollback is tried, its error is dropped, and False is returned.
    ''' </summary>
    Public Function DoEndTransaction(ByVal trn As SqlCeTransaction, Optional ByVal mode As Boolean = True) As Boolean
        Try
            If mode = True Then
                trn.Commit()
            Else
                trn.Rollback()
            End If
            Return True
        Catch ex As Exception
            Try
                If Not trn Is Nothing Then trn.Rollback()
            Catch exRoll As Exception
            End Try
            Return False
        Finally
            If Not _connectionCe Is Nothing Then
                _connectionCe.Close()
            End If
        End Try
    End Function

#End Region

#Region "Internal Transaction End"
    ''' <summary>
    ''' Commits on True and rolls back on False, then closes the connection. A field left Nothing,
    ''' or holding a transaction already ended by a failed UpdateDataAuto, makes the call fail and
    ''' return False. The field is not cleared afterwards.
    ''' </summary>
    Public Function DoEndTransactionAuto(Optional ByVal mode As Boolean = True) As Boolean
        Try
            If mode = True Then
                _TrnsactionCe.Commit()
            Else
                _TrnsactionCe.Rollback()
            End If
            Return True
        Catch ex As Exception
            Try
                If Not _TrnsactionCe Is Nothing Then _TrnsactionCe.Rollback()
            Catch exRoll As Exception
            End Try
            Return False
        Finally
            ' The close happens on every path, so a later begin call has to reopen the connection.
            If _connectionCe.State = ConnectionState.Open Then
                _connectionCe.Close()
            End If
        End Try
    End Function

#End Region

#Region "テーブル生成"
    ''' <summary>
    ''' Builds the connection string from FileFullPath and Password; NewConnection calls it when
    ''' given no string of its own.
    ''' </summary>
    Public Function GetConstr() As String
        Dim Constr As String = ""
        Constr =
            "Data Source=" & "|DataDirectory|" & _pFileFillPath & ";" &
            "Persist Security Info=True"
        If _Password <> "" Then
            Constr = Constr & ";Password=" & _Password
        End If

        Return Constr
    End Function

    ''' <summary>
    ''' Replaces the held table information with a new instance carrying only the given name, and
    ''' returns True unless creating it throws.
    ''' </summary>
    Public Function NewTableInfomation(ByVal tblName As String) As Boolean
        Try
            _newTable = New C_TableManager

            _newTable.Name = tblName


            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Adds no members; it only makes the base type available under a name nested in this class.
    ''' </summary>
    Class TableBuilder : Inherits GarvaNex.Common.C_TableManager
    End Class

    ''' <summary>
    ''' Likewise adds nothing to its base type.
    ''' </summary>
    Class FieldBuilder : Inherits GarvaNex.Common.C_NewField
    End Class

    Enum FILETYPE
        MDF
        SDF
        OLEDB_XLS
        OLEDB_CSV
    End Enum

#End Region


End Class
