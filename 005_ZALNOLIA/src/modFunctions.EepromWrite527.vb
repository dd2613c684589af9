' Fills eepromBuf527, the byte buffer the code prepares "ready for EEPROM", from module-level
' parameter variables, and decodes a service statistic from eepromBuf or ServiceBuffer.
' overWriteProgramMessage527 first sorts the sensor tables and hands them and the workout
' parameters to splitProgramSensorArray and splitProgramParamArray. It then stores each setting at
' a fixed address, choosing the layout from two separate module values, OSChooseDevice and
' chooseDevice. Several addresses are written by more than one block, so the block that runs later
' decides the stored byte, and reordering blocks changes the image. readStat combines five bytes
' into one counter value.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports System.Math
Imports System.Object


Partial Module modFunctions
    ''' <summary>
    ''' Runs through the whole buffer layout in one pass, reading only module-level values. It
    ''' changes module state beyond eepromBuf527 in one place: the SC_VOLT_FR_S reset in the non-329
    ''' branch.
    ''' </summary>
    Public Function overWriteProgramMessage527() As String
        Dim i As Integer
        Dim overWriteMessage As String
        Dim DeviceChoice As String
        ' DeviceChoice is used only by the long device test below; the other tests read
        ' OSChooseDevice or chooseDevice directly, and those two can hold different values.
        DeviceChoice = OSChooseDevice
        overWriteMessage = ""

        ' WORKOUT goes into the buffer at 116 for every device except 109, 109-J and 119.
        If OSChooseDevice <> "109" And OSChooseDevice <> "109-J" And OSChooseDevice <> "119" Then
            splitProgramParamArray(WORKOUT, 116, 6, 2)
        End If
        ' Each table is passed to sortMyArray before splitProgramSensorArray copies it in, so the
        ' buffer receives the table as the sort left it.
        sortMyArray(OIL_TBL, 0, 5)
        sortMyArray(TEMP_TBL, 0, 5)
        ' Only these OSChooseDevice values get the oil-temperature table at 604 and the fuel-level
        ' table at 688.
        If DeviceChoice = "209" Or DeviceChoice = "509" Or DeviceChoice = "509-J" Or DeviceChoice = "509-MPU" Or DeviceChoice = "509-CAN" Or DeviceChoice = "309" Or DeviceChoice = "379" Or DeviceChoice = "309-CAN" Or DeviceChoice = "309-MPU" Or DeviceChoice = "519" Or DeviceChoice = "519-J" Or DeviceChoice = "519-MPU" Or DeviceChoice = "519-CAN" Or DeviceChoice = "319" Or DeviceChoice = "319-CAN" Or DeviceChoice = "319-MPU" Or DeviceChoice = "307-MPU" Or DeviceChoice = "307-CAN" Or DeviceChoice = "317-MPU" Or DeviceChoice = "317-CAN" Or DeviceChoice = "507-MPU" Or DeviceChoice = "507-CAN" Or DeviceChoice = "517-MPU" Or DeviceChoice = "517-CAN" Then
            sortMyArray(OIL_TMP_TBL, 0, 5)
            splitProgramSensorArray(OIL_TMP_TBL, 604, 5)
            sortMyArray(FUEL_LEV_SND_TBL, 0, 5)
            splitProgramSensorArray(FUEL_LEV_SND_TBL, 688, 5)
        End If
        splitProgramSensorArray(OIL_TBL, 130, 5)
        splitProgramSensorArray(TEMP_TBL, 154, 5)
        ' The 545 layout puts the oil-temperature and canopy tables 8 bytes higher than 543k
        ' (612/636 instead of 604/628) and also writes the fuel-level table at 688.
        If chooseDevice = "543k" Then
            sortMyArray(OIL_TMP_TBL, 604, 5)
            sortMyArray(CANOPY_TMP_TBL, 628, 5)
            splitProgramSensorArray(OIL_TMP_TBL, 604, 5)
            splitProgramSensorArray(CANOPY_TMP_TBL, 628, 5)
        ElseIf chooseDevice = "545" Then
            sortMyArray(OIL_TMP_TBL, 612, 5)
            sortMyArray(CANOPY_TMP_TBL, 636, 5)
            splitProgramSensorArray(OIL_TMP_TBL, 612, 5)
            splitProgramSensorArray(CANOPY_TMP_TBL, 636, 5)
            splitProgramSensorArray(FUEL_LEV_SND_TBL, 688, 5)
        End If

        eepromBuf527(22) = MTR_SPEED
        eepromBuf527(24) = IDLE_TIM

        ''''''''''''''''''''''''''''''''''''''''''''''
        ' If you want the Default Hours saved then Remove hours ' from the Save and Verification Buffers
        ''''''''''''''''''''''''''''''''''''''''''''''
        If parameterHoursModified = True Then
            ' The five hour bytes 40..44 are only replaced when parameterHoursModified is True;
            ' otherwise those positions keep whatever eepromBuf527 already held.
            eepromBuf527(40) = HOURS_Byte40
            eepromBuf527(41) = HOURS_Byte41
            eepromBuf527(42) = HOURS_Byte42
            eepromBuf527(43) = HOURS_Byte43
            eepromBuf527(44) = HOURS_Byte44
        End If
        '''' ''''''''''''''''''''''''''''''''''''''''''''

        ' make returned parameter array into a byte array ready for EEPROM
        For i = 0 To 7
            ' INDEF fills 178..185 and RELAY_CNF fills 186..203, back to back, so their counts
            ' must stay 8 and 18 for the fields from 204 on to keep their places.
            eepromBuf527(178 + i) = INDEF(i)
        Next i
        For i = 0 To 17
            eepromBuf527(186 + i) = RELAY_CNF(i)
        Next i
        ' Two-byte values are stored low byte at the lower address and high byte at the next one,
        ' e.g. 204/205 for RATIO.
        eepromBuf527(204) = RATIO.LowByte
        eepromBuf527(205) = RATIO.HighByte
        eepromBuf527(206) = OIL_SENSOR
        eepromBuf527(207) = TEMP_SENSOR
        eepromBuf527(208) = HOLDOFF
        eepromBuf527(209) = OIL_STOP
        eepromBuf527(210) = OIL_WARN
        eepromBuf527(211) = TEMP_STOP
        eepromBuf527(212) = TEMP_WARN
        ' Device 379 leaves the frequency, mains, GEN_LOW and LINE_TIM addresses untouched, but
        ' GEN_HIGH at 217 is written for every device.
        If OSChooseDevice <> "379" Then
            eepromBuf527(213) = FR_H_STOP
            eepromBuf527(214) = FR_H_WARN
            eepromBuf527(215) = FR_L_STOP
            eepromBuf527(216) = FR_L_WARN
            eepromBuf527(219) = MAINS_HIGH
            eepromBuf527(220) = MAINS_LOW

            eepromBuf527(592) = Mains_Freq_Low
            eepromBuf527(593) = Mains_Freq_High
            eepromBuf527(218) = GEN_LOW
            eepromBuf527(238) = LINE_TIM
        End If
        eepromBuf527(217) = GEN_HIGH

        eepromBuf527(221) = VOLT_HYST

        eepromBuf527(222) = BAT_STOP

        eepromBuf527(223) = BAT_WARN

        eepromBuf527(224) = BAT_LOW

        eepromBuf527(225) = OVERCURR.LowByte
        eepromBuf527(226) = OVERCURR.HighByte
        eepromBuf527(227) = EXC_POWER.LowByte
        eepromBuf527(228) = EXC_POWER.HighByte
        eepromBuf527(229) = OVL_TIMOUT

        ' Addresses 230..255 hold one byte each, in sequence; 238 is the LINE_TIM slot set in the
        ' 379 check above.
        eepromBuf527(230) = STARTS
        eepromBuf527(231) = HEAT_TEMP
        eepromBuf527(232) = STOP_TIM
        eepromBuf527(233) = START_TIM
        eepromBuf527(234) = PREH_TIM
        eepromBuf527(235) = ST_WT_TIM
        eepromBuf527(236) = FUEL_TIM_OR_OPMODE_5
        eepromBuf527(237) = COOL_TIM
        eepromBuf527(239) = GC_TIM
        eepromBuf527(240) = MC_TIM
        eepromBuf527(241) = HEAT_TIM
        eepromBuf527(242) = HORN_TIM
        eepromBuf527(243) = OPMODE_1
        eepromBuf527(244) = OPMODE_2
        eepromBuf527(245) = SERV_HOURS
        eepromBuf527(246) = SERV_PER
        eepromBuf527(247) = CLK_ADJ
        eepromBuf527(248) = MAX_RUNTIM
        eepromBuf527(249) = PASS.LowByte
        eepromBuf527(250) = PASS.HighByte
        eepromBuf527(251) = ExerStartDay
        eepromBuf527(252) = ExerDuration
        eepromBuf527(253) = OPMODE_3
        ' CByte makes the narrowing explicit; a CANSEL or GAS_TIM value above 255 raises
        ' OverflowException here.
        eepromBuf527(254) = CByte(CANSEL)
        eepromBuf527(255) = CByte(GAS_TIM)
        ' Now for the strings.....
        ' TELNO1
        For i = 0 To 15
            ' Each telephone number takes 16 bytes, one per character. An empty number or "0"
            ' gives sixteen 255 bytes, and characters past the 16th are dropped. For example,
            ' "0123" gives 0,1,2,3 followed by twelve 255s at 257..272.
            If (TELNO1 = "") Or (TELNO1 = "0") Then
                eepromBuf527(257 + i) = 255
            ElseIf i < TELNO1.Length Then
                ' CByte on a one-character string converts the digit to its numeric value ("7"
                ' becomes 7, not its character code); a non-digit character such as "+" raises
                ' InvalidCastException.
                eepromBuf527(257 + i) = CByte(TELNO1.Substring(i, 1))
            Else
                eepromBuf527(257 + i) = 255
            End If

        Next i
        ' TELNO2
        For i = 0 To 15
            ' TELNO2 uses 309..324 with the same digit encoding and 255 padding as TELNO1.
            If (TELNO2 = "") Or (TELNO2 = "0") Then
                eepromBuf527(309 + i) = 255
            ElseIf i < TELNO2.Length Then
                eepromBuf527(309 + i) = CByte(TELNO2.Substring(i, 1))
            Else
                eepromBuf527(309 + i) = 255
            End If
        Next i

        ' SIID
        If chooseDevice = "545" Then
            ' SIID is stored as character codes, cut to 20 characters and padded with spaces (32).
            ' "AB" gives 65, 66 and then 18 bytes of 32. A character whose Asc code is above 255
            ' overflows CByte.
            For i = 0 To 19
                If i < SIID.Length Then
                    eepromBuf527(716 + i) = CByte(Asc(SIID.Substring(i, 1)))
                Else
                    eepromBuf527(716 + i) = 32 'if string < 20 then add trailing spaces to end of string
                End If
            Next i
        Else
            For i = 0 To 19
                If i < SIID.Length Then
                    eepromBuf527(289 + i) = CByte(Asc(SIID.Substring(i, 1)))
                Else
                    eepromBuf527(289 + i) = 32 'if string < 20 then add trailing spaces to end of string
                End If
            Next i
        End If

        If chooseDevice = "545" Then
            ' During the change of product from telephone to SMC the ENGINE_SERIAL_NUMBERS was
            ' use instead of SIID
            For i = 0 To 19
                ' On 545 the 289..308 slot that other devices use for SIID holds
                ' ENGINE_SERIAL_NUMBERS instead, with the same 20-byte space padding; SIID moves
                ' to 716..735.
                If i < ENGINE_SERIAL_NUMBERS.Length Then
                    eepromBuf527(289 + i) = CByte(Asc(ENGINE_SERIAL_NUMBERS.Substring(i, 1)))
                Else
                    eepromBuf527(289 + i) = 32 'if string < 20 then add trailing spaces to end of string
                End If
            Next i
        End If

        ' TELNO3
        For i = 0 To 15
            ' TELNO3 sits at 273..288, between TELNO1 (257..272) and the SIID slot (289..308).
            If (TELNO3 = "") Or (TELNO3 = "0") Then
                eepromBuf527(273 + i) = 255
            ElseIf i < TELNO3.Length Then
                eepromBuf527(273 + i) = CByte(TELNO3.Substring(i, 1))
            Else
                eepromBuf527(273 + i) = 255
            End If
        Next i
        ' TELNO4
        For i = 0 To 15
            If (TELNO4 = "") Or (TELNO4 = "0") Then
                ' TELNO4, TELNO5 and TELNO6 take the consecutive 16-byte slots starting at 514,
                ' 530 and 546.
                eepromBuf527(514 + i) = 255
            ElseIf i < TELNO4.Length Then
                eepromBuf527(514 + i) = CByte(TELNO4.Substring(i, 1))
            Else
                eepromBuf527(514 + i) = 255
            End If
        Next i
        ' TELNO5
        For i = 0 To 15
            If (TELNO5 = "") Or (TELNO5 = "0") Then
                eepromBuf527(530 + i) = 255
            ElseIf i < TELNO5.Length Then
                eepromBuf527(530 + i) = CByte(TELNO5.Substring(i, 1))
            Else
                eepromBuf527(530 + i) = 255
            End If
        Next i
        ' TELNO6
        For i = 0 To 15
            If (TELNO6 = "") Or (TELNO6 = "0") Then
                eepromBuf527(546 + i) = 255
            ElseIf i < TELNO6.Length Then
                eepromBuf527(546 + i) = CByte(TELNO6.Substring(i, 1))
            Else
                eepromBuf527(546 + i) = 255
            End If
        Next i

        ' low fuel warning is saved in 109 at location given by address below
        eepromBuf527(325) = low_fuel_warning

        ' This block uses chooseDevice, while the nested INDEF tests inside it use OSChooseDevice.
        If chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k" Then
            eepromBuf527(326) = low_fuel_shutdown
            eepromBuf527(327) = lcd_contrast
            ' Two-byte values from loByte/hiByte follow the same order: loByte at the lower
            ' address, hiByte at the next.
            eepromBuf527(329) = loByte(earth_cur)
            eepromBuf527(330) = hiByte(earth_cur)
            eepromBuf527(331) = OPMODE_4
            eepromBuf527(332) = secondaryLang
            eepromBuf527(333) = loByte(shed_low)
            eepromBuf527(334) = hiByte(shed_low)
            eepromBuf527(335) = loByte(shed_high)
            eepromBuf527(336) = hiByte(shed_high)
            eepromBuf527(337) = crank_teeth_count
            ' crank_cut_freq at 338 is skipped for OSChooseDevice 379 even inside this block.
            If OSChooseDevice <> "379" Then
                eepromBuf527(338) = crank_cut_freq
            End If
            eepromBuf527(339) = loByte(engine_start_delay)
            eepromBuf527(340) = hiByte(engine_start_delay)
            eepromBuf527(512) = fuel_pump_low_lim
            eepromBuf527(513) = fuel_pump_high_lim
            eepromBuf527(562) = choke_timer
            eepromBuf527(563) = fuel_consumption
            If chooseDevice = "545" Then
                eepromBuf527(686) = loByte(CInt(FUEL_TANK_CAPACITY))
                eepromBuf527(687) = hiByte(CInt(FUEL_TANK_CAPACITY))
            End If
            eepromBuf527(712) = loByte(CInt(EARTH_LEAKAGE_CURRENT_TRANSFORMER))
            eepromBuf527(713) = hiByte(CInt(EARTH_LEAKAGE_CURRENT_TRANSFORMER))
            If chooseDevice <> "545" Then
                ' The RPM limits take four two-byte pairs from 580 to 587, low byte first. Later
                ' writes at 580..587 or 676..685 replace them.
                eepromBuf527(580) = loByte(Low_Rpm_Shutdown)
                eepromBuf527(581) = hiByte(Low_Rpm_Shutdown)
                eepromBuf527(582) = loByte(Low_Rpm_Warning)
                eepromBuf527(583) = hiByte(Low_Rpm_Warning)
                eepromBuf527(584) = loByte(High_Rpm_Warning)
                eepromBuf527(585) = hiByte(High_Rpm_Warning)
                eepromBuf527(586) = loByte(High_Rpm_Shutdown)
                eepromBuf527(587) = hiByte(High_Rpm_Shutdown)
                eepromBuf527(588) = Fan_Temp_On
                eepromBuf527(589) = Fan_Temp_Off
                eepromBuf527(590) = GEN_LOW_Warning
                eepromBuf527(591) = GEN_HIGH_Warning
                eepromBuf527(594) = loByte(Reverse_Power_Warning)
                eepromBuf527(595) = hiByte(Reverse_Power_Warning)
                eepromBuf527(596) = loByte(Reverse_Power_Loaddump)
                eepromBuf527(597) = hiByte(Reverse_Power_Loaddump)
                eepromBuf527(598) = High_Oil_Temp_Warning
                eepromBuf527(599) = High_Oil_Temp_Shutdown
                eepromBuf527(600) = High_CanOpy_Warning
                eepromBuf527(601) = High_CanOpy_Shutdown
                eepromBuf527(602) = loByte(earth_ldd)
                eepromBuf527(603) = hiByte(earth_ldd)
                ' The sender-fail bytes at 654/655 are written only for 547.
                If chooseDevice = "547" Then
                    eepromBuf527(654) = Sender_Fail0
                    eepromBuf527(655) = Sender_Fail1
                End If
                eepromBuf527(676) = ReadyByPassTimeout
                eepromBuf527(677) = CT_Location
                eepromBuf527(678) = PreTransferDelay
                eepromBuf527(680) = loByte(Genset1MaxRunTime)
                eepromBuf527(681) = hiByte(Genset1MaxRunTime)
                eepromBuf527(682) = loByte(Genset2MaxRunTime)
                eepromBuf527(683) = hiByte(Genset2MaxRunTime)
                eepromBuf527(684) = loByte(StartRequestTimer)
                eepromBuf527(685) = hiByte(StartRequestTimer)
            Else
                eepromBuf527(588) = loByte(Low_Rpm_Shutdown)
                eepromBuf527(589) = hiByte(Low_Rpm_Shutdown)
                eepromBuf527(590) = loByte(Low_Rpm_Warning)
                eepromBuf527(591) = hiByte(Low_Rpm_Warning)
                eepromBuf527(592) = loByte(High_Rpm_Warning)
                eepromBuf527(593) = hiByte(High_Rpm_Warning)
                eepromBuf527(594) = loByte(High_Rpm_Shutdown)
                eepromBuf527(595) = hiByte(High_Rpm_Shutdown)
                eepromBuf527(596) = Fan_Temp_On
                eepromBuf527(597) = Fan_Temp_Off
                eepromBuf527(598) = GEN_LOW_Warning
                eepromBuf527(599) = GEN_HIGH_Warning
                eepromBuf527(600) = Mains_Freq_Low
                eepromBuf527(601) = Mains_Freq_High
                eepromBuf527(602) = loByte(Reverse_Power_Warning)
                eepromBuf527(603) = hiByte(Reverse_Power_Warning)
                eepromBuf527(604) = loByte(Reverse_Power_Loaddump)
                eepromBuf527(605) = hiByte(Reverse_Power_Loaddump)
                eepromBuf527(606) = High_Oil_Temp_Warning
                eepromBuf527(607) = High_Oil_Temp_Shutdown
                eepromBuf527(608) = High_CanOpy_Warning
                eepromBuf527(609) = High_CanOpy_Shutdown
                eepromBuf527(610) = loByte(earth_ldd)
                eepromBuf527(611) = hiByte(earth_ldd)

                'Autostart
                eepromBuf527(662) = Sender_Fail0
                eepromBuf527(663) = Sender_Fail1
                'ENS
                eepromBuf527(660) = OIL_TEMP_SENDER_TYPE
                eepromBuf527(661) = CANOPY_TEMP_SENDER_TYPE

                eepromBuf527(738) = gensetVoltFailTimer
            End If
            ' The number of INDEF_547 entries copied to 564 depends on OSChooseDevice: 5 for 119
            ' and 109, none for 517-J, and 8 otherwise.
            If OSChooseDevice = "119" Or OSChooseDevice = "109" Then
                For i = 0 To 4
                    eepromBuf527(564 + i) = INDEF_547(i)
                Next i
            ElseIf OSChooseDevice = "517-J" Then
            Else
                For i = 0 To 7
                    eepromBuf527(564 + i) = INDEF_547(i)
                Next i
            End If
            If OSChooseDevice = "545" Then
                ' Each extended input byte has a floor of 11: a value of 3 is stored as 11, and 20
                ' is stored as 20. The 16-entry case reaches 587, so it runs after, and replaces,
                ' the RPM bytes at 580..587.
                For i = 0 To 15
                    eepromBuf527(572 + i) = INDEF_545_Ext16(i)
                    If eepromBuf527(572 + i) < 11 Then
                        eepromBuf527(572 + i) = 11
                    Else
                        eepromBuf527(572 + i) = INDEF_545_Ext16(i)
                    End If
                Next i
            Else
                For i = 0 To 7
                    eepromBuf527(572 + i) = INDEF_545_Ext16(i)
                    If eepromBuf527(572 + i) < 11 Then
                        eepromBuf527(572 + i) = 11
                    Else
                        eepromBuf527(572 + i) = INDEF_545_Ext16(i)
                    End If
                Next i
            End If
        End If
        ' The 329 branch and the Else branch share many addresses in 656..683, so both must keep
        ' the same address for each shared field.
        If OSChooseDevice = "329" Then
            eepromBuf527(660) = Multi_Genset_Fault
            eepromBuf527(662) = sec_mains_low
            eepromBuf527(663) = sec_mains_high
            eepromBuf527(664) = sec_main_low_freq
            eepromBuf527(665) = sec_main_high_freq
            eepromBuf527(668) = sec_genset_low_volt_shut
            eepromBuf527(666) = sec_gen_low_volt_warn
            eepromBuf527(667) = sec_gen_high_volt_warn
            eepromBuf527(669) = sec_genset_high_volt_shut
            eepromBuf527(674) = SC_OVERCURR.LowByte
            eepromBuf527(675) = SC_OVERCURR.HighByte
            ' 214 already holds FR_H_WARN from the earlier non-379 block; for 329 this assignment
            ' replaces it.
            eepromBuf527(214) = MinReadyInput_Num_to_Transfer

            eepromBuf527(522) = NoBreak_Transfer_Enable

            eepromBuf527(656) = Max_Voltage_Difference
            eepromBuf527(658) = Max_Freq_Difference

            eepromBuf527(657) = Max_Phase_Angle_Difference

            eepromBuf527(659) = Sync_Fail_Timeout
            eepromBuf527(661) = contactor_timeout

            eepromBuf527(232) = STOP_TIM
            eepromBuf527(672) = sec_genset_low_freq_shut
            eepromBuf527(673) = sec_genset_high_freq_shut
            eepromBuf527(670) = sec_genset_low_freq_warn
            eepromBuf527(671) = sec_genset_high_freq_warn

            eepromBuf527(676) = loByte(SC_RPM_LOW_SHUT)
            eepromBuf527(677) = hiByte(SC_RPM_LOW_SHUT)
            eepromBuf527(678) = loByte(SC_RPM_lOW_WARN)
            eepromBuf527(679) = hiByte(SC_RPM_lOW_WARN)
            eepromBuf527(680) = loByte(SC_RPM_HIGH_WARN)
            eepromBuf527(681) = hiByte(SC_RPM_HIGH_WARN)
            eepromBuf527(682) = loByte(SC_RPM_HIGH_SHUT)
            eepromBuf527(683) = hiByte(SC_RPM_HIGH_SHUT)


        Else
            ' Device 379 skips the secondary mains, genset and SC RPM limits but still gets the
            ' synchronisation and overcurrent fields below.
            If OSChooseDevice <> "379" Then
                eepromBuf527(676) = loByte(SC_RPM_LOW_SHUT)
                eepromBuf527(677) = hiByte(SC_RPM_LOW_SHUT)
                eepromBuf527(678) = loByte(SC_RPM_lOW_WARN)
                eepromBuf527(679) = hiByte(SC_RPM_lOW_WARN)
                eepromBuf527(680) = loByte(SC_RPM_HIGH_WARN)
                eepromBuf527(681) = hiByte(SC_RPM_HIGH_WARN)
                eepromBuf527(682) = loByte(SC_RPM_HIGH_SHUT)
                eepromBuf527(683) = hiByte(SC_RPM_HIGH_SHUT)
                eepromBuf527(662) = sec_mains_low
                eepromBuf527(663) = sec_mains_high
                eepromBuf527(664) = sec_main_low_freq
                eepromBuf527(665) = sec_main_high_freq

                eepromBuf527(668) = sec_genset_low_volt_shut
                eepromBuf527(666) = sec_gen_low_volt_warn
                eepromBuf527(667) = sec_gen_high_volt_warn
                eepromBuf527(669) = sec_genset_high_volt_shut
                eepromBuf527(672) = sec_genset_low_freq_shut

                eepromBuf527(670) = sec_genset_low_freq_warn
                eepromBuf527(671) = sec_genset_high_freq_warn
                eepromBuf527(673) = sec_genset_high_freq_shut
            End If

            'Autostart
            eepromBuf527(656) = Max_Voltage_Difference
            ' For 547/557/543k these later writes to 661 and 676..685 replace the values their
            ' earlier block stored at the same addresses.
            eepromBuf527(658) = Max_Freq_Difference
            eepromBuf527(657) = Max_Phase_Angle_Difference
            eepromBuf527(659) = Sync_Fail_Timeout
            eepromBuf527(661) = contactor_timeout

            eepromBuf527(232) = STOP_TIM


            ' This resets the module-level SC_VOLT_FR_S every time the function runs for a device
            ' other than 329.
            SC_VOLT_FR_S = 0
            eepromBuf527(674) = SC_OVERCURR.LowByte
            eepromBuf527(675) = SC_OVERCURR.HighByte

            ' TANK_CAP shares 684/685 with StartRequestTimer from the 547/557/543k block, and
            ' because it runs later, TANK_CAP is what stays in the buffer.
            eepromBuf527(684) = loByte(TANK_CAP)
            eepromBuf527(685) = hiByte(TANK_CAP)
            eepromBuf527(686) = voltUnbalancedWarning
            eepromBuf527(687) = currUnbalancedWarning
        End If

        ' OIL_TEMP_SENDER_TYPE at 652 and the module address at 715 are left out only for 329.
        If OSChooseDevice <> "329" Then
            eepromBuf527(652) = OIL_TEMP_SENDER_TYPE
            eepromBuf527(715) = CByte(MOD_ADDRESS)
        End If

        ' The engine-run password goes to 345/346, low byte first, only on the 517 and 317 MPU/CAN
        ' variants.
        If OSChooseDevice = "517-MPU" Or OSChooseDevice = "517-CAN" Or OSChooseDevice = "317-MPU" Or OSChooseDevice = "317-CAN" Then
            eepromBuf527(345) = loByte(engineRunPassword)
            eepromBuf527(346) = hiByte(engineRunPassword)
        End If

        ' The 379 layout stores START_VOLT and MAX_CURRNT with the high byte at the lower address
        ' (711/712 and 713/714). Its other two-byte values put the low byte first.
        If OSChooseDevice = "379" Then
            eepromBuf527(712) = START_VOLT.LowByte
            eepromBuf527(711) = START_VOLT.HighByte
            eepromBuf527(714) = MAX_CURRNT.LowByte
            eepromBuf527(713) = MAX_CURRNT.HighByte
            eepromBuf527(716) = MAX_CHARGE_TIME.LowByte
            eepromBuf527(717) = MAX_CHARGE_TIME.HighByte
            eepromBuf527(718) = CHARGE_VOLT.LowByte
            eepromBuf527(719) = CHARGE_VOLT.HighByte
            eepromBuf527(720) = CHARGE_TEMP_HI
            eepromBuf527(721) = BOOST_ENABLE
            eepromBuf527(722) = BOOST_STRT_CRNT
            eepromBuf527(723) = BOOST_TIME
            eepromBuf527(724) = BOOST_VOLT.LowByte
            eepromBuf527(725) = BOOST_VOLT.HighByte
            eepromBuf527(726) = STOP_CURRNT
            eepromBuf527(727) = PID_GAIN
            eepromBuf527(728) = PID_STABILITY
            eepromBuf527(730) = RPM_HIGH_LMT.LowByte
            eepromBuf527(731) = RPM_HIGH_LMT.HighByte
            eepromBuf527(732) = UNCTRL_CHRG
            eepromBuf527(733) = BAT_CHRG_VOLT
            eepromBuf527(734) = BAT_CHRG_TIME
            eepromBuf527(735) = STRTING_FUEL
            eepromBuf527(736) = IDLE_RPM.LowByte
            eepromBuf527(737) = IDLE_RPM.HighByte
            eepromBuf527(738) = CHRG_THRASHOLD
            eepromBuf527(740) = MUST_STRT_VOLT.LowByte
            eepromBuf527(741) = MUST_STRT_VOLT.HighByte

            ' These three counts are narrowed with CByte, so values above 255 raise
            ' OverflowException.
            eepromBuf527(754) = CByte(GUD_CNT)
            eepromBuf527(755) = CByte(GUD_CNT_1)
            eepromBuf527(756) = CByte(UD_PRO)
        End If
        overWriteProgramMessage527 = overWriteMessage
    End Function
