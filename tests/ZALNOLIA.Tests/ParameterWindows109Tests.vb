Imports System.Reflection

''' <summary>Parameter windows of the 109, 119 and 329 models, opened from the main window, against the stand-in.</summary>
Public Class ParameterWindows109Tests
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
                ElseIf f.GetType().Name = "DialogForm" AndAlso f.Visible AndAlso Files.Count > 0 Then
                    Dim d = f.GetType().GetField("owner", Hidden).GetValue(f)
                    If Not TypeOf d Is FileDialog Then Continue For
                    CType(GetType(FileDialog).GetField("fileNameComboBox", Hidden).GetValue(d), ComboBox).Text = Files.Dequeue()
                    CType(GetType(FileDialog).GetField("openSaveButton", Hidden).GetValue(d), Button).PerformClick()
                End If
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Tmr.Dispose()
        End Sub
    End Class

    ''' <summary>Opens the model's window with btnParamSettings2 and runs the body inside its modal loop.</summary>
    Private Shared Sub InWindow(body As Action(Of Form))
        Dim failure As Exception = Nothing, ran = False
        Using tmr As New Timer With {.Interval = 100}
            AddHandler tmr.Tick, Sub()
                                     Dim w = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Name.StartsWith("frmParameter"))
                                     If w Is Nothing OrElse ran Then Return
                                     ran = True
                                     tmr.Stop()
                                     Try
                                         body(w)
                                     Catch ex As Exception
                                         failure = ex
                                     End Try
                                     If Not w.IsDisposed AndAlso w.Visible Then w.Close()
                                 End Sub
            tmr.Start()
            mainForm.btnParamSettings2.PerformClick()
        End Using
        Assert.True(ran, "no parameter window opened")
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    Private Shared Sub Connect(model As String)
        StartDevice(model)
        OpenMainWindow(model)
        mainForm.btnConnect.PerformClick()
        Pump(800)
        Assert.True(isDeviceConnected)
    End Sub

    ''' <summary>The text box on the row of the label with this language key.</summary>
    Private Shared Function Box(w As Form, key As String) As TextBox
        For Each page As TabPage In CType(w.Controls.Find("TabControl1", True).First(), TabControl).TabPages
            Dim l = page.Controls.OfType(Of Label)().FirstOrDefault(Function(x) x.Text = LangBufferHash(key))
            If l IsNot Nothing Then Return page.Controls.OfType(Of TextBox)().OrderBy(Function(t) Math.Abs(t.Top - l.Top) + Math.Abs(t.Left - l.Left - 170)).First()
        Next
        Return Nothing
    End Function

    Private Shared Sub Click(w As Form, item As String)
        CType(w.GetType().GetProperty(item, Hidden).GetValue(w), MenuItem).PerformClick()
    End Sub

    Private Shared Function Peek(address As Integer) As Integer
        Return Convert.ToInt32(Ctl("peek " & address & " 1"), 16)
    End Function

    <Theory>
    <InlineData("109", "frmParameters109", "miLoadFromFile")>
    <InlineData("119-J", "frmParameters119", "miLoadingFromDevice")>
    <InlineData("329", "frmParameters329", "MenuItem14")>
    Public Sub WindowReadsChangesWritesAndRoundTripsAPrmFile(model As String, window As String, openItem As String)
        Ui.Run(Sub()
                   Dim prm = Path.Combine(Path.GetTempPath(), "w12b.prm")
                   File.Delete(prm)
                   Using d As New Dialogs
                       Connect(model)
                       d.Messages.Clear()
                       InWindow(Sub(w)
                                    Assert.Equal(window, w.Name)
                                    Click(w, "MenuItem2")
                                    Assert.Equal(CStr(Peek(208)), Box(w, "Prm_HOLDOFF").Text)
                                    Box(w, "Prm_HOLDOFF").Text = "9"
                                    Click(w, "miSavingToDevice")
                                    Assert.Equal(9, Peek(208))
                                    d.Files.Enqueue(prm)
                                    Click(w, "MenuItem6")
                                End Sub)
                       Assert.Equal(Ctl("peek 0 768"), BitConverter.ToString(File.ReadAllBytes(prm), 0, 768).Replace("-", " "))
                       Ctl("poke 208 05")
                       InWindow(Sub(w)
                                    d.Files.Enqueue(prm)
                                    Click(w, openItem)
                                    Assert.Equal("9", Box(w, "Prm_HOLDOFF").Text)
                                    Click(w, "MenuItem8")
                                    Assert.False(w.Visible)
                                End Sub)
                       Assert.Equal({LangBufferHash("strMainSaved")}, d.Messages)
                   End Using
               End Sub)
    End Sub
End Class
