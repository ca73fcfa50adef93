' Stands in for System.Data.OleDb.OleDbConnection (Microsoft Access through the ACE OLE DB provider, which Mono lacks):
' the .mdb file that "Provider=...;Data Source=<path>" names is an SQLite file, opened through Mono.Data.Sqlite.
Namespace Global.System.Data.OleDb
    Friend Class OleDbConnection
        Friend ReadOnly Sqlite As New Mono.Data.Sqlite.SqliteConnection()

        Public Sub New()
        End Sub

        Public Sub New(connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        ' Access opens only a file that exists; the path's backslashes are the program's Windows separators.
        Public WriteOnly Property ConnectionString As String
            Set(value As String)
                Dim path As String = New Common.DbConnectionStringBuilder() With {.ConnectionString = value}("Data Source")
                Sqlite.ConnectionString = "Data Source=" & path.Replace("\"c, IO.Path.DirectorySeparatorChar) & ";FailIfMissing=True"
            End Set
        End Property

        Public Sub Open()
            Sqlite.Open()
        End Sub

        Public Sub Close()
            Sqlite.Close()
        End Sub
    End Class
End Namespace
