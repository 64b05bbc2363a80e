' Stand-in for System.Data.SqlServerCe (SQL Server Compact): it hands on to SQLite through
' Mono.Data.Sqlite. A Password in the connection string is accepted and not enforced.
Imports System.Data.Common
Imports Mono.Data.Sqlite

Namespace System.Data.SqlServerCe

    ''' <summary>
    ''' A SQL command run by SQLite; the SQL text is passed on unchanged. Boolean parameter values
    ''' are written as the text 'True' / 'False', so SQL such as WHERE flag = 'True' written for
    ''' SQL Server's BIT still finds them; readers turn that text back into Boolean.
    ''' </summary>
    Public NotInheritable Class SqlCeCommand
        Inherits DbCommand

        Friend ReadOnly Inner As SqliteCommand
        Private _connection As SqlCeConnection
        Private _transaction As SqlCeTransaction

        Public Sub New(commandText As String, connection As SqlCeConnection)
            Me.New(commandText, connection, Nothing)
        End Sub

        Public Sub New(commandText As String, connection As SqlCeConnection, transaction As SqlCeTransaction)
            Inner = New SqliteCommand(commandText)
            Me.Connection = connection
            Me.Transaction = transaction
        End Sub

        ''' <summary>Wraps a command made by SqliteCommandBuilder.</summary>
        Friend Sub New(inner As SqliteCommand, connection As SqlCeConnection)
            Me.Inner = inner
            _connection = connection
        End Sub

        Public Overrides Property CommandText As String
            Get
                Return Inner.CommandText
            End Get
            Set(value As String)
                Inner.CommandText = value
            End Set
        End Property

        Public Overrides Property CommandTimeout As Integer
            Get
                Return Inner.CommandTimeout
            End Get
            Set(value As Integer)
                Inner.CommandTimeout = value
            End Set
        End Property

        Public Overrides Property CommandType As CommandType
            Get
                Return Inner.CommandType
            End Get
            Set(value As CommandType)
                Inner.CommandType = value
            End Set
        End Property

        Public Shadows Property Connection As SqlCeConnection
            Get
                Return _connection
            End Get
            Set(value As SqlCeConnection)
                _connection = value
                Inner.Connection = If(value Is Nothing, Nothing, value.Inner)
            End Set
        End Property

        Protected Overrides Property DbConnection As DbConnection
            Get
                Return _connection
            End Get
            Set(value As DbConnection)
                Connection = DirectCast(value, SqlCeConnection)
            End Set
        End Property

        ''' <summary>
        ''' Kept for the callers only: SQLite runs every command of the connection inside its open
        ''' transaction anyway.
        ''' </summary>
        Public Shadows Property Transaction As SqlCeTransaction
            Get
                Return _transaction
            End Get
            Set(value As SqlCeTransaction)
                _transaction = value
            End Set
        End Property

        Protected Overrides Property DbTransaction As DbTransaction
            Get
                Return _transaction
            End Get
            Set(value As DbTransaction)
                _transaction = DirectCast(value, SqlCeTransaction)
            End Set
        End Property

        Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
            Get
                Return Inner.Parameters
            End Get
        End Property

        Public Overrides Property DesignTimeVisible As Boolean
            Get
                Return Inner.DesignTimeVisible
            End Get
            Set(value As Boolean)
                Inner.DesignTimeVisible = value
            End Set
        End Property

        Public Overrides Property UpdatedRowSource As UpdateRowSource
            Get
                Return Inner.UpdatedRowSource
            End Get
            Set(value As UpdateRowSource)
                Inner.UpdatedRowSource = value
            End Set
        End Property

        Public Overrides Sub Cancel()
            Inner.Cancel()
        End Sub

        Public Overrides Sub Prepare()
        End Sub

        Protected Overrides Function CreateDbParameter() As DbParameter
            Return Inner.CreateParameter()
        End Function

        Public Overrides Function ExecuteNonQuery() As Integer
            BooleansToText()
            Return Inner.ExecuteNonQuery()
        End Function

        Protected Overrides Function ExecuteDbDataReader(behavior As CommandBehavior) As DbDataReader
            BooleansToText()
            Return New SqlCeDataReader(Inner.ExecuteReader(behavior And Not CommandBehavior.SequentialAccess))
        End Function

        ''' <summary>Read through SqlCeDataReader so that a BIT value comes back as Boolean.</summary>
        Public Overrides Function ExecuteScalar() As Object
            Using r = ExecuteDbDataReader(CommandBehavior.Default)
                If r.Read() AndAlso r.FieldCount > 0 Then Return r.GetValue(0)
                Return Nothing
            End Using
        End Function

        ''' <summary>Boolean values (or values of Boolean parameters) become the text 'True' / 'False'.</summary>
        Private Sub BooleansToText()
            For Each p As SqliteParameter In Inner.Parameters
                Dim v = p.Value
                If v Is Nothing OrElse TypeOf v Is DBNull Then Continue For
                If TypeOf v Is Boolean OrElse p.DbType = DbType.Boolean Then
                    p.Value = If(Convert.ToBoolean(v), "True", "False")
                    p.DbType = DbType.String
                End If
            Next
        End Sub

    End Class

End Namespace
