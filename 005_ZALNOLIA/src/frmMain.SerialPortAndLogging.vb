' Provides the main window's serial-port plumbing and file logging. openPort configures the device
' port, and tmrRS232_Elapsed then polls it on each tick: it drains received bytes into the shared
' inbuf ring (tracked by inrpt/inwpt), forwards them in batches to the web server while serverId
' is set, and, when a modem is open, sends a fixed control frame through sendData. Every byte sent
' or received is appended to LOG_FILE through Log, which reopens the stream whenever it is missing
' or unusable. init must run before polling starts, because it resets the ring indexes and
' prepares the log, the report file and the gauge dictionaries.
Imports System.IO
Imports System.IO.Ports
Imports System.Threading
Imports System.ComponentModel
Imports System.Timers
Imports Microsoft.VisualBasic.ControlChars
Imports System.Windows.Forms.Keys
Imports System.Text
Imports System.Resources
Imports VB = Microsoft.VisualBasic
Imports ADODB

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Variables"
    ''' <summary>
    ''' Size of the input ring: the write index wraps to 0 once it reaches this value.
    ''' </summary>
    Const BUFSIZ As Integer = 8191
    ''' <summary>
    ''' Relative path, so the log is created in the process's current directory.
    ''' </summary>
    Const LOG_FILE As String = "J89W01.LOG"

    ''' <summary>
    ''' Read and write positions in the shared inbuf ring. init sets read to 0 and write to 1, so
    ''' the ring starts empty with the writer one slot ahead.
    ''' </summary>
    Private inrpt As Integer
    Private inwpt As Integer
    Private outrpt As Integer
    Private outwpt As Integer

    Private state As Byte
    Private endPart As Integer
    Public failCnt As Integer
    Public totalFail As Integer
    Private display As Boolean
    ''' <summary>
    ''' Holds the byte currently being copied from the port buffer into inbuf.
    ''' </summary>
    Private recieveHandler As Byte
    Private fsLog As FileStream
    Private sLog As StreamWriter
    Public downloadSta As Byte
    Public message_sent As Boolean
    ''' <summary>
    ''' Received bytes waiting to go to the web server, each stored as its decimal value followed by
    ''' "|".
    ''' </summary>
    Private data_to_transfer As String
    Public testEndPart As Integer
    Public nDataReceived As Integer
    Public cntSerialportwarn As Integer
    ''' <summary>
    ''' Once this reaches 2, the poll tick turns TextBox1 red and the count restarts at 0.
    ''' </summary>
    Private AlarmStringReceivedTim As Integer
    Public isPlugged As Boolean
#End Region

#Region "Controls"
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents sbpComNo As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sbpStatus As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sbr As System.Windows.Forms.StatusBar
#End Region


