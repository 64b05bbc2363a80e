' Stand-in for System.Data.SqlServerCe (SQL Server Compact): it hands on to SQLite through
' Mono.Data.Sqlite. A Password in the connection string is accepted and not enforced.
Imports Mono.Data.Sqlite

Namespace System.Data.SqlServerCe

    ''' <summary>
    ''' Builds INSERT / UPDATE / DELETE commands for the adapter's single-table SELECT through
    ''' SqliteCommandBuilder (the table needs a primary key for UPDATE and DELETE). UPDATE and
    ''' DELETE find the row by its primary key alone (ConflictOption.OverwriteChanges). As the
    ''' callers do, assign the commands to the adapter yourself: they are not made on Update.
    ''' </summary>
    Public NotInheritable Class SqlCeCommandBuilder

        Private _adapter As SqlCeDataAdapter
        Private _builder As SqliteCommandBuilder
        Private _builtFor As SqliteCommand

        Public Sub New(adapter As SqlCeDataAdapter)
            _adapter = adapter
        End Sub

        Public Function GetInsertCommand() As SqlCeCommand
            Return Wrap(Builder().GetInsertCommand())
        End Function

        Public Function GetUpdateCommand() As SqlCeCommand
            Return Wrap(Builder().GetUpdateCommand())
        End Function

        Public Function GetDeleteCommand() As SqlCeCommand
            Return Wrap(Builder().GetDeleteCommand())
        End Function

        Private Function Builder() As SqliteCommandBuilder
            If _adapter Is Nothing OrElse _adapter.SelectCommand Is Nothing Then
                Throw New InvalidOperationException("The DataAdapter has no SelectCommand.")
            End If
            Dim sel = _adapter.SelectCommand.Inner
            If _builder Is Nothing OrElse _builtFor IsNot sel Then
                If _builder IsNot Nothing Then _builder.Dispose()
                _builder = New SqliteCommandBuilder(New SqliteDataAdapter(sel))
                _builder.ConflictOption = ConflictOption.OverwriteChanges
                _builtFor = sel
            End If
            Return _builder
        End Function

        Private Function Wrap(command As SqliteCommand) As SqlCeCommand
            Return New SqlCeCommand(command, _adapter.SelectCommand.Connection)
        End Function

    End Class

End Namespace
