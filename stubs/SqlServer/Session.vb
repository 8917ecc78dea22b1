' Stands in for Microsoft SQL Server: one client connection speaking TDS 7.4 (prelogin without encryption, login7,
' SQL batches, RPC, transaction-manager requests, attention); its statements run on a MariaDB connection (Tsql.vb).
Partial Public Class Session
    ''' <summary>
    ''' Live sessions across the connection threads, changed only under SyncLock All; spids come
    ''' from nextSpid, so the first client gets 51.
    ''' </summary>
    Public Shared All As New List(Of Session)
    Shared nextSpid As Integer = 51
    Public Spid As Integer, Host As String = "", Db As String = "master"
    Dim loginDb As String = "master", tcp As TcpClient, s As NetworkStream, packetSize As Integer = 4096
    ''' <summary>
    ''' txId counts transactions begun by transaction-manager requests; its 8 bytes are the
    ''' descriptor sent back in the transaction ENVCHANGE tokens.
    ''' </summary>
    Dim my As MySqlConnection, txId As Long
    Dim o As New MemoryStream, w As New BinaryWriter(o)
    Dim doneTok As Byte = &HFD  ' DONE in a batch, DONEINPROC inside an RPC
    Shared ReadOnly Collation As Byte() = {9, 4, &HD0, 0, &H34}  ' SQL_Latin1_General_CP1_CI_AS

    Sub New(c As TcpClient)
        tcp = c : s = c.GetStream()
        SyncLock All : Spid = nextSpid : nextSpid += 1 : All.Add(Me) : End SyncLock
    End Sub

    ''' <summary>
    ''' Serves one client: read a whole message, act by packet type, then send what that wrote. When
    ''' the client hangs up or an error escapes, the session is unlisted and its MariaDB connection
    ''' and socket are closed.
    ''' </summary>
    Sub Run()
        Try
            Do
                Dim type, status As Integer
                Dim m = ReadMessage(type, status)
                If m Is Nothing Then Exit Do
                ' ReadMessage ORs every packet's status, so a reset bit (0x08 or 0x10) in any
                ' packet counts; before login there is no MariaDB connection to reset.
                If (status And &H18) <> 0 AndAlso my IsNot Nothing Then  ' pooled connection reset
                    Admin("ROLLBACK") : Admin("USE " & Q(loginDb)) : Db = loginDb
                End If
                ' Packet types: 0x12 prelogin, 0x10 login, 1 SQL batch, 3 RPC, 0x0E transaction
                ' manager, 6 attention; any other type writes nothing, so Send sends nothing.
                Select Case type
                    Case &H12 : Prelogin()
                    Case &H10 : Login(m)
                    Case 1
                        Dim p = HeadersEnd(m)
                        RunBatch(Encoding.Unicode.GetString(m, p, m.Length - p), New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase))
                    Case 3 : Rpc(m)
                    Case &HE : TransactionRequest(m)
                    Case 6 : Done(&HFD, &H20, 0, 0)  ' attention: everything asked was answered already
                End Select
                Send()
            Loop
        Catch ex As Exception
            Log("spid " & Spid & ": " & ex.Message)
        Finally
            SyncLock All : All.Remove(Me) : End SyncLock
            If my IsNot Nothing Then my.Dispose()
            tcp.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Each 8-byte header holds type, status and a big-endian length that counts the header, so
    ''' 0x00 0x2C carries 36 payload bytes; status bit 1 marks the last packet. Returns Nothing when
    ''' the client closes before a header.
    ''' </summary>
    Function ReadMessage(ByRef type As Integer, ByRef status As Integer) As Byte()
        Dim m As New MemoryStream
        status = 0
        Do
            Dim h = ReadBytes(8)
            If h Is Nothing Then Return Nothing
            type = h(0) : status = status Or h(1)
            m.Write(ReadBytes((h(2) * 256 + h(3)) - 8), 0, (h(2) * 256 + h(3)) - 8)
            If (h(1) And 1) <> 0 Then Return m.ToArray()
        Loop
    End Function

    Function ReadBytes(n As Integer) As Byte()
        Dim b(n - 1) As Byte, got As Integer
        While got < n
            Dim k = s.Read(b, got, n - got)
            If k <= 0 Then Return Nothing
            got += k
        End While
        Return b
    End Function

    ' Sends the tokens written to w as reply packets (type 4) of the negotiated size.
    Sub Send()
        ' With packetSize 4096, 10000 bytes of tokens go as 4088, 4088 and 1824 bytes, only the
        ' last with status 1; the packet id starts at 1.
        Dim data = o.ToArray(), pos As Integer, id As Integer = 1
        If data.Length = 0 Then Return
        Do
            Dim n = Math.Min(packetSize - 8, data.Length - pos)
            Dim last = pos + n >= data.Length
            s.Write(New Byte() {4, If(last, 1, 0), CByte((n + 8) >> 8), CByte((n + 8) And 255), 0, 0, CByte(id And 255), 0}, 0, 8)
            s.Write(data, pos, n)
            pos += n : id += 1
        Loop Until pos >= data.Length
        ' SetLength(0) also moves the position back to 0, so the next reply starts a fresh buffer.
        o.SetLength(0)
    End Sub

    ''' <summary>
    ''' Each option entry is a token, a big-endian offset and a big-endian length (5 bytes), and an
    ''' 0xFF byte ends the table, so the data starts at 5 * 5 + 1 = 26; each token is the option's
    ''' index in opts.
    ''' </summary>
    Sub Prelogin()
        ' VERSION, ENCRYPTION = not supported, INSTOPT = ok, THREADID, MARS = off
        Dim opts = {New Byte() {9, 0, 5, &H77, 0, 0}, New Byte() {2}, New Byte() {0}, New Byte() {}, New Byte() {0}}
        Dim off = opts.Length * 5 + 1
        For i = 0 To opts.Length - 1
            B(CByte(i), CByte(off >> 8), CByte(off And 255), 0, CByte(opts(i).Length))
            off += opts(i).Length
        Next
        w.Write(CByte(&HFF))
        For Each x In opts : w.Write(x) : Next
    End Sub

    ''' <summary>
    ''' LOGIN7 holds the packet size at offset 8 and offset/length pairs from 36 on: the host name
    ''' at 36, the database at 68.
    ''' </summary>
    Sub Login(m As Byte())
        packetSize = BitConverter.ToInt32(m, 8)
        Host = LoginString(m, 36)
        Dim wantDb = LoginString(m, 68)
        If wantDb <> "" Then loginDb = wantDb
        ' If MariaDB or the database cannot be opened, the client gets an error and a DONE with
        ' the error bit (2) instead of LOGINACK, so its login fails.
        Try
            my = New MySqlConnection(MyConn) : my.Open()
            Admin("SET sql_mode='MSSQL'")
            Admin("USE " & Q(loginDb)) : Db = loginDb
        Catch ex As Exception
            ErrorToken(ex, 18456) : Done(&HFD, 2, 0, 0) : Return
        End Try
        Dim prog = Encoding.Unicode.GetBytes("Microsoft SQL Server")
        ' The LOGINACK length is interface (1) + TDS version (4) + name length (1) + name +
        ' program version (4): the 40-byte name gives 50. Bytes 0x74 0 0 4 announce TDS 7.4.
        w.Write(CByte(&HAD)) : w.Write(CShort(10 + prog.Length))
        B(1, &H74, 0, 0, 4, CByte(prog.Length \ 2)) : w.Write(prog) : B(9, 0, 5, &H77)
        EnvString(1, Db, "master")
        EnvBytes(7, Collation, {})
        EnvString(4, packetSize.ToString(), "4096")
        Done(&HFD, 0, 0, 0)
    End Sub

    Shared Function LoginString(m As Byte(), at As Integer) As String
        Return Encoding.Unicode.GetString(m, BitConverter.ToUInt16(m, at), BitConverter.ToUInt16(m, at + 2) * 2)
    End Function

    Shared Function HeadersEnd(m As Byte()) As Integer
        Return BitConverter.ToInt32(m, 0)  ' ALL_HEADERS total length
    End Function

    ''' <summary>
    ''' Type 5 begins, 7 commits and 8 rolls back; any other type gets only DONE. old is taken
    ''' before the increment, so after the first begin (txId 0 to 1) the commit reports 1 as the old
    ''' value.
    ''' </summary>
    Sub TransactionRequest(m As Byte())
        Dim p = HeadersEnd(m), old = BitConverter.GetBytes(txId)
        Select Case BitConverter.ToUInt16(m, p)
            Case 5 : Admin("START TRANSACTION") : txId += 1 : EnvBytes(8, BitConverter.GetBytes(txId), {})
            Case 7 : Admin("COMMIT") : EnvBytes(9, {}, old)
            Case 8 : Admin("ROLLBACK") : EnvBytes(10, {}, old)
        End Select
        Done(&HFD, 0, 0, 0)
    End Sub

    ' RPC: sp_executesql (procedure id 10) or a stored procedure by name, with typed parameters.
    Sub Rpc(m As Byte())
        ' A name length of 0xFFFF means a procedure number follows; numbers other than 10 become
        ' names such as sp_12.
        Dim p = HeadersEnd(m), name As String
        Dim n = BitConverter.ToUInt16(m, p) : p += 2
        If n = &HFFFF Then
            name = If(BitConverter.ToUInt16(m, p) = 10, "sp_executesql", "sp_" & BitConverter.ToUInt16(m, p)) : p += 2
        Else
            name = Encoding.Unicode.GetString(m, p, n * 2) : p += n * 2
        End If
        p += 2  ' option flags
        Dim args As New List(Of Arg)
        ' Each parameter is a name (length in characters), a status byte (bit 0x01 = output),
        ' TYPE_INFO and a value. A leading byte of 0x80 or more is a batch separator, so any later
        ' requests in the message are not run.
        While p < m.Length AndAlso m(p) < &H80
            Dim a As New Arg With {.Name = Encoding.Unicode.GetString(m, p + 1, m(p) * 2)}
            p += 1 + m(p) * 2
            a.Output = (m(p) And 1) <> 0 : p += 1
            a.Value = ReadValue(m, p)
            args.Add(a)
        End While
        ' Result sets inside the call end with DONEINPROC; Finally restores DONE for later batches
        ' even if the call throws.
        doneTok = &HFF
        Try
            If name = "sp_executesql" Then
                Dim pars As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
                For Each a In args.Skip(2) : pars(a.Name) = a.Value : Next
                RunBatch(args(0).Value, pars, &HFE)
            Else
                Dim ok = Guard(Sub() CallProc(name, args))
                w.Write(CByte(&H79)) : w.Write(0)  ' RETURNSTATUS
                Dim i = 0
                For Each a In args
                    If a.Output Then
                        ' RETURNVALUE: ordinal, name, status 1, user type 0, flags 1, then
                        ' TYPE_INFO and value. i counts every parameter, so an output passed third
                        ' has ordinal 2.
                        w.Write(CByte(&HAC)) : w.Write(CShort(i)) : BVarChar(a.Name) : w.Write(CByte(1)) : w.Write(0) : w.Write(CShort(1))
                        Dim k = Kind(If(a.Value Is Nothing OrElse TypeOf a.Value Is DBNull, GetType(String), a.Value.GetType()), {a.Value})
                        TypeInfo(k) : Value(k, a.Value)
                    End If
                    i += 1
                Next
                Done(&HFE, If(ok, 0, 2), 0, 0)
            End If
        Finally
            doneTok = &HFD
        End Try
    End Sub

    Class Arg
        Public Name As String, Value As Object, Output As Boolean
    End Class

    ' Reads TYPE_INFO and the value of one RPC parameter.
    Function ReadValue(m As Byte(), ByRef p As Integer) As Object
        ' p is left just past the value. NULL is a length of 0 for fixed types, 0xFFFF for short
        ' strings and -1 for PLP.
        Dim t = m(p) : p += 1
        Select Case t
            Case &H26, &H68, &H6D, &H6E, &H6F, &H24, &H28  ' INTN BITN FLTN MONEYN DATETIMN GUID DATEN
                ' These types have a max-length byte before the actual length, except DATEN, which
                ' has only the length.
                If t <> &H28 Then p += 1
                Dim n = m(p) : p += 1
                Dim b = m.Skip(p).Take(n).ToArray() : p += n
                If n = 0 Then Return DBNull.Value
                Select Case t
                    Case &H26 : Return If(n = 1, b(0), If(n = 2, BitConverter.ToInt16(b, 0), If(n = 4, BitConverter.ToInt32(b, 0), CObj(BitConverter.ToInt64(b, 0)))))
                    Case &H68 : Return b(0) <> 0
                    Case &H6D : Return If(n = 4, BitConverter.ToSingle(b, 0), BitConverter.ToDouble(b, 0))
                    ' smallmoney is an Int32 and money two Int32 halves, high first, both in
                    ' ten-thousandths: 125000 is 12.5.
                    Case &H6E : Return If(n = 4, BitConverter.ToInt32(b, 0), (CLng(BitConverter.ToInt32(b, 0)) << 32) + BitConverter.ToUInt32(b, 4)) / 10000D
                    Case &H6F
                        If n = 4 Then Return New Date(1900, 1, 1).AddDays(BitConverter.ToUInt16(b, 0)).AddMinutes(BitConverter.ToUInt16(b, 2))
                        ' datetime is days since 1900-01-01 plus 1/300-second ticks, so 300 ticks
                        ' add 1000 ms; smalldatetime is days and minutes.
                        Return New Date(1900, 1, 1).AddDays(BitConverter.ToInt32(b, 0)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(b, 4) * 10 / 3.0))
                    Case &H24 : Return New Guid(b).ToString()
                    Case Else : Return New Date(1, 1, 1).AddDays(b(0) + b(1) * 256 + b(2) * 65536)
                End Select
            Case &H6A, &H6C  ' DECIMALN NUMERICN
                ' TYPE_INFO is length, precision and scale; the value is a length, a sign byte (1
                ' positive) and the magnitude little-endian, padded to 16 bytes, so 12.34 at scale
                ' 2 arrives as magnitude 1234.
                Dim scale = m(p + 2) : p += 3
                Dim n = m(p) : p += 1
                If n = 0 Then Return DBNull.Value
                Dim b(15) As Byte
                Array.Copy(m, p + 1, b, 0, n - 1)
                Dim d = New SqlDecimal(38, scale, m(p) = 1, BitConverter.ToInt32(b, 0), BitConverter.ToInt32(b, 4), BitConverter.ToInt32(b, 8), BitConverter.ToInt32(b, 12)).Value
                p += n : Return d
            Case &HE7, &HA7, &HAF, &HEF, &HA5, &HAD  ' NVARCHAR VARCHAR CHAR NCHAR VARBINARY BINARY
                Dim max = BitConverter.ToUInt16(m, p) : p += 2
                ' The 5-byte collation of text types is skipped; the bytes decode as UTF-16 for N
                ' types and with code page 28591 otherwise.
                If t <> &HA5 AndAlso t <> &HAD Then p += 5  ' collation
                Dim b As Byte()
                If max = &HFFFF Then  ' PLP
                    If BitConverter.ToInt64(m, p) = -1 Then p += 8 : Return DBNull.Value
                    p += 8
                    Dim ms As New MemoryStream
                    Do
                        Dim c = BitConverter.ToInt32(m, p) : p += 4
                        If c = 0 Then Exit Do
                        ms.Write(m, p, c) : p += c
                    Loop
                    b = ms.ToArray()
                Else
                    Dim n = BitConverter.ToUInt16(m, p) : p += 2
                    If n = &HFFFF Then Return DBNull.Value
                    b = m.Skip(p).Take(n).ToArray() : p += n
                End If
                If t = &HA5 OrElse t = &HAD Then Return b
                Return If(t = &HE7 OrElse t = &HEF, Encoding.Unicode, Encoding.GetEncoding(28591)).GetString(b)
        End Select
        Throw New NotSupportedException("TDS parameter type " & t)
    End Function

    ' ---- tokens ----
    Sub B(ParamArray x() As Byte)
        w.Write(x)
    End Sub

    Sub BVarChar(v As String)
        w.Write(CByte(v.Length)) : w.Write(Encoding.Unicode.GetBytes(v))
    End Sub

    ''' <summary>
    ''' The length covers the type byte and two B_VARCHARs: switching from master to ITS gives 3 + 2
    ''' * (3 + 6) = 21.
    ''' </summary>
    Sub EnvString(type As Byte, nv As String, ov As String)
        w.Write(CByte(&HE3)) : w.Write(CShort(3 + 2 * (nv.Length + ov.Length))) : w.Write(type) : BVarChar(nv) : BVarChar(ov)
    End Sub

    Sub EnvBytes(type As Byte, nv As Byte(), ov As Byte())
        w.Write(CByte(&HE3)) : w.Write(CShort(3 + nv.Length + ov.Length)) : w.Write(type)
        w.Write(CByte(nv.Length)) : w.Write(nv) : w.Write(CByte(ov.Length)) : w.Write(ov)
    End Sub

    ''' <summary>
    ''' Status, current command, then an 8-byte row count. Status bits used here: 1 more results, 2
    ''' error, 0x10 count valid, 0x20 attention acknowledged.
    ''' </summary>
    Sub Done(tok As Byte, status As Integer, curCmd As Integer, count As Long)
        w.Write(tok) : w.Write(CShort(status)) : w.Write(CShort(curCmd)) : w.Write(count)
    End Sub

    ''' <summary>
    ''' The length adds number, state and class, the message (2-byte length plus UTF-16), the server
    ''' and an empty procedure name as B_VARCHARs, and the line number. A MariaDB exception's own
    ''' number replaces the one given.
    ''' </summary>
    Sub ErrorToken(ex As Exception, number As Integer)
        Dim msg = ex.Message, server = Environment.MachineName & "\LORRAVO"
        If TypeOf ex Is MySqlException Then number = CType(ex, MySqlException).Number
        Log("spid " & Spid & " error: " & If(TypeOf ex Is MySqlException, msg, ex.ToString()))
        w.Write(CByte(&HAA)) : w.Write(CShort(4 + 1 + 1 + 2 + msg.Length * 2 + 1 + server.Length * 2 + 1 + 4))
        w.Write(number) : w.Write(CByte(1)) : w.Write(CByte(16))
        w.Write(CShort(msg.Length)) : w.Write(Encoding.Unicode.GetBytes(msg)) : BVarChar(server) : BVarChar("") : w.Write(1)
    End Sub

    ' Column kinds: "bit", "int1/2/4/8", "dec<scale>", "flt4/8", "datetime", "nvarchar", "nvarcharmax", "varbinary", "varbinarymax".
    Shared Function Kind(t As Type, values As IEnumerable(Of Object), Optional scale As Integer = 4) As String
        Dim vals = values.Where(Function(v) v IsNot Nothing AndAlso Not TypeOf v Is DBNull)
        Select Case Type.GetTypeCode(t)
            Case TypeCode.Boolean : Return "bit"
            Case TypeCode.Byte, TypeCode.SByte : Return "int1"
            Case TypeCode.Int16 : Return "int2"
            Case TypeCode.UInt16, TypeCode.Int32 : Return "int4"
            Case TypeCode.UInt32, TypeCode.Int64, TypeCode.UInt64
                ' MariaDB's COUNT(*), @@IDENTITY and TIMESTAMPDIFF are BIGINT where SQL Server's are int.
                Return If(vals.All(Function(v) CDec(v) >= Integer.MinValue AndAlso CDec(v) <= Integer.MaxValue), "int4", "int8")
            Case TypeCode.Decimal : Return "dec" & Math.Min(Math.Max(scale, 0), 28)
            Case TypeCode.Single : Return "flt4"
            Case TypeCode.Double : Return "flt8"
            Case TypeCode.DateTime : Return "datetime"
        End Select
        If t Is GetType(Byte()) Then Return If(vals.All(Function(v) CType(v, Byte()).Length <= 8000), "varbinary", "varbinarymax")
        Return If(vals.All(Function(v) v.ToString().Length <= 4000), "nvarchar", "nvarcharmax")
    End Function

    ''' <summary>
    ''' DECIMALN gets length 17 and precision 38; NVARCHAR and BIGVARBINARY get a max of 8000 bytes,
    ''' or 0xFFFF for the max kinds.
    ''' </summary>
    Sub TypeInfo(k As String)
        Select Case True
            Case k = "bit" : B(&H68, 1)
            Case k.StartsWith("int") : B(&H26, CByte(k.Substring(3)))
            Case k.StartsWith("dec") : B(&H6A, 17, 38, CByte(k.Substring(3)))
            Case k.StartsWith("flt") : B(&H6D, CByte(k.Substring(3)))
            Case k = "datetime" : B(&H6F, 8)
            Case k.StartsWith("nvarchar") : w.Write(CByte(&HE7)) : w.Write(If(k = "nvarchar", CShort(8000), -1S)) : w.Write(Collation)
            Case Else : w.Write(CByte(&HA5)) : w.Write(If(k = "varbinary", CShort(8000), -1S))
        End Select
    End Sub

    Sub Value(k As String, v As Object)
        Dim isNull = v Is Nothing OrElse TypeOf v Is DBNull
        ' PLP: the total length, one chunk led by its 4-byte length, then a 0 terminator; an empty
        ' value has no chunk, and NULL is a total of -1.
        If k.EndsWith("max") Then
            If isNull Then w.Write(-1L) : Return
            Dim b As Byte() = If(TypeOf v Is Byte(), CType(v, Byte()), Encoding.Unicode.GetBytes(v.ToString()))
            w.Write(CLng(b.Length)) : If b.Length > 0 Then w.Write(b.Length) : w.Write(b)
            w.Write(0) : Return
        End If
        If k.StartsWith("nvarchar") OrElse k = "varbinary" Then
            If isNull Then w.Write(-1S) : Return
            Dim b As Byte() = If(TypeOf v Is Byte(), CType(v, Byte()), Encoding.Unicode.GetBytes(v.ToString()))
            w.Write(CShort(b.Length)) : w.Write(b) : Return
        End If
        ' Fixed kinds lead with their byte length, 0 meaning NULL; int1 keeps only the low byte,
        ' so -1 goes out as 255.
        If isNull Then w.Write(CByte(0)) : Return
        Select Case True
            Case k = "bit" : B(1, CByte(If(CBool(v), 1, 0)))
            Case k = "int1" : B(1, CByte(CInt(v) And 255))
            Case k = "int2" : w.Write(CByte(2)) : w.Write(CShort(v))
            Case k = "int4" : w.Write(CByte(4)) : w.Write(CInt(v))
            Case k = "int8" : w.Write(CByte(8)) : w.Write(CLng(v))
            Case k = "flt4" : w.Write(CByte(4)) : w.Write(CSng(v))
            Case k = "flt8" : w.Write(CByte(8)) : w.Write(CDbl(v))
            Case k = "datetime"
                ' Days since 1900-01-01, floored so earlier dates go negative, then the time of
                ' day in 1/300 seconds: noon, 43,200,000 ms, is sent as 12,960,000.
                Dim d As Date = v, since = d - New Date(1900, 1, 1)
                w.Write(CByte(8)) : w.Write(CInt(Math.Floor(since.TotalDays))) : w.Write(CUInt(Math.Round((d - d.Date).TotalMilliseconds * 0.3)))
            Case Else
                ' The value is rescaled to precision 38 at the kind's scale and sent as 17 bytes:
                ' the sign byte and four 32-bit words.
                Dim sd = SqlDecimal.ConvertToPrecScale(New SqlDecimal(CDec(v)), 38, CInt(k.Substring(3)))
                B(17, CByte(If(sd.IsPositive, 1, 0)))
                For Each x In sd.Data : w.Write(x) : Next
        End Select
    End Sub

    ' One result set: COLMETADATA, ROWs, DONE with the row count.
    Sub SendResult(r As MySqlDataReader)
        ' Every row is read before COLMETADATA is written, because Kind needs all values of a
        ' column to choose int4 or int8, and nvarchar or its max form.
        Dim n = r.FieldCount, rows As New List(Of Object()), schema = r.GetSchemaTable()
        While r.Read()
            Dim v(n - 1) As Object
            r.GetValues(v) : rows.Add(v)
        End While
        Dim kinds(n - 1) As String
        w.Write(CByte(&H81)) : w.Write(CShort(n))
        For i = 0 To n - 1
            Dim sc = schema.Rows(i)("NumericScale"), col = i
            kinds(i) = Kind(r.GetFieldType(i), rows.Select(Function(x) x(col)), If(TypeOf sc Is DBNull, 4, CInt(sc)))
            w.Write(0) : w.Write(CShort(1)) : TypeInfo(kinds(i)) : BVarChar(r.GetName(i))
        Next
        For Each row In rows
            w.Write(CByte(&HD1))
            For i = 0 To n - 1 : Value(kinds(i), row(i)) : Next
        Next
        ' 0x11 is more results plus a valid count and 0xC1 the SELECT command; doneTok makes this
        ' DONEINPROC inside an RPC.
        Done(doneTok, &H11, &HC1, rows.Count)
    End Sub
End Class
