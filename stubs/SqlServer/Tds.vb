' Stands in for SQL Server: the TDS protocol side (packets, PRELOGIN, LOGIN7, SQL batch, RPC, ATTENTION, tokens).
Imports System.IO
Imports System.Net.Sockets
Imports System.Text

''' <summary>A column of a result set, with its SQL Server type.</summary>
Public Class ColInfo
    Public Name As String
    Public Type As String = "nvarchar"   ' int bigint smallint tinyint bit decimal numeric money smallmoney float real datetime smalldatetime date nvarchar varchar nchar char ntext text uniqueidentifier varbinary binary image timestamp
    Public Length As Integer = -1       ' chars/bs; -1 = max
    Public Prec As Integer = 18
    Public Scale As Integer = 0
    Public Identity As Boolean
    Public Computed As Boolean
    Public Key As Boolean
    Public Nullable As Boolean = True
End Class

''' <summary>A parameter as the client sent it.</summary>
Public Class RpcParam
    Public Name As String
    Public Value As Object
    Public IsOutput As Boolean
    Public IsDefault As Boolean
    Public Col As New ColInfo
End Class

''' <summary>Builds a reply of TDS tokens.</summary>
Public Class TdsWriter
    Public ReadOnly Ms As New MemoryStream
    Private ReadOnly W As New BinaryWriter(Ms)
    ''' <summary>
    ''' Every character column and the login reply carry this one fixed collation, and ANSI text is
    ''' coded with the one fixed code page from GetAnsi, where SQL Server sends each column's own
    ''' collation.
    ''' </summary>
    Public Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}
    Public Shared ReadOnly Ansi As Encoding = GetAnsi()
    Public InProc As Boolean
    Public RowsSent As Long

    Private Shared Function GetAnsi() As Encoding
        Try
            Return Encoding.GetEncoding(1252)
        Catch
            Return Encoding.GetEncoding(28591)
        End Try
    End Function

    Sub B(v As Byte)
        W.Write(v)
    End Sub
    Sub U16(v As Integer)
        W.Write(CUShort(v And &HFFFF))
    End Sub
    Sub I32(v As Integer)
        W.Write(v)
    End Sub
    Sub I64(v As Long)
        W.Write(v)
    End Sub
    Sub Bytes(v As Byte())
        W.Write(v)
    End Sub
    Sub BVarChar(s As String)
        s = If(s, "")
        If s.Length > 255 Then s = s.Substring(0, 255)
        B(CByte(s.Length)) : Bytes(Encoding.Unicode.GetBytes(s))
    End Sub
    Sub UsVarChar(s As String)
        s = If(s, "")
        U16(s.Length) : Bytes(Encoding.Unicode.GetBytes(s))
    End Sub

    Sub EnvChange(type As Byte, newV As String, oldV As String)
        Dim n = Encoding.Unicode.GetBytes(newV), o = Encoding.Unicode.GetBytes(oldV)
        B(&HE3) : U16(3 + n.Length + o.Length) : B(type)
        B(CByte(newV.Length)) : Bytes(n) : B(CByte(oldV.Length)) : Bytes(o)
    End Sub
    Sub EnvCollation()
        B(&HE3) : U16(8) : B(7) : B(5) : Bytes(Collation) : B(0)
    End Sub
    Sub LoginAck(tdsVersion As UInteger)
        Dim prog = "Microsoft SQL Server"
        B(&HAD) : U16(1 + 4 + 1 + prog.Length * 2 + 4)
        B(1)
        B(CByte(tdsVersion >> 24)) : B(CByte((tdsVersion >> 16) And 255)) : B(CByte((tdsVersion >> 8) And 255)) : B(CByte(tdsVersion And 255))
        BVarChar(prog)
        B(11) : B(0) : B(CByte(2100 >> 8)) : B(CByte(2100 And 255))
    End Sub
    Sub Message(isError As Boolean, number As Integer, cls As Byte, text As String, Optional proc As String = "")
        If text.Length > 4000 Then text = text.Substring(0, 4000)
        Dim server = "SQLSTANDIN"
        Dim len = 4 + 1 + 1 + 2 + text.Length * 2 + 1 + server.Length * 2 + 1 + proc.Length * 2 + 4
        B(If(isError, CByte(&HAA), CByte(&HAB))) : U16(len)
        I32(number) : B(1) : B(cls) : UsVarChar(text) : BVarChar(server) : BVarChar(proc) : I32(1)
    End Sub
    Sub Done(status As Integer, curCmd As Integer, count As Long, Optional token As Byte = 0)
        If token = 0 Then token = If(InProc, CByte(&HFF), CByte(&HFD))
        B(token) : U16(status) : U16(curCmd) : I64(count)
    End Sub
    Sub ReturnStatus(v As Integer)
        B(&H79) : I32(v)
    End Sub

    ' ---- column metadata and values ----
    Sub TypeInfo(c As ColInfo)
        Select Case c.Type
            Case "int" : B(&H26) : B(4)
            Case "bigint" : B(&H26) : B(8)
            Case "smallint" : B(&H26) : B(2)
            Case "tinyint" : B(&H26) : B(1)
            Case "bit" : B(&H68) : B(1)
            ' Decimal and numeric always declare the 17-byte length, and Value always writes 17
            ' bytes, where SQL Server sends 5, 9, 13 or 17 bytes by precision.
            Case "decimal", "numeric" : B(If(c.Type = "decimal", CByte(&H6A), CByte(&H6C))) : B(17) : B(CByte(c.Prec)) : B(CByte(c.Scale))
            Case "money" : B(&H6E) : B(8)
            Case "smallmoney" : B(&H6E) : B(4)
            Case "float" : B(&H6D) : B(8)
            Case "real" : B(&H6D) : B(4)
            Case "datetime" : B(&H6F) : B(8)
            Case "smalldatetime" : B(&H6F) : B(4)
            Case "date" : B(&H28)
            Case "uniqueidentifier" : B(&H24) : B(16)
            Case "varchar", "char", "text"
                Dim t = If(c.Type = "char", &HAF, &HA7)
                B(CByte(t)) : U16(If(c.Length < 0 OrElse c.Type = "text" OrElse c.Length > 8000, &HFFFF, c.Length)) : Bytes(Collation)
            Case "varbinary", "binary", "image", "timestamp"
                Dim t = If(c.Type = "binary" OrElse c.Type = "timestamp", &HAD, &HA5)
                B(CByte(t)) : U16(If(c.Type = "timestamp", 8, If(c.Length < 0 OrElse c.Type = "image" OrElse c.Length > 8000, &HFFFF, c.Length)))
            ' Any type name not listed above, such as datetime2, time or xml, goes out as an
            ' nvarchar here, where SQL Server sends it with its own type.
            Case Else ' nvarchar nchar ntext
                Dim t = If(c.Type = "nchar", &HEF, &HE7)
                B(CByte(t)) : U16(If(c.Length < 0 OrElse c.Type = "ntext" OrElse c.Length > 4000, &HFFFF, c.Length * 2)) : Bytes(Collation)
        End Select
    End Sub
    Public Shared Function IsPlp(c As ColInfo) As Boolean
        Select Case c.Type
            Case "varchar", "text" : Return c.Length < 0 OrElse c.Type = "text" OrElse c.Length > 8000
            Case "varbinary", "image" : Return c.Length < 0 OrElse c.Type = "image" OrElse c.Length > 8000
            Case "nvarchar", "ntext" : Return c.Length < 0 OrElse c.Type = "ntext" OrElse c.Length > 4000
        End Select
        Return False
    End Function
    Sub ColMetadata(cols As List(Of ColInfo))
        B(&H81) : U16(cols.Count)
        For Each c In cols
            I32(If(c.Type = "timestamp", 80, 0))
            Dim f = 0
            If c.Nullable Then f = f Or 1
            If c.Identity Then f = f Or &H10
            If c.Computed OrElse c.Type = "timestamp" Then f = f Or &H20 Else f = f Or 8
            If c.Key Then f = f Or &H4000
            U16(f)
            TypeInfo(c)
            BVarChar(c.Name)
        Next
    End Sub
    Sub Row(cols As List(Of ColInfo), vals As Object())
        B(&HD1)
        For i = 0 To cols.Count - 1
            Value(cols(i), vals(i))
        Next
        RowsSent += 1
    End Sub

    Sub Value(c As ColInfo, v As Object)
        Dim isNull = v Is Nothing OrElse TypeOf v Is DBNull
        Select Case c.Type
            Case "int", "bigint", "smallint", "tinyint"
                If isNull Then B(0) : Return
                Dim n = Conv.ToLong(v)
                Select Case c.Type
                    Case "int" : B(4) : I32(CInt(n))
                    Case "bigint" : B(8) : I64(n)
                    Case "smallint" : B(2) : W.Write(CShort(n))
                    Case Else : B(1) : B(CByte(n And 255))
                End Select
            Case "bit"
                If isNull Then B(0) : Return
                B(1) : B(If(Conv.ToBool(v), CByte(1), CByte(0)))
            Case "decimal", "numeric"
                If isNull Then B(0) : Return
                Dim d = Math.Round(Conv.ToDec(v), c.Scale, MidpointRounding.AwayFromZero)
                Dim sc = New Numerics.BigInteger(Math.Abs(d) * CDec(Math.Pow(10, c.Scale)))
                Dim arr = sc.ToByteArray()
                Dim buf(15) As Byte
                Array.Copy(arr, buf, Math.Min(16, arr.Length))
                B(17) : B(If(d < 0, CByte(0), CByte(1))) : Bytes(buf)
            Case "money", "smallmoney"
                If isNull Then B(0) : Return
                Dim m = CLng(Math.Round(Conv.ToDec(v) * 10000D))
                If c.Type = "smallmoney" Then
                    B(4) : I32(CInt(m))
                Else
                    B(8) : I32(CInt(m >> 32)) : I32(CInt(m And &HFFFFFFFFL))
                End If
            Case "float", "real"
                If isNull Then B(0) : Return
                If c.Type = "real" Then B(4) : W.Write(CSng(Conv.ToDbl(v))) Else B(8) : W.Write(Conv.ToDbl(v))
            Case "datetime", "smalldatetime", "date"
                Dim dt As DateTime
                If isNull OrElse Not Conv.TryDate(v, dt) Then B(0) : Return
                If c.Type = "date" Then
                    Dim days = CInt((dt.Date - DateTime.MinValue).TotalDays)
                    B(3) : B(CByte(days And 255)) : B(CByte((days >> 8) And 255)) : B(CByte((days >> 16) And 255))
                ElseIf c.Type = "smalldatetime" Then
                    Dim days = CInt((dt.Date - New DateTime(1900, 1, 1)).TotalDays)
                    B(4) : U16(days) : U16(CInt(Math.Round(dt.TimeOfDay.TotalMinutes)))
                Else
                    Dim days = CInt((dt.Date - New DateTime(1900, 1, 1)).TotalDays)
                    B(8) : I32(days) : I32(CInt(Math.Round(dt.TimeOfDay.TotalMilliseconds * 0.3)))
                End If
            Case "uniqueidentifier"
                Dim g As Guid
                If isNull OrElse Not Guid.TryParse(v.ToString, g) Then B(0) : Return
                B(16) : Bytes(g.ToByteArray())
            Case "varbinary", "binary", "image", "timestamp"
                Dim bs As Byte() = Nothing
                If Not isNull Then bs = If(TypeOf v Is Byte(), DirectCast(v, Byte()), If(c.Type = "timestamp", BitConverter.GetBytes(Conv.ToLong(v)).Reverse().ToArray(), Encoding.UTF8.GetBytes(v.ToString)))
                If c.Type = "timestamp" AndAlso bs IsNot Nothing AndAlso bs.Length <> 8 Then ReDim Preserve bs(7)
                VarBytes(c, bs)
            Case Else
                If isNull Then VarBytes(c, Nothing) : Return
                Dim s = Conv.ToStr(v)
                If (c.Type = "char" OrElse c.Type = "nchar") AndAlso c.Length > 0 AndAlso s.Length < c.Length Then s = s.PadRight(c.Length)
                Dim isAnsi = c.Type = "varchar" OrElse c.Type = "char" OrElse c.Type = "text"
                VarBytes(c, If(isAnsi, Ansi.GetBytes(s), Encoding.Unicode.GetBytes(s)))
        End Select
    End Sub
    Private Sub VarBytes(c As ColInfo, bs As Byte())
        If IsPlp(c) Then
            If bs Is Nothing Then I64(-1) : Return
            I64(bs.Length)
            If bs.Length > 0 Then I32(bs.Length) : Bytes(bs)
            I32(0)
        Else
            If bs Is Nothing Then U16(&HFFFF) : Return
            U16(bs.Length) : Bytes(bs)
        End If
    End Sub

    Sub ReturnValue(ordinal As Integer, p As RpcParam)
        B(&HAC) : U16(ordinal) : BVarChar(p.Name) : B(1) : I32(0) : U16(1 Or 8)
        TypeInfo(p.Col) : Value(p.Col, p.Value)
    End Sub
