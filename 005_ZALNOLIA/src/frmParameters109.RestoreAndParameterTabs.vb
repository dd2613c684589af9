Imports ZALNOLIA.modFunctions

Partial Public Class frmParameters109
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Reads every tab of the form into the controller's parameter variables in a fixed order,
    ''' packs the option bits and then rebuilds the program message from them. Tab order matters:
    ''' the OPMODE bytes packed on tab 5 use bits gathered on tabs 0 to 3.
    ''' </summary>
    Private Sub restoreParameters()


        ' Sender_Fail_Last2 holds the fuel level field, Sender_Fail_Last4 the temperature field
        ' and Sender_Fail_Last3 the oil pressure field. The numeric suffixes do not follow bit
        ' order, so check the concatenation that builds Sender_Fail0 before changing one of them.
        Dim Sender_Fail_Last As String
        Dim Sender_Fail_Last3 As String = "00"
        Dim Sender_Fail_Last4 As String


        Dim Sender_Fail_Last2 As String = "00"
        ' Counts the NumericUpDown controls on the current tab. It is reset to 0 before each tab
        ' and sometimes jumps by two, so its case values are not always consecutive.
        Dim CeviriciArayüzüSayý2 As Integer
        ' Position of the current TextBox within the current tab. Each tab's If chain tests this
        ' value to choose which parameter variable receives the TextBox text, and the value is
        ' reset to 0 before every tab.
        Dim girlenvalue As Integer


        Dim ComControl As Control
        ' Holds the most recent ComboBox met on tab 4. After each control, the RELDEF checks read
        ' its SelectedIndex, even when the current control is not a ComboBox.
        Dim CombBox As ComboBox


        '//// 109-C kodu the tab 547 RELAY CONFIGURATION sayfasý için yazýlmýþtýr.

        Dim sCombo1Selected As String
        ' The six strings collect the bit fields of one group of seven ComboBoxes on tab 4. Each
        ' group overwrites them, and they are joined into one INDEF value when the seventh
        ' ComboBox of the group is read.
        Dim sCombo2Selected As String
        Dim scombo3Selected As String
        Dim scombo4Selected As String
        Dim scombo5Selected As String
        Dim scombo6Selected As String

        '//// the end of RELAY CONFIGURATION.

        '/// for conversion BigEndianWord
        Dim checkAlarmDeger As Int64
        ' The integer parts hold whole counts of &H100000 and &H1000 in the hour value and then a
        ' count of 16s; CheckqCk1 holds the remainder below 16. All of them start at 0.
        Dim CheckqPbYe3, CheckqPbYe1, CheckqPbYe2Mod As Integer
        Dim CheckqPbYe3Mod, CheckqPbYe2, CheckqCk1 As Double
        ' HourString32 is the hour text after the comma is replaced. CheckfraQDeger receives the
        ' 16-character binary mask chosen from CheckqCk1 and is then split into two bytes.
        Dim CheckfraQDeger, HourString32 As String
        Dim CheckHOURS_DecimalValue As Decimal
        '///////////////// the end of conversion


        Dim Tabcontrol1_index2ParameterNumber539 As Integer

        ' Counts ComboBoxes on tab 4 and so decides which group and which field each one fills. A
        ' control whose name contains RELDEF2 adds one further step.
        Dim Tabcontrol1_index4ParameterNumber547 As Integer


        Sender_Fail_Last = "00"
        Sender_Fail_Last4 = "00"


        ' Both position counters start from zero for tab 0. Every later tab resets them before its
        ' own loop.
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
                    ' With type "1" the multiplier is 1, so the stored value is the text read as a
                    ' number and rounded to one decimal by FormatNumber. For example, "12.34"
                    ' gives 12.3 under a culture that uses a comma as the decimal separator. Every
                    ' other "1" read in this method behaves the same way.
                    lcd_contrast = formatDataValueReverse(ComControl.Text, "1")
                    girlenvalue += 1


                ElseIf (girlenvalue = 1) Then
                    secondaryLang = formatDataValueReverse(ComControl.Text, "1")
                    girlenvalue += 2

                ElseIf (girlenvalue = 3) Then

                    ' This TextBox is the one initComponents builds from getNthBit(OPMODE_4, 6,
                    ' 7). Its whole number is read here and then cut down to two bits.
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
                    ' initComponents creates this box under "modem0", which leaves it disabled so
                    ' it cannot be edited on the form. It still holds this position and is read
                    ' back like the others.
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
                    ' The NumericUpDown cases follow the order of the createTabControlNumeric
                    ' calls for tab 0 in initComponents, and each variable receives the bit its
                    ' control was built from. The first control is made from bit 4 of OPMODE_1 and
                    ' lands in opmode1_4; the second is made from bit 7 and lands in opmode1_7.
                    ' With Maximum set to 1, each control yields 0 or 1.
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
                    ' The jumps from 3 to 5 and later from 5 to 7 only renumber the cases. The
                    ' next NumericUpDown still takes the next case.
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
                    ' opmode5_5, opmode5_6 and opmode5_4 feed FUEL_TIM_OR_OPMODE_5, which is
                    ' packed only on tab 5. The control read as opmode5_6 is the one
                    ' initComponents builds from single_phase_enable, not from a bit of that byte.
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

        ' Both counters are positions within one tab, so they return to zero before tab 1 is read.
        girlenvalue = 0
        CeviriciArayüzüSayý2 = 0

        For Each ComControl In TabControl1.TabPages.Item(index:=1).Controls

            ' Tab 1 is the only tab that matches with Contains instead of equality. Any control
            ' whose full type name includes the TextBox type name is therefore counted at a
            ' position here.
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
                    ' The "x2" type halves the text, because formatDataValueReverse multiplies by
                    ' 0.5: a box showing 230 stores 115. initComponents shows this value with
                    ' "x2", which doubles it again for display.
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
                    ' Halving a "1" read scales the value the same way as the "x2" type used for
                    ' GEN_LOW. initComponents displays these three values with "x2", so 240 on
                    ' screen is stored as 120.
                    GEN_HIGH = formatDataValueReverse(ComControl.Text, "1") / 2
                    girlenvalue += 1

                ElseIf girlenvalue = 13 Then
                    ' "x0.2" multiplies by 5 here, so 12.4 in the box becomes 62. On display,
                    ' formatDataValue multiplies by 0.2 to give 12.4 again.
                    BAT_LOW = formatDataValueReverse(ComControl.Text, "x0.2")
                    girlenvalue += 1

                ElseIf girlenvalue = 14 Then
                    BAT_WARN = formatDataValueReverse(ComControl.Text, "x0.2")
                    girlenvalue += 1

                ElseIf girlenvalue = 15 Then
                    BAT_STOP = formatDataValueReverse(ComControl.Text, "x0.2")
                    girlenvalue += 1

                ElseIf girlenvalue = 16 Then

                    ' "x0.5" doubles the text, so 1.5 in the box is stored as 3.
                    LINE_TIM = formatDataValueReverse(ComControl.Text, "x0.5")

                    girlenvalue += 1

                ElseIf girlenvalue = 17 Then
                    GC_TIM = formatDataValueReverse(ComControl.Text, "1")
                    girlenvalue += 1

                ElseIf girlenvalue = 18 Then
                    MC_TIM = formatDataValueReverse(ComControl.Text, "1")
                    ' The counter counts TextBoxes only, so the NumericUpDown created between
                    ' MC_TIM and Reverse_Power_Warning does not move it. The jump to 20 is a
                    ' renumbering, and the next TextBox takes case 20.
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
                    ' The jump from 23 to 25 likewise skips no control. The TextBox after
                    ' shed_high is read into SC_OVERCURR.
                    girlenvalue += 2

                ElseIf girlenvalue = 25 Then
                    ' initComponents shows SC_OVERCURR with type "x1". Both formatting functions
                    ' treat "x1" as a multiplier of 1, so reading it with "1" keeps the same
                    ' scale.
                    SC_OVERCURR.Value = formatDataValueReverse(ComControl.Text, "1")
                    SC_OVERCURR.LowByte = loByte(SC_OVERCURR.Value)
                    SC_OVERCURR.HighByte = hiByte(SC_OVERCURR.Value)
                    girlenvalue += 1

                ElseIf girlenvalue = 26 Then
                    ' The secondary voltage limits use "x2" like MAINS_LOW, so a box showing 400
                    ' stores 200.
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

        ' From this tab on, the type name must match exactly again, as on tab 0.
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
                    ' "x0.1" multiplies by 10, so an oil limit shown as 1.5 is stored as 15.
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
                    ' COOL_TIM uses "x0.5" like LINE_TIM, so 2.5 in the box is stored as 5.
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
                    ' The jump from 19 to 21 skips no TextBox. The NumericUpDown built between
                    ' choke_timer and SERV_HOURS is counted by the other counter.
                    girlenvalue += 2

                ElseIf girlenvalue = 21 Then
                    ' "x50" multiplies by 0.02, so 250 in the box is stored as 5. On display,
                    ' formatDataValue multiplies by 50 again.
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
                    ' crank_cut_freq is read with "x0.1", so 25.5 in the box is stored as 255.
                    crank_cut_freq = formatDataValueReverse(ComControl.Text, "x0.1")
                    ' The jump from 29 to 32 renumbers past the two NumericUpDowns that
                    ' initComponents places after crank_cut_freq. The next TextBox,
                    ' Low_Rpm_Shutdown, takes case 32.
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
                    ' The jump to 47 is a renumbering. On a 109-J, the next TextBox is the one
                    ' read into CANSEL.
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
                        ' After MTR_SPEED the counter moves to 50, which has no case, so any later
                        ' TextBox on this tab is ignored.
                        girlenvalue += 2
                    End If
                End If

            ElseIf (ComControl.[GetType]().ToString() = "System.Windows.Forms.NumericUpDown") Then

                If (CeviriciArayüzüSayý2 = 0) Then
                    ' These cases follow the createTabControlNumeric calls for tab 2: bit 0 of
                    ' OPMODE_1, bits 1 and 0 of FUEL_TIM_OR_OPMODE_5, then bits 2 and 7 of
                    ' OPMODE_3. Cases 3 and 4 are reached only on a 109-J, the only device for
                    ' which initComponents creates those two controls.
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

        ' Only TextBoxes are handled on the calibration tab. The labels and the two GroupBoxes
        ' that initComponents adds here are passed over.
        For Each ComControl In TabControl1.TabPages.Item(index:=3).Controls
            If (ComControl.[GetType]().ToString() = "System.Windows.Forms.TextBox") Then


                ' burada güncellemeyi yapýyoruz register number ýmý, pressure mý görmek adýna bir paket yapmalýyým.
                ' 0-11 number karþýlýk geliyor ikisi pressure bunlar oil_tbl a karþýlýk gelmeli.

                Dim kalibreDeger As Double
                ' Text that does not parse is replaced by 0 before any range check. Math.Round on
                ' a Double rounds halves to the even neighbour, so 2.5 becomes 2 and 3.5 becomes
                ' 4. The rounded number is written back into the box, so the box shows the value
                ' that is stored.
                If Not Double.TryParse(ComControl.Text, kalibreDeger) Then kalibreDeger = 0
                ComControl.Text = Math.Round(kalibreDeger)

                ' Text longer than five characters is outside the 16-bit range either way:
                ' "123456" becomes "65535" and "-10000" becomes "0". Shorter texts fall through to
                ' the two numeric checks below.
                If (ComControl.Text.Length() > 5) Then
                    If ComControl.Text.StartsWith("-") Then ComControl.Text = "0" Else ComControl.Text = "65535"
                End If

                ' Five-digit values from 65536 to 99999 are caught here; for example, 70000
                ' becomes 65535.
                If (Convert.ToInt64(CInt(ComControl.Text)) > &HFFFF) Then
                    ComControl.Text = "65535"
                End If

                ' Negative values of up to four digits, such as -5, become 0. After these checks
                ' every value passed on lies between 0 and 65535.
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
                            ' The Integer 0 passed as the type becomes the string "0", which
                            ' formatDataValueReverse treats as a multiplier of 1. Resistances are
                            ' therefore stored unscaled.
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
                            ' Temperature entries use type 0 for both fields. Unlike OIL_TBL, the
                            ' Value is stored unscaled, which matches the "0" type initComponents
                            ' shows it with.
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
        ' The counter restarts at 0 so that the first ComboBox on the tab opens group 0.
        Tabcontrol1_index4ParameterNumber547 = 0

        ' This blank ComboBox keeps CombBox from being Nothing if a RELDEF control comes before
        ' the first ComboBox; its SelectedIndex is -1.
        CombBox = New ComboBox()

        For Each ComControl In TabControl1.TabPages.Item(index:=4).Controls
            If (ComControl.[GetType]().ToString() = "System.Windows.Forms.ComboBox") Then

                ' The Control is assigned to a ComboBox variable by implicit conversion. CombBox
                ' keeps this reference until the next ComboBox, and the RELDEF checks below read
                ' it.
                CombBox = ComControl

                ' The first 56 ComboBoxes form 8 groups of 7. The first of each group goes to
                ' INDEF_547, and the other six are packed into INDEF for the same group when the
                ' seventh is read.
                If (Tabcontrol1_index4ParameterNumber547 <= 55) Then


                    ' Mod 7 picks the field within a group and \ 7 picks the group. For example,
                    ' the sixteenth ComboBox (counter 15) is field 1 of group 2.
                    Select Case (Tabcontrol1_index4ParameterNumber547 Mod 7)

                        Case 0
                            ' Field 0 is stored as its own index in INDEF_547 and is not packed.
                            ' createTabControlInDef selects the first ComboBox of a row from
                            ' INDEF_547 and unpacks the other six from INDEF, so this packing
                            ' follows the same field order as that unpacking.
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

                ' Only ComboBoxes advance the counter here. Other controls reach only the RELDEF
                ' checks below.
                Tabcontrol1_index4ParameterNumber547 += 1

            End If

            ' This check runs for every control, not just ComboBoxes. RELAY_CNF(0) and
            ' RELAY_CNF(1) take the index of the most recent ComboBox, which is the control itself
            ' when the name belongs to a ComboBox.
            If ComControl.Name.Contains("RELDEF1") Then
                ' The RELDEF names match the ComboBoxes "cmbRELDEF1" and "cmbRELDEF2" that
                ' createTabControlRelDef creates. Because those controls are ComboBoxes, CombBox
                ' was set to them just above.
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
        ' The counters restart for tab 5, where only the TextBox counter is used.
        CeviriciArayüzüSayý2 = 0
        Dim KotuBirHata As Exception


        ' Tab 5 holds the TextBoxes that initComponents creates with literal indices 1 to 8: the
        ' hour counter first, then six phone numbers and SIID. That is the order the cases below
        ' expect.
        For Each ComControl In TabControl1.TabPages.Item(index:=5).Controls
            If (ComControl.[GetType]().ToString() = "System.Windows.Forms.TextBox") Then


                If (girlenvalue = 0) Then
                    '///////////////////////////////////// HOURS_DecimalValue - 32 bit anlamýnda ////////////////////////////////////////////
                    HourString32 = ComControl.Text
                    ' The comma is turned into a dot before Convert.ToDecimal, which parses with
                    ' the invariant culture, so either a dot or a comma reads as the decimal
                    ' separator.
                    If HourString32.Contains(",") Then
                        HourString32 = HourString32.Replace(",", ".")
                    End If

                    ' Any text Convert.ToDecimal rejects sets the counter to 0 and writes "0" back
                    ' to the box. Accepted values are clamped to 0..999999.9 hours before scaling.
                    Try
                        CheckHOURS_DecimalValue = Convert.ToDecimal(HourString32, System.Globalization.CultureInfo.InvariantCulture)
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
                        ' Example at the upper limit: 999999.9 h gives 99999990 = &H5F5E0F6. This
                        ' splits into Byte44 = 95, Byte43 = 94, Byte42 = 15 and CheckqCk1 = 6.
                        CheckqPbYe3 = checkAlarmDeger \ &H100000
                        CheckqPbYe3Mod = checkAlarmDeger Mod (&H100000)
                        CheckqPbYe1 = ((checkAlarmDeger - CheckqPbYe3 * &H100000) \ &H1000)
                        CheckqPbYe2 = (checkAlarmDeger - CheckqPbYe3 * &H100000) Mod (&H1000)
                        CheckqPbYe2Mod = ((checkAlarmDeger - CheckqPbYe3 * &H100000 - CheckqPbYe1 * &H1000) \ 16)
                        CheckqCk1 = (checkAlarmDeger - CheckqPbYe3 * &H100000 - CheckqPbYe1 * &H1000) Mod 16
                    ElseIf checkAlarmDeger >= &H1000 And checkAlarmDeger < &H100000 Then
                        ' Values from &H1000 up to &HFFFFF have no part above bit 19, so
                        ' CheckqPbYe3 is not assigned and stays 0. Example: 100 h gives 10000 =
                        ' &H2710, so Byte43 = 2, Byte42 = 113 and CheckqCk1 = 0, which gives a
                        ' mask of all ones.
                        CheckqPbYe1 = checkAlarmDeger \ &H1000
                        CheckqPbYe2 = checkAlarmDeger Mod &H1000
                        CheckqPbYe2Mod = ((checkAlarmDeger - CheckqPbYe1 * &H1000) \ 16)
                        CheckqCk1 = (checkAlarmDeger - CheckqPbYe1 * &H1000) Mod 16
                    ElseIf checkAlarmDeger < &H1000 Then
                        ' Below &H1000 only Byte42 and the low bits are set. For example, 10 h
                        ' gives 1000, so Byte42 = 62 and CheckqCk1 = 8. That selects the mask
                        ' 1111111100000000, giving Byte41 = 255 and Byte40 = 0.
                        CheckqPbYe2Mod = checkAlarmDeger \ &H10
                        CheckqCk1 = checkAlarmDeger Mod &H10
                    End If

                    ' The mask is cleared first. CheckqCk1 lies between 0 and 15, so one of the
                    ' lines below always sets the mask, and Convert.ToByte never receives an empty
                    ' string.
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
                    ' For CheckqCk1 = 0 both halves of the mask are 255. For CheckqCk1 = 15 the
                    ' high half is 128 and the low half is 0.
                    HOURS_Byte40 = Convert.ToByte(CheckfraQDeger.Substring(8, 8), 2)

                    ' These locals are assigned only in the branch above, once per call, so the
                    ' parts that branch did not compute keep their initial 0. A count below &H1000
                    ' therefore sends 0 in Byte43 and Byte44.
                    If (CheckqPbYe2Mod > 0) Then
                        ' CheckqPbYe2Mod is at most 255 in every branch, because it counts 16s
                        ' inside a remainder below &H1000. Convert.ToByte therefore cannot
                        ' overflow here.
                        HOURS_Byte42 = Convert.ToByte(CheckqPbYe2Mod)

                    Else
                        HOURS_Byte42 = 0
                    End If

                    If (CheckqPbYe1 > 0) Then
                        ' CheckqPbYe1 counts &H1000 steps inside a remainder below &H100000, so it
                        ' is at most 255 as well.
                        HOURS_Byte43 = Convert.ToByte(CheckqPbYe1)

                    Else
                        HOURS_Byte43 = 0
                    End If

                    If (CheckqPbYe3 > 0) Then
                        HOURS_Byte44 = Convert.ToByte(CheckqPbYe3)
                    Else
                        HOURS_Byte44 = 0
                    End If

                    ' The counter advances before the OPMODE packing below, so the next TextBox
                    ' goes to TELNO1 even though this case continues after this line.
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


    ''' <summary>
    ''' Rebuilds all six tabs: it clears each page, loads the label and limit tables, then creates
    ''' one control per setting from the current parameter variables. Within a tab, the order of the
    ''' create calls is the order in which the controls are added, and restoreParameters matches
    ''' controls to variables by that order. A control added or moved here therefore needs a
    ''' matching case there. k is passed as Index; it sets the control's vertical slot and the
    ''' position used to look up its limits.
    ''' </summary>
    Private Sub initComponents()
        ' MenuItem10 is disabled while the tabs are rebuilt, and nothing in this method enables it
        ' again.
        MenuItem10.Enabled = False
        clearTabPage(TabControl1.TabPages(0))
        clearTabPage(TabControl1.TabPages(1))
        clearTabPage(TabControl1.TabPages(2))
        clearTabPage(TabControl1.TabPages(3)) '3 - sensor/indef tabs
        clearTabPage(TabControl1.TabPages(4)) '4 - relay Programming tab
        clearTabPage(TabControl1.TabPages(5))
        ' getParameters must run before any create call. getLimits indexes programLimits0,
        ' programLimits1 and programLimits2, and the tab 5 unit labels index programUnitsOnlyPC.
        getParameters()
        Dim k As Integer = 0 'Values 0,1,2,3,4,...
        Dim j As Integer  'indefinit array
        ' Each call passes k as Index. createTabControl places the box at Top = (k Mod 25) * 22 +
        ' 10 and takes its limits from programLimits0(k). k counts NumericUpDowns too, so these
        ' positions differ from the separate TextBox and NumericUpDown counters in
        ' restoreParameters.
        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_lcd_contrast"), "", "1", 0, 200, k, lcd_contrast)
        k = k + 1
        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_secondaryLang"), "", "1", 0, 200, k, secondaryLang)
        k += 1
        ' A NumericUpDown stands for one bit of an option byte. getNthBit takes that bit here, and
        ' restoreParameters reads the control back into the opmode variable with the same byte and
        ' bit number.
        createTabControlNumeric("pgm0", LangugaeManagment.LangBufferHash("Prm_Line2lineVoltages"), "", "1", 0, 200, k, getNthBit(OPMODE_1, 4, 0))
        k += 1
        ' Unlike the other option bits, this setting is a TextBox. restoreParameters therefore
        ' reads it with the TextBox counter, as opmode4_67, and cuts it to two bits.
        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_GensetdefaultDisp"), "", "1", 0, 200, k, getNthBit(OPMODE_4, 6, 7))
        k += 1
        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_HOLDOFF"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 0, 200, k, HOLDOFF)
        k += 1
        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_HORN_TIM"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 0, 200, k, HORN_TIM)
        k += 1
        createTabControlNumeric("pgm0", LangugaeManagment.LangBufferHash("Prm_IntermittentAlmRly"), "", "1", 0, 200, k, getNthBit(OPMODE_1, 7, 0))
        k += 1
        createTabControlNumeric("pgm0", LangugaeManagment.LangBufferHash("Prm_ChargeAltShutdown"), "", "1", 0, 200, k, getNthBit(OPMODE_1, 2, 0))
        k += 1
        createTabControlNumeric("pgm0", LangugaeManagment.LangBufferHash("Prm_EmergencyBackupMode"), "", "1", 0, 200, k, getNthBit(OPMODE_1, 5, 0))
        k += 1
        createTabControlNumeric("pgm0", LangugaeManagment.LangBufferHash("Prm_DelayedSimulateMains"), "", "1", 0, 200, k, getNthBit(OPMODE_4, 0, 0))
        k += 1
        ' "modem0" does not contain "pgm", so createTabControlNumeric and createTabControl leave
        ' these two controls disabled. getLimits has no branch for "modem0" either, so no limit is
        ' stored under their names.
        createTabControlNumeric("modem0", LangugaeManagment.LangBufferHash("Prm_SMSEnable"), "", "1", 0, 200, k, getNthBit(OPMODE_2, 6, 0))
        k += 1
        createTabControl("modem0", LangugaeManagment.LangBufferHash("Prm_MOD_ADDRESS"), "", "1", 0, 200, k, MOD_ADDRESS)
        k += 1
        createTabControlNumeric("pgm0", LangugaeManagment.LangBufferHash("Prm_OilPressinPSI"), "", "1", 0, 200, k, getNthBit(OPMODE_4, 4, 0))
        k += 1
        createTabControlNumeric("pgm0", LangugaeManagment.LangBufferHash("Prm_TemperatureinF"), "", "1", 0, 200, k, getNthBit(OPMODE_4, 5, 0))
        k += 1
        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_MAX_RUNTIM"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_hour"), "1", 0, 200, k, MAX_RUNTIM)
        k += 1
        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_VOLT_HYST"), "V", "1", 0, 200, k, VOLT_HYST)
        k += 1
        createTabControlNumeric("pgm0", LangugaeManagment.LangBufferHash("Prm_RPMfromfrequency"), "", "1", 0, 200, k, getNthBit(OPMODE_2, 5, 0))
        k += 1
        createTabControlNumeric("pgm0", LangugaeManagment.LangBufferHash("Prm_SMSonMainsChange"), "", "1", 0, 200, k, getNthBit(OPMODE_4, 1, 0))
        k += 1
        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_crank_teeth_count"), "", "1", 0, 200, k, crank_teeth_count)
        k += 1
        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_fuel_pump_low_lim"), "%", "1", 0, 200, k, fuel_pump_low_lim)
        k += 1
        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_fuel_pump_high_lim"), "%", "1", 0, 200, k, fuel_pump_high_lim)
        k += 1
        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_OilPressSndFault"), "", "1", 0, 200, k, OilPressSndFault)
        k += 1
        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_TempSndFault"), "", "1", 0, 200, k, TempSndFault)
        k += 1
        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_FuelLevSndFault"), "", "1", 0, 200, k, FuelLevSndFault)
        k += 1
        createTabControlNumeric("pgm0", LangugaeManagment.LangBufferHash("Prm_SecondaryVoltFreq"), "", "1", 0, 200, k, getNthBit(FUEL_TIM_OR_OPMODE_5, 5, 0))
        k += 1
        ' single_phase_enable is passed as a whole value rather than as a bit. restoreParameters
        ' reads this control back into opmode5_6.
        createTabControlNumeric("pgm0", LangugaeManagment.LangBufferHash("Prm_single_phase_enable"), "", "1", 0, 200, k, single_phase_enable)
        k += 1
        ' k is 26 here, and 26 Mod 25 = 1, so this control is placed at Top = 1 * 22 + 15 = 37 and
        ' x = 450.
        createTabControlNumeric("pgm0", LangugaeManagment.LangBufferHash("Prm_EngineControlonly"), "", "1", 0, 450, k, getNthBit(FUEL_TIM_OR_OPMODE_5, 4, 0))
        ' k restarts at 0 for tab 1, so limits are taken from programLimits1 starting at index 0.
        k = 0
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_CurrentTransfRatio"), "A", "1", 1, 200, k, RATIO.Value)
        k = k + 1
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_OvercurrentLimit"), "A", "1", 1, 200, k, OVERCURR.Value)
        k = k + 1
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_3PhasePower"), "KW", "1", 1, 200, k, THREE_PHASE_POWER)
        k = k + 1
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_ExcessPowerLimit"), "KW", "1", 1, 200, k, EXC_POWER.Value)
        k = k + 1
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_OVL_TIMOUT"), "sec", "1", 1, 200, k, OVL_TIMOUT)
        k = k + 1
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_MAINS_LOW"), "V", "x2", 1, 200, k, MAINS_LOW)
        k = k + 1
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_MAINS_HIGH"), "V", "x2", 1, 200, k, MAINS_HIGH)
        k = k + 1
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_Mains_Freq_Low"), "Hz", "1", 1, 200, k, Mains_Freq_Low)
        k = k + 1
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_Mains_Freq_High"), "Hz", "1", 1, 200, k, Mains_Freq_High)
        k = k + 1
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_GEN_LOW"), "V", "x2", 1, 200, k, GEN_LOW)
        k = k + 1
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_GEN_LOW_Warning"), "V", "x2", 1, 200, k, GEN_LOW_Warning)
        k = k + 1
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_GEN_HIGH_Warning"), "V", "x2", 1, 200, k, GEN_HIGH_Warning)
        k = k + 1
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_GEN_HIGH"), "V", "x2", 1, 200, k, GEN_HIGH)
        k = k + 1
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_BAT_LOW"), "V", "x0.2", 1, 200, k, BAT_LOW)
        k = k + 1
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_BAT_WARN"), "V", "x0.2", 1, 200, k, BAT_WARN)
        k = k + 1
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_BAT_STOP"), "V", "x0.2", 1, 200, k, BAT_STOP)
        k = k + 1
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_LINE_TIM"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_min"), "x0.5", 1, 200, k, LINE_TIM)
        k = k + 1
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_GC_TIM"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 1, 200, k, GC_TIM)
        k = k + 1
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_MC_TIM"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 1, 200, k, MC_TIM)
        k = k + 1
        createTabControlNumeric("pgm1", LangugaeManagment.LangBufferHash("Prm_MainsPhaseOrderEnable"), "", "1", 1, 200, k, getNthBit(OPMODE_4, 2, 0))
        k = k + 1
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_Reverse_Power_Warning"), "KW", "1", 1, 200, k, Reverse_Power_Warning)
        k = k + 1
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_Reverse_Power_Loaddump"), "KW", "1", 1, 200, k, Reverse_Power_Loaddump)
        k = k + 1
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_shed_low"), "KW", "1", 1, 200, k, shed_low)
        k = k + 1
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_shed_high"), "KW", "1", 1, 200, k, shed_high)
        k = k + 1
        ' "x1" is not one of the named types, so both formatting functions fall to Case Else and
        ' use a multiplier of 1.
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_2ndOvercurrentLimit"), "A", "x1", 1, 200, k, SC_OVERCURR.Value)
        k = k + 1
        ' From here k runs from 25 to 32, which k Mod 25 maps to rows 0 to 7, and x = 453 places
        ' them in a second column. sec_mains_low, at k = 25, sits at Top = 10.
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_sec_mains_low"), "V", "x2", 1, 453, k, sec_mains_low)
        k = k + 1
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_sec_mains_high"), "V", "x2", 1, 453, k, sec_mains_high)
        k = k + 1
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_sec_main_low_freq"), "Hz", "1", 1, 453, k, sec_main_low_freq)
        k = k + 1
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_sec_main_high_freq"), "Hz", "1", 1, 453, k, sec_main_high_freq)
        k = k + 1
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_sec_genset_low_volt_shut"), "V", "x2", 1, 453, k, sec_genset_low_volt_shut)
        k = k + 1
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_sec_gen_low_volt_warn"), "V", "x2", 1, 453, k, sec_gen_low_volt_warn)
        k = k + 1
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_sec_gen_high_volt_warn"), "V", "x2", 1, 453, k, sec_gen_high_volt_warn)
        k = k + 1
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_sec_genset_high_volt_shut"), "V", "x2", 1, 453, k, sec_genset_high_volt_shut)
        k = 0
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_FR_L_STOP"), "Hz", "1", 2, 200, k, FR_L_STOP)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_FR_L_WARN"), "Hz", "1", 2, 200, k, FR_L_WARN)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_FR_H_WARN"), "Hz", "1", 2, 200, k, FR_H_WARN)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_FR_H_STOP"), "Hz", "1", 2, 200, k, FR_H_STOP)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_OIL_WARN"), "bar", "x0.1", 2, 200, k, OIL_WARN)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_OIL_STOP"), "bar", "x0.1", 2, 200, k, OIL_STOP)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_TEMP_WARN"), "°C", "1", 2, 200, k, TEMP_WARN)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_TEMP_STOP"), "°C", "1", 2, 200, k, TEMP_STOP)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_OIL_SENSOR"), "", "1", 2, 200, k, OIL_SENSOR)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_TEMP_SENSOR"), "", "1", 2, 200, k, TEMP_SENSOR)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_HEAT_TEMP"), "°C", "1", 2, 200, k, HEAT_TEMP)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_engine_start_delay"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, k, engine_start_delay)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_PREH_TIM"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, k, PREH_TIM)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_START_TIM"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, k, START_TIM)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_ST_WT_TIM"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, k, ST_WT_TIM)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_HEAT_TIM"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, k, HEAT_TIM)
        k = k + 1
        ' COOL_TIM is shown with "x0.5", so a stored 5 appears as 2.5.
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_ COOL_TIM"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_min"), "x0.5", 2, 200, k, COOL_TIM)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_STOP_TIM"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, k, STOP_TIM)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_STARTS"), "", "1", 2, 200, k, STARTS)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_choke_timer"), "", "1", 2, 200, k, choke_timer)
        k = k + 1
        createTabControlNumeric("pgm2", LangugaeManagment.LangBufferHash("Prm_EngineHeatingMethod"), "", "1", 2, 200, k, getNthBit(OPMODE_1, 0, 0))
        k = k + 1
        ' SERV_HOURS is shown with "x50", so a stored 5 appears as 250.
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_SERV_HOURS"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_hour"), "x50", 2, 200, k, SERV_HOURS)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_SERV_PER"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_month"), "1", 2, 200, k, SERV_PER)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_IDLE_TIM"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, k, IDLE_TIM)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_GAS_TIM"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, k, GAS_TIM)
        k = k + 1
        ' low_fuel_warning is at k = 25, the first row (Top = 10) of the column at x = 456 on this
        ' tab.
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_low_fuel_warning"), "%", "1", 2, 456, k, low_fuel_warning)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_low_fuel_shutdown"), "%", "1", 2, 456, k, low_fuel_shutdown)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_fuel_consumption"), "%", "1", 2, 456, k, fuel_consumption)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_FuelLevelSenderOhms"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_ohms"), "1", 2, 456, k, PASS.Value)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_crank_cut_freq"), "Hz", "x0.1", 2, 456, k, crank_cut_freq)
        k = k + 1
        createTabControlNumeric("pgm2", "Crank Stop with Oil Pr", "", "1", 2, 456, k, getNthBit(FUEL_TIM_OR_OPMODE_5, 1, 0))
        k = k + 1
        createTabControlNumeric("pgm2", LangugaeManagment.LangBufferHash("Prm_CrankStopwithCharge"), "", "1", 2, 456, k, getNthBit(FUEL_TIM_OR_OPMODE_5, 0, 0))
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_Low_Rpm_Shutdown"), "rpm", "1", 2, 456, k, Low_Rpm_Shutdown)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_Low_Rpm_Warning"), "rpm", "1", 2, 456, k, Low_Rpm_Warning)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_High_Rpm_Warning"), "rpm", "1", 2, 456, k, High_Rpm_Warning)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_High_Rpm_Shutdown"), "rpm", "1", 2, 456, k, High_Rpm_Shutdown)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_sec_genset_low_freq_shut"), "Hz", "1", 2, 456, k, sec_genset_low_freq_shut)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_sec_genset_low_freq_warn"), "Hz", "1", 2, 456, k, sec_genset_low_freq_warn)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_sec_genset_high_freq_warn"), "Hz", "1", 2, 456, k, sec_genset_high_freq_warn)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_sec_genset_high_freq_shut"), "Hz", "1", 2, 456, k, sec_genset_high_freq_shut)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_SC_RPM_LOW_SHUT"), "rpm", "1", 2, 456, k, SC_RPM_LOW_SHUT)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_SC_RPM_lOW_WARN"), "rpm", "1", 2, 456, k, SC_RPM_lOW_WARN)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_SC_RPM_HIGH_WARN"), "rpm", "1", 2, 456, k, SC_RPM_HIGH_WARN)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_SC_RPM_HIGH_SHUT"), "rpm", "1", 2, 456, k, SC_RPM_HIGH_SHUT)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_Fan_Temp_On"), "°C", "1", 2, 456, k, Fan_Temp_On)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_Fan_Temp_Off"), "°C", "1", 2, 456, k, Fan_Temp_Off)
        ' These four controls are created only for a 109-J. restoreParameters checks the same
        ' device before reading TextBox positions 47 and 48, and it reaches NumericUpDown cases 3
        ' and 4 only when these controls exist.
        If (OSChooseDevice = "109-J") Then
            k = k + 1
            createTabControlNumeric("pgm2", LangugaeManagment.LangBufferHash("Prm_J1939Enable"), "", "1", 2, 456, k, getNthBit(OPMODE_3, 2, 0))
            k = k + 1
            createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_J1939EngineType"), "", "1", 2, 456, k, CANSEL)
            k = k + 1
            createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_J1939SpeedAdjust"), "%", "1", 2, 456, k, MTR_SPEED)
            k = k + 1
            createTabControlNumeric("pgm2", LangugaeManagment.LangBufferHash("Prm_VOLVOSpeedToggle"), "", "1", 2, 456, k, getNthBit(OPMODE_3, 7, 0))
        End If
        Dim strRes As String = LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_ohms")
        ' Sensor rows use the parameter number as Index. createTabControlSensor computes Top =
        ' ((Index - 131) Mod 6) * 22 + 32, so Index 131 to 136 fill six rows. Each k gets two
        ' boxes, resistance first, which is the order restoreParameters uses to fill OIL_TBL and
        ' TEMP_TBL.
        k = 131
        createTabControlSensor("OIL_TBL_", LangugaeManagment.LangBufferHash("strOilPress"), LangugaeManagment.LangBufferHash("lblResValue"), "0", strRes, 3, 110, k, OIL_TBL(0).Resistor, "")
        createTabControlSensor("OIL_TBL_1", "", LangugaeManagment.LangBufferHash("lblOilPress"), "0", "bar", 3, 200, k, OIL_TBL(0).Value / 10, "")
        k = k + 1
        createTabControlSensor("OIL_TBL_", "", "", "0", strRes, 3, 110, k, OIL_TBL(1).Resistor, "")
        createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 3, 200, k, OIL_TBL(1).Value, "")
        k = k + 1
        createTabControlSensor("OIL_TBL_", "", "", "0", strRes, 3, 110, k, OIL_TBL(2).Resistor, "")
        createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 3, 200, k, OIL_TBL(2).Value, "")
        k = k + 1
        createTabControlSensor("OIL_TBL_", "", "", "0", strRes, 3, 110, k, OIL_TBL(3).Resistor, "")
        createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 3, 200, k, OIL_TBL(3).Value, "")
        k = k + 1
        createTabControlSensor("OIL_TBL_", "", "", "0", strRes, 3, 110, k, OIL_TBL(4).Resistor, "")
        createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 3, 200, k, OIL_TBL(4).Value, "")
        k = k + 1
        createTabControlSensor("OIL_TBL_", "", "", "0", strRes, 3, 110, k, OIL_TBL(5).Resistor, "")
        createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 3, 200, k, OIL_TBL(5).Value, "")
        k = k + 1
        ' Temperature rows continue with k = 137 to 142, which (k - 131) Mod 6 maps back to rows 0
        ' to 5. The x positions 400 and 490 place them in a second column.
        createTabControlSensor("TEMP_TBL_", LangugaeManagment.LangBufferHash("strCoolantTemp"), LangugaeManagment.LangBufferHash("lblResValue"), "0", strRes, 3, 400, k, TEMP_TBL(0).Resistor, "")
        createTabControlSensor("TEMP_TBL_2", "", LangugaeManagment.LangBufferHash("lblCoolantTemp"), "0", "°C", 3, 490, k, TEMP_TBL(0).Value, "")
        k = k + 1
        createTabControlSensor("TEMP_TBL_", "", "", "0", strRes, 3, 400, k, TEMP_TBL(1).Resistor, "")
        createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 3, 490, k, TEMP_TBL(1).Value, "")
        k = k + 1
        createTabControlSensor("TEMP_TBL_", "", "", "0", strRes, 3, 400, k, TEMP_TBL(2).Resistor, "")
        createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 3, 490, k, TEMP_TBL(2).Value, "")
        k = k + 1
        createTabControlSensor("TEMP_TBL_", "", "", "0", strRes, 3, 400, k, TEMP_TBL(3).Resistor, "")
        createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 3, 490, k, TEMP_TBL(3).Value, "")
        k = k + 1
        createTabControlSensor("TEMP_TBL_", "", "", "0", strRes, 3, 400, k, TEMP_TBL(4).Resistor, "")
        createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 3, 490, k, TEMP_TBL(4).Value, "")
        k = k + 1
        createTabControlSensor("TEMP_TBL_", "", "", "0", strRes, 3, 400, k, TEMP_TBL(5).Resistor, "")
        createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 3, 490, k, TEMP_TBL(5).Value, "")
        k = k + 1
        ' Two GroupBoxes frame the oil and temperature columns. They are added after all the
        ' sensor TextBoxes, and restoreParameters passes over them because they are not TextBoxes.
        Dim g1 As Windows.Forms.GroupBox = New GroupBox
        g1.Top = 0
        g1.Left = 30
        g1.Width = 290
        g1.Height = 180
        g1.SendToBack()
        TabControl1.TabPages(3).Controls.Add(g1)
        g1 = New GroupBox 'SECOND COL
        g1.Top = 0
        g1.Left = 330
        g1.Width = 290
        g1.Height = 180
        g1.SendToBack()
        TabControl1.TabPages(3).Controls.Add(g1)
        ' idef supplies the first seven column headers, and idef2 supplies the description shown
        ' in each input row. Both come from comma-separated language strings.
        Dim idef() As String = Split(LangugaeManagment.LangBufferHash("StrParamIndef"), ",", -1, CompareMethod.Binary)
        Dim idef2() As String = Split(LangugaeManagment.LangBufferHash("strParamIndefDesc547"), ",", -1, CompareMethod.Binary)
        Dim myIndeinedNames(7) As String
        Dim i As Integer
        ' idef must hold at least seven entries, or this loop throws.
        For i = 0 To 6
            myIndeinedNames(i) = idef(i)
        Next
        myIndeinedNames(7) = "Terminal"
        ' There is one x position per header, so mColl needs at least as many entries as
        ' myIndeinedNames, which has eight.
        Dim mColl() As Integer = {110, 240, 340, 460, 540, 600, 675, 730}
        Dim j1, j2 As Integer
        Dim mLab As Windows.Forms.Label
        For j1 = LBound(myIndeinedNames) To UBound(myIndeinedNames)
            mLab = New Windows.Forms.Label
            With mLab
                .AutoSize = True
                .Visible = True
                .Top = 15
                .BringToFront()
                .Text = myIndeinedNames(j1)
                .Left = mColl(j1)
            End With
            TabControl1.TabPages(4).Controls.Add(mLab)
        Next
        ' Input rows start at k = 1, and createTabControlInDef places each row at Top = k * 22 +
        ' 10. The first row therefore sits at 32, below the header labels at Top 15.
        k = 1
        ' INDEF_547(n) selects both the description from idef2 and the first ComboBox's index, so
        ' it must be within the bounds of idef2.
        createTabControlInDef("INDEF", LangugaeManagment.LangBufferHash("Prm_input_description_array_547_0"), 4, 70, k, INDEF_547(0), idef2(INDEF_547(0)), INDEF(0))
        k = k + 1
        createTabControlInDef("INDEF", LangugaeManagment.LangBufferHash("Prm_input_description_array_547_1"), 4, 70, k, INDEF_547(1), idef2(INDEF_547(1)), INDEF(1))
        k = k + 1
        createTabControlInDef("INDEF", LangugaeManagment.LangBufferHash("Prm_input_description_array_547_2"), 4, 70, k, INDEF_547(2), idef2(INDEF_547(2)), INDEF(2))
        k = k + 1
        createTabControlInDef("INDEF", LangugaeManagment.LangBufferHash("Prm_input_description_array_547_3"), 4, 70, k, INDEF_547(3), idef2(INDEF_547(3)), INDEF(3))
        k = k + 1
        createTabControlInDef("INDEF", LangugaeManagment.LangBufferHash("Prm_input_description_array_547_4"), 4, 70, k, INDEF_547(4), idef2(INDEF_547(4)), INDEF(4))
        k = k + 1
        ' idef10 comes from LocRM, not from the language table. The loop stops two entries short
        ' of the end, and mColl1 has three positions, so it runs only while idef10 has at most
        ' five entries.
        Dim idef10() As String = Split(LocRM.GetString("strParamRelayDef"), ",", -1, CompareMethod.Binary)
        Dim mColl1() As Integer = {110, 360, 610}
        Dim yy1 As Windows.Forms.Label
        For j1 = LBound(idef10) To UBound(idef10) - 2
            yy1 = New Windows.Forms.Label
            With yy1
                .AutoSize = True
                .Visible = True
                .Top = 190
                .BringToFront()
                .Text = idef10(j1)
                .Left = mColl1(j1)
            End With
            TabControl1.TabPages(4).Controls.Add(yy1)
        Next
        ' After five input rows k is 6. Adding 3 puts RELDEF1 at k = 9 (Top = 208), below the
        ' relay header labels at Top 190, and RELDEF2 goes on the next row.
        k = k + 3
        createTabControlRelDef("RELDEF1", LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_0"), 4, 70, k, RELAY_CNF(0))
        k = k + 1
        createTabControlRelDef("RELDEF2", LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_1"), 4, 70, k, RELAY_CNF(1))
        k = k - 1
        ' Tab 5 uses literal indices 1 to 8 with array entries 0 to 7, so the Index passed is one
        ' ahead of the array index used for the title and type. When the title contains "PC",
        ' createTabControl indexes programUnitsOnlyPC and programLimitsOnlyPC with that Index.
        createTabControl("pgm", programsOnlyPC(0), "", programTypesOnlyPC(0), 5, 200, 1, HOURS_RUN)
        ' The phone and SIID boxes pass txtlength 21, so their width is 80 + 21 = 101. MaxLength
        ' is 16 for the phone numbers and 21 for SIID.
        createTabControl("pgm", programsOnlyPC(1), "", programTypesOnlyPC(1), 5, 200, 2, TELNO1, 21, 16)
        createTabControl("pgm", programsOnlyPC(2), "", programTypesOnlyPC(2), 5, 200, 3, TELNO2, 21, 16)
        createTabControl("pgm", programsOnlyPC(3), "", programTypesOnlyPC(3), 5, 200, 4, TELNO3, 21, 16)
        createTabControl("pgm", programsOnlyPC(4), "", programTypesOnlyPC(4), 5, 200, 5, TELNO4, 21, 16)
        createTabControl("pgm", programsOnlyPC(5), "", programTypesOnlyPC(5), 5, 200, 6, TELNO5, 21, 16)
        createTabControl("pgm", programsOnlyPC(6), "", programTypesOnlyPC(6), 5, 200, 7, TELNO6, 21, 16)
        createTabControl("pgm", programsOnlyPC(7), "", programTypesOnlyPC(7), 5, 200, 8, SIID, 21, 21)
    End Sub
    ''' <summary>
    ''' Fills the label, type, limit and unit arrays from comma-separated strings looked up in the
    ''' language table; the create methods index these arrays by control position. Any exception
    ''' ends loading without a message, and arrays not yet reached keep the single element from the
    ''' ReDim.
    ''' </summary>
    Private Sub getParameters()
        Dim i As Integer
        Dim arrValue(200) As String
        Try
            ' Each array is first reduced to one element, so a repeated call starts again from an
            ' empty slot 0.
            ReDim programs(0) : ReDim programTypes(0) : ReDim programLimits(0) : ReDim programLimits0(0) : ReDim programLimits1(0) : ReDim programLimits2(0) : ReDim programUnits(0)
            ReDim programUnits0(0) : ReDim programUnits1(0) : ReDim programUnits2(0) : ReDim generalCounters(0) : ReDim relayDefinitions(0) : ReDim programsOnlyPC(0) : ReDim programTypesOnlyPC(0)
            ReDim programLimitsOnlyPC(0) : ReDim programUnitsOnlyPC(0)
            ' The loop writes element i and then grows the array by one. Every array filled this
            ' way therefore ends with one extra empty element: "a,b,c" gives four elements, the
            ' last left as Nothing. createTabControlRelDef stops at UBound - 1 so that this slot
            ' is left out.
            arrValue = Split(LangBufferHash("programs_109"), ",") : For i = 0 To UBound(arrValue) : programs(i) = arrValue(i) : ReDim Preserve programs(UBound(programs) + 1) : Next
            arrValue = Split(LangBufferHash("programtypesStr_109"), ",") : For i = 0 To UBound(arrValue) : programTypes(i) = arrValue(i) : ReDim Preserve programTypes(UBound(programTypes) + 1) : Next
            arrValue = Split(LangBufferHash("programlimitsStr_109"), ",") : For i = 0 To UBound(arrValue) : programLimits(i) = arrValue(i) : ReDim Preserve programLimits(UBound(programLimits) + 1) : Next
            arrValue = Split(LangBufferHash("generalcounters_109"), ",") : For i = 0 To UBound(arrValue) : generalCounters(i) = arrValue(i) : ReDim Preserve generalCounters(UBound(generalCounters) + 1) : Next
            arrValue = Split(LangBufferHash("reldef_109"), ",") : For i = 0 To UBound(arrValue) : relayDefinitions(i) = arrValue(i) : ReDim Preserve relayDefinitions(UBound(relayDefinitions) + 1) : Next
            arrValue = Split(LangBufferHash("units_109"), ",") : For i = 0 To UBound(arrValue) : programUnits(i) = arrValue(i) : ReDim Preserve programUnits(UBound(programUnits) + 1) : Next
            arrValue = Split(LangBufferHash("programs_OnlyPC_109"), ",") : For i = 0 To UBound(arrValue) : programsOnlyPC(i) = arrValue(i) : ReDim Preserve programsOnlyPC(UBound(programsOnlyPC) + 1) : Next
            arrValue = Split(LangBufferHash("programtypesOnlyPCStr_109"), ",") : For i = 0 To UBound(arrValue) : programTypesOnlyPC(i) = arrValue(i) : ReDim Preserve programTypesOnlyPC(UBound(programTypesOnlyPC) + 1) : Next
            arrValue = Split(LangBufferHash("programlimitsOnlyPCStr_109"), ",") : For i = 0 To UBound(arrValue) : programLimitsOnlyPC(i) = arrValue(i) : ReDim Preserve programLimitsOnlyPC(UBound(programLimitsOnlyPC) + 1) : Next
            arrValue = Split(LangBufferHash("units_OnlyPC_109"), ",") : For i = 0 To UBound(arrValue) : programUnitsOnlyPC(i) = arrValue(i) : ReDim Preserve programUnitsOnlyPC(UBound(programUnitsOnlyPC) + 1) : Next
            ' The three per-tab limit arrays and unit arrays are loaded only when chooseDevice is
            ' 547, 557 or 543k. For any other value they keep the single element from the ReDim
            ' above.
            If chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k" Then
                ' Here the array grows only when i is not the last index. programLimits0 therefore
                ' has exactly as many elements as the string has entries, with no trailing empty
                ' slot.
                arrValue = Split(LangBufferHash("ProgramLimits547_0_109"), ",") : For i = 0 To UBound(arrValue) : programLimits0(i) = arrValue(i) : If i <> UBound(arrValue) Then ReDim Preserve programLimits0(UBound(programLimits0) + 1)
                Next
                arrValue = Split(LangBufferHash("ProgramLimits547_1_109"), ",") : For i = 0 To UBound(arrValue) : programLimits1(i) = arrValue(i) : ReDim Preserve programLimits1(UBound(programLimits1) + 1) : Next
                arrValue = Split(LangBufferHash("ProgramLimits547_2_109"), ",") : For i = 0 To UBound(arrValue) : programLimits2(i) = arrValue(i) : ReDim Preserve programLimits2(UBound(programLimits2) + 1) : Next
                arrValue = Split(LangBufferHash("Units547_0_109"), ",") : For i = 0 To UBound(arrValue) : programUnits0(i) = arrValue(i) : ReDim Preserve programUnits0(UBound(programUnits0) + 1) : Next
                arrValue = Split(LangBufferHash("Units547_1_109"), ",") : For i = 0 To UBound(arrValue) : programUnits1(i) = arrValue(i) : ReDim Preserve programUnits1(UBound(programUnits1) + 1) : Next
                arrValue = Split(LangBufferHash("Units547_2_109"), ",")
                For i = 0 To UBound(arrValue) : programUnits2(i) = arrValue(i) : ReDim Preserve programUnits2(UBound(programUnits2) + 1) : Next
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Builds one setting row on a tab: a right-aligned TextBox, a bold title label to its left and
    ''' a unit label to its right, all added to TabControl1.TabPages(ownerTabIndex). The TextBox
    ''' name joins a prefix chosen from the title with controlName and Index. That name is the key
    ''' under which limits are stored and the text textChanges inspects on Leave.
    ''' </summary>
    Private Sub createTabControl(ByVal controlName As String, ByVal title As String, ByVal unit As String, ByVal typeData As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal byteValue As String, Optional ByVal txtlength As Integer = 0, Optional ByVal paramLength As Integer = 0)
        Dim lblTitle As New Label
        Dim lblUnit As New Label
        Dim Len As Integer
        Dim strbytevalue As String
        Dim TxtBox As New TextBox
        strbytevalue = byteValue.ToString
        With TxtBox
            ' The order of the ElseIf tests matters because a title can match more than one of
            ' them. A title with "@" is always named "txtcalsaat…", which makes textChanges set
            ' parameterHoursModified. A "PC" title with ":TEL" is named "txtTELPC…", so
            ' textChanges applies no limits to it.
            If title.Contains("@") Then
                .Name = "txtcalsaat" & controlName & Index
                .Text = formatDataValue(byteValue, typeData)
            ElseIf title.Contains("PC") And title.Contains(":TEL") Then
                .Name = "txtTELPC" & controlName & Index
                .Text = byteValue
            ElseIf title.Contains("PC") And title.Contains(":SITE") Then
                .Name = "txtPC" & controlName & Index
                .Text = byteValue
            ElseIf title.Contains("SITE") Then
                .Name = "txtPC" & controlName & Index
                .Text = byteValue
            ElseIf title.Contains("PC") And Not title.Contains("TEL") Then
                .Name = "txtPC" & controlName & Index
                .Text = formatDataValue(byteValue, typeData)
            ElseIf title.Contains("TEL NO") Then
                .Name = "txtPC" & controlName & Index
                .Text = byteValue
            Else
                ' Titles with none of these markers get the plain "txt" prefix; for example,
                ' controlName "pgm0" with Index 5 gives "txtpgm05".
                .Name = "txt" & controlName & Index
                ' For tab 6, Index 1, the value is cut to one decimal, not rounded. "1234,56"
                ' becomes "1234.56" and then "1234.5"; a whole number such as "12" first gets ".0"
                ' appended.
                If ownerTabIndex = 6 And Index = 1 Then
                    If strbytevalue.Contains(",") Then
                        strbytevalue = strbytevalue.Replace(",", ".")
                    ElseIf Not strbytevalue.Contains(",") And Not strbytevalue.Contains(".") Then
                        strbytevalue = strbytevalue + ".0"
                    End If
                    Len = strbytevalue.IndexOf(".")
                    strbytevalue = strbytevalue.Substring(0, Len + 2)
                    .Text = strbytevalue
                    .Width = 52
                Else
                    .Text = formatDataValue(byteValue, typeData).ToString
                    .Width = 45
                End If
            End If
            If title.Contains("PC1") Then .Height = 20
            .Left = xPosition - 5
            ' Rows are 22 pixels apart and wrap every 25 positions. Each box is shifted 5 pixels
            ' left of xPosition, and its unit label is placed after it.
            .Top = (Index Mod 25) * 22 + 10
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            If title.Contains("PC") Then
                ' The limit entry is created under the control's final name, so the name must be
                ' settled before this call. textChanges finds the entry by the same name.
                getLimitsOnlyPC(controlName, .Name, Index, typeData)
            Else
                getLimits(controlName, .Name, Index, "1", ownerTabIndex)
            End If
            ' textChanges runs when focus leaves the box and clamps the text to the stored limits.
            AddHandler .Leave, AddressOf textChanges
            ' Width and MaxLength change only when both lengths are given, and this overrides the
            ' width set above.
            If txtlength > 0 And paramLength > 0 Then
                .Width = 80 + txtlength
                .MaxLength = paramLength
            End If
            ' Every box starts disabled and is enabled only through the permission flag that
            ' matches its controlName; checkPassword sets all of these flags to True. "pgm" is
            ' tested first, so a name containing both "pgm" and "modem" follows showPGMParam.
            .Enabled = False
            .Visible = True
            If controlName.Contains("pgm") Then
                .Enabled = showPGMParam
            ElseIf controlName = "con" Then
                .Enabled = showFactoryParam
            ElseIf controlName = "op_mode" Then
                .Enabled = showOperatingParam
            ElseIf (controlName.Contains("modem")) Then
                .Enabled = False
            End If
            .BringToFront()
        End With
        With lblTitle
            .AutoSize = True
            .Visible = True
            .Text = title
            .Left = xPosition - 175
            .Top = TxtBox.Top + (TxtBox.Height - lblTitle.Height) / 2 + 5
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Bold, GraphicsUnit.Pixel)
            .ForeColor = Color.Black
            .BringToFront()
        End With
        With lblUnit
            .AutoSize = True
            .Visible = True
            If title.Contains("PC") Then
                ' Tab 5 rows index programUnitsOnlyPC by Index, so that array needs an entry at
                ' every Index used. Other tabs take the unit passed in, and only tabs 0 to 2 show
                ' it.
                .Text = programUnitsOnlyPC(Index)
            Else
                If ownerTabIndex = 0 Then .Text = unit
                If ownerTabIndex = 1 Then .Text = unit
                If ownerTabIndex = 2 Then .Text = unit
            End If
            .ForeColor = Color.Black
            .Left = TxtBox.Left + TxtBox.Width + 5
            .Top = lblTitle.Top + 3
            .Font = TxtBox.Font
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Bold, GraphicsUnit.Pixel)
            .ForeColor = Color.DarkBlue
            .BringToFront()
        End With
        ' Values whose unit label is "bar" or "V" are shown with one decimal and a dot as the
        ' separator.
        If (lblUnit.Text = "bar" Or lblUnit.Text = "V") Then
            TxtBox.Text = FormatNumber(TxtBox.Text, 1).Replace(",", ".")
        End If
        ' The TextBox is added before its two labels. restoreParameters counts only TextBoxes, so
        ' the labels do not shift any position.
        TabControl1.TabPages(ownerTabIndex).Controls.Add(TxtBox)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblTitle)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblUnit)
        ' The title is compared with the literal text "LCD Contrast", so this applies only when
        ' the language table returns exactly that string.
        If title = "LCD Contrast" And (OSChooseDevice = "317-CAN" Or OSChooseDevice = "517-CAN") Then
            TxtBox.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Builds one input row on tab 4: a description ComboBox selected by indef_547, two labels, six
    ''' ComboBoxes unpacked from the bits of indef, and a pin label. restoreParameters reads these
    ''' seven ComboBoxes back in the same order and packs fields 1 to 6 into INDEF again.
    ''' </summary>
    Private Sub createTabControlInDef(ByVal controlName As String, ByVal title As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal indef_547 As Byte, ByVal description As String, ByVal indef As Byte)
        Dim byteArray(7) As Byte
        Dim lblTitle As New Label
        Dim cmbCtrl As New ComboBox
        Dim txtName As New TextBox
        Dim strBin As String
        ' The text from cBin is left-padded with zeros and cut to its last eight characters.
        ' byteArray(i) then holds the character i places from the right end.
        strBin = modFunctions.cBin(indef)
        strBin = Mid("00000000" + strBin, Len("00000000" + strBin) - 7, 8)
        Dim i As Integer
        i = 0
        While i < 8
            ' CByte requires each character to be a digit. For example, the padded string
            ' "10010110" fills byteArray with 0,1,1,0,1,0,0,1 from index 0 to 7.
            byteArray(i) = CByte(Mid(strBin, 8 - i, 1))
            i = i + 1
        End While
        Dim txtArray() As String
        txtArray = Split(LangBufferHash("strParamIndefDesc547"), ",")
        With cmbCtrl
            .Name = "cmb" & controlName & Index & "1"
            .Left = xPosition
            .Top = Index * 22 + 10
            .Font = New Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 160
            .DropDownStyle = ComboBoxStyle.DropDownList
            Dim indefVal As Integer = 0
            ' Items are numbered "0:", "1:" and so on in array order, stopping one entry before
            ' the end of txtArray.
            For i = indefVal To UBound(txtArray) - 1
                cmbCtrl.Items.Add(CStr(i) & ":" & txtArray(i))
            Next
            ' indef_547 must be smaller than the number of items added above, or setting
            ' SelectedIndex throws.
            .SelectedIndex = indef_547
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
            .Font = New Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmbCtrl)
        With lblTitle
            .AutoSize = True
            .Visible = True
            .Text = description
            .Left = xPosition
            .Top = Index * 22 + 10
            .Font = txtName.Font
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblTitle)
        lblTitle = Nothing
        lblTitle = New Label
        With lblTitle
            .AutoSize = True
            .Visible = True
            .Text = title
            .Left = xPosition - 60
            .Top = Index * 22 + 10 + 5
            .Font = txtName.Font
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblTitle)
        cmbCtrl = Nothing
        cmbCtrl = New ComboBox
        With cmbCtrl
            .Name = "cmb" & controlName & Index & "1"
            .Left = xPosition + 165
            .Top = Index * 22 + 10
            .Font = New Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 75
            cmbCtrl.Items.Add(LangBufferHash("createTabControlInDef_cmb0"))
            cmbCtrl.Items.Add(LangBufferHash("createTabControlInDef_cmb1"))
            cmbCtrl.Items.Add(LangBufferHash("createTabControlInDef_cmb2"))
            cmbCtrl.Items.Add(LangBufferHash("createTabControlInDef_cmb3"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            ' Bits 1 and 0 form a two-bit index from 0 to 3 for the four items. With the example
            ' string above this gives "10", so item 2 is selected.
            Dim idx As Byte = Convert.ToInt16(CStr(byteArray(1)) & CStr(byteArray(0)), 2)
            .SelectedIndex = idx
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
            .Font = New Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmbCtrl)
        cmbCtrl = New ComboBox
        With cmbCtrl
            .Name = "cmb" & controlName & Index & "2"
            .Left = xPosition + 245
            .Top = Index * 22 + 10
            .Font = New Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 115
            cmbCtrl.Items.Add(LangBufferHash("createTabControlInDef_cmb1_0"))
            cmbCtrl.Items.Add(LangBufferHash("createTabControlInDef_cmb1_1"))
            cmbCtrl.Items.Add(LangBufferHash("createTabControlInDef_cmb1_2"))
            cmbCtrl.Items.Add(LangBufferHash("createTabControlInDef_cmb1_3"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            ' Bits 3 and 2 select from the second four-item ComboBox; in the example, "01" gives
            ' item 1.
            .SelectedIndex = Convert.ToInt16(CStr(byteArray(3)) & CStr(byteArray(2)), 2)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
            .Font = New Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmbCtrl)
        cmbCtrl = New ComboBox
        With cmbCtrl
            .Name = "cmb" & controlName & Index & "3"
            .Left = xPosition + 365
            .Top = Index * 22 + 10
            .Font = New Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 100
            cmbCtrl.Items.Add(LangBufferHash("createTabControlInDef_cmb2_0"))
            cmbCtrl.Items.Add(LangBufferHash("createTabControlInDef_cmb2_1"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            ' Each remaining ComboBox has two items and is selected by one bit: bit 4 here, then
            ' bits 5, 6 and 7 in the next three.
            .SelectedIndex = byteArray(4)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
            .Font = New Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmbCtrl)
        cmbCtrl = New ComboBox
        With cmbCtrl
            .Name = "cmb" & controlName & Index & "4"
            .Left = xPosition + 470
            .Top = Index * 22 + 10
            .Font = New Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 50
            ' The two items here are fixed text and are not taken from the language table.
            .Items.Add("0:NO")
            .Items.Add("1:NC")
            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = byteArray(5)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
            .Font = New Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmbCtrl)
        cmbCtrl = New ComboBox
        With cmbCtrl
            .Name = "cmb" & controlName & Index & "5"
            .Left = xPosition + 525
            .Top = Index * 22 + 10
            .Font = New Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 70
            cmbCtrl.Items.Add(LangBufferHash("createTabControlInDef_cmb3_0"))
            cmbCtrl.Items.Add(LangBufferHash("createTabControlInDef_cmb3_1"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = byteArray(6)
            .Visible = True
            .Enabled = showInputRelayParam
            .Font = New Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmbCtrl)
        cmbCtrl = Nothing
        cmbCtrl = New ComboBox
        With cmbCtrl
            .Name = "cmb" & controlName & Index & "6"
            .Left = xPosition + 600
            .Top = Index * 22 + 10
            .Font = New Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 60
            cmbCtrl.Items.Add(LangBufferHash("createTabControlInDef_cmb4_0"))
            cmbCtrl.Items.Add(LangBufferHash("createTabControlInDef_cmb4_1"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = byteArray(7)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
            .Font = New Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmbCtrl)
        lblTitle = Nothing
        lblTitle = New Label
        With lblTitle
            .Name = "lbl" & controlName & Index & "7"
            .Left = xPosition + 670
            .Top = Index * 22 + 13
            .Font = txtName.Font
            ' The pin label is chosen by matching the title against fixed input names in two
            ' spellings. Any other title leaves the label empty.
            Select Case title
                Case "INPUT 01", "GIRIS 01"
                    .Text = "PIN 27"
                Case "INPUT 02", "GIRIS 02"
                    .Text = "PIN 26"
                Case "INPUT 03", "GIRIS 03"
                    .Text = "PIN 25"
                Case "INPUT 04", "GIRIS 04"
                    .Text = "PIN 28"
                Case "INPUT 05", "GIRIS 05"
                    .Text = "PIN 21"
                Case "INPUT 06", "GIRIS 06"
                    .Text = "PIN 24"
                Case "INPUT 07", "GIRIS 07"
                    .Text = "PIN 22"
            End Select
            .Visible = True
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblTitle)
    End Sub
    ''' <summary>
    ''' Builds one option-bit row: a NumericUpDown, a title label and a unit label. The same
    ''' permission flags as in createTabControl decide whether it is enabled. restoreParameters
    ''' counts these controls separately from TextBoxes.
    ''' </summary>
    Private Sub createTabControlNumeric(ByVal controlName As String, ByVal title As String, ByVal unit As String, ByVal typeData As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal byteValue As String, Optional ByVal txtlength As Integer = 0, Optional ByVal paramLength As Integer = 0)
        Dim lblCtrl As New Label
        Dim lblunit As New Label
        Dim nbrUpDown As New NumericUpDown
        With nbrUpDown
            .Name = "nbrUpDown" & controlName & Index
            .Text = formatDataValue(byteValue, typeData)
            .Left = xPosition - 5
            ' Top uses + 15 instead of the + 10 used for TextBoxes, on the same 22-pixel rows.
            .Top = (Index Mod 25) * 22 + 15
            .Font = New Drawing.Font("Arial", 12, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 55
            .TextAlign = HorizontalAlignment.Right
            ' With Maximum 1 and the default Minimum of 0, the control can hold only 0 or 1. This
            ' keeps each opmode value packed in restoreParameters a single binary digit.
            .Maximum = 1
            .Enabled = False
            .Visible = True
            If controlName.Contains("pgm") Then
                .Enabled = showPGMParam
            ElseIf controlName = "con" Then
                .Enabled = showFactoryParam
            ElseIf controlName = "op_mode" Then
                .Enabled = showOperatingParam
            ElseIf controlName.Contains("modem") Then
                .Enabled = False
            End If
            .BringToFront()
        End With
        With lblCtrl
            .AutoSize = True
            .Visible = True
            .Text = title
            .Left = xPosition - 175
            .Top = nbrUpDown.Top + ((nbrUpDown.Height - lblCtrl.Height) / 2) + 5
            .Font = New Drawing.Font("Arial", 10, FontStyle.Bold, GraphicsUnit.Pixel)
            .ForeColor = Color.Black
            .BringToFront()
        End With
        With lblunit
            .AutoSize = True
            .Visible = True
            If title.Contains("PC") Then
                .Text = programUnitsOnlyPC(Index)
            Else
                If ownerTabIndex = 0 Then
                    .Text = unit
                End If
                If ownerTabIndex = 1 Then
                    .Text = unit
                End If
                If ownerTabIndex = 2 Then
                    .Text = unit
                End If
            End If
            .ForeColor = Color.Black
            .Left = nbrUpDown.Left + nbrUpDown.Width + 5
            .Top = lblCtrl.Top + 5
            .Font = nbrUpDown.Font
            .BringToFront()
        End With
        If lblunit.Text = "bar" Or lblunit.Text = "V" Then
            nbrUpDown.Text = FormatNumber(nbrUpDown.Text, 1)
        End If
        TabControl1.TabPages(ownerTabIndex).Controls.Add(nbrUpDown)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblCtrl)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblunit)
    End Sub
    ''' <summary>
    ''' Builds one relay-definition ComboBox named "cmb" &amp; controlName, which restoreParameters
    ''' recognises by its RELDEF name. If anything in the setup throws, a message is shown and the
    ''' controls not yet added are dropped.
    ''' </summary>
    Private Sub createTabControlRelDef(ByVal controlName As String, ByVal title As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal relValue As Integer)
        Dim lblParamLabel As New Label
        Dim cmbParamValue As New ComboBox
        Dim txtParamValue As New TextBox
        Try
            With cmbParamValue
                Dim i As Int32
                Dim j As Int32
                .Name = "cmb" & controlName
                .Left = xPosition
                .Top = Index * 22 + 10
                .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
                .Width = 185
                .DropDownStyle = ComboBoxStyle.DropDownList
                ' The loop stops at UBound - 1 to leave out the empty slot that getParameters
                ' appends.
                For i = LBound(relayDefinitions) To UBound(relayDefinitions) - 1
                    ' j starts at the Int32 default of 0 and numbers the items with three digits:
                    ' "000" & "7" gives "0007", whose last three characters make "007:".
                    .Items.Add(("000" & CStr(j)).Substring(("000" & (CStr(j))).Length - 3, 3) & ":" & relayDefinitions(i))
                    j = j + 1
                Next i
                ' A relValue out of range throws here. The Catch then shows the message, and
                ' neither the ComboBox nor its label is added, which changes the ComboBox count
                ' restoreParameters sees on this tab.
                .SelectedIndex = relValue
                .Visible = True
                .Enabled = showInputRelayParam
                .BringToFront()
            End With
            Me.TabControl1.TabPages(ownerTabIndex).Controls.Add(cmbParamValue)
            With lblParamLabel
                .AutoSize = True
                .Visible = True
                .Text = title
                .Left = xPosition - 65
                .Top = cmbParamValue.Top + (cmbParamValue.Height - lblParamLabel.Height) / 2
                .Font = txtParamValue.Font
                .BringToFront()
            End With
            Me.TabControl1.TabPages(ownerTabIndex).Controls.Add(lblParamLabel)
        Catch ex As Exception
            MsgBox(LangugaeManagment.LangBufferHash("createTabControlRelDef_ex"))
        End Try
    End Sub
    ''' <summary>
    ''' Builds one calibration cell on tab 3: a TextBox, a row label, a heading above the box and a
    ''' unit label. Index serves as the parameter number. The box name joins controlName and Index,
    ''' so a resistance box and a value box with the same Index differ only by controlName.
    ''' </summary>
    Private Sub createTabControlSensor(ByVal controlName As String, _
                                       ByVal title As String, _
                                       ByVal label_title As String, _
                                       ByVal typeData As String, _
                                       ByVal unit As String, _
                                       ByVal ownerTabIndex As Integer, _
                                       ByVal xPosition As Integer, _
                                       ByVal Index As Integer, _
                                       ByVal strValue As String, _
                                       Optional ByVal Only As String = "")
        Dim Label As New Label
        Dim LabelTitle As Label
        Dim LabelUnit As New Label
        Dim Textbox As New TextBox
        ' Every part of the cell is offset 40 pixels to the right of the xPosition passed in.
        xPosition = xPosition + 40
        With Textbox
            .Name = "txt" & controlName & Index
            ' Int rounds the text down to a whole number before formatting, so "12.7" is formatted
            ' from 12.
            .Text = formatDataValue(Int(Trim(strValue)), typeData)
            .Left = xPosition
            ' Index 131 maps to row 0, and so does Index 137, giving six rows starting at Top 32.
            .Top = ((Index - 131) Mod 6) * 22 + 32
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 40
            .TextAlign = HorizontalAlignment.Right
            AddHandler .Leave, AddressOf textChanges
            .Visible = True
            .Enabled = showSensorParam
            .BringToFront()
        End With
        With Label
            .AutoSize = True
            .Visible = True
            .Text = title
            .Left = xPosition - 108
            ' With an empty title the label is placed at the box position and not 108 pixels to
            ' its left.
            If title = "" Then
                .Left = xPosition
            End If
            .Top = Textbox.Top + (Textbox.Height - Label.Height) / 2
            .Font = Textbox.Font
            .BringToFront()
        End With
        LabelTitle = New Label
        With LabelTitle
            .AutoSize = True
            .Visible = True
            .Text = label_title
            ' The heading is centred horizontally over the box and placed 20 pixels above it.
            .Left = Textbox.Left + (Textbox.Width / 2) - (.Width / 2)
            .Top = Textbox.Top - 20
            .Font = Textbox.Font
            .BringToFront()
        End With
        With LabelUnit
            .AutoSize = True
            .Visible = True
            .Text = unit
            .Left = Textbox.Left + Textbox.Width + 5
            .Top = Label.Top
            .Font = Textbox.Font
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(Textbox)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(Label)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(LabelTitle)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(LabelUnit)
    End Sub
    ''' <summary>
    ''' Stores "limit_type" under key only when controlName and ownerIndex agree, for example "pgm1"
    ''' on tab 1; other combinations store nothing. index is the row position, so programLimits0,
    ''' programLimits1 and programLimits2 must have an entry for every row.
    ''' </summary>
    Private Sub getLimits(ByVal controlName As String, ByVal key As String, ByVal index As Integer, ByVal dataType As String, ByVal ownerIndex As Integer)
        If controlName = "pgm0" And ownerIndex = 0 Then
            limitsByName.Item(key) = programLimits0(index) & "_" & dataType
        ElseIf controlName = "pgm1" And ownerIndex = 1 Then
            limitsByName.Item(key) = programLimits1(index) & "_" & dataType
        ElseIf controlName = "pgm2" And ownerIndex = 2 Then
            limitsByName.Item(key) = programLimits2(index) & "_" & dataType
        ElseIf InStr(controlName, "OIL_TBL_") > 0 Or InStr(controlName, "TEMP_TBL_") > 0 Then
            limitsByName.Item(key) = programLimits(index) & "_" & dataType
        ElseIf controlName = "pass" Then
            ' The "pass" entry is built as "0x" & Hex(255) & "_" & type, which is "0xFF_1" for
            ' type "1". assignLimits reads that string as the limits 0 and 255.
            limitsByName.Item(key) = "0x" & Hex(255) & "_" & dataType
        ElseIf controlName = "INDEF" Then
        ElseIf controlName = "RELDEF" Then
        End If
    End Sub
    ''' <summary>
    ''' Stores limit strings in the same "limit_type" format as getLimits, but into
    ''' limitsByNameOnlyPC. textChanges reads that table for names containing "PC".
    ''' </summary>
    Private Sub getLimitsOnlyPC(ByVal controlName As String, ByVal key As String, ByVal index As Integer, ByVal dataType As String)
        If controlName = "pgm" Then
            limitsByNameOnlyPC.Item(key) = programLimitsOnlyPC(index) & "_" & dataType
        ElseIf InStr(controlName, "OIL_TBL_") > 0 Or InStr(controlName, "TEMP_TBL_") > 0 Then
            limitsByNameOnlyPC.Item(key) = programLimitsOnlyPC(index) & "_" & dataType
        ElseIf controlName = "pass" Then
            limitsByNameOnlyPC.Item(key) = "0x" & Hex(255) & "_" & dataType
        ElseIf controlName = "INDEF" Then
        ElseIf controlName = "RELDEF" Then
        End If
    End Sub
    ''' <summary>
    ''' Converts a stored value to its display value by multiplying by the factor named in dataType:
    ''' "x2" gives 2, "x0.1" gives 0.1, and "0" or any unknown type gives 1. The result is rounded
    ''' to one decimal with FormatNumber. data is an Integer, so a string argument becomes a whole
    ''' number on entry; for example, 115 with "x2" gives 230.
    ''' </summary>
    Private Function formatDataValue(ByVal data As Integer, ByVal dataType As String) As Double
        Dim tmpMultipler As Double = 1
        Select Case dataType
            Case "0"
                tmpMultipler = 1
            Case "x2"
                tmpMultipler = 2
            Case "x10"
                tmpMultipler = 10
            Case "x50"
                tmpMultipler = 50
            Case "x0.1"
                tmpMultipler = 0.1
            Case "x0.2"
                tmpMultipler = 0.2
            Case "x0.5"
                tmpMultipler = 0.5
            Case Else
                tmpMultipler = 1
        End Select
        ' FormatNumber returns text, which is converted back to Double for the return value.
        Return FormatNumber(tmpMultipler * data, 1)
    End Function
    ''' <summary>
    ''' The inverse of formatDataValue: the text is divided by the same factor, written here as a
    ''' multiplier ("x2" gives 0.5, "x50" gives 0.02, "x0.2" gives 5). For example, "230" with "x2"
    ''' gives 115, and "12.4" with "x0.2" gives 62.
    ''' </summary>
    Private Function formatDataValueReverse(ByVal data As String, ByVal dataType As String) As Double
        Dim tmpMultipler As Double = 1
        Select Case dataType
            Case "0"
                tmpMultipler = 1
            Case "x2"
                tmpMultipler = 0.5
            Case "x10"
                tmpMultipler = 0.1
            Case "x50"
                tmpMultipler = 0.02
            Case "x0.1"
                tmpMultipler = 10
            Case "x0.2"
                tmpMultipler = 5
            Case "x0.5"
                tmpMultipler = 2
            Case Else
                tmpMultipler = 1
        End Select
        ' Dots become commas before CDbl, which parses with the current culture, so how the comma
        ' is read depends on that culture's decimal separator.
        Return FormatNumber(tmpMultipler * CDbl(data.Replace(".", ",")), 1)
    End Function
    ''' <summary>
    ''' Clamps currentValue to the range in a limit string of the form "lowxhigh_type", where low
    ''' and high are hex numbers scaled to display units with formatDataValue. For example, "0xFF_1"
    ''' gives the limits 0 and 255, so "300" returns 255 and "-4" returns 0. When the limit is
    ''' Nothing, the text is returned unchanged.
    ''' </summary>
    Private Function assignLimits(ByVal limitValue As String, ByVal currentValue As String) As String
        Dim firstLimit As Integer
        Dim secondLimit As Integer
        ' InStr is 1-based, so as a 0-based Substring start it points just past the underscore.
        ' For "0xFF_1" it is 5, which yields the type "1" and the range text "0xFF".
        Dim positionOfUnderscover As Integer = InStr(limitValue, "_")
        If Not IsNothing(limitValue) Then
            Try
                ' Without an underscore both limits stay 0, so every number comes back as 0.
                If positionOfUnderscover > 0 Then
                    Dim typeOfData As String = limitValue.Substring(positionOfUnderscover, limitValue.Length - positionOfUnderscover)
                    Dim valuesFromLimit() As String = Split(limitValue.Substring(0, positionOfUnderscover - 1), "x")
                    firstLimit = formatDataValue(CDbl("&H" & valuesFromLimit(0)), typeOfData)
                    secondLimit = formatDataValue(CDbl("&H" & valuesFromLimit(1)), typeOfData)
                End If
                ' A non-numeric current value or a bad hex limit throws, and the Catch returns 0.
                ' The limits are Integers, so fractional scaled limits are rounded when they are
                ' assigned.
                If CDbl(currentValue) < firstLimit Then
                    Return firstLimit
                ElseIf CDbl(currentValue) > secondLimit Then
                    Return secondLimit
                Else
                    Return currentValue
                End If
            Catch
                Return 0
            End Try
        Else
            Return currentValue
        End If
    End Function
    ''' <summary>
    ''' Leave handler for every TextBox made by createTabControl and createTabControlSensor. It
    ''' fills an empty box with 0, clamps the text with assignLimits using the table chosen by the
    ''' box name, marks the form as modified, and for two specific boxes reformats related boxes.
    ''' sender is late-bound, so Text and Name are resolved at run time, and any exception is
    ''' swallowed.
    ''' </summary>
    Private Sub textChanges(ByVal sender As Object, ByVal e As EventArgs)
        Dim textBox1 As New TextBox
        If sender.Text = "" Then : sender.Text = 0 : End If ' In case the textbox is empty, I want to load 0 first before making the maths.
        Try
            ' Names containing "TEL" skip clamping. Names containing "PC" read limitsByNameOnlyPC
            ' and all others read limitsByName, so createTabControl's naming must match the table
            ' where getLimits or getLimitsOnlyPC stored the entry.
            If Not sender.Name.ToString.Contains("TEL") Then
                If sender.Name.ToString.Contains("PC") Then
                    sender.Text = assignLimits(limitsByNameOnlyPC.Item(sender.Name), sender.Text)
                Else
                    sender.Text = assignLimits(limitsByName.Item(sender.Name), sender.Text)
                End If
            End If
            ' parameterModified is set on every Leave, even when the text did not change.
            parameterModified = True
            If sender.Name.ToString.Contains("calsaat") Then : parameterHoursModified = True : End If
            ' The value in "txtpgm1" picks a decimal layout for "txtpgm0", "txtpgm2" and
            ' "txtpgm3". 0 removes commas and shows whole numbers; 1 inserts a comma after the
            ' first character and formats with two decimals; 2 inserts it after the second
            ' character and formats with one decimal. Any other value leaves those boxes
            ' unchanged.
            If sender.name = "txtpgm1" Then
                Select Case CInt(sender.text)
                    Case 0
                        textBox1 = GetControl(Me, "txtpgm0")
                        textBox1.Text = FormatNumber(textBox1.Text.Replace(",", ""), 0)
                        textBox1 = GetControl(Me, "txtpgm2")
                        textBox1.Text = FormatNumber(textBox1.Text.Replace(",", ""), 0)
                        textBox1 = GetControl(Me, "txtpgm3")
                        textBox1.Text = FormatNumber(textBox1.Text.Replace(",", ""), 0)
                    Case 1
                        textBox1 = GetControl(Me, "txtpgm0")
                        textBox1.Text = FormatNumber(textBox1.Text.Replace(",", ""), 0)
                        textBox1.Text = FormatNumber(textBox1.Text.Insert(1, ","), 2)
                        textBox1 = GetControl(Me, "txtpgm2")
                        textBox1.Text = FormatNumber(textBox1.Text.Replace(",", ""), 0)
                        textBox1.Text = FormatNumber(textBox1.Text.Insert(1, ","), 2)
                        textBox1 = GetControl(Me, "txtpgm3")
                        textBox1.Text = FormatNumber(textBox1.Text.Replace(",", ""), 0)
                        textBox1.Text = FormatNumber(textBox1.Text.Insert(1, ","), 2)
                    Case 2
                        textBox1 = GetControl(Me, "txtpgm0")
                        textBox1.Text = FormatNumber(textBox1.Text.Replace(",", ""), 0)
                        textBox1.Text = FormatNumber(textBox1.Text.Insert(2, ","), 1)
                        textBox1 = GetControl(Me, "txtpgm2")
                        textBox1.Text = FormatNumber(textBox1.Text.Replace(",", ""), 0)
                        textBox1.Text = FormatNumber(textBox1.Text.Insert(2, ","), 1)
                        textBox1 = GetControl(Me, "txtpgm3")
                        textBox1.Text = FormatNumber(textBox1.Text.Replace(",", ""), 0)
                        textBox1.Text = FormatNumber(textBox1.Text.Insert(2, ","), 1)
                End Select
            ElseIf sender.name = "txtpgm53" Then
                ' "txtpgm53" has both its commas and its dots removed and is shown as a whole
                ' number.
                textBox1 = GetControl(Me, "txtpgm53")
                textBox1.Text = FormatNumber(textBox1.Text.Replace(",", ""), 0)
                textBox1.Text = FormatNumber(textBox1.Text.Replace(".", ""), 0)
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Turns on every permission flag. Controls read these flags when they are created, so the
    ''' flags must be set before initComponents for the boxes to be editable, and changing a flag
    ''' later does not affect controls already built.
    ''' </summary>
    Private Sub checkPassword()
        showPGMParam = True
        showFactoryParam = True
        showStringParam = True
        showSensorParam = True
        showOperatingParam = True
        showInputRelayParam = True
        showWeeklySchedule = True
    End Sub
End Class
