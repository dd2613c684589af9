' Reads the values shown on the parameter form's tab pages back into the class's shared parameter
' fields and tables, then starts the overwrite step. Each tab page is walked in its
' control-collection order, and a counter that only advances on matching controls decides which
' field each control fills. Text is converted through formatDataValueReverse, usually with the
' type entry at the same counter position. Single flag digits are gathered first and then packed
' into OPMODE_1, OPMODE_2 and OPMODE_3 by joining binary digit strings. The order of controls on
' each page must therefore match the counter cases below.
Imports System.IO.Ports
Partial Public Class frmParameter527
    Inherits Form

    ''' <summary>
    ''' Works only by side effect: it returns nothing and writes shared fields and arrays. Each page
    ''' loop resets ctr, so every page's cases count from that page's first matching control.
    ''' </summary>
    Private Sub restoreParameters307()
        Dim b1 As String, b2 As String, b3 As String, b4 As String, b5 As String, b6 As String
        Dim tempControl As Control, tempControl2 As Control

        Dim cmb1 As ComboBox
        Dim ctr As Integer = 0
        Dim k As Integer = 0
        Dim wb1 As Integer, wb2 As Integer, wb3 As Integer, wb4 As Integer

        ' Only TextBoxes move ctr on this page, so labels between them do not shift the mapping.
        ' The nth TextBox always lands in case n.
        For Each tempControl In Me.TabControl1.TabPages(0).Controls
            ' The full runtime type name is compared, so a control of a class derived from TextBox
            ' has a different name and is skipped.
            If tempControl.GetType().ToString() = "System.Windows.Forms.TextBox" Then
                If ctr = 0 Then
                    RATIO.Value = formatDataValueReverse(tempControl.Text, programTypes(ctr))
                    ' The value is kept together with its low and high bytes from loByte and
                    ' hiByte, so later code can use either the whole value or its two bytes.
                    RATIO.LowByte = loByte(RATIO.Value)
                    RATIO.HighByte = hiByte(RATIO.Value)
                    ctr += 1
                ElseIf ctr = 1 Then
                    opmode2_23 = formatDataValueReverse(tempControl.Text, programTypes(ctr))
                    cevrilen1Opmode2_23 = LongToBinary(opmode2_23, True)
                    ' Only the last two characters of LongToBinary's string are kept. They fill
                    ' the two-character slot in the OPMODE_2 digit string built below.
                    cevrilen2Opmode2_23 = cevrilen1Opmode2_23.Substring(cevrilen1Opmode2_23.Length - 2, 2)
                    ctr += 1
                ElseIf ctr = 2 Then
                    OVERCURR.Value = formatDataValueReverse(tempControl.Text, programTypes(ctr))
                    OVERCURR.LowByte = loByte(OVERCURR.Value)
                    OVERCURR.HighByte = hiByte(OVERCURR.Value)
                    ctr += 1
                ElseIf ctr = 3 Then
                    EXC_POWER.Value = formatDataValueReverse(tempControl.Text, programTypes(ctr))
                    EXC_POWER.LowByte = loByte(EXC_POWER.Value)
                    EXC_POWER.HighByte = hiByte(EXC_POWER.Value)
                    ctr += 1
                ElseIf ctr = 4 Then
                    MAINS_LOW = formatDataValueReverse(tempControl.Text, programTypes(ctr))
                    ctr += 1
                ElseIf ctr = 5 Then
                    MAINS_HIGH = formatDataValueReverse(tempControl.Text, programTypes(ctr))
                    ctr += 1
                ElseIf ctr = 6 Then
                    GEN_LOW = formatDataValueReverse(tempControl.Text, programTypes(ctr))
                    ctr += 1
                ElseIf ctr = 7 Then
                    GEN_HIGH = formatDataValueReverse(tempControl.Text, programTypes(ctr))
                    ctr += 1
                ElseIf ctr = 8 Then
                    FR_L_STOP = formatDataValueReverse(tempControl.Text, programTypes(ctr))
                    ctr += 1
                ElseIf ctr = 9 Then
                    FR_L_WARN = formatDataValueReverse(tempControl.Text, programTypes(ctr))
                    ctr += 1
                ElseIf ctr = 10 Then
                    FR_H_WARN = formatDataValueReverse(tempControl.Text, programTypes(ctr))
                    ctr += 1
                ElseIf ctr = 11 Then
                    FR_H_STOP = formatDataValueReverse(tempControl.Text, programTypes(ctr))
                    ctr += 1
                ElseIf ctr = 12 Then
                    BAT_LOW = formatDataValueReverse(tempControl.Text, programTypes(ctr))
                    ctr += 1
                ElseIf ctr = 13 Then
                    BAT_WARN = formatDataValueReverse(tempControl.Text, programTypes(ctr))
                    ctr += 1
                ElseIf ctr = 14 Then
                    BAT_STOP = formatDataValueReverse(tempControl.Text, programTypes(ctr))
                    ctr += 1
                ElseIf ctr = 15 Then
                    OIL_WARN = formatDataValueReverse(tempControl.Text, programTypes(ctr))
                    ctr += 1
                ElseIf ctr = 16 Then
                    OIL_STOP = formatDataValueReverse(tempControl.Text, programTypes(ctr))
                    ctr += 1
                ElseIf ctr = 17 Then
                    TEMP_WARN = formatDataValueReverse(tempControl.Text, programTypes(ctr))
                    ctr += 1
                ElseIf ctr = 18 Then
                    TEMP_STOP = formatDataValueReverse(tempControl.Text, programTypes(ctr))
                    ctr += 1
                ElseIf ctr = 19 Then
                    OIL_SENSOR = formatDataValueReverse(tempControl.Text, programTypes(ctr))
                    ctr += 1
                ElseIf ctr = 20 Then
                    TEMP_SENSOR = formatDataValueReverse(tempControl.Text, programTypes(ctr))
                    ctr += 1
                ElseIf ctr = 21 Then
                    VOLT_HYST = formatDataValueReverse(tempControl.Text, programTypes(ctr))
                    ctr += 1
                ElseIf ctr = 22 Then
                    HEAT_TEMP = formatDataValueReverse(tempControl.Text, programTypes(ctr))
                    ctr += 1
                ElseIf ctr = 23 Then
                    HOLDOFF = formatDataValueReverse(tempControl.Text, programTypes(ctr))
                    ctr += 1
                ElseIf ctr = 24 Then
                    OVL_TIMOUT = formatDataValueReverse(tempControl.Text, programTypes(ctr))
                    ctr += 1
                ElseIf ctr = 25 Then
                    FUEL_TIM_OR_OPMODE_5 = formatDataValueReverse(tempControl.Text, programTypes(ctr))
                    ctr += 1
                ElseIf ctr = 26 Then
                    PREH_TIM = formatDataValueReverse(tempControl.Text, programTypes(ctr))
                    ctr += 1
                ElseIf ctr = 27 Then
                    START_TIM = formatDataValueReverse(tempControl.Text, programTypes(ctr))
                    ctr += 1
                ElseIf ctr = 28 Then
                    ST_WT_TIM = formatDataValueReverse(tempControl.Text, programTypes(ctr))
                    ctr += 1
                ElseIf ctr = 29 Then
                    HEAT_TIM = formatDataValueReverse(tempControl.Text, programTypes(ctr))
                    ctr += 1
                ElseIf ctr = 30 Then
                    LINE_TIM = formatDataValueReverse(tempControl.Text, programTypes(ctr))
                    ctr += 1
                ElseIf ctr = 31 Then
                    COOL_TIM = formatDataValueReverse(tempControl.Text, programTypes(ctr))
                    ctr += 1
                ElseIf ctr = 32 Then
                    GC_TIM = formatDataValueReverse(tempControl.Text, programTypes(ctr))
                    ctr += 1
                ElseIf ctr = 33 Then
                    MC_TIM = formatDataValueReverse(tempControl.Text, programTypes(ctr))
                    ctr += 1
                ElseIf ctr = 34 Then
                    STOP_TIM = formatDataValueReverse(tempControl.Text, programTypes(ctr))
                    ctr += 1
                ElseIf ctr = 35 Then
                    STARTS = formatDataValueReverse(tempControl.Text, programTypes(ctr))
                    ctr += 1
                ElseIf ctr = 36 Then
                    HORN_TIM = formatDataValueReverse(tempControl.Text, programTypes(ctr))
                    ctr += 1
                ElseIf ctr = 37 Then
                    opmode1_0 = formatDataValueReverse(tempControl.Text, programTypes(ctr))
                    ctr += 1
                ElseIf ctr = 38 Then
                    opmode1_2 = formatDataValueReverse(tempControl.Text, programTypes(ctr))
                    ctr += 1
                ElseIf ctr = 39 Then
                    opmode1_3 = formatDataValueReverse(tempControl.Text, programTypes(ctr))
                    ctr += 1
                ElseIf ctr = 40 Then
                    opmode1_4 = formatDataValueReverse(tempControl.Text, programTypes(ctr))
                    ctr += 1
                ElseIf ctr = 41 Then
                    opmode1_5 = formatDataValueReverse(tempControl.Text, programTypes(ctr))
                    ctr += 1
                ElseIf ctr = 42 Then
                    opmode1_6 = formatDataValueReverse(tempControl.Text, programTypes(ctr))
                    ' This bit has no TextBox. getNthBit reads bit 7 of the current OPMODE_1, so
                    ' that bit is carried over unchanged when OPMODE_1 is rebuilt.
                    opmode1_7 = getNthBit(OPMODE_1, 7, 0)
                    ctr += 1
                ElseIf ctr = 43 Then
                    opmode2_0 = formatDataValueReverse(tempControl.Text, programTypes(ctr))
                    ctr += 1
                ElseIf ctr = 44 Then
                    SERV_HOURS = formatDataValueReverse(tempControl.Text, programTypes(ctr))
                    ctr += 1
                ElseIf ctr = 45 Then
                    SERV_PER = formatDataValueReverse(tempControl.Text, programTypes(ctr))
                    ctr += 1
                ElseIf ctr = 46 Then
                    CLK_ADJ = formatDataValueReverse(tempControl.Text, programTypes(ctr))
                    ctr += 1
                ElseIf ctr = 47 Then
                    ' Here the conversion type is the literal "1", not the programTypes entry used
                    ' in the ctr 48 case.
                    opmode1_1 = formatDataValueReverse(tempControl.Text, "1")

                    ' The eight digits are joined from the highest bit to the lowest and parsed in
                    ' base 2. For example, digits 1,0,0,0,0,1,0,1 give "10000101", which is 133.
                    ' Every part must print as a single 0 or 1, or Convert.ToInt16 throws a
                    ' FormatException.
                    OPMODE_1 = Convert.ToInt16("" & opmode1_7.ToString() & opmode1_6.ToString() & opmode1_5.ToString() & opmode1_4.ToString() & opmode1_3.ToString() & opmode1_2.ToString() & opmode1_1.ToString() & opmode1_0.ToString(), 2)
                    ' The string is bits 7 to 4, then the two-character cevrilen2Opmode2_23, then
                    ' opmode2_1 Mod 2, then opmode2_0. For example, 0,0,1,0 + "10" + (3 Mod 2 = 1)
                    ' + 0 gives "00101010", which is 42.
                    OPMODE_2 = Convert.ToInt16("" & opmode2_7.ToString() & opmode2_6.ToString() & opmode2_5.ToString() & opmode2_4.ToString() & cevrilen2Opmode2_23.ToString() & (opmode2_1 Mod 2).ToString() & opmode2_0.ToString(), 2)
                ElseIf ctr = 48 Then
                    opmode1_1 = formatDataValueReverse(tempControl.Text, programTypes(ctr))
                    OPMODE_1 = Convert.ToInt16("" & opmode1_7.ToString() & opmode1_6.ToString() & opmode1_5.ToString() & opmode1_4.ToString() & opmode1_3.ToString() & opmode1_2.ToString() & opmode1_1.ToString() & opmode1_0.ToString(), 2)
                    OPMODE_2 = Convert.ToInt16("" & opmode2_7.ToString() & opmode2_6.ToString() & opmode2_5.ToString() & opmode2_4.ToString() & cevrilen2Opmode2_23.ToString() & (opmode2_1 Mod 2).ToString() & opmode2_0.ToString(), 2)
                End If
            End If
        Next

        ctr = 0
        k = 0

        ' TextBoxes on the second page are passed over. Combo boxes are taken in groups of four,
        ' and each group fills one WORKOUT entry, with k as its index.
        For Each tempControl In Me.TabControl1.TabPages(1).Controls
            If tempControl.GetType().ToString() = "System.Windows.Forms.TextBox" Then

            ElseIf tempControl.GetType().ToString() = "System.Windows.Forms.ComboBox" Then
                cmb1 = tempControl
                If ctr Mod 4 = 0 Then
                    ' The first and third combos of a group turn the index into (index + 1) * 6,
                    ' so index 0 gives 6 and index 3 gives 24. If nothing is selected,
                    ' SelectedIndex is -1 and the result is 0.
                    wb1 = ((cmb1.SelectedIndex + 1) * 6)
                ElseIf ctr Mod 4 = 1 Then
                    wb3 = cmb1.SelectedIndex
                ElseIf ctr Mod 4 = 2 Then
                    wb4 = ((cmb1.SelectedIndex + 1) * 6)
                ElseIf ctr Mod 4 = 3 Then
                    wb2 = cmb1.SelectedIndex
                End If


                If ctr Mod 4 = 1 Then
                    ' LowByte is set at the second combo, once wb1 and wb3 are both known. For
                    ' example, a first index of 1 gives wb1 = 12, a second index of 5 gives wb3 =
                    ' 5, and LowByte becomes 17.
                    WORKOUT(k).LowByte = wb1 + wb3
                ElseIf ctr Mod 4 = 3 Then
                    ' HighByte needs the third and fourth combos (wb4 and wb2). Only after it is
                    ' set does k move to the next WORKOUT entry.
                    WORKOUT(k).HighByte = wb4 + wb2
                    k += 1
                End If

                ctr += 1

            End If
        Next

        ' The six pieces are cleared so that the third page starts from empty strings.
        b1 = ""
        b2 = ""
        b3 = ""
        b4 = ""
        b5 = ""
        b6 = ""

        ctr = 0
        ' On the third page, the first 48 combo boxes form eight groups of six, each packed into
        ' one INDEF entry. Every later combo box goes straight into RELAY_CNF.
        For Each tempControl In Me.TabControl1.TabPages(2).Controls
            If tempControl.GetType().ToString() = "System.Windows.Forms.ComboBox" Then
                Dim cbx As ComboBox = tempControl
                If ctr < 48 Then
                    Select Case ctr Mod 6
                        Case 0
                            b1 = "000" & cBIN(cbx.SelectedIndex)
                            ' Whatever cBIN returns is left-padded with zeros and cut to its last
                            ' two characters, so b1 and b2 are always exactly two characters. b3
                            ' to b6 are used at whatever length cBIN gives.
                            b1 = b1.Substring(b1.Length - 2, 2)
                        Case 1
                            b2 = "000" & cBIN(cbx.SelectedIndex)
                            b2 = b2.Substring(b2.Length - 2, 2)
                        Case 2
                            b3 = cBIN(cbx.SelectedIndex)
                        Case 3
                            b4 = cBIN(cbx.SelectedIndex)
                        Case 4
                            b5 = cBIN(cbx.SelectedIndex)
                        Case 5
                            b6 = cBIN(cbx.SelectedIndex)


                            ' Runs at the sixth combo of each group. b6 comes first, so it holds
                            ' the highest bits and b1 the lowest two. The index is ctr \ 6, so ctr
                            ' 5 gives INDEF(0) and ctr 47 gives INDEF(7). Convert.ToInt16 throws
                            ' if the joined string is longer than 16 digits or contains a
                            ' non-binary character.
                            INDEF((ctr \ 6)) = Convert.ToInt16("" & b6 & b5 & b4 & b3 & b2 & b1, 2)

                    End Select

                Else


                    ' Combo box 48 goes to RELAY_CNF(0), and so on. The raw SelectedIndex is
                    ' stored, including -1 when nothing is selected.
                    RELAY_CNF(ctr - 48) = cbx.SelectedIndex

                End If

                ctr += 1
            End If
        Next


        ' The counter starts at 131. Counters 131 to 142 (twelve boxes) fill OIL_TBL(0) to
        ' OIL_TBL(5) as Resistor/Value pairs, and 143 onward fill TEMP_TBL the same way. For
        ' example, ctr 134 gives idx 1 with an odd offset, so it sets OIL_TBL(1).Value.
        ctr = 131
        For Each tempControl In Me.TabControl1.TabPages(3).Controls
            If tempControl.GetType().ToString() = "System.Windows.Forms.TextBox" Then
                If tempControl.Text.Length > 5 Then
                    ' Text longer than five characters keeps only its last five, so "1234567"
                    ' becomes "34567" and "-123456" becomes "23456". The TextBox itself is
                    ' rewritten, so the user sees the cut value.
                    tempControl.Text = tempControl.Text.Substring(tempControl.Text.Length - 5, 5)
                End If


                ' The text is clamped to 0..65535, and the box is rewritten with the limit. CInt
                ' throws on text that is not a number, including an empty box.
                If Convert.ToInt64(CInt(tempControl.Text)) > 65535 Then
                    tempControl.Text = "65535"
                End If

                If Convert.ToInt64(CInt(tempControl.Text)) < 0 Then
                    tempControl.Text = "0"
                End If


                Dim idx As Integer
                If (ctr >= 131) And (ctr <= 142) Then
                    idx = (ctr - 131) \ 2
                    If (ctr - 131) Mod 2 = 0 Then
                        OIL_TBL(idx).Resistor = formatDataValueReverse(tempControl.Text, 0)
                    Else
                        ' Only OIL_TBL values use the "x0.1" type. Resistors and all TEMP_TBL
                        ' entries use type 0.
                        OIL_TBL(idx).Value = formatDataValueReverse(tempControl.Text, "x0.1")
                    End If
                ElseIf ctr > 142 Then
                    idx = (ctr - 143) \ 2
                    If (ctr - 143) Mod 2 = 0 Then
                        TEMP_TBL(idx).Resistor = formatDataValueReverse(tempControl.Text, 0)
                    Else
                        TEMP_TBL(idx).Value = formatDataValueReverse(tempControl.Text, 0)
                    End If

                End If
                ctr += 1
            End If
        Next

        ctr = 0
        For Each tempControl In Me.TabControl1.TabPages(5).Controls


            ' A control qualifies if it is a TextBox or if its text contains the marker string.
            ' ctr advances only inside the matched cases.
            If tempControl.GetType().ToString() = "System.Windows.Forms.TextBox" Or tempControl.Text.Contains("{TextBoxValidate.TextBoxValidator}") Then




                If ctr = 0 Then
                    ExerStartDay = formatDataValueReverse(tempControl.Text, programTypesOnlyPC(ctr))
                    ctr += 1
                ElseIf ctr = 1 Then
                    ExerDuration = formatDataValueReverse(tempControl.Text, programTypesOnlyPC(ctr))
                    ctr += 1
                ElseIf ctr = 2 Then

                    opmode2_1 = formatDataValueReverse(tempControl.Text, programTypesOnlyPC(ctr))
                    cevrilen1Opmode2_1 = LongToBinary(opmode2_1, True)
                    ' Only the last character of LongToBinary's string is kept. It takes the
                    ' one-character slot in OPMODE_2, and OPMODE_2 is rebuilt at once with it in
                    ' place of the opmode2_1 Mod 2 used on the first page.
                    cevrilen2Opmode2_1 = cevrilen1Opmode2_1.Substring(cevrilen1Opmode2_1.Length - 1, 1)


                    OPMODE_2 = Convert.ToInt16("" & opmode2_7.ToString() & opmode2_6.ToString() & opmode2_5.ToString() & opmode2_4.ToString() & cevrilen2Opmode2_23.ToString() & cevrilen2Opmode2_1.ToString() & opmode2_0.ToString(), 2)
                    ctr += 1
                ElseIf ctr = 3 Then

                    opmode3_01 = formatDataValueReverse(tempControl.Text, programTypesOnlyPC(ctr))
                    cevrilen1Opmode3_01 = LongToBinary(opmode3_01, True)
                    ' The last two characters become the lowest two digits of OPMODE_3 when it is
                    ' built after the hours box.
                    cevrilen2Opmode3_01 = cevrilen1Opmode3_01.Substring(cevrilen1Opmode3_01.Length - 2, 2)
                    ctr += 1
                ElseIf ctr = 4 Then


                    ' The entered figure is multiplied by 100 and split into groups of powers of
                    ' 16. L4 counts 1048576s, L3 counts 4096s of the remainder, L2 counts 16s, and
                    ' L1 is the final remainder from 0 to 15. For example, 50 gives hrs = 5000, so
                    ' L3 = 1, the remaining 904 gives L2 = 56, and L1 = 8. Convert.ToInt64 throws
                    ' on non-numeric text.
                    Dim hrs As Int64 = Convert.ToInt64(tempControl.Text) * 100
                    Dim L1 As Double
                    Dim L2 As Integer
                    Dim L3 As Integer
                    Dim L3L2 As Double
                    Dim L4 As Integer
                    Dim L4L3 As Double
                    If (hrs >= 1048576) Then
                        L4 = hrs \ 1048576
                        L4L3 = hrs Mod 1048576
                        L3 = (hrs - (L4 * 1048576)) \ 4096
                        L3L2 = (hrs - (L4 * 1048576)) Mod 4096
                        L2 = (hrs - (L4 * 1048576) - (L3 * 4096)) \ 16
                        L1 = (hrs - (L4 * 1048576) - (L3 * 4096)) Mod 16
                    ElseIf (hrs >= 4096 And hrs < 1048576) Then
                        L3 = hrs \ 4096
                        L3L2 = hrs Mod 4096
                        L2 = (hrs - (L3 * 4096)) \ 16
                        L1 = (hrs - (L3 * 4096)) Mod 16
                    ElseIf (hrs < 4096) Then
                        L2 = hrs \ 16
                        L1 = hrs Mod 16
                    End If

                    ' L1 sets how many trailing zeros the sixteen-character pattern has. L1 = 0
                    ' gives all ones, and L1 = 8 gives "1111111100000000". L1 is a Mod 16
                    ' remainder, so it stays between 0 and 15.
                    Dim baslangic As String = ""
                    If (L1 = 0) Then
                        baslangic = "1111111111111111"
                    End If
                    If (L1 = 1) Then
                        baslangic = "1111111111111110"
                    End If
                    If (L1 = 2) Then
                        baslangic = "1111111111111100"
                    End If
                    If (L1 = 3) Then
                        baslangic = "1111111111111000"
                    End If
                    If (L1 = 4) Then
                        baslangic = "1111111111110000"
                    End If
                    If (L1 = 5) Then
                        baslangic = "1111111111100000"
                    End If
                    If (L1 = 6) Then
                        baslangic = "1111111111000000"
                    End If
                    If (L1 = 7) Then
                        baslangic = "1111111110000000"
                    End If
                    If (L1 = 8) Then
                        baslangic = "1111111100000000"
                    End If
                    If (L1 = 9) Then
                        baslangic = "1111111000000000"
                    End If
                    If (L1 = 10) Then
                        baslangic = "1111110000000000"
                    End If
                    If (L1 = 11) Then
                        baslangic = "1111100000000000"
                    End If
                    If (L1 = 12) Then
                        baslangic = "1111000000000000"
                    End If
                    If (L1 = 13) Then
                        baslangic = "1110000000000000"
                    End If
                    If (L1 = 14) Then
                        baslangic = "1100000000000000"
                    End If
                    If (L1 = 15) Then
                        baslangic = "1000000000000000"
                    End If
                    If (L1 = 16) Then
                        baslangic = "0000000000000000"

                    End If

                    ' The two halves of the pattern become Byte40 and Byte41. For L1 = 8, they are
                    ' 255 and 0.
                    HOURS_Byte40 = Convert.ToInt16(baslangic.Substring(0, 8), 2)
                    HOURS_Byte41 = Convert.ToInt16(baslangic.Substring(8, 8), 2)
                    HOURS_Byte42 = 0
                    HOURS_Byte43 = 0
                    HOURS_Byte44 = 0
                    ' A group that is zero leaves its byte at 0. L2 and L3 are at most 255 by
                    ' construction. L4 is not limited, so Convert.ToByte throws OverflowException
                    ' once an entry of 2684355 or more makes L4 reach 256.
                    If L2 > 0 Then
                        HOURS_Byte42 = Convert.ToByte(L2)
                    End If

                    If L3 > 0 Then
                        HOURS_Byte43 = Convert.ToByte(L3)
                    End If

                    If L4 > 0 Then
                        HOURS_Byte44 = Convert.ToByte(L4)
                    End If
                    ctr += 1


                    ' After the hours box, all three OPMODE bytes are rebuilt from their current
                    ' digits. OPMODE_3 joins six single digits with the two characters from
                    ' cevrilen2Opmode3_01.
                    OPMODE_1 = Convert.ToInt16("" & opmode1_7.ToString() & opmode1_6.ToString() & opmode1_5.ToString() & opmode1_4.ToString() & opmode1_3.ToString() & opmode1_2.ToString() & opmode1_1.ToString() & opmode1_0.ToString(), 2)
                    OPMODE_2 = Convert.ToInt16("" & opmode2_7.ToString() & opmode2_6.ToString() & opmode2_5.ToString() & opmode2_4.ToString() & cevrilen2Opmode2_23.ToString() & cevrilen2Opmode2_1.ToString() & opmode2_0.ToString(), 2)
                    OPMODE_3 = Convert.ToInt16("" & opmode3_7.ToString() & opmode3_6.ToString() & opmode3_5.ToString() & opmode3_4.ToString() & opmode3_3.ToString() & opmode3_2.ToString() & cevrilen2Opmode3_01.ToString(), 2)

                ElseIf ctr = 5 And chooseDevice = "307m" Then
                    SerialLetter = tempControl.Text
                    ctr += 1
                ElseIf ctr = 6 And chooseDevice = "307m" Then
                    ' Convert.ToInt32 throws on empty or non-numeric text. The value is then split
                    ' into bytes, like the first page's paired values.
                    PASS.Value = Convert.ToInt32(tempControl.Text)
                    PASS.LowByte = loByte(PASS.Value)
                    PASS.HighByte = hiByte(PASS.Value)
                    ctr += 1
                ElseIf ctr = 5 And chooseDevice <> "307m" Then
                    TELNO1 = tempControl.Text
                    ctr += 1
                ElseIf ctr = 6 And chooseDevice <> "307m" Then
                    TELNO2 = tempControl.Text
                    ctr += 1
                ElseIf ctr = 7 And chooseDevice <> "307m" Then
                    TELNO3 = tempControl.Text
                    ctr += 1
                ElseIf ctr = 8 And chooseDevice <> "307m" Then
                    SIID = tempControl.Text
                    ctr += 1
                End If


            End If
        Next


        ctr = 0
        ' A second pass over the same page reads only controls whose type name contains
        ' "TextBoxValidat". It sets SerialLetter and PASS again, over any values the first pass
        ' stored.
        For Each tempControl2 In Me.TabControl1.TabPages(5).Controls


            If tempControl2.GetType().ToString().Contains("TextBoxValidat") Then

                If ctr = 0 Then
                    ' SerialLetter becomes the character code of the box's text.
                    ' Convert.ToChar(String) throws unless the text is exactly one character long.
                    SerialLetter = AscW(Convert.ToChar(tempControl2.Text))
                    ctr += 1
                ElseIf ctr = 1 Then
                    PASS.Value = Convert.ToInt32(tempControl2.Text)
                    PASS.LowByte = loByte(PASS.Value)
                    PASS.HighByte = hiByte(PASS.Value)

                End If
            End If


        Next


        ' The five listed device codes use overWriteProgramMessage527, and every other
        ' chooseDevice value uses overWriteProgramMessage307. This runs only after all pages are
        ' read, so the overwrite step sees the final packed values.
        If (chooseDevice <> "527") And (chooseDevice <> "537") And (chooseDevice <> "547") And (chooseDevice <> "557") And (chooseDevice <> "543k") Then
            overWriteProgramMessage307()
        Else
            overWriteProgramMessage527()

        End If
    End Sub

End Class