End Class

''' <summary>One client connection.</summary>
Public Class TdsConnection
    Private ReadOnly Client As TcpClient
    Private ReadOnly St As NetworkStream
    Private PacketSize As Integer = 4096
    Private Sess As Session
    Private TdsVersion As UInteger = &H74000004UI

    Sub New(c As TcpClient)
        Client = c
        St = c.GetStream()
    End Sub

    Private Function ReadFull(buf As Byte(), off As Integer, n As Integer) As Boolean
        While n > 0
            Dim r = St.Read(buf, off, n)
            If r <= 0 Then Return False
            off += r : n -= r
        End While
        Return True
    End Function

    Private Function ReadMessage(ByRef type As Byte, ByRef status As Byte) As Byte()
        Dim ms As New MemoryStream
        Dim hdr(7) As Byte
        Do
            If Not ReadFull(hdr, 0, 8) Then Return Nothing
            type = hdr(0)
            status = status Or hdr(1)
            Dim len = (CInt(hdr(2)) << 8) Or hdr(3)
            Dim body(len - 9) As Byte
            If len > 8 AndAlso Not ReadFull(body, 0, len - 8) Then Return Nothing
            ms.Write(body, 0, Math.Max(0, len - 8))
            If (hdr(1) And 1) = 1 Then Exit Do
        Loop
        Return ms.ToArray()
    End Function

    Private Sub Send(type As Byte, data As Byte())
        Dim max = PacketSize - 8, off = 0, id As Byte = 1
        Do
            Dim n = Math.Min(max, data.Length - off)
            Dim last = off + n >= data.Length
            ' The SPID bytes of each packet header are always zero, where SQL Server fills in the
            ' session id.
            Dim hdr As Byte() = {type, If(last, CByte(1), CByte(0)), CByte((n + 8) >> 8), CByte((n + 8) And 255), 0, 0, id, 0}
            St.Write(hdr, 0, 8)
            St.Write(data, off, n)
            off += n : id = CByte((id + 1) And 255)
        Loop While off < data.Length
    End Sub

    Sub Run()
        Try
            Do
                Dim type As Byte, status As Byte
                Dim msg = ReadMessage(type, status)
                If msg Is Nothing Then Exit Do
                If Sess IsNot Nothing AndAlso (status And &H18) <> 0 Then Sess.Reset()
                Select Case type
                    Case &H12 : Send(4, PreloginReply())
                    Case &H10 : Send(4, Login(msg))
                    Case &H1 : Send(4, Watched(Function() Batch(msg)))
                    Case &H3 : Send(4, Watched(Function() Rpc(msg)))
                    Case &H6
                        Dim w As New TdsWriter : w.Done(&H20, 0, 0, &HFD) : Send(4, w.Ms.ToArray())
                    Case &HE
                        ' A transaction-manager request gets a bare DONE. No transaction is begun,
                        ' committed or rolled back, and no transaction ENVCHANGE is sent, where
                        ' SQL Server carries the request out.
                        Dim w As New TdsWriter : w.Done(0, 0, 0, &HFD) : Send(4, w.Ms.ToArray())
                    Case Else
                        Exit Do
                End Select
            Loop
        Catch ex As IOException
        Catch ex As Exception
            Console.Error.WriteLine("connection: " & ex.ToString)
        Finally
            If Sess IsNot Nothing Then Sess.CloseSession()
            Client.Close()
        End Try
    End Sub

    ''' <summary>Runs a request while watching the socket: an ATTENTION or a closed connection interrupts it.</summary>
    Private Function Watched(work As Func(Of Byte())) As Byte()
        Dim busy = True
        Dim watcher As New Threading.Thread(
            Sub()
                While Threading.Volatile.Read(busy)
                    Threading.Thread.Sleep(100)
                    Try
                        If Client.Client.Poll(0, SelectMode.SelectRead) Then
                            Dim b(0) As Byte
                            If Client.Client.Receive(b, SocketFlags.Peek) = 0 OrElse b(0) = 6 Then Sess.Interrupt() : Exit While
                        End If
                    Catch
                        Sess.Interrupt() : Exit While
                    End Try
                End While
            End Sub) With {.IsBackground = True}
        watcher.Start()
        Try
            Return work()
        Finally
            Threading.Volatile.Write(busy, False)
        End Try
    End Function

    Private Function PreloginReply() As Byte()
        ' VERSION, ENCRYPTION (not supported), INSTOPT, THREADID, MARS, terminator
        Dim opts As New List(Of Tuple(Of Byte, Byte()))
        opts.Add(Tuple.Create(CByte(0), New Byte() {11, 0, 8, 52, 0, 0}))
        ' Encryption is answered as not supported, so the session stays unencrypted, where SQL
        ' Server can offer TLS.
        opts.Add(Tuple.Create(CByte(1), New Byte() {2}))
        opts.Add(Tuple.Create(CByte(2), New Byte() {0}))
        opts.Add(Tuple.Create(CByte(3), New Byte() {0, 0, 0, 0}))
        opts.Add(Tuple.Create(CByte(4), New Byte() {0}))
        Dim ms As New MemoryStream
        Dim off = opts.Count * 5 + 1
        For Each o In opts
            ms.WriteByte(o.Item1) : ms.WriteByte(CByte(off >> 8)) : ms.WriteByte(CByte(off And 255))
            ms.WriteByte(0) : ms.WriteByte(CByte(o.Item2.Length))
            off += o.Item2.Length
        Next
        ms.WriteByte(&HFF)
        For Each o In opts
            ms.Write(o.Item2, 0, o.Item2.Length)
        Next
        Return ms.ToArray()
    End Function

    Private Shared Function LoginStr(m As Byte(), at As Integer) As String
        Dim ib = BitConverter.ToUInt16(m, at), cch = BitConverter.ToUInt16(m, at + 2)
        Return Encoding.Unicode.GetString(m, ib, cch * 2)
    End Function

    Private Function Login(m As Byte()) As Byte()
        Dim w As New TdsWriter
        ' the client's version (little-endian here); LOGINACK carries it big-endian
        Dim cver = BitConverter.ToUInt32(m, 4)
        If cver >= &H74000004UI Then TdsVersion = &H74000004UI Else If cver >= &H730B0003UI Then TdsVersion = &H730B0003UI Else TdsVersion = &H72090002UI
        Dim requested = BitConverter.ToInt32(m, 8)
        If requested >= 512 AndAlso requested <= 32767 Then PacketSize = requested
        Dim user = LoginStr(m, 40)
        Dim pwBytes = m.Skip(BitConverter.ToUInt16(m, 44)).Take(BitConverter.ToUInt16(m, 46) * 2).ToArray()
        For i = 0 To pwBytes.Length - 1
            Dim x = pwBytes(i) Xor &HA5
            pwBytes(i) = CByte(((x << 4) And &HF0) Or ((x >> 4) And &HF))
        Next
        Dim pwd = Encoding.Unicode.GetString(pwBytes)
        Dim db = LoginStr(m, 68)
        If db = "" Then db = "master"
        Try
            Sess = New Session(user, pwd, db)
        Catch ex As SqlError
            w.Message(True, ex.Number, 14, ex.Message)
            w.Done(2, 0, 0)
            Return w.Ms.ToArray()
        End Try
        w.EnvChange(1, Sess.Database, "master")
        w.EnvCollation()
        w.EnvChange(2, "us_english", "")
        ' Only the database-context message is sent, where SQL Server also sends one for the
        ' language setting.
        w.Message(False, 5701, 0, "Changed database context to '" & Sess.Database & "'.")
        w.LoginAck(TdsVersion)
        w.EnvChange(4, PacketSize.ToString, PacketSize.ToString)
        w.Done(0, 0, 0)
        Return w.Ms.ToArray()
    End Function

    Private Shared Function SkipHeaders(m As Byte()) As Integer
        If m.Length >= 4 Then
            Dim total = BitConverter.ToInt32(m, 0)
            If total >= 4 AndAlso total <= m.Length AndAlso total < 1000 Then Return total
        End If
        Return 0
    End Function

    Private Function Batch(m As Byte()) As Byte()
        Dim off = SkipHeaders(m)
        Dim sql = Encoding.Unicode.GetString(m, off, m.Length - off)
        Dim w As New TdsWriter
        Sess.RunBatch(sql, Nothing, w)
        Return w.Ms.ToArray()
    End Function

    Private Function Rpc(m As Byte()) As Byte()
        Dim w As New TdsWriter
        Dim r As New RpcReader(m, SkipHeaders(m))
        Dim nameLen = r.U16()
        Dim name As String
        If nameLen = &HFFFF Then
            Dim id = r.U16()
            ' Of the procedure ids, only 10 gets its name; every other id becomes "#" and the
            ' number, where SQL Server also maps the ids of its other built-in procedures such as
            ' sp_prepare and sp_execute.
            name = If(id = 10, "sp_executesql", "#" & id)
        Else
            name = r.Str(nameLen)
        End If
        ' The option flags are read and ignored, where SQL Server honours them, for instance by
        ' leaving out column metadata on request.
        r.U16() ' option flags
        Dim ps As New List(Of RpcParam)
        While r.Pos < m.Length
            Dim p = r.Param()
            If p Is Nothing Then Exit While
            ps.Add(p)
        End While
        Sess.RunRpc(name, ps, w)
        Return w.Ms.ToArray()
    End Function
