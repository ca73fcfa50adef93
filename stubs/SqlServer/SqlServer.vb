' Stand-in for Microsoft SQL Server, which this machine lacks: a TDS 7.4 server on 127.0.0.1 for the suite's SqlClient
' (no encryption, any user). Catalog <name> is the SQLite file <name>.db in the folder given (made from <name>.sql there
' when it is missing); each batch and each sp_executesql call runs on it through Mono.Data.Sqlite.
' mono SqlServer.exe [port, default 1433, 0 for any free one] [folder, default .] prints the port it listens on.

Module SqlServer
    Private Folder As String = "."

    Sub Main(ByVal args() As String)
        If args.Length > 1 Then Folder = args(1)
        Dim listener As New TcpListener(IPAddress.Loopback, If(args.Length > 0, CInt(args(0)), 1433))
        listener.Start()
        Console.WriteLine(CType(listener.LocalEndpoint, IPEndPoint).Port)
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            Dim session As New Threading.Thread(Sub() Serve(client))
            session.Start()
        Loop
    End Sub

    ' One client session on one SQLite connection (so that SELECT @@IDENTITY sees the session's last INSERT).
    Private Sub Serve(ByVal client As TcpClient)
        Dim s As NetworkStream = client.GetStream(), db As SqliteConnection = Nothing
        Try
            Do
                Dim head(7) As Byte, msg As New MemoryStream
                Do
                    If Not Fill(s, head) Then Exit Sub
                    Dim body(head(2) * 256 + head(3) - 9) As Byte
                    If Not Fill(s, body) Then Exit Sub
                    msg.Write(body, 0, body.Length)
                Loop Until (head(1) And 1) = 1
                Dim m() As Byte = msg.ToArray(), o As New BinaryWriter(New MemoryStream)
                Select Case head(0)
                    Case &H12 ' PRELOGIN: version 11.0, encryption not supported, no instance, no MARS
                        o.Write(New Byte() {0, 0, 21, 0, 6, 1, 0, 27, 0, 1, 2, 0, 28, 0, 1, 4, 0, 29, 0, 1, &HFF, 11, 0, 0, 0, 0, 0, 2, 0, 0})
                    Case &H10
                        db = Login(m, o)
                    Case 1 ' SQL batch after its headers
                        Run(db, Encoding.Unicode.GetString(m, BitConverter.ToInt32(m, 0), m.Length - BitConverter.ToInt32(m, 0)), New Dictionary(Of String, Object), o, False)
                    Case 3
                        Rpc(db, m, o)
                End Select
                Send(s, CType(o.BaseStream, MemoryStream).ToArray())
            Loop
        Catch ex As Exception
        Finally
            If db IsNot Nothing Then db.Dispose()
            client.Close()
        End Try
    End Sub

    Private Function Fill(ByVal s As Stream, ByVal buffer() As Byte) As Boolean
        Dim n As Integer
        While n < buffer.Length
            Dim k As Integer = s.Read(buffer, n, buffer.Length - n)
            If k = 0 Then Return False
            n += k
        End While
        Return True
    End Function

    ' The reply as tabular-result packets of at most 4096 bytes (the login packet size).
    Private Sub Send(ByVal s As Stream, ByVal data() As Byte)
        Dim pos As Integer, id As Integer
        Do
            Dim n As Integer = Math.Min(4088, data.Length - pos)
            id += 1
            s.Write(New Byte() {4, If(pos + n = data.Length, 1, 0), (n + 8) \ 256, (n + 8) Mod 256, 0, 0, id Mod 256, 0}, 0, 8)
            s.Write(data, pos, n)
            pos += n
        Loop While pos < data.Length
    End Sub

    ' LOGIN7 of any user: opens the catalog it names, answers with the default collation, LOGINACK (TDS 7.4) and DONE.
    Private Function Login(ByVal m() As Byte, ByVal o As BinaryWriter) As SqliteConnection
        Dim name As String = Path.Combine(Folder, Encoding.Unicode.GetString(m, BitConverter.ToUInt16(m, 68), BitConverter.ToUInt16(m, 70) * 2))
        Dim make As Boolean = Not File.Exists(name & ".db") AndAlso File.Exists(name & ".sql")
        Dim db As New SqliteConnection("Data Source=" & name & ".db")
        db.Open()
        If make Then
            Using cmd As New SqliteCommand(File.ReadAllText(name & ".sql"), db)
                cmd.ExecuteNonQuery()
            End Using
        End If
        Token(o, &HE3, New Byte() {7, 5, 9, 4, &HD0, 0, &H34, 0})
        Token(o, &HAD, New Byte() {1, &H74, 0, 0, 4, 0, 11, 0, 0, 0})
        Done(o, &HFD, 0, 0, 0)
        Return db
    End Function

    ' sp_executesql as a parameterised SqlCommand sends it: the statement, the declarations, then each named value
    ' (nvarchar or int, the types of the values the callers pass).
    Private Sub Rpc(ByVal db As SqliteConnection, ByVal m() As Byte, ByVal o As BinaryWriter)
        Dim r As New BinaryReader(New MemoryStream(m))
        r.ReadBytes(r.ReadInt32() - 4)
        Dim procName As Integer = r.ReadUInt16()
        r.ReadBytes(If(procName = &HFFFF, 2, procName * 2) + 2)
        Dim values As New Dictionary(Of String, Object), sql As String = Nothing, index As Integer
        While r.BaseStream.Position < m.Length
            Dim name As String = Encoding.Unicode.GetString(r.ReadBytes(r.ReadByte() * 2))
            r.ReadByte()
            Dim type As Byte = r.ReadByte()
            If type = &H26 Then ' intn: its size, then the value's length (0 for NULL) and bytes
                r.ReadByte()
                Dim bytes() As Byte = r.ReadBytes(r.ReadByte())
                values(name) = If(bytes.Length = 0, DBNull.Value, If(bytes.Length = 8, CObj(BitConverter.ToInt64(bytes, 0)), CObj(BitConverter.ToInt32(bytes, 0))))
                index += 1
                Continue While
            End If
            If type <> &HE7 Then Throw New NotSupportedException("parameter type")
            Dim max As Integer = r.ReadUInt16(), value As New MemoryStream
            r.ReadBytes(5)
            If max < &HFFFF Then
                Dim length As Integer = r.ReadUInt16()
                If length = &HFFFF Then value = Nothing Else value.Write(r.ReadBytes(length), 0, length)
            ElseIf r.ReadUInt64() = UInt64.MaxValue Then
                value = Nothing
            Else
                Dim chunk As Integer = r.ReadInt32()
                While chunk > 0
                    value.Write(r.ReadBytes(chunk), 0, chunk)
                    chunk = r.ReadInt32()
                End While
            End If
            Dim text As Object = If(value Is Nothing, DBNull.Value, Encoding.Unicode.GetString(value.ToArray()))
            If index = 0 Then sql = text Else If index > 1 Then values(name) = text
            index += 1
        End While
        Run(db, sql, values, o, True)
    End Sub

    ' Runs the statements on SQLite: each result set with its DONE, then a last DONE with the rows changed; an error
    ' goes back as an ERROR token (class 16, so SqlClient throws SqlException).
    Private Sub Run(ByVal db As SqliteConnection, ByVal sql As String, ByVal values As Dictionary(Of String, Object), ByVal o As BinaryWriter, ByVal rpc As Boolean)
        Try
            Using cmd As New SqliteCommand(Bridge(sql), db)
                For Each value In values
                    cmd.Parameters.AddWithValue(value.Key, value.Value)
                Next
                Using r As SqliteDataReader = cmd.ExecuteReader()
                    Do
                        If r.FieldCount > 0 Then Done(o, If(rpc, &HFF, &HFD), &H11, &HC1, Rows(r, o))
                    Loop While r.NextResult()
                    Done(o, If(rpc, &HFE, &HFD), If(r.RecordsAffected < 0, 0, &H10), 0, Math.Max(r.RecordsAffected, 0))
                End Using
            End Using
        Catch ex As Exception
            Dim e As New BinaryWriter(New MemoryStream)
            e.Write(50000) : e.Write(CByte(1)) : e.Write(CByte(16)) : e.Write(CShort(ex.Message.Length))
            e.Write(Encoding.Unicode.GetBytes(ex.Message)) : e.Write(CShort(0)) : e.Write(0)
            Token(o, &HAA, CType(e.BaseStream, MemoryStream).ToArray())
            Done(o, If(rpc, &HFE, &HFD), 2, 0, 0)
        End Try
    End Sub

    ' What the project's SQL uses and SQLite lacks: @@IDENTITY, GETDATE(), the [dbo]. schema and UPDATE ... SET t.col=.
    Private Function Bridge(ByVal sql As String) As String
        sql = sql.Replace("@@IDENTITY", "last_insert_rowid()").Replace("GETDATE()", "datetime('now','localtime')").Replace("[dbo].", "")
        Dim update As Match = Regex.Match(sql, "^\s*UPDATE\s+(\w+)", RegexOptions.IgnoreCase)
        Return If(update.Success, sql.Replace(update.Groups(1).Value & ".", ""), sql)
    End Function

    ' COLMETADATA and the ROW tokens: integers as int, REAL as real, other floats as float, dates as datetime and the
    ' rest as nvarchar(max), each nullable. Returns the number of rows.
    Private Function Rows(ByVal r As SqliteDataReader, ByVal o As BinaryWriter) As Long
        Dim kinds(r.FieldCount - 1) As TypeCode, count As Long
        o.Write(CByte(&H81)) : o.Write(CShort(r.FieldCount))
        For i As Integer = 0 To r.FieldCount - 1
            kinds(i) = Type.GetTypeCode(r.GetFieldType(i))
            o.Write(0) : o.Write(CShort(1))
            Select Case kinds(i)
                Case TypeCode.Int16, TypeCode.Int32, TypeCode.Int64 : kinds(i) = TypeCode.Int32 : o.Write(New Byte() {&H26, 4})
                Case TypeCode.Single : o.Write(New Byte() {&H6D, 4})
                Case TypeCode.Double : o.Write(New Byte() {&H6D, 8})
                Case TypeCode.DateTime : o.Write(New Byte() {&H6F, 8})
                Case Else : kinds(i) = TypeCode.String : o.Write(New Byte() {&HE7, &HFF, &HFF, 9, 4, &HD0, 0, &H34})
            End Select
            o.Write(CByte(r.GetName(i).Length)) : o.Write(Encoding.Unicode.GetBytes(r.GetName(i)))
        Next
        While r.Read()
            count += 1
            o.Write(CByte(&HD1))
            For i As Integer = 0 To r.FieldCount - 1
                Dim v As Object
                Try
                    v = r.GetValue(i)
                Catch ex As FormatException ' a date written as text in this machine's format, read as SQL Server reads it
                    v = Date.Parse(r.GetString(i))
                End Try
                If IsDBNull(v) Then
                    If kinds(i) = TypeCode.String Then o.Write(UInt64.MaxValue) Else o.Write(CByte(0))
                    Continue For
                End If
                Select Case kinds(i)
                    Case TypeCode.Int32 : o.Write(CByte(4)) : o.Write(CInt(v))
                    Case TypeCode.Single : o.Write(CByte(4)) : o.Write(CSng(v))
                    Case TypeCode.Double : o.Write(CByte(8)) : o.Write(CDbl(v))
                    Case TypeCode.DateTime
                        o.Write(CByte(8)) : o.Write(CDate(v).Subtract(#1/1/1900#).Days) : o.Write(CInt(CDate(v).TimeOfDay.TotalMilliseconds * 0.3))
                    Case Else
                        Dim text() As Byte = Encoding.Unicode.GetBytes(CStr(v))
                        o.Write(CLng(text.Length))
                        If text.Length > 0 Then o.Write(text.Length) : o.Write(text)
                        o.Write(0)
                End Select
            Next
        End While
        Return count
    End Function

    Private Sub Token(ByVal o As BinaryWriter, ByVal type As Byte, ByVal body() As Byte)
        o.Write(type) : o.Write(CShort(body.Length)) : o.Write(body)
    End Sub

    Private Sub Done(ByVal o As BinaryWriter, ByVal type As Byte, ByVal status As Integer, ByVal command As Integer, ByVal count As Long)
        o.Write(type) : o.Write(CShort(status)) : o.Write(CShort(command)) : o.Write(count)
    End Sub
End Module
