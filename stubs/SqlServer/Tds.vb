' Stands in for: the network side of SQL Server: TDS 7.4 on TCP as System.Data.SqlClient speaks it
' (PRELOGIN without encryption, LOGIN7, SQL batches, RPC sp_executesql, transaction manager requests,
' attention, and MARS, where each request comes in SMP/SMUX session packets).
Imports System.IO
Imports System.Net.Sockets
Imports System.Text

''' <summary>Builds a TDS token stream (the body of a tabular-result message).</summary>
Public Class TokenWriter
    Public ReadOnly S As New MemoryStream()
    Private Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34} ' SQL_Latin1_General_CP1_CI_AS

    Public Sub B(x As Integer)
        S.WriteByte(CByte(x And &HFF))
    End Sub
    Public Sub U16(x As Integer)
        B(x) : B(x >> 8)
    End Sub
    Public Sub I32(x As Long)
        Raw(BitConverter.GetBytes(CUInt(x And &HFFFFFFFFL)))
    End Sub
    Public Sub I64(x As Long)
        Raw(BitConverter.GetBytes(x))
    End Sub
    Public Sub Raw(b As Byte())
        S.Write(b, 0, b.Length)
    End Sub
    Public Sub BVar(t As String)
        B(t.Length) : Raw(Encoding.Unicode.GetBytes(t))
    End Sub
    Public Sub UsVar(t As String)
        U16(t.Length) : Raw(Encoding.Unicode.GetBytes(t))
    End Sub

    Public Sub EnvText(type As Integer, nv As String, ov As String)
        B(&HE3) : U16(3 + 2 * (nv.Length + ov.Length)) : B(type) : BVar(nv) : BVar(ov)
    End Sub
    Public Sub EnvBytes(type As Integer, nv As Byte(), ov As Byte())
        B(&HE3) : U16(3 + nv.Length + ov.Length) : B(type) : B(nv.Length) : Raw(nv) : B(ov.Length) : Raw(ov)
    End Sub
    Public Sub EnvCollation()
        EnvBytes(7, Collation, {})
    End Sub

    Public Sub Done(token As Integer, status As Integer, curCmd As Integer, count As Long)
        B(token) : U16(status) : U16(curCmd) : I64(count)
    End Sub

    ''' <summary>ERROR token.</summary>
    Public Sub Message(e As SqlError)
        Dim server = "127.0.0.1"
        B(&HAA) : U16(4 + 1 + 1 + 2 + 2 * e.Message.Length + 1 + 2 * server.Length + 1 + 4)
        I32(e.Number) : B(1) : B(e.Severity) : UsVar(e.Message) : BVar(server) : BVar("") : I32(e.LineNo)
    End Sub

    Public Sub LoginAck()
        Dim prog = "Microsoft SQL Server"
        B(&HAD) : U16(1 + 4 + 1 + 2 * prog.Length + 4) : B(1) : Raw({&H74, 0, 0, 4}) : BVar(prog) : Raw({16, 0, 16, 0})
    End Sub

    ' ---------------------------------------------------------------- result sets

    Private Enum K
        Int
        Bit
        Flt
        Dec
        Dtm
        Dt
        Txt
        Bin
    End Enum

    Private Class Col
        Public Kind As K, Size As Integer, Prec As Integer, Scl As Integer, Plp As Boolean
    End Class

    ''' <summary>Column type from its SQL Server type name (declared or hinted), else from its values.</summary>
    Private Shared Function ColOf(type As String, values As IEnumerable(Of Object)) As Col
        Dim c As New Col(), p1, p2 As Integer
        If String.IsNullOrEmpty(type) Then
            Dim vs = values.Where(Function(v) Not IsNull(v)).ToList()
            If vs.Any(Function(v) TypeOf v Is String) Then
                c.Kind = K.Txt
            ElseIf vs.Any(Function(v) TypeOf v Is Byte()) Then
                c.Kind = K.Bin
            ElseIf vs.Any(Function(v) TypeOf v Is Double OrElse TypeOf v Is Single OrElse TypeOf v Is Decimal) Then
                c.Kind = K.Flt : c.Size = 8
            ElseIf vs.Any(Function(v) TypeOf v Is Date) Then
                c.Kind = K.Dtm
            ElseIf vs.Any(Function(v) TypeOf v Is Boolean) Then
                c.Kind = K.Bit
            Else
                c.Kind = K.Int
                c.Size = If(vs.All(Function(v) Convert.ToInt64(v) >= Integer.MinValue AndAlso Convert.ToInt64(v) <= Integer.MaxValue), 4, 8)
            End If
        Else
            Select Case BaseType(type, p1, p2)
                Case "int", "integer" : c.Kind = K.Int : c.Size = 4
                Case "bigint" : c.Kind = K.Int : c.Size = 8
                Case "smallint" : c.Kind = K.Int : c.Size = 2
                Case "tinyint" : c.Kind = K.Int : c.Size = 1
                Case "bit" : c.Kind = K.Bit
                Case "float", "real", "double" : c.Kind = K.Flt
                Case "decimal", "numeric", "dec" : c.Kind = K.Dec : c.Prec = If(p1 > 0, p1, 18) : c.Scl = p2
                Case "money" : c.Kind = K.Dec : c.Prec = 19 : c.Scl = 4
                Case "smallmoney" : c.Kind = K.Dec : c.Prec = 10 : c.Scl = 4
                Case "datetime", "smalldatetime", "datetime2", "datetimeoffset" : c.Kind = K.Dtm
                Case "date" : c.Kind = K.Dt
                Case "binary", "varbinary", "image", "timestamp", "rowversion" : c.Kind = K.Bin
                Case Else : c.Kind = K.Txt
            End Select
        End If
        If c.Kind = K.Txt Then c.Plp = values.Any(Function(v) Not IsNull(v) AndAlso ToText(v).Length > 4000)
        If c.Kind = K.Bin Then c.Plp = values.Any(Function(v) TypeOf v Is Byte() AndAlso CType(v, Byte()).Length > 8000)
        If c.Kind = K.Dec Then c.Size = If(c.Prec <= 9, 5, If(c.Prec <= 19, 9, If(c.Prec <= 28, 13, 17)))
        Return c
    End Function

    Public Sub Result(rs As ResultSet)
        Dim cols = rs.Names.Select(Function(n, i) ColOf(rs.Types(i), rs.Rows.Select(Function(r) r(i)))).ToList()
        B(&H81) : U16(cols.Count)
        For i = 0 To cols.Count - 1
            Dim c = cols(i)
            I32(0) : U16(1)
            Select Case c.Kind
                Case K.Int : B(&H26) : B(c.Size)
                Case K.Bit : B(&H68) : B(1)
                Case K.Flt : B(&H6D) : B(8)
                Case K.Dec : B(&H6A) : B(c.Size) : B(c.Prec) : B(c.Scl)
                Case K.Dtm : B(&H6F) : B(8)
                Case K.Dt : B(&H28)
                Case K.Txt : B(&HE7) : U16(If(c.Plp, &HFFFF, 8000)) : Raw(Collation)
                Case K.Bin : B(&HA5) : U16(If(c.Plp, &HFFFF, 8000))
            End Select
            BVar(rs.Names(i))
        Next
        For Each row In rs.Rows
            B(&HD1)
            For i = 0 To cols.Count - 1
                Value(cols(i), row(i))
            Next
        Next
    End Sub

    Private Sub Value(c As Col, v As Object)
        Dim nul = IsNull(v)
        Try
            Select Case c.Kind
                Case K.Int
                    If nul Then B(0) : Return
                    Dim x = Convert.ToInt64(If(TypeOf v Is String, Num(v), v), Inv), lim = If(c.Size = 8, Long.MaxValue, (1L << (8 * c.Size - 1)) - 1)
                    If x > lim OrElse x < If(c.Size = 1, 0, -lim - 1) Then Throw New OverflowException()
                    B(c.Size) : S.Write(BitConverter.GetBytes(x), 0, c.Size)
                Case K.Bit
                    If nul Then B(0) : Return
                    B(1) : B(If(CLng(ConvertTo("bit", v)) <> 0, 1, 0))
                Case K.Flt
                    If nul Then B(0) : Return
                    B(8) : Raw(BitConverter.GetBytes(Convert.ToDouble(If(TypeOf v Is String, Num(v), v), Inv)))
                Case K.Dec
                    If nul Then B(0) : Return
                    Dim d = Math.Round(Convert.ToDecimal(If(TypeOf v Is String, Num(v), v), Inv), c.Scl, MidpointRounding.AwayFromZero)
                    Dim bits = Decimal.GetBits(Decimal.Truncate(Math.Abs(d) * CDec(Math.Pow(10, c.Scl))))
                    Dim mag = BitConverter.GetBytes(bits(0)).Concat(BitConverter.GetBytes(bits(1))).Concat(BitConverter.GetBytes(bits(2))).Concat(New Byte(3) {}).ToArray()
                    If mag.Skip(c.Size - 1).Any(Function(x) x <> 0) Then Throw New OverflowException()
                    B(c.Size) : B(If(d < 0, 0, 1)) : S.Write(mag, 0, c.Size - 1)
                Case K.Dtm
                    If nul Then B(0) : Return
                    Dim d = ToDate(v)
                    B(8) : I32((d.Date - New Date(1900, 1, 1)).Days) : I32(CLng(Math.Round((d - d.Date).Ticks / 10000.0 * 0.3)))
                Case K.Dt
                    If nul Then B(0) : Return
                    Dim days = (ToDate(v).Date - Date.MinValue).Days
                    B(3) : B(days) : B(days >> 8) : B(days >> 16)
                Case K.Txt, K.Bin
                    Dim bytes = If(nul, Nothing, If(c.Kind = K.Bin, If(TypeOf v Is Byte(), CType(v, Byte()), Encoding.UTF8.GetBytes(ToText(v))), Encoding.Unicode.GetBytes(ToText(v))))
                    If c.Plp Then
                        If nul Then I64(-1) : Return
                        I64(bytes.Length)
                        If bytes.Length > 0 Then I32(bytes.Length) : Raw(bytes)
                        I32(0)
                    Else
                        If nul Then U16(&HFFFF) : Return
                        U16(bytes.Length) : Raw(bytes)
                    End If
            End Select
        Catch e As OverflowException
            Throw New SqlError(8115, "Arithmetic overflow error converting expression to data type " & c.Kind.ToString().ToLowerInvariant() & ".")
        End Try
    End Sub
End Class

''' <summary>One client connection: reads requests (plain TDS packets, or SMP packets once MARS is on)
''' and answers each on the session it came in on.</summary>
Public Class TdsConnection
    Private ReadOnly Client As TcpClient, Net As NetworkStream
    Private PacketSize As Integer = 4096, Spid As Integer
    Private Sess As Session
    Private Shared LastSpid As Integer = 50

    Private Class Mux
        Public Buf As New MemoryStream(), Type As Byte, Status As Byte, Recv As UInteger, Seq As UInteger
    End Class
    Private ReadOnly Muxes As New Dictionary(Of Integer, Mux)

    Public Sub New(c As TcpClient)
        Client = c : Net = c.GetStream() : Spid = Threading.Interlocked.Increment(LastSpid)
    End Sub

    Private Function ReadExact(n As Integer) As Byte()
        Dim buf(n - 1) As Byte, got = 0
        While got < n
            Dim k = Net.Read(buf, got, n - got)
            If k <= 0 Then Throw New EndOfStreamException()
            got += k
        End While
        Return buf
    End Function

    Public Sub Run()
        Try
            Do
                Dim first = ReadExact(1)(0)
                If first = &H53 Then
                    Dim h = ReadExact(15), sid As Integer = BitConverter.ToUInt16(h, 1)
                    Dim payload = ReadExact(CInt(BitConverter.ToUInt32(h, 3)) - 16)
                    Select Case h(0)
                        Case 1 : Muxes(sid) = New Mux()
                        Case 4 : Muxes.Remove(sid)
                        Case 8
                            Dim m = Muxes(sid)
                            m.Recv += 1UI
                            Dim p = 0
                            While p + 8 <= payload.Length
                                Dim len = payload(p + 2) * 256 + payload(p + 3)
                                Feed(sid, m, payload(p), payload(p + 1), payload.Skip(p + 8).Take(len - 8).ToArray())
                                p += len
                            End While
                    End Select
                Else
                    Dim h = ReadExact(7)
                    If Not Muxes.ContainsKey(-1) Then Muxes(-1) = New Mux()
                    Feed(-1, Muxes(-1), first, h(0), ReadExact(h(1) * 256 + h(2) - 8))
                End If
            Loop
        Catch e As Exception When TypeOf e Is EndOfStreamException OrElse TypeOf e Is IOException OrElse TypeOf e Is ObjectDisposedException
        Catch e As Exception
            Console.Error.WriteLine("connection " & Spid & ": " & e.ToString())
        Finally
            Try : Sess?.Close() : Catch : End Try
            Client.Close()
        End Try
    End Sub

    Private Sub Feed(sid As Integer, m As Mux, type As Byte, status As Byte, body As Byte())
        If m.Buf.Length = 0 Then m.Type = type : m.Status = status
        m.Buf.Write(body, 0, body.Length)
        If (status And 1) = 0 Then
            If sid >= 0 Then SendSmp(sid, m, 2, {})
            Return
        End If
        Dim data = m.Buf.ToArray()
        m.Buf = New MemoryStream()
        Dim w = Handle(m.Type, m.Status, data)
        If w IsNot Nothing Then Send(sid, m, w.S.ToArray())
    End Sub

    Private Function Handle(type As Byte, status As Byte, data As Byte()) As TokenWriter
        Dim w As New TokenWriter()
        Select Case type
            Case &H12 : Return PreLogin(data)
            Case &H10 : Login(data, w)
            Case 1, 3, 14
                If Sess Is Nothing Then Throw New IOException("request before login")
                If (status And &H18) <> 0 Then Sess.Reset()
                Dim p = BitConverter.ToInt32(data, 0) ' ALL_HEADERS
                Run(w, type = 3, Sub()
                                     Select Case type
                                         Case 1 : Sess.Run(Encoding.Unicode.GetString(data, p, data.Length - p))
                                         Case 3 : Rpc(data, p)
                                         Case 14 : Tm(BitConverter.ToUInt16(data, p))
                                     End Select
                                 End Sub)
            Case 6 : w.Done(&HFD, &H20, 0, 0)
            Case Else : Throw New IOException("unsupported TDS message type " & type)
        End Select
        Return w
    End Function

    Private Sub Run(w As TokenWriter, rpc As Boolean, body As Action)
        Dim status = 0
        Sess.Out = w : Sess.InRpc = rpc
        Try
            body()
        Catch e As SqlError
            w.Message(e) : status = 2
        Catch e As Exception
            Dim inner = If(TypeOf e.InnerException Is SqlError, CType(e.InnerException, SqlError), New SqlError(50000, e.Message))
            w.Message(inner) : status = 2
        Finally
            Sess.Out = Nothing
        End Try
        If rpc Then
            w.B(&H79) : w.I32(0) : w.Done(&HFE, status, &HE0, 0)
        Else
            w.Done(&HFD, status, 0, 0)
        End If
    End Sub

    Private Function PreLogin(data As Byte()) As TokenWriter
        Dim mars As Byte = 0, p = 0
        While p < data.Length AndAlso data(p) <> &HFF
            If data(p) = 4 Then mars = data(data(p + 1) * 256 + data(p + 2))
            p += 5
        End While
        Dim w As New TokenWriter()
        ' VERSION, ENCRYPTION (2 = not supported), INSTOPT, MARS; offsets from 21.
        w.Raw({0, 0, 21, 0, 6, 1, 0, 27, 0, 1, 2, 0, 28, 0, 1, 4, 0, 29, 0, 1, &HFF, 16, 0, 0, 0, 0, 0, 2, 0, mars})
        Return w
    End Function

    Private Shared Function Str(data As Byte(), at As Integer) As String
        Return Encoding.Unicode.GetString(data, BitConverter.ToUInt16(data, at), 2 * BitConverter.ToUInt16(data, at + 2))
    End Function

    Private Sub Login(data As Byte(), w As TokenWriter)
        Dim user = Str(data, 40), db = Str(data, 68), size = BitConverter.ToInt32(data, 8)
        If db = "" Then db = "master"
        Try
            Sess = New Session(If(user = "", "sa", user), db, Spid)
        Catch e As SqlError
            w.Message(New SqlError(4060, "Cannot open database """ & db & """ requested by the login. The login failed.", 11))
            w.Done(&HFD, 2, 0, 0)
            Return
        End Try
        w.EnvText(1, Sess.Db, "master")
        w.EnvCollation()
        w.LoginAck()
        If size >= 512 AndAlso size <= 32767 Then w.EnvText(4, size.ToString(), PacketSize.ToString())
        w.Done(&HFD, 0, 0, 0)
        If size >= 512 AndAlso size <= 32767 Then PacketSize = size
    End Sub

    ' ---------------------------------------------------------------- RPC and its typed parameters

    Private Sub Rpc(d As Byte(), p As Integer)
        Dim nameLen = BitConverter.ToUInt16(d, p), name As String
        p += 2
        If nameLen = &HFFFF Then
            Dim id = BitConverter.ToUInt16(d, p)
            name = If(id = 10, "sp_executesql", "procedure id " & id) : p += 2
        Else
            name = Encoding.Unicode.GetString(d, p, 2 * nameLen) : p += 2 * nameLen
        End If
        p += 2 ' option flags
        Dim values As New List(Of Object), vars As New Dictionary(Of String, Var)(StringComparer.OrdinalIgnoreCase)
        While p < d.Length AndAlso d(p) <> &H80 AndAlso d(p) <> &HFF
            Dim pn = Encoding.Unicode.GetString(d, p + 1, 2 * d(p))
            p += 1 + 2 * d(p) + 1
            Dim type As String = Nothing, v = Param(d, p, type)
            values.Add(v)
            If values.Count > 2 Then vars(pn) = New Var With {.Type = type, .Value = v}
        End While
        If Not name.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) AndAlso Not name.Equals("sys.sp_executesql", StringComparison.OrdinalIgnoreCase) Then
            Throw New SqlError(2812, "Could not find stored procedure '" & name & "'.")
        End If
        If values.Count > 0 AndAlso Not IsNull(values(0)) Then Sess.Run(ToText(values(0)), vars)
    End Sub

    ''' <summary>Reads one TYPE_INFO and value; gives the value as Long, Double, String, Byte() or DBNull.</summary>
    Private Shared Function Param(d As Byte(), ByRef p As Integer, ByRef type As String) As Object
        Dim t = d(p)
        p += 1
        Select Case t
            Case &H26, &H68, &H6D, &H6E, &H6F, &H24 ' INTN BITN FLTN MONEYN DATETIMN GUID
                Dim max = d(p), n = d(p + 1)
                p += 2
                Dim v = d.Skip(p).Take(n).ToArray()
                p += n
                type = If(t = &H26, If(max = 1, "tinyint", If(max = 2, "smallint", If(max = 4, "int", "bigint"))),
                       If(t = &H68, "bit", If(t = &H6D, "float", If(t = &H6E, "money", If(t = &H6F, "datetime", "uniqueidentifier")))))
                If n = 0 Then Return DBNull.Value
                Select Case t
                    Case &H26 : Return If(n = 1, CLng(v(0)), If(n = 2, CLng(BitConverter.ToInt16(v, 0)), If(n = 4, CLng(BitConverter.ToInt32(v, 0)), BitConverter.ToInt64(v, 0))))
                    Case &H68 : Return CLng(v(0))
                    Case &H6D : Return If(n = 4, CDbl(BitConverter.ToSingle(v, 0)), BitConverter.ToDouble(v, 0))
                    Case &H6E : Return If(n = 4, BitConverter.ToInt32(v, 0), (CLng(BitConverter.ToInt32(v, 0)) << 32) Or BitConverter.ToUInt32(v, 4)) / 10000.0
                    Case &H6F
                        If n = 4 Then Return DateText(New Date(1900, 1, 1).AddDays(BitConverter.ToUInt16(v, 0)).AddMinutes(BitConverter.ToUInt16(v, 2)))
                        Return DateText(New Date(1900, 1, 1).AddDays(BitConverter.ToInt32(v, 0)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(v, 4) / 0.3)))
                    Case Else : Return New Guid(v).ToString()
                End Select
            Case &H6A, &H6C ' DECIMALN NUMERICN
                Dim prec = d(p + 1), scale = d(p + 2), n = d(p + 3)
                p += 4
                type = "decimal(" & prec & "," & scale & ")"
                If n = 0 Then Return DBNull.Value
                Dim mag As Decimal = 0
                For k = n - 1 To 1 Step -1
                    mag = mag * 256 + d(p + k)
                Next
                Dim v = CDbl(mag) / Math.Pow(10, scale) * If(d(p) = 0, -1, 1)
                p += n
                Return v
            Case &H28 ' DATE
                Dim n = d(p)
                p += 1 + n
                type = "date"
                If n = 0 Then Return DBNull.Value
                Return Date.MinValue.AddDays(d(p - 3) Or (CInt(d(p - 2)) << 8) Or (CInt(d(p - 1)) << 16)).ToString("yyyy-MM-dd", Inv)
            Case &HE7, &HA7, &HEF, &HAF, &HA5, &HAD ' NVARCHAR VARCHAR NCHAR CHAR VARBINARY BINARY
                Dim max = BitConverter.ToUInt16(d, p), uni = (t = &HE7 OrElse t = &HEF), bin = (t = &HA5 OrElse t = &HAD)
                p += If(bin, 2, 7)
                type = If(bin, "varbinary", If(uni, "nvarchar", "varchar")) & "(" & If(max = &HFFFF, "max", CStr(If(uni, max \ 2, max))) & ")"
                Dim bytes As Byte()
                If max = &HFFFF Then
                    If BitConverter.ToInt64(d, p) = -1 Then p += 8 : Return DBNull.Value
                    p += 8
                    Dim ms As New MemoryStream()
                    Do
                        Dim n = BitConverter.ToInt32(d, p)
                        p += 4
                        If n = 0 Then Exit Do
                        ms.Write(d, p, n) : p += n
                    Loop
                    bytes = ms.ToArray()
                Else
                    Dim n = BitConverter.ToUInt16(d, p)
                    p += 2
                    If n = &HFFFF Then Return DBNull.Value
                    bytes = d.Skip(p).Take(n).ToArray() : p += n
                End If
                Return If(bin, CObj(bytes), If(uni, Encoding.Unicode.GetString(bytes), Encoding.GetEncoding(1252).GetString(bytes)))
        End Select
        Throw New SqlError(8016, "The parameter type &H" & Hex(t) & " is not supported by this SQL Server stand-in.")
    End Function

    Private Sub Tm(request As Integer)
        Select Case request
            Case 5 : Sess.TranBegin()
            Case 7 : Sess.TranCommit()
            Case 8 : Sess.TranRollback()
            Case 9 ' save point: nothing to keep
            Case Else : Throw New SqlError(50000, "Transaction manager request " & request & " is not supported by this stand-in.")
        End Select
    End Sub

    ' ---------------------------------------------------------------- sending

    Private Sub Send(sid As Integer, m As Mux, data As Byte())
        Dim pos = 0, id = 1
        Do
            Dim n = Math.Min(PacketSize - 8, data.Length - pos), last = pos + n >= data.Length
            Dim pkt(7 + n) As Byte
            pkt(0) = 4 : pkt(1) = If(last, 1, 0) : pkt(2) = CByte((n + 8) >> 8) : pkt(3) = CByte((n + 8) And 255)
            pkt(4) = CByte(Spid >> 8) : pkt(5) = CByte(Spid And 255) : pkt(6) = CByte(id And 255)
            Array.Copy(data, pos, pkt, 8, n)
            If sid >= 0 Then SendSmp(sid, m, 8, pkt) Else Net.Write(pkt, 0, pkt.Length)
            pos += n : id += 1
            If last Then Exit Do
        Loop
    End Sub

    ''' <summary>SMP header: DATA (8) or ACK (2); the window lets the client send on.</summary>
    Private Sub SendSmp(sid As Integer, m As Mux, flags As Byte, payload As Byte())
        Dim h(15) As Byte
        h(0) = &H53 : h(1) = flags
        BitConverter.GetBytes(CUShort(sid)).CopyTo(h, 2)
        BitConverter.GetBytes(CUInt(16 + payload.Length)).CopyTo(h, 4)
        BitConverter.GetBytes(If(flags = 8 OrElse m.Seq = 0UI, m.Seq, m.Seq - 1UI)).CopyTo(h, 8)
        BitConverter.GetBytes(m.Recv + 8UI).CopyTo(h, 12)
        If flags = 8 Then m.Seq += 1UI
        Net.Write(h.Concat(payload).ToArray(), 0, 16 + payload.Length)
    End Sub
End Class
