' Copies the values shown on the form's first seven tab pages back into the class's parameter
' fields, one page at a time and in each page's control order. Each page's loop counts only
' controls of one or two types and uses that running count to pick the target field, so the order
' of each Controls collection is the layout the code depends on. Numbers pass through
' formatDataValueReverse with a per-field scale string. Flag fields are packed bit by bit into the
' OPMODE bytes, Sender_Fail0 and INDEF. The OPMODE bytes are rebuilt only while the running-hours
' box on the last page is read, after the first and third pages have set their bits, and
' overWriteProgramMessage527 runs once at the end.
Partial Public Class frmParameters547
    Inherits Form

    ''' <summary>
    ''' Reads pages 0 to 6 of TabControl1 in that order. count_060 is reset before each page, so a
    ''' position means the n-th matching control on that page only. Adding, removing or reordering a
    ''' text box or combo box on a page moves every later value on that page into the wrong field.
    ''' </summary>
    Private Sub restoreParameters()
        Dim oil_fault, temp_fault, fuel_fault, button_inh_fault As String
        ' The four fault codes start as 00, so a page that never reaches the sender fault boxes
        ' leaves those bits clear. button_inh_fault is not changed anywhere in this method and
        ' always fills the top two bits of Sender_Fail0.
        oil_fault = "00" : temp_fault = "00" : fuel_fault = "00" : button_inh_fault = "00"
        Dim count_060 = 0, count_070 As Integer
        ' Labels and other controls are skipped without moving the count. The test compares the
        ' exact type name, so a subclass of TextBox would not be counted.
        For Each mycontrol As Control In TabControl1.TabPages.Item(0).Controls
            If mycontrol.GetType.ToString = "System.Windows.Forms.TextBox" Then
                If count_060 = 0 Then
                    ' Most fields use scale string 1. The other strings (x10, x2, x0.2, x0.5,
                    ' x0.1, x50) are chosen per field and passed unchanged to
                    ' formatDataValueReverse, so a field's scale string must be kept when the
                    ' field is moved.
                    lcd_contrast = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 1 Then
                    secondaryLang = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 2 Then
                    opmode1_4 = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 3 Then
                    opmode4_67 = CStr(formatDataValueReverse(mycontrol.Text, "1"))
                    ' Only the last two characters of the LongToBinary result are kept. They
                    ' become the top two bits of OPMODE_4 when that byte is rebuilt on the last
                    ' page. The Substring call needs the result to be at least two characters
                    ' long, or it throws.
                    cevrilen1Opmode4_67 = LongToBinary(opmode4_67, True)
                    cevrilen2Opmode4_67 = cevrilen1Opmode4_67.Substring(cevrilen1Opmode4_67.Length - 2, 2)
                    count_060 += 1
                ElseIf count_060 = 4 Then
                    HOLDOFF = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 5 Then
                    HORN_TIM = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 6 Then
                    opmode1_7 = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 7 Then
                    opmode1_2 = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 8 Then
                    opmode1_5 = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 9 Then
                    ExerStartDay = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 10 Then
                    ExerDuration = formatDataValueReverse(mycontrol.Text, "x10")
                    count_060 += 1
                ElseIf count_060 = 11 Then
                    opmode2_1 = formatDataValueReverse(mycontrol.Text, "1")
                    ' Keeps only the final character of the binary form, which later fills bit 1
                    ' of OPMODE_2.
                    cevrilen1Opmode2_1 = LongToBinary(opmode2_1, True)
                    cevrilen2Opmode2_1 = cevrilen1Opmode2_1.Substring(cevrilen1Opmode2_1.Length - 1, 1)
                    count_060 += 1
                ElseIf count_060 = 12 Then
                    opmode3_01 = CStr(formatDataValueReverse(mycontrol.Text, "1"))
                    ' The last two binary characters become the two lowest bits of OPMODE_3.
                    cevrilen1Opmode3_01 = LongToBinary(opmode3_01, True)
                    cevrilen2Opmode3_01 = cevrilen1Opmode3_01.Substring(cevrilen1Opmode3_01.Length - 2, 2)
                    count_060 += 1
                ElseIf count_060 = 13 Then
                    opmode4_0 = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 14 Then
                    opmode2_0 = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 15 Then
                    opmode2_6 = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 16 Then
                    opmode2_7 = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 17 Then
                    MOD_ADDRESS = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 18 Then
                    opmode4_4 = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 19 Then
                    opmode4_5 = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 20 Then
                    MAX_RUNTIM = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 21 Then
                    CLK_ADJ = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 22 Then
                    VOLT_HYST = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 23 Then
                    opmode2_5 = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 24 Then
                    crank_teeth_count = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 25 Then
                    opmode4_1 = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 26 Then
                    fuel_pump_low_lim = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 27 Then
                    fuel_pump_high_lim = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 28 Then
                    ' Positions 28 to 30 are read only when OSChooseDevice is 547. For any other
                    ' device the count stays at 28, so every later text box on this page lands
                    ' here and is ignored, and opmode5_5, opmode5_6 and opmode5_4 keep their
                    ' previous values.
                    If OSChooseDevice = "547" Then
                        OilPressSndFault = formatDataValueReverse(mycontrol.Text, "1")
                        ' Values 0 and 1 are padded to two characters by hand. Any other value
                        ' keeps the last two characters of LongToBinary's result, so each fault
                        ' code is always exactly two characters wide.
                        If OilPressSndFault = 0 Or OilPressSndFault = 1 Then
                            oil_fault = "0" & CStr(OilPressSndFault)
                        Else
                            oil_fault = LongToBinary(OilPressSndFault, True)
                            oil_fault = oil_fault.Substring(oil_fault.Length - 2, 2)
                        End If
                        count_060 += 1
                    End If
                ElseIf count_060 = 29 Then
                    If OSChooseDevice = "547" Then
                        TempSndFault = formatDataValueReverse(mycontrol.Text, "1")
                        If TempSndFault = 0 Or TempSndFault = 1 Then
                            temp_fault = "0" & CStr(TempSndFault)
                        Else
                            temp_fault = LongToBinary(TempSndFault, True)
                            temp_fault = temp_fault.Substring(temp_fault.Length - 2, 2)
                        End If
                        count_060 += 1
                    End If
                ElseIf count_060 = 30 Then
                    If OSChooseDevice = "547" Then
                        FuelLevSndFault = formatDataValueReverse(mycontrol.Text, "1")
                        If FuelLevSndFault = 0 Or FuelLevSndFault = 1 Then
                            fuel_fault = "0" & CStr(FuelLevSndFault)
                        Else
                            fuel_fault = LongToBinary(FuelLevSndFault, True)
                            fuel_fault = fuel_fault.Substring(fuel_fault.Length - 2, 2)
                        End If
                        count_060 += 1
                        ' Built as soon as the fuel code is known, using the oil and temperature
                        ' codes set at the two previous positions. From the high bit down, the
                        ' eight characters are button inhibit, fuel, temperature and oil. For
                        ' example, oil 01, temperature 00 and fuel 01 give 00010001, which is 17.
                        Sender_Fail0 = Convert.ToInt16(button_inh_fault & fuel_fault & temp_fault & oil_fault, 2)
                    End If
                ElseIf count_060 = 31 Then
                    opmode5_5 = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 32 Then
                    opmode5_6 = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 33 Then
                    opmode5_4 = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                End If
            End If
        Next
        ' hi1 and lo1 are declared at method level and are filled only while the running-hours box
        ' on the last page is read.
        Dim i, j, hi1, lo1 As Integer
        Dim less1, high1, high1_word As Integer
        i = 0
        count_060 = 0
        ' This page matches any type name that contains the text box type name, while the other
        ' pages need an exact match.
        For Each mycontrol As Control In TabControl1.TabPages.Item(1).Controls
            If mycontrol.GetType.ToString.Contains("System.Windows.Forms.TextBox") Then
                If count_060 = 0 Then
                    ' For these structured fields the whole value is stored first and then split
                    ' by loByte and hiByte. The three members agree only because all of them are
                    ' set together here.
                    RATIO.Value = formatDataValueReverse(mycontrol.Text, "1")
                    RATIO.LowByte = loByte(RATIO.Value)
                    RATIO.HighByte = hiByte(RATIO.Value)
                    count_060 += 1
                ElseIf count_060 = 1 Then
                    OVERCURR.Value = formatDataValueReverse(mycontrol.Text, "1")
                    OVERCURR.LowByte = loByte(OVERCURR.Value)
                    OVERCURR.HighByte = hiByte(OVERCURR.Value)
                    count_060 += 1
                ElseIf count_060 = 2 Then
                    EXC_POWER.Value = formatDataValueReverse(mycontrol.Text, "1")
                    EXC_POWER.LowByte = loByte(EXC_POWER.Value)
                    EXC_POWER.HighByte = hiByte(EXC_POWER.Value)
                    count_060 += 1
                ElseIf count_060 = 3 Then
                    OVL_TIMOUT = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 4 Then
                    ' Mains and generator voltage limits use scale x2, while the mains frequency
                    ' limits beside them use 1.
                    MAINS_LOW = formatDataValueReverse(mycontrol.Text, "x2")
                    count_060 += 1
                ElseIf count_060 = 5 Then
                    MAINS_HIGH = formatDataValueReverse(mycontrol.Text, "x2")
                    count_060 += 1
                ElseIf count_060 = 6 Then
                    Mains_Freq_Low = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 7 Then
                    Mains_Freq_High = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 8 Then
                    GEN_LOW = formatDataValueReverse(mycontrol.Text, "x2")
                    count_060 += 1
                ElseIf count_060 = 9 Then
                    ' These two warnings take the scale-1 result and halve it with /, which yields
                    ' a Double. For example, a converted 230 becomes 115 and 231 becomes 115.5,
                    ' before VB converts it to the field's own type.
                    GEN_LOW_Warning = formatDataValueReverse(mycontrol.Text, "1") / 2
                    count_060 += 1
                ElseIf count_060 = 10 Then
                    GEN_HIGH_Warning = formatDataValueReverse(mycontrol.Text, "1") / 2
                    count_060 += 1
                ElseIf count_060 = 11 Then
                    GEN_HIGH = formatDataValueReverse(mycontrol.Text, "x2")
                    count_060 += 1
                ElseIf count_060 = 12 Then
                    ' The three battery levels share scale x0.2, and LINE_TIM below uses x0.5.
                    BAT_LOW = formatDataValueReverse(mycontrol.Text, "x0.2")
                    count_060 += 1
                ElseIf count_060 = 13 Then
                    BAT_WARN = formatDataValueReverse(mycontrol.Text, "x0.2")
                    count_060 += 1
                ElseIf count_060 = 14 Then
                    BAT_STOP = formatDataValueReverse(mycontrol.Text, "x0.2")
                    count_060 += 1
                ElseIf count_060 = 15 Then
                    LINE_TIM = formatDataValueReverse(mycontrol.Text, "x0.5")
                    count_060 += 1
                ElseIf count_060 = 16 Then
                    GC_TIM = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 17 Then
                    MC_TIM = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 18 Then
                    opmode4_2 = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 19 Then
                    shed_low = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 20 Then
                    shed_high = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 21 Then
                    opmode4_3 = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 22 Then
                    ' Uses the same value-and-bytes split as the first three positions of this
                    ' page.
                    SC_OVERCURR.Value = formatDataValueReverse(mycontrol.Text, "1")
                    SC_OVERCURR.LowByte = loByte(SC_OVERCURR.Value)
                    SC_OVERCURR.HighByte = hiByte(SC_OVERCURR.Value)
                    count_060 += 1
                ElseIf count_060 = 23 Then
                    sec_mains_low = formatDataValueReverse(mycontrol.Text, "x2")
                    count_060 += 1
                ElseIf count_060 = 24 Then
                    sec_mains_high = formatDataValueReverse(mycontrol.Text, "x2")
                    count_060 += 1
                ElseIf count_060 = 25 Then
                    sec_main_low_freq = formatDataValueReverse(mycontrol.Text, "x2")
                    count_060 += 1
                ElseIf count_060 = 26 Then
                    sec_main_high_freq = formatDataValueReverse(mycontrol.Text, "x2")
                    count_060 += 1
                ElseIf count_060 = 27 Then
                    sec_genset_low_volt_shut = formatDataValueReverse(mycontrol.Text, "x2")
                    count_060 += 1
                ElseIf count_060 = 28 Then
                    sec_gen_low_volt_warn = formatDataValueReverse(mycontrol.Text, "x2")
                    count_060 += 1
                ElseIf count_060 = 29 Then
                    sec_gen_high_volt_warn = formatDataValueReverse(mycontrol.Text, "x2")
                    count_060 += 1
                ElseIf count_060 = 30 Then
                    sec_genset_high_volt_shut = formatDataValueReverse(mycontrol.Text, "x2")
                    count_060 += 1
                End If
            End If
        Next
        count_060 = 0
        ' Fills 48 fields by position, 0 to 47. All of them are single values except PASS, which
        ' is also split into bytes.
        For Each mycontrol As Control In TabControl1.TabPages.Item(2).Controls
            If mycontrol.GetType.ToString = "System.Windows.Forms.TextBox" Then
                If count_060 = 0 Then
                    FR_L_STOP = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 1 Then
                    FR_L_WARN = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 2 Then
                    FR_H_WARN = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 3 Then
                    FR_H_STOP = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 4 Then
                    ' Both oil pressure limits use scale x0.1, and crank_cut_freq further down
                    ' uses the same scale.
                    OIL_WARN = formatDataValueReverse(mycontrol.Text, "x0.1")
                    count_060 += 1
                ElseIf count_060 = 5 Then
                    OIL_STOP = formatDataValueReverse(mycontrol.Text, "x0.1")
                    count_060 += 1
                ElseIf count_060 = 6 Then
                    TEMP_WARN = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 7 Then
                    TEMP_STOP = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 8 Then
                    OIL_SENSOR = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 9 Then
                    TEMP_SENSOR = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 10 Then
                    HEAT_TEMP = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 11 Then
                    engine_start_delay = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 12 Then
                    PREH_TIM = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 13 Then
                    START_TIM = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 14 Then
                    ST_WT_TIM = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 15 Then
                    HEAT_TIM = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 16 Then
                    COOL_TIM = formatDataValueReverse(mycontrol.Text, "x0.5")
                    count_060 += 1
                ElseIf count_060 = 17 Then
                    STOP_TIM = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 18 Then
                    STARTS = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 19 Then
                    choke_timer = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 20 Then
                    opmode1_0 = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 21 Then
                    ' SERV_HOURS is the only field on this page that uses scale x50.
                    SERV_HOURS = formatDataValueReverse(mycontrol.Text, "x50")
                    count_060 += 1
                ElseIf count_060 = 22 Then
                    SERV_PER = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 23 Then
                    IDLE_TIM = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 24 Then
                    GAS_TIM = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 25 Then
                    low_fuel_warning = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 26 Then
                    low_fuel_shutdown = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 27 Then
                    fuel_consumption = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 28 Then
                    PASS.Value = formatDataValueReverse(mycontrol.Text, "1")
                    PASS.LowByte = loByte(PASS.Value)
                    PASS.HighByte = hiByte(PASS.Value)
                    count_060 += 1
                ElseIf count_060 = 29 Then
                    crank_cut_freq = formatDataValueReverse(mycontrol.Text, "x0.1")
                    count_060 += 1
                ElseIf count_060 = 30 Then
                    opmode5_1 = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 31 Then
                    opmode5_0 = formatDataValueReverse(mycontrol.Text, "1")
                    ' Bits 2, 3 and 7 have no text box. They are taken by getNthBit from the
                    ' FUEL_TIM_OR_OPMODE_5 value held before this method ran, so the byte rebuilt
                    ' on the last page carries over whatever getNthBit returns for those
                    ' positions.
                    opmode5_2 = getNthBit(FUEL_TIM_OR_OPMODE_5, 2, 0)
                    opmode5_3 = getNthBit(FUEL_TIM_OR_OPMODE_5, 3, 0)
                    opmode5_7 = getNthBit(FUEL_TIM_OR_OPMODE_5, 7, 0)
                    count_060 += 1
                ElseIf count_060 = 32 Then
                    Low_Rpm_Shutdown = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 33 Then
                    Low_Rpm_Warning = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 34 Then
                    High_Rpm_Warning = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 35 Then
                    High_Rpm_Shutdown = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 36 Then
                    sec_genset_low_freq_shut = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 37 Then
                    sec_genset_low_freq_warn = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 38 Then
                    sec_genset_high_freq_warn = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 39 Then
                    sec_genset_high_freq_shut = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 40 Then
                    SC_RPM_LOW_SHUT = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 41 Then
                    SC_RPM_lOW_WARN = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 42 Then
                    SC_RPM_HIGH_WARN = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 43 Then
                    SC_RPM_HIGH_SHUT = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 44 Then
                    opmode3_2 = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 45 Then
                    CANSEL = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 46 Then
                    MTR_SPEED = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                ElseIf count_060 = 47 Then
                    opmode3_7 = formatDataValueReverse(mycontrol.Text, "1")
                    count_060 += 1
                End If
            End If
        Next

        count_060 = 0 : count_070 = 0
        Dim a25 As ComboBox
        Dim T1, T2, Tx1, Tx2 As Integer
        ' Text boxes on this page are passed over. Only combo boxes are counted, in groups of
        ' four, and each group fills one WORKOUT entry indexed by count_070.
        For Each mycontrol As Control In TabControl1.TabPages.Item(3).Controls
            If mycontrol.GetType.ToString = "System.Windows.Forms.TextBox" Then
            ElseIf mycontrol.GetType.ToString = "System.Windows.Forms.ComboBox" Then
                a25 = CType(mycontrol, ComboBox)
                ' Boxes 0 and 2 of a group give a base of (SelectedIndex + 1) × 6, and boxes 1 and
                ' 3 add their own SelectedIndex to it. For example, indexes 2 then 3 give 18 + 3 =
                ' 21 for the low byte. With no selection, SelectedIndex is -1, so the base is 0
                ' and the added part is -1.
                If count_060 Mod 4 = 0 Then
                    T1 = (a25.SelectedIndex + 1) * 6
                ElseIf count_060 Mod 4 = 1 Then
                    Tx1 = a25.SelectedIndex
                ElseIf count_060 Mod 4 = 2 Then
                    T2 = (a25.SelectedIndex + 1) * 6
                ElseIf count_060 Mod 4 = 3 Then
                    Tx2 = a25.SelectedIndex
                End If
                If count_060 Mod 4 = 1 Then
                    ' The low byte is written as soon as its second box is read. count_070 moves
                    ' to the next WORKOUT entry only after the high byte is written, so each group
                    ' of four fills exactly one entry.
                    WORKOUT(count_070).LowByte = T1 + Tx1
                ElseIf count_060 Mod 4 = 3 Then
                    WORKOUT(count_070).HighByte = T2 + Tx2
                    count_070 = count_070 + 1
                End If
                count_060 = count_060 + 1
            End If
        Next

        ' Counting starts at 131 rather than 0, and the table indexes below are worked out from
        ' that starting point.
        count_060 = 131
        Dim i2, i4 As Integer
        For Each mycontrol As Control In TabControl1.TabPages.Item(4).Controls
            If mycontrol.GetType.ToString = "System.Windows.Forms.TextBox" Then
                mycontrol.Text = Math.Round(Convert.ToDouble(mycontrol.Text))
                Dim uzunlukuz As Integer = mycontrol.Text.Length
                ' Text longer than five characters is set to the nearest range limit before the
                ' range clamp. So 123456 becomes 65535, and -12345 becomes 0.
                If uzunlukuz > 5 Then mycontrol.Text = If(mycontrol.Text.StartsWith("-"), "0", "65535")
                ' After the length check the text has at most five characters, so these two tests
                ' catch the rest. For example, 99999 becomes 65535 and -9999 becomes 0.
                If Convert.ToInt64(CInt(mycontrol.Text)) > 65535 Then mycontrol.Text = "65535"
                If Convert.ToInt64(CInt(mycontrol.Text)) < 0 Then mycontrol.Text = "0"
                ' Boxes 131 to 142 fill OIL_TBL entries 0 to 5 in pairs. The even offset goes to
                ' Resistor and the odd offset goes to Value with scale x0.1. For example, box 136
                ' is offset 5, so it sets OIL_TBL(2).Value.
                If count_060 >= 131 And count_060 <= 142 Then
                    i2 = (count_060 - 131) \ 2
                    If (count_060 - 131) Mod 2 = 0 Then
                        OIL_TBL(i2).Resistor = formatDataValueReverse(mycontrol.Text, 0)
                    Else
                        OIL_TBL(i2).Value = formatDataValueReverse(mycontrol.Text, "x0.1")
                    End If
                ElseIf count_060 > 142 Then
                    ' From box 143 on, pairs go to TEMP_TBL in the same way, so box 144 sets
                    ' TEMP_TBL(0).Value. There is no upper limit on the count here, so any text
                    ' box beyond the end of TEMP_TBL makes the array index throw.
                    i4 = (count_060 - 143) \ 2
                    If (count_060 - 143) Mod 2 = 0 Then
                        TEMP_TBL(i4).Resistor = formatDataValueReverse(mycontrol.Text, 0)
                    Else
                        TEMP_TBL(i4).Value = formatDataValueReverse(mycontrol.Text, 0)
                    End If
                End If
                count_060 = count_060 + 1
            End If
        Next

        Dim cb1, cb2, cb3, cb4, cb5, cb6, cb7 As String
        ' The six strings start empty. Each one is overwritten within its own group of seven
        ' before INDEF is built, so no bits carry over from one input to the next.
        cb1 = "" : cb2 = "" : cb3 = "" : cb4 = "" : cb5 = "" : cb6 = ""
        count_060 = 0
        For Each mycontrol As Control In TabControl1.TabPages.Item(5).Controls
            If mycontrol.GetType.ToString = "System.Windows.Forms.ComboBox" Then
                Dim a50 As ComboBox = CType(mycontrol, ComboBox)
                If count_060 <= 48 Then
                    ' Each input uses seven combo boxes in a row, and the seven inputs shown fill
                    ' boxes 0 to 48. Box 0 of each group goes to INDEF_547 on its own. The other six are
                    ' packed into INDEF.
                    Select Case count_060 Mod 7
                        Case 0
                            INDEF_547(count_060 \ 7) = a50.SelectedIndex
                        Case 1
                            ' Boxes 1 and 2 are padded with leading zeros and cut to their last
                            ' two characters. A one-character cBIN result such as 1 becomes 01, so
                            ' each of these two boxes takes exactly two places at the low end of
                            ' INDEF. Boxes 3 to 6 are used at whatever length cBIN returns, so
                            ' their width decides where each one lands.
                            cb1 = "000" & cBIN(a50.SelectedIndex)
                            cb1 = cb1.Substring(cb1.Length - 2, 2)
                        Case 2
                            cb2 = "000" & cBIN(a50.SelectedIndex)
                            cb2 = cb2.Substring(cb2.Length - 2, 2)
                        Case 3
                            cb3 = cBIN(a50.SelectedIndex)
                        Case 4
                            cb4 = cBIN(a50.SelectedIndex)
                        Case 5
                            cb5 = cBIN(a50.SelectedIndex)
                        Case 6
                            cb6 = cBIN(a50.SelectedIndex)
                            ' The string is read as binary, with box 6 of the group at the high
                            ' end and box 1 at the low end. A string longer than 16 characters, or
                            ' one with any character other than 0 or 1, makes Convert.ToInt16
                            ' throw.
                            INDEF(count_060 \ 7) = Convert.ToInt16(cb6 & cb5 & cb4 & cb3 & cb2 & cb1, 2)
                    End Select
                Else
                    ' Every combo box after the 49th is a relay setting, numbered from 0.
                    RELAY_CNF(count_060 - 49) = a50.SelectedIndex
                End If
                count_060 = count_060 + 1
            End If
        Next
        ' Box 0 on this page holds the running hours. Boxes 1 to 7 are copied as plain text.
        count_060 = 0
        For Each mycontrol As Control In TabControl1.TabPages.Item(6).Controls
            If mycontrol.GetType.ToString = "System.Windows.Forms.TextBox" Then
                If count_060 = 0 Then
                    Dim value_passed, hi2, lo2, hi, lo As Long
                    Dim value_rest As Double
                    ' The text must be a whole number, because Convert.ToInt64 throws on a decimal
                    ' point. The value is then multiplied by 100 before it is split.
                    value_passed = Convert.ToInt64(mycontrol.Text)
                    value_passed = value_passed * 100
                    ' The product is cut into hex-digit groups. hi2 holds everything from bit 20
                    ' up, hi holds bits 12 to 19, hi1 holds bits 4 to 11, and lo1 holds the lowest
                    ' four bits, 0 to 15. For example, 100 hours gives 10000 = &H2710, so hi = 2,
                    ' hi1 = 113, lo1 = 0, and hi2 stays 0.
                    If value_passed >= &H100000 Then
                        hi2 = value_passed \ &H100000
                        value_rest = value_passed Mod &H100000
                        hi = (value_passed - hi2 * &H100000) \ &H1000
                        lo = (value_passed - hi2 * &H100000) Mod &H1000
                        hi1 = (value_passed - hi2 * &H100000 - hi * &H1000) \ 16
                        lo1 = (value_passed - hi2 * &H100000 - hi * &H1000) Mod 16
                    ElseIf value_passed >= &H1000 And value_passed < &H100000 Then
                        hi = value_passed \ &H1000
                        lo = value_passed Mod &H1000
                        hi1 = (value_passed - hi * &H1000) \ 16
                        lo1 = (value_passed - hi * &H1000) Mod 16
                    ElseIf value_passed < &H1000 Then
                        hi1 = value_passed \ 16
                        lo1 = value_passed Mod 16
                    End If
                    Dim word1 As String = ""
                    ' lo1 picks a 16-character mask whose lowest lo1 characters are 0 and the rest
                    ' are 1. For 3 hours the product is 300 = &H12C, so hi1 = 18 and lo1 = 12.
                    ' That gives 1111000000000000, which splits into 240 and 0.
                    If lo1 = 0 Then word1 = "1111111111111111"
                    If lo1 = 1 Then word1 = "1111111111111110"
                    If lo1 = 2 Then word1 = "1111111111111100"
                    If lo1 = 3 Then word1 = "1111111111111000"
                    If lo1 = 4 Then word1 = "1111111111110000"
                    If lo1 = 5 Then word1 = "1111111111100000"
                    If lo1 = 6 Then word1 = "1111111111000000"
                    If lo1 = 7 Then word1 = "1111111110000000"
                    If lo1 = 8 Then word1 = "1111111100000000"
                    If lo1 = 9 Then word1 = "1111111000000000"
                    If lo1 = 10 Then word1 = "1111110000000000"
                    If lo1 = 11 Then word1 = "1111100000000000"
                    If lo1 = 12 Then word1 = "1111000000000000"
                    If lo1 = 13 Then word1 = "1110000000000000"
                    If lo1 = 14 Then word1 = "1100000000000000"
                    If lo1 = 15 Then word1 = "1000000000000000"
                    If lo1 = 16 Then word1 = "0000000000000000"
                    ' Byte40 takes characters 0-7 of word1 and Byte41 takes characters 8-15. For
                    ' lo1 = 8 these give 255 and 0.
                    HOURS_Byte40 = CInt(Convert.ToInt16(word1.Substring(0, 8), 2))
                    HOURS_Byte41 = CInt(Convert.ToInt16(word1.Substring(8, 8), 2))
                    ' hi1 and hi are always 0 to 255. hi2 passes 255 once hours × 100 reaches
                    ' &H10000000, and Convert.ToByte then throws. A part that is zero writes zero
                    ' to its HOURS_Byte field.
                    HOURS_Byte42 = Convert.ToByte(hi1)
                    HOURS_Byte43 = Convert.ToByte(hi)
                    HOURS_Byte44 = Convert.ToByte(hi2)
                    count_060 = count_060 + 1
                    ' The OPMODE bytes are assembled here because this runs after the first and
                    ' third pages have set their bits. It happens only when this page has a text
                    ' box at position 0. Each string lists bit 7 first, so every piece must
                    ' convert to exactly one character, except cevrilen2Opmode3_01 and
                    ' cevrilen2Opmode4_67, which give two. Fields not set in this method, such as
                    ' opmode1_6, opmode1_1 or opmode3_3, keep the values they already held.
                    OPMODE_1 = CInt(Convert.ToInt16(CStr(opmode1_7) & CStr(opmode1_6) & CStr(opmode1_5) & CStr(opmode1_4) & CStr(opmode1_3) & CStr(opmode1_2) & CStr(opmode1_1) & CStr(opmode1_0), 2))
                    ' Bits 3 and 2 of OPMODE_2 are always written as 0, and opmode2_4 is not read
                    ' from any box in this method.
                    OPMODE_2 = CInt(Convert.ToInt16(CStr(opmode2_7) & CStr(opmode2_6) & CStr(opmode2_5) & CStr(opmode2_4) & "00" & CStr(cevrilen2Opmode2_1) & CStr(opmode2_0), 2))
                    OPMODE_3 = CInt(Convert.ToInt16(CStr(opmode3_7) & CStr(opmode3_6) & CStr(opmode3_5) & CStr(opmode3_4) & CStr(opmode3_3) & CStr(opmode3_2) & CStr(cevrilen2Opmode3_01), 2))
                    OPMODE_4 = CInt(Convert.ToInt16(cevrilen2Opmode4_67 & CStr(opmode4_5) & CStr(opmode4_4) & CStr(opmode4_3) & CStr(opmode4_2) & CStr(opmode4_1) & CStr(opmode4_0), 2))
                    ' Combines the five bits taken from text boxes with the three that getNthBit
                    ' read from the previous value of this same field.
                    FUEL_TIM_OR_OPMODE_5 = CInt(Convert.ToInt16(CStr(opmode5_7) & CStr(opmode5_6) & CStr(opmode5_5) & CStr(opmode5_4) & CStr(opmode5_3) & CStr(opmode5_2) & CStr(opmode5_1) & CStr(opmode5_0), 2))
                ElseIf count_060 = 1 Then
                    ' Phone numbers and SIID are stored exactly as typed, with no scale or range
                    ' check.
                    TELNO1 = mycontrol.Text
                    count_060 = count_060 + 1
                ElseIf count_060 = 2 Then
                    TELNO2 = mycontrol.Text
                    count_060 = count_060 + 1
                ElseIf count_060 = 3 Then
                    TELNO3 = mycontrol.Text
                    count_060 = count_060 + 1
                ElseIf count_060 = 4 Then
                    TELNO4 = mycontrol.Text
                    count_060 = count_060 + 1
                ElseIf count_060 = 5 Then
                    TELNO5 = mycontrol.Text
                    count_060 = count_060 + 1
                ElseIf count_060 = 6 Then
                    TELNO6 = mycontrol.Text
                    count_060 = count_060 + 1
                ElseIf count_060 = 7 Then
                    SIID = mycontrol.Text
                    count_060 = count_060 + 1
                End If
            End If
        Next

        ' Runs only after every page has been read, so it sees the rebuilt OPMODE bytes, the
        ' tables and the byte fields.
        overWriteProgramMessage527()
    End Sub

End Class
