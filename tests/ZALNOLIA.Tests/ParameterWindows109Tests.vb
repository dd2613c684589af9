Imports ZALNOLIA.Tests.ParameterWindows509Tests

''' <summary>Parameter windows of the 109, 119 and 329 models, opened from the main window, against the stand-in.</summary>
Public Class ParameterWindows109Tests
    ''' <summary>The text box on the row of the label with this language key.</summary>
    Private Shared Function Box(w As Form, key As String) As TextBox
        ' Every tab page is searched for the label whose text is the translated key. The box
        ' returned is the one nearest a point 170 px right of that label, with distance |top
        ' difference| + |left difference − 170|. For example, with the label at Left 20 and Top
        ' 100, a box at Left 190 and Top 100 scores 0. When no tab holds the label, the result is
        ' Nothing.
        For Each page As TabPage In CType(w.Controls.Find("TabControl1", True).First(), TabControl).TabPages
            Dim l = page.Controls.OfType(Of Label)().FirstOrDefault(Function(x) x.Text = LangBufferHash(key))
            If l IsNot Nothing Then Return page.Controls.OfType(Of TextBox)().OrderBy(Function(t) Math.Abs(t.Top - l.Top) + Math.Abs(t.Left - l.Left - 170)).First()
        Next
        Return Nothing
    End Function

    <Theory>
    <InlineData("109", "frmParameters109", "miLoadFromFile")>
    <InlineData("119-J", "frmParameters119", "miLoadingFromDevice")>
    <InlineData("329", "frmParameters329", "MenuItem14")>
    Public Sub WindowReadsChangesWritesAndRoundTripsAPrmFile(model As String, window As String, openItem As String)
        Ui.Run(Sub()
                   Dim prm = Path.Combine(Path.GetTempPath(), "w12b.prm")
                   ' The file is deleted first so the byte comparison reads only what this run
                   ' saved.
                   File.Delete(prm)
                   Using d As New Dialogs
                       Connect(model)
                       ' Messages from connecting are cleared, so the final assertion can require
                       ' exactly one message.
                       d.Messages.Clear()
                       InWindow(Sub(w)
                                    Assert.Equal(window, w.Name)
                                    Click(w, "MenuItem2")
                                    ' The hold-off box shows device byte 208 in decimal.
                                    Assert.Equal(CStr(Peek(208)), Box(w, "Prm_HOLDOFF").Text)
                                    Box(w, "Prm_HOLDOFF").Text = "9"
                                    Click(w, "miSavingToDevice")
                                    Assert.Equal(9, Peek(208))
                                    ' The name is queued before the save item is clicked, so the
                                    ' save dialog opened by MenuItem6 takes it.
                                    d.Files.Enqueue(prm)
                                    Click(w, "MenuItem6")
                                End Sub)
                       ' The first 768 bytes of the file must equal the device image, compared as
                       ' space-separated hex.
                       Assert.Equal(Ctl("peek 0 768"), BitConverter.ToString(File.ReadAllBytes(prm), 0, 768).Replace("-", " "))
                       ' Setting byte 208 to 05 on the device means a 9 shown after opening the
                       ' file can only come from the file.
                       Ctl("poke 208 05")
                       InWindow(Sub(w)
                                    d.Files.Enqueue(prm)
                                    ' The item that opens a file differs by model and is passed in
                                    ' as openItem.
                                    Click(w, openItem)
                                    Assert.Equal("9", Box(w, "Prm_HOLDOFF").Text)
                                    Click(w, "MenuItem8")
                                    Assert.False(w.Visible)
                                End Sub)
                       ' The only message box seen is the "saved" message.
                       Assert.Equal({LangBufferHash("strMainSaved")}, d.Messages)
                   End Using
               End Sub)
    End Sub

    <Theory>
    <InlineData("109", "MenuItem14")>
    <InlineData("119-J", "MenuItem17")>
    <InlineData("329", "MenuItem15")>
    Public Sub LogoReadFromAPictureIsSentToTheDevice(model As String, logoItem As String)
        ' Each case is run by the 509 test body with these models and menu items.
        Call New ParameterWindows509Tests().LogoReadFromAPictureIsSentToTheDevice(model, logoItem)
    End Sub

    <Theory>
    <InlineData("109-J", "mItemEventLog")>
    <InlineData("119", "mItemEventLog")>
    Public Sub EventLogIsReadAndWrittenAsTheXlsReport(model As String, item As String)
        Call New ParameterWindows509Tests().EventLogIsReadAndWrittenAsTheXlsReport(model, item)
    End Sub
End Class