#Region "Write to ListBoxes Events"
    Private Sub frmMain_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        isSettingOK = False
    End Sub
    ''' <summary>
    ''' Load order matters: init prepares the dictionaries and files that the later steps and the
    ''' first Log call rely on.
    ''' </summary>
    Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Icon = New System.Drawing.Icon(Application.StartupPath + "\genseticonNNnn.ico")

        btnConnect.BackgroundImage = New Bitmap(Application.StartupPath + "/connect_50.png")
        btnConnect.BackgroundImageLayout = ImageLayout.Center
        btnDisconnect.BackgroundImage = New Bitmap(Application.StartupPath + "/disconnect grey_50.png")
        btnDisconnect.BackgroundImageLayout = ImageLayout.Center

        btnProgramSettings.BackgroundImage = New Bitmap(Application.StartupPath + "/configuration-settings_35.png")
        btnProgramSettings.BackgroundImageLayout = ImageLayout.Center

        btnStartSoftware.BackgroundImage = New Bitmap(Application.StartupPath + "/monitoring_50.png")

        TextBox1.Text = LangBufferHash.Item("frmMain_TextBox1")
        If OSChooseDevice = "379" Then
            TextBox1.Enabled = False
        End If
        txtDevName.Enabled = False
        txtCom.Enabled = False
        txtStatus.Visible = True

        LinkLabel1.Visible = False
        isPlugged = False
        btnStartSoftware.Enabled = False

        Button1.Visible = False
        btnReport.Visible = False
        btnConnect.TabIndex = 0

        SplitAlarms(chooseDevice)

        MaximizeBox = False

        If insideVersionSelect = 3 Then Text = "RAINBOW-MONITORING " + softwareVersion Else Text = "RAINBOW " + softwareVersion

        mainAcildi = True

        init()

        btnParamSettings2.Visible = True
        btnOpenPRM.Top = 40
        btnWritetoDevice.Top = btnWritetoDevice.Height + 42

        '2922 - STARTTUP
        If Not issettingsChange Then
            openLogFile()
        End If
        issettingsChange = False
        If btnLocal.Checked = True Then
            grpDownload.Enabled = True
        Else
        End If

        If insideVersionSelect = 3 Then
            GroupBox6.Visible = False
            btnParamSettings2.Visible = False
            GroupBox7.Location = New System.Drawing.Point(643, 13)
        End If

        If ComPortActivation = False Then
            btnLandMod.Visible = False
            btnModem.Visible = False
        End If

        ' String.Compare with True ignores case, so "309-j" also enables Button2.
        If String.Compare(OSChooseDevice, "309-J", True) = 0 Or _
            String.Compare(OSChooseDevice, "509-J", True) = 0 Or _
            String.Compare(OSChooseDevice, "319-J", True) = 0 Or _
            String.Compare(OSChooseDevice, "519-J", True) = 0 Then
            Button2.Enabled = True
        Else
            Button2.Enabled = False
        End If

        Focus()
    End Sub

    ''' <summary>
    ''' Called by the settings window's Save once the ports are chosen: the modem choices show only
    ''' when the GSM port is active, as in frmMain_Load.
    ''' </summary>
    Public Sub CloseComPortSelection()
        btnLandMod.Visible = ComPortActivation
        btnModem.Visible = ComPortActivation
    End Sub

    ''' <summary>
    ''' Called by the settings window's Save with the chosen model: Button2 is enabled for the same
    ''' models as in frmMain_Load.
    ''' </summary>
    Public Sub DeviceLangButtonEnable(ByVal device As String)
        Button2.Enabled = String.Compare(device, "309-J", True) = 0 Or String.Compare(device, "509-J", True) = 0 Or _
            String.Compare(device, "319-J", True) = 0 Or String.Compare(device, "519-J", True) = 0
    End Sub


    ''' <summary>
    ''' Closing is refused while the device port is open, so the user has to disconnect first. Any
    ''' exception during shutdown is swallowed so the form still closes.
    ''' </summary>
    Private Sub frmMain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Try

            If SerialPortOne.IsOpen Then
                MsgBox(LangBufferHash.Item("strMustDisconnect"))
                e.Cancel = True
            Else
                closeLogFile()

                ' Repeats the disconnect call for as long as a server id is held and no internet
                ' computer name is set.
                Do While serverId <> 0 AndAlso internetComputerName = ""
                    disconnectFromWebServer()
                Loop
                If SerialPortOne.IsOpen Then SerialPortOne.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub frmMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If Me.WindowState = FormWindowState.Minimized Then
            Me.ShowInTaskbar = True
            Me.NotifyIcon1.ContextMenu = MenuItem3.GetContextMenu()
        Else
            Me.ShowInTaskbar = True
            Me.NotifyIcon1.ContextMenu = Nothing
        End If

        ' The progress bar is re-placed into status bar panel 2 on every resize, so it follows the
        ' panel's new bounds.
        AddControlToStatusBar(sbr, 2, ProgressBar1)
    End Sub
#End Region


