Imports System.Reflection

''' <summary>The parameter windows of the 8-byte models, opened from the main window's btnParamSettings2, each job
''' through the window's own menu against the device stand-in.</summary>
Public Class ParameterWindows8Tests
    ' While the modal windows run, one timer answers the dialogs (file dialogs get the next name of files, message
    ' boxes are noted in shown and closed, the print dialog is confirmed) and one runs the steps in the window.
    Private ReadOnly files As New Queue(Of String), shown As New List(Of String), steps As New Queue(Of Action(Of Form))
    ''' <summary>
    ''' failure holds the first exception a step throws, and InWindow rethrows it once the window is
    ''' gone; window is the last parameter window a step ran in, so InWindow can dispose it.
    ''' </summary>
    Private failure As Exception, window As Form
    ''' <summary>
    ''' The process id in the name keeps two test processes from sharing one .prm file.
    ''' </summary>
    Private ReadOnly prm As String = Path.Combine(Path.GetTempPath(), "w8-" & Process.GetCurrentProcess().Id & ".prm")

    ''' <summary>
    ''' A type's GetField with NonPublic and Instance does not see private fields declared on its
    ''' base types, so the loop climbs BaseType until some type declares the name; if none does, t
    ''' ends as Nothing and the next call throws.
    ''' </summary>
    Private Shared Function Field(o As Object, name As String) As Object
        Dim t = o.GetType()
        Do Until t.GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance) IsNot Nothing
            t = t.BaseType
        Loop
        Return t.GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(o)
    End Function

    ''' <summary>
    ''' The form list is copied with ToList because closing a message box changes
    ''' Application.OpenForms during the loop.
    ''' </summary>
    Private Sub Answer(sender As Object, e As EventArgs)
        For Each f In Application.OpenForms.Cast(Of Form)().ToList()
            If f.GetType().Name = "DialogForm" AndAlso f.Visible Then
                Dim owner = Field(f, "owner")
                If TypeOf owner Is FileDialog AndAlso files.Count > 0 Then
                    ' The name is only peeked, and dequeued just when AnswerFileDialog reports
                    ' success, so a dialog that was not ready gets the same name on a later tick.
                    If AnswerFileDialog(f, files.Peek()) Then files.Dequeue()
                ElseIf TypeOf owner Is PrintDialog Then
                    CType(Field(owner, "accept_button"), Button).PerformClick()
                End If
            ElseIf f.GetType().Name = "MessageBoxForm" Then
                shown.Add(CStr(Field(f, "msgbox_text")))
                f.Close()
            End If
        Next
    End Sub

    ''' <summary>
    ''' One step runs per tick, on the last visible open form; while a dialog or message box is on
    ''' top, its name does not start with frmParameter and the step waits.
    ''' </summary>
    Private Sub NextStep(sender As Object, e As EventArgs)
        Dim f = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(x) x.Visible)
        If f Is Nothing OrElse Not f.Name.StartsWith("frmParameter") OrElse steps.Count = 0 Then Return
        window = f
        Try
            steps.Dequeue()(f)
        Catch ex As Exception
            ' The remaining steps are dropped and the window closed, so the test fails with this
            ' exception instead of waiting on later steps.
            failure = ex
            steps.Clear()
            f.Close()
        End Try
    End Sub

    ''' <summary>Opens the model's parameter window from the main window and runs the steps in it.</summary>
    Private Sub InWindow(ParamArray body() As Action(Of Form))
        ' Steps are queued before the click, because the window opens inside PerformClick and
        ' NextStep takes them from there.
        For Each s In body : steps.Enqueue(s) : Next
        Using t As New Timer With {.Interval = 100}
            AddHandler t.Tick, AddressOf NextStep
            t.Start()
            mainForm.btnParamSettings2.PerformClick()
            Pump(300)
        End Using
        ' Mono keeps a shown window and all its controls until it is disposed (closing a modal one only hides it); left
        ' so, they add up and slow each full collection that the main window's serial timer asks for.
        window?.Dispose()
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
        ' An empty queue shows that every step ran before the window went away.
        Assert.Empty(steps)
    End Sub

    Private Shared Function Box(f As Form, name As String) As Control
        ' Single fails the test when the name matches two controls, as well as when it matches
        ' none.
        Return f.Controls.Find(name, True).Single()
    End Function

    Private Shared Sub Click(f As Form, item As String)
        ' Menu items declared WithEvents are properties in VB, so they are looked up with
        ' GetProperty, public or not.
        CType(f.GetType().GetProperty(item, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(f), MenuItem).PerformClick()
    End Sub

    ''' <summary>The stand-in and the main window for the model, connected; the body runs while the dialogs are answered.</summary>
    Private Sub Connected(model As String, body As Action)
        Ui.Run(Sub()
                   Using d As New Timer With {.Interval = 50}
                       ' The answering timer starts before Connect, so dialogs raised while
                       ' connecting are answered; the Using stops it after body.
                       AddHandler d.Tick, AddressOf Answer
                       d.Start()
                       Connect(model)
                       body()
                   End Using
               End Sub)
    End Sub

    Private Shared Sub Connect(model As String)
        If mainForm IsNot Nothing AndAlso mainForm.Visible Then
            mainForm.btnDisconnect.PerformClick()
            mainForm.SerialPortOne.Close()
            mainForm.Close()
        End If
        StartDevice(model)
        OpenMainWindow(model)
        mainForm.btnConnect.PerformClick()
        Pump(800)
    End Sub

    ''' <summary>Read, shown values, one value changed and written, .prm saved and opened again.</summary>
    Private Sub ReadWriteSaveOpen(name As String, addr As Integer, shownAs As Func(Of Integer, String), newText As String, newByte As Integer)
        ' Ctl returns the byte as hex, e.g. "5A", read here as 90 to compare against the box and
        ' to restore it later.
        Dim before = Convert.ToInt32(Ctl("peek " & addr & " 1"), 16)
        InWindow(Sub(f) Click(f, "MenuItem2"),
                 Sub(f)
                     Assert.Equal(shownAs(before), Box(f, name).Text)
                     Box(f, name).Text = newText
                     Click(f, "MenuItem5")
                 End Sub)
        Pump(500)
        Assert.Equal(newByte.ToString("X2"), Ctl("peek " & addr & " 1"))
        File.Delete(prm)
        files.Enqueue(prm)
        InWindow(Sub(f) Click(f, "MenuItem2"), Sub(f) Click(f, "MenuItem6"))
        Dim image = File.ReadAllBytes(prm)
        Assert.Equal(Ctl("peek 0 256"), BitConverter.ToString(image, 0, 256).Replace("-", " "))
        ' Putting the old byte back in the file means the box shows the old value after Open only
        ' if the window took it from the file, not from the device.
        image(addr) = CByte(before)
        File.WriteAllBytes(prm, image)
        files.Enqueue(prm)
        InWindow(Sub(f) Click(f, "MenuItem3"),
                 Sub(f)
                     Assert.Equal(shownAs(before), Box(f, name).Text)
                     Click(f, "MenuItem8")
                 End Sub)
        Assert.Contains(LangBufferHash("strMainSaved"), shown)
        Assert.DoesNotContain(LangBufferHash("createTabControlRelDef_ex"), shown)
    End Sub

    <Theory>
    <InlineData("307", "txtpgm6")>
    <InlineData("517", "txtpgm4")>
    <InlineData("217", "txtpgm6")>
    <InlineData("215", "txtpgm4")>
    <InlineData("227", "txtpgm4")>
    <InlineData("327", "txtpgm6")>
    Public Sub WindowReadsWritesSavesAndOpens(model As String, genLow As String)
        ' Byte 218 is shown doubled with one decimal: 90 reads as "180.0"; typing "360" must store
        ' 180, i.e. "B4".
        Connected(model, Sub() ReadWriteSaveOpen(genLow, 218, Function(v) FormatNumber(v * 2, 1), "360", 180))
    End Sub

    ''' <summary>The run hours typed in the window's hours box are written as the device's hour counter (hundredths at
    ''' 40-44: zero bits of 40-41, then 16s, 4096s, 1048576s); 2000 h are 200000 = 48 * 4096 + 212 * 16.</summary>
    <Theory>
    <InlineData("215")>
    <InlineData("227")>
    Public Sub WindowWritesTheRunHoursAsTheHourCounter(model As String)
        Connected(model, Sub()
                             InWindow(Sub(f) Click(f, "MenuItem2"),
                                      Sub(f)
                                          ' The hours box is found by name prefix across all tab
                                          ' pages; Single requires exactly one.
                                          Dim hours = CType(Box(f, "TabControl1"), TabControl).TabPages.Cast(Of TabPage)().SelectMany(Function(p) p.Controls.Cast(Of Control)()).Single(Function(c) c.Name.StartsWith("txtcalsaat"))
                                          hours.Text = "2000"
                                          ' OnLeave is protected, so it is invoked by reflection
                                          ' to run the window's leave handling, which no focus
                                          ' change triggers in the test.
                                          GetType(Control).GetMethod("OnLeave", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(hours, {EventArgs.Empty})
                                          Click(f, "MenuItem5")
                                      End Sub)
                             Pump(500)
                             ' 200000 hundredths split as 212 in byte 42 (D4) and 48 in byte 43
                             ' (30), with 0 in byte 44 and FF kept in bytes 40 and 41.
                             Assert.Equal("FF FF D4 30 00", Ctl("peek 40 5"))
                         End Sub)
    End Sub

    <Fact>
    Public Sub Window217WritesAnInputDefinitionToTheDevice()
        Connected("217", Sub()
                             Assert.Equal("00", Ctl("peek 178 1"))
                             InWindow(Sub(f) Click(f, "MenuItem2"),
                                      Sub(f)
                                          CType(Box(f, "TabControl1"), TabControl).TabPages(1).Controls.OfType(Of ComboBox)().First().SelectedIndex = 3
                                          Click(f, "MenuItem5")
                                      End Sub)
                             Pump(500)
                             Assert.Equal("03", Ctl("peek 178 1"))
                         End Sub)
    End Sub

    <Theory>
    <InlineData("307")>
    <InlineData("215")>
    <InlineData("217")>
    <InlineData("227")>
    Public Sub PrintToFileWritesParametersTxtAndHandsItToNotepad(model As String)
        Dim log = Path.GetTempFileName()
        Environment.SetEnvironmentVariable("NOTEPAD_LOG", log)
        ' Deleting parameters.txt first makes sure the file read below comes from this run.
        File.Delete("parameters.txt")
        Connected(model, Sub()
                             InWindow(Sub(f) Click(f, "MenuItem2"), Sub(f) Click(f, "MenuItem12"), Sub(f) Click(f, "MenuItem8"))
                             ' The file must contain the low-generator value formatted as the
                             ' window shows it, byte 218 doubled with one decimal.
                             Assert.Contains(FormatNumber(Convert.ToInt32(Ctl("peek 218 1"), 16) * 2, 1), File.ReadAllText("parameters.txt"))
                         End Sub)
        ' The log named by NOTEPAD_LOG must end with the name of the file handed on.
        Assert.EndsWith("parameters.txt", File.ReadAllText(log).Trim())
    End Sub

    <Theory>
    <InlineData("307")>
    <InlineData("215")>
    <InlineData("217")>
    <InlineData("227")>
    Public Sub PrintSendsTheParametersToTheChosenPrinter(model As String)
        Dim pdf = Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")
        Dim start = DateTime.Now
        ' A print counts only if some file in the PDF folder under HOME was written after start.
        Dim printed = Function() Directory.Exists(pdf) AndAlso Directory.GetFiles(pdf).Any(Function(x) File.GetLastWriteTime(x) > start)
        Connected(model, Sub()
                             InWindow(Sub(f) Click(f, "MenuItem2"), Sub(f) Click(f, "MenuItem13"), Sub(f) Click(f, "MenuItem8"))
                             ' The job is polled up to 50 times 200 ms, about ten seconds, before
                             ' the assertion.
                             For i = 1 To 50
                                 If printed() Then Exit For
                                 Pump(200)
                             Next
                         End Sub)
        Assert.True(printed())
    End Sub
End Class
