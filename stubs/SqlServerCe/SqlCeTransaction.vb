' Stand-in for System.Data.SqlServerCe (SQL Server Compact): it hands on to SQLite through
' Mono.Data.Sqlite. A Password in the connection string is accepted and not enforced.
Imports System.Data.Common
Imports Mono.Data.Sqlite

Namespace System.Data.SqlServerCe

    ''' <summary>
    ''' A SQLite transaction. SQLite transactions belong to the connection, so every command run on
    ''' the connection takes part in it whether or not its Transaction property is set.
    ''' </summary>
    Public NotInheritable Class SqlCeTransaction
        Inherits DbTransaction

        Private ReadOnly _connection As SqlCeConnection
        Private ReadOnly _inner As SqliteTransaction

        Friend Sub New(connection As SqlCeConnection, inner As SqliteTransaction)
            _connection = connection
            _inner = inner
        End Sub

        Protected Overrides ReadOnly Property DbConnection As DbConnection
            Get
                Return _connection
            End Get
        End Property

        Public Overrides ReadOnly Property IsolationLevel As IsolationLevel
            Get
                Return _inner.IsolationLevel
            End Get
        End Property

        Public Overrides Sub Commit()
            _inner.Commit()
        End Sub

        Public Overrides Sub Rollback()
            _inner.Rollback()
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then _inner.Dispose()
            MyBase.Dispose(disposing)
        End Sub

    End Class

End Namespace
