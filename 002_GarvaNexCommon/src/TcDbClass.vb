' Wraps four ADO.NET back ends behind one object: SQL Server through SqlClient, SQL Server Compact
' through SqlServerCe, and Excel workbooks and delimited text files through OleDb. Each back end
' has its own connection, adapter, command builder and transaction field, chosen per call by a
' FILETYPE argument. A constructor or NewConnection creates the fields for one type, and later
' calls must pass that same type, since most methods touch only the fields of the type they
' receive. SelectData, GetNewId and the type-based UpdateData open, use and close the connection
' within one call. For work that spans calls, DoBeginTransaction with the trn overloads of
' UpdateData and DoEndTransaction, or the three Auto methods, keep the connection open and share
' the stored transaction fields until the end call closes it. GetConstr turns FileFullPath and the
' header, IMEX and password settings into connection strings for SDF, XLS and CSV.
Imports System.Data.SqlClient
Imports System.Data.SqlServerCe
Imports System.Data.OleDb

Public Class TcDbClass
    ''' <summary>
    ''' Fields for FILETYPE.MDF. The SqlTransaction overloads of UpdateData and DoEndTransaction
    ''' also use _connection, whatever type they were begun with.
    ''' </summary>
    Private _connection As SqlConnection
    Private _dataAdapter As SqlDataAdapter
    Private _comandBuilder As SqlCommandBuilder
    Private _CommitStat As Boolean
    ''' <summary>
    ''' Set by UpdateData, DoBeginTransaction and DoBeginTransactionAuto for MDF, and read by
    ''' UpdateDataAuto, DoEndTransactionAuto and the rollback in UpdateData. Only the constructors
    ''' clear it, so after a commit or rollback it still holds the finished transaction.
    ''' </summary>
    Private _Trnsaction As SqlTransaction

    ''' <summary>
    ''' Fields for FILETYPE.SDF, used in the same way as the MDF set but with the Compact types.
    ''' </summary>
    Private _connectionCe As SqlCeConnection
    Private _dataAdapterCe As SqlCeDataAdapter
    Private _comandBuilderCe As SqlCeCommandBuilder
    Private _TrnsactionCe As SqlCeTransaction

    ''' <summary>
    ''' Fields for FILETYPE.OLEDB_XLS, an Excel workbook read through OleDb.
    ''' </summary>
    Private _connectionXls As OleDbConnection
    Private _dataAdapterXls As OleDbDataAdapter
    Private _dataAdapterXlsR As OleDbDataReader
    Private _comandBuilderXls As OleDbCommandBuilder
    Private _TransactionXls As OleDbTransaction

    ''' <summary>
    ''' Fields for FILETYPE.OLEDB_CSV, a folder of delimited text files read through OleDb.
    ''' </summary>
    Private _connectionCsv As OleDbConnection
    Private _dataAdapterCsv As OleDbDataAdapter
    Private _dataAdapterCsvR As OleDbDataReader
    Private _comandBuilderCsv As OleDbCommandBuilder
    Private _TransactionCsv As OleDbTransaction

    ''' <summary>
    ''' Only GetConstr reads this. When True, it adds IMEX=1 to the Excel extended properties.
    ''' </summary>
    Private _pIsIMEX As Boolean         'EXCEL用IMEX
    ''' <summary>
    ''' GetConstr reads this. For SDF, XLS and CSV, NewConnection consults it only when no
    ''' connection string is passed. Both constructors reset it to an empty string, so it has to be
    ''' set after construction.
    ''' </summary>
    Private _pFileFillPath As String = "" 'MDF,SDF保存Folder,別データファイルのFullPathName,TXT保存Folder
    ''' <summary>
    ''' Becomes HDR=YES or HDR=NO in the XLS and CSV strings from GetConstr. This tells the driver
    ''' whether the first row holds column names.
    ''' </summary>
    Private _pIsHeaderFieldUse As Boolean = False '1行目をフィールド名として使用
    Private _LoginID As String 'ログインID
    ''' <summary>
    ''' Appended as Password= to the SDF string from GetConstr when it is not empty. The other types
    ''' ignore it.
    ''' </summary>
    Private _Password As String 'パスワード
    ''' <summary>
    ''' NewTableInfomation replaces this, and NewTable exposes it.
    ''' </summary>
    Private _newTable As C_TableManager 'テーブル定義作成用

    ''' <summary>
    ''' Like the other option properties, this only stores a value. It takes effect the next time
    ''' GetConstr runs, so set it before calling NewConnection.
    ''' </summary>
    Property IsIMEX() As Boolean
        Get
            Return _pIsIMEX
        End Get
        Set(ByVal value As Boolean)
            _pIsIMEX = value
        End Set
    End Property
    ''' <summary>
    ''' How this is used depends on the type GetConstr builds for. For SDF it is joined after
    ''' |DataDirectory|, for CSV it is reduced to its folder, and for XLS its last four characters
    ''' are cut off.
    ''' </summary>
    Property FileFullPath() As String
        Get
            Return _pFileFillPath
        End Get
        Set(ByVal value As String)
            _pFileFillPath = value
        End Set
    End Property
    Property IsHeaderFieldUse() As Boolean
        Get
            Return _pIsHeaderFieldUse
        End Get
        Set(ByVal value As Boolean)
            _pIsHeaderFieldUse = value
        End Set
    End Property
    Property LoginID() As String
        Get
            Return _LoginID
        End Get
        Set(ByVal value As String)
            _LoginID = value
        End Set
    End Property
    ''' <summary>
    ''' Concatenated into the SDF connection string. Persist Security Info=True there keeps it in
    ''' the connection's ConnectionString after the connection opens.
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
    ''' Selects the back end for each call: MDF uses SqlClient, SDF uses SqlServerCe, and OLEDB_XLS
    ''' and OLEDB_CSV use OleDb. Most methods default to MDF when the argument is left out.
    ''' </summary>
    Enum FILETYPE
        MDF
        SDF
        OLEDB_XLS
        OLEDB_CSV
    End Enum
    ''' <summary>
    ''' テーブル定義作成用クラス
    ''' </summary>
    Public Class TableBuilder : Inherits C_TableManager
    End Class
    ''' <summary>
    ''' テーブル定義作成用クラス
    ''' </summary>
    Public Class FieldBuilder : Inherits C_NewField
    End Class

    ''' <summary>
    ''' データアダプター
    ''' </summary>
    Public Property DataAdapter() As SqlDataAdapter
        Get
            Return _dataAdapter
        End Get
        Set(ByVal value As SqlDataAdapter)
            ' Setting an adapter here replaces the one built by the constructors or NewConnection.
            ' SelectData and GetNewId overwrite its SelectCommand on every call, and the
            ' begin-transaction methods may dispose and replace it when they are given a table
            ' name.
            _dataAdapter = value
        End Set
    End Property
    ''' <summary>
    ''' データアダプター
    ''' </summary>
    Public Property DataAdapterCe() As SqlCeDataAdapter
        Get
            Return _dataAdapterCe
        End Get
        Set(ByVal value As SqlCeDataAdapter)
            ' The Compact adapter follows the same rules as the MDF one: SelectData and GetNewId
            ' replace its SelectCommand, and a begin call with a table name rebuilds it.
            _dataAdapterCe = value
        End Set
    End Property
    ''' <summary>
    ''' データアダプター
    ''' </summary>
    Public Property DataAdapterXls() As OleDbDataAdapter
        Get
            Return _dataAdapterXls
        End Get
        Set(ByVal value As OleDbDataAdapter)
            _dataAdapterXls = value
        End Set
    End Property
    ''' <summary>
    ''' データアダプター
    ''' </summary>
    Public Property DataAdapterCsv() As OleDbDataAdapter
        Get
            Return _dataAdapterCsv
        End Get
        Set(ByVal value As OleDbDataAdapter)
            _dataAdapterCsv = value
        End Set
    End Property

    ''' <summary>
    ''' アダプタ用コマンドビルダー
    ''' </summary>
    Public Property CommandBuilder() As SqlCommandBuilder
        Get
            Return _comandBuilder
        End Get
        Set(ByVal value As SqlCommandBuilder)
            ' The builder is replaced whenever a constructor, NewConnection or a begin-transaction
            ' call receives a table name.
            _comandBuilder = value
        End Set
    End Property
    ''' <summary>
    ''' アダプタ用コマンドビルダー
    ''' </summary>
    Public Property CommandBuilderCe() As SqlCeCommandBuilder
        Get
            Return _comandBuilderCe
        End Get
        Set(ByVal value As SqlCeCommandBuilder)
            _comandBuilderCe = value
        End Set
    End Property
    ''' <summary>
   ''' アダプタ用コマンドビルダー
   ''' </summary>
    Public Property CommandBuilderXls() As OleDbCommandBuilder
        Get
            Return _comandBuilderXls
        End Get
        Set(ByVal value As OleDbCommandBuilder)
            _comandBuilderXls = value
        End Set
    End Property
    ''' <summary>
    ''' アダプタ用コマンドビルダー
    ''' </summary>
    Public Property CommandBuilderCsv() As OleDbCommandBuilder
        Get
            Return _comandBuilderCsv
        End Get
        Set(ByVal value As OleDbCommandBuilder)
            _comandBuilderCsv = value
        End Set
    End Property

    ''' <summary>
    ''' コンストラクタ（引数無し）
    ''' </summary>
  Public Sub New()
      ' In VB a string compared with Nothing is compared with the empty string. Both an unset and
      ' an empty setting therefore take the exception branch below.
      If My.Settings.connection <> Nothing Then
            ' Only the MDF connection is built, from the application setting. The adapter starts
            ' without commands and gets its select command from SelectData or GetNewId. The other
            ' types stay Nothing until NewConnection is called.
            _dataAdapter = New SqlDataAdapter
            _connection = New SqlConnection(My.Settings.connection)

            _dataAdapterCe = Nothing
            _connectionCe = Nothing

            _dataAdapterXls = Nothing
            _connectionXls = Nothing

            _dataAdapterCsv = Nothing
            _connectionCsv = Nothing

            _Trnsaction = Nothing
            _TrnsactionCe = Nothing

            _TransactionXls = Nothing

            _TransactionCsv = Nothing

           _pFileFillPath = ""
            _pIsHeaderFieldUse = False
            _pIsIMEX = False
        Else
            ' The DataException carries no message and no inner exception.
            Throw New DataException
        End If
    End Sub

    ''' <summary>
    ''' コンストラクタ（MDF等のファイル位置が特定の場合使用）
    ''' </summary>
    ''' <param name="constr">データーベースパス</param>
    ''' <param name="type">DB種別(MDF,SDF等)</param>
    ''' <param name="tableName">テーブル名（省略可：XLS以外）</param>
    Public Sub New _
       (ByVal constr As String, _
        Optional ByVal type As FILETYPE = FILETYPE.MDF, _
        Optional ByVal tableName As String = "")
        ' Creates only the set chosen by type, and uses constr as given without help from
        ' GetConstr. The other connection fields stay Nothing, so later calls must pass the same
        ' type.
        Try
            Select Case type
                Case FILETYPE.MDF
                    _connection = New SqlConnection(constr)
                    ' With a table name, the adapter gets SELECT * and the builder derives delete,
                    ' insert and update commands from it. Building those commands reads the table
                    ' schema, so the table must exist. Update and delete generation also needs a
                    ' primary key or unique column in the result. For MDF and SDF the table name
                    ' goes into the SQL unquoted.
                    If tableName <> "" Then
                        _dataAdapter = New SqlDataAdapter("SELECT * FROM " _
                                                          & tableName, _connection)
                        _comandBuilder = New SqlCommandBuilder(_dataAdapter)
                        _dataAdapter.DeleteCommand = _comandBuilder.GetDeleteCommand()
                        _dataAdapter.InsertCommand = _comandBuilder.GetInsertCommand()
                        _dataAdapter.UpdateCommand = _comandBuilder.GetUpdateCommand()
                    Else
                        ' Without a table name the adapter is empty. It gets its select command
                        ' later from SelectData or GetNewId.
                        _dataAdapter = New SqlDataAdapter

                    End If
                Case FILETYPE.SDF
                    _connectionCe = New SqlCeConnection(constr)
                    If tableName <> "" Then
                        ' The SDF branch repeats the MDF steps with SqlCeDataAdapter and
                        ' SqlCeCommandBuilder on _connectionCe.
                        _dataAdapterCe = New SqlCeDataAdapter("SELECT * FROM " _
                                                          & tableName, _connectionCe)
                        _comandBuilderCe = New SqlCeCommandBuilder(_dataAdapterCe)
                        _dataAdapterCe.DeleteCommand = _comandBuilderCe.GetDeleteCommand()
                        _dataAdapterCe.InsertCommand = _comandBuilderCe.GetInsertCommand()
                        _dataAdapterCe.UpdateCommand = _comandBuilderCe.GetUpdateCommand()
                    Else
                        _dataAdapterCe = New SqlCeDataAdapter()

                    End If
                Case FILETYPE.OLEDB_XLS
                        _connectionXls = New OleDbConnection(constr)
                        If tableName <> "" Then
                            ' Square brackets around the name let sheet or file names that contain
                            ' spaces, dots or $ be used as table names.
                            _dataAdapterXls = New OleDbDataAdapter("SELECT * FROM [" _
                                                              & tableName & "]", _connectionXls)
                            _comandBuilderXls = New OleDbCommandBuilder(_dataAdapterXls)
                            _dataAdapterXls.DeleteCommand = _comandBuilderXls.GetDeleteCommand()
                            _dataAdapterXls.InsertCommand = _comandBuilderXls.GetInsertCommand()
                            _dataAdapterXls.UpdateCommand = _comandBuilderXls.GetUpdateCommand()

                        Else
                            ' This adapter overload takes a connection string, not _connectionXls,
                            ' so the adapter holds its own connection. SelectData and GetNewId
                            ' replace its SelectCommand with one on _connectionXls before filling.
                            _dataAdapterXls = New OleDbDataAdapter("", constr)
                        End If
                    Case FILETYPE.OLEDB_CSV
                        ' The CSV branch mirrors XLS. Here the bracketed table name is a file in
                        ' the folder named by the connection string.
                        _connectionCsv = New OleDbConnection(constr)
                        If tableName <> "" Then
                            _dataAdapterCsv = New OleDbDataAdapter("SELECT * FROM [" _
                                                              & tableName & "]", _connectionCsv)

                            _comandBuilderCsv = New OleDbCommandBuilder(_dataAdapterCsv)
                            _dataAdapterCsv.DeleteCommand = _comandBuilderCsv.GetDeleteCommand()
                            _dataAdapterCsv.InsertCommand = _comandBuilderCsv.GetInsertCommand()
                            _dataAdapterCsv.UpdateCommand = _comandBuilderCsv.GetUpdateCommand()

                        Else
                            _dataAdapterCsv = New OleDbDataAdapter("", constr)
                        End If
            End Select
            ' Every transaction field and all three file options are reset whatever type was
            ' chosen. FileFullPath, IsHeaderFieldUse and IsIMEX must therefore be set after
            ' construction.
            _Trnsaction = Nothing
            _TrnsactionCe = Nothing
            _TransactionXls = Nothing
            _TransactionCsv = Nothing
            _pFileFillPath = ""
            _pIsHeaderFieldUse = False
            _pIsIMEX = False
        Catch ex As Exception
            ' Any failure, such as a bad connection string or a builder error, reaches the caller,
            ' so construction fails as a whole.
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' ADO接続情報作成
    ''' </summary>
    ''' <param name="constrIn">データーベースパス(省略可:SDF,MDF,XLS,CSV時)</param>
    ''' <param name="type">DB種別(MDF,SDF等)</param>
    ''' <param name="tblName">テーブル名（省略可：XLS以外）</param>
  Public Sub NewConnection _
       (ByVal type As FILETYPE, _
        Optional ByVal constrIn As String = "", _
        Optional ByVal tblName As String = "")
        ' Disposes the connections and adapters of all four types, not only the requested one, so
        ' after this call the instance serves a single type. Command builders and transaction
        ' fields are left as they were.
        Try
            If Not _connection Is Nothing Then
                _connection.Dispose()
                _connection = Nothing
            End If
            If Not _connectionCe Is Nothing Then
                _connectionCe.Dispose()
                _connectionCe = Nothing
            End If
            If Not _connectionCsv Is Nothing Then
                _connectionCsv.Dispose()
                _connectionCsv = Nothing
            End If
            If Not _connectionXls Is Nothing Then
                _connectionXls.Dispose()
                _connectionXls = Nothing
            End If
            If Not _dataAdapter Is Nothing Then
                _dataAdapter.Dispose()
                _dataAdapter = Nothing
            End If
            If Not _dataAdapterCe Is Nothing Then
                _dataAdapterCe.Dispose()
                _dataAdapterCe = Nothing
            End If
            If Not _dataAdapterCsv Is Nothing Then
                _dataAdapterCsv.Dispose()
                _dataAdapterCsv = Nothing
            End If
            If Not _dataAdapterXls Is Nothing Then
                _dataAdapterXls.Dispose()
                _dataAdapterXls = Nothing
            End If

            ' constr is taken from constrIn. For SDF, XLS and CSV, GetConstr fills it instead when
            ' constrIn is empty and FileFullPath is set. With neither, the call throws.
            Dim constr As String = ""
            Select Case type
                Case FILETYPE.MDF
                    ' MDF has no GetConstr fallback, because GetConstr returns an empty string for
                    ' MDF. A connection string must be passed.
                    If constrIn <> "" Then
                        constr = constrIn
                    Else
                        Throw New Exception("DBパス不明")
                    End If
                    _connection = New SqlConnection(constrIn)
                    If tblName <> "" Then
                        _dataAdapter = New SqlDataAdapter("SELECT * FROM " _
                                                          & tblName, _connection)
                        _comandBuilder = New SqlCommandBuilder(_dataAdapter)
                        _dataAdapter.DeleteCommand = _comandBuilder.GetDeleteCommand()
                        _dataAdapter.InsertCommand = _comandBuilder.GetInsertCommand()
                        _dataAdapter.UpdateCommand = _comandBuilder.GetUpdateCommand()
                    Else
                        _dataAdapter = New SqlDataAdapter()
                    End If
                Case FILETYPE.SDF
                    ' An explicit string wins over FileFullPath. With neither, the call throws
                    ' before anything new is created, leaving every connection and adapter of all
                    ' types Nothing.
                    If constrIn <> "" Then
                        constr = constrIn
                    ElseIf _pFileFillPath <> "" Then
                        constr = GetConstr(type)
                    Else
                        Throw New Exception("DBパス不明")
                    End If
                    _connectionCe = New SqlCeConnection(constr)
                    If tblName <> "" Then
                        _dataAdapterCe = New SqlCeDataAdapter("SELECT * FROM " _
                                                          & tblName, _connectionCe)
                        _comandBuilderCe = New SqlCeCommandBuilder(_dataAdapterCe)
                        _dataAdapterCe.DeleteCommand = _comandBuilderCe.GetDeleteCommand()
                        _dataAdapterCe.InsertCommand = _comandBuilderCe.GetInsertCommand()
                        _dataAdapterCe.UpdateCommand = _comandBuilderCe.GetUpdateCommand()
                    Else
                        _dataAdapterCe = New SqlCeDataAdapter()
                    End If
                Case FILETYPE.OLEDB_XLS
                    If constrIn <> "" Then
                        constr = constrIn
                    ElseIf _pFileFillPath <> "" Then
                        constr = GetConstr(FILETYPE.OLEDB_XLS)
                    Else
                        Throw New Exception("DBパス不明")
                    End If
                    _connectionXls = New OleDbConnection(constr)
                    If tblName <> "" Then
                        _dataAdapterXls = New OleDbDataAdapter("SELECT * FROM [" _
                                                          & tblName & "]", _connectionXls)
                        _comandBuilderXls = New OleDbCommandBuilder(_dataAdapterXls)
                        _dataAdapterXls.DeleteCommand = _comandBuilderXls.GetDeleteCommand()
                        _dataAdapterXls.InsertCommand = _comandBuilderXls.GetInsertCommand()
                        _dataAdapterXls.UpdateCommand = _comandBuilderXls.GetUpdateCommand()

                    Else
                        ' Unlike the constructor, an adapter made here without a table shares
                        ' _connectionXls and starts with an empty select text. SelectData or
                        ' GetNewId replaces that text before filling.
                        _dataAdapterXls = New OleDbDataAdapter("", _connectionXls)
                    End If
                Case FILETYPE.OLEDB_CSV
                    If constrIn <> "" Then
                        constr = constrIn
                    ElseIf _pFileFillPath <> "" Then
                        constr = GetConstr(FILETYPE.OLEDB_CSV)
                    Else
                        Throw New Exception("DBパス不明")
                    End If
                    _connectionCsv = New OleDbConnection(constr)
                    If tblName <> "" Then
                        _dataAdapterCsv = New OleDbDataAdapter("SELECT * FROM [" _
                                                        & tblName & "]", _connectionCsv)
                        _comandBuilderCsv = New OleDbCommandBuilder(_dataAdapterCsv)
                        _dataAdapterCsv.DeleteCommand = _comandBuilderCsv.GetDeleteCommand()
                        _dataAdapterCsv.InsertCommand = _comandBuilderCsv.GetInsertCommand()
                        _dataAdapterCsv.UpdateCommand = _comandBuilderCsv.GetUpdateCommand()

                    Else
                        _dataAdapterCsv = New OleDbDataAdapter("", _connectionCsv)
                    End If
            End Select
        Catch ex As Exception
            ' Errors from disposal, GetConstr, connection creation or the builder go to the
            ' caller. Fields disposed before the failure stay Nothing.
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' M接続取得
    ''' </summary>
    ''' <param name="type">DB種別(MDF,SDF等)</param>
    Public Function Open _
        (Optional ByVal type As FILETYPE = FILETYPE.MDF) _
        As Boolean
        ' Opens only the connection for type; a type whose connection was never built throws here.
        ' SelectData, GetNewId and the type-based UpdateData mostly open the connection themselves
        ' and expect it closed, so a Close must come between Open and those calls. Returns True or
        ' throws, never False.
        Try
            Select Case type
                Case FILETYPE.MDF
                    _connection.Open()
                Case FILETYPE.SDF
                    _connectionCe.Open()
                Case FILETYPE.OLEDB_XLS
                    _connectionXls.Open()
                Case FILETYPE.OLEDB_CSV
                    _connectionCsv.Open()
            End Select
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    '''ADO接続解除
    ''' </summary>
    ''' <param name="type">DB種別(MDF,SDF等)</param>
    Public Function Close _
        (Optional ByVal type As FILETYPE = FILETYPE.MDF) _
        As Boolean
        ' Closing an already closed ADO.NET connection raises no error. Closing an open connection
        ' that has a pending transaction rolls that transaction back, so end it with
        ' DoEndTransaction or DoEndTransactionAuto first to keep its work. Returns True or throws.
        Try
            Select Case type
                Case FILETYPE.MDF
                    _connection.Close()
                Case FILETYPE.SDF
                    _connectionCe.Close()
                Case FILETYPE.OLEDB_XLS
                    _connectionXls.Close()
                Case FILETYPE.OLEDB_CSV
                    _connectionCsv.Close()
            End Select
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    '''ADO解放
    ''' </summary>
    ''' <param name="type">DB種別(MDF,SDF等)</param>
    Public Function Dispose _
           (Optional ByVal type As FILETYPE = FILETYPE.MDF) _
           As Boolean
        ' Disposes only the connection; its adapter and builder are kept. The field still refers
        ' to the disposed object, so NewConnection is needed before this type is used again.
        Try
            Select Case type
                Case FILETYPE.MDF
                    _connection.Dispose()
                Case FILETYPE.SDF
                    _connectionCe.Dispose()
                Case FILETYPE.OLEDB_XLS
                    _connectionXls.Dispose()
                Case FILETYPE.OLEDB_CSV
                    _connectionCsv.Dispose()
            End Select
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    '''データセット取得
    ''' </summary>
    ''' <param name="query">SQL文</param>
    ''' <param name="type">DB種別(MDF,SDF等)</param>
    '''<return>データセット(エラー時：Nothing)</return>
    Function _
        SelectData(ByVal query As String, _
                     Optional ByVal type As FILETYPE = FILETYPE.MDF) _
                     As DataSet
        ' Returns a DataSet with one table per result set, or Nothing when anything throws. The
        ' exception itself is dropped, so callers must test for Nothing.
        Dim ds As New DataSet
        Try
            Select Case type
                Case FILETYPE.MDF
                    ' A new command is built on each call and installed as the adapter's
                    ' SelectCommand, replacing any SELECT * from construction. The adapter's
                    ' insert, update and delete commands are left untouched.
                    Dim cmd As New SqlCommand(query, _connection)
                    ' The connection is opened before Fill, so Fill leaves it open afterwards and
                    ' the Finally closes it.
                    _connection.Open()

                    _dataAdapter.SelectCommand = cmd
                    _dataAdapter.Fill(ds)
                Case FILETYPE.SDF
                    Dim cmd As New SqlCeCommand(query, _connectionCe)
                    _connectionCe.Open()

                    _dataAdapterCe.SelectCommand = cmd
                    _dataAdapterCe.Fill(ds)
                ' The XLS branch does not open the connection. Fill opens a closed connection
                ' itself and closes it again when it is done.
                Case FILETYPE.OLEDB_XLS
                    Dim cmd As New OleDbCommand(query, _connectionXls)

                    _dataAdapterXls.SelectCommand = cmd
                    _dataAdapterXls.Fill(ds)
                Case FILETYPE.OLEDB_CSV
                    Dim cmd As New OleDbCommand(query, _connectionCsv)
                    _connectionCsv.Open()

                    _dataAdapterCsv.SelectCommand = cmd
                    _dataAdapterCsv.Fill(ds)
            End Select
        Catch ex As Exception
            ds = Nothing
        Finally
            ' The Finally closes the connection whenever it is open, including one opened by Open
            ' or a begin-transaction call. SelectData therefore should not run in the middle of a
            ' transaction on the same type.
            Select Case type
                Case FILETYPE.MDF
                    If _connection.State = ConnectionState.Open Then
                        _connection.Close()
                    End If
                Case FILETYPE.SDF
                    If _connectionCe.State = ConnectionState.Open Then
                        _connectionCe.Close()
                    End If
                Case FILETYPE.OLEDB_XLS
                    If _connectionXls.State = ConnectionState.Open Then
                        _connectionXls.Close()
                    End If
                Case FILETYPE.OLEDB_CSV
                    If _connectionCsv.State = ConnectionState.Open Then
                        _connectionCsv.Close()
                    End If
            End Select
        End Try
        Return ds
    End Function
    ''' <summary>
    '''新IDを文字列で取得
    ''' </summary>
    ''' <param name="tableName">テーブル名</param>
    ''' <param name="fieldName">フィールド名</param>
    ''' <param name="type">DB種別(MDF,SDF等)</param>
    ''' <return>新IDの入ったデータセット(エラー時："")</return>
    Function _
           GetNewId(ByVal tableName As String, _
                      ByVal fieldName As String, _
                      Optional ByVal type As FILETYPE = FILETYPE.MDF) _
                      As String
        ' Scans every value of fieldName in tableName and returns the lowest free non-negative
        ' integer as text, or an empty string at the Integer.MaxValue limit or on an error. Both
        ' names go into the SQL text as given. The connection for type is closed on every exit.
        Dim ds As New DataSet
        Dim intNext As Integer = 0
        ' For example, fieldName Id and tableName T give SELECT Id FROM T ORDER BY Id.
        Dim sql As String = "SELECT " & fieldName & " FROM " & tableName & " ORDER BY " & fieldName
        Try
            Select Case type
                Case FILETYPE.MDF
                    Dim cmd As New SqlCommand(sql, _connection)
                    _connection.Open()
                    _dataAdapter.SelectCommand = cmd
                    _dataAdapter.Fill(ds)
                Case FILETYPE.SDF
                    Dim cmd As New SqlCeCommand(sql, _connectionCe)
                    _connectionCe.Open()

                    _dataAdapterCe.SelectCommand = cmd
                    _dataAdapterCe.Fill(ds)
                Case FILETYPE.OLEDB_XLS
                    Dim cmd As New OleDbCommand(sql, _connectionXls)
                    ' Unlike SelectData, the XLS branch opens the connection explicitly here. The
                    ' Finally closes it either way.
                    _connectionXls.Open()
                    _dataAdapterXls.SelectCommand = cmd
                    _dataAdapterXls.Fill(ds)
                Case FILETYPE.OLEDB_CSV
                    Dim cmd As New OleDbCommand(sql, _connectionCsv)
                    _connectionCsv.Open()
                    _dataAdapterCsv.SelectCommand = cmd
                    _dataAdapterCsv.Fill(ds)
            End Select
            ' Fill with a SELECT adds a table even when no rows come back, so Tables(0) exists. An
            ' empty table leads to "0".
            If (Not ds Is Nothing) AndAlso (ds.Tables(0).Rows.Count > 0) Then
                For Each drw As DataRow In ds.Tables(0).Rows
                    ' Rows arrive ascending by the ORDER BY, so the first value above the running
                    ' count marks a gap. Each value at or below the count raises it by one. For
                    ' 0,1,2,4 the count goes 1,2,3 and then stops at 4, returning "3". A table
                    ' starting at 1 returns "0", and 0,0 gives "2". A null value makes CType
                    ' throw.
                    If intNext >= CType(drw(0), Integer) Then
                        intNext += 1
                    Else
                        Return intNext.ToString
                    End If
                Next
                'For busユーザーIDの処理
                If intNext > 2147483646 Then
                    Return ""
                Else
                    Return intNext.ToString
                End If
            Else
                If Not ds Is Nothing Then
                    Return "0"
                Else
                    Return ""
                End If
            End If
        Catch ex As Exception
            ds = Nothing
        Finally
            Select Case type
                Case FILETYPE.MDF
                    If _connection.State = ConnectionState.Open Then
                        _connection.Close()
                    End If
                Case FILETYPE.SDF
                    If _connectionCe.State = ConnectionState.Open Then
                        _connectionCe.Close()
                    End If
                Case FILETYPE.OLEDB_XLS
                    If _connectionXls.State = ConnectionState.Open Then
                        _connectionXls.Close()
                    End If
                Case FILETYPE.OLEDB_CSV
                    If _connectionCsv.State = ConnectionState.Open Then
                        _connectionCsv.Close()
                    End If
            End Select
        End Try
        ' Reached only after an exception, which is reported as an empty string.
        Return ""
    End Function

    ''' <summary>
    '''データ更新処理（新規・変更・削除）
    ''' </summary>
    ''' <param name="query">SQL文</param>
    ''' <param name="type">DB種別(MDF,SDF等)</param>
    ''' <return>エラーコード(エラー時：-1)</return>
    Function _
       UpdateData(ByVal query As String, _
                   Optional ByVal type As FILETYPE = FILETYPE.MDF) _
                   As Integer
        ' Runs one statement in its own transaction, opening, committing and closing within the
        ' call. The count comes from ExecuteNonQuery, which returns -1 for statements other than
        ' INSERT, UPDATE and DELETE, the same value as an error. If a begin-transaction call still
        ' holds the connection open, Open throws and the catch rolls back that pending
        ' transaction.
        Dim cntUpdate As Integer
        Try
            Select Case type
                Case FILETYPE.MDF
                    Dim cmd As New SqlCommand(query, _connection)
                    _connection.Open()
                    ' The transaction goes into the shared field, the same one the Auto methods
                    ' read, and replaces whatever was stored there.
                    _Trnsaction = _connection.BeginTransaction()
                    cmd.Transaction = _Trnsaction
                    cntUpdate = cmd.ExecuteNonQuery()
                    _Trnsaction.Commit()
                Case FILETYPE.SDF
                    Dim cmd As New SqlCeCommand(query, _connectionCe)
                    _connectionCe.Open()
                    _TrnsactionCe = _connectionCe.BeginTransaction()
                    cmd.Transaction = _TrnsactionCe
                    cntUpdate = cmd.ExecuteNonQuery()
                    _TrnsactionCe.Commit()
                Case FILETYPE.OLEDB_XLS
                    Dim cmd As New OleDbCommand(query, _connectionXls)
                    _connectionXls.Open()
                    _TransactionXls = _connectionXls.BeginTransaction()
                    cmd.Transaction = _TransactionXls
                    cntUpdate = cmd.ExecuteNonQuery()
                    _TransactionXls.Commit()
                Case FILETYPE.OLEDB_CSV
                    Dim cmd As New OleDbCommand(query, _connectionCsv)
                    _connectionCsv.Open()
                    _TransactionCsv = _connectionCsv.BeginTransaction()
                    cmd.Transaction = _TransactionCsv
                    cntUpdate = cmd.ExecuteNonQuery()
                    _TransactionCsv.Commit()
            End Select
        Catch ex As Exception
            ' The rollback is tried only on the stored field. If the failure came before
            ' BeginTransaction, that field may hold an older, finished transaction whose Rollback
            ' throws, and the empty Catch drops that error.
            Try
                Select Case type
                    Case FILETYPE.MDF
                        If Not _Trnsaction Is Nothing Then
                            _Trnsaction.Rollback()
                        End If
                    Case FILETYPE.SDF
                        If Not _TrnsactionCe Is Nothing Then
                            _TrnsactionCe.Rollback()
                        End If
                    Case FILETYPE.OLEDB_XLS
                        If Not _TransactionXls Is Nothing Then
                            _TransactionXls.Rollback()
                        End If
                    Case FILETYPE.OLEDB_CSV
                        If Not _TransactionCsv Is Nothing Then
                            _TransactionCsv.Rollback()
                        End If
                End Select
            Catch ex2 As Exception
            Finally
                ' -1 is set in the inner Finally, so it holds even when Rollback throws.
                cntUpdate = -1
            End Try
        Finally
            ' Runs after success and failure alike, so the connection is closed on return.
            Select Case type
                Case FILETYPE.MDF
                    If _connection.State = ConnectionState.Open Then
                        _connection.Close()
                    End If
                Case FILETYPE.SDF
                    If _connectionCe.State = ConnectionState.Open Then
                        _connectionCe.Close()
                    End If
                Case FILETYPE.OLEDB_XLS
                    If _connectionXls.State = ConnectionState.Open Then
                        _connectionXls.Close()
                    End If
                Case FILETYPE.OLEDB_CSV
                    If _connectionCsv.State = ConnectionState.Open Then
                        _connectionCsv.Close()
                    End If
            End Select
        End Try
        Return cntUpdate
    End Function
    ''' <summary>
    '''トランザクション開始
    ''' </summary>
    ''' <param name="type">DB種別(MDF,SDF等)</param>
  Public Function DoBeginTransaction _
              (Optional ByVal type As FILETYPE = FILETYPE.MDF, _
               Optional ByVal tblName As String = "") _
              As Object
        ' Opens the connection if needed, begins a transaction and, for MDF and SDF, rebuilds the
        ' adapter for tblName and binds the transaction to its insert, update and delete commands.
        ' The returned object is meant for the SqlTransaction and SqlCeTransaction overloads of
        ' UpdateData and DoEndTransaction. With no table and no adapter commands the transaction is
        ' still returned, for UpdateData. Nothing means failure.
        Try
            Select Case type
                Case FILETYPE.MDF
                    ' An already open connection, as after Open, is reused. A second
                    ' BeginTransaction on a SqlConnection while one is still pending throws, and
                    ' the method then returns Nothing.
                    If _connection.State <> ConnectionState.Open Then
                        _connection.Open()
                    End If
                    ' The transaction is begun before the adapter checks, so the early returns
                    ' below hand it back unbound.
                    _Trnsaction = _connection.BeginTransaction

                    ' With a table name, an existing adapter is disposed and rebuilt with SELECT *
                    ' and a new builder on the same connection, so its commands match that table.
                    If Not _dataAdapter Is Nothing Then
                        If (tblName <> "") Then
                            _dataAdapter.Dispose()

                            _dataAdapter = New SqlDataAdapter("SELECT * FROM " _
                                                              & tblName, _connection)
                            _comandBuilder = New SqlCommandBuilder(_dataAdapter)
                            If Not _dataAdapter.InsertCommand Is Nothing Then
                                _dataAdapter.InsertCommand.Transaction.Dispose()
                                _dataAdapter.DeleteCommand.Transaction.Dispose()
                                _dataAdapter.UpdateCommand.Transaction.Dispose()
                            End If
                            _dataAdapter.InsertCommand = _comandBuilder.GetInsertCommand()
                            _dataAdapter.DeleteCommand = _comandBuilder.GetDeleteCommand()
                            _dataAdapter.UpdateCommand = _comandBuilder.GetUpdateCommand()
                        Else
                            ' Without a table name, an existing adapter keeps its commands. If it
                            ' has no insert command, the transaction is returned unbound;
                            ' otherwise the commands it has are bound below.
                            If _dataAdapter.InsertCommand Is Nothing Then
                                Return _Trnsaction
                            End If
                        End If
                    Else
                        If (tblName <> "") Then
                            _dataAdapter = New SqlDataAdapter("SELECT * FROM " _
                                                              & tblName, _connection)
                            _comandBuilder = New SqlCommandBuilder(_dataAdapter)

                            _dataAdapter.InsertCommand = _comandBuilder.GetInsertCommand()
                            _dataAdapter.DeleteCommand = _comandBuilder.GetDeleteCommand()
                            _dataAdapter.UpdateCommand = _comandBuilder.GetUpdateCommand()
                        Else
                            Return _Trnsaction
                        End If
                    End If
                    ' Binding all three commands lets an adapter Update run inside the
                    ' transaction. Insert, Update and Delete must all be set at this point, which
                    ' the builder paths above provide.
                    _dataAdapter.InsertCommand.Transaction = _Trnsaction
                    _dataAdapter.UpdateCommand.Transaction = _Trnsaction
                    _dataAdapter.DeleteCommand.Transaction = _Trnsaction

                    Return _Trnsaction
                Case FILETYPE.SDF
                    If _connectionCe.State <> ConnectionState.Open Then
                        _connectionCe.Open()
                    End If

                    ' SDF follows the MDF steps with the Compact types.
                    _TrnsactionCe = _connectionCe.BeginTransaction
                    If Not _dataAdapterCe Is Nothing Then
                        If (tblName <> "") Then
                            _dataAdapterCe.Dispose()
                            _dataAdapterCe = New SqlCeDataAdapter("SELECT * FROM " _
                                                              & tblName, _connectionCe)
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
                            If _dataAdapterCe.InsertCommand Is Nothing Then
                                Return _TrnsactionCe
                            End If
                        End If
                    Else
                        If (tblName <> "") Then
                            _dataAdapterCe = New SqlCeDataAdapter("SELECT * FROM " _
                                                              & tblName, _connectionCe)
                            _comandBuilderCe = New SqlCeCommandBuilder(_dataAdapterCe)

                            _dataAdapterCe.InsertCommand = _comandBuilderCe.GetInsertCommand()
                            _dataAdapterCe.DeleteCommand = _comandBuilderCe.GetDeleteCommand()
                            _dataAdapterCe.UpdateCommand = _comandBuilderCe.GetUpdateCommand()
                        Else
                            Return _TrnsactionCe
                       End If
                    End If

                    _dataAdapterCe.InsertCommand.Transaction = _TrnsactionCe
                    _dataAdapterCe.UpdateCommand.Transaction = _TrnsactionCe
                    _dataAdapterCe.DeleteCommand.Transaction = _TrnsactionCe

                    Return _TrnsactionCe
                ' XLS and CSV only open the connection and begin a transaction; their adapters are
                ' not touched. The transaction is kept in the field as well as returned.
                Case FILETYPE.OLEDB_XLS
                    If _connectionXls.State <> ConnectionState.Open Then
                        _connectionXls.Open()
                    End If
                    _TransactionXls = _connectionXls.BeginTransaction
                    Return _TransactionXls
                Case FILETYPE.OLEDB_CSV
                    If _connectionCsv.State <> ConnectionState.Open Then
                        _connectionCsv.Open()
                    End If
                    _TransactionCsv = _connectionCsv.BeginTransaction

                    Return _TransactionCsv
            End Select
        Catch ex As Exception
            ' Any failure, an Open error included, returns Nothing and the exception is dropped.
            ' The connection is closed, which ends a transaction begun here.
            Select Case type
                Case FILETYPE.MDF
                    If Not _connection Is Nothing Then _connection.Close()
                Case FILETYPE.SDF
                    If Not _connectionCe Is Nothing Then _connectionCe.Close()
                Case FILETYPE.OLEDB_XLS
                    If Not _connectionXls Is Nothing Then _connectionXls.Close()
                Case FILETYPE.OLEDB_CSV
                    If Not _connectionCsv Is Nothing Then _connectionCsv.Close()
            End Select
            Return Nothing
        End Try
        ' Reached only when type matches none of the four cases.
        Return Nothing
    End Function
    ''' <summary>
    '''トランザクション開始
    ''' </summary>
    ''' <param name="type">DB種別(MDF,SDF等)</param>
  Public Function DoBeginTransactionAuto _
         (Optional ByVal type As FILETYPE = FILETYPE.MDF, _
          Optional ByVal tblName As String = "") _
         As Boolean
        ' Works like DoBeginTransaction but keeps the transaction only in the field, for
        ' UpdateDataAuto and DoEndTransactionAuto. True is also returned when no table is given
        ' and no adapter is bound, since the transaction is still begun and usable by
        ' UpdateDataAuto. False comes only from an exception, after which the connection is
        ' closed, ending a transaction begun here.
        Try
            Select Case type
                Case FILETYPE.MDF
                    ' As in DoBeginTransaction, an open connection is reused and a pending
                    ' SqlTransaction on it makes BeginTransaction throw, which ends in False.
                    If _connection.State <> ConnectionState.Open Then
                        _connection.Open()
                    End If
                    _Trnsaction = _connection.BeginTransaction

                    ' The adapter rebuild and binding are the same as in DoBeginTransaction; only
                    ' the return value differs.
                    If Not _dataAdapter Is Nothing Then
                        If (tblName <> "") Then
                            _dataAdapter.Dispose()

                            _dataAdapter = New SqlDataAdapter("SELECT * FROM " _
                                                              & tblName, _connection)
                            _comandBuilder = New SqlCommandBuilder(_dataAdapter)
                            If Not _dataAdapter.InsertCommand Is Nothing Then
                                _dataAdapter.InsertCommand.Transaction.Dispose()
                                _dataAdapter.DeleteCommand.Transaction.Dispose()
                                _dataAdapter.UpdateCommand.Transaction.Dispose()
                            End If
                            _dataAdapter.InsertCommand = _comandBuilder.GetInsertCommand()
                            _dataAdapter.DeleteCommand = _comandBuilder.GetDeleteCommand()
                            _dataAdapter.UpdateCommand = _comandBuilder.GetUpdateCommand()

                        Else
                            If _dataAdapter.InsertCommand Is Nothing Then
                                Return True
                            End If
                        End If
                    Else
                        If (tblName <> "") Then
                            _dataAdapter = New SqlDataAdapter("SELECT * FROM " _
                                                              & tblName, _connection)
                            _comandBuilder = New SqlCommandBuilder(_dataAdapter)

                            _dataAdapter.InsertCommand = _comandBuilder.GetInsertCommand()
                            _dataAdapter.DeleteCommand = _comandBuilder.GetDeleteCommand()
                            _dataAdapter.UpdateCommand = _comandBuilder.GetUpdateCommand()

                        Else
                            Return True
                        End If
                    End If
                    _dataAdapter.InsertCommand.Transaction = _Trnsaction
                    _dataAdapter.UpdateCommand.Transaction = _Trnsaction
                    _dataAdapter.DeleteCommand.Transaction = _Trnsaction

                Case FILETYPE.SDF
                    If _connectionCe.State <> ConnectionState.Open Then
                        _connectionCe.Open()
                    End If

                    _TrnsactionCe = _connectionCe.BeginTransaction
                    If Not _dataAdapterCe Is Nothing Then
                        If (tblName <> "") Then
                            _dataAdapterCe.Dispose()
                            _dataAdapterCe = New SqlCeDataAdapter("SELECT * FROM " _
                                                              & tblName, _connectionCe)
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
                            If _dataAdapterCe.InsertCommand Is Nothing Then
                                Return True
                            End If
                        End If
                    Else
                        If (tblName <> "") Then
                            _dataAdapterCe = New SqlCeDataAdapter("SELECT * FROM " _
                                                              & tblName, _connectionCe)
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

                ' As in DoBeginTransaction, XLS and CSV just begin a transaction on the opened
                ' connection.
                Case FILETYPE.OLEDB_XLS
                    If _connectionXls.State <> ConnectionState.Open Then
                        _connectionXls.Open()
                    End If
                    _TransactionXls = _connectionXls.BeginTransaction

                Case FILETYPE.OLEDB_CSV
                    If _connectionCsv.State <> ConnectionState.Open Then
                        _connectionCsv.Open()
                    End If
                    _TransactionCsv = _connectionCsv.BeginTransaction

            End Select
            ' Reached after every case that did not return early, including the paths that bind
            ' adapter commands.
            Return True
        Catch ex As Exception
            Select Case type
                Case FILETYPE.MDF
                    If Not _connection Is Nothing Then _connection.Close()
                Case FILETYPE.SDF
                    If Not _connectionCe Is Nothing Then _connectionCe.Close()
                Case FILETYPE.OLEDB_XLS
                    If Not _connectionXls Is Nothing Then _connectionXls.Close()
                Case FILETYPE.OLEDB_CSV
                    If Not _connectionCsv Is Nothing Then _connectionCsv.Close()
            End Select
            Return False
        End Try
  End Function

    ''' <summary>
    '''データ更新処理(Transaction制御)
    ''' </summary>
    ''' <param name="sql">SQL分</param>
    ''' <param name="trn">トランザクション情報</param>
    ''' <return>更新件数(エラー時：-1)</return>
  Public Function UpdateData(ByVal sql As String, ByVal trn As SqlTransaction) As Integer
    ' Runs sql on _connection inside trn. trn must come from DoBeginTransaction on this object,
    ' with the connection still open. On success nothing is committed or closed; DoEndTransaction
    ' does that.
    Dim cmd As SqlCommand
    Dim cnt As Integer = 0
    Try
        ' The command joins trn through its constructor. A trn that is finished or belongs to
        ' another connection makes ExecuteNonQuery throw, which is handled below.
        cmd = New SqlCommand(sql, _connection, trn)
        cnt = cmd.ExecuteNonQuery()
    Catch ex As Exception
        ' On failure the whole transaction is rolled back and the connection closed, so earlier
        ' statements run in trn are lost as well as this one.
        cnt = -1
        ' This inner Try has a Finally but no Catch. An error from Rollback therefore leaves
        ' UpdateData as an exception after the connection is closed, instead of a return of -1.
        Try
            If Not trn Is Nothing Then
                trn.Rollback()
            End If
        Finally
            If Not _connection Is Nothing Then
                _connection.Close()
            End If
        End Try
    End Try

    Return cnt
  End Function
    ''' <summary>
    '''データ更新処理(Transaction制御)
    ''' </summary>
    ''' <param name="sql">SQL文</param>
    ''' <param name="trn">トランザクション情報</param>
    ''' <return>更新件数(エラー時：-1)</return>
  Public Function UpdateData(ByVal sql As String, ByVal trn As SqlCeTransaction) As Integer
        ' Same steps as the SqlTransaction overload, against _connectionCe.
        Dim cmd As SqlCeCommand
        Dim cnt As Integer = 0

        Try
            cmd = New SqlCeCommand(sql, _connectionCe, trn)
            cnt = cmd.ExecuteNonQuery()
        Catch ex As Exception
            cnt = -1
            Try
                If trn IsNot Nothing Then
                    trn.Rollback()
                End If
            Finally
                If _connectionCe IsNot Nothing Then
                    _connectionCe.Close()
                End If
            End Try
        End Try

        Return cnt
    End Function
    ''' <summary>
    '''データ更新処理(Transaction制御)
    ''' </summary>
    ''' <param name="sql">SQL文</param>
    ''' <param name="type">DB種別(MDF,SDF等)</param>
    ''' <return>更新件数(エラー時：-1)</return>
  Public Function UpdateDataAuto _
         (ByVal sql As String, _
          Optional ByVal type As FILETYPE = FILETYPE.MDF) _
         As Integer
        ' Uses the transaction stored by a begin call for type and does not open the connection,
        ' so DoBeginTransactionAuto or DoBeginTransaction must come first. Success leaves the
        ' connection open and nothing committed.
        Dim cnt As Integer = 0

        Try
            Select Case type
                Case FILETYPE.MDF
                    Dim cmd As SqlCommand
                    cmd = New SqlCommand(sql, _connection)
                    cmd.Transaction = _Trnsaction
                    cnt = cmd.ExecuteNonQuery()
                Case FILETYPE.SDF
                    Dim cmd As SqlCeCommand
                    cmd = New SqlCeCommand(sql, _connectionCe)
                    cmd.Transaction = _TrnsactionCe
                    cnt = cmd.ExecuteNonQuery()
                Case FILETYPE.OLEDB_XLS
                    Dim cmd As OleDbCommand
                    cmd = New OleDbCommand(sql, _connectionXls)
                    cmd.Transaction = _TransactionXls
                    cnt = cmd.ExecuteNonQuery()
                Case FILETYPE.OLEDB_CSV
                    Dim cmd As OleDbCommand
                    cmd = New OleDbCommand(sql, _connectionCsv)
                    cmd.Transaction = _TransactionCsv
                    cnt = cmd.ExecuteNonQuery()
            End Select
        Catch ex As Exception
            ' Any error rolls back the stored transaction for type, discarding earlier statements
            ' in it, and closes the connection.
            cnt = -1
            ' This Try has no Catch, so an error from Rollback escapes UpdateDataAuto after the
            ' Finally closes the connection.
            Try
                Select Case type
                    Case FILETYPE.MDF
                        If Not _Trnsaction Is Nothing Then
                            _Trnsaction.Rollback()
                        End If
                    Case FILETYPE.SDF
                        If Not _TrnsactionCe Is Nothing Then
                            _TrnsactionCe.Rollback()
                        End If
                    Case FILETYPE.OLEDB_XLS
                        If Not _TransactionXls Is Nothing Then
                            _TransactionXls.Rollback()
                        End If
                    Case FILETYPE.OLEDB_CSV
                        If Not _TransactionCsv Is Nothing Then
                            _TransactionCsv.Rollback()
                        End If
                End Select
            Finally
                Select Case type
                    Case FILETYPE.MDF
                        If _connection.State = ConnectionState.Open Then
                            _connection.Close()
                        End If
                    Case FILETYPE.SDF
                        If _connectionCe.State = ConnectionState.Open Then
                            _connectionCe.Close()
                        End If
                    Case FILETYPE.OLEDB_XLS
                        If _connectionXls.State = ConnectionState.Open Then
                            _connectionXls.Close()
                        End If
                    Case FILETYPE.OLEDB_CSV
                        If _connectionCsv.State = ConnectionState.Open Then
                            _connectionCsv.Close()
                        End If
                End Select
            End Try
        End Try

        Return cnt
    End Function
    ''' <summary>
    '''トランザクション終了
    ''' </summary>
    ''' <param name="trn">トランザクション情報</param>
    ''' <param name="mode">True:Commit False:Rollback</param>
  Public Function DoEndTransaction(ByVal trn As SqlTransaction, Optional ByVal mode As Boolean = True) As Boolean
        ' Commits when mode is True, otherwise rolls back, and always closes _connection, so the
        ' next transaction needs a new DoBeginTransaction. A Nothing trn ends in False. If Commit
        ' or Rollback fails, as on a transaction that a failed UpdateData has already rolled back,
        ' a rollback is tried, its error is dropped, and False is returned.
        Try
            If mode Then
                trn.Commit()
            Else
                trn.Rollback()
            End If
            Return True
        Catch ex As Exception
            Try
                If Not trn Is Nothing Then
                    trn.Rollback()
                End If
            Catch ex2 As Exception
            End Try
            Return False
        Finally
            If Not _connection Is Nothing Then
                _connection.Close()
            End If
        End Try
    End Function
    ''' <summary>
    '''トランザクション終了
    ''' </summary>
    ''' <param name="trn">トランザクション情報</param>
    ''' <param name="mode">True:Commit False:Rollback</param>
  Public Function DoEndTransaction(ByVal trn As SqlCeTransaction, Optional ByVal mode As Boolean = True) As Boolean
        ' Same as the SqlTransaction overload, but closes _connectionCe. A Nothing trn also ends
        ' in False.
        Try
            If mode Then
                trn.Commit()
            Else
                trn.Rollback()
            End If
            Return True
        Catch ex As Exception
            Try
                If trn IsNot Nothing Then
                    trn.Rollback()
                End If
            Catch ex2 As Exception
            End Try
            Return False
        Finally
            If _connectionCe IsNot Nothing Then
                _connectionCe.Close()
            End If
        End Try
    End Function
    ''' <summary>
    '''トランザクション終了
    ''' </summary>
    ''' <param name="mode">True:Commit False:Rollback</param>
    ''' <param name="type">DB種別(MDF,SDF等)</param>
  Public Function DoEndTransactionAuto _
         (Optional ByVal mode As Boolean = True, _
          Optional ByVal type As FILETYPE = FILETYPE.MDF) _
         As Boolean
        ' Works on the stored transaction for type. A type whose transaction was never begun
        ' throws inside Try and returns False, as does one that a failed UpdateDataAuto has already
        ' rolled back; the rollback tried then drops its error. The connection for type is closed
        ' on every path if it is open.
        Try
            Select Case type
                Case FILETYPE.MDF
                    If mode Then
                        _Trnsaction.Commit()
                    Else
                        _Trnsaction.Rollback()
                    End If
                Case FILETYPE.SDF
                    If mode Then
                        _TrnsactionCe.Commit()
                    Else
                        _TrnsactionCe.Rollback()
                    End If
                Case FILETYPE.OLEDB_XLS
                    If mode Then
                        _TransactionXls.Commit()
                    Else
                        _TransactionXls.Rollback()
                    End If
                Case FILETYPE.OLEDB_CSV
                    If mode Then
                        _TransactionCsv.Commit()
                    Else
                        _TransactionCsv.Rollback()
                    End If
            End Select
            ' The field still holds the finished transaction afterwards. Ending the same type
            ' twice without a new begin call therefore returns False.
            Return True
        Catch ex As Exception
            Try
                Select Case type
                    Case FILETYPE.MDF
                        If Not _Trnsaction Is Nothing Then
                            _Trnsaction.Rollback()
                        End If
                    Case FILETYPE.SDF
                        If Not _TrnsactionCe Is Nothing Then
                            _TrnsactionCe.Rollback()
                        End If
                    Case FILETYPE.OLEDB_XLS
                        If Not _TransactionXls Is Nothing Then
                            _TransactionXls.Rollback()
                        End If
                    Case FILETYPE.OLEDB_CSV
                        If Not _TransactionCsv Is Nothing Then
                            _TransactionCsv.Rollback()
                        End If
                End Select
            Catch ex2 As Exception
            End Try
            Return False
        Finally
            ' Closes the connection whatever the result. The transaction field is left in place.
            Select Case type
                Case FILETYPE.MDF
                    If _connection.State = ConnectionState.Open Then
                        _connection.Close()
                    End If
                Case FILETYPE.SDF
                    If _connectionCe.State = ConnectionState.Open Then
                        _connectionCe.Close()
                    End If
                Case FILETYPE.OLEDB_XLS
                    If _connectionXls.State = ConnectionState.Open Then
                        _connectionXls.Close()
                    End If
                Case FILETYPE.OLEDB_CSV
                    If _connectionCsv.State = ConnectionState.Open Then
                        _connectionCsv.Close()
                    End If
            End Select
        End Try
    End Function
    ''' <summary>
    '''OLEDB用接続パス情報作成
    ''' </summary>
    ''' <param name="type">DB種別(MDF,SDF等)</param>
  Public Function GetConstr(ByVal type As FILETYPE) As String
        ' Builds a connection string for SDF, XLS or CSV from the current option properties, read
        ' at call time. MDF returns an empty string.
        Dim constr As String = ""
        Select Case type
            Case FILETYPE.MDF
            ' This Case has no statements, and VB does not fall through, so constr stays empty for
            ' MDF.
            Case FILETYPE.SDF
                ' |DataDirectory| is replaced with the application data directory when the
                ' connection opens. FileFullPath is appended to it exactly as written, with no
                ' separator added.
                constr = "Data Source=|DataDirectory|" & _pFileFillPath & ";Persist Security Info=True"
                If _Password <> "" Then
                    constr = constr & ";Password=" & _Password
                End If
            Case FILETYPE.OLEDB_CSV
                ' The Jet text driver takes a folder as its data source and treats each file in it
                ' as a table, so only the folder of FileFullPath is used. For D:\work\list.csv the
                ' source is D:\work and queries name [list.csv]. The extended properties are
                ' quoted so their inner semicolons stay part of that one value.
                constr = "Provider=Microsoft.Jet.OLEDB.4.0;" _
                           & "Data Source=" _
                           & FileIO.FileSystem.GetFileInfo(_pFileFillPath).DirectoryName _
                           & ";Extended Properties=""" _
                           & "text;" _
                           & "HDR=" & CStr(IIf(_pIsHeaderFieldUse = True, "YES", "NO")) _
                           & ";FMT=Delimited""" _
                           & ""
            Case FILETYPE.OLEDB_XLS
                ' Drops the last four characters of FileFullPath: a 20-character value keeps its
                ' first 16, and a value under four characters makes Substring throw. Excel 8.0
                ' selects the Jet Excel driver and HDR follows IsHeaderFieldUse. IMEX=1, added
                ' when IsIMEX is True, makes the driver read mixed-type columns as text.
                constr = "Provider=Microsoft.Jet.OLEDB.4.0;" _
                           & "Data Source=" _
                           & _pFileFillPath.Substring(0, _pFileFillPath.Length - 4) _
                           & ";Extended Properties=""" _
                           & "Excel 8.0" _
                           & ";HDR=" & CStr(IIf(_pIsHeaderFieldUse = True, "YES", "NO")) _
                           & ";" & CStr(IIf(_pIsIMEX = True, "IMEX=1", "")) _
                           & """"
        End Select
        Return constr
    End Function
    ''' <summary>
    '''テーブル定義を行うためのテーブルビルダーへの初期登録
    ''' </summary>
    ''' <param name="tblName">テーブル名</param>
  Public Function NewTableInfomation(ByVal tblName As String) As Boolean
        ' Replaces any earlier definition in NewTable with a new C_TableManager named tblName.
        ' Returns False only when construction or the Name assignment throws; in the latter case
        ' NewTable may already hold the new, unnamed object.
        Try
            _newTable = New C_TableManager
            _newTable.Name = tblName
            Return True
        Catch ex As Exception
            Return False
        End Try
  End Function
  ''' <summary>
  ''' Configの編集
  ''' </summary>
  Public Sub EditConfig()
    ' Shows F_EditConfig as a modal dialog. The call returns only when the form closes.
    Dim frm As New F_EditConfig
    frm.ShowDialog()
  End Sub
End Class
