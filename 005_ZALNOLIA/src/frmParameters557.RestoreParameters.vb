' Reads every edit control on the form's seven parameter tabs back into shared device-parameter
' fields, then calls overWriteProgramMessage527. Each tab has its own loop, and a running counter
' counts only one kind of control (text boxes, or combo boxes on the schedule and input tabs), so
' the Nth such control in a tab's Controls collection always feeds the same field. Adding,
' removing or reordering a control on a tab therefore shifts every mapping after it. Single-bit
' fields gathered on the first three tabs are packed into OPMODE bytes while the last tab is read,
' so the tabs must be processed in this order.
Partial Public Class frmParameters557
    Inherits System.Windows.Forms.Form

#Region "Eski Cihaz Parametre Yazma"
    ''' <summary>
    ''' Works through tabs 0 to 6 in turn, with no return value; everything it produces is written
    ''' to form-level fields and arrays. Non-numeric text makes CDbl or Convert throw partway
    ''' through, which leaves the fields before the failing control updated and the ones after it
    ''' unchanged.
    ''' </summary>
    Private Sub restoreParameters()
        ' The four sender-fault pieces start as "00" so each is a two-character binary string even
        ' when its row is skipped; they are joined into Sender_Fail0 on the sensor-fault rows.
        Dim level0 As String = "00"
        Dim temp0 As String = "00"
        Dim fuel0 As String = "00"
        Dim oil0 As String = "00"
        ' Reset to 0 before each tab; it counts only controls of the kind that tab's loop reads,
        ' and its value selects the target field.
        Dim counter As Integer = 0
        ' Index into WORKOUT, advanced once per group of four schedule combo boxes on tab 3.
        Dim counter2 As Integer = 0
        Dim pTab As TabPage
        Dim pControl As Control
        Dim tmpComboBox As ComboBox
        Dim tmpRELAY_CNF As String
        ''Parametre Ayarları''
        pTab = TabControl1.TabPages(0)
        ' The enumeration order of pTab.Controls decides which field each text box feeds, so the
        ' counter follows the order in which the controls sit in that collection.
        For Each pControl In pTab.Controls
            ' Labels and other non-text-box controls are skipped without advancing the counter.
            If pControl.GetType().ToString = "System.Windows.Forms.TextBox" Then
                If counter = 0 Then
                    ' Every numeric row follows the same pattern: the text is converted with CDbl,
                    ' passed to formatDataValueReverse with a scale string ("1" here, "x10" or
                    ' others on later rows), and the result is stored.
                    lcd_contrast = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 1 Then
                    secondaryLang = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 2 Then
                    opmode1_4 = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 3 Then
                    opmode4_67 = formatDataValueReverse(CDbl(pControl.Text), "1")
                    ' opmode4_67 is turned into a binary string, and only its last two characters
                    ' are kept; they become the top two bits when OPMODE_4 is packed on tab 6.
                    cevrilen1Opmode4_67 = LongToBinary(CLng(opmode4_67), True)
                    cevrilen2Opmode4_67 = cevrilen1Opmode4_67.Substring(cevrilen1Opmode4_67.Length - 2, 2)
                    counter += 1
                ElseIf counter = 4 Then
                    HOLDOFF = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 5 Then
                    HORN_TIM = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 6 Then
                    opmode1_7 = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 7 Then
                    opmode1_2 = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 8 Then
                    opmode1_5 = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 9 Then
                    ExerStartDay = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 10 Then
                    ExerDuration = formatDataValueReverse(CDbl(pControl.Text), "x10")
                    counter += 1
                ElseIf counter = 11 Then
                    opmode2_1 = formatDataValueReverse(CDbl(pControl.Text), "1")
                    ' Only the last binary character of opmode2_1 is kept; it fills bit 1 of
                    ' OPMODE_2 during the tab 6 packing.
                    cevrilen1Opmode2_1 = LongToBinary(opmode2_1, True)
                    cevrilen2Opmode2_1 = cevrilen1Opmode2_1.Substring(cevrilen1Opmode2_1.Length - 1, 1)
                    counter += 1
                ElseIf counter = 12 Then
                    opmode3_01 = formatDataValueReverse(CDbl(pControl.Text), "1")
                    ' The last two binary characters of opmode3_01 are kept in
                    ' cevrilen2Opmode3_01; the OPMODE packing on tab 6 does not use them.
                    cevrilen1Opmode3_01 = LongToBinary(CLng(opmode3_01), True)
                    cevrilen2Opmode3_01 = cevrilen1Opmode3_01.Substring(cevrilen1Opmode3_01.Length - 2, 2)
                    counter += 1
                ElseIf counter = 13 Then
                    opmode4_0 = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 14 Then
                    opmode2_0 = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 15 Then
                    opmode2_6 = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 16 Then
                    opmode2_7 = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 17 Then
                    MOD_ADDRESS = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 18 Then
                    opmode4_4 = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 19 Then
                    opmode4_5 = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 20 Then
                    MAX_RUNTIM = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 21 Then
                    CLK_ADJ = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 22 Then
                    VOLT_HYST = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 23 Then
                    opmode2_5 = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 24 Then
                    crank_teeth_count = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 25 Then
                    opmode4_1 = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 26 Then
                    fuel_pump_low_lim = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 27 Then
                    fuel_pump_high_lim = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 28 Then
                    ' The counter advances on this row only when OSChooseDevice is "557". On any
                    ' other device it stays at 28, so this and every later text box on the tab
                    ' match no assigning branch, and rows 29 to 33 are never read.
                    If OSChooseDevice = "557" Then
                        OilPressSndFault = formatDataValueReverse(CDbl(pControl.Text), "1")
                        ' Values 0 and 1 are written directly as "00" or "01". Any other value
                        ' goes through LongToBinary, and only the last two characters are kept, so
                        ' the piece is always two characters long.
                        If OilPressSndFault = 0 Or OilPressSndFault = 1 Then
                            level0 = "0" + CStr(OilPressSndFault)
                        Else
                            level0 = LongToBinary(OilPressSndFault, True)
                            level0 = level0.Substring(level0.Length - 2, 2)
                        End If
                        counter += 1
                    End If
                ElseIf counter = 29 Then
                    If OSChooseDevice = "557" Then
                        TempSndFault = formatDataValueReverse(CDbl(pControl.Text), "1")
                        If TempSndFault = 0 Or TempSndFault = 1 Then
                            temp0 = "0" + CStr(TempSndFault)
                        Else
                            temp0 = LongToBinary(TempSndFault, True)
                            temp0 = temp0.Substring(temp0.Length - 2, 2)
                        End If
                        counter += 1
                    End If
                ElseIf counter = 30 Then
                    If OSChooseDevice = "557" Then
                        FuelLevSndFault = formatDataValueReverse(CDbl(pControl.Text), "1")
                        If FuelLevSndFault = 0 Or FuelLevSndFault = 1 Then
                            fuel0 = "0" + CStr(FuelLevSndFault)
                        Else
                            fuel0 = LongToBinary(FuelLevSndFault, True)
                            fuel0 = fuel0.Substring(fuel0.Length - 2, 2)
                        End If
                        counter += 1
                        ' Four two-character pieces are joined into an eight-digit binary string
                        ' and parsed in base 2: level0 fills both the top two and the bottom two
                        ' bits, with fuel0 and temp0 between them. For example, level0 "01", fuel0
                        ' "00" and temp0 "10" give "01001001", which is 73.
                        Sender_Fail0 = Convert.ToInt16(level0 + fuel0 + temp0 + level0, 2)
                    End If
                ElseIf counter = 31 Then
                    opmode5_5 = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 32 Then
                    opmode5_6 = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 33 Then
                    opmode5_4 = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1

                    'Temel Koruma Limitleri  
                End If
            End If
        Next

        counter = 0
        ' Tab 1 is checked with Contains on the type name rather than equality, but it still
        ' counts text boxes only.
        pTab = TabControl1.TabPages(1)
        For Each pControl In pTab.Controls
            If pControl.GetType().ToString().Contains("System.Windows.Forms.TextBox") Then
                If counter = 0 Then
                    ' The three bytes built on this tab (RATIO, OVERCURR, EXC_POWER) and
                    ' SC_OVERCURR further down keep the converted value, along with the results of
                    ' loByte and hiByte applied to it.
                    RATIO.Value = formatDataValueReverse(CDbl(pControl.Text), "1")
                    RATIO.LowByte = loByte(RATIO.Value)
                    RATIO.HighByte = hiByte(RATIO.Value)
                    counter += 1
                ElseIf counter = 1 Then
                    OVERCURR.Value = formatDataValueReverse(CDbl(pControl.Text), "1")
                    OVERCURR.LowByte = loByte(OVERCURR.Value)
                    OVERCURR.HighByte = hiByte(OVERCURR.Value)
                    counter += 1
                ElseIf counter = 2 Then
                    EXC_POWER.Value = formatDataValueReverse(CDbl(pControl.Text), "1")
                    EXC_POWER.LowByte = loByte(EXC_POWER.Value)
                    EXC_POWER.HighByte = hiByte(EXC_POWER.Value)
                    counter += 1
                ElseIf counter = 3 Then
                    OVL_TIMOUT = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 4 Then
                    ' The mains and generator voltage limits pass "x2" as the scale string, the
                    ' battery limits "x0.2", and LINE_TIM "x0.5". The string is the only thing
                    ' that differs between these rows.
                    MAINS_LOW = formatDataValueReverse(CDbl(pControl.Text), "x2")
                    counter += 1
                ElseIf counter = 5 Then
                    MAINS_HIGH = formatDataValueReverse(CDbl(pControl.Text), "x2")
                    counter += 1
                ElseIf counter = 6 Then
                    Mains_Freq_Low = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 7 Then
                    Mains_Freq_High = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 8 Then
                    GEN_LOW = formatDataValueReverse(CDbl(pControl.Text), "x2")
                    counter += 1
                ElseIf counter = 9 Then
                    ' These three generator limits are converted with scale "1" and then halved,
                    ' so a formatted result of 460 is stored as 230.
                    GEN_LOW_Warning = formatDataValueReverse(CDbl(pControl.Text), "1") / 2
                    counter += 1
                ElseIf counter = 10 Then
                    GEN_HIGH_Warning = formatDataValueReverse(CDbl(pControl.Text), "1") / 2
                    counter += 1
                ElseIf counter = 11 Then
                    GEN_HIGH = formatDataValueReverse(CDbl(pControl.Text), "1") / 2
                    counter += 1
                ElseIf counter = 12 Then
                    BAT_LOW = formatDataValueReverse(CDbl(pControl.Text), "x0.2")
                    counter += 1
                ElseIf counter = 13 Then
                    BAT_WARN = formatDataValueReverse(CDbl(pControl.Text), "x0.2")
                    counter += 1
                ElseIf counter = 14 Then
                    BAT_STOP = formatDataValueReverse(CDbl(pControl.Text), "x0.2")
                    counter += 1
                ElseIf counter = 15 Then
                    LINE_TIM = formatDataValueReverse(CDbl(pControl.Text), "x0.5")
                    counter += 1
                ElseIf counter = 16 Then
                    GC_TIM = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 17 Then
                    MC_TIM = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 18 Then
                    opmode4_2 = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 19 Then
                    Reverse_Power_Warning = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 20 Then
                    Reverse_Power_Loaddump = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 21 Then
                    shed_low = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 22 Then
                    shed_high = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 23 Then
                    opmode4_3 = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 24 Then
                    ' SC_OVERCURR is filled the same way as RATIO: the value first, then the byte
                    ' split taken from it.
                    SC_OVERCURR.Value = formatDataValueReverse(CDbl(pControl.Text), "1")
                    SC_OVERCURR.LowByte = loByte(SC_OVERCURR.Value)
                    SC_OVERCURR.HighByte = hiByte(SC_OVERCURR.Value)
                    counter += 1
                ElseIf counter = 25 Then
                    sec_mains_low = formatDataValueReverse(CDbl(pControl.Text), "x2")
                    counter += 1
                ElseIf counter = 26 Then
                    sec_mains_high = formatDataValueReverse(CDbl(pControl.Text), "x2")
                    counter += 1
                ElseIf counter = 27 Then
                    ' The secondary mains frequency limits use "x2", unlike the primary frequency
                    ' rows 6 and 7, which use "1".
                    sec_main_low_freq = formatDataValueReverse(CDbl(pControl.Text), "x2")
                    counter += 1
                ElseIf counter = 28 Then
                    sec_main_high_freq = formatDataValueReverse(CDbl(pControl.Text), "x2")
                    counter += 1
                ElseIf counter = 29 Then
                    sec_genset_low_volt_shut = formatDataValueReverse(CDbl(pControl.Text), "x2")
                    counter += 1
                ElseIf counter = 30 Then
                    sec_gen_low_volt_warn = formatDataValueReverse(CDbl(pControl.Text), "x2")
                    counter += 1
                ElseIf counter = 31 Then
                    sec_gen_high_volt_warn = formatDataValueReverse(CDbl(pControl.Text), "x2")
                    counter += 1
                ElseIf counter = 32 Then
                    sec_genset_high_volt_shut = formatDataValueReverse(CDbl(pControl.Text), "x2")
                    counter += 1
                End If
            End If
        Next
        counter = 0
        pTab = TabControl1.TabPages(2)
        For Each pControl In pTab.Controls
            If pControl.GetType().ToString = "System.Windows.Forms.TextBox" Then
                If counter = 0 Then
                    FR_L_STOP = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 1 Then
                    FR_L_WARN = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 2 Then
                    FR_H_WARN = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 3 Then
                    FR_H_STOP = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 4 Then
                    ' Oil pressure limits, OIL_TBL values and crank_cut_freq pass "x0.1" as the
                    ' scale string.
                    OIL_WARN = formatDataValueReverse(CDbl(pControl.Text), "x0.1")
                    counter += 1
                ElseIf counter = 5 Then
                    OIL_STOP = formatDataValueReverse(CDbl(pControl.Text), "x0.1")
                    counter += 1
                ElseIf counter = 6 Then
                    TEMP_WARN = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 7 Then
                    TEMP_STOP = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 8 Then
                    OIL_SENSOR = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 9 Then
                    TEMP_SENSOR = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 10 Then
                    HEAT_TEMP = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 11 Then
                    engine_start_delay = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 12 Then
                    PREH_TIM = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 13 Then
                    START_TIM = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 14 Then
                    ST_WT_TIM = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 15 Then
                    HEAT_TIM = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 16 Then
                    COOL_TIM = formatDataValueReverse(CDbl(pControl.Text), "x0.5")
                    counter += 1
                ElseIf counter = 17 Then
                    STOP_TIM = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 18 Then
                    STARTS = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 19 Then
                    choke_timer = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 20 Then
                    opmode1_0 = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 21 Then
                    ' SERV_HOURS is the only field converted with scale "x50".
                    SERV_HOURS = formatDataValueReverse(CDbl(pControl.Text), "x50")
                    counter += 1
                ElseIf counter = 22 Then
                    SERV_PER = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 23 Then
                    IDLE_TIM = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 24 Then
                    GAS_TIM = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 25 Then
                    low_fuel_warning = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 26 Then
                    low_fuel_shutdown = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 27 Then
                    fuel_consumption = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 28 Then
                    ' PASS is filled like the structured fields on tab 1: the value, then its low
                    ' and high bytes.
                    PASS.Value = formatDataValueReverse(CDbl(pControl.Text), "1")
                    PASS.LowByte = loByte(PASS.Value)
                    PASS.HighByte = hiByte(PASS.Value)
                    counter += 1
                ElseIf counter = 29 Then
                    crank_cut_freq = formatDataValueReverse(CDbl(pControl.Text), "x0.1")
                    counter += 1
                ElseIf counter = 30 Then
                    opmode5_1 = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 31 Then
                    opmode5_0 = formatDataValueReverse(CDbl(pControl.Text), "1")
                    ' Bits 2, 3 and 7 have no text box. They are read with getNthBit from the
                    ' current FUEL_TIM_OR_OPMODE_5 and carried over unchanged when that byte is
                    ' rebuilt on tab 6, so they must be read here, before that rebuild.
                    opmode5_2 = getNthBit(FUEL_TIM_OR_OPMODE_5, 2, 0)
                    opmode5_3 = getNthBit(FUEL_TIM_OR_OPMODE_5, 3, 0)
                    opmode5_7 = getNthBit(FUEL_TIM_OR_OPMODE_5, 7, 0)
                    counter += 1
                ElseIf counter = 32 Then
                    Low_Rpm_Shutdown = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 33 Then
                    Low_Rpm_Warning = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 34 Then
                    High_Rpm_Warning = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 35 Then
                    High_Rpm_Shutdown = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 36 And (OSChooseDevice = "309" Or OSChooseDevice = "309-J" Or OSChooseDevice = "553") Then
                    ' Rows 36 on are the fan and J1939 rows only where initComponents shows them; otherwise the
                    ' boxes from here on are the secondary-genset rows, which this loop does not read back.
                    Fan_Temp_On = formatDataValueReverse(CDbl(pControl.Text), "1")
                    ' Only reached when counter 36 matched the device check; the rows from 37 on
                    ' then follow in sequence.
                    counter += 1
                ElseIf counter = 37 Then
                    Fan_Temp_Off = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 38 Then
                    opmode3_2 = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 39 Then
                    CANSEL = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 40 Then
                    MTR_SPEED = formatDataValueReverse(CDbl(pControl.Text), "1")
                    counter += 1
                ElseIf counter = 41 Then
                    ' Row 41 is counted but not stored.
                    counter += 1
                End If
            End If
        Next
        counter = 0
        counter2 = 0
        pTab = TabControl1.TabPages(3)
        ' These four values are declared outside the loop so that each one keeps its value across
        ' iterations; the low and high bytes combine an hour read from an earlier combo box with
        ' the minute read from the current one.
        Dim WorkoutOnHourA, WorkoutOnMinuteB, WorkoutOffHourC, WorkoutOffMinuteD As Integer
        For Each pControl In pTab.Controls
            ' On tab 3 text boxes are matched and ignored; only combo boxes advance the counter.
            If pControl.GetType().ToString() = "System.Windows.Forms.TextBox" Then
            ElseIf pControl.GetType().ToString() = "System.Windows.Forms.ComboBox" Then
                tmpComboBox = pControl
                If counter Mod 4 = 0 Then 'Workout On Hour
                    ' Hour selections become multiples of 6, starting at 6 for index 0. For
                    ' example, index 2 gives 18, and a minute index of 4 then makes the low byte
                    ' 22.
                    WorkoutOnHourA = (tmpComboBox.SelectedIndex + 1) * 6
                ElseIf counter Mod 4 = 1 Then 'Workout On Minute
                    WorkoutOnMinuteB = tmpComboBox.SelectedIndex
                ElseIf counter Mod 4 = 2 Then 'Workout Off Hour
                    WorkoutOffHourC = (tmpComboBox.SelectedIndex + 1) * 6
                ElseIf counter Mod 4 = 3 Then 'Workout Off Minute
                    WorkoutOffMinuteD = tmpComboBox.SelectedIndex
                End If
                If counter Mod 4 = 1 Then
                    ' The low byte is written once the second combo of a group of four has been
                    ' read; the high byte is written after the fourth, and then the next WORKOUT
                    ' entry is taken.
                    WORKOUT(counter2).LowByte = WorkoutOnHourA + WorkoutOnMinuteB
                ElseIf counter Mod 4 = 3 Then
                    WORKOUT(counter2).HighByte = WorkoutOffHourC + WorkoutOffMinuteD
                    counter2 += 1
                End If
                counter += 1
            End If
        Next
        ' The counter starts at 131 so the first twelve text boxes fall in the range 131 to 142
        ' for OIL_TBL, and the rest map to TEMP_TBL from 143 on.
        counter = 131
        pTab = TabControl1.TabPages(4)
        Dim myInt As Integer
        For Each pControl In pTab.Controls
            If pControl.GetType().ToString = "System.Windows.Forms.TextBox" Then
                ' The box's own text is rewritten with the rounded value. Math.Round uses
                ' round-half-to-even by default, so 2.5 becomes 2 and 3.5 becomes 4.
                pControl.Text = CStr(Math.Round(Convert.ToDouble(pControl.Text)))
                If pControl.Text.Length > 5 Then
                    ' Longer text is set to the nearest range limit, so 123456 becomes 65535.
                    pControl.Text = If(pControl.Text.StartsWith("-"), "0", "65535")
                End If
                ' After the length clamp the text has at most five characters, so CInt cannot
                ' overflow; these two checks then clamp it to 0 through 65535, for example 70000
                ' becomes 65535 and -5 becomes 0.
                If CLng(CInt(pControl.Text)) > 65535 Then
                    pControl.Text = "65535"
                End If
                If CLng(CInt(pControl.Text)) < 0 Then
                    pControl.Text = "0"
                End If
                If counter >= 131 And counter <= 142 Then
                    ' Consecutive boxes alternate between Resistor and Value for the same entry.
                    ' For example, counter 136 gives index 2 and an odd offset, so it sets
                    ' OIL_TBL(2).Value.
                    myInt = (counter - 131) \ 2
                    If ((counter - 131) Mod 2) = 0 Then
                        ' Resistor columns pass "0" as the scale string, while OIL_TBL values pass
                        ' "x0.1".
                        OIL_TBL(myInt).Resistor = formatDataValueReverse(CDbl(pControl.Text), CStr(0))
                    Else
                        OIL_TBL(myInt).Value = formatDataValueReverse(CDbl(pControl.Text), "x0.1")
                    End If
                ElseIf counter > 142 Then
                    ' The same pairing as for OIL_TBL, offset from 143: counter 146 gives
                    ' TEMP_TBL(1).Resistor.
                    myInt = (counter - 143) \ 2
                    If ((counter - 143) Mod 2) = 0 Then
                        TEMP_TBL(myInt).Resistor = formatDataValueReverse(CDbl(pControl.Text), CStr(0))
                    Else
                        ' TEMP_TBL values also pass "0" as the scale, unlike the "x0.1" used for
                        ' OIL_TBL values.
                        TEMP_TBL(myInt).Value = formatDataValueReverse(CDbl(pControl.Text), CStr(0))
                    End If
                End If
                counter += 1
            End If
        Next
        Dim RANDOM0, TEST0, NORMOP0, CONFIG0, RUN0, WARN0 As String
        ' The six setting strings are filled case by case within each group of seven combo boxes
        ' and joined when the group's last combo (case 6) is read.
        RANDOM0 = ""
        TEST0 = ""
        NORMOP0 = ""
        CONFIG0 = ""
        RUN0 = ""
        WARN0 = ""

        counter = 0
        pTab = TabControl1.TabPages(5)
        For Each pControl In pTab.Controls
            If pControl.GetType().ToString = "System.Windows.Forms.ComboBox" Then
                tmpComboBox = pControl
                ' The first 49 combo boxes are seven groups of seven, one group per input row the
                ' window shows. Every combo after them is a relay setting.
                If counter <= 48 Then
                    Select Case (counter Mod 7)
                        Case 0
                            ' The first combo of each group stores its index directly in
                            ' INDEF_547, with counter \ 7 giving the group number 0 to 6.
                            INDEF_547(counter \ 7) = tmpComboBox.SelectedIndex
                        Case 1
                            ' cBIN's result is prefixed with "000" and cut to its last two
                            ' characters, so RANDOM0 and TEST0 are always two binary digits,
                            ' whatever the length of cBIN's output.
                            RANDOM0 = "000" + cBIN(tmpComboBox.SelectedIndex)
                            RANDOM0 = RANDOM0.Substring(RANDOM0.Length - 2, 2)
                        Case 2
                            TEST0 = "000" + cBIN(tmpComboBox.SelectedIndex)
                            TEST0 = TEST0.Substring(TEST0.Length - 2, 2)
                        Case 3
                            NORMOP0 = cBIN(tmpComboBox.SelectedIndex)
                        Case 4
                            CONFIG0 = cBIN(tmpComboBox.SelectedIndex)
                        Case 5
                            RUN0 = cBIN(tmpComboBox.SelectedIndex)
                        Case 6
                            WARN0 = cBIN(tmpComboBox.SelectedIndex)
                            ' The six strings are joined with WARN0 as the most significant part
                            ' and RANDOM0 as the least, and parsed as base 2. Convert.ToInt16
                            ' throws if the joined string is longer than 16 characters or holds
                            ' anything other than 0 and 1.
                            INDEF(counter \ 7) = Convert.ToInt16(WARN0 + RUN0 + CONFIG0 + NORMOP0 + TEST0 + RANDOM0, 2)
                    End Select
                Else
                    ' Combo 49 sets relay 0, combo 50 relay 1, and so on.
                    RELAY_CNF(counter - 49) = tmpComboBox.SelectedIndex
                End If
                counter += 1
            End If
        Next
        counter = 0
        ' On tab 6 the first text box is a counter value, split into packed bytes; boxes 1 to 7
        ' are copied verbatim as strings.
        pTab = TabControl1.TabPages(6)
        Dim secondLong As Long
        Dim seconds As Double
        Dim minutes, minTemp As Integer
        Dim hours As Double
        Dim hourTemp As Double
        Dim days As Integer
        Dim bin As String
        For Each pControl In pTab.Controls
            If pControl.GetType().ToString = "System.Windows.Forms.TextBox" Then
                If counter = 0 Then
                    ' Convert.ToInt64 takes whole numbers only; text with a decimal point or other
                    ' characters throws here.
                    secondLong = Convert.ToInt64(pControl.Text)
                    ' The entered number is multiplied by 100 and then split into bit fields: the
                    ' low 4 bits, then 8 bits (divisor 16), then 8 bits (divisor 4096), and
                    ' everything from 1048576 upward.
                    secondLong *= 100
                    If secondLong >= 1048576 Then
                        ' For example, 3000000 gives days 2, remainder 902848; minTemp 220,
                        ' remainder 2208; minutes 138 and hours 0.
                        days = secondLong \ 1048576
                        seconds = secondLong Mod 1048576
                        minTemp = (secondLong - (days * 1048576)) \ 4096
                        hourTemp = (secondLong - (days * 1048576)) Mod 4096
                        minutes = (secondLong - (days * 1048576) - (minTemp * 4096)) \ 16
                        hours = (secondLong - (days * 1048576) - (minTemp * 4096)) Mod 16
                    ElseIf secondLong >= 4096 And secondLong < 1048576 Then
                        ' For example, text 50 gives 5000: minTemp 1, remainder 904, minutes 56
                        ' and hours 8.
                        minTemp = secondLong \ 4096
                        hourTemp = secondLong Mod 4096
                        minutes = (secondLong - (minTemp * 4096)) \ 16
                        hours = (secondLong - (minTemp * 4096)) Mod 16
                    ElseIf secondLong < 4096 Then
                        ' Below 4096 only the two lowest fields are non-zero, e.g. 1000 gives
                        ' minutes 62 and hours 8; minTemp and days keep their initial zeros.
                        minutes = secondLong \ 16
                        hours = secondLong Mod 16
                    End If
                    bin = ""

                    ' The low 4-bit field becomes a 16-bit string whose number of trailing zeros
                    ' equals that field, so 8 gives eight ones followed by eight zeros.
                    If hours = 0.0 Then
                        bin = "1111111111111111"
                    End If
                    If hours = 1.0 Then
                        bin = "1111111111111110"
                    End If
                    If hours = 2.0 Then
                        bin = "1111111111111100"
                    End If
                    If hours = 3.0 Then
                        bin = "1111111111111000"
                    End If
                    If hours = 4.0 Then
                        bin = "1111111111110000"
                    End If
                    If hours = 5.0 Then
                        bin = "1111111111100000"
                    End If
                    If hours = 6.0 Then
                        bin = "1111111111000000"
                    End If
                    If hours = 7.0 Then
                        bin = "1111111110000000"
                    End If
                    If hours = 8.0 Then
                        bin = "1111111100000000"
                    End If
                    If hours = 9.0 Then
                        bin = "1111111000000000"
                    End If
                    If hours = 10.0 Then
                        bin = "1111110000000000"
                    End If
                    If hours = 11.0 Then
                        bin = "1111100000000000"
                    End If
                    If hours = 12.0 Then
                        bin = "1111000000000000"
                    End If
                    If hours = 13.0 Then
                        bin = "1110000000000000"
                    End If
                    If hours = 14.0 Then
                        bin = "1100000000000000"
                    End If
                    If hours = 15.0 Then
                        bin = "1000000000000000"
                    End If
                    If hours = 16.0 Then
                        bin = "0000000000000000"
                    End If

                    ' The first eight characters form HOURS_Byte40 and the last eight
                    ' HOURS_Byte41; for the 8 example that is 255 and 0.
                    HOURS_Byte40 = Convert.ToInt16(bin.Substring(0, 8), 2)
                    HOURS_Byte41 = Convert.ToInt16(bin.Substring(8, 8), 2)

                    ' Each of these bytes takes its field's value when it is above zero; a zero
                    ' field sets the byte to zero.
                    If minutes > 0 Then
                        ' minutes and minTemp are each at most 255 by construction, so they fit a
                        ' byte. days can exceed 255 when the entered number reaches 2684355, and
                        ' Convert.ToByte then throws an OverflowException.
                        HOURS_Byte42 = Convert.ToByte(minutes)
                    Else
                        HOURS_Byte42 = 0
                    End If
                    If minTemp > 0 Then
                        HOURS_Byte43 = Convert.ToByte(minTemp)
                    Else
                        HOURS_Byte43 = 0
                    End If
                    If days > 0 Then
                        HOURS_Byte44 = Convert.ToByte(days)
                    Else
                        HOURS_Byte44 = 0
                    End If
                    counter += 1
                    ' Each opmode field is turned into text and joined, most significant bit
                    ' first, into an eight-digit binary string; this only parses when every piece
                    ' is the single character 0 or 1. opmode1_6, opmode1_3, opmode1_1 and
                    ' opmode2_4 are not assigned in this method, so they are used with whatever
                    ' values they already hold.
                    OPMODE_1 = Convert.ToInt16(CStr(opmode1_7) + CStr(opmode1_6) + CStr(opmode1_5) + CStr(opmode1_4) + CStr(opmode1_3) + CStr(opmode1_2) + CStr(opmode1_1) + CStr(opmode1_0), 2)
                    ' Bits 3 and 2 of OPMODE_2 are always written as "00"; bit 1 comes from the
                    ' last binary digit of opmode2_1.
                    OPMODE_2 = Convert.ToInt16(CStr(opmode2_7) + CStr(opmode2_6) + CStr(opmode2_5) + CStr(opmode2_4) + "00" + CStr(cevrilen2Opmode2_1) + CStr(opmode2_0), 2)
                    ' The two characters kept from opmode4_67 fill bits 7 and 6, followed by six
                    ' single-bit fields, which gives eight digits.
                    OPMODE_4 = Convert.ToInt16(CStr(cevrilen2Opmode4_67) + CStr(opmode4_5) + CStr(opmode4_4) + CStr(opmode4_3) + CStr(opmode4_2) + CStr(opmode4_1) + CStr(opmode4_0), 2)
                    ' Bits 2, 3 and 7 are the values carried over from this same byte on tab 2;
                    ' the other five come from text boxes.
                    FUEL_TIM_OR_OPMODE_5 = Convert.ToInt16(CStr(opmode5_7) + CStr(opmode5_6) + CStr(opmode5_5) + CStr(opmode5_4) + CStr(opmode5_3) + CStr(opmode5_2) + CStr(opmode5_1) + CStr(opmode5_0), 2)
                ElseIf counter = 1 Then
                    ' Text boxes 1 to 7 on this tab are copied as raw strings, without numeric
                    ' conversion or range checks.
                    TELNO1 = pControl.Text
                    counter += 1
                ElseIf counter = 2 Then
                    TELNO2 = pControl.Text
                    counter += 1
                ElseIf counter = 3 Then
                    TELNO3 = pControl.Text
                    counter += 1
                ElseIf counter = 4 Then
                    TELNO4 = pControl.Text
                    counter += 1
                ElseIf counter = 5 Then
                    TELNO5 = pControl.Text
                    counter += 1
                ElseIf counter = 6 Then
                    TELNO6 = pControl.Text
                    counter += 1
                ElseIf counter = 7 Then
                    SIID = pControl.Text
                    counter += 1
                End If
            End If
        Next
        ' Called last, after every tab has been read and the OPMODE bytes packed, so it works with
        ' the complete set of updated fields.
        overWriteProgramMessage527()
    End Sub
#End Region
End Class
