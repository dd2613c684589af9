Imports System.Drawing
Imports System.Reflection

''' <summary>Parameter windows of the 32-byte models, opened from the main window's btnParamSettings2, their menu jobs
''' against the device stand-in.</summary>
Public Class ParameterWindows547Tests
    Private Shared ReadOnly Prm As String = Path.Combine(Path.GetTempPath(), "w11-test.prm")
    Private Shared fileAnswer As String = Prm
    Private Const Hidden = BindingFlags.NonPublic Or BindingFlags.Instance
    Private Shared ReadOnly Messages As New List(Of String)

    ''' <summary>Answers the modal dialogs a job shows: message boxes are noted and closed, file dialogs take Prm.</summary>
    Private Shared Sub Answer()
        For Each f In Application.OpenForms.Cast(Of Form)().ToList()
            If f.GetType().Name = "MessageBoxForm" Then
                Messages.Add(CStr(f.GetType().GetField("msgbox_text", Hidden).GetValue(f)))
                f.Close()
            ElseIf f.GetType().Name = "DialogForm" AndAlso f.Visible AndAlso TypeOf f.GetType().GetField("owner", Hidden).GetValue(f) Is FileDialog Then
                AnswerFileDialog(f, fileAnswer)
            ElseIf f.GetType().Name = "DialogForm" AndAlso f.Visible AndAlso TypeOf f.GetType().GetField("owner", Hidden).GetValue(f) Is PrintDialog Then
                CType(GetType(PrintDialog).GetField("accept_button", Hidden).GetValue(f.GetType().GetField("owner", Hidden).GetValue(f)), Button).PerformClick()
            End If
        Next
    End Sub

    ''' <summary>Stand-in and main window for the model, connected; dialogs answered until Done.</summary>
    Private Shared Sub Connect(model As String)
        StartDevice(model)
        answerer = New Timer With {.Interval = 50, .Enabled = True}
        AddHandler answerer.Tick, AddressOf Answer
        ' A late Log call of an earlier (closed) main window reopens the log file; the new window's Load needs it free.
        For Each m In mains
            Try
                m.closeLogFile()
            Catch
            End Try
        Next
        mains.Add(OpenMainWindow(model))
        mainForm.btnConnect.PerformClick()
        Pump(800)
        Assert.True(isDeviceConnected)
        Messages.Clear()
    End Sub

    Private Shared answerer As Timer, mains As New List(Of frmMain)

    Private Shared Sub Done()
        mainForm.btnDisconnect.PerformClick()
        mainForm.Close()
        answerer.Dispose()
    End Sub

    ''' <summary>Opens the model's parameter window (modal) with btnParamSettings2 and runs body inside it.</summary>
    Private Shared Sub InWindow(Of T As Form)(body As Action(Of T))
        Dim failure As Exception = Nothing, ran = False, shown As T = Nothing
        Using tm As New Timer With {.Interval = 100}
            AddHandler tm.Tick, Sub()
                                    Dim f = Application.OpenForms.OfType(Of T).FirstOrDefault()
                                    If f Is Nothing OrElse Not f.Visible OrElse ran Then Return
                                    ran = True
                                    shown = f
                                    tm.Stop()
                                    Try
                                        body(f)
                                    Catch ex As Exception
                                        failure = ex
                                    End Try
                                    If Not f.IsDisposed AndAlso f.Visible Then f.Close()
                                End Sub
            tm.Start()
            mainForm.btnParamSettings2.PerformClick()
        End Using
        ' Mono keeps a shown window and all its controls until it is disposed (closing a modal one only hides it); left
        ' so, they add up and slow each full collection that the main window's serial timer asks for.
        shown?.Dispose()
        Assert.True(ran, "no parameter window opened")
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ''' <summary>Saves the window's image with save (its own menu item) to Prm; the file holds the image from 0 to the
    ''' stand-in's length; then sets one byte of the file and opens it with the open item: the box shows it.</summary>
    Private Shared Sub PrmRoundTrip(Of T As Form)(save As Func(Of T, MenuItem), open As Func(Of T, MenuItem), box As String, address As Integer, length As Integer)
        File.Delete(Prm)
        InWindow(Of T)(Sub(f)
                           Read(f)
                           save(f).PerformClick()
                       End Sub)
        Assert.Contains(LangBufferHash("strMainSaved"), Messages)
        Dim image = File.ReadAllBytes(Prm)
        Assert.Equal(Ctl("peek 0 " & length), String.Join(" ", image.Take(length).Select(Function(b) b.ToString("X2"))))
        image(address) = CByte(image(address) + 3)
        File.WriteAllBytes(Prm, image)
        InWindow(Of T)(Sub(f)
                           open(f).PerformClick()
                           Assert.Equal(image(address).ToString(), f.Controls.Find(box, True).First().Text)
                       End Sub)
    End Sub

    ''' <summary>Reads the device into the window, runs its print-to-file item: parameters.txt holds the boxes' values
    ''' and goes to Notepad.</summary>
    Private Shared Sub PrintsToFile(Of T As Form)(model As String, print As Func(Of T, MenuItem), box As String)
        Connect(model)
        Dim log = Path.Combine(Path.GetTempPath(), "w11-notepad.log")
        File.Delete(log)
        Environment.SetEnvironmentVariable("NOTEPAD_LOG", log)
        InWindow(Of T)(Sub(f)
                           Read(f)
                           Dim shown = f.Controls.Find(box, True).First().Text
                           print(f).PerformClick()
                           Assert.Contains(LangBufferHash("strParamFileCreated"), Messages)
                           Assert.Contains(vbTab & shown & Environment.NewLine, File.ReadAllText("parameters.txt"))
                       End Sub)
        Pump(1000)
        Assert.EndsWith("parameters.txt", File.ReadAllText(log).Trim())
        Done()
    End Sub

    ''' <summary>Reads the device into the window, runs its print item: the default printer (cups-pdf) takes a job.</summary>
    Private Shared Sub Prints(Of T As Form)(model As String, print As Func(Of T, MenuItem))
        Connect(model)
        Dim jobs = Function() Process.Start(New ProcessStartInfo("lpstat", "-W all -o PDF") With {.UseShellExecute = False, .RedirectStandardOutput = True}).StandardOutput.ReadToEnd().Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Length
        Dim before = jobs()
        InWindow(Of T)(Sub(f)
                           Read(f)
                           print(f).PerformClick()
                       End Sub)
        Assert.Equal(before + 1, jobs())
        Done()
    End Sub

    ''' <summary>Logo item: the logo editor reads a picture with one black pixel (0,0) and writes it: 32 logo parts
    ''' (code 0x36) reach the stand-in, the first starting with that pixel's bit.</summary>
    Private Shared Sub SendsTheLogo(Of T As Form)(model As String, logo As Func(Of T, MenuItem))
        Connect(model)
        fileAnswer = Path.Combine(Path.GetTempPath(), "w11-logo.dat")
        Using bmp As New Bitmap(128, 64)
            Graphics.FromImage(bmp).Clear(Color.White)
            bmp.SetPixel(0, 0, Color.Black)
            bmp.Save(fileAnswer, Imaging.ImageFormat.Bmp)
        End Using
        Try
            InWindow(Of T)(Sub(f)
                               Dim tm As New Timer With {.Interval = 100, .Enabled = True}
                               AddHandler tm.Tick, Sub()
                                                       Dim l = Application.OpenForms.OfType(Of frmLogo).FirstOrDefault()
                                                       If l Is Nothing OrElse Not l.Visible Then Return
                                                       tm.Dispose()
                                                       l.btnRead.PerformClick()
                                                       l.btnWrite.PerformClick()
                                                       l.Close()
                                                   End Sub
                               logo(f).PerformClick()
                           End Sub)
        Finally
            fileAnswer = Prm
        End Try
        Dim parts = Ctl("rx 60").Split("|"c).Select(Function(x) x.Trim()).Where(Function(x) x.StartsWith("AA 22 36")).ToList()
        Assert.Equal(32, parts.Count)
        Assert.StartsWith("AA 22 36 00 00 01 00", parts(0))
        Done()
    End Sub

    Private Shared Sub Read(f As Form)
        f.GetType().GetMethod("MenuItem2_Click", Hidden).Invoke(f, {Nothing, EventArgs.Empty})
    End Sub

    Private Shared Function Box(f As Form, name As String) As Control
        Return f.Controls.Find(name, True).First()
    End Function


    ''' <summary>Read (MenuItem2): HOLDOFF (image 208) shown; changed and written with write: the stand-in holds it;
    ''' then the .prm round trip.</summary>
    Private Shared Sub ReadsWritesAndRoundTrips(Of T As Form)(model As String, write As Func(Of T, MenuItem), save As Func(Of T, MenuItem), open As Func(Of T, MenuItem), Optional boxName As String = "txtpgm04", Optional optionByte As String = Nothing)
        Connect(model)
        If optionByte IsNot Nothing Then Ctl("poke 236 " & optionByte)
        InWindow(Of T)(Sub(f)
                           Read(f)
                           Assert.Equal(CInt("&H" & Ctl("peek 208 1")).ToString(), Box(f, boxName).Text)
                           Box(f, boxName).Text = "17"
                           write(f).PerformClick()
                           Assert.Equal("11", Ctl("peek 208 1"))
                           ' The option bits of byte 236 shown on tab 0 are written back to their own bits.
                           If optionByte IsNot Nothing Then Assert.Equal(optionByte, Ctl("peek 236 1"))
                       End Sub)
        PrmRoundTrip(save, open, boxName, 208, 768)
        Done()
    End Sub

    <Fact>
    Public Sub Window547ReadsWritesAndRoundTripsPrm()
        Ui.Run(Sub() ReadsWritesAndRoundTrips(Of frmParameters547)("GPK-540", Function(f) f.miSavingToDevice, Function(f) f.MenuItem6, Function(f) f.MenuItem17))
    End Sub

    <Fact>
    Public Sub Window547PrintsToFile()
        Ui.Run(Sub() PrintsToFile(Of frmParameters547)("547", Function(f) f.MenuItem12, "txtpgm04"))
    End Sub

    <Fact>
    Public Sub Window547Prints()
        Ui.Run(Sub() Prints(Of frmParameters547)("547", Function(f) f.MenuItem13))
    End Sub

    <Fact>
    Public Sub Window547SendsTheLogo()
        Ui.Run(Sub() SendsTheLogo(Of frmParameters547)("547", Function(f) f.MenuItem18))
    End Sub

    <Fact>
    Public Sub Window557ReadsWritesAndRoundTripsPrm()
        Ui.Run(Sub() ReadsWritesAndRoundTrips(Of frmParameters557)("557", Function(f) f.MenuItem5, Function(f) f.MenuItem6, Function(f) f.MenuItem3))
    End Sub

    <Fact>
    Public Sub Window557SendsTheLogo()
        Ui.Run(Sub() SendsTheLogo(Of frmParameters557)("557", Function(f) f.MenuItem18))
    End Sub

    <Fact>
    Public Sub Window543ReadsWritesAndRoundTripsPrm()
        Ui.Run(Sub() ReadsWritesAndRoundTrips(Of frmParameters543)("543", Function(f) f.miSavingToDevice, Function(f) f.MenuItem6, Function(f) f.MenuItem17))
    End Sub

    <Fact>
    Public Sub Window543PrintsToFile()
        Ui.Run(Sub() PrintsToFile(Of frmParameters543)("543", Function(f) f.MenuItem12, "txtpgm04"))
    End Sub

    <Fact>
    Public Sub Window543Prints()
        Ui.Run(Sub() Prints(Of frmParameters543)("543", Function(f) f.MenuItem13))
    End Sub

    <Fact>
    Public Sub Window543SendsTheLogo()
        Ui.Run(Sub() SendsTheLogo(Of frmParameters543)("543", Function(f) f.MenuItem18))
    End Sub

    <Fact>
    Public Sub Window553ReadsWritesAndRoundTripsPrm()
        Ui.Run(Sub() ReadsWritesAndRoundTrips(Of frmParameters553)("553", Function(f) f.miSavingToDevice, Function(f) f.MenuItem6, Function(f) f.MenuItem14, optionByte:="40"))
    End Sub

    <Fact>
    Public Sub Window553SendsTheLogo()
        Ui.Run(Sub() SendsTheLogo(Of frmParameters553)("553", Function(f) f.MenuItem15))
    End Sub

    <Theory>
    <InlineData("309-CAN", "txtpgm04")>
    <InlineData("379", "txtpgm03")>
    <InlineData("209", "txtpgm04")>
    Public Sub Window309ReadsWritesAndRoundTripsPrm(model As String, boxName As String)
        Ui.Run(Sub() ReadsWritesAndRoundTrips(Of frmParameters309)(model, Function(f) f.miSavingToDevice, Function(f) f.MenuItem6, Function(f) f.MenuItem14, boxName))
    End Sub

    <Fact>
    Public Sub Window309SendsTheLogo()
        Ui.Run(Sub() SendsTheLogo(Of frmParameters309)("309", Function(f) f.MenuItem15))
    End Sub

    ''' <summary>Event log item: the log is read from the stand-in and written as the .xls report.</summary>
    <Fact>
    Public Sub Window309WritesTheEventLogReport()
        Ui.Run(Sub()
                   Connect("309")
                   fileAnswer = Path.Combine(Path.GetTempPath(), "w11-events.xls")
                   File.Delete(fileAnswer)
                   Try
                       InWindow(Of frmParameters309)(Sub(f)
                                                         f.mItemEventLog.PerformClick()
                                                         Pump(1000)
                                                     End Sub)
                       Dim report = File.ReadAllLines(fileAnswer)
                       Assert.StartsWith("EVENT TYPE" & vbTab & "DATE", report(0))
                       Assert.StartsWith("Mode Change" & vbTab, report(1))
                   Finally
                       fileAnswer = Prm
                   End Try
                   Done()
               End Sub)
    End Sub
End Class
