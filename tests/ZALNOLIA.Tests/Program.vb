Imports System.Net.Sockets

''' <summary>Starts the program as Sub main joins it, against the device stand-in of stubs/device.</summary>
Public Module Program
    Public ReadOnly Root As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", ".."))
    Private ReadOnly windows As New List(Of frmMain)
    Public ReadOnly Tty As String = If(Environment.GetEnvironmentVariable("DEVICE_TTY"), "/dev/ttyUSB9")
    Private ReadOnly CtlPort As Integer = CInt(If(Environment.GetEnvironmentVariable("DEVICE_CTL"), "7010"))

    ''' <summary>(Re)starts the stand-in for a model of the settings tree.</summary>
    Public Sub StartDevice(model As String, Optional extraEnv As String = "")
        Shell("stop")
        Shell("start", "DEVICE_MODEL='" & model & "' " & extraEnv)
    End Sub

    Public Sub Shell(verb As String, Optional env As String = "")
        Dim p = Process.Start(New ProcessStartInfo("bash", "-c ""env " & env & " bash stubs/device/start.sh " & verb & """") With {
            .WorkingDirectory = Root, .UseShellExecute = False, .RedirectStandardOutput = True})
        p.StandardOutput.ReadToEnd()
        p.WaitForExit()
    End Sub

    ''' <summary>One line to the stand-in's control port, its one-line answer back.</summary>
    Public Function Ctl(command As String) As String
        Using c As New TcpClient("127.0.0.1", CtlPort), s = c.GetStream(), r As New StreamReader(s), w As New StreamWriter(s)
            w.WriteLine(command)
            w.Flush()
            Return r.ReadLine()
        End Using
    End Function

    ''' <summary>The settings window saved with this model and the stand-in's port, then the main window shown.</summary>
    Public Function OpenMainWindow(model As String, Optional choose As Action(Of frmSettings) = Nothing) As frmMain
        ' The windows of earlier tests are closed as their user closes them, their timers stopped first,
        ' as the end of the program stops them, so that none of them writes to the log once it is closed;
        ' a hidden one stands in their place for the settings window, as at the program's start.
        For Each w In windows
            If Not w.IsDisposed AndAlso w.SerialPortOne.IsOpen Then w.btnDisconnect.PerformClick()
            w.SerialPortOne.Close()
            For Each field In GetType(frmMain).GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public)
                Dim timer = field.GetValue(w)
                If TypeOf timer Is Timer Then CType(timer, Timer).Stop()
                If TypeOf timer Is Timers.Timer Then CType(timer, Timers.Timer).Stop()
            Next
        Next
        Pump(300)
        For Each w In windows
            If Not w.IsDisposed Then w.Close()
            Try
                w.closeLogFile()
            Catch
            End Try
        Next
        If windows.Count > 0 Then mainForm = New frmMain()
        windows.Clear()
        ' The hidden one has no handle, so its trend-log timer would tick on a pool thread, where its DoEvents can hang
        ' Mono's message loop; the program holds one such window, each test here another, so its timer is stopped.
        mainForm.tmrLogXML.Stop()
        mainSettings = New frmSettings()
        mainSettings.Show()
        Pump(200)
        mainSettings.tvDeviceList.SelectedNode = FindNode(mainSettings.tvDeviceList.Nodes, model)
        mainSettings.cmbComPort.SelectedIndex = IndexOf(mainSettings.cmbComPort, Tty)
        mainSettings.cmbGSMport.SelectedIndex = 0
        If choose IsNot Nothing Then choose(mainSettings)
        mainSettings.cmdSave.PerformClick()
        Pump(200)
        If saveOptions Then
            mainForm = New frmMain()
            mainForm.Show()
            windows.Add(mainForm)
            Pump(500)
        End If
        Return mainForm
    End Function

    Private Function FindNode(nodes As TreeNodeCollection, text As String) As TreeNode
        For Each n As TreeNode In nodes
            If n.Text = text Then Return n
            Dim found = FindNode(n.Nodes, text)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    Private Function IndexOf(box As ComboBox, text As String) As Integer
        For i = 0 To box.Items.Count - 1
            If box.Items(i).ToString() = text Then Return i
        Next
        Return -1
    End Function
End Module
