' Builds and sends fixed-format serial frames that read or write device memory blocks, set the
' device clock or select a flash mode, and loads the program settings those frames depend on. Each
' frame is the start byte 170, a payload length, a command byte, the payload from obuf, and a
' checksum equal to the low byte of the sum of all earlier bytes. Callers set partNo before
' calling SendMessage, and the branch taken also depends on chooseDevice, which
' getProgramParameters fills from settings.ini. Payload bytes come from eepromBuf or eepromBuf527,
' or from systemRTC for the clock frame. The remaining helpers give a millisecond-of-day counter,
' a truncating right shift, status bar control placement and a language write-back.
#Region "Imports"
Imports System.Net.Mail
Imports System.Data.OleDb
Imports Microsoft.VisualBasic.PowerPacks
Imports word = Microsoft.Office.Interop.Word
Imports OfficeInterop = Microsoft.Office.Interop
Imports System.Net.Sockets
Imports System.Text
Imports System.Security.Cryptography
Imports System.Data.SqlClient
Imports System.IO.Ports
#End Region

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Clock value copied field by field into the payload when partNo is 128. It is only read here.
    ''' </summary>
    Private systemRTC As DateTime1
    ''' <summary>
    ''' Selects what SendMessage transfers: values below 128 index memory blocks, 128 (&amp;H80)
    ''' sends the clock frame, and 129 (&amp;H81) in the 307 write path sends a flash-mode frame.
    ''' </summary>
    Public partNo As Integer


    ''' <summary>
    ''' Used as the flash-mode byte &amp;H40 in the partNo 129 frames; its value does not depend on
    ''' the device.
    ''' </summary>
    Public Const memoryLogoOfset509 As Integer = &H40

    ''' <summary>
    ''' Sends exactly one frame through sendData, or two when the 547 write runs with partNo 128.
    ''' The checksum is accumulated while the bytes are sent, so the header and payload must stay in
    ''' the same order as the sums.
    ''' </summary>
    Public Sub SendMessage(ByVal messageType As messageTypes, Optional ByVal flashStringCommand As String = "Ornek")

        ' Any exception is swallowed, for example an index past the end of an eeprom buffer. Bytes
        ' already passed to sendData stay sent, and the caller gets no error.
        Try
            Select Case messageType


                Case messageTypes.message_307_memory_read
                    Dim obufLength As Byte = 9
                    Dim command As Byte = 2
                    ' The checksum starts from the three header bytes, 170 + 9 + 2 = 181. Each
                    ' CByte would throw if its partial sum passed 255.
                    Dim checksum1 As Integer = CByte(CByte(170 + obufLength) + command)
                    Dim i As Integer

                    ' The 527, 537, 547, 557 and 543k devices are read from eepromBuf527; every
                    ' other device uses eepromBuf.
                    If chooseDevice <> "527" And chooseDevice <> "537" And
chooseDevice <> "547" And chooseDevice <> "557" And chooseDevice <> "543k" Then
                        For i = 1 To 8 Step 1
                            ' Block n occupies 8 bytes starting at 8*n. For partNo = 3, buffer
                            ' indices 24..31 go into obuf(1..8).
                            obuf(i) = eepromBuf(8 * partNo + i - 1)
                        Next i
                    Else
                        For i = 1 To 8 Step 1
                            obuf(i) = eepromBuf527(8 * partNo + i - 1)
                        Next i
                    End If

                    sendData(170)
                    sendData(obufLength)
                    sendData(command)

                    ' All nine bytes obuf(0..8) are sent. obuf(0) is not assigned in this case, so
                    ' it carries whatever the buffer already held.
                    For i = 0 To 8
                        sendData(obuf(i))
                        checksum1 = checksum1 + obuf(i)
                    Next i

                    Dim checksum2 As Byte
                    If checksum1 > 255 Then
                        ' Keeps the last two hex digits, which is the sum mod 256. For a sum of
                        ' 419 (&H1A3), "1A3" becomes "A3", giving 163.
                        checksum2 = CByte(CLng("&H" + Hex(checksum1).Substring(CInt(CStr(Hex(checksum1).Length - 2)), 2)))
                    Else
                        checksum2 = checksum1
                    End If
                    sendData(checksum2)

                    ' The status text is updated only while GaugeAcik is False.
                    If GaugeAcik = False Then
                        sbpStatus.Text = LangugaeManagment.LangBufferHash("strAskData")
                    End If

                Case messageTypes.message_307_memory_write
                    Dim obufLength As Byte = 9
                    Dim command As Byte = 3
                    Dim checksum1 As Integer = CByte(CByte(170 + obufLength) + command)
                    Dim i As Integer

                    ' Blocks below 128 are copied from the eeprom buffer. This device list also
                    ' includes "545", which the read case does not.
                    If partNo < 128 Then

                        If chooseDevice = "527" Or chooseDevice = "537" Or
chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k" Or chooseDevice = "545" Then

                            For i = 1 To 8 Step 1
                                obuf(i) = eepromBuf527(8 * partNo + i - 1)
                            Next i
                        Else
                            For i = 1 To 8 Step 1
                                obuf(i) = eepromBuf(8 * partNo + i - 1)
                            Next i
                        End If

                    ElseIf partNo = &H80 Then

                        ' The clock frame sends year, month, day, weekday, hour, minute and second
                        ' in obuf(1..7), with obuf(8) set to zero.
                        obuf(1) = systemRTC.Year
                        obuf(2) = systemRTC.Month
                        obuf(3) = systemRTC.Day
                        ' A DayOfWeek other than zero is sent minus one, and zero is sent as zero.
                        If systemRTC.DayOfWeek <> 0 Then
                            obuf(4) = CByte(systemRTC.DayOfWeek - 1)
                        Else
                            obuf(4) = 0
                        End If
                        obuf(5) = systemRTC.Hour
                        obuf(6) = systemRTC.Minute
                        obuf(7) = systemRTC.Second
                        obuf(8) = 0

                    ElseIf partNo = &H81 Then

                        ' Tags the flash-mode frame with 129 in the first payload byte.
                        obuf(0) = partNo

                        ' For this group, and for 517, 527/537 and 547/557/543k, the mapping is
                        ' flashAuto = &H10, flashOff = &H20, flashTest = &H40 and flashLoadTest =
                        ' &H80.
                        If chooseDevice = "307" Or chooseDevice = "317" Or