End Class

''' <summary>Reads the parameters of an RPC request.</summary>
Public Class RpcReader
    Private ReadOnly M As Byte()
    Public Pos As Integer
    Sub New(m As Byte(), pos As Integer)
        Me.M = m : Me.Pos = pos
    End Sub
    Function U8() As Integer
        Pos += 1 : Return M(Pos - 1)
    End Function
    Function U16() As Integer
        Pos += 2 : Return BitConverter.ToUInt16(M, Pos - 2)
    End Function
    Function I32() As Integer
        Pos += 4 : Return BitConverter.ToInt32(M, Pos - 4)
    End Function
    Function Str(chars As Integer) As String
        Pos += chars * 2 : Return Encoding.Unicode.GetString(M, Pos - chars * 2, chars * 2)
    End Function
    Function Raw(n As Integer) As Byte()
        Dim b(n - 1) As Byte
        Array.Copy(M, Pos, b, 0, n) : Pos += n : Return b
    End Function
    Private Function Plp() As Byte()
        Dim total = BitConverter.ToInt64(M, Pos) : Pos += 8
        If total = -1 Then Return Nothing
        Dim ms As New MemoryStream
        Do
            Dim n = I32()
            If n = 0 Then Exit Do
            ms.Write(M, Pos, n) : Pos += n
        Loop
        Return ms.ToArray()
    End Function

    Function Param() As RpcParam
        If Pos >= M.Length Then Return Nothing
        Dim p As New RpcParam
        Dim nl = U8()
        ' A batch separator stops reading, so any further RPC in the same request is dropped,
        ' where SQL Server runs each RPC in turn.
        If nl = &HFF OrElse nl = &H80 Then Return Nothing
        p.Name = Str(nl)
        Dim st = U8()
        p.IsOutput = (st And 1) = 1
        p.IsDefault = (st And 2) = 2
        Dim t = U8()
        Dim c = p.Col
        Select Case t
            Case &H26
                Dim l = U8() : c.Type = If(l = 8, "bigint", If(l = 2, "smallint", If(l = 1, "tinyint", "int")))
                Dim n = U8()
                p.Value = If(n = 0, Nothing, CObj(If(n = 1, CLng(M(Pos)), If(n = 2, CLng(BitConverter.ToInt16(M, Pos)), If(n = 4, CLng(BitConverter.ToInt32(M, Pos)), BitConverter.ToInt64(M, Pos))))))
                Pos += n
            Case &H68
                U8() : c.Type = "bit"
                Dim n = U8() : If n > 0 Then p.Value = M(Pos) <> 0
                Pos += n
            Case &H6A, &H6C
                U8() : c.Prec = U8() : c.Scale = U8() : c.Type = "decimal"
                Dim n = U8()
                If n > 0 Then
                    Dim sign = M(Pos)
                    Dim mag(n - 1) As Byte
                    Array.Copy(M, Pos + 1, mag, 0, n - 1)
                    Dim bi As New Numerics.BigInteger(mag)
                    Dim d = CDec(bi.ToString) / CDec(Math.Pow(10, c.Scale))
                    p.Value = If(sign = 0, -d, d)
                End If
                Pos += n
            Case &H6D
                Dim l = U8() : c.Type = "float"
                Dim n = U8()
                If n = 4 Then p.Value = CDbl(BitConverter.ToSingle(M, Pos)) Else If n = 8 Then p.Value = BitConverter.ToDouble(M, Pos)
                Pos += n
            Case &H6E
                U8() : c.Type = "money"
                Dim n = U8()
                If n = 4 Then p.Value = CDec(BitConverter.ToInt32(M, Pos)) / 10000D
                If n = 8 Then p.Value = CDec((CLng(BitConverter.ToInt32(M, Pos)) << 32) Or CLng(BitConverter.ToUInt32(M, Pos + 4))) / 10000D
                Pos += n
            Case &H6F
                Dim l = U8() : c.Type = If(l = 4, "smalldatetime", "datetime")
                Dim n = U8()
                If n = 4 Then p.Value = New DateTime(1900, 1, 1).AddDays(BitConverter.ToUInt16(M, Pos)).AddMinutes(BitConverter.ToUInt16(M, Pos + 2))
                If n = 8 Then p.Value = New DateTime(1900, 1, 1).AddDays(BitConverter.ToInt32(M, Pos)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(M, Pos + 4) / 0.3))
                Pos += n
            Case &H28, &H29, &H2A, &H2B
                Dim scale = If(t = &H28, 0, U8())
                ' Time, datetime2 and datetimeoffset all become datetime here, and the offset
                ' bytes of a datetimeoffset are skipped, so its value stays in UTC, where SQL
                ' Server keeps each type and the offset.
                c.Type = If(t = &H28, "date", "datetime")
                Dim n = U8()
                If n > 0 Then
                    Dim tlen = If(t = &H28, 0, If(scale <= 2, 3, If(scale <= 4, 4, 5)))
                    Dim ticks As Long = 0
                    For i = tlen - 1 To 0 Step -1
                        ticks = (ticks << 8) Or M(Pos + i)
                    Next
                    ticks *= CLng(Math.Pow(10, 7 - scale))
                    If t = &H29 Then
                        p.Value = New DateTime(ticks)
                    Else
                        Dim d = M(Pos + tlen) Or (CInt(M(Pos + tlen + 1)) << 8) Or (CInt(M(Pos + tlen + 2)) << 16)
                        p.Value = DateTime.MinValue.AddDays(d).AddTicks(ticks)
                    End If
                End If
                Pos += n
            Case &H24
                U8() : c.Type = "uniqueidentifier"
                Dim n = U8()
                If n = 16 Then p.Value = New Guid(Raw(16)).ToString Else Pos += n
            Case &HA7, &HAF, &HE7, &HEF, &HA5, &HAD
                Dim maxLen = U16()
                Dim isChar = t <> &HA5 AndAlso t <> &HAD
                If isChar Then Pos += 5
                Dim uni = t = &HE7 OrElse t = &HEF
                c.Type = Select1(t)
                c.Length = If(maxLen = &HFFFF, -1, If(uni, maxLen \ 2, maxLen))
                Dim bs As Byte()
                If maxLen = &HFFFF Then
                    bs = Plp()
                Else
                    Dim n = U16()
                    bs = If(n = &HFFFF, Nothing, Raw(n))
                End If
                If bs IsNot Nothing Then p.Value = If(isChar, CObj(If(uni, Encoding.Unicode.GetString(bs), TdsWriter.Ansi.GetString(bs))), CObj(bs))
            Case &H22, &H23, &H63
                I32()
                If t <> &H22 Then Pos += 5
                c.Type = If(t = &H22, "image", If(t = &H23, "text", "ntext"))
                Dim n = I32()
                If n >= 0 Then
                    Dim bs = Raw(n)
                    p.Value = If(t = &H22, CObj(bs), CObj(If(t = &H63, Encoding.Unicode.GetString(bs), TdsWriter.Ansi.GetString(bs))))
                End If
            Case Else
                ' Parameters of other types, such as xml, sql_variant or table-valued ones, are
                ' rejected here, where SQL Server accepts them.
                Throw New SqlError(8009, "Unsupported parameter type 0x" & t.ToString("X2") & " for " & p.Name)
        End Select
        Return p
    End Function
    Private Shared Function Select1(t As Integer) As String
        Select Case t
            Case &HA7 : Return "varchar"
            Case &HAF : Return "char"
            Case &HE7 : Return "nvarchar"
            Case &HEF : Return "nchar"
            Case &HA5 : Return "varbinary"
            Case Else : Return "binary"
        End Select
    End Function
End Class

''' <summary>An error to be sent as an ERROR token.</summary>
Public Class SqlError
    Inherits Exception
    Public Number As Integer
    Sub New(number As Integer, msg As String)
        MyBase.New(msg)
        Me.Number = number
    End Sub
End Class
