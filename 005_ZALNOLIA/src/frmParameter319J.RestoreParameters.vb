' Copies the values shown on the editor's seven tab pages back into shared parameter fields.
' restoreParameters walks each page's Controls collection in order and assigns every TextBox,
' NumericUpDown or ComboBox to a fixed field based on its position among controls of the same
' kind. Per-tab counters serve as those position labels, so the mapping depends entirely on
' control order within each page. Values go through formatDataValueReverse with a scale code, and
' some are clamped, split into bytes or packed as bit strings. Bit flags collected on the earlier
' tabs are assembled into the OPMODE registers while the seventh tab is read, and
' overWriteProgramMessage527 runs last.
Partial Public Class frmParameter319J
    Inherits Form

    ''' <summary>
    ''' Each tab loop resets its own counters, so one page's mapping never depends on how many
    ''' controls another page holds. Only the hours conversion on the seventh tab is guarded by Try.
    ''' Any other failing conversion (CInt, CByte, Convert.ToByte, Convert.ToInt16) leaves the
    ''' method with the earlier fields already overwritten.
    ''' </summary>
    Private Sub restoreParameters()
        Dim str1 As String
        Dim str2 As String
        Dim str3 As String
        Dim str4 As String
        Dim str42 As String
        Dim str57 As String

        Dim txt0 As System.Windows.Forms.Control
        Dim cb0 As System.Windows.Forms.ComboBox

        ' Each fail string holds two binary digits for Sender_Fail0. The "00" default stays in
        ' place when the device check on the first tab skips reading that sender fault.
        Dim SenderFailURL As String = "00"
        Dim TempFailURL As String = "00"
        Dim FuelLevFailURL As String = "00"
        Dim OilPressFailURL As String = "00"

        Dim digit As Integer = 0
        Dim digit2 As Integer = 0

        ' These hold the first, second and third ComboBox values of each group of four on the
        ' fourth tab until the group's WORKOUT bytes can be written.
        Dim firstTab1 As Integer = 0, firstTab2 As Integer = 0
        Dim DSpeed As Integer, Hr As Integer

        ' theMUL, AY and hft are the quotients when the scaled run hours are split by 1048576,
        ' 4096 and 16; the tmp values hold the matching remainders.
        Dim theMUL As Integer, AY As Integer, hft As Integer
        Dim tmpDEC As Double, tmpAY As Double, tmpHft As Double
        Dim hoursValue As Long

        ' --------------------------------------------------------
        ' first tab restore
        For Each txt0 In TabControl1.TabPages(0).Controls
            ' The exact type-name comparison means controls of derived types are ignored. The
            ' counter is a label rather than a position: the nth TextBox gets the nth label in the
            ' sequence 0, 1, 3, 4, 5, 9, 10, 12, 17, ... A label with no branch never advances,
            ' and every later box on the page then goes unread.
            If txt0.GetType.ToString = "System.Windows.Forms.TextBox" Then
                If digit = 0 Then
                    lcd_contrast = formatDataValueReverse(txt0.Text, "1")
                    digit += 1
                ElseIf digit = 1 Then
                    secondaryLang = formatDataValueReverse(txt0.Text, "1")
                    ' After the jump of two, the third TextBox is handled under label 3; the jump
                    ' skips a label number, not a control.
                    digit += 2
                ElseIf digit = 3 Then
                    opmode4_67 = (formatDataValueReverse(txt0.Text, "1"))
                    cevrilen1Opmode4_67 = LongToBinary(opmode4_67, True)
                    ' Only the last two binary digits are kept; they later become bits 7..6 of
                    ' OPMODE_4.
                    cevrilen2Opmode4_67 = cevrilen1Opmode4_67.Substring(cevrilen1Opmode4_67.Length - 2, 2)
                    digit += 1
                ElseIf digit = 4 Then
                    HOLDOFF = formatDataValueReverse(txt0.Text, "1")
                    digit += 1
                ElseIf digit = 5 Then
                    HORN_TIM = formatDataValueReverse(txt0.Text, "1")
                    digit += 4
                ElseIf digit = 9 Then
                    ExerStartDay = formatDataValueReverse(txt0.Text, "1")
                    digit += 1
                ElseIf digit = 10 Then
                    ' The "x10" scale code is passed instead of "1", so this value goes through
                    ' formatDataValueReverse with a different scaling than its neighbours.
                    ExerDuration = formatDataValueReverse(txt0.Text, "x10")
                    digit += 2
                ElseIf digit = 12 Then
                    opmode3_01 = (formatDataValueReverse(txt0.Text, "1"))
                    cevrilen1Opmode3_01 = LongToBinary(opmode3_01, True)
                    ' The last two binary digits become bits 1..0 of OPMODE_3 when the registers
                    ' are rebuilt on the seventh tab.
                    cevrilen2Opmode3_01 = cevrilen1Opmode3_01.Substring(cevrilen1Opmode3_01.Length - 2, 2)
                    digit += 5
                ElseIf digit = 17 Then
                    MOD_ADDRESS = formatDataValueReverse(txt0.Text, "1")
                    digit += 3
                ElseIf digit = 20 Then
                    MAX_RUNTIM = formatDataValueReverse(txt0.Text, "1")
                    digit += 1
                ElseIf digit = 21 Then
                    CLK_ADJ = formatDataValueReverse(txt0.Text, "1")
                    digit += 1
                ElseIf digit = 22 Then
                    VOLT_HYST = formatDataValueReverse(txt0.Text, "1")
                    digit += 2
                ElseIf digit = 24 Then
                    crank_teeth_count = formatDataValueReverse(txt0.Text, "1")
                    digit += 1
                ElseIf digit = 25 Then
                    fuel_pump_low_lim = formatDataValueReverse(txt0.Text, "1")
                    digit += 1
                ElseIf digit = 26 Then
                    fuel_pump_high_lim = formatDataValueReverse(txt0.Text, "1")
                    digit += 1
                ElseIf digit = 27 Then
                    ' Only these four device strings read the sender fault. For any other device
                    ' the box still uses up label 27, and OilPressFailURL stays "00".
                    If OSChooseDevice = "319" Or OSChooseDevice = "319-CAN" Or _
                    OSChooseDevice = "317-MPU" Or OSChooseDevice = "317-CAN" Then
                        OilPressSndFault = formatDataValueReverse(txt0.Text, "1")
                        If OilPressSndFault = 0 Or OilPressSndFault = 1 Then
                            ' Values 0 and 1 are padded by hand to "00" and "01". Any other value
                            ' keeps the last two characters of LongToBinary's result.
                            OilPressFailURL = "0" & OilPressSndFault
                        Else
                            OilPressFailURL = LongToBinary(OilPressSndFault, True)
                            OilPressFailURL = OilPressFailURL.Substring(OilPressFailURL.Length - 2, 2)
                        End If
                    End If
                    digit += 1
                ElseIf digit = 28 Then
                    If OSChooseDevice = "319" Or OSChooseDevice = "319-CAN" Or _
                    OSChooseDevice = "317-MPU" Or OSChooseDevice = "317-CAN" Then
                        TempSndFault = formatDataValueReverse(txt0.Text, "1")
                        If TempSndFault = 0 Or TempSndFault = 1 Then
                            TempFailURL = "0" & TempSndFault
                        Else
                            TempFailURL = LongToBinary(TempSndFault, True)
                            TempFailURL = TempFailURL.Substring(TempFailURL.Length - 2, 2)
                        End If
                    End If
                    digit += 1
                ElseIf digit = 29 Then
                    If OSChooseDevice = "319" Or OSChooseDevice = "319-CAN" Or _
                    OSChooseDevice = "317-MPU" Or OSChooseDevice = "317-CAN" Then
                        FuelLevSndFault = formatDataValueReverse(txt0.Text, "1")
                        If FuelLevSndFault = 0 Or FuelLevSndFault = 1 Then
                            FuelLevFailURL = "0" & FuelLevSndFault
                        Else
                            FuelLevFailURL = LongToBinary(FuelLevSndFault, True)
                            FuelLevFailURL = FuelLevFailURL.Substring(FuelLevFailURL.Length - 2, 2)
                        End If
                    End If
                    digit += 1
                ElseIf digit = 30 Then
                    OilTempSndFault = formatDataValueReverse(txt0.Text, "1")
                    If OilTempSndFault = 0 Or OilTempSndFault = 1 Then
                        SenderFailURL = "0" & OilTempSndFault
                    Else
                        SenderFailURL = LongToBinary(OilTempSndFault, True)
                        SenderFailURL = SenderFailURL.Substring(SenderFailURL.Length - 2, 2)
                    End If

                    ' The pieces are ordered oil temperature, fuel level, temperature, oil
                    ' pressure, from high bits to low. For example, an oil temperature fault of 1
                    ' with the others 0 gives "01000000", which is 64, and an oil pressure fault
                    ' of 1 alone gives 1. The three earlier boxes must be read first.
                    Sender_Fail0 = Convert.ToInt16(SenderFailURL + FuelLevFailURL + TempFailURL + OilPressFailURL, 2)
                    ' Label 33 has no branch, so no TextBox on this page after this one is read.
                    digit += 3
                End If ' if digit 0..30
            ElseIf txt0.GetType.ToString = "System.Windows.Forms.NumericUpDown" Then
                ' NumericUpDown controls have their own counter, with consecutive labels 0 to 15,
                ' each assigning one opmode bit field or the password.
                If digit2 = 0 Then
                    opmode1_4 = formatDataValueReverse(txt0.Text, "1")
                    digit2 += 1
                ElseIf digit2 = 1 Then
                    opmode1_7 = formatDataValueReverse(txt0.Text, "1")
                    digit2 += 1
                ElseIf digit2 = 2 Then
                    opmode1_2 = formatDataValueReverse(txt0.Text, "1")
                    digit2 += 1
                ElseIf digit2 = 3 Then
                    opmode1_5 = formatDataValueReverse(txt0.Text, "1")
                    digit2 += 1
                ElseIf digit2 = 4 Then
                    opmode2_1 = formatDataValueReverse(txt0.Text, "1")
                    cevrilen1Opmode2_1 = LongToBinary(opmode2_1, True)
                    ' Only the last binary digit of opmode2_1 is kept in cevrilen2Opmode2_1.
                    cevrilen2Opmode2_1 = cevrilen1Opmode2_1.Substring(cevrilen1Opmode2_1.Length - 1, 1)
                    digit2 += 1
                ElseIf digit2 = 5 Then
                    opmode4_0 = formatDataValueReverse(txt0.Text, "1")
                    digit2 += 1
                ElseIf digit2 = 6 Then
                    opmode2_0 = formatDataValueReverse(txt0.Text, "1")
                    digit2 += 1
                ElseIf digit2 = 7 Then
                    opmode2_6 = formatDataValueReverse(txt0.Text, "1")
                    digit2 += 1
                ElseIf digit2 = 8 Then
                    opmode4_4 = formatDataValueReverse(txt0.Text, "1")
                    digit2 += 1
                ElseIf digit2 = 9 Then
                    opmode4_5 = formatDataValueReverse(txt0.Text, "1")
                    digit2 += 1
                ElseIf digit2 = 10 Then
                    opmode2_5 = formatDataValueReverse(txt0.Text, "1")
                    digit2 += 1
                ElseIf digit2 = 11 Then
                    opmode5_5 = formatDataValueReverse(txt0.Text, "1")
                    digit2 += 1
                ElseIf digit2 = 12 Then
                    opmode5_6 = formatDataValueReverse(txt0.Text, "1")
                    digit2 += 1
                ElseIf digit2 = 13 Then
                    opmode5_4 = formatDataValueReverse(txt0.Text, "1")
                    digit2 += 1
                ElseIf digit2 = 14 Then
                    ' Val reads the leading number of the text and returns 0 when none is found.
                    ' Convert.ToByte then throws unless the converted result fits 0..255.
                    opmode3_6 = Convert.ToByte(formatDataValueReverse(CStr(Val(txt0.Text)), "1"))
                    digit2 += 1
                ElseIf digit2 = 15 Then ' engine run password
                    engineRunPassword = formatDataValueReverse(txt0.Text, "1")
                    ' Only the upper bound is enforced: anything above 9999 is stored as 9999, and
                    ' lower values pass through unchanged.
                    If engineRunPassword > 9999 Then
                        engineRunPassword = 9999
                    End If
                    digit2 += 1
                End If
            End If
        Next txt0
        ' end first tab restore
        ' --------------------------------------------------------

        digit = 0 : digit2 = 0
        ' second tab restore
        For Each txt0 In TabControl1.TabPages(1).Controls
            ' Unlike the other pages, this test uses Contains, so any control whose full type name
            ' includes "System.Windows.Forms.TextBox" is counted here.
            If txt0.GetType.ToString.Contains("System.Windows.Forms.TextBox") Then
                If digit = 0 Then
                    RATIO.Value = formatDataValueReverse(txt0.Text, "1")
                    ' The same value is also kept split into low and high bytes through loByte and
                    ' hiByte, and the two bytes are stored alongside it. The same pattern is used
                    ' for OVERCURR, EXC_POWER and SC_OVERCURR.
                    RATIO.LowByte = loByte(RATIO.Value)
                    RATIO.HighByte = hiByte(RATIO.Value)
                    digit += 1
                ElseIf digit = 1 Then
                    OVERCURR.Value = formatDataValueReverse(txt0.Text, "1")
                    OVERCURR.LowByte = loByte(OVERCURR.Value)
                    OVERCURR.HighByte = hiByte(OVERCURR.Value)
                    digit += 1
                ElseIf digit = 2 Then
                    EXC_POWER.Value = formatDataValueReverse(txt0.Text, "1")
                    EXC_POWER.LowByte = loByte(EXC_POWER.Value)
                    EXC_POWER.HighByte = hiByte(EXC_POWER.Value)
                    digit += 1
                ElseIf digit = 3 Then
                    OVL_TIMOUT = formatDataValueReverse(txt0.Text, "1")
                    digit += 1
                ElseIf digit = 4 Then
                    ' The low shutdown level uses the "x2" scale code. The three voltage levels
                    ' that follow are read with "1", and the result is then divided by two.
                    GEN_LOW = formatDataValueReverse(txt0.Text, "x2")
                    digit += 1
                ElseIf digit = 5 Then
                    GEN_LOW_Warning = formatDataValueReverse(txt0.Text, "1") / 2
                    digit += 1
                ElseIf digit = 6 Then
                    GEN_HIGH_Warning = formatDataValueReverse(txt0.Text, "1") / 2
                    digit += 1
                ElseIf digit = 7 Then
                    GEN_HIGH = formatDataValueReverse(txt0.Text, "1") / 2
                    digit += 1
                ElseIf digit = 8 Then
                    BAT_LOW = formatDataValueReverse(txt0.Text, "x0.2")
                    digit += 1
                ElseIf digit = 9 Then
                    BAT_WARN = formatDataValueReverse(txt0.Text, "x0.2")
                    digit += 1
                ElseIf digit = 10 Then
                    BAT_STOP = formatDataValueReverse(txt0.Text, "x0.2")
                    digit += 1
                ElseIf digit = 11 Then
                    GC_TIM = formatDataValueReverse(txt0.Text, "1")
                    digit += 1
                ElseIf digit = 12 Then
                    Reverse_Power_Warning = formatDataValueReverse(txt0.Text, "1")
                    digit += 1
                ElseIf digit = 13 Then
                    Reverse_Power_Loaddump = formatDataValueReverse(txt0.Text, "1")
                    digit += 1
                ElseIf digit = 14 Then
                    shed_low = formatDataValueReverse(txt0.Text, "1")
                    digit += 1
                ElseIf digit = 15 Then
                    shed_high = formatDataValueReverse(txt0.Text, "1")
                    ' The jump skips label 16, so the next TextBox is handled as label 17.
                    digit += 2
                ElseIf digit = 17 Then
                    SC_OVERCURR.Value = formatDataValueReverse(txt0.Text, "1")
                    SC_OVERCURR.LowByte = loByte(SC_OVERCURR.Value)
                    SC_OVERCURR.HighByte = hiByte(SC_OVERCURR.Value)
                    digit += 1
                ElseIf digit = 18 Then
                    sec_genset_low_volt_shut = formatDataValueReverse(txt0.Text, "x2")
                    digit += 1
                ElseIf digit = 19 Then
                    sec_gen_low_volt_warn = formatDataValueReverse(txt0.Text, "x2")
                    digit += 1
                ElseIf digit = 20 Then
                    sec_gen_high_volt_warn = formatDataValueReverse(txt0.Text, "x2")
                    digit += 1
                ElseIf digit = 21 Then
                    sec_genset_high_volt_shut = formatDataValueReverse(txt0.Text, "x2")
                    digit += 1
                ElseIf digit = 22 Then
                    str1 = txt0.Text
                    ' CInt throws on text that is not numeric. The clamped string, not the
                    ' integer, is passed on, so "300" becomes "255" and "-4" becomes "0", while
                    ' in-range text goes through unchanged.
                    If CInt(str1) > 255 Then
                        str1 = "255"
                    ElseIf CInt(str1) < 0 Then
                        str1 = "0"
                    End If
                    voltUnbalancedWarning = formatDataValueReverse(str1, "1")
                    digit += 1
                ElseIf digit = 23 Then
                    str2 = txt0.Text
                    If CInt(str2) > 255 Then
                        str2 = "255"
                    ElseIf CInt(str2) < 0 Then
                        str2 = "0"
                    End If
                    currUnbalancedWarning = formatDataValueReverse(str2, "1")
                    digit += 1
                End If
            ElseIf txt0.GetType.ToString = "System.Windows.Forms.NumericUpDown" Then
                ' Only the first NumericUpDown on this page is read; any later ones are ignored.
                If digit2 = 0 Then
                    opmode4_3 = formatDataValueReverse(txt0.Text, "1")
                    digit2 += 1
                End If
            End If
        Next txt0
        ' end second tab restore
        ' --------------------------------------------------------

        ' --------------------------------------------------------
        ' third tab restore
        digit = 0 : digit2 = 0
        ' TextBox labels on this page run 0 to 19, 21 to 27, 29, 32 to 48, 50 and 51. Each jump
        ' renumbers the following box rather than skipping it.
        For Each txt0 In TabControl1.TabPages(2).Controls
            If txt0.GetType.ToString = "System.Windows.Forms.TextBox" Then
                If digit = 0 Then
                    FR_L_STOP = formatDataValueReverse(txt0.Text, "1")
                    digit += 1
                ElseIf digit = 1 Then
                    FR_L_WARN = formatDataValueReverse(txt0.Text, "1")
                    digit += 1
                ElseIf digit = 2 Then
                    FR_H_WARN = formatDataValueReverse(txt0.Text, "1")
                    digit += 1
                ElseIf digit = 3 Then
                    FR_H_STOP = formatDataValueReverse(txt0.Text, "1")
                    digit += 1
                ElseIf digit = 4 Then
                    OIL_WARN = formatDataValueReverse(txt0.Text, "x0.1")
                    digit += 1
                ElseIf digit = 5 Then
                    OIL_STOP = formatDataValueReverse(txt0.Text, "x0.1")
                    digit += 1
                ElseIf digit = 6 Then
                    TEMP_WARN = formatDataValueReverse(txt0.Text, "1")
                    digit += 1
                ElseIf digit = 7 Then
                    TEMP_STOP = formatDataValueReverse(txt0.Text, "1")
                    digit += 1
                ElseIf digit = 8 Then
                    OIL_SENSOR = formatDataValueReverse(txt0.Text, "1")
                    digit += 1
                ElseIf digit = 9 Then
                    TEMP_SENSOR = formatDataValueReverse(txt0.Text, "1")
                    digit += 1
                ElseIf digit = 10 Then
                    HEAT_TEMP = formatDataValueReverse(txt0.Text, "1")
                    digit += 1
                ElseIf digit = 11 Then
                    engine_start_delay = formatDataValueReverse(txt0.Text, "1")
                    digit += 1
                ElseIf digit = 12 Then
                    PREH_TIM = formatDataValueReverse(txt0.Text, "1")
                    digit += 1
                ElseIf digit = 13 Then
                    START_TIM = formatDataValueReverse(txt0.Text, "1")
                    digit += 1
                ElseIf digit = 14 Then
                    ST_WT_TIM = formatDataValueReverse(txt0.Text, "1")
                    digit += 1
                ElseIf digit = 15 Then
                    HEAT_TIM = formatDataValueReverse(txt0.Text, "1")
                    digit += 1
                ElseIf digit = 16 Then
                    ' The "x0.5" scale code is used for the cool-down time, unlike the
                    ' neighbouring timers, which use "1".
                    COOL_TIM = formatDataValueReverse(txt0.Text, "x0.5")
                    digit += 1
                ElseIf digit = 17 Then
                    STOP_TIM = formatDataValueReverse(txt0.Text, "1")
                    digit += 1
                ElseIf digit = 18 Then
                    STARTS = formatDataValueReverse(txt0.Text, "1")
                    digit += 1
                ElseIf digit = 19 Then
                    choke_timer = formatDataValueReverse(txt0.Text, "1")
                    digit += 2
                ElseIf digit = 21 Then
                    SERV_HOURS = formatDataValueReverse(txt0.Text, "x50")
                    digit += 1
                ElseIf digit = 22 Then
                    SERV_PER = formatDataValueReverse(txt0.Text, "1")
                    digit += 1
                ElseIf digit = 23 Then
                    IDLE_TIM = formatDataValueReverse(txt0.Text, "1")
                    digit += 1
                ElseIf digit = 24 Then
                    GAS_TIM = formatDataValueReverse(txt0.Text, "1")
                    digit += 1
                ElseIf digit = 25 Then
                    low_fuel_warning = formatDataValueReverse(txt0.Text, "1")
                    digit += 1
                ElseIf digit = 26 Then
                    low_fuel_shutdown = formatDataValueReverse(txt0.Text, "1")
                    digit += 1
                ElseIf digit = 27 Then
                    fuel_consumption = formatDataValueReverse(txt0.Text, "1")
                    digit += 1
                    ' The two increments make the next TextBox label 29.
                    digit += 1
                ElseIf digit = 29 Then
                    crank_cut_freq = formatDataValueReverse(txt0.Text, "x0.1")
                    digit += 3
                    ' These three bits are taken through getNthBit from the current
                    ' FUEL_TIM_OR_OPMODE_5, before the register is rebuilt on the seventh tab.
                    ' They therefore carry over into that rebuild rather than coming from any
                    ' control.
                    opmode5_2 = getNthBit(FUEL_TIM_OR_OPMODE_5, 2, 0)
                    opmode5_3 = getNthBit(FUEL_TIM_OR_OPMODE_5, 3, 0)
                    opmode5_7 = getNthBit(FUEL_TIM_OR_OPMODE_5, 7, 0)
                ElseIf digit = 32 Then
                    Low_Rpm_Shutdown = formatDataValueReverse(txt0.Text, "1")
                    digit += 1
                ElseIf digit = 33 Then
                    Low_Rpm_Warning = formatDataValueReverse(txt0.Text, "1")
                    digit += 1
                ElseIf digit = 34 Then
                    High_Rpm_Warning = formatDataValueReverse(txt0.Text, "1")
                    digit += 1
                ElseIf digit = 35 Then
                    High_Rpm_Shutdown = formatDataValueReverse(txt0.Text, "1")
                    digit += 1
                ElseIf digit = 36 Then
                    Fan_Temp_On = formatDataValueReverse(txt0.Text, "1")
                    digit += 1
                ElseIf digit = 37 Then
                    Fan_Temp_Off = formatDataValueReverse(txt0.Text, "1")
                    digit += 1
                ElseIf digit = 38 Then
                    ' Labels 38 to 40 always advance, but the value is stored only for the two CAN
                    ' device strings.
                    If OSChooseDevice = "319-CAN" Or OSChooseDevice = "317-CAN" Then
                        High_Oil_Temp_Warning = formatDataValueReverse(txt0.Text, "1")
                    End If
                    digit += 1
                ElseIf digit = 39 Then
                    If OSChooseDevice = "319-CAN" Or OSChooseDevice = "317-CAN" Then
                        High_Oil_Temp_Shutdown = formatDataValueReverse(txt0.Text, "1")
                    End If
                    digit += 1
                ElseIf digit = 40 Then
                    If OSChooseDevice = "319-CAN" Or OSChooseDevice = "317-CAN" Then
                        OIL_TEMP_SENDER_TYPE = formatDataValueReverse(txt0.Text, "1")
                    End If
                    digit += 1
                ElseIf digit = 41 Then
                    sec_genset_low_freq_shut = formatDataValueReverse(txt0.Text, "1")
                    digit += 1
                ElseIf digit = 42 Then
                    sec_genset_low_freq_warn = formatDataValueReverse(txt0.Text, "1")
                    digit += 1
                ElseIf digit = 43 Then
                    sec_genset_high_freq_warn = formatDataValueReverse(txt0.Text, "1")
                    digit += 1
                ElseIf digit = 44 Then
                    sec_genset_high_freq_shut = formatDataValueReverse(txt0.Text, "1")
                    digit += 1
                ElseIf digit = 45 Then
                    SC_RPM_LOW_SHUT = formatDataValueReverse(txt0.Text, "1")
                    digit += 1
                ElseIf digit = 46 Then
                    SC_RPM_lOW_WARN = formatDataValueReverse(txt0.Text, "1")
                    digit += 1
                ElseIf digit = 47 Then
                    SC_RPM_HIGH_WARN = formatDataValueReverse(txt0.Text, "1")
                    digit += 1
                ElseIf digit = 48 Then
                    SC_RPM_HIGH_SHUT = formatDataValueReverse(txt0.Text, "1")
                    digit += 2
                ElseIf digit = 50 Then
                    ' The counter advances only for CAN devices. For any other device it stays at
                    ' 50, and every later TextBox lands in this branch without being read. After
                    ' label 51 the jump to 53 likewise leaves any remaining boxes unread.
                    If OSChooseDevice = "319-CAN" Or OSChooseDevice = "317-CAN" Then
                        CANSEL = formatDataValueReverse(txt0.Text, "1")
                        digit += 1
                    End If
                ElseIf digit = 51 Then
                    If OSChooseDevice = "319-CAN" Or OSChooseDevice = "317-CAN" Then
                        MTR_SPEED = formatDataValueReverse(txt0.Text, "1")
                        digit += 2
                    End If
                End If
            ElseIf txt0.GetType.ToString = "System.Windows.Forms.NumericUpDown" Then
                ' NumericUpDown labels 0 to 4 on this page supply single bits of OPMODE_1,
                ' OPMODE_5 and OPMODE_3.
                If digit2 = 0 Then
                    opmode1_0 = formatDataValueReverse(txt0.Text, "1")
                    digit2 += 1
                ElseIf digit2 = 1 Then
                    opmode5_1 = formatDataValueReverse(txt0.Text, "1")
                    digit2 += 1
                ElseIf digit2 = 2 Then
                    opmode5_0 = formatDataValueReverse(txt0.Text, "1")
                    digit2 += 1
                ElseIf digit2 = 3 Then
                    opmode3_2 = formatDataValueReverse(txt0.Text, "1")
                    digit2 += 1
                ElseIf digit2 = 4 Then
                    opmode3_7 = formatDataValueReverse(txt0.Text, "1")
                    digit2 += 1
                End If
            End If
        Next txt0
        ' end third tab restore
        ' ---------------------------------------------------
        ' fourth tab restore
        digit = 0 : digit2 = 0
        For Each txt0 In TabControl1.TabPages(3).Controls
            ' TextBoxes on this page are passed over; only ComboBoxes are read.
            If txt0.GetType.ToString = "System.Windows.Forms.TextBox" Then
            ElseIf txt0.GetType.ToString = "System.Windows.Forms.ComboBox" Then
                cb0 = txt0
                ' ComboBoxes are taken in groups of four. Each group fills the low and high byte
                ' of one WORKOUT entry.
                If digit Mod 4 = 0 Then
                    ' For example, a selected index of 2 gives (2 + 1) * 6 = 18. A following
                    ' DSpeed index of 3 then makes the low byte 21.
                    firstTab1 = (cb0.SelectedIndex + 1) * 6
                ElseIf digit Mod 4 = 1 Then
                    DSpeed = cb0.SelectedIndex
                ElseIf digit Mod 4 = 2 Then
                    firstTab2 = (cb0.SelectedIndex + 1) * 6
                ElseIf digit Mod 4 = 3 Then
                    Hr = cb0.SelectedIndex
                End If

                If digit Mod 4 = 1 Then
                    ' CByte throws an OverflowException if the sum falls outside 0..255. For
                    ' example, a second box with nothing selected gives SelectedIndex -1, and the
                    ' sum is -1 when the first box also has nothing selected.
                    WORKOUT(digit2).LowByte = CByte(firstTab1 + DSpeed)
                ElseIf digit Mod 4 = 3 Then
                    WORKOUT(digit2).HighByte = CByte(firstTab2 + Hr)
                    ' WORKOUT's index advances only after the fourth box of a group, so each entry
                    ' gets exactly one low byte and one high byte.
                    digit2 += 1
                End If
                digit += 1
            End If
        Next txt0
        ' end fourth tab restore
        ' -------------------------------------------------------------
        ' fifth tab restore
        digit = 131
        ' Labels start at 131 and rise by one per TextBox. Four ranges of twelve labels each map
        ' to one six-row table.
        For Each txt0 In TabControl1.TabPages(4).Controls
            If txt0.GetType.ToString = "System.Windows.Forms.TextBox" Then
                txt0.Text = CStr(Math.Round(Convert.ToDouble(txt0.Text)))
                If txt0.Text.Length > 5 Then
                    ' Text longer than five characters keeps only its last five, so "123456"
                    ' becomes "23456".
                    txt0.Text = txt0.Text.Substring(txt0.Text.Length - 5, 5)
                End If
                ' For example, "70000" is replaced by "65535" and "-5" by "0". Every stored table
                ' value therefore lies in 0..65535.
                If Convert.ToInt64(CInt(txt0.Text)) > 65535 Then
                    txt0.Text = "65535"
                End If
                If Convert.ToInt64(CInt(txt0.Text)) < 0 Then
                    txt0.Text = "0"
                End If
                ' Within each range, even offsets fill a row's Resistor and odd offsets fill its
                ' Value.
                If digit >= 131 And digit <= 142 Then
                    ' For example, label 136 gives offset 5 and row 2. Because the offset is odd,
                    ' the box goes to OIL_TBL(2).Value.
                    Dim rej As Integer = (digit - 131) \ 2
                    If (digit - 131) Mod 2 = 0 Then
                        OIL_TBL(rej).Resistor = formatDataValueReverse(txt0.Text, CStr(0))
                    Else
                        ' Only the oil table's values use the "x0.1" scale code; the resistors and
                        ' all three other tables pass CStr(0).
                        OIL_TBL(rej).Value = formatDataValueReverse(txt0.Text, "x0.1")
                    End If
                ElseIf digit >= 143 And digit <= 154 Then
                    Dim rej As Integer = (digit - 143) \ 2
                    If (digit - 143) Mod 2 = 0 Then
                        TEMP_TBL(rej).Resistor = formatDataValueReverse(txt0.Text, CStr(0))
                    Else
                        TEMP_TBL(rej).Value = formatDataValueReverse(txt0.Text, CStr(0))
                    End If
                ElseIf digit >= 155 And digit <= 166 Then
                    Dim rej As Integer = (digit - 155) \ 2
                    If (digit - 155) Mod 2 = 0 Then
                        OIL_TMP_TBL(rej).Resistor = formatDataValueReverse(txt0.Text, CStr(0))
                    Else
                        OIL_TMP_TBL(rej).Value = formatDataValueReverse(txt0.Text, CStr(0))
                    End If
                ElseIf digit >= 167 And digit <= 178 Then
                    Dim rej As Integer = (digit - 167) \ 2
                    If (digit - 167) Mod 2 = 0 Then
                        FUEL_LEV_SND_TBL(rej).Resistor = formatDataValueReverse(txt0.Text, CStr(0))
                    Else
                        FUEL_LEV_SND_TBL(rej).Value = formatDataValueReverse(txt0.Text, CStr(0))
                    End If
                End If
                ' Boxes past label 178 are still normalised in place, but they are not stored
                ' anywhere.
                digit += 1
            End If
        Next txt0
        ' end fifth tab resotre
        ' -----------------------------------------------------
        ' sixth tab restore
        str1 = "" : str2 = "" : str3 = "" : str4 = "" : str42 = "" : str57 = ""
        digit = 0
        For Each txt0 In TabControl1.TabPages(5).Controls
            If txt0.GetType.ToString = "System.Windows.Forms.ComboBox" Then
                cb0 = txt0
                ' The first 49 ComboBoxes form seven groups of seven, numbered by digit \ 7. Every
                ' box after them fills the relay configuration instead.
                If digit <= 48 Then
                    If digit Mod 7 = 0 Then
                        INDEF_547(digit \ 7) = cb0.SelectedIndex
                    ElseIf digit Mod 7 = 1 Then
                        ' Padding with "000" and keeping two characters makes this piece always
                        ' two digits wide; for example, a cBIN result of "1" becomes "0001" and
                        ' then "01".
                        str1 = "000" + cBIN(cb0.SelectedIndex)
                        str1 = str1.Substring(str1.Length - 2, 2)
                    ElseIf digit Mod 7 = 2 Then
                        str2 = "000" + cBIN(cb0.SelectedIndex)
                        str2 = str2.Substring(str2.Length - 2, 2)
                    ElseIf digit Mod 7 = 3 Then
                        str3 = cBIN(cb0.SelectedIndex)
                    ElseIf digit Mod 7 = 4 Then
                        str4 = cBIN(cb0.SelectedIndex)
                    ElseIf digit Mod 7 = 5 Then
                        str42 = cBIN(cb0.SelectedIndex)
                    ElseIf digit Mod 7 = 6 Then
                        str57 = cBIN(cb0.SelectedIndex)
                        ' The pieces are joined from high to low, so str1 forms the lowest two
                        ' bits. The whole string must consist only of 0 and 1 digits for the
                        ' base-2 parse to succeed.
                        INDEF(digit \ 7) = Convert.ToInt16(str57 + str42 + str4 + str3 + str2 + str1, 2)
                    End If
                Else
                    ' The 50th ComboBox (digit 49) goes to RELAY_CNF(0), the next to RELAY_CNF(1),
                    ' and so on.
                    RELAY_CNF(digit - 49) = cb0.SelectedIndex
                End If
                digit += 1
            End If
        Next txt0
        ' end sixth tab restore
        ' --------------------------------------------------------------
        ' begin seventh tab restore
        digit = 0
        ' On this page only TextBoxes are read. The first supplies the run hours and triggers the
        ' register rebuild; the next six are phone numbers and the eighth is SIID.
        For Each txt0 In TabControl1.TabPages(6).Controls
            If txt0.GetType.ToString = "System.Windows.Forms.TextBox" Then
                ' The OPMODE registers are rebuilt inside this branch. They are therefore updated
                ' only if this page holds at least one TextBox.
                If digit = 0 Then
                    Dim str5 As String = txt0.Text
                    Dim myDec As Decimal
                    ' Dots are turned into the culture's decimal separator before parsing, and Convert.ToDecimal reads the
                    ' result under the current culture. Any text that fails to parse sets both the
                    ' stored hours and the box to zero instead of stopping the restore.
                    If str5.Contains(".") Then
                        str5 = str5.Replace(".", System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)
                    End If

                    Try
                        myDec = Convert.ToDecimal(str5)
                        If myDec < 0.0 Then
                            myDec = 0.0
                        ElseIf myDec > 999999.9 Then
                            myDec = 999999.9
                        End If
                        ' The hours are stored in hundredths. For example, "12.34" gives 1234, and
                        ' Convert.ToInt64 rounds any finer fraction half to even, so 12.345 gives
                        ' 1234.
                        hoursValue = Convert.ToInt64(myDec * 100)
                    Catch ex As Exception
                        hoursValue = 0
                        txt0.Text = "0"
                    End Try


                    ' The value is split into 1048576 (2^20), 4096 (2^12) and 16 parts plus a
                    ' remainder. For example, 1234567 gives theMUL 1, AY 45, hft 104 and tmpHft 7,
                    ' because 1048576 + 184320 + 1664 + 7 = 1234567.
                    If hoursValue >= 1048576 Then
                        theMUL = hoursValue \ 1048576
                        tmpDEC = hoursValue Mod 1048576
                        AY = (hoursValue - (theMUL * 1048576)) \ 4096
                        tmpAY = (hoursValue - (theMUL * 1048576)) Mod 4096
                        hft = (hoursValue - (theMUL * 1048576) - (AY * 4096)) \ 16
                        tmpHft = (hoursValue - (theMUL * 1048576) - (AY * 4096)) Mod 16
                    ElseIf hoursValue >= 4096 And hoursValue < 1048576 Then
                        AY = hoursValue \ 4096
                        tmpAY = hoursValue Mod 4096
                        hft = (hoursValue - (AY * 4096)) \ 16
                        tmpHft = (hoursValue - (AY * 4096)) Mod 16
                    ElseIf hoursValue < 4096 Then
                        hft = hoursValue \ 16
                        tmpHft = hoursValue Mod 16
                    End If

                    ' The mask starts as sixteen ones, with tmpHft of the low bits cleared. With
                    ' the Mod 16 remainder, 0 to 15 zero bits are cleared.
                    Dim zxc As String = ""
                    If tmpHft = 0 Then
                        zxc = "1111111111111111"
                    End If
                    If tmpHft = 1 Then
                        zxc = "1111111111111110"
                    End If
                    If tmpHft = 2 Then
                        zxc = "1111111111111100"
                    End If
                    If tmpHft = 3 Then
                        zxc = "1111111111111000"
                    End If
                    If tmpHft = 4 Then
                        zxc = "1111111111110000"
                    End If
                    If tmpHft = 5 Then
                        zxc = "1111111111100000"
                    End If
                    If tmpHft = 6 Then
                        zxc = "1111111111000000"
                    End If
                    If tmpHft = 7 Then
                        zxc = "1111111110000000"
                    End If
                    If tmpHft = 8 Then
                        zxc = "1111111100000000"
                    End If
                    If tmpHft = 9 Then
                        zxc = "1111111000000000"
                    End If
                    If tmpHft = 10 Then
                        zxc = "1111110000000000"
                    End If
                    If tmpHft = 11 Then
                        zxc = "1111100000000000"
                    End If
                    If tmpHft = 12 Then
                        zxc = "1111000000000000"
                    End If
                    If tmpHft = 13 Then
                        zxc = "1110000000000000"
                    End If
                    If tmpHft = 14 Then
                        zxc = "1100000000000000"
                    End If
                    If tmpHft = 15 Then
                        zxc = "1000000000000000"
                    End If
                    If tmpHft = 16 Then
                        zxc = "0000000000000000"
                    End If
                    ' The mask's high half goes to HOURS_Byte41 and its low half to HOURS_Byte40.
                    ' With tmpHft 2 these are 255 and 252; with tmpHft 7 they are 255 and 128.
                    HOURS_Byte41 = Convert.ToByte(zxc.Substring(0, 8), 2)
                    HOURS_Byte40 = Convert.ToByte(zxc.Substring(8, 8), 2)
                    ' Each part fits a byte. The largest clamped value, 99999990, gives theMUL 95,
                    ' and by construction AY and hft always stay below 256.
                    If hft > 0 Then
                        HOURS_Byte42 = Convert.ToByte(hft)
                    Else
                        HOURS_Byte42 = 0
                    End If

                    If AY > 0 Then
                        HOURS_Byte43 = Convert.ToByte(AY)
                    Else
                        HOURS_Byte43 = 0
                    End If

                    If theMUL > 0 Then
                        HOURS_Byte44 = Convert.ToByte(theMUL)
                    Else
                        HOURS_Byte44 = 0
                    End If
                    digit += 1
                    ' Each register is built as a string from bit 7 down to bit 0 and parsed in
                    ' base 2; for example, "10000001" gives 129. Bit fields that this method never
                    ' assigns keep their existing values. Every field must print as a single 0 or
                    ' 1, or the parse throws.
                    OPMODE_1 = Convert.ToInt16(opmode1_7.ToString + opmode1_6.ToString + opmode1_5.ToString + _
                                        opmode1_4.ToString + opmode1_3.ToString + opmode1_2.ToString + _
                                        opmode1_1.ToString + opmode1_0.ToString, 2)

                    ' Bits 3..2 of OPMODE_2 are always written as zero, whatever their earlier
                    ' state.
                    OPMODE_2 = Convert.ToInt16(opmode2_7.ToString + opmode2_6.ToString + opmode2_5.ToString + _
                                        opmode2_4.ToString + "00" + opmode2_1.ToString + opmode2_0.ToString, 2)

                    ' The two-character cevrilen2Opmode3_01 taken from the first tab supplies bits
                    ' 1..0 of OPMODE_3.
                    OPMODE_3 = Convert.ToInt16(opmode3_7.ToString + opmode3_6.ToString + opmode3_5.ToString + _
                                        opmode3_4.ToString + opmode3_3.ToString + opmode3_2.ToString + _
                                        cevrilen2Opmode3_01.ToString, 2)

                    ' The two-character cevrilen2Opmode4_67 from the first tab supplies bits 7..6.
                    ' Bit 3 comes from the second tab's only NumericUpDown that is read.
                    OPMODE_4 = Convert.ToInt16(cevrilen2Opmode4_67 + opmode4_5.ToString + opmode4_4.ToString + _
                                        opmode4_3.ToString + opmode4_2.ToString + opmode4_1.ToString + _
                                        opmode4_0.ToString, 2)

                    ' Bits 2, 3 and 7 are the values carried over from the third tab's getNthBit
                    ' reads. Bits 0, 1, 4, 5 and 6 come from NumericUpDowns on the first and third
                    ' tabs.
                    FUEL_TIM_OR_OPMODE_5 = Convert.ToInt16(opmode5_7.ToString + opmode5_6.ToString + opmode5_5.ToString + _
                                        opmode5_4.ToString + opmode5_3.ToString + opmode5_2.ToString + _
                                        opmode5_1.ToString + opmode5_0.ToString, 2)
                ElseIf digit = 1 Then
                    ' The phone numbers and SIID are stored as raw text, without scaling or
                    ' clamping.
                    TELNO1 = txt0.Text
                    digit += 1
                ElseIf digit = 2 Then
                    TELNO2 = txt0.Text
                    digit += 1
                ElseIf digit = 3 Then
                    TELNO3 = txt0.Text
                    digit += 1
                ElseIf digit = 4 Then
                    TELNO4 = txt0.Text
                    digit += 1
                ElseIf digit = 5 Then
                    TELNO5 = txt0.Text
                    digit += 1
                ElseIf digit = 6 Then
                    TELNO6 = txt0.Text
                    digit += 1
                ElseIf digit = 7 Then
                    SIID = txt0.Text
                    digit += 1
                End If ' digit = 0 
            End If ' txt0 TextBox
        Next ' txt0
        ' end seventh tab restore
        overWriteProgramMessage527()

    End Sub
End Class
