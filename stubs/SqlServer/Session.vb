' A stand-in for Microsoft SQL Server, for this project's development and tests only: one client
' connection speaking TDS 7.4 (no TLS), with its own PostgreSQL connection behind it.
Imports System.Globalization
Imports System.IO
Imports System.Net.Sockets
Imports System.Numerics
Imports System.Text
Imports System.Text.RegularExpressions
Imports Npgsql

Class Session
    Private Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34} ' LCID 1033, cp1252, CI_AS
    Private Shared ReadOnly Epoch As New DateTime(1900, 1, 1)
    Private ReadOnly net As NetworkStream
    Private ReadOnly buf As New MemoryStream
    Private ReadOnly w As New BinaryWriter(buf, Encoding.Unicode)
    Private packetSize As Integer = 4096
    Private pg As NpgsqlConnection
    Private tx As NpgsqlTransaction
    Private txId As Long

    Sub New(s As Socket)
        net = New NetworkStream(s, True)
    End Sub

    Sub Run()
        Try
            Do
                Dim type As Byte, status As Byte
                Dim msg = ReadMessage(type, status)
                ' On a connection reset this stub only rolls back an open transaction; SQL Server
                ' also resets the rest of the session's state.
                If (status And &H8) <> 0 AndAlso tx IsNot Nothing Then EndTx(False) ' pooled connection reset
                Select Case type
                    ' The prelogin answer is fixed and declares encryption unsupported; SQL Server
                    ' answers from its own settings and can offer TLS.
                    Case &H12 : w.Write(PreLoginAnswer)
                    Case &H10 : Login(msg)
                    Case &H1 : Execute(Encoding.Unicode.GetString(msg, Hdr(msg), msg.Length - Hdr(msg)), New List(Of NpgsqlParameter), False)
                    Case &H3 : Rpc(msg)
                    Case &HE : TransactionRequest(msg)
                    ' Every other message type, attention included, just gets a DONE. SQL Server
                    ' cancels a running request on attention, whereas here each batch has already
                    ' finished before the next message is read.
                    Case Else : Done(&HFD, If(type = 6, &H20, 0), 0, 0) ' attention: acknowledged
                End Select
                Flush()
            Loop
        Catch ex As IOException ' client went away
        Catch ex As Exception
            Console.Error.WriteLine("session: " & ex.ToString())
        Finally
            tx?.Dispose()
            pg?.Dispose()
            net.Dispose()
        End Try
    End Sub

    ' Reassembles a message from its packets (until the EOM status bit).
    Private Function ReadMessage(ByRef type As Byte, ByRef status As Byte) As Byte()
        Dim msg As New MemoryStream, h(7) As Byte
        Do
            net.ReadExactly(h)
            If msg.Length = 0 Then type = h(0) : status = h(1)
            Dim body(h(2) * 256 + h(3) - 9) As Byte
            net.ReadExactly(body)
            msg.Write(body)
            If (h(1) And 1) <> 0 Then Return msg.ToArray()
        Loop
    End Function

    ' Sends the tokens gathered so far as one response message, in packets of the negotiated size.
    Private Sub Flush()
        If buf.Length = 0 Then Return
        Dim data = buf.ToArray(), pos = 0, id = 1
        buf.SetLength(0)
        Do
            Dim n = Math.Min(packetSize - 8, data.Length - pos), last = pos + n >= data.Length
            Dim p(n + 7) As Byte
            p(0) = 4 : p(1) = If(last, 1, 0) : p(2) = CByte((n + 8) >> 8) : p(3) = CByte((n + 8) And 255) : p(6) = CByte(id And 255)
            Array.Copy(data, pos, p, 8, n)
            net.Write(p, 0, p.Length)
            pos += n : id += 1
            If last Then Exit Do
        Loop
    End Sub

    Private Shared Function Hdr(msg As Byte()) As Integer ' length of ALL_HEADERS
        Return BitConverter.ToInt32(msg, 0)
    End Function

    Private Sub BVarchar(s As String, Optional ww As BinaryWriter = Nothing)
        ww = If(ww, w)
        ww.Write(CByte(s.Length)) : ww.Write(Encoding.Unicode.GetBytes(s))
    End Sub

    ' A token with a USHORT length before its body.
    Private Sub Token(type As Byte, body As Action(Of BinaryWriter))
        Dim ms As New MemoryStream, bw As New BinaryWriter(ms)
        body(bw)
        w.Write(type) : w.Write(CUShort(ms.Length)) : w.Write(ms.ToArray())
    End Sub

    ' ENVCHANGE with new and old value, each a B_VARCHAR (String) or B_VARBYTE (Byte()).
    Private Sub EnvChange(type As Byte, ParamArray values As Object())
        Token(&HE3, Sub(b)
                        b.Write(type)
                        For Each v In values
                            If TypeOf v Is String Then BVarchar(CStr(v), b) Else b.Write(CByte(CType(v, Byte()).Length)) : b.Write(CType(v, Byte()))
                        Next
                    End Sub)
    End Sub

    Private Sub Done(token As Byte, status As Integer, curCmd As Integer, count As Long)
        w.Write(token) : w.Write(CUShort(status)) : w.Write(CUShort(curCmd)) : w.Write(count)
    End Sub

    Private Sub ErrorToken(message As String)
        If message.Length > 4000 Then message = message.Substring(0, 4000)
        Token(&HAA, Sub(b)
                        b.Write(50000) : b.Write(CByte(1)) : b.Write(CByte(16))
                        b.Write(CUShort(message.Length)) : b.Write(Encoding.Unicode.GetBytes(message))
                        BVarchar("SqlServerStandIn", b) : BVarchar("", b) : b.Write(1)
                    End Sub)
    End Sub

    ' Options VERSION (13.0.4001), ENCRYPTION (2: not supported), INSTOPT, MARS: offset, length; then data.
    Private Shared ReadOnly PreLoginAnswer As Byte() = {0, 0, 21, 0, 6, 1, 0, 27, 0, 1, 2, 0, 28, 0, 1, 4, 0, 29, 0, 1, 255,
        13, 0, 15, 161, 0, 0, 2, 0, 0}

    Private Sub Login(msg As Byte())
        ' Only the packet size is read from the login, and user name, password and database are
        ' ignored, so any login succeeds; SQL Server authenticates it.
        Dim requested = BitConverter.ToInt32(msg, 8)
        Try
            pg = New NpgsqlConnection(PgConnStr)
            pg.Open()
        Catch ex As Exception
            ErrorToken("stand-in cannot reach PostgreSQL: " & ex.Message)
            Done(&HFD, 2, 0, 0)
            Return
        End Try
        ' The database is always reported as DyePro, whatever the login named.
        EnvChange(1, "DyePro", "master")
        EnvChange(7, Collation, Array.Empty(Of Byte)())
        Token(&HAD, Sub(b)
                        b.Write(CByte(1)) : b.Write(New Byte() {&H74, 0, 0, 4})
                        BVarchar("Microsoft SQL Server", b) : b.Write(New Byte() {13, 0, 15, 161})
                    End Sub)
        Dim size = If(requested < 512 OrElse requested > 32767, 4096, requested)
        EnvChange(4, size.ToString(), "4096")
        Done(&HFD, 0, 0, 0)
        Flush()
        packetSize = size
    End Sub

    Private Sub TransactionRequest(msg As Byte())
        Dim kind = BitConverter.ToUInt16(msg, Hdr(msg))
        Try
            If kind = 5 Then
                If tx IsNot Nothing Then EndTx(False)
                tx = pg.BeginTransaction()
                txId += 1
                EnvChange(8, BitConverter.GetBytes(txId), Array.Empty(Of Byte)())
            ElseIf kind = 7 OrElse kind = 8 Then
                If tx IsNot Nothing Then EndTx(kind = 7)
                EnvChange(CByte(If(kind = 7, 9, 10)), Array.Empty(Of Byte)(), BitConverter.GetBytes(txId))
            End If
            Done(&HFD, 0, 0, 0)
        Catch ex As Exception
            ErrorToken(Message(ex))
            Done(&HFD, 2, 0, 0)
        End Try
    End Sub

    Private Sub EndTx(commit As Boolean)
        Dim t = tx
        tx = Nothing
        Using t
            If commit Then t.Commit() Else t.Rollback()
        End Using
    End Sub

    Private Sub Rpc(msg As Byte())
        Dim pos = Hdr(msg)
        Dim nameLen = BitConverter.ToUInt16(msg, pos), isExec As Boolean
        pos += 2
        If nameLen = &HFFFF Then
            isExec = BitConverter.ToUInt16(msg, pos) = 10 : pos += 2
        Else
            isExec = Encoding.Unicode.GetString(msg, pos, nameLen * 2).EndsWith("sp_executesql", StringComparison.OrdinalIgnoreCase)
            pos += nameLen * 2
        End If
        pos += 2 ' option flags
        Dim values As New List(Of (String, Object))
        Try
            While pos < msg.Length
                Dim name = Encoding.Unicode.GetString(msg, pos + 1, msg(pos) * 2)
                pos += 2 + msg(pos) * 2 ' name, status flags
                values.Add((name, ReadValue(msg, pos)))
            End While
            ' Only sp_executesql calls are run; SQL Server runs any stored procedure called by
            ' RPC.
            If Not isExec OrElse values.Count = 0 Then Throw New NotSupportedException("only sp_executesql is supported")
        Catch ex As Exception
            ErrorToken(Message(ex))
            Done(&HFE, 2, 0, 0)
            Return
        End Try
        Dim prms As New List(Of NpgsqlParameter)
        For k = 2 To values.Count - 1
            prms.Add(New NpgsqlParameter(values(k).Item1.TrimStart("@"c).ToLowerInvariant(), If(values(k).Item2, DBNull.Value)))
        Next
        ' The second argument, the parameter declarations, is skipped, so parameter types come
        ' from the sent values alone; SQL Server uses the declared types.
        Execute(CStr(values(0).Item2), prms, True)
    End Sub

    ' Reads TYPE_INFO and the value of one parameter; Nothing for NULL.
    Private Shared Function ReadValue(m As Byte(), ByRef p As Integer) As Object
        Dim t = m(p), scale = 0, n As Integer
        p += 1
        Select Case t
            Case &H26, &H68, &H6D, &H6F, &H6A, &H6C ' INTN BITN FLTN DATETIMN DECIMALN NUMERICN
                If t = &H6A OrElse t = &H6C Then scale = m(p + 2) : p += 2 ' precision, scale
                n = m(p + 1) : p += 2
                If n = 0 Then Return Nothing
            Case &HE7, &HA7, &HEF, &HAF ' NVARCHAR VARCHAR NCHAR CHAR: max length, collation, value
                If BitConverter.ToUInt16(m, p) = &HFFFF Then ' PLP: total length, chunks, 0
                    p += 15
                    If BitConverter.ToInt64(m, p - 8) = -1 Then Return Nothing
                    Dim ms As New MemoryStream
                    Do
                        n = BitConverter.ToInt32(m, p) : ms.Write(m, p + 4, n) : p += 4 + n
                    Loop While n > 0
                    Return Decode(t, ms.ToArray(), 0)
                End If
                n = BitConverter.ToUInt16(m, p + 7) : p += 9
                If n = &HFFFF Then Return Nothing
            Case &H63, &H23 ' NTEXT TEXT: max length, collation, length
                n = BitConverter.ToInt32(m, p + 9) : p += 13
                If n = -1 Then Return Nothing
            Case &H62 ' SQL_VARIANT: max length, length, base type, property bytes, properties
                n = BitConverter.ToInt32(m, p + 4) : p += 8
                If n = 0 Then Return Nothing
                t = m(p)
                If t = &H6A OrElse t = &H6C Then scale = m(p + 3)
                n -= 2 + m(p + 1) : p += 2 + m(p + 1)
            Case Else
                Throw New NotSupportedException($"parameter type 0x{t:X2} is not supported")
        End Select
        p += n
        Return Decode(t, New ArraySegment(Of Byte)(m, p - n, n).ToArray(), scale)
    End Function

    Private Shared Function Decode(t As Byte, d As Byte(), scale As Integer) As Object
        Select Case t
            Case &H26, &H30, &H34, &H38, &H7F ' INTN INT1 INT2 INT4 INT8
                Select Case d.Length
                    Case 1 : Return CShort(d(0))
                    Case 2 : Return BitConverter.ToInt16(d, 0)
                    Case 4 : Return BitConverter.ToInt32(d, 0)
                    Case Else : Return BitConverter.ToInt64(d, 0)
                End Select
            Case &H68, &H32 : Return d(0) <> 0
            Case &H6D, &H3B, &H3E : Return If(d.Length = 4, CDbl(BitConverter.ToSingle(d, 0)), BitConverter.ToDouble(d, 0))
            Case &H6F, &H3D, &H3A ' DATETIMN DATETIME SMALLDATETIME
                If d.Length = 4 Then Return Epoch.AddDays(BitConverter.ToUInt16(d, 0)).AddMinutes(BitConverter.ToUInt16(d, 2))
                Return Epoch.AddDays(BitConverter.ToInt32(d, 0)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(d, 4) / 0.3))
            Case &H6A, &H6C
                Dim mag(15) As Byte
                Array.Copy(d, 1, mag, 0, d.Length - 1)
                Return New Decimal(BitConverter.ToInt32(mag, 0), BitConverter.ToInt32(mag, 4), BitConverter.ToInt32(mag, 8), d(0) = 0, CByte(scale))
            Case &HE7, &HEF, &H63 : Return Encoding.Unicode.GetString(d)
            Case &HA7, &HAF, &H23 : Return Encoding.Latin1.GetString(d)
        End Select
        Throw New NotSupportedException($"sql_variant base type 0x{t:X2} is not supported")
    End Function

    Private Shared Function Message(ex As Exception) As String
        Return If(TryCast(ex, PostgresException)?.MessageText, ex.Message)
    End Function

    ' Runs each statement of a batch (or of an sp_executesql call when inProc) and writes its
    ' results; stops at the first error.
    Private Sub Execute(sql As String, prms As List(Of NpgsqlParameter), inProc As Boolean)
        Dim stmts = Tsql.Statements(sql), failed = False
        Dim doneTok As Byte = If(inProc, &HFF, &HFD)
        For k = 0 To stmts.Count - 1
            Dim more = If(inProc OrElse k < stmts.Count - 1, 1, 0)
            Try
                Using cmd As New NpgsqlCommand(stmts(k).Sql, pg, tx)
                    For Each p In prms
                        cmd.Parameters.Add(p.Clone())
                    Next
                    Using r = cmd.ExecuteReader()
                        If r.FieldCount > 0 Then
                            Dim rows = SendRows(r, stmts(k))
                            Done(doneTok, more Or &H10, &HC1, rows)
                        Else
                            r.Close()
                            Dim word = Regex.Match(stmts(k).Sql, "^\w*").Value.ToUpperInvariant()
                            Dim curCmd = Array.IndexOf({"", "", "INSERT", "DELETE", "UPDATE"}, word)
                            Done(doneTok, more Or If(r.RecordsAffected >= 0, &H10, 0), If(curCmd > 0, &HC1 + curCmd, 0), Math.Max(r.RecordsAffected, 0))
                        End If
                    End Using
                End Using
            Catch ex As Exception
                ErrorToken(Message(ex))
                Done(doneTok, more Or 2, 0, 0)
                failed = True
                Exit For
            End Try
        Next
        If inProc Then
            w.Write(CByte(&H79)) : w.Write(0) ' RETURNSTATUS
            Done(&HFE, If(failed, 2, 0), 0, 0)
        ElseIf stmts.Count = 0 Then
            Done(&HFD, 0, 0, 0)
        End If
    End Sub

    ' Reads a whole result set, then writes COLMETADATA and ROW tokens; returns the row count.
    ' Each column goes as INTN, BITN, DATETIMN, FLTN, DECIMALN or NVARCHAR (typ) of a size.
    Private Function SendRows(r As NpgsqlDataReader, st As Statement) As Integer
        Dim n = r.FieldCount, rows As New List(Of Object())
        While r.Read()
            Dim row(n - 1) As Object
            r.GetValues(row)
            rows.Add(row)
        End While
        Dim typ(n - 1) As Byte, size(n - 1) As Integer, prec(n - 1) As Integer, scale(n - 1) As Integer
        For c = 0 To n - 1
            Dim col = c
            Select Case Type.GetTypeCode(r.GetFieldType(c))
                Case TypeCode.Int16, TypeCode.Int32 : typ(c) = &H26 : size(c) = 4
                Case TypeCode.Int64 : typ(c) = &H26 : size(c) = 8
                Case TypeCode.Boolean : typ(c) = &H68 : size(c) = 1
                Case TypeCode.DateTime : typ(c) = &H6F : size(c) = 8
                Case TypeCode.Double, TypeCode.Single : typ(c) = &H6D : size(c) = 8
                Case TypeCode.Decimal
                    typ(c) = &H6A
                    ' Precision and scale come from the declared type where its name shows them,
                    ' widened to fit the fetched values; SQL Server reports the declared ones.
                    Dim m = Regex.Match(r.GetDataTypeName(c), "\((\d+),\s*(\d+)\)")
                    Dim digits = If(m.Success, CInt(m.Groups(1).Value) - CInt(m.Groups(2).Value), 1)
                    scale(c) = If(m.Success, CInt(m.Groups(2).Value), 0)
                    For Each v In rows.Select(Function(x) x(col)).OfType(Of Decimal)
                        scale(c) = Math.Max(scale(c), v.Scale)
                        digits = Math.Max(digits, Decimal.Truncate(Math.Abs(v)).ToString(CultureInfo.InvariantCulture).Length)
                    Next
                    prec(c) = Math.Min(38, digits + scale(c))
                    size(c) = If(prec(c) <= 9, 5, If(prec(c) <= 19, 9, If(prec(c) <= 28, 13, 17)))
                Case Else
                    ' Any other column type is sent as text in nvarchar, whereas SQL Server sends
                    ' the column's own type.
                    typ(c) = &HE7 : size(c) = 8000
                    For Each row In rows.Where(Function(x) x(col) IsNot DBNull.Value)
                        row(c) = Convert.ToString(row(c), CultureInfo.InvariantCulture)
                        If CStr(row(c)).Length > 4000 Then size(c) = &HFFFF ' nvarchar(max)
                    Next
            End Select
        Next
        w.Write(CByte(&H81)) : w.Write(CUShort(n))
        For c = 0 To n - 1
            ' Every column is marked nullable; SQL Server marks each one as its definition says.
            w.Write(0) : w.Write(CUShort(1)) : w.Write(typ(c)) ' user type, flags (nullable), type
            If typ(c) = &HE7 Then
                w.Write(CUShort(size(c))) : w.Write(Collation)
            Else
                w.Write(CByte(size(c)))
                If typ(c) = &H6A Then w.Write(CByte(prec(c))) : w.Write(CByte(scale(c)))
            End If
            BVarchar(Tsql.Spell(r.GetName(c), st))
        Next
        For Each row In rows
            w.Write(CByte(&HD1))
            For c = 0 To n - 1
                WriteValue(typ(c), size(c), scale(c), row(c))
            Next
        Next
        Return rows.Count
    End Function

    Private Sub WriteValue(typ As Byte, size As Integer, scale As Integer, v As Object)
        If typ = &HE7 Then
            Dim b = If(v Is DBNull.Value, Nothing, Encoding.Unicode.GetBytes(CStr(v)))
            If size <> &HFFFF Then
                w.Write(If(b Is Nothing, UShort.MaxValue, CUShort(b.Length)))
                If b IsNot Nothing Then w.Write(b)
            ElseIf b Is Nothing Then
                w.Write(ULong.MaxValue)
            Else ' PLP: total length, one chunk, terminator
                w.Write(CULng(b.Length))
                If b.Length > 0 Then w.Write(b.Length) : w.Write(b)
                w.Write(0)
            End If
            Return
        End If
        w.Write(CByte(If(v Is DBNull.Value, 0, size)))
        If v Is DBNull.Value Then Return
        Select Case typ
            Case &H26 : If size = 4 Then w.Write(Convert.ToInt32(v)) Else w.Write(Convert.ToInt64(v))
            Case &H68 : w.Write(CBool(v))
            Case &H6D : w.Write(Convert.ToDouble(v))
            Case &H6F ' days since 1900, 1/300 seconds
                Dim d = CDate(v), days = (d.Date - Epoch).Days
                Dim ticks = CLng(Math.Round((d - d.Date).TotalMilliseconds * 0.3))
                If ticks >= 25920000 Then days += 1 : ticks = 0
                w.Write(days) : w.Write(CUInt(ticks))
            Case &H6A ' sign, then the unscaled value in size - 1 bytes
                Dim d = CDec(v), bytes(size - 2) As Byte
                Dim mag = BigInteger.Parse(Math.Abs(d).ToString("F" & scale, CultureInfo.InvariantCulture).Replace(".", "")).ToByteArray()
                Array.Copy(mag, bytes, Math.Min(mag.Length, bytes.Length))
                w.Write(d >= 0) : w.Write(bytes)
        End Select
    End Sub
End Class