chooseDevice = "207" Or chooseDevice = "307m" Then

                            ' A command string that matches none of these tests, including the
                            ' default "Ornek", leaves obuf(1) with its previous value.
                            If flashStringCommand = "flashAuto" Then
                                obuf(1) = &H10

                            End If

                            If flashStringCommand = "flashOff" Then
                                obuf(1) = &H20
                            End If

                            If flashStringCommand = "flashTest" Then
                                obuf(1) = memoryLogoOfset509
                            End If

                            If flashStringCommand = "flashLoadTest" Then
                                obuf(1) = &H80
                            End If

                            ' TextBox1 is cleared for each matched device group.
                            TextBox1.Text = ""

                        ElseIf chooseDevice = "507" Then

                            ' Device 507 reverses the bit order: flashAuto = &H80, flashOff =
                            ' &H40, flashTest = &H20 and flashLoadTest = &H10.
                            If flashStringCommand = "flashAuto" Then
                                obuf(1) = &H80
                            End If

                            If flashStringCommand = "flashOff" Then
                                obuf(1) = memoryLogoOfset509
                            End If

                            If flashStringCommand = "flashTest" Then
                                obuf(1) = &H20
                            End If

                            If flashStringCommand = "flashLoadTest" Then
                                obuf(1) = &H10
                            End If
                            TextBox1.Text = ""

                        ElseIf chooseDevice = "517" Then

                            If flashStringCommand = "flashAuto" Then
                                obuf(1) = &H10

                            End If
                            If flashStringCommand = "flashOff" Then
                                obuf(1) = &H20
                            End If
                            If flashStringCommand = "flashTest" Then
                                obuf(1) = memoryLogoOfset509
                            End If
                            If flashStringCommand = "flashLoadTest" Then
                                obuf(1) = &H80
                            End If

                            TextBox1.Text = ""


                        ElseIf chooseDevice = "527" Or chooseDevice = "537" Then

                            If flashStringCommand = "flashAuto" Then
                                obuf(1) = &H10
                            End If
                            If flashStringCommand = "flashOff" Then
                                obuf(1) = &H20
                            End If
                            If flashStringCommand = "flashTest" Then
                                obuf(1) = memoryLogoOfset509
                            End If
                            TextBox1.Text = ""
                            If flashStringCommand = "flashLoadTest" Then
                                obuf(1) = &H80
                            End If

                        ElseIf chooseDevice = "217" Or chooseDevice = "215" Then

                            ' Devices 217 and 215 use flashAuto = &H10, flashOff = &H40, flashTest
                            ' = &H20 and flashLoadTest = &H80.
                            If flashStringCommand = "flashAuto" Then

                                obuf(1) = &H10

                            End If
                            If flashStringCommand = "flashOff" Then
                                obuf(1) = memoryLogoOfset509
                            End If
                            If flashStringCommand = "flashTest" Then
                                obuf(1) = &H20
                            End If
                            If flashStringCommand = "flashLoadTest" Then
                                obuf(1) = &H80
                            End If
                            TextBox1.Text = ""

                        ElseIf chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k" Then

                            If flashStringCommand = "flashAuto" Then
                                obuf(1) = &H10
                            End If
                            If flashStringCommand = "flashOff" Then
                                obuf(1) = &H20
                            End If
                            If flashStringCommand = "flashTest" Then
                                obuf(1) = memoryLogoOfset509
                            End If
                            If flashStringCommand = "flashLoadTest" Then
                                obuf(1) = &H80
                            End If

                            TextBox1.Text = ""

                        End If


                        ' "Bulk" turns the frame into command 2 with a fresh seed of 170 + 9 + 2 =
                        ' 181. It sends 129 followed by zero bytes, overriding any device mapping
                        ' above.
                        If flashStringCommand = "Bulk" Then
                            command = 2
                            checksum1 = CByte(CByte(170 + obufLength) + command)
                            obuf(0) = &H81
                            obuf(1) = 0
                        End If

                        ' Bytes 2..8 are zeroed for every 129 frame, including the default and
                        ' Bulk frames.
                        obuf(2) = 0
                        obuf(3) = 0
                        obuf(4) = 0
                        obuf(5) = 0
                        obuf(6) = 0
                        obuf(7) = 0
                        obuf(8) = 0

                    End If

                    ' The frame is sent for any partNo. For values above 129, no payload byte is
                    ' assigned, and the frame carries whatever obuf already held.
                    sendData(170)
                    sendData(obufLength)
                    sendData(command)

                    For i = 0 To 8
                        sendData(obuf(i))
                        checksum1 = checksum1 + obuf(i)
                    Next i

                    Dim checksum2 As Byte
                    If checksum1 > 255 Then
                        checksum2 = CByte(CLng("&H" + Hex(checksum1).Substring(CInt(CStr(Hex(checksum1).Length - 2)), 2)))
                    Else
                        checksum2 = checksum1
                    End If
                    sendData(checksum2)

                    If GaugeAcik = False Then
                        sbpStatus.Text = LocRM.GetString("strAskData")
                    End If


                Case messageTypes.message_547_memory_read
                    ' Long-format frames carry 33 payload bytes: the block number followed by 32
                    ' data bytes.
                    Dim obufLength As Byte = &H21
                    Dim command As Byte = &H12
                    ' Seed is 170 + 33 + 18 = 221.
                    Dim checksum1 As Integer = CByte(CByte(170 + obufLength) + command)
                    Dim i As Integer

                    obuf(0) = partNo

                    For i = &H1 To &H20
                        ' Long blocks are 32 bytes wide. For partNo = 2, eepromBuf527 indices
                        ' 64..95 fill obuf(1..32).
                        obuf(i) = eepromBuf527(32 * partNo + i - 1)
                    Next i

                    sendData(170)
                    sendData(obufLength)
                    sendData(command)

                    For i = 0 To 32
                        sendData(obuf(i))
                        checksum1 = checksum1 + obuf(i)
                    Next i

                    Dim checksum2 As Byte
                    If checksum1 > 255 Then
                        checksum2 = CByte(CLng("&H" + Hex(checksum1).Substring(CInt(CStr(Hex(checksum1).Length - 2)), 2)))
                    Else
                        checksum2 = checksum1
                    End If
                    sendData(checksum2)

                    If GaugeAcik = False Then
                    End If


                Case messageTypes.message_547_memory_write
                    Dim obufLength As Byte = &H21
                    Dim command As Byte = &H13
                    Dim checksum1 As Integer = CByte(CByte(170 + obufLength) + command)
                    Dim i As Integer

                    ' Only blocks below 128 are sent in the long format. obuf(0) is not set in
                    ' this branch, so the first payload byte is the value left from earlier.
                    If partNo < 128 Then
                        For i = &H1 To &H20
                            obuf(i) = eepromBuf527(32 * partNo + i - 1)
                        Next i

                        sendData(170)
                        sendData(obufLength)
                        sendData(command)

                        For i = 0 To &H20
                            sendData(obuf(i))
                            checksum1 = checksum1 + obuf(i)
                        Next i

                        Dim checksum2 As Byte
                        If checksum1 > 255 Then
                            checksum2 = CByte(CLng("&H" + Hex(checksum1).Substring(CInt(CStr(Hex(checksum1).Length - 2)), 2)))
                        Else
                            checksum2 = checksum1
                        End If
                        sendData(checksum2)

                    End If

                    ' Resets length and seed before the clock branch, so that a sent block frame
                    ' does not affect it.
                    obufLength = &H21
                    checksum1 = CByte(CByte(170 + obufLength) + command)
                    ' The clock is written with the short 9-byte command 3 frame, not the 33-byte
                    ' format, so the seed becomes 170 + 9 + 3 = 182.
                    If partNo = 128 Then ' Rtc - parametre ayarlari

                        Log("RTC-START" & Date.Now.ToString)

                        obufLength = 9
                        command = 3
                        checksum1 = CByte(CByte(170 + obufLength) + command)

                        Dim checksum2 As Byte = 0

                        ' Unlike the 307 clock frame, this one puts partNo (128) in the first
                        ' payload byte.
                        obuf(0) = partNo

                        obuf(1) = systemRTC.Year
                        obuf(2) = systemRTC.Month
                        obuf(3) = systemRTC.Day
                        If systemRTC.DayOfWeek <> 0 Then
                            obuf(4) = CByte(systemRTC.DayOfWeek - 1)
                        Else
                            obuf(4) = 0
                        End If
                        obuf(5) = systemRTC.Hour
                        obuf(6) = systemRTC.Minute
                        obuf(7) = systemRTC.Second
                        obuf(8) = 0

                        sendData(170)
                        sendData(obufLength)
                        sendData(command)

                        For i = 0 To 8
                            sendData(obuf(i))
                            checksum1 = checksum1 + obuf(i)
                        Next i

                        If checksum1 > 255 Then
                            checksum2 = CByte(CLng("&H" + Hex(checksum1).Substring(CInt(CStr(Hex(checksum1).Length - 2)), 2)))
                        Else
                            checksum2 = checksum1
                        End If
                        sendData(checksum2)

                        ' The RTC-START and RTC-END log entries bracket the frame, so the log
                        ' shows how long the send took.
                        Log("RTC-END" & Date.Now.ToString)

                    End If


            End Select

        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Milliseconds since midnight, built from four separate reads of Now. For 01:02:03.004 the
    ''' result is 4 + 3000 + 120000 + 3600000 = 3723004. It restarts from 0 after midnight.
    ''' </summary>
    Public Function instantTmr() As Long
        instantTmr = Now.Millisecond + Now.Second * 1000 +
        Now.Minute * 60000 + Now.Hour * 3600000
    End Function


    Public Function SHR(ByVal lValue As Long, ByVal iBitCount As Integer) As Long
        Dim iMultiplier As Integer
        ' IIf with a True condition always yields -iBitCount, so the value is always multiplied by
        ' 2 to a negative power.
        iMultiplier = IIf(True, -iBitCount, iBitCount)
        On Error GoTo Error_SHR
        ' Divides by 2^iBitCount and truncates toward zero. SHR(200, 3) = 25, and SHR(-7, 1) =
        ' Fix(-3.5) = -3.
        SHR = Fix(lValue * (2 ^ iMultiplier))
        Exit Function
