Imports ZALNOLIA.Tests.ParameterWindows509Tests

''' <summary>
''' Exercises program start on the shared UI thread: a device is started as model 509-J, the main
''' window is opened through the settings step, and the test checks what that step stored in
''' settings.ini, the chosen model and port, and the window's state. The second test plants a time
''' the program cannot read and checks that opening the main window reports it.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub SettingsSavedWithModelAndPortWriteSettingsIniAndOpenTheMainWindowForThatModel()
        Ui.Run(Sub()
                   StartDevice("509-J")
                   Dim main = OpenMainWindow("509-J", Sub(s) s.chkAudibleWarning.Checked = False)
                   Dim ini As New IniFile(Application.StartupPath & "\settings.ini")
                   Assert.Equal("False", ini.GetString("Settings", "audible", ""))
                   Assert.Equal("509-J", OSChooseDevice)
                   Assert.Equal(Tty, tempItemDataPort.Name)
                   Assert.True(main.Visible)
                   Assert.StartsWith("RAINBOW", main.Text)
                   Assert.True(main.Button2.Enabled)
               End Sub)
    End Sub

    ''' <summary>A time saved with a one-digit hour ("8:30") cannot be read at the next start, and the window says so.</summary>
    <Fact>
    Public Sub ASettingThatCannotBeReadIsReportedWhenTheMainWindowOpens()
        Ui.Run(Sub()
                   Dim ini As New IniFile(Application.StartupPath & "\settings.ini")
                   ini.WriteString("Settings", "saat", "8:30")
                   Try
                       StartDevice("509-J")
                       Using d As New Dialogs
                           OpenMainWindow("509-J")
                           Assert.Contains(d.Messages, Function(m) m.StartsWith(LangBufferHash("lgStr_getProgramParameters_Try")))
                       End Using
                   Finally
                       ' Writing a two-digit time back in Finally keeps later starts readable even
                       ' when an assertion above fails.
                       ini.WriteString("Settings", "saat", "08:00")
                   End Try
               End Sub)
    End Sub
End Class