#Region "Port functions"
    ''' <summary>
    ''' Two profiles are used. The modem path runs at 9600 baud with DTR on, RTS off and the system
    ''' default encoding. The direct-cable path runs at 2400 baud (9600 for the listed models) with
    ''' DTR off, RTS on and ASCII encoding, and it also arms the poll and receive timers. If Open
    ''' throws, the catch shows a message and the device-choice log line is skipped.
    ''' </summary>
    Public Sub openPort()
        Try
            If btnModem.Checked = True Or btnLandMod.Checked = True Then
                btnConnect.Enabled = False
                SerialPortOne.PortName = tempItemDataPort.Name
                SerialPortOne.BaudRate = 9600
                SerialPortOne.DtrEnable = True
                SerialPortOne.RtsEnable = False
                SerialPortOne.Encoding = Encoding.Default
                SerialPortOne.Parity = Parity.None
                SerialPortOne.DataBits = 8
                SerialPortOne.StopBits = StopBits.One
                SerialPortOne.Handshake = Handshake.None
                SerialPortOne.Open()
                ' Blocks the calling thread for 1.5 s after opening so the line can settle before
                ' anything is sent.
                System.Threading.Thread.Sleep(1500)
                If Not GaugeAcik Then sbpStatus.Text = LangBufferHash.Item("strPortOpened")
            Else
                btnConnect.Enabled = True
                SerialPortOne.PortName = tempItemDataPort.Name
                SerialPortOne.BaudRate = 2400
                ' These model codes use the faster rate; every other model stays at 2400. That
                ' rate difference also sets the failure threshold in tmrRS232_Elapsed.
                If chooseDevice = "527" Or chooseDevice = "537" Or _
                chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k" Then
                    SerialPortOne.BaudRate = 9600
                End If
                SerialPortOne.DtrEnable = False
                SerialPortOne.RtsEnable = True
                SerialPortOne.Encoding = New System.Text.ASCIIEncoding
                SerialPortOne.Parity = Parity.None
                SerialPortOne.DataBits = 8
                SerialPortOne.StopBits = StopBits.One
                SerialPortOne.Handshake = Handshake.None
                SerialPortOne.Open()
                comAcildi = True


                myInstance = Me
                System.Threading.Thread.Sleep(1500)
                btnStartSoftware.Enabled = True
                tmrRS232.Enabled = True
                isDeviceConnected = True
                If Not GaugeAcik Then
                    sbpComNo.Text = LangBufferHash.Item("strConnected") & " : " & tempItemDataPort.Name
                    sbpStatus.Text = LangBufferHash.Item("strPortOpened")
                End If
                tmrRecieveData.Enabled = True
                grpDownload.Enabled = True
            End If

            If SerialPortOne.IsOpen() Then
                Log("First COM port : " & tempItemDataPort.Name & " is opened---" & vbNewLine)
            End If
            Log("Choosed device : ALVAREL-" & chooseDevice & vbNewLine)
        Catch ex As Exception
            MsgBox(LangBufferHash.Item("openPort_ex"))
        End Try
    End Sub
    ''' <summary>
    ''' Opens the second port used for GSM at fixed 9600-8-N-1 with both DTR and RTS raised, then
    ''' waits 1.5 s.
    ''' </summary>
    Private Sub openGSMPort()
        Try
            SerialPortTwo.PortName = tempGSMDataPort.Name
            SerialPortTwo.BaudRate = 9600
            SerialPortTwo.DtrEnable = True
            SerialPortTwo.RtsEnable = True
            SerialPortTwo.Encoding = Encoding.Default
            SerialPortTwo.Parity = Parity.None
            SerialPortTwo.DataBits = 8
            SerialPortTwo.StopBits = StopBits.One
            SerialPortTwo.Handshake = Handshake.None
            SerialPortTwo.Open()
            If SerialPortTwo.IsOpen() Then
                Log("Second COM port : " & tempGSMDataPort.Name & "opened" & vbNewLine)
            End If
            System.Threading.Thread.Sleep(1500)
        Catch ex As Exception
            MsgBox(LangBufferHash.Item("openPort_ex"))
        End Try
    End Sub


    ''' <summary>
    ''' The poll timer is stopped before the port closes, so no further tick drains the port. The
    ''' server identity fields are cleared along with it, so tmrRS232_Elapsed stops forwarding data.
    ''' </summary>
    Private Sub closePort()
        tmrRS232.Enabled = False
        SerialPortOne.Close()
        comAcildi = False
        serverId = 0
        internetComputerIP = ""
        internetComputerName = ""
        lanComputerName = ""
        tmrLogXML.Enabled = False
        If Not GaugeAcik Then
            WriteMessage(LangBufferHash.Item("strDisconnected"), True)
            sbpComNo.Text = LangBufferHash.Item("strDisconnected")
            sbpStatus.Text = LangBufferHash.Item("strPortClosed")
            Log("First COM port : " + LangBufferHash.Item("strDisconnected") + vbNewLine)
            Log("First COM port : " + LangBufferHash.Item("strPortClosed") + vbNewLine)
        End If

        isDeviceConnected = False
        GC.Collect()
    End Sub
