Option Strict Off
Option Explicit On
Imports ADODB
Partial Public Class frmParameter319J
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies the form's values into the device variables first, then sets the flags so that a save
    ''' to file is chosen rather than a save to the device. The form closes whether the copy
    ''' succeeds or throws.
    ''' </summary>
    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        Try
            parameterHoursModified = True
            restoreParameters()
            saveParametersToDevice = False
            saveParametersToFile = True
            saveAsParametersToFile = False
            Me.Close()
        Catch ex As Exception
            MsgBox(LangBufferHash("paramWriteFailFile"))
            Me.Close()
        End Try
    End Sub
    Private Sub MenuItem8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        Me.Close()
    End Sub

    Private Sub MenuItem18_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem18.Click
        frmLogo.ShowDialog(Me)
    End Sub

    Private Sub TabPage1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage1.Click
    End Sub

    Private Sub mItemEventLog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mItemEventLog.Click

        ' Disabled so a second click cannot start another download before this handler finishes;
        ' it is re-enabled at the end.
        mItemEventLog.Enabled = False
        ' The event log table is created before mainForm downloads the parameters for the event
        ' log.
        createEventLogDataTable()
        mainForm.downloadParametersForEventLOG()
        parameterHoursModified = False
        ' Once the download has run, both the save-to-device item and the save-to-file item become
        ' available.
        MenuItem5.Enabled = True
        MenuItem6.Enabled = True

        checkPassword()
        ' Set only after the download and the password check have both run.
        downloaded = True
        mItemEventLog.Enabled = True
    End Sub
    Private Sub MenuItem17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem17.Click
        Dim j As Short
        Dim fn As String
        Dim x() As String
        Dim data() As Byte
        Try
            parameterHoursModified = False
            fn = ""
            dlgOpen.Filter = "PRM " & LangugaeManagment.LangBufferHash.Item("strFiles") & "(*.prm)|*.prm" '11-03-2015
            dlgOpen.FileName = ""
            dlgOpen.ShowDialog()
            fn = dlgOpen.FileName
            ' If the dialog is cancelled, the handler stops here, so the buffers and menu states
            ' stay as they were.
            If fn = "" Then Exit Sub
            ' Device saving stays blocked until the load finishes. If a later step throws,
            ' downloaded stays False and the save-to-device handler refuses to send.
            downloaded = False
            miSavingToDevice.Enabled = False
            MenuItem5.Enabled = False
            data = My.Computer.FileSystem.ReadAllBytes(fn)
            ' The listed models load into eepromBuf527 and are decoded by formatEEPROMMessage527,
            ' and every other model uses eepromBuf. The bytes are copied one by one up to the
            ' buffer's upper bound. A file shorter than the buffer throws here and ends in the
            ' read-fail message.
            If chooseDevice <> "527" And chooseDevice <> "537" And chooseDevice <> "547" And chooseDevice <> "557" And chooseDevice <> "543k" Then
                For j = 0 To UBound(eepromBuf)
                    eepromBuf(j) = data(j)
                Next
                formatEEPROMMessage()
            Else
                For j = 0 To UBound(eepromBuf527)
                    eepromBuf527(j) = data(j)
                Next
                formatEEPROMMessage527()
            End If
            ' After the path is split on backslashes, its last piece is the file name shown on the
            ' main form's write button.
            x = fn.Split("\")
            frmMain.btnWritetoDevice.Text = LangugaeManagment.LangBufferHash.Item("MenuItem3_Click_W2D_0") & vbCrLf '11-03-2015
            frmMain.btnWritetoDevice.Text = frmMain.btnWritetoDevice.Text & "'" & x(x.Length - 1) & "'" & vbCrLf
            frmMain.btnWritetoDevice.Text = frmMain.btnWritetoDevice.Text & LangugaeManagment.LangBufferHash.Item("MenuItem3_Click_W2D_1") '11-03-2015
            checkPassword()
            ' The save-to-device item is enabled only while a device is connected.
            If isDeviceConnected Then
                MenuItem5.Enabled = True
            Else
                MenuItem5.Enabled = False
            End If
            MenuItem6.Enabled = True
            ' miSavingToDevice is re-enabled only when downloadFlag is False.
            If Not downloadFlag Then
                miSavingToDevice.Enabled = True ' 03.11.2011
            End If
            getParameters() ' must be before intComponents
            initComponents()
            downloaded = True
        Catch ex As Exception
            MsgBox(LangugaeManagment.LangBufferHash.Item("paramReadFailFile")) '11-03-2015
        End Try
    End Sub
    ''' <summary>
    ''' Both device-save menu items share this handler. The form is sent to the controller only
    ''' after a file load or an event-log download has set downloaded. Both flags are set before
    ''' that check, even when nothing is sent.
    ''' </summary>
    Private Sub miSavingToDevice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click, miSavingToDevice.Click
        modemAcildi = True
        parameterHoursModified = True
        If downloaded Then
            restoreParameters()
            DownloadFail = False '06-06-2013
            mainForm.saveParametersToController()
        Else
            MsgBox(LangugaeManagment.LangBufferHash.Item("nothingToDownload"))
        End If
    End Sub
End Class
