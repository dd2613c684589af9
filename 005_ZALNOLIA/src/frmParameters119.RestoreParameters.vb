' Reads the values shown on six tab pages of TabControl1 back into the form's parameter fields,
' converting each displayed value with formatDataValueReverse and a scale string. Controls are
' identified only by position. Each page is walked in the order of its Controls collection, and a
' per-type counter picks the field for the next TextBox, NumericUpDown or ComboBox. Single-bit
' option fields gathered from the first pages are packed into OPMODE_1 to OPMODE_4 and
' FUEL_TIM_OR_OPMODE_5 when the first text box of the last page is handled. Combo boxes become
' INDEF words and RELAY_CNF entries. overWriteProgramMessage527 is called once every page has been
' read.
Partial Public Class frmParameters119
    Inherits System.Windows.Forms.Form

    Private Sub restoreParameters()
        Dim FUNC1, FUNC1_DEFAULT, FUNC2, FUNC2_DEFAULT, FUNC3, FUNC3_DEFAULT As String
        Dim checkThree1 As Boolean = False
        Dim textboxNo As Integer = 0
        Dim textboxNo2 As Integer = 0
        Dim nuMeric As Integer = 0
        ' The two-bit fault codes start as "00" so that the Sender_Fail0 parse below gets valid
        ' binary digits, and yields 0, for every text box handled before the three fault boxes are
        ' reached.
        Dim bin As String = "00"
        Dim bin2 As String = "00"
        Dim bingas As String = "00"
        Dim sender_Fail4_temp As String = "00"
        Dim aa As String = "00"
        ' Page 0 is walked in the order of its Controls collection, so changing that order in the
        ' designer changes which field each box feeds.
        For Each ctrl As Control In Me.TabControl1.TabPages(0).Controls
            If ctrl.GetType().ToString() = "System.Windows.Forms.TextBox" Then
                ' textboxNo is a position key rather than a plain count. A branch may add 2, 3 or
                ' 6, which leaves gaps in the numbering but skips no control, because the next
                ' text box simply meets the branch for the new value. Once the counter reaches a
                ' value no branch handles, it stops advancing, and every later text box on the
                ' page is ignored.
                If textboxNo = 0 Then
                    ' The second argument selects the scaling used by formatDataValueReverse: "1"
                    ' here, and elsewhere "x2", "x0.2", "x0.1", "x0.5", "x50" or an integer 0 for
                    ' the lookup tables.
                    lcd_contrast = formatDataValueReverse(ctrl.Text, "1")
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 1 Then
                    secondaryLang = formatDataValueReverse(ctrl.Text, "1")
                    textboxNo = textboxNo + 2
                ElseIf textboxNo = 3 Then
                    opmode4_67 = formatDataValueReverse(ctrl.Text, "1")
                    ' opmode4_67 is turned into a binary string and only its last two characters
                    ' are kept. They become the top two bits of OPMODE_4 when it is packed on the
                    ' last page.
                    cevrilen1Opmode4_67 = LongToBinary(CLng(opmode4_67), True)
                    cevrilen2Opmode4_67 = cevrilen1Opmode4_67.Substring(cevrilen1Opmode4_67.Length - 2, 2)
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 4 Then
                    HOLDOFF = formatDataValueReverse(ctrl.Text, "1")
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 5 Then
                    HORN_TIM = formatDataValueReverse(ctrl.Text, "1")
                    textboxNo = textboxNo + 6
                ElseIf textboxNo = 11 Then
                    MOD_ADDRESS = formatDataValueReverse(ctrl.Text, "1")
                    textboxNo = textboxNo + 3
                ElseIf textboxNo = 14 Then
                    MAX_RUNTIM = formatDataValueReverse(ctrl.Text, "1")
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 15 Then
                    VOLT_HYST = formatDataValueReverse(ctrl.Text, "1")
                    textboxNo = textboxNo + 2
                ElseIf textboxNo = 17 Then
                    crank_teeth_count = formatDataValueReverse(ctrl.Text, "1")
                    textboxNo = textboxNo + 2
                ElseIf textboxNo = 19 Then
                    fuel_pump_low_lim = formatDataValueReverse(ctrl.Text, "1")
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 20 Then
                    fuel_pump_high_lim = formatDataValueReverse(ctrl.Text, "1")
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 21 Then
                    OilPressSndFault = formatDataValueReverse(ctrl.Text, "1")
                    ' Values 0 and 1 are padded by hand to two digits, and any other value keeps
                    ' its last two binary digits, so each fault setting fills exactly two bits.
                    ' The temperature and fuel level faults below follow the same pattern.
                    If OilPressSndFault = 0 Or OilPressSndFault = 1 Then
                        bin = "0" & OilPressSndFault
                    Else
                        bin = LongToBinary(OilPressSndFault, True)
                        bin = bin.Substring(bin.Length - 2, 2)
                    End If
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 22 Then
                    TempSndFault = formatDataValueReverse(ctrl.Text, "1")
                    If TempSndFault = 0 Or TempSndFault = 1 Then
                        bin2 = "0" & TempSndFault
                    Else
                        bin2 = LongToBinary(TempSndFault, True)
                        bin2 = bin2.Substring(bin2.Length - 2, 2)
                    End If
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 23 Then
                    FuelLevSndFault = formatDataValueReverse(ctrl.Text, "1")
                    If FuelLevSndFault = 0 Or FuelLevSndFault = 1 Then
                        bingas = "0" & FuelLevSndFault
                    Else
                        bingas = LongToBinary(FuelLevSndFault, True)
                        bingas = bingas.Substring(bingas.Length - 2, 2)
                    End If
                    textboxNo = textboxNo + 4
                End If
                ' Sender_Fail0 is rebuilt after every text box, not only after the fault boxes. It
                ' is read as binary from "00", then the fuel, temperature and oil pressure pairs,
                ' highest bits first. For example, bingas "01", bin2 "00" and bin "10" give
                ' 00010010, which parses to 18.
                Sender_Fail0 = Convert.ToInt16(aa & bingas & bin2 & bin, 2)
            ElseIf ctrl.GetType().ToString() = "System.Windows.Forms.NumericUpDown" Then
                ' The spinner counter runs independently of the text box counter, so spinners and
                ' text boxes can be interleaved freely; only the order among spinners matters.
                ' Each spinner supplies one digit of an OPMODE register: opmode1_4 is bit 4 of
                ' OPMODE_1 in the packing on the last page.
                If nuMeric = 0 Then
                    opmode1_4 = formatDataValueReverse(ctrl.Text, "1")
                    nuMeric = nuMeric + 1
                ElseIf nuMeric = 1 Then
                    opmode1_7 = formatDataValueReverse(ctrl.Text, "1")
                    nuMeric = nuMeric + 1
                ElseIf nuMeric = 2 Then
                    opmode1_2 = formatDataValueReverse(ctrl.Text, "1")
                    nuMeric = nuMeric + 1
                ElseIf nuMeric = 3 Then
                    opmode1_5 = formatDataValueReverse(ctrl.Text, "1")
                    nuMeric = nuMeric + 2
                ElseIf nuMeric = 5 Then
                    opmode4_0 = formatDataValueReverse(ctrl.Text, "1")
                    nuMeric = nuMeric + 2
                ElseIf nuMeric = 7 Then
                    opmode2_6 = formatDataValueReverse(ctrl.Text, "1")
                    nuMeric = nuMeric + 1
                ElseIf nuMeric = 8 Then
                    opmode4_4 = formatDataValueReverse(ctrl.Text, "1")
                    nuMeric = nuMeric + 1
                ElseIf nuMeric = 9 Then
                    opmode4_5 = formatDataValueReverse(ctrl.Text, "1")
                    nuMeric = nuMeric + 1
                ElseIf nuMeric = 10 Then
                    opmode2_5 = formatDataValueReverse(ctrl.Text, "1")
                    nuMeric = nuMeric + 2
                ElseIf nuMeric = 12 Then
                    opmode5_5 = formatDataValueReverse(ctrl.Text, "1")
                    nuMeric = nuMeric + 1
                ElseIf nuMeric = 13 Then
                    opmode5_6 = formatDataValueReverse(ctrl.Text, "1")
                    nuMeric = nuMeric + 1
                ElseIf nuMeric = 14 Then
                    opmode5_4 = formatDataValueReverse(ctrl.Text, "1")
                    nuMeric = nuMeric + 1
                End If
            End If
        Next

        ' Counters restart at zero because every page has its own position numbering.
        textboxNo = 0
        nuMeric = 0
        For Each ctrl As Control In Me.TabControl1.TabPages(1).Controls
            If ctrl.GetType().ToString.Contains("System.Windows.Forms.TextBox") Then
                If textboxNo = 0 Then
                    ' For RATIO the full Value is kept together with LowByte and HighByte taken
                    ' through loByte and hiByte. OVERCURR, EXC_POWER, SC_OVERCURR and PASS use the
                    ' same three-part layout.
                    RATIO.Value = formatDataValueReverse(ctrl.Text, "1")
                    RATIO.LowByte = loByte(CInt(RATIO.Value))
                    RATIO.HighByte = hiByte(CInt(RATIO.Value))
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 1 Then
                    OVERCURR.Value = formatDataValueReverse(ctrl.Text, "1")
                    OVERCURR.LowByte = loByte(CInt(OVERCURR.Value))
                    OVERCURR.HighByte = hiByte(CInt(OVERCURR.Value))
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 2 Then
                    opmode5_2 = formatDataValueReverse(ctrl.Text, "1")
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 3 Then
                    EXC_POWER.Value = formatDataValueReverse(ctrl.Text, "1")
                    EXC_POWER.LowByte = loByte(CInt(EXC_POWER.Value))
                    EXC_POWER.HighByte = hiByte(CInt(EXC_POWER.Value))
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 4 Then
                    OVL_TIMOUT = formatDataValueReverse(ctrl.Text, "1")
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 5 Then
                    GEN_LOW = formatDataValueReverse(ctrl.Text, "x2")
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 6 Then
                    ' These three readings are converted with scale "1" and then halved, whereas
                    ' GEN_LOW just above passes the "x2" scale string instead.
                    GEN_LOW_Warning = formatDataValueReverse(ctrl.Text, "1") / 2
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 7 Then
                    GEN_HIGH_Warning = formatDataValueReverse(ctrl.Text, "1") / 2
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 8 Then
                    GEN_HIGH = formatDataValueReverse(ctrl.Text, "1") / 2
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 9 Then
                    BAT_LOW = formatDataValueReverse(ctrl.Text, "x0.2")
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 10 Then
                    BAT_WARN = formatDataValueReverse(ctrl.Text, "x0.2")
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 11 Then
                    BAT_STOP = formatDataValueReverse(ctrl.Text, "x0.2")
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 12 Then
                    GC_TIM = formatDataValueReverse(ctrl.Text, "1")
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 13 Then
                    Reverse_Power_Warning = formatDataValueReverse(ctrl.Text, "1")
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 14 Then
                    Reverse_Power_Loaddump = formatDataValueReverse(ctrl.Text, "1")
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 15 Then
                    shed_low = formatDataValueReverse(ctrl.Text, "1")
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 16 Then
                    shed_high = formatDataValueReverse(ctrl.Text, "1")
                    ' After shed_high the counter jumps to 18, so the next text box is taken as
                    ' SC_OVERCURR.
                    textboxNo = textboxNo + 2
                ElseIf textboxNo = 18 Then
                    SC_OVERCURR.Value = formatDataValueReverse(ctrl.Text, "1")
                    SC_OVERCURR.LowByte = loByte(CInt(SC_OVERCURR.Value))
                    SC_OVERCURR.HighByte = hiByte(CInt(SC_OVERCURR.Value))
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 19 Then
                    sec_genset_low_volt_shut = formatDataValueReverse(ctrl.Text, "x2")
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 20 Then
                    sec_gen_low_volt_warn = formatDataValueReverse(ctrl.Text, "x2")
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 21 Then
                    sec_gen_high_volt_warn = formatDataValueReverse(ctrl.Text, "x2")
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 22 Then
                    sec_genset_high_volt_shut = formatDataValueReverse(ctrl.Text, "x2")
                    textboxNo = textboxNo + 1
                End If
            End If
        Next

        textboxNo = 0
        nuMeric = 0
        For Each ctrl As Control In Me.TabControl1.TabPages(2).Controls
            If ctrl.GetType().ToString() = "System.Windows.Forms.TextBox" Then
                If textboxNo = 0 Then
                    FR_L_STOP = formatDataValueReverse(ctrl.Text, "1")
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 1 Then
                    FR_L_WARN = formatDataValueReverse(ctrl.Text, "1")
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 2 Then
                    FR_H_WARN = formatDataValueReverse(ctrl.Text, "1")
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 3 Then
                    FR_H_STOP = formatDataValueReverse(ctrl.Text, "1")
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 4 Then
                    OIL_WARN = formatDataValueReverse(ctrl.Text, "x0.1")
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 5 Then
                    OIL_STOP = formatDataValueReverse(ctrl.Text, "x0.1")
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 6 Then
                    TEMP_WARN = formatDataValueReverse(ctrl.Text, "1")
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 7 Then
                    TEMP_STOP = formatDataValueReverse(ctrl.Text, "1")
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 8 Then
                    OIL_SENSOR = formatDataValueReverse(ctrl.Text, "1")
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 9 Then
                    TEMP_SENSOR = formatDataValueReverse(ctrl.Text, "1")
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 10 Then
                    HEAT_TEMP = formatDataValueReverse(ctrl.Text, "1")
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 11 Then
                    engine_start_delay = formatDataValueReverse(ctrl.Text, "1")
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 12 Then
                    PREH_TIM = formatDataValueReverse(ctrl.Text, "1")
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 13 Then
                    START_TIM = formatDataValueReverse(ctrl.Text, "1")
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 14 Then
                    ST_WT_TIM = formatDataValueReverse(ctrl.Text, "1")
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 15 Then
                    HEAT_TIM = formatDataValueReverse(ctrl.Text, "1")
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 16 Then
                    COOL_TIM = formatDataValueReverse(ctrl.Text, "x0.5")
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 17 Then
                    STOP_TIM = formatDataValueReverse(ctrl.Text, "1")
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 18 Then
                    STARTS = formatDataValueReverse(ctrl.Text, "1")
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 19 Then
                    choke_timer = formatDataValueReverse(ctrl.Text, "1")
                    textboxNo = textboxNo + 2
                ElseIf textboxNo = 21 Then
                    SERV_HOURS = formatDataValueReverse(ctrl.Text, "x50")
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 22 Then
                    SERV_PER = formatDataValueReverse(ctrl.Text, "1")
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 23 Then
                    IDLE_TIM = formatDataValueReverse(ctrl.Text, "1")
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 24 Then
                    GAS_TIM = formatDataValueReverse(ctrl.Text, "1")
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 25 Then
                    low_fuel_warning = formatDataValueReverse(ctrl.Text, "1")
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 26 Then
                    low_fuel_shutdown = formatDataValueReverse(ctrl.Text, "1")
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 27 Then
                    fuel_consumption = formatDataValueReverse(ctrl.Text, "1")
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 28 Then
                    PASS.Value = formatDataValueReverse(ctrl.Text, "1")
                    PASS.LowByte = loByte(CInt(PASS.Value))
                    PASS.HighByte = hiByte(CInt(PASS.Value))
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 29 Then
                    crank_cut_freq = formatDataValueReverse(ctrl.Text, "x0.1")
                    ' The counter jumps to 32 here. Bits 3 and 7 of FUEL_TIM_OR_OPMODE_5 are
                    ' supplied by no control in this method, so they are taken from its current
                    ' value. This has to happen before the register is rebuilt on the last page,
                    ' where these two fields are packed back in.
                    textboxNo = textboxNo + 3
                    opmode5_3 = getNthBit(FUEL_TIM_OR_OPMODE_5, 3, 0)
                    opmode5_7 = getNthBit(FUEL_TIM_OR_OPMODE_5, 7, 0)
                ElseIf textboxNo = 32 Then
                    Low_Rpm_Shutdown = formatDataValueReverse(ctrl.Text, "1")
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 33 Then
                    Low_Rpm_Warning = formatDataValueReverse(ctrl.Text, "1")
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 34 Then
                    High_Rpm_Warning = formatDataValueReverse(ctrl.Text, "1")
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 35 Then
                    High_Rpm_Shutdown = formatDataValueReverse(ctrl.Text, "1")
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 36 Then
                    Fan_Temp_On = formatDataValueReverse(ctrl.Text, "1")
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 37 Then
                    Fan_Temp_Off = formatDataValueReverse(ctrl.Text, "1")
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 38 Then
                    sec_genset_low_freq_shut = formatDataValueReverse(ctrl.Text, "1")
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 39 Then
                    sec_genset_low_freq_warn = formatDataValueReverse(ctrl.Text, "1")
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 40 Then
                    sec_genset_high_freq_warn = formatDataValueReverse(ctrl.Text, "1")
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 41 Then
                    sec_genset_high_freq_shut = formatDataValueReverse(ctrl.Text, "1")
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 42 Then
                    SC_RPM_LOW_SHUT = formatDataValueReverse(ctrl.Text, "1")
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 43 Then
                    SC_RPM_lOW_WARN = formatDataValueReverse(ctrl.Text, "1")
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 44 Then
                    SC_RPM_HIGH_WARN = formatDataValueReverse(ctrl.Text, "1")
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 45 Then
                    SC_RPM_HIGH_SHUT = formatDataValueReverse(ctrl.Text, "1")
                    textboxNo = textboxNo + 2
                ElseIf textboxNo = 47 Then
                    ' CANSEL and MTR_SPEED are only taken for the "119-J" device, but the counter
                    ' advances the same way for every device.
                    If OSChooseDevice = "119-J" Then
                        CANSEL = formatDataValueReverse(ctrl.Text, "1")
                    End If
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 48 Then
                    If OSChooseDevice = "119-J" Then
                        MTR_SPEED = formatDataValueReverse(ctrl.Text, "1")
                    End If
                    textboxNo = textboxNo + 2
                End If
            ElseIf ctrl.GetType().ToString() = "System.Windows.Forms.NumericUpDown" Then
                If nuMeric = 0 Then
                    opmode1_0 = formatDataValueReverse(ctrl.Text, "1")
                    nuMeric = nuMeric + 1
                ElseIf nuMeric = 1 Then
                    opmode5_1 = formatDataValueReverse(ctrl.Text, "1")
                    nuMeric = nuMeric + 1
                ElseIf nuMeric = 2 Then
                    opmode5_0 = formatDataValueReverse(ctrl.Text, "1")
                    nuMeric = nuMeric + 1
                ElseIf nuMeric = 3 Then
                    opmode3_2 = formatDataValueReverse(ctrl.Text, "1")
                    nuMeric = nuMeric + 1
                ElseIf nuMeric = 4 Then
                    opmode3_7 = formatDataValueReverse(ctrl.Text, "1")
                    nuMeric = nuMeric + 1
                End If
            End If
        Next

        ' Page 3 numbers its text boxes from 131 rather than zero. Positions 131 to 142 map to
        ' OIL_TBL and 143 upward to TEMP_TBL.
        nuMeric = 0
        textboxNo = 131

        ' There is no chain of branches on this page: every text box advances the counter by one,
        ' so every box maps to a table cell.
        For Each ctrl As Control In Me.TabControl1.TabPages(3).Controls
            If ctrl.GetType().ToString() = "System.Windows.Forms.TextBox" Then
                ' Each box is normalised in place first, and the rounded, clamped text is written
                ' back, so the display shows the value that is then stored.
                ctrl.Text = Math.Round(Convert.ToDouble(ctrl.Text))
                ' Text longer than five characters becomes "0" if negative and "65535" otherwise,
                ' and shorter text is clamped to 0..65535 below. For example, "-123456" becomes
                ' "0", while "70000" passes this test and is then capped to "65535".
                If ctrl.Text.Length > 5 Then ctrl.Text = If(ctrl.Text.StartsWith("-"), "0", "65535")

                If Convert.ToInt64(CInt(ctrl.Text)) > 65535 Then
                    ctrl.Text = "65535"
                End If
                If Convert.ToInt64(CInt(ctrl.Text)) < 0 Then
                    ctrl.Text = "0"
                End If


                ' Each table row uses two consecutive boxes, resistance first and value second.
                ' For example, position 136 gives offset 5, so row 2 with an odd offset, and sets
                ' OIL_TBL(2).Value with scale x0.1. OIL_TBL therefore fills rows 0 to 5, and
                ' position 143 starts TEMP_TBL(0).Resistor.
                If textboxNo >= 131 And textboxNo <= 142 Then
                    nuMeric = (textboxNo - 131) \ 2
                    If (textboxNo - 131) Mod 2 = 0 Then
                        OIL_TBL(nuMeric).Resistor = formatDataValueReverse(ctrl.Text, 0)
                    Else
                        OIL_TBL(nuMeric).Value = formatDataValueReverse(ctrl.Text, "x0.1")
                    End If
                ElseIf textboxNo > 142 Then
                    nuMeric = (textboxNo - 143) \ 2
                    If (textboxNo - 143) Mod 2 = 0 Then
                        TEMP_TBL(nuMeric).Resistor = formatDataValueReverse(ctrl.Text, 0)
                    Else
                        ' Temperature values use the integer scale argument 0, while oil values
                        ' use "x0.1".
                        TEMP_TBL(nuMeric).Value = formatDataValueReverse(ctrl.Text, 0)
                    End If
                End If
                textboxNo = textboxNo + 1
            End If
        Next

        ' The FUNC parts are cleared once for the whole page rather than per group, so a part not
        ' set within a group keeps the value from the previous group.
        FUNC1 = ""
        FUNC1_DEFAULT = ""
        FUNC2 = ""
        FUNC2_DEFAULT = ""
        FUNC3 = ""
        FUNC3_DEFAULT = ""
        textboxNo = 0
        For Each ctrl As Control In Me.TabControl1.TabPages(4).Controls
            If ctrl.GetType().ToString = "System.Windows.Forms.ComboBox" Then
                Dim ctrlComb As System.Windows.Forms.ComboBox = DirectCast(ctrl, System.Windows.Forms.ComboBox)
                ' The first 56 combo positions form eight groups of seven. The group number is
                ' textboxNo \ 7 and the role within the group is textboxNo Mod 7.
                If textboxNo <= 55 Then
                    ' Case 6 has to be the last combo of each group because it packs the parts
                    ' collected by cases 1 to 5 into INDEF.
                    Select Case textboxNo Mod 7
                        Case 0
                            ' Case 0 stores the selected index directly, as a byte, in INDEF_547
                            ' for the group.
                            INDEF_547(textboxNo \ 7) = CByte(ctrlComb.SelectedIndex)
                        Case 1
                            ' Prefixing "000" and keeping the last two characters forces the two
                            ' default parts to exactly two characters each, so together they form
                            ' the four low bits of INDEF.
                            FUNC1_DEFAULT = "000" & cBIN(ctrlComb.SelectedIndex)
                            FUNC1_DEFAULT = FUNC1_DEFAULT.Substring(FUNC1_DEFAULT.Length - 2, 2)
                        Case 2
                            FUNC2_DEFAULT = "000" & cBIN(ctrlComb.SelectedIndex)
                            FUNC2_DEFAULT = FUNC2_DEFAULT.Substring(FUNC2_DEFAULT.Length - 2, 2)
                        Case 3
                            FUNC1 = cBIN(ctrlComb.SelectedIndex)
                        Case 4
                            FUNC2 = cBIN(ctrlComb.SelectedIndex)
                        Case 5
                            FUNC3 = cBIN(ctrlComb.SelectedIndex)
                        Case 6
                            FUNC3_DEFAULT = cBIN(ctrlComb.SelectedIndex)
                            ' The string is read as binary with FUNC3_DEFAULT highest and
                            ' FUNC1_DEFAULT lowest. FUNC1, FUNC2 and FUNC3 are used at whatever
                            ' length cBIN returns, so their widths decide where each higher part
                            ' lands.
                            INDEF(textboxNo \ 7) = Convert.ToInt16(FUNC3_DEFAULT & FUNC3 & FUNC2 & FUNC1 & FUNC2_DEFAULT & FUNC1_DEFAULT, 2)
                    End Select
                Else
                    ' Past position 55 the RELAY_CNF index is the position minus 56: position 56
                    ' writes RELAY_CNF(0) and position 57 writes RELAY_CNF(1).
                    RELAY_CNF(textboxNo - 56) = ctrlComb.SelectedIndex
                End If
                textboxNo = textboxNo + 1
                ' Besides the positional assignment, a combo whose name contains RELDEF1 or
                ' RELDEF2 also writes RELAY_CNF(0) or RELAY_CNF(1). RELDEF2 advances the counter
                ' one extra step, so the next combo's position is two higher.
                If (ctrl.Name.Contains("RELDEF1")) Then
                    RELAY_CNF(0) = ctrlComb.SelectedIndex
                ElseIf (ctrl.Name.Contains("RELDEF2")) Then
                    RELAY_CNF(1) = ctrlComb.SelectedIndex
                    textboxNo = textboxNo + 1
                End If
            End If
        Next

        textboxNo = 0
        nuMeric = 0

        For Each ctrl As Control In Me.TabControl1.TabPages(5).Controls
            If ctrl.GetType().ToString() = "System.Windows.Forms.TextBox" Then
                ' Handling the first text box of this page also packs the OPMODE registers, so
                ' they are rebuilt only when this page has at least one text box.
                If textboxNo = 0 Then

                    Dim p As String = ctrl.Text
                    ' A '.' is turned into the current culture's decimal separator before
                    ' Convert.ToDecimal, which parses using the current culture's separators.
                    If p.Contains(".") = True Then p = p.Replace(".", System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)
                    Dim value As Decimal
                    Dim intHour As Long
                    ' Convert.ToDecimal throws for text that is not a number; the Catch then
                    ' treats the hour count as 0 and shows "0" in the box.
                    Try
                        value = Convert.ToDecimal(p)
                        ' Negative readings become 0 and anything above 999999.9 is capped, so
                        ' intHour never exceeds 99999990.
                        If value < 0 Then
                            value = Convert.ToDecimal(0)
                        ElseIf Convert.ToDouble(value) > 999999.9 Then
                            value = CDec(999999.9)
                        End If

                        ' Hours are stored in hundredths, so 12.34 becomes 1234; assigning the
                        ' Decimal product to a Long rounds any finer fraction.
                        intHour = value * 100

                    Catch ex As Exception
                        intHour = 0
                        ctrl.Text = "0"
                    End Try

                    Dim a1 As Integer
                    Dim a2 As Double
                    Dim b1 As Integer
                    Dim b2 As Double
                    Dim c1 As Integer
                    Dim c2 As Double
                    Dim binhour As String
                    ' 262144 * 4 is 2^20, 4096 is 2^12 and 16 is 2^4. a1 takes everything from bit
                    ' 20 up, b1 bits 12 to 19, c1 bits 4 to 11 and c2 the low four bits. With the
                    ' cap above, a1 is at most 95, so every part fits in a byte.
                    If intHour >= 262144 * 4 Then
                        ' Example: 12345.67 hours gives intHour = 1234567. a1 = 1, leaving 185991;
                        ' b1 = 45, leaving 1671; c1 = 104 and c2 = 7.
                        a1 = intHour \ (262144 * 4)
                        a2 = intHour Mod (262144 * 4)
                        b1 = (intHour - a1 * (262144 * 4)) \ (4096)
                        b2 = (intHour - a1 * (262144 * 4)) Mod 4096

                        c1 = (intHour - a1 * (262144 * 4) - b1 * (4096)) \ 16
                        c2 = (intHour - a1 * (262144 * 4) - b1 * (4096)) Mod 16


                    ElseIf intHour >= 4096 And intHour < 262144 * 4 Then

                        b1 = intHour \ 4096
                        b2 = intHour Mod 4096

                        c1 = (intHour - b1 * (4096)) \ 16
                        c2 = (intHour - b1 * (4096)) Mod 16
                    ElseIf intHour < 4096 Then

                        c1 = intHour \ 16
                        c2 = intHour Mod 16

                    End If

                    ' c2 selects a 16-character pattern of ones with c2 zeros at the low end, so
                    ' the number of cleared low bits carries the low four bits of the hour count.
                    ' With c2 = 7 the pattern is 1111111110000000.
                    binhour = ""
                    If (c2 = 0) Then
                        binhour = "1111111111111111"
                    End If
                    If (c2 = 1) Then
                        binhour = "1111111111111110"
                    End If
                    If (c2 = 2) Then
                        binhour = "1111111111111100"
                    End If
                    If (c2 = 3) Then
                        binhour = "1111111111111000"
                    End If
                    If (c2 = 4) Then
                        binhour = "1111111111110000"
                    End If
                    If (c2 = 5) Then
                        binhour = "1111111111100000"
                    End If
                    If (c2 = 6) Then
                        binhour = "1111111111000000"
                    End If
                    If (c2 = 7) Then
                        binhour = "1111111110000000"
                    End If
                    If (c2 = 8) Then
                        binhour = "1111111100000000"
                    End If
                    If (c2 = 9) Then
                        binhour = "1111111000000000"
                    End If
                    If (c2 = 10) Then
                        binhour = "1111110000000000"
                    End If
                    If (c2 = 11) Then
                        binhour = "1111100000000000"
                    End If
                    If (c2 = 12) Then
                        binhour = "1111000000000000"
                    End If
                    If (c2 = 13) Then
                        binhour = "1110000000000000"
                    End If
                    If (c2 = 14) Then
                        binhour = "1100000000000000"
                    End If
                    If (c2 = 15) Then
                        binhour = "1000000000000000"
                    End If
                    If (c2 = 16) Then
                        binhour = "0000000000000000"
                    End If

                    ' The pattern's first eight characters go to Byte41 and the last eight to
                    ' Byte40. For c2 = 7 these are 255 and 128. For intHour = 1234, where c1 = 77
                    ' and c2 = 2, they are 255 and 252.
                    HOURS_Byte41 = Convert.ToByte(binhour.Substring(0, 8), 2)
                    HOURS_Byte40 = Convert.ToByte(binhour.Substring(8, 8), 2)

                    ' c1, b1 and a1 go to Byte42, Byte43 and Byte44. Each is below 256 because of
                    ' the split above, so Convert.ToByte accepts it.
                    If c1 > 0 Then
                        HOURS_Byte42 = Convert.ToByte(c1)
                    Else
                        HOURS_Byte42 = Convert.ToByte(0)
                    End If
                    If b1 > 0 Then
                        HOURS_Byte43 = Convert.ToByte(b1)
                    Else
                        HOURS_Byte43 = Convert.ToByte(0)
                    End If
                    If a1 > 0 Then
                        HOURS_Byte44 = Convert.ToByte(a1)
                    Else
                        HOURS_Byte44 = Convert.ToByte(0)
                    End If

                    textboxNo = textboxNo + 1

                    ' Each register is built as an eight-character binary string, bit 7 first,
                    ' from single-digit opmode fields, so every field must hold 0 or 1 here.
                    ' OPMODE_2 has bits 3 and 2 fixed at 0, and OPMODE_3 has bits 1 and 0 fixed at
                    ' 0. OPMODE_4 takes its top two bits from the pair cut from opmode4_67 on page
                    ' 0.
                    OPMODE_1 = Convert.ToInt16(opmode1_7.ToString & opmode1_6.ToString & opmode1_5.ToString & opmode1_4.ToString & opmode1_3.ToString & opmode1_2.ToString & opmode1_1.ToString & opmode1_0.ToString, 2)
                    OPMODE_2 = Convert.ToInt16(opmode2_7.ToString & opmode2_6.ToString & opmode2_5.ToString & opmode2_4.ToString & "00" & opmode2_1.ToString & opmode2_0.ToString, 2)
                    OPMODE_3 = Convert.ToInt16(opmode3_7.ToString & opmode3_6.ToString & opmode3_5.ToString & opmode3_4.ToString & opmode3_3.ToString & opmode3_2.ToString & "00", 2)
                    OPMODE_4 = Convert.ToInt16(cevrilen2Opmode4_67.ToString & opmode4_5.ToString & opmode4_4.ToString & opmode4_3.ToString & opmode4_2.ToString & opmode4_1.ToString & opmode4_0.ToString, 2)
                    ' FUEL_TIM_OR_OPMODE_5 is rebuilt last. Bits 3 and 7 come from its previous
                    ' value, read on page 2. The other six bits come from spinners on pages 0 and
                    ' 2 and a text box on page 1.
                    FUEL_TIM_OR_OPMODE_5 = Convert.ToInt16(opmode5_7.ToString & opmode5_6.ToString & opmode5_5.ToString & opmode5_4.ToString & opmode5_3.ToString & opmode5_2.ToString & opmode5_1.ToString & opmode5_0.ToString, 2)
                ElseIf textboxNo = 1 Then
                    ' Positions 1 to 7 are copied as raw text with no conversion: TELNO1 to
                    ' TELNO6, then SIID.
                    TELNO1 = ctrl.Text
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 2 Then
                    TELNO2 = ctrl.Text
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 3 Then
                    TELNO3 = ctrl.Text
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 4 Then
                    TELNO4 = ctrl.Text
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 5 Then
                    TELNO5 = ctrl.Text
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 6 Then
                    TELNO6 = ctrl.Text
                    textboxNo = textboxNo + 1
                ElseIf textboxNo = 7 Then
                    SIID = ctrl.Text
                    textboxNo = textboxNo + 1
                End If
            End If
        Next
        ' Called only after every page has been read and the option registers packed.
        Call overWriteProgramMessage527()

    End Sub
End Class
