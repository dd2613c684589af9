Imports System.IO.Ports

''' <summary>The device jobs of the main window and the monitor window, against the device stand-in.</summary>
Public Class DeviceTests
    ''' <summary>Connects the main window to the stand-in (audible alarm, auto-adjust clock as given).</summary>
    Private Function Connect(Optional autoAdjust As Boolean = False) As frmMain
        Dim main = OpenMainWindow("509-J", Sub(s)
                                               s.chkAudibleWarning.Checked = True
                                               s.chkAutoAdjust.Checked = autoAdjust
                                           End Sub)
        main.btnConnect.PerformClick()
        Pump(1000)
        Return main
    End Function

    ''' <summary>Answers every modal dialog with the given button, or fills a file dialog with the given path.</summary>
    Private Function Answer(reply As DialogResult, Optional file As String = "") As Timer
        Dim t As New Timer With {.Interval = 300}
        AddHandler t.Tick, Sub()
                               For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal).ToArray()
                                   Dim all = Descendants(f)
                                   Dim box = all.OfType(Of ComboBox)().FirstOrDefault(Function(c) c.Name = "fileNameComboBox")
                                   If box IsNot Nothing Then box.Text = file : reply = DialogResult.OK
                                   Dim b = all.OfType(Of Button)().FirstOrDefault(Function(x) x.DialogResult = reply OrElse (box IsNot Nothing AndAlso x.Name = "openSaveButton"))
                                   If b IsNot Nothing Then b.PerformClick() Else f.Close()
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    Private Function Descendants(c As Control) As List(Of Control)
        Dim l As New List(Of Control)
        For Each k As Control In c.Controls
            l.Add(k) : l.AddRange(Descendants(k))
        Next
        Return l
    End Function

    ''' <summary>Sets the stand-in's clock to 1 Jan 2001 with a clock write over the link.</summary>
    Private Sub SetDeviceClockTo2001()
        Using p As New SerialPort(Tty, 9600)
            p.Open()
            Dim f() As Byte = {&HAA, 9, 3, &H80, 1, 1, 1, 0, 0, 0, 0, 0, 0}
            f(12) = CByte(f.Take(12).Sum(Function(b) CInt(b)) And 255)
            p.Write(f, 0, f.Length)
            Threading.Thread.Sleep(300)
        End Using
        Assert.StartsWith("2001-01-01", Ctl("clock"))
    End Sub

    Private Function Monitor(main As frmMain, Optional button As Button = Nothing) As frmMonitor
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
                   Dim main = Connect()
                   Assert.True(main.SerialPortOne.IsOpen)
                   Assert.Equal(230, CInt(gaugeValues("networkVoltagePhaseR")))
                   Assert.Contains(CStr(LangBufferHash("AlarmsMLT547_0")).Split(","c)(0), main.TextBox1.Text)
                   main.chkMute.CheckState = CheckState.Checked
                   Assert.True(chkMuteChecked)
                   main.chkMute.CheckState = CheckState.Unchecked
                   Pump(700)
                   Assert.False(chkMuteChecked)
                   Assert.False(main.chkMute.Checked)
                   Dim t = Answer(DialogResult.OK)
                   main.btnDisconnect.PerformClick()
                   t.Stop()
                   Assert.False(main.SerialPortOne.IsOpen)
                   Assert.True(main.btnConnect.Enabled)
                   main.Close()
               End Sub)
    End Sub
End Class
