' Stand-in for System.Data.SqlServerCe (SQL Server Compact): it hands on to SQLite through
' Mono.Data.Sqlite. A Password in the connection string is accepted and not enforced.
Imports System.Data.Common

Namespace System.Data.SqlServerCe

    ''' <summary>
    ''' A DbDataAdapter whose four commands are SqlCeCommand. Fill and Update (DataSet, DataTable,
    ''' DataSet + table name, ...) are the base class's own, run through those commands.
    ''' </summary>
    Public NotInheritable Class SqlCeDataAdapter
        Inherits DbDataAdapter

        Public Sub New()
        End Sub

        Public Sub New(selectCommandText As String, selectConnection As SqlCeConnection)
            Me.SelectCommand = New SqlCeCommand(selectCommandText, selectConnection)
        End Sub

        Public Shadows Property SelectCommand As SqlCeCommand
            Get
                Return TryCast(MyBase.SelectCommand, SqlCeCommand)
            End Get
            Set(value As SqlCeCommand)
                MyBase.SelectCommand = value
            End Set
        End Property

        Public Shadows Property InsertCommand As SqlCeCommand
            Get
                Return TryCast(MyBase.InsertCommand, SqlCeCommand)
            End Get
            Set(value As SqlCeCommand)
                MyBase.InsertCommand = value
            End Set
        End Property

        Public Shadows Property UpdateCommand As SqlCeCommand
            Get
                Return TryCast(MyBase.UpdateCommand, SqlCeCommand)
            End Get
            Set(value As SqlCeCommand)
                MyBase.UpdateCommand = value
            End Set
        End Property

        Public Shadows Property DeleteCommand As SqlCeCommand
            Get
                Return TryCast(MyBase.DeleteCommand, SqlCeCommand)
            End Get
            Set(value As SqlCeCommand)
                MyBase.DeleteCommand = value
            End Set
        End Property

    End Class

End Namespace
