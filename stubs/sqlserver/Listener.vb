' Stand-in for the back office's SQL Server: a TDS 7.4 listener on 127.0.0.1 that takes what
' System.Data.SqlClient sends (PRELOGIN without encryption, LOGIN7, SQL batches and RPC
' sp_executesql calls) and hands each statement on to PostgreSQL through Npgsql. Only T-SQL that
' PostgreSQL lacks is rewritten here; the rest lives in schema.sql.
' Usage: sqlserver <port> <Npgsql connection string>
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Text.RegularExpressions
Imports Npgsql

Module Listener
    Private pgConnString As String

    Sub Main(args As String())
        pgConnString = args(1)
        Dim server As New TcpListener(IPAddress.Loopback, Integer.Parse(args(0)))
        server.Start()
        Console.WriteLine("listening on 127.0.0.1:" & args(0))
        Do
            Dim client = server.AcceptTcpClient()
            Dim t As New Threading.Thread(Sub() Serve(client)) With {.IsBackground = True}
            t.Start()
        Loop
    End Sub

    Private Sub Serve(client As TcpClient)
        Using stream = client.GetStream(), pg As New NpgsqlConnection(pgConnString)
            Try
                Dim type As Byte
                Do
                    Dim message = ReadMessage(stream, type)
                    If message Is Nothing Then Exit Do
                    Select Case type
                        Case &H12 : Send(stream, PreLogin())
                        ' The LOGIN7 packet is not read, so any user name and password are
                        ' accepted. Where PostgreSQL is reached is set by the connection string
                        ' given on the command line, whereas SQL Server checks the login.
                        Case &H10
                            pg.Open()
                            Send(stream, LoginAck())
                        Case &H1 : Send(stream, Execute(pg, Encoding.Unicode.GetString(message, HeadersLength(message), message.Length - HeadersLength(message)), Nothing, False))
                        Case &H3 : Send(stream, Rpc(pg, message))
                        ' Transaction manager requests get only a bare DONE. Nothing is begun,
                        ' committed or rolled back on PostgreSQL and no transaction descriptor
                        ' comes back, so each statement runs in autocommit, unlike under SQL
                        ' Server.
                        Case &HE : Send(stream, Done(&HFD, 0, 0))
                    End Select
                Loop
            Catch ex As IOException
            End Try
        End Using
    End Sub

    ' --- packets ---

    Private Function ReadMessage(s As Stream, ByRef type As Byte) As Byte()
        Dim body As New MemoryStream()
        Dim header(7) As Byte
        Do
            If Not ReadFully(s, header, 8) Then Return Nothing
            type = header(0)
            Dim length = header(2) * 256 + header(3) - 8
            Dim data(length - 1) As Byte
            If Not ReadFully(s, data, length) Then Return Nothing
            body.Write(data, 0, length)
            If (header(1) And 1) = 1 Then Return body.ToArray()
        Loop
    End Function

    Private Function ReadFully(s As Stream, buffer As Byte(), count As Integer) As Boolean
        Dim got = 0
        While got < count
            Dim n = s.Read(buffer, got, count - got)
            If n = 0 Then Return False
            got += n
        End While
        Return True
    End Function

    Private Sub Send(s As Stream, payload As Byte())
        Const size = 4096 - 8
        Dim offset = 0, id = 1
        Do
            Dim n = Math.Min(size, payload.Length - offset)
            Dim last = offset + n >= payload.Length
            Dim header = New Byte() {4, CByte(If(last, 1, 0)), CByte((n + 8) >> 8), CByte((n + 8) And 255), 0, 0, CByte(id And 255), 0}
            s.Write(header, 0, 8)
            s.Write(payload, offset, n)
            offset += n
            id += 1
            If last Then Exit Do
        Loop
        s.Flush()
    End Sub

    Private Function HeadersLength(message As Byte()) As Integer
        Return BitConverter.ToInt32(message, 0)
    End Function

    ' --- tokens ---

    Private Function PreLogin() As Byte()
        ' VERSION, ENCRYPTION (not supported), INSTOPT, MARS, then the terminator.
        Return New Byte() {0, 0, 21, 0, 6, 1, 0, 27, 0, 1, 2, 0, 28, 0, 1, 4, 0, 29, 0, 1, &HFF,
                           15, 0, 7, &HD0, 0, 0, 2, 0, 0}
    End Function

    Private ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}

    Private Function BVarChar(text As String) As Byte()
        Return New Byte() {CByte(text.Length)}.Concat(Encoding.Unicode.GetBytes(text)).ToArray()
    End Function

    Private Function Token(type As Byte, body As Byte()) As Byte()
        Return New Byte() {type}.Concat(BitConverter.GetBytes(CUShort(body.Length))).Concat(body).ToArray()
    End Function

    Private Function LoginAck() As Byte()
        Dim m As New MemoryStream()
        m.Write(Token(&HE3, New Byte() {1}.Concat(BVarChar("maqs")).Concat(BVarChar("master")).ToArray()))
        m.Write(Token(&HE3, New Byte() {7, 5}.Concat(Collation).Concat({CByte(0)}).ToArray()))
        m.Write(Token(&HE3, New Byte() {4}.Concat(BVarChar("4096")).Concat(BVarChar("4096")).ToArray()))
        m.Write(Token(&HAD, New Byte() {1, &H74, 0, 0, 4}.Concat(BVarChar("Microsoft SQL Server")).Concat({CByte(15), CByte(0), CByte(7), CByte(&HD0)}).ToArray()))
        m.Write(Done(&HFD, 0, 0))
        Return m.ToArray()
    End Function

    Private Function Done(type As Byte, status As UShort, rows As Long) As Byte()
        Return New Byte() {type}.Concat(BitConverter.GetBytes(status)).Concat({CByte(&HC1), CByte(0)}).Concat(BitConverter.GetBytes(rows)).ToArray()
    End Function

    Private Function ErrorToken(text As String) As Byte()
        ' Every failure is reported as error number 50000, state 1, class 16 with PostgreSQL's
        ' message, so SqlException.Number shows 50000 instead of SQL Server's own error numbers.
        Dim body = BitConverter.GetBytes(50000).Concat({CByte(1), CByte(16)}).
            Concat(BitConverter.GetBytes(CUShort(text.Length))).Concat(Encoding.Unicode.GetBytes(text)).
            Concat(BVarChar("maqs")).Concat(BVarChar("")).Concat(BitConverter.GetBytes(1)).ToArray()
        Return Token(&HAA, body)
    End Function

    ' --- RPC: sp_executesql @stmt, @params, values ---

    Private Function Rpc(pg As NpgsqlConnection, message As Byte()) As Byte()
        Dim r As New BinaryReader(New MemoryStream(message))
        r.ReadBytes(HeadersLength(message))
        Dim nameLength = r.ReadUInt16()
        If nameLength = &HFFFF Then r.ReadUInt16() Else r.ReadBytes(nameLength * 2)
        r.ReadUInt16()
        Dim values As New List(Of KeyValuePair(Of String, Object))
        While r.BaseStream.Position < r.BaseStream.Length
            Dim name = Encoding.Unicode.GetString(r.ReadBytes(r.ReadByte() * 2))
            r.ReadByte()
            values.Add(New KeyValuePair(Of String, Object)(name, ReadValue(r)))
        End While
        Dim parameters = values.Skip(2).ToList()
        Return Execute(pg, CStr(values(0).Value), parameters, True)
    End Function

    Private Function ReadValue(r As BinaryReader) As Object
        Dim type = r.ReadByte()
        Select Case type
            Case &HE7, &HEF, &HA7, &HAF ' NVARCHAR, NCHAR, VARCHAR, CHAR
                Dim max = r.ReadUInt16()
                r.ReadBytes(5)
                Dim enc = If(type = &HE7 OrElse type = &HEF, Encoding.Unicode, Encoding.Latin1)
                If max = &HFFFF Then
                    If r.ReadUInt64() = &HFFFFFFFFFFFFFFFFUL Then Return DBNull.Value
                    Dim m As New MemoryStream()
                    Dim chunk = r.ReadUInt32()
                    While chunk > 0
                        m.Write(r.ReadBytes(CInt(chunk)))
                        chunk = r.ReadUInt32()
                    End While
                    Return enc.GetString(m.ToArray())
                End If
                Dim length = r.ReadUInt16()
                If length = &HFFFF Then Return DBNull.Value
                Return enc.GetString(r.ReadBytes(length))
            Case &H26 ' INTN
                r.ReadByte()
                Select Case r.ReadByte()
                    Case 0 : Return DBNull.Value
                    Case 1 : Return CInt(r.ReadByte())
                    Case 2 : Return CInt(r.ReadInt16())
                    Case 4 : Return r.ReadInt32()
                    Case Else : Return r.ReadInt64()
                End Select
            Case &H68 ' BITN
                r.ReadByte()
                If r.ReadByte() = 0 Then Return DBNull.Value
                Return r.ReadByte() <> 0
            Case &H6F ' DATETIMN
                r.ReadByte()
                If r.ReadByte() = 0 Then Return DBNull.Value
                Dim days = r.ReadInt32()
                Dim ticks = r.ReadUInt32()
                Return New DateTime(1900, 1, 1).AddDays(days).AddMilliseconds(Math.Round(ticks * 10 / 3.0))
            Case Else
                Throw New NotSupportedException("parameter type " & type)
        End Select
    End Function

    ' --- statements ---

    ''' <summary>Only the T-SQL that PostgreSQL lacks and the program sends.</summary>
    Private Function Rewrite(sql As String) As String
        Dim top = Regex.Match(sql, "^\s*select\s+top\s+(\d+)\s+", RegexOptions.IgnoreCase)
        ' Only a leading "select top n" with a literal number is moved, so "select top 5 a from t
        ' order by a" becomes "select a from t order by a limit 5". TOP (n), TOP n PERCENT or TOP
        ' inside a subquery reach PostgreSQL unchanged.
        If top.Success Then sql = "select " & sql.Substring(top.Length) & " limit " & top.Groups(1).Value
        Return Regex.Replace(sql, "convert\(nvarchar\(10\),\s*getdate\(\),\s*103\)", "to_char(getdate(), 'DD/MM/YYYY')", RegexOptions.IgnoreCase)
    End Function

    Private Function Execute(pg As NpgsqlConnection, sql As String, parameters As List(Of KeyValuePair(Of String, Object)), rpc As Boolean) As Byte()
        Dim m As New MemoryStream()
        Try
            Using cmd As New NpgsqlCommand(Rewrite(sql), pg)
                If parameters IsNot Nothing Then
                    For Each p In parameters
                        cmd.Parameters.AddWithValue(p.Key.TrimStart("@"c), p.Value)
                    Next
                End If
                ' Only the reader's first result set is sent, so a batch holding several SELECTs
                ' returns just its first one here, where SQL Server returns each in turn.
                Using reader = cmd.ExecuteReader()
                    Dim rows As Long = 0
                    If reader.FieldCount > 0 Then
                        m.Write(ColumnMetadata(reader))
                        While reader.Read()
                            m.Write(Row(reader))
                            rows += 1
                        End While
                    Else
                        rows = Math.Max(reader.RecordsAffected, 0)
                    End If
                    m.Write(Done(If(rpc, &HFF, &HFD), &H10, rows))
                End Using
            End Using
        Catch ex As Exception When TypeOf ex Is PostgresException OrElse TypeOf ex Is NotSupportedException OrElse TypeOf ex Is InvalidCastException
            Console.Error.WriteLine(ex.Message & ": " & sql)
            m.Write(ErrorToken(ex.Message))
            m.Write(Done(If(rpc, &HFF, &HFD), 2, 0))
        End Try
        If rpc Then
            m.Write({CByte(&H79), 0, 0, 0, 0})
            m.Write(Done(&HFE, 0, 0))
        End If
        Return m.ToArray()
    End Function

    ' --- results: NVARCHAR, INTN, BITN, DATETIMN, FLTN ---

    Private Function ColumnMetadata(reader As NpgsqlDataReader) As Byte()
        Dim m As New MemoryStream()
        m.WriteByte(&H81)
        m.Write(BitConverter.GetBytes(CUShort(reader.FieldCount)))
        For i = 0 To reader.FieldCount - 1
            m.Write({CByte(0), 0, 0, 0, 1, 0})
            Select Case Type.GetTypeCode(reader.GetFieldType(i))
                Case TypeCode.Int16, TypeCode.Int32 : m.Write({CByte(&H26), 4})
                Case TypeCode.Int64 : m.Write({CByte(&H26), 8})
                Case TypeCode.Boolean : m.Write({CByte(&H68), 1})
                Case TypeCode.DateTime : m.Write({CByte(&H6F), 8})
                ' Decimal columns go out as 8-byte FLTN floats rather than as SQL Server's
                ' DECIMALN, so digits beyond double precision are lost.
                Case TypeCode.Decimal, TypeCode.Double, TypeCode.Single : m.Write({CByte(&H6D), 8})
                Case Else
                    m.Write({CByte(&HE7), CByte(&H40), CByte(&H1F)})
                    m.Write(Collation)
            End Select
            m.Write(BVarChar(reader.GetName(i)))
        Next
        Return m.ToArray()
    End Function

    Private Function Row(reader As NpgsqlDataReader) As Byte()
        Dim m As New MemoryStream()
        m.WriteByte(&HD1)
        For i = 0 To reader.FieldCount - 1
            Dim value = reader.GetValue(i)
            Dim null = TypeOf value Is DBNull
            Select Case Type.GetTypeCode(reader.GetFieldType(i))
                Case TypeCode.Int16, TypeCode.Int32
                    m.WriteByte(CByte(If(null, 0, 4)))
                    If Not null Then m.Write(BitConverter.GetBytes(Convert.ToInt32(value)))
                Case TypeCode.Int64
                    m.WriteByte(CByte(If(null, 0, 8)))
                    If Not null Then m.Write(BitConverter.GetBytes(Convert.ToInt64(value)))
                Case TypeCode.Boolean
                    m.WriteByte(CByte(If(null, 0, 1)))
                    If Not null Then m.WriteByte(CByte(If(CBool(value), 1, 0)))
                Case TypeCode.DateTime
                    m.WriteByte(CByte(If(null, 0, 8)))
                    If Not null Then
                        Dim d = CDate(value) - New DateTime(1900, 1, 1)
                        m.Write(BitConverter.GetBytes(CInt(Math.Floor(d.TotalDays))))
                        m.Write(BitConverter.GetBytes(CUInt(Math.Round((d.TotalDays - Math.Floor(d.TotalDays)) * 86400 * 300))))
                    End If
                Case TypeCode.Decimal, TypeCode.Double, TypeCode.Single
                    m.WriteByte(CByte(If(null, 0, 8)))
                    If Not null Then m.Write(BitConverter.GetBytes(Convert.ToDouble(value)))
                Case Else
                    If null Then
                        m.Write({CByte(&HFF), CByte(&HFF)})
                    Else
                        Dim text = Convert.ToString(value)
                        ' Text longer than 4000 characters is cut to 4000, where SQL Server would
                        ' send a longer nvarchar value whole.
                        If text.Length > 4000 Then text = text.Substring(0, 4000)
                        m.Write(BitConverter.GetBytes(CUShort(text.Length * 2)))
                        m.Write(Encoding.Unicode.GetBytes(text))
                    End If
            End Select
        Next
        Return m.ToArray()
    End Function
End Module
