Imports System.Reflection
Imports System.Drawing

''' <summary>Parameter windows of the 509, 519, 319 and 319-CAN groups, opened from the main window, against the stand-in.</summary>
Public Class ParameterWindows509Tests
    ''' <summary>
    ''' These binding flags reach non-public instance members, here the Mono WinForms internals of
    ''' dialogs and the forms' menu item properties.
    ''' </summary>
    Private Const Hidden = BindingFlags.NonPublic Or BindingFlags.Instance

    ''' <summary>Answers the modal dialogs a job shows: message boxes are closed (texts kept), file dialogs take the next name.</summary>
    Friend Class Dialogs
        Implements IDisposable
        Public ReadOnly Messages As New List(Of String), Files As New Queue(Of String)
        ''' <summary>
        ''' The timer is enabled on construction, so dialogs are answered every 50 ms from the
        ''' moment a Dialogs is created.
        ''' </summary>
        Private WithEvents Tmr As New Timer With {.Interval = 50, .Enabled = True}

        Private Sub Answer() Handles Tmr.Tick
            ' The open forms are copied with ToList because closing a form changes OpenForms
            ' during the loop.
            For Each f In Application.OpenForms.Cast(Of Form)().ToList()
                If f.GetType().Name = "MessageBoxForm" Then
                    ' The message text is read from the private msgbox_text field of Mono's
                    ' message box form before it is closed.
                    Messages.Add(CStr(f.GetType().GetField("msgbox_text", Hidden).GetValue(f)))
                    f.Close()
                ElseIf f.GetType().Name = "DialogForm" AndAlso f.Visible AndAlso Files.Count > 0 AndAlso TypeOf f.GetType().GetField("owner", Hidden).GetValue(f) Is FileDialog Then
                    ' The name is peeked and dequeued only when AnswerFileDialog reports success,
                    ' so a failed attempt retries the same name on the next tick.
                    If AnswerFileDialog(f, Files.Peek()) Then Files.Dequeue()
                End If
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Tmr.Dispose()
        End Sub
    End Class

    ''' <summary>Stand-in and main window for the model, connected.</summary>
    Friend Shared Sub Connect(model As String)
        StartDevice(model)
        OpenMainWindow(model)
        mainForm.btnConnect.PerformClick()
        ' Connecting is given 800 ms of pumping before the connection flag is checked.
        Pump(800)
        Assert.True(isDeviceConnected)
    End Sub

    ''' <summary>Opens the model's window with btnParamSettings2 and runs the body inside its modal loop.</summary>
    Friend Shared Sub InWindow(body As Action(Of Form))
        ' The prefix "frmParameter" matches both the frmParameters… names and frmParameter319J.
        Inside("frmParameter", AddressOf mainForm.btnParamSettings2.PerformClick, body)
    End Sub

    ''' <summary>Runs open, and the body inside the modal loop of the form it shows (name starts with prefix).</summary>
    Private Shared Sub Inside(prefix As String, open As Action, body As Action(Of Form))
        Dim failure As Exception = Nothing, ran = False, shown As Form = Nothing
        Using tmr As New Timer With {.Interval = 100}
            AddHandler tmr.Tick, Sub()
                                     ' The first visible form whose name has the prefix is the
                                     ' shown window.
                                     Dim w = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Name.StartsWith(prefix) AndAlso f.Visible)
                                     ' Only the first tick that finds the window runs the body.
                                     ' The ran flag keeps later ticks from running it again.
                                     If w Is Nothing OrElse ran Then Return
                                     ran = True
                                     shown = w
                                     ' The timer is stopped before the body, so the body's own
                                     ' modal dialogs do not re-enter this handler.
                                     tmr.Stop()
                                     Try
                                         body(w)
                                     Catch ex As Exception
                                         ' An exception thrown inside the tick would not reach the
                                         ' test, so it is kept and rethrown after open returns.
                                         failure = ex
                                     End Try
                                     ' Closing the window ends its modal loop, which lets open
                                     ' return. This is skipped if the body already closed the
                                     ' window.
                                     If Not w.IsDisposed AndAlso w.Visible Then w.Close()
                                 End Sub
            tmr.Start()
            ' The timer is started before open because open blocks in the window's modal loop
            ' until the window closes.
            open()
        End Using
        ' Mono keeps a shown window and all its controls until it is disposed (closing a modal one only hides it); left
        ' so, they add up and slow each full collection that the main window's serial timer asks for.
        shown?.Dispose()
        ' If open returned and no tick ever found a matching window, the test fails here.
        Assert.True(ran, prefix & " did not open")
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    Friend Shared Sub Click(w As Form, item As String)
        ' Menu items are read as non-public properties named after their fields, because VB
        ' exposes WithEvents fields as properties.
        CType(w.GetType().GetProperty(item, Hidden).GetValue(w), MenuItem).PerformClick()
    End Sub

    Private Shared Function Box(w As Form, name As String) As TextBox
        Return CType(w.Controls.Find(name, True).First(), TextBox)
    End Function

    Friend Shared Function Peek(address As Integer) As Integer
        ' The device answers a peek in hex, so one byte is parsed in base 16; for example, "0C"
        ' gives 12.
        Return Convert.ToInt32(Ctl("peek " & address & " 1"), 16)
    End Function

    <Theory>
    <InlineData("509", "frmParameters509", "MenuItem14")>
    <InlineData("519-J", "frmParameters519", "MenuItem14")>
    <InlineData("317-MPU", "frmParameters319", "MenuItem17")>
    <InlineData("517-CAN", "frmParameter319J", "MenuItem17")>
    Public Sub WindowReadsChangesWritesAndRoundTripsAPrmFile(model As String, window As String, openItem As String)
        Ui.Run(Sub()
                   Using d As New Dialogs
                       Connect(model)
                       Dim prm = Path.Combine(Path.GetTempPath(), "w12a.prm")
                       File.Delete(prm)
                       InWindow(Sub(w)
                                    Assert.Equal(window, w.Name)
                                    Click(w, "MenuItem2")
                                    Assert.Equal(CStr(Peek(208)), Box(w, "txtpgm04").Text)
                                    Box(w, "txtpgm04").Text = "9"
                                    Click(w, "miSavingToDevice")
                                    Assert.Equal(9, Peek(208))
                                    ' Reading again after the write checks that the device now
                                    ' holds the 9 that the window shows.
                                    Click(w, "MenuItem2")
                                    Assert.Equal("9", Box(w, "txtpgm04").Text)
                                    d.Files.Enqueue(prm)
                                    Click(w, "MenuItem6")
                                End Sub)
                       Assert.Equal(Ctl("peek 0 768"), BitConverter.ToString(File.ReadAllBytes(prm), 0, 768).Replace("-", " "))
                       Ctl("poke 208 05")
                       InWindow(Sub(w)
                                    d.Files.Enqueue(prm)
                                    Click(w, openItem)
                                    Assert.Equal("9", Box(w, "txtpgm04").Text)
                                    Click(w, "MenuItem8")
                                    Assert.False(w.Visible)
                                End Sub)
                       ' Contains is used here because connect-time messages are not cleared.
                       Assert.Contains(LangBufferHash("strMainSaved"), d.Messages)
                   End Using
               End Sub)
    End Sub

    <Theory>
    <InlineData("509-CAN", "MenuItem15")>
    <InlineData("519", "MenuItem15")>
    <InlineData("319", "MenuItem18")>
    <InlineData("319-CAN", "MenuItem18")>
    Public Sub LogoReadFromAPictureIsSentToTheDevice(model As String, logoItem As String)
        Ui.Run(Sub()
                   Using d As New Dialogs
                       Connect(model)
                       Dim png = Path.Combine(Path.GetTempPath(), "w12a-logo.png")
                       ' The picture is 128 × 64 pixels, with columns 0 to 63 black and the rest
                       ' white.
                       Using bmp As New Bitmap(128, 64), g = Graphics.FromImage(bmp)
                           g.Clear(Color.White)
                           g.FillRectangle(Brushes.Black, 0, 0, 64, 64)
                           bmp.Save(png)
                       End Using
                       ' The logo window is opened by a menu item from inside the parameter
                       ' window's modal loop, so Inside nests.
                       InWindow(Sub(w) Inside("frmLogo", Sub() Click(w, logoItem), Sub(logo)
                                                                                     d.Files.Enqueue(png)
                                                                                     ' btnRead takes the queued picture through its file
                                                                                     ' dialog. The 1000 ms pump lets it load before
                                                                                     ' btnWrite sends it.
                                                                                     CType(logo.Controls("btnRead"), Button).PerformClick()
                                                                                     Pump(1000)
                                                                                     CType(logo.Controls("btnWrite"), Button).PerformClick()
                                                                                 End Sub))
                       ' The device's receive log is split into frames on "|", and only frames
                       ' starting with AA 22 36 are kept.
                       Dim sent = Ctl("rx 40").Split("|"c).Select(Function(f) f.Trim()).Where(Function(f) f.StartsWith("AA 22 36")).ToList()
                       Assert.Equal(32, sent.Count)
                       ' The first frame must carry 00 00 after its three leading bytes, followed
                       ' by 32 bytes of FF.
                       Assert.StartsWith("AA 22 36 00 00 " & String.Join(" ", Enumerable.Repeat("FF", 32)), sent(0))
                   End Using
               End Sub)
    End Sub

    <Theory>
    <InlineData("TJ-509", "mItemEventLog")>
    <InlineData("509-MPU", "miEventLog")>
    <InlineData("519-CAN", "mItemEventLog")>
    <InlineData("319-MPU", "mItemEventLog")>
    <InlineData("317-CAN", "mItemEventLog")>
    Public Sub EventLogIsReadAndWrittenAsTheXlsReport(model As String, item As String)
        Ui.Run(Sub()
                   Using d As New Dialogs
                       Connect(model)
                       Dim xls = Path.Combine(Path.GetTempPath(), "w12a-events.xls")
                       File.Delete(xls)
                       InWindow(Sub(w)
                                    d.Files.Enqueue(xls)
                                    Click(w, item)
                                End Sub)
                       ' The collected messages are shown as the failure text when no file was
                       ' written.
                       Assert.True(File.Exists(xls), String.Join(" | ", d.Messages))
                       Dim lines = File.ReadAllLines(xls)
                       ' The report's first line starts with the EVENT TYPE header, and a message
                       ' box reports where it was written.
                       Assert.StartsWith("EVENT TYPE", lines(0))
                       Assert.Contains(d.Messages, Function(m) m.StartsWith("Event Log Reported To"))
                   End Using
               End Sub)
    End Sub
End Class
