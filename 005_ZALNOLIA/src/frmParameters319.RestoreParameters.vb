' Reads every parameter back out of the form's tab pages into the parameter fields, converting
' each entry with formatDataValueReverse and packing option bits into bytes. Each page is walked
' in its Controls order, and a per-page counter decides which field the next TextBox or ComboBox
' feeds, so the whole field mapping rests on that order. Pages 0 to 2 fill single limits and
' option bits, page 3 packs combo choices into WORKOUT, page 4 fills four resistor/value tables,
' page 5 builds INDEF, INDEF_547 and RELAY_CNF, and page 6 splits the hour counter into bytes and
' stores phone numbers. The first box of page 6 also rebuilds OPMODE_1 to OPMODE_4 and
' FUEL_TIM_OR_OPMODE_5 from bits gathered on the earlier pages, so the pages must be read in this
' order, and overWriteProgramMessage527 is called only once everything is assigned.
Partial Public Class frmParameters319

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only the hour field on page 6 catches its own conversion errors. An exception from any other
    ''' conversion leaves the method at that control: fields read from earlier controls are already
    ''' overwritten, and the OPMODE rebuild and the final overWriteProgramMessage527 call do not
    ''' happen.
    ''' </summary>
    Private Sub restoreParameters()

        ' These four two-digit pieces are joined into Sender_Fail0 on page 0. Each starts at "00",
        ' so a piece whose branch does not run contributes two zero bits to that byte; this is the
        ' case for the three device-gated pieces on other models.
        Dim OpMode1 As String = "00"
        Dim TempSndBits As String = "00"
        Dim FuelLevSndBits As String
        Dim OilTempSndBits As String

        FuelLevSndBits = "00"
        OilTempSndBits = "00"

        ' counterTextbox is the position of the current control among those a page handles, and it
        ' is reset before each page. counterCombobox is used only on page 3, where it indexes the
        ' WORKOUT entry being filled.
        Dim counterTextbox As Integer = 0
        Dim counterCombobox As Integer = 0

        'TextBoxlar icin
        'Tab Control sayfalarini getirir
        For Each c As Control In TabControl1.TabPages(0).Controls

            'TextBox var mi kontrol eder
            If c.GetType.ToString = "System.Windows.Forms.TextBox" Then

                ' The mapping is purely positional: the Nth text box in TabPages(0).Controls feeds
                ' the Nth branch, so moving, adding or removing a box shifts every later field.
                ' The type test compares the exact full type name, so a control of a type derived
                ' from TextBox is not counted. Boxes past the last branch match no branch and are
                ' ignored.
                If counterTextbox = 0 Then
                    'LCD_CONTRAST
                    lcd_contrast = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 1 Then
                    'Secondary Lang.
                    secondaryLang = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 2 Then
                    'OP MODE 1.4
                    opmode1_4 = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 3 Then
                    'OP MODE 4.6-4.7
                    opmode4_67 = CStr(formatDataValueReverse(c.Text, "1"))
                    ' The value is turned into binary text and only its last two characters are
                    ' kept. cevrilen2Opmode4_67 later becomes bits 7 and 6 of OPMODE_4 when page 6
                    ' rebuilds that byte.
                    cevrilen1Opmode4_67 = LongToBinary(CLng(opmode4_67), True)
                    cevrilen2Opmode4_67 = cevrilen1Opmode4_67.Substring(cevrilen1Opmode4_67.Length - 2, 2)
                    counterTextbox += 1
                ElseIf counterTextbox = 4 Then
                    'HOLDOFF
                    HOLDOFF = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 5 Then
                    'HORN_TIM
                    HORN_TIM = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 6 Then
                    'OP MODE 1.7
                    opmode1_7 = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 7 Then
                    'OP MODE 1.2
                    opmode1_2 = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 8 Then
                    'OP MODE 1.5
                    opmode1_5 = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 9 Then
                    'ExerStartDay
                    ExerStartDay = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 10 Then
                    'ExerDuration
                    ExerDuration = formatDataValueReverse(c.Text, "x10")
                    counterTextbox += 1
                ElseIf counterTextbox = 11 Then
                    'OP MODE 2.1
                    opmode2_1 = formatDataValueReverse(c.Text, "1")
                    ' Only the last character, the lowest bit, is kept. It becomes bit 1 of
                    ' OPMODE_2 in the page 6 rebuild.
                    cevrilen1Opmode2_1 = LongToBinary(opmode2_1, True)
                    cevrilen2Opmode2_1 = cevrilen1Opmode2_1.Substring(cevrilen1Opmode2_1.Length - 1, 1)
                    counterTextbox += 1
                ElseIf counterTextbox = 12 Then
                    'OP MODE 3.0-3.1
                    opmode3_01 = CStr(formatDataValueReverse(c.Text, "1"))
                    ' The last two characters become bits 1 and 0 of OPMODE_3 when that byte is
                    ' rebuilt.
                    cevrilen1Opmode3_01 = LongToBinary(CLng(opmode3_01), True)
                    cevrilen2Opmode3_01 = cevrilen1Opmode3_01.Substring(cevrilen1Opmode3_01.Length - 2, 2)
                    counterTextbox += 1
                ElseIf counterTextbox = 13 Then
                    'OP MODE 4.0
                    opmode4_0 = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 14 Then
                    'OP MODE 2.0
                    opmode2_0 = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 15 Then
                    'OP MODE 2.6
                    opmode2_6 = formatDataValueReverse(c.Text, "1")
                    ' The count jumps from 15 to 17, so the very next text box is read as
                    ' MOD_ADDRESS. No box is skipped; position 16 simply has no branch.
                    counterTextbox += 2
                ElseIf counterTextbox = 17 Then
                    'MOD_ADDRESS
                    MOD_ADDRESS = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 18 Then
                    'OP MODE 4.4
                    opmode4_4 = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 19 Then
                    'OP MODE 4.5
                    opmode4_5 = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 20 Then
                    'MAX_RUNTIM
                    MAX_RUNTIM = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 21 Then
                    'CLK_ADJ
                    CLK_ADJ = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 22 Then
                    'VOLT_HYST
                    VOLT_HYST = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 23 Then
                    'OP MODE 2.5
                    opmode2_5 = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 24 Then
                    'CRANK_TEETH_COUNT
                    crank_teeth_count = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 25 Then
                    'FUEL_PUMP_LOW_LIM
                    fuel_pump_low_lim = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 26 Then
                    'FUEL_PUMP_HIGH_LIM
                    fuel_pump_high_lim = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 27 Then
                    'OilPressSndFault
                    If OSChooseDevice = "319" Or OSChooseDevice = "319-CAN" Or OSChooseDevice = "317-MPU" Or OSChooseDevice = "317-CAN" Or OSChooseDevice = "319-MPU" Then
                        ' Only the five listed model strings read this box. On any other model
                        ' OilPressSndFault keeps its previous value and OpMode1 stays "00".
                        OilPressSndFault = formatDataValueReverse(c.Text, "1")

                        ' 0 and 1 are padded by hand to "00" or "01". Any other value goes through
                        ' LongToBinary and keeps only its last two characters, which limits this
                        ' piece to two binary digits.
                        If OilPressSndFault = 0 Or OilPressSndFault = 1 Then
                            OpMode1 = "0" & CStr(OilPressSndFault)
                        Else
                            OpMode1 = LongToBinary(OilPressSndFault, True)
                            OpMode1 = OpMode1.Substring(OpMode1.Length - 2, 2)
                        End If

                    End If

                    ' The increment sits outside the device check, so the count stays aligned with
                    ' the boxes even when this value is not read.
                    counterTextbox += 1
                ElseIf counterTextbox = 28 Then
                    'TempSndFault
                    If OSChooseDevice = "319" Or OSChooseDevice = "319-CAN" Or OSChooseDevice = "317-MPU" Or OSChooseDevice = "317-CAN" Or OSChooseDevice = "319-MPU" Then
                        TempSndFault = formatDataValueReverse(c.Text, "1")

                        ' Same two-digit reduction as the oil-pressure piece. The result fills
                        ' bits 3 and 2 of Sender_Fail0.
                        If TempSndFault = 0 Or TempSndFault = 1 Then
                            TempSndBits = "0" & CStr(TempSndFault)
                        Else
                            TempSndBits = LongToBinary(TempSndFault, True)
                            TempSndBits = TempSndBits.Substring(TempSndBits.Length - 2, 2)
                        End If
                    End If

                    counterTextbox += 1
                ElseIf counterTextbox = 29 Then
                    'FuelLevSndFault
                    If OSChooseDevice = "319" Or OSChooseDevice = "319-CAN" Or OSChooseDevice = "317-MPU" Or OSChooseDevice = "317-CAN" Or OSChooseDevice = "319-MPU" Then
                        FuelLevSndFault = formatDataValueReverse(c.Text, "1")

                        ' This piece fills bits 5 and 4 of Sender_Fail0.
                        If FuelLevSndFault = 0 Or FuelLevSndFault = 1 Then
                            FuelLevSndBits = "0" & CStr(FuelLevSndFault)
                        Else
                            FuelLevSndBits = LongToBinary(FuelLevSndFault, True)
                            FuelLevSndBits = FuelLevSndBits.Substring(FuelLevSndBits.Length - 2, 2)
                        End If
                    End If

                    counterTextbox += 1
                ElseIf counterTextbox = 30 Then
                    'OilTempSndFault
                    OilTempSndFault = formatDataValueReverse(c.Text, "1")

                    ' Unlike the three before it, this fault setting is read on every model. Its
                    ' two digits become the top bits 7 and 6 of Sender_Fail0.
                    If OilTempSndFault = 0 Or OilTempSndFault = 1 Then
                        OilTempSndBits = "0" & CStr(OilTempSndFault)
                    Else
                        OilTempSndBits = LongToBinary(OilTempSndFault, True)
                        OilTempSndBits = OilTempSndBits.Substring(OilTempSndBits.Length - 2, 2)
                    End If

                    counterTextbox += 1
                ElseIf counterTextbox = 31 Then
                    'OpMode 5.5
                    opmode5_5 = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 32 Then
                    'OpMode 5.6
                    opmode5_6 = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 33 Then
                    'OpMode 5.4
                    opmode5_4 = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1

                    ' The byte is built when position 33 is reached, from whatever the four pieces
                    ' hold at that moment. Read as base 2, with oil temperature highest and oil
                    ' pressure lowest, fault settings 1, 0, 1, 0 give "01" & "00" & "01" & "00" =
                    ' "01000100" = 68. If the page has fewer than 34 text boxes, Sender_Fail0 is
                    ' not updated.
                    Sender_Fail0 = CByte(Convert.ToInt16(OilTempSndBits & FuelLevSndBits & TempSndBits & OpMode1, 2))
                ElseIf counterTextbox = 34 Then
                    'OP MODE 3.6
                    opmode3_6 = Convert.ToByte(formatDataValueReverse(CStr(Val(c.Text)), "1"))
                    counterTextbox += 1
                ElseIf counterTextbox = 35 Then

                    engineRunPassword = formatDataValueReverse(c.Text, "1")

                    ' Entries above four digits are capped, so 12345 is stored as 9999. Smaller
                    ' values, including negatives, pass through unchanged.
                    If engineRunPassword > 9999 Then
                        engineRunPassword = 9999
                    End If

                    counterTextbox += 1
                End If
            End If
        Next

        ' The position count restarts for page 1, so its branch numbers begin again at 0.
        counterTextbox = 0

        'TextBoxlar icin
        'Tab Control sayfalarini getirir
        For Each c As Control In TabControl1.TabPages(1).Controls

            'TextBox var mi kontrol eder
            If (c.GetType.ToString).Contains("System.Windows.Forms.TextBox") Then

                ' This page matches any type name that contains the TextBox name, instead of the
                ' exact comparison used on the other pages. Mapping is still by position in
                ' Controls order.
                If counterTextbox = 0 Then
                    'Ratio
                    RATIO.Value = formatDataValueReverse(c.Text, "1")
                    ' The two byte halves are recomputed right after Value is set, which keeps the
                    ' three members in step; OVERCURR, EXC_POWER and SC_OVERCURR follow the same
                    ' pattern.
                    RATIO.LowByte = loByte(RATIO.Value)
                    RATIO.HighByte = hiByte(RATIO.Value)
                    counterTextbox += 1
                ElseIf counterTextbox = 1 Then
                    'OVERCURRENT
                    OVERCURR.Value = formatDataValueReverse(c.Text, "1")
                    OVERCURR.LowByte = loByte(OVERCURR.Value)
                    OVERCURR.HighByte = hiByte(OVERCURR.Value)
                    counterTextbox += 1
                ElseIf counterTextbox = 2 Then
                    'POWER FACTOR
                    EXC_POWER.Value = formatDataValueReverse(c.Text, "1")
                    EXC_POWER.LowByte = loByte(EXC_POWER.Value)
                    EXC_POWER.HighByte = hiByte(EXC_POWER.Value)
                    counterTextbox += 1
                ElseIf counterTextbox = 3 Then
                    'OVL_TIMOUT Overload Time
                    OVL_TIMOUT = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 4 Then
                    'GEN_LOW 
                    GEN_LOW = formatDataValueReverse(c.Text, "x2")
                    counterTextbox += 1
                ElseIf counterTextbox = 5 Then
                    'GEN_LOW_Warning
                    GEN_LOW_Warning = formatDataValueReverse(c.Text, "1") / 2
                    ' The halving above is applied after conversion, so an entry that converts to
                    ' 460 stores 230. GEN_HIGH_Warning and GEN_HIGH are halved the same way, while
                    ' GEN_LOW uses the "x2" argument instead.
                    counterTextbox += 1
                ElseIf counterTextbox = 6 Then
                    'GEN_HIGH_Warning
                    GEN_HIGH_Warning = formatDataValueReverse(c.Text, "1") / 2
                    counterTextbox += 1
                ElseIf counterTextbox = 7 Then
                    'GEN_HIGH 
                    GEN_HIGH = formatDataValueReverse(c.Text, "1") / 2
                    counterTextbox += 1
                ElseIf counterTextbox = 8 Then
                    'BATTERY LOW
                    BAT_LOW = formatDataValueReverse(c.Text, "x0.2")
                    counterTextbox += 1
                ElseIf counterTextbox = 9 Then
                    'BATTERY WARNING
                    BAT_WARN = formatDataValueReverse(c.Text, "x0.2")
                    counterTextbox += 1
                ElseIf counterTextbox = 10 Then
                    'BATTERY STOP
                    BAT_STOP = formatDataValueReverse(c.Text, "x0.2")
                    counterTextbox += 1
                ElseIf counterTextbox = 11 Then
                    'GC_TIM'
                    GC_TIM = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 12 Then
                    'Reverse Power Warning'
                    Reverse_Power_Warning = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 13 Then
                    'Reverse Power Loaddump'
                    Reverse_Power_Loaddump = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 14 Then
                    'Shedding Low Limit'
                    shed_low = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 15 Then
                    'Shedding High Limit'
                    shed_high = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 16 Then
                    'OP MODE 4.3
                    opmode4_3 = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 17 Then
                    'SC_OVERCURR
                    SC_OVERCURR.Value = formatDataValueReverse(c.Text, "1")
                    SC_OVERCURR.LowByte = loByte(SC_OVERCURR.Value)
                    SC_OVERCURR.HighByte = hiByte(SC_OVERCURR.Value)
                    counterTextbox += 1
                ElseIf counterTextbox = 18 Then
                    'sec_genset_low_volt_shut
                    sec_genset_low_volt_shut = formatDataValueReverse(c.Text, "x2")
                    counterTextbox += 1
                ElseIf counterTextbox = 19 Then
                    'sec_gen_low_volt_warn
                    sec_gen_low_volt_warn = formatDataValueReverse(c.Text, "x2")
                    counterTextbox += 1
                ElseIf counterTextbox = 20 Then
                    'sec_gen_high_volt_warn
                    sec_gen_high_volt_warn = formatDataValueReverse(c.Text, "x2")
                    counterTextbox += 1
                ElseIf counterTextbox = 21 Then
                    'sec_genset_high_volt_shut
                    sec_genset_high_volt_shut = formatDataValueReverse(c.Text, "x2")
                    counterTextbox += 1
                ElseIf counterTextbox = 22 Then
                    ' The text is clamped to 0..255 before conversion, so "300" is read as "255"
                    ' and "-4" as "0". CInt throws on text that is not numeric.
                    Dim withoutSTR As String = c.Text

                    If CInt(withoutSTR) > 255 Then
                        withoutSTR = "255"
                    ElseIf (CInt(withoutSTR)) < 0 Then
                        withoutSTR = "0"
                    End If

                    'voltUnbalancedWarning
                    voltUnbalancedWarning = formatDataValueReverse(withoutSTR, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 23 Then
                    Dim withoutSTR As String = c.Text

                    If CInt(withoutSTR) > 255 Then
                        withoutSTR = "255"
                    ElseIf (CInt(withoutSTR)) < 0 Then
                        withoutSTR = "0"
                    End If

                    'currUnbalancedWarning
                    currUnbalancedWarning = formatDataValueReverse(withoutSTR, "1")
                    counterTextbox += 1
                End If
            End If
        Next

        ' The position count restarts for page 2.
        counterTextbox = 0

        'TextBoxlar icin
        'Tab Control sayfalarini getirir
        For Each c As Control In TabControl1.TabPages(2).Controls

            'TextBox var mi kontrol eder
            If c.GetType.ToString = "System.Windows.Forms.TextBox" Then

                ' The same exact type-name test and positional mapping as page 0 apply here, now
                ' for frequency, oil, temperature, timer and RPM limits.
                If counterTextbox = 0 Then
                    'FR_L_STOP
                    FR_L_STOP = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 1 Then
                    'FR_L_WARN
                    FR_L_WARN = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 2 Then
                    'FR_H_WARN
                    FR_H_WARN = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 3 Then
                    'FR_H_STOP
                    FR_H_STOP = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 4 Then
                    'OIL_WARN
                    OIL_WARN = formatDataValueReverse(c.Text, "x0.1")
                    counterTextbox += 1
                ElseIf counterTextbox = 5 Then
                    'OIL_STOP
                    OIL_STOP = formatDataValueReverse(c.Text, "x0.1")
                    counterTextbox += 1
                ElseIf counterTextbox = 6 Then
                    'TEMP_WARN
                    TEMP_WARN = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 7 Then
                    'TEMP_STOP
                    TEMP_STOP = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 8 Then
                    'OIL_SENSOR
                    OIL_SENSOR = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 9 Then
                    'TEMP_SENSOR
                    TEMP_SENSOR = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 10 Then
                    'HEAT_TEMP
                    HEAT_TEMP = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 11 Then
                    'PARAMETERS'I KULLAN_EngineStartDelay
                    engine_start_delay = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 12 Then
                    'PREH_TIM
                    PREH_TIM = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 13 Then
                    'START_TIM
                    START_TIM = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 14 Then
                    'ST_WT_TIM
                    ST_WT_TIM = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 15 Then
                    'HEAT_TIM
                    HEAT_TIM = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 16 Then
                    'COOL_TIM
                    COOL_TIM = formatDataValueReverse(c.Text, "x0.5")
                    counterTextbox += 1
                ElseIf counterTextbox = 17 Then
                    'STOP_TIM
                    STOP_TIM = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 18 Then
                    'STARTS
                    STARTS = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 19 Then
                    'CHOKE_TIMER
                    choke_timer = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 20 Then
                    'OP MODE 1.0
                    opmode1_0 = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 21 Then
                    'SERV_HOURS
                    SERV_HOURS = formatDataValueReverse(c.Text, "x50")
                    counterTextbox += 1
                ElseIf counterTextbox = 22 Then
                    'SERV_PER
                    SERV_PER = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 23 Then
                    'IDLE_TIM
                    IDLE_TIM = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 24 Then
                    'GAS_TIM
                    GAS_TIM = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 25 Then
                    'low_fuel_warning
                    low_fuel_warning = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 26 Then
                    'low_fuel_shutdown
                    low_fuel_shutdown = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 27 Then
                    'fuel_consumption
                    fuel_consumption = formatDataValueReverse(c.Text, "1")
                    ' The count jumps from 27 to 29, so the next text box is read as
                    ' crank_cut_freq. Position 28 has no branch.
                    counterTextbox += 2
                ElseIf counterTextbox = 29 Then
                    'crank_cut_freq 
                    crank_cut_freq = formatDataValueReverse(c.Text, "x0.1")
                    counterTextbox += 1
                ElseIf counterTextbox = 30 Then
                    'OP MODE 5.1
                    opmode5_1 = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 31 Then
                    'OP MODE 5.0
                    opmode5_0 = formatDataValueReverse(c.Text, "1")
                    ' Bits 2, 3 and 7 have no box on any page. They are copied from the current
                    ' FUEL_TIM_OR_OPMODE_5 so the rebuild on page 6 writes them back unchanged,
                    ' which is why this read must happen before that rebuild.
                    opmode5_2 = getNthBit(FUEL_TIM_OR_OPMODE_5, 2, 0)
                    opmode5_3 = getNthBit(FUEL_TIM_OR_OPMODE_5, 3, 0)
                    opmode5_7 = getNthBit(FUEL_TIM_OR_OPMODE_5, 7, 0)
                    counterTextbox += 1
                ElseIf counterTextbox = 32 Then
                    'LOW_RPM_SHUTDOWN
                    Low_Rpm_Shutdown = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 33 Then
                    'LOW_RPM_WARNING
                    Low_Rpm_Warning = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 34 Then
                    'HIGH_RPM_WARNING
                    High_Rpm_Warning = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 35 Then
                    'HIGH_RPM_SHUTDOWN
                    High_Rpm_Shutdown = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 36 Then
                    'FAN_TEMP_ON
                    Fan_Temp_On = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 37 Then
                    'FAN_TEMP_OFF
                    Fan_Temp_Off = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 38 Then
                    'HIGH_OIL_TEM_WARNING
                    High_Oil_Temp_Warning = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 39 Then
                    'HIGH_OIL_TEM_SHUTDOWN
                    High_Oil_Temp_Shutdown = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 40 Then
                    'OIL_TEMP_SENDER_TYPE
                    OIL_TEMP_SENDER_TYPE = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 41 Then
                    'sec_genset_low_freq_shut
                    sec_genset_low_freq_shut = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 42 Then
                    'sec_genset_low_freq_warn
                    sec_genset_low_freq_warn = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 43 Then
                    'sec_genset_high_freq_warn
                    sec_genset_high_freq_warn = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 44 Then
                    'sec_genset_high_freq_shut
                    sec_genset_high_freq_shut = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 45 Then
                    'SC_RPM_LOW_SHUT
                    SC_RPM_LOW_SHUT = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 46 Then
                    'SC_RPM_lOW_WARN
                    SC_RPM_lOW_WARN = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 47 Then
                    'SC_RPM_HIGH_WARN
                    SC_RPM_HIGH_WARN = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                ElseIf counterTextbox = 48 Then
                    'SC_RPM_HIGH_SHUT
                    SC_RPM_HIGH_SHUT = formatDataValueReverse(c.Text, "1")
                    counterTextbox += 1
                End If
            End If
        Next

        ' On page 3 counterTextbox counts only combo boxes, since the TextBox branch is empty, and
        ' counterCombobox counts completed WORKOUT entries.
        counterTextbox = 0
        counterCombobox = 0

        'TextBoxlar icin
        'Tab Control sayfalarini getirir
        For Each c As Control In TabControl1.TabPages(3).Controls

            'TextBox var mi kontrol eder
            If c.GetType.ToString = "System.Windows.Forms.TextBox" Then

            ElseIf c.GetType.ToString = "System.Windows.Forms.ComboBox" Then

                ' These locals have no initializer, so VB keeps their values from one loop pass to
                ' the next. That is how KMPH, set at the first combo of a group of four, is still
                ' available when the LowByte is built at the second.
                Dim cmb As ComboBox
                Dim KMPH As Integer
                Dim KMPH1 As Integer
                Dim MIN As Integer
                Dim MIN1 As Integer

                cmb = CType(c, ComboBox)

                ' Each group of four combos fills one WORKOUT entry. With indices 2, 5, 0 and 3:
                ' KMPH = (2+1)*6 = 18 and MIN1 = 5, giving LowByte 23; MIN = (0+1)*6 = 6 and KMPH1
                ' = 3, giving HighByte 9.
                If counterTextbox Mod 4 = 0 Then
                    KMPH = (cmb.SelectedIndex + 1) * 6
                ElseIf counterTextbox Mod 4 = 1 Then
                    MIN1 = cmb.SelectedIndex
                ElseIf counterTextbox Mod 4 = 2 Then
                    MIN = (cmb.SelectedIndex + 1) * 6
                ElseIf counterTextbox Mod 4 = 3 Then
                    KMPH1 = cmb.SelectedIndex
                End If

                If counterTextbox Mod 4 = 1 Then
                    ' LowByte is written at the second combo of the group, once KMPH and MIN1 are
                    ' both known.
                    WORKOUT(counterCombobox).LowByte = CByte(KMPH + MIN1)
                ElseIf counterTextbox Mod 4 = 3 Then
                    ' HighByte is written at the fourth combo, and only then does the entry index
                    ' advance. A trailing partial group leaves its entry only half updated.
                    WORKOUT(counterCombobox).HighByte = CByte(MIN + KMPH1)
                    counterCombobox += 1
                End If

                counterTextbox += 1
            End If
        Next

        ' The count starts at 131 so that the ranges below can name the four tables by these fixed
        ' positions.
        counterTextbox = 131

        'TextBoxlar icin
        'Tab Control sayfalarini getirir
        For Each c As Control In TabControl1.TabPages(4).Controls

            'TextBox var mi kontrol eder
            If c.GetType.ToString = "System.Windows.Forms.TextBox" Then

                ' Text that does not parse becomes 0. Math.Round uses round-half-to-even, so "2.5"
                ' becomes "2" and "3.5" becomes "4". The cleaned value is written back into the
                ' box.
                Dim tblValue As Double = 0
                If Not Double.TryParse(c.Text, tblValue) Then : tblValue = 0 : End If
                c.Text = CStr(Math.Round(tblValue))

                ' More than five characters is out of range, so "1234567" becomes "65535" and
                ' "-123456" becomes "0".
                If c.Text.Length > 5 Then
                    c.Text = If(c.Text.StartsWith("-"), "0", "65535")
                End If

                ' Five-character text can still be out of range: "70000" passes the length check
                ' and is clamped here to 65535, and "-5" is set to "0" by the next test.
                If Convert.ToInt64(CInt(c.Text)) > 65535 Then
                    c.Text = "65535"
                End If

                If Convert.ToInt64(CInt(c.Text)) < 0 Then
                    c.Text = "0"
                End If

                ' Each table takes twelve boxes as six Resistor/Value pairs. For example, position
                ' 138 gives index (138-131)\2 = 3, and since 7 is odd it fills OIL_TBL(3).Value.
                If counterTextbox >= 131 And counterTextbox <= 142 Then
                    Dim index As Integer = CInt(counterTextbox - 131) \ 2

                    If (counterTextbox - 131) Mod 2 = 0 Then
                        ' Resistor entries use "0" as the second argument. Among the four tables,
                        ' only OIL_TBL values use "x0.1"; the others use "0" for both members.
                        OIL_TBL(index).Resistor = formatDataValueReverse(c.Text, CStr(0))
                    Else
                        OIL_TBL(index).Value = formatDataValueReverse(c.Text, "x0.1")
                    End If

                ElseIf counterTextbox >= 143 And counterTextbox <= 154 Then
                    Dim index As Integer = CInt(counterTextbox - 143) \ 2

                    If (counterTextbox - 143) Mod 2 = 0 Then
                        TEMP_TBL(index).Resistor = formatDataValueReverse(c.Text, CStr(0))
                    Else
                        TEMP_TBL(index).Value = formatDataValueReverse(c.Text, CStr(0))
                    End If

                ElseIf counterTextbox >= 155 And counterTextbox <= 166 Then
                    Dim index As Integer = CInt(counterTextbox - 155) \ 2

                    If (counterTextbox - 155) Mod 2 = 0 Then
                        OIL_TMP_TBL(index).Resistor = formatDataValueReverse(c.Text, CStr(0))
                    Else
                        OIL_TMP_TBL(index).Value = formatDataValueReverse(c.Text, CStr(0))
                    End If

                ElseIf counterTextbox >= 167 And counterTextbox <= 178 Then
                    Dim index As Integer = CInt(counterTextbox - 167) \ 2

                    If (counterTextbox - 167) Mod 2 = 0 Then
                        FUEL_LEV_SND_TBL(index).Resistor = formatDataValueReverse(c.Text, CStr(0))
                    Else
                        FUEL_LEV_SND_TBL(index).Value = formatDataValueReverse(c.Text, CStr(0))
                    End If

                End If

                ' Boxes past position 178 are still cleaned and written back, but no table
                ' receives their value.
                counterTextbox += 1

            End If
        Next

        ' These pieces live outside the loop. Within each group of seven combos they are refilled
        ' before case 6 combines them.
        Dim Slave As String = ""
        Dim BinHoldoffNum As String = ""
        Dim BinLatchNum As String = ""
        Dim BinCooldownNum As String = ""
        Dim BinVoltUnbalanceNum As String = ""
        Dim sCompIND As String = ""

        counterTextbox = 0

        'TextBoxlar icin
        'Tab Control sayfalarini getirir
        For Each c As Control In TabControl1.TabPages(5).Controls

            'ComboBox var mi kontrol eder
            If c.GetType.ToString = "System.Windows.Forms.ComboBox" Then
                Dim cmb As ComboBox = CType(c, ComboBox)

                ' Positions 0 to 48 form seven groups of seven, filling INDEF and INDEF_547 at
                ' indices 0 to 6. Every combo after those belongs to RELAY_CNF.
                If counterTextbox <= 48 Then
                    Select Case counterTextbox Mod 7
                        Case 0
                            ' The first combo of a group is stored as its raw selected index and
                            ' does not enter the bit word.
                            INDEF_547(counterTextbox \ 7) = cmb.SelectedIndex
                        Case 1
                            ' The "000" prefix ensures at least two characters, so the last two
                            ' always exist; BinHoldoffNum is padded the same way. The other pieces
                            ' are used as cBIN returns them.
                            Slave = "000" & cBIN(cmb.SelectedIndex)
                            Slave = Slave.Substring(Slave.Length - 2, 2)
                        Case 2
                            BinHoldoffNum = "000" & cBIN(cmb.SelectedIndex)
                            BinHoldoffNum = BinHoldoffNum.Substring(BinHoldoffNum.Length - 2, 2)
                        Case 3
                            BinLatchNum = cBIN(cmb.SelectedIndex)
                        Case 4
                            BinCooldownNum = cBIN(cmb.SelectedIndex)
                        Case 5
                            BinVoltUnbalanceNum = cBIN(cmb.SelectedIndex)
                        Case 6
                            sCompIND = cBIN(cmb.SelectedIndex)
                            ' The pieces are read as one base-2 number. Slave fills the lowest two
                            ' bits and BinHoldoffNum the next two, and the remaining pieces follow
                            ' above in reverse reading order, so sCompIND ends up highest.
                            INDEF(counterTextbox \ 7) = Convert.ToInt16(sCompIND & BinVoltUnbalanceNum & BinCooldownNum & BinLatchNum & BinHoldoffNum & Slave, 2)
                    End Select

                Else
                    ' The offset makes the 50th combo (position 49) fill RELAY_CNF(0).
                    RELAY_CNF(counterTextbox - 49) = cmb.SelectedIndex
                End If

                counterTextbox += 1

            End If
        Next

        counterTextbox = 0

        'TextBoxlar icin
        'Tab Control sayfalarini getirir
        For Each c As Control In TabControl1.TabPages(6).Controls

            'TextBox var mi kontrol eder
            If c.GetType.ToString = "System.Windows.Forms.TextBox" Then

                ' Only the first box of page 6 does the hour split and the OPMODE rebuild. If page
                ' 6 has no text box, those bytes are left as they were.
                If counterTextbox = 0 Then

                    Dim hoursTextBox As String = c.Text

                    ' The point is turned into the culture's decimal separator before
                    ' Convert.ToDecimal, which parses with the current culture.
                    If hoursTextBox.Contains(".") Then
                        hoursTextBox = hoursTextBox.Replace(".", System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)
                    End If

                    Dim hours As Decimal
                    Dim hoursSystem As Long

                    Try
                        ' Negative hours become 0 and anything above 999999.9 is capped at
                        ' 999999.9. The value is then kept in hundredths, for example 1234.567
                        ' becomes 123457 after Convert.ToInt64 rounds, so the largest result is
                        ' 99999990.
                        hours = Convert.ToDecimal(hoursTextBox)

                        If (hours < 0) Then
                            hours = 0
                        ElseIf (Convert.ToDouble(hours) > 999999.9) Then
                            hours = 9999999 / 10
                        End If

                        hoursSystem = Convert.ToInt64(hours * 100)
                    Catch ex As Exception
                        ' On a parse failure both the stored count and the box are reset to zero,
                        ' and reading carries on with the next control.
                        hoursSystem = 0
                        c.Text = "0"
                    End Try

                    Dim mult1 As Integer
                    Dim mult2 As Integer
                    Dim mult3 As Integer
                    Dim mod1 As Double

                    ' The hundredths are split into fields by powers of two: mult1 takes the part
                    ' above 2^20, mult2 the next 8 bits, mult3 the next 8 bits and mod1 the low 4
                    ' bits. For 123457: mult2 = 30 (122880), the remainder is 577, mult3 = 36 and
                    ' mod1 = 1. mult1 and mult2 stay at their default 0 for smaller values.
                    If hoursSystem >= 1048576 Then
                        mult1 = hoursSystem \ 1048576
                        mult2 = (hoursSystem - (mult1 * 1048576)) \ 4096
                        mult3 = (hoursSystem - (mult1 * 1048576) - (mult2 * 4096)) \ 16
                        mod1 = (hoursSystem - (mult1 * 1048576) - (mult2 * 4096)) Mod 16
                    ElseIf hoursSystem >= 4096 And hoursSystem < 1048576 Then
                        mult2 = hoursSystem \ 4096
                        mult3 = (hoursSystem - (mult2 * 4096)) \ 16
                        mod1 = (hoursSystem - (mult2 * 4096)) Mod 16
                    ElseIf hoursSystem < 4096 Then
                        mult3 = hoursSystem \ 16
                        mod1 = hoursSystem Mod 16
                    End If

                    Dim piece As String = ""

                    ' The pattern is sixteen ones with mod1 zeros shifted in from the right. With
                    ' mod1 = 1 it is "1111111111111110", and with mod1 = 10 it is
                    ' "1111110000000000".
                    If mod1 = 0 Then
                        piece = "1111111111111111"
                    End If

                    If mod1 = 1 Then
                        piece = "1111111111111110"
                    End If

                    If mod1 = 2 Then
                        piece = "1111111111111100"
                    End If

                    If mod1 = 3 Then
                        piece = "1111111111111000"
                    End If

                    If mod1 = 4 Then
                        piece = "1111111111110000"
                    End If

                    If mod1 = 5 Then
                        piece = "1111111111100000"
                    End If

                    If mod1 = 6 Then
                        piece = "1111111111000000"
                    End If

                    If mod1 = 7 Then
                        piece = "1111111110000000"
                    End If

                    If mod1 = 8 Then
                        piece = "1111111100000000"
                    End If

                    If mod1 = 9 Then
                        piece = "1111111000000000"
                    End If

                    If mod1 = 10 Then
                        piece = "1111110000000000"
                    End If

                    If mod1 = 11 Then
                        piece = "1111100000000000"
                    End If

                    If mod1 = 12 Then
                        piece = "1111000000000000"
                    End If

                    If mod1 = 13 Then
                        piece = "1110000000000000"
                    End If

                    If mod1 = 14 Then
                        piece = "1100000000000000"
                    End If

                    If mod1 = 15 Then
                        piece = "1000000000000000"
                    End If

                    If mod1 = 16 Then
                        piece = "0000000000000000"
                    End If

                    ' The left half of the pattern goes to HOURS_Byte41 and the right half to
                    ' HOURS_Byte40. With mod1 = 1 this gives 255 and 254; with mod1 = 10 it gives
                    ' 252 and 0.
                    HOURS_Byte41 = Convert.ToByte(piece.Substring(0, 8), 2)
                    HOURS_Byte40 = Convert.ToByte(piece.Substring(8, 8), 2)

                    ' Each part fits a byte, since mult3 and mult2 are under 256 and mult1 reaches
                    ' at most 99999990 \ 1048576 = 95.
                    If mult3 > 0 Then
                        HOURS_Byte42 = CByte(mult3)
                    Else
                        HOURS_Byte42 = 0
                    End If

                    If mult2 > 0 Then
                        HOURS_Byte43 = CByte(mult2)
                    Else
                        HOURS_Byte43 = 0
                    End If

                    If mult1 > 0 Then
                        HOURS_Byte44 = CByte(mult1)
                    Else
                        HOURS_Byte44 = 0
                    End If

                    ' No box feeds bit 6 of OPMODE_1, so its current value is kept by reading bit
                    ' 6 (mask 64) before the byte is rebuilt.
                    If (OPMODE_1 And 64) > 0 Then
                        opmode1_6 = CByte("1")
                    Else
                        opmode1_6 = CByte("0")
                    End If

                    counterTextbox += 1

                    ' Each byte is rebuilt with bit 7 first. Every single-bit opmode field must
                    ' hold 0 or 1 here, because its text becomes one binary digit, and the fields
                    ' from pages 0 to 2 must already have been read in this call.
                    OPMODE_1 = CByte(Convert.ToInt16(opmode1_7.ToString & opmode1_6.ToString & opmode1_5.ToString & opmode1_4.ToString & opmode1_3.ToString & opmode1_2.ToString & opmode1_1.ToString & opmode1_0.ToString, 2))
                    ' Bits 3 and 2 of OPMODE_2 are always written as 0, and bit 1 comes from the
                    ' single character kept for opmode2_1.
                    OPMODE_2 = CByte(Convert.ToInt16(opmode2_7.ToString & opmode2_6.ToString & opmode2_5.ToString & opmode2_4.ToString & "00" & cevrilen2Opmode2_1 & opmode2_0.ToString, 2))
                    OPMODE_3 = CByte(Convert.ToInt16(opmode3_7.ToString & opmode3_6.ToString & opmode3_5.ToString & opmode3_4.ToString & opmode3_3.ToString & opmode3_2.ToString & cevrilen2Opmode3_01.ToString, 2))
                    ' The two characters kept for opmode4_67 take bits 7 and 6, and the six single
                    ' bits fill the rest.
                    OPMODE_4 = CByte(Convert.ToInt16(cevrilen2Opmode4_67 & opmode4_5.ToString & opmode4_4.ToString & opmode4_3.ToString & opmode4_2.ToString & opmode4_1.ToString & opmode4_0.ToString, 2))
                    ' Bits 2, 3 and 7 are the values copied from this same byte on page 2, so they
                    ' come back unchanged.
                    FUEL_TIM_OR_OPMODE_5 = CByte(Convert.ToInt16(opmode5_7.ToString & opmode5_6.ToString & opmode5_5.ToString & opmode5_4.ToString & opmode5_3.ToString & opmode5_2.ToString & opmode5_1.ToString & opmode5_0.ToString, 2))

                ElseIf counterTextbox = 1 Then
                    'TELNO1
                    TELNO1 = c.Text
                    ' The phone numbers, and SIID below, are stored as the raw box text with no
                    ' conversion or range check.
                    counterTextbox += 1
                ElseIf counterTextbox = 2 Then
                    'TELNO2
                    TELNO2 = c.Text
                    counterTextbox += 1
                ElseIf counterTextbox = 3 Then
                    'TELNO3
                    TELNO3 = c.Text
                    counterTextbox += 1
                ElseIf counterTextbox = 4 Then
                    'TELNO4
                    TELNO4 = c.Text
                    counterTextbox += 1
                ElseIf counterTextbox = 5 Then
                    'TELNO5
                    TELNO5 = c.Text
                    counterTextbox += 1
                ElseIf counterTextbox = 6 Then
                    'TELNO6
                    TELNO6 = c.Text
                    counterTextbox += 1
                ElseIf counterTextbox = 7 Then
                    'SIID
                    SIID = c.Text
                    counterTextbox += 1
                End If
            End If
        Next

        ' The call comes last, after every page's fields, tables and packed bytes have been
        ' assigned.
        overWriteProgramMessage527()

    End Sub

End Class
