' Decodes a device's EEPROM image, held in byte buffers, into module-level settings, counters and
' journal entries, and derives the service gauge readings from them. formatEEPROMMessage walks a
' fixed byte layout of eepromBuf, from calibration words at offset 0 to the serial letter at 255.
' Counters are five-byte records at offsets 25, 30, 35, 40, 45 and 50, decoded by readStat or
' readStat545. formatServiceCounters branches on TEMP_SERV_TIME, which formatCounters sets, so
' formatCounters should run first. Devices "527", "537", "547", "557" and "543k" take their data
' from eepromBuf527 or ServiceBuffer instead of eepromBuf.
Imports System.Math
Partial Module modFunctions





    ''' <summary>
    ''' Decodes the five-byte counter that starts at offset B and returns it as a Long.
    ''' </summary>
    Private Function readStat545(ByVal B As Byte) As Long
        Dim i As Integer
        Dim tempStr As String
        Dim rem_value As Integer
        ' The five listed devices keep counters in eepromBuf527 and all others use eepromBuf; both
        ' branches decode the same way.
        If chooseDevice <> "527" And chooseDevice <> "537" And chooseDevice <> "547" And chooseDevice <> "557" And chooseDevice <> "543k" Then
            ' Byte B+1 comes first in the string, then byte B, and each character that converts to
            ' 0 adds one to the result.
            tempStr = make8BitString(eepromBuf(B + 1)) & make8BitString(eepromBuf(B))
            For i = 0 To tempStr.Length - 1
                If CDbl(tempStr.Substring(i, 1)) = 0 Then
                    rem_value += 1
                End If
            Next
            ' Bytes B+2, B+3 and B+4 add 16, 4096 and 1048576 per unit, so values of 2, 1 and 0
            ' add 32 + 4096 = 4128. Even with all three at 255 the sum is 268435440, which still
            ' fits in the Integer.
            rem_value += 16 * eepromBuf(B + 2) + 4096 * eepromBuf(B + 3) + 1048576 * eepromBuf(B + 4)
        Else
            tempStr = make8BitString(eepromBuf527(B + 1)) & make8BitString(eepromBuf527(B))
            For i = 0 To tempStr.Length - 1
                If CDbl(tempStr.Substring(i, 1)) = 0 Then
                    rem_value += 1
                End If
            Next
            rem_value += 16 * eepromBuf527(B + 2) + 4096 * eepromBuf527(B + 3) + 1048576 * eepromBuf527(B + 4)
        End If

        Return CLng(rem_value)

    End Function

    ''' <summary>
    ''' Refreshes the TEMP_ counters from offsets 25 to 50. Hours run and engine service are divided
    ''' by 100 and service time by 60. The returned string is always empty.
    ''' </summary>
    Public Function formatCounters() As String
        Dim tekst As String
        tekst = ""
        TEMP_ENG_CRANK = readStat(25)
        TEMP_GEN_RUN = readStat(30)
        TEMP_GEN_LOAD = readStat(35)
        TEMP_HOURS_RUN = readStat(40) / 100
        TEMP_SERV_ENG = readStat(45) / 100
        TEMP_SERV_TIME = readStat(50) / 60

        Return tekst
    End Function

    Public Sub formatServiceCounters()
        Dim ttt As Double = 0
        SERV_PER = ServiceBuffer(246)

        TEMP_SERV_ENG = readStat(45) / 100

        If chooseDevice = "527" Or chooseDevice = "537" Or chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k" Then
            ' ttt is set only for these devices, so every other device shows 0 total engine hours.
            ttt = readStat(40) / 100
            ' Divided by 100 here, as in formatCounters.
            TEMP_HOURS_RUN = readStat(40) / 100
            TEMP_SERV_HOURS = ServiceBuffer(245)
            ' This is the raw counter at offset 50, not a setting byte, and the else branch below
            ' divides it by 100.
            TEMP_SERV_PER = readStat(50)
            TEMP_CLK_ADJ = ServiceBuffer(247)
            TEMP_MAX_RUNTIM = ServiceBuffer(248)
        Else
            TEMP_SERV_HOURS = eepromBuf(245)
            TEMP_SERV_PER = eepromBuf(246)
            TEMP_CLK_ADJ = eepromBuf(247)
            TEMP_MAX_RUNTIM = eepromBuf(248)
        End If

        ' TEMP_SERV_TIME is set by formatCounters. When it is nonzero, the days remaining are
        ' taken from it, treated as hours and divided by 24.
        If TEMP_SERV_TIME <> 0 Then
            gaugeValues.Item("totalEngineHours") = ttt
            ' Example: a service-hours byte of 10 gives a 500-hour interval, and 120.5 engine
            ' hours since service leave 379.5.
            gaugeValues.Item("timeToServiceEngineHours") = TEMP_SERV_HOURS * 50 - TEMP_SERV_ENG
            ' Example: TEMP_SERV_PER 6 gives 180 days, and TEMP_SERV_TIME 720 subtracts 30, which
            ' shows as 150.0.
            gaugeValues.Item("timeToServiceDays") = FormatNumber(TEMP_SERV_PER * 30 - (TEMP_SERV_TIME / 24), 1)
        Else
            ' Example: SERV_PER 3 gives 90, and TEMP_SERV_PER 1200 subtracts 12, which leaves 78.
            tmpDaysToServices = SERV_PER * 30 - (TEMP_SERV_PER / 100)
            gaugeValues.Item("totalEngineHours") = ttt
            gaugeValues.Item("timeToServiceEngineHours") = TEMP_SERV_HOURS * 50 - TEMP_SERV_ENG
            gaugeValues.Item("timeToServiceDays") = FormatNumber(tmpDaysToServices)
        End If
    End Sub

    Public Function formatEEPROMMessage() As String
        Dim tempStr As String
        Dim a As Double
        Dim i, k As Integer

        tempStr = ""
        ' Bytes 0 to 19 form ten 16-bit values from consecutive pairs. Bytes 20 to 24 are read
        ' singly.
        CALIB_R = CWord(eepromBuf(0), eepromBuf(1))
        CALIB_S = CWord(eepromBuf(2), eepromBuf(3))
        CALIB_T = CWord(eepromBuf(4), eepromBuf(5))

        CALIB_U = CWord(eepromBuf(6), eepromBuf(7))
        CALIB_V = CWord(eepromBuf(8), eepromBuf(9))
        CALIB_W = CWord(eepromBuf(10), eepromBuf(11))

        CALIB_A1 = CWord(eepromBuf(12), eepromBuf(13))
        CALIB_A2 = CWord(eepromBuf(14), eepromBuf(15))
        CALIB_A3 = CWord(eepromBuf(16), eepromBuf(17))

        CALIB_KW = CWord(eepromBuf(18), eepromBuf(19))
        CALIB_KVA = eepromBuf(20)
        CALIB_BAT = eepromBuf(21)

        MTR_SPEED = eepromBuf(22)
        MOD_ADDRESS = eepromBuf(23)
        IDLE_TIM = eepromBuf(24)
        ' Same counter offsets and scaling as formatCounters, but stored in the non-TEMP globals.
        ENG_CRANK = readStat(25)
        GEN_RUN = readStat(30)
        GEN_LOAD = readStat(35)
        HOURS_RUN = readStat(40) / 100
        SERV_ENG = readStat(45) / 100
        SERV_TIME = readStat(50) / 60

        LAST_JR = eepromBuf(55)

        ' The loop runs 0 To journalCount inclusive, so it covers 12 five-byte records at bytes 56
        ' to 115. For example, record 3 starts at byte 71.
        journalCount = 11

        For k = 0 To journalCount
            i = 56 + k * 5
            a = eepromBuf(i + 4)
            ' The record's fifth byte is the event code. The value 255 marks an empty slot, and
            ' that entry keeps whatever it held before.
            If a <> 255 Then
                JOURNALS(k).Day = Extract(i + 2, 0, 31, 1)
                JOURNALS(k).Month = ExtractDate(i + 2, 5, 480, 1)
                JOURNALS(k).Year = Extract(i + 3, 1, 127, 1)
                JOURNALS(k).Hour = Extract(i + 1, 3, 31, 1)
                JOURNALS(k).Minute = ExtractDate(i + 0, 5, 2016, 1)
                JOURNALS(k).Second = Extract(i + 0, 0, 31, 2)

                ' Codes 128 and 129 set only Type and leave Definition unchanged.
                If a = 128 Then
                    JOURNALS(k).Type = alarmTypes(0).ToString
                ElseIf a = 129 Then
                    JOURNALS(k).Type = alarmTypes(1).ToString
                Else
                    If a >= 0 And a <= 15 Then
                        JOURNALS(k).Type = alarmTypes(2).ToString
                    ElseIf a >= 16 And a <= 31 Then
                        JOURNALS(k).Type = alarmTypes(3).ToString
                    Else
                        ' Codes 32 to 127 and 130 to 254 get "(?)" for both Type and Definition.
                        JOURNALS(k).Type = "(?)"
                    End If
                    Dim alarmCode As Integer
                    ' Example: a = 27 gives Type alarmTypes(3), alarmCode 3 and the definition
                    ' internalAlarmDefinitions_WARN(3). a = 10 gives alarmTypes(2) and
                    ' internalAlarmDefinitions_STOP(2).
                    alarmCode = a Mod 8

                    If a >= 0 And a <= 7 Then
                        JOURNALS(k).Definition = indefDefinitions(alarmCode).ToString
                    ElseIf a >= 8 And a <= 15 Then
                        JOURNALS(k).Definition = internalAlarmDefinitions_STOP(alarmCode).ToString
                    ElseIf a >= 16 And a <= 23 Then
                        JOURNALS(k).Definition = indefDefinitions(alarmCode).ToString
                    ElseIf a >= 24 And a <= 31 Then
                        JOURNALS(k).Definition = internalAlarmDefinitions_WARN(alarmCode).ToString
                    Else
                        JOURNALS(k).Definition = "(?)"
                    End If
                End If
            End If
        Next

        ' Devices 109-J, 109 and 119 do not load the WORKOUT parameter from bytes 116 and 117.
        If OSChooseDevice <> "109-J" And OSChooseDevice <> "109" And OSChooseDevice <> "119" Then 'H     116 -Tomkjøring (min.)          4 - 15
            getProgramParamArray(WORKOUT, 116, 6, 2) ' 116 til 117
        End If

        getProgramSensorArray(OIL_TBL, 130, 5) ' 130 til 134
        getProgramSensorArray(TEMP_TBL, 154, 5) '154 til 158

        ' INDEF takes 8 bytes (178 to 185) and RELAY_CNF takes 18 bytes (186 to 203), which places
        ' RATIO at 204 and 205.
        For i = 0 To 7
            INDEF(i) = eepromBuf(178 + i)
        Next


        For i = 0 To 17
            RELAY_CNF(i) = eepromBuf(186 + i)
        Next

        RATIO.LowByte = eepromBuf(204)
        RATIO.HighByte = eepromBuf(205)
        RATIO.Value = CWord(RATIO.LowByte, RATIO.HighByte)


        OIL_SENSOR = eepromBuf(206)

        TEMP_SENSOR = eepromBuf(207)

        HOLDOFF = eepromBuf(208)


        OIL_STOP = eepromBuf(209)

        OIL_WARN = eepromBuf(210)


        TEMP_STOP = eepromBuf(211)

        TEMP_WARN = eepromBuf(212)

        FR_H_STOP = eepromBuf(213)

        FR_H_WARN = eepromBuf(214)


        FR_L_STOP = eepromBuf(215)

        FR_L_WARN = eepromBuf(216)
        GEN_HIGH = eepromBuf(217)
        GEN_LOW = eepromBuf(218)

        If OSChooseDevice = "217" Or OSChooseDevice = "227" Then
            ' On these devices the busbar limits share bytes 219 and 220 with MAINS_HIGH and
            ' MAINS_LOW, so both pairs of names hold the same values.
            Busbar_low_voltage = eepromBuf(220)
            Busbar_high_voltage = eepromBuf(219)
        End If
        MAINS_HIGH = eepromBuf(219)

        MAINS_LOW = eepromBuf(220)
        VOLT_HYST = eepromBuf(221)


        BAT_STOP = eepromBuf(222)

        BAT_WARN = eepromBuf(223)

        BAT_LOW = eepromBuf(224)


        OVERCURR.LowByte = eepromBuf(225)
        OVERCURR.HighByte = eepromBuf(226)
        OVERCURR.Value = CWord(OVERCURR.LowByte, OVERCURR.HighByte)

        EXC_POWER.LowByte = eepromBuf(227)
        EXC_POWER.HighByte = eepromBuf(228)
        EXC_POWER.Value = CWord(EXC_POWER.LowByte, EXC_POWER.HighByte)

        OVL_TIMOUT = eepromBuf(229)
        STARTS = eepromBuf(230)
        HEAT_TEMP = eepromBuf(231)
        STOP_TIM = eepromBuf(232)
        START_TIM = eepromBuf(233)
        PREH_TIM = eepromBuf(234)
        ST_WT_TIM = eepromBuf(235)
        FUEL_TIM_OR_OPMODE_5 = eepromBuf(236)
        COOL_TIM = eepromBuf(237)
        LINE_TIM = eepromBuf(238)
        GC_TIM = eepromBuf(239)
        MC_TIM = eepromBuf(240)
        HEAT_TIM = eepromBuf(241)
        HORN_TIM = eepromBuf(242)
        OPMODE_1 = eepromBuf(243)
        OPMODE_2 = eepromBuf(244)
        SERV_HOURS = eepromBuf(245)
        SERV_PER = eepromBuf(246)
        CLK_ADJ = eepromBuf(247)
        MAX_RUNTIM = eepromBuf(248)
        ' The password is a 16-bit value built from bytes 249 and 250 with the same CWord pairing
        ' as the other words.
        PASS.LowByte = eepromBuf(249)
        PASS.HighByte = eepromBuf(250)
        PASS.Value = CWord(PASS.LowByte, PASS.HighByte)

        ExerStartDay = eepromBuf(251)
        ExerDuration = eepromBuf(252)
        OPMODE_2 = eepromBuf(244)
        OPMODE_3 = eepromBuf(253)
        ' Byte 254 is not read; the serial letter comes from the last byte, 255.
        SerialLetter = eepromBuf(255)

        If OSChooseDevice = "227" Or OSChooseDevice = "217" Then
            disable_auto_power_off = getNthBit(OPMODE_1, 1, 0)
        End If

        ' downloaded is set only after every field has been decoded. The returned string is always
        ' empty.
        downloaded = True
        Return tempStr
    End Function
End Module
