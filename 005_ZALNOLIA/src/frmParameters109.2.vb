Imports ZALNOLIA.modFunctions

Partial Public Class frmParameters109
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Reads every tab of the form into the controller's parameter variables in a fixed order,
    ''' packs the option bits and then rebuilds the program message from them. Tab order matters:
    ''' the OPMODE bytes packed on tab 5 use bits gathered on tabs 0 to 3.
    ''' </summary>
    Private Sub restoreParameters()


        Dim Sender_Fail_Last As String
        Dim Sender_Fail_Last3 As String = "00"
        Dim Sender_Fail_Last4 As String


        Dim Sender_Fail_Last2 As String = "00"
        Dim CeviriciArayüzüSayý2 As Integer
        Dim girlenvalue As Integer


        Dim ComControl As Control
        Dim CombBox As ComboBox


        '//// 109-C kodu the tab 547 RELAY CONFIGURATION sayfasý için yazýlmýþtýr.

        Dim sCombo1Selected As String
        Dim sCombo2Selected As String
        Dim scombo3Selected As String
        Dim scombo4Selected As String
        Dim scombo5Selected As String
        Dim scombo6Selected As String

        '//// the end of RELAY CONFIGURATION.

        '/// for conversion BigEndianWord
        Dim checkAlarmDeger As Int64
        Dim CheckqPbYe3, CheckqPbYe1, CheckqPbYe2Mod As Integer
        Dim CheckqPbYe3Mod, CheckqPbYe2, CheckqCk1 As Double
        Dim CheckfraQDeger, HourString32 As String
        Dim CheckHOURS_DecimalValue As Decimal
        '///////////////// the end of conversion


        Dim Tabcontrol1_index2ParameterNumber539 As Integer

        Dim Tabcontrol1_index4ParameterNumber547 As Integer


        Sender_Fail_Last = "00"
        Sender_Fail_Last4 = "00"


        CeviriciArayüzüSayý2 = 0
        girlenvalue = 0

        ' Settings are matched to controls by their position in the Controls collection, not by
        ' name: the n-th TextBox and the n-th NumericUpDown on each tab each fill a fixed
        ' variable. Reordering or adding controls on a tab shifts every later setting.
        For Each ComControl In TabControl1.TabPages.Item(index:=0).Controls

            ' The type is compared by its exact full name, so a class derived from TextBox is not
            ' counted and does not advance the position.
            If (ComControl.[GetType]().ToString() = "System.Windows.Forms.TextBox") Then

                ' Jumps in the position number (1 to 3, 5 to 11, 11 to 14 and so on) do not skip a
                ' control; the next TextBox always takes the next case. After 23 the counter goes
                ' to 27, which has no case, so any further TextBoxes on this tab are ignored.
                If (girlenvalue = 0) Then
                    lcd_contrast = formatDataValueReverse(ComControl.Text, "1")
                    girlenvalue += 1


                ElseIf (girlenvalue = 1) Then
                    secondaryLang = formatDataValueReverse(ComControl.Text, "1")
                    girlenvalue += 2

                ElseIf (girlenvalue = 3) Then

                    opmode4_67 = formatDataValueReverse(ComControl.Text, "1")
                    ' Only the last two characters of the binary form of opmode4_67 are kept; they
                    ' become bits 7 and 6 of OPMODE_4.
                    cevrilen1Opmode4_67 = LongToBinary(opmode4_67, True)
                    cevrilen2Opmode4_67 = cevrilen1Opmode4_67.Substring(cevrilen1Opmode4_67.Length - 2, 2)
                    girlenvalue += 1


                ElseIf (girlenvalue = 4) Then
                    HOLDOFF = formatDataValueReverse(ComControl.Text, "1")
                    girlenvalue += 1
                ElseIf (girlenvalue = 5) Then
                    HORN_TIM = formatDataValueReverse(ComControl.Text, "1")
                    girlenvalue += 6
                ElseIf (girlenvalue = 11) Then
                    MOD_ADDRESS = formatDataValueReverse(ComControl.Text, "1")
                    girlenvalue += 3
                ElseIf (girlenvalue = 14) Then
                    MAX_RUNTIM = formatDataValueReverse(ComControl.Text, "1")
                    girlenvalue += 1
                ElseIf girlenvalue = 15 Then
                    VOLT_HYST = formatDataValueReverse(ComControl.Text, "1")
                    girlenvalue += 2
                ElseIf (girlenvalue = 17) Then
                    crank_teeth_count = formatDataValueReverse(ComControl.Text, "1")
                    girlenvalue += 2
                ElseIf girlenvalue = 19 Then
                    fuel_pump_low_lim = formatDataValueReverse(ComControl.Text, "1")
                    girlenvalue += 1
                ElseIf girlenvalue = 20 Then
                    fuel_pump_high_lim = formatDataValueReverse(ComControl.Text, "1")
                    girlenvalue += 1

                    'sender fail degerleri burada ayarlanýyor.
                ElseIf (girlenvalue = 21) Then
                    OilPressSndFault = formatDataValueReverse(ComControl.Text, "1")
                    ' 0 and 1 are padded to two characters by hand. Any other value keeps only the
                    ' last two characters of its binary form, so only its two low bits survive.
                    If OilPressSndFault = 0 Or OilPressSndFault = 1 Then
                        Sender_Fail_Last3 = "0" & OilPressSndFault
                    Else
                        Sender_Fail_Last3 = LongToBinary(OilPressSndFault, True)
                        Sender_Fail_Last3 = Sender_Fail_Last3.Substring(Sender_Fail_Last3.Length - 2, 2)
                    End If


                    girlenvalue += 1

                ElseIf girlenvalue = 22 Then
                    TempSndFault = formatDataValueReverse(ComControl.Text, "1")
                    If TempSndFault = 0 Or TempSndFault = 1 Then
                        Sender_Fail_Last4 = "0" & TempSndFault
                    Else
                        Sender_Fail_Last4 = LongToBinary(TempSndFault, True)
                        Sender_Fail_Last4 = Sender_Fail_Last4.Substring(Sender_Fail_Last4.Length - 2, 2)
                    End If

                    girlenvalue += 1

                ElseIf girlenvalue = 23 Then
                    FuelLevSndFault = formatDataValueReverse(ComControl.Text, "1")
                    If FuelLevSndFault = 0 Or FuelLevSndFault = 1 Then
                        Sender_Fail_Last2 = "0" & FuelLevSndFault
                    Else
                        Sender_Fail_Last2 = LongToBinary(FuelLevSndFault, True)
                        Sender_Fail_Last2 = Sender_Fail_Last2.Substring(Sender_Fail_Last2.Length - 2, 2)
                    End If

                    girlenvalue += 4

                End If

                ' Sender_Fail0 is rebuilt after every TextBox from four 2-bit fields, high to low:
                ' always 00, then fuel level, temperature and oil pressure. Example: fuel 2
                ' ("10"), temperature 1 ("01") and oil 3 ("11") give 00100111 = 39. Fields not yet
                ' read stay "00".
                Sender_Fail0 = Convert.ToInt16(Sender_Fail_Last & Sender_Fail_Last2 & Sender_Fail_Last4 & Sender_Fail_Last3, 2)

            ElseIf (ComControl.[GetType]().ToString() = "System.Windows.Forms.NumericUpDown") Then

                ' NumericUpDown controls are counted separately from TextBoxes. Each one gives one
                ' opmode bit, and those bits are packed into the OPMODE bytes on tab 5.
                If (CeviriciArayüzüSayý2 = 0) Then
                    opmode1_4 = formatDataValueReverse(ComControl.Text, "1")
                    CeviriciArayüzüSayý2 += 1
                ElseIf (CeviriciArayüzüSayý2 = 1) Then
                    opmode1_7 = formatDataValueReverse(ComControl.Text, "1")
                    CeviriciArayüzüSayý2 += 1
                ElseIf (CeviriciArayüzüSayý2 = 2) Then
                    opmode1_2 = formatDataValueReverse(ComControl.Text, "1")
                    CeviriciArayüzüSayý2 += 1
                ElseIf (CeviriciArayüzüSayý2 = 3) Then
                    opmode1_5 = formatDataValueReverse(ComControl.Text, "1")
                    CeviriciArayüzüSayý2 += 2

                ElseIf (CeviriciArayüzüSayý2 = 5) Then
                    opmode4_0 = formatDataValueReverse(ComControl.Text, "1")
                    CeviriciArayüzüSayý2 += 2

                ElseIf (CeviriciArayüzüSayý2 = 7) Then
                    opmode2_6 = formatDataValueReverse(ComControl.Text, "1")
                    CeviriciArayüzüSayý2 += 1

                ElseIf (CeviriciArayüzüSayý2 = 8) Then
                    opmode4_4 = formatDataValueReverse(ComControl.Text, "1")
                    CeviriciArayüzüSayý2 += 1
                ElseIf (CeviriciArayüzüSayý2 = 9) Then
                    opmode4_5 = formatDataValueReverse(ComControl.Text, "1")
                    CeviriciArayüzüSayý2 += 1
                ElseIf (CeviriciArayüzüSayý2 = 10) Then
                    opmode2_5 = formatDataValueReverse(ComControl.Text, "1")
                    CeviriciArayüzüSayý2 += 1
                ElseIf (CeviriciArayüzüSayý2 = 11) Then
                    opmode4_1 = formatDataValueReverse(ComControl.Text, "1")
                    CeviriciArayüzüSayý2 += 1
                ElseIf (CeviriciArayüzüSayý2 = 12) Then
                    opmode5_5 = formatDataValueReverse(ComControl.Text, "1")
                    CeviriciArayüzüSayý2 += 1
                ElseIf (CeviriciArayüzüSayý2 = 13) Then
                    opmode5_6 = formatDataValueReverse(ComControl.Text, "1")
                    CeviriciArayüzüSayý2 += 1
                ElseIf (CeviriciArayüzüSayý2 = 14) Then
                    opmode5_4 = formatDataValueReverse(ComControl.Text, "1")
                    CeviriciArayüzüSayý2 += 1
                End If
            End If
        Next

        girlenvalue = 0
        CeviriciArayüzüSayý2 = 0

        For Each ComControl In TabControl1.TabPages.Item(index:=1).Controls

            If ComControl.[GetType]().ToString().Contains("System.Windows.Forms.TextBox") Then

                If (girlenvalue = 0) Then
                    ' Value and its LowByte/HighByte are written together so the byte pair matches
                    ' the new value.
                    RATIO.Value = formatDataValueReverse(ComControl.Text, "1")
                    RATIO.LowByte = loByte(RATIO.Value)
                    RATIO.HighByte = hiByte(RATIO.Value)

                    girlenvalue += 1
                ElseIf (girlenvalue = 1) Then
                    OVERCURR.Value = formatDataValueReverse(ComControl.Text, "1")
                    OVERCURR.LowByte = loByte(OVERCURR.Value)
                    OVERCURR.HighByte = hiByte(OVERCURR.Value)
                    girlenvalue += 1

                ElseIf (girlenvalue = 2) Then
                    opmode5_2 = formatDataValueReverse(ComControl.Text, "1")
                    girlenvalue += 1

                ElseIf (girlenvalue = 3) Then
                    EXC_POWER.Value = formatDataValueReverse(ComControl.Text, "1")
                    EXC_POWER.LowByte = loByte(EXC_POWER.Value)
                    EXC_POWER.HighByte = hiByte(EXC_POWER.Value)
                    girlenvalue += 1

                ElseIf (girlenvalue = 4) Then
                    OVL_TIMOUT = formatDataValueReverse(ComControl.Text, "1")
                    girlenvalue += 1

                ElseIf girlenvalue = 5 Then
                    MAINS_LOW = formatDataValueReverse(ComControl.Text, "x2")
                    girlenvalue += 1

                ElseIf girlenvalue = 6 Then
                    MAINS_HIGH = formatDataValueReverse(ComControl.Text, "x2")
                    girlenvalue += 1

                ElseIf girlenvalue = 7 Then
                    Mains_Freq_Low = formatDataValueReverse(ComControl.Text, "1")
                    girlenvalue += 1

                ElseIf girlenvalue = 8 Then
                    Mains_Freq_High = formatDataValueReverse(ComControl.Text, "1")
                    girlenvalue += 1

                ElseIf girlenvalue = 9 Then
                    GEN_LOW = formatDataValueReverse(ComControl.Text, "x2")
                    girlenvalue += 1

                ElseIf girlenvalue = 10 Then
                    ' The warning limits and GEN_HIGH are read unscaled and then halved. "/" is
                    ' floating-point division, so an odd reading yields a .5 before it is stored.
                    GEN_LOW_Warning = formatDataValueReverse(ComControl.Text, "1") / 2
                    girlenvalue += 1

                ElseIf girlenvalue = 11 Then
                    GEN_HIGH_Warning = formatDataValueReverse(ComControl.Text, "1") / 2
                    girlenvalue += 1

                ElseIf girlenvalue = 12 Then
                    GEN_HIGH = formatDataValueReverse(ComControl.Text, "1") / 2
                    girlenvalue += 1

                ElseIf girlenvalue = 13 Then
                    BAT_LOW = formatDataValueReverse(ComControl.Text, "x0.2")
                    girlenvalue += 1

                ElseIf girlenvalue = 14 Then
                    BAT_WARN = formatDataValueReverse(ComControl.Text, "x0.2")
                    girlenvalue += 1

                ElseIf girlenvalue = 15 Then
                    BAT_STOP = formatDataValueReverse(ComControl.Text, "x0.2")
                    girlenvalue += 1

                ElseIf girlenvalue = 16 Then

                    LINE_TIM = formatDataValueReverse(ComControl.Text, "x0.5")

                    girlenvalue += 1

                ElseIf girlenvalue = 17 Then
                    GC_TIM = formatDataValueReverse(ComControl.Text, "1")
                    girlenvalue += 1

                ElseIf girlenvalue = 18 Then
                    MC_TIM = formatDataValueReverse(ComControl.Text, "1")
                    girlenvalue += 2

                ElseIf girlenvalue = 20 Then
                    Reverse_Power_Warning = formatDataValueReverse(ComControl.Text, "1")
                    girlenvalue += 1

                ElseIf girlenvalue = 21 Then
                    Reverse_Power_Loaddump = formatDataValueReverse(ComControl.Text, "1")
                    girlenvalue += 1

                ElseIf girlenvalue = 22 Then
                    shed_low = formatDataValueReverse(ComControl.Text, "1")
                    girlenvalue += 1

                ElseIf girlenvalue = 23 Then
                    shed_high = formatDataValueReverse(ComControl.Text, "1")
                    girlenvalue += 2

                ElseIf girlenvalue = 25 Then
                    SC_OVERCURR.Value = formatDataValueReverse(ComControl.Text, "1")
                    SC_OVERCURR.LowByte = loByte(SC_OVERCURR.Value)
                    SC_OVERCURR.HighByte = hiByte(SC_OVERCURR.Value)
                    girlenvalue += 1

                ElseIf girlenvalue = 26 Then
                    sec_mains_low = formatDataValueReverse(ComControl.Text, "x2")
                    girlenvalue += 1

                ElseIf girlenvalue = 27 Then
                    sec_mains_high = formatDataValueReverse(ComControl.Text, "x2")
                    girlenvalue += 1

                ElseIf girlenvalue = 28 Then
                    sec_main_low_freq = formatDataValueReverse(ComControl.Text, "1")
                    girlenvalue += 1

                ElseIf girlenvalue = 29 Then
                    sec_main_high_freq = formatDataValueReverse(ComControl.Text, "1")
                    girlenvalue += 1

                ElseIf girlenvalue = 30 Then
                    sec_genset_low_volt_shut = formatDataValueReverse(ComControl.Text, "x2")
                    girlenvalue += 1

                ElseIf girlenvalue = 31 Then
                    sec_gen_low_volt_warn = formatDataValueReverse(ComControl.Text, "x2")
                    girlenvalue += 1

                ElseIf girlenvalue = 32 Then
                    sec_gen_high_volt_warn = formatDataValueReverse(ComControl.Text, "x2")
                    girlenvalue += 1

                ElseIf girlenvalue = 33 Then
                    sec_genset_high_volt_shut = formatDataValueReverse(ComControl.Text, "x2")
                    girlenvalue += 1

                End If

            ElseIf ComControl.[GetType]().ToString() = "System.Windows.Forms.NumericUpDown" Then

                If (CeviriciArayüzüSayý2 = 0) Then
                    opmode4_2 = formatDataValueReverse(ComControl.Text, "1")
                    ' Only the first NumericUpDown on this tab is read; the counter then moves
                    ' past the single case.
                    CeviriciArayüzüSayý2 += 2
                End If
            End If

        Next


        '// the end of activating textbox values from primary page
        ' 3 cü sayfa 3 cü tab.

        girlenvalue = 0
        CeviriciArayüzüSayý2 = 0

        For Each ComControl In TabControl1.TabPages.Item(index:=2).Controls

            If ComControl.GetType.ToString() = "System.Windows.Forms.TextBox" Then

                ' textBox görürsek.

                If girlenvalue = 0 Then
                    FR_L_STOP = formatDataValueReverse(ComControl.Text, "1")
                    girlenvalue += 1
                ElseIf (girlenvalue = 1) Then
                    FR_L_WARN = formatDataValueReverse(ComControl.Text, "1")
                    girlenvalue += 1
                ElseIf girlenvalue = 2 Then
                    FR_H_WARN = formatDataValueReverse(ComControl.Text, "1")
                    girlenvalue += 1

                ElseIf girlenvalue = 3 Then
                    FR_H_STOP = formatDataValueReverse(ComControl.Text, "1")
                    girlenvalue += 1

                ElseIf girlenvalue = 4 Then
                    OIL_WARN = formatDataValueReverse(ComControl.Text, "x0.1")
                    girlenvalue += 1

                ElseIf girlenvalue = 5 Then
                    OIL_STOP = formatDataValueReverse(ComControl.Text, "x0.1")
                    girlenvalue += 1

                ElseIf girlenvalue = 6 Then
                    TEMP_WARN = formatDataValueReverse(ComControl.Text, "1")
                    girlenvalue += 1
                ElseIf girlenvalue = 7 Then
                    TEMP_STOP = formatDataValueReverse(ComControl.Text, "1")
                    girlenvalue += 1

                ElseIf girlenvalue = 8 Then
                    OIL_SENSOR = formatDataValueReverse(ComControl.Text, "1")
                    girlenvalue += 1

                ElseIf girlenvalue = 9 Then
                    TEMP_SENSOR = formatDataValueReverse(ComControl.Text, "1")
                    girlenvalue += 1

                ElseIf girlenvalue = 10 Then
                    HEAT_TEMP = formatDataValueReverse(ComControl.Text, "1")
                    girlenvalue += 1

                ElseIf girlenvalue = 11 Then
                    engine_start_delay = formatDataValueReverse(ComControl.Text, "1")
                    girlenvalue += 1

                ElseIf girlenvalue = 12 Then
                    PREH_TIM = formatDataValueReverse(ComControl.Text, "1")
                    girlenvalue += 1

                ElseIf girlenvalue = 13 Then
                    START_TIM = formatDataValueReverse(ComControl.Text, "1")
                    girlenvalue += 1

                ElseIf girlenvalue = 14 Then
                    ST_WT_TIM = formatDataValueReverse(ComControl.Text, "1")
                    girlenvalue += 1

                ElseIf girlenvalue = 15 Then
                    HEAT_TIM = formatDataValueReverse(ComControl.Text, "1")
                    girlenvalue += 1

                ElseIf girlenvalue = 16 Then
                    COOL_TIM = formatDataValueReverse(ComControl.Text, "x0.5")
                    girlenvalue += 1

                ElseIf girlenvalue = 17 Then
                    STOP_TIM = formatDataValueReverse(ComControl.Text, "1")
                    girlenvalue += 1

                ElseIf girlenvalue = 18 Then
                    STARTS = formatDataValueReverse(ComControl.Text, "1")
                    girlenvalue += 1

                ElseIf girlenvalue = 19 Then
                    choke_timer = formatDataValueReverse(ComControl.Text, "1")
                    girlenvalue += 2

                ElseIf girlenvalue = 21 Then
                    SERV_HOURS = formatDataValueReverse(ComControl.Text, "x50")
                    girlenvalue += 1

                ElseIf girlenvalue = 22 Then
                    SERV_PER = formatDataValueReverse(ComControl.Text, "1")
                    girlenvalue += 1

                ElseIf girlenvalue = 23 Then
                    IDLE_TIM = formatDataValueReverse(ComControl.Text, "1")
                    girlenvalue += 1

                ElseIf girlenvalue = 24 Then
                    GAS_TIM = formatDataValueReverse(ComControl.Text, "1")
                    girlenvalue += 1

                ElseIf girlenvalue = 25 Then
                    low_fuel_warning = formatDataValueReverse(ComControl.Text, "1")
                    girlenvalue += 1

                ElseIf girlenvalue = 26 Then
                    low_fuel_shutdown = formatDataValueReverse(ComControl.Text, "1")
                    girlenvalue += 1

                ElseIf girlenvalue = 27 Then
                    fuel_consumption = formatDataValueReverse(ComControl.Text, "1")
                    girlenvalue += 1

                ElseIf girlenvalue = 28 Then
                    PASS.Value = formatDataValueReverse(ComControl.Text, "1")
                    PASS.LowByte = loByte(PASS.Value)
                    PASS.HighByte = hiByte(PASS.Value)
                    girlenvalue += 1

                ElseIf girlenvalue = 29 Then
                    crank_cut_freq = formatDataValueReverse(ComControl.Text, "x0.1")
                    girlenvalue += 3

                    ' Bits 3 and 7 of FUEL_TIM_OR_OPMODE_5 are read back from its current value so
                    ' the repack on tab 5 keeps them. This happens only when the box at position
                    ' 29 is reached.
                    opmode5_3 = getNthBit(FUEL_TIM_OR_OPMODE_5, 3, 0)
                    opmode5_7 = getNthBit(FUEL_TIM_OR_OPMODE_5, 7, 0)

                ElseIf girlenvalue = 32 Then
                    Low_Rpm_Shutdown = formatDataValueReverse(ComControl.Text, "1")
                    girlenvalue += 1

                ElseIf girlenvalue = 33 Then
                    Low_Rpm_Warning = formatDataValueReverse(ComControl.Text, "1")
                    girlenvalue += 1

                ElseIf girlenvalue = 34 Then
                    High_Rpm_Warning = formatDataValueReverse(ComControl.Text, "1")
                    girlenvalue += 1

                ElseIf girlenvalue = 35 Then
                    High_Rpm_Shutdown = formatDataValueReverse(ComControl.Text, "1")
                    girlenvalue += 1

                ElseIf girlenvalue = 36 Then
                    sec_genset_low_freq_shut = formatDataValueReverse(ComControl.Text, "1")
                    girlenvalue += 1

                ElseIf girlenvalue = 37 Then
                    sec_genset_low_freq_warn = formatDataValueReverse(ComControl.Text, "1")
                    girlenvalue += 1

                ElseIf girlenvalue = 38 Then
                    sec_genset_high_freq_warn = formatDataValueReverse(ComControl.Text, "1")
                    girlenvalue += 1

                ElseIf girlenvalue = 39 Then
                    sec_genset_high_freq_shut = formatDataValueReverse(ComControl.Text, "1")
                    girlenvalue += 1

                ElseIf girlenvalue = 40 Then
                    SC_RPM_LOW_SHUT = formatDataValueReverse(ComControl.Text, "1")
                    girlenvalue += 1

                ElseIf girlenvalue = 41 Then
                    SC_RPM_lOW_WARN = formatDataValueReverse(ComControl.Text, "1")
                    girlenvalue += 1

                ElseIf girlenvalue = 42 Then
                    SC_RPM_HIGH_WARN = formatDataValueReverse(ComControl.Text, "1")
                    girlenvalue += 1

                ElseIf girlenvalue = 43 Then
                    SC_RPM_HIGH_SHUT = formatDataValueReverse(ComControl.Text, "1")
                    girlenvalue += 1

                ElseIf girlenvalue = 44 Then
                    Fan_Temp_On = formatDataValueReverse(ComControl.Text, "1")
                    girlenvalue += 1

                ElseIf girlenvalue = 45 Then
                    Fan_Temp_Off = formatDataValueReverse(ComControl.Text, "1")
                    girlenvalue += 2

                ElseIf girlenvalue = 47 Then
                    ' Positions 47 and 48 are read only for the 109-J. For any other device the
                    ' counter stays at 47, so this TextBox and every later one on the tab is
                    ' ignored.
                    If OSChooseDevice = "109-J" Then
                        CANSEL = formatDataValueReverse(ComControl.Text, "1")
                        girlenvalue += 1
                    End If

                ElseIf girlenvalue = 48 Then

                    If OSChooseDevice = "109-J" Then
                        MTR_SPEED = formatDataValueReverse(ComControl.Text, "1")
                        girlenvalue += 2
                    End If
                End If

            ElseIf (ComControl.[GetType]().ToString() = "System.Windows.Forms.NumericUpDown") Then

                If (CeviriciArayüzüSayý2 = 0) Then
                    opmode1_0 = formatDataValueReverse(ComControl.Text, "1")
                    CeviriciArayüzüSayý2 += 1
                ElseIf (CeviriciArayüzüSayý2 = 1) Then
                    opmode5_1 = formatDataValueReverse(ComControl.Text, "1")
                    CeviriciArayüzüSayý2 += 1
                ElseIf (CeviriciArayüzüSayý2 = 2) Then
                    opmode5_0 = formatDataValueReverse(ComControl.Text, "1")
                    CeviriciArayüzüSayý2 += 1
                ElseIf (CeviriciArayüzüSayý2 = 3) Then
                    opmode3_2 = formatDataValueReverse(ComControl.Text, "1")
                    CeviriciArayüzüSayý2 += 1
                ElseIf (CeviriciArayüzüSayý2 = 4) Then
                    opmode3_7 = formatDataValueReverse(ComControl.Text, "1")
                    CeviriciArayüzüSayý2 += 1
                End If
            End If

        Next

        '///////////////////////////////// CALÝBRE TABLOLARI GÜNCELLEMESÝ  /////////////////////////////////
        CeviriciArayüzüSayý2 = 0
        ' Calibration boxes are numbered from parameter 131.
        Tabcontrol1_index2ParameterNumber539 = 131

        For Each ComControl In TabControl1.TabPages.Item(index:=3).Controls
            If (ComControl.[GetType]().ToString() = "System.Windows.Forms.TextBox") Then


                ' burada güncellemeyi yapýyoruz register number ýmý, pressure mý görmek adýna bir paket yapmalýyým.
                ' 0-11 number karþýlýk geliyor ikisi pressure bunlar oil_tbl a karþýlýk gelmeli.

                ComControl.Text = Math.Round(Convert.ToDouble(ComControl.Text))

                If (ComControl.Text.Length() > 5) Then
                    ComControl.Text = ComControl.Text.Substring(ComControl.Text.Length - 5, 5)
                End If

                If (Convert.ToInt64(CInt(ComControl.Text)) > &HFFFF) Then
                    ComControl.Text = "65535"
                End If

                If (Convert.ToInt64(CInt(ComControl.Text)) < 0) Then
                    ComControl.Text = "0"
                End If

                ' Parameters 131 to 142 fill OIL_TBL with two TextBoxes per entry: an even offset
                ' sets Resistor and an odd offset sets Value, scaled x0.1. Example: parameter 136
                ' is offset 5, so it sets entry 2, Value.
                If ((Tabcontrol1_index2ParameterNumber539 >= 131) And (Tabcontrol1_index2ParameterNumber539 <= (130 + 12))) Then

                    Dim sayioilabcontrol3 As Integer
                    sayioilabcontrol3 = (Tabcontrol1_index2ParameterNumber539 - 131) \ 2

                    Select Case ((Tabcontrol1_index2ParameterNumber539 - 131) Mod 2)
                        Case 0
                            OIL_TBL(sayioilabcontrol3).Resistor = formatDataValueReverse(ComControl.Text, 0)
                        Case 1
                            OIL_TBL(sayioilabcontrol3).Value = formatDataValueReverse(ComControl.Text, "x0.1")
                    End Select

                ElseIf (Tabcontrol1_index2ParameterNumber539 > 142) Then

                    Dim saytemplabcontrol3 As Integer
                    ' From parameter 143 on, boxes fill TEMP_TBL the same way, entry (n - 143) \
                    ' 2. The number of TextBoxes beyond twelve sets how many TEMP_TBL entries are
                    ' written.
                    saytemplabcontrol3 = (Tabcontrol1_index2ParameterNumber539 - 143) \ 2

                    Select Case ((Tabcontrol1_index2ParameterNumber539 - 143) Mod 2)
                        Case 0
                            TEMP_TBL(saytemplabcontrol3).Resistor = formatDataValueReverse(ComControl.Text, 0)

                        Case 1
                            TEMP_TBL(saytemplabcontrol3).Value = formatDataValueReverse(ComControl.Text, 0)


                    End Select

                End If
                ' Only TextBoxes advance the parameter number.
                Tabcontrol1_index2ParameterNumber539 += 1

            End If
        Next


        '//////////////////// TABLO 4 ; Relay Types ///////////////////////////////////
        sCombo1Selected = ""
        sCombo2Selected = ""
        scombo3Selected = ""
        scombo4Selected = ""
        scombo5Selected = ""
        scombo6Selected = ""
        Tabcontrol1_index4ParameterNumber547 = 0

        ' This blank ComboBox keeps CombBox from being Nothing if a RELDEF control comes before
        ' the first ComboBox; its SelectedIndex is -1.
        CombBox = New ComboBox()

        For Each ComControl In TabControl1.TabPages.Item(index:=4).Controls
            If (ComControl.[GetType]().ToString() = "System.Windows.Forms.ComboBox") Then

                CombBox = ComControl

                ' The first 56 ComboBoxes form 8 groups of 7. The first of each group goes to
                ' INDEF_547, and the other six are packed into INDEF for the same group when the
                ' seventh is read.
                If (Tabcontrol1_index4ParameterNumber547 <= 55) Then


                    Select Case (Tabcontrol1_index4ParameterNumber547 Mod 7)

                        Case 0
                            INDEF_547(Tabcontrol1_index4ParameterNumber547 \ 7) = CombBox.SelectedIndex


                        Case 1
                            ' "000" is prefixed and the last two characters are kept, so these two
                            ' fields are always two bits wide.
                            sCombo1Selected = "000" + cBIN(CombBox.SelectedIndex)
                            sCombo1Selected = sCombo1Selected.Substring(sCombo1Selected.Length - 2, 2)

                        Case 2
                            sCombo2Selected = "000" + cBIN(CombBox.SelectedIndex)
                            sCombo2Selected = sCombo2Selected.Substring(sCombo2Selected.Length - 2, 2)

                        Case 3
                            ' Fields 3 to 6 are used exactly as cBIN returns them, so their width
                            ' depends on the selected index.
                            scombo3Selected = cBIN(CombBox.SelectedIndex)

                        Case 4
                            scombo4Selected = cBIN(CombBox.SelectedIndex)

                        Case 5
                            scombo5Selected = cBIN(CombBox.SelectedIndex)

                        Case 6
                            scombo6Selected = cBIN(CombBox.SelectedIndex)

                            ' Field 6 supplies the highest bits and field 1 the lowest. Example:
                            ' fields 6 to 3 = "1","0","0","1", field 2 = "01" and field 1 = "10"
                            ' give 10010110 = 150.
                            INDEF(Tabcontrol1_index4ParameterNumber547 \ 7) = Convert.ToInt16(scombo6Selected & scombo5Selected & scombo4Selected & scombo3Selected & sCombo2Selected & sCombo1Selected, 2)

                    End Select
                Else
                    ' ComboBoxes after the 56th go to RELAY_CNF, starting at index 0.
                    RELAY_CNF(Tabcontrol1_index4ParameterNumber547 - 56) = CombBox.SelectedIndex

                End If

                Tabcontrol1_index4ParameterNumber547 += 1

            End If

            ' This check runs for every control, not just ComboBoxes. RELAY_CNF(0) and
            ' RELAY_CNF(1) take the index of the most recent ComboBox, which is the control itself
            ' when the name belongs to a ComboBox.
            If ComControl.Name.Contains("RELDEF1") Then
                RELAY_CNF(0) = CombBox.SelectedIndex
            ElseIf ComControl.Name.Contains("RELDEF2") Then
                RELAY_CNF(1) = CombBox.SelectedIndex

                ' A RELDEF2 control moves the counter one extra step, so ComboBoxes after it land
                ' one RELAY_CNF slot further on.
                Tabcontrol1_index4ParameterNumber547 += 1
            End If

        Next

        '//////// the end of TABLO 4 ///////////////


        '//////////// TABLO 5 ; these are settings ////////////////////////////////
        girlenvalue = 0
        CeviriciArayüzüSayý2 = 0
        Dim KotuBirHata As Exception


        For Each ComControl In TabControl1.TabPages.Item(index:=5).Controls
            If (ComControl.[GetType]().ToString() = "System.Windows.Forms.TextBox") Then


                If (girlenvalue = 0) Then
                    '///////////////////////////////////// HOURS_DecimalValue - 32 bit anlamýnda ////////////////////////////////////////////
                    HourString32 = ComControl.Text
                    ' The dot is turned into a comma before Convert.ToDecimal, which parses with
                    ' the current culture. The hour count reads as a fraction only where the comma
                    ' is that culture's decimal separator.
                    If HourString32.Contains(".") Then
                        HourString32 = HourString32.Replace(".", ",")
                    End If

                    ' Any text Convert.ToDecimal rejects sets the counter to 0 and writes "0" back
                    ' to the box. Accepted values are clamped to 0..999999.9 hours before scaling.
                    Try
                        CheckHOURS_DecimalValue = Convert.ToDecimal(HourString32)
                        If (CheckHOURS_DecimalValue < 0) Then CheckHOURS_DecimalValue = 0 Else If (CheckHOURS_DecimalValue > 999999.9) Then CheckHOURS_DecimalValue = 999999.9
                        ' The hours are scaled to hundredths; converting the Decimal to Int64
                        ' rounds, so 1234.5 becomes 123450.
                        checkAlarmDeger = CheckHOURS_DecimalValue * 100

                    Catch KotuBirHata
                        checkAlarmDeger = 0
                        ComControl.Text = "0"
                    End Try

                    ' Hours are held as hundredths and split into parts: bits 20 and up go to
                    ' HOURS_Byte44, bits 12 to 19 to HOURS_Byte43, bits 4 to 11 to HOURS_Byte42,
                    ' and the low 4 bits to CheckqCk1. Example: 1234.5 h gives 123450 = &H1E23A,
                    ' so Byte44 = 0, Byte43 = 30 (&H1E), Byte42 = 35 (&H23) and CheckqCk1 = 10.
                    ' The upper limit 999999.9 gives at most 95 in Byte44, so every part fits
                    ' Convert.ToByte.
                    If (checkAlarmDeger >= &H100000) Then
                        CheckqPbYe3 = checkAlarmDeger \ &H100000
                        CheckqPbYe3Mod = checkAlarmDeger Mod (&H100000)
                        CheckqPbYe1 = ((checkAlarmDeger - CheckqPbYe3 * &H100000) \ &H1000)
                        CheckqPbYe2 = (checkAlarmDeger - CheckqPbYe3 * &H100000) Mod (&H1000)
                        CheckqPbYe2Mod = ((checkAlarmDeger - CheckqPbYe3 * &H100000 - CheckqPbYe1 * &H1000) \ 16)
                        CheckqCk1 = (checkAlarmDeger - CheckqPbYe3 * &H100000 - CheckqPbYe1 * &H1000) Mod 16
                    ElseIf checkAlarmDeger >= &H1000 And checkAlarmDeger < &H100000 Then
                        CheckqPbYe1 = checkAlarmDeger \ &H1000
                        CheckqPbYe2 = checkAlarmDeger Mod &H1000
                        CheckqPbYe2Mod = ((checkAlarmDeger - CheckqPbYe1 * &H1000) \ 16)
                        CheckqCk1 = (checkAlarmDeger - CheckqPbYe1 * &H1000) Mod 16
                    ElseIf checkAlarmDeger < &H1000 Then
                        CheckqPbYe2Mod = checkAlarmDeger \ &H10
                        CheckqCk1 = checkAlarmDeger Mod &H10
                    End If

                    CheckfraQDeger = ""
                    ' The low 4 bits become a 16-bit mask with that many low bits cleared: 0
                    ' leaves all ones, and 10 gives 1111110000000000. CheckqCk1 comes from Mod 16,
                    ' so it stays within 0 to 15.
                    If CheckqCk1 = 0 Then CheckfraQDeger = "1111111111111111"
                    If CheckqCk1 = 1 Then CheckfraQDeger = "1111111111111110"
                    If CheckqCk1 = 2 Then CheckfraQDeger = "1111111111111100"
                    If CheckqCk1 = 3 Then CheckfraQDeger = "1111111111111000"
                    If CheckqCk1 = 4 Then CheckfraQDeger = "1111111111110000"
                    If CheckqCk1 = 5 Then CheckfraQDeger = "1111111111100000"
                    If CheckqCk1 = 6 Then CheckfraQDeger = "1111111111000000"
                    If CheckqCk1 = 7 Then CheckfraQDeger = "1111111110000000"
                    If CheckqCk1 = 8 Then CheckfraQDeger = "1111111100000000"
                    If CheckqCk1 = 9 Then CheckfraQDeger = "1111111000000000"
                    If CheckqCk1 = 10 Then CheckfraQDeger = "1111110000000000"
                    If CheckqCk1 = 11 Then CheckfraQDeger = "1111100000000000"
                    If CheckqCk1 = 12 Then CheckfraQDeger = "1111000000000000"
                    If CheckqCk1 = 13 Then CheckfraQDeger = "1110000000000000"
                    If CheckqCk1 = 14 Then CheckfraQDeger = "1100000000000000"
                    If CheckqCk1 = 15 Then CheckfraQDeger = "1000000000000000"
                    If CheckqCk1 = 16 Then CheckfraQDeger = "0000000000000000"

                    ' The high half of the mask goes to HOURS_Byte41 and the low half to
                    ' HOURS_Byte40; for CheckqCk1 = 10 that is 252 and 0.
                    HOURS_Byte41 = Convert.ToByte(CheckfraQDeger.Substring(0, 8), 2) ' frac kýsmýrak
                    HOURS_Byte40 = Convert.ToByte(CheckfraQDeger.Substring(8, 8), 2)

                    ' These locals are assigned only in the branch above, once per call, so the
                    ' parts that branch did not compute keep their initial 0. A count below &H1000
                    ' therefore sends 0 in Byte43 and Byte44.
                    If (CheckqPbYe2Mod > 0) Then
                        HOURS_Byte42 = Convert.ToByte(CheckqPbYe2Mod)

                    Else
                        HOURS_Byte42 = 0
                    End If

                    If (CheckqPbYe1 > 0) Then
                        HOURS_Byte43 = Convert.ToByte(CheckqPbYe1)

                    Else
                        HOURS_Byte43 = 0
                    End If

                    If (CheckqPbYe3 > 0) Then
                        HOURS_Byte44 = Convert.ToByte(CheckqPbYe3)
                    Else
                        HOURS_Byte44 = 0
                    End If

                    girlenvalue += 1

                    ' The option bytes are packed only here, once, after the hour counter box on
                    ' the last tab, so every opmode bit from tabs 0 to 3 must already be read.
                    ' Each opmode variable must give a single 0 or 1 character:
                    ' Convert.ToInt16(..., 2) throws on any other digit, and the leftmost
                    ' character is the highest bit.
                    OPMODE_1 = Convert.ToInt16(opmode1_7 & opmode1_6 & opmode1_5 & opmode1_4 & opmode1_3 & opmode1_2 & opmode1_1 & opmode1_0, 2)

                    ' Bits 3 and 2 of OPMODE_2 are always written as 0.
                    OPMODE_2 = Convert.ToInt16(opmode2_7.ToString & opmode2_6.ToString & opmode2_5.ToString & opmode2_4.ToString & "00" & opmode2_1.ToString & opmode2_0.ToString, 2)


                    If OSChooseDevice = "109-J" Then
                        ' OPMODE_3 is rebuilt only for the 109-J; for other devices it keeps its
                        ' earlier value. Its two low bits are always 0 here.
                        OPMODE_3 = Convert.ToInt16(opmode3_7 & opmode3_6 & opmode3_5 & opmode3_4 & opmode3_3 & opmode3_2 & "00", 2)
                    End If

                    ' Bits 7 and 6 of OPMODE_4 come from the two-character cut of opmode4_67 made
                    ' on tab 0.
                    OPMODE_4 = Convert.ToInt16(cevrilen2Opmode4_67 & opmode4_5 & opmode4_4 & opmode4_3 & opmode4_2 & opmode4_1 & opmode4_0, 2)

                    ' opmode5_3 and opmode5_7 have no control of their own. They were taken from
                    ' this same byte on tab 2, so rebuilding it keeps them unchanged.
                    FUEL_TIM_OR_OPMODE_5 = Convert.ToInt16(opmode5_7.ToString & opmode5_6.ToString & opmode5_5.ToString & opmode5_4.ToString & opmode5_3.ToString & opmode5_2.ToString & opmode5_1.ToString & opmode5_0.ToString, 2)

                ElseIf (girlenvalue = 1) Then
                    ' Phone numbers and SIID are stored as the raw text, with no parsing or length
                    ' check here.
                    TELNO1 = ComControl.Text
                    girlenvalue += 1
                ElseIf (girlenvalue = 2) Then
                    TELNO2 = ComControl.Text
                    girlenvalue += 1
                ElseIf (girlenvalue = 3) Then
                    TELNO3 = ComControl.Text
                    girlenvalue += 1
                ElseIf (girlenvalue = 4) Then
                    TELNO4 = ComControl.Text
                    girlenvalue += 1
                ElseIf (girlenvalue = 5) Then
                    TELNO5 = ComControl.Text
                    girlenvalue += 1
                ElseIf (girlenvalue = 6) Then
                    TELNO6 = ComControl.Text
                    girlenvalue += 1
                ElseIf (girlenvalue = 7) Then
                    SIID = ComControl.Text
                    girlenvalue += 1

                End If


            End If

        Next
        '///////////////// the END OF TABLO 5


        overWriteProgramMessage527()

    End Sub


End Class
