Partial Public Class frmParameters519
    Inherits System.Windows.Forms.Form

    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies a chosen .prm file into the EEPROM buffer that matches chooseDevice, then refreshes
    ''' the form. Any exception, including a file shorter than the buffer, shows paramReadFailFile
    ''' and leaves both device-write entries disabled and downloaded False.
    ''' </summary>
    Private Sub MenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem14.Click
        Try
            miSavingToDevice.Enabled = False
            MenuItem5.Enabled = False
            parameterHoursModified = False
            downloaded = False
            dlgOpen.Filter = "PRM " & LangBufferHash("strFiles") & "(*.prm)|*.prm"
            dlgOpen.FileName = ""
            ' The dialog's result is not checked. Cancelling keeps the FileName cleared above, so
            ' the check below returns with both write entries still disabled.
            dlgOpen.ShowDialog()
            Dim prmFileName As String = dlgOpen.FileName
            If (prmFileName = "") Then Exit Sub
            ' The file must be at least as long as the target buffer, or the copy throws.
            Dim fileData() As Byte = My.Computer.FileSystem.ReadAllBytes(prmFileName)
            Dim c As Int16
            ' Only these five models use eepromBuf527 and formatEEPROMMessage527; every other
            ' chooseDevice value uses eepromBuf.
            If chooseDevice <> "527" And chooseDevice <> "537" And chooseDevice <> "547" And chooseDevice <> "557" And chooseDevice <> "543k" Then
                ' Byte c of the buffer takes byte c of the file, and file bytes past UBound are
                ' ignored.
                For c = 0 To UBound(eepromBuf) : eepromBuf(c) = fileData(c) : Next
                formatEEPROMMessage()
            Else
                For c = 0 To UBound(eepromBuf527) : eepromBuf527(c) = fileData(c) : Next
                formatEEPROMMessage527()
            End If
            ' Only the text after the last backslash is shown on the main form's button.
            Dim strArray() As String = prmFileName.Split("\")
            frmMain.btnWritetoDevice.Text = LangBufferHash("MenuItem3_Click_W2D_0") & vbCrLf & "'" & strArray(strArray.Length - 1) & "'" & vbCrLf & LangBufferHash("MenuItem3_Click_W2D_1")
            checkPassword()
            ' Writing to the device follows the connection state, while saving to a file is
            ' enabled after any successful load.
            MenuItem5.Enabled = isDeviceConnected
            MenuItem6.Enabled = True
            initComponents()
            miSavingToDevice.Enabled = True
            downloaded = True
        Catch ex As Exception
            MsgBox(LangBufferHash("paramReadFailFile"))
        End Try
    End Sub

    ''' <summary>
    ''' Shared by MenuItem5 and miSavingToDevice. modemAcildi and parameterHoursModified are set
    ''' even when nothing has been loaded. The tab contents are rebuilt through restoreParameters
    ''' before mainForm sends them.
    ''' </summary>
    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click, miSavingToDevice.Click
        modemAcildi = True
        parameterHoursModified = True
        If downloaded = True Then
            restoreParameters()
            DownloadFail = False
            mainForm.saveParametersToController()
        Else
            MsgBox(LangBufferHash("nothingToDownload"))
        End If
    End Sub

    ''' <summary>
    ''' restoreParameters runs first, so a bad entry on any tab skips the save flags below. The form
    ''' then closes after showing paramWriteFailFile.
    ''' </summary>
    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        Try
            parameterHoursModified = True
            restoreParameters()
            saveParametersToDevice = False
            ' Of the three save flags, only saveParametersToFile ends up True.
            saveParametersToFile = True
            saveAsParametersToFile = False
            Me.Close()
        Catch ex As Exception
            MsgBox(LangBufferHash("paramWriteFailFile"))
            Me.Close()
        End Try
    End Sub
    Private Sub MenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem15.Click
        frmLogo.ShowDialog(Me)
    End Sub

#Region "---   EVENT LOG PARAMETER"
    Private Sub TabPage1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabPage1.Click

    End Sub

    Private Sub mItemEventLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mItemEventLog.Click
        ' Disabled first so a second click cannot start another download while this one runs; it
        ' is re-enabled only at the end.
        mItemEventLog.Enabled = False
        createEventLogDataTable()
        mainForm.downloadParametersForEventLOG()
        parameterHoursModified = False

        ' These two entries become usable only once a download has run.
        MenuItem5.Enabled = True
        MenuItem6.Enabled = True
        Call checkPassword()

        ' Set only after the password check returns.
        downloaded = True
        mItemEventLog.Enabled = True
    End Sub
#End Region

End Class
