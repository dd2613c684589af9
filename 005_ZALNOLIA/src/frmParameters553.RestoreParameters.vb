' restoreParameters copies the values shown on the seven pages of TabControl1 back into the shared
' parameter variables, reading the pages in order from 0 to 6. On each page a position counter
' (bitsay) counts the matching TextBoxes or ComboBoxes, and that position alone decides which
' variable receives the value. Single-bit flags read from pages 0 and 2 are packed into the OPMODE
' bytes on page 6, so those pages must be read first. Sixteen-bit values are split into LowByte
' and HighByte, pages 4 and 5 fill table arrays, and overWriteProgramMessage527 runs once every
' page has been read.
Partial Public Class frmParameters553
    Inherits System.Windows.Forms.Form

    Private Sub restoreParameters()

        Dim OPMODE_0_Str As String = "00"
        Dim OPMODE_63_Str As String = "00"
        Dim PWR_CON_OPMODE_Str As String = "00"
        Dim OPMODE_19_Str As String = "00"
        Dim PWR_CON_OPMODE_BYTE As String = "00"

        ' bitsay is the position among the matching controls of the current page and is reset
        ' before each page; cntx counts completed WORKOUT entries on page 3.
        Dim bitsay As Integer = 0
        Dim cntx As Integer = 0
        ' Controls are visited in the order the Controls collection returns them, so adding,
        ' removing or reordering a TextBox on a page shifts every later value into the wrong
        ' variable.
        For Each konu As Control In Me.TabControl1.TabPages(0).Controls

            ' An exact type-name match counts only plain TextBoxes, so labels and other controls
            ' do not advance bitsay.
            If konu.GetType.ToString = "System.Windows.Forms.TextBox" Then
                If bitsay = 0 Then
                    lcd_contrast = formatDataValueReverse(Convert.ToDouble(konu.Text), "1") 'formatDataValueReverse 26.09.2011
                    bitsay = bitsay + 1
                ElseIf bitsay = 1 Then
                    secondaryLang = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 2 Then
                    opmode1_4 = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 3 Then
                    opmode4_67 = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    ' The value is turned into a string and only its last two characters are kept
                    ' for the bit 7-6 pair of OPMODE_4; Substring throws
                    ' ArgumentOutOfRangeException if the string is shorter than two characters.
                    cevrilen1Opmode4_67 = LongToBinary(opmode4_67, True)
                    cevrilen2Opmode4_67 = cevrilen1Opmode4_67.Substring(cevrilen1Opmode4_67.Length - 2, 2)
                    bitsay = bitsay + 1
                ElseIf bitsay = 4 Then
                    HOLDOFF = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 5 Then
                    HORN_TIM = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 6 Then
                    opmode1_7 = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 7 Then
                    opmode1_2 = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 8 Then
                    opmode1_5 = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 9 Then
                    ExerStartDay = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 10 Then
                    ' ExerDuration goes through the "x10" mode of formatDataValueReverse, unlike
                    ' its neighbours, which use "1".
                    ExerDuration = formatDataValueReverse(Convert.ToDouble(konu.Text), "x10")
                    bitsay = bitsay + 1
                ElseIf bitsay = 11 Then
                    opmode2_1 = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    cevrilen1Opmode2_1 = LongToBinary(opmode2_1, True)
                    ' Only the last character is kept, because it fills the single bit-1 position
                    ' of OPMODE_2.
                    cevrilen2Opmode2_1 = cevrilen1Opmode2_1.Substring(cevrilen1Opmode2_1.Length - 1, 1)
                    bitsay = bitsay + 1
                ElseIf bitsay = 12 Then
                    opmode3_01 = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    cevrilen1Opmode3_01 = LongToBinary(opmode3_01, True)
                    ' The last two characters become bits 1 and 0 of OPMODE_3.
                    cevrilen2Opmode3_01 = cevrilen1Opmode3_01.Substring(cevrilen1Opmode3_01.Length - 2, 2)
                    bitsay = bitsay + 1
                ElseIf bitsay = 13 Then
                    opmode4_0 = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 14 Then
                    opmode2_0 = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 15 Then
                    opmode2_6 = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 16 Then
                    opmode2_7 = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 17 Then
                    MOD_ADDRESS = formatDataValueReverse(Convert.ToDouble(konu.Text), "1") 'formatDataValueReverse 26.09.2011
                    bitsay = bitsay + 1
                ElseIf bitsay = 18 Then
                    opmode4_4 = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 19 Then
                    opmode4_5 = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 20 Then
                    MAX_RUNTIM = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 21 Then
                    CLK_ADJ = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 22 Then
                    VOLT_HYST = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 23 Then
                    opmode2_5 = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 24 Then
                    crank_teeth_count = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 25 Then
                    fuel_pump_low_lim = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 26 Then
                    fuel_pump_high_lim = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 27 Then

                    TempSndFault = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")

                    ' For 0 or 1 the pair is built as "0" followed by the digit, giving "00" or
                    ' "01"; larger values take the last two characters of their binary string, so
                    ' only two bit positions ever reach Sender_Fail0.
                    If TempSndFault = &H0 Or TempSndFault = &H1 Then
                        OPMODE_63_Str = "0" & TempSndFault
                    Else
                        OPMODE_63_Str = LongToBinary(TempSndFault, True)
                        OPMODE_63_Str = OPMODE_63_Str.Substring(OPMODE_63_Str.Length - 2, 2)
                    End If
                    bitsay = bitsay + 1
                ElseIf bitsay = 28 Then
                    FuelLevSndFault = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    ' Handled the same way as TempSndFault; this pair supplies the upper half of
                    ' the four bits merged into Sender_Fail0.
                    If FuelLevSndFault = &H0 Or FuelLevSndFault = &H1 Then
                        PWR_CON_OPMODE_Str = "0" & FuelLevSndFault
                    Else
                        PWR_CON_OPMODE_Str = LongToBinary(FuelLevSndFault, True)
                        PWR_CON_OPMODE_Str = PWR_CON_OPMODE_Str.Substring(PWR_CON_OPMODE_Str.Length - 2, 2)
                    End If

                    bitsay = bitsay + 1



                ElseIf bitsay = 29 Then
                    opmode5_5 = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1

                ElseIf bitsay = 30 Then
                    opmode5_6 = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 31 Then

                    opmode5_4 = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1


                    ' The fuel-level pair (bits 5-4) and the temperature pair (bits 3-2) come from
                    ' their boxes; this tab has no oil boxes, so bits 7-6 and 1-0 keep the values
                    ' read from the device. Fuel 2 and temperature 3 give "101100" in bits 5-2.
                    Sender_Fail0 = (Sender_Fail0 And &HC3) Or Convert.ToInt16(PWR_CON_OPMODE_Str & OPMODE_63_Str & "00", 2)

                End If

            End If
        Next
        ' The counter restarts, so position 0 on each page is that page's first matching control.
        bitsay = 0

        For Each konu As Control In Me.TabControl1.TabPages(1).Controls

            ' Contains accepts any type whose full name includes that text, whereas the other
            ' pages compare names exactly and so skip subclasses of TextBox.
            If konu.GetType.ToString.Contains("System.Windows.Forms.TextBox") Then
                If bitsay = 0 Then
                    RATIO.Value = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    ' The 16-bit value is kept whole and also split into LowByte and HighByte,
                    ' which is how RATIO, OVERCURR, EXC_POWER, SC_OVERCURR and PASS are stored.
                    RATIO.LowByte = loByte(RATIO.Value)
                    RATIO.HighByte = hiByte(RATIO.Value)
                    bitsay = bitsay + 1
                ElseIf bitsay = 1 Then
                    OVERCURR.Value = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    OVERCURR.LowByte = loByte(OVERCURR.Value)
                    OVERCURR.HighByte = hiByte(OVERCURR.Value)
                    bitsay = bitsay + 1
                ElseIf bitsay = 2 Then
                    EXC_POWER.Value = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    EXC_POWER.LowByte = loByte(EXC_POWER.Value)
                    EXC_POWER.HighByte = hiByte(EXC_POWER.Value)
                    bitsay = bitsay + 1
                ElseIf bitsay = 3 Then
                    OVL_TIMOUT = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 4 Then
                    ' GEN_LOW uses the "x2" mode, while the next three voltage limits use mode "1"
                    ' and then divide by 2.
                    GEN_LOW = formatDataValueReverse(Convert.ToDouble(konu.Text), "x2")
                    bitsay = bitsay + 1
                ElseIf bitsay = 5 Then
                    ' The / operator divides as floating point, so an odd result gives a .5 value;
                    ' if the target is an integer type, Visual Basic rounds to the even neighbour,
                    ' so 5 becomes 2 and 7 becomes 4.
                    GEN_LOW_Warning = formatDataValueReverse(Convert.ToDouble(konu.Text), "1") / 2
                    bitsay = bitsay + 1
                ElseIf bitsay = 6 Then
                    GEN_HIGH_Warning = formatDataValueReverse(Convert.ToDouble(konu.Text), "1") / 2
                    bitsay = bitsay + 1
                ElseIf bitsay = 7 Then
                    GEN_HIGH = formatDataValueReverse(Convert.ToDouble(konu.Text), "1") / 2
                    bitsay = bitsay + 1
                ElseIf bitsay = 8 Then
                    ' The three battery limits share the "x0.2" mode.
                    BAT_LOW = formatDataValueReverse(Convert.ToDouble(konu.Text), "x0.2")
                    bitsay = bitsay + 1
                ElseIf bitsay = 9 Then
                    BAT_WARN = formatDataValueReverse(Convert.ToDouble(konu.Text), "x0.2")
                    bitsay = bitsay + 1
                ElseIf bitsay = 10 Then
                    BAT_STOP = formatDataValueReverse(Convert.ToDouble(konu.Text), "x0.2")
                    bitsay = bitsay + 1
                ElseIf bitsay = 11 Then
                    GC_TIM = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 12 Then
                    Reverse_Power_Warning = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 13 Then
                    Reverse_Power_Loaddump = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 14 Then
                    shed_low = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 15 Then
                    shed_high = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 16 Then
                    opmode4_3 = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1

                ElseIf bitsay = 17 Then

                    SC_OVERCURR.Value = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    SC_OVERCURR.LowByte = loByte(SC_OVERCURR.Value)
                    SC_OVERCURR.HighByte = hiByte(SC_OVERCURR.Value)
                    bitsay = bitsay + 1
                ElseIf bitsay = 18 Then
                    ' The four secondary voltage limits use the "x2" mode without the division by
                    ' 2 applied to the primary warnings.
                    sec_genset_low_volt_shut = formatDataValueReverse(Convert.ToDouble(konu.Text), "x2")
                    bitsay = bitsay + 1
                ElseIf bitsay = 19 Then
                    sec_gen_low_volt_warn = formatDataValueReverse(Convert.ToDouble(konu.Text), "x2")
                    bitsay = bitsay + 1
                ElseIf bitsay = 20 Then
                    sec_gen_high_volt_warn = formatDataValueReverse(Convert.ToDouble(konu.Text), "x2")
                    bitsay = bitsay + 1
                ElseIf bitsay = 21 Then
                    sec_genset_high_volt_shut = formatDataValueReverse(Convert.ToDouble(konu.Text), "x2")
                    bitsay = bitsay + 1
                End If
            End If
        Next
        ' Page 2 is read after pages 0 and 1 and before page 6, whose OPMODE packing uses
        ' opmode1_0, opmode3_2, opmode3_7 and opmode5_0 to 5_7 from here.
        bitsay = 0

        For Each konu As Control In Me.TabControl1.TabPages(2).Controls

            If konu.GetType.ToString = "System.Windows.Forms.TextBox" Then
                If bitsay = 0 Then
                    FR_L_STOP = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 1 Then
                    FR_L_WARN = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 2 Then
                    FR_H_WARN = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 3 Then

                    FR_H_STOP = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 4 Then
                    ' OIL_WARN and OIL_STOP use the "x0.1" mode; the temperature limits that
                    ' follow use "1".
                    OIL_WARN = formatDataValueReverse(Convert.ToDouble(konu.Text), "x0.1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 5 Then
                    OIL_STOP = formatDataValueReverse(Convert.ToDouble(konu.Text), "x0.1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 6 Then

                    TEMP_WARN = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 7 Then

                    TEMP_STOP = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 8 Then
                    'oilsensor id
                    OIL_SENSOR = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 9 Then
                    'temp sensor id
                    TEMP_SENSOR = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 10 Then
                    'heater temperature
                    HEAT_TEMP = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 11 Then
                    engine_start_delay = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 12 Then
                    'preheat timer
                    PREH_TIM = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 13 Then
                    'start minimum time
                    START_TIM = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 14 Then
                    'start wait timer
                    ST_WT_TIM = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 15 Then
                    'heat timer
                    HEAT_TIM = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 16 Then
                    'cooling time
                    COOL_TIM = formatDataValueReverse(Convert.ToDouble(konu.Text), "x0.5")
                    bitsay = bitsay + 1
                ElseIf bitsay = 17 Then
                    STOP_TIM = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 18 Then
                    STARTS = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 19 Then
                    choke_timer = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 20 Then
                    opmode1_0 = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 21 Then
                    ' SERV_HOURS uses the "x50" mode, while SERV_PER just below uses "1".
                    SERV_HOURS = formatDataValueReverse(Convert.ToDouble(konu.Text), "x50")
                    bitsay = bitsay + 1
                ElseIf bitsay = 22 Then
                    SERV_PER = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1

                ElseIf bitsay = 23 Then
                    IDLE_TIM = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 24 Then
                    GAS_TIM = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1

                ElseIf bitsay = 25 Then
                    low_fuel_warning = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 26 Then
                    low_fuel_shutdown = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 27 Then
                    fuel_consumption = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 28 Then

                    ' The value is kept whole and split into two bytes, like RATIO.
                    PASS.Value = formatDataValueReverse(Convert.ToDouble(konu.Text), "1") 'formatDataValueReverse 26.09.2011
                    PASS.LowByte = loByte(PASS.Value)
                    PASS.HighByte = hiByte(PASS.Value)

                    bitsay = bitsay + 1
                ElseIf bitsay = 29 Then
                    crank_cut_freq = formatDataValueReverse(Convert.ToDouble(konu.Text), "x0.1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 30 Then
                    opmode5_1 = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 31 Then
                    opmode5_0 = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")

                    ' No box on these pages supplies bits 2, 3 and 7, so they are read from the
                    ' FUEL_TIM_OR_OPMODE_5 value held before the page-6 rebuild; reading them
                    ' later would pick up the rebuilt byte instead.
                    opmode5_2 = getNthBit(FUEL_TIM_OR_OPMODE_5, 2, 0)
                    opmode5_3 = getNthBit(FUEL_TIM_OR_OPMODE_5, 3, 0)
                    opmode5_7 = getNthBit(FUEL_TIM_OR_OPMODE_5, 7, 0)

                    bitsay = bitsay + 1
                ElseIf bitsay = 32 Then
                    Low_Rpm_Shutdown = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 33 Then
                    Low_Rpm_Warning = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 34 Then
                    High_Rpm_Warning = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 35 Then
                    High_Rpm_Shutdown = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 36 Then
                    Fan_Temp_On = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 37 Then
                    Fan_Temp_Off = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1

                ElseIf bitsay = 38 Then
                    sec_genset_low_freq_shut = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 39 Then
                    sec_genset_low_freq_warn = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 40 Then
                    sec_genset_high_freq_warn = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 41 Then
                    sec_genset_high_freq_shut = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1

                ElseIf bitsay = 42 Then
                    SC_RPM_LOW_SHUT = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 43 Then
                    SC_RPM_lOW_WARN = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 44 Then
                    SC_RPM_HIGH_WARN = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 45 Then
                    SC_RPM_HIGH_SHUT = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1

                ElseIf bitsay = 46 Then
                    opmode3_2 = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 47 Then
                    CANSEL = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 48 Then
                    MTR_SPEED = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                ElseIf bitsay = 49 Then
                    opmode3_7 = formatDataValueReverse(Convert.ToDouble(konu.Text), "1")
                    bitsay = bitsay + 1
                End If
            End If
        Next
        ' cntx restarts so page 3 fills WORKOUT from entry 0.
        bitsay = 0
        cntx = 0
        Dim WORKOUD_1_BASE As Integer
        Dim WORKOUD_1_PLUS As Integer
        Dim WORKOUD_2_BASE As Integer
        Dim WORKOUD_2_PLUS As Integer

        ' ComboBoxes on this page come in groups of four: two for the low byte and two for the
        ' high byte of one WORKOUT entry.
        For Each konu As Control In Me.TabControl1.TabPages(3).Controls

            ' TextBoxes match this branch but do nothing and do not advance bitsay, so only
            ' ComboBoxes count toward the groups of four.
            If konu.GetType.ToString = "System.Windows.Forms.TextBox" Then

            ElseIf konu.GetType.ToString = "System.Windows.Forms.ComboBox" Then
                Dim cmbx As ComboBox = konu
                If bitsay Mod 4 = 0 Then

                    ' The first box of a pair picks a base in steps of 6 and the second adds an
                    ' offset: indexes 1 and 3 give 12 + 3 = 15. With no selection SelectedIndex is
                    ' -1, giving base 0 and offset -1.
                    WORKOUD_1_BASE = (cmbx.SelectedIndex + 1) * 6
                ElseIf bitsay Mod 4 = 1 Then
                    WORKOUD_1_PLUS = cmbx.SelectedIndex
                ElseIf bitsay Mod 4 = 2 Then
                    WORKOUD_2_BASE = (cmbx.SelectedIndex + 1) * 6
                ElseIf bitsay Mod 4 = 3 Then
                    WORKOUD_2_PLUS = cmbx.SelectedIndex
                End If

                If bitsay Mod 4 = 1 Then
                    ' LowByte is written once the second box of the first pair has been read, so
                    ' both of that pair's parts are current.
                    WORKOUT(cntx).LowByte = WORKOUD_1_BASE + WORKOUD_1_PLUS
                ElseIf bitsay Mod 4 = 3 Then
                    ' The fourth box completes the entry, and only then does cntx move on; more
                    ' groups than WORKOUT has entries would raise IndexOutOfRangeException.
                    WORKOUT(cntx).HighByte = WORKOUD_2_BASE + WORKOUD_2_PLUS
                    cntx = cntx + 1
                End If
                bitsay = bitsay + 1

            End If
        Next

        ' The counter starts at &H83 so the range tests below can use those offsets; each range
        ' covers 12 boxes, or six Resistor/Value pairs.
        bitsay = &H83 '131

        For Each konu As Control In Me.TabControl1.TabPages(4).Controls
            If konu.GetType.ToString = "System.Windows.Forms.TextBox" Then

                ' The rounded value is written back into the box, so the user sees what is stored;
                ' Math.Round rounds halves to even, so 2.5 becomes 2.
                konu.Text = Math.Round(Convert.ToDouble(konu.Text))

                ' Longer text is set to the nearest range limit, so "123456" becomes "65535" and
                ' "-12345" becomes "0" before the range checks.
                If konu.Text.Length > 5 Then
                    konu.Text = If(konu.Text.StartsWith("-"), "0", "65535")
                End If
                ' After the length check, values are held to 0..65535, so every table entry fits
                ' in 16 bits.
                If Convert.ToInt64(konu.Text) > 65535 Then
                    konu.Text = "65535"
                End If
                If Convert.ToInt64(konu.Text) < 0 Then
                    konu.Text = "0"
                End If
                If bitsay >= &H83 And bitsay <= &H8E Then

                    ' Even offsets fill Resistor and odd offsets fill Value for entry k: box &H84
                    ' gives k = 0 with an odd offset, so it sets OIL_TBL(0).Value.
                    Dim k As Integer = (bitsay - &H83) \ 2
                    If (bitsay - &H83) Mod 2 = 0 Then
                        ' Resistor entries, and Value in the other two tables, pass the numeric
                        ' mode 0, whereas OIL_TBL Value uses "x0.1".
                        OIL_TBL(k).Resistor = formatDataValueReverse(Convert.ToDouble(konu.Text), 0)
                    Else
                        OIL_TBL(k).Value = formatDataValueReverse(Convert.ToDouble(konu.Text), "x0.1")
                    End If
                ElseIf bitsay >= &H8F And bitsay <= &H9A Then
                    Dim k As Integer = (bitsay - &H8F) \ 2
                    If (bitsay - &H8F) Mod 2 = 0 Then
                        TEMP_TBL(k).Resistor = formatDataValueReverse(Convert.ToDouble(konu.Text), 0)
                    Else
                        TEMP_TBL(k).Value = formatDataValueReverse(Convert.ToDouble(konu.Text), 0)
                    End If
                ElseIf bitsay >= &H9B And bitsay <= &HA6 Then
                    Dim k As Integer = (bitsay - &H9B) \ 2
                    If (bitsay - &H9B) Mod 2 = 0 Then
                        OIL_TMP_TBL(k).Resistor = formatDataValueReverse(Convert.ToDouble(konu.Text), 0)
                    Else
                        OIL_TMP_TBL(k).Value = formatDataValueReverse(Convert.ToDouble(konu.Text), 0)
                    End If
                End If
                bitsay = bitsay + 1
            End If
        Next

        ' The six parts are kept between iterations, because one INDEF byte is assembled only when
        ' the seventh ComboBox of a group is reached.
        Dim IND_0, IND_1, IND_2, IND_3, IND_4, IND_5 As String
        IND_0 = ""
        IND_1 = ""
        IND_2 = ""
        IND_3 = ""
        IND_4 = ""
        IND_5 = ""



        bitsay = 0

        For Each konu As Control In Me.TabControl1.TabPages(5).Controls

            If konu.GetType.ToString = "System.Windows.Forms.ComboBox" Then
                Dim cmb As ComboBox = konu
                ' The first 56 ComboBoxes form eight groups of seven, one per INDEF_547 and INDEF
                ' index; any ComboBox after these goes to RELAY_CNF.
                If bitsay <= 55 Then
                    If bitsay Mod 7 = 0 Then
                        ' The first box of a group is stored as its raw index; bitsay \ 7 picks
                        ' the group, so box 14 goes to INDEF_547(2).
                        INDEF_547(bitsay \ 7) = cmb.SelectedIndex
                    ElseIf bitsay Mod 7 = 1 Then
                        ' Prefixing "000" and keeping the last two characters gives a
                        ' two-character part even when the converted index is short.
                        IND_0 = "000" & cBIN(cmb.SelectedIndex)
                        IND_0 = IND_0.Substring(IND_0.Length - 2, 2)
                    ElseIf bitsay Mod 7 = 2 Then
                        IND_1 = "000" & cBIN(cmb.SelectedIndex)
                        IND_1 = IND_1.Substring(IND_1.Length - 2, 2)
                    ElseIf bitsay Mod 7 = 3 Then
                        ' Parts 2 to 5 are used without padding, so each must add exactly one
                        ' character for the eight-bit layout to hold.
                        IND_2 = cBIN(cmb.SelectedIndex)
                    ElseIf bitsay Mod 7 = 4 Then
                        IND_3 = cBIN(cmb.SelectedIndex)
                    ElseIf bitsay Mod 7 = 5 Then
                        IND_4 = cBIN(cmb.SelectedIndex)
                    ElseIf bitsay Mod 7 = 6 Then
                        IND_5 = cBIN(cmb.SelectedIndex)
                        ' The parts are joined from most to least significant: parts "1", "0",
                        ' "0", "1", "01" and "10" give "10010110", which is 150. Base-2 conversion
                        ' accepts only 0 and 1 characters and throws FormatException on anything
                        ' else.
                        INDEF(bitsay \ 7) = Convert.ToInt16(IND_5 & IND_4 & IND_3 & IND_2 & IND_1 & IND_0, 2)
                    End If


                Else
                    ' bitsay - 56 numbers the relay boxes from zero, so the 57th ComboBox sets
                    ' RELAY_CNF(0).
                    RELAY_CNF(bitsay - 56) = cmb.SelectedIndex
                End If
                bitsay = bitsay + 1

            End If
        Next


        bitsay = 0
        For Each konu As Control In Me.TabControl1.TabPages(6).Controls
            If konu.GetType.ToString = "System.Windows.Forms.TextBox" Then
                If bitsay = 0 Then

                    ' Convert.ToInt64 needs whole-number text; "12.5" or empty text throws
                    ' FormatException.
                    Dim hoursValue As Long = Convert.ToInt64(konu.Text)
                    ' The hour count is scaled by 100 and then split into fields of 4, 8 and 8
                    ' bits plus a top part, using 16, 4096 (2^12) and 1048576 (2^20) as divisors.
                    hoursValue = hoursValue * 100

                    Dim tempLeftHours As Double
                    Dim leftHoursTen, leftHoursTho As Integer
                    Dim leftHoursHun As Integer
                    Dim leftHoursOne As Double
                    Dim leftHoursPar As Double
                    Dim remainer As String = ""

                    ' For 5000 (an entry of 50) the middle branch applies: leftHoursHun = 1, the
                    ' remainder is 904, leftHoursTho = 56 and leftHoursPar = 8.
                    If hoursValue >= 1024 * 1024 Then
                        leftHoursTen = hoursValue \ (1024 * 1024)
                        tempLeftHours = hoursValue Mod (1024 * 1024)
                        leftHoursHun = (hoursValue - (leftHoursTen * 1024 * 1024)) \ (1024 * 4)
                        leftHoursOne = (hoursValue - (leftHoursTen * 1024 * 1024)) Mod (1024 * 4)
                        ' What is left after removing the 2^20 and 4096 parts is split into
                        ' sixteenths (leftHoursTho) and the remaining 0..15 (leftHoursPar).
                        leftHoursTho = (hoursValue - (leftHoursTen * (1024 * 1024)) - (leftHoursHun * 1024 * 4)) \ 16
                        leftHoursPar = ((hoursValue - (leftHoursTen * 1024 * 1024)) - (leftHoursHun * 1024 * 4)) Mod 16
                    ElseIf hoursValue >= (1024 * 4) And hoursValue < 1024 * 1024 Then
                        leftHoursHun = hoursValue \ (1024 * 4)
                        leftHoursOne = hoursValue Mod (1024 * 4)
                        leftHoursTho = (hoursValue - (leftHoursHun * 1024 * 4)) \ 16
                        leftHoursPar = (hoursValue - (leftHoursHun * 1024 * 4)) Mod 16
                    ElseIf hoursValue < (1024 * 4) Then
                        leftHoursTho = hoursValue \ 16
                        leftHoursPar = hoursValue Mod 16
                    End If
                    remainer = ""
                    ' leftHoursPar n is written as 16 - n ones followed by n zeros: 8 gives
                    ' "1111111100000000", so HOURS_Byte40 is 255 and HOURS_Byte41 is 0.
                    If leftHoursPar = 0 Then
                        remainer = "1111111111111111"
                    End If
                    If leftHoursPar = 1 Then
                        remainer = "1111111111111110"
                    End If
                    If leftHoursPar = 2 Then
                        remainer = "1111111111111100"
                    End If
                    If leftHoursPar = 3 Then
                        remainer = "1111111111111000"
                    End If
                    If leftHoursPar = 4 Then
                        remainer = "1111111111110000"
                    End If
                    If leftHoursPar = 5 Then
                        remainer = "1111111111100000"
                    End If
                    If leftHoursPar = 6 Then
                        remainer = "1111111111000000"
                    End If
                    If leftHoursPar = 7 Then
                        remainer = "1111111110000000"
                    End If
                    If leftHoursPar = 8 Then
                        remainer = "1111111100000000"
                    End If
                    If leftHoursPar = 9 Then
                        remainer = "1111111000000000"
                    End If
                    If leftHoursPar = 10 Then
                        remainer = "1111110000000000"
                    End If
                    If leftHoursPar = 11 Then
                        remainer = "1111100000000000"
                    End If
                    If leftHoursPar = 12 Then
                        remainer = "1111000000000000"
                    End If
                    If leftHoursPar = 13 Then
                        remainer = "1110000000000000"
                    End If
                    If leftHoursPar = 14 Then
                        remainer = "1100000000000000"
                    End If
                    If leftHoursPar = 15 Then
                        remainer = "1000000000000000"
                    End If
                    If leftHoursPar = 16 Then
                        remainer = "0000000000000000"
                    End If
                    ' The first eight characters form HOURS_Byte40 and the last eight form
                    ' HOURS_Byte41.
                    HOURS_Byte40 = Convert.ToInt16(remainer.Substring(0, 8), 2)
                    HOURS_Byte41 = Convert.ToInt16(remainer.Substring(8, 8), 2)

                    ' Each part is always written, so a zero part clears that byte's previous
                    ' value. Convert.ToByte throws OverflowException when
                    ' a part exceeds 255. Only leftHoursTen can reach that, at 268,435,456 scaled
                    ' units or more.
                    HOURS_Byte42 = Convert.ToByte(leftHoursTho)
                    HOURS_Byte43 = Convert.ToByte(leftHoursHun)
                    HOURS_Byte44 = Convert.ToByte(leftHoursTen)

                    bitsay = bitsay + 1

                    ' Each opmode part is joined from bit 7 down to bit 0 and parsed in base 2, so
                    ' every part must convert to "0" or "1". Bits 6, 3 and 1 are not set in this
                    ' method and keep the values they already hold.
                    OPMODE_1 = Convert.ToInt16(opmode1_7.ToString &
                        opmode1_6.ToString &
                        opmode1_5.ToString &
                        opmode1_4.ToString &
                        opmode1_3.ToString &
                        opmode1_2.ToString &
                        opmode1_1.ToString &
                        opmode1_0.ToString, 2)

                    ' Bits 3 and 2 of OPMODE_2 are always written as "00"; bit 1 is the single
                    ' character taken on page 0.
                    OPMODE_2 = Convert.ToInt16(opmode2_7.ToString &
                        opmode2_6.ToString &
                        opmode2_5.ToString &
                        opmode2_4.ToString &
                        "00" &
                        cevrilen2Opmode2_1.ToString &
                        opmode2_0.ToString, 2)

                    ' Bits 7 to 2 come from single flags and the final two characters fill bits 1
                    ' and 0, for eight characters in all.
                    OPMODE_3 = Convert.ToInt16(opmode3_7.ToString &
                        opmode3_6.ToString &
                        opmode3_5.ToString &
                        opmode3_4.ToString &
                        opmode3_3.ToString &
                        opmode3_2.ToString &
                        cevrilen2Opmode3_01.ToString, 2)

                    ' The two-character pair fills bits 7-6: "10" followed by 1, 0, 0, 0, 0, 1
                    ' gives "10100001", which is 161.
                    OPMODE_4 = Convert.ToInt16(cevrilen2Opmode4_67 &
                        opmode4_5.ToString &
                        opmode4_4.ToString &
                        opmode4_3.ToString &
                        opmode4_2.ToString &
                        opmode4_1.ToString &
                        opmode4_0.ToString, 2)

                    ' Bits 2, 3 and 7 come from getNthBit on page 2, and the others come from the
                    ' boxes on pages 0 and 2.
                    FUEL_TIM_OR_OPMODE_5 = Convert.ToInt16(opmode5_7.ToString &
                       opmode5_6.ToString &
                       opmode5_5.ToString &
                       opmode5_4.ToString &
                       opmode5_3.ToString &
                       opmode5_2.ToString &
                       opmode5_1.ToString &
                       opmode5_0.ToString, 2)

                ElseIf bitsay = 1 Then
                    ' Phone numbers and SIID are copied as raw text without any numeric conversion
                    ' or checking.
                    TELNO1 = konu.Text
                    bitsay = bitsay + 1
                ElseIf bitsay = 2 Then
                    TELNO2 = konu.Text
                    bitsay = bitsay + 1
                ElseIf bitsay = 3 Then
                    TELNO3 = konu.Text
                    bitsay = bitsay + 1
                ElseIf bitsay = 4 Then
                    TELNO4 = konu.Text
                    bitsay = bitsay + 1
                ElseIf bitsay = 5 Then
                    TELNO5 = konu.Text
                    bitsay = bitsay + 1
                ElseIf bitsay = 6 Then
                    TELNO6 = konu.Text
                    bitsay = bitsay + 1

                ElseIf bitsay = 7 Then
                    SIID = konu.Text
                    bitsay = bitsay + 1


                End If
            End If
        Next
        ' overWriteProgramMessage527 is called only after every page has been read, so it sees the
        ' values set above.
        overWriteProgramMessage527()

    End Sub
End Class
