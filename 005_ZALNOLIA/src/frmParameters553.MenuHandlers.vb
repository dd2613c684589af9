' Loads a parameter set, either from the connected device or from a .prm file, then lets the user
' write it back to the device or save it to a file. Both load paths reset state, call
' checkPassword, put status text on the main form's write button and rebuild the controls with
' initComponents. The shared downloaded flag records whether a load succeeded, and MenuItem5_Click
' will not write to the device without it. Both write paths call restoreParameters first.
Partial Public Class frmParameters553
    Inherits System.Windows.Forms.Form

    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents dlgOpen As System.Windows.Forms.OpenFileDialog

    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        Me.Close()
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        ' DownloadFail is cleared so the check at the end reflects only this download attempt.
        DownloadFail = False

        parameterHoursModified = True

        miSavingToDevice.Enabled = False

        TabControl1.SelectedTab = TabControl1.TabPages(0)
        MenuItem2.Enabled = False
        ' Pages 0 to 6 are emptied, and page 0 is reselected so the progress picture and label
        ' added there can be seen during the download.
        clearTabPage(TabControl1.TabPages(0))
        clearTabPage(TabControl1.TabPages(1))
        clearTabPage(TabControl1.TabPages(2))
        clearTabPage(TabControl1.TabPages(3))
        clearTabPage(TabControl1.TabPages(4))
        clearTabPage(TabControl1.TabPages(5))
        TabControl1.SelectedTab = TabControl1.TabPages(0)
        clearTabPage(TabControl1.TabPages(6))
        ' New progress controls are created on every download and placed at 221, 319 on the first
        ' page.
        picProgress = New PictureBox
        picProgress.Top = 319
        picProgress.Left = 221
        TabControl1.TabPages(0).Controls.Add(picProgress)
        picProgress.Visible = True

        lblPercentage = New Label

        TabControl1.TabPages(0).Controls.Add(lblPercentage)
        lblPercentage.Visible = True

        ' After downloadParam returns, isDeviceConnected, downloadFlag and DownloadFail decide the
        ' outcome.
        mainForm.downloadParam()

        MenuItem2.Enabled = False

        MenuItem5.Enabled = True
        MenuItem6.Enabled = True

        MenuItem2.Enabled = False
        checkPassword()
        frmMain.btnWritetoDevice.Text = LangBufferHash("MenuItem2_Click_W2D_0") & vbCrLf
        frmMain.btnWritetoDevice.Text &= LangBufferHash("MenuItem2_Click_W2D_1") & vbCrLf
        frmMain.btnWritetoDevice.Text &= LangBufferHash("MenuItem2_Click_W2D_2")
        ' The write item is re-enabled and the controls rebuilt only when the device is connected
        ' and downloadFlag is False. If the device is not connected, an error is shown and the
        ' form closes.
        If isDeviceConnected = True Then
            If downloadFlag = False Then

                miSavingToDevice.Enabled = True
                MenuItem2.Enabled = True
                initComponents()

            End If
        Else
            MenuItem2.Enabled = False
            MsgBox(LangBufferHash("errNotConnected"), MsgBoxStyle.Exclamation)
            Me.Close()
        End If


        ' For example, connected, downloadFlag False and DownloadFail False give True, which
        ' enables MenuItem5. If any of the three differs, writing stays disabled.
        downloaded = (isDeviceConnected = True AndAlso downloadFlag = False AndAlso DownloadFail = False)
        MenuItem5.Enabled = downloaded
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click, MenuItem14.Click
        Dim temppath As String
        Dim t() As String
        Dim i As Short
        Dim fileReader As Byte()

        Try
            parameterHoursModified = True
            miSavingToDevice.Enabled = False
            MenuItem5.Enabled = False
            downloaded = False
            'GET FILE NAME
            temppath = ""

            MenuItem5.Enabled = False
            dlgOpen.Filter = "PRM " & LangBufferHash("strFiles") & "(*.prm)|*.prm"
            dlgOpen.FileName = ""
            dlgOpen.ShowDialog()
            temppath = dlgOpen.FileName
            ' A cancelled dialog returns an empty name, so this exits with downloaded False and
            ' the write items disabled.
            If temppath = "" Then
                Exit Sub
            End If

            fileReader = My.Computer.FileSystem.ReadAllBytes(temppath)
            ' The models listed here load into eepromBuf527 and all others into eepromBuf. The
            ' copy length comes from the buffer, not the file, so a shorter file throws and the
            ' Catch reports paramReadFailFile.
            If chooseDevice <> "527" And chooseDevice <> "537" And chooseDevice <> "547" And chooseDevice <> "557" And chooseDevice <> "543k" Then
                For i = 0 To UBound(eepromBuf) Step 1
                    eepromBuf(i) = fileReader(i)
                Next
                formatEEPROMMessage()
            Else
                For i = 0 To UBound(eepromBuf527) Step 1
                    eepromBuf527(i) = fileReader(i)
                Next
                formatEEPROMMessage527()
            End If

            ' The last path segment is the file name, which is shown in quotes on the button.
            t = temppath.Split("\")

            frmMain.btnWritetoDevice.Text = LangBufferHash("MenuItem3_Click_W2D_0") & vbCrLf
            frmMain.btnWritetoDevice.Text &= "'" & t(t.Length - 1) & "'" & vbCrLf
            frmMain.btnWritetoDevice.Text &= LangBufferHash("MenuItem3_Click_W2D_1")

            checkPassword()
            If isDeviceConnected = True Then
                MenuItem5.Enabled = True
            Else
                MenuItem5.Enabled = False
            End If
            MenuItem6.Enabled = True
            miSavingToDevice.Enabled = True

            getParameters()

            initComponents()

            ' This is set last, so an exception in any earlier step leaves downloaded False.
            downloaded = True
        Catch ex As Exception
            MenuItem5.Enabled = False
            MsgBox(LangBufferHash("paramReadFailFile"))
        End Try

    End Sub

    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click, miSavingToDevice.Click
        parameterHoursModified = True
        modemAcildi = True
        ' This gate stops a device write when neither load path has completed.
        If downloaded = True Then

            restoreParameters()

            DownloadFail = False

            mainForm.saveParametersToController()

        Else
            MsgBox(LangBufferHash("nothingToDownload"))
        End If
    End Sub

    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        parameterHoursModified = True
        Try
            restoreParameters()
            ' These flags mark a plain save to file. The form then closes even if
            ' restoreParameters throws.
            saveParametersToDevice = False
            saveParametersToFile = True
            saveAsParametersToFile = False

            Me.Close()

        Catch ex As Exception
            MsgBox(LangBufferHash("paramWriteFailFile"))
            Me.Close()
        End Try
    End Sub

    Private Sub MenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem15.Click

        ' Shown modally, with this form as its owner.
        frmLogo.ShowDialog(Me)
    End Sub

End Class
