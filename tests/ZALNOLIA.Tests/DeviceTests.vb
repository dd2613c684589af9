Imports System.IO.Ports
Imports System.Drawing

''' <summary>The device jobs of the main window and the monitor window, against the device stand-in.</summary>
Public Class DeviceTests
    ''' <summary>Connects the main window to the stand-in (audible alarm, auto-adjust clock as given).</summary>
    Private Function Connect(Optional autoAdjust As Boolean = False) As frmMain
        ' The alarm box is always checked and the auto-adjust box takes the argument, so a plain
        ' Connect() runs with auto-adjust off.
        Dim main = OpenMainWindow("509-J", Sub(s)
                                               s.chkAudibleWarning.Checked = True
                                               s.chkAutoAdjust.Checked = autoAdjust
                                           End Sub)
        main.btnConnect.PerformClick()
        ' Callers assert decoded values straight after Connect returns, so this one-second pump
        ' must be long enough for those values to arrive.
        Pump(1000)
        Return main
    End Function

    ''' <summary>Answers every modal dialog with the given button, or fills a file dialog with the given path.</summary>
    Private Function Answer(reply As DialogResult, Optional file As String = "") As Timer
        ' A Windows Forms timer also ticks inside a modal dialog's own message loop, which is how
        ' it reaches a dialog that ShowDialog is blocked on. It answers every dialog until it is
        ' stopped, so each caller stops it right after its action.
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               ' ToArray takes a snapshot first, because clicking or closing a
                               ' form removes it from OpenForms while the loop is still running.
                               For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal).ToArray()
                                   ' A file dialog is recognised by a non-public owner field that
                                   ' holds a FileDialog; AnswerFileDialog fills it in instead of a
                                   ' button being clicked.
                                   If f.GetType().Name = "DialogForm" AndAlso TypeOf f.GetType().GetField("owner", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f) Is FileDialog Then
                                       AnswerFileDialog(f, file) : Continue For
                                   End If
                                   ' A button matches by its DialogResult or by text equal to the
                                   ' enum name, such as "OK" or "Yes". If no button matches, Close
                                   ' ends the modal form, and ShowDialog then returns Cancel.
                                   Dim b = Descendants(f).OfType(Of Button)().FirstOrDefault(Function(x) x.DialogResult = reply OrElse x.Text = reply.ToString())
                                   If b IsNot Nothing Then b.PerformClick() Else f.Close()
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    ''' <summary>
    ''' The search is depth-first, with each child followed by all of its own children, so buttons
    ''' nested in panels or groups are found too.
    ''' </summary>
    Private Function Descendants(c As Control) As List(Of Control)
        Dim l As New List(Of Control)
        For Each k As Control In c.Controls
            l.Add(k) : l.AddRange(Descendants(k))
        Next
        Return l
    End Function

    ''' <summary>Sets the stand-in's clock to 1 Jan 2001 with a clock write over the link.</summary>
    Private Sub SetDeviceClockTo2001()
        Pump(500) ' the link makes a new pty a moment after the last port on it closed
        Using p As New SerialPort(Tty, 9600)
            p.Open()
            ' Bytes 2 and 3 are 03 80, the code that Requests reports as a clock write; the last
            ' byte is filled in below.
            Dim f() As Byte = {&HAA, 9, 3, &H80, 1, 1, 1, 0, 0, 0, 0, 0, 0}
            ' The checksum is the low byte of the sum of the first 12 bytes: 170+9+3+128+1+1+1 =
            ' 313, and 313 And 255 = 57.
            f(12) = CByte(f.Take(12).Sum(Function(b) CInt(b)) And 255)
            p.Write(f, 0, f.Length)
            Threading.Thread.Sleep(1000)
        End Using
        Threading.Thread.Sleep(500)
        ' The written clock must be confirmed here, so that a current clock seen later can only
        ' have come from the program's own write.
        Assert.StartsWith("2001-01-01", Ctl("clock"))
    End Sub

    Private Function Monitor(main As frmMain, Optional button As Button = Nothing) As frmMonitor
        ' With no button given, the monitor is opened through btnStartSoftware; the design-mode
        ' test passes btGaugePositioning instead.
        If button Is Nothing Then button = main.btnStartSoftware
        button.PerformClick()
        Pump(1000)
        Return Application.OpenForms.OfType(Of frmMonitor)().Last()
    End Function

    <Fact>
    Public Sub ConnectDecodesLiveValuesShowsTheAlarmMuteFollowsTheBoxAndDisconnectClosesThePort()
        Ui.Run(Sub()
                   StartDevice("509-J")
                   Ctl("force 57 01")
                   ' The log of earlier runs goes first, so that the port line read at the end is this connect's.
                   File.Delete("J89W01.LOG")
                   Dim main = Connect()
                   Assert.True(main.SerialPortOne.IsOpen)
                   Assert.Equal(LangBufferHash("strConnected"), main.btnConnect.Text)
                   ' The value 230 must already be decoded into gaugeValues by the time Connect
                   ' returns.
                   Assert.Equal(230, CInt(gaugeValues("networkVoltagePhaseR")))
                   Assert.Contains(CStr(LangBufferHash("AlarmsMLT547_0")).Split(","c)(0), main.TextBox1.Text)
                   ' Checking the box sets chkMuteChecked at once. Unchecking is only asserted
                   ' after the 700 ms pump, and the box itself must end up unchecked.
                   main.chkMute.CheckState = CheckState.Checked
                   Assert.True(chkMuteChecked)
                   main.chkMute.CheckState = CheckState.Unchecked
                   Pump(700)
                   Assert.False(chkMuteChecked)
                   Assert.False(main.chkMute.Checked)
                   ' The OK timer must be running before the click, because the disconnect shows a
                   ' message box.
                   Dim t = Answer(DialogResult.OK)
                   main.btnDisconnect.PerformClick()
                   t.Stop()
                   Assert.False(main.SerialPortOne.IsOpen)
                   Assert.True(main.btnConnect.Enabled)
                   Done(main)
                   ' The log is read only after Done, which has called closeLogFile.
                   Assert.Contains("First COM port : " & Tty & " is opened---", File.ReadAllText("J89W01.LOG"))
               End Sub)
    End Sub

    ' Disconnects (its status line shows a message box here) and closes the main window.
    Private Sub Done(main As frmMain)
        Dim t = Answer(DialogResult.OK)
        ' Disconnect is clicked only if the port is still open, so a test that has already
        ' disconnected is not disconnected twice.
        If main.SerialPortOne.IsOpen Then main.btnDisconnect.PerformClick()
        main.Close()
        main.closeLogFile()
        t.Stop()
    End Sub

    ''' <summary>Raises a control's own mouse or click event, as the user's mouse would.</summary>
    Private Sub Raise(c As Control, onEvent As String, Optional x As Integer = 0, Optional y As Integer = 0)
        ' OnClick gets plain EventArgs, and every other event gets a single left-button
        ' MouseEventArgs at (x, y).
        Dim e As EventArgs = If(onEvent = "OnClick", EventArgs.Empty, New MouseEventArgs(MouseButtons.Left, 1, x, y, 0))
        ' Control's protected On* method is called by reflection, so the control's own handlers
        ' run as they would for real input.
        GetType(Control).GetMethod(onEvent, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(c, {e})
    End Sub

    ''' <summary>Command code and part of each frame the stand-in received lately ("12 00": 32-byte read of part 0).</summary>
    Private Function Requests() As List(Of String)
        ' Frames are split on "|", and in each one the first two tokens are dropped and the next
        ' two kept, so "xx xx 12 00 ..." gives "12 00".
        Return Ctl("rx 200").Split("|"c).Select(Function(f) String.Join(" ", f.Trim().Split(" "c).Skip(2).Take(2))).ToList()
    End Function

    <Fact>
    Public Sub MonitorGaugesAndPicturesFollowLiveValuesPicturesSetTheModeAndTheReportIsWritten()
        Ui.Run(Sub()
                   StartDevice("509-J")
                   Ctl("mode TEST")
                   Dim main = Connect()
                   Dim mon = Monitor(main)
                   Assert.Equal(231.0F, mon.GVPU.Value)
                   Assert.Equal(CSng(gaugeValues("earthCurrent")), mon.EartCurrent.Value)
                   Assert.NotEqual(0.0F, mon.EartCurrent.Value)
                   Dim lit = New Bitmap(Application.StartupPath & "/test-Y.png").GetPixel(1, 1)
                   Assert.Equal(lit, CType(mon.picTest.BackgroundImage, Bitmap).GetPixel(1, 1))
                   Assert.NotEqual(lit, CType(mon.picAuto.BackgroundImage, Bitmap).GetPixel(1, 1))
                   Dim left = mon.GVPU.Parent.Left
                   ' Outside design mode, a drag like the one in the design-mode test must leave
                   ' the gauge's group where it was.
                   Raise(mon.GVPU, "OnMouseDown", 5, 5) : Raise(mon.GVPU, "OnMouseMove", 55, 5) : Raise(mon.GVPU, "OnMouseUp", 55, 5)
                   Assert.Equal(left, mon.GVPU.Parent.Left)
                   For Each pm In {(CType(mon.picStop, Control), "OFF"), (mon.picRun, "LOADTEST"), (mon.picAuto, "AUTO"), (mon.picTest, "TEST")}
                       Raise(pm.Item1, "OnClick")
                       Pump(600)
                       Assert.Equal(pm.Item2, Ctl("mode"))
                   Next
                   Dim report = Path.Combine(Path.GetTempPath(), "w8-gauges.xls")
                   File.Delete(report)
                   ' The timer types the report path into the save dialog and answers OK to any
                   ' other box.
                   Dim t = Answer(DialogResult.OK, report)
                   mon.btnGaugeReport.PerformClick()
                   t.Stop()
                   Assert.Contains(vbTab & "231" & vbTab & "V", File.ReadAllText(report))
                   mon.Close()
                   Done(main)
               End Sub)
    End Sub

    <Fact>
    Public Sub GaugesDraggedInDesignModeAreSavedToTheGaugeTableOnClose()
        Ui.Run(Sub()
                   StartDevice("509-J")
                   Dim xml = Path.Combine(Application.StartupPath, "J33Y01A.xml")
                   ' The gauge table is read before the test and written back in Finally, so the
                   ' drag does not change it for later runs.
                   Dim kept = File.ReadAllText(xml)
                   Try
                       Dim main = OpenMainWindow("509-J")
                       Dim mon = Monitor(main, main.btGaugePositioning)
                       Dim grp = mon.GVPU.Parent, left = grp.Left, top = grp.Top
                       ' A press at (5,5) and a release at (45,25) make a drag of 45-5 = 40 right
                       ' and 25-5 = 20 down.
                       Raise(mon.GVPU, "OnMouseDown", 5, 5)
                       Raise(mon.GVPU, "OnMouseMove", 45, 25)
                       Raise(mon.GVPU, "OnMouseUp", 45, 25)
                       Assert.Equal(left + 40, grp.Left)
                       Assert.Equal(top + 20, grp.Top)
                       Dim t = Answer(DialogResult.Yes)
                       mon.Close()
                       t.Stop()
                       Dim ds As New DataSet()
                       ds.ReadXml(xml)
                       Dim row = ds.Tables(0).Select("name='GVPU'")(0)
                       ' AutoScrollPosition is zero or negative, so a group at Left 100 with 30
                       ' pixels scrolled must be stored as 100 - (-30) = 130.
                       Assert.Equal(grp.Left - mon.AutoScrollPosition.X, CInt(row("left")))
                       Assert.Equal(grp.Top - mon.AutoScrollPosition.Y, CInt(row("top")))
                       Done(main)
                   Finally
                       File.WriteAllText(xml, kept)
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub WithCheckBox1TheMonitorReadsParametersAndCountersFirst()
        Ui.Run(Sub()
                   StartDevice("509-J")
                   Dim main = Connect()
                   main.CheckBox1.Checked = True
                   Dim t = Answer(DialogResult.OK)
                   Dim mon = Monitor(main)
                   Pump(1500)
                   Dim rx = Requests()
                   ' The last "12 17" read must not be the first request, and at least one "12 00"
                   ' read must appear.
                   Dim lastParameter = rx.LastIndexOf("12 17")
                   Assert.True(rx.IndexOf("12 00") >= 0 And lastParameter > 0)
                   ' Skip keeps the 12 17 itself, which is not 12 00, so a 12 00 read must come
                   ' after it.
                   Assert.Contains("12 00", rx.Skip(lastParameter))
                   ' This waits up to 100 × 200 ms = 20 s for downloadSta to return to 0, then
                   ' goes on either way.
                   For i = 1 To 100
                       If main.downloadSta = 0 Then Exit For
                       Pump(200)
                   Next
                   t.Stop()
                   mon.Close()
                   Done(main)
               End Sub)
    End Sub

    <Fact>
    Public Sub DeviceClockIsSetBySaveRtcAndByTheAutoAdjust()
        Ui.Run(Sub()
                   StartDevice("509-J")
                   ' The clock is set back first, so a current clock afterwards can only come from
                   ' the program's writes.
                   SetDeviceClockTo2001()
                   Dim main = Connect(autoAdjust:=True)
                   main.saveRTC()
                   Pump(1000)
                   Pump(1000)
                   ' Only the date and hour are compared, so a delay of a few seconds between the
                   ' write and the read cannot fail the test.
                   Assert.StartsWith(Now.ToString("yyyy-MM-dd HH"), Ctl("clock"))
                   Dim t = Answer(DialogResult.OK)
                   main.btnDisconnect.PerformClick()
                   t.Stop()
                   ' The clock is set back again, so this second check proves that the auto-adjust
                   ' wrote the clock, not saveRTC.
                   SetDeviceClockTo2001()
                   main.btnConnect.PerformClick()
                   Pump(1000)
                   Dim mon = Monitor(main)
                   ' Presetting main.timeCounter to 290 must let the auto-adjust write the clock
                   ' within the next 2 s pump.
                   main.timeCounter = 290
                   Pump(2000)
                   Assert.StartsWith(Now.ToString("yyyy-MM-dd HH"), Ctl("clock"))
                   ' A right clock is not written again (a turn of the seconds' digits between the two clocks would look wrong).
                   While Now.Second > 50 OrElse Now.Second < 15 : Pump(500) : End While
                   ' Clock writes (03 80) are counted before and after one more round; an equal
                   ' count shows that no write was made.
                   Dim writes = Requests().FindAll(Function(r) r = "03 80").Count
                   main.timeCounter = 290
                   Pump(2000)
                   Assert.Equal(writes, Requests().FindAll(Function(r) r = "03 80").Count)
                   mon.Close()
                   Done(main)
               End Sub)
    End Sub

    <Fact>
    Public Sub Button1DownloadsTheCalibrationParts()
        Ui.Run(Sub()
                   StartDevice("509-J")
                   Dim main = Connect()
                   ' Button1 is made visible first, because PerformClick does nothing on a button
                   ' that cannot be selected.
                   main.Button1.Visible = True
                   Dim t = Answer(DialogResult.OK)
                   main.Button1.PerformClick()
                   Pump(500)
                   t.Stop()
                   For Each part In {"00", "01", "02", "03"}
                       Assert.Contains("12 " & part, Requests())
                   Next
                   Done(main)
               End Sub)
    End Sub

    <Fact>
    Public Sub TrendLogAppendsTheGaugeValuesToTheReportEvery30Seconds()
        Ui.Run(Sub()
                   StartDevice("509-J")
                   Dim main = Connect()
                   ' The default interval is 30,000 ms, the 30 s in the test name.
                   Assert.Equal(30000.0, main.tmrLogXML.Interval)
                   Dim before = File.ReadAllText("reports\report.txt")
                   ' At 300 ms, the one-second pump covers a few ticks; only the text added since
                   ' the snapshot is checked.
                   main.tmrLogXML.Interval = 300
                   Pump(1000)
                   Dim added = File.ReadAllText("reports\report.txt").Substring(before.Length)
                   ' The timestamp is today's yyyyMMdd plus six digits; \r? lets $ match under
                   ' (?m) when lines end with CRLF.
                   Assert.Matches("(?m)^NWVPR\|230\|" & Now.ToString("yyyyMMdd") & "\d{6}\r?$", added)
                   Done(main)
               End Sub)
    End Sub

    ''' <summary>A report past maxDataSize (1,000,000 in settings.ini) is halved before the trend log appends to it.</summary>
    <Fact>
    Public Sub TrendLogHalvesTheReportOncePastMaxDataSize()
        Ui.Run(Sub()
                   StartDevice("509-J")
                   ' Each row is 24 characters plus a 2-character line break, so 40,000 rows and
                   ' the 30-character header make 1,040,030 characters, past the limit.
                   File.WriteAllText("reports/report.txt", "data_name|data_value|data_date" & String.Concat(Enumerable.Repeat(vbCrLf & "NWVPR|230|20260101000000", 40000)))
                   Dim main = Connect()
                   main.tmrLogXML.Interval = 300
                   Pump(1500)
                   Dim report = File.ReadAllText("reports/report.txt")
                   ' Halving leaves about 520,000 characters, and the range leaves room for the
                   ' rows appended afterwards.
                   Assert.InRange(report.Length, 500000, 600000)
                   Assert.Matches("(?m)^NWVPR\|230\|" & Now.ToString("yyyyMMdd") & "\d{6}\r?$", report)
                   Done(main)
               End Sub)
    End Sub
End Class
