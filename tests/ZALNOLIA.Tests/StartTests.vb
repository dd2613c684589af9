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
End Class