#End Region


#Region "Data Logging Functions"
    ''' <summary>
    ''' Each tick is skipped entirely while serialLocked is set. Any exception inside the tick is
    ''' swallowed, and in that case m does not advance.
    ''' </summary>
    Private Sub tmrRS232_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles tmrRS232.Elapsed
        If serialLocked = True Then
            Exit Sub
        Else
            Try
                ' Tick counter kept across calls; it resets once it passes 6, so its value at the
                ' modem check runs from 0 to 6.
                Static m As Integer
                If m > 6 Then
                    m = 0
                End If

                testEndPart = endPart
                Dim maxFail As Integer
                maxFail = 0

                ' The failure threshold depends on baud rate: 25 empty ticks at 2400, and MAX_FAIL
                ' at any other rate.
                If SerialPortOne.BaudRate = 2400 Then
                    maxFail = 25
                Else
                    maxFail = MAX_FAIL
                End If


                If AlarmStringReceivedTim >= 2 Then
                    AlarmStringReceivedTim = 0
                    If isDeviceConnected Then
                        TextBox1.BackColor = Color.Red
                        TextBox1.ForeColor = Color.Black
                    End If
                End If

                If comAcildi AndAlso SerialPortOne.IsOpen Then
                    Log(".")
                    Dim howMuch As Integer = SerialPortOne.BytesToRead()
                    nDataReceived = howMuch

                    ' Dead-line detection applies only on a direct cable while parameters are
                    ' downloading and failures have piled up (failCnt at least 5 or totalFail at
                    ' MAX_FAIL). Each empty tick adds to cntSerialportwarn. When the count equals
                    ' maxFail, checkSerialPort decides: on False the download state is reset and
                    ' the tick ends, and otherwise the count restarts.
                    If (btnModem.Checked = False And btnLandMod.Checked = False) AndAlso (failCnt >= 5 Or totalFail >= MAX_FAIL) AndAlso isDownloadingParameters = True Then
                        If howMuch < 0 Or howMuch = 0 Then
                            cntSerialportwarn = cntSerialportwarn + 1
                            If cntSerialportwarn = maxFail Then
                                If Not checkSerialPort() Then
                                    downloadSta = 0

                                    downloaded = True
                                    message_sent = False
                                    ProgressBar1.Value = 0
                                    btnDisconnect.Enabled = False
                                    cntSerialportwarn = 0
                                    isDownloadingParameters = False
                                    howMuch = 0
                                    isPlugged = False

                                    Exit Sub
                                End If
                                cntSerialportwarn = 0
                            End If
                        Else
                            isPlugged = True
                        End If

                    End If

                    ' VB array bounds are inclusive, so this holds howMuch+1 bytes. With howMuch =
                    ' 0, the array has one element and the loop below does not run.
                    Dim comBuff(howMuch) As Byte
                    If howMuch > 0 Then SerialPortOne.Read(comBuff, 0, howMuch)
                    Dim i As Integer = 0

                    For i = 0 To (howMuch - 1)
                        recieveHandler = comBuff(i)
                        'Log data as HEX
                        Log("-" & Hex(recieveHandler))
                        ' Each byte is stored at the write index. The index advances only while it
                        ' differs from the read index, so if the two meet, the next byte is
                        ' written into the same slot.
                        inbuf(inwpt) = recieveHandler
                        If inwpt <> inrpt Then
                            inwpt = inwpt + 1
                            If serverId <> 0 Then
                                data_to_transfer = data_to_transfer & recieveHandler & "|"
                                ' Batches are sent when the write index is a multiple of 416. For
                                ' example, byte 0x41 is queued as "65|", and the string is posted
                                ' when inwpt reaches 416, 832 and so on.
                                If inwpt Mod 416 = 0 Then
                                    writeServerData(serverId, data_to_transfer, False)
                                    data_to_transfer = ""
                                End If


                            End If
                            If inwpt >= BUFSIZ Then inwpt = 0
                        End If
                    Next i
                End If


                If modemAcildi = True Then

                    ' With downloadSta 2, a frame is sent only on a landline modem and only when m
                    ' is 6, which is once every seven ticks. Otherwise sending is skipped.
                    If downloadSta = 2 Then
                        If btnLandMod.Checked = True And m = 6 Then
                            GoTo shouldWork
                        End If
                        GoTo skipSend
                    End If

                    If chooseDevice = "527" Or chooseDevice = "537" Or _
                    chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k" Then
                        GoTo skipSend
                    End If