#Region "Service Data"
    ''' <summary>
    ''' Reads five consecutive bytes starting at B and returns one combined count. Because B is a
    ''' Byte, only starting addresses 0..255 can be requested, though B+1..B+4 may go above 255.
    ''' </summary>
    Private Function readStat(ByVal B As Byte) As Long
        'This function reads a statistics value from the EEPROM.
        ' B is the address of the low byte, B+1 is the address of the high byte.
        Dim i As Integer
        Dim strTmp As String
        Dim tempVar As Integer

        ' This has been changed to deal with the new 16 and 20 bit count octet value
        If chooseDevice <> "527" And chooseDevice <> "537" And chooseDevice <> "547" And chooseDevice <> "557" And chooseDevice <> "543k" Then
            ' The string for byte B+1 comes first, then the one for byte B. The loop counts the
            ' characters that convert to zero, starting from tempVar's default of 0.
            strTmp = make8BitString(eepromBuf(B + 1)) & make8BitString(eepromBuf(B))
            For i = 0 To strTmp.Length - 1
                ' CDbl raises InvalidCastException if make8BitString returns a character that is
                ' not numeric.
                If CDbl(strTmp.Substring(i, 1)) = 0 Then
                    tempVar += 1
                End If
            Next i
            ' The three upper bytes are weighted by 16, 4096 and 1048576. With five zero
            ' characters and bytes 2, 0, 0 at B+2..B+4, the result is 5 + 32 = 37. All-255 bytes
            ' stay well inside Integer range.
            tempVar = tempVar + (eepromBuf(B + 2) * 16) + (eepromBuf(B + 3) * 4096) + (eepromBuf(B + 4) * 1048576)
        Else
            strTmp = make8BitString(ServiceBuffer(B + 1)) & make8BitString(ServiceBuffer(B))
            For i = 0 To strTmp.Length - 1
                If CDbl(strTmp.Substring(i, 1)) = 0 Then
                    tempVar += 1
                End If
            Next i
            tempVar = tempVar + (ServiceBuffer(B + 2) * 16) + (ServiceBuffer(B + 3) * 4096) + (ServiceBuffer(B + 4) * 1048576)
        End If
        ' The Integer total is widened to the Long return type without change.
        readStat = tempVar

    End Function
#End Region
End Module
