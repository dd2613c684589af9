' Reads the values typed or selected on the parameter form's seven tab pages back into shared
' variables, then calls overWriteProgramMessage527. Each page is walked in its Controls order with
' a position counter, and each text box or combo box is matched to a variable purely by its
' position. Most text values pass through formatDataValueReverse with a scale token and are then
' narrowed with CByte, CInt or Convert. Single-bit opmode values gathered on several pages are
' joined into binary strings and parsed into the OPMODE and FUEL_TIM_OR_OPMODE_5 bytes on the last
' page, and the hours entry there is split into five bytes. The pages must be read in this order
' because the last page combines bits set on earlier ones, and any conversion that throws ends the
' method before the final call.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Partial Public Class frmParameters519
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes no arguments and returns nothing: its results are the shared variables it assigns, and
    ''' some page 4 text boxes whose text it rewrites. Nothing here catches a conversion error
    ''' except the hours parse on page 6, so bad text in any other slot throws out of the method.
    ''' </summary>
    Private Sub restoreParameters()
        Dim ctl As System.Windows.Forms.Control
        Dim combo As System.Windows.Forms.ComboBox
        Dim c, d, e, f, g, h As String
        ' Each sender-fault pair starts as "00", so a pair whose text box is never reached adds 00
        ' to Sender_Fail0.
        Dim Sender_Fail1 As String = "00"
        Dim Sender_Fail2 As String = "00"
        Dim Sender_Fail3 As String = "00"
        Dim Sender_Fail4 As String = "00"
        Dim Warning_Index As Boolean
        Dim metin As String
        Dim index As Integer = 0
        Dim index2 As Integer = 0
        Warning_Index = False
        index = 0
        ' index counts text boxes in the order the page's Controls collection holds them, so
        ' adding, removing or reordering a text box shifts every later assignment. The exact
        ' full-name test means a control of a class derived from TextBox is not counted. Once
        ' index passes 35 no branch matches and index stops moving, so any later text boxes are
        ' ignored.
        For Each ctl In Me.TabControl1.TabPages(0).Controls
            If ctl.GetType.ToString = "System.Windows.Forms.TextBox" Then
                If index = 0 Then
                    ' CByte rounds halves to even and throws OverflowException for results outside
                    ' 0 to 255. The same applies to every CByte slot below.
                    lcd_contrast = CByte(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 1 Then
                    secondaryLang = CByte(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 2 Then
                    opmode1_4 = CByte(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 3 Then
                    ' Kept without CByte, and its binary form is cut to the last two characters,
                    ' which become bits 7 and 6 of OPMODE_4 on page 6. Substring throws if
                    ' LongToBinary returns fewer than two characters.
                    opmode4_67 = formatDataValueReverse(ctl.Text, "1")
                    cevrilen1Opmode4_67 = LongToBinary(opmode4_67, True)
                    cevrilen2Opmode4_67 = cevrilen1Opmode4_67.Substring(cevrilen1Opmode4_67.Length - 2, 2)
                    index = index + 1
                ElseIf index = 4 Then
                    HOLDOFF = CByte(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 5 Then
                    HORN_TIM = CByte(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 6 Then
                    opmode1_7 = CByte(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 7 Then
                    opmode1_2 = CByte(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 8 Then
                    opmode1_5 = CByte(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 9 Then
                    ExerStartDay = CByte(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 10 Then
                    ExerDuration = CByte(formatDataValueReverse(ctl.Text, "x10"))
                    index = index + 1
                ElseIf index = 11 Then
                    opmode2_1 = CByte(formatDataValueReverse(ctl.Text, "1"))
                    cevrilen1Opmode2_1 = LongToBinary(opmode2_1, True)
                    ' Only the last binary character is kept. It becomes bit 1 of OPMODE_2 when
                    ' page 6 is read.
                    cevrilen2Opmode2_1 = cevrilen1Opmode2_1.Substring(cevrilen1Opmode2_1.Length - 1, 1)
                    index = index + 1
                ElseIf index = 12 Then
                    opmode3_01 = formatDataValueReverse(ctl.Text, "1")
                    cevrilen1Opmode3_01 = LongToBinary(opmode3_01, True)
                    cevrilen2Opmode3_01 = cevrilen1Opmode3_01.Substring(cevrilen1Opmode3_01.Length - 2, 2)
                    index = index + 1
                ElseIf index = 13 Then
                    opmode4_0 = CByte(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 14 Then
                    opmode2_0 = CByte(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 15 Then
                    opmode2_6 = CByte(formatDataValueReverse(ctl.Text, "1"))
                    ' index jumps by two, so the next text box lands in slot 17 and no text box is
                    ' ever matched to slot 16. The same jump happens after slot 24.
                    index = index + 2
                ElseIf index = 17 Then
                    MOD_ADDRESS = formatDataValueReverse(ctl.Text, "1")
                    index = index + 1
                ElseIf index = 18 Then
                    opmode4_4 = CByte(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 19 Then
                    opmode4_5 = CByte(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 20 Then
                    MAX_RUNTIM = CByte(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 21 Then
                    CLK_ADJ = CByte(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 22 Then
                    VOLT_HYST = CByte(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 23 Then
                    opmode2_5 = CByte(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 24 Then
                    crank_teeth_count = CByte(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 2
                ElseIf index = 26 Then
                    fuel_pump_low_lim = CByte(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 27 Then
                    fuel_pump_high_lim = CByte(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 28 Then
                    OilPressSndFault = CByte(formatDataValueReverse(ctl.Text, "1"))
                    ' Values 0 and 1 are padded to "00" or "01" directly. Larger values keep the
                    ' last two characters of their binary form, so 2 gives "10" and 3 gives "11"
                    ' if LongToBinary yields plain binary digits.
                    If OilPressSndFault = 0 Or OilPressSndFault = 1 Then
                        Sender_Fail1 = "0" & OilPressSndFault
                    Else
                        Sender_Fail1 = LongToBinary(OilPressSndFault, True)
                        Sender_Fail1 = Sender_Fail1.Substring(Sender_Fail1.Length - 2, 2)
                    End If
                    index = index + 1
                ElseIf index = 29 Then
                    TempSndFault = CByte(formatDataValueReverse(ctl.Text, "1"))
                    If TempSndFault = 0 Or TempSndFault = 1 Then
                        Sender_Fail3 = "0" & TempSndFault
                    Else
                        Sender_Fail3 = LongToBinary(TempSndFault, True)
                        Sender_Fail3 = Sender_Fail3.Substring(Sender_Fail3.Length - 2, 2)
                    End If
                    index = index + 1
                ElseIf index = 30 Then
                    FuelLevSndFault = CByte(formatDataValueReverse(ctl.Text, "1"))
                    If FuelLevSndFault = 0 Or FuelLevSndFault = 1 Then
                        Sender_Fail2 = "0" & FuelLevSndFault
                    Else
                        Sender_Fail2 = LongToBinary(FuelLevSndFault, True)
                        Sender_Fail2 = Sender_Fail2.Substring(Sender_Fail2.Length - 2, 2)
                    End If
                    index = index + 1
                ElseIf index = 31 Then
                    OilTempSndFault = CByte(formatDataValueReverse(ctl.Text, "1"))
                    If OilTempSndFault = 0 Or OilTempSndFault = 1 Then
                        Sender_Fail4 = "0" & OilTempSndFault
                    Else
                        Sender_Fail4 = LongToBinary(OilTempSndFault, True)
                        Sender_Fail4 = Sender_Fail4.Substring(Sender_Fail4.Length - 2, 2)
                    End If
                    index = index + 1
                ElseIf index = 32 Then
                    opmode5_5 = CByte(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 33 Then
                    opmode5_6 = CByte(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 34 Then
                    opmode5_4 = CByte(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 35 Then
                    ' Val reads only the leading numeric part of the text ("7abc" gives 7, "abc"
                    ' gives 0), so this slot does not throw on trailing letters the way the CByte
                    ' slots can.
                    opmode3_6 = Convert.ToByte(formatDataValueReverse(Val(ctl.Text), "1"))
                    index = index + 1
                End If
                ' Recomputed after every text box, so only the value after the last one matters.
                ' The four two-character pairs form one 8-bit string: Sender_Fail4 "00",
                ' Sender_Fail2 "01", Sender_Fail3 "00", Sender_Fail1 "01" give "00010001", which
                ' is 17.
                Sender_Fail0 = Convert.ToInt16(Sender_Fail4 & Sender_Fail2 & Sender_Fail3 & Sender_Fail1, 2)
            End If
        Next

        index = 0
        ' This page follows the same positional rule. Its type test uses Contains rather than
        ' equality, so any control whose full type name includes that text is counted.
        For Each ctl In Me.TabControl1.TabPages(1).Controls
            If ctl.GetType.ToString.Contains("System.Windows.Forms.TextBox") Then
                If index = 0 Then
                    ' Two-byte values keep the full number in Value and store the loByte and
                    ' hiByte results in LowByte and HighByte. OVERCURR, EXC_POWER and SC_OVERCURR
                    ' below follow the same three steps.
                    RATIO.Value = formatDataValueReverse(ctl.Text, "1")
                    RATIO.LowByte = loByte(RATIO.Value)
                    RATIO.HighByte = hiByte(RATIO.Value)
                    index = index + 1
                ElseIf index = 1 Then
                    OVERCURR.Value = formatDataValueReverse(ctl.Text, "1")
                    OVERCURR.LowByte = loByte(OVERCURR.Value)
                    OVERCURR.HighByte = hiByte(OVERCURR.Value)
                    index = index + 1
                ElseIf index = 2 Then
                    EXC_POWER.Value = formatDataValueReverse(ctl.Text, "1")
                    EXC_POWER.LowByte = loByte(EXC_POWER.Value)
                    EXC_POWER.HighByte = hiByte(EXC_POWER.Value)
                    index = index + 1
                ElseIf index = 3 Then
                    OVL_TIMOUT = CByte(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 4 Then
                    GEN_LOW = CByte(formatDataValueReverse(ctl.Text, "x2"))
                    index = index + 1
                ElseIf index = 5 Then
                    ' The formatted value is halved before CByte, which rounds halves to even. A
                    ' result of 231 becomes 115.5 and then 116, while 229 becomes 114.5 and then
                    ' 114.
                    GEN_LOW_Warning = CByte(formatDataValueReverse(ctl.Text, "1") / 2)
                    index = index + 1
                ElseIf index = 6 Then
                    GEN_HIGH_Warning = CByte(formatDataValueReverse(ctl.Text, "1") / 2)
                    index = index + 1
                ElseIf index = 7 Then
                    GEN_HIGH = CByte(formatDataValueReverse(ctl.Text, "1") / 2)
                    index = index + 1
                ElseIf index = 8 Then
                    BAT_LOW = CByte(formatDataValueReverse(ctl.Text, "x0.2"))
                    index = index + 1
                ElseIf index = 9 Then
                    BAT_WARN = CByte(formatDataValueReverse(ctl.Text, "x0.2"))
                    index = index + 1
                ElseIf index = 10 Then
                    BAT_STOP = CByte(formatDataValueReverse(ctl.Text, "x0.2"))
                    index = index + 1
                ElseIf index = 11 Then
                    GC_TIM = CByte(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 12 Then
                    ' These slots use CInt, so they accept values above 255. CInt also rounds
                    ' halves to even.
                    Reverse_Power_Warning = CInt(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 13 Then
                    Reverse_Power_Loaddump = CInt(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 14 Then
                    shed_low = CInt(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 15 Then
                    shed_high = CInt(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 16 Then
                    opmode4_3 = CByte(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 17 Then
                    SC_OVERCURR.Value = formatDataValueReverse(ctl.Text, "1")
                    SC_OVERCURR.LowByte = loByte(SC_OVERCURR.Value)
                    SC_OVERCURR.HighByte = hiByte(SC_OVERCURR.Value)
                    index = index + 1
                ElseIf index = 18 Then
                    sec_genset_low_volt_shut = CByte(formatDataValueReverse(ctl.Text, "x2"))
                    index = index + 1
                ElseIf index = 19 Then
                    sec_gen_low_volt_warn = CByte(formatDataValueReverse(ctl.Text, "x2"))
                    index = index + 1
                ElseIf index = 20 Then
                    sec_gen_high_volt_warn = CByte(formatDataValueReverse(ctl.Text, "x2"))
                    index = index + 1
                ElseIf index = 21 Then
                    sec_genset_high_volt_shut = CByte(formatDataValueReverse(ctl.Text, "x2"))
                    index = index + 1
                ElseIf index = 22 Then
                    ' The raw text is clamped to 0 to 255 before formatting, so "300" is stored as
                    ' 255 and "-4" as 0. Text that CInt cannot read throws InvalidCastException
                    ' here.
                    metin = ctl.Text
                    If CInt(metin) > 255 Then
                        metin = "255"
                    ElseIf CInt(metin) < 0 Then
                        metin = "0"
                    End If
                    voltUnbalancedWarning = CByte(formatDataValueReverse(metin, "1"))
                    index = index + 1
                ElseIf index = 23 Then
                    metin = ctl.Text
                    If CInt(metin) > 255 Then
                        metin = "255"
                    ElseIf CInt(metin) < 0 Then
                        metin = "0"
                    End If
                    currUnbalancedWarning = CByte(formatDataValueReverse(metin, "1"))
                    index = index + 1
                End If
            End If
        Next

        index = 0
        ' Page 2 uses the same exact-type, positional matching. Slots 27 and 28 are both consumed
        ' by one text box.
        For Each ctl In Me.TabControl1.TabPages(2).Controls
            If ctl.GetType.ToString = "System.Windows.Forms.TextBox" Then
                If index = 0 Then
                    FR_L_STOP = CByte(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 1 Then
                    FR_L_WARN = CByte(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 2 Then
                    FR_H_WARN = CByte(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 3 Then
                    FR_H_STOP = CByte(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 4 Then
                    OIL_WARN = CByte(formatDataValueReverse(ctl.Text, "x0.1"))
                    index = index + 1
                ElseIf index = 5 Then
                    OIL_STOP = CByte(formatDataValueReverse(ctl.Text, "x0.1"))
                    index = index + 1
                ElseIf index = 6 Then
                    TEMP_WARN = CByte(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 7 Then
                    TEMP_STOP = CByte(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 8 Then
                    OIL_SENSOR = CByte(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 9 Then
                    TEMP_SENSOR = CByte(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 10 Then
                    HEAT_TEMP = CByte(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 11 Then
                    engine_start_delay = CInt(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 12 Then
                    PREH_TIM = CByte(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 13 Then
                    START_TIM = CByte(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 14 Then
                    ST_WT_TIM = CByte(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 15 Then
                    HEAT_TIM = CByte(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 16 Then
                    COOL_TIM = CByte(formatDataValueReverse(ctl.Text, "x0.5"))
                    index = index + 1
                ElseIf index = 17 Then
                    STOP_TIM = CByte(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 18 Then
                    STARTS = CByte(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 19 Then
                    choke_timer = CByte(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1

                ElseIf index = 20 Then
                    opmode1_0 = CByte(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 21 Then
                    SERV_HOURS = CByte(formatDataValueReverse(ctl.Text, "x50"))
                    index = index + 1
                ElseIf index = 22 Then
                    SERV_PER = CByte(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 23 Then
                    IDLE_TIM = CByte(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 24 Then
                    ' GAS_TIM, CANSEL, MOD_ADDRESS and the opmode4_67 and opmode3_01 values are
                    ' assigned without an explicit narrowing. Option Strict Off applies the
                    ' implicit conversion to each variable's declared type.
                    GAS_TIM = formatDataValueReverse(ctl.Text, "1")
                    index = index + 1
                ElseIf index = 25 Then
                    low_fuel_warning = CByte(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 26 Then
                    low_fuel_shutdown = CByte(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 27 Then

                    fuel_consumption = CByte(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                    ' The second increment makes the next text box land in slot 29, so slot 28 has
                    ' no text box.
                    index = index + 1
                ElseIf index = 29 Then

                    crank_cut_freq = CByte(formatDataValueReverse(ctl.Text, "x0.1"))
                    index = index + 1
                ElseIf index = 30 Then

                    opmode5_1 = CByte(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 31 Then

                    opmode5_0 = CByte(formatDataValueReverse(ctl.Text, "1"))
                    ' These three bits are read from FUEL_TIM_OR_OPMODE_5 as it stands before page
                    ' 6 rebuilds it, so they carry over from its earlier value rather than from
                    ' any text box.
                    opmode5_2 = getNthBit(FUEL_TIM_OR_OPMODE_5, 2, 0)
                    opmode5_3 = getNthBit(FUEL_TIM_OR_OPMODE_5, 3, 0)
                    opmode5_7 = getNthBit(FUEL_TIM_OR_OPMODE_5, 7, 0)
                    index = index + 1
                ElseIf index = 32 Then

                    Low_Rpm_Shutdown = CInt(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 33 Then

                    Low_Rpm_Warning = CInt(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 34 Then

                    High_Rpm_Warning = CInt(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 35 Then

                    High_Rpm_Shutdown = CInt(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 36 Then

                    Fan_Temp_On = CInt(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 37 Then

                    Fan_Temp_Off = CInt(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 38 Then

                    High_Oil_Temp_Warning = CInt(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 39 Then

                    High_Oil_Temp_Shutdown = CInt(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 40 Then
                    OIL_TEMP_SENDER_TYPE = CByte(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 41 Then
                    sec_genset_low_freq_shut = CByte(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 42 Then
                    sec_genset_low_freq_warn = CByte(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 43 Then
                    sec_genset_high_freq_warn = CByte(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 44 Then
                    sec_genset_high_freq_shut = CByte(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1

                ElseIf index = 45 Then
                    SC_RPM_LOW_SHUT = CInt(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 46 Then
                    SC_RPM_lOW_WARN = CInt(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 47 Then
                    SC_RPM_HIGH_WARN = CInt(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 48 Then
                    SC_RPM_HIGH_SHUT = CInt(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 49 Then
                    opmode3_2 = CByte(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 50 Then
                    CANSEL = formatDataValueReverse(ctl.Text, "1")
                    index = index + 1

                ElseIf index = 51 Then
                    MTR_SPEED = CByte(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                ElseIf index = 52 Then
                    opmode3_7 = CByte(formatDataValueReverse(ctl.Text, "1"))
                    index = index + 1
                End If
            End If
        Next

        index = 0
        index2 = 0
        ' Text boxes on this page are skipped and index counts combo boxes only, in groups of
        ' four: first hour, first minute, second hour, second minute. index2 picks the WORKOUT
        ' entry each group fills.
        For Each ctl In Me.TabControl1.TabPages(3).Controls
            If ctl.GetType.ToString = "System.Windows.Forms.TextBox" Then

            ElseIf ctl.GetType.ToString = "System.Windows.Forms.ComboBox" Then
                ' This assignment of a Control to a ComboBox variable compiles only because Option
                ' Strict Off allows the implicit narrowing cast.
                combo = ctl
                ' Locals declared inside a loop without an initializer keep their value between
                ' iterations. That is how the hour set on one combo box is still present when the
                ' matching minute box is read.
                Dim girhour1 As Integer
                Dim girhour2 As Integer
                Dim girminute1 As Integer
                Dim girminute2 As Integer
                If index Mod 4 = 0 Then 'ilk saat gir
                    ' Hour index 2 gives (2+1)*6 = 18, and minute index 3 then gives a stored byte
                    ' of 18+3 = 21. A combo box with no selection has SelectedIndex -1, which
                    ' makes the hour part 0.
                    girhour1 = (combo.SelectedIndex + 1) * 6
                ElseIf index Mod 4 = 1 Then 'ilk dakika gir
                    girminute1 = combo.SelectedIndex
                ElseIf index Mod 4 = 2 Then 'ikinci saat gir
                    girhour2 = (combo.SelectedIndex + 1) * 6
                ElseIf index Mod 4 = 3 Then 'ikinci dakika gir
                    girminute2 = combo.SelectedIndex
                End If
                If index Mod 4 = 1 Then
                    ' The low byte is written at the minute box of the first pair, and the high
                    ' byte at the minute box of the second pair. The WORKOUT entry then advances.
                    WORKOUT(index2).LowByte = girhour1 + girminute1
                ElseIf index Mod 4 = 3 Then
                    WORKOUT(index2).HighByte = girhour2 + girminute2
                    index2 = index2 + 1

                End If
                index = index + 1
            End If
        Next

        index = 131
        ' Counting starts at 131 so the ranges below name their table slots directly. Every text
        ' box advances index, including those past 178, which map nowhere.
        For Each ctl In Me.TabControl1.TabPages(4).Controls
            If ctl.GetType.ToString = "System.Windows.Forms.TextBox" Then
                ctl.Text = CStr(Math.Round(Convert.ToDouble(ctl.Text)))
                ' Entries longer than five characters are set to the nearest limit, 0 when negative
                ' and 65535 otherwise, before the range checks below.
                If ctl.Text.Length > 5 Then
                    If ctl.Text.StartsWith("-") Then
                        ctl.Text = "0"
                    Else
                        ctl.Text = "65535"
                    End If
                End If
                ' After the length cap the text has at most five characters, so CInt cannot
                ' overflow. "99999" becomes "65535" here, and "-9999" becomes "0" on the next
                ' check.
                If Convert.ToInt64(CInt(ctl.Text)) > 65535 Then
                    ctl.Text = "65535"
                End If
                If Convert.ToInt64(CInt(ctl.Text)) < 0 Then
                    ctl.Text = "0"
                End If
                ' Each table takes twelve text boxes in alternating Resistor and Value order,
                ' giving six entries. For example, index 136 gives entry (136-131)\2 = 2, and an
                ' odd offset of 5 means OIL_TBL(2).Value.
                If index >= 131 And index <= 142 Then
                    Dim countTemp As Integer = (index - 131) \ 2
                    If CInt(((index - 131)) Mod 2) = 0 Then
                        ' The scale argument is the number 0 here but the string "x0.1" for
                        ' OIL_TBL values. Option Strict Off lets either kind of argument compile.
                        OIL_TBL(countTemp).Resistor = formatDataValueReverse(ctl.Text, 0)
                    Else
                        OIL_TBL(countTemp).Value = formatDataValueReverse(ctl.Text, "x0.1")
                    End If
                ElseIf index >= 143 And index <= 154 Then
                    Dim countTemp As Integer = (index - 143) \ 2
                    If CInt((index - 143) Mod 2) = 0 Then
                        TEMP_TBL(countTemp).Resistor = formatDataValueReverse(ctl.Text, 0)
                    Else
                        TEMP_TBL(countTemp).Value = formatDataValueReverse(ctl.Text, 0)
                    End If
                ElseIf index >= 155 And index <= 166 Then
                    Dim countTemp As Integer = (index - 155) \ 2
                    If CInt(((index - 155)) Mod 2) = 0 Then
                        OIL_TMP_TBL(countTemp).Resistor = formatDataValueReverse(ctl.Text, 0)
                    Else
                        OIL_TMP_TBL(countTemp).Value = formatDataValueReverse(ctl.Text, 0)
                    End If
                ElseIf index >= 167 And index <= 178 Then
                    Dim countTemp As Integer = (index - 167) \ 2
                    If CInt(((index - 167)) Mod 2) = 0 Then
                        FUEL_LEV_SND_TBL(countTemp).Resistor = formatDataValueReverse(ctl.Text, 0)
                    Else
                        FUEL_LEV_SND_TBL(countTemp).Value = formatDataValueReverse(ctl.Text, 0)
                    End If
                End If
                index = index + 1
            End If
        Next

        ' c through h are declared outside the loop and reset here. They must keep their values
        ' across the six combo boxes of a group until the sixth one assembles INDEF.
        c = ""
        d = ""
        e = ""
        f = ""
        g = ""
        h = ""
        index = 0
        For Each ctl In Me.TabControl1.TabPages(5).Controls
            If ctl.GetType.ToString = "System.Windows.Forms.ComboBox" Then
                combo = ctl
                ' The first 49 combo boxes form seven groups of seven, and index \ 7 picks the
                ' group from 0 to 6. For example, index 23 is group 3 with position 23 Mod 7 = 2,
                ' which fills d.
                If index <= 48 Then
                    Select Case index Mod 7
                        Case 0
                            INDEF_547(index \ 7) = combo.SelectedIndex
                        Case 1
                            ' Prefixing "000" and keeping the last two characters pads the cBIN
                            ' text to two characters. A result of "1" becomes "0001" and then
                            ' "01".
                            c = "000" & cBIN(combo.SelectedIndex)
                            c = c.Substring(c.Length - 2, 2)
                        Case 2
                            d = "000" & cBIN(combo.SelectedIndex)
                            d = d.Substring(d.Length - 2, 2)
                        Case 3
                            e = cBIN(combo.SelectedIndex)
                        Case 4
                            f = cBIN(combo.SelectedIndex)
                        Case 5
                            g = cBIN(combo.SelectedIndex)
                        Case 6
                            h = cBIN(combo.SelectedIndex)
                            ' Only the seventh box of a group writes INDEF. The string is ordered
                            ' h g f e d c, so c supplies the least significant bits, and it
                            ' depends on the earlier six boxes of the same group having been read
                            ' first.
                            INDEF(index \ 7) = Convert.ToInt16(h & g & f & e & d & c, 2)
                    End Select
                Else
                    ' Combo boxes from index 49 on fill RELAY_CNF in order, so index 49 is
                    ' RELAY_CNF(0).
                    RELAY_CNF(index - 49) = CByte(combo.SelectedIndex)
                End If
                index = index + 1

            End If
        Next

        index = 0
        For Each ctl In Me.TabControl1.TabPages(6).Controls
            If ctl.GetType.ToString = "System.Windows.Forms.TextBox" Then
                If index = 0 Then
                    ' Only the first text box goes through this long branch. The others are phone
                    ' numbers and SIID, copied as raw text.
                    Dim virguledenYaz1 As String = ctl.Text
                    ' Any "," is turned into "." and the text is read with the invariant culture,
                    ' so either mark gives a fractional value whatever the machine's culture.
                    If virguledenYaz1.Contains(",") = True Then
                        virguledenYaz1 = virguledenYaz1.Replace(",", ".")
                    End If
                    Dim convertedVal As Decimal
                    Dim convertedVal2 As Long
                    ' The value is clamped to 0 to 999999.9 and scaled by 100, and Convert.ToInt64
                    ' rounds halves to even: 12.345 gives 1234.5 and then 1234. Text that cannot
                    ' be parsed leaves 0 and puts "0" back in the box.
                    Try
                        convertedVal = Convert.ToDecimal(virguledenYaz1, System.Globalization.CultureInfo.InvariantCulture)
                        If convertedVal < 0.0 Then
                            convertedVal = 0.0
                        ElseIf convertedVal > 999999.9 Then
                            convertedVal = 9999999.0 / 10
                        End If
                        convertedVal2 = Convert.ToInt64(convertedVal * 100)

                    Catch ex As Exception
                        convertedVal2 = 0
                        ctl.Text = CStr(0)
                    End Try

                    Dim quoter As Integer 'turtar yeri için degisken
                    Dim remainderQuoter As Double  '400 lük alanın kalanı uydurdugum degisken adıyla
                    Dim quoter0 As Integer 'onlar yeri için bölüm
                    Dim remainderQuoter0 As Double 'onluk alanın kalanı
                    Dim quoter0100 As Integer 'birler yeri için bölüm
                    Dim remainderQuoter0100 As Double


                    ' The scaled value is split as quoter*1048576 + quoter0*4096 + quoter0100*16 +
                    ' remainder. quoter0 and quoter0100 each stay below 256, and the clamp keeps
                    ' quoter at most 95 (99999990 \ 1048576), so every Convert.ToByte below fits.
                    If (convertedVal2 >= 1048576) Then
                        '1048576=2^20 (birinci byte yolmayı atlıyor)
                        quoter = CInt(convertedVal2 \ 1048576)
                        remainderQuoter = convertedVal2 Mod 1048576
                        quoter0 = CInt((convertedVal2 - quoter * 1048576) \ 4096)
                        remainderQuoter0 = (convertedVal2 - quoter * 1048576) Mod 4096

                        quoter0100 = CInt((convertedVal2 - quoter * 1048576 - quoter0 * 4096) \ 16)
                        remainderQuoter0100 = (convertedVal2 - quoter * 1048576 - quoter0 * 4096) Mod 16
                    ElseIf ((convertedVal2 >= 4096) And (convertedVal2 < 1048576)) Then
                        '4096=2^12 (ikinci byte yolmayı atlıyor)
                        quoter0 = CInt(convertedVal2 \ 4096)
                        ' Example: "1234.5" gives 123450. 123450 \ 4096 = 30 leaves 570, 570 \ 16
                        ' = 35 leaves 10, so the bytes are 0, 30 and 35 with a remainder of 10.
                        remainderQuoter0 = convertedVal2 Mod 4096
                        quoter0100 = CInt((convertedVal2 - quoter0 * 4096) \ 16)
                        remainderQuoter0100 = (convertedVal2 - quoter0 * 4096) Mod 16
                    ElseIf (convertedVal2 < 4096) Then
                        ' Below 4096 quoter and quoter0 keep their initial 0, so HOURS_Byte44 and
                        ' HOURS_Byte43 are written as 0.
                        quoter0100 = CInt(convertedVal2 \ 16)
                        remainderQuoter0100 = convertedVal2 Mod 16

                    End If

                    Dim tempVar As String = ""

                    ' The remainder r, from 0 to 15, selects a 16-character pattern of ones
                    ' followed by r zeros. A remainder of 10 gives "1111110000000000".
                    If (remainderQuoter0100 = 0) Then tempVar = "1111111111111111"
                    If (remainderQuoter0100 = 1) Then tempVar = "1111111111111110"
                    If (remainderQuoter0100 = 2) Then tempVar = "1111111111111100"
                    If (remainderQuoter0100 = 3) Then tempVar = "1111111111111000"
                    If (remainderQuoter0100 = 4) Then tempVar = "1111111111110000"
                    If (remainderQuoter0100 = 5) Then tempVar = "1111111111100000"
                    If (remainderQuoter0100 = 6) Then tempVar = "1111111111000000"
                    If (remainderQuoter0100 = 7) Then tempVar = "1111111110000000"
                    If (remainderQuoter0100 = 8) Then tempVar = "1111111100000000"
                    If (remainderQuoter0100 = 9) Then tempVar = "1111111000000000"
                    If (remainderQuoter0100 = 10) Then tempVar = "1111110000000000"
                    If (remainderQuoter0100 = 11) Then tempVar = "1111100000000000"
                    If (remainderQuoter0100 = 12) Then tempVar = "1111000000000000"
                    If (remainderQuoter0100 = 13) Then tempVar = "1110000000000000"
                    If (remainderQuoter0100 = 14) Then tempVar = "1100000000000000"
                    If (remainderQuoter0100 = 15) Then tempVar = "1000000000000000"
                    If (remainderQuoter0100 = 16) Then tempVar = "0000000000000000"
                    ' The first eight characters give HOURS_Byte41 and the last eight give
                    ' HOURS_Byte40. The remainder of 10 yields 252 and 0, and a remainder of 0
                    ' (including a failed parse) yields 255 and 255.
                    HOURS_Byte41 = Convert.ToInt16(tempVar.Substring(0, 8), 2)
                    HOURS_Byte40 = Convert.ToInt16(tempVar.Substring(8, 8), 2)
                    If quoter0100 > 0 Then
                        HOURS_Byte42 = Convert.ToByte(quoter0100)
                    Else
                        HOURS_Byte42 = 0
                    End If
                    If quoter0 > 0 Then
                        HOURS_Byte43 = Convert.ToByte(quoter0)
                    Else
                        HOURS_Byte43 = 0
                    End If
                    If quoter > 0 Then
                        HOURS_Byte44 = Convert.ToByte(quoter)
                    Else
                        HOURS_Byte44 = 0
                    End If
                    index = index + 1

                    ' These set opmode1_3 and opmode1_6, which no text box fills. Those positions
                    ' of OPMODE_1 are therefore always 0 when it is assembled below.
                    opmode1_3 = "0"
                    opmode1_6 = "0"

                    Try

                        ' Each Convert.ToInt16 call parses its string as base 2, so every piece
                        ' must print as "0" or "1". A field holding 2 or more throws a
                        ' FormatException. The Catch passes it on, so the method ends before the
                        ' program message is rebuilt.
                        FUEL_TIM_OR_OPMODE_5 = Convert.ToInt16(opmode5_7.ToString & opmode5_6.ToString & opmode5_5.ToString & opmode5_4.ToString & opmode5_3.ToString & opmode5_2.ToString & opmode5_1.ToString & opmode5_0.ToString, 2)
                        ' The leftmost character of each string is bit 7. opmode1_1 is not
                        ' assigned in this method, so it keeps whatever value it already held.
                        OPMODE_1 = Convert.ToInt16(opmode1_7.ToString & opmode1_6.ToString & opmode1_5.ToString & opmode1_4.ToString & opmode1_3.ToString & opmode1_2.ToString & opmode1_1.ToString & opmode1_0.ToString, 2)
                        ' Bits 3 and 2 are fixed at 0, bit 1 is the last binary character kept
                        ' from opmode2_1, and bits 7 and 4 come from variables this method does
                        ' not assign.
                        OPMODE_2 = Convert.ToInt16(opmode2_7.ToString & opmode2_6.ToString & opmode2_5.ToString & opmode2_4.ToString & "00" & cevrilen2Opmode2_1.ToString & opmode2_0.ToString, 2)
                        ' Bits 1 and 0 are fixed at 0. Bits 5, 4 and 3 come from variables this
                        ' method does not assign.
                        OPMODE_3 = Convert.ToInt16(opmode3_7.ToString & opmode3_6.ToString & opmode3_5.ToString & opmode3_4.ToString & opmode3_3.ToString & opmode3_2.ToString & "00", 2)
                        ' The two characters kept from opmode4_67 fill bits 7 and 6. Bits 2 and 1
                        ' come from variables this method does not assign.
                        OPMODE_4 = Convert.ToInt16(cevrilen2Opmode4_67 & opmode4_5.ToString & opmode4_4.ToString & opmode4_3.ToString & opmode4_2.ToString & opmode4_1.ToString & opmode4_0.ToString, 2)


                    Catch ex As Exception
                        Throw
                    End Try

                ElseIf index = 1 Then
                    ' Phone numbers and SIID are copied exactly as typed, with no formatting or
                    ' range check.
                    TELNO1 = ctl.Text
                    index = index + 1
                ElseIf index = 2 Then
                    TELNO2 = ctl.Text
                    index = index + 1
                ElseIf index = 3 Then
                    TELNO3 = ctl.Text
                    index = index + 1
                ElseIf index = 4 Then
                    TELNO4 = ctl.Text
                    index = index + 1
                ElseIf index = 5 Then
                    TELNO5 = ctl.Text
                    index = index + 1
                ElseIf index = 6 Then
                    TELNO6 = ctl.Text
                    index = index + 1
                ElseIf index = 7 Then
                    SIID = ctl.Text
                    index = index + 1
                End If
            End If
        Next

        ' Runs only after every page has been read without an exception escaping, so it sees all
        ' the values gathered above, including the OPMODE bytes built on page 6.
        overWriteProgramMessage527()

    End Sub

End Class
