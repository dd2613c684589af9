' Fills a parameters form either from a connected device or from a .prm file, then either writes
' the values back to the device or sets flags for a file save and closes. A read from the device
' or from a file sets the shared downloaded flag. MenuItem5_Click writes only while that flag is
' True, so a successful read must come before any write. Each handler enables or disables the
' read, write and save menu items to match the last read's outcome and isDeviceConnected.
' Timer1_Tick copies alarmString into strScrollText.
Partial Public Class frmParameters329
    Inherits System.Windows.Forms.Form

    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents dlgOpen As System.Windows.Forms.OpenFileDialog

    ''' <summary>
    ''' Refreshed from alarmString on every tick of Timer1.
    ''' </summary>
    Dim strScrollText As String

    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        Me.Close()
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        ' Cleared before the read, so a True value seen after mainForm.downloadParam returns can
        ' only come from this read. The branches below and the downloaded flag treat True as a
        ' failed read.
        downloadFlag = False
        miSavingToDevice.Enabled = False
        Try
            TabControl1.SelectedTab = TabControl1.TabPages(0)
            MenuItem2.Enabled = False
            ' Pages 0 to 5 must all exist. A missing page throws into the Catch, which marks the
            ' read as not done.
            clearTabPage(TabControl1.TabPages(0))
            clearTabPage(TabControl1.TabPages(1))
            clearTabPage(TabControl1.TabPages(2))
            clearTabPage(TabControl1.TabPages(3))
            clearTabPage(TabControl1.TabPages(4))
            clearTabPage(TabControl1.TabPages(5))
            TabControl1.SelectedTab = TabControl1.TabPages(0)
            ' A new progress picture and percentage label are added to page 0 for each read, with
            ' the picture placed at left 221, top 319.
            picProgress = New PictureBox
            picProgress.Top = 319
            picProgress.Left = 221
            TabControl1.TabPages(0).Controls.Add(picProgress)
            picProgress.Visible = True
            lblPercentage = New Label
            TabControl1.TabPages(0).Controls.Add(lblPercentage)
            lblPercentage.Visible = True
            mainForm.downloadParam()
            Me.Opacity = 100
            MenuItem2.Enabled = False
            parameterHoursModified = False
            MenuItem5.Enabled = True
            MenuItem6.Enabled = True
            MenuItem2.Enabled = False
            checkPassword()
            frmMain.btnWritetoDevice.Text = LangBufferHash.Item("MenuItem2_Click_W2D_0") & vbNewLine
            frmMain.btnWritetoDevice.Text &= LangBufferHash.Item("MenuItem2_Click_W2D_1") & vbNewLine
            frmMain.btnWritetoDevice.Text &= LangBufferHash.Item("MenuItem2_Click_W2D_2")
            ' When no device is connected the form is closed. The lines after this If still run
            ' and set downloaded from downloadFlag.
            If isDeviceConnected Then
                If Not downloadFlag Then
                    MenuItem2.Enabled = True

                    initComponents()
                    miSavingToDevice.Enabled = True
                Else
                    MenuItem2.Enabled = True
                    MenuItem5.Enabled = False
                End If
            Else
                MenuItem2.Enabled = False
                MsgBox(LangBufferHash.Item("errNotConnected"), MsgBoxStyle.Exclamation)
                Me.Close()
            End If
            ' downloaded is True only when the read did not report a failure, so writing to the
            ' device is not allowed after a failed read.
            isDownloadingParameters = False
            downloaded = Not downloadFlag
            picProgress.Visible = False
        Catch ex As Exception
            isDownloadingParameters = False
            downloaded = False
            MenuItem5.Enabled = False
            MenuItem2.Enabled = True
            picProgress.Visible = False
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click, MenuItem14.Click
        Try
            Dim splitted() As String
            parameterHoursModified = False
            downloaded = False
            Dim Path As String = ""
            Dim j As Short
            Dim filebuf() As Byte
            miSavingToDevice.Enabled = False
            MenuItem5.Enabled = False
            dlgOpen.Filter = "PRM " & LangBufferHash.Item("strFiles") & "(*.prm)|*.prm"
            dlgOpen.FileName = ""
            dlgOpen.ShowDialog()
            Path = dlgOpen.FileName
            ' Cancelling the dialog leaves FileName empty, so nothing is loaded. downloaded and
            ' both write items stay as they were cleared above.
            If Path = "" Then Exit Sub
            filebuf = My.Computer.FileSystem.ReadAllBytes(Path)
            ' Device types 527, 537, 547, 557 and 543k use eepromBuf527, and every other type uses
            ' eepromBuf. The number of bytes copied is set by the target buffer's upper bound: a
            ' bound of 255 copies the first 256 file bytes and ignores the rest. A shorter file
            ' throws and falls into the Catch.
            If chooseDevice <> "527" And chooseDevice <> "537" And chooseDevice <> "547" And chooseDevice <> "557" And chooseDevice <> "543k" Then
                For j = 0 To UBound(eepromBuf, 1)
                    eepromBuf(j) = filebuf(j)
                Next j
                formatEEPROMMessage()
            Else
                For j = 0 To UBound(eepromBuf527, 1)
                    eepromBuf527(j) = filebuf(j)
                Next j
                formatEEPROMMessage527()
            End If


            ' The last piece after splitting on backslashes is the file name, so "C:\data\a.prm"
            ' shows as 'a.prm' on frmMain's button.
            splitted = Path.Split("\"c)
            frmMain.btnWritetoDevice.Text = LangBufferHash.Item("MenuItem3_Click_W2D_0") & vbNewLine
            frmMain.btnWritetoDevice.Text &= "'" & splitted(splitted.Length - 1) & "'" & vbCrLf
            frmMain.btnWritetoDevice.Text &= LangBufferHash.Item("MenuItem3_Click_W2D_1")
            checkPassword()
            If isDeviceConnected Then
                MenuItem5.Enabled = True
            Else
                MenuItem5.Enabled = False
            End If
            MenuItem6.Enabled = True
            getParameters()
            initComponents()
            miSavingToDevice.Enabled = True
            ' Set only after getParameters and initComponents succeed. A failure anywhere leaves
            ' the False value set at the start.
            downloaded = True
        Catch ex As Exception
            MenuItem5.Enabled = False
            MsgBox(LangBufferHash.Item("paramReadFailFile"))
        End Try
    End Sub

    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click, miSavingToDevice.Click
        ' Shared by MenuItem5 and miSavingToDevice. restoreParameters runs before
        ' saveParametersToController, and DownloadFail is cleared before the write starts.
        modemAcildi = True
        isWriteOperation = True
        parameterHoursModified = True
        If downloaded Then
            restoreParameters()
            DownloadFail = False
            mainForm.saveParametersToController()
        Else
            MsgBox(LangBufferHash.Item("nothingToDownload"))
        End If
    End Sub

    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        Try
            parameterHoursModified = True
            restoreParameters()
            ' No file is written here. Only the save flags are set (file save on, device save and
            ' save-as off) before the form closes, and the form closes on failure too.
            saveParametersToDevice = False
            saveParametersToFile = True
            saveAsParametersToFile = False
            Me.Close()
        Catch ex As Exception
            MsgBox(LangBufferHash.Item("paramWriteFailFile"))
            Me.Close()
        End Try
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        strScrollText = alarmString
        ' The form title is cleared whenever an alarm text is present.
        If alarmString <> "" Then
            Me.Text = ""
        End If
    End Sub

    Private Sub MenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem15.Click
        ' Shown modally with this form as owner.
        frmLogo.ShowDialog(Me)
    End Sub
End Class
