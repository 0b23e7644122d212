' Stand-in for SQL Server Compact's ADO.NET provider (System.Data.SqlServerCe), which can't be had here.
' It hands the work on to SQLite through Mono.Data.Sqlite and offers only the members the program calls.
' The .sdf files are SQLite databases made from the schema scripts in src/AppData.
Imports System.IO
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace System.Data.SqlServerCe

    Public Class SqlCeConnection
        Friend ReadOnly Inner As New SqliteConnection
        Private _connectionString As String = ""
        Private _file As String = ""

        Public Property ConnectionString As String
            Get
                Return _connectionString
            End Get
            Set(value As String)
                If Inner.State <> ConnectionState.Closed Then Throw New InvalidOperationException("The connection is open.")
                _connectionString = value
                Dim m = Regex.Match(value, "Data Source\s*=\s*([^;]*)", RegexOptions.IgnoreCase)
                _file = m.Groups(1).Value.Trim().Replace("\", "/")
                ' No pooling: Close releases the file, which the program copies for backup and restore.
                Inner.ConnectionString = "Data Source=" & _file & ";Version=3;Pooling=False;Journal Mode=Delete"
            End Set
        End Property

        Public Sub Open()
            If Inner.State <> ConnectionState.Closed Then Throw New InvalidOperationException("The connection is already open.")
            ' SQL Server Compact never makes a database that does not exist.
            If Not File.Exists(_file) Then Throw New SqliteException("The database file cannot be found: " & _file)
            Inner.Open()
        End Sub

        Public Sub Close()
            Inner.Close()
        End Sub
    End Class

    Public Class SqlCeCommand
        Friend ReadOnly Inner As SqliteCommand
        Friend ReadOnly Connection As SqlCeConnection

        Public ReadOnly Property Parameters As SqlCeParameterCollection

        Public Sub New(commandText As String, connection As SqlCeConnection)
            Me.Connection = connection
            Inner = New SqliteCommand(ToSqlite(commandText), connection.Inner)
            Parameters = New SqlCeParameterCollection(Inner)
        End Sub

        Public Function ExecuteNonQuery() As Integer
            Return Inner.ExecuteNonQuery()
        End Function

        Public Function ExecuteScalar() As Object
            Return Inner.ExecuteScalar()
        End Function

        ' The T-SQL that SQL Server Compact accepts and SQLite doesn't, rewritten outside string literals:
        ' DELETE without FROM, a number glued to the next keyword, and a bare number with leading zeros,
        ' which SQL Server Compact compares as a number with a text column that holds '0800'.
        Friend Shared Function ToSqlite(sql As String) As String
            Dim parts = sql.Split("'"c)
            For i = 0 To parts.Length - 1 Step 2
                Dim p = parts(i)
                If i = 0 Then p = Regex.Replace(p, "^\s*DELETE\s+(?!FROM\b)", "DELETE FROM ", RegexOptions.IgnoreCase)
                p = Regex.Replace(p, "(?<![@\w.])(\d+)([A-Za-z])", "$1 $2")
                p = Regex.Replace(p, "(?<![@\w.])(0\d+)(?![\w.])", "'$1'")
                parts(i) = p
            Next
            Return String.Join("'", parts)
        End Function
    End Class

    Public Class SqlCeParameterCollection
        Private ReadOnly _command As SqliteCommand

        Friend Sub New(command As SqliteCommand)
            _command = command
        End Sub

        ' A name without "@" binds to @name in the SQL; Nothing is bound as NULL.
        Public Sub AddWithValue(parameterName As String, value As Object)
            _command.Parameters.AddWithValue("@" & parameterName.TrimStart("@"c), If(value, DBNull.Value))
        End Sub
    End Class

    Public Class SqlCeDataAdapter
        Private ReadOnly _command As SqlCeCommand

        Public Sub New(selectCommand As SqlCeCommand)
            _command = selectCommand
        End Sub

        ' As SQL Server Compact's adapter: a closed connection is opened (through the check that the
        ' file exists) and closed again after.
        Public Function Fill(dataTable As DataTable) As Integer
            Dim closed = _command.Connection.Inner.State = ConnectionState.Closed
            If closed Then _command.Connection.Open()
            Try
                Using adapter As New SqliteDataAdapter(_command.Inner)
                    Return adapter.Fill(dataTable)
                End Using
            Finally
                If closed Then _command.Connection.Close()
            End Try
        End Function
    End Class

End Namespace
