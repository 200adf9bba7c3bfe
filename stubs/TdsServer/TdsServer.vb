' Stand-in for the SQL Server host of the Detail database, which cannot run here. It listens on
' 127.0.0.1, speaks the part of TDS (MS-TDS, the SQL Server wire protocol) that Mono's SqlClient
' uses for LINQ to SQL queries (PRELOGIN without encryption, LOGIN7, RPC calls of sp_executesql),
' runs each statement on MariaDB with the received parameters and sends the rows back. The only
' rewrite of the SQL is T-SQL's [name] quoting into MariaDB's `name`.
' Usage: mono TdsServer.exe "<MariaDB connection string>" [port, default 1433]

Module TdsServer

    Private mariaDb As String
    ' Latin1_General, case insensitive (LCID 0x0409, sort id 0x34): sent with every string.
    Private ReadOnly collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}
    Private Const PacketSize As Integer = 4096

    Sub Main(ByVal args As String())
        mariaDb = args(0)
        Dim port As Integer = If(args.Length > 1, CInt(args(1)), 1433)
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("TDS stand-in listening on 127.0.0.1:" & port)
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            Dim t As New Threading.Thread(Sub() Serve(client))
            t.IsBackground = True
            t.Start()
        Loop
    End Sub

    Private Sub Serve(ByVal client As TcpClient)
        Using client
            Dim s As NetworkStream = client.GetStream()
            Try
                Do
                    Dim type As Byte
                    Dim message As Byte() = ReadMessage(s, type)
                    If message Is Nothing Then Exit Do
                    Select Case type
                        Case &H12 : Send(s, Prelogin())
                        ' Any LOGIN7 is accepted without its user or password being read, whereas
                        ' SQL Server rejects wrong credentials, so a bad password never fails a
                        ' login here.
                        Case &H10 : Send(s, LoginAck())
                        Case &H3 : Send(s, RunRpc(message))
                        ' An attention only gets an acknowledgment, because each request has
                        ' already run to the end before the next message is read; SQL Server would
                        ' stop the running request.
                        Case &H6 : Send(s, Done(&H20, 0, 0)) ' attention: acknowledged
                        ' SQL batches and every other message type get an error, whereas SQL
                        ' Server runs them; only RPC requests reach the database.
                        Case Else : Send(s, ErrorDone("TDS stand-in: message type " & type & " is not supported"))
                    End Select
                Loop
            Catch ex As IOException
                ' The client closed the connection.
            End Try
        End Using
    End Sub

    ''' <summary>Reads the packets of one message; Nothing when the connection is closed.</summary>
    Private Function ReadMessage(ByVal s As Stream, ByRef type As Byte) As Byte()
        Dim message As New MemoryStream
        Do
            Dim header As Byte() = ReadExactly(s, 8)
            If header Is Nothing Then Return Nothing
            type = header(0)
            Dim length As Integer = header(2) * 256 + header(3)
            Dim body As Byte() = ReadExactly(s, length - 8)
            If body Is Nothing Then Return Nothing
            message.Write(body, 0, body.Length)
            If (header(1) And 1) = 1 Then Return message.ToArray()
        Loop
    End Function

    Private Function ReadExactly(ByVal s As Stream, ByVal count As Integer) As Byte()
        Dim buffer(count - 1) As Byte
        Dim done As Integer = 0
        While done < count
            Dim n As Integer = s.Read(buffer, done, count - done)
            If n = 0 Then Return Nothing
            done += n
        End While
        Return buffer
    End Function

    ''' <summary>Sends a reply (type 4, tabular result) in packets of at most PacketSize bytes.</summary>
    Private Sub Send(ByVal s As Stream, ByVal data As Byte())
        Dim offset As Integer = 0
        Dim packetId As Byte = 1
        Do
            Dim size As Integer = Math.Min(PacketSize - 8, data.Length - offset)
            Dim last As Boolean = offset + size = data.Length
            Dim header As Byte() = {4, CByte(If(last, 1, 0)), CByte((size + 8) >> 8), CByte((size + 8) And &HFF), 0, 0, packetId, 0}
            s.Write(header, 0, 8)
            s.Write(data, offset, size)
            offset += size
            packetId = CByte((packetId + 1) And &HFF)
            If last Then Exit Do
        Loop
        s.Flush()
    End Sub

    Private Function Prelogin() As Byte()
        ' VERSION (6 bytes at offset 11), ENCRYPTION (1 byte at offset 17) = 2: not supported.
        Return {0, 0, 11, 0, 6, 1, 0, 17, 0, 1, &HFF, 10, 0, 0, 0, 0, 0, 2}
    End Function

    Private Function LoginAck() As Byte()
        Dim t As New TokenWriter
        Dim name As Byte() = Encoding.Unicode.GetBytes("Microsoft SQL Server")
        t.Write(CByte(&HAD))
        t.Write(CShort(1 + 4 + 1 + name.Length + 4))
        t.Write(CByte(1))
        t.Write(New Byte() {&H74, 0, 0, 4})    ' TDS 7.4
        t.Write(CByte(name.Length \ 2))
        t.Write(name)
        t.Write(New Byte() {10, 0, 0, 0})      ' version 10.0: LINQ to SQL's SQL 2008 mode
        ' ENVCHANGE 7: the collation that the client gives its string parameters.
        t.Write(CByte(&HE3))
        t.Write(CShort(8))
        t.Write(CByte(7))
        t.Write(CByte(5))
        t.Write(collation)
        t.Write(CByte(0))
        Return Done(t, 0, 0, 0)
    End Function

    Private Function Done(ByVal status As Short, ByVal command As Short, ByVal count As Long) As Byte()
        Return Done(New TokenWriter, status, command, count)
    End Function

    Private Function Done(ByVal t As TokenWriter, ByVal status As Short, ByVal command As Short, ByVal count As Long) As Byte()
        t.Write(CByte(&HFD))
        t.Write(status)
        t.Write(command)
        t.Write(count)
        Return t.ToArray()
    End Function

    ''' <summary>An ERROR token, so that the client throws a SqlException with this text.</summary>
    Private Function ErrorDone(ByVal text As String) As Byte()
        Dim t As New TokenWriter
        Dim message As Byte() = Encoding.Unicode.GetBytes(text)
        t.Write(CByte(&HAA))
        t.Write(CShort(4 + 1 + 1 + 2 + message.Length + 1 + 1 + 4))
        t.Write(50000)
        t.Write(CByte(1))
        t.Write(CByte(16))
        t.Write(CShort(text.Length))
        t.Write(message)
        t.Write(CByte(0)) ' server name
        t.Write(CByte(0)) ' procedure name
        t.Write(0)        ' line
        Return Done(t, 2, 0, 0)
    End Function

    ''' <summary>
    ''' Runs an RPC call of sp_executesql: @stmt, @params, then the statement's parameters.
    ''' </summary>
    Private Function RunRpc(ByVal message As Byte()) As Byte()
        Dim r As New BinaryReader(New MemoryStream(message), Encoding.Unicode)
        r.BaseStream.Position = r.ReadInt32() ' ALL_HEADERS, its length included
        ' Only a call by procedure id to sp_executesql is taken; SQL Server also runs procedures
        ' called by name and other system procedures.
        If r.ReadUInt16() <> &HFFFF OrElse r.ReadUInt16() <> 10 Then
            Return ErrorDone("TDS stand-in: only sp_executesql is supported")
        End If
        r.ReadUInt16() ' option flags
        Dim values As New List(Of KeyValuePair(Of String, Object))
        While r.BaseStream.Position < r.BaseStream.Length
            Dim name As New String(r.ReadChars(r.ReadByte()))
            r.ReadByte() ' status flags
            Dim type As Byte = r.ReadByte()
            Select Case type
                Case &H26 ' INTN
                    r.ReadByte()
                    Select Case r.ReadByte()
                        Case 0 : values.Add(New KeyValuePair(Of String, Object)(name, DBNull.Value))
                        Case 1 : values.Add(New KeyValuePair(Of String, Object)(name, r.ReadByte()))
                        Case 2 : values.Add(New KeyValuePair(Of String, Object)(name, r.ReadInt16()))
                        Case 4 : values.Add(New KeyValuePair(Of String, Object)(name, r.ReadInt32()))
                        Case 8 : values.Add(New KeyValuePair(Of String, Object)(name, r.ReadInt64()))
                    End Select
                Case &HE7 ' NVARCHAR
                    Dim maxLength As Integer = r.ReadUInt16()
                    r.ReadBytes(5)
                    values.Add(New KeyValuePair(Of String, Object)(name, ReadNVarChar(r, maxLength = &HFFFF)))
                Case Else
                    ' Only INTN and NVARCHAR parameters are read; any other parameter type ends
                    ' the request with an error, whereas SQL Server accepts them.
                    Return ErrorDone("TDS stand-in: parameter type " & type & " is not supported")
            End Select
        End While
        Try
            Return Execute(values)
        Catch ex As MySqlException
            Return ErrorDone(ex.Message)
        End Try
    End Function

    Private Function ReadNVarChar(ByVal r As BinaryReader, ByVal plp As Boolean) As Object
        If Not plp Then
            Dim length As Integer = r.ReadUInt16()
            If length = &HFFFF Then Return DBNull.Value
            Return Encoding.Unicode.GetString(r.ReadBytes(length))
        End If
        If r.ReadUInt64() = &HFFFFFFFFFFFFFFFFUL Then Return DBNull.Value
        Dim text As New MemoryStream
        Do
            Dim chunk As Integer = r.ReadInt32()
            If chunk = 0 Then Exit Do
            text.Write(r.ReadBytes(chunk), 0, chunk)
        Loop
        Return Encoding.Unicode.GetString(text.ToArray())
    End Function

    ''' <summary>
    ''' values(0) is the statement and values(1) its parameter declarations; the others are passed
    ''' to MariaDB as parameters.
    ''' </summary>
    Private Function Execute(ByVal values As List(Of KeyValuePair(Of String, Object))) As Byte()
        ' Apart from the bracket quoting, the T-SQL goes to MariaDB unchanged, so syntax that
        ' MariaDB lacks fails with MariaDB's error message instead of running.
        Dim sql As String = Regex.Replace(CStr(values(0).Value), "\[([^\]]*)\]", "`$1`")
        Dim t As New TokenWriter
        Dim count As Long = 0
        Using cn As New MySqlConnection(mariaDb), cmd As New MySqlCommand(sql, cn)
            For Each p In values.Skip(2)
                cmd.Parameters.AddWithValue(p.Key, p.Value)
            Next
            cn.Open()
            Using reader As MySqlDataReader = cmd.ExecuteReader()
                If reader.FieldCount > 0 Then
                    Dim schema As DataTable = reader.GetSchemaTable()
                    Dim types(reader.FieldCount - 1) As Type
                    Dim scales(reader.FieldCount - 1) As Integer
                    t.Write(CByte(&H81))
                    t.Write(CShort(reader.FieldCount))
                    For i As Integer = 0 To reader.FieldCount - 1
                        types(i) = reader.GetFieldType(i)
                        t.Write(0)           ' user type
                        ' Every column is declared nullable whatever the schema says, whereas SQL
                        ' Server reports each column's real nullability.
                        t.Write(CShort(1))   ' flags: nullable
                        Select Case types(i)
                            Case GetType(Integer) : t.Write(New Byte() {&H26, 4})
                            Case GetType(Long) : t.Write(New Byte() {&H26, 8})
                            Case GetType(String)
                                t.Write(CByte(&HE7))
                                t.Write(CShort(8000))
                                t.Write(collation)
                            Case GetType(Decimal)
                                scales(i) = CInt(schema.Rows(i)("NumericScale"))
                                t.Write(New Byte() {&H6A, 17, CByte(schema.Rows(i)("NumericPrecision")), CByte(scales(i))})
                            Case Else
                                ' Result columns of any .NET type other than Integer, Long, String
                                ' or Decimal turn the whole reply into an error.
                                Return ErrorDone("TDS stand-in: column type " & types(i).Name & " is not supported")
                        End Select
                        Dim name As String = reader.GetName(i)
                        t.Write(CByte(name.Length))
                        t.Write(Encoding.Unicode.GetBytes(name))
                    Next
                    While reader.Read()
                        t.Write(CByte(&HD1))
                        For i As Integer = 0 To reader.FieldCount - 1
                            WriteValue(t, types(i), scales(i), If(reader.IsDBNull(i), Nothing, reader.GetValue(i)))
                        Next
                        count += 1
                    End While
                Else
                    count = reader.RecordsAffected
                End If
            End Using
        End Using
        Return Done(t, &H10, &HC1, count)
    End Function

    Private Sub WriteValue(ByVal t As TokenWriter, ByVal type As Type, ByVal scale As Integer, ByVal value As Object)
        Select Case type
            Case GetType(Integer), GetType(Long)
                If value Is Nothing Then
                    t.Write(CByte(0))
                ElseIf type Is GetType(Integer) Then
                    t.Write(CByte(4))
                    t.Write(CInt(value))
                Else
                    t.Write(CByte(8))
                    t.Write(CLng(value))
                End If
            Case GetType(String)
                If value Is Nothing Then
                    t.Write(CShort(-1))
                Else
                    Dim bytes As Byte() = Encoding.Unicode.GetBytes(CStr(value))
                    t.Write(CShort(bytes.Length))
                    t.Write(bytes)
                End If
            Case GetType(Decimal)
                If value Is Nothing Then
                    t.Write(CByte(0))
                Else
                    ' Sign, then the value times 10^scale as a 128-bit integer.
                    Dim d As Decimal = CDec(value)
                    Dim bits As Integer() = Decimal.GetBits(Decimal.Truncate(Math.Abs(d) * CDec(10 ^ scale)))
                    t.Write(CByte(17))
                    t.Write(CByte(If(d < 0, 0, 1)))
                    t.Write(bits(0))
                    t.Write(bits(1))
                    t.Write(bits(2))
                    t.Write(0)
                End If
        End Select
    End Sub

    ''' <summary>Little-endian token stream.</summary>
    Private Class TokenWriter
        Inherits BinaryWriter

        Public Sub New()
            MyBase.New(New MemoryStream)
        End Sub

        Public Function ToArray() As Byte()
            Return CType(BaseStream, MemoryStream).ToArray()
        End Function
    End Class

End Module
