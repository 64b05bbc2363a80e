' Stand-in for System.Data.SqlServerCe (SQL Server Compact): it hands on to SQLite through
' Mono.Data.Sqlite. A Password in the connection string is accepted and not enforced.
Imports System.Data.Common
Imports System.IO
Imports Mono.Data.Sqlite

Namespace System.Data.SqlServerCe

    ''' <summary>
    ''' A connection to the SQLite file named by Data Source. As with SQL Server Compact, the file
    ''' must already exist: Open fails on a missing file instead of creating an empty one.
    ''' </summary>
    Public NotInheritable Class SqlCeConnection
        Inherits DbConnection

        Private _connectionString As String = ""
        Private _path As String = ""
        Friend ReadOnly Inner As New SqliteConnection()

        Public Sub New(connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Public Overrides Property ConnectionString As String
            Get
                Return _connectionString
            End Get
            Set(value As String)
                _connectionString = If(value, "")
                _path = If(_connectionString.Trim() = "", "", ToSqlitePath(_connectionString))
                Dim b As New SqliteConnectionStringBuilder()
                b.DataSource = _path
                b.FailIfMissing = True
                Inner.ConnectionString = b.ToString()
            End Set
        End Property

        Public Overrides ReadOnly Property Database As String
            Get
                Return ""
            End Get
        End Property

        Public Overrides ReadOnly Property DataSource As String
            Get
                Return _path
            End Get
        End Property

        Public Overrides ReadOnly Property ServerVersion As String
            Get
                Return Inner.ServerVersion
            End Get
        End Property

        Public Overrides ReadOnly Property State As ConnectionState
            Get
                Return Inner.State
            End Get
        End Property

        Public Overrides Sub Open()
            Inner.Open()
        End Sub

        Public Overrides Sub Close()
            Inner.Close()
        End Sub

        Public Overrides Sub ChangeDatabase(databaseName As String)
            Throw New NotSupportedException("ChangeDatabase is not supported by this stand-in.")
        End Sub

        Public Shadows Function BeginTransaction() As SqlCeTransaction
            Return New SqlCeTransaction(Me, Inner.BeginTransaction())
        End Function

        Protected Overrides Function BeginDbTransaction(isolationLevel As IsolationLevel) As DbTransaction
            Return New SqlCeTransaction(Me, Inner.BeginTransaction(isolationLevel))
        End Function

        Protected Overrides Function CreateDbCommand() As DbCommand
            Return New SqlCeCommand("", Me)
        End Function

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then Inner.Dispose()
            MyBase.Dispose(disposing)
        End Sub

        ''' <summary>
        ''' Takes Data Source out of a SQL Server Compact connection string (which may carry
        ''' newlines, quotes and keys such as Password or providerName, all ignored), expands
        ''' |DataDirectory|, and on Unix turns backslashes into slashes and matches each part of
        ''' the path case-insensitively when the path does not exist as written.
        ''' </summary>
        Friend Shared Function ToSqlitePath(connectionString As String) As String
            Dim junk = New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf, """"c, "'"c}
            Dim src As String = Nothing
            For Each part In connectionString.Split(";"c)
                Dim eq = part.IndexOf("="c)
                If eq < 0 Then Continue For
                Dim key = part.Substring(0, eq).Trim(junk).Replace(" ", "").ToLowerInvariant()
                If key = "datasource" Then src = part.Substring(eq + 1).Trim(junk)
            Next
            If String.IsNullOrEmpty(src) Then Throw New ArgumentException("The connection string has no Data Source.")

            Const DD As String = "|DataDirectory|"
            If src.StartsWith(DD, StringComparison.OrdinalIgnoreCase) Then
                Dim dir = TryCast(AppDomain.CurrentDomain.GetData("DataDirectory"), String)
                If String.IsNullOrEmpty(dir) Then dir = AppDomain.CurrentDomain.BaseDirectory
                src = dir.TrimEnd("\"c, "/"c) & Path.DirectorySeparatorChar & src.Substring(DD.Length).TrimStart("\"c, "/"c)
            End If

            If Path.DirectorySeparatorChar = "/"c AndAlso Not File.Exists(src) Then
                src = MatchCase(Path.GetFullPath(src.Replace("\"c, "/"c)))
            End If
            Return src
        End Function

        ''' <summary>Resolves each part of an absolute path case-insensitively where needed.</summary>
        Private Shared Function MatchCase(fullPath As String) As String
            If File.Exists(fullPath) Then Return fullPath
            Dim cur = "/"
            For Each seg In fullPath.Split(New Char() {"/"c}, StringSplitOptions.RemoveEmptyEntries)
                Dim cand = Path.Combine(cur, seg)
                If Not File.Exists(cand) AndAlso Not Directory.Exists(cand) AndAlso Directory.Exists(cur) Then
                    For Each entry In Directory.GetFileSystemEntries(cur)
                        If String.Equals(Path.GetFileName(entry), seg, StringComparison.OrdinalIgnoreCase) Then
                            cand = entry
                            Exit For
                        End If
                    Next
                End If
                cur = cand
            Next
            Return cur
        End Function

    End Class

End Namespace
