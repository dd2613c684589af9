Imports System.Linq

''' <summary>Jobs of the main window's tool buttons: device language manager, gauge selection, program settings, tray, closing.</summary>
Public Class ToolsTests
    ''' <summary>Runs action on every tick of a UI timer (it fires inside a modal loop too) until it returns True.</summary>
    Private Shared Sub Every(action As Func(Of Boolean))
        ' The timer is stopped before action runs, so a second tick cannot run action again while
        ' the first call is still inside a modal loop it opened; it restarts only on False.
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               t.Stop()
                               If Not action() Then t.Start()
                           End Sub
        t.Start()
    End Sub

    Private Shared Function Top() As Form
        Return Application.OpenForms(Application.OpenForms.Count - 1)
    End Function

    ''' <summary>Once a message box is on top: its text into said, then OK.</summary>
    Private Shared Sub AnswerMessage(said As List(Of String))
        Every(Function()
                  Dim m = Top()
                  ' Mono's message box form is recognised by its type name.
                  If Not m.GetType().Name = "MessageBoxForm" Then Return False
                  said.Add(m.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(m))
                  ' Pressing the first button closes a one-button box and ends its modal loop.
                  m.Controls.OfType(Of Button)().First().PerformClick()
                  Return True
              End Function)
    End Sub

    ''' <summary>The test's own cleanup in place of Disconnect (its list box logging fails under Mono): port closed, flag reset, window closed.</summary>
    Private Shared Sub Release(main As frmMain)
        ' The port is closed first because the main window refuses to close while it is open, as
        ' the closing test shows.
        main.SerialPortOne.Close()
        isDeviceConnected = False
        main.Close()
    End Sub

    <Fact>
    Public Sub GaugeSelectionSavesTheVisibleGaugesAndTheMonitorShowsOnlyThose()
        ' The gauge XML is read up front so the Finally block can put it back after the test
        ' rewrites it.
        Dim xml = Application.StartupPath & "/J33Y01A.xml", saved = File.ReadAllText(xml)
        Try
            Ui.Run(Sub()
                       StartDevice("509-J")
                       Dim main = OpenMainWindow("509-J")
                       Dim said As New List(Of String)
                       ' Armed before the click below: the gauge selection form runs modally, so
                       ' that click returns only once the form closes.
                       Every(Function()
                                 Dim g = TryCast(Top(), frmGaugeSelect)
                                 If g Is Nothing Then Return False
                                 Assert.True(g.chkGF.Checked)
                                 g.chkGF.Checked = False
                                 ' The message handler is armed before OK, since saving shows one
                                 ' message box, which the count check below confirms.
                                 AnswerMessage(said)
                                 g.cmdOK.PerformClick()
                                 ' Cancel closes the form after OK has saved, ending the modal
                                 ' loop so the click below returns.
                                 g.cmdCancel.PerformClick()
                                 Return True
                             End Function)
                       main.btnGaugeSelection.PerformClick()
                       Assert.Equal(1, said.Count)
                       ' The lazy [\s\S]*? stops at the first visible element after the GF name,
                       ' so the captured word is GF's own flag.
                       Assert.Equal("False", Text.RegularExpressions.Regex.Match(File.ReadAllText(xml), "<name>GF</name>[\s\S]*?<visible>(\w+)").Groups(1).Value)
                       main.btnConnect.PerformClick()
                       main.btnStartSoftware.PerformClick()
                       Pump(500)
                       Dim monitor = Application.OpenForms.OfType(Of frmMonitor)().Single()
                       Assert.False(monitor.gbx_GF.Visible)
                       Assert.True(monitor.gbx_GVPU.Visible)
                       monitor.Close()
                       Release(main)
                   End Sub)
        Finally
            File.WriteAllText(xml, saved)
        End Try
    End Sub

    ''' <summary>
    ''' Minimized as a window manager does it (Xvfb has none): _NET_WM_STATE_HIDDEN, which Mono reads as Minimized.
    ''' Nothing here undoes it, so the state the program asks for is read from the form's own field.
    ''' </summary>
    <Fact>
    Public Sub TheTrayMenuRestoresTheMinimizedWindow()
        Ui.Run(Sub()
                   StartDevice("547")
                   Dim main = OpenMainWindow("547")
                   main.Text &= " (tray test)"
                   Pump(200)
                   Process.Start("xprop", "-name """ & main.Text & """ -f _NET_WM_STATE 32a -set _NET_WM_STATE _NET_WM_STATE_HIDDEN").WaitForExit()
                   Pump(300)
                   Assert.Equal(FormWindowState.Minimized, main.WindowState)
                   Assert.True(main.NotifyIcon1.Visible)
                   main.NotifyIcon1.ContextMenu.MenuItems(0).PerformClick()
                   Assert.Equal(FormWindowState.Normal, GetType(Form).GetField("window_state", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(main))
                   main.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub ClosingTheMainWindowIsRefusedWhileThePortIsOpen()
        Ui.Run(Sub()
                   StartDevice("547")
                   Dim main = OpenMainWindow("547"), said As New List(Of String)
                   main.btnConnect.PerformClick()
                   ' Armed before Close, which shows the must-disconnect message and keeps the
                   ' window open.
                   AnswerMessage(said)
                   main.Close()
                   Assert.Equal({LangBufferHash("strMustDisconnect")}, said)
                   Assert.True(main.Visible)
                   main.SerialPortOne.Close()
                   main.Close()
                   Assert.True(main.IsDisposed)
               End Sub)
    End Sub

    <Fact>
    Public Sub ProgramSettingsSaveTheNewModelAndPortAndTheMainWindowWorksWithThem()
        Ui.Run(Sub()
                   StartDevice("547")
                   ' The window opens as a 509-J with the audible warning on while the device was
                   ' started as 547, so the values checked afterwards come from the settings form.
                   Dim main = OpenMainWindow("509-J", Sub(s) s.chkAudibleWarning.Checked = True)
                   Every(Function()
                             Dim s = TryCast(Top(), frmSettings)
                             If s Is Nothing Then Return False
                             ' Device nodes sit one level below group nodes, so both levels are
                             ' flattened before the node titled 547 is picked.
                             s.tvDeviceList.SelectedNode = s.tvDeviceList.Nodes.Cast(Of TreeNode)().SelectMany(Function(g) g.Nodes.Cast(Of TreeNode)()).First(Function(n) n.Text = "547")
                             s.cmbComPort.SelectedIndex = s.cmbComPort.FindStringExact(Tty)
                             s.cmbGSMport.SelectedIndex = 0
                             s.chkAudibleWarning.Checked = False
                             s.cmdSave.PerformClick()
                             Return True
                         End Function)
                   main.btnProgramSettings.PerformClick()
                   Assert.Equal("False", New IniFile(Application.StartupPath & "\settings.ini").GetString("Settings", "audible", ""))
                   Assert.Equal("547", chooseDevice)
                   ' The language manager button, enabled for a 509-J at start, is expected to be
                   ' off for a 547.
                   Assert.False(main.Button2.Enabled)
                   main.btnConnect.PerformClick()
                   Assert.True(isDeviceConnected)
                   Assert.Equal(9600, main.SerialPortOne.BaudRate)
                   Release(main)
               End Sub)
    End Sub

    ''' <summary>Once a file dialog is on top: path as its file name, then Save/Open.</summary>
    Private Shared Sub AnswerFileDialog(path As String)
        Every(Function()
                  Dim d = Top()
                  ' A form whose title starts with Save or Open is treated as the file dialog;
                  ' anything else means it is not up yet.
                  If Not d.Text.StartsWith("Save") And Not d.Text.StartsWith("Open") Then Return False
                  Return Ui.AnswerFileDialog(d, path)
              End Function)
    End Sub

    Private Shared Function Hex(b As IEnumerable(Of Byte)) As String
        ' Each byte becomes two uppercase hex digits joined by spaces, e.g. bytes 65 and 171 give
        ' "41 AB", the format compared with Ctl's replies.
        Return String.Join(" ", b.Select(Function(x) x.ToString("X2")))
    End Function

    ''' <summary>The device language manager of a connected 509-J: manager runs inside Button2's modal loop.</summary>
    Private Shared Sub WithLanguageManager(work As Action(Of frmDeviceLanguageManager))
        Ui.Run(Sub()
                   Dim main = OpenMainWindow("509-J")
                   main.btnConnect.PerformClick()
                   ' Armed before Button2 because the manager's modal loop keeps that click from
                   ' returning; closing the manager ends the loop and lets cleanup run.
                   Every(Function()
                             Dim m = TryCast(Top(), frmDeviceLanguageManager)
                             If m Is Nothing Then Return False
                             work(m)
                             m.Close()
                             Return True
                         End Function)
                   main.Button2.PerformClick()
                   Release(main)
               End Sub)
    End Sub

    <Fact>
    Public Sub LanguageManagerReadsTheWholeDeviceTableAndSavesItToALngFile()
        StartDevice("509-J")
        ' Changing the device table before reading puts data written by this test inside the first
        ' 200 bytes compared below.
        Ctl("lpoke 100 41 42 43")
        Dim lng = Path.Combine(Path.GetTempPath(), "w-read.lng")
        File.Delete(lng)
        WithLanguageManager(Sub(m)
                                m.btnDownloadAll.PerformClick()
                                AnswerFileDialog(lng)
                                m.btnSaveToFile.PerformClick()
                            End Sub)
        Dim b = File.ReadAllBytes(lng)
        ' The whole table is 32768 bytes; its first 200 bytes and its last 64, from 32704 on, are
        ' compared with the device.
        Assert.Equal(32768, b.Length)
        Assert.Equal(Ctl("lpeek 0 200"), Hex(b.Take(200)))
        Assert.Equal(Ctl("lpeek 32704 64"), Hex(b.Skip(32704)))
    End Sub

    <Fact>
    Public Sub LanguageManagerOpensALngFileAndWritesItOnlyToADeviceWithTheSameId()
        StartDevice("509-J")
        ' The device's 64 bytes at 32704 are parsed from hex so a file can later carry those same
        ' values.
        Dim id = Ctl("lpeek 32704 64").Split(" "c).Select(Function(x) Convert.ToByte(x, 16)).ToArray()
        ' table(32767) declares 32768 zero bytes, the full table size, so the first file's last 64
        ' bytes do not match the device.
        Dim lng = Path.Combine(Path.GetTempPath(), "w-write.lng"), table(32767) As Byte
        Text.Encoding.ASCII.GetBytes("NEW TEXT").CopyTo(table, 0)
        File.WriteAllBytes(lng, table)
        Dim said As New List(Of String)
        WithLanguageManager(Sub(m)
                                AnswerFileDialog(lng)
                                m.btnOpenFromFile.PerformClick()
                                ' The 32768-byte file is split into 512 packs, and the first
                                ' language block starts with the text put at offset 0.
                                Assert.Equal(512, m.tmpDeviceLangBuffer.DataPack.Count)
                                Assert.Equal("NEW TEXT", Text.Encoding.ASCII.GetString(LangugaeManagment.DeviceLangBuffer.FirstLangBlock(0).LangBlockData, 0, 8))
                                ' The first save reuses the file whose last 64 bytes are zero, so
                                ' the device side refuses it with the not-same message.
                                AnswerFileDialog(lng)
                                AnswerMessage(said)
                                m.btnSaveToDevice.PerformClick()
                                id.CopyTo(table, 32704)
                                ' With the device's bytes copied in, a file one byte too long
                                ' (32769) is tried next and answered by the second message.
                                File.WriteAllBytes(lng & "3", table.Concat({CByte(0)}).ToArray())
                                AnswerFileDialog(lng & "3")
                                AnswerMessage(said)
                                m.btnSaveToDevice.PerformClick()
                                ' The correct 32768-byte file with matching bytes is written
                                ' without a message handler, since no message is expected.
                                File.WriteAllBytes(lng & "2", table)
                                AnswerFileDialog(lng & "2")
                                m.btnSaveToDevice.PerformClick()
                            End Sub)
        Assert.Equal({LangBufferHash("frm_LangEdit_packageNotSame"), LangBufferHash("frm_LangEdit_OpenfileFCancel")}, said)
        Assert.Equal(Hex(table.Take(64)), Ctl("lpeek 0 64"))
        ' The device's first 64 and last 128 bytes, from 32640, now equal the table, including the
        ' copied 64 bytes at 32704.
        Assert.Equal(Hex(table.Skip(32640)), Ctl("lpeek 32640 128"))
    End Sub
End Class
