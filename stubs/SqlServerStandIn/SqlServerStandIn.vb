' Stand-in for SQL Server, which cannot run on these machines: a small TDS server on 127.0.0.1
' for the Cottages program. Mono's System.Data.SqlClient talks to it unencrypted; it accepts any
' login and hands every SQL batch, and every sp_executesql call with its parameters, to SQLite.
' The SQLite file is made from src/Cottages.sql when it is new.
' Start: dotnet run --project stubs/SqlServerStandIn [-- port [database file]]
Module SqlServerStandIn
    ' SQL_Latin1_General_CP1_CI_AS, the default collation, also sent with every nvarchar value.
    ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}
    Const DoneMore As UShort = &H1, DoneError As UShort = &H2, DoneCount As UShort = &H10
    Dim connectionString As String

    Sub Main(args As String())
        Dim port As Integer = If(args.Length > 0, CInt(args(0)), 1433)
        Dim databaseFile As String = If(args.Length > 1, args(1), "Cottages.db")
        Dim isNew As Boolean = Not File.Exists(databaseFile)
        connectionString = "Data Source=" & databaseFile
        If isNew Then
            Using db As New SqliteConnection(connectionString), cmd As SqliteCommand = db.CreateCommand()
                db.Open()
                cmd.CommandText = File.ReadAllText(Path.Combine(AppContext.BaseDirectory, "Cottages.sql"))
                cmd.ExecuteNonQuery()
            End Using
        End If
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("SQL Server stand-in on 127.0.0.1," & port & ", database " & databaseFile)
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            Dim session As New Thread(Sub() Serve(client))
            session.IsBackground = True
            session.Start()
        Loop
    End Sub

    ' One client connection: a reply to each message until the client goes.
    Private Sub Serve(client As TcpClient)
        Try
            Using stream As NetworkStream = client.GetStream(), db As New SqliteConnection(connectionString)
                db.Open()
                Dim packetSize As Integer = 4096
                Do
                    Dim type As Byte
                    Dim message As Byte() = ReadMessage(stream, type)
                    Dim reply As New MemoryStream
                    Dim w As New BinaryWriter(reply)
                    Select Case type
                        Case &H12 ' PRELOGIN: VERSION, ENCRYPTION (2, not supported), INSTOPT and MARS
                            w.Write(New Byte() {0, 0, 21, 0, 6, 1, 0, 27, 0, 1, 2, 0, 28, 0, 1, 4, 0, 29, 0, 1, &HFF,
                                                16, 0, 0, 0, 0, 0, 2, 0, 0})
                        Case &H10 ' LOGIN7
                            packetSize = BitConverter.ToInt32(message, 8)
                            WriteToken(w, &HE3, {1}, BVarChar("Cottages"), BVarChar("master"))
                            WriteToken(w, &HE3, {7, 5}, Collation, {0})
                            WriteToken(w, &HE3, {4}, BVarChar(CStr(packetSize)), BVarChar("4096"))
                            WriteToken(w, &HAD, {1, &H74, 0, 0, 4}, BVarChar("SQL Server stand-in"), {16, 0, 0, 0})
                            WriteDone(w, &HFD, 0, 0, 0)
                        Case &H1 ' SQL batch, after its ALL_HEADERS
                            Dim start As Integer = BitConverter.ToInt32(message, 0)
                            Execute(db, w, Encoding.Unicode.GetString(message, start, message.Length - start),
                                    New List(Of SqliteParameter), &HFD)
                            WriteDone(w, &HFD, 0, 0, 0)
                        Case &H3 ' RPC
                            ExecuteRpc(db, w, message)
                    End Select
                    Send(stream, reply.ToArray(), packetSize)
                Loop
            End Using
        Catch ex As IOException
            ' The client closed the connection.
        End Try
    End Sub

    Private Function ReadMessage(stream As Stream, ByRef type As Byte) As Byte()
        Dim message As New MemoryStream
        Dim header(7) As Byte
        Do
            stream.ReadExactly(header)
            type = header(0)
            Dim body(header(2) * 256 + header(3) - 9) As Byte
            stream.ReadExactly(body)
            message.Write(body, 0, body.Length)
        Loop Until (header(1) And 1) = 1
        Return message.ToArray()
    End Function

    ' A reply in packets of the size the client asked for, the last one marked end of message.
    Private Sub Send(stream As Stream, data As Byte(), packetSize As Integer)
        Dim offset As Integer = 0
        Dim packetId As Integer = 1
        Do
            Dim length As Integer = Math.Min(packetSize - 8, data.Length - offset)
            Dim last As Boolean = offset + length = data.Length
            stream.Write(New Byte() {4, If(last, 1, 0), (length + 8) >> 8, (length + 8) And &HFF, 0, 0, packetId Mod 256, 0}, 0, 8)
            stream.Write(data, offset, length)
            offset += length
            packetId += 1
        Loop Until offset = data.Length
    End Sub

    ' sp_executesql, named or by its procedure id 10: the statement, the parameters' declaration,
    ' then the parameters' values.
    Private Sub ExecuteRpc(db As SqliteConnection, w As BinaryWriter, message As Byte())
        Dim r As New BinaryReader(New MemoryStream(message), Encoding.Unicode)
        r.BaseStream.Position = BitConverter.ToInt32(message, 0)
        Dim nameLength As UShort = r.ReadUInt16()
        Dim procedure As String = If(nameLength = &HFFFF, "id " & r.ReadUInt16(), New String(r.ReadChars(nameLength)))
        r.ReadUInt16() ' option flags
        Dim parameters As New List(Of SqliteParameter)
        Try
            Do While r.BaseStream.Position < message.Length
                Dim name As New String(r.ReadChars(r.ReadByte()))
                r.ReadByte() ' status flags
                parameters.Add(New SqliteParameter(name, ReadValue(r)))
            Loop
            If procedure <> "id 10" AndAlso procedure.ToLowerInvariant() <> "sp_executesql" Then
                Throw New NotSupportedException("Could not find stored procedure '" & procedure & "'.")
            End If
            Execute(db, w, CStr(parameters(0).Value), parameters.Skip(2), &HFF)
        Catch ex As NotSupportedException
            WriteError(w, ex.Message)
        End Try
        w.Write(CByte(&H79)) ' RETURNSTATUS
        w.Write(0)
        WriteDone(w, &HFE, 0, 0, 0)
    End Sub

    Private Function ReadValue(r As BinaryReader) As Object
        Dim type As Byte = r.ReadByte()
        Select Case type
            Case &HE7 ' NVARCHAR: maximum length, collation, length or &HFFFF for NULL
                r.ReadBytes(7)
                Dim length As UShort = r.ReadUInt16()
                Return If(length = &HFFFF, DBNull.Value, CObj(Encoding.Unicode.GetString(r.ReadBytes(length))))
            Case &H68 ' BITN: maximum length, length or 0 for NULL
                r.ReadByte()
                Return If(r.ReadByte() = 0, DBNull.Value, CObj(r.ReadByte() <> 0))
        End Select
        Throw New NotSupportedException("Parameters of TDS type " & type & " are not supported.")
    End Function

    ' Runs SQL in SQLite and writes its result sets and row counts, each closed by a done token of
    ' the given type: DONE in a batch, DONEINPROC in a procedure call.
    Private Sub Execute(db As SqliteConnection, w As BinaryWriter, sql As String,
                        parameters As IEnumerable(Of SqliteParameter), doneType As Byte)
        Try
            Using cmd As SqliteCommand = db.CreateCommand()
                cmd.CommandText = sql
                cmd.Parameters.AddRange(parameters)
                Using reader As SqliteDataReader = cmd.ExecuteReader()
                    Dim counted As Integer = -1
                    Do
                        ' The rows of the INSERT, UPDATE and DELETE statements run before this result set.
                        If reader.RecordsAffected <> counted Then
                            WriteDone(w, doneType, DoneMore Or DoneCount, 0, reader.RecordsAffected - Math.Max(counted, 0))
                            counted = reader.RecordsAffected
                        End If
                        If reader.FieldCount > 0 Then WriteResultSet(w, reader, doneType)
                    Loop While reader.NextResult()
                End Using
            End Using
        Catch ex As SqliteException
            WriteError(w, ex.Message)
            WriteDone(w, doneType, DoneMore Or DoneError, 0, 0)
        End Try
    End Sub

    ' COLMETADATA, then a ROW token a row: bit columns as BITN, all others as nvarchar.
    Private Sub WriteResultSet(w As BinaryWriter, reader As SqliteDataReader, doneType As Byte)
        Dim isBit(reader.FieldCount - 1) As Boolean
        w.Write(CByte(&H81))
        w.Write(CUShort(reader.FieldCount))
        For i As Integer = 0 To reader.FieldCount - 1
            isBit(i) = reader.GetDataTypeName(i).ToLowerInvariant() = "bit"
            w.Write(0) ' user type
            w.Write(CUShort(1)) ' flags: nullable
            If isBit(i) Then
                w.Write(New Byte() {&H68, 1})
            Else
                w.Write(CByte(&HE7))
                w.Write(CUShort(8000))
                w.Write(Collation)
            End If
            w.Write(BVarChar(reader.GetName(i)))
        Next
        Dim rows As Integer = 0
        Do While reader.Read()
            w.Write(CByte(&HD1))
            For i As Integer = 0 To reader.FieldCount - 1
                If isBit(i) Then
                    w.Write(If(reader.IsDBNull(i), New Byte() {0}, New Byte() {1, If(reader.GetBoolean(i), 1, 0)}))
                ElseIf reader.IsDBNull(i) Then
                    w.Write(&HFFFFUS)
                Else
                    Dim text As Byte() = Encoding.Unicode.GetBytes(Convert.ToString(reader.GetValue(i), Globalization.CultureInfo.InvariantCulture))
                    w.Write(CUShort(text.Length))
                    w.Write(text)
                End If
            Next
            rows += 1
        Loop
        WriteDone(w, doneType, DoneMore Or DoneCount, &HC1, rows)
    End Sub

    ' An ERROR token of severity 16, which SqlClient raises as a SqlException.
    Private Sub WriteError(w As BinaryWriter, message As String)
        WriteToken(w, &HAA, BitConverter.GetBytes(50000), {1, 16}, BitConverter.GetBytes(CUShort(message.Length)),
                   Encoding.Unicode.GetBytes(message), BVarChar("127.0.0.1"), {0}, BitConverter.GetBytes(1))
    End Sub

    Private Sub WriteDone(w As BinaryWriter, doneType As Byte, status As UShort, command As UShort, rows As Long)
        w.Write(doneType)
        w.Write(status)
        w.Write(command)
        w.Write(rows)
    End Sub

    ' A token with a two-byte length before its parts.
    Private Sub WriteToken(w As BinaryWriter, type As Byte, ParamArray parts As Byte()())
        w.Write(type)
        w.Write(CUShort(parts.Sum(Function(part) part.Length)))
        For Each part As Byte() In parts
            w.Write(part)
        Next
    End Sub

    Private Function BVarChar(text As String) As Byte()
        Return New Byte() {text.Length}.Concat(Encoding.Unicode.GetBytes(text)).ToArray()
    End Function
End Module
