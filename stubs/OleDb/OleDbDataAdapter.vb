' Stands in for System.Data.OleDb.OleDbDataAdapter (Microsoft Access through ACE OLE DB): fills a table with the rows of
' the SQLite statement, typed as Access gives them.
Namespace Global.System.Data.OleDb
    Friend Class OleDbDataAdapter
        Private ReadOnly _SelectCommand As OleDbCommand

        Public Sub New(selectCommand As OleDbCommand)
            _SelectCommand = selectCommand
        End Sub

        Public Function Fill(dataSet As DataSet) As Integer
            Dim table As DataTable = dataSet.Tables.Add("Table")
            Using reader As Common.DbDataReader = _SelectCommand.ExecuteReader()
                For i As Integer = 0 To reader.FieldCount - 1
                    ' Access numbers (Long Integer, AutoNumber) are 32-bit; SQLite's integers are 64-bit.
                    table.Columns.Add(reader.GetName(i), If(reader.GetFieldType(i) Is GetType(Long), GetType(Integer), reader.GetFieldType(i)))
                Next
                Dim values(reader.FieldCount - 1) As Object
                While reader.Read()
                    reader.GetValues(values)
                    table.Rows.Add(values)
                End While
            End Using
            Return table.Rows.Count
        End Function
    End Class
End Namespace
