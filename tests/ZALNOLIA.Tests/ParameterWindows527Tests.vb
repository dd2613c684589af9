Imports System.Reflection

''' <summary>Parameter windows of the 527/537 models (frmParameter527, frmParameters507J, frmParameters517J), opened from the main window, against the stand-in.</summary>
Public Class ParameterWindows527Tests
    Private Const Hidden = BindingFlags.NonPublic Or BindingFlags.Instance

    ''' <summary>Answers the modal dialogs a job shows: message boxes are closed (texts kept), file dialogs take the next name.</summary>
    Private Class Dialogs
        Implements IDisposable
        Public ReadOnly Messages As New List(Of String), Files As New Queue(Of String)
        Private WithEvents Tmr As New Timer With {.Interval = 50, .Enabled = True}

        Private Sub Answer() Handles Tmr.Tick
            For Each f In Application.OpenForms.Cast(Of Form)().ToList()
                If f.GetType().Name = "MessageBoxForm" Then
                    Messages.Add(CStr(f.GetType().GetField("msgbox_text", Hidden).GetValue(f)))
                    f.Close()
                ElseIf f.GetType().Name = "DialogForm" AndAlso f.Visible Then
                    Dim d = f.GetType().GetField("owner", Hidden).GetValue(f)
                    If TypeOf d Is PrintDialog Then
                        ' A print dialog is accepted by clicking its private accept_button.
                        CType(GetType(PrintDialog).GetField("accept_button", Hidden).GetValue(d), Button).PerformClick()
                    ElseIf TypeOf d Is FileDialog AndAlso Files.Count > 0 Then
                        ' Before a name is entered, any selection in the dialog's private file
                        ' view is cleared.
                        CType(GetType(FileDialog).GetField("mwfFileView", Hidden).GetValue(d), ListView).SelectedItems.Clear()
                        ' As with message boxes, the file name is dequeued only after
                        ' AnswerFileDialog reports success.
                        If AnswerFileDialog(f, Files.Peek()) Then Files.Dequeue()
                    End If
                End If
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Tmr.Dispose()
        End Sub
    End Class

    ''' <summary>Stand-in and main window for the model, connected.</summary>
    Private Shared Sub Connect(model As String)
        StartDevice(model)
        OpenMainWindow(model)
        mainForm.btnConnect.PerformClick()
        ' Connecting is given 800 ms of pumping before the connection flag is checked.
        Pump(800)
        Assert.True(isDeviceConnected)
    End Sub

    ''' <summary>Opens the model's window with btnParamSettings2 and runs the body inside its modal loop.</summary>
    Private Shared Sub InWindow(body As Action(Of Form))
        ' This works like the shared Inside helper. The window is found by the fixed
        ' "frmParameter" prefix without a visibility test and is opened with btnParamSettings2.
        Dim failure As Exception = Nothing, ran = False, shown As Form = Nothing
        Using tmr As New Timer With {.Interval = 100}
            AddHandler tmr.Tick, Sub()
                                     Dim w = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Name.StartsWith("frmParameter"))
                                     If w Is Nothing OrElse ran Then Return
                                     ran = True
                                     shown = w
                                     tmr.Stop()
                                     Try
                                         body(w)
                                     Catch ex As Exception
                                         failure = ex
                                     End Try
                                     ' Closing ends the modal loop so PerformClick returns. This
                                     ' is skipped if the body already closed the window.
                                     If Not w.IsDisposed AndAlso w.Visible Then w.Close()
                                 End Sub
            tmr.Start()
            mainForm.btnParamSettings2.PerformClick()
        End Using
        ' Mono keeps a shown window and all its controls until it is disposed (closing a modal one only hides it); left
        ' so, they add up and slow each full collection that the main window's serial timer asks for.
        shown?.Dispose()
        Assert.True(ran, "no parameter window opened")
        ' The failure caught inside the tick is rethrown here with the original as its inner
        ' exception.
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    Private Shared Function Box(w As Form, name As String) As TextBox
        Return CType(w.Controls.Find(name, True).First(), TextBox)
    End Function

    Private Shared Function Item(w As Form, name As String) As MenuItem
        ' A menu item is fetched from the non-public property VB generates for its WithEvents
        ' field.
        Return CType(w.GetType().GetProperty(name, Hidden).GetValue(w), MenuItem)
    End Function

    Private Shared Function Peek(address As Integer) As Integer
        ' One device byte is read and its hex answer parsed in base 16.
        Return Convert.ToInt32(Ctl("peek " & address & " 1"), 16)
    End Function

    <Theory>
    <InlineData("GPK-500", "frmParameter527", "txtpgm23")>
    <InlineData("TJ-507", "frmParameters507J", "txtpgm23")>
    <InlineData("517-J", "frmParameters517J", "txtpgm21")>
    Public Sub WindowReadsChangesWritesAndRoundTripsAPrmFile(model As String, window As String, holdOff As String)
        Ui.Run(Sub()
                   Using d As New Dialogs
                       Connect(model)
                       ' Each model gets its own file in a prm527 temp folder. CreateDirectory
                       ' also returns the folder when it already exists.
                       Dim prm = Path.Combine(Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "prm527")).FullName, model & ".prm")
                       File.Delete(prm)
                       ' Read, check a shown value against the stand-in, change the hold-off timer (byte 208) and write.
                       InWindow(Sub(w)
                                    Assert.Equal(window, w.Name)
                                    Item(w, "MenuItem2").PerformClick()
                                    ' The hold-off box differs by model: txtpgm21 for 517-J,
                                    ' txtpgm23 for the others.
                                    Assert.Equal(Peek(208).ToString(), Box(w, holdOff).Text)
                                    Box(w, holdOff).Text = "12"
                                    Dim hours = Box(w, "txtcalsaatpgm4")
                                    hours.Text = "70"
                                    ' OnLeave is protected, so it is invoked by reflection to run
                                    ' the hours box's leave handling as if focus had left. This
                                    ' happens before MenuItem5 writes.
                                    GetType(Control).GetMethod("OnLeave", Hidden).Invoke(hours, {EventArgs.Empty})
                                    Item(w, "MenuItem5").PerformClick()
                                End Sub)
                       ' After MenuItem5, byte 208 reads 12, the value typed into the hold-off
                       ' box.
                       Assert.Equal(12, Peek(208))
                       ' 70 hours are 7000 hundredths: 8 zero bits in bytes 40-41, 7000 \ 16 Mod 256 = &HB5, 7000 \ 4096 = 1, 0.
                       Assert.Equal({"00", "FF"}, Ctl("peek 40 2").Split(" "c).OrderBy(Function(x) x))
                       Assert.Equal("B5 01 00", Ctl("peek 42 3"))
                       ' Read again and save to a .prm file; the file holds the device image.
                       d.Files.Enqueue(prm)
                       InWindow(Sub(w)
                                    Item(w, "MenuItem2").PerformClick()
                                    Item(w, "MenuItem6").PerformClick()
                                End Sub)
                       Assert.Contains(LangBufferHash("strMainSaved"), d.Messages)
                       Dim image = File.ReadAllBytes(prm)
                       ' The file's first 256 bytes are formatted as space-separated two-digit hex
                       ' to compare with the device's peek.
                       Assert.Equal(Ctl("peek 0 256"), String.Join(" ", image.Take(256).Select(Function(b) b.ToString("X2"))))
                       ' Open the file in a fresh window: its values are shown; Close closes it.
                       image(208) = 33
                       ' The changed file makes the opened window show 33, which differs from the
                       ' 12 on the device, so the value must come from the file.
                       File.WriteAllBytes(prm, image)
                       d.Files.Enqueue(prm)
                       InWindow(Sub(w)
                                    ' MenuItem3 opens the file through the queued name.
                                    Item(w, "MenuItem3").PerformClick()
                                    Assert.Equal("33", Box(w, holdOff).Text)
                                    Item(w, "MenuItem8").PerformClick()
                                    Assert.False(w.Visible)
                                End Sub)
                   End Using
               End Sub)
    End Sub

    <Theory>
    <InlineData("507-J")>
    <InlineData("517-J")>
    Public Sub PrintToFileWritesParametersTxtAndHandsItToNotepad(model As String)
        Ui.Run(Sub()
                   Dim log = Path.Combine(Path.GetTempPath(), "w10-notepad.log")
                   File.Delete(log)
                   ' NOTEPAD_LOG names the log file that the final check reads. It is expected to
                   ' end with the parameters.txt path.
                   Environment.SetEnvironmentVariable("NOTEPAD_LOG", log)
                   Using d As New Dialogs
                       Connect(model)
                       InWindow(Sub(w)
                                    Item(w, "MenuItem2").PerformClick()
                                    ' parameters.txt is relative to the current folder and deleted
                                    ' first, so the check reads this run's file.
                                    File.Delete("parameters.txt")
                                    Item(w, "MenuItem12").PerformClick()
                                    ' The file must contain the txtpgm2 value after a tab, at the
                                    ' end of a line.
                                    Assert.Contains(vbTab & Box(w, "txtpgm2").Text & Environment.NewLine, File.ReadAllText("parameters.txt"))
                                End Sub)
                   End Using
                   ' The log may appear only after the window has closed, so the test polls for up
                   ' to 50 × 100 ms, about 5 s.
                   For i = 1 To 50
                       If File.Exists(log) Then Exit For
                       Pump(100)
                   Next
                   Assert.EndsWith("parameters.txt", File.ReadAllText(log).Trim())
               End Sub)
    End Sub

    <Theory>
    <InlineData("507-J")>
    <InlineData("517-J")>
    Public Sub PrintSendsTheParametersToThePrinterChosenInThePrintDialog(model As String)
        Ui.Run(Sub()
                   ' The spooler's job count is taken before printing, so any new job raises it.
                   Dim before = Jobs()
                   Using d As New Dialogs
                       Connect(model)
                       InWindow(Sub(w)
                                    Item(w, "MenuItem2").PerformClick()
                                    ' MenuItem13 prints, and the Dialogs timer accepts its print
                                    ' dialog.
                                    Item(w, "MenuItem13").PerformClick()
                                End Sub)
                   End Using
                   Assert.True(Jobs() > before, "no print job")
               End Sub)
    End Sub

    ''' <summary>Number of jobs the print spooler has seen.</summary>
    Private Shared Function Jobs() As Integer
        ' lpstat -W all -o lists the spooler's jobs, completed and not completed.
        Dim p = Process.Start(New ProcessStartInfo("lpstat", "-W all -o") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        ' The output is read to the end before WaitForExit, which avoids blocking on a full pipe.
        ' Empty entries are removed, so a trailing newline does not count as a job.
        Dim n = p.StandardOutput.ReadToEnd().Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Length
        p.WaitForExit()
        Return n
    End Function
End Class
