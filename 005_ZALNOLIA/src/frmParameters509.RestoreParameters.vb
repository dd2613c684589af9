' Copies the values entered on tab pages 0 to 6 of TabControl1 back into the parameter fields.
' Each control's text goes through formatDataValueReverse with a scale code, and the results are
' packed into the OPMODE bytes, the sender-fault byte, the input definition words and the
' hour-meter bytes before overWriteProgramMessage527 is called. Each page is scanned in Controls
' collection order, and a counter per control type decides which field a control feeds. The
' mapping therefore depends only on where each control sits in its page's collection. The opmode
' bits gathered on pages 0 to 2 must be set before the first TextBox of page 6 is read, because
' that is where OPMODE_1 to FUEL_TIM_OR_OPMODE_5 are rebuilt from them.
Imports ZALNOLIA.modFunctions

Partial Public Class frmParameters509
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads every page in turn and assigns fields as a side effect; it returns nothing. Most
    ''' numeric fields are stored as Math.Round of the converted text, which rounds halves to even,
    ''' so a converted 2.5 becomes 2 and 3.5 becomes 4.
    ''' </summary>
    Private Sub restoreParameters()
        Dim temp As Boolean
        ' Each of the four sender-fault strings starts as "00". If its TextBox is never reached,
        ' it adds two zero bits to Sender_Fail0.
        Dim oilPressureSenderFault, engineTempSenderFault, fuelLevelSenderFault, oilTempSenderFault As String
        oilPressureSenderFault = "00"
        engineTempSenderFault = "00"
        fuelLevelSenderFault = "00"
        oilTempSenderFault = "00"
        temp = False
        ' On each page, counter tracks TextBoxes (ComboBoxes on pages 3, 5 and 6) and counter2
        ' tracks NumericUpDowns. A counter only advances inside a branch that matched, so a jump
        ' such as +2 or +5 only relabels the next control; it does not skip one.
        Dim counter As Integer
        Dim counter2 As Integer
        counter = 0
        counter2 = 0
        Dim txt, txt2 As String
        Dim workoutModeHP, workoutDayHP, workoutModeLP, workoutDayLP As Integer
        ' For Each follows the order of the page's Controls collection, not the on-screen layout.
        ' Moving or re-adding a control in the designer shifts every later control onto a
        ' different field.
        For Each contrl As Control In TabControl1.TabPages(0).Controls
            ' The type test compares the full type name exactly, so controls of a derived type
            ' fall through both branches and do not advance either counter.
            If contrl.GetType().ToString() = "System.Windows.Forms.TextBox" Then
                If counter = 0 Then
                    ' The scale code "1" is passed to formatDataValueReverse. Other positions use
                    ' codes such as "x10", "x2" or "x0.1", and each position must keep its own
                    ' code.
                    lcd_contrast = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter = counter + 1
                ElseIf counter = 1 Then
                    secondaryLang = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    ' Jumping to 3 sends the third TextBox to the counter = 3 branch. No control
                    ' is passed over, because no TextBox can arrive while counter is 2.
                    counter = counter + 2
                ElseIf counter = 3 Then
                    ' opmode4_67 is not rounded. Only the last two characters of its binary text
                    ' are kept in cevrilen2Opmode4_67, and those two characters become the leading
                    ' two bits when OPMODE_4 is rebuilt on page 6.
                    opmode4_67 = formatDataValueReverse(contrl.Text, "1")
                    cevrilen1Opmode4_67 = LongToBinary(opmode4_67, True)
                    cevrilen2Opmode4_67 = cevrilen1Opmode4_67.Substring(cevrilen1Opmode4_67.Length - 2, 2)
                    counter = counter + 1
                ElseIf counter = 4 Then
                    ' Each remaining branch on this page takes the next TextBox in collection
                    ' order. The first 19 TextBoxes are mapped, and any after the sender-fault
                    ' entries are ignored.
                    HOLDOFF = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter = counter + 1
                ElseIf counter = 5 Then
                    HORN_TIM = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter = counter + 4
                ElseIf counter = 9 Then
                    ExerStartDay = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter = counter + 1
                ElseIf counter = 10 Then
                    ' This is the only page-0 entry read with the "x10" scale code.
                    ExerDuration = Math.Round(formatDataValueReverse(contrl.Text, "x10"))
                    counter = counter + 2
                ElseIf counter = 12 Then
                    ' As with opmode4_67, only the last two binary characters are kept. Here they
                    ' form the lowest two bits of OPMODE_3.
                    opmode3_01 = formatDataValueReverse(contrl.Text, "1")
                    cevrilen1Opmode3_01 = LongToBinary(opmode3_01, True)
                    cevrilen2Opmode3_01 = cevrilen1Opmode3_01.Substring(cevrilen1Opmode3_01.Length - 2, 2)
                    counter = counter + 5
                ElseIf counter = 17 Then
                    ' MOD_ADDRESS keeps the converted value without Math.Round, unlike its
                    ' neighbours.
                    MOD_ADDRESS = formatDataValueReverse(contrl.Text, "1")
                    counter = counter + 3
                ElseIf counter = 20 Then
                    MAX_RUNTIM = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter = counter + 1
                ElseIf counter = 21 Then
                    CLK_ADJ = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter = counter + 1
                ElseIf counter = 22 Then
                    VOLT_HYST = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter = counter + 2
                ElseIf counter = 24 Then
                    crank_teeth_count = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter = counter + 2
                ElseIf counter = 26 Then
                    fuel_pump_low_lim = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter = counter + 1
                ElseIf counter = 27 Then
                    fuel_pump_high_lim = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter = counter + 1
                ElseIf counter = 28 Then
                    ' The four sender-fault entries each yield a two-character binary field.
                    ' Values 0 and 1 are padded directly to "00" or "01". Any other value keeps
                    ' the last two characters of its binary text, so 2 gives "10" and 3 gives
                    ' "11".
                    OilPressSndFault = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    If OilPressSndFault = 0 Or OilPressSndFault = 1 Then
                        oilPressureSenderFault = "0" & CStr(OilPressSndFault)
                    Else
                        oilPressureSenderFault = LongToBinary(OilPressSndFault, True)
                        oilPressureSenderFault = oilPressureSenderFault.Substring(oilPressureSenderFault.Length - 2, 2)
                    End If
                    counter = counter + 1
                ElseIf counter = 29 Then
                    TempSndFault = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    If TempSndFault = 0 Or TempSndFault = 1 Then
                        engineTempSenderFault = "0" & CStr(TempSndFault)
                    Else
                        engineTempSenderFault = LongToBinary(TempSndFault, True)
                        engineTempSenderFault = engineTempSenderFault.Substring(engineTempSenderFault.Length - 2, 2)
                    End If
                    counter = counter + 1
                ElseIf counter = 30 Then
                    FuelLevSndFault = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    If FuelLevSndFault = 0 Or FuelLevSndFault = 1 Then
                        fuelLevelSenderFault = "0" & CStr(FuelLevSndFault)
                    Else
                        fuelLevelSenderFault = LongToBinary(FuelLevSndFault, True)
                        fuelLevelSenderFault = fuelLevelSenderFault.Substring(fuelLevelSenderFault.Length - 2, 2)
                    End If
                    counter = counter + 1
                ElseIf counter = 31 Then
                    OilTempSndFault = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    If OilTempSndFault = 0 Or OilTempSndFault = 1 Then
                        oilTempSenderFault = "0" & CStr(OilTempSndFault)
                    Else
                        oilTempSenderFault = LongToBinary(OilTempSndFault, True)
                        oilTempSenderFault = oilTempSenderFault.Substring(oilTempSenderFault.Length - 2, 2)
                    End If
                    ' After +5 the counter reaches 36, which no branch matches, so every later
                    ' TextBox on page 0 is ignored.
                    counter = counter + 5
                    ' Packs the four two-bit fields, oil temperature highest and oil pressure
                    ' lowest. For example, oil pressure 1, engine temp 2, fuel level 0 and oil
                    ' temp 3 give "11" & "00" & "10" & "01" = "11001001" = 201. This runs only
                    ' when the 19th TextBox is reached; otherwise Sender_Fail0 keeps its earlier
                    ' value.
                    Sender_Fail0 = Convert.ToInt16(oilTempSenderFault & fuelLevelSenderFault & engineTempSenderFault & oilPressureSenderFault, 2)
                End If
            ElseIf contrl.GetType().ToString() = "System.Windows.Forms.NumericUpDown" Then
                ' The sixteen NumericUpDowns on page 0 map in collection order to single opmode
                ' bits. Their displayed Text is converted, not their Value property.
                If counter2 = 0 Then
                    opmode1_4 = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter2 = counter2 + 1
                ElseIf counter2 = 1 Then
                    opmode1_7 = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter2 = counter2 + 1
                ElseIf counter2 = 2 Then
                    opmode1_2 = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter2 = counter2 + 1
                ElseIf counter2 = 3 Then
                    opmode1_5 = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter2 = counter2 + 1
                ElseIf counter2 = 4 Then
                    opmode2_1 = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    ' Only the last binary character goes into cevrilen2Opmode2_1, and opmode2_1
                    ' is set to it for OPMODE_2.
                    cevrilen1Opmode2_1 = LongToBinary(opmode2_1, True)
                    ' Because the last binary digit is the low bit, an entry of 3 leaves "1" and
                    ' an entry of 2 leaves "0".
                    cevrilen2Opmode2_1 = cevrilen1Opmode2_1.Substring(cevrilen1Opmode2_1.Length - 1, 1)
                    opmode2_1 = CByte(cevrilen2Opmode2_1)
                    counter2 = counter2 + 1
                ElseIf counter2 = 5 Then
                    opmode4_0 = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter2 = counter2 + 1
                ElseIf counter2 = 6 Then
                    opmode2_0 = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter2 = counter2 + 1
                ElseIf counter2 = 7 Then
                    opmode2_6 = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter2 = counter2 + 1
                ElseIf counter2 = 8 Then
                    opmode4_4 = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter2 = counter2 + 1
                ElseIf counter2 = 9 Then
                    opmode4_5 = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter2 = counter2 + 1
                ElseIf counter2 = 10 Then
                    opmode2_5 = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter2 = counter2 + 1
                ElseIf counter2 = 11 Then
                    opmode4_1 = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter2 = counter2 + 1
                ElseIf counter2 = 12 Then
                    opmode5_5 = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter2 = counter2 + 1
                ElseIf counter2 = 13 Then
                    opmode5_6 = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter2 = counter2 + 1
                ElseIf counter2 = 14 Then
                    opmode5_4 = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter2 = counter2 + 1
                ElseIf counter2 = 15 Then
                    ' opmode3_6 passes Val(text), a Double, instead of the raw text.
                    ' Convert.ToByte then needs the converted result to lie in 0 to 255, or it
                    ' throws.
                    opmode3_6 = Convert.ToByte(formatDataValueReverse(Val(contrl.Text), "1"))
                    counter2 = counter2 + 1
                End If
            End If
        Next
        counter = 0
        counter2 = 0
        ' Counters restart at zero because each page's mapping is numbered from its own first
        ' control.
        For Each contrl As Control In TabControl1.TabPages(1).Controls
            ' Unlike the other pages, this test uses Contains, so any type whose full name
            ' includes the TextBox name also counts here.
            If contrl.GetType().ToString().Contains("System.Windows.Forms.TextBox") Then
                If counter = 0 Then
                    ' RATIO keeps the whole value together with its split low and high bytes from
                    ' loByte and hiByte. All three must be set together so they stay consistent.
                    ' OVERCURR, EXC_POWER and SC_OVERCURR follow the same pattern.
                    RATIO.Value = formatDataValueReverse(contrl.Text, "1")
                    RATIO.LowByte = loByte(RATIO.Value)
                    RATIO.HighByte = hiByte(RATIO.Value)
                    counter = counter + 1
                ElseIf counter = 1 Then
                    OVERCURR.Value = formatDataValueReverse(contrl.Text, "1")
                    OVERCURR.LowByte = loByte(OVERCURR.Value)
                    OVERCURR.HighByte = hiByte(OVERCURR.Value)
                    counter = counter + 1
                ElseIf counter = 2 Then
                    EXC_POWER.Value = formatDataValueReverse(contrl.Text, "1")
                    EXC_POWER.LowByte = loByte(EXC_POWER.Value)
                    EXC_POWER.HighByte = hiByte(EXC_POWER.Value)
                    counter = counter + 1
                ElseIf counter = 3 Then
                    OVL_TIMOUT = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter = counter + 1
                ElseIf counter = 4 Then
                    ' Mains and secondary voltage limits use the "x2" code, and frequency limits
                    ' use "x1".
                    MAINS_LOW = Math.Round(formatDataValueReverse(contrl.Text, "x2"))
                    counter = counter + 1
                ElseIf counter = 5 Then
                    MAINS_HIGH = Math.Round(formatDataValueReverse(contrl.Text, "x2"))
                    counter = counter + 1
                ElseIf counter = 6 Then
                    Mains_Freq_Low = Math.Round(formatDataValueReverse(contrl.Text, "x1"))
                    counter = counter + 1
                ElseIf counter = 7 Then
                    Mains_Freq_High = Math.Round(formatDataValueReverse(contrl.Text, "x1"))
                    counter = counter + 1
                ElseIf counter = 8 Then
                    GEN_LOW = Math.Round(formatDataValueReverse(contrl.Text, "x2"))
                    counter = counter + 1
                ElseIf counter = 9 Then
                    ' The three generator voltage entries here are converted with "1", then
                    ' halved, then rounded. For example, 231 gives 115.5, which rounds to 116,
                    ' while 229 gives 114.5, which rounds to 114 because halves go to the even
                    ' neighbour.
                    GEN_LOW_Warning = Math.Round((formatDataValueReverse(contrl.Text, "1")) / 2)
                    counter = counter + 1
                ElseIf counter = 10 Then
                    GEN_HIGH_Warning = Math.Round((formatDataValueReverse(contrl.Text, "1")) / 2)
                    counter = counter + 1
                ElseIf counter = 11 Then
                    GEN_HIGH = Math.Round((formatDataValueReverse(contrl.Text, "1")) / 2)
                    counter = counter + 1
                ElseIf counter = 12 Then
                    ' The battery limits use the "x0.2" code.
                    BAT_LOW = Math.Round(formatDataValueReverse(contrl.Text, "x0.2"))
                    counter = counter + 1
                ElseIf counter = 13 Then
                    BAT_WARN = Math.Round(formatDataValueReverse(contrl.Text, "x0.2"))
                    counter = counter + 1
                ElseIf counter = 14 Then
                    BAT_STOP = Math.Round(formatDataValueReverse(contrl.Text, "x0.2"))
                    counter = counter + 1
                ElseIf counter = 15 Then
                    ' LINE_TIM uses "x0.5".
                    LINE_TIM = Math.Round(formatDataValueReverse(contrl.Text, "x0.5"))
                    counter = counter + 1
                ElseIf counter = 16 Then
                    GC_TIM = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter = counter + 1
                ElseIf counter = 17 Then
                    MC_TIM = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    ' +2 makes the next TextBox land on counter = 19.
                    counter = counter + 2
                ElseIf counter = 19 Then
                    Reverse_Power_Warning = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter = counter + 1
                ElseIf counter = 20 Then
                    Reverse_Power_Loaddump = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter = counter + 1
                ElseIf counter = 21 Then
                    shed_low = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter = counter + 1
                ElseIf counter = 22 Then
                    shed_high = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    ' +2 makes the next TextBox land on counter = 24.
                    counter = counter + 2
                ElseIf counter = 24 Then
                    SC_OVERCURR.Value = formatDataValueReverse(contrl.Text, "1")
                    SC_OVERCURR.LowByte = loByte(SC_OVERCURR.Value)
                    SC_OVERCURR.HighByte = hiByte(SC_OVERCURR.Value)
                    counter = counter + 1
                ElseIf counter = 25 Then
                    sec_mains_low = Math.Round(formatDataValueReverse(contrl.Text, "x2"))
                    counter = counter + 1
                ElseIf counter = 26 Then
                    sec_mains_high = Math.Round(formatDataValueReverse(contrl.Text, "x2"))
                    counter = counter + 1
                ElseIf counter = 27 Then
                    sec_main_low_freq = Math.Round(formatDataValueReverse(contrl.Text, "x1"))
                    counter = counter + 1
                ElseIf counter = 28 Then
                    sec_main_high_freq = Math.Round(formatDataValueReverse(contrl.Text, "x1"))
                    counter = counter + 1
                ElseIf counter = 29 Then
                    sec_genset_low_volt_shut = Math.Round(formatDataValueReverse(contrl.Text, "x2"))
                    counter = counter + 1
                ElseIf counter = 30 Then
                    sec_gen_low_volt_warn = Math.Round(formatDataValueReverse(contrl.Text, "x2"))
                    counter = counter + 1
                ElseIf counter = 31 Then
                    sec_gen_high_volt_warn = Math.Round(formatDataValueReverse(contrl.Text, "x2"))
                    counter = counter + 1
                ElseIf counter = 32 Then
                    sec_genset_high_volt_shut = Math.Round(formatDataValueReverse(contrl.Text, "x2"))
                    counter = counter + 1
                ElseIf counter = 33 Then
                    ' The unbalance warnings are limited to 0–255 before conversion, so "300"
                    ' becomes "255" and "-4" becomes "0". CInt needs numeric text here, and it
                    ' rounds, so "12.5" compares as 12.
                    txt = contrl.Text
                    If CInt(txt) > 255 Then
                        txt = "255"
                    ElseIf CInt(txt) < 0 Then
                        txt = "0"
                    End If
                    voltUnbalancedWarning = Math.Round(formatDataValueReverse(txt, "1"))
                    counter = counter + 1
                ElseIf counter = 34 Then
                    txt2 = contrl.Text
                    If CInt(txt2) > 255 Then
                        txt2 = "255"
                    ElseIf CInt(txt2) < 0 Then
                        txt2 = "0"
                    End If
                    currUnbalancedWarning = Math.Round(formatDataValueReverse(txt2, "1"))
                    ' After this, counter is 35, which no branch matches, so page 1 maps at most
                    ' 33 TextBoxes.
                    counter = counter + 1
                End If
            ElseIf contrl.GetType().ToString() = "System.Windows.Forms.NumericUpDown" Then
                ' Only the first two NumericUpDowns on page 1 are used. They supply opmode4_2 and
                ' opmode4_3.
                If counter2 = 0 Then
                    opmode4_2 = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter2 = counter2 + 1
                ElseIf counter2 = 1 Then
                    opmode4_3 = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter2 = counter2 + 1
                End If
            End If
        Next
        counter = 0
        counter2 = 0
        ' Page 2 maps up to 47 TextBoxes to engine limits, timers, sender settings and speed
        ' limits, in collection order.
        For Each contrl As Control In TabControl1.TabPages(2).Controls
            If contrl.GetType().ToString() = "System.Windows.Forms.TextBox" Then
                If counter = 0 Then
                    FR_L_STOP = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter = counter + 1
                ElseIf counter = 1 Then
                    FR_L_WARN = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter = counter + 1
                ElseIf counter = 2 Then
                    FR_H_WARN = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter = counter + 1
                ElseIf counter = 3 Then
                    FR_H_STOP = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter = counter + 1
                ElseIf counter = 4 Then
                    ' The oil pressure limits use the "x0.1" code, while the temperature limits
                    ' beside them use "1".
                    OIL_WARN = Math.Round(formatDataValueReverse(contrl.Text, "x0.1"))
                    counter = counter + 1
                ElseIf counter = 5 Then
                    OIL_STOP = Math.Round(formatDataValueReverse(contrl.Text, "x0.1"))
                    counter = counter + 1
                ElseIf counter = 6 Then
                    TEMP_WARN = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter = counter + 1
                ElseIf counter = 7 Then
                    TEMP_STOP = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter = counter + 1
                ElseIf counter = 8 Then
                    OIL_SENSOR = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter = counter + 1
                ElseIf counter = 9 Then
                    TEMP_SENSOR = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter = counter + 1
                ElseIf counter = 10 Then
                    HEAT_TEMP = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter = counter + 1
                ElseIf counter = 11 Then
                    engine_start_delay = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter = counter + 1
                ElseIf counter = 12 Then
                    PREH_TIM = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter = counter + 1
                ElseIf counter = 13 Then
                    START_TIM = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter = counter + 1
                ElseIf counter = 14 Then
                    ST_WT_TIM = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter = counter + 1
                ElseIf counter = 15 Then
                    HEAT_TIM = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter = counter + 1
                ElseIf counter = 16 Then
                    ' COOL_TIM uses "x0.5".
                    COOL_TIM = Math.Round(formatDataValueReverse(contrl.Text, "x0.5"))
                    counter = counter + 1
                ElseIf counter = 17 Then
                    STOP_TIM = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter = counter + 1
                ElseIf counter = 18 Then
                    STARTS = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter = counter + 1
                ElseIf counter = 19 Then
                    choke_timer = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter = counter + 2
                ElseIf counter = 21 Then
                    ' SERV_HOURS uses "x50".
                    SERV_HOURS = Math.Round(formatDataValueReverse(contrl.Text, "x50"))
                    counter = counter + 1
                ElseIf counter = 22 Then
                    SERV_PER = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter = counter + 1
                ElseIf counter = 23 Then
                    IDLE_TIM = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter = counter + 1
                ElseIf counter = 24 Then
                    ' GAS_TIM is stored without Math.Round.
                    GAS_TIM = formatDataValueReverse(contrl.Text, "1")
                    counter = counter + 1
                ElseIf counter = 25 Then
                    low_fuel_warning = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter = counter + 1
                ElseIf counter = 26 Then
                    low_fuel_shutdown = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter = counter + 1
                ElseIf counter = 27 Then
                    fuel_consumption = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    ' The two increments together take counter from 27 to 29, which is the next
                    ' branch, so the following TextBox still feeds crank_cut_freq.
                    counter = counter + 1
                    counter = counter + 1
                ElseIf counter = 29 Then
                    ' crank_cut_freq uses "x0.1".
                    crank_cut_freq = Math.Round(formatDataValueReverse(contrl.Text, "x0.1"))
                    ' +3 moves the next TextBox to the counter = 32 branch.
                    counter = counter + 3
                    ' Bits 2, 3 and 7 are taken from the FUEL_TIM_OR_OPMODE_5 value stored before
                    ' this run, not from a control. They are written back into the same positions
                    ' when that byte is rebuilt on page 6. They are set only if the page reaches
                    ' this TextBox.
                    opmode5_2 = getNthBit(FUEL_TIM_OR_OPMODE_5, 2, 0)
                    opmode5_3 = getNthBit(FUEL_TIM_OR_OPMODE_5, 3, 0)
                    opmode5_7 = getNthBit(FUEL_TIM_OR_OPMODE_5, 7, 0)
                ElseIf counter = 32 Then
                    Low_Rpm_Shutdown = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter = counter + 1
                ElseIf counter = 33 Then
                    Low_Rpm_Warning = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter = counter + 1
                ElseIf counter = 34 Then
                    High_Rpm_Warning = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter = counter + 1
                ElseIf counter = 35 Then
                    High_Rpm_Shutdown = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter = counter + 1
                ElseIf counter = 36 Then
                    Fan_Temp_On = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter = counter + 1
                ElseIf counter = 37 Then
                    Fan_Temp_Off = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter = counter + 1
                ElseIf counter = 38 Then
                    High_Oil_Temp_Warning = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter = counter + 1
                ElseIf counter = 39 Then
                    High_Oil_Temp_Shutdown = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter = counter + 1
                ElseIf counter = 40 Then
                    OIL_TEMP_SENDER_TYPE = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter = counter + 1
                ElseIf counter = 41 Then
                    sec_genset_low_freq_shut = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter = counter + 1
                ElseIf counter = 42 Then
                    sec_genset_low_freq_warn = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter = counter + 1
                ElseIf counter = 43 Then
                    sec_genset_high_freq_warn = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter = counter + 1
                ElseIf counter = 44 Then
                    sec_genset_high_freq_shut = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter = counter + 1
                ElseIf counter = 45 Then
                    SC_RPM_LOW_SHUT = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter = counter + 1
                ElseIf counter = 46 Then
                    SC_RPM_lOW_WARN = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter = counter + 1
                ElseIf counter = 47 Then
                    SC_RPM_HIGH_WARN = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter = counter + 1
                ElseIf counter = 48 Then
                    SC_RPM_HIGH_SHUT = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter = counter + 2
                ElseIf counter = 50 Then
                    ' CANSEL keeps the converted value without Math.Round.
                    CANSEL = formatDataValueReverse(contrl.Text, "1")
                    counter = counter + 1
                ElseIf counter = 51 Then
                    MTR_SPEED = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    ' After +2 the counter is 53, which no branch matches, so later TextBoxes are
                    ' ignored.
                    counter = counter + 2
                End If
            ElseIf contrl.GetType().ToString() = "System.Windows.Forms.NumericUpDown" Then
                ' The five page-2 NumericUpDowns supply opmode1_0, opmode5_1, opmode5_0, opmode3_2
                ' and opmode3_7, in that order.
                If counter2 = 0 Then
                    opmode1_0 = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter2 = counter2 + 1
                ElseIf counter2 = 1 Then
                    opmode5_1 = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter2 = counter2 + 1
                ElseIf counter2 = 2 Then
                    opmode5_0 = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter2 = counter2 + 1
                ElseIf counter2 = 3 Then
                    opmode3_2 = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter2 = counter2 + 1
                ElseIf counter2 = 4 Then
                    opmode3_7 = Math.Round(formatDataValueReverse(contrl.Text, "1"))
                    counter2 = counter2 + 1
                End If
            End If
        Next
        ' On page 3, counter counts ComboBoxes and counter2 indexes WORKOUT. One WORKOUT entry is
        ' filled per group of four ComboBoxes, so WORKOUT needs at least (ComboBox count) \ 4
        ' elements.
        counter = 0
        counter2 = 0
        For Each contrl As Control In TabControl1.TabPages(3).Controls
            ' TextBoxes on this page are matched but deliberately left unread, so they do not
            ' disturb the ComboBox count.
            If contrl.GetType().ToString() = "System.Windows.Forms.TextBox" Then
            ElseIf contrl.GetType().ToString() = "System.Windows.Forms.ComboBox" Then
                Dim cmb As ComboBox
                cmb = CType(contrl, ComboBox)
                If counter Mod 4 = 0 Then
                    ' A mode index maps to multiples of 6 and the day index is added to it. For
                    ' example, mode index 1 and day index 3 give (1 + 1) * 6 + 3 = 15. With no
                    ' selection, SelectedIndex is -1 and the mode part becomes 0.
                    workoutModeHP = (cmb.SelectedIndex + 1) * 6
                ElseIf counter Mod 4 = 1 Then
                    workoutDayHP = cmb.SelectedIndex
                ElseIf counter Mod 4 = 2 Then
                    workoutModeLP = (cmb.SelectedIndex + 1) * 6
                ElseIf counter Mod 4 = 3 Then
                    workoutDayLP = cmb.SelectedIndex
                End If
                ' The low byte is written once the second ComboBox of a group has set the day, and
                ' the high byte once the fourth has. Only then does counter2 move to the next
                ' entry.
                If counter Mod 4 = 1 Then
                    WORKOUT(counter2).LowByte = workoutModeHP + workoutDayHP
                ElseIf counter Mod 4 = 3 Then
                    WORKOUT(counter2).HighByte = workoutModeLP + workoutDayLP
                    counter2 = counter2 + 1
                End If
                counter = counter + 1
            End If
        Next
        ' Starting at 131 lets the ranges below pick the four sender tables directly. TextBoxes
        ' 1–12 fill OIL_TBL, 13–24 TEMP_TBL, 25–36 OIL_TMP_TBL and 37–48 FUEL_LEV_SND_TBL, and
        ' later ones are ignored.
        counter = 131
        For Each contrl As Control In TabControl1.TabPages(4).Controls
            If contrl.GetType().ToString() = "System.Windows.Forms.TextBox" Then
                ' Rewrites the box text itself, so the user sees the normalised value. The text is
                ' rounded to a whole number, and anything longer than five characters is forced to
                ' "0" if negative or "65535" otherwise, before CInt is applied. This keeps values
                ' too large for Integer away from CInt. "-12345" becomes "0", while "99999" passes
                ' the length test and is then cut to "65535".
                contrl.Text = Math.Round(Convert.ToDouble(contrl.Text))
                If contrl.Text.Length > 5 Then
                    contrl.Text = If(contrl.Text.StartsWith("-"), "0", "65535")
                End If
                If Convert.ToInt64(CInt(contrl.Text)) > 65535 Then
                    contrl.Text = "65535"
                End If
                If Convert.ToInt64(CInt(contrl.Text)) < 0 Then
                    contrl.Text = "0"
                End If
                If counter >= 131 And counter <= 142 Then
                    Dim i As Integer
                    ' Each table takes six pairs, with even offsets for Resistor and odd offsets
                    ' for Value. For example, counter 136 gives offset 5, so i = 2 and the value
                    ' goes to OIL_TBL(2).Value.
                    i = (counter - 131) \ 2
                    If (counter - 131) Mod 2 = 0 Then
                        OIL_TBL(i).Resistor = formatDataValueReverse(contrl.Text, CStr(0))
                    Else
                        ' Only the oil pressure table's values use "x0.1". Every other table
                        ' column is converted with the code "0".
                        OIL_TBL(i).Value = formatDataValueReverse(contrl.Text, "x0.1")
                    End If
                ElseIf counter >= 143 And counter <= 154 Then
                    Dim i As Integer
                    i = (counter - 143) \ 2
                    If (counter - 143) Mod 2 = 0 Then
                        TEMP_TBL(i).Resistor = formatDataValueReverse(contrl.Text, CStr(0))
                    Else
                        TEMP_TBL(i).Value = formatDataValueReverse(contrl.Text, CStr(0))
                    End If
                ElseIf counter >= 155 And counter <= 166 Then
                    Dim i As Integer
                    i = (counter - 155) \ 2
                    If (counter - 155) Mod 2 = 0 Then
                        OIL_TMP_TBL(i).Resistor = formatDataValueReverse(contrl.Text, CStr(0))
                    Else
                        OIL_TMP_TBL(i).Value = formatDataValueReverse(contrl.Text, CStr(0))
                    End If
                ElseIf counter >= 167 And counter <= 178 Then
                    Dim i As Integer
                    i = (counter - 167) \ 2
                    If (counter - 167) Mod 2 = 0 Then
                        FUEL_LEV_SND_TBL(i).Resistor = formatDataValueReverse(contrl.Text, CStr(0))
                    Else
                        FUEL_LEV_SND_TBL(i).Value = formatDataValueReverse(contrl.Text, CStr(0))
                    End If
                End If
                counter = counter + 1
            End If
        Next
        ' The six binary fragments of one group of seven ComboBoxes are held here until the
        ' seventh ComboBox combines them.
        Dim Input0135Bin, Input0246Bin, Output01Bin, Output23Bin, Output45Bin, Output67Bin As String
        Input0135Bin = ""
        Input0246Bin = ""
        Output01Bin = ""
        Output23Bin = ""
        Output45Bin = ""
        Output67Bin = ""
        counter = 0
        For Each contrl As Control In TabControl1.TabPages(5).Controls
            If contrl.GetType().ToString() = "System.Windows.Forms.ComboBox" Then
                Dim ksbox As ComboBox
                ksbox = CType(contrl, ComboBox)
                ' The first 49 ComboBoxes form seven groups of seven, numbered counter \ 7 from 0
                ' to 6. Every ComboBox after them is a relay setting, stored at RELAY_CNF(counter
                ' - 49).
                If counter <= 48 Then
                    If counter Mod 7 = 0 Then
                        INDEF_547(counter \ 7) = ksbox.SelectedIndex
                    ElseIf counter Mod 7 = 1 Then
                        ' Prefixing "000" before taking the last two characters fixes the two
                        ' input fields at exactly two characters. For example, if cBIN(1) returns
                        ' "1", the padded "0001" yields "01".
                        Input0135Bin = "000" & cBIN(ksbox.SelectedIndex)
                        Input0135Bin = Input0135Bin.Substring(Input0135Bin.Length - 2, 2)
                    ElseIf counter Mod 7 = 2 Then
                        Input0246Bin = "000" & cBIN(ksbox.SelectedIndex)
                        Input0246Bin = Input0246Bin.Substring(Input0246Bin.Length - 2, 2)
                    ElseIf counter Mod 7 = 3 Then
                        ' The four output fragments are used at whatever length cBIN returns.
                        Output01Bin = cBIN(ksbox.SelectedIndex)
                    ElseIf counter Mod 7 = 4 Then
                        Output23Bin = cBIN(ksbox.SelectedIndex)
                    ElseIf counter Mod 7 = 5 Then
                        Output45Bin = cBIN(ksbox.SelectedIndex)
                    ElseIf counter Mod 7 = 6 Then
                        Output67Bin = cBIN(ksbox.SelectedIndex)
                        ' The group's word is assembled with the outputs first and the two input
                        ' fields last. Convert.ToInt16 with base 2 accepts at most 16 binary
                        ' digits, and a 16-digit string starting with 1 gives a negative value.
                        INDEF(counter \ 7) = Convert.ToInt16(Output67Bin & Output45Bin & Output23Bin & Output01Bin & Input0246Bin & Input0135Bin, 2)
                    End If
                Else
                    RELAY_CNF(counter - 49) = ksbox.SelectedIndex
                End If
                counter = counter + 1
            End If
        Next
        counter = 0
        ' On page 6, the first TextBox is the hour meter. The next seven are taken as raw text,
        ' and after it is handled the opmode bytes are rebuilt.
        For Each contrl As Control In TabControl1.TabPages(6).Controls
            If contrl.GetType().ToString() = "System.Windows.Forms.TextBox" Then
                If counter = 0 Then
                    Dim a As String
                    a = contrl.Text
                    ' A dot is turned into the current culture's decimal separator before
                    ' Convert.ToDecimal, which parses with the current culture.
                    If a.Contains(".") Then
                        a = a.Replace(".", System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)
                    End If
                    Dim total As Decimal
                    Dim alltotal As Int64
                    Try
                        ' Text that cannot be parsed sets the count to 0 and resets the box to
                        ' "0". A value is limited to 0–999999.9 and then multiplied by 100, and
                        ' Convert.ToInt64 rounds halves to even, so 1234.56 becomes 123456.
                        total = Convert.ToDecimal(a)
                        If total < 0 Then
                            total = 0
                        ElseIf Convert.ToDouble(total) > 999999.9 Then
                            total = 999999.9D
                        End If
                        alltotal = Convert.ToInt64(total * 100)
                    Catch ex As Exception
                        alltotal = 0
                        contrl.Text = "0"
                    End Try
                    Dim scnd, hour, total1 As Double
                    Dim mega, efsane, decision As Integer
                    ' The count is split on powers of two. mega holds everything above bit 20,
                    ' efsane bits 12–19, decision bits 4–11 and hour the low four bits. For
                    ' example, 123456 gives efsane 30 (30 * 4096 = 122880), and the remaining 576
                    ' gives decision 36 and hour 0.
                    If alltotal >= 1048576 Then
                        'its more than 20 bits
                        mega = alltotal \ 1048576
                        total1 = alltotal Mod 1048576
                        efsane = (alltotal - mega * 1048576) \ 4096
                        scnd = (alltotal - mega * 1048576) Mod 4096
                        decision = (alltotal - mega * 1048576 - efsane * 4096) \ 16
                        hour = (alltotal - mega * 1048576 - efsane * 4096) Mod 16
                    ElseIf alltotal >= 4096 And alltotal < 1048576 Then
                        'its more than 12 bits
                        efsane = alltotal \ 4096
                        scnd = alltotal Mod 4096
                        decision = (alltotal - efsane * 4096) \ 16
                        hour = (alltotal - efsane * 4096) Mod 16
                    ElseIf alltotal < 4096 Then
                        decision = alltotal \ 16
                        hour = alltotal Mod 16
                    End If
                    ' For hour n, lastDecimal is 16 characters with 16 − n leading ones followed
                    ' by n zeros. For example, hour 3 gives "1111111111111000".
                    Dim lastDecimal As String
                    lastDecimal = ""
                    If hour = 0 Then
                        lastDecimal = "1111111111111111"
                    End If
                    If hour = 1 Then
                        lastDecimal = "1111111111111110"
                    End If
                    If hour = 2 Then
                        lastDecimal = "1111111111111100"
                    End If
                    If hour = 3 Then
                        lastDecimal = "1111111111111000"
                    End If
                    If hour = 4 Then
                        lastDecimal = "1111111111110000"
                    End If
                    If hour = 5 Then
                        lastDecimal = "1111111111100000"
                    End If
                    If hour = 6 Then
                        lastDecimal = "1111111111000000"
                    End If
                    If hour = 7 Then
                        lastDecimal = "1111111110000000"
                    End If
                    If hour = 8 Then
                        lastDecimal = "1111111100000000"
                    End If
                    If hour = 9 Then
                        lastDecimal = "1111111000000000"
                    End If
                    If hour = 10 Then
                        lastDecimal = "1111110000000000"
                    End If
                    If hour = 11 Then
                        lastDecimal = "1111100000000000"
                    End If
                    If hour = 12 Then
                        lastDecimal = "1111000000000000"
                    End If
                    If hour = 13 Then
                        lastDecimal = "1110000000000000"
                    End If
                    If hour = 14 Then
                        lastDecimal = "1100000000000000"
                    End If
                    If hour = 15 Then
                        lastDecimal = "1000000000000000"
                    End If
                    If hour = 16 Then
                        lastDecimal = "0000000000000000"
                    End If
                    ' The first eight characters become HOURS_Byte41 and the last eight become
                    ' HOURS_Byte40. For example, hour 3 gives 255 and 248, and hour 10 gives 252
                    ' and 0.
                    HOURS_Byte41 = Convert.ToByte(lastDecimal.Substring(0, 8), 2)
                    HOURS_Byte40 = Convert.ToByte(lastDecimal.Substring(8, 8), 2)
                    If decision > 0 Then
                        HOURS_Byte42 = Convert.ToByte(decision)
                    Else
                        HOURS_Byte42 = &H0
                    End If
                    If efsane > 0 Then
                        HOURS_Byte43 = Convert.ToByte(efsane)
                    Else
                        HOURS_Byte43 = &H0
                    End If
                    ' The 999999.9 limit keeps mega no larger than 95, because 99999990 \ 1048576
                    ' = 95. Convert.ToByte therefore cannot overflow here, and efsane and decision
                    ' are below 256 by construction.
                    If mega > 0 Then
                        HOURS_Byte44 = Convert.ToByte(mega)
                    Else
                        HOURS_Byte44 = &H0
                    End If

                    counter = counter + 1
                    ' Bits 3, 4 and 5 of OPMODE_3 are always cleared.
                    opmode3_3 = CByte("00")
                    opmode3_4 = CByte("00")
                    opmode3_5 = CByte("00")
                    ' Each byte is built by writing its eight bit fields as text, highest bit
                    ' first, and parsing it in base 2. Every field must print as a single "0" or
                    ' "1", or the parse throws. opmode1_6, opmode1_3, opmode1_1 and opmode2_4 are
                    ' not assigned in this method, so their current values are used. OPMODE_2
                    ' always has bits 3 and 2 cleared by the literal "00".
                    OPMODE_1 = Convert.ToInt16(opmode1_7.ToString & opmode1_6.ToString & opmode1_5.ToString & opmode1_4.ToString & opmode1_3.ToString & opmode1_2.ToString & opmode1_1.ToString & opmode1_0.ToString, 2)
                    OPMODE_2 = Convert.ToInt16(opmode2_7.ToString & opmode2_6.ToString & opmode2_5.ToString & opmode2_4.ToString & "00" & opmode2_1.ToString & opmode2_0.ToString, 2)
                    ' The two-character fields cevrilen2Opmode3_01 and cevrilen2Opmode4_67 fill
                    ' the lowest two bits of OPMODE_3 and the highest two bits of OPMODE_4.
                    OPMODE_3 = Convert.ToInt16(opmode3_7.ToString & opmode3_6.ToString & opmode3_5.ToString & opmode3_4.ToString & opmode3_3.ToString & opmode3_2.ToString & cevrilen2Opmode3_01.ToString, 2)
                    OPMODE_4 = Convert.ToInt16(cevrilen2Opmode4_67 & opmode4_5.ToString & opmode4_4.ToString & opmode4_3.ToString & opmode4_2.ToString & opmode4_1.ToString & opmode4_0.ToString, 2)
                    FUEL_TIM_OR_OPMODE_5 = Convert.ToInt16(opmode5_7.ToString & opmode5_6.ToString & opmode5_5.ToString & opmode5_4.ToString & opmode5_3.ToString & opmode5_2.ToString & opmode5_1.ToString & opmode5_0.ToString, 2)
                ElseIf counter = 1 Then
                    ' The six telephone entries and SIID are stored as typed, without conversion.
                    ' An eighth or later TextBox is ignored.
                    TELNO1 = contrl.Text
                    counter = counter + 1
                ElseIf counter = 2 Then
                    TELNO2 = contrl.Text
                    counter = counter + 1
                ElseIf counter = 3 Then
                    TELNO3 = contrl.Text
                    counter = counter + 1
                ElseIf counter = 4 Then
                    TELNO4 = contrl.Text
                    counter = counter + 1
                ElseIf counter = 5 Then
                    TELNO5 = contrl.Text
                    counter = counter + 1
                ElseIf counter = 6 Then
                    TELNO6 = contrl.Text
                    counter = counter + 1
                ElseIf counter = 7 Then
                    SIID = contrl.Text
                    counter = counter + 1
                End If
            End If
        Next
        ' Called only after all seven pages have been read, so it sees every updated field.
        overWriteProgramMessage527()
    End Sub
End Class
