' Part of the SQL Server stand-in: one client connection speaking TDS 7.4 (packets, login, requests, tokens).
Imports System.IO
Imports System.Net.Sockets
Imports System.Text

Partial Friend Class Session
    Public Shared ReadOnly All As New List(Of Session)
    Shared NextSpid As Integer = 51
    Shared ReadOnly Collation() As Byte = {&H9, &H4, &HD0, &H0, &H34}
    ReadOnly Cl As TcpClient, Ns As NetworkStream, Pwd As String
    ReadOnly Buf As New MemoryStream
    ReadOnly W As BinaryWriter
    Public Spid As Integer, Db As String = "master", LoginDb As String = "master", Host As String = "", App As String = ""
    Public LoginTime As Date = Now
    Public Params As Dictionary(Of String, Object)
    Dim PacketSize As Integer = 4096, InProc, FmtOnly, XactAbort As Boolean, TxId As Long

    Sub New(c As TcpClient, pw As String)
        Cl = c : Cl.NoDelay = True : Ns = c.GetStream() : Pwd = pw
        W = New BinaryWriter(Buf)
        SyncLock All
            Spid = NextSpid : NextSpid += 1 : All.Add(Me)
        End SyncLock
    End Sub

    Sub Run()
        Try
            Do
                Dim type, status As Byte
                Dim d = ReadMsg(type, status)
                If d Is Nothing Then Exit Do
                SyncLock Store.Lock
                    Try
                        ' A reset here only rolls back this session's transaction, returns to the
                        ' login database and clears two flags. SQL Server's connection reset also
                        ' drops temporary tables and restores the other session settings.
                        If (status And &H18) <> 0 Then ResetConn()
                        Select Case type
                            Case 18 : PreLogin()
                            Case 16 : If Not Login(d) Then Send() : Exit Do
                            Case 1 : Batch(Encoding.Unicode.GetString(d, Skip(d), d.Length - Skip(d)), Nothing, False)
                            Case 3 : Rpc(d)
                            Case 14 : Tm(d)
                            ' Answers an attention at once without stopping anything. Unlike SQL
                            ' Server, a running request cannot be cancelled, because each message
                            ' is handled to completion under the lock before the next one is read.
                            Case 6 : InProc = False : Done(&H20, 0, 0)
                        End Select
                    Catch ex As Exception When type <> 16 AndAlso type <> 18
                        Dim e = ToSqlErr(ex)
                        InProc = False : Msg(e.Num, e.Message, e.Cls) : Done(2, 0, 0)
                    End Try
                End SyncLock
                Send()
            Loop
        Catch ex As IOException
        Catch ex As Exception
            Console.Error.WriteLine(ex)
        Finally
            SyncLock Store.Lock
                Store.EndTx(Me, False)
            End SyncLock
            SyncLock All
                All.Remove(Me)
            End SyncLock
            Cl.Close()
        End Try
    End Sub

    Sub ResetConn()
        Store.EndTx(Me, False)
        If Db <> LoginDb Then EnvStr(1, LoginDb, Db) : Db = LoginDb
        FmtOnly = False : XactAbort = False
    End Sub

    ' ---- packets ----
    Function ReadN(b() As Byte, n As Integer) As Boolean
        Dim o = 0
        While o < n
            Dim k = Ns.Read(b, o, n - o)
            If k <= 0 Then Return False
            o += k
        End While
        Return True
    End Function

    Function ReadMsg(ByRef type As Byte, ByRef status As Byte) As Byte()
        Dim ms As New MemoryStream, h(7) As Byte
        status = 0
        Do
            If Not ReadN(h, 8) Then Return Nothing
            type = h(0) : status = status Or h(1)
            Dim n = h(2) * 256 + h(3) - 8
            Dim b(Math.Max(n, 0) - 1) As Byte
            If n > 0 AndAlso Not ReadN(b, n) Then Return Nothing
            ms.Write(b, 0, b.Length)
        Loop Until (h(1) And 1) = 1
        Return ms.ToArray()
    End Function

    Sub Send()
        Dim data = Buf.ToArray()
        Buf.SetLength(0)
        Dim off = 0, id = 1, max = PacketSize - 8, o As New MemoryStream
        While off < data.Length
            Dim n = Math.Min(max, data.Length - off)
            o.Write(New Byte() {4, CByte(If(off + n >= data.Length, 1, 0)), CByte((n + 8) >> 8), CByte((n + 8) And 255), CByte(Spid >> 8), CByte(Spid And 255), CByte(id And 255), 0}, 0, 8)
            o.Write(data, off, n)
            off += n : id += 1
        End While
        Ns.Write(o.GetBuffer(), 0, CInt(o.Length))
    End Sub

    Shared Function Skip(d() As Byte) As Integer
        Return If(d.Length >= 4, BitConverter.ToInt32(d, 0), 0)
    End Function

    ' ---- tokens ----
    Sub Bs(ParamArray b() As Byte)
        W.Write(b)
    End Sub
    Sub BStr(s As String)
        If s.Length > 255 Then s = s.Substring(0, 255)
        W.Write(CByte(s.Length)) : W.Write(Encoding.Unicode.GetBytes(s))
    End Sub
    Sub LenTok(t As Byte, body As Action)
        W.Write(t)
        Dim p = Buf.Position
        W.Write(0US) : body()
        Dim e = Buf.Position
        Buf.Position = p : W.Write(CUShort(e - p - 2)) : Buf.Position = e
    End Sub
    Sub EnvStr(t As Byte, nv As String, ov As String)
        LenTok(&HE3, Sub()
                         W.Write(t) : BStr(nv) : BStr(ov)
                     End Sub)
    End Sub
    Sub EnvBin(t As Byte, nv() As Byte, ov() As Byte)
        LenTok(&HE3, Sub()
                         W.Write(t) : W.Write(CByte(nv.Length)) : W.Write(nv) : W.Write(CByte(ov.Length)) : W.Write(ov)
                     End Sub)
    End Sub
    Sub Done(status As Integer, cmd As Integer, count As Long)
        W.Write(If(InProc, CByte(&HFF), CByte(&HFD))) : W.Write(CUShort(status)) : W.Write(CUShort(cmd)) : W.Write(count)
    End Sub
    Sub Msg(num As Integer, text As String, cls As Integer)
        LenTok(If(cls = 0, CByte(&HAB), CByte(&HAA)), Sub()
                                                          W.Write(num) : W.Write(CByte(1)) : W.Write(CByte(cls))
                                                          W.Write(CUShort(text.Length)) : W.Write(Encoding.Unicode.GetBytes(text))
                                                          BStr("LOCALHOST") : BStr("") : W.Write(1)
                                                      End Sub)
    End Sub

    Sub PreLogin()
        Bs(0, 0, 21, 0, 6, 1, 0, 27, 0, 1, 2, 0, 28, 0, 1, 4, 0, 29, 0, 1, &HFF, 16, 0, 3, &HE8, 0, 0, 2, 0, 0)
    End Sub

    Function Login(d() As Byte) As Boolean
        Dim s = Function(o As Integer) Encoding.Unicode.GetString(d, BitConverter.ToUInt16(d, o), BitConverter.ToUInt16(d, o + 2) * 2)
        Host = s(36) : App = s(48)
        Dim user = s(40), dbName = s(68)
        Dim pw = d.Skip(BitConverter.ToUInt16(d, 44)).Take(BitConverter.ToUInt16(d, 46) * 2).Select(Function(b) CByte((((b Xor &HA5) << 4) And &HF0) Or ((b Xor &HA5) >> 4))).ToArray()
        Dim ps = BitConverter.ToInt32(d, 8)
        If ps >= 512 Then PacketSize = Math.Min(ps, 32767)
        Dim f = Store.Find(If(dbName = "", "master", dbName))
        If f Is Nothing Then Msg(4060, "Cannot open database """ & dbName & """ requested by the login. The login failed.", 11)
        ' With no sa password given at start-up, any user and password are accepted. With one,
        ' only sa with that password gets in, whereas SQL Server checks each login it holds.
        If Pwd IsNot Nothing AndAlso (user.ToLowerInvariant() <> "sa" OrElse Encoding.Unicode.GetString(pw) <> Pwd) Then f = Nothing
        If f Is Nothing Then Msg(18456, "Login failed for user '" & user & "'.", 14) : Done(2, 0, 0) : Return False
        Db = f : LoginDb = f
        EnvStr(1, Db, "master")
        EnvBin(7, Collation, {})
        LenTok(&HAD, Sub()
                         Bs(1, &H74, 0, 0, 4) : BStr("Microsoft SQL Server") : Bs(16, 0, 3, &HE8)
                     End Sub)
        EnvStr(4, PacketSize.ToString(), "4096")
        Done(0, 0, 0)
        Return True
    End Function

    ' ---- requests ----
    Sub Rpc(d() As Byte)
        Dim p = Skip(d), n = BitConverter.ToUInt16(d, p), proc As String
        p += 2
        If n = &HFFFF Then
            proc = If(BitConverter.ToUInt16(d, p) = 10, "sp_executesql", "#" & BitConverter.ToUInt16(d, p)) : p += 2
        Else
            proc = Encoding.Unicode.GetString(d, p, n * 2) : p += n * 2
        End If
        p += 2
        Dim ps As New List(Of KeyValuePair(Of String, Object))
        While p < d.Length AndAlso d(p) <> &H80 AndAlso d(p) <> &HFF
            ps.Add(ReadParam(d, p))
        End While
        ' Only sp_executesql is served, whether named or given as procedure id 10. Any other
        ' procedure gets error 2812, while SQL Server would run it.
        If proc.ToLowerInvariant() <> "sp_executesql" OrElse ps.Count = 0 Then
            InProc = False : Msg(2812, "Could not find stored procedure '" & proc & "'.", 16) : Done(2, 0, 0)
            Return
        End If
        Dim pars As New Dictionary(Of String, Object)
        ' The second argument, the parameter declaration list, is skipped. Values keep their wire
        ' types instead of being converted and checked against the declared types as SQL Server
        ' does.
        For Each kv In ps.Skip(2)
            pars(kv.Key.ToLowerInvariant()) = kv.Value
        Next
        Batch(Txt(ps(0).Value), pars, True)
    End Sub

    Function ReadParam(d() As Byte, ByRef p As Integer) As KeyValuePair(Of String, Object)
        Dim nl = d(p), name = Encoding.Unicode.GetString(d, p + 1, nl * 2)
        p += 1 + nl * 2 + 1
        Dim t = d(p), v As Object = DBNull.Value, len As Integer
        p += 1
        Select Case t
            Case &H26, &H68, &H6D, &H6E, &H6F, &H24
                p += 1 : len = d(p) : p += 1
                If len > 0 Then
                    Select Case t
                        Case &H26 : v = If(len = 1, d(p), If(len = 2, BitConverter.ToInt16(d, p), If(len = 4, BitConverter.ToInt32(d, p), BitConverter.ToInt64(d, p))))
                            v = CLng(v)
                        Case &H68 : v = CLng(d(p))
                        Case &H6D : v = If(len = 4, CDbl(BitConverter.ToSingle(d, p)), BitConverter.ToDouble(d, p))
                        Case &H6E : v = If(len = 4, BitConverter.ToInt32(d, p), (CLng(BitConverter.ToInt32(d, p)) << 32) + BitConverter.ToUInt32(d, p + 4)) / 10000.0
                        Case &H6F : v = Fmt(If(len = 4, Base.AddDays(BitConverter.ToUInt16(d, p)).AddMinutes(BitConverter.ToUInt16(d, p + 2)), Base.AddDays(BitConverter.ToInt32(d, p)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(d, p + 4) * 10 / 3.0))))
                        Case Else : v = New Guid(d.Skip(p).Take(16).ToArray()).ToString().ToUpperInvariant()
                    End Select
                End If
                p += len
            Case &H6A, &H6C
                Dim sc = d(p + 2)
                p += 3 : len = d(p) : p += 1
                If len > 0 Then
                    Dim m As Decimal = 0
                    For i = p + len - 1 To p + 1 Step -1
                        m = m * 256 + d(i)
                    Next
                    ' Decimal and numeric parameters become a Double here, so digits beyond a
                    ' Double's precision are lost, whereas SQL Server keeps them exact.
                    v = CDbl(If(d(p) = 1, m, -m) / CDec(Math.Pow(10, sc)))
                End If
                p += len
            Case &H28, &H29, &H2A, &H2B
                Dim sc = 0
                If t <> &H28 Then sc = d(p) : p += 1
                len = d(p) : p += 1
                If len > 0 Then
                    Dim tl = If(t = &H28, 0, If(sc <= 2, 3, If(sc <= 4, 4, 5))), ticks As Long = 0
                    For i = tl - 1 To 0 Step -1
                        ticks = ticks * 256 + d(p + i)
                    Next
                    ticks *= CLng(Math.Pow(10, 7 - sc))
                    Dim days = If(t = &H29, 0, d(p + tl) + d(p + tl + 1) * 256 + d(p + tl + 2) * 65536)
                    v = Fmt(If(t = &H29, Base, New Date(1, 1, 1).AddDays(days)).AddTicks(ticks))
                End If
                p += len
            Case &HE7, &HA7, &HAF, &HEF, &HA5, &HAD
                Dim max = BitConverter.ToUInt16(d, p)
                p += 2 : If t <> &HA5 AndAlso t <> &HAD Then p += 5
                Dim b As Byte() = Nothing
                If max = &HFFFF Then
                    Dim total = BitConverter.ToUInt64(d, p)
                    p += 8
                    If total <> &HFFFFFFFFFFFFFFFFUL Then
                        Dim ms As New MemoryStream
                        Do
                            Dim cl = BitConverter.ToInt32(d, p)
                            p += 4
                            If cl = 0 Then Exit Do
                            ms.Write(d, p, cl) : p += cl
                        Loop
                        b = ms.ToArray()
                    End If
                Else
                    len = BitConverter.ToUInt16(d, p) : p += 2
                    If len <> &HFFFF Then b = d.Skip(p).Take(len).ToArray() : p += len
                End If
                If b IsNot Nothing Then v = If(t = &HA5 OrElse t = &HAD, CObj(b), If(t = &HE7 OrElse t = &HEF, Encoding.Unicode.GetString(b), Encoding.GetEncoding(1252).GetString(b)))
            Case &H23, &H63, &H22
                p += 4 : If t <> &H22 Then p += 5
                len = BitConverter.ToInt32(d, p) : p += 4
                If len >= 0 Then
                    Dim b = d.Skip(p).Take(len).ToArray()
                    v = If(t = &H22, CObj(b), If(t = &H63, Encoding.Unicode.GetString(b), Encoding.GetEncoding(1252).GetString(b)))
                    p += len
                End If
            Case Else
                Throw New SqlErr(8016, "The incoming tabular data stream (TDS) remote procedure call (RPC) protocol stream is incorrect. Parameter """ & name & """: data type 0x" & t.ToString("X2") & " is unknown.")
        End Select
        Return New KeyValuePair(Of String, Object)(name, v)
    End Function

    ' Transaction manager requests from SqlTransaction.
    Sub Tm(d() As Byte)
        Dim p = Skip(d), t = BitConverter.ToUInt16(d, p)
        InProc = False
        If t = 5 Then
            BeginTx()
        ElseIf t = 7 OrElse t = 8 Then
            EndTx(t = 7)
            Dim nl = d(p + 2)
            If d.Length > p + 3 + nl * 2 AndAlso (d(p + 3 + nl * 2) And 1) = 1 Then BeginTx()
        End If
        Done(0, 0, 0)
    End Sub

    Sub BeginTx()
        Store.BeginTx(Me) : TxId += 1
        EnvBin(8, BitConverter.GetBytes(TxId), {})
    End Sub

    Sub EndTx(commit As Boolean)
        If Not Store.InTx(Me) Then Throw New SqlErr(3902, "The " & If(commit, "COMMIT", "ROLLBACK") & " TRANSACTION request has no corresponding BEGIN TRANSACTION.")
        Store.EndTx(Me, commit)
        EnvBin(If(commit, CByte(9), CByte(10)), {}, BitConverter.GetBytes(TxId))
    End Sub

    ' ---- results ----
    Shared Function DecLen(p As Integer) As Byte
        Return CByte(If(p <= 9, 5, If(p <= 19, 9, If(p <= 28, 13, 17))))
    End Function

    Sub ColMeta(cols As List(Of Col))
        W.Write(CByte(&H81)) : W.Write(CUShort(cols.Count))
        For Each c In cols
            W.Write(0UI) : W.Write(CUShort(9))
            Select Case c.K
                Case "I"c : Bs(&H26, 4)
                Case "L"c : Bs(&H26, 8)
                Case "B"c : Bs(&H68, 1)
                Case "F"c : Bs(&H6D, 8)
                Case "T"c : Bs(&H6F, 8)
                Case "D"c : Bs(&H6A, DecLen(c.P), c.P, c.Sc)
                Case "X"c : Bs(&HA5) : W.Write(CUShort(If(c.Max, &HFFFF, 8000)))
                Case Else : Bs(&HE7) : W.Write(CUShort(If(c.Max, &HFFFF, 8000))) : W.Write(Collation)
            End Select
            BStr(c.Name)
        Next
    End Sub

    Sub RowTok(cols As List(Of Col), row() As Object)
        W.Write(CByte(&HD1))
        For i = 0 To cols.Count - 1
            Dim c = cols(i), v = row(i)
            Dim dt As Date? = Nothing
            If c.K = "T"c Then dt = ToDate(v)
            If Nul(v) OrElse (c.K = "T"c AndAlso dt Is Nothing) Then
                If c.K = "S"c OrElse c.K = "X"c Then
                    If c.Max Then W.Write(&HFFFFFFFFFFFFFFFFUL) Else W.Write(&HFFFFUS)
                Else
                    W.Write(CByte(0))
                End If
                Continue For
            End If
            Select Case c.K
                Case "I"c : Bs(4) : W.Write(CInt(Math.Truncate(Num(v))))
                Case "L"c : Bs(8) : W.Write(CLng(Math.Truncate(Num(v))))
                Case "B"c : Bs(1, CByte(If(Num(v) <> 0, 1, 0)))
                Case "F"c : Bs(8) : W.Write(Num(v))
                Case "T"c
                    Dim x = dt.Value, ticks = CLng(Math.Round(x.TimeOfDay.Ticks * 3 / 100000.0)), days = (x.Date - Base).Days
                    If ticks >= 25920000 Then ticks = 0 : days += 1
                    Bs(8) : W.Write(days) : W.Write(CUInt(ticks))
                Case "D"c
                    Dim x = Math.Round(If(TypeOf v Is Long, CDec(CLng(v)), CDec(Num(v))), c.Sc, MidpointRounding.AwayFromZero)
                    Dim mag = New Numerics.BigInteger(Math.Abs(x) * CDec(Math.Pow(10, c.Sc))).ToByteArray()
                    Dim n = DecLen(c.P)
                    Dim b(n - 2) As Byte
                    Array.Copy(mag, b, Math.Min(mag.Length, b.Length))
                    W.Write(n) : W.Write(CByte(If(x < 0, 0, 1))) : W.Write(b)
                Case Else
                    Dim b = If(TypeOf v Is Byte(), CType(v, Byte()), Encoding.Unicode.GetBytes(Txt(v)))
                    If c.Max Then
                        W.Write(CULng(b.Length))
                        If b.Length > 0 Then W.Write(b.Length) : W.Write(b)
                        W.Write(0)
                    Else
                        W.Write(CUShort(b.Length)) : W.Write(b)
                    End If
            End Select
        Next
    End Sub
End Class
