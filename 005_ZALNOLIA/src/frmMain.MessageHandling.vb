' Decodes each device message already placed in the shared byte buffer mesbuf, and writes the
' results into the form's measurement fields, the gaugeValues dictionary, the alarm text box and
' an EEPROM dump text. handleMessage is the one entry point and switches on the message type. For
' live measurements it combines byte pairs, scales them and applies the isPsi and isFahrenayt unit
' choices, then fills the relay, input, LED and clock fields. It also builds alarmString through
' the FormatAlarm routine that chooseDevice selects. For memory reads it copies the block into
' eepromBuf, eepromBuf527 or ServiceBuffer and rebuilds the hex dump in EEPROM_MSG, while
' GetEmbeddedResourceStream supplies the alert sound played when alarms appear and mute is off.
Imports System.IO
Imports System.IO.Ports
Imports System.Reflection
Imports System.Data.SqlClient
Imports System.Net.Mail
Imports Word = Microsoft.Office.Interop.Word
Imports System.Xml.XPath
Imports System.Windows.Forms.TabPage
Imports Microsoft.VisualBasic.ControlChars
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports Microsoft.VisualBasic.VBMath


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the text of the latest EEPROM dump: a header, a hex grid and, for the eepromBuf527
    ''' layouts, the buffer rendered as a string. It is rebuilt from scratch on every memory-read
    ''' message, so it shows the whole buffer rather than only the block just received.
    ''' </summary>
    Dim EEPROM_MSG As String
    ''' <summary>
    ''' Collects the same hex pairs as the grid while an eepromBuf527 dump is built, and is reset to
    ''' empty at the end of each such dump.
    ''' </summary>
    Dim EEPROM_TMP As String

    

    ''' <summary>
    ''' Reads mesbuf according to messageType and updates form state; each case stands alone, and an
    ''' unlisted type changes nothing beyond the text box colours. Any exception raised inside is
    ''' caught and discarded, so fields assigned before the failing step keep their new values and
    ''' fields after it keep their previous ones.
    ''' </summary>
    Private Sub handleMessage(ByVal messageType As messageTypes)

        ' Resets the alarm box colours on every message, whatever its type.
        TextBox1.BackColor = Color.Black
        TextBox1.ForeColor = Color.White

        Try

            Select Case messageType
                Case messageTypes.message_307_read_measurement_values
                    If True Then
                        ' In the measurement payload, bytes come in pairs passed to CWord, mostly
                        ' with the lower index first. Each decoded value is stored both in its
                        ' field and under the same name in gaugeValues, so the gauges can look it
                        ' up by key.
                        networkVoltagePhaseR = CWord(mesbuf(0), mesbuf(1))
                        networkVoltagePhaseS = CWord(mesbuf(2), mesbuf(3))
                        networkVoltagePhaseT = CWord(mesbuf(4), mesbuf(5))
                        gaugeValues.Item("networkVoltagePhaseR") = networkVoltagePhaseR
                        gaugeValues.Item("networkVoltagePhaseS") = networkVoltagePhaseS
                        gaugeValues.Item("networkVoltagePhaseT") = networkVoltagePhaseT
                        generatorVoltagePhaseU = CWord(mesbuf(6), mesbuf(7))
                        generatorVoltagePhaseV = CWord(mesbuf(8), mesbuf(9))
                        ' The first byte of this pair is indexed by the constant MAX_FAIL rather
                        ' than a literal, so changing that constant moves this read.
                        generatorVoltagePhaseW = CWord(mesbuf(MAX_FAIL), mesbuf(11))
                        gaugeValues.Item("generatorVoltagePhaseU") = generatorVoltagePhaseU
                        gaugeValues.Item("generatorVoltagePhaseV") = generatorVoltagePhaseV
                        gaugeValues.Item("generatorVoltagePhaseW") = generatorVoltagePhaseW
                        generatorCurrentPhaseU = CWord(mesbuf(12), mesbuf(13))
                        generatorCurrentPhaseV = CWord(mesbuf(14), mesbuf(15))
                        generatorCurrentPhaseW = CWord(mesbuf(16), mesbuf(17))
                        gaugeValues.Item("generatorCurrentPhaseU") = generatorCurrentPhaseU
                        gaugeValues.Item("generatorCurrentPhaseV") = generatorCurrentPhaseV
                        gaugeValues.Item("generatorCurrentPhaseW") = generatorCurrentPhaseW
                        networkVoltagePhaseRS = CWord(mesbuf(18), mesbuf(19))
                        networkVoltagePhaseST = CWord(mesbuf(20), mesbuf(21))
                        networkVoltagePhaseTR = CWord(mesbuf(22), mesbuf(23))
                        gaugeValues.Item("networkVoltagePhaseRS") = networkVoltagePhaseRS
                        gaugeValues.Item("networkVoltagePhaseST") = networkVoltagePhaseST
                        gaugeValues.Item("networkVoltagePhaseTR") = networkVoltagePhaseTR
                        generatorVoltagePhaseUV = CWord(mesbuf(24), mesbuf(25))
                        generatorVoltagePhaseVW = CWord(mesbuf(26), mesbuf(27))
                        generatorVoltagePhaseWU = CWord(mesbuf(28), mesbuf(29))
                        gaugeValues.Item("generatorVoltagePhaseUV") = generatorVoltagePhaseUV
                        gaugeValues.Item("generatorVoltagePhaseVW") = generatorVoltagePhaseVW
                        gaugeValues.Item("generatorVoltagePhaseWU") = generatorVoltagePhaseWU
                        ' The four ADC readings occupy bytes 30 to 37 and go to the gauges
                        ' unscaled.
                        ADC_OIL = CWord(mesbuf(30), mesbuf(31))
                        ADC_TEMP = CWord(mesbuf(32), mesbuf(33))
                        ADC_SPARE = CWord(mesbuf(34), mesbuf(35))
                        ADC_BATT = CWord(mesbuf(36), mesbuf(37))
                        gaugeValues.Item("ADC_OIL") = ADC_OIL
                        gaugeValues.Item("ADC_TEMP") = ADC_TEMP
                        gaugeValues.Item("ADC_SPARE") = ADC_SPARE
                        gaugeValues.Item("ADC_BATT") = ADC_BATT

                        '' oil pressure
                        If (isPsi = True) Then
                            ' Low byte first, in tenths: bytes 244 and 1 give 244 + 256 = 500,
                            ' which is 50.0. With isPsi set, that same figure is then multiplied
                            ' by psiToBar; both branches share the raw decode and differ only in
                            ' the conversion.
                            oilPressure = CInt(mesbuf(38) + 256 * mesbuf(39)) / 10
                            oilPressure = psiToBar * oilPressure
                        Else
                            oilPressure = CInt(mesbuf(38) + 256 * mesbuf(39)) / 10
                        End If

                        ''water temperature
                        If isFahrenayt Then
                            ' Oil, canopy and water temperatures are decoded the same way in both
                            ' branches. The Fahrenheit branch only adds value × 1.8 + 32, so a
                            ' reading of 25 becomes 77.
                            oilTemperature = CWord(mesbuf(106), mesbuf(107))
                            oilTemperature = oilTemperature * 1.8 + 32
                            canOpyTemperature = CWord(mesbuf(108), mesbuf(109))
                            canOpyTemperature = canOpyTemperature * 1.8 + 32
                            waterTemperature = CWord(mesbuf(40), mesbuf(41))
                            waterTemperature = waterTemperature * 1.8 + 32
                        Else
                            oilTemperature = CWord(mesbuf(106), mesbuf(107))
                            canOpyTemperature = CWord(mesbuf(108), mesbuf(109))
                            waterTemperature = CWord(mesbuf(40), mesbuf(41))

                        End If
                        'earth current
                        earthCurrent = CWord(mesbuf(115), mesbuf(114))
                        ' gauge generatorRPM
                        gaugeRPM = CWord(mesbuf(69), mesbuf(70))
                        ' main frequency
                        mainsFrequency = CInt(mesbuf(83) + 256 * mesbuf(84)) / 10
                        ' apparent / reactive power
                        appPower1 = CWord(mesbuf(118), mesbuf(119))
                        ' Apparent and reactive power for the three phases take the six
                        ' consecutive pairs from 118 to 129 and are not scaled.
                        appPower2 = CWord(mesbuf(120), mesbuf(121))
                        appPower3 = CWord(mesbuf(122), mesbuf(123))
                        reacPower1 = CWord(mesbuf(124), mesbuf(125))
                        reacPower2 = CWord(mesbuf(126), mesbuf(127))
                        reacPower3 = CWord(mesbuf(128), mesbuf(129))

                        ' Copies bytes 130 to 137 unchanged into INDEF_547 slots 0 to 7.
                        Dim byteCounter As Integer
                        For byteCounter = 0 To 7
                            INDEF_547(byteCounter) = mesbuf(130 + byteCounter)
                        Next

                        ' The firmware byte is stored on every message, but checkFirmWare runs
                        ' only when insideVersionSelect is 4 and isFirmwareReaded is still False.
                        DeviceFirmwareVersion = mesbuf(138)
                        If (insideVersionSelect = 4) Then
                            If isFirmwareReaded = False Then
                                Call checkFirmWare()

                            End If
                        End If
                        ' DeviceID comes from bytes 139 and 140, and eventOrderPointer is the
                        ' single byte 141.
                        DeviceID = CWord(mesbuf(139), mesbuf(140))
                        eventOrderPointer = mesbuf(141)

                        ' Only device 545 rebuilds its alarm list on each measurement message.
                        If chooseDevice = "545" Then
                            createDynamicAlarmList()
                        End If
                        ' update gauge values
                        gaugeValues.Item("oilTemperature") = oilTemperature
                        gaugeValues.Item("canOpyTemperature") = canOpyTemperature
                        gaugeValues.Item("earthCurrent") = earthCurrent
                        gaugeValues.Item("gaugeRPM") = gaugeRPM
                        gaugeValues.Item("mainsFrequency") = mainsFrequency
                        gaugeValues.Item("appPower1") = appPower1
                        gaugeValues.Item("appPower2") = appPower2
                        gaugeValues.Item("appPower3") = appPower3
                        gaugeValues.Item("reacPower1") = reacPower1
                        gaugeValues.Item("reacPower2") = reacPower2
                        gaugeValues.Item("reacPower3") = reacPower3

                        ' Fuel level is an unscaled pair. Battery voltage is in tenths like oil
                        ' pressure: 125 in the low byte and 0 in the high byte give 12.5.
                        fuelLevel = CWord(mesbuf(42), mesbuf(43))
                        batteryVoltage = CInt(mesbuf(44) + 256 * mesbuf(45)) / 10
                        ' LED and blink states are raw bytes. Blink2 reads the index held in
                        ' memoryLogoOfset509 rather than a literal.
                        LED1 = mesbuf(55)
                        LED2 = mesbuf(63)
                        LED3 = mesbuf(71)
                        LED4 = mesbuf(72)
                        Blink1 = mesbuf(56)
                        Blink2 = mesbuf(memoryLogoOfset509)
                        ' For 547, 557 and 543k the steady states read the same two bytes as the
                        ' blink states, so Steady1 equals Blink1 and Steady2 equals Blink2.
                        If (chooseDevice = "547") Or chooseDevice = "557" Or chooseDevice = "543k" Then
                            Steady1 = mesbuf(56)
                            Steady2 = mesbuf(memoryLogoOfset509)
                        End If
                        gaugeValues.Item("oilPressure") = oilPressure
                        gaugeValues.Item("waterTemperature") = waterTemperature
                        gaugeValues.Item("fuelLevel") = fuelLevel
                        gaugeValues.Item("batteryVoltage") = batteryVoltage

                        ' Status bytes 46 to 54 are copied one byte each, with no decoding.
                        OIL = mesbuf(46)
                        TEMP = mesbuf(47)
                        LEVEL = mesbuf(48)
                        RECTIFIER = mesbuf(49)
                        EMERG_STOP = mesbuf(50)
                        SPARE1 = mesbuf(51)
                        SPARE2 = mesbuf(52)
                        PGM = mesbuf(53)
                        CHARGE = mesbuf(54)

                        ' Relays take bytes 79 to 81 and inputs take bytes 82 to 84, each copied
                        ' as is.
                        RELAY1 = mesbuf(79)
                        RELAY2 = mesbuf(80)
                        RELAY3 = mesbuf(81)

                        INPUT1 = mesbuf(82)
                        INPUT2 = mesbuf(83)
                        INPUT3 = mesbuf(84)

                        ' Power is taken only when byte 87 is zero; any other value forces
                        ' generatorKW to 0. Otherwise the combined word is divided by 256, so a
                        ' word of 2560 gives 10. The power factor is a single byte in hundredths,
                        ' so 85 gives 0.85.
                        If mesbuf(87) = 0 Then
                            generatorKW = CWord(mesbuf(85), mesbuf(86)) / 256
                        Else
                            generatorKW = 0
                        End If
                        generatorCosPhi = mesbuf(88) / 100

                        gaugeValues.Item("generatorKW") = generatorKW
                        gaugeValues.Item("generatorCosPhi") = generatorCosPhi

                        ' Date/Time 
                        RTC.Year = convBCD(mesbuf(89))
                        ' The clock fields are bytes 89 to 95 in the order year, month, day,
                        ' weekday, hour, minute and second, each passed through convBCD.
                        RTC.Month = convBCD(mesbuf(90))
                        RTC.Day = convBCD(mesbuf(91))
                        RTC.DayOfWeek = convBCD(mesbuf(92))
                        RTC.Hour = convBCD(mesbuf(93))
                        RTC.Minute = convBCD(mesbuf(94))
                        RTC.Second = convBCD(mesbuf(95))
                        ' generator frequency
                        generatorFrequency = CInt(mesbuf(96) + 256 * mesbuf(97)) / 10
                        ' Generator frequency is in tenths, low byte first: bytes 244 and 1 give
                        ' 500, which is 50.0.
                        gaugeValues.Item("generatorFrequency") = generatorFrequency

                        ' For 527, 537 and the default branch, bytes 102 and 103 are read again
                        ' below as WARNING1 and WARNING2, so they hold the same values as
                        ' EXT_WARN1 and EXT_WARN2.
                        REL01 = mesbuf(98)
                        REL02 = mesbuf(99)
                        EXT_WARN1 = mesbuf(102)
                        EXT_WARN2 = mesbuf(103)
                        ' alarmString is cleared before the FormatAlarm calls below build it
                        ' afresh. What those calls leave in it decides whether the alarm box is
                        ' filled and whether the sound plays.
                        alarmString = ""

                        ' 527 and 537 use the four bytes 100 to 103. Positions 1 and 2 are
                        ' labelled as alarms and positions 3 and 4 as warnings, with the labels
                        ' looked up in the language table so they follow the chosen language.
                        If (chooseDevice = "527") Or (chooseDevice = "537") Then
                            ALARM1 = mesbuf(100)
                            ALARM2 = mesbuf(101)
                            WARNING1 = mesbuf(102)
                            WARNING2 = mesbuf(103)
                            FormatAlarm(CInt(ALARM1), 1, CStr(LangugaeManagment.LangBufferHash("frmMain_HandleMessage_Alarm")))
                            FormatAlarm(CInt(ALARM2), 2, CStr(LangugaeManagment.LangBufferHash("frmMain_HandleMessage_Alarm")))
                            FormatAlarm(CInt(WARNING1), 3, CStr(LangugaeManagment.LangBufferHash("frmMain_HandleMessage_Warning")))
                            FormatAlarm(CInt(WARNING2), 4, CStr(LangugaeManagment.LangBufferHash("frmMain_HandleMessage_Warning")))
                        ElseIf chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k" Then
                            ALARM1 = mesbuf(57)
                            ALARM2 = mesbuf(58)
                            ALARM3 = mesbuf(59)
                            LOADDUMP1 = mesbuf(60)
                            LOADDUMP2 = mesbuf(61)
                            LOADDUMP3 = mesbuf(62)
                            SHUTDOWN1 = mesbuf(65)
                            SHUTDOWN2 = mesbuf(66)
                            SHUTDOWN3 = mesbuf(67)
                            FormatAlarm547(CInt(ALARM1), 1, CStr(LangugaeManagment.LangBufferHash("frmMain_HandleMessage_Alarmm")))
                            FormatAlarm547(CInt(ALARM2), 2, CStr(LangugaeManagment.LangBufferHash("frmMain_HandleMessage_Alarmm")))
                            FormatAlarm547(CInt(ALARM3), 3, CStr(LangugaeManagment.LangBufferHash("frmMain_HandleMessage_Alarmm")))

                            FormatAlarm547(CInt(LOADDUMP1), 1, CStr(LangugaeManagment.LangBufferHash("frmMain_HandleMessage_Loaddump")))
                            FormatAlarm547(CInt(LOADDUMP2), 2, CStr(LangugaeManagment.LangBufferHash("frmMain_HandleMessage_Loaddump")))
                            FormatAlarm547(CInt(LOADDUMP3), 3, CStr(LangugaeManagment.LangBufferHash("frmMain_HandleMessage_Loaddump")))

                            FormatAlarm547(CInt(SHUTDOWN1), 1, CStr(LangugaeManagment.LangBufferHash("frmMain_HandleMessage_Shutdown")))
                            FormatAlarm547(CInt(SHUTDOWN2), 2, CStr(LangugaeManagment.LangBufferHash("frmMain_HandleMessage_Shutdown")))
                            FormatAlarm547(CInt(SHUTDOWN3), 3, CStr(LangugaeManagment.LangBufferHash("frmMain_HandleMessage_Shutdown")))

                            ' 543k additionally reports the external warning bytes 102 and 103
                            ' through FormatAlarm543.
                            If chooseDevice = "543k" Then
                                FormatAlarm543(CInt(EXT_WARN1), 1, CStr(LangugaeManagment.LangBufferHash("frmMain_HandleMessage_Alarmm")))
                                FormatAlarm543(CInt(EXT_WARN2), 2, CStr(LangugaeManagment.LangBufferHash("frmMain_HandleMessage_Alarmm")))

                            End If

                        Else

                            ' Any other device, including 545, uses the same four-byte layout and
                            ' labels as 527 and 537.
                            ALARM1 = mesbuf(100)
                            ALARM2 = mesbuf(101)
                            WARNING1 = mesbuf(102)
                            WARNING2 = mesbuf(103)
                            FormatAlarm(CInt(ALARM1), 1, CStr(LangugaeManagment.LangBufferHash("frmMain_HandleMessage_Alarm")))
                            FormatAlarm(CInt(ALARM2), 2, CStr(LangugaeManagment.LangBufferHash("frmMain_HandleMessage_Alarm")))
                            FormatAlarm(CInt(WARNING1), 3, CStr(LangugaeManagment.LangBufferHash("frmMain_HandleMessage_Warning")))
                            FormatAlarm(CInt(WARNING2), 4, CStr(LangugaeManagment.LangBufferHash("frmMain_HandleMessage_Warning")))
                        End If

                        ' chkMuteChecked can only switch the mute box on here; it never clears it.
                        If (chkMuteChecked = True) Then
                            chkMute.Checked = True
                        End If
                        ' The sound plays only when there is alarm text, mute is off and the
                        ' audible setting in settings.ini next to the executable is true.
                        If Not alarmString = "" Then

                            If Not chkMute.Checked Then
                                Dim ini As IniFile = New IniFile(Application.StartupPath & "\settings.ini")
                                Dim audible As Boolean = ini.GetString("Settings", "audible", "")

                                If (audible = True) Then
                                    ' Every alert gets its own player on a new resource stream. Play
                                    ' returns at once and the sound plays on another thread.
                                    objPlayer = New System.Media.SoundPlayer(GetEmbeddedResourceStream())
                                    objPlayer.Play()
                                End If

                            End If

                            ' Counts the measurement messages that carried alarm text.
                            AlarmStringReceivedTim += 1

                            ' The last character of alarmString is dropped before display. The
                            ' non-empty check above guarantees a length of at least 1, so the
                            ' Substring length cannot be negative.
                            TextBox1.Text = alarmString.Substring(0, alarmString.Length - 1)
                            TextBox1.ForeColor = Color.White
                            TextBox1.BackColor = Color.Black

                        Else

                            ' With no alarms the box is emptied, so text from an earlier message
                            ' does not linger.
                            TextBox1.Text = ""
                        End If
                    End If

                Case messageTypes.message_307_memory_read
                    'EEPROM LESEN:
                    '   Addresse = mesbuf(0)
                    '   Daten = mesbuf(1-8)

                    If chooseDevice <> "527" And chooseDevice <> "537" And chooseDevice <> "547" And chooseDevice <> "557" And chooseDevice <> "543k" Then
                        If True Then
                            ' mesbuf(0) is the block number and bytes 1 to 8 hold its data, so
                            ' block n fills eepromBuf from 8n to 8n+7; for example, block 3 fills
                            ' 24 to 31. A block number of 128 or more skips the copy, but the dump
                            ' below is still rebuilt.
                            If (mesbuf(0) < 128) Then
                                Dim datCount As Integer
                                For datCount = 0 To 7
                                    eepromBuf(8 * mesbuf(0) + datCount) = mesbuf(datCount + 1)
                                Next datCount

                            End If
                            ' The grid always shows the first 256 bytes of eepromBuf as 16 rows of
                            ' 16 values from formatHexData, whichever block arrived.
                            EEPROM_MSG = "EEPROM DATA" & CR & LF
                            EEPROM_MSG += ".0 .1 .2 .3 .4 .5 .6 .7 .8 .9 .A .B .C .D .E .F" & CR & LF
                            EEPROM_MSG += "-- -- -- -- -- -- -- -- -- -- -- -- -- -- -- --" & CR & LF
                            Dim i As Integer
                            Dim j As Integer
                            For i = 0 To 15

                                For j = 0 To 15
                                    EEPROM_MSG += formatHexData(Hex(eepromBuf(16 * i + j)))
                                    If j < 15 Then
                                        EEPROM_MSG += " "
                                    End If

                                    If j = 15 Then

                                        EEPROM_MSG += CR & LF
                                    End If

                                Next j
                            Next i
                        End If
                    Else
                        If True Then
                            ' For 527, 537, 547, 557 and 543k the same 8-byte blocks go to
                            ' eepromBuf527 instead. The grid then covers 32 rows, which is the
                            ' first 512 bytes.
                            If (mesbuf(0) < 128) Then
                                Dim datCount As Integer
                                For datCount = 0 To 7
                                    eepromBuf527(8 * mesbuf(0) + datCount) = mesbuf(datCount + 1)
                                Next datCount

                            End If
                            EEPROM_MSG = "EEPROM DATA" & CR & LF
                            EEPROM_MSG += ".0 .1 .2 .3 .4 .5 .6 .7 .8 .9 .A .B .C .D .E .F" & CR & LF
                            EEPROM_MSG += "-- -- -- -- -- -- -- -- -- -- -- -- -- -- -- --" & CR & LF
                            Dim i As Integer
                            Dim j As Integer
                            For i = 0 To 31

                                For j = 0 To 15
                                    EEPROM_MSG += formatHexData(Hex(eepromBuf527(16 * i + j)))
                                    EEPROM_TMP += formatHexData(Hex(eepromBuf527(16 * i + j)))
                                    If j < 15 Then
                                        EEPROM_MSG += " "
                                    End If

                                    If j = 15 Then

                                        EEPROM_MSG += CR & LF
                                    End If

                                Next j

                            Next i
                            ' After the grid, the whole of eepromBuf527 is appended again as text
                            ' through ConvertUnicodeBytesToString.
                            EEPROM_TMP = ""
                            EEPROM_MSG += CR & LF & CR & LF
                            EEPROM_MSG += "EEPROM DATA STRING" & CR & LF
                            EEPROM_MSG += CR & LF
                            EEPROM_MSG += ConvertUnicodeBytesToString(eepromBuf527)

                        End If

                    End If
                Case messageTypes.message_547_memory_read
                    If True Then
                        ' The 547 read carries 32 data bytes per block, so block n fills offsets
                        ' 32n to 32n+31; for example, block 2 fills 64 to 95. When downloadSta is
                        ' 5 the data goes to ServiceBuffer instead, and the dump below then shows
                        ' eepromBuf527 unchanged.
                        If (mesbuf(0) < 128) Then
                            Dim datCount As Integer
                            For datCount = 0 To 31

                                If (downloadSta = 5) Then
                                    ServiceBuffer(32 * mesbuf(0) + datCount) = mesbuf(datCount + 1)
                                Else
                                    eepromBuf527(32 * mesbuf(0) + datCount) = mesbuf(datCount + 1)
                                End If



                            Next datCount

                        End If
                        EEPROM_MSG = "EEPROM DATA" & CR & LF
                        EEPROM_MSG += ".0 .1 .2 .3 .4 .5 .6 .7 .8 .9 .A .B .C .D .E .F" & CR & LF
                        EEPROM_MSG += "-- -- -- -- -- -- -- -- -- -- -- -- -- -- -- --" & CR & LF
                        Dim i As Integer
                        Dim j As Integer
                        ' The grid has 24 rows of 32 values, and each row ends with a line break
                        ' after its 32nd value.
                        For i = 0 To 23

                            For j = 0 To 31
                                EEPROM_MSG += formatHexData(Hex(eepromBuf527(24 * i + j)))
                                EEPROM_TMP += formatHexData(Hex(eepromBuf527(24 * i + j)))
                                If j < 32 Then
                                    EEPROM_MSG += " "
                                End If

                                If j = 31 Then

                                    EEPROM_MSG += CR & LF
                                End If

                            Next j

                        Next i
                        EEPROM_TMP = ""
                        EEPROM_MSG += CR & LF & CR & LF
                        EEPROM_MSG += "EEPROM DATA STRING" & CR & LF
                        EEPROM_MSG += CR & LF
                        ' As in the 307 case, the full eepromBuf527 is appended as text after the
                        ' grid.
                        EEPROM_MSG += ConvertUnicodeBytesToString(eepromBuf527)
                    End If
            End Select

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Loads the running executable's assembly from its path and returns its manifest resource
    ''' named newalert.wav, or Nothing if no resource has that name. It is called once per alarm
    ''' sound, so each player gets a fresh stream.
    ''' </summary>
    Protected Function GetEmbeddedResourceStream() As Stream
        Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.LoadFrom(Application.ExecutablePath)
        Dim Stream As Stream = asm.GetManifestResourceStream("newalert.wav")
        Return Stream
    End Function

End Class
