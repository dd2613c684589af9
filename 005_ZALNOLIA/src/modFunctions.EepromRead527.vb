' Decodes the raw configuration image in eepromBuf527 into the module's global settings, the
' 32-entry alarm journal, six phone numbers and the identification strings. Byte offsets are
' chosen by the device-type strings OSChooseDevice and chooseDevice. The buffer must be filled
' before the call; the function only reads it and writes many shared globals. Work runs in a fixed
' order: calibration and counters, journal records, sensor tables, thresholds and timers, the
' extended device block, phone numbers and IDs, the downloaded flag, then the secondary-controller
' and 379-only blocks. Several branches write the same global from different offsets, so later
' steps override earlier ones.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Partial Module modFunctions

    Public Function formatEEPROMMessage527() As String
        ' The return value is set only here, so a completed call yields an empty string; callers
        ' get the decoded data solely through the globals written below.
        formatEEPROMMessage527 = ""

        Dim j As Integer
        Dim flag As Integer
        Dim jInd As Integer
        Dim journalPtrToday As Integer
        Dim journalPtrTodayBuf As Double
        Dim journalPtrTodayInd As Integer
        Dim journalTimeInMinutes As Double

        ' Only the 517 and 317 MPU/CAN variants take the run password, from bytes 345–346, just
        ' below the second journal area at 347; other devices leave engineRunPassword unchanged.
        If OSChooseDevice = "517-MPU" Or OSChooseDevice = "517-CAN" Or OSChooseDevice = "317-MPU" Or OSChooseDevice = "317-CAN" Then
            engineRunPassword = CWord(eepromBuf527(345), eepromBuf527(346))
        End If

        ' Calibration words occupy consecutive byte pairs 0–19, each passed to CWord with the
        ' lower address first, e.g. CALIB_T from bytes 4 and 5; bytes 20–22 and 24 are single-byte
        ' settings.
        CALIB_R = CWord(eepromBuf527(0), eepromBuf527(1))
        CALIB_S = CWord(eepromBuf527(2), eepromBuf527(3))
        CALIB_T = CWord(eepromBuf527(4), eepromBuf527(5))
        CALIB_U = CWord(eepromBuf527(6), eepromBuf527(7))
        CALIB_V = CWord(eepromBuf527(8), eepromBuf527(9))
        CALIB_W = CWord(eepromBuf527(10), eepromBuf527(11))
        CALIB_A1 = CWord(eepromBuf527(12), eepromBuf527(13))
        CALIB_A2 = CWord(eepromBuf527(14), eepromBuf527(15))
        CALIB_A3 = CWord(eepromBuf527(16), eepromBuf527(17))
        CALIB_KW = CWord(eepromBuf527(18), eepromBuf527(19))
        CALIB_KVA = eepromBuf527(20)
        CALIB_BAT = eepromBuf527(21)
        MTR_SPEED = eepromBuf527(22)
        ' MOD_ADDRESS comes from byte 715, outside the sequential run of addresses read around it.
        MOD_ADDRESS = eepromBuf527(715)
        IDLE_TIM = eepromBuf527(24)
        ' ENG_CRANK and the run counters below go through readStat545 with offsets stepping by 5,
        ' from 25 up to 50.
        ENG_CRANK = readStat545(25)
        ' Bit 4 of byte 253 gives this flag; the same byte is stored whole as OPMODE_3 further
        ' down.
        CRANK_STOP_WITH_CHARGE = getNthBit(eepromBuf527(253), 4, 0)

        If OSChooseDevice = "545" Then
            GEN_RUN = readStat545(30)
            GEN_LOAD = readStat545(35)
            ' HOURS_RUN and SERV_ENG are divided by 100 and SERV_TIME by 60, so a stored 12345
            ' becomes 123.45 and a stored 150 for SERV_TIME becomes 2.5.
            HOURS_RUN = readStat545(40) / 100
            SERV_ENG = readStat545(45) / 100
            SERV_TIME = readStat545(50) / 60
        Else
            GEN_RUN = readStat545(30)
            GEN_LOAD = readStat545(35)
            HOURS_RUN = readStat545(40) / 100
            SERV_ENG = readStat545(45) / 100
            SERV_TIME = readStat545(50) / 60
        End If

        journalPtrToday = eepromBuf527(56)
        ' EVENT_PTR is read through readStat545 at 56, the address where the first journal record
        ' begins; LAST_JR is the single byte just before it.
        EVENT_PTR = readStat545(56)
        LAST_JR = eepromBuf527(55)

        ' journalCount serves as an inclusive loop bound: 11 here gives 12 records, and 19 later
        ' gives 20.
        journalCount = 11
        For j = 0 To journalCount ' First 12 journals
            ' Each record is five bytes, +0 to +3 holding the packed timestamp and +4 the event
            ' code. Record j starts at 56 + 5j, so j = 3 spans 71–75 and the last, j = 11, spans
            ' 111–115.
            jInd = 56 + j * 5
            journalPtrTodayBuf = eepromBuf527(jInd + 4)

            ' A code byte of 255 marks an empty slot: only Definition is set to "NOT RECORDED",
            ' and the slot's Day, Type and other fields keep whatever they held before this call.
            If journalPtrTodayBuf <> 255 Then
                ' Day and Month both come from byte +2, and Minute and Second both from byte +0,
                ' each with different extra arguments; Year uses byte +3 and Hour byte +1.
                JOURNALS(j).Day = Extract(jInd + 2, 0, 31, 1)
                JOURNALS(j).Month = ExtractDate(jInd + 2, 5, 480, 1)
                JOURNALS(j).Year = Extract(jInd + 3, 1, 127, 1)
                JOURNALS(j).Hour = Extract(jInd + 1, 3, 31, 1)
                JOURNALS(j).Minute = ExtractDate(jInd, 5, 2016, 1)
                JOURNALS(j).Second = Extract(jInd, 0, 31, 2)

                ' Codes 128 and 129 set Type only and skip the Definition lookup, so Definition
                ' keeps its earlier value.
                If journalPtrTodayBuf = 128 Then
                    JOURNALS(j).Type = alarmTypes(0).ToString
                ElseIf journalPtrTodayBuf = 129 Then
                    JOURNALS(j).Type = alarmTypes(1).ToString
                Else
                    ' Example: code 13 gives Type alarmTypes(2), flag 13 Mod 8 = 5 and Definition
                    ' internalAlarmDefinitions_STOP(5). Code 26 gives alarmTypes(3) and
                    ' internalAlarmDefinitions_WARN(2). Code 40 gives "(?)" for both fields.
                    If journalPtrTodayBuf >= 0 And journalPtrTodayBuf <= 15 Then
                        JOURNALS(j).Type = alarmTypes(2).ToString
                    ElseIf journalPtrTodayBuf >= 16 And journalPtrTodayBuf <= 31 Then
                        JOURNALS(j).Type = alarmTypes(3).ToString
                    Else
                        JOURNALS(j).Type = "(?)"
                    End If

                    ' flag indexes eight-entry tables, so codes 0–7 and 16–23 share
                    ' indefDefinitions entries; for instance 3 and 19 both map to
                    ' indefDefinitions(3).
                    flag = journalPtrTodayBuf Mod 8
                    If journalPtrTodayBuf >= 0 And journalPtrTodayBuf <= 7 Then
                        JOURNALS(j).Definition = indefDefinitions(flag).ToString
                    ElseIf journalPtrTodayBuf >= 8 And journalPtrTodayBuf <= 15 Then
                        JOURNALS(j).Definition = internalAlarmDefinitions_STOP(flag).ToString
                    ElseIf journalPtrTodayBuf >= 16 And journalPtrTodayBuf <= 23 Then
                        JOURNALS(j).Definition = indefDefinitions(flag).ToString
                    ElseIf journalPtrTodayBuf >= 24 And journalPtrTodayBuf <= 31 Then
                        JOURNALS(j).Definition = internalAlarmDefinitions_WARN(flag).ToString
                    Else
                        JOURNALS(j).Definition = "(?)"
                    End If
                End If
            Else
                JOURNALS(j).Definition = "NOT RECORDED"
            End If
        Next
        ' The other 20 records start at 347 and fill JOURNALS(12) through JOURNALS(31). Record j
        ' occupies 347 + 5j to 351 + 5j, so the last ends at byte 446. JOURNALS must hold at least
        ' 32 entries.
        journalCount = 19
        For j = 0 To journalCount ' The rest of the journals
            journalPtrTodayInd = 347 + j * 5
            ' journalTimeInMinutes holds the record's code byte at +4, not a time, and is decoded
            ' exactly like the code in the first loop.
            journalTimeInMinutes = eepromBuf527(journalPtrTodayInd + 4)

            If journalTimeInMinutes <> 255 Then
                JOURNALS(j + 12).Day = Extract(journalPtrTodayInd + 2, 0, 31, 1)
                JOURNALS(j + 12).Month = ExtractDate(journalPtrTodayInd + 2, 5, 480, 1)
                JOURNALS(j + 12).Year = Extract(journalPtrTodayInd + 3, 1, 127, 1)
                JOURNALS(j + 12).Hour = Extract(journalPtrTodayInd + 1, 3, 31, 1)
                JOURNALS(j + 12).Minute = ExtractDate(journalPtrTodayInd, 5, 2016, 1)
                JOURNALS(j + 12).Second = Extract(journalPtrTodayInd, 0, 31, 2)

                If journalTimeInMinutes = 128 Then
                    JOURNALS(j + 12).Type = alarmTypes(0).ToString
                ElseIf journalTimeInMinutes = 129 Then
                    JOURNALS(j + 12).Type = alarmTypes(1).ToString
                Else
                    If journalTimeInMinutes >= 0 And journalTimeInMinutes <= 15 Then
                        JOURNALS(j + 12).Type = alarmTypes(2).ToString
                    ElseIf journalTimeInMinutes >= 16 And journalTimeInMinutes <= 31 Then
                        JOURNALS(j + 12).Type = alarmTypes(3).ToString
                    Else
                        JOURNALS(j + 12).Type = "(?)"
                    End If

                    flag = journalTimeInMinutes Mod 8
                    If journalTimeInMinutes >= 0 And journalTimeInMinutes <= 7 Then
                        JOURNALS(j + 12).Definition = indefDefinitions(flag).ToString
                    ElseIf journalTimeInMinutes >= 8 And journalTimeInMinutes <= 15 Then
                        JOURNALS(j + 12).Definition = internalAlarmDefinitions_STOP(flag).ToString
                    ElseIf journalTimeInMinutes >= 16 And journalTimeInMinutes <= 23 Then
                        JOURNALS(j + 12).Definition = indefDefinitions(flag).ToString
                    ElseIf journalTimeInMinutes >= 24 And journalTimeInMinutes <= 31 Then
                        JOURNALS(j + 12).Definition = internalAlarmDefinitions_WARN(flag).ToString
                    Else
                        JOURNALS(j + 12).Definition = "(?)"
                    End If
                End If
            Else
                JOURNALS(j + 12).Definition = "NOT RECORDED"
            End If
        Next

        ' WORKOUT is loaded from 116, the first byte after the first journal area, for every
        ' device except 109, 109-J and 119.
        If OSChooseDevice <> "109" And OSChooseDevice <> "109-J" And OSChooseDevice <> "119" Then
            getProgramParamArray(WORKOUT, 116, 6, 2)
        End If
        ' OIL_TMP_TBL is first filled from 154, the same source as TEMP_TBL. The device-specific
        ' calls below replace it from 604 or 612, so they must stay after these lines.
        getProgramSensorArray(OIL_TBL, 130, 5)
        getProgramSensorArray(TEMP_TBL, 154, 5)
        getProgramSensorArray(OIL_TMP_TBL, 154, 5)

        'ENHANCMENT 3
        If OSChooseDevice = "309" Or OSChooseDevice = "379" Or OSChooseDevice = "309-MPU" Or OSChooseDevice = "309-CAN" Or OSChooseDevice = "307-MPU" Or OSChooseDevice = "307-CAN" Or OSChooseDevice = "509" Or OSChooseDevice = "509-J" Or OSChooseDevice = "509-MPU" Or OSChooseDevice = "509-CAN" Or OSChooseDevice = "319" Or OSChooseDevice = "319-MPU" Or OSChooseDevice = "319-CAN" Or OSChooseDevice = "317-MPU" Or OSChooseDevice = "317-CAN" Or OSChooseDevice = "519" Or OSChooseDevice = "519-J" Or OSChooseDevice = "519-MPU" Or OSChooseDevice = "519-CAN" Or OSChooseDevice = "507-MPU" Or OSChooseDevice = "507-CAN" Or OSChooseDevice = "517-MPU" Or OSChooseDevice = "517-CAN" Or OSChooseDevice = "209" Then
            getProgramSensorArray(OIL_TMP_TBL, 604, 5)
            getProgramSensorArray(FUEL_LEV_SND_TBL, 688, 5)
        End If
        ' This test uses chooseDevice rather than OSChooseDevice, so it and the block above can
        ' both run; when they do, these later calls decide OIL_TMP_TBL and FUEL_LEV_SND_TBL.
        If chooseDevice = "543k" Then
            getProgramSensorArray(OIL_TMP_TBL, 604, 5)
            getProgramSensorArray(CANOPY_TMP_TBL, 628, 5)
        ElseIf chooseDevice = "545" Then
            getProgramSensorArray(OIL_TMP_TBL, 612, 5)
            getProgramSensorArray(CANOPY_TMP_TBL, 636, 5)
            getProgramSensorArray(FUEL_LEV_SND_TBL, 688, 5)
        End If
        ' INDEF takes bytes 178–185 and RELAY_CNF bytes 186–203, so these two tables and RATIO at
        ' 204–205 form one contiguous run.
        For j = 0 To 7
            INDEF(j) = eepromBuf527(178 + j)
        Next
        For j = 0 To 17
            RELAY_CNF(j) = eepromBuf527(186 + j)
        Next
        ' Word settings keep both raw bytes as well as the combined Value; OVERCURR, EXC_POWER and
        ' PASS follow the same pattern.
        RATIO.LowByte = eepromBuf527(204)
        RATIO.HighByte = eepromBuf527(205)
        RATIO.Value = CWord(RATIO.LowByte, RATIO.HighByte)
        OIL_SENSOR = eepromBuf527(206)
        TEMP_SENSOR = eepromBuf527(207)
        HOLDOFF = eepromBuf527(208)
        OIL_STOP = eepromBuf527(209)
        OIL_WARN = eepromBuf527(210)
        TEMP_STOP = eepromBuf527(211)
        TEMP_WARN = eepromBuf527(212)
        FR_H_STOP = eepromBuf527(213)
        FR_H_WARN = eepromBuf527(214)
        FR_L_STOP = eepromBuf527(215)
        FR_L_WARN = eepromBuf527(216)
        GEN_HIGH = eepromBuf527(217)
        GEN_LOW = eepromBuf527(218)
        MAINS_HIGH = eepromBuf527(219)
        MAINS_LOW = eepromBuf527(220)
        VOLT_HYST = eepromBuf527(221)
        BAT_STOP = eepromBuf527(222)
        BAT_WARN = eepromBuf527(223)
        BAT_LOW = eepromBuf527(224)
        OVERCURR.LowByte = eepromBuf527(225)
        OVERCURR.HighByte = eepromBuf527(226)
        OVERCURR.Value = CWord(OVERCURR.LowByte, OVERCURR.HighByte)
        EXC_POWER.LowByte = eepromBuf527(227)
        EXC_POWER.HighByte = eepromBuf527(228)
        EXC_POWER.Value = CWord(EXC_POWER.LowByte, EXC_POWER.HighByte)
        OVL_TIMOUT = eepromBuf527(229)
        STARTS = eepromBuf527(230)
        HEAT_TEMP = eepromBuf527(231)
        STOP_TIM = eepromBuf527(232)
        START_TIM = eepromBuf527(233)
        PREH_TIM = eepromBuf527(234)
        ST_WT_TIM = eepromBuf527(235)
        ' Byte 236 is also read as a bit field. Later branches take THREE_PHASE_POWER from bit 2,
        ' the sender enables from bits 4–7, and single_phase_enable from bit 6.
        FUEL_TIM_OR_OPMODE_5 = eepromBuf527(236)
        COOL_TIM = eepromBuf527(237)
        LINE_TIM = eepromBuf527(238)
        GC_TIM = eepromBuf527(239)
        MC_TIM = eepromBuf527(240)
        HEAT_TIM = eepromBuf527(241)
        HORN_TIM = eepromBuf527(242)
        OPMODE_1 = eepromBuf527(243)
        OPMODE_2 = eepromBuf527(244)

        SERV_HOURS = eepromBuf527(245)
        SERV_PER = eepromBuf527(246)
        CLK_ADJ = eepromBuf527(247)
        MAX_RUNTIM = eepromBuf527(248)

        PASS.LowByte = eepromBuf527(249)
        PASS.HighByte = eepromBuf527(250)
        PASS.Value = CWord(PASS.LowByte, PASS.HighByte)

        ' Bytes 251–252 are also combined into FUEL_TANK_CAPACITY in the non-545 extended block,
        ' so the same two bytes appear under both names.
        ExerStartDay = eepromBuf527(251) 'Modified 09 eeprom: this byte moved to here
        ExerDuration = eepromBuf527(252) 'Modified 09 eeprom: this byte moved to here
        OPMODE_3 = eepromBuf527(253)
        CANSEL = eepromBuf527(254)
        GAS_TIM = eepromBuf527(255)
        ' low_fuel_warning is read for every device; the rest of the extended block is read only
        ' when chooseDevice is 547, 557 or 543k.
        low_fuel_warning = eepromBuf527(325)
        If chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k" Then
            low_fuel_shutdown = eepromBuf527(326)
            lcd_contrast = eepromBuf527(327)
            earth_cur = CWord(eepromBuf527(329), eepromBuf527(330))
            OPMODE_4 = eepromBuf527(331)
            secondaryLang = eepromBuf527(332)
            shed_low = CWord(eepromBuf527(333), eepromBuf527(334))
            shed_high = CWord(eepromBuf527(335), eepromBuf527(336))
            crank_teeth_count = eepromBuf527(337)
            crank_cut_freq = eepromBuf527(338)
            engine_start_delay = CWord(eepromBuf527(339), eepromBuf527(340))
            fuel_pump_low_lim = eepromBuf527(512)
            fuel_pump_high_lim = eepromBuf527(513)
            choke_timer = eepromBuf527(562)
            fuel_consumption = eepromBuf527(563)

            ' The number of INDEF_547 entries filled depends on the device: five from 564 for 119
            ' and 109, and eight copied from the INDEF bytes 178–185 for 517-J. Every other device
            ' gets eight from 564–571.
            If OSChooseDevice = "119" Or OSChooseDevice = "109" Then
                For j = 0 To 4
                    INDEF_547(j) = eepromBuf527(564 + j)
                Next
            ElseIf OSChooseDevice = "517-J" Then
                For j = 0 To 7
                    INDEF_547(j) = eepromBuf527(178 + j)
                Next
            Else
                For j = 0 To 7
                    INDEF_547(j) = eepromBuf527(564 + j)
                    ' In the default case any value above 23 becomes 0, e.g. a stored 30 or 255
                    ' becomes 0, while 23 is kept.
                    If INDEF_547(j) > 23 Then
                        INDEF_547(j) = 0
                    End If
                Next
            End If

            'ENHANCMENT 3
            If OSChooseDevice = "109" Or OSChooseDevice = "109-J" Or OSChooseDevice = "119" Or OSChooseDevice = "119-J" Then
                THREE_PHASE_POWER = getNthBit(FUEL_TIM_OR_OPMODE_5, 2, 0)

            End If
            ' The 545 layout places the same thresholds eight bytes higher, e.g. Low_Rpm_Shutdown
            ' at 588–589 instead of 580–581. It also reads the sender enables, the sender types
            ' and RELDEF_2.
            If chooseDevice <> "545" Then
                OIL_TEMP_SENDER_TYPE = eepromBuf527(652)
                Low_Rpm_Shutdown = CWord(eepromBuf527(580), eepromBuf527(581))
                Low_Rpm_Warning = CWord(eepromBuf527(582), eepromBuf527(583))
                High_Rpm_Warning = CWord(eepromBuf527(584), eepromBuf527(585))
                High_Rpm_Shutdown = CWord(eepromBuf527(586), eepromBuf527(587))
                Fan_Temp_On = eepromBuf527(588)
                Fan_Temp_Off = eepromBuf527(589)
                GEN_LOW_Warning = eepromBuf527(590)
                GEN_HIGH_Warning = eepromBuf527(591)
                Mains_Freq_Low = eepromBuf527(592)
                Mains_Freq_High = eepromBuf527(593)
                Reverse_Power_Warning = CWord(eepromBuf527(594), eepromBuf527(595))
                Reverse_Power_Loaddump = CWord(eepromBuf527(596), eepromBuf527(597))
                High_Oil_Temp_Warning = eepromBuf527(598)
                High_Oil_Temp_Shutdown = eepromBuf527(599)
                High_CanOpy_Warning = eepromBuf527(600)
                High_CanOpy_Shutdown = eepromBuf527(601)
                earth_ldd = CWord(eepromBuf527(602), eepromBuf527(603))
                FUEL_TANK_CAPACITY = CWord(eepromBuf527(251), eepromBuf527(252))
                If chooseDevice = "547" Then
                    Sender_Fail0 = eepromBuf527(654)
                    Sender_Fail1 = eepromBuf527(655)
                    ' Each fault flag is decoded from a pair of adjacent bit positions: 0/1, 2/3,
                    ' 4/5 and 6/7 of byte 654, then 0/1 of byte 655.
                    OilPressSndFault = getNthBit(Sender_Fail0, 0, 1)
                    TempSndFault = getNthBit(Sender_Fail0, 2, 3)
                    FuelLevSndFault = getNthBit(Sender_Fail0, 4, 5)
                    OilTempSndFault = getNthBit(Sender_Fail0, 6, 7)
                    CanTempSndFault = getNthBit(Sender_Fail1, 0, 1)
                End If

                gensetVoltFailTimer = eepromBuf527(738)
                ' Bytes 676–685 read here as transfer timers are read again below as SC_RPM_*
                ' values (676–683) and TANK_CAP (684–685); which meaning applies depends on the
                ' device branch.
                ReadyByPassTimeout = eepromBuf527(676)
                CT_Location = eepromBuf527(677)
                PreTransferDelay = eepromBuf527(678)
                Genset1MaxRunTime = CWord(eepromBuf527(680), eepromBuf527(681))
                Genset2MaxRunTime = CWord(eepromBuf527(682), eepromBuf527(683))
                StartRequestTimer = CWord(eepromBuf527(684), eepromBuf527(685))
            Else
                Low_Rpm_Shutdown = CWord(eepromBuf527(588), eepromBuf527(589))
                Low_Rpm_Warning = CWord(eepromBuf527(590), eepromBuf527(591))
                High_Rpm_Warning = CWord(eepromBuf527(592), eepromBuf527(593))
                High_Rpm_Shutdown = CWord(eepromBuf527(594), eepromBuf527(595))
                Fan_Temp_On = eepromBuf527(596)
                Fan_Temp_Off = eepromBuf527(597)
                GEN_LOW_Warning = eepromBuf527(598)
                GEN_HIGH_Warning = eepromBuf527(599)
                Mains_Freq_Low = eepromBuf527(600)
                Mains_Freq_High = eepromBuf527(601)
                Reverse_Power_Warning = CWord(eepromBuf527(602), eepromBuf527(603))
                Reverse_Power_Loaddump = CWord(eepromBuf527(604), eepromBuf527(605))
                High_Oil_Temp_Warning = eepromBuf527(606)
                High_Oil_Temp_Shutdown = eepromBuf527(607)
                High_CanOpy_Warning = eepromBuf527(608)
                High_CanOpy_Shutdown = eepromBuf527(609)
                earth_ldd = CWord(eepromBuf527(610), eepromBuf527(611))
                gensetVoltFailTimer = eepromBuf527(738)

                ' Bits 4 to 7 of byte 236 give, in that order, the oil-temperature,
                ' canopy-temperature, oil-pressure and engine-temperature sender enables.
                OilTempSndEnbl = getNthBit(FUEL_TIM_OR_OPMODE_5, 4, 0)
                CanTempSndEnbl = getNthBit(FUEL_TIM_OR_OPMODE_5, 5, 0)
                OilPressureSnderEnable = getNthBit(FUEL_TIM_OR_OPMODE_5, 6, 0)
                engine_tempSender_enable = getNthBit(FUEL_TIM_OR_OPMODE_5, 7, 0)

                ' The fault flags use the same pair-of-bits decoding as the other branch, but from
                ' bytes 662–663.
                Sender_Fail0 = eepromBuf527(662)
                Sender_Fail1 = eepromBuf527(663)
                OilPressSndFault = getNthBit(Sender_Fail0, 0, 1)
                TempSndFault = getNthBit(Sender_Fail0, 2, 3)
                FuelLevSndFault = getNthBit(Sender_Fail0, 4, 5)
                OilTempSndFault = getNthBit(Sender_Fail0, 6, 7)
                CanTempSndFault = getNthBit(Sender_Fail1, 0, 1)
                FUEL_TANK_CAPACITY = CWord(eepromBuf527(686), eepromBuf527(687))
                EARTH_LEAKAGE_CURRENT_TRANSFORMER = CWord(eepromBuf527(712), eepromBuf527(713))
                ' For any chooseDevice other than "329", the assignment near the end of the
                ' function overwrites this with byte 652.
                OIL_TEMP_SENDER_TYPE = eepromBuf527(660)
                CANOPY_TEMP_SENDER_TYPE = eepromBuf527(661)

                For j = 0 To 5
                    RELDEF_2(j) = eepromBuf527(664 + j)
                Next
            End If
        End If

        ' All six numbers are cleared first because the loop below only appends to them.
        TELNO1 = ""
        TELNO2 = ""
        TELNO3 = ""
        TELNO4 = ""
        TELNO5 = ""
        TELNO6 = ""

        ' Each number takes 16 bytes. Bytes equal to 255 are skipped and every other byte is
        ' appended as its decimal text, so bytes 0, 5, 12, 255 produce "0512". The areas start at
        ' 257, 309, 273, 514, 530 and 546.
        For j = 0 To 15
            If eepromBuf527(j + 257) <> 255 Then TELNO1 = TELNO1 & eepromBuf527(j + 257)
            If eepromBuf527(j + 309) <> 255 Then TELNO2 = TELNO2 & eepromBuf527(j + 309)
            If eepromBuf527(j + 273) <> 255 Then TELNO3 = TELNO3 & eepromBuf527(j + 273)
            If eepromBuf527(j + 514) <> 255 Then TELNO4 = TELNO4 & eepromBuf527(j + 514)
            If eepromBuf527(j + 530) <> 255 Then TELNO5 = TELNO5 & eepromBuf527(j + 530)
            If eepromBuf527(j + 546) <> 255 Then TELNO6 = TELNO6 & eepromBuf527(j + 546)
        Next

        ' SIID is built from 20 bytes, each passed through Chr, and Trim then drops leading and
        ' trailing white space. For 545 it comes from 716–735 and the engine serial number from
        ' 289–308. Other devices take SIID from 289–308 and leave ENGINE_SERIAL_NUMBERS unchanged.
        If chooseDevice = "545" Then
            SIID = (Chr(CType(eepromBuf527(716), Short)) & Chr(CType(eepromBuf527(717), Short)) & Chr(CType(eepromBuf527(718), Short)) & Chr(CType(eepromBuf527(719), Short)) & Chr(CType(eepromBuf527(720), Short)) & Chr(CType(eepromBuf527(721), Short)) & Chr(CType(eepromBuf527(722), Short)) & Chr(CType(eepromBuf527(723), Short)) & Chr(CType(eepromBuf527(724), Short)) & Chr(CType(eepromBuf527(725), Short)) & Chr(CType(eepromBuf527(726), Short)) & Chr(CType(eepromBuf527(727), Short)) & Chr(CType(eepromBuf527(728), Short)) & Chr(CType(eepromBuf527(729), Short)) & Chr(CType(eepromBuf527(730), Short)) & Chr(CType(eepromBuf527(731), Short)) & Chr(CType(eepromBuf527(732), Short)) & Chr(CType(eepromBuf527(733), Short)) & Chr(CType(eepromBuf527(734), Short)) & Chr(CType(eepromBuf527(735), Short)))
            SIID = SIID.Trim()
        Else
            SIID = (Chr(CType(eepromBuf527(289), Short)) & Chr(CType(eepromBuf527(290), Short)) & Chr(CType(eepromBuf527(291), Short)) & Chr(CType(eepromBuf527(292), Short)) & Chr(CType(eepromBuf527(293), Short)) & Chr(CType(eepromBuf527(294), Short)) & Chr(CType(eepromBuf527(295), Short)) & Chr(CType(eepromBuf527(296), Short)) & Chr(CType(eepromBuf527(297), Short)) & Chr(CType(eepromBuf527(298), Short)) & Chr(CType(eepromBuf527(299), Short)) & Chr(CType(eepromBuf527(300), Short)) & Chr(CType(eepromBuf527(301), Short)) & Chr(CType(eepromBuf527(302), Short)) & Chr(CType(eepromBuf527(303), Short)) & Chr(CType(eepromBuf527(304), Short)) & Chr(CType(eepromBuf527(305), Short)) & Chr(CType(eepromBuf527(306), Short)) & Chr(CType(eepromBuf527(307), Short)) & Chr(CType(eepromBuf527(308), Short)))
            SIID = SIID.Trim()
        End If

        If chooseDevice = "545" Then
            ENGINE_SERIAL_NUMBERS = (Chr(CType(eepromBuf527(289), Short)) & Chr(CType(eepromBuf527(290), Short)) & Chr(CType(eepromBuf527(291), Short)) & Chr(CType(eepromBuf527(292), Short)) & Chr(CType(eepromBuf527(293), Short)) & Chr(CType(eepromBuf527(294), Short)) & Chr(CType(eepromBuf527(295), Short)) & Chr(CType(eepromBuf527(296), Short)) & Chr(CType(eepromBuf527(297), Short)) & Chr(CType(eepromBuf527(298), Short)) & Chr(CType(eepromBuf527(299), Short)) & Chr(CType(eepromBuf527(300), Short)) & Chr(CType(eepromBuf527(301), Short)) & Chr(CType(eepromBuf527(302), Short)) & Chr(CType(eepromBuf527(303), Short)) & Chr(CType(eepromBuf527(304), Short)) & Chr(CType(eepromBuf527(305), Short)) & Chr(CType(eepromBuf527(306), Short)) & Chr(CType(eepromBuf527(307), Short)) & Chr(CType(eepromBuf527(308), Short)))
            ENGINE_SERIAL_NUMBERS = ENGINE_SERIAL_NUMBERS.Trim()
        End If

        ' downloaded is set before the secondary-controller blocks; no branch exits early, so
        ' every call that does not throw sets it.
        downloaded = True

        ' 329 reads the full secondary threshold set plus the synchronisation settings. The layout
        ' is 666/667 for voltage warnings, 668/669 for voltage shutdowns, 670/671 for frequency
        ' warnings and 672/673 for frequency shutdowns.
        If OSChooseDevice = "329" Then
            Multi_Genset_Fault = eepromBuf527(660)
            sec_mains_low = eepromBuf527(662)
            sec_mains_high = eepromBuf527(663)
            sec_main_low_freq = eepromBuf527(664)
            sec_main_high_freq = eepromBuf527(665)
            sec_genset_low_volt_shut = eepromBuf527(668)
            sec_gen_low_volt_warn = eepromBuf527(666)
            sec_gen_high_volt_warn = eepromBuf527(667)
            sec_genset_high_volt_shut = eepromBuf527(669)
            SC_OVERCURR.LowByte = eepromBuf527(674)
            SC_OVERCURR.HighByte = eepromBuf527(675)
            SC_OVERCURR.Value = CWord(eepromBuf527(674), eepromBuf527(675))

            ' MinReadyInput_Num_to_Transfer shares byte 214 with FR_H_WARN, which was read
            ' earlier.
            MinReadyInput_Num_to_Transfer = eepromBuf527(214)
            NoBreak_Transfer_Enable = eepromBuf527(522)
            Max_Voltage_Difference = eepromBuf527(656)
            Max_Freq_Difference = eepromBuf527(658)
            Max_Phase_Angle_Difference = eepromBuf527(657)
            Sync_Fail_Timeout = eepromBuf527(659)
            contactor_timeout = eepromBuf527(661)
            STOP_TIM = eepromBuf527(232)
            ' SC_VOLT_FR_S is set to 0 instead of being read from the buffer, both here and in the
            ' Else branch.
            SC_VOLT_FR_S = 0

            sec_genset_low_freq_shut = eepromBuf527(672)
            sec_genset_high_freq_shut = eepromBuf527(673)
            sec_genset_low_freq_warn = eepromBuf527(670)
            sec_genset_high_freq_warn = eepromBuf527(671)
            SC_RPM_LOW_SHUT = CWord(eepromBuf527(676), eepromBuf527(677))
            SC_RPM_lOW_WARN = CWord(eepromBuf527(678), eepromBuf527(679))
            SC_RPM_HIGH_WARN = CWord(eepromBuf527(680), eepromBuf527(681))
            SC_RPM_HIGH_SHUT = CWord(eepromBuf527(682), eepromBuf527(683))
        Else
            Multi_Genset_Fault = eepromBuf527(660)
            sec_mains_low = eepromBuf527(662)
            sec_mains_high = eepromBuf527(663)

            ' For 379 every secondary RPM, voltage and frequency limit is set to 0; all other
            ' devices read them from 664–683 with the same layout as the 329 branch.
            If OSChooseDevice <> "379" Then
                SC_RPM_LOW_SHUT = CWord(eepromBuf527(676), eepromBuf527(677))
                SC_RPM_lOW_WARN = CWord(eepromBuf527(678), eepromBuf527(679))
                SC_RPM_HIGH_WARN = CWord(eepromBuf527(680), eepromBuf527(681))
                SC_RPM_HIGH_SHUT = CWord(eepromBuf527(682), eepromBuf527(683))
                sec_main_low_freq = eepromBuf527(664)
                sec_main_high_freq = eepromBuf527(665)
                sec_genset_low_volt_shut = eepromBuf527(668)
                sec_gen_low_volt_warn = eepromBuf527(666)
                sec_gen_high_volt_warn = eepromBuf527(667)
                sec_genset_high_volt_shut = eepromBuf527(669)
                sec_genset_low_freq_shut = eepromBuf527(672)
                sec_genset_high_freq_shut = eepromBuf527(673)
                sec_genset_low_freq_warn = eepromBuf527(670)
                sec_genset_high_freq_warn = eepromBuf527(671)
            Else
                SC_RPM_LOW_SHUT = 0
                SC_RPM_lOW_WARN = 0
                SC_RPM_HIGH_WARN = 0
                SC_RPM_HIGH_SHUT = 0
                sec_main_low_freq = 0
                sec_main_high_freq = 0
                sec_genset_low_volt_shut = 0
                sec_gen_low_volt_warn = 0
                sec_gen_high_volt_warn = 0
                sec_genset_high_volt_shut = 0
                sec_genset_low_freq_shut = 0
                sec_genset_high_freq_shut = 0
                sec_genset_low_freq_warn = 0
                sec_genset_high_freq_warn = 0
            End If

            MinReadyInput_Num_to_Transfer = eepromBuf527(214)
            Max_Voltage_Difference = eepromBuf527(656)
            Max_Freq_Difference = eepromBuf527(658)
            Max_Phase_Angle_Difference = eepromBuf527(657)
            Sync_Fail_Timeout = eepromBuf527(659)
            contactor_timeout = eepromBuf527(661)
            STOP_TIM = eepromBuf527(232)
            SC_VOLT_FR_S = 0
            TANK_CAP = CWord(eepromBuf527(684), eepromBuf527(685))
            ' single_phase_enable uses bit 6 of byte 236, the same bit the 545 branch reads as
            ' OilPressureSnderEnable.
            single_phase_enable = getNthBit(FUEL_TIM_OR_OPMODE_5, 6, 0)
            ' Only SC_OVERCURR.Value is assigned here; its LowByte and HighByte keep their
            ' previous contents.
            SC_OVERCURR.Value = CWord(eepromBuf527(674), eepromBuf527(675))
            voltUnbalancedWarning = eepromBuf527(686)
            currUnbalancedWarning = eepromBuf527(687)

        End If

        ' This test compares chooseDevice, while the block above switches on OSChooseDevice. It
        ' runs after the 545 branch, so for 545 it replaces the OIL_TEMP_SENDER_TYPE read from
        ' byte 660.
        If chooseDevice <> "329" Then
            OIL_TEMP_SENDER_TYPE = eepromBuf527(652)
        End If

        'BEGIN 1102 SENTINEL GPC
        If OSChooseDevice = "379" Then
            ' Addresses in this block overlap fields read elsewhere: 711–715 with
            ' EARTH_LEAKAGE_CURRENT_TRANSFORMER and MOD_ADDRESS, 716–735 with the 545 SIID, and
            ' 738 with gensetVoltFailTimer. Their meaning therefore depends on the device.
            START_VOLT.LowByte = eepromBuf527(711)
            START_VOLT.HighByte = eepromBuf527(712)
            ' START_VOLT and MAX_CURRNT pass the higher address to CWord first, the reverse of the
            ' other words in this block. For example, START_VOLT.Value combines 712 then 711,
            ' while LowByte holds 711.
            START_VOLT.Value = CWord(eepromBuf527(712), eepromBuf527(711))

            MAX_CURRNT.LowByte = eepromBuf527(713)
            MAX_CURRNT.HighByte = eepromBuf527(714)
            MAX_CURRNT.Value = CWord(eepromBuf527(714), eepromBuf527(713))

            MAX_CHARGE_TIME.LowByte = eepromBuf527(716)
            MAX_CHARGE_TIME.HighByte = eepromBuf527(717)
            MAX_CHARGE_TIME.Value = CWord(eepromBuf527(716), eepromBuf527(717))

            CHARGE_VOLT.LowByte = eepromBuf527(718)
            CHARGE_VOLT.HighByte = eepromBuf527(719)
            CHARGE_VOLT.Value = CWord(eepromBuf527(718), eepromBuf527(719))
            CHARGE_TEMP_HI = eepromBuf527(720)
            BOOST_ENABLE = eepromBuf527(721)
            BOOST_STRT_CRNT = eepromBuf527(722)
            BOOST_TIME = eepromBuf527(723)

            BOOST_VOLT.LowByte = eepromBuf527(724)
            BOOST_VOLT.HighByte = eepromBuf527(725)
            BOOST_VOLT.Value = CWord(eepromBuf527(724), eepromBuf527(725))

            ' STOP_CURRNT, PID_GAIN and PID_STABILITY are single bytes at 726–728; byte 729 is
            ' skipped before RPM_HIGH_LMT.
            STOP_CURRNT = eepromBuf527(726)
            PID_GAIN = eepromBuf527(727)
            PID_STABILITY = eepromBuf527(728)

            RPM_HIGH_LMT.LowByte = eepromBuf527(730)
            RPM_HIGH_LMT.HighByte = eepromBuf527(731)
            RPM_HIGH_LMT.Value = CWord(eepromBuf527(730), eepromBuf527(731))

            UNCTRL_CHRG = eepromBuf527(732)
            BAT_CHRG_VOLT = eepromBuf527(733)
            BAT_CHRG_TIME = eepromBuf527(734)
            STRTING_FUEL = eepromBuf527(735)

            IDLE_RPM.LowByte = eepromBuf527(736)
            IDLE_RPM.HighByte = eepromBuf527(737)
            IDLE_RPM.Value = CWord(eepromBuf527(736), eepromBuf527(737))

            CHRG_THRASHOLD = eepromBuf527(738)

            MUST_STRT_VOLT.LowByte = eepromBuf527(740)
            MUST_STRT_VOLT.HighByte = eepromBuf527(741)
            MUST_STRT_VOLT.Value = CWord(eepromBuf527(740), eepromBuf527(741))

            ' GUD_CNT, GUD_CNT_1 and UD_PRO are the last bytes read, at 754–756, so for a 379
            ' device the buffer must reach index 756.
            GUD_CNT = eepromBuf527(754)
            GUD_CNT_1 = eepromBuf527(755)
            UD_PRO = eepromBuf527(756)

        End If

        'END 1102 SENTINEL GPC
    End Function

End Module
