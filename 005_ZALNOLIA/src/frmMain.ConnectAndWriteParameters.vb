' Handles the main form's connection lifecycle and the sequences that write parameter blocks to
' the selected device. btnConnect_Click opens the port. For local links, checkSerialPort decides
' from pending input whether a device is present and sets isDeviceConnected and the button states.
' closeConnection undoes this and resets the transfer counters on mainForm. writeParameters,
' writeParameters307 and writeAccessParameters each set the shared fields partNo, endPart and
' downloadSta, call sendMessage51 and then block in waitUntilDownloadComplete, so those fields
' must be set before the send. showParameterWindow picks a parameter form by OSChooseDevice and
' then acts on the save flags as they stand once the dialog closes.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.PowerPacks
Imports System.IO
Imports system.IO.Ports
Imports Microsoft.Win32
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Does nothing unless GlbCOMPortSelected is set. Local links must pass checkSerialPort before
    ''' the buttons switch to the connected state. Modem and land-modem links skip that check, so
    ''' they are shown as connected right after openPort, without any input having been seen.
    ''' </summary>
    Private Sub btnConnect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnConnect.Click
        If GlbCOMPortSelected Then
            Call SplitAlarms(chooseDevice)
            ' Every branch of this chain writes the same value, so txtDevName always ends up
            ' showing OSChooseDevice.
            If OSChooseDevice = "GPK-540" Or OSChooseDevice = "GPK-510" Or OSChooseDevice = "GPK-500" Then
                txtDevName.Text = OSChooseDevice
            ElseIf OSChooseDevice = "TJ-509" Or OSChooseDevice = "TJ-507" Then
                txtDevName.Text = OSChooseDevice
            ElseIf OSChooseDevice = "M-DCM-317-A" Then
                txtDevName.Text = OSChooseDevice
            Else
                txtDevName.Text = OSChooseDevice
            End If
            txtCom.Text = "Port: " & tempItemDataPort.Name
            txtStatus.Text = ""
            Dim errorCount As Integer = 0
            ' isPlugged is cleared so that checkSerialPort starts from "not plugged", and only
            ' bytes already waiting on the port can set it.
            isPlugged = False
            If GaugeAcik = False Then txtStatus.Text = ""
            If btnLocal.Checked = True Then
                openPort()
                If btnModem.Checked = False And btnLandMod.Checked = False Then
                    ' If the port check fails, the handler returns here. The buttons stay as
                    ' checkSerialPort left them, and the 307m download below is skipped.
                    If checkSerialPort() = False Then
                        Exit Sub
                    End If
                End If
                btnConnect.Text = LangBufferHash.Item("strConnected")
                btnConnect.Enabled = False
                btnDisconnect.Enabled = True
                btnLocal.Enabled = True
                btnModem.Enabled = False
                btnLandMod.Enabled = False
                btnStartSoftware.Enabled = True
                System.Threading.Thread.Sleep(100)
                grpDownload.Enabled = True
            ElseIf btnModem.Checked = True Or btnLandMod.Checked = True Then
                ' Both modem link types end with a 50 ms receive interval; the land-modem line
                ' assigns the same value again.
                tmrRecieveData.Interval = 50.0
                If (btnLandMod.Checked = True) Then tmrRecieveData.Interval = 50.0
                openPort()
                btnConnect.Enabled = False
                btnDisconnect.Enabled = True
                btnLocal.Enabled = False
                btnModem.Enabled = True
                btnLandMod.Enabled = True
                sbpComNo.Text = LangBufferHash.Item("strConnected") & " : " & tempItemDataPort.Name
                btnConnect.Enabled = False
                btnDisconnect.Enabled = True
                btnLocal.Enabled = False
                btnModem.Enabled = True
                btnLandMod.Enabled = True
            End If

            ' For the 307m device, downloadLastPart runs straight after connecting. txtCom is then
            ' overwritten with a label built from the character code in SerialLetter and
            ' PASS.Value; for example, a SerialLetter of 65 gives "A-" followed by the number.
            If (chooseDevice = "307m") Then
                downloadLastPart()

                txtCom.Text = " Gen. S/N:  " & Chr(SerialLetter) & "-" & PASS.Value.ToString
            End If

            If isDeviceConnected Then
                btGaugePositioning.Enabled = True
            Else
                btGaugePositioning.Enabled = True
            End If

            ' The start button follows isDeviceConnected, which checkSerialPort has just set for
            ' local links.
            If isDeviceConnected Then btnStartSoftware.Enabled = True Else btnStartSoftware.Enabled = False
        End If
        Dim msg As String
        msg = LangBufferHash.Item("strDisconnected")
    End Sub

    ''' <summary>
    ''' Judges whether a device is attached only by whether the open port already has unread bytes,
    ''' so zero pending bytes counts as unplugged. If the port is closed, isPlugged keeps its value,
    ''' which btnConnect_Click has reset to False. On failure it shows a message, blanks TextBox1 to
    ''' white on black, closes the port and stops the receive timer. On success it marks the device
    ''' connected. The result is returned by assigning to the function name.
    ''' </summary>
    Private Function checkSerialPort() As Boolean
        If SerialPortOne.IsOpen = True Then
            If (SerialPortOne.BytesToRead < 0 Or SerialPortOne.BytesToRead = 0) Then
                isPlugged = False
            Else
                isPlugged = True
            End If
        End If
        If isPlugged = False Then
            ' Devices 227 and 217 get their own message text; every other device gets the "Else"
            ' text under the same title.
            If OSChooseDevice = "227" Or OSChooseDevice = "217" Then
                MessageBox.Show(LangBufferHash.Item("checkSerialPort_msgBox"), LangBufferHash.Item("checkSerialPort_msgBox_firm"), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                TextBox1.Text = ""
                TextBox1.BackColor = Color.Black
                TextBox1.ForeColor = Color.White
            Else
                TextBox1.Text = ""
                TextBox1.BackColor = Color.Black
                TextBox1.ForeColor = Color.White
                MessageBox.Show(LangBufferHash.Item("checkSerialPort_msgBoxElse"), LangBufferHash.Item("checkSerialPort_msgBox_firm"), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If
            btnConnect.Enabled = True
            isDeviceConnected = False
            btnStartSoftware.Enabled = False
            closePort()
            tmrRecieveData.Enabled = False
            checkSerialPort = False
        Else
            btnConnect.Enabled = False
            btnDisconnect.Enabled = True
            isDeviceConnected = True
            btnStartSoftware.Enabled = True
            checkSerialPort = True
        End If
    End Function

    ''' <summary>
    ''' Warns once about a firmware version other than 7. Version 9 gives the higher-version warning
    ''' and 5 the lower one, and either sets isFirmwareReaded so later calls stay silent. Exactly 7
    ''' shows nothing and leaves the flag unset, so the check runs again on the next call.
    ''' </summary>
    Private Sub checkFirmWare()
        Dim FirmVersion As Integer = DeviceFirmwareVersion
        If isFirmwareReaded = False Then
            If FirmVersion <> 7 Then
                If FirmVersion > 7 Then
                    isFirmwareReaded = True
                    MessageBox.Show(LangBufferHash.Item("checkFirmWare_msgBox"), LangBufferHash.Item("checkFirmWare_msgBox1"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                ElseIf FirmVersion < 7 Then
                    isFirmwareReaded = True
                    MessageBox.Show(LangBufferHash.Item("checkFirmWare_msgBoxElse"), LangBufferHash.Item("checkFirmWare_msgBox1"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the form to its idle state: closes the port, stops tmrRecieveData and tmrRS232,
    ''' re-enables every link choice and starts tmrInternetModem. It also zeroes downloadSta,
    ''' message_sent, the progress bar and cntSerialportwarn on mainForm and sets downloaded, so the
    ''' next connection starts its transfer counters from zero.
    ''' </summary>
    Private Sub closeConnection()
        btnConnect.Text = LangBufferHash.Item("frmMain_btnConnect")
        closePort()

        tmrRecieveData.Enabled = False
        ProgressBar1.Value = 0
        btnDisconnect.Enabled = False
        btnConnect.Enabled = True
        grpModem.Enabled = False
        btnLocal.Enabled = True
        btnModem.Enabled = True
        btnLandMod.Enabled = True
        btnStartSoftware.Enabled = False
        tmrRS232.Stop()
        tmrRS232.Enabled = False
        tmrInternetModem.Enabled = True
        tmrInternetModem.Start()
        mainForm.downloadSta = 0
        downloaded = True
        mainForm.message_sent = False
        mainForm.ProgressBar1.Value = 0
        mainForm.cntSerialportwarn = 0
    End Sub

    Private Sub btnGaugeSelection_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGaugeSelection.Click

        Dim form As New frmGaugeSelect()
        form.ShowDialog()

    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        tmpFrmDeviceLangManager.ShowDialog()
    End Sub

    ''' <summary>
    ''' Starts a parameter download only when a device is connected. isDownloadingParameters is set
    ''' first, so it is already true while downloadParameters runs.
    ''' </summary>
    Sub downloadParam()
        If isDeviceConnected = True Then
            isDownloadingParameters = True
            downloadParameters()
        End If
    End Sub

    ''' <summary>
    ''' Opens the gauge monitor in design mode unless isGaugeFromOpen is set; the new form is kept
    ''' in gaugeForm.
    ''' </summary>
    Private Sub btGaugePositioning_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btGaugePositioning.Click
        If isGaugeFromOpen = False Then
            showGaugesInDesignMode = True
            Dim form As New frmMonitor()
            form.Visible = True
            gaugeForm = form
        End If
    End Sub

    Private Sub btnProgramSettings_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnProgramSettings.Click
        If isSettingOK = True Then
            frmSettings.cmbLanguages.Enabled = False
        End If
        isContinue = True
        ' Any live connection, judged by either the flag or the open port, is dropped through
        ' btnDisconnect_Click before the settings dialog is shown modally.
        If isDeviceConnected = True Or SerialPortOne.IsOpen = True Then btnDisconnect_Click(sender, e)
        Dim frmSetting As New frmSettings()
        frmSetting.ShowDialog()
    End Sub

    Private Sub btnStopServer_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        disconnectFromWebServer()
    End Sub

    Private Sub btnStartServer_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        connectToWebServer()
    End Sub

    ''' <summary>
    ''' Opens the gauge monitor in live mode after resetting timeCounter and setting GaugeAcik,
    ''' which btnConnect_Click checks before clearing txtStatus. updateGaugeValues receives the new
    ''' form; afterwards only the local reference is released, and gaugeForm still holds the form.
    ''' </summary>
    Private Sub btnStartSoftware_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStartSoftware.Click
        timeCounter = 0
        System.GC.Collect()
        GaugeAcik = True
        If isGaugeFromOpen = False Then
            showGaugesInDesignMode = False
            Dim form As New frmMonitor()
            form.Visible = True
            gaugeForm = form
            updateGaugeValues(form)
            form = Nothing
        End If
    End Sub

    Private Sub MenuItem36_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The help file name is relative, so it resolves against the process's current directory.
        System.Diagnostics.Process.Start("DKG307.HLP")
    End Sub

    ''' <summary>
    ''' Loops while reports\report.txt is larger than maxDataSize, building a fresh FileInfo on each
    ''' pass so the length is re-read. It returns once the length is at or below the limit, and at
    ''' once if the file does not exist.
    ''' </summary>
    Private Sub tmrLogXML_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs)

        Dim filePath As String
        filePath = "reports\report.txt"

        ' The integer 1 converts to True here because Option Strict is off.
        Dim cntLoop As Boolean = 1
        If File.Exists(filePath) Then
            Dim xfil As FileInfo
            While cntLoop
                xfil = New FileInfo(filePath)

                If xfil.Length <= CType(maxDataSize, Long) Then
                    Exit While
                End If
            End While
            xfil = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Stops both timers, sets their intervals for the current device and link, pauses 100 ms and
    ''' restarts them; this cycle runs three times with the same values. For 537, 547, 557 and 543k,
    ''' both timers use 50 ms. For 527, a local link gives 55 ms receive and 200 ms RS232, and other
    ''' links give 200 ms for both. Every other device uses 100 and 400 ms on a land modem,
    ''' otherwise 50 and 200 ms.
    ''' </summary>
    Public Sub resetReadTimers()

        Dim ii As Integer = 0

        While ii < 3
            tmrRecieveData.Stop()
            tmrRS232.Stop()
            tmrRecieveData.Enabled = False
            tmrRS232.Enabled = False

            If chooseDevice = "537" Or chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k" Then
                If (btnLocal.Checked = True) Then
                    tmrRecieveData.Interval = 50.0
                    tmrRS232.Interval = 50.0
                Else
                    tmrRecieveData.Interval = 50.0
                    tmrRS232.Interval = 50.0
                End If
            ElseIf chooseDevice = "527" Then
                If (btnLocal.Checked = True) Then
                    tmrRecieveData.Interval = 55.0
                    tmrRS232.Interval = 200.0
                Else
                    tmrRecieveData.Interval = 200.0
                    tmrRS232.Interval = 200.0
                End If
            Else
                If (btnLandMod.Checked = True) Then
                    tmrRecieveData.Interval = 100.0
                    tmrRS232.Interval = 400.0
                Else
                    tmrRecieveData.Interval = 50.0
                    tmrRS232.Interval = 200.0
                End If


            End If
            System.Threading.Thread.Sleep(100)
            tmrRecieveData.Enabled = True
            tmrRS232.Enabled = True
            tmrRecieveData.Start()
            tmrRS232.Start()


            ii = ii + 1
        End While

    End Sub

    ''' <summary>
    ''' Runs the same stop, set, pause and restart cycle as resetReadTimers, three times, but the
    ''' intervals ignore the link type. The values are 50/50 ms for 537, 547, 557 and 543k, 300/300
    ''' ms for 527, and otherwise 200 ms receive with 1000 ms RS232. The three pauses hold the UI
    ''' thread for about 300 ms.
    ''' </summary>
    Public Sub resetWriteTimers()

        Dim ii As Integer = 0

        While ii < 3
            tmrRecieveData.Stop()
            tmrRS232.Stop()
            tmrRecieveData.Enabled = False
            tmrRS232.Enabled = False

            If chooseDevice = "537" Or chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k" Then
                tmrRecieveData.Interval = 50.0
                tmrRS232.Interval = 50.0
            ElseIf chooseDevice = "527" Then
                tmrRecieveData.Interval = 300.0
                tmrRS232.Interval = 300.0
            Else
                tmrRecieveData.Interval = 200.0
                tmrRS232.Interval = 1000.0
            End If
            System.Threading.Thread.Sleep(100)
            tmrRecieveData.Enabled = True
            tmrRS232.Enabled = True
            tmrRecieveData.Start()
            tmrRS232.Start()


            ii = ii + 1
        End While

    End Sub


    ''' <summary>
    ''' Writes parameters in two phases using the same send-and-wait pattern. Phase one sends with
    ''' downloadSta 2, partNo 0 and endPart 2; because resetReadTimers runs after resetWriteTimers,
    ''' the timers end on the read intervals. Phase two runs only if DownloadFail is false and
    ''' calibFlag has been cleared by the time the first wait returns. It resends with downloadSta 3
    ''' over a device-specific range, then calls saveRTC when autoAdjust is set.
    ''' </summary>
    Public Sub writeParameters()
        save547as527 = True
        modemAcildi = True
        resetWriteTimers()
        startTim = instantTmr()
        ' calibFlag is raised here and tested after the first wait. Unless something clears it in
        ' the meantime, the method ends after phase one.
        calibFlag = True
        resetReadTimers()
        downloadFlag = False
        partNo = 0
        endPart = 2
        downloadSta = 2
        failCnt = 0
        totalFail = 0
        sendMessage51()
        message_sent = True

        waitUntilDownloadComplete()
        If DownloadFail Then
            Exit Sub
        End If

        If (calibFlag) Then
            Exit Sub
        End If


        parameterHoursModified = False

        ' End part by device: 527 and 537 use memoryLogoOfset509, 547, 557 and 543k use 24, and
        ' anything else uses 32. Every case starts at part 0.
        If chooseDevice = "527" Or chooseDevice = "537" Then
            partNo = 0
            endPart = memoryLogoOfset509
        ElseIf chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k" Then
            partNo = 0
            endPart = 24
        Else
            partNo = 0
            endPart = 32
        End If
        downloadSta = 3
        downloadFlag = False
        WriteFailCount = 0
        sendMessage51()
        message_sent = True
        waitUntilDownloadComplete()
        If DownloadFail Then
            Exit Sub
        End If

        ' isWritingToDevice is cleared only when phase two finishes without DownloadFail; the
        ' early exits leave it unchanged.
        isWritingToDevice = False

        If autoAdjust Then
            saveRTC()
        End If
    End Sub

    ''' <summary>
    ''' Sends one write with downloadSta 3 and chooses the start part by parameterHoursModified.
    ''' With that flag set, unlisted devices start at part 5 instead of 6, and the flag is cleared
    ''' after the wait. Without it, 527 and 537 still start at 2, while 547, 557, 543k and 545 start
    ''' at 0. DownloadFail is not checked in this method.
    ''' </summary>
    Public Sub writeParameters307()
        modemAcildi = True
        resetWriteTimers()

        startTim = instantTmr()

        If parameterHoursModified Then
            If chooseDevice = "527" Or chooseDevice = "537" Then
                partNo = 2
                endPart = memoryLogoOfset509
            ElseIf chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k" Then
                ' The switch to chooseDevice "527" is not undone here, so later timer resets and
                ' write calls take their 527 branches unless something else resets it.
                chooseDevice = "527"
                save547as527 = True
                partNo = 2
                endPart = 24
            ElseIf chooseDevice = "545" Then
                ' Assigning "545" to itself leaves chooseDevice unchanged; this branch only sets
                ' save547as527 and the range 0 to 24.
                chooseDevice = "545"
                save547as527 = True
                partNo = 0
                endPart = 24
            Else
                partNo = 5
                endPart = 32
            End If


            downloadSta = 3
            failCnt = 0
            totalFail = 0
            sendMessage51()
            message_sent = True

            waitUntilDownloadComplete()
            parameterHoursModified = False
        Else
            If chooseDevice = "527" Or chooseDevice = "537" Then
                partNo = 2
                endPart = memoryLogoOfset509
            ElseIf chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k" Or chooseDevice = "545" Then
                partNo = 0
                endPart = 24
            Else
                partNo = 6
                endPart = 32
            End If
            downloadSta = 3
            failCnt = 0
            totalFail = 0
            sendMessage51()
            message_sent = True
            waitUntilDownloadComplete()

        End If
        isWritingToDevice = False

    End Sub

    Public Sub writeAccessParameters()
        modemAcildi = True
        resetWriteTimers()

        startTim = instantTmr()

        ' Only device 545 gets a range here, 96 to 104. For any other device, partNo and endPart
        ' keep whatever the previous transfer left, and the send still happens.
        If chooseDevice = "545" Then
            chooseDevice = "545"
            save547as527 = True
            partNo = 96
            endPart = 104
        End If

        downloadSta = 3
        failCnt = 0
        totalFail = 0
        sendMessage51()
        message_sent = True

        waitUntilDownloadComplete()

    End Sub

    ''' <summary>
    ''' Opens the modal parameter form that matches OSChooseDevice; unmatched names fall back to
    ''' frmParameters. After the dialog closes, it reads saveParametersToDevice and
    ''' saveParametersToFile and acts on them. Both flags are cleared in every branch, so a later
    ''' call does not repeat the save.
    ''' </summary>
    Private Sub showParameterWindow()
        If OSChooseDevice = "547" Or OSChooseDevice = "GPK-540" Then
            paramWindow547 = New frmParameters547()
            paramWindow547.ShowDialog()
        ElseIf OSChooseDevice = "309" Or OSChooseDevice = "309-CAN" Or OSChooseDevice = "307-MPU" Or OSChooseDevice = "307-CAN" Or OSChooseDevice = "309-MPU" Or OSChooseDevice = "209" Or OSChooseDevice = "379" Then
            paramWindow309 = New frmParameters309()
            paramWindow309.ShowDialog()
        ElseIf OSChooseDevice = "327" Then
            paramWindow327 = New frmParameters327()
            paramWindow327.ShowDialog()
        ElseIf OSChooseDevice = "557" Then
            paramWindow557 = New frmParameters557()
            paramWindow557.ShowDialog()
        ElseIf OSChooseDevice = "509" Or OSChooseDevice = "509-J" Or OSChooseDevice = "TJ-509" Or OSChooseDevice = "507-MPU" Or OSChooseDevice = "507-CAN" Or OSChooseDevice = "509-MPU" Or OSChooseDevice = "509-CAN" Then
            paramWindow509 = New frmParameters509()
            paramWindow509.ShowDialog()
        ElseIf OSChooseDevice = "519" Or OSChooseDevice = "519-J" Or OSChooseDevice = "519-MPU" Or OSChooseDevice = "519-CAN" Then
            paramWindow519 = New frmParameters519()
            paramWindow519.ShowDialog()
        ElseIf OSChooseDevice = "517" Or OSChooseDevice = "317" Then
            paramwindow517 = New frmParameters517()
            paramwindow517.ShowDialog()
        ElseIf OSChooseDevice = "517-J" Then
            paramWindow517J = New frmParameters517J()
            paramWindow517J.ShowDialog()
        ElseIf OSChooseDevice = "553" Then
            paramWindow553 = New frmParameters553()
            paramWindow553.ShowDialog()
        ElseIf OSChooseDevice = "319" Or OSChooseDevice = "317-MPU" Or OSChooseDevice = "319-MPU" Or OSChooseDevice = "517-MPU" Then
            paramWindow319 = New frmParameters319()
            paramWindow319.ShowDialog()
        ElseIf OSChooseDevice = "319-CAN" Or OSChooseDevice = "317-CAN" Or OSChooseDevice = "517-CAN" Then
            paramWindow319J = New frmParameter319J()
            paramWindow319J.ShowDialog()
        ElseIf OSChooseDevice = "109" Or OSChooseDevice = "109-J" Then
            paramWindow109 = New frmParameters109()
            paramWindow109.ShowDialog()
        ElseIf OSChooseDevice = "119" Or OSChooseDevice = "119-J" Then
            paramWindow119 = New frmParameters119()
            paramWindow119.ShowDialog()
        ElseIf OSChooseDevice = "215" Then
            paramWindow2215 = New frmParameter215()
            paramWindow2215.ShowDialog()
        ElseIf OSChooseDevice = "329" Then
            paramWindow329 = New frmParameters329()
            paramWindow329.ShowDialog()
        ElseIf OSChooseDevice = "227" Then
            paramWindow227 = New frmParameters227()
            paramWindow227.ShowDialog()
        ElseIf OSChooseDevice = "217" Then
            paramWindow217 = New frmParameters217()
            paramWindow217.ShowDialog()
        ElseIf OSChooseDevice = "543" Then
            paramWindow543 = New frmParameters543()
            paramWindow543.ShowDialog()
        ElseIf OSChooseDevice = "507-J" Or OSChooseDevice = "TJ-507" Then
            paramWindow507J = New frmParameters507J()
            paramWindow507J.ShowDialog()
        ElseIf OSChooseDevice = "527" Or OSChooseDevice = "GPK-500" Then
            paramWindow527 = New frmParameter527
            paramWindow527.ShowDialog()
        Else
            paramWindow = New frmParameters()
            paramWindow.ShowDialog()
        End If

        btnParamSettings2.Enabled = True

        ' When chooseDevice is neither 547 nor 557, only one set flag triggers an action. Device
        ' alone calls saveToDevice, and file alone calls saveToFile and reports the result; both
        ' set or neither set does nothing. For 547 and 557, only the file save is handled.
        If chooseDevice <> "547" And chooseDevice <> "557" Then
            If saveParametersToDevice And Not saveParametersToFile Then
                saveToDevice()
            ElseIf Not saveParametersToDevice And saveParametersToFile Then
                If saveToFile() Then
                    MsgBox(LangBufferHash.Item("strMainSaved"))
                Else
                    MsgBox(LangBufferHash.Item("strMainNotSaved"))
                End If
            End If

            saveParametersToDevice = False
            saveParametersToFile = False
        Else
            If Not saveParametersToDevice And saveParametersToFile Then
                If saveToFile() Then
                    MsgBox(LangBufferHash.Item("strMainSaved"))
                Else
                    MsgBox(LangBufferHash.Item("strMainNotSaved"))
                End If
            End If
            saveParametersToDevice = False
            saveParametersToFile = False
        End If

    End Sub


    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        downloadCalib()
    End Sub

    Private Sub chkMute_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMute.CheckStateChanged
        chkMuteChecked = chkMute.Checked
    End Sub



    ''' <summary>
    ''' Sends flashCommand as a 307 memory-write message and returns "1" whatever happens. The
    ''' integer 1 becomes the string "1" through implicit conversion under Option Strict Off.
    ''' </summary>
    Function updateStatus(ByVal flashCommand As String, ByVal flashArgs As String) As String
        Dim result As String
        Dim cmd As String

        cmd = flashCommand

        SendMessage(messageTypes.message_307_memory_write, cmd)

        result = 1
        Return result
    End Function

    ''' <summary>
    ''' Handles both modem buttons. When either is checked, the download group is hidden and
    ''' frmMainModem is set; otherwise the download group is shown and enabled again. Each change is
    ''' logged.
    ''' </summary>
    Private Sub btnModem_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnModem.CheckedChanged, btnLandMod.CheckedChanged
        If btnModem.Checked = True Or btnLandMod.Checked = True Then
            grpDownload.Visible = False
            frmMainModem = True
            Log("Modem Checked" & vbCrLf)
        Else
            grpDownload.Visible = True
            grpDownload.Enabled = True
            frmMainModem = False
            Log("Local Checked" & vbCrLf)
        End If

    End Sub

    Private Sub btnParamSettings_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnParamSettings2.Click

        System.GC.Collect()
        showParameterWindow()

    End Sub

End Class
