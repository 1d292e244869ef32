' Part of the SQL Server stand-in: one client connection, spoken in TDS 7.4. It answers PRELOGIN
' (no encryption) and LOGIN7 (the sign-in token is taken as it comes), then runs SQL batches and
' sp_executesql calls on the login's database and sends back result sets, row counts and errors.

Class TdsSession
    Private Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}
    Private Shared ReadOnly DayZero As New DateTime(1900, 1, 1)
    Private ReadOnly Stream As NetworkStream
    Private Db As SqliteConnection
    Private Master As Boolean

    Private Sub New(ByVal stream As NetworkStream)
        Me.Stream = stream
    End Sub

    Shared Sub Serve(ByVal client As TcpClient)
        Dim session As New TdsSession(client.GetStream())
        Try
            session.Run()
        Catch ex As IOException
        Finally
            If session.Db IsNot Nothing Then session.Db.Dispose()
            client.Close()
        End Try
    End Sub

    Private Sub Run()
        Do
            Dim type As Byte
            Dim message = ReadMessage(type)
            If message Is Nothing Then Return
            Dim reply As New MemoryStream()
            Dim w As New BinaryWriter(reply, Encoding.Unicode)
            Select Case type
                Case &H12
                    PreLogin(w)
                Case &H10
                    Login(w, message)
                Case &H1
                    ' The database stays the one picked at login: a USE statement goes to SQLite,
                    ' which has no USE and fails, where SQL Server would switch databases.
                    Dim text = Encoding.Unicode.GetString(message, SkipHeaders(message), message.Length - SkipHeaders(message))
                    Execute(w, text, New List(Of SqliteParameter), False)
                Case &H3
                    Rpc(w, message)
                Case Else
                    Done(w, &HFD, &H20, 0)
            End Select
            Send(reply.ToArray())
        Loop
    End Sub

    ' A message is the payloads of packets read up to the one marked end of message.
    Private Function ReadMessage(ByRef type As Byte) As Byte()
        Dim message As New MemoryStream()
        Do
            Dim header = ReadExactly(8)
            If header Is Nothing Then Return Nothing
            type = header(0)
            Dim payload = ReadExactly((CInt(header(2)) << 8 Or header(3)) - 8)
            If payload Is Nothing Then Return Nothing
            message.Write(payload, 0, payload.Length)
            If (header(1) And 1) = 1 Then Return message.ToArray()
        Loop
    End Function

    Private Function ReadExactly(ByVal count As Integer) As Byte()
        Dim buffer(count - 1) As Byte
        Dim done = 0
        While done < count
            Dim read = Stream.Read(buffer, done, count - done)
            If read = 0 Then Return Nothing
            done += read
        End While
        Return buffer
    End Function

    ' Replies go out as tabular result packets of at most 4096 bytes.
    Private Sub Send(ByVal reply As Byte())
        Dim offset = 0
        Dim packetId As Byte = 1
        Do
            ' The 4096-byte packet size is fixed whatever size the client asked for in LOGIN7,
            ' where SQL Server agrees on one and reports it in an ENVCHANGE token.
            Dim size = Math.Min(4088, reply.Length - offset)
            Dim last = offset + size = reply.Length
            Dim header As Byte() = {4, CByte(If(last, 1, 0)), CByte((size + 8) >> 8), CByte((size + 8) And &HFF), 0, 0, packetId, 0}
            Stream.Write(header, 0, 8)
            Stream.Write(reply, offset, size)
            offset += size
            packetId = CByte((packetId + 1) And &HFF)
            If last Then Return
        Loop
    End Sub

    Private Shared Function SkipHeaders(ByVal message As Byte()) As Integer
        Return BitConverter.ToInt32(message, 0)
    End Function

    ' Options VERSION, ENCRYPTION (not supported), INSTOPT and MARS, then their data.
    Private Sub PreLogin(ByVal w As BinaryWriter)
        Dim options As Byte()() = {New Byte() {12, 0, 7, &HD0, 0, 0}, New Byte() {2}, New Byte() {0}, New Byte() {0}}
        Dim tokens As Byte() = {0, 1, 2, 4}
        Dim offset = options.Length * 5 + 1
        For i = 0 To options.Length - 1
            w.Write(tokens(i))
            w.Write(New Byte() {CByte(offset >> 8), CByte(offset And &HFF), 0, CByte(options(i).Length)})
            offset += options(i).Length
        Next
        w.Write(CByte(&HFF))
        For Each optionData In options
            w.Write(optionData)
        Next
    End Sub

    ' The LOGIN7 database field (offset and length at 68) picks the database file; master is made
    ' in memory with sys.databases listing the databases that exist.
    Private Sub Login(ByVal w As BinaryWriter, ByVal message As Byte())
        Dim name = Encoding.Unicode.GetString(message, BitConverter.ToUInt16(message, 68), BitConverter.ToUInt16(message, 70) * 2)
        If name = "" OrElse name.Equals("master", StringComparison.OrdinalIgnoreCase) Then
            name = "master"
            Master = True
            Db = New SqliteConnection("Data Source=:memory:")
            Db.Open()
            ' This master holds only sys.databases, with a single name column; none of the other
            ' system views and tables of SQL Server's master are there.
            Run("ATTACH ':memory:' AS sys; CREATE TABLE sys.databases (name nvarchar(128))", Nothing)
        ElseIf File.Exists(DatabaseFile(name)) Then
            Db = New SqliteConnection("Data Source=" & DatabaseFile(name))
            Db.Open()
        Else
            [Error](w, 4060, "Cannot open database """ & name & """ requested by the login. The login failed.")
            Done(w, &HFD, 2, 0)
            Return
        End If
        Dim server = "Microsoft SQL Server"
        w.Write(CByte(&HAD))
        w.Write(CUShort(1 + 4 + 1 + server.Length * 2 + 4))
        w.Write(New Byte() {1, &H74, 0, 0, 4})
        BVarChar(w, server)
        w.Write(New Byte() {12, 0, 7, &HD0})
        w.Write(CByte(&HE3))
        w.Write(CUShort(3 + name.Length * 2 + 6 * 2))
        w.Write(CByte(1))
        BVarChar(w, name)
        BVarChar(w, "master")
        w.Write(New Byte() {&HE3, 8, 0, 7, 5})
        w.Write(Collation)
        w.Write(CByte(0))
        Done(w, &HFD, 0, 0)
    End Sub

    ' Before each statement on master, sys.databases is filled anew from the data folder.
    Private Sub ListDatabases()
        Run("DELETE FROM sys.databases", Nothing)
        For Each file In Directory.GetFiles(DataFolder, "*.sqlite")
            Run("INSERT INTO sys.databases (name) VALUES (@name)", Path.GetFileNameWithoutExtension(file))
        Next
    End Sub

    Private Sub Run(ByVal sql As String, ByVal name As String)
        Using command As New SqliteCommand(sql, Db)
            If name IsNot Nothing Then command.Parameters.AddWithValue("@name", name)
            command.ExecuteNonQuery()
        End Using
    End Sub

    ' An RPC of sp_executesql: the statement, the parameter declarations, then the parameters.
    Private Sub Rpc(ByVal w As BinaryWriter, ByVal message As Byte())
        Dim r As New BinaryReader(New MemoryStream(message), Encoding.Unicode)
        r.BaseStream.Position = SkipHeaders(message)
        Dim nameLength = r.ReadUInt16()
        ' Whatever procedure name or ID the RPC carries is read past, and the call always runs as
        ' sp_executesql, where SQL Server would run the procedure named.
        If nameLength = &HFFFF Then r.ReadUInt16() Else r.ReadBytes(nameLength * 2)
        r.ReadUInt16()
        Dim parameters As New List(Of SqliteParameter)
        While r.BaseStream.Position < r.BaseStream.Length
            Dim name = Encoding.Unicode.GetString(r.ReadBytes(r.ReadByte() * 2))
            r.ReadByte()
            parameters.Add(New SqliteParameter(name, ReadValue(r)))
        End While
        Execute(w, CStr(parameters(0).Value), parameters.Skip(2).ToList(), True)
    End Sub

    ' Parameter values of the types that SqlClient sends for BigInt, Int, Bit, NVarChar, DateTime,
    ' SmallDateTime, Float, and NText for long statements.
    Private Shared Function ReadValue(ByVal r As BinaryReader) As Object
        Dim type = r.ReadByte()
        Select Case type
            Case &HE7
                r.ReadUInt16()
                r.ReadBytes(5)
                Dim length = r.ReadUInt16()
                If length = &HFFFF Then Return DBNull.Value
                Return Encoding.Unicode.GetString(r.ReadBytes(length))
            Case &H63
                r.ReadInt32()
                r.ReadBytes(5)
                Dim length = r.ReadInt32()
                If length = -1 Then Return DBNull.Value
                Return Encoding.Unicode.GetString(r.ReadBytes(length))
        End Select
        r.ReadByte()
        Dim size = r.ReadByte()
        If size = 0 Then Return DBNull.Value
        Select Case type
            Case &H26
                If size = 8 Then Return r.ReadInt64()
                If size = 4 Then Return r.ReadInt32()
                If size = 2 Then Return r.ReadInt16()
                Return r.ReadByte()
            Case &H68
                Return r.ReadByte() <> 0
            Case &H6D
                If size = 8 Then Return r.ReadDouble()
                Return r.ReadSingle()
            Case &H6F
                If size = 4 Then Return DayZero.AddDays(r.ReadUInt16()).AddMinutes(r.ReadUInt16())
                Return DayZero.AddDays(r.ReadInt32()).AddMilliseconds(r.ReadUInt32() * 10.0 / 3)
        End Select
        ' A parameter of any other TDS type throws NotSupportedException here, where SQL Server
        ' would take it.
        Throw New NotSupportedException("TDS type " & type)
    End Function

    ' Runs one statement; a SELECT comes back as COLMETADATA and ROW tokens, every statement ends
    ' with DONE (DONEINPROC, RETURNSTATUS and DONEPROC in an RPC), and a failure as an ERROR token.
    Private Sub Execute(ByVal w As BinaryWriter, ByVal sql As String, ByVal parameters As List(Of SqliteParameter), ByVal inProc As Boolean)
        Dim doneToken As Byte = If(inProc, CByte(&HFF), CByte(&HFD))
        Try
            If Master Then ListDatabases()
            Using command As New SqliteCommand(sql, Db)
                command.Parameters.AddRange(parameters.ToArray())
                Using reader = command.ExecuteReader()
                    Dim count = reader.RecordsAffected
                    If reader.FieldCount > 0 Then
                        count = 0
                        Dim types = Columns(w, reader)
                        While reader.Read()
                            w.Write(CByte(&HD1))
                            For i = 0 To types.Length - 1
                                Value(w, types(i), If(reader.IsDBNull(i), Nothing, reader.GetValue(i)))
                            Next
                            count += 1
                        End While
                    End If
                    Done(w, doneToken, If(inProc, &H11, &H10), Math.Max(count, 0))
                End Using
            End Using
        Catch ex As Exception
            ' Every failure goes out as error 50000, class 16, with SQLite's message, where SQL
            ' Server gives each error its own number, so a client testing SqlException.Number only
            ' ever sees 50000.
            [Error](w, 50000, ex.Message)
            Done(w, doneToken, If(inProc, 3, 2), 0)
        End Try
        If inProc Then
            w.Write(CByte(&H79))
            w.Write(0)
            Done(w, &HFE, 0, 0)
        End If
    End Sub

    Private Shared Function Columns(ByVal w As BinaryWriter, ByVal reader As SqliteDataReader) As Type()
        Dim types(reader.FieldCount - 1) As Type
        w.Write(CByte(&H81))
        w.Write(CUShort(reader.FieldCount))
        For i = 0 To reader.FieldCount - 1
            ' SQLite's driver reads smalldatetime columns as text; they go out as datetime.
            types(i) = If(reader.GetDataTypeName(i).Equals("smalldatetime", StringComparison.OrdinalIgnoreCase), GetType(DateTime), reader.GetFieldType(i))
            w.Write(0)
            w.Write(CUShort(1))
            ' Types follow what SQLite's reader reports, not a declared schema: integers up to 32
            ' bits all go out as a 4-byte int, decimal as an 8-byte float, and all else as
            ' nvarchar(4000), where SQL Server sends smallint, tinyint, decimal and each column's
            ' declared string type.
            Select Case Type.GetTypeCode(types(i))
                Case TypeCode.Int64
                    w.Write(New Byte() {&H26, 8})
                Case TypeCode.Int32, TypeCode.Int16, TypeCode.Byte
                    w.Write(New Byte() {&H26, 4})
                Case TypeCode.Boolean
                    w.Write(New Byte() {&H68, 1})
                Case TypeCode.Double, TypeCode.Single, TypeCode.Decimal
                    w.Write(New Byte() {&H6D, 8})
                Case TypeCode.DateTime
                    w.Write(New Byte() {&H6F, 8})
                Case Else
                    w.Write(New Byte() {&HE7, &H40, &H1F})
                    w.Write(Collation)
            End Select
            BVarChar(w, reader.GetName(i))
        Next
        Return types
    End Function

    Private Shared Sub Value(ByVal w As BinaryWriter, ByVal type As Type, ByVal data As Object)
        Select Case Type.GetTypeCode(type)
            Case TypeCode.Int64
                w.Write(CByte(If(data Is Nothing, 0, 8)))
                If data IsNot Nothing Then w.Write(Convert.ToInt64(data))
            Case TypeCode.Int32, TypeCode.Int16, TypeCode.Byte
                w.Write(CByte(If(data Is Nothing, 0, 4)))
                If data IsNot Nothing Then w.Write(Convert.ToInt32(data))
            Case TypeCode.Boolean
                w.Write(CByte(If(data Is Nothing, 0, 1)))
                If data IsNot Nothing Then w.Write(Convert.ToBoolean(data))
            Case TypeCode.Double, TypeCode.Single, TypeCode.Decimal
                w.Write(CByte(If(data Is Nothing, 0, 8)))
                If data IsNot Nothing Then w.Write(Convert.ToDouble(data))
            Case TypeCode.DateTime
                w.Write(CByte(If(data Is Nothing, 0, 8)))
                If data IsNot Nothing Then
                    Dim moment = Convert.ToDateTime(data)
                    w.Write((moment.Date - DayZero).Days)
                    w.Write(CUInt(Math.Round(moment.TimeOfDay.TotalMilliseconds * 0.3)))
                End If
            Case Else
                If data Is Nothing Then
                    w.Write(UShort.MaxValue)
                Else
                    Dim text = Encoding.Unicode.GetBytes(Convert.ToString(data))
                    w.Write(CUShort(text.Length))
                    w.Write(text)
                End If
        End Select
    End Sub

    Private Shared Sub Done(ByVal w As BinaryWriter, ByVal token As Byte, ByVal status As Integer, ByVal count As Long)
        w.Write(token)
        w.Write(CUShort(status))
        w.Write(CUShort(0))
        w.Write(count)
    End Sub

    Private Shared Sub [Error](ByVal w As BinaryWriter, ByVal number As Integer, ByVal message As String)
        Dim server = Environment.MachineName
        w.Write(CByte(&HAA))
        w.Write(CUShort(4 + 1 + 1 + 2 + message.Length * 2 + 1 + server.Length * 2 + 1 + 4))
        w.Write(number)
        w.Write(New Byte() {1, 16})
        w.Write(CUShort(message.Length))
        w.Write(Encoding.Unicode.GetBytes(message))
        BVarChar(w, server)
        BVarChar(w, "")
        w.Write(1)
    End Sub

    Private Shared Sub BVarChar(ByVal w As BinaryWriter, ByVal text As String)
        w.Write(CByte(text.Length))
        w.Write(Encoding.Unicode.GetBytes(text))
    End Sub
End Class
