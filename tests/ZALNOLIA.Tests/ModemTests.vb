Imports System.Xml

''' <summary>The modem jobs of the main window against the device stand-in in modem mode.</summary>
Public Class ModemTests
    ''' <summary>
    ''' Every file the window reads or writes in these tests lives under this folder: the site list,
    ''' settings.ini, the reports folders and the incoming archive.
    ''' </summary>
    Private ReadOnly Dir As String = Application.StartupPath
    ''' <summary>
    ''' Today's date as eight digits, year then month then day. It is used both to clear earlier
    ''' runs' files and to build the expected report and log names.
    ''' </summary>
    Private ReadOnly Today As String = Now.ToString("yyyyMMdd")
    ''' <summary>
    ''' One site record in the list format. City Izmir, area 232 and phone 5551234 together give the
    ''' report name Izmir2325551234 plus the date. The status starts as "Modem Error" so a
    ''' successful round is visible when it turns "Normal". Only GSM1Ara is True, so a forwarded SMS
    ''' is expected at GSM1no.
    ''' </summary>
    Const Site As String = "<cdata no=""1""><id>1</id><sehir>Izmir</sehir><alan>232</alan><seri>S1</seri><siteID>SITE-0001</siteID><tel>5551234</tel><model>547</model><kurulus>K</kurulus><santral>Z</santral><aciklama>A</aciklama><durum>Modem Error</durum><peryodikAra>True</peryodikAra><GSM1no>05321112233</GSM1no><GSM1Ara>True</GSM1Ara><GSM2no>2</GSM2no><GSM2Ara>False</GSM2Ara><GSM3no>3</GSM3no><GSM3Ara>False</GSM3Ara></cdata>"

    ''' <summary>The main window in GSM modem mode, connected to the modem, with this site list (and these settings).</summary>
    Private Function Modem(sites As String, Optional choose As Action(Of frmSettings) = Nothing) As frmMain
        ' The records are wrapped in a NewDataSet root, so an empty string gives a list with no
        ' sites.
        File.WriteAllText(Path.Combine(Dir, "BASELIST.xml"), "<NewDataSet>" & sites & "</NewDataSet>")
        ' Every file in any subfolder whose name carries today's stamp is deleted. Otherwise
        ' reports, logs and archives from an earlier test would satisfy this test's checks, for
        ' example the single-log-line assertion.
        For Each f In Directory.GetFiles(Dir, "*" & Today & "*", SearchOption.AllDirectories) : File.Delete(f) : Next
        StartDevice("547", "DEVICE_MODEM=1")
        ' If(choose, ...) uses the caller's settings action instead of the default, not in
        ' addition to it. A caller that passes its own action therefore leaves chkSameGSM
        ' unchecked unless it sets it.
        Dim main = OpenMainWindow("547", If(choose, Sub(s) s.chkSameGSM.Checked = True))
        ' Modem mode is selected before Connect is clicked, so the connection is made with modem
        ' selected.
        main.btnModem.Checked = True
        main.btnConnect.PerformClick()
        Return main
    End Function

    Private Sub Done(main As frmMain)
        ' The serial port is closed before the window is disposed, so the next test's window can
        ' open the same port.
        If main.SerialPortOne.IsOpen Then main.SerialPortOne.Close()
        main.Dispose()
    End Sub

    ''' <summary>Pumps until the condition holds or the time is up.</summary>
    Private Function Until(ms As Integer, cond As Func(Of Boolean)) As Boolean
        ' The deadline is taken once at the start. The loop pumps messages in 100 ms steps, so the
        ' window's timers and events keep running while it waits.
        Dim t = Now.AddMilliseconds(ms)
        While Now < t And Not cond() : Pump(100) : End While
        ' The condition is evaluated once more after the loop, so a condition that becomes true
        ' during the last pump still returns True.
        Return cond()
    End Function

    ''' <summary>Runs the body while a timer answers every modal dialog: act gets it, else it closes with Yes.</summary>
    Private Function Dialogs(body As Action, Optional act As Action(Of Form) = Nothing) As List(Of String)
        ' The timer fires every 300 ms. Its ticks run inside whatever modal loop the body is
        ' blocked in, which is how the dialogs get answered.
        Dim seen As New List(Of String), t As New Timer With {.Interval = 300}
        AddHandler t.Tick, Sub()
                               ' Only modal forms not yet tagged are taken. The tag is compared by
                               ' reference with the same literal that is stored, which matches
                               ' because VB string literals are interned.
                               For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal And x.Tag IsNot "seen").ToList()
                                   ' The recorded text is all of the form's child control texts
                                   ' joined with spaces, or its caption when it has no controls.
                                   f.Tag = "seen" : seen.Add(If(f.Controls.Count > 0, String.Join(" ", f.Controls.Cast(Of Control).Select(Function(c) c.Text)), f.Text))
                                   ' Only frmModemEkle forms go to act, through BeginInvoke, so
                                   ' act runs after the tick returns and inside the dialog's own
                                   ' loop. Every other modal form, and frmModemEkle when act is
                                   ' Nothing, is closed with Yes, which confirms prompts such as
                                   ' the delete.
                                   If act IsNot Nothing AndAlso TypeOf f Is frmModemEkle Then f.BeginInvoke(act, f) Else f.DialogResult = DialogResult.Yes
                               Next
                           End Sub
        t.Start()
        Try
            body()
        Finally
            t.Stop()
        End Try
        Return seen
    End Function

    <Fact>
    Public Sub SiteListAddListChangeDoubleClickDelete()
        Ui.Run(Sub()
                   ' The test starts from an empty site list, so the only record afterwards is the
                   ' one added here.
                   Dim main = Modem("")
                   Try
                       ' The Add dialog is filled by the act callback: every field gets "x" except
                       ' the phone and the site ID, which the later asserts look for.
                       Dialogs(Sub() main.btnAdd.PerformClick(),
                               Sub(f)
                                   Dim d = DirectCast(f, frmModemEkle)
                                   For Each b In {d.txtSehir, d.txtAlan, d.txtSeri, d.txtModel, d.txtKurulus, d.txtSantral, d.txtAciklama, d.txtGSM1, d.txtGSM2, d.txtGSM3} : b.Text = "x" : Next
                                   d.txtTel.Text = "5559876" : d.txtSiteID.Text = "SITE-0002"
                                   d.btnTamam.PerformClick()
                                   d.Close()
                               End Sub)
                       ' btnChange fills lstNoktalar from the list file, so one item shows that
                       ' the add was saved.
                       main.btnChange.PerformClick()
                       Assert.Equal(1, main.lstNoktalar.Items.Count)
                       main.lstNoktalar.Items(0).Selected = True
                       ' The edit menu item opens grpChanges showing the selected record's values.
                       main.DeðiþtirToolStripMenuItem.PerformClick()
                       Assert.True(main.grpChanges.Visible)
                       Assert.Equal("5559876", main.txtTel.Text)
                       main.txtAciklama.Text = "changed"
                       ' btnTamam's confirmation is answered Yes by Dialogs, after which the
                       ' changed description must be in the file.
                       Dialogs(Sub() main.btnTamam.PerformClick())
                       Assert.Contains("<aciklama>changed</aciklama>", File.ReadAllText(Path.Combine(Dir, "BASELIST.xml")))
                       main.lstNoktalar.Items(0).Selected = True
                       ' OnDoubleClick is protected, so it is invoked by reflection to raise
                       ' DoubleClick as a user would. This copies the site's phone into
                       ' txtMainTel.
                       GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(main.lstNoktalar, {EventArgs.Empty})
                       Assert.Equal("5559876", main.txtMainTel.Text)
                       ' Delete asks for confirmation, which Dialogs answers Yes. The list must
                       ' then be empty and the file must hold no record element.
                       Dialogs(Sub() main.SilToolStripMenuItem.PerformClick())
                       Assert.Equal(0, main.lstNoktalar.Items.Count)
                       Assert.DoesNotContain("cdata", File.ReadAllText(Path.Combine(Dir, "BASELIST.xml")))
                   Finally
                       Done(main)
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub CallByHandConnectsShowsLiveValuesAndDisconnectHangsUp()
        Ui.Run(Sub()
                   Dim main = Modem(Site)
                   Try
                       ' The number dialed is the phone of the only site.
                       main.txtMainTel.Text = "5551234"
                       main.btnCall.PerformClick()
                       ' Up to 20 s are allowed until both the connection flag is set and
                       ' btnStartSoftware is enabled.
                       Assert.True(Until(20000, Function() isDeviceConnected And main.btnStartSoftware.Enabled))
                       Assert.Equal("data", Ctl("state"))
                       ' ATDT is the standard AT tone-dial command and ATH0 the hang-up command,
                       ' both read from the device's received-command log.
                       Assert.Contains("AT: ATDT5551234", Ctl("rx 200"))
                       main.btnDisconnect.PerformClick()
                       Assert.Contains("AT: ATH0", Ctl("rx 5"))
                   Finally
                       Done(main)
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub DailyRoundCallsEachSiteWritesItsReportStatusAndTheDaysArchive()
        Ui.Run(Sub()
                   Dim main = Modem(Site)
                   Try
                       ' During the round btnDailyCall is disabled, so its being enabled again
                       ' marks the end. Up to 150 s are allowed for this.
                       main.btnDailyCall.PerformClick()
                       Assert.True(Until(150000, Function() main.btnDailyCall.Enabled))
                       Assert.True(File.Exists(Path.Combine(Dir, "reports", "OUTGOING", "Izmir2325551234" & Today & ".txt")))
                       Assert.True(File.Exists(Path.Combine(Dir, "reports", "OUTGOING", "LOG" & Today & ".txt")))
                       ' The site's status in the list changes from "Modem Error" to "Normal"
                       ' after a successful call.
                       Assert.Contains("<durum>Normal</durum>", File.ReadAllText(Path.Combine(Dir, "BASELIST.xml")))
                       ' Exactly one log line for the number shows the single site was called only
                       ' once in the round.
                       Assert.Single(File.ReadAllLines(Path.Combine(Dir, "reports", "OUTGOING", "LOG" & Today & ".txt")).Where(Function(l) l.Contains("-- 5551234 : ")))
                       ' With the archive box checked, btnChange still lists one entry, the single
                       ' site called today.
                       main.ChkBoxArsiv.Checked = True
                       main.btnChange.PerformClick()
                       Assert.Equal(1, main.lstNoktalar.Items.Count)
                   Finally
                       Done(main)
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub ScheduleIsSavedAndTheWatcherStartsTheRoundAtItsMinuteAndStopStopsIt()
        Ui.Run(Sub()
                   Dim main = Modem(Site)
                   Try
                       ' The test waits while the seconds are past 50, so the hour and minute set
                       ' next are still current when the schedule watcher checks.
                       While Now.Second > 50 : Pump(500) : End While
                       main.cmbSaat.Text = Now.ToString("HH") : main.cmbDakika.Text = Now.ToString("mm")
                       main.chkMainPeryodik.Checked = True
                       main.btnKaydet.PerformClick()
                       ' The schedule is saved to settings.ini as "HH:mm" under the saat key of
                       ' the Settings section.
                       Assert.Equal(Now.ToString("HH:mm"), New IniFile(Path.Combine(Dir, "settings.ini")).GetString("Settings", "saat", ""))
                       ' The watcher starting the round disables btnDailyCall within 3 s, and the
                       ' dial of the site's number reaches the device within 15 s.
                       Assert.True(Until(3000, Function() Not main.btnDailyCall.Enabled))
                       Assert.True(Until(15000, Function() Ctl("rx 50").Contains("AT: ATDT5551234")))
                       main.btnDailyStop.PerformClick()
                       Assert.True(main.btnDailyCall.Enabled)
                   Finally
                       ' The schedule is taken off again, else the next test's window starts a round in this minute.
                       main.chkMainPeryodik.Checked = False : main.btnKaydet.PerformClick()
                       Done(main)
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub IncomingAlarmCallsAreAnsweredRecordedAndForwardedBySmsToTheSitesGsmNumber()
        Ui.Run(Sub()
                   Dim main = Modem(Site)
                   Try
                       ' The device is made to report an incoming call. The window answers it and
                       ' sends one SMS, counted by Ctl("sms").
                       Ctl("ring 4")
                       Assert.True(Until(60000, Function() Ctl("sms") = "1"))
                       ' The SMS starts with the site's GSM1 number and a tab, followed by text
                       ' containing the site ID.
                       Assert.StartsWith("05321112233" & vbTab, Ctl("sms 1"))
                       Assert.Contains("SITE-0001", Ctl("sms 1"))
                       ' The call is also recorded in the day's XML archive under
                       ' Reports/INCOMING.
                       Assert.Contains("<siteId>SITE-0001</siteId>", File.ReadAllText(Path.Combine(Dir, "Reports", "INCOMING", "RECEIVE" & Today & ".xml")))
                       Ctl("ring 4")
                       Assert.True(Until(60000, Function() Ctl("sms") = "2"))
                       ' After a second call, btnIncoming lists both recorded calls.
                       main.btnIncoming.PerformClick()
                       Assert.Equal(2, main.lstGelenAramalar.Items.Count)
                   Finally
                       Done(main)
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub WithAlarmSmsByGsmModemTheIncomingCallsSmsGoesOutOnTheGsmPort()
        Const Sms As String = "/tmp/rainbow-gsm/sms.txt"
        ' A second device instance is set up on its own tty, port and run folder. It writes any
        ' SMS it is given to the Sms file.
        Const Gsm As String = "DEVICE_TTY=/dev/ttyUSB8 DEVICE_PORT=7011 DEVICE_RUN=/tmp/rainbow-gsm DEVICE_MODEM=1 DEVICE_SMS=" & Sms
        Ui.Run(Sub()
                   ' Any leftover instance is stopped and its old SMS file removed before
                   ' starting, so File.Exists waits only for this test's message.
                   Shell("stop", Gsm)
                   File.Delete(Sms)
                   Shell("start", Gsm)
                   ' The settings action replaces the default, turning on chkGSM and choosing the
                   ' second device's port for SMS.
                   Dim main = Modem(Site, Sub(s)
                                              s.chkGSM.Checked = True
                                              s.cmbGSMport.SelectedIndex = s.cmbGSMport.FindStringExact("/dev/ttyUSB8")
                                          End Sub)
                   Try
                       Ctl("ring 4")
                       Assert.True(Until(60000, Function() File.Exists(Sms)))
                       Dim sent = File.ReadAllText(Sms)
                       Assert.StartsWith("05321112233" & vbTab, sent)
                       Assert.Contains("SITE-0001", sent)
                       ' The main device sent no SMS, so the message went out on the GSM port
                       ' only.
                       Assert.Equal("0", Ctl("sms"))
                       ' The call ends before the window closes: the next test's window shares modemAcildi.
                       Assert.True(Until(30000, Function() Not modemAcildi))
                   Finally
                       ' SerialPortTwo, the GSM port, is closed as well as the main port, before
                       ' the second device is stopped.
                       main.SerialPortTwo.Close()
                       Done(main)
                       Shell("stop", Gsm)
                   End Try
               End Sub)
    End Sub
End Class
