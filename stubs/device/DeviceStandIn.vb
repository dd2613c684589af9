' Stands in for the generator controller on the program's serial link (frames AA len code payload cs, as
' frmMain's MemoryFramesAndSettings, MessageService, ReceiveTimerAndParser and MessageHandling pieces build and
' check them) and, with --modem, for the GSM/land-line modem in front of it.
' Listens on loopback TCP (socat bridges the pty /dev/ttyUSB9 to it), one client at a time; a second port takes
' plain text control commands for tests (see Cmd).
' DeviceStandIn.exe [--port 7009] [--ctl 7010] [--model 547] [--image file] [--lang file] [--modem] [--sms file]
'                   [--interval 300]
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Module DeviceStandIn
    Dim mem(65535) As Byte, lang(32767) As Byte
    Dim model As String = "547", dev As String, fam As String
    Dim mode As String = "AUTO", mainsOk As Boolean = True, wasRun As Boolean, wasLoad As Boolean
    Dim clkBase As Date = Now, clkSet As Date = Now
    Dim runA, runB As Double, evPtr As Integer
    Dim lk As New Object, wl As New Object
    Dim cli As Socket
    Dim modem, dataMode, inSms As Boolean, smsFile As String, smsTo As String
    Dim dialReply As String = "CONNECT 9600"
    Dim sms As New List(Of String), rxLog As New List(Of String), force As New Dictionary(Of Integer, Byte)
    Dim line As New StringBuilder, fr As New List(Of Byte), st, plus As Integer, lastRx As Date

    Sub Main(args() As String)
        Dim port = 7009, ctl = 0, interval = 300, img = "", lng = "", i = 0
        While i < args.Length - 1 Or (i < args.Length AndAlso args(i) = "--modem")
            Select Case args(i)
                Case "--port" : port = CInt(args(i + 1))
                Case "--ctl" : ctl = CInt(args(i + 1))
                Case "--model" : model = args(i + 1)
                Case "--image" : img = args(i + 1)
                Case "--lang" : lng = args(i + 1)
                Case "--sms" : smsFile = args(i + 1)
                Case "--interval" : interval = CInt(args(i + 1))
                Case "--modem" : modem = True : i -= 1
            End Select
            i += 2
        End While
        If ctl = 0 Then ctl = port + 1
        dev = DevOf(model)
        fam = If(dev = "547" Or dev = "557" Or dev = "543k", "C", If(dev = "527" Or dev = "537", "B", "A"))
        Seed()
        If img <> "" Then Dim b = File.ReadAllBytes(img) : Array.Copy(b, mem, Math.Min(b.Length, mem.Length))
        If lng <> "" Then Dim b = File.ReadAllBytes(lng) : Array.Copy(b, lang, Math.Min(b.Length, lang.Length))
        wasRun = Running() : wasLoad = OnLoad()
        Dim ln As New TcpListener(IPAddress.Loopback, port)
        ln.Start()
        Dim tc As New Thread(Sub() Control(ctl)) With {.IsBackground = True}
        tc.Start()
        Dim ts As New Thread(Sub() Stream(interval)) With {.IsBackground = True}
        ts.Start()
        Console.WriteLine("device stand-in: model " & model & " (family " & fam & ", " & dev & ") on 127.0.0.1:" & port & ", control " & ctl & If(modem, ", modem", ""))
        Dim buf(4095) As Byte
        Do
            Dim s = ln.AcceptSocket()
            s.NoDelay = True
            SyncLock lk
                dataMode = Not modem : inSms = False : st = 0 : line.Clear()
            End SyncLock
            cli = s
            If Not modem Then Send(1, Live(), True)
            Try
                Do
                    Dim n = s.Receive(buf)
                    If n <= 0 Then Exit Do
                    For k = 0 To n - 1
                        Feed(buf(k))
                    Next
                Loop
            Catch
            End Try
            SyncLock wl
                cli = Nothing
            End SyncLock
            s.Close()
        Loop
    End Sub

    ' Model name of the settings tree -> chooseDevice, as frmSettings.setDevice maps it.
    Function DevOf(m As String) As String
        Select Case m
            Case "319", "319-CAN", "557", "519", "519-J", "553", "319-MPU", "519-MPU", "519-CAN", "317-MPU", "317-CAN", "517-MPU", "517-CAN",
                 "109", "109-J", "543", "509", "309", "309-CAN", "309-MPU", "547", "GPK-540", "329", "307-MPU", "307-CAN", "507-MPU",
                 "509-MPU", "209", "509-J", "TJ-509", "509-CAN", "507-CAN", "379", "119", "119-J" : Return "547"
            Case "307", "327", "M-DCM-317-A" : Return "307"
            Case "537", "GPK-510", "517-J" : Return "537"
            Case "227", "217" : Return "217"
            Case "507-J", "TJ-507", "527", "GPK-500" : Return "527"
        End Select
        Return m
    End Function

    Sub Seed()
        For a = 0 To 9 : PutW(mem, 2 * a, 1000) : Next
        mem(20) = 100 : mem(21) = 100 : mem(22) = 30 : mem(23) = 1
        SetCount(25, 152) : SetCount(30, 140) : SetCount(35, 98) : SetCount(40, 123456) : SetCount(45, 2345) : SetCount(50, 3000)
        For a = 55 To 115 : mem(a) = &HFF : Next
        mem(55) = 0
        Dim tb() As Integer = {10, 0, 52, 20, 88, 40, 124, 60, 153, 80, 180, 100, 1000, 30, 500, 50, 250, 70, 130, 90, 80, 110, 50, 130}
        For a = 0 To 23 : PutW(mem, 130 + 2 * a, tb(a)) : Next
        For a = 0 To 7 : mem(178 + a) = a : mem(564 + a) = a : Next
        For a = 0 To 17 : mem(186 + a) = If(fam = "A", a Mod 16, a) : Next ' relay functions: the 307 family's lists hold 16
        PutW(mem, 204, 100)
        Dim sv() As Byte = {1, 1, 8, 10, 15, 98, 95, 57, 55, 43, 45, 250, 190, 250, 190, 8, 90, 110, 95, 100, 0, 50, 0,
                            10, 3, 40, 10, 5, 2, 10, 1, 60, 30, 1, 1, 0, 10, 30, 0, 0, 10, 6, 0, 0}
        Array.Copy(sv, 0, mem, 206, 43)
        PutW(mem, 249, 1234) : mem(251) = 1 : mem(252) = 2 : mem(255) = Asc("A")
        For a = 257 To 340 : mem(a) = &HFF : Next
        For a = 347 To 446 : mem(a) = &HFF : Next
        For a = 514 To 561 : mem(a) = &HFF : Next
        Dim tel = "05321234567"
        For a = 0 To tel.Length - 1 : mem(257 + a) = Asc(tel(a)) - 48 : Next
        Dim site = "SITE-0001".PadRight(20)
        For a = 0 To 19 : mem(289 + a) = Asc(site(a)) : Next
        For a = 325 To 340 : mem(a) = 0 : Next
        For a = &HC00 To &HCFF : mem(a) = 1 : Next
        For a = &HE700 To &HFFFF : mem(a) = &HFF : Next
        AddEvent(&H80, DevNow().AddDays(-1))
        AddEvent(&HFE, DevNow().AddHours(-1))
        For r = 0 To 371
            For c = 0 To 3
                Dim t = ("L" & (c + 1) & " TEXT " & r.ToString("000")).PadRight(22)
                For k = 0 To 21 : lang(r * 88 + c * 22 + k) = Asc(t(k)) : Next
            Next
        Next
        Dim id = "STANDIN LANGUAGE TABLE 0001".PadRight(64)
        For k = 0 To 63 : lang(32704 + k) = Asc(id(k)) : Next
    End Sub

    Sub PutW(b() As Byte, a As Integer, v As Integer)
        b(a) = v And 255 : b(a + 1) = (v >> 8) And 255
    End Sub

    ' Counter in the 5-byte format readStat decodes: zero bits of word B..B+1, + 16*B2 + 4096*B3 + 1048576*B4.
    Sub SetCount(a As Integer, v As Integer)
        PutW(mem, a, (&HFFFF << (v Mod 16)) And &HFFFF)
        mem(a + 2) = (v \ 16) And 255 : mem(a + 3) = (v \ 4096) And 255 : mem(a + 4) = (v \ 1048576) And 255
    End Sub

    Function GetCount(a As Integer) As Integer
        Dim z = 0, w = mem(a) Or (CInt(mem(a + 1)) << 8)
        For k = 0 To 15 : If (w And (1 << k)) = 0 Then z += 1
        Next
        Return z + 16 * mem(a + 2) + 4096 * mem(a + 3) + 1048576 * mem(a + 4)
    End Function

    Sub Inc(a As Integer)
        SetCount(a, GetCount(a) + 1)
    End Sub

    Function DevNow() As Date
        Return clkBase + (Now - clkSet)
    End Function

    Function Bcd(n As Integer) As Byte
        Return (n \ 10) * 16 + n Mod 10
    End Function

    Function Running() As Boolean
        Return mode = "TEST" Or mode = "LOADTEST" Or (mode = "AUTO" And Not mainsOk)
    End Function

    Function OnLoad() As Boolean
        Return mode = "LOADTEST" Or (mode = "AUTO" And Not mainsOk)
    End Function

    Function ModeBits() As Byte
        Return If(mode = "AUTO", &H10, If(mode = "OFF", &H20, If(mode = "TEST", &H40, &H80)))
    End Function

    ' Mode byte of the 0x81 write, per chooseDevice (frmMain.MemoryFramesAndSettings.vb SendMessage).
    Function ModeOf(b As Byte) As String
        Dim names() As String = If(dev = "507", {"LOADTEST", "TEST", "OFF", "AUTO"}, If(dev = "217" Or dev = "215", {"AUTO", "TEST", "OFF", "LOADTEST"}, {"AUTO", "OFF", "TEST", "LOADTEST"}))
        Select Case b
            Case &H10 : Return names(0)
            Case &H20 : Return names(1)
            Case &H40 : Return names(2)
            Case &H80 : Return names(3)
        End Select
        Return Nothing
    End Function

    Sub SetMode(m As String)
        If m Is Nothing OrElse m = mode Then Return
        mode = m
        AddEvent(&H80, DevNow())
    End Sub

    ' 64-byte event record at slot evPtr of the log at 0xE700 (modFunctions_v3.FormatEventLogMsg layout).
    Sub AddEvent(code As Byte, d As Date)
        Dim a = &HE700 + 64 * evPtr, r = Running(), l = OnLoad()
        For k = 0 To 63 : mem(a + k) = 0 : Next
        mem(a) = code
        mem(a + 1) = ((d.Second \ 2) Or (d.Minute << 5)) And 255
        mem(a + 2) = ((d.Minute >> 3) Or (d.Hour << 3)) And 255
        mem(a + 3) = (d.Month Or (d.Day << 5)) And 255
        mem(a + 4) = ((d.Day >> 3) Or ((d.Year - 2000) << 1)) And 255
        mem(a + 5) = ModeBits() : mem(a + 6) = If(l, 6, 0)
        For k = 0 To 2
            PutW(mem, a + &HA + 2 * k, If(mainsOk, 230, 0)) : PutW(mem, a + &H10 + 2 * k, If(r, 231, 0)) : PutW(mem, a + &H16 + 2 * k, If(l, 50, 0))
        Next
        PutW(mem, a + &H1C, If(r, 500, 0)) : PutW(mem, a + &H1E, If(r, 1500, 0)) : PutW(mem, a + &H28, If(r, 138, 126))
        evPtr = (evPtr + 1) Mod 100
        If fam = "C" Then mem(56) = evPtr
    End Sub

    ' The 142-byte code-01 live-value block (frmMain.MessageHandling.vb handleMessage, message_307_read_measurement_values).
    Function Live() As Byte()
        Dim b(141) As Byte, r = Running(), l = OnLoad(), d = DevNow()
        For k = 0 To 2
            PutW(b, 2 * k, If(mainsOk, 230 + k, 0)) : PutW(b, 6 + 2 * k, If(r, 231 - k, 0)) : PutW(b, 12 + 2 * k, If(l, 52 - 2 * k, 0))
            PutW(b, 18 + 2 * k, If(mainsOk, 399 + k, 0)) : PutW(b, 24 + 2 * k, If(r, 400 - k, 0))
        Next
        PutW(b, 30, 512) : PutW(b, 32, 600) : PutW(b, 36, If(r, 760, 700))
        PutW(b, 38, If(r, 45, 0)) : PutW(b, 40, If(r, 82, 25)) : PutW(b, 42, 75) : PutW(b, 44, If(r, 138, 126))
        Dim btn = If(mode = "AUTO", 2, If(mode = "OFF", 3, If(mode = "TEST", 0, 1)))
        If fam = "C" Then
            b(55) = If(mainsOk, 2, 0) Or If(r, &H10, 0)
            b(56) = If(l, 8, 0) Or If(mainsOk And Not l, 4, 0)
            b(64) = If(model = "329", {&H42, &H44, &H50, &H48}, {&H50, &H48, &H44, &H42})(btn)
        Else
            b(55) = If(r, &H40, 0)
            b(63) = {8, 4, 1, 2}(btn) Or If(l, &H10, 0) Or If(mainsOk And Not l, &H20, 0) Or If(mainsOk, &H40, 0)
        End If
        PutW(b, 69, If(r, 1500, 0))
        PutW(b, 83, If(mainsOk, 500, 0))
        PutW(b, 85, If(l, 25 * 256, 0)) : b(88) = If(l, 85, 0)
        b(89) = Bcd(d.Year Mod 100) : b(90) = Bcd(d.Month) : b(91) = Bcd(d.Day) : b(92) = Bcd((d.DayOfWeek + 6) Mod 7)
        b(93) = Bcd(d.Hour) : b(94) = Bcd(d.Minute) : b(95) = Bcd(d.Second)
        PutW(b, 96, If(r, 500, 0))
        PutW(b, 106, If(r, 85, 25)) : PutW(b, 108, 30)
        b(115) = If(r, 2, 0)
        For k = 0 To 2
            PutW(b, 118 + 2 * k, If(l, 12 - k, 0)) : PutW(b, 124 + 2 * k, If(l, 7 - k, 0))
        Next
        Array.Copy(mem, 564, b, 130, 8)
        b(138) = 7
        Dim m As Integer
        If Integer.TryParse(dev, m) Then PutW(b, 139, m)
        b(141) = evPtr
        For Each kv In force : b(kv.Key) = kv.Value : Next
        Return b
    End Function

    ' Every interval: counters follow the run state, then a live-value frame goes out unasked (dropped while
    ' the link is not being read, and in modem command mode).
    Sub Stream(interval As Integer)
        Dim t0 = Now
        Do
            Thread.Sleep(interval)
            Dim f() As Byte
            SyncLock lk
                Dim r = Running(), l = OnLoad(), dt = (Now - t0).TotalMilliseconds
                t0 = Now
                If r And Not wasRun Then Inc(25) : Inc(30)
                If l And Not wasLoad Then Inc(35)
                wasRun = r : wasLoad = l
                If r Then
                    runA += dt : runB += dt
                    While runA >= 36000 : runA -= 36000 : Inc(40) : Inc(45) : End While
                    While runB >= 60000 : runB -= 60000 : Inc(50) : End While
                End If
                f = If(dataMode, Live(), Nothing)
            End SyncLock
            If f IsNot Nothing Then Send(1, f, True)
        Loop
    End Sub

    Sub Send(code As Byte, p() As Byte, Optional stream As Boolean = False)
        Dim f(p.Length + 3) As Byte, cs = 0
        f(0) = &HAA : f(1) = p.Length : f(2) = code
        Array.Copy(p, 0, f, 3, p.Length)
        For k = 0 To f.Length - 2 : cs += f(k) : Next
        f(f.Length - 1) = cs And 255
        SendRaw(f, stream)
    End Sub

    Sub SendText(s As String)
        SendRaw(Encoding.ASCII.GetBytes(s))
    End Sub

    Sub SendRaw(f() As Byte, Optional stream As Boolean = False)
        SyncLock wl
            If cli Is Nothing Then Return
            Try
                If stream AndAlso Not cli.Poll(0, SelectMode.SelectWrite) Then Return
                cli.Send(f)
            Catch
            End Try
        End SyncLock
    End Sub

    Sub Feed(c As Byte)
        Dim t = Now
        If modem And Not dataMode Then
            AtByte(c)
        Else
            If modem Then
                ' The escape is taken after a pause of more than 800 ms before the first plus
                ' only, with no pause needed after the third, unlike a Hayes-style modem, which
                ' also waits out a guard time after the third plus before it returns to command
                ' mode.
                If c = &H2B AndAlso (plus > 0 OrElse (t - lastRx).TotalMilliseconds > 800) Then
                    plus += 1
                    If plus = 3 Then
                        plus = 0 : dataMode = False : line.Clear() : Log("+++") : SendText(vbCrLf & "OK" & vbCrLf)
                    End If
                Else
                    plus = 0
                End If
            End If
            Select Case st
                Case 0 : If c = &HAA Then fr.Clear() : fr.Add(c) : st = 1
                Case 1 : fr.Add(c) : st = 2
                Case 2 : fr.Add(c) : st = If(fr(1) = 0, 4, 3)
                Case 3 : fr.Add(c) : If fr.Count = fr(1) + 3 Then st = 4
                Case 4
                    st = 0
                    Dim cs = 0
                    For Each x In fr : cs += x : Next
                    If (cs And 255) = c Then fr.Add(c) : Handle(fr.ToArray())
            End Select
        End If
        lastRx = t
    End Sub

    Sub Log(s As String)
        SyncLock rxLog
            rxLog.Add(s)
            If rxLog.Count > 200 Then rxLog.RemoveAt(0)
        End SyncLock
    End Sub

    Function HexOf(b() As Byte, Optional a As Integer = 0, Optional n As Integer = -1) As String
        If n < 0 Then n = b.Length - a
        Return BitConverter.ToString(b, a, n).Replace("-", " ")
    End Function

    ' One request in, at most one reply out (zal-protocol.md 2.2/2.3).
    Sub Handle(f() As Byte)
        Log(HexOf(f))
        Dim n = f(1), code = f(2), p(n - 1) As Byte, r() As Byte = Nothing, rc As Byte = code
        Array.Copy(f, 3, p, 0, n)
        If n = 0 Then Return
        SyncLock lk
            Select Case code
                Case 2
                    If p(0) = &H81 Then
                        r = Live() : rc = 1
                    ElseIf p(0) < &H80 And n >= 1 Then
                        ReDim r(8) : r(0) = p(0) : Array.Copy(mem, 8 * p(0), r, 1, 8)
                    End If
                Case 3
                    If p(0) < &H80 And n >= 9 Then
                        Array.Copy(p, 1, mem, 8 * p(0), 8)
                    ElseIf p(0) = &H80 And n >= 8 Then
                        Try
                            Dim u = Function(x As Byte) (x >> 4) * 10 + (x And 15)
                            clkBase = New Date(2000 + u(p(1)), u(p(2)), u(p(3)), u(p(5)), u(p(6)), u(p(7))) : clkSet = Now
                        Catch
                        End Try
                    ElseIf p(0) = &H81 And n >= 2 Then
                        SetMode(ModeOf(p(1)))
                    End If
                    r = p
                Case &H12
                    If p(0) < &H80 Then ReDim r(32) : r(0) = p(0) : Array.Copy(mem, 32 * p(0), r, 1, 32)
                Case &H13
                    If p(0) < &H80 And n >= 33 Then Array.Copy(p, 1, mem, 32 * p(0), 32) : r = p
                Case &H35
                    If n >= 2 Then
                        Dim k = (p(0) + 256 * p(1)) And 2047
                        ReDim r(33) : r(0) = p(0) : r(1) = p(1) : Array.Copy(mem, 32 * k, r, 2, 32)
                    End If
                Case &H4E
                    If n >= 2 Then
                        Dim a = Math.Min((p(0) + 256 * p(1)) And &H7FFF, 32704)
                        ReDim r(65) : r(0) = p(0) : r(1) = p(1) : Array.Copy(lang, a, r, 2, 64)
                    End If
                Case &H4F
                    If n >= 2 Then
                        Dim a = p(0) + 256 * p(1)
                        For k = 2 To n - 1 : lang((a + k - 2) And &H7FFF) = p(k) : Next
                        r = {p(0), p(1)}
                    End If
            End Select
        End SyncLock
        If r IsNot Nothing Then Send(rc, r)
    End Sub

    ''' <summary>
    ''' Command-mode characters are collected but never echoed back, whereas a modem echoes typed
    ''' commands by default until echo is turned off with ATE0.
    ''' </summary>
    Sub AtByte(c As Byte)
        If inSms Then
            ' ESC (27) is only dropped here and text entry goes on; a GSM modem given ESC during
            ' AT+CMGS text entry abandons the message without sending it.
            If c = 26 Then
                inSms = False
                Dim s = smsTo & vbTab & line.ToString().Replace(vbCr, "\r").Replace(vbLf, "\n")
                SyncLock sms
                    sms.Add(s)
                End SyncLock
                If smsFile IsNot Nothing Then File.AppendAllText(smsFile, s & vbLf)
                line.Clear() : SendText(vbCrLf & "+CMGS: " & sms.Count & vbCrLf & vbCrLf & "OK" & vbCrLf)
            ElseIf c <> 27 Then
                line.Append(ChrW(c))
            End If
        ElseIf c = 13 Then
            Dim l = line.ToString().Trim().TrimStart("+"c).Trim().ToUpperInvariant()
            line.Clear()
            If l <> "" Then AtLine(l)
        ElseIf c <> 10 Then
            line.Append(ChrW(c))
        End If
    End Sub

    Sub AtLine(l As String)
        Log("AT: " & l)
        If l.StartsWith("ATD") Then
            SendText(vbCrLf & dialReply & vbCrLf)
            If dialReply.StartsWith("CONNECT") Then dataMode = True
        ElseIf l.StartsWith("ATA") Or l.StartsWith("ATO") Then
            ' ATA and ATO both get CONNECT and switch to data mode even with no call ringing or
            ' held, whereas a modem answers NO CARRIER when there is no call to answer or return
            ' to.
            SendText(vbCrLf & "CONNECT 9600" & vbCrLf) : dataMode = True
        ElseIf l.StartsWith("AT+CMGS=") Then
            smsTo = l.Substring(8).Trim(""""c) : inSms = True : SendText(vbCrLf & "> ")
        ElseIf l.StartsWith("AT") Then
            SendText(vbCrLf & "OK" & vbCrLf)
        Else
            SendText(vbCrLf & "ERROR" & vbCrLf)
        End If
    End Sub

    Sub Control(port As Integer)
        Dim ln As New TcpListener(IPAddress.Loopback, port)
        ln.Start()
        Do
            Dim c = ln.AcceptTcpClient()
            Dim t As New Thread(Sub() CtlClient(c)) With {.IsBackground = True}
            t.Start()
        Loop
    End Sub

    Sub CtlClient(c As TcpClient)
        Try
            Using c
                Dim r As New StreamReader(c.GetStream()), w As New StreamWriter(c.GetStream()) With {.AutoFlush = True, .NewLine = vbLf}
                Do
                    Dim l = r.ReadLine()
                    If l Is Nothing Then Exit Do
                    Dim a As String
                    Try
                        a = Cmd(l)
                    Catch ex As Exception
                        a = "ERR " & ex.Message
                    End Try
                    w.WriteLine(a)
                Loop
            End Using
        Catch
        End Try
    End Sub

    Function Num(s As String) As Integer
        Return If(s.StartsWith("0x"), Convert.ToInt32(s.Substring(2), 16), CInt(s))
    End Function

    ' Control commands, one reply line each: peek/lpeek ADDR LEN (EEPROM image / language table, hex bytes),
    ' poke/lpoke ADDR HH HH .., mode [AUTO|OFF|TEST|LOADTEST], mains [0|1], clock, live, force OFFSET HH .. (fixed
    ' bytes in the live frame, e.g. alarm bits) / force clear, rx [N], sms [N],
    ' ring [N], dial TEXT, state, model, save FILE.
    Function Cmd(l As String) As String
        Dim a = l.Trim().Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
        If a.Length = 0 Then Return ""
        SyncLock lk
            Select Case a(0).ToLowerInvariant()
                Case "peek", "lpeek"
                    Return HexOf(If(a(0) = "peek", mem, lang), Num(a(1)), Num(a(2)))
                Case "poke", "lpoke"
                    Dim m = If(a(0) = "poke", mem, lang)
                    For k = 2 To a.Length - 1 : m(Num(a(1)) + k - 2) = Convert.ToByte(a(k), 16) : Next
                    Return "OK"
                Case "mode"
                    If a.Length > 1 Then SetMode(a(1).ToUpperInvariant())
                    Return mode
                Case "mains"
                    If a.Length > 1 Then mainsOk = a(1) <> "0"
                    Return If(mainsOk, "1", "0")
                Case "clock" : Return DevNow().ToString("yyyy-MM-dd HH:mm:ss")
                Case "live" : Return HexOf(Live())
                Case "force"
                    If a(1) = "clear" Then force.Clear() Else For k = 2 To a.Length - 1 : force(Num(a(1)) + k - 2) = Convert.ToByte(a(k), 16) : Next
                    Return "OK"
                Case "rx"
                    SyncLock rxLog
                        Dim k = Math.Min(If(a.Length > 1, CInt(a(1)), 1), rxLog.Count)
                        Return String.Join(" | ", rxLog.GetRange(rxLog.Count - k, k))
                    End SyncLock
                Case "sms"
                    SyncLock sms
                        Return If(a.Length > 1, sms(CInt(a(1)) - 1), CStr(sms.Count))
                    End SyncLock
                Case "ring"
                    Dim k = If(a.Length > 1, CInt(a(1)), 5)
                    Dim t As New Thread(Sub()
                                            For j = 1 To k
                                                If dataMode Or cli Is Nothing Then Exit For
                                                SendText(vbCrLf & "RING" & vbCrLf) : Thread.Sleep(2000)
                                            Next
                                        End Sub) With {.IsBackground = True}
                    t.Start()
                    Return "OK"
                Case "dial" : dialReply = l.Trim().Substring(4).Trim() : Return "OK"
                Case "state" : Return If(cli Is Nothing, "none", If(dataMode, "data", "command"))
                Case "model" : Return model & " " & dev & " " & fam
                Case "save" : File.WriteAllBytes(a(1), mem) : Return "OK"
            End Select
        End SyncLock
        Return "ERR unknown command"
    End Function
End Module
