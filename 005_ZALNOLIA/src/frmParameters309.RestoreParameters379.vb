' Copies the values shown on the parameter form's seven tab pages back into the form's shared
' parameter fields. On each page it walks the controls in collection order, and counters decide
' which field each box feeds. Text boxes and numeric up-downs keep separate counters, so their
' positions are counted independently. Combo boxes on the workout and configuration pages are
' grouped by position and packed into byte fields. Pages are read in order 0 to 6 because the last
' page rebuilds the operating-mode bytes from bit pieces gathered on the first three pages and
' from bits of the current OPMODE_1 and FUEL_TIM_OR_OPMODE_5; overWriteProgramMessage527 is then
' called.
Partial Public Class frmParameters309
    Inherits Form

    ''' <summary>
    ''' Each branch passes a box's text to formatDataValueReverse with a scale tag ("1", "x0.1",
    ''' "x0.5", "x10", "x50" or 0) and stores the result in a form-level field. Nothing is returned,
    ''' and the fields written on early pages are read again when the last page is processed.
    ''' </summary>
    Private Sub restoreParameters379()

        Dim vc4 As Control
        Dim oplm0 As ComboBox
        ' Two-digit bit field for the oil pressure sender fault. It starts as "00", so if its box
        ' is never read it adds zero bits to Sender_Fail0.
        Dim COMBOparam As String = "00"
        ' LoByteValue and the three combotemp values hold the combo-box indices of one workout
        ' group between its second and fourth combo box. They are overwritten by every group of
        ' four.
        Dim LoByteValue As Integer
        Dim combotemp0 As Integer
        Dim combotemp1 As Integer
        Dim combotemp2 As Integer
        Dim FaultCnf As String = "00"
        ' Same two-digit "00" defaults for the fuel level, oil temperature and temperature sender
        ' fault fields.
        Dim Fuellev As String = "00"
        Dim Oiltemp As String = "00"
        Dim Analogtemp As String = "00"
        Dim EEXIT As Boolean = False
        ' sayac0 counts text boxes, or combo boxes on the workout and configuration pages. sayac1
        ' counts numeric up-downs, and sayac2 serves as a table or entry index on later pages.
        Dim sayac0 As Integer = 0
        Dim sayac1 As Integer = 0
        Dim sayac2 As Integer = 0
        ' A box feeds a given parameter only because of its place among controls of the same kind
        ' in this page's Controls collection. Reordering, adding or removing such controls on the
        ' page shifts every later mapping.
        For Each vc4 In TabControl1.TabPages(0).Controls ' Genel Parametreler
            ' The exact full type name is compared, so a control whose class derives from TextBox
            ' is not counted.
            If vc4.GetType().ToString = "System.Windows.Forms.TextBox" Then
                ' After some boxes the counter jumps by more than one (1 to 3, 5 to 9, 9 to 12 and
                ' so on). The jump only renumbers, and the next text box still goes to the next
                ' branch. Once the counter reaches 36 no branch matches, the counter stops, and
                ' further text boxes on this page are ignored.
                If sayac0 = 0 Then
                    lcd_contrast = formatDataValueReverse(vc4.Text, "1")
                    sayac0 += 1
                ElseIf sayac0 = 1 Then
                    secondaryLang = formatDataValueReverse(vc4.Text, "1")
                    sayac0 += 2
                ElseIf sayac0 = 3 Then
                    opmode4_67 = formatDataValueReverse(vc4.Text, "1")
                    ' The value is rendered by LongToBinary and only its last two characters are
                    ' kept. That two-character piece becomes the top two bits of OPMODE_4 when it
                    ' is rebuilt on the last page.
                    cevrilen1Opmode4_67 = LongToBinary(opmode4_67, True)
                    cevrilen2Opmode4_67 = cevrilen1Opmode4_67.Substring(cevrilen1Opmode4_67.Length - 2, 2)
                    sayac0 += 1
                ElseIf sayac0 = 4 Then
                    HOLDOFF = formatDataValueReverse(vc4.Text, "1")
                    sayac0 += 1
                ElseIf sayac0 = 5 Then
                    HORN_TIM = formatDataValueReverse(vc4.Text, "1")
                    sayac0 += 4
                ElseIf sayac0 = 9 Then
                    ExerStartDay = formatDataValueReverse(vc4.Text, "1")
                    sayac0 += 3
                ElseIf sayac0 = 12 Then
                    opmode3_01 = formatDataValueReverse(vc4.Text, "1")
                    ' Likewise cut to two characters, which become the low two bits of OPMODE_3.
                    cevrilen1Opmode3_01 = LongToBinary(opmode3_01, True)
                    cevrilen2Opmode3_01 = cevrilen1Opmode3_01.Substring(cevrilen1Opmode3_01.Length - 2, 2)
                    sayac0 += 5
                ElseIf sayac0 = 17 Then
                    MOD_ADDRESS = formatDataValueReverse(vc4.Text, "1")
                    sayac0 += 3
                ElseIf sayac0 = 20 Then
                    MAX_RUNTIM = formatDataValueReverse(vc4.Text, "1")
                    sayac0 += 1
                ElseIf sayac0 = 21 Then
                    CLK_ADJ = formatDataValueReverse(vc4.Text, "1")
                    sayac0 += 3
                ElseIf sayac0 = 24 Then
                    crank_teeth_count = formatDataValueReverse(vc4.Text, "1")
                    sayac0 += 2
                ElseIf sayac0 = 26 Then
                    fuel_pump_low_lim = formatDataValueReverse(vc4.Text, "1")
                    sayac0 += 1
                ElseIf sayac0 = 27 Then
                    fuel_pump_high_lim = formatDataValueReverse(vc4.Text, "1")
                    sayac0 += 1
                ElseIf sayac0 = 28 Then
                    OilPressSndFault = formatDataValueReverse(vc4.Text, "1")
                    ' Values 0 and 1 are written with a leading zero ("00", "01"). Other values
                    ' keep the last two characters of LongToBinary's output, so every fault field
                    ' is two characters long.
                    If OilPressSndFault = 0 Or OilPressSndFault = 1 Then
                        COMBOparam = "0" & OilPressSndFault
                    Else
                        COMBOparam = LongToBinary(OilPressSndFault, True)
                        COMBOparam = COMBOparam.Substring(COMBOparam.Length - 2, 2)
                    End If
                    sayac0 += 1
                ElseIf sayac0 = 29 Then
                    TempSndFault = formatDataValueReverse(vc4.Text, "1")
                    If TempSndFault = 0 Or TempSndFault = 1 Then
                        Analogtemp = "0" & TempSndFault
                    Else
                        Analogtemp = LongToBinary(TempSndFault, True)
                        Analogtemp = Analogtemp.Substring(Analogtemp.Length - 2, 2)
                    End If
                    sayac0 += 1
                ElseIf sayac0 = 30 Then
                    FuelLevSndFault = formatDataValueReverse(vc4.Text, "1")
                    If FuelLevSndFault = 0 Or FuelLevSndFault = 1 Then
                        Fuellev = "0" & FuelLevSndFault
                    Else
                        Fuellev = LongToBinary(FuelLevSndFault, True)
                        Fuellev = Fuellev.Substring(Fuellev.Length - 2, 2)
                    End If
                    sayac0 += 1
                ElseIf sayac0 = 31 Then
                    OilTempSndFault = formatDataValueReverse(vc4.Text, "1")
                    If OilTempSndFault = 0 Or OilTempSndFault = 1 Then
                        Oiltemp = "0" & OilTempSndFault
                    Else
                        Oiltemp = LongToBinary(OilTempSndFault, True)
                        Oiltemp = Oiltemp.Substring(Oiltemp.Length - 2, 2)
                    End If
                    sayac0 += 5
                    ' The four fields are joined high to low as oil temperature, fuel level,
                    ' temperature and oil pressure, then read as base 2. Oil temperature occupies
                    ' bits 7–6 and oil pressure bits 1–0. Example: oil temp 1, fuel 0, temp 1,
                    ' pressure 0 gives "01000100" = 68. This runs only when the fourth fault box
                    ' is read, after the other three.
                    Sender_Fail0 = Convert.ToInt16(Oiltemp & Fuellev & Analogtemp & COMBOparam, 2)
                End If
            ElseIf vc4.GetType().ToString = "System.Windows.Forms.NumericUpDown" Then
                ' Up-down values are read through their Text with their own counter, so their
                ' order is independent of how they interleave with the text boxes.
                If sayac1 = 0 Then
                    opmode1_7 = formatDataValueReverse(vc4.Text, "1")
                    sayac1 += 1
                ElseIf sayac1 = 1 Then
                    opmode1_2 = formatDataValueReverse(vc4.Text, "1")
                    sayac1 += 1
                ElseIf sayac1 = 2 Then
                    opmode1_5 = formatDataValueReverse(vc4.Text, "1")
                    sayac1 += 1
                ElseIf sayac1 = 3 Then
                    ' Exercise duration uses the "x10" tag, unlike the other up-downs on this
                    ' page.
                    ExerDuration = formatDataValueReverse(vc4.Text, "x10")
                    sayac1 += 1
                ElseIf sayac1 = 4 Then
                    opmode2_1 = formatDataValueReverse(vc4.Text, "1")
                    ' Only the last character of LongToBinary's output is kept. This one-character
                    ' piece becomes bit 1 of OPMODE_2.
                    cevrilen1Opmode2_1 = LongToBinary(opmode2_1, True)
                    cevrilen2Opmode2_1 = cevrilen1Opmode2_1.Substring(cevrilen1Opmode2_1.Length - 1, 1)
                    sayac1 += 1
                ElseIf sayac1 = 5 Then
                    opmode4_0 = formatDataValueReverse(vc4.Text, "1")
                    sayac1 += 1
                ElseIf sayac1 = 6 Then
                    opmode2_0 = formatDataValueReverse(vc4.Text, "1")
                    sayac1 += 1
                ElseIf sayac1 = 7 Then
                    opmode2_6 = formatDataValueReverse(vc4.Text, "1")
                    sayac1 += 1
                ElseIf sayac1 = 8 Then
                    opmode4_4 = formatDataValueReverse(vc4.Text, "1")
                    sayac1 += 1
                ElseIf sayac1 = 9 Then
                    opmode4_5 = formatDataValueReverse(vc4.Text, "1")
                    sayac1 += 1
                ElseIf sayac1 = 10 Then
                    opmode4_1 = formatDataValueReverse(vc4.Text, "1")
                    sayac1 += 1
                End If
            End If
        Next
        ' Counters restart for each page, so each page's mapping begins at its first box.
        sayac0 = 0
        sayac1 = 0
        For Each vc4 In TabControl1.TabPages(1).Controls ' Akü Parametreleri
            ' This page alone matches with Contains, so any control type whose full name includes
            ' that text also counts as a text box here.
            If vc4.GetType().ToString.Contains("System.Windows.Forms.TextBox") Then
                If sayac0 = 0 Then
                    RATIO.Value = formatDataValueReverse(vc4.Text, "1")
                    ' Sixteen-bit parameters store the converted Value plus its low and high bytes
                    ' from loByte and hiByte. The same three-step pattern repeats for every .Value
                    ' field on this page.
                    RATIO.LowByte = loByte(RATIO.Value)
                    RATIO.HighByte = hiByte(RATIO.Value)
                    sayac0 += 1
                ElseIf sayac0 = 1 Then
                    OVERCURR.Value = formatDataValueReverse(vc4.Text, "x0.1")
                    OVERCURR.LowByte = loByte(OVERCURR.Value)
                    OVERCURR.HighByte = hiByte(OVERCURR.Value)
                    sayac0 += 1
                ElseIf sayac0 = 2 Then
                    EXC_POWER.Value = formatDataValueReverse(vc4.Text, "1")
                    EXC_POWER.LowByte = loByte(EXC_POWER.Value)
                    EXC_POWER.HighByte = hiByte(EXC_POWER.Value)
                    sayac0 += 1
                ElseIf sayac0 = 3 Then
                    OVL_TIMOUT = formatDataValueReverse(vc4.Text, "1")
                    ' The jump to 16 only renumbers: the text box after OVL_TIMOUT becomes GC_TIM.
                    sayac0 += 13
                ElseIf sayac0 = 16 Then
                    GC_TIM = formatDataValueReverse(vc4.Text, "1")
                    sayac0 += 1
                ElseIf sayac0 = 17 Then
                    START_VOLT.Value = formatDataValueReverse(vc4.Text, "x0.1")
                    START_VOLT.LowByte = loByte(START_VOLT.Value)
                    START_VOLT.HighByte = hiByte(START_VOLT.Value)
                    sayac0 += 2
                ElseIf sayac0 = 19 Then
                    MAX_CURRNT.Value = formatDataValueReverse(vc4.Text, "1")
                    MAX_CURRNT.LowByte = loByte(MAX_CURRNT.Value)
                    MAX_CURRNT.HighByte = hiByte(MAX_CURRNT.Value)
                    sayac0 += 1
                ElseIf sayac0 = 20 Then
                    MAX_CHARGE_TIME.Value = formatDataValueReverse(vc4.Text, "1")
                    MAX_CHARGE_TIME.LowByte = loByte(MAX_CHARGE_TIME.Value)
                    MAX_CHARGE_TIME.HighByte = hiByte(MAX_CHARGE_TIME.Value)
                    sayac0 += 1
                ElseIf sayac0 = 21 Then
                    CHARGE_VOLT.Value = formatDataValueReverse(vc4.Text, "x0.1")
                    CHARGE_VOLT.LowByte = loByte(CHARGE_VOLT.Value)
                    CHARGE_VOLT.HighByte = hiByte(CHARGE_VOLT.Value)
                    sayac0 += 1
                ElseIf sayac0 = 22 Then
                    CHARGE_TEMP_HI = formatDataValueReverse(vc4.Text, "1")
                    sayac0 += 2
                ElseIf sayac0 = 24 Then
                    BOOST_STRT_CRNT = formatDataValueReverse(vc4.Text, "1")
                    sayac0 += 1
                ElseIf sayac0 = 25 Then
                    BOOST_TIME = formatDataValueReverse(vc4.Text, "1")
                    sayac0 += 1
                ElseIf sayac0 = 26 Then
                    BOOST_VOLT.Value = formatDataValueReverse(vc4.Text, "x0.1")
                    BOOST_VOLT.LowByte = loByte(BOOST_VOLT.Value)
                    BOOST_VOLT.HighByte = hiByte(BOOST_VOLT.Value)
                    sayac0 += 1
                ElseIf sayac0 = 27 Then
                    STOP_CURRNT = formatDataValueReverse(vc4.Text, "1")
                    sayac0 += 1
                ElseIf sayac0 = 28 Then
                    PID_GAIN = formatDataValueReverse(vc4.Text, "1")
                    sayac0 += 1
                ElseIf sayac0 = 29 Then
                    PID_STABILITY = formatDataValueReverse(vc4.Text, "1")
                    sayac0 += 1
                ElseIf sayac0 = 30 Then
                    RPM_HIGH_LMT.Value = formatDataValueReverse(vc4.Text, "1")
                    RPM_HIGH_LMT.LowByte = loByte(RPM_HIGH_LMT.Value)
                    RPM_HIGH_LMT.HighByte = hiByte(RPM_HIGH_LMT.Value)
                    sayac0 += 1
                ElseIf sayac0 = 31 Then
                    ' Battery charge voltage uses the "x0.5" tag, unlike the "x0.1" voltages
                    ' above.
                    BAT_CHRG_VOLT = formatDataValueReverse(vc4.Text, "x0.5")
                    sayac0 += 1
                ElseIf sayac0 = 32 Then
                    BAT_CHRG_TIME = formatDataValueReverse(vc4.Text, "1")
                    sayac0 += 1
                ElseIf sayac0 = 33 Then
                    STRTING_FUEL = formatDataValueReverse(vc4.Text, "1")
                    sayac0 += 1
                ElseIf sayac0 = 34 Then
                    IDLE_RPM.Value = formatDataValueReverse(vc4.Text, "1")
                    IDLE_RPM.LowByte = loByte(IDLE_RPM.Value)
                    IDLE_RPM.HighByte = hiByte(IDLE_RPM.Value)
                    sayac0 += 1
                ElseIf sayac0 = 35 Then
                    CHRG_THRASHOLD = formatDataValueReverse(vc4.Text, "1")
                    sayac0 += 1
                ElseIf sayac0 = 36 Then
                    MUST_STRT_VOLT.Value = formatDataValueReverse(vc4.Text, "x0.1")
                    MUST_STRT_VOLT.LowByte = loByte(MUST_STRT_VOLT.Value)
                    MUST_STRT_VOLT.HighByte = hiByte(MUST_STRT_VOLT.Value)
                    sayac0 += 1
                End If
            ElseIf vc4.GetType().ToString = "System.Windows.Forms.NumericUpDown" Then
                If sayac1 = 0 Then
                    ' The six voltage thresholds here use the "x0.5" tag, and the two flags after
                    ' them use "1".
                    GEN_LOW_Warning = formatDataValueReverse(vc4.Text, "x0.5")
                    sayac1 += 1
                ElseIf sayac1 = 1 Then
                    GEN_HIGH_Warning = formatDataValueReverse(vc4.Text, "x0.5")
                    sayac1 += 1
                ElseIf sayac1 = 2 Then
                    GEN_HIGH = formatDataValueReverse(vc4.Text, "x0.5")
                    sayac1 += 1
                ElseIf sayac1 = 3 Then
                    BAT_LOW = formatDataValueReverse(vc4.Text, "x0.5")
                    sayac1 += 1
                ElseIf sayac1 = 4 Then
                    BAT_WARN = formatDataValueReverse(vc4.Text, "x0.5")
                    sayac1 += 1
                ElseIf sayac1 = 5 Then
                    BAT_STOP = formatDataValueReverse(vc4.Text, "x0.5")
                    sayac1 += 1
                ElseIf sayac1 = 6 Then
                    BOOST_ENABLE = formatDataValueReverse(vc4.Text, "1")
                    sayac1 += 1
                ElseIf sayac1 = 7 Then
                    UNCTRL_CHRG = formatDataValueReverse(vc4.Text, "1")
                    sayac1 += 1
                End If
            End If
        Next
        sayac0 = 0 ' Motor Parametreleri
        sayac1 = 0
        For Each vc4 In TabControl1.TabPages(2).Controls
            If vc4.GetType().ToString = "System.Windows.Forms.TextBox" Then
                If sayac0 = 0 Then
                    OIL_WARN = formatDataValueReverse(vc4.Text, "x0.1")
                    ' Jumping from 0 to 5 makes the second text box on the engine page OIL_STOP.
                    sayac0 += 5
                ElseIf sayac0 = 5 Then
                    OIL_STOP = formatDataValueReverse(vc4.Text, "x0.1")
                    sayac0 += 1
                ElseIf sayac0 = 6 Then
                    TEMP_WARN = formatDataValueReverse(vc4.Text, "1")
                    sayac0 += 1
                ElseIf sayac0 = 7 Then
                    TEMP_STOP = formatDataValueReverse(vc4.Text, "1")
                    sayac0 += 1
                ElseIf sayac0 = 8 Then
                    OIL_SENSOR = formatDataValueReverse(vc4.Text, "1")
                    sayac0 += 1
                ElseIf sayac0 = 9 Then
                    TEMP_SENSOR = formatDataValueReverse(vc4.Text, "1")
                    sayac0 += 1
                ElseIf sayac0 = 10 Then
                    HEAT_TEMP = formatDataValueReverse(vc4.Text, "1")
                    sayac0 += 1
                ElseIf sayac0 = 11 Then
                    engine_start_delay = formatDataValueReverse(vc4.Text, "1")
                    sayac0 += 1
                ElseIf sayac0 = 12 Then
                    PREH_TIM = formatDataValueReverse(vc4.Text, "1")
                    sayac0 += 1
                ElseIf sayac0 = 13 Then
                    START_TIM = formatDataValueReverse(vc4.Text, "1")
                    sayac0 += 1
                ElseIf sayac0 = 14 Then
                    ST_WT_TIM = formatDataValueReverse(vc4.Text, "1")
                    sayac0 += 1
                ElseIf sayac0 = 15 Then
                    HEAT_TIM = formatDataValueReverse(vc4.Text, "1")
                    sayac0 += 2
                ElseIf sayac0 = 17 Then
                    STOP_TIM = formatDataValueReverse(vc4.Text, "1")
                    sayac0 += 1
                ElseIf sayac0 = 18 Then
                    STARTS = formatDataValueReverse(vc4.Text, "1")
                    sayac0 += 1
                ElseIf sayac0 = 19 Then
                    choke_timer = formatDataValueReverse(vc4.Text, "1")
                    sayac0 += 3
                ElseIf sayac0 = 22 Then
                    SERV_PER = formatDataValueReverse(vc4.Text, "1")
                    sayac0 += 1
                ElseIf sayac0 = 23 Then
                    IDLE_TIM = formatDataValueReverse(vc4.Text, "1")
                    sayac0 += 1
                ElseIf sayac0 = 24 Then
                    GAS_TIM = formatDataValueReverse(vc4.Text, "1")
                    sayac0 += 1
                ElseIf sayac0 = 25 Then
                    low_fuel_warning = formatDataValueReverse(vc4.Text, "1")
                    sayac0 += 1
                ElseIf sayac0 = 26 Then
                    low_fuel_shutdown = formatDataValueReverse(vc4.Text, "1")
                    sayac0 += 1
                ElseIf sayac0 = 27 Then
                    fuel_consumption = formatDataValueReverse(vc4.Text, "1")
                    sayac0 += 5
                ElseIf sayac0 = 32 Then
                    Low_Rpm_Shutdown = formatDataValueReverse(vc4.Text, "1")
                    sayac0 += 1
                    ' Reading Low_Rpm_Shutdown also captures bits 2–7 of the current
                    ' FUEL_TIM_OR_OPMODE_5 through getNthBit. Those bits therefore survive when
                    ' that field is rebuilt on the last page together with opmode5_1 and opmode5_0
                    ' from this page's up-downs. If this box is never reached, the opmode5_2..7
                    ' values already held are used.
                    opmode5_2 = getNthBit(FUEL_TIM_OR_OPMODE_5, 2, 0)
                    opmode5_3 = getNthBit(FUEL_TIM_OR_OPMODE_5, 3, 0)
                    opmode5_4 = getNthBit(FUEL_TIM_OR_OPMODE_5, 4, 0)
                    opmode5_5 = getNthBit(FUEL_TIM_OR_OPMODE_5, 5, 0)
                    opmode5_6 = getNthBit(FUEL_TIM_OR_OPMODE_5, 6, 0)
                    opmode5_7 = getNthBit(FUEL_TIM_OR_OPMODE_5, 7, 0)
                ElseIf sayac0 = 33 Then
                    Low_Rpm_Warning = formatDataValueReverse(vc4.Text, "1")
                    sayac0 += 1
                ElseIf sayac0 = 34 Then
                    High_Rpm_Warning = formatDataValueReverse(vc4.Text, "1")
                    sayac0 += 1
                ElseIf sayac0 = 35 Then
                    High_Rpm_Shutdown = formatDataValueReverse(vc4.Text, "1")
                    sayac0 += 1
                ElseIf sayac0 = 36 Then
                    Fan_Temp_On = formatDataValueReverse(vc4.Text, "1")
                    sayac0 += 1
                ElseIf sayac0 = 37 Then
                    Fan_Temp_Off = formatDataValueReverse(vc4.Text, "1")
                    sayac0 += 1
                ElseIf sayac0 = 38 Then
                    High_Oil_Temp_Warning = formatDataValueReverse(vc4.Text, "1")
                    sayac0 += 1
                ElseIf sayac0 = 39 Then
                    High_Oil_Temp_Shutdown = formatDataValueReverse(vc4.Text, "1")
                    sayac0 += 1
                ElseIf sayac0 = 40 Then
                    OIL_TEMP_SENDER_TYPE = formatDataValueReverse(vc4.Text, "1")
                    ' The jump to 50 only renumbers; CANSEL is the next text box.
                    sayac0 += 10
                ElseIf sayac0 = 50 Then
                    CANSEL = formatDataValueReverse(vc4.Text, "1")
                    sayac0 += 1
                End If
            ElseIf vc4.GetType().ToString = "System.Windows.Forms.NumericUpDown" Then
                If sayac1 = 0 Then
                    COOL_TIM = formatDataValueReverse(vc4.Text, "x0.5")
                    sayac1 += 1
                ElseIf sayac1 = 1 Then
                    opmode1_0 = formatDataValueReverse(vc4.Text, "1")
                    sayac1 += 1
                ElseIf sayac1 = 2 Then
                    ' Service hours use the "x50" tag, and the three counters below use "x10".
                    SERV_HOURS = formatDataValueReverse(vc4.Text, "x50")
                    sayac1 += 1
                ElseIf sayac1 = 3 Then
                    opmode5_1 = formatDataValueReverse(vc4.Text, "1")
                    sayac1 += 1
                ElseIf sayac1 = 4 Then
                    opmode5_0 = formatDataValueReverse(vc4.Text, "1")
                    sayac1 += 1
                ElseIf sayac1 = 5 Then
                    GUD_CNT = formatDataValueReverse(vc4.Text, "x10")
                    sayac1 += 1
                ElseIf sayac1 = 6 Then
                    GUD_CNT_1 = formatDataValueReverse(vc4.Text, "x10")
                    sayac1 += 1
                ElseIf sayac1 = 7 Then
                    UD_PRO = formatDataValueReverse(vc4.Text, "x10")
                    sayac1 += 1
                End If
            End If
        Next
        sayac0 = 0
        sayac2 = 0
        sayac1 = 0
        For Each vc4 In TabControl1.TabPages(3).Controls
            ' Text boxes on the workout page are passed over; only combo boxes advance the
            ' counter.
            If vc4.GetType().ToString = "System.Windows.Forms.TextBox" Then
            ElseIf vc4.GetType().ToString = "System.Windows.Forms.ComboBox" Then

                oplm0 = vc4
                ' Every four combo boxes form one WORKOUT entry. Positions 0 and 1 build the low
                ' byte and positions 2 and 3 the high byte, each as (first index + 1) * 6 + second
                ' index. Example: indices 2 and 3 give 3 * 6 + 3 = 21. A combo with no selection
                ' (-1) gives 0 for a first term and -1 for a second.
                If sayac0 Mod 4 = 0 Then
                    LoByteValue = (oplm0.SelectedIndex + 1) * 6
                ElseIf sayac0 Mod 4 = 1 Then
                    combotemp1 = oplm0.SelectedIndex
                ElseIf sayac0 Mod 4 = 2 Then
                    combotemp0 = (oplm0.SelectedIndex + 1) * 6
                ElseIf sayac0 Mod 4 = 3 Then
                    combotemp2 = oplm0.SelectedIndex
                End If
                ' The low byte is stored once its pair is complete. sayac2 advances only after the
                ' high byte, so the nth group of four fills WORKOUT(n).
                If sayac0 Mod 4 = 1 Then
                    WORKOUT(sayac2).LowByte = (LoByteValue + combotemp1)
                ElseIf sayac0 Mod 4 = 3 Then
                    WORKOUT(sayac2).HighByte = (combotemp0 + combotemp2)
                    sayac2 += 1
                End If
                sayac0 += 1
            End If
        Next
        ' The sender-table page counter runs from 131 through 178. That is four blocks of 12 text
        ' boxes, each block six Resistor/Value pairs.
        sayac0 = 131
        For Each vc4 In TabControl1.TabPages(4).Controls

            If vc4.GetType().ToString = "System.Windows.Forms.TextBox" Then
                Dim tblValue As Double = 0
                ' Text that Double.TryParse cannot read under the current culture becomes 0. The
                ' rounded number is written back into the box, so the screen shows what is stored.
                If Not Double.TryParse(vc4.Text, tblValue) Then : tblValue = 0 : End If
                ' Math.Round uses banker's rounding by default: 2.5 becomes 2 and 3.5 becomes 4.
                vc4.Text = Math.Round(tblValue)
                ' More than five characters means a value of 100000 or more, or of -10000 or less;
                ' these become "65535" or "0". The two checks below catch the rest, for example
                ' 70000 becomes "65535" and -5 becomes "0", so every box ends up within 0..65535.
                If vc4.Text.Length > 5 Then
                    vc4.Text = If(vc4.Text.StartsWith("-"), "0", "65535")
                End If
                If (Convert.ToInt64(vc4.Text)) > 65535 Then : vc4.Text = "65535" : End If
                If (Convert.ToInt64(vc4.Text)) < 0 Then : vc4.Text = "0" : End If
                If sayac0 >= 131 And sayac0 <= 142 Then ' OIL
                    ' Within a block, the offset halved gives the row and its parity picks the
                    ' column: even means Resistor, odd means Value. Example: sayac0 = 146 is
                    ' offset 3 in the TEMP block, which is row 1 and odd, so it sets
                    ' TEMP_TBL(1).Value.
                    sayac2 = ((sayac0 - 131) \ 2)
                    If ((sayac0 - 131) Mod 2) = 0 Then
                        OIL_TBL(sayac2).Resistor = formatDataValueReverse(vc4.Text, 0)
                    Else
                        ' Only the oil pressure table's values use the "x0.1" tag. The other
                        ' columns pass 0, a number rather than a string.
                        OIL_TBL(sayac2).Value = formatDataValueReverse(vc4.Text, "x0.1")
                    End If
                ElseIf sayac0 >= 143 And sayac0 <= 154 Then 'TEMP
                    sayac2 = ((sayac0 - 143) \ 2)
                    If ((sayac0 - 143) Mod 2) = 0 Then
                        TEMP_TBL(sayac2).Resistor = formatDataValueReverse(vc4.Text, 0)
                    Else
                        TEMP_TBL(sayac2).Value = formatDataValueReverse(vc4.Text, 0)
                    End If
                ElseIf sayac0 >= 155 And sayac0 <= 166 Then 'OIL TEMP
                    sayac2 = ((sayac0 - 155) \ 2)
                    If ((sayac0 - 155) Mod 2) = 0 Then
                        OIL_TMP_TBL(sayac2).Resistor = formatDataValueReverse(vc4.Text, 0)
                    Else
                        OIL_TMP_TBL(sayac2).Value = formatDataValueReverse(vc4.Text, 0)
                    End If
                ElseIf sayac0 >= 167 And sayac0 <= 178 Then 'FUEL LEV
                    sayac2 = ((sayac0 - 167) \ 2)
                    If ((sayac0 - 167) Mod 2) = 0 Then
                        FUEL_LEV_SND_TBL(sayac2).Resistor = formatDataValueReverse(vc4.Text, 0)
                    Else
                        FUEL_LEV_SND_TBL(sayac2).Value = formatDataValueReverse(vc4.Text, 0)
                    End If
                End If
                ' The counter advances for every text box. Boxes past 178 fall outside all four
                ' blocks and are only clamped.
                sayac0 += 1

            End If
        Next
        Dim cnf7 As String = ""
        Dim cnf6 As String = ""
        Dim cnf5 As String = ""
        Dim cnf4 As String = ""
        Dim cnf3 As String = ""
        Dim cnf2 As String = ""
        Dim configCombo As ComboBox
        sayac0 = 0
        For Each vc4 In TabControl1.TabPages(5).Controls ' Konfigurasyon
            If vc4.GetType().ToString = "System.Windows.Forms.ComboBox" Then
                configCombo = vc4
                ' The first 49 combo boxes form seven groups of seven, with group sayac0 \ 7 and
                ' slot sayac0 Mod 7. Example: sayac0 = 23 is group 3, slot 2, so it sets cnf6.
                ' From the 50th combo box onward, indices go straight to RELAY_CNF, starting with
                ' the 50th at RELAY_CNF(0).
                If sayac0 <= 48 Then
                    Select Case sayac0 Mod 7
                        Case 0
                            ' Slot 0 stores its selected index unchanged.
                            INDEF_547(sayac0 \ 7) = configCombo.SelectedIndex
                        Case 1
                            ' Slots 1 and 2 are padded with zeros and cut to their last two
                            ' characters, which makes them two-digit fields. Slots 3–6 use cBIN's
                            ' output as it is.
                            cnf7 = "000" & cBIN(configCombo.SelectedIndex)
                            cnf7 = cnf7.Substring(cnf7.Length - 2, 2)
                        Case 2
                            cnf6 = "000" & cBIN(configCombo.SelectedIndex)
                            cnf6 = cnf6.Substring(cnf6.Length - 2, 2)
                        Case 3
                            cnf5 = cBIN(configCombo.SelectedIndex)
                        Case 4
                            cnf4 = cBIN(configCombo.SelectedIndex)
                        Case 5
                            cnf3 = cBIN(configCombo.SelectedIndex)
                        Case 6
                            cnf2 = cBIN(configCombo.SelectedIndex)
                            ' After a group's seventh combo, the six pieces are joined from slot 6
                            ' down to slot 1 and read as base 2 into INDEF, so slot 1 (cnf7) takes
                            ' the lowest two bits. Until then the earlier pieces wait in
                            ' cnf2..cnf7, which keep their values from group to group.
                            INDEF(sayac0 \ 7) = Convert.ToInt16(cnf2 & cnf3 & cnf4 & cnf5 & cnf6 & cnf7, 2)
                    End Select
                Else
                    RELAY_CNF(sayac0 - 49) = configCombo.SelectedIndex
                End If
                sayac0 += 1
            End If
        Next
        sayac0 = 0
        Dim HOURS_String As String
        ' On this page the first text box is the hour counter. The next seven are copied as raw
        ' text into TELNO1..TELNO6 and SIID.
        For Each vc4 In TabControl1.TabPages(6).Controls 'tel no
            If vc4.GetType().ToString = "System.Windows.Forms.TextBox" Then
                If sayac0 = 0 Then
                    Dim Str As String = vc4.Text
                    ' A dot is turned into the current culture's decimal separator before
                    ' Convert.ToDecimal, which reads the text under the current culture. Text it
                    ' cannot read gives 0 hours and resets the box to "0".
                    If Str.Contains(".") Then
                        Str = Str.Replace(".", Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)
                    End If
                    Dim HOUR_SINGLE As Decimal = 0
                    Dim HOUR_LONNG As Long
                    Try

                        HOUR_SINGLE = Convert.ToDecimal(Str)
                        ' Hours are clamped to 0..999999.9 and scaled to hundredths.
                        ' Convert.ToInt64 rounds the Decimal to a whole number, so "12.34" gives
                        ' 1234.
                        If HOUR_SINGLE < 0 Then
                            HOUR_SINGLE = 0
                        ElseIf HOUR_SINGLE > 999999.9 Then
                            HOUR_SINGLE = 999999.9D
                        End If

                        HOUR_LONNG = Convert.ToInt64(HOUR_SINGLE * 100)
                    Catch ex As Exception
                        HOUR_LONNG = 0
                        vc4.Text = "0"
                    End Try

                    Dim ilk5bit As Integer
                    Dim ikinci6bit As Double
                    Dim ucuncu12bit As Integer
                    Dim dorduncu12bit As Double
                    Dim sonuncu16bit As Integer
                    Dim besinci16bit As Double

                    ' The hundredths count splits as ilk5bit * 1048576 + ucuncu12bit * 4096 +
                    ' sonuncu16bit * 16 + besinci16bit: bits 20 and up, bits 12–19, bits 4–11 and
                    ' bits 0–3. The clamp keeps ilk5bit at most 95 (99999990 \ 1048576). Example:
                    ' 5000000 gives 4, 196, 180, 0, since 4194304 + 802816 + 2880 = 5000000.
                    If HOUR_LONNG >= 1048576 Then
                        ilk5bit = HOUR_LONNG \ 1048576
                        ikinci6bit = HOUR_LONNG Mod 1048576
                        ucuncu12bit = (HOUR_LONNG - ilk5bit * 1048576) \ 4096
                        dorduncu12bit = (HOUR_LONNG - ilk5bit * 1048576) Mod 4096
                        sonuncu16bit = (HOUR_LONNG - ilk5bit * 1048576 - ucuncu12bit * 4096) \ 16
                        besinci16bit = (HOUR_LONNG - ilk5bit * 1048576 - ucuncu12bit * 4096) Mod 16
                    ElseIf HOUR_LONNG >= 4096 And HOUR_LONNG < 1048576 Then
                        ucuncu12bit = HOUR_LONNG \ 4096
                        dorduncu12bit = HOUR_LONNG Mod 4096
                        sonuncu16bit = (HOUR_LONNG - ucuncu12bit * 4096) \ 16
                        besinci16bit = (HOUR_LONNG - ucuncu12bit * 4096) Mod 16
                    ElseIf HOUR_LONNG < 4096 Then
                        sonuncu16bit = HOUR_LONNG \ 16
                        besinci16bit = HOUR_LONNG Mod 16
                    End If

                    ' The low four bits become a 16-digit pattern of ones whose last besinci16bit
                    ' digits are zeros. Example: 1234 hundredths gives sonuncu16bit 77 and
                    ' besinci16bit 2 (77 * 16 = 1232), so the pattern is 1111111111111100.
                    HOURS_String = ""
                    If besinci16bit = 0 Then : HOURS_String = "1111111111111111" : End If
                    If besinci16bit = 1 Then : HOURS_String = "1111111111111110" : End If
                    If besinci16bit = 2 Then : HOURS_String = "1111111111111100" : End If
                    If besinci16bit = 3 Then : HOURS_String = "1111111111111000" : End If
                    If besinci16bit = 4 Then : HOURS_String = "1111111111110000" : End If
                    If besinci16bit = 5 Then : HOURS_String = "1111111111100000" : End If
                    If besinci16bit = 6 Then : HOURS_String = "1111111111000000" : End If
                    If besinci16bit = 7 Then : HOURS_String = "1111111110000000" : End If
                    If besinci16bit = 8 Then : HOURS_String = "1111111100000000" : End If
                    If besinci16bit = 9 Then : HOURS_String = "1111111000000000" : End If
                    If besinci16bit = 10 Then : HOURS_String = "1111110000000000" : End If
                    If besinci16bit = 11 Then : HOURS_String = "1111100000000000" : End If
                    If besinci16bit = 12 Then : HOURS_String = "1111000000000000" : End If
                    If besinci16bit = 13 Then : HOURS_String = "1110000000000000" : End If
                    If besinci16bit = 14 Then : HOURS_String = "1100000000000000" : End If
                    If besinci16bit = 15 Then : HOURS_String = "1000000000000000" : End If
                    If besinci16bit = 16 Then : HOURS_String = "0000000000000000" : End If

                    ' The pattern's first eight digits become HOURS_Byte41 and its last eight
                    ' HOURS_Byte40. The 1234 example gives 255 and 252, and a count of zero gives
                    ' 255 and 255.
                    HOURS_Byte41 = Convert.ToByte(HOURS_String.Substring(0, 8), 2)
                    HOURS_Byte40 = Convert.ToByte(HOURS_String.Substring(8, 8), 2)
                    ' The other parts go into HOURS_Byte42 (bits 4–11), HOURS_Byte43 (bits 12–19)
                    ' and HOURS_Byte44 (bits 20 and up). Each is within 0..255, so Convert.ToByte
                    ' accepts it.
                    If sonuncu16bit > 0 Then
                        HOURS_Byte42 = Convert.ToByte(sonuncu16bit)
                    Else
                        HOURS_Byte42 = 0
                    End If

                    If ucuncu12bit > 0 Then
                        HOURS_Byte43 = Convert.ToByte(ucuncu12bit)
                    Else
                        HOURS_Byte43 = 0
                    End If

                    If ilk5bit > 0 Then
                        HOURS_Byte44 = Convert.ToByte(ilk5bit)
                    Else
                        HOURS_Byte44 = 0
                    End If

                    ' Bit 6 of the current OPMODE_1 (mask 64) is carried over, because this method
                    ' reads no control for it.
                    If (OPMODE_1 And 64) > 0 Then
                        opmode1_6 = "1"
                    Else
                        opmode1_6 = "0"
                    End If
                    sayac0 += 1

                    ' Each operating-mode byte is rebuilt once from a digit string written bit 7
                    ' first and read as base 2. Each bit piece must render as a single 0 or 1, and
                    ' each two-character piece as two, for every bit to land in place. opmode1_1,
                    ' 1_3, 1_4, 2_4, 2_5, 4_2, 4_3 and 3_2..3_7 are not assigned in this method,
                    ' so their held values are used.
                    OPMODE_1 = Convert.ToInt16(opmode1_7.ToString & opmode1_6.ToString & opmode1_5.ToString & opmode1_4.ToString & opmode1_3.ToString & opmode1_2.ToString & opmode1_1.ToString & opmode1_0.ToString, 2)
                    ' Bit 7 and bits 3–2 of OPMODE_2 are fixed at 0.
                    OPMODE_2 = Convert.ToInt16("0" & opmode2_6.ToString & opmode2_5.ToString & opmode2_4.ToString & "00" & cevrilen2Opmode2_1 & opmode2_0.ToString, 2)
                    OPMODE_3 = Convert.ToInt16(opmode3_7.ToString & opmode3_6.ToString & opmode3_5.ToString & opmode3_4.ToString & opmode3_3.ToString & opmode3_2.ToString & cevrilen2Opmode3_01.ToString, 2)
                    ' The top two bits of OPMODE_4 come from the two-character piece cut on the
                    ' first page.
                    OPMODE_4 = Convert.ToInt16(cevrilen2Opmode4_67 & opmode4_5.ToString & opmode4_4.ToString & opmode4_3.ToString & opmode4_2.ToString & opmode4_1.ToString & opmode4_0.ToString, 2)
                    FUEL_TIM_OR_OPMODE_5 = Convert.ToInt16(opmode5_7.ToString & opmode5_6.ToString & opmode5_5.ToString & opmode5_4.ToString & opmode5_3.ToString & opmode5_2.ToString & opmode5_1.ToString & opmode5_0.ToString, 2)

                ElseIf sayac0 = 1 Then
                    ' Phone numbers and SIID are stored as typed, with no conversion.
                    TELNO1 = vc4.Text
                    sayac0 += 1
                ElseIf sayac0 = 2 Then
                    TELNO2 = vc4.Text
                    sayac0 += 1
                ElseIf sayac0 = 3 Then
                    TELNO3 = vc4.Text
                    sayac0 += 1
                ElseIf sayac0 = 4 Then
                    TELNO4 = vc4.Text
                    sayac0 += 1
                ElseIf sayac0 = 5 Then
                    TELNO5 = vc4.Text
                    sayac0 += 1
                ElseIf sayac0 = 6 Then
                    TELNO6 = vc4.Text
                    sayac0 += 1
                ElseIf sayac0 = 7 Then
                    SIID = vc4.Text
                    sayac0 += 1
                End If
            End If
        Next
        ' Called only after all seven pages have been read, so it runs with every field above
        ' already updated.
        overWriteProgramMessage527()
    End Sub


End Class