Error_SHR:
        ' On any error in the calculation, the input is returned unchanged.
        SHR = lValue
    End Function

    ''' <summary>
    ''' Places childCtl over panel panelIndex by adding the widths of all earlier panels. panelIndex
    ''' must be a valid panel index, or Panels(panelIndex) throws after the control has already been
    ''' added.
    ''' </summary>
    Public Sub AddControlToStatusBar(ByVal sbar As StatusBar, ByVal panelIndex As Integer, ByVal childCtl As Control)
        Dim offsetValue As Integer = 0
        Dim j As Integer = 0
        sbar.Controls.Add(childCtl)

        If (panelIndex > 0) Then
            For i As Integer = 0 To (panelIndex - 1)
                offsetValue += sbar.Panels(i).Width
                ' j counts the preceding panels and is used as a one-pixel-per-panel adjustment.
                j = j + 1
            Next
        End If

        ' With panels 0 and 1 at widths 100 and 150 and panelIndex 2, the control goes to x = 252,
        ' y = 2. For panelIndex 0 it goes to x = 0.
        childCtl.Location = New Point(offsetValue + j, 2)
        ' Width is reduced by the same j pixels added to x, and height leaves 2 pixels for the top
        ' offset.
        childCtl.Size = New Size((sbar.Panels(panelIndex).Width - j), (sbar.Height - 2))
    End Sub
    ''' <summary>
    ''' Loads settings.ini into shared fields and form controls. The first missing or malformed
    ''' value (CBool or CDbl of "" throws) ends the whole load with a message, so every later key
    ''' keeps its previous value.
    ''' </summary>
    Private Sub getProgramParameters()

        Dim mlanguage As String = ""
        Dim i As Integer
        Dim strAlarm() As String
        Dim strEventslarm() As String

        Dim strInternalAlarm_WARN() As String
        Dim strInternalAlarm_STOP() As String

        ' Reads settings.ini from the application startup folder, the same file saveLanguageInit
        ' writes.
        Dim IniFile As New IniFile(Application.StartupPath & "\settings.ini")

        Try

            ' CBool accepts "True", "False" or a numeric string; any other text throws and ends
            ' the load here.
            wakeUp = CBool(IniFile.GetString("Settings", "wakeup", ""))
            maxDataSize = IniFile.GetString("Settings", "maxdatasize", "")
            autoAdjust = CBool(IniFile.GetString("Settings", "autoadjust", ""))
            audibleWarning = CBool(IniFile.GetString("Settings", "audible", ""))
            soundFile = CStr(IniFile.GetString("Settings", "soundfile", ""))

            ' An empty reg_language defaults to "tr". Otherwise a value of the form "_xx" that
            ' differs from "_" & language takes characters 1..2, for example "_en" gives "en".
            ' Either change is written back to settings.ini.
            If reg_language = "" Then
                language = "tr"
                saveLanguageInit(language)
            ElseIf reg_language <> "_" & language Then
                language = reg_language.Substring(1, 2)
                saveLanguageInit(language)
            End If

            serialport = IniFile.GetString("Settings", "serialport", "")
            GSMserialport = IniFile.GetString("Settings", "GSMserialport", "")

            ' Only 1, 2 or 3 change useSameGSM; any other number leaves it as it was. The key is
            ' parsed again for each test.
            If CDbl(IniFile.GetString("Settings", "GSMseriBagli", "")) = 1 Then
                useSameGSM = 1
            ElseIf CDbl(IniFile.GetString("Settings", "GSMseriBagli", "")) = 2 Then
                useSameGSM = 2
            ElseIf CDbl(IniFile.GetString("Settings", "GSMseriBagli", "")) = 3 Then
                useSameGSM = 3
            End If

            ' mlanguage holds the device code here. Only the listed codes set chooseDevice, so an
            ' empty or unknown code keeps the previous device.
            mlanguage = IniFile.GetString("Settings", "choosedDevice", "")

            If mlanguage <> "" Then


                If mlanguage = "207" Then
                    chooseDevice = "207"
                End If
                If mlanguage = "217" Then
                    chooseDevice = "217"
                End If
                If mlanguage = "215" Then
                    chooseDevice = "215"
                End If
                If mlanguage = "307" Then
                    chooseDevice = "307"
                End If
                If mlanguage = "317" Then
                    chooseDevice = "317"
                End If
                If mlanguage = "307m" Then
                    chooseDevice = "307m"
                End If
                If mlanguage = "507" Then
                    chooseDevice = "507"
                End If
                If mlanguage = "517" Then
                    chooseDevice = "517"
                End If
                If mlanguage = "527" Then
                    chooseDevice = "527"
                End If
                If mlanguage = "537" Then
                    chooseDevice = "537"
                End If
                If mlanguage = "547" Then
                    chooseDevice = "547"
                End If
                If mlanguage = "557" Then
                    chooseDevice = "557"
                End If
                If mlanguage = "543k" Then
                    chooseDevice = "543k"
                End If

            End If
            webServer = IniFile.GetString("Settings", "webserver", "")
            updateTime = IniFile.GetString("Settings", "updatetime", "")
            networkEnable = CBool(IniFile.GetString("Settings", "networkenable", ""))
            internetUpdate = CBool(IniFile.GetString("Settings", "internetupdate", ""))
            networkPassword = IniFile.GetString("Settings", "networkpassword", "")
            ' The stored companyid is passed through getDecrypted before it is assigned.
            company_id = getDecrypted(IniFile.GetString("Settings", "companyid", ""))
            swVersion = IniFile.GetString("Settings", "version", "")
            ' The "saat" value is read as hour in characters 0..1 and minute in characters 3..4,
            ' for example "08:30" gives "08" and "30". A value shorter than 5 characters makes
            ' Substring throw and ends the load.
            modemRutinAraSaat = IniFile.GetString("Settings", "saat", "")
            modemRutinAraSaat = modemRutinAraSaat.Substring(0, 2)
            modemRutinAraDakika = IniFile.GetString("Settings", "saat", "")
            modemRutinAraDakika = modemRutinAraDakika.Substring(3, 2)


            Me.txtMerkez.Text = IniFile.GetString("Settings", "merkez", "")
            Me.txtMainAlan.Text = IniFile.GetString("Settings", "alan", "")
            Me.txtMainTel.Text = IniFile.GetString("Settings", "tel", "")

            ' Comparisons are with the exact string "True". modemChecked wins, a True gprsChecked
            ' checks neither button here, and serialChecked is consulted only after both. No
            ' button is ever unchecked.
            If IniFile.GetString("Settings", "modemChecked", "") = "True" Then
                Me.btnModem.Checked = True
            Else
                If IniFile.GetString("Settings", "gprsChecked", "") = "True" Then
                ElseIf IniFile.GetString("Settings", "serialChecked", "") = "True" Then
                    Me.btnLocal.Checked = True
                End If
            End If
            If IniFile.GetString("Settings", "peryodikAra", "") = "True" Then
                Me.chkMainPeryodik.Checked = True
            End If

            If IniFile.GetString("Settings", "GPRS", "") = "True" Then
                Me.chkGPRS.Checked = True
            End If

            Me.cmbSaat.Text = modemRutinAraSaat
            Me.cmbDakika.Text = modemRutinAraDakika

            ' Each target array starts with one element and grows by one after every item copied.
            ' The result always ends with one extra unset element, so "A,B,C" gives four slots.
            ReDim strAlarm(0)
            ReDim strEventslarm(0)
            ReDim strInternalAlarm_WARN(0)
            ReDim strInternalAlarm_STOP(0)

            ReDim alarmTypes(0)
            ReDim indefDefinitions(0)

            ReDim internalAlarmDefinitions_WARN(0)
            ReDim internalAlarmDefinitions_STOP(0)

            strAlarm = Split(LangugaeManagment.LangBufferHash("frmMain_alarmTypesOrtak_Multi"), ",")
            strEventslarm = Split(LangugaeManagment.LangBufferHash("frmMain_inDefAlarmsOrtak_Multi"), ",")


            For i = 0 To UBound(strAlarm) Step 1
                alarmTypes(i) = strAlarm(i)
                ReDim Preserve alarmTypes(UBound(alarmTypes) + 1)
            Next
            For i = 0 To UBound(strEventslarm) Step 1
                indefDefinitions(i) = strEventslarm(i)
                ReDim Preserve indefDefinitions(UBound(indefDefinitions) + 1)
            Next


            ' The internal alarm lists for the WARN and STOP levels are filled the same way from
            ' their own language keys.
            strInternalAlarm_WARN = Split(LangugaeManagment.LangBufferHash("internalAlarm527_WARN_Multi"), ",")
            strInternalAlarm_STOP = Split(LangugaeManagment.LangBufferHash("internalAlarm527_Stop_Multi"), ",")


            For i = 0 To UBound(strInternalAlarm_WARN) Step 1
                internalAlarmDefinitions_WARN(i) = strInternalAlarm_WARN(i)
                ReDim Preserve internalAlarmDefinitions_WARN(UBound(internalAlarmDefinitions_WARN) + 1)
            Next
            For i = 0 To UBound(strInternalAlarm_STOP) Step 1
                internalAlarmDefinitions_STOP(i) = strInternalAlarm_STOP(i)
                ReDim Preserve internalAlarmDefinitions_STOP(UBound(internalAlarmDefinitions_STOP) + 1)
            Next



        Catch ex As Exception
            ' The message shows the language text plus the exception message. Fields already
            ' assigned keep their new values.
            MsgBox(LangugaeManagment.LangBufferHash("lgStr_getProgramParameters_Try") & "   " & ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub
    ''' <summary>
    ''' Writes the language key back to settings.ini. A failed write is swallowed, so the file may
    ''' keep the old language while the in-memory value has changed.
    ''' </summary>
    Private Sub saveLanguageInit(ByVal language As String)

        Dim IniFile As New IniFile(Application.StartupPath & "\settings.ini")

        Try

            IniFile.WriteString("Settings", "language", language)

        Catch ex As Exception
        End Try

    End Sub


End Class
