' Copies the values shown on six tab pages of the parameter form back into the shared parameter
' fields, packing some of them into bytes along the way, and then calls
' overWriteProgramMessage527. Each page is walked in the order of its Controls collection. Text
' boxes, numeric up-downs and combo boxes each keep their own counter, so a control's position
' among controls of its own type decides which field it fills. Bit flags gathered on pages 0 to 3
' are only packed into the OPMODE bytes while the first text box of page 5 is handled, so the
' pages must be read in this order.
Imports System.IO.Directory
Imports System.IO.Path
Imports System.IO.Ports

Partial Public Class frmParameters309
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works only through side effects on form-level fields. Each counter value acts as a branch
    ''' label rather than a control position: a jump such as i += 12 sends the next control of that
    ''' type to the branch with the new number. Once a counter reaches a value that has no branch,
    ''' nothing increments it again, so every later control of that type on the page is ignored.
    ''' </summary>
    Private Sub restoreParameters209()
        ' Bit strings for the six fields of each combo-box group on page 4, joined into one INDEF
        ' byte when the seventh combo of the group is read.
        Dim vermakals1 As String
        Dim vermakals2 As String
        Dim vermakals3 As String
        Dim vermakals4 As String
        Dim vermakals5 As String
        Dim vermakals6 As String


        ' Two-character bit fields for the oil, temperature and fuel level sensors, later joined
        ' into Sender_Fail0; "00" is what they hold if their text box is never reached.
        Dim OilPressSensorTypeBin As String = "00"
        Dim TemperatureSensorTypeBin As String = "00"

        Dim FuelLevelSensorTypeBin As String = "00"
        ' Never reassigned here, so the top two bits of Sender_Fail0 are always 00.
        Dim SndFault As String = "00"
        Dim fuelLevSnd0 As String = "00"
        Dim OilPressSensorTable As Boolean = False
        ' i counts text boxes (or, on page 4, combo boxes), VCT1 counts numeric up-downs, and VCT3
        ' is the row index into the sensor tables on page 3.
        Dim i As Integer
        Dim VCT1 As Integer
        Dim VCT2 As Integer
        Dim VCT3 As Integer

        i = 0 : VCT2 = 0 : VCT1 = 0
        'Parametreleri kume degerleri yap ve sirayla verileri ekle
        For Each temp1 As Control In TabControl1.TabPages(0).Controls
            ' The match is on the exact full type name, so a control derived from TextBox is not
            ' counted here.
            If temp1.GetType().ToString() = "System.Windows.Forms.TextBox" Then
                If i = 0 Then
                    lcd_contrast = formatDataValueReverse(temp1.Text, "1")
                    i += 1
                ElseIf i = 1 Then
                    secondaryLang = formatDataValueReverse(temp1.Text, "1")
                    ' Jumps from 1 to 3 because there is no branch numbered 2, so the third text
                    ' box goes to the i = 3 branch.
                    i += 2
                    'set VCT Speed value here
                    'VCT Label indicates the VCT SPEED (0 Slow VCT / 1 Fast VCT)
                ElseIf i = 3 Then
                    opmode4_67 = formatDataValueReverse(temp1.Text, "1")
                    ' Only the last two characters of this string are kept, and they become the
                    ' top two bits of OPMODE_4 when it is packed on page 5.
                    cevrilen1Opmode4_67 = LongToBinary(opmode4_67, True) 'opmode4 bit 6 (fast or slow VCT)
                    cevrilen2Opmode4_67 = cevrilen1Opmode4_67.Substring(cevrilen1Opmode4_67.Length - 2, 2)
                    i += 1


                ElseIf i = 4 Then
                    HOLDOFF = formatDataValueReverse(temp1.Text, "1")
                    i += 1
                ElseIf i = 5 Then
                    HORN_TIM = formatDataValueReverse(temp1.Text, "1")
                    ' Jumps to 17, so the text box right after HORN_TIM fills MOD_ADDRESS.
                    i += 12
                ElseIf i = 17 Then
                    MOD_ADDRESS = formatDataValueReverse(temp1.Text, "1")
                    i += 3
                ElseIf i = 20 Then
                    MAX_RUNTIM = formatDataValueReverse(temp1.Text, "1")
                    i += 4
                ElseIf i = 24 Then
                    crank_teeth_count = formatDataValueReverse(temp1.Text, "1")
                    i += 2
                ElseIf i = 26 Then
                    fuel_pump_low_lim = formatDataValueReverse(temp1.Text, "1")

                    i += 1

                ElseIf i = 27 Then
                    fuel_pump_high_lim = formatDataValueReverse(temp1.Text, "1")

                    i += 1
                ElseIf i = 28 Then
                    OilPressSndFault = formatDataValueReverse(temp1.Text, "1")
                    ' Values 0 and 1 are padded to two characters by hand (1 gives "01"). Any
                    ' other value keeps the last two characters of LongToBinary's string, so the
                    ' field is always exactly two characters wide.
                    If OilPressSndFault = 0 Or OilPressSndFault = 1 Then
                        OilPressSensorTypeBin = "0" & CStr(OilPressSndFault)
                    Else
                        OilPressSensorTypeBin = LongToBinary(OilPressSndFault, True)
                        OilPressSensorTypeBin = OilPressSensorTypeBin.Substring(OilPressSensorTypeBin.Length - 2, 2)
                    End If
                    i += 1

                ElseIf i = 29 Then

                    TempSndFault = formatDataValueReverse(temp1.Text, "1")
                    If TempSndFault = 0 Or TempSndFault = 1 Then
                        TemperatureSensorTypeBin = "0" & CStr(TempSndFault)
                    Else
                        TemperatureSensorTypeBin = LongToBinary(TempSndFault, True)
                        TemperatureSensorTypeBin = TemperatureSensorTypeBin.Substring(TemperatureSensorTypeBin.Length - 2, 2)
                    End If

                    i += 1
                ElseIf i = 30 Then
                    FuelLevSndFault = formatDataValueReverse(temp1.Text, "1")
                    If FuelLevSndFault = 0 Or FuelLevSndFault = 1 Then
                        FuelLevelSensorTypeBin = "0" & CStr(FuelLevSndFault)
                    Else
                        FuelLevelSensorTypeBin = LongToBinary(FuelLevSndFault, True)
                        FuelLevelSensorTypeBin = FuelLevelSensorTypeBin.Substring(FuelLevelSensorTypeBin.Length - 2, 2)
                    End If
                    'write into the sender_fault0 unsigned short as bits
                    i += 6
                    ' Builds an 8-bit value, most significant bits first, from the unused pair,
                    ' fuel, temperature and then oil. For example, oil 1, temperature 0 and fuel 1
                    ' give "00" & "01" & "00" & "01" = "00010001" = 17. The counter has just moved
                    ' to 36, which has no branch, so later text boxes on this page are ignored.
                    Sender_Fail0 = Convert.ToInt16(SndFault & FuelLevelSensorTypeBin & TemperatureSensorTypeBin & OilPressSensorTypeBin, 2)

                End If
            ElseIf temp1.GetType().ToString() = "System.Windows.Forms.NumericUpDown" Then
                ' Numeric up-downs on page 0 give single opmode bits. Counter values 4, 11 and 15
                ' are skipped, and after 16 the counter reaches 17, so any further up-downs are
                ' ignored.
                If VCT1 = 0 Then
                    opmode1_4 = formatDataValueReverse(temp1.Text, "1")
                    VCT1 += 1
                ElseIf VCT1 = 1 Then
                    opmode1_7 = formatDataValueReverse(temp1.Text, "1")
                    VCT1 += 1
                ElseIf VCT1 = 2 Then
                    opmode1_2 = formatDataValueReverse(temp1.Text, "1")
                    VCT1 += 1
                ElseIf VCT1 = 3 Then
                    opmode1_5 = formatDataValueReverse(temp1.Text, "1")
                    VCT1 += 2
                ElseIf VCT1 = 5 Then
                    opmode4_0 = formatDataValueReverse(temp1.Text, "1")
                    VCT1 += 1
                ElseIf VCT1 = 6 Then
                    opmode2_0 = formatDataValueReverse(temp1.Text, "1")
                    VCT1 += 1
                ElseIf VCT1 = 7 Then
                    opmode2_6 = formatDataValueReverse(temp1.Text, "1")
                    VCT1 += 1
                ElseIf VCT1 = 8 Then
                    opmode4_4 = formatDataValueReverse(temp1.Text, "1")
                    VCT1 += 1
                ElseIf VCT1 = 9 Then
                    opmode4_5 = formatDataValueReverse(temp1.Text, "1")
                    VCT1 += 1
                ElseIf VCT1 = 10 Then
                    VOLT_HYST = formatDataValueReverse(temp1.Text, "1")
                    VCT1 += 2
                ElseIf VCT1 = 12 Then
                    opmode4_1 = formatDataValueReverse(temp1.Text, "1")
                    VCT1 += 1
                ElseIf VCT1 = 13 Then
                    opmode5_5 = formatDataValueReverse(temp1.Text, "1")
                    VCT1 += 1
                ElseIf VCT1 = 14 Then
                    opmode5_6 = formatDataValueReverse(temp1.Text, "1")
                    VCT1 += 2
                ElseIf VCT1 = 16 Then
                    ' Val reads the leading numeric part of the text and gives 0 when there is
                    ' none. Convert.ToByte then throws if the converted result does not fit in 0
                    ' to 255.
                    opmode3_6 = Convert.ToByte(formatDataValueReverse(Val(temp1.Text), "1"))
                    VCT1 += 1
                End If
            End If

        Next

        ' Both counters are reset so that page 1's branches count from zero again.
        i = 0
        VCT1 = 0
        For Each temp1 As Control In TabControl1.TabPages(1).Controls
            ' Uses Contains instead of an exact match, so any type whose full name includes the
            ' TextBox name is counted here.
            If temp1.GetType().ToString().Contains("System.Windows.Forms.TextBox") Then

                If i = 0 Then
                    ' Sixteen-bit parameters keep both the whole value and its low and high bytes,
                    ' split with loByte and hiByte.
                    RATIO.Value = formatDataValueReverse(temp1.Text, "1") : RATIO.LowByte = loByte(RATIO.Value) : RATIO.HighByte = hiByte(RATIO.Value) : i += 1

                ElseIf i = 1 Then : OVERCURR.Value = formatDataValueReverse(temp1.Text, "1") : OVERCURR.LowByte = loByte(OVERCURR.Value) : OVERCURR.HighByte = hiByte(OVERCURR.Value) : i += 1
                ElseIf i = 2 Then : EXC_POWER.Value = formatDataValueReverse(temp1.Text, "1") : EXC_POWER.LowByte = loByte(EXC_POWER.Value) : EXC_POWER.HighByte = hiByte(EXC_POWER.Value) : i += 1
                ElseIf i = 3 Then : OVL_TIMOUT = formatDataValueReverse(temp1.Text, "1") : i += 1
                ElseIf i = 4 Then : MAINS_LOW = formatDataValueReverse(temp1.Text, "x2") : i += 1
                ElseIf i = 5 Then : MAINS_HIGH = formatDataValueReverse(temp1.Text, "x2") : i += 1
                ElseIf i = 6 Then : Mains_Freq_Low = formatDataValueReverse(temp1.Text, "x1") : i += 1
                ElseIf i = 7 Then : Mains_Freq_High = formatDataValueReverse(temp1.Text, "x1") : i += 1
                ElseIf i = 8 Then : GEN_LOW = formatDataValueReverse(temp1.Text, "x2") : i += 1
                ElseIf i = 9 Then : GEN_LOW_Warning = (formatDataValueReverse(temp1.Text, "1") / 2) : i += 1
                ElseIf i = 10 Then : GEN_HIGH_Warning = (formatDataValueReverse(temp1.Text, "1") / 2) : i += 1
                ElseIf i = 11 Then : GEN_HIGH = (formatDataValueReverse(temp1.Text, "1") / 2) : i += 1
                ElseIf i = 12 Then : BAT_LOW = formatDataValueReverse(temp1.Text, "x0.2") : i += 1
                ElseIf i = 13 Then : BAT_WARN = formatDataValueReverse(temp1.Text, "x0.2") : i += 1
                ElseIf i = 14 Then : BAT_STOP = formatDataValueReverse(temp1.Text, "x0.2") : i += 2
                ElseIf i = 16 Then : GC_TIM = formatDataValueReverse(temp1.Text, "1") : i += 1
                ElseIf i = 17 Then : MC_TIM = formatDataValueReverse(temp1.Text, "1") : i += 2
                ElseIf i = 19 Then : Reverse_Power_Warning = formatDataValueReverse(temp1.Text, "1") : i += 1
                ElseIf i = 20 Then : Reverse_Power_Loaddump = formatDataValueReverse(temp1.Text, "1") : i += 1
                ElseIf i = 21 Then : shed_low = formatDataValueReverse(temp1.Text, "1") : i += 1
                ElseIf i = 22 Then : shed_high = formatDataValueReverse(temp1.Text, "1") : i += 2
                ElseIf i = 24 Then : SC_OVERCURR.Value = formatDataValueReverse(temp1.Text, "1") : SC_OVERCURR.LowByte = loByte(SC_OVERCURR.Value) : SC_OVERCURR.HighByte = hiByte(SC_OVERCURR.Value) : i += 1
                ElseIf i = 25 Then : sec_mains_low = formatDataValueReverse(temp1.Text, "x2") : i += 1
                ElseIf i = 26 Then : sec_mains_high = formatDataValueReverse(temp1.Text, "x2") : i += 1
                ElseIf i = 27 Then : sec_main_low_freq = formatDataValueReverse(temp1.Text, "1") : i += 1
                ElseIf i = 28 Then : sec_main_high_freq = formatDataValueReverse(temp1.Text, "1") : i += 1
                ElseIf i = 29 Then : sec_genset_low_volt_shut = formatDataValueReverse(temp1.Text, "x2") : i += 1
                ElseIf i = 30 Then : sec_gen_low_volt_warn = formatDataValueReverse(temp1.Text, "x2") : i += 1
                ElseIf i = 31 Then : sec_gen_high_volt_warn = formatDataValueReverse(temp1.Text, "x2") : i += 1
                ElseIf i = 32 Then : sec_genset_high_volt_shut = formatDataValueReverse(temp1.Text, "x2") : i += 1
                ElseIf i = 33 Then : voltUnbalancedWarning = formatDataValueReverse(temp1.Text, "1") : i += 1
                ElseIf i = 34 Then : currUnbalancedWarning = formatDataValueReverse(temp1.Text, "1") : i += 1
                End If
            ElseIf temp1.GetType().ToString() = "System.Windows.Forms.NumericUpDown" Then
                ' Page 1 has three numeric up-downs: a line timer with the "x0.5" scale, then
                ' opmode4 bits 2 and 3. Together with the page 0 bits, these fill all of
                ' OPMODE_4's low six bits.
                If VCT1 = 0 Then : LINE_TIM = formatDataValueReverse(temp1.Text, "x0.5") : VCT1 += 1
                ElseIf VCT1 = 1 Then : opmode4_2 = formatDataValueReverse(temp1.Text, "1") : VCT1 += 1
                ElseIf VCT1 = 2 Then : opmode4_3 = formatDataValueReverse(temp1.Text, "1") : VCT1 += 1
                End If
            End If
        Next

        ' Page 2 holds frequency, oil, temperature, timer and rpm limits, plus five more opmode
        ' bits in its numeric up-downs.
        i = 0 : VCT1 = 0

        For Each temp1 As Control In TabControl1.TabPages(2).Controls
            If temp1.GetType().ToString() = "System.Windows.Forms.TextBox" Then

                If i = 0 Then : FR_L_STOP = formatDataValueReverse(temp1.Text, "1") : i += 1
                ElseIf i = 1 Then : FR_L_WARN = formatDataValueReverse(temp1.Text, "1") : i += 1
                ElseIf i = 2 Then : FR_H_WARN = formatDataValueReverse(temp1.Text, "1") : i += 1
                ElseIf i = 3 Then : FR_H_STOP = formatDataValueReverse(temp1.Text, "1") : i += 1
                ElseIf i = 4 Then : OIL_WARN = formatDataValueReverse(temp1.Text, "x0.1") : i += 1
                ElseIf i = 5 Then : OIL_STOP = formatDataValueReverse(temp1.Text, "x0.1") : i += 1
                ElseIf i = 6 Then : TEMP_WARN = formatDataValueReverse(temp1.Text, "1") : i += 1
                ElseIf i = 7 Then : TEMP_STOP = formatDataValueReverse(temp1.Text, "1") : i += 1
                ElseIf i = 8 Then : OIL_SENSOR = formatDataValueReverse(temp1.Text, "1") : i += 1
                ElseIf i = 9 Then : TEMP_SENSOR = formatDataValueReverse(temp1.Text, "1") : i += 1
                ElseIf i = 10 Then : HEAT_TEMP = formatDataValueReverse(temp1.Text, "1") : i += 1
                ElseIf i = 11 Then : engine_start_delay = formatDataValueReverse(temp1.Text, "1") : i += 1
                ElseIf i = 12 Then : PREH_TIM = formatDataValueReverse(temp1.Text, "1") : i += 1
                ElseIf i = 13 Then : START_TIM = formatDataValueReverse(temp1.Text, "1") : i += 1
                ElseIf i = 14 Then : ST_WT_TIM = formatDataValueReverse(temp1.Text, "1") : i += 1
                ElseIf i = 15 Then : HEAT_TIM = formatDataValueReverse(temp1.Text, "1") : i += 1
                ElseIf i = 16 Then : COOL_TIM = formatDataValueReverse(temp1.Text, "x0.5") : i += 1
                ElseIf i = 17 Then : STOP_TIM = formatDataValueReverse(temp1.Text, "1") : i += 1
                ElseIf i = 18 Then : STARTS = formatDataValueReverse(temp1.Text, "1") : i += 1
                ElseIf i = 19 Then : choke_timer = formatDataValueReverse(temp1.Text, "1") : i += 2
                ElseIf i = 21 Then : SERV_HOURS = formatDataValueReverse(temp1.Text, "x50") : i += 1
                ElseIf i = 22 Then : SERV_PER = formatDataValueReverse(temp1.Text, "1") : i += 1
                ElseIf i = 23 Then : IDLE_TIM = formatDataValueReverse(temp1.Text, "1") : i += 1
                ElseIf i = 24 Then : GAS_TIM = formatDataValueReverse(temp1.Text, "1") : i += 1
                ElseIf i = 25 Then : low_fuel_warning = formatDataValueReverse(temp1.Text, "1") : i += 1
                ElseIf i = 26 Then : low_fuel_shutdown = formatDataValueReverse(temp1.Text, "1") : i += 1
                ElseIf i = 27 Then : fuel_consumption = formatDataValueReverse(temp1.Text, "1") : i += 1
                    ' This second increment takes the counter from 27 to 29, so the text box after
                    ' fuel_consumption fills crank_cut_freq.
                    i += 1
                ElseIf i = 29 Then : crank_cut_freq = formatDataValueReverse(temp1.Text, "x0.1") : i += 3
                    ' These three bits come from the currently stored FUEL_TIM_OR_OPMODE_5, read
                    ' before that byte is rebuilt on page 5. No control supplies them, so their
                    ' existing values are carried over into the new byte.
                    opmode5_2 = getNthBit(FUEL_TIM_OR_OPMODE_5, 2, 0)
                    opmode5_3 = getNthBit(FUEL_TIM_OR_OPMODE_5, 3, 0)
                    opmode5_7 = getNthBit(FUEL_TIM_OR_OPMODE_5, 7, 0)
                ElseIf i = 32 Then : Low_Rpm_Shutdown = formatDataValueReverse(temp1.Text, "1") : i += 1
                ElseIf i = 33 Then : Low_Rpm_Warning = formatDataValueReverse(temp1.Text, "1") : i += 1
                ElseIf i = 34 Then : High_Rpm_Warning = formatDataValueReverse(temp1.Text, "1") : i += 1
                ElseIf i = 35 Then : High_Rpm_Shutdown = formatDataValueReverse(temp1.Text, "1") : i += 1
                ElseIf i = 36 Then : Fan_Temp_On = formatDataValueReverse(temp1.Text, "1") : i += 1
                ElseIf i = 37 Then : Fan_Temp_Off = formatDataValueReverse(temp1.Text, "1") : i += 1
                ElseIf i = 38 Then : sec_genset_low_freq_shut = formatDataValueReverse(temp1.Text, "1") : i += 1
                ElseIf i = 39 Then : sec_genset_low_freq_warn = formatDataValueReverse(temp1.Text, "1") : i += 1
                ElseIf i = 40 Then : sec_genset_high_freq_warn = formatDataValueReverse(temp1.Text, "1") : i += 1
                ElseIf i = 41 Then : sec_genset_high_freq_shut = formatDataValueReverse(temp1.Text, "1") : i += 1
                ElseIf i = 42 Then : SC_RPM_LOW_SHUT = formatDataValueReverse(temp1.Text, "1") : i += 1
                ElseIf i = 43 Then : SC_RPM_lOW_WARN = formatDataValueReverse(temp1.Text, "1") : i += 1
                ElseIf i = 44 Then : SC_RPM_HIGH_WARN = formatDataValueReverse(temp1.Text, "1") : i += 1
                ElseIf i = 45 Then : SC_RPM_HIGH_SHUT = formatDataValueReverse(temp1.Text, "1") : i += 2
                ElseIf i = 47 Then : CANSEL = formatDataValueReverse(temp1.Text, "1") : i += 1
                ElseIf i = 48 Then : MTR_SPEED = formatDataValueReverse(temp1.Text, "1") : i += 2
                End If
            ElseIf temp1.GetType().ToString() = "System.Windows.Forms.NumericUpDown" Then
                ' Numeric up-downs on page 2 supply opmode1 bit 0, opmode5 bits 1 and 0, and
                ' opmode3 bits 2 and 7.
                If VCT1 = 0 Then : opmode1_0 = formatDataValueReverse(temp1.Text, "1") : VCT1 += 1
                ElseIf VCT1 = 1 Then : opmode5_1 = formatDataValueReverse(temp1.Text, "1") : VCT1 += 1
                ElseIf VCT1 = 2 Then : opmode5_0 = formatDataValueReverse(temp1.Text, "1") : VCT1 += 1
                ElseIf VCT1 = 3 Then : opmode3_2 = formatDataValueReverse(temp1.Text, "1") : VCT1 += 1
                ElseIf VCT1 = 4 Then : opmode3_7 = formatDataValueReverse(temp1.Text, "1") : VCT1 += 1
                End If
            End If
        Next

        i = 0 : VCT2 = 0 : VCT1 = 0
        ' The counter starts at 131 so that the range checks below line up: text boxes 1 to 12
        ' fill OIL_TBL, 13 to 24 fill TEMP_TBL, and 25 to 36 fill FUEL_LEV_SND_TBL. Any later text
        ' boxes are counted but not stored.
        i = 131
        For Each temp1 As Control In TabControl1.TabPages(3).Controls
            If temp1.GetType().ToString() = "System.Windows.Forms.TextBox" Then
                Dim tblValue As Double = 0
                ' Text that does not parse is treated as 0. The rounded value is written back into
                ' the box, so the form shows what is actually stored. Math.Round uses banker's
                ' rounding by default, so 2.5 becomes 2.
                If Not Double.TryParse(temp1.Text, tblValue) Then : tblValue = 0 : End If
                temp1.Text = Math.Round(tblValue)
                ' A result longer than five characters is out of range either way: "-12345"
                ' becomes "0" and "123456" becomes "65535". Together with the two checks below,
                ' this keeps every table entry between 0 and 65535 (Int16.MaxValue * 2 + 1).
                If temp1.Text.Length > 5 Then
                    temp1.Text = If(temp1.Text.StartsWith("-"), "0", "65535")
                End If
                If Convert.ToInt64(temp1.Text) > Int16.MaxValue * 2 + 1 Then
                    temp1.Text = "65535"
                End If
                If Convert.ToInt64(temp1.Text) < 0 Then
                    temp1.Text = "0"
                End If
                If i >= 131 And i <= 142 Then

                    ' Each table has six rows, each filled by a pair of text boxes: resistor
                    ' first, then value. For example, i = 136 gives row (136 - 131) \ 2 = 2, and
                    ' because 5 Mod 2 = 1 it sets OIL_TBL(2).Value.
                    VCT3 = (i - 131) \ 2
                    If (i - 131) Mod 2 = 0 Then
                        OIL_TBL(VCT3).Resistor = formatDataValueReverse(temp1.Text, 0)
                    Else
                        OIL_TBL(VCT3).Value = formatDataValueReverse(temp1.Text, "x0.1")
                    End If

                ElseIf i >= 143 And i <= 154 Then
                    VCT3 = ((i - 143) \ 2)
                    If (i - 143) Mod 2 = 0 Then
                        TEMP_TBL(VCT3).Resistor = formatDataValueReverse(temp1.Text, 0)
                    Else
                        TEMP_TBL(VCT3).Value = formatDataValueReverse(temp1.Text, 0)
                    End If
                ElseIf i >= 155 And i <= 166 Then
                    VCT3 = ((i - 155) \ 2)
                    If (i - 155) Mod 2 = 0 Then
                        FUEL_LEV_SND_TBL(VCT3).Resistor = formatDataValueReverse(temp1.Text, 0)
                    Else
                        FUEL_LEV_SND_TBL(VCT3).Value = formatDataValueReverse(temp1.Text, 0)
                    End If
                End If
                i += 1
            End If
        Next
        ' Cleared once before page 4, so every group of seven combo boxes overwrites all six
        ' strings before they are joined.
        vermakals1 = "" : vermakals2 = "" : vermakals3 = "" : vermakals4 = "" : vermakals5 = "" : vermakals6 = ""
        i = 0
        For Each temp1 As Control In TabControl1.TabPages(4).Controls
            If temp1.GetType().ToString() = "System.Windows.Forms.ComboBox" Then
                Dim temp As ComboBox = CType(temp1, ComboBox)
                ' The first 35 combo boxes form five groups of seven, with group number i \ 7; for
                ' example, i = 13 completes group 1. In each group, the first combo's index goes
                ' to INDEF_547 as is, and the other six are packed into INDEF.
                If i <= 34 Then
                    Select Case (i Mod 7)

                        Case 0
                            INDEF_547(i \ 7) = CByte(temp.SelectedIndex)

                        Case 1
                            ' Padding with "000" and keeping the last two characters makes this
                            ' field exactly two characters wide even for small indexes; index 0
                            ' gives "00".
                            vermakals1 = "000" & cBIN(temp.SelectedIndex)
                            vermakals1 = vermakals1.Substring(vermakals1.Length - 2, 2)

                        Case 2
                            vermakals2 = "000" & cBIN(temp.SelectedIndex)
                            vermakals2 = vermakals2.Substring(vermakals2.Length - 2, 2)
                        Case 3
                            vermakals3 = cBIN(temp.SelectedIndex)
                        Case 4
                            vermakals4 = cBIN(temp.SelectedIndex)
                        Case 5
                            vermakals5 = cBIN(temp.SelectedIndex)
                        Case 6
                            vermakals6 = cBIN(temp.SelectedIndex)
                            ' The strings are joined from case 6 down to case 1, so case 1's two
                            ' characters are the least significant bits. The Byte conversion
                            ' raises an overflow error if the joined value is over 255.
                            INDEF(i \ 7) = CType(Convert.ToInt16((vermakals6 & vermakals5 & vermakals4 & vermakals3 & vermakals2 & vermakals1), 2), Byte)
                    End Select
                Else
                    ' Combo boxes after the first 35 configure relays, starting at RELAY_CNF(0)
                    ' for the 36th.
                    RELAY_CNF(i - 35) = temp.SelectedIndex

                End If


                i += 1
            End If
        Next

        i = 0
        For Each temp1 As Control In TabControl1.TabPages(5).Controls
            If temp1.GetType().ToString() = "System.Windows.Forms.TextBox" Then

                If i = 0 Then

                    ' The first text box on page 5 is an hour counter. Its value, times 100, is
                    ' split into the byte fields HOURS_Byte40 to HOURS_Byte44.
                    Dim hTime As String = temp1.Text
                    Dim hSeconds As Long
                    Dim fHours As Decimal
                    Dim dwHour As Integer
                    Dim dHour As Double
                    Dim dwMin As Integer
                    Dim dMin As Double
                    Dim dSec As Double
                    Dim Value As Integer
                    Dim HRWResult As String

                    ' Commas are turned into periods so that either separator parses as the
                    ' decimal point under the invariant culture.
                    If hTime.Contains(",") Then
                        ' Commas become periods so that either separator is read as the decimal
                        ' point under the invariant culture.
                        hTime = hTime.Replace(",", ".")
                    End If

                    Try
                        ' Negative input is clamped to 0 and input above 999999.9 to 999999.9.
                        ' Text that does not parse sends the counter to 0 and resets the box to
                        ' "0".
                        fHours = Convert.ToDecimal(hTime, System.Globalization.CultureInfo.InvariantCulture)
                        If fHours < 0 Then
                            fHours = 0
                        ElseIf Convert.ToDouble(fHours) > 999999.9 Then
                            fHours = 9999999 / 10
                        End If
                        ' Multiplying by 100 turns the hours into a whole count for the split
                        ' below; 12.5 becomes 1250.
                        hSeconds = fHours * 100
                    Catch ex As Exception
                        hSeconds = 0
                        temp1.Text = "0"
                    End Try

                    ' Splits the count so that count = dwHour * 1048576 + dwMin * 4096 + Value *
                    ' 16 + dSec. Value and dwMin each stay within 0 to 255. At the clamped maximum
                    ' of 99999990, dwHour is 95, so it also fits in a byte. Branches that do not
                    ' set dwHour or dwMin leave them at 0.
                    If hSeconds >= 1048576 Then
                        dwHour = hSeconds \ 1048576
                        dHour = hSeconds Mod 1048576

                        dwMin = (hSeconds - dwHour * 1048576) \ 4096
                        dMin = (hSeconds - dwHour * 1048576) Mod 4096

                        Value = (hSeconds - dwHour * 1048576 - dwMin * 4096) \ 16
                        dSec = (hSeconds - dwHour * 1048576 - dwMin * 4096) Mod 16
                    ElseIf hSeconds >= 4096 And hSeconds < 1048576 Then
                        dwMin = hSeconds \ 4096
                        dMin = hSeconds Mod 4096
                        Value = (hSeconds - dwMin * 4096) \ 16
                        dSec = (hSeconds - dwMin * 4096) Mod 16
                    ElseIf hSeconds < 4096 Then
                        ' For example, 1250 is below 4096, so Value = 1250 \ 16 = 78 and dSec =
                        ' 1250 Mod 16 = 2.
                        Value = hSeconds \ 16
                        dSec = hSeconds Mod 16
                    End If

                    ' dSec, which is 0 to 15 here, clears that many low bits of a 16-bit all-ones
                    ' pattern. With dSec = 2 the pattern is "1111111111111100", which gives
                    ' HOURS_Byte41 = 255 and HOURS_Byte40 = 252.
                    HRWResult = ""
                    If dSec = 0 Then HRWResult = "1111111111111111"
                    If dSec = 1 Then HRWResult = "1111111111111110"
                    If dSec = 2 Then HRWResult = "1111111111111100"
                    If dSec = 3 Then HRWResult = "1111111111111000"
                    If dSec = 4 Then HRWResult = "1111111111110000"
                    If dSec = 5 Then HRWResult = "1111111111100000"
                    If dSec = 6 Then HRWResult = "1111111111000000"
                    If dSec = 7 Then HRWResult = "1111111110000000"
                    If dSec = 8 Then HRWResult = "1111111100000000"
                    If dSec = 9 Then HRWResult = "1111111000000000"
                    If dSec = 10 Then HRWResult = "1111110000000000"
                    If dSec = 11 Then HRWResult = "1111100000000000"
                    If dSec = 12 Then HRWResult = "1111000000000000"
                    If dSec = 13 Then HRWResult = "1110000000000000"
                    If dSec = 14 Then HRWResult = "1100000000000000"
                    If dSec = 15 Then HRWResult = "1000000000000000"
                    If dSec = 16 Then HRWResult = "0000000000000000"

                    HOURS_Byte41 = Convert.ToByte(HRWResult.Substring(0, 8), 2)
                    HOURS_Byte40 = Convert.ToByte(HRWResult.Substring(8, 8), 2)
                    If Value > 0 Then
                        HOURS_Byte42 = Convert.ToByte(Value)
                    Else
                        HOURS_Byte42 = 0
                    End If
                    If dwMin > 0 Then
                        HOURS_Byte43 = Convert.ToByte(dwMin)
                    Else
                        HOURS_Byte43 = 0
                    End If
                    If dwHour > 0 Then
                        HOURS_Byte44 = Convert.ToByte(dwHour)
                    Else
                        HOURS_Byte44 = 0
                    End If

                    ' Bit 6 of the currently stored OPMODE_1 (mask 64) is carried over, because no
                    ' control on these pages supplies it.
                    If (OPMODE_1 And 64) > 0 Then
                        opmode1_6 = "1"
                    Else
                        opmode1_6 = "0"
                    End If
                    i += 1
                    ' Each opmode value must print as a single "0" or "1" so the joined string is
                    ' eight binary digits, bit 7 first. opmode1_1 and opmode1_3 are not set in
                    ' this method, so they keep whatever they already held.
                    OPMODE_1 = Convert.ToInt16(opmode1_7.ToString & opmode1_6.ToString & opmode1_5.ToString &
                                               opmode1_4.ToString & opmode1_3.ToString & opmode1_2.ToString & opmode1_1.ToString & opmode1_0.ToString, 2)

                    ' Only bits 6, 4 and 0 vary; the other five are fixed at zero. For example,
                    ' opmode2_6 = 1, opmode2_4 = 0 and opmode2_0 = 1 give "01000001" = 65.
                    OPMODE_2 = Convert.ToInt16("0" & opmode2_6.ToString & "0" & opmode2_4.ToString & "000" & opmode2_0.ToString, 2)

                    ' The two lowest bits of OPMODE_3 are always cleared.
                    OPMODE_3 = Convert.ToInt16(opmode3_7.ToString & opmode3_6.ToString & opmode3_5.ToString &
                                                   opmode3_4.ToString & opmode3_3.ToString & opmode3_2.ToString & "00", 2)

                    ' The two characters kept from page 0 fill bits 7 and 6, and the up-downs from
                    ' pages 0 and 1 fill bits 5 to 0.
                    OPMODE_4 = Convert.ToInt16(cevrilen2Opmode4_67 & opmode4_5.ToString & opmode4_4.ToString &
                                                opmode4_3.ToString & opmode4_2.ToString &
                                                opmode4_1.ToString() & opmode4_0.ToString(), 2)

                    ' Bits 2, 3 and 7 are the ones carried over from the stored byte on page 2;
                    ' bit 4 is not set in this method.
                    FUEL_TIM_OR_OPMODE_5 = Convert.ToInt16(opmode5_7.ToString & opmode5_6.ToString & opmode5_5.ToString &
                                                        opmode5_4.ToString & opmode5_3.ToString & opmode5_2.ToString &
                                                        opmode5_1.ToString & opmode5_0.ToString, 2)
                ElseIf i = 1 Then : TELNO1 = temp1.Text : i += 1
                ElseIf i = 2 Then : TELNO2 = temp1.Text : i += 1
                ElseIf i = 3 Then : TELNO3 = temp1.Text : i += 1
                ElseIf i = 4 Then : TELNO4 = temp1.Text : i += 1
                ElseIf i = 5 Then : TELNO5 = temp1.Text : i += 1
                ElseIf i = 6 Then : TELNO6 = temp1.Text : i += 1
                ElseIf i = 7 Then : SIID = temp1.Text : i += 1
                End If
            End If
        Next
        ' Called only after all six pages have been copied into the fields and the OPMODE bytes
        ' have been rebuilt.
        overWriteProgramMessage527()
    End Sub

End Class
