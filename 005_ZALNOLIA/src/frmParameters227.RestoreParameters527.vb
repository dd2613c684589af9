' Copies the values shown on TabControl1's pages back into form-level fields. It walks each page's
' Controls collection in order and keeps a running count of matching controls; that count picks
' the target field, so the order of controls in the collection decides which box sets which field.
' Text entries pass through formatDataValueReverse with a per-position entry from programTypes or
' programTypesOnlyPC. Combo selections are packed, by arithmetic or as binary strings, into
' WORKOUT, INDEF and RELAY_CNF, and single-bit fields gathered across pages are recomposed into
' OPMODE_1, OPMODE_2 and OPMODE_3. A conversion that throws on bad text ends the method with the
' fields already assigned kept; otherwise it ends by calling overWriteProgramMessage307 or
' overWriteProgramMessage527 according to chooseDevice.
Partial Public Class frmParameters227
    Inherits System.Windows.Forms.Form

    Private Sub restoreParameters527()
        Dim c, d As Control
        Dim com As ComboBox
        ' Position among the matching controls of the current page, reset before each loop; it
        ' advances only for controls that pass the loop's type test, so other controls never shift
        ' the mapping.
        Dim counter As Integer = 0
        ' Index into WORKOUT, advanced once per completed group of four combo boxes on page 1.
        Dim counter2 As Integer = 0

        ' These hold the selections of one four-combo group until both bytes of a WORKOUT entry
        ' can be written.
        Dim highSelection, lowSelection As Integer
        Dim index_bit1, index_bit2 As Integer

        ' Positions 0 to 61 each map to one field; a TextBox beyond position 61 is counted but
        ' assigns nothing.
        For Each c In TabControl1.TabPages(0).Controls

            ' The comparison is on the exact runtime type name, so a control of a class derived
            ' from TextBox does not match and is not counted here.
            If c.GetType.ToString = "System.Windows.Forms.TextBox" Then

                If counter = 0 Then
                    ' The converted value is stored first, and LowByte and HighByte are then taken
                    ' from it through loByte and hiByte, so both bytes always follow the same
                    ' Value.
                    RATIO.Value = formatDataValueReverse(CDbl(c.Text), programTypes(counter))
                    RATIO.LowByte = loByte(RATIO.Value)
                    RATIO.HighByte = hiByte(RATIO.Value)
                ElseIf counter = 1 Then
                    opmode2_23 = formatDataValueReverse(CDbl(c.Text), programTypes(counter))
                    ' Only the last two characters of LongToBinary's result are kept, and they
                    ' fill two adjacent places in the OPMODE_2 bit string built below.
                    cevrilen1Opmode2_23 = LongToBinary(opmode2_23, True)
                    cevrilen2Opmode2_23 = cevrilen1Opmode2_23.Substring(cevrilen1Opmode2_23.Length - 2, 2)
                ElseIf counter = 2 Then
                    OVERCURR.Value = formatDataValueReverse(CDbl(c.Text), programTypes(counter))
                    OVERCURR.LowByte = loByte(OVERCURR.Value)
                    OVERCURR.HighByte = hiByte(OVERCURR.Value)

                ElseIf counter = 3 Then
                    EXC_POWER.Value = formatDataValueReverse(CDbl(c.Text), programTypes(counter))
                    EXC_POWER.LowByte = loByte(EXC_POWER.Value)
                    EXC_POWER.HighByte = hiByte(EXC_POWER.Value)

                ElseIf counter = 4 Then
                    MAINS_LOW = formatDataValueReverse(CDbl(c.Text), programTypes(counter))

                ElseIf counter = 5 Then
                    MAINS_HIGH = formatDataValueReverse(CDbl(c.Text), programTypes(counter))

                ElseIf counter = 6 Then
                    GEN_LOW = formatDataValueReverse(CDbl(c.Text), programTypes(counter))


                ElseIf counter = 7 Then
                    GEN_HIGH = formatDataValueReverse(CDbl(c.Text), programTypes(counter))

                ElseIf counter = 8 Then
                    FR_L_STOP = formatDataValueReverse(CDbl(c.Text), programTypes(counter))

                ElseIf counter = 9 Then
                    FR_L_WARN = formatDataValueReverse(CDbl(c.Text), programTypes(counter))

                ElseIf counter = 10 Then
                    FR_H_WARN = formatDataValueReverse(CDbl(c.Text), programTypes(counter))

                ElseIf counter = 11 Then
                    FR_H_STOP = formatDataValueReverse(CDbl(c.Text), programTypes(counter))

                ElseIf counter = 12 Then
                    BAT_LOW = formatDataValueReverse(CDbl(c.Text), programTypes(counter))

                ElseIf counter = 13 Then
                    BAT_WARN = formatDataValueReverse(CDbl(c.Text), programTypes(counter))

                ElseIf counter = 14 Then
                    BAT_STOP = formatDataValueReverse(CDbl(c.Text), programTypes(counter))

                ElseIf counter = 15 Then
                    OIL_WARN = formatDataValueReverse(CDbl(c.Text), programTypes(counter))

                ElseIf counter = 16 Then
                    OIL_STOP = formatDataValueReverse(CDbl(c.Text), programTypes(counter))

                ElseIf counter = 17 Then
                    TEMP_WARN = formatDataValueReverse(CDbl(c.Text), programTypes(counter))

                ElseIf counter = 18 Then
                    TEMP_STOP = formatDataValueReverse(CDbl(c.Text), programTypes(counter))

                ElseIf counter = 19 Then
                    OIL_SENSOR = formatDataValueReverse(CDbl(c.Text), programTypes(counter))

                ElseIf counter = 20 Then
                    TEMP_SENSOR = formatDataValueReverse(CDbl(c.Text), programTypes(counter))

                ElseIf counter = 21 Then

                    VOLT_HYST = formatDataValueReverse(CDbl(c.Text), programTypes(counter))
                ElseIf counter = 22 Then
                    HEAT_TEMP = formatDataValueReverse(CDbl(c.Text), programTypes(counter))

                ElseIf counter = 23 Then
                    HOLDOFF = formatDataValueReverse(CDbl(c.Text), programTypes(counter))

                ElseIf counter = 24 Then
                    OVL_TIMOUT = formatDataValueReverse(CDbl(c.Text), programTypes(counter))
                ElseIf counter = 25 Then
                    FUEL_TIM_OR_OPMODE_5 = formatDataValueReverse(CDbl(c.Text), programTypes(counter))

                ElseIf counter = 26 Then
                    PREH_TIM = formatDataValueReverse(CDbl(c.Text), programTypes(counter))

                ElseIf counter = 27 Then
                    START_TIM = formatDataValueReverse(CDbl(c.Text), programTypes(counter))

                ElseIf counter = 28 Then
                    ST_WT_TIM = formatDataValueReverse(CDbl(c.Text), programTypes(counter))

                ElseIf counter = 29 Then
                    HEAT_TIM = formatDataValueReverse(CDbl(c.Text), programTypes(counter))

                ElseIf counter = 30 Then
                    LINE_TIM = formatDataValueReverse(CDbl(c.Text), programTypes(counter))

                ElseIf counter = 31 Then
                    COOL_TIM = formatDataValueReverse(CDbl(c.Text), programTypes(counter))

                ElseIf counter = 32 Then
                    GC_TIM = formatDataValueReverse(CDbl(c.Text), programTypes(counter))

                ElseIf counter = 33 Then
                    MC_TIM = formatDataValueReverse(CDbl(c.Text), programTypes(counter))

                ElseIf counter = 34 Then
                    STOP_TIM = formatDataValueReverse(CDbl(c.Text), programTypes(counter))

                ElseIf counter = 35 Then
                    STARTS = formatDataValueReverse(CDbl(c.Text), programTypes(counter))

                ElseIf counter = 36 Then
                    HORN_TIM = formatDataValueReverse(CDbl(c.Text), programTypes(counter))

                    '================================================= start of OPMODE 1 
                ElseIf counter = 37 Then
                    opmode1_0 = formatDataValueReverse(CDbl(c.Text), programTypes(counter))

                ElseIf counter = 38 Then
                    opmode1_2 = formatDataValueReverse(CDbl(c.Text), programTypes(counter))

                ElseIf counter = 39 Then
                    opmode1_3 = formatDataValueReverse(CDbl(c.Text), programTypes(counter))

                ElseIf counter = 40 Then
                    opmode1_4 = formatDataValueReverse(CDbl(c.Text), programTypes(counter))

                ElseIf counter = 41 Then
                    opmode1_5 = formatDataValueReverse(CDbl(c.Text), programTypes(counter))

                ElseIf counter = 42 Then
                    opmode1_6 = formatDataValueReverse(CDbl(c.Text), programTypes(counter))
                    ' Provisional value taken from OPMODE_1 as it stands before this pass; the box
                    ' at position 53 overwrites opmode1_7 later in the same loop.
                    opmode1_7 = getNthBit(OPMODE_1, 7, 0)


                    '================================================= end of OPMODE 1   

                    '================================================= start of OPMODE2 
                ElseIf counter = 43 Then
                    opmode2_0 = formatDataValueReverse(CDbl(c.Text), programTypes(counter))

                ElseIf counter = 44 Then
                    SERV_HOURS = formatDataValueReverse(CDbl(c.Text), programTypes(counter))

                ElseIf counter = 45 Then
                    SERV_PER = formatDataValueReverse(CDbl(c.Text), programTypes(counter))

                ElseIf counter = 46 Then
                    CLK_ADJ = formatDataValueReverse(CDbl(c.Text), programTypes(counter))

                ElseIf counter = 47 Then
                    MAX_RUNTIM = formatDataValueReverse(CDbl(c.Text), programTypes(counter))

                ElseIf counter = 48 Then
                    PASS.Value = formatDataValueReverse(CDbl(c.Text), programTypes(counter))
                    PASS.LowByte = loByte(PASS.Value)
                    PASS.HighByte = hiByte(PASS.Value)

                    ' At this point opmode1_1 still holds its value from before this pass, because
                    ' position 50 assigns it later; positions 53 and the page-5 step recompose
                    ' OPMODE_1 with the new value. Convert.ToInt16 with base 2 throws unless every
                    ' piece turns into the text "0" or "1".
                    OPMODE_1 = Convert.ToInt16(opmode1_7.ToString & opmode1_6.ToString & opmode1_5.ToString & opmode1_4.ToString & opmode1_3.ToString & opmode1_2.ToString & opmode1_1.ToString & opmode1_0.ToString, 2)
                ElseIf counter = 49 Then
                    opmode2_4 = formatDataValueReverse(CDbl(c.Text), programTypes(counter))
                ElseIf counter = 50 Then
                    opmode1_1 = formatDataValueReverse(CDbl(c.Text), programTypes(counter))

                ElseIf counter = 51 Then
                    opmode3_2 = formatDataValueReverse(CDbl(c.Text), programTypes(counter))

                ElseIf counter = 52 Then
                    CANSEL = formatDataValueReverse(CDbl(c.Text), programTypes(counter))

                ElseIf counter = 53 Then
                    opmode1_7 = formatDataValueReverse(CDbl(c.Text), programTypes(counter))
                    ' By position 53 all eight bits opmode1_0 to opmode1_7 have been read on this
                    ' page, so this composition uses only this pass's values, with opmode1_7 as
                    ' the most significant bit.
                    OPMODE_1 = Convert.ToInt16(opmode1_7.ToString & opmode1_6.ToString & opmode1_5.ToString & opmode1_4.ToString & opmode1_3.ToString & opmode1_2.ToString & opmode1_1.ToString & opmode1_0.ToString, 2)
                ElseIf counter = 54 Then
                    opmode2_5 = formatDataValueReverse(CDbl(c.Text), programTypes(counter))

                ElseIf counter = 55 Then
                    IDLE_TIM = formatDataValueReverse(CDbl(c.Text), programTypes(counter))

                ElseIf counter = 56 Then
                    opmode2_6 = formatDataValueReverse(CDbl(c.Text), programTypes(counter))

                    ' Seven pieces give eight binary digits, since cevrilen2Opmode2_23 supplies
                    ' two; opmode2_7 is read only at position 59 and opmode2_1 on page 5, so both
                    ' are older values here and OPMODE_2 is rebuilt at 59 and again on page 5.
                    OPMODE_2 = Convert.ToInt16(opmode2_7.ToString & opmode2_6.ToString & opmode2_5.ToString & opmode2_4.ToString & cevrilen2Opmode2_23.ToString & opmode2_1.ToString & opmode2_0.ToString, 2)
                    '================================================= end of OPMODE 2 

                ElseIf counter = 57 Then
                    MOD_ADDRESS = formatDataValueReverse(CDbl(c.Text), programTypes(counter))

                ElseIf counter = 58 Then
                    MTR_SPEED = formatDataValueReverse(CDbl(c.Text), programTypes(counter))

                ElseIf counter = 59 Then
                    opmode2_7 = formatDataValueReverse(CDbl(c.Text), programTypes(counter))
                    ' Rebuilt now that opmode2_7 has this pass's value.
                    OPMODE_2 = Convert.ToInt16(opmode2_7.ToString & opmode2_6.ToString & opmode2_5.ToString & opmode2_4.ToString & cevrilen2Opmode2_23.ToString & opmode2_1.ToString & opmode2_0.ToString, 2)
                ElseIf counter = 60 Then
                    GAS_TIM = formatDataValueReverse(CDbl(c.Text), programTypes(counter))

                ElseIf counter = 61 Then
                    low_fuel_warning = formatDataValueReverse(CDbl(c.Text), programTypes(counter))
                End If


                ' Counts only TextBoxes, so labels or other controls between boxes do not change
                ' the positions.
                counter = counter + 1

            End If

        Next
        counter = 0
        counter2 = 0
        For Each c In TabControl1.TabPages(1).Controls
            ' TextBoxes on this page are passed over and do not advance the counter, so only
            ' ComboBoxes decide positions.
            If c.GetType.ToString = "System.Windows.Forms.TextBox" Then
            ElseIf c.GetType.ToString = "System.Windows.Forms.ComboBox" Then
                com = CType(c, ComboBox)
                ' Each WORKOUT entry takes four combos in a row; the first and third choose a
                ' multiple of six and the second and fourth add an offset to it.
                If counter Mod 4 = 0 Then
                    index_bit1 = (com.SelectedIndex + 1) * 6
                ElseIf counter Mod 4 = 1 Then
                    lowSelection = com.SelectedIndex
                ElseIf counter Mod 4 = 2 Then
                    index_bit2 = (com.SelectedIndex + 1) * 6
                ElseIf counter Mod 4 = 3 Then
                    highSelection = com.SelectedIndex
                End If


                If counter Mod 4 = 1 Then
                    ' For example, SelectedIndex 2 in the first combo gives (2 + 1) * 6 = 18, and
                    ' SelectedIndex 4 in the second gives LowByte 22.
                    WORKOUT(counter2).LowByte = (index_bit1 + lowSelection)
                ElseIf counter Mod 4 = 3 Then
                    WORKOUT(counter2).HighByte = (index_bit2 + highSelection)
                    ' The entry index moves on only after its HighByte is written, so combos 0 to
                    ' 3 fill WORKOUT(0), 4 to 7 fill WORKOUT(1), and so on.
                    counter2 = counter2 + 1
                End If

                counter = counter + 1
            End If
        Next
        counter = 0
        Dim bin1 As String = ""
        Dim bin2 As String = ""
        Dim bin3 As String = ""
        Dim bin4 As String = ""
        Dim bin5 As String = ""
        Dim bin6 As String = ""
        ' Only ComboBoxes are counted on this page; the first 48 are read in groups of six, and
        ' the rest are read one by one.
        For Each c In TabControl1.TabPages(2).Controls
            If c.GetType.ToString = "System.Windows.Forms.ComboBox" Then
                com = CType(c, ComboBox)

                ' The first 48 combos fill INDEF(0) to INDEF(7); combo 48 and later go to
                ' RELAY_CNF.
                If counter < 48 Then
                    If counter Mod 6 = 0 Then
                        ' Prefixing zeros and keeping the last two characters makes bin1 exactly
                        ' two characters even when cBIN returns one, e.g. "1" becomes "0001" and
                        ' then "01".
                        bin1 = "000" & cBIN(com.SelectedIndex)
                        bin1 = bin1.Substring(bin1.Length - 2, 2)
                    ElseIf counter Mod 6 = 1 Then
                        bin2 = "000" & cBIN(com.SelectedIndex)
                        bin2 = bin2.Substring(bin2.Length - 2, 2)
                    ElseIf counter Mod 6 = 2 Then
                        ' bin3 to bin6 are used as cBIN returns them, so the length of the
                        ' composed binary string depends on cBIN's output.
                        bin3 = cBIN(com.SelectedIndex)
                    ElseIf counter Mod 6 = 3 Then
                        bin4 = cBIN(com.SelectedIndex)
                    ElseIf counter Mod 6 = 4 Then
                        bin5 = cBIN(com.SelectedIndex)
                    ElseIf counter Mod 6 = 5 Then
                        bin6 = cBIN(com.SelectedIndex)
                        ' bin6 is placed first and is therefore the most significant part. The
                        ' integer division picks the entry: combos 0 to 5 give counter 5 at this
                        ' point and write INDEF(0), and combos 42 to 47 write INDEF(7).
                        INDEF(counter \ 6) = Convert.ToInt16(bin6 & bin5 & bin4 & bin3 & bin2 & bin1, 2)
                    End If

                Else
                    ' Combo 48 writes RELAY_CNF(0), combo 49 writes RELAY_CNF(1), and so on.
                    RELAY_CNF(counter - 48) = com.SelectedIndex
                End If
                counter = counter + 1
            End If

        Next

        ' The count starts at 131 so the band tests below can use these positions directly.
        counter = 131

        For Each c In TabControl1.TabPages(3).Controls
            If c.GetType.ToString = "System.Windows.Forms.TextBox" Then
                ' An entry longer than five characters is limited to 0 to 65535 at once, and the
                ' result is written back to the box. For example, "1234567" becomes "65535".
                ' CInt throws on non-numeric text.
                If c.Text.Length > 5 Then c.Text = CStr(Math.Max(0.0, Math.Min(65535.0, CDbl(c.Text))))
                ' CInt rounds any fraction to the nearest integer, with halves going to the even
                ' neighbour, so text such as "2.5" is checked as 2. After this line and the next,
                ' the box holds a whole-number value from 0 to 65535.
                If Convert.ToInt64(CInt(c.Text)) > 65535 Then c.Text = "65535"
                If Convert.ToInt64(CInt(c.Text)) < 0 Then c.Text = "0"

                ' Positions 131 to 142 are twelve boxes that fill six OIL_TBL entries as Resistor,
                ' Value pairs.
                If counter >= 131 And counter <= 142 Then
                    ' For example, position 136 gives index (136 - 131) \ 2 = 2, and its odd
                    ' offset 5 makes it OIL_TBL(2).Value.
                    Dim index As Integer = (counter - 131) \ 2
                    If (counter - 131) Mod 2 = 0 Then
                        OIL_TBL(index).Resistor = formatDataValueReverse(CDbl(c.Text), CStr(0))
                    Else
                        ' The Value half of each pair is converted with the "x0.1" type, while the
                        ' Resistor half uses "0".
                        OIL_TBL(index).Value = formatDataValueReverse(CDbl(c.Text), "x0.1")
                    End If
                ElseIf counter > 142 Then
                    ' From position 143 on, pairs fill TEMP_TBL with no upper bound: 143 writes
                    ' TEMP_TBL(0).Resistor, 144 writes TEMP_TBL(0).Value, and so on.
                    Dim index As Integer = (counter - 143) \ 2
                    If (counter - 143) Mod 2 = 0 Then
                        TEMP_TBL(index).Resistor = formatDataValueReverse(CDbl(c.Text), CStr(0))
                    Else
                        TEMP_TBL(index).Value = formatDataValueReverse(CDbl(c.Text), CStr(0))
                    End If
                End If

                counter = counter + 1
            End If
        Next
        counter = 0
        For Each c In TabControl1.TabPages(5).Controls
            ' A control counts if its type is TextBox or if its text contains the given marker;
            ' VB's Or evaluates both tests.
            If c.GetType.ToString = "System.Windows.Forms.TextBox" Or c.Text.Contains("{TextBoxValidate.TextBoxValidator}") Then
                ' The counter is advanced only inside a matching branch, so a control that fits no
                ' branch leaves it unchanged and all later controls are tested at the same
                ' position.
                If counter = 0 Then
                    ExerStartDay = formatDataValueReverse(CDbl(c.Text), programTypesOnlyPC(counter))
                    counter = counter + 1
                ElseIf counter = 1 Then
                    ExerDuration = formatDataValueReverse(CDbl(c.Text), programTypesOnlyPC(counter))
                    counter = counter + 1
                ElseIf counter = 2 Then
                    ' The value is reduced to the last character of its LongToBinary string and
                    ' stored back as a byte, so only that one digit goes into OPMODE_2.
                    opmode2_1 = formatDataValueReverse(CDbl(c.Text), programTypesOnlyPC(counter))
                    cevrilen1Opmode2_1 = LongToBinary(opmode2_1, True)
                    cevrilen2Opmode2_1 = cevrilen1Opmode2_1.Substring(cevrilen1Opmode2_1.Length - 1, 1)
                    opmode2_1 = CByte(cevrilen2Opmode2_1)
                    ' Unlike the compositions on page 0, this one uses the one-character
                    ' cevrilen2Opmode2_1 for bit 1.
                    OPMODE_2 = Convert.ToInt16(opmode2_7.ToString & opmode2_6.ToString & opmode2_5.ToString & opmode2_4.ToString & cevrilen2Opmode2_23.ToString & cevrilen2Opmode2_1.ToString & opmode2_0.ToString, 2)
                    counter = counter + 1
                ElseIf counter = 3 Then
                    opmode3_01 = formatDataValueReverse(CDbl(c.Text), programTypesOnlyPC(counter))
                    cevrilen1Opmode3_01 = LongToBinary(opmode3_01, True)
                    ' The last two characters fill the lowest two places of OPMODE_3 below.
                    cevrilen2Opmode3_01 = cevrilen1Opmode3_01.Substring(cevrilen1Opmode3_01.Length - 2, 2)
                    counter = counter + 1
                ElseIf counter = 4 Then
                    ' Convert.ToInt64 accepts only whole-number text, and the product gives the
                    ' entry in hundredths, e.g. "50" becomes 5000.
                    Dim tmp As Long = Convert.ToInt64(c.Text) * 100

                    ' Local numbers start at 0, so any part that a range branch below does not set
                    ' stays 0 when the hours bytes are stored.
                    Dim ourByte1, ourByte0, hiByteOurByte0 As Integer
                    Dim hiByteOurByte1, loByteOurByte1, loByteOurByte0 As Double
                    ' The thresholds are 2^20 and 2^12, and the divisor 16 is 2^4, so tmp is split
                    ' into fields: bits 20 and up, bits 12 to 19, bits 4 to 11, and bits 0 to 3.
                    If tmp >= 1048576 Then 'this part is to distribute the total entered time into 4 Bytes
                        ' tmp = ourByte1 * 1048576 + ourByte0 * 4096 + hiByteOurByte0 * 16 +
                        ' loByteOurByte0. The integer division "\" truncates. For example,
                        ' 12 hours gives tmp = 1200, hiByteOurByte0
                        ' = 75 and loByteOurByte0 = 0.
                        ourByte1 = CInt(tmp \ 1048576)
                        hiByteOurByte1 = tmp Mod 1048576
                        ourByte0 = CInt((tmp - ourByte1 * 1048576) \ 4096)
                        loByteOurByte1 = (tmp - ourByte1 * 1048576) Mod 4096
                        hiByteOurByte0 = CInt((tmp - ourByte1 * 1048576 - ourByte0 * 4096) \ 16)
                        loByteOurByte0 = (tmp - ourByte1 * 1048576 - ourByte0 * 4096) Mod 16

                    ElseIf tmp >= 4096 And tmp < 1048576 Then
                        ' For example, tmp = 5000 gives ourByte0 = 1, leaving 904, which splits
                        ' into hiByteOurByte0 = 56 and loByteOurByte0 = 8, since 4096 + 56 * 16 +
                        ' 8 = 5000.
                        ourByte0 = CInt(tmp \ 4096)
                        loByteOurByte1 = tmp Mod 4096
                        hiByteOurByte0 = CInt((tmp - ourByte0 * 4096) \ 16)
                        loByteOurByte0 = (tmp - ourByte0 * 4096) Mod 16

                    ElseIf tmp < 4096 Then
                        ' For example, tmp = 100 gives hiByteOurByte0 = 6 and loByteOurByte0 = 4.
                        hiByteOurByte0 = CInt(tmp \ 16)
                        loByteOurByte0 = tmp Mod 16
                    End If


                    Dim temp As String = ""
                    ' For a remainder n from 0 to 15, temp becomes 16 - n ones followed by n
                    ' zeros, one pattern per possible value of tmp Mod 16.
                    If loByteOurByte0 = 0 Then
                        temp = "1111111111111111"
                    End If
                    If loByteOurByte0 = 1 Then
                        temp = "1111111111111110"
                    End If
                    If loByteOurByte0 = 2 Then
                        temp = "1111111111111100"
                    End If
                    If loByteOurByte0 = 3 Then
                        temp = "1111111111111000"
                    End If
                    If loByteOurByte0 = 4 Then
                        temp = "1111111111110000"
                    End If
                    If loByteOurByte0 = 5 Then
                        temp = "1111111111100000"
                    End If
                    If loByteOurByte0 = 6 Then
                        temp = "1111111111000000"
                    End If
                    If loByteOurByte0 = 7 Then
                        temp = "1111111110000000"
                    End If
                    If loByteOurByte0 = 8 Then
                        temp = "1111111100000000"
                    End If
                    If loByteOurByte0 = 9 Then
                        temp = "1111111000000000"
                    End If
                    If loByteOurByte0 = 10 Then
                        temp = "1111110000000000"
                    End If
                    If loByteOurByte0 = 11 Then
                        temp = "1111100000000000"
                    End If
                    If loByteOurByte0 = 12 Then
                        temp = "1111000000000000"
                    End If
                    If loByteOurByte0 = 13 Then
                        temp = "1110000000000000"
                    End If
                    If loByteOurByte0 = 14 Then
                        temp = "1100000000000000"
                    End If
                    If loByteOurByte0 = 15 Then
                        temp = "1000000000000000"
                    End If
                    If loByteOurByte0 = 16 Then
                        temp = "0000000000000000"
                    End If

                    ' The 16-character pattern is split into two 8-bit halves; for example, n = 8
                    ' gives 255 and 0, and n = 3 gives 255 and 248.
                    HOURS_Byte40 = Convert.ToInt16(temp.Substring(0, 8), 2)
                    HOURS_Byte41 = Convert.ToInt16(temp.Substring(8, 8), 2)

                    ' Every part is assigned, including one that works out to zero.
                    ' Convert.ToByte throws if a part exceeds 255.
                    If hiByteOurByte0 >= 0 Then
                        HOURS_Byte42 = Convert.ToByte(hiByteOurByte0)
                    End If
                    If ourByte0 >= 0 Then
                        HOURS_Byte43 = Convert.ToByte(ourByte0)
                    End If
                    If ourByte1 >= 0 Then
                        HOURS_Byte44 = Convert.ToByte(ourByte1)
                    End If

                    counter = counter + 1

                    ' All three OPMODE words are recomposed here with the final single-bit values
                    ' from every page, including opmode2_1 and opmode3_01 from this page; OPMODE_3
                    ' takes its upper bits and opmode3_2 as they already stand.
                    OPMODE_1 = Convert.ToInt16(opmode1_7.ToString & opmode1_6.ToString & opmode1_5.ToString & opmode1_4.ToString & opmode1_3.ToString & opmode1_2.ToString & opmode1_1.ToString & opmode1_0.ToString, 2)
                    OPMODE_2 = Convert.ToInt16(opmode2_7.ToString & opmode2_6.ToString & opmode2_5.ToString & opmode2_4.ToString & cevrilen2Opmode2_23.ToString & cevrilen2Opmode2_1.ToString & opmode2_0.ToString, 2)

                    OPMODE_3 = Convert.ToInt16(opmode3_7.ToString & opmode3_6.ToString & opmode3_5.ToString & opmode3_4.ToString & opmode3_3.ToString & opmode3_2.ToString & cevrilen2Opmode3_01.ToString, 2)
                ElseIf counter = 5 And chooseDevice = "307m" Then
                    SerialLetter = CByte(c.Text)
                    counter = counter + 1
                ElseIf counter = 6 And chooseDevice = "307m" Then
                    ' This PASS value replaces the one read at position 48 on page 0, and
                    ' Convert.ToInt32 requires whole-number text.
                    PASS.Value = Convert.ToInt32(c.Text)
                    PASS.LowByte = loByte(PASS.Value)
                    PASS.HighByte = hiByte(PASS.Value)
                    counter = counter + 1
                ElseIf counter = 5 And chooseDevice <> "307m" Then
                    ' For any other device the next four boxes are kept as raw text in TELNO1,
                    ' TELNO2, TELNO3 and SIID.
                    TELNO1 = c.Text
                    counter = counter + 1
                ElseIf counter = 6 And chooseDevice <> "307m" Then
                    TELNO2 = c.Text
                    counter = counter + 1
                ElseIf counter = 7 And chooseDevice <> "307m" Then
                    TELNO3 = c.Text
                    counter = counter + 1
                ElseIf counter = 8 And chooseDevice <> "307m" Then
                    SIID = c.Text
                    counter = counter + 1
                End If
            End If
        Next
        counter = 0
        ' A second pass over the same page reads controls whose type name contains
        ' "TextBoxValidat"; running after the first loop, its values take effect over any
        ' SerialLetter or PASS set there.
        For Each d In TabControl1.TabPages(5).Controls
            If d.GetType.ToString.Contains("TextBoxValidat") Then
                If counter = 0 Then
                    ' Convert.ToChar on a string requires exactly one character, and AscW stores
                    ' that character's code.
                    SerialLetter = AscW(Convert.ToChar(d.Text))
                    counter = counter + 1
                ElseIf counter = 1 Then
                    ' The counter is not advanced after this step, so every later matching control
                    ' rewrites PASS, and the last one wins.
                    PASS.Value = Convert.ToInt32(d.Text)
                    PASS.LowByte = loByte(PASS.Value)
                    PASS.HighByte = hiByte(PASS.Value)
                End If
            End If
        Next
        ' Any chooseDevice value other than these five strings, for example "307m", calls the 307
        ' routine; "527", "537", "547", "557" and "543k" call the 527 routine.
        If chooseDevice <> "527" And chooseDevice <> "537" And chooseDevice <> "547" And chooseDevice <> "557" And chooseDevice <> "543k" Then
            overWriteProgramMessage307()
        Else
            overWriteProgramMessage527()

        End If
    End Sub
End Class
