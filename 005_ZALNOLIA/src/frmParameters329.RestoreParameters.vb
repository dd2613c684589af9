' Copies the values shown on the six tab pages of TabControl1 back into the fields the form shares
' with the rest of the program, running most numbers through formatDataValueReverse with a
' per-field scale tag. Each tab is walked once in the order its Controls collection yields its
' children, and a running counter decides which field each TextBox or ComboBox feeds, so a
' control's position, not its name, fixes its meaning. Some values are also split into low and
' high bytes, packed from combo selections into bit strings, or broken into hour-counter bytes.
' The tab 5 pass rebuilds the OPMODE bytes from single-bit fields set on earlier tabs, so the tabs
' must be read in the order shown, and overWriteProgramMessage527 runs last.
Option Strict Off
Option Explicit On
Partial Public Class frmParameters329
    Inherits Form

#Region "Kontrolör değerleri Ayarını Oku"
    ''' <summary>
    ''' Takes no arguments and returns nothing; its results are the field assignments. A TextBox
    ''' with empty or non-numeric text makes CDbl or Convert.ToInt64 throw, which stops the method
    ''' with the fields set so far already changed and the rest left as they were.
    ''' </summary>
    Private Sub restoreParameters()
        Dim bin1Sistem3 As String, bin2Sistem3 As String, bin1Sistem4 As String, bin2Sistem4 As String
        Dim bin3Sistem4 As String, bin4Sistem4 As String
        Dim bin1sistem5, bin1sistem5reversed, bin2sistem5reversed As String
        Dim param3_1, param2_1, param4_67 As String
        Dim ctrl As Control
        bin1sistem5 = "00" : bin1sistem5reversed = "00" : bin2sistem5reversed = "00"
        param2_1 = "00" : param3_1 = "00" : param4_67 = "00"


        Dim isReverse As Boolean = False
        ' counter is reset before each tab and advanced only for the control type that tab reads,
        ' so it counts matching controls, not all children of the page.
        Dim counter As Integer = 0
        ' progCounter indexes WORKOUT on tab 3 and moves on once per group of four combos.
        Dim progCounter As Integer = 0
        ' These carry values from one combo iteration to a later one in the same group of four on
        ' tab 3, which is why they live outside the loop.
        Dim rate1, txHr1, rate2, txHr2 As Integer
        '0.Sekme
        For Each ctrl In Me.TabControl1.TabPages(0).Controls
            ' The exact type-name match means only plain TextBox controls are counted here;
            ' labels, combos and any other child types are skipped without moving counter.
            Select Case ctrl.GetType.ToString()
                Case "System.Windows.Forms.TextBox"
                    ' The field each box feeds follows the order the Controls collection yields
                    ' the boxes, so adding, removing or reordering a TextBox on this tab shifts
                    ' every later field by one position.
                    If counter = 0 Then
                        lcd_contrast = formatDataValueReverse(CDbl(ctrl.Text), "1")
                        counter = counter + 1
                    ElseIf counter = 1 Then
                        secondaryLang = formatDataValueReverse(CDbl(ctrl.Text), "1")
                        counter = counter + 1
                    ElseIf counter = 2 Then
                        opmode1_4 = formatDataValueReverse(CDbl(ctrl.Text), "1")
                        counter = counter + 1
                    ElseIf counter = 3 Then
                        opmode4_67 = formatDataValueReverse(CDbl(ctrl.Text), "1")
                        ' LongToBinary turns the value into a digit string and only its last two
                        ' characters are kept; they become the two leading bits of OPMODE_4 near
                        ' the end of the method, which parses them base 2, so they must be 0 or 1.
                        cevrilen1Opmode4_67 = modFunctions.LongToBinary(CLng(opmode4_67), True)
                        cevrilen2Opmode4_67 = cevrilen1Opmode4_67.Substring(cevrilen1Opmode4_67.Length - 2, 2)
                        counter = counter + 1
                    ElseIf counter = 4 Then
                        HOLDOFF = formatDataValueReverse(CDbl(ctrl.Text), "1")
                        counter = counter + 1
                    ElseIf counter = 5 Then
                        HORN_TIM = formatDataValueReverse(CDbl(ctrl.Text), "1")
                        counter = counter + 1
                    ElseIf counter = 6 Then
                        opmode1_7 = formatDataValueReverse(CDbl(ctrl.Text), "1")
                        counter = counter + 1
                    ElseIf counter = 7 Then
                        opmode1_5 = formatDataValueReverse(CDbl(ctrl.Text), "1")
                        counter = counter + 1
                    ElseIf counter = 8 Then
                        ExerStartDay = formatDataValueReverse(CDbl(ctrl.Text), "1")
                        counter = counter + 1
                    ElseIf counter = 9 Then
                        ' ExerDuration uses the "x10" scale tag while its neighbours use "1", so
                        ' the tag belongs to the position as much as the target field does.
                        ExerDuration = formatDataValueReverse(CDbl(ctrl.Text), "x10")
                        counter = counter + 1
                    ElseIf counter = 10 Then
                        opmode2_1 = formatDataValueReverse(CDbl(ctrl.Text), "1")
                        ' Only the last character survives; it becomes bit 1 of OPMODE_2, so any
                        ' higher digits of opmode2_1 play no part in that byte.
                        cevrilen1Opmode2_1 = modFunctions.LongToBinary(opmode2_1, True)
                        cevrilen2Opmode2_1 = cevrilen1Opmode2_1.Substring(cevrilen1Opmode2_1.Length - 1, 1)
                        counter = counter + 1
                    ElseIf counter = 11 Then
                        opmode3_01 = formatDataValueReverse(CDbl(ctrl.Text), "1")
                        ' The last two characters become the two lowest bits of OPMODE_3, below
                        ' the six single-bit fields opmode3_7 to opmode3_2.
                        cevrilen1Opmode3_01 = modFunctions.LongToBinary(CLng(opmode3_01), True)
                        cevrilen2Opmode3_01 = cevrilen1Opmode3_01.Substring(cevrilen1Opmode3_01.Length - 2, 2)
                        counter = counter + 1
                    ElseIf counter = 12 Then
                        opmode4_0 = formatDataValueReverse(CDbl(ctrl.Text), "1")
                        counter = counter + 1
                    ElseIf counter = 13 Then
                        opmode2_0 = formatDataValueReverse(CDbl(ctrl.Text), "1")
                        counter = counter + 1
                    ElseIf counter = 14 Then
                        opmode2_6 = formatDataValueReverse(CDbl(ctrl.Text), "1")
                        counter = counter + 1
                    ElseIf counter = 15 Then
                        opmode2_7 = formatDataValueReverse(CDbl(ctrl.Text), "1")
                        counter = counter + 1
                    ElseIf counter = 16 Then
                        MOD_ADDRESS = formatDataValueReverse(CDbl(ctrl.Text), "1")
                        counter = counter + 1
                    ElseIf counter = 17 Then
                        CLK_ADJ = formatDataValueReverse(CDbl(ctrl.Text), "1")
                        counter = counter + 1
                    ElseIf counter = 18 Then
                        VOLT_HYST = formatDataValueReverse(CDbl(ctrl.Text), "1")
                        counter = counter + 1
                    ElseIf counter = 19 Then
                        opmode4_1 = formatDataValueReverse(CDbl(ctrl.Text), "1")
                        counter = counter + 1
                    ElseIf counter = 20 Then
                        MinReadyInput_Num_to_Transfer = formatDataValueReverse(CDbl(ctrl.Text), "1")
                        counter = counter + 1
                    ElseIf counter = 21 Then
                        NoBreak_Transfer_Enable = formatDataValueReverse(CDbl(ctrl.Text), "1")
                        counter = counter + 1
                    ElseIf counter = 22 Then
                        Max_Voltage_Difference = formatDataValueReverse(CDbl(ctrl.Text), "1")
                        counter = counter + 1
                    ElseIf counter = 23 Then
                        Max_Freq_Difference = formatDataValueReverse(CDbl(ctrl.Text), "1")
                        counter = counter + 1
                    ElseIf counter = 24 Then
                        Max_Phase_Angle_Difference = formatDataValueReverse(CDbl(ctrl.Text), "1")
                        counter = counter + 1
                    ElseIf counter = 25 Then
                        Sync_Fail_Timeout = formatDataValueReverse(CDbl(ctrl.Text), "1")
                        counter = counter + 1
                    ElseIf counter = 26 Then
                        contactor_timeout = formatDataValueReverse(CDbl(ctrl.Text), "1")
                        counter = counter + 1
                    ElseIf counter = 27 Then
                        opmode5_5 = formatDataValueReverse(CDbl(ctrl.Text), "1")
                        counter = counter + 1
                    ElseIf counter = 28 Then
                        ReadyByPassTimeout = formatDataValueReverse(CDbl(ctrl.Text), "1")
                        counter = counter + 1
                    ElseIf counter = 29 Then
                        CT_Location = formatDataValueReverse(CDbl(ctrl.Text), "1")
                        counter = counter + 1
                    ElseIf counter = 30 Then
                        PreTransferDelay = formatDataValueReverse(CDbl(ctrl.Text), "1")
                        counter = counter + 1
                    ElseIf counter = 31 Then
                        Genset1MaxRunTime = formatDataValueReverse(CDbl(ctrl.Text), "1")
                        counter = counter + 1
                    ElseIf counter = 32 Then
                        Genset2MaxRunTime = formatDataValueReverse(CDbl(ctrl.Text), "1")
                        counter = counter + 1
                    End If
            End Select
        Next

        '1.sekme
        counter = 0
        ' Tab 1 reads its TextBoxes in Controls order the same way; the counter restarts at 0 so
        ' positions here are independent of tab 0.
        For Each ctrl In Me.TabControl1.TabPages(1).Controls
            ' Unlike tabs 0 and 2, this is a substring test on the type name rather than an exact
            ' match.
            If ctrl.GetType.ToString.Contains("System.Windows.Forms.TextBox") Then
                If counter = 0 Then
                    RATIO.Value = formatDataValueReverse(CDbl(ctrl.Text), "1")
                    ' RATIO keeps the converted value and also its two bytes from loByte and
                    ' hiByte; CInt rounds the Double first, halves going to the even neighbour, so
                    ' 2.5 becomes 2 before splitting.
                    RATIO.LowByte = loByte(CInt(RATIO.Value))
                    RATIO.HighByte = hiByte(CInt(RATIO.Value))
                    counter = counter + 1
                ElseIf counter = 1 Then
                    OVERCURR.Value = formatDataValueReverse(CDbl(ctrl.Text), "1")
                    OVERCURR.LowByte = loByte(CInt(OVERCURR.Value))
                    OVERCURR.HighByte = hiByte(CInt(OVERCURR.Value))
                    counter = counter + 1
                ElseIf counter = 2 Then
                    EXC_POWER.Value = formatDataValueReverse(CDbl(ctrl.Text), "1")
                    EXC_POWER.LowByte = loByte(CInt(EXC_POWER.Value))
                    EXC_POWER.HighByte = hiByte(CInt(EXC_POWER.Value))
                    counter = counter + 1
                ElseIf counter = 3 Then
                    OVL_TIMOUT = formatDataValueReverse(CDbl(ctrl.Text), "1")
                    counter = counter + 1
                ElseIf counter = 4 Then
                    Multi_Genset_Fault = formatDataValueReverse(CDbl(ctrl.Text), "1")
                    counter = counter + 1
                ElseIf counter = 5 Then
                    ' Voltage limits here use the "x2" tag; moving a box to another position would
                    ' apply the wrong scale as well as the wrong target.
                    MAINS_LOW = formatDataValueReverse(CDbl(ctrl.Text), "x2")
                    counter = counter + 1
                ElseIf counter = 6 Then
                    MAINS_HIGH = formatDataValueReverse(CDbl(ctrl.Text), "x2")
                    counter = counter + 1
                ElseIf counter = 7 Then
                    Mains_Freq_Low = formatDataValueReverse(CDbl(ctrl.Text), "1")
                    counter = counter + 1
                ElseIf counter = 8 Then
                    Mains_Freq_High = formatDataValueReverse(CDbl(ctrl.Text), "1")
                    counter = counter + 1
                ElseIf counter = 9 Then
                    GEN_LOW = formatDataValueReverse(CDbl(ctrl.Text), "x2")
                    counter = counter + 1
                ElseIf counter = 10 Then
                    ' This and the next two fields are converted with tag "1" and then halved with
                    ' floating division, so a converted 230 becomes 115; GEN_LOW just above uses
                    ' the "x2" tag instead, and each formula stays tied to its position.
                    GEN_LOW_Warning = formatDataValueReverse(CDbl(ctrl.Text), "1") / 2
                    counter = counter + 1
                ElseIf counter = 11 Then
                    GEN_HIGH_Warning = formatDataValueReverse(CDbl(ctrl.Text), "1") / 2
                    counter = counter + 1
                ElseIf counter = 12 Then
                    GEN_HIGH = formatDataValueReverse(CDbl(ctrl.Text), "1") / 2
                    counter = counter + 1
                ElseIf counter = 13 Then
                    ' Battery thresholds use the "x0.2" tag, and LINE_TIM below uses "x0.5".
                    BAT_LOW = formatDataValueReverse(CDbl(ctrl.Text), "x0.2")
                    counter = counter + 1
                ElseIf counter = 14 Then
                    BAT_WARN = formatDataValueReverse(CDbl(ctrl.Text), "x0.2")
                    counter = counter + 1
                ElseIf counter = 15 Then
                    BAT_STOP = formatDataValueReverse(CDbl(ctrl.Text), "x0.2")
                    counter = counter + 1
                ElseIf counter = 16 Then
                    LINE_TIM = formatDataValueReverse(CDbl(ctrl.Text), "x0.5")
                    counter = counter + 1
                ElseIf counter = 17 Then
                    GC_TIM = formatDataValueReverse(CDbl(ctrl.Text), "1")
                    counter = counter + 1
                ElseIf counter = 18 Then
                    MC_TIM = formatDataValueReverse(CDbl(ctrl.Text), "1")
                    counter = counter + 1
                ElseIf counter = 19 Then
                    opmode4_2 = formatDataValueReverse(CDbl(ctrl.Text), "1")
                    counter = counter + 1
                ElseIf counter = 20 Then
                    Reverse_Power_Warning = formatDataValueReverse(CDbl(ctrl.Text), "1")
                    counter = counter + 1
                ElseIf counter = 21 Then
                    Reverse_Power_Loaddump = formatDataValueReverse(CDbl(ctrl.Text), "1")
                    counter = counter + 1
                ElseIf counter = 22 Then
                    shed_low = formatDataValueReverse(CDbl(ctrl.Text), "1")
                    counter = counter + 1
                ElseIf counter = 23 Then
                    shed_high = formatDataValueReverse(CDbl(ctrl.Text), "1")
                    counter = counter + 1
                ElseIf counter = 24 Then
                    opmode4_3 = formatDataValueReverse(CDbl(ctrl.Text), "1")
                    counter = counter + 1
                ElseIf counter = 25 Then
                    SC_OVERCURR.Value = formatDataValueReverse(CDbl(ctrl.Text), "1")
                    ' SC_OVERCURR is split into low and high bytes the same way as RATIO, OVERCURR
                    ' and EXC_POWER.
                    SC_OVERCURR.LowByte = loByte(CInt(SC_OVERCURR.Value))
                    SC_OVERCURR.HighByte = hiByte(CInt(SC_OVERCURR.Value))
                    counter = counter + 1
                ElseIf counter = 26 Then
                    sec_mains_low = formatDataValueReverse(CDbl(ctrl.Text), "x2")
                    counter = counter + 1
                ElseIf counter = 27 Then
                    sec_mains_high = formatDataValueReverse(CDbl(ctrl.Text), "x2")
                    counter = counter + 1
                ElseIf counter = 28 Then
                    ' The frequency fields here use the tag "x1", spelled differently from the "1"
                    ' used elsewhere; how each spelling is handled is decided inside
                    ' formatDataValueReverse.
                    sec_main_low_freq = formatDataValueReverse(CDbl(ctrl.Text), "x1")
                    counter = counter + 1
                ElseIf counter = 29 Then
                    sec_main_high_freq = formatDataValueReverse(CDbl(ctrl.Text), "x1")
                    counter = counter + 1
                ElseIf counter = 30 Then
                    sec_genset_low_volt_shut = formatDataValueReverse(CDbl(ctrl.Text), "x2")
                    counter = counter + 1
                ElseIf counter = 31 Then
                    sec_gen_low_volt_warn = formatDataValueReverse(CDbl(ctrl.Text), "x2")
                    counter = counter + 1
                ElseIf counter = 32 Then
                    sec_gen_high_volt_warn = formatDataValueReverse(CDbl(ctrl.Text), "x2")
                    counter = counter + 1
                ElseIf counter = 33 Then
                    sec_genset_high_volt_shut = formatDataValueReverse(CDbl(ctrl.Text), "x2")
                    counter = counter + 1
                End If
            End If
        Next

        '2.Sekme
        counter = 0
        ' Tab 2 maps its TextBoxes by position with an exact type-name match, like tab 0.
        For Each ctrl In Me.TabControl1.TabPages(2).Controls
            Select Case ctrl.GetType.ToString()
                Case "System.Windows.Forms.TextBox"
                    If counter = 0 Then
                        FR_L_STOP = formatDataValueReverse(CDbl(ctrl.Text), "1")
                        counter = counter + 1
                    ElseIf counter = 1 Then
                        FR_L_WARN = formatDataValueReverse(CDbl(ctrl.Text), "1")
                        counter = counter + 1
                    ElseIf counter = 2 Then
                        FR_H_WARN = formatDataValueReverse(CDbl(ctrl.Text), "1")
                        counter = counter + 1
                    ElseIf counter = 3 Then
                        FR_H_STOP = formatDataValueReverse(CDbl(ctrl.Text), "1")
                        counter = counter + 1
                    ElseIf counter = 4 Then
                        engine_start_delay = formatDataValueReverse(CDbl(ctrl.Text), "1")
                        counter = counter + 1
                    ElseIf counter = 5 Then
                        HEAT_TIM = formatDataValueReverse(CDbl(ctrl.Text), "1")
                        counter = counter + 1
                    ElseIf counter = 6 Then
                        COOL_TIM = formatDataValueReverse(CDbl(ctrl.Text), "1")
                        counter = counter + 1
                    ElseIf counter = 7 Then
                        STOP_TIM = formatDataValueReverse(CDbl(ctrl.Text), "1")
                        counter = counter + 1
                    ElseIf counter = 8 Then
                        ' SERV_HOURS is the only field on this tab with the "x50" tag.
                        SERV_HOURS = formatDataValueReverse(CDbl(ctrl.Text), "x50")
                        counter = counter + 1
                    ElseIf counter = 9 Then
                        SERV_PER = formatDataValueReverse(CDbl(ctrl.Text), "1")
                        counter = counter + 1
                    ElseIf counter = 10 Then
                        sec_genset_low_freq_shut = formatDataValueReverse(CDbl(ctrl.Text), "1")
                        counter = counter + 1
                    ElseIf counter = 11 Then
                        sec_genset_low_freq_warn = formatDataValueReverse(CDbl(ctrl.Text), "1")
                        counter = counter + 1
                    ElseIf counter = 12 Then
                        sec_genset_high_freq_warn = formatDataValueReverse(CDbl(ctrl.Text), "1")
                        counter = counter + 1
                    ElseIf counter = 13 Then
                        sec_genset_high_freq_shut = formatDataValueReverse(CDbl(ctrl.Text), "1")
                        counter = counter + 1
                    ElseIf counter = 14 Then
                        SC_RPM_LOW_SHUT = formatDataValueReverse(CDbl(ctrl.Text), "1")
                        counter = counter + 1
                    ElseIf counter = 15 Then
                        SC_RPM_lOW_WARN = formatDataValueReverse(CDbl(ctrl.Text), "1")
                        counter = counter + 1
                    ElseIf counter = 16 Then
                        SC_RPM_HIGH_WARN = formatDataValueReverse(CDbl(ctrl.Text), "1")
                        counter = counter + 1
                    ElseIf counter = 17 Then
                        SC_RPM_HIGH_SHUT = formatDataValueReverse(CDbl(ctrl.Text), "1")
                        counter = counter + 1
                    ElseIf counter = 18 Then
                        StartRequestTimer = formatDataValueReverse(CDbl(ctrl.Text), "1")
                        counter = counter + 1
                    End If
            End Select
        Next

        '3.Sekme
        counter = 0
        progCounter = 0
        ' Tab 3 fills WORKOUT from combo selections only; text boxes on this page carry no value
        ' into the fields.
        For Each ctrl In Me.TabControl1.TabPages(3).Controls
            Select Case ctrl.GetType.ToString()
                ' TextBoxes are matched with an empty case so they neither feed WORKOUT nor
                ' advance counter.
                Case "System.Windows.Forms.TextBox"
                Case "System.Windows.Forms.ComboBox"
                    Dim combo As ComboBox = CType(ctrl, ComboBox)
                    ' Combos come in groups of four, read as counter Mod 4: the first and third
                    ' give a rate, the second and fourth an index added to it.
                    If (counter Mod 4 = 0) Then
                        ' The rate is the selected position plus one, times six: index 2 gives 18,
                        ' and a combo with nothing selected (index -1) gives 0.
                        rate1 = (combo.SelectedIndex + 1) * 6
                    ElseIf (counter Mod 4 = 1) Then
                        txHr1 = combo.SelectedIndex
                    ElseIf (counter Mod 4 = 2) Then
                        rate2 = (combo.SelectedIndex + 1) * 6
                    ElseIf (counter Mod 4 = 3) Then
                        txHr2 = combo.SelectedIndex
                    End If
                    ' The low byte is written after the second combo of a group and the high byte
                    ' after the fourth; with indices 3, 2, 0, 5 the group yields LowByte 4*6+2 =
                    ' 26 and HighByte 1*6+5 = 11.
                    If (counter Mod 4 = 1) Then
                        WORKOUT(progCounter).LowByte = rate1 + txHr1
                    ElseIf (counter Mod 4 = 3) Then
                        WORKOUT(progCounter).HighByte = rate2 + txHr2
                        ' WORKOUT needs one entry per group of four combos on the page; an index
                        ' past its end throws.
                        progCounter = progCounter + 1
                    End If
                    counter = counter + 1
            End Select
        Next

        '4.Sekme
        bin1Sistem3 = ""
        bin2Sistem3 = ""
        bin1Sistem4 = ""
        bin2Sistem4 = ""
        bin3Sistem4 = ""
        bin4Sistem4 = ""
        counter = 0
        ' Tab 4 counts only ComboBoxes, so any other control on the page leaves the grouping
        ' unchanged.
        For Each ctrl In Me.TabControl1.TabPages(4).Controls
            Select Case ctrl.GetType.ToString()
                Case "System.Windows.Forms.ComboBox"
                    Dim combo As ComboBox = CType(ctrl, ComboBox)
                    ' The first 56 combos (counter 0 to 55) form eight groups of seven, numbered
                    ' counter \ 7; every later combo goes to RELAY_CNF.
                    If counter <= 55 Then
                        Select Case counter Mod 7
                            Case 0
                                ' The first combo of each group stores its raw selected index, so
                                ' combo 7 (counter 7) fills INDEF_547(1).
                                INDEF_547(counter \ 7) = combo.SelectedIndex
                            Case 1
                                ' Prefixing "000" guarantees at least two characters even for a
                                ' short or empty cBIN result, and Substring keeps only the last
                                ' two, so each of these two combos adds exactly two bits; if cBIN
                                ' returns "1", "0001" trims to "01".
                                bin1Sistem3 = "000" & cBIN(combo.SelectedIndex)
                                bin1Sistem3 = bin1Sistem3.Substring(bin1Sistem3.Length() - 2, 2)
                            Case 2
                                bin2Sistem3 = "000" & cBIN(combo.SelectedIndex)
                                bin2Sistem3 = bin2Sistem3.Substring(bin2Sistem3.Length() - 2, 2)
                            Case 3
                                ' These three pieces are used at their full length, so their bit
                                ' width depends on what cBIN returns; a longer piece shifts every
                                ' piece to its left higher in the packed value.
                                bin1Sistem4 = cBIN(combo.SelectedIndex)
                            Case 4
                                bin2Sistem4 = cBIN(combo.SelectedIndex)
                            Case 5
                                bin3Sistem4 = cBIN(combo.SelectedIndex)
                                ' On the sixth combo of a group the pieces are joined highest
                                ' first and parsed base 2 into INDEF(group); counter 12 writes
                                ' INDEF(1). The joined text must be binary digits and no more than
                                ' 16 of them, and 16 digits with a leading 1 give a negative
                                ' Int16.
                                INDEF(counter \ 7) = Convert.ToInt16(bin4Sistem4 & bin3Sistem4 & bin2Sistem4 & bin1Sistem4 & bin2Sistem3 & bin1Sistem3, 2)
                        End Select
                    Else
                        ' The 57th combo (counter 56) fills RELAY_CNF(0), the next RELAY_CNF(1),
                        ' and so on.
                        RELAY_CNF(counter - 56) = combo.SelectedIndex
                    End If
                    counter = counter + 1
            End Select
        Next

        '5.Sekme
        counter = 0
        ' Tab 5 counts TextBoxes: the first holds the hour counter, the next seven are copied as
        ' text.
        For Each ctrl In Me.TabControl1.TabPages(5).Controls
            Select Case ctrl.GetType.ToString()
                Case "System.Windows.Forms.TextBox"
                    If counter = 0 Then
                        ' The hour text is parsed as a whole number and multiplied by 100 before
                        ' it is split into bytes.
                        Dim newHOURS As Long = Convert.ToInt64(ctrl.Text)
                        newHOURS = newHOURS * 100
                        Dim a1, a3, a5 As Integer
                        Dim a2, a4, a6 As Double
                        ' The value is split by powers of two: 1048576 is 2^20, 4096 is 2^12 and
                        ' 16 is 2^4, so a1 holds bits 20 and up, a3 bits 12 to 19, a5 bits 4 to 11
                        ' and a6 bits 0 to 3. For 50 hours, 5000 takes the middle branch: a3 = 1,
                        ' remainder 904, a5 = 56, a6 = 8.
                        If newHOURS >= 1048576 Then
                            a1 = newHOURS \ 1048576
                            a2 = newHOURS Mod 1048576
                            a3 = (newHOURS - a1 * 1048576) \ 4096
                            a4 = (newHOURS - a1 * 1048576) Mod 4096
                            a5 = (newHOURS - a1 * 1048576 - a3 * 4096) \ 16
                            a6 = (newHOURS - a1 * 1048576 - a3 * 4096) Mod 16

                        ElseIf ((newHOURS >= 4096) And (newHOURS < 1048576)) Then
                            a3 = newHOURS \ 4096
                            a4 = newHOURS Mod 4096
                            a5 = (newHOURS - a3 * 4096) \ 16
                            a6 = (newHOURS - a3 * 4096) Mod 16

                        ElseIf (newHOURS < 4096) Then
                            a5 = newHOURS \ 16
                            a6 = newHOURS Mod 16

                        End If

                        ' a6 selects a 16-character pattern with a6 trailing zeros and ones
                        ' everywhere else; a6 = 3 gives thirteen ones followed by three zeros.
                        Dim BinaryDegeri As String = ""
                        If a6 = 0 Then
                            BinaryDegeri = "1111111111111111"
                        End If

                        If a6 = 1 Then
                            BinaryDegeri = "1111111111111110"
                        End If

                        If a6 = 2 Then
                            BinaryDegeri = "1111111111111100"
                        End If

                        If a6 = 3 Then
                            BinaryDegeri = "1111111111111000"
                        End If

                        If a6 = 4 Then
                            BinaryDegeri = "1111111111110000"
                        End If

                        If a6 = 5 Then
                            BinaryDegeri = "1111111111100000"
                        End If

                        If a6 = 6 Then
                            BinaryDegeri = "1111111111000000"
                        End If

                        If a6 = 7 Then
                            BinaryDegeri = "1111111110000000"
                        End If

                        If a6 = 8 Then
                            BinaryDegeri = "1111111100000000"
                        End If

                        If a6 = 9 Then
                            BinaryDegeri = "1111111000000000"
                        End If

                        If a6 = 10 Then
                            BinaryDegeri = "1111110000000000"
                        End If

                        If a6 = 11 Then
                            BinaryDegeri = "1111100000000000"
                        End If

                        If a6 = 12 Then
                            BinaryDegeri = "1111000000000000"
                        End If

                        If a6 = 13 Then
                            BinaryDegeri = "1110000000000000"
                        End If

                        If a6 = 14 Then
                            BinaryDegeri = "1100000000000000"
                        End If

                        If a6 = 15 Then
                            BinaryDegeri = "1000000000000000"
                        End If
                        If a6 = 16 Then
                            BinaryDegeri = "0000000000000000"
                        End If

                        ' The pattern's first eight characters become HOURS_Byte40 and the last
                        ' eight HOURS_Byte41; in the 50-hour example "1111111100000000" gives 255
                        ' and 0. If a6 matched no case, as with negative hours, the pattern stays
                        ' empty and Substring throws.
                        HOURS_Byte40 = CByte(Convert.ToInt16(BinaryDegeri.Substring(0, 8), 2))
                        HOURS_Byte41 = CByte(Convert.ToInt16(BinaryDegeri.Substring(8, 8), 2))

                        ' For non-negative input a5 and a3 are each at most 255 because they come
                        ' from remainders below 4096 and 1048576, so Convert.ToByte cannot
                        ' overflow for them; in the example HOURS_Byte42 is 56 and HOURS_Byte43 is
                        ' 1.
                        If a5 > 0 Then
                            HOURS_Byte42 = System.Convert.ToByte(a5)
                        Else
                            HOURS_Byte42 = 0
                        End If

                        If a3 > 0 Then
                            HOURS_Byte43 = System.Convert.ToByte(a3)
                        Else
                            HOURS_Byte43 = 0
                        End If

                        ' a1 has no upper bound: hours of 2684355 or more make the product reach
                        ' 2^28, a1 reaches 256, and Convert.ToByte throws an OverflowException.
                        If a1 > 0 Then
                            HOURS_Byte44 = System.Convert.ToByte(a1)
                        Else
                            HOURS_Byte44 = 0
                        End If
                        ' counter is advanced inside this branch, so the OPMODE packing below runs
                        ' only once per call, while handling the first TextBox.
                        counter = counter + 1

                        ' Each OPMODE byte is built as an eight-character string, bit 7 first, and
                        ' parsed base 2; every part must render as "0" or "1", or Convert throws.
                        ' Several parts were set on tabs 0 and 1, so this must run after those
                        ' loops, and without a TextBox on tab 5 the OPMODE fields are not rebuilt.
                        OPMODE_1 = Convert.ToInt16(opmode1_7.ToString & opmode1_6.ToString & opmode1_5.ToString & opmode1_4.ToString _
                                                   & opmode1_3.ToString & opmode1_2.ToString & opmode1_1.ToString & opmode1_0.ToString, 2)
                        ' Bits 3 and 2 of OPMODE_2 are fixed at 0 here; bit 1 comes from the last
                        ' digit kept from opmode2_1 on tab 0.
                        OPMODE_2 = Convert.ToInt16(opmode2_7.ToString & opmode2_6.ToString & opmode2_5.ToString & opmode2_4.ToString _
                                                   & "00" & cevrilen2Opmode2_1 & opmode2_0.ToString, 2)

                        OPMODE_3 = Convert.ToInt16(opmode3_7.ToString & opmode3_6.ToString & opmode3_5.ToString & opmode3_4.ToString _
                                                   & opmode3_3.ToString & opmode3_2.ToString & cevrilen2Opmode3_01.ToString, 2)

                        ' The two characters kept from opmode4_67 form bits 7 and 6, and opmode4_2
                        ' and opmode4_3 come from tab 1.
                        OPMODE_4 = Convert.ToInt16(cevrilen2Opmode4_67 & opmode4_5.ToString & opmode4_4.ToString _
                                                   & opmode4_3.ToString & opmode4_2.ToString & opmode4_1.ToString & opmode4_0.ToString, 2)

                        FUEL_TIM_OR_OPMODE_5 = Convert.ToInt16(opmode5_7.ToString & opmode5_6.ToString & opmode5_5.ToString & opmode5_4.ToString _
                                                   & opmode5_3.ToString & opmode5_2.ToString & opmode5_1.ToString & opmode5_0.ToString, 2)

                    ElseIf counter = 1 Then
                        ' TELNO1 to TELNO6 and SIID take the box text unchanged, in box order,
                        ' with no numeric parsing.
                        TELNO1 = ctrl.Text
                        counter = counter + 1
                    ElseIf counter = 2 Then
                        TELNO2 = ctrl.Text
                        counter = counter + 1
                    ElseIf counter = 3 Then
                        TELNO3 = ctrl.Text
                        counter = counter + 1
                    ElseIf counter = 4 Then
                        TELNO4 = ctrl.Text
                        counter = counter + 1
                    ElseIf counter = 5 Then
                        TELNO5 = ctrl.Text
                        counter = counter + 1
                    ElseIf counter = 6 Then
                        TELNO6 = ctrl.Text
                        counter = counter + 1
                    ElseIf counter = 7 Then
                        SIID = ctrl.Text
                        counter = counter + 1
                    End If
            End Select
        Next

        ' overWriteProgramMessage527 runs only after every tab has been read, so it sees all the
        ' values assigned above.
        overWriteProgramMessage527()
    End Sub
#End Region

End Class
