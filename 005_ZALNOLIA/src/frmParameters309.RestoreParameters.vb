' Copies the values entered on the seven pages of TabControl1 back into the form's parameter
' fields and then calls overWriteProgramMessage527. Each page is walked once, in the order of its
' Controls collection. Separate position counters for text boxes, NumericUpDowns and combo boxes
' decide which field each control feeds, so moving a control in that collection changes where its
' value goes. Single-bit and bit-pair values gathered on pages 0 to 2 are packed into the OPMODE
' and FUEL_TIM_OR_OPMODE_5 bytes only while page 6 is being read, so page 6 must come after the
' others. Every field is shared with the rest of the partial class.
Imports System.Data.OleDb
Imports System.Math
Imports System.Data.SqlClient
Imports DGVPrinterHelper
Imports System.Drawing.Printing
Imports ADODB

Partial Public Class frmParameters309
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Most values pass through formatDataValueReverse, with either 1 or a scale string such as
    ''' "x2" or "x0.1" as the second argument. Controls are counted by exact runtime type name, so a
    ''' control derived from TextBox or ComboBox is not counted. Only direct children of each tab
    ''' page are visited, and a control inside a GroupBox or Panel on that page is never read.
    ''' </summary>
    Private Sub restoreParameters()

        ' These four strings each hold a two-character bit pair for one sender-fault value, and
        ' all four are joined into Sender_Fail0.
        Dim ete, oncekiKomut, sonrakiKomut, oncekiRolu As String

        ' Starting at "00" means a sender-fault text box that is never reached adds two zero bits
        ' to Sender_Fail0.
        ete = "00"

        Dim sifir As String
        Dim sifirlandı As Boolean
        ' sifir, oncekiKomut and sonrakiKomut start at "00" for the same reason as ete.
        sifir = "00"
        oncekiKomut = "00"
        sonrakiKomut = "00"
        oncekiRolu = "00"
        sifirlandı = False
        Dim sayac1 As Integer
        sayac1 = 0
        Dim sayac_wk As Integer
        sayac_wk = 0
        Dim sayac_Radio As Integer
        sayac_Radio = 0

        ' Text boxes and NumericUpDowns have their own counters here, so text boxes and
        ' NumericUpDowns can be mixed in any order. Only the order within each type counts.
        For Each ctrl As Windows.Forms.Control In Me.TabControl1.TabPages.Item(0).Controls
            If ctrl.GetType.ToString = "System.Windows.Forms.TextBox" Then

                ' The counter only moves inside a branch that matches. Its jumps (1 to 3, 5 to 9
                ' and so on) therefore skip no text box: the third text box lands in the branch
                ' for 3. Once the counter reaches a value that no branch handles (36 after the
                ' last branch), any further text boxes on this page are ignored.
                If sayac1 = 0 Then

                    lcd_contrast = formatDataValueReverse(ctrl.Text, 1)
                    sayac1 += 1
                ElseIf sayac1 = 1 Then
                    secondaryLang = formatDataValueReverse(ctrl.Text, 1)
                    sayac1 += 2

                ElseIf sayac1 = 3 Then
                    opmode4_67 = formatDataValueReverse(ctrl.Text, 1)

                    ' Only the last two characters of the LongToBinary result are kept. They later
                    ' become the two leftmost bits of OPMODE_4.
                    cevrilen1Opmode4_67 = LongToBinary(opmode4_67, 1)
                    ' Substring(Length - 2, 2) needs a result at least two characters long, or it
                    ' raises an exception.
                    cevrilen2Opmode4_67 = cevrilen1Opmode4_67.Substring(cevrilen1Opmode4_67.Length - 2, 2)

                    sayac1 += 1
                ElseIf sayac1 = 4 Then
                    HOLDOFF = formatDataValueReverse(ctrl.Text, 1)
                    sayac1 += 1
                ElseIf sayac1 = 5 Then
                    HORN_TIM = formatDataValueReverse(ctrl.Text, 1)

                    sayac1 += 4
                ElseIf sayac1 = 9 Then
                    ExerStartDay = formatDataValueReverse(ctrl.Text, 1)
                    sayac1 += 1
                ElseIf sayac1 = 10 Then
                    ' The "x10" argument gives this field a different scale from its neighbours,
                    ' which use 1.
                    ExerDuration = formatDataValueReverse(ctrl.Text, "x10")
                    sayac1 += 2
                ElseIf sayac1 = 12 Then
                    opmode3_01 = formatDataValueReverse(ctrl.Text, 1)
                    cevrilen1Opmode3_01 = LongToBinary(opmode3_01, 1)
                    cevrilen2Opmode3_01 = cevrilen1Opmode3_01.Substring(cevrilen1Opmode3_01.Length - 2, 2)

                    sayac1 += 5
                ElseIf sayac1 = 17 Then
                    MOD_ADDRESS = formatDataValueReverse(ctrl.Text, 1)
                    sayac1 += 3
                ElseIf sayac1 = 20 Then
                    MAX_RUNTIM = formatDataValueReverse(ctrl.Text, 1)
                    sayac1 += 1
                ElseIf sayac1 = 21 Then
                    CLK_ADJ = formatDataValueReverse(ctrl.Text, 1)
                    sayac1 += 3
                ElseIf sayac1 = 24 Then
                    crank_teeth_count = formatDataValueReverse(ctrl.Text, 1)
                    sayac1 += 2
                ElseIf sayac1 = 26 Then
                    fuel_pump_low_lim = formatDataValueReverse(ctrl.Text, 1)
                    sayac1 += 1
                ElseIf sayac1 = 27 Then
                    fuel_pump_high_lim = formatDataValueReverse(ctrl.Text, 1)
                    sayac1 += 1
                ElseIf sayac1 = 28 Then
                    OilPressSndFault = formatDataValueReverse(ctrl.Text, 1)

                    ' A value of 0 or 1 is padded by hand to "00" or "01", so the pair is always
                    ' two characters wide. Any other value goes through LongToBinary and keeps
                    ' only its last two characters.
                    If OilPressSndFault = 0 Or OilPressSndFault = 1 Then
                        ete = "0" & OilPressSndFault

                    Else
                        ' Reusing ete as the pair holder means this pair becomes the lowest two
                        ' bits of Sender_Fail0.
                        ete = LongToBinary(OilPressSndFault, 1)
                        ete = ete.Substring(ete.Length - 2, 2)
                    End If

                    sayac1 += 1

                ElseIf sayac1 = 29 Then
                    TempSndFault = formatDataValueReverse(ctrl.Text, 1)
                    If TempSndFault = 0 Or TempSndFault = 1 Then
                        sifir = "0" & TempSndFault
                    Else
                        sifir = LongToBinary(TempSndFault, 1)
                        sifir = sifir.Substring(sifir.Length - 2, 2)
                    End If

                    sayac1 += 1
                ElseIf sayac1 = 30 Then
                    FuelLevSndFault = formatDataValueReverse(ctrl.Text, 1)
                    If FuelLevSndFault = 0 Or FuelLevSndFault = 1 Then
                        oncekiKomut = "0" & FuelLevSndFault
                    Else
                        oncekiKomut = LongToBinary(FuelLevSndFault, 1)
                        oncekiKomut = oncekiKomut.Substring(oncekiKomut.Length - 2, 2)
                    End If

                    sayac1 += 1
                ElseIf sayac1 = 31 Then
                    OilTempSndFault = formatDataValueReverse(ctrl.Text, 1)

                    If OilTempSndFault = 0 Or OilTempSndFault = 1 Then

                        sonrakiKomut = "0" & OilTempSndFault
                    Else
                        sonrakiKomut = LongToBinary(OilTempSndFault, 1)
                        sonrakiKomut = sonrakiKomut.Substring(sonrakiKomut.Length - 2, 2)
                    End If

                    sayac1 += 5
                    ' The string is built with the oil-temperature pair first, then fuel level,
                    ' then temperature, then oil pressure as the lowest bits, and Convert.ToInt16
                    ' reads it in base 2. For example, "10" & "00" & "01" & "11" = "10000111" =
                    ' 135. Sender_Fail0 is only rebuilt when this fourth sender text box is
                    ' reached. With fewer text boxes it keeps its earlier value.
                    Sender_Fail0 = Convert.ToInt16(sonrakiKomut & oncekiKomut & sifir & ete, 2)

                End If


            ElseIf ctrl.GetType.ToString = "System.Windows.Forms.NumericUpDown" Then
                If sayac_Radio = 0 Then
                    opmode1_4 = formatDataValueReverse(ctrl.Text, 1)
                    sayac_Radio += 1

                ElseIf sayac_Radio = 1 Then
                    opmode1_7 = formatDataValueReverse(ctrl.Text, 1)
                    sayac_Radio += 1

                ElseIf sayac_Radio = 2 Then
                    opmode1_2 = formatDataValueReverse(ctrl.Text, 1)
                    sayac_Radio += 1

                ElseIf sayac_Radio = 3 Then
                    opmode1_5 = formatDataValueReverse(ctrl.Text, 1)
                    sayac_Radio += 1

                ElseIf sayac_Radio = 4 Then
                    ' opmode2_1 keeps only the last character of its LongToBinary form, so it adds
                    ' exactly one bit to OPMODE_2.
                    opmode2_1 = formatDataValueReverse(ctrl.Text, 1)

                    cevrilen1Opmode2_1 = LongToBinary(opmode2_1, 1)
                    cevrilen2Opmode2_1 = cevrilen1Opmode2_1.Substring(cevrilen1Opmode2_1.Length - 1, 1)
                    sayac_Radio += 1

                ElseIf sayac_Radio = 5 Then
                    opmode4_0 = formatDataValueReverse(ctrl.Text, 1)
                    sayac_Radio += 1

                ElseIf sayac_Radio = 6 Then
                    opmode2_0 = formatDataValueReverse(ctrl.Text, 1)
                    sayac_Radio += 1

                ElseIf sayac_Radio = 7 Then
                    opmode2_6 = formatDataValueReverse(ctrl.Text, 1)
                    sayac_Radio += 1

                ElseIf sayac_Radio = 8 Then
                    opmode4_4 = formatDataValueReverse(ctrl.Text, 1)
                    sayac_Radio += 1

                ElseIf sayac_Radio = 9 Then
                    opmode4_5 = formatDataValueReverse(ctrl.Text, 1)
                    sayac_Radio += 1

                ElseIf sayac_Radio = 10 Then
                    VOLT_HYST = formatDataValueReverse(ctrl.Text, 1)
                    sayac_Radio += 1

                ElseIf sayac_Radio = 11 Then
                    opmode2_5 = formatDataValueReverse(ctrl.Text, 1)
                    sayac_Radio += 1

                ElseIf sayac_Radio = 12 Then
                    opmode4_1 = formatDataValueReverse(ctrl.Text, 1)
                    sayac_Radio += 1

                ElseIf sayac_Radio = 13 Then
                    opmode5_5 = formatDataValueReverse(ctrl.Text, 1)
                    sayac_Radio += 1

                ElseIf sayac_Radio = 14 Then
                    opmode5_6 = formatDataValueReverse(ctrl.Text, 1)
                    sayac_Radio += 1

                ElseIf sayac_Radio = 15 Then
                    opmode5_4 = formatDataValueReverse(ctrl.Text, 1)
                    sayac_Radio += 1

                ElseIf sayac_Radio = 16 Then
                    ' Val takes the leading numeric part of the text and returns a Double. This
                    ' field therefore does not receive the raw string the way its neighbours do.
                    opmode3_6 = formatDataValueReverse((Val(ctrl.Text)), 1)
                    sayac_Radio += 1
                End If

            Else

            End If


        Next

        ' Both counters are reset because each page's positions start again at 0.
        sayac1 = 0
        sayac_Radio = 0
        For Each ctrl As Windows.Forms.Control In Me.TabControl1.TabPages.Item(1).Controls
            ' This page matches text boxes with Contains rather than an equality test. Any control
            ' whose type name contains the TextBox name is counted here.
            If ctrl.GetType.ToString.Contains("System.Windows.Forms.TextBox") Then


                If sayac1 = 0 Then
                    ' RATIO, OVERCURR, EXC_POWER and SC_OVERCURR hold the value together with the
                    ' loByte and hiByte results of that value in their LowByte and HighByte
                    ' members. All three are set together, so they stay consistent.
                    RATIO.Value = formatDataValueReverse(ctrl.Text, 1)

                    RATIO.LowByte = loByte(RATIO.Value)
                    RATIO.HighByte = hiByte(RATIO.Value)

                    sayac1 += 1
                ElseIf sayac1 = 1 Then
                    OVERCURR.Value = formatDataValueReverse(ctrl.Text, 1)

                    OVERCURR.LowByte = loByte(OVERCURR.Value)
                    OVERCURR.HighByte = hiByte(OVERCURR.Value)

                    sayac1 += 1

                ElseIf sayac1 = 2 Then
                    EXC_POWER.Value = formatDataValueReverse(ctrl.Text, 1)
                    EXC_POWER.LowByte = loByte(EXC_POWER.Value)
                    EXC_POWER.HighByte = hiByte(EXC_POWER.Value)
                    sayac1 += 1
                ElseIf sayac1 = 3 Then
                    OVL_TIMOUT = formatDataValueReverse(ctrl.Text, 1)
                    sayac1 += 1
                ElseIf sayac1 = 4 Then
                    ' MAINS_LOW, MAINS_HIGH, GEN_LOW and the sec_ voltage limits use the "x2"
                    ' scale argument.
                    MAINS_LOW = formatDataValueReverse(ctrl.Text, "x2")
                    sayac1 += 1
                ElseIf sayac1 = 5 Then
                    MAINS_HIGH = formatDataValueReverse(ctrl.Text, "x2")
                    sayac1 += 1
                ElseIf sayac1 = 6 Then
                    Mains_Freq_Low = formatDataValueReverse(ctrl.Text, "x1")
                    sayac1 += 1

                ElseIf sayac1 = 7 Then
                    Mains_Freq_High = formatDataValueReverse(ctrl.Text, "x1")
                    sayac1 += 1
                ElseIf sayac1 = 8 Then
                    GEN_LOW = formatDataValueReverse(ctrl.Text, "x2")
                    sayac1 += 1
                ElseIf sayac1 = 9 Then
                    ' The two GEN warnings and GEN_HIGH are instead formatted with factor 1 and
                    ' then divided by 2 here.
                    GEN_LOW_Warning = formatDataValueReverse(ctrl.Text, 1) / 2
                    sayac1 += 1
                ElseIf sayac1 = 10 Then
                    GEN_HIGH_Warning = formatDataValueReverse(ctrl.Text, 1) / 2
                    sayac1 += 1

                ElseIf sayac1 = 11 Then
                    GEN_HIGH = formatDataValueReverse(ctrl.Text, 1) / 2
                    sayac1 += 1
                ElseIf sayac1 = 12 Then
                    BAT_LOW = formatDataValueReverse(ctrl.Text, "x0.2")
                    sayac1 += 1
                ElseIf sayac1 = 13 Then
                    BAT_WARN = formatDataValueReverse(ctrl.Text, "x0.2")
                    sayac1 += 1
                ElseIf sayac1 = 14 Then
                    BAT_STOP = formatDataValueReverse(ctrl.Text, "x0.2")
                    sayac1 += 2


                ElseIf sayac1 = 16 Then
                    GC_TIM = formatDataValueReverse(ctrl.Text, 1)
                    sayac1 += 1
                ElseIf sayac1 = 17 Then
                    MC_TIM = formatDataValueReverse(ctrl.Text, 1)
                    sayac1 += 2
                ElseIf sayac1 = 19 Then
                    Reverse_Power_Warning = formatDataValueReverse(ctrl.Text, 1)
                    sayac1 += 1
                ElseIf sayac1 = 20 Then
                    Reverse_Power_Loaddump = formatDataValueReverse(ctrl.Text, 1)
                    sayac1 += 1
                ElseIf sayac1 = 21 Then
                    shed_low = formatDataValueReverse(ctrl.Text, 1)
                    sayac1 += 1

                ElseIf sayac1 = 22 Then
                    shed_high = formatDataValueReverse(ctrl.Text, 1)
                    sayac1 += 2

                ElseIf sayac1 = 24 Then
                    SC_OVERCURR.Value = formatDataValueReverse(ctrl.Text, 1)
                    SC_OVERCURR.LowByte = loByte(SC_OVERCURR.Value)
                    SC_OVERCURR.HighByte = hiByte(SC_OVERCURR.Value)
                    sayac1 += 1
                ElseIf sayac1 = 25 Then
                    sec_mains_low = formatDataValueReverse(ctrl.Text, "x2")
                    sayac1 += 1
                ElseIf sayac1 = 26 Then
                    sec_mains_high = formatDataValueReverse(ctrl.Text, "x2")
                    sayac1 += 1
                ElseIf sayac1 = 27 Then
                    sec_main_low_freq = formatDataValueReverse(ctrl.Text, "1")
                    sayac1 += 1
                ElseIf sayac1 = 28 Then
                    sec_main_high_freq = formatDataValueReverse(ctrl.Text, 1)
                    sayac1 += 1
                ElseIf sayac1 = 29 Then
                    sec_genset_low_volt_shut = formatDataValueReverse(ctrl.Text, "x2")
                    sayac1 += 1
                ElseIf sayac1 = 30 Then
                    sec_gen_low_volt_warn = formatDataValueReverse(ctrl.Text, "x2")
                    sayac1 += 1
                ElseIf sayac1 = 31 Then
                    sec_gen_high_volt_warn = formatDataValueReverse(ctrl.Text, "x2")
                    sayac1 += 1
                ElseIf sayac1 = 32 Then
                    sec_genset_high_volt_shut = formatDataValueReverse(ctrl.Text, "x2")
                    sayac1 += 1
                ElseIf sayac1 = 33 Then
                    ' The text is clamped to the range 0 to 255 before it is formatted. CInt
                    ' rounds text such as "12.6" to 13. Text that CInt cannot convert raises an
                    ' exception out of this method, because nothing here catches it.
                    Dim valueArr33 As String = ctrl.Text
                    If CInt(valueArr33) > 255 Then
                        valueArr33 = "255"

                    ElseIf CInt(valueArr33) < 0 Then
                        valueArr33 = "0"
                    End If
                    voltUnbalancedWarning = formatDataValueReverse(valueArr33, 1)

                    sayac1 += 1
                ElseIf sayac1 = 34 Then
                    Dim valueArr33 As String = ctrl.Text
                    If CInt(valueArr33) > 255 Then
                        valueArr33 = "255"

                    ElseIf CInt(valueArr33) < 0 Then
                        valueArr33 = "0"
                    End If
                    currUnbalancedWarning = formatDataValueReverse(valueArr33, 1)

                    sayac1 += 1

                End If

            ElseIf ctrl.GetType.ToString = "System.Windows.Forms.NumericUpDown" Then

                ' LINE_TIM uses the "x0.5" scale argument, and the two NumericUpDowns after it
                ' give OPMODE_4 bits 2 and 3.
                If sayac_Radio = 0 Then
                    LINE_TIM = formatDataValueReverse(ctrl.Text, "x0.5")

                    sayac_Radio += 1

                ElseIf sayac_Radio = 1 Then
                    opmode4_2 = formatDataValueReverse(ctrl.Text, 1)

                    sayac_Radio += 1
                ElseIf sayac_Radio = 2 Then
                    opmode4_3 = formatDataValueReverse(ctrl.Text, 1)

                    sayac_Radio += 1
                End If


            Else
            End If


        Next
        sayac1 = 0
        sayac_Radio = 0
        For Each ctrl As Windows.Forms.Control In Me.TabControl1.TabPages.Item(2).Controls
            If ctrl.GetType.ToString = "System.Windows.Forms.TextBox" Then


                ' Page 2 follows the same rule as page 0: the n-th text box feeds the n-th branch,
                ' whatever the gaps in the counter values. Text boxes after MTR_SPEED are ignored.
                If sayac1 = 0 Then

                    FR_L_STOP = formatDataValueReverse(ctrl.Text, 1)

                    sayac1 += 1
                ElseIf sayac1 = 1 Then
                    FR_L_WARN = formatDataValueReverse(ctrl.Text, 1)
                    sayac1 += 1
                ElseIf sayac1 = 2 Then
                    FR_H_WARN = formatDataValueReverse(ctrl.Text, 1)
                    sayac1 += 1

                ElseIf sayac1 = 3 Then
                    FR_H_STOP = formatDataValueReverse(ctrl.Text, 1)
                    sayac1 += 1
                ElseIf sayac1 = 4 Then
                    OIL_WARN = formatDataValueReverse(ctrl.Text, "x0.1")
                    sayac1 += 1
                ElseIf sayac1 = 5 Then
                    OIL_STOP = formatDataValueReverse(ctrl.Text, "x0.1")
                    sayac1 += 1
                ElseIf sayac1 = 6 Then
                    TEMP_WARN = formatDataValueReverse(ctrl.Text, 1)
                    sayac1 += 1
                ElseIf sayac1 = 7 Then
                    TEMP_STOP = formatDataValueReverse(ctrl.Text, 1)
                    sayac1 += 1
                ElseIf sayac1 = 8 Then
                    OIL_SENSOR = formatDataValueReverse(ctrl.Text, 1)

                    sayac1 += 1
                ElseIf sayac1 = 9 Then
                    TEMP_SENSOR = formatDataValueReverse(ctrl.Text, 1)

                    sayac1 += 1
                ElseIf sayac1 = 10 Then
                    HEAT_TEMP = formatDataValueReverse(ctrl.Text, 1)

                    sayac1 += 1
                ElseIf sayac1 = 11 Then
                    engine_start_delay = formatDataValueReverse(ctrl.Text, 1)

                    sayac1 += 1

                ElseIf sayac1 = 12 Then
                    PREH_TIM = formatDataValueReverse(ctrl.Text, 1)
                    sayac1 += 1
                ElseIf sayac1 = 13 Then
                    START_TIM = formatDataValueReverse(ctrl.Text, 1)
                    sayac1 += 1
                ElseIf sayac1 = 14 Then
                    ST_WT_TIM = formatDataValueReverse(ctrl.Text, 1)
                    sayac1 += 1
                ElseIf sayac1 = 15 Then
                    HEAT_TIM = formatDataValueReverse(ctrl.Text, 1)
                    sayac1 += 1
                ElseIf sayac1 = 16 Then
                    COOL_TIM = formatDataValueReverse(ctrl.Text, "x0.5")
                    sayac1 += 1
                ElseIf sayac1 = 17 Then
                    STOP_TIM = formatDataValueReverse(ctrl.Text, 1)
                    sayac1 += 1
                ElseIf sayac1 = 18 Then
                    STARTS = formatDataValueReverse(ctrl.Text, 1)
                    sayac1 += 1
                ElseIf sayac1 = 19 Then
                    choke_timer = formatDataValueReverse(ctrl.Text, 1)
                    sayac1 += 2


                ElseIf sayac1 = 21 Then
                    ' SERV_HOURS uses the "x50" scale argument.
                    SERV_HOURS = formatDataValueReverse(ctrl.Text, "x50")
                    sayac1 += 1
                ElseIf sayac1 = 22 Then
                    SERV_PER = formatDataValueReverse(ctrl.Text, 1)
                    sayac1 += 1
                ElseIf sayac1 = 23 Then
                    IDLE_TIM = formatDataValueReverse(ctrl.Text, 1)
                    sayac1 += 1
                ElseIf sayac1 = 24 Then
                    GAS_TIM = formatDataValueReverse(ctrl.Text, 1)
                    sayac1 += 1
                ElseIf sayac1 = 25 Then
                    low_fuel_warning = formatDataValueReverse(ctrl.Text, 1)
                    sayac1 += 1
                ElseIf sayac1 = 26 Then
                    low_fuel_shutdown = formatDataValueReverse(ctrl.Text, 1)
                    sayac1 += 1
                ElseIf sayac1 = 27 Then
                    fuel_consumption = formatDataValueReverse(ctrl.Text, 1)
                    sayac1 += 1
                    ' These two increments add 2, which takes the counter to the branch for 29.
                    sayac1 += 1
                ElseIf sayac1 = 29 Then
                    crank_cut_freq = formatDataValueReverse(ctrl.Text, "x0.1")
                    sayac1 += 3
                    opmode5_2 = getNthBit(FUEL_TIM_OR_OPMODE_5, 2, 0)
                    opmode5_3 = getNthBit(FUEL_TIM_OR_OPMODE_5, 3, 0)
                    opmode5_7 = getNthBit(FUEL_TIM_OR_OPMODE_5, 7, 0)
                ElseIf sayac1 = 32 Then
                    Low_Rpm_Shutdown = formatDataValueReverse(ctrl.Text, 1)
                    sayac1 += 1
                ElseIf sayac1 = 33 Then
                    Low_Rpm_Warning = formatDataValueReverse(ctrl.Text, 1)
                    sayac1 += 1
                ElseIf sayac1 = 34 Then
                    High_Rpm_Warning = formatDataValueReverse(ctrl.Text, 1)
                    sayac1 += 1

                ElseIf sayac1 = 35 Then
                    High_Rpm_Shutdown = formatDataValueReverse(ctrl.Text, 1)
                    sayac1 += 1

                ElseIf sayac1 = 36 Then
                    Fan_Temp_On = formatDataValueReverse(ctrl.Text, 1)
                    sayac1 += 1

                ElseIf sayac1 = 37 Then
                    Fan_Temp_Off = formatDataValueReverse(ctrl.Text, 1)

                    sayac1 += 1

                ElseIf sayac1 = 38 Then
                    High_Oil_Temp_Warning = formatDataValueReverse(ctrl.Text, 1)
                    sayac1 += 1

                ElseIf sayac1 = 39 Then
                    High_Oil_Temp_Shutdown = formatDataValueReverse(ctrl.Text, 1)
                    sayac1 += 1

                ElseIf sayac1 = 40 Then
                    OIL_TEMP_SENDER_TYPE = formatDataValueReverse(ctrl.Text, 1)

                    sayac1 += 1
                ElseIf sayac1 = 41 Then
                    sec_genset_low_freq_shut = formatDataValueReverse(ctrl.Text, 1)
                    sayac1 += 1
                ElseIf sayac1 = 42 Then
                    sec_genset_low_freq_warn = formatDataValueReverse(ctrl.Text, 1)
                    sayac1 += 1
                ElseIf sayac1 = 43 Then
                    sec_genset_high_freq_warn = formatDataValueReverse(ctrl.Text, 1)
                    sayac1 += 1
                ElseIf sayac1 = 44 Then
                    sec_genset_high_freq_shut = formatDataValueReverse(ctrl.Text, 1)
                    sayac1 += 1

                ElseIf sayac1 = 45 Then
                    SC_RPM_LOW_SHUT = formatDataValueReverse(ctrl.Text, 1)
                    sayac1 += 1
                ElseIf sayac1 = 46 Then
                    SC_RPM_lOW_WARN = formatDataValueReverse(ctrl.Text, 1)
                    sayac1 += 1
                ElseIf sayac1 = 47 Then
                    SC_RPM_HIGH_WARN = formatDataValueReverse(ctrl.Text, 1)
                    sayac1 += 1
                ElseIf sayac1 = 48 Then
                    SC_RPM_HIGH_SHUT = formatDataValueReverse(ctrl.Text, 1)
                    sayac1 += 2

                ElseIf sayac1 = 50 Then
                    CANSEL = formatDataValueReverse(ctrl.Text, 1)
                    sayac1 += 1
                ElseIf sayac1 = 51 Then
                    MTR_SPEED = formatDataValueReverse(ctrl.Text, 1)
                    sayac1 += 2
                End If

            ElseIf ctrl.GetType.ToString = "System.Windows.Forms.NumericUpDown" Then

                ' These NumericUpDowns give bit 0 of OPMODE_1, bits 1 and 0 of
                ' FUEL_TIM_OR_OPMODE_5, and bits 2 and 7 of OPMODE_3.
                If sayac_Radio = 0 Then

                    opmode1_0 = formatDataValueReverse(ctrl.Text, 1)

                    sayac_Radio += 1

                ElseIf sayac_Radio = 1 Then
                    opmode5_1 = formatDataValueReverse(ctrl.Text, 1)
                    sayac_Radio += 1
                ElseIf sayac_Radio = 2 Then
                    opmode5_0 = formatDataValueReverse(ctrl.Text, 1)
                    sayac_Radio += 1
                ElseIf sayac_Radio = 3 Then
                    opmode3_2 = formatDataValueReverse(ctrl.Text, 1)
                    sayac_Radio += 1
                ElseIf sayac_Radio = 4 Then
                    opmode3_7 = formatDataValueReverse(ctrl.Text, 1)

                    sayac_Radio += 1

                End If

            Else


            End If
        Next

        sayac1 = 0
        sayac_wk = 0
        sayac_Radio = 0

        ' Text boxes on this page are passed over. Only combo boxes are counted, in groups of four
        ' per WORKOUT entry, and sayac_wk is the entry index.
        For Each ctrl As Windows.Forms.Control In Me.TabControl1.TabPages.Item(3).Controls
            If ctrl.GetType.ToString = "System.Windows.Forms.TextBox" Then
            ElseIf ctrl.GetType.ToString = "System.Windows.Forms.ComboBox" Then
                Dim ctrl1 As ComboBox = ctrl
                ' In Visual Basic a local declared without an initializer inside a loop body keeps
                ' its value from one pass to the next. gt1 and gt2 set by earlier combo boxes are
                ' therefore still there when the second and fourth combo boxes of the group use
                ' them.
                Dim gt1, st1, gt2, st2 As Integer


                If sayac1 Mod 4 = 0 Then

                    ' The first and third combo boxes of a group give a multiple of 6, from
                    ' (SelectedIndex + 1) * 6. The second and fourth give their raw SelectedIndex.
                    gt1 = (ctrl1.SelectedIndex + 1) * 6
                ElseIf sayac1 Mod 4 = 1 Then
                    st2 = ctrl1.SelectedIndex
                ElseIf sayac1 Mod 4 = 2 Then
                    gt2 = (ctrl1.SelectedIndex + 1) * 6
                ElseIf sayac1 Mod 4 = 3 Then
                    st1 = ctrl1.SelectedIndex
                End If

                ' LowByte is completed at the second combo box and HighByte at the fourth. For
                ' example, selected indices 2, 3, 1, 4 give gt1 = 18 and st2 = 3, so LowByte = 21,
                ' then gt2 = 12 and st1 = 4, so HighByte = 16.
                If sayac1 Mod 4 = 1 Then
                    WORKOUT(sayac_wk).LowByte = gt1 + st2
                ElseIf sayac1 Mod 4 = 3 Then
                    WORKOUT(sayac_wk).HighByte = gt2 + st1
                    sayac_wk += 1
                End If

                sayac1 += 1

            End If
        Next

        ' The counter starts at 131, not 0. The four table ranges below are tested against 131 to
        ' 178, so the first text box on this page has position 131.
        sayac1 = 131
        For Each ctrl As Windows.Forms.Control In Me.TabControl1.TabPages.Item(4).Controls
            If ctrl.GetType.ToString = "System.Windows.Forms.TextBox" Then
                Dim tblValue As Double = 0
                ' Text that does not parse under the current culture counts as 0. The rounded
                ' value is then written back into the text box, so the user sees the normalised
                ' number.
                If Not Double.TryParse(ctrl.Text, tblValue) Then : tblValue = 0 : End If
                ' Math.Round rounds halves to even, so 2.5 becomes 2 and 3.5 becomes 4.
                ctrl.Text = Math.Round(tblValue)
                ' More than five characters means either a negative number or a value above the
                ' 16-bit range. The text is replaced with "0" or "65535" before Convert.ToInt64
                ' reads it.
                If ctrl.Text.Length > 5 Then
                    ctrl.Text = If(ctrl.Text.StartsWith("-"), "0", "65535")
                End If

                ' After the length guard, "70000" still has five characters, so this clamp turns
                ' it into 65535. Negative text of five characters or fewer, such as "-12", is set
                ' to 0 by the next test.
                If (Convert.ToInt64(ctrl.Text)) > 65535 Then
                    ctrl.Text = "65535"
                End If
                If (Convert.ToInt64(ctrl.Text)) < 0 Then
                    ctrl.Text = "0"
                End If
                ' Each table takes 12 text boxes, six entries in all, alternating Resistor and
                ' Value. Positions above 178 still move the counter but are not stored.
                If sayac1 >= 131 And sayac1 <= 142 Then

                    ' Example: position 136 is offset 5, so a1 = 2. The offset is odd, so the text
                    ' goes to OIL_TBL(2).Value.
                    Dim a1 As Integer = (sayac1 - 131) \ 2
                    If (sayac1 - 131) Mod 2 = 0 Then
                        OIL_TBL(a1).Resistor = formatDataValueReverse(ctrl.Text, 0)

                    Else
                        ' Only OIL_TBL values use the "x0.1" argument. The other three tables pass
                        ' 0 for both columns.
                        OIL_TBL(a1).Value = formatDataValueReverse(ctrl.Text, "x0.1")
                    End If
                ElseIf sayac1 >= 143 And sayac1 <= 154 Then
                    Dim a1 As Integer = (sayac1 - 143) \ 2

                    If (sayac1 - 143) Mod 2 = 0 Then
                        TEMP_TBL(a1).Resistor = formatDataValueReverse(ctrl.Text, 0)

                    Else
                        TEMP_TBL(a1).Value = formatDataValueReverse(ctrl.Text, 0)
                    End If

                ElseIf sayac1 >= 155 And sayac1 <= 166 Then
                    Dim a1 As Integer = (sayac1 - 155) \ 2
                    If (sayac1 - 155) Mod 2 = 0 Then
                        OIL_TMP_TBL(a1).Resistor = formatDataValueReverse(ctrl.Text, 0)

                    Else
                        OIL_TMP_TBL(a1).Value = formatDataValueReverse(ctrl.Text, 0)
                    End If
                ElseIf sayac1 >= 167 And sayac1 <= 178 Then
                    Dim a1 As Integer = (sayac1 - 167) \ 2
                    If (sayac1 - 167) Mod 2 = 0 Then
                        FUEL_LEV_SND_TBL(a1).Resistor = formatDataValueReverse(ctrl.Text, 0)

                    Else
                        FUEL_LEV_SND_TBL(a1).Value = formatDataValueReverse(ctrl.Text, 0)
                    End If


                End If

                sayac1 += 1

            End If
        Next
        Dim rP1x22A, rP1x22c4, rP2x22b3, rP3x22b7, rP3x22b6, relayBirlesimi As String
        rP1x22A = ""
        rP1x22c4 = ""
        rP2x22b3 = ""
        rP3x22b7 = ""
        rP3x22b6 = ""
        relayBirlesimi = ""
        sayac1 = 0
        ' The first 49 combo boxes form seven groups of seven, and group g fills INDEF_547(g) and
        ' INDEF(g). Combo boxes from position 49 onward fill RELAY_CNF starting at index 0.
        For Each ctrl As Windows.Forms.Control In Me.TabControl1.TabPages.Item(5).Controls
            If ctrl.GetType.ToString = "System.Windows.Forms.ComboBox" Then
                Dim ctrl1 As ComboBox = ctrl
                If sayac1 <= 48 Then
                    If sayac1 Mod 7 = 0 Then

                        ' The first combo box of each group is stored as its plain SelectedIndex,
                        ' for example position 14 goes to INDEF_547(2).
                        INDEF_547(sayac1 \ 7) = ctrl1.SelectedIndex
                    ElseIf sayac1 Mod 7 = 1 Then

                        ' The two combo boxes that become rP3x22b6 and rP3x22b7 are padded with
                        ' "000" and then cut to their last two characters, so each is always two
                        ' characters wide. The other cBIN results are used at whatever width cBIN
                        ' returns.
                        rP3x22b6 = "000" & cBIN(ctrl1.SelectedIndex)
                        rP3x22b6 = rP3x22b6.Substring(rP3x22b6.Length - 2, 2)

                    ElseIf sayac1 Mod 7 = 2 Then

                        rP3x22b7 = "000" & cBIN(ctrl1.SelectedIndex)
                        rP3x22b7 = rP3x22b7.Substring(rP3x22b7.Length - 2, 2)

                    ElseIf sayac1 Mod 7 = 3 Then

                        rP2x22b3 = cBIN(ctrl1.SelectedIndex)

                    ElseIf sayac1 Mod 7 = 4 Then


                        rP1x22c4 = cBIN(ctrl1.SelectedIndex)
                    ElseIf sayac1 Mod 7 = 5 Then


                        rP1x22A = cBIN(ctrl1.SelectedIndex)

                    ElseIf sayac1 Mod 7 = 6 Then

                        relayBirlesimi = cBIN(ctrl1.SelectedIndex)

                        ' The pieces are joined in the reverse of the combo order, so the last
                        ' combo box of the group gives the most significant bits. For example,
                        ' pieces "101", "1", "0", "1", "10", "01" make "1011011001", which is 729
                        ' in base 2.
                        INDEF(sayac1 \ 7) = Convert.ToInt16(relayBirlesimi & rP1x22A & rP1x22c4 & rP2x22b3 & rP3x22b7 & rP3x22b6, 2)


                    End If
                Else
                    RELAY_CNF(sayac1 - 49) = ctrl1.SelectedIndex
                End If
                sayac1 += 1

            End If
        Next

        ' Page 6's first text box carries a decimal value that is split into bytes 40 to 44. Its
        ' next seven text boxes are copied as plain strings.
        sayac1 = 0
        For Each ctrl As Windows.Forms.Control In Me.TabControl1.TabPages.Item(6).Controls
            If ctrl.GetType.ToString = "System.Windows.Forms.TextBox" Then
                If sayac1 = 0 Then

                    Dim str1 As String
                    str1 = ctrl.Text
                    ' A dot is turned into the current culture's decimal separator before
                    ' Convert.ToDecimal, which parses with the current culture.
                    If str1.Contains(".") Then
                        str1 = str1.Replace(".", Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)
                    End If
                    Dim deneme As Decimal
                    Dim sayiExt As Long
                    Try
                        ' The value is clamped to 0 to 999999.9 and then scaled by 100 into a
                        ' whole number. At the maximum, 99999990 still splits into fields that
                        ' each fit in a byte. Unreadable text gives 0 and resets the text box to
                        ' "0".
                        deneme = Convert.ToDecimal(str1)
                        If deneme < 0 Then

                            deneme = 0
                        ElseIf deneme > 999999.9 Then
                            deneme = 9999999 / 10
                        End If
                        sayiExt = Convert.ToInt64(deneme * 100)

                    Catch ex As Exception
                        sayiExt = 0
                        ctrl.Text = "0"

                    End Try


                    Dim DAYn, DAYnkalan, HOURn, HOURnkalan, MINn, MINnkalan As Integer
                    Dim WEEKn As Double
                    Dim SECn As Double
                    ' sayiExt is split by powers of two: a count of 1048576 units (DAYn), then of
                    ' 4096 (HOURn), then of 16 (MINn), leaving a remainder of 0 to 15 (MINnkalan).
                    ' Example: 123.45 gives 12345, which gives HOURn = 3 (12288), MINn = 3 and
                    ' MINnkalan = 9.
                    If sayiExt >= 1048576 Then
                        DAYn = sayiExt \ 1048576
                        WEEKn = sayiExt Mod 1048576
                        HOURn = (sayiExt - DAYn * 1048576) \ 4096
                        SECn = (sayiExt - DAYn * 1048576) Mod 4096
                        MINn = (sayiExt - DAYn * 1048576 - HOURn * 4096) \ 16
                        MINnkalan = (sayiExt - DAYn * 1048576 - HOURn * 4096) Mod 16
                    ElseIf (sayiExt >= 4096) And (sayiExt < 1048576) Then
                        DAYn = 0
                        HOURn = sayiExt \ 4096
                        SECn = sayiExt Mod 4096
                        MINn = (sayiExt - HOURn * 4096) \ 16
                        MINnkalan = (sayiExt - HOURn * 4096) Mod 16
                    ElseIf sayiExt < 4096 Then
                        DAYn = 0
                        HOURn = 0
                        SECn = 0
                        MINn = sayiExt \ 16
                        MINnkalan = sayiExt Mod 16
                    End If


                    ' SAniye is a 16-bit pattern of ones with its lowest MINnkalan bits cleared.
                    ' For the remainder 9 it is "1111111000000000", which gives HOURS_Byte41 = 254
                    ' and HOURS_Byte40 = 0.
                    Dim SAniye As String = ""
                    If MINnkalan = 0 Then
                        SAniye = "1111111111111111"
                    End If
                    If MINnkalan = 1 Then
                        SAniye = "1111111111111110"
                    End If
                    If MINnkalan = 2 Then
                        SAniye = "1111111111111100"
                    End If
                    If MINnkalan = 3 Then
                        SAniye = "1111111111111000"
                    End If
                    If MINnkalan = 4 Then
                        SAniye = "1111111111110000"
                    End If
                    If MINnkalan = 5 Then
                        SAniye = "1111111111100000"
                    End If
                    If MINnkalan = 6 Then
                        SAniye = "1111111111000000"
                    End If
                    If MINnkalan = 7 Then
                        SAniye = "1111111110000000"
                    End If
                    If MINnkalan = 8 Then
                        SAniye = "1111111100000000"
                    End If
                    If MINnkalan = 9 Then
                        SAniye = "1111111000000000"
                    End If
                    If MINnkalan = 10 Then
                        SAniye = "1111110000000000"
                    End If
                    If MINnkalan = 11 Then
                        SAniye = "1111100000000000"
                    End If
                    If MINnkalan = 12 Then
                        SAniye = "1111000000000000"
                    End If
                    If MINnkalan = 13 Then
                        SAniye = "1110000000000000"
                    End If
                    If MINnkalan = 14 Then
                        SAniye = "1100000000000000"
                    End If
                    If MINnkalan = 15 Then
                        SAniye = "1000000000000000"
                    End If
                    If MINnkalan = 16 Then
                        SAniye = "0000000000000000"
                    End If

                    HOURS_Byte41 = Convert.ToByte(SAniye.Substring(0, 8), 2)
                    HOURS_Byte40 = Convert.ToByte(SAniye.Substring(8, 8), 2)
                    ' The three count fields come straight from the division steps above. With
                    ' sayiExt at most 99999990, DAYn is at most 95, and HOURn and MINn are each at
                    ' most 255, so Convert.ToByte does not overflow.
                    If MINn > 0 Then
                        HOURS_Byte42 = Convert.ToByte(MINn)
                    Else
                        HOURS_Byte42 = 0
                    End If

                    If HOURn > 0 Then
                        HOURS_Byte43 = Convert.ToByte(HOURn)
                    Else
                        HOURS_Byte43 = 0
                    End If
                    If DAYn > 0 Then
                        HOURS_Byte44 = Convert.ToByte(DAYn)
                    Else
                        HOURS_Byte44 = 0
                    End If

                    If (OPMODE_1 And 64) > 0 Then
                        opmode1_6 = "1"
                    Else
                        opmode1_6 = "0"
                    End If

                    sayac1 += 1

                    ' Each OPMODE byte is rebuilt as an eight-character base-2 string with bit 7
                    ' first. Fields not assigned in this method, such as opmode1_1 and opmode1_3,
                    ' add whatever they already held. The rebuild runs only when page 6 has a
                    ' first text box.
                    OPMODE_1 = Convert.ToInt16(opmode1_7.ToString & opmode1_6.ToString & opmode1_5.ToString & opmode1_4.ToString & opmode1_3.ToString & opmode1_2.ToString & opmode1_1.ToString & opmode1_0.ToString, 2)
                    ' In OPMODE_2, bit 7 and bits 3 and 2 are fixed at 0. Bit 1 is the single
                    ' character kept in cevrilen2Opmode2_1.
                    OPMODE_2 = Convert.ToInt16("0" & opmode2_6.ToString & opmode2_5.ToString & opmode2_4.ToString & "00" & cevrilen2Opmode2_1 & opmode2_0.ToString, 2)
                    ' The two-character cevrilen2Opmode3_01 fills bits 1 and 0 of OPMODE_3. On the
                    ' same pattern, the next line puts cevrilen2Opmode4_67 in bits 7 and 6 of
                    ' OPMODE_4.
                    OPMODE_3 = Convert.ToInt16(opmode3_7.ToString & opmode3_6.ToString & opmode3_5.ToString & opmode3_4.ToString & opmode3_3.ToString & opmode3_2.ToString & cevrilen2Opmode3_01.ToString, 2)
                    OPMODE_4 = Convert.ToInt16(cevrilen2Opmode4_67 & opmode4_5.ToString & opmode4_4.ToString & opmode4_3.ToString & opmode4_2.ToString & opmode4_1.ToString & opmode4_0.ToString, 2)
                    ' Bits 2, 3 and 7 here are the values read back with getNthBit on page 2. The
                    ' rest come from page 0 and page 2 NumericUpDowns.
                    FUEL_TIM_OR_OPMODE_5 = Convert.ToInt16(opmode5_7.ToString & opmode5_6.ToString & opmode5_5.ToString & opmode5_4.ToString & opmode5_3.ToString & opmode5_2.ToString & opmode5_1.ToString & opmode5_0.ToString, 2)
                ElseIf sayac1 = 1 Then

                    ' The next six text boxes are stored as TELNO1 to TELNO6 and the one after
                    ' them as SIID. Their text is kept exactly as typed, without
                    ' formatDataValueReverse.
                    TELNO1 = ctrl.Text
                    sayac1 += 1
                ElseIf sayac1 = 2 Then
                    TELNO2 = ctrl.Text
                    sayac1 += 1
                ElseIf sayac1 = 3 Then
                    TELNO3 = ctrl.Text
                    sayac1 += 1
                ElseIf sayac1 = 4 Then
                    TELNO4 = ctrl.Text
                    sayac1 += 1
                ElseIf sayac1 = 5 Then
                    TELNO5 = ctrl.Text
                    sayac1 += 1
                ElseIf sayac1 = 6 Then
                    TELNO6 = ctrl.Text
                    sayac1 += 1
                ElseIf sayac1 = 7 Then
                    SIID = ctrl.Text
                    sayac1 += 1
                End If


            End If
        Next
        ' Called only after every page has been read, so it sees the complete set of fields,
        ' including the packed OPMODE bytes.
        overWriteProgramMessage527()
    End Sub
End Class