shouldWork:
                    Dim controlArr(8) As Byte
                    Dim sync1 As Byte = &HAA
                    Dim address As Byte = &H9
                    Dim command As Byte = &H2
                    Dim controlSum As Integer
                    Dim controlSumbyte As Byte

                    sendData(sync1)
                    sendData(address)
                    sendData(command)

                    ' The checksum is the plain sum of every byte sent. Here 0xAA+0x09+0x02 = 181,
                    ' and adding 0x81 gives 310.
                    controlSum = sync1 + address + command

                    controlArr(0) = &H81
                    controlArr(1) = &H0
                    controlArr(2) = &H0
                    controlArr(3) = &H0
                    controlArr(4) = &H0
                    controlArr(5) = &H0
                    controlArr(6) = &H0
                    controlArr(7) = &H0
                    controlArr(8) = &H0
                    Dim i As Integer

                    For i = 0 To 8
                        sendData(controlArr(i))
                        controlSum = controlSum + controlArr(i)
                    Next
                    ' Keeps only the last two hex digits, which is the low byte. For example, 310
                    ' gives Hex "136", then "&H36", which converts to the byte 0x36 (54 = 310 mod
                    ' 256).
                    If controlSum > 255 Then
                        controlSumbyte = "&H" + Hex(controlSum).Substring(Hex(controlSum).Length - 2, 2)
                    Else
                        controlSumbyte = controlSum
                    End If
                    sendData(controlSumbyte)
                End If
