' Stands in for System.Data.OleDb.OleDbCommand (Microsoft Access SQL through ACE OLE DB): runs the statement on the
' connection's SQLite file, bridging where the program's Access SQL and SQLite's differ.

Namespace Global.System.Data.OleDb
    Friend Class OleDbCommand
        Private ReadOnly _Command As New Mono.Data.Sqlite.SqliteCommand()

        Public Sub New()
        End Sub

        Public Sub New(commandText As String, connection As OleDbConnection)
            Me.CommandText = commandText
            Me.Connection = connection
        End Sub

        Public Property CommandText As String
        Public Property CommandType As CommandType
        Public Property Connection As OleDbConnection

        ' The program adds its @p0, @p1, ... text parameters through DbCommand; they are the SQLite command's.
        ' (Access binds them by position, SQLite by name: the statements name them in the order they use them.)
        Public Shared Widening Operator CType(command As OleDbCommand) As Common.DbCommand
            Return command._Command
        End Operator

        Public Function ExecuteNonQuery() As Integer
            Return ForSqlite().ExecuteNonQuery()
        End Function

        Public Function ExecuteScalar() As Object
            Return ForSqlite().ExecuteScalar()
        End Function

        Friend Function ExecuteReader() As Common.DbDataReader
            Return ForSqlite().ExecuteReader()
        End Function

        Private Function ForSqlite() As Mono.Data.Sqlite.SqliteCommand
            ' Access's @@IDENTITY is SQLite's last_insert_rowid() (the last AutoNumber of this connection).
            Dim sql As String = CommandText.Replace("@@IDENTITY", "last_insert_rowid()")
            ' Access takes "UPDATE t SET t.column=..."; SQLite names no table in an UPDATE's columns.
            Dim update As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(sql, "^\s*UPDATE\s+(\w+)", Text.RegularExpressions.RegexOptions.IgnoreCase)
            If update.Success Then sql = sql.Replace(update.Groups(1).Value & ".", "")
            ' A date written into the SQL as text in the locale's form is a date to Access; SQLite's date columns hold
            ' it as yyyy-MM-dd HH:mm:ss.
            sql = Text.RegularExpressions.Regex.Replace(sql, "'([^']*)'", Function(m) If(IsDate(m.Groups(1).Value), "'" & CDate(m.Groups(1).Value).ToString("yyyy-MM-dd HH:mm:ss") & "'", m.Value))
            _Command.Connection = Connection.Sqlite
            _Command.CommandText = sql
            Return _Command
        End Function
    End Class
End Namespace