skipSend:
                ' m is incremented only on paths that reach this label, so an early Exit Sub or an
                ' exception leaves it unchanged.
                m = m + 1
            Catch ex As Exception


            End Try
            GC.Collect()
        End If

    End Sub

    ''' <summary>
    ''' Only the file stream is closed; sLog still refers to it. The next Log call then fails its
    ''' seek and reopens the file.
    ''' </summary>
    Public Sub closeLogFile()
        fsLog.Close()
    End Sub

    Private Sub openLogFile()
        ' FileMode.Append creates the file if it is absent and positions writes at its end.
        fsLog = New FileStream(LOG_FILE, FileMode.Append)
        sLog = New StreamWriter(fsLog)
    End Sub
    ''' <summary>
    ''' Seeks to the end and flushes on every call, so each fragment reaches the file immediately.
    ''' Any error is swallowed, so logging never interrupts the caller.
    ''' </summary>
    Public Sub Log(ByVal data As String)
        Try
            Dim hasOpened As Boolean = False
            If IsNothing(sLog) Then
                openLogFile()
            End If

            Try
                sLog.BaseStream.Seek(0, SeekOrigin.End)
            Catch exc As Exception
                'the file stream may not be valid, so reopen it
                openLogFile()
            End Try

            sLog.BaseStream.Seek(0, SeekOrigin.End)
            sLog.Write(data)
            sLog.Flush()
        Catch ex As Exception


        End Try
    End Sub
    ''' <summary>
    ''' Same as Log(data), with an optional newline. If this call had to open the file itself, it
    ''' closes the file again afterwards.
    ''' </summary>
    Private Sub Log(ByVal data As String, ByVal lineFeed As Boolean)
        Try
            Dim hasOpened As Boolean = False
            If IsNothing(sLog) Then
                openLogFile()
                hasOpened = True
            End If

            Try
                sLog.BaseStream.Seek(0, SeekOrigin.End)
            Catch exc As Exception
                'the file stream may not be valid, so reopen it
                openLogFile()
            End Try

            sLog.BaseStream.Seek(0, SeekOrigin.End)
            If lineFeed Then
                sLog.WriteLine(data)
            Else
                sLog.Write(data)
            End If
            sLog.Flush()

            If hasOpened = True Then
                closeLogFile()
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Appends one "control|value|timestamp" line per gauge to the report file. The file is opened
    ''' with FileMode.Open, so if it is missing the exception is swallowed and nothing is written;
    ''' init creates it with a header line.
    ''' </summary>
    Private Sub logData()
        Dim second As String
        Dim minute As String
        Dim hour As String
        Dim day As String
        Dim month As String
        Dim key As String
        Dim strDATE As String
        Dim reportStr As String

        Try
            Application.DoEvents()

            ' Two-digit padding: for example, second 7 becomes "007", and the last two characters
            ' give "07". The full stamp is year, month, day, hour, minute, second.
            second = "00" & Now.Second.ToString
            second = second.Substring(second.Length - 2, 2)
            minute = "00" & Now.Minute.ToString
            minute = minute.Substring(minute.Length - 2, 2)
            hour = "00" & Now.Hour.ToString
            hour = hour.Substring(hour.Length - 2, 2)
            day = "00" & Now.Day.ToString
            day = day.Substring(day.Length - 2, 2)
            month = "00" & Now.Month.ToString
            month = month.Substring(month.Length - 2, 2)
            strDATE = Now.Year & month & day & hour & minute & second
            reportStr = ""
            For Each key In gaugeControls
                reportStr = reportStr & Convert.ToString(gaugeControls.Item(key)) & "|" & gaugeValues.Item(key) & "|" & strDATE & vbNewLine
            Next key

            Dim fsReports As New FileStream("reports\report.txt", FileMode.Open)
            Dim sReports As New StreamWriter(fsReports)
            sReports.BaseStream.Seek(0, SeekOrigin.End)
            sReports.Write(reportStr)
            sReports.Flush()
            fsReports.Close()
            sReports = Nothing
            fsReports = Nothing
        Catch ex As Exception

        End Try
    End Sub
#End Region


#Region "Write to ListBox Functions"
    Private Sub init()


        LocRM = New ResourceManager("ZALNOLIA.strResources", GetType(frmMain).Assembly)
        Dim str As String = LocRM.GetString("strFiles")

        Try
            gaugeNames = New Scripting.Dictionary
            gaugeVariables = New Scripting.Dictionary
            gaugeControls = New Scripting.Dictionary
            gaugeValues = New Scripting.Dictionary
            gaugeUnits = New Scripting.Dictionary
            limitsByName = New Scripting.Dictionary
            limitsByNameOnlyPC = New Scripting.Dictionary

            ' Resets the ring indexes so the receive loop starts with an empty buffer.
            inrpt = 0
            outrpt = 0
            inwpt = 1
            outwpt = 1

            state = 0

            downloadSta = 0

            '2729 - Start Get Program Parameters
            getProgramParameters()

            '2757 - Start status check log file size and file creation
            If File.Exists(LOG_FILE) = False Then
                Dim fsLog As FileStream
                fsLog = File.Create(LOG_FILE)
                fsLog.Close()
            Else
                Dim fiLog As FileInfo
                ' Calls reduceLogFileSize repeatedly until the log is smaller than 4% of
                ' maxDataSize. For example, a maxDataSize of 1,000,000 allows a log of up to
                ' 39,999 bytes.
                Do
                    fiLog = New FileInfo(LOG_FILE)
                    If Not (fiLog.Length >= maxDataSize * 0.04) Then Exit Do
                    reduceLogFileSize()
                Loop
                fiLog = Nothing
            End If

            ' A pending database file in Temp is moved into place when none exists yet. When both
            ' exist, gauge parameters are updated only if the pending file's version is newer than
            ' swVersion, and the Temp copy is deleted either way.
            If File.Exists("Temp\J33Y01A.xml") And Not File.Exists("J33Y01A.xml") Then
                File.Copy("Temp\J33Y01A.xml", "J33Y01A.xml")
                File.Delete("Temp\J33Y01A.xml")
            ElseIf File.Exists("Temp\J33Y01A.xml") And File.Exists("J33Y01A.xml") Then
                If getNewDatabaseVersion() > swVersion Then
                    updateGaugeParameters("J33Y01A.xml")
                Else
                End If
            End If

            If File.Exists("Temp\J33Y01A.xml") And File.Exists("J33Y01A.xml") Then
                File.Delete("Temp\J33Y01A.xml")
            End If

            If Not File.Exists("reports/report.txt") Then
                Dim fs As FileStream
                Directory.CreateDirectory("reports")
                fs = File.Create("reports\report.txt")
                Dim print As New StreamWriter(fs)

                print.WriteLine("data_name|data_value|data_date")

                print.Close()
                fs.Close()
            End If

            '2926 - Get Gauges Controls
            display = False
            ' display is cleared before the gauge controls are loaded.
            getGaugeControls()
            If networkEnable Then
                grpModem.Enabled = True
            Else
                grpModem.Enabled = False
            End If

            tmrInternetModem.Enabled = True
            tmrInternetModem.Start()
        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' Each call builds a fresh CLBHScroll on txtStatus and adds the message to it.
    ''' </summary>
    Private Sub WriteMessage(ByVal message As String, ByVal linefeed As Boolean)

        Dim sbh As New CLBHScroll
        sbh.Init(txtStatus)
        sbh.AddItem(message)

    End Sub
#End Region


#Region "Send Data Functions"
    ''' <summary>
    ''' Waits in 100 ms steps until serialLocked clears, then writes a single byte and logs it as
    ''' "+" followed by hex. Errors are swallowed, so a failed write is silent.
    ''' </summary>
    Public Sub sendData(ByVal data As Byte)
        Try
            While serialLocked
                Thread.Sleep(100)
            End While

            Dim outputBuffer(0) As [Byte]
            outputBuffer(0) = data
            Log("+" & Hex(outputBuffer(0)))

            SerialPortOne.Write(outputBuffer, 0, outputBuffer.Length)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Writes the whole array at once without waiting on serialLocked. Bytes are logged in decimal,
    ''' unlike the hex used by sendData.
    ''' </summary>
    Public Sub sendDataWithoutLockCheck(ByVal byteArray() As Byte)
        Try
            Dim i As Integer
            SerialPortOne.Write(byteArray, 0, byteArray.Length)

            'Log Data
            For i = 0 To byteArray.Length - 1
                Log("+" & byteArray(i).ToString)
            Next

        Catch ex As Exception

        End Try
    End Sub
#End Region


End Class
