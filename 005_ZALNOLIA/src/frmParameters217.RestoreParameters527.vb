' Reads the parameter form's tab pages back into the program's parameter variables and byte
' fields, then shows one of two overwrite messages depending on chooseDevice. Each tab is walked
' in its Controls order with a running counter that picks the target of the current text box or
' combo box, so the mapping rests entirely on that order. Separate controls are merged into
' OPMODE_1, OPMODE_2 and OPMODE_3 by joining single-digit strings and parsing them as binary. The
' sixth tab page rebuilds all three after the first tab has set most of their bits. Several 16-bit
' values are also split into LowByte and HighByte with loByte and hiByte.
Imports System.IO.Ports
Imports TextBoxValidate
Imports System.Data.OleDb

Partial Public Class frmParameters217
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Tabs are read in a fixed sequence: 0, 1, 2, 3, then 5 twice. Later writes to PASS, OPMODE_1
    ''' and OPMODE_2 replace earlier ones. Empty or non-numeric text makes the CInt, CByte and
    ''' Convert calls throw partway through, which leaves the variables assigned so far already
    ''' changed.
    ''' </summary>
    Private Sub restoreParameters527()
        Dim Ctrl As Control
        Dim i As Integer = 0
        Dim j As Integer = 0
        ' i counts only controls whose type is exactly TextBox. The n-th text box in the Controls
        ' collection therefore goes to the n-th branch and uses programTypes(n) as its format.
        ' Adding or reordering a text box on this tab shifts every later parameter.
        For Each Ctrl In TabControl1.TabPages(0).Controls
            ' Comparing the full type name matches TextBox itself but not a class derived from it,
            ' so such controls are skipped without advancing i.
            If (Ctrl.GetType.ToString = "System.Windows.Forms.TextBox") Then
                If (i = 0) Then
                    ' formatDataValueReverse turns the shown text back into a stored value using
                    ' the format held in programTypes for this index.
                    RATIO.Value = formatDataValueReverse(Ctrl.Text, programTypes(i))
                    RATIO.LowByte = loByte(RATIO.Value)
                    RATIO.HighByte = hiByte(RATIO.Value)
                    i += 1
                ElseIf (i = 1) Then
                    opmode2_23 = formatDataValueReverse(Ctrl.Text, programTypes(i))

                    ' The value is turned into binary text so that its low two characters can fill
                    ' bit positions 3 and 2 of OPMODE_2 as one field.
                    cevrilen1Opmode2_23 = LongToBinary(CLng(opmode2_23), True)

                    ' Substring throws if LongToBinary returns fewer than two characters.
                    cevrilen2Opmode2_23 = cevrilen1Opmode2_23.Substring(cevrilen1Opmode2_23.Length - 2, 2)
                    i += 1
                ElseIf (i = 2) Then
                    OVERCURR.Value = formatDataValueReverse(Ctrl.Text, programTypes(i))
                    OVERCURR.LowByte = loByte(OVERCURR.Value)
                    OVERCURR.HighByte = hiByte(OVERCURR.Value)
                    i += 1
                ElseIf (i = 3) Then
                    EXC_POWER.Value = formatDataValueReverse(Ctrl.Text, programTypes(i))

                    EXC_POWER.LowByte = loByte(EXC_POWER.Value)
                    EXC_POWER.HighByte = hiByte(EXC_POWER.Value)
                    i += 1
                ElseIf (i = 4) Then
                    MAINS_LOW = formatDataValueReverse(Ctrl.Text, programTypes(i))
                    i += 1
                ElseIf (i = 5) Then
                    MAINS_HIGH = formatDataValueReverse(Ctrl.Text, programTypes(i))
                    i += 1
                ElseIf (i = 6) Then
                    GEN_LOW = formatDataValueReverse(Ctrl.Text, programTypes(i))
                    i += 1
                ElseIf (i = 7) Then
                    GEN_HIGH = formatDataValueReverse(Ctrl.Text, programTypes(i))
                    i += 1
                ElseIf (i = 8) Then
                    FR_L_STOP = formatDataValueReverse(Ctrl.Text, programTypes(i))
                    i += 1
                ElseIf (i = 9) Then
                    FR_L_WARN = formatDataValueReverse(Ctrl.Text, programTypes(i))
                    i += 1
                ElseIf (i = 10) Then
                    FR_H_WARN = formatDataValueReverse(Ctrl.Text, programTypes(i))
                    i += 1
                ElseIf (i = 11) Then
                    FR_H_STOP = formatDataValueReverse(Ctrl.Text, programTypes(i))
                    i += 1
                ElseIf (i = 12) Then
                    BAT_LOW = formatDataValueReverse(Ctrl.Text, programTypes(i))
                    i += 1
                ElseIf (i = 13) Then
                    BAT_WARN = formatDataValueReverse(Ctrl.Text, programTypes(i))
                    i += 1
                ElseIf (i = 14) Then
                    BAT_STOP = formatDataValueReverse(Ctrl.Text, programTypes(i))
                    i += 1
                ElseIf (i = 15) Then
                    OIL_WARN = formatDataValueReverse(Ctrl.Text, programTypes(i))
                    i += 1
                ElseIf (i = 16) Then
                    OIL_STOP = formatDataValueReverse(Ctrl.Text, programTypes(i))
                    i += 1
                ElseIf (i = 17) Then
                    TEMP_WARN = formatDataValueReverse(Ctrl.Text, programTypes(i))
                    i += 1
                ElseIf (i = 18) Then
                    TEMP_STOP = formatDataValueReverse(Ctrl.Text, programTypes(i))
                    i += 1
                ElseIf (i = 19) Then
                    OIL_SENSOR = formatDataValueReverse(Ctrl.Text, programTypes(i))
                    i += 1
                ElseIf (i = 20) Then
                    TEMP_SENSOR = formatDataValueReverse(Ctrl.Text, programTypes(i))
                    i += 1
                ElseIf (i = 21) Then
                    VOLT_HYST = formatDataValueReverse(Ctrl.Text, programTypes(i))
                    i += 1
                ElseIf (i = 22) Then
                    HEAT_TEMP = formatDataValueReverse(Ctrl.Text, programTypes(i))
                    i += 1
                ElseIf (i = 23) Then
                    HOLDOFF = formatDataValueReverse(Ctrl.Text, programTypes(i))
                    i += 1
                ElseIf (i = 24) Then
                    OVL_TIMOUT = formatDataValueReverse(Ctrl.Text, programTypes(i))
                    i += 1
                ElseIf (i = 25) Then
                    FUEL_TIM_OR_OPMODE_5 = formatDataValueReverse(Ctrl.Text, programTypes(i))
                    i += 1
                ElseIf (i = 26) Then
                    PREH_TIM = formatDataValueReverse(Ctrl.Text, programTypes(i))
                    i += 1
                ElseIf (i = 27) Then
                    START_TIM = formatDataValueReverse(Ctrl.Text, programTypes(i))
                    i += 1
                ElseIf (i = 28) Then
                    ST_WT_TIM = formatDataValueReverse(Ctrl.Text, programTypes(i))
                    i += 1
                ElseIf (i = 29) Then
                    HEAT_TIM = formatDataValueReverse(Ctrl.Text, programTypes(i))
                    i += 1
                ElseIf (i = 30) Then
                    LINE_TIM = formatDataValueReverse(Ctrl.Text, programTypes(i))
                    i += 1
                ElseIf (i = 31) Then
                    COOL_TIM = formatDataValueReverse(Ctrl.Text, programTypes(i))
                    i += 1
                ElseIf (i = 32) Then
                    GC_TIM = formatDataValueReverse(Ctrl.Text, programTypes(i))
                    i += 1

                ElseIf (i = 33) Then
                    MC_TIM = formatDataValueReverse(Ctrl.Text, programTypes(i))
                    i += 1
                ElseIf (i = 34) Then
                    STOP_TIM = formatDataValueReverse(Ctrl.Text, programTypes(i))
                    i += 1
                ElseIf (i = 35) Then
                    STARTS = formatDataValueReverse(Ctrl.Text, programTypes(i))
                    i += 1
                ElseIf (i = 36) Then
                    HORN_TIM = formatDataValueReverse(Ctrl.Text, programTypes(i))
                    i += 1
                ElseIf (i = 37) Then
                    opmode1_0 = formatDataValueReverse(Ctrl.Text, programTypes(i))
                    i += 1
                ElseIf (i = 38) Then
                    opmode1_2 = formatDataValueReverse(Ctrl.Text, programTypes(i))
                    i += 1
                ElseIf (i = 39) Then
                    opmode1_3 = formatDataValueReverse(Ctrl.Text, programTypes(i))
                    i += 1
                ElseIf (i = 40) Then
                    opmode1_4 = formatDataValueReverse(Ctrl.Text, programTypes(i))
                    i += 1
                ElseIf (i = 41) Then
                    opmode1_5 = formatDataValueReverse(Ctrl.Text, programTypes(i))
                    i += 1
                ElseIf (i = 42) Then
                    opmode1_6 = formatDataValueReverse(Ctrl.Text, programTypes(i))
                    ' opmode1_7 is taken from the current OPMODE_1 through getNthBit. This gives
                    ' the composition at index 48 a value for that position before the text box at
                    ' index 53 supplies its own.
                    opmode1_7 = getNthBit(OPMODE_1, 7, 0)
                    i += 1
                ElseIf (i = 43) Then
                    opmode2_0 = formatDataValueReverse(Ctrl.Text, programTypes(i))
                    i += 1
                ElseIf (i = 44) Then
                    SERV_HOURS = formatDataValueReverse(Ctrl.Text, programTypes(i))
                    i += 1
                ElseIf (i = 45) Then
                    SERV_PER = formatDataValueReverse(Ctrl.Text, programTypes(i))
                    i += 1
                ElseIf (i = 46) Then
                    CLK_ADJ = formatDataValueReverse(Ctrl.Text, programTypes(i))
                    i += 1
                ElseIf (i = 47) Then
                    MAX_RUNTIM = formatDataValueReverse(Ctrl.Text, programTypes(i))
                    i += 1
                ElseIf (i = 48) Then

                    PASS.Value = formatDataValueReverse(Ctrl.Text, programTypes(i))
                    PASS.LowByte = loByte(PASS.Value)
                    PASS.HighByte = hiByte(PASS.Value)
                    ' The eight single-character strings are joined from bit 7 down to bit 0 and
                    ' parsed as base 2; for example, "10000001" gives 129. Each opmode1_x must
                    ' print as one 0 or 1, or the positions shift or Convert.ToInt16 throws.
                    ' opmode1_1 is read here before index 50 assigns it, which is why OPMODE_1 is
                    ' composed again at index 53.
                    OPMODE_1 = Convert.ToInt16(opmode1_7.ToString & opmode1_6.ToString & opmode1_5.ToString & opmode1_4.ToString & opmode1_3.ToString & opmode1_2.ToString & opmode1_1.ToString & opmode1_0.ToString, 2)
                    i += 1


                ElseIf (i = 49) Then
                    opmode2_4 = formatDataValueReverse(Ctrl.Text, programTypes(i))
                    i += 1
                ElseIf (i = 50) Then
                    opmode1_1 = formatDataValueReverse(Ctrl.Text, programTypes(i))
                    i += 1
                ElseIf (i = 51) Then
                    opmode3_2 = formatDataValueReverse(Ctrl.Text, programTypes(i))
                    i += 1
                ElseIf (i = 52) Then
                    CANSEL = formatDataValueReverse(Ctrl.Text, programTypes(i))
                    i += 1
                ElseIf (i = 53) Then
                    opmode1_7 = formatDataValueReverse(Ctrl.Text, programTypes(i))
                    ' This composition comes after opmode1_1 (index 50) and opmode1_7 (index 53)
                    ' are set, so it replaces the one made at index 48.
                    OPMODE_1 = Convert.ToInt16(opmode1_7.ToString & opmode1_6.ToString & opmode1_5.ToString & opmode1_4.ToString & opmode1_3.ToString & opmode1_2.ToString & opmode1_1.ToString & opmode1_0.ToString, 2)
                    i += 1
                ElseIf (i = 54) Then
                    opmode2_5 = formatDataValueReverse(Ctrl.Text, programTypes(i))
                    i += 1
                ElseIf (i = 55) Then
                    IDLE_TIM = formatDataValueReverse(Ctrl.Text, programTypes(i))
                    i += 1
                ElseIf (i = 56) Then
                    opmode2_6 = formatDataValueReverse(Ctrl.Text, programTypes(i))
                    ' OPMODE_2 takes two positions from cevrilen2Opmode2_23 and one from each
                    ' other part, eight characters in all. opmode2_7 is assigned only at index 59,
                    ' so the value is composed again there.
                    OPMODE_2 = Convert.ToInt16(opmode2_7.ToString & opmode2_6.ToString & opmode2_5.ToString & opmode2_4.ToString & cevrilen2Opmode2_23.ToString & opmode2_1.ToString & opmode2_0.ToString, 2)
                    i += 1
                ElseIf (i = 57) Then
                    MOD_ADDRESS = formatDataValueReverse(Ctrl.Text, programTypes(i))
                    i += 1
                ElseIf (i = 58) Then
                    MTR_SPEED = formatDataValueReverse(Ctrl.Text, programTypes(i))
                    i += 1
                ElseIf (i = 59) Then
                    opmode2_7 = formatDataValueReverse(Ctrl.Text, programTypes(i))
                    OPMODE_2 = Convert.ToInt16(opmode2_7.ToString & opmode2_6.ToString & opmode2_5.ToString & opmode2_4.ToString & cevrilen2Opmode2_23.ToString & opmode2_1.ToString & opmode2_0.ToString, 2)
                    i += 1
                ElseIf (i = 60) Then
                    GAS_TIM = formatDataValueReverse(Ctrl.Text, programTypes(i))
                    i += 1
                ElseIf (i = 61) Then
                    low_fuel_warning = formatDataValueReverse(Ctrl.Text, programTypes(i))
                    i += 1
                End If
            End If
        Next
        ' On the second tab page, i counts ComboBoxes, and j counts the WORKOUT entries filled,
        ' one per group of four.
        i = 0
        j = 0
        For Each Ctrl In TabControl1.TabPages(1).Controls
            ' Text boxes on this tab neither advance i nor change any value; only ComboBoxes do.
            If (Ctrl.GetType.ToString = "System.Windows.Forms.TextBox") Then

            ElseIf (Ctrl.GetType.ToString = "System.Windows.Forms.ComboBox") Then
                Dim tempControl1 As ComboBox
                tempControl1 = DirectCast(Ctrl, ComboBox)
                ' In VB a local declared inside the loop without an initializer keeps its value
                ' from the previous pass. This is how the value set at group position 0 is still
                ' there at position 1, and the value set at position 2 is still there at position
                ' 3.
                Dim gun As Integer
                Dim saniyeBir As Integer
                Dim gunBir As Integer
                Dim saniyeIki As Integer

                If i Mod 4 = 0 Then
                    ' SelectedIndex is -1 when nothing is selected, which gives (−1+1)*6 = 0;
                    ' selecting index 2 gives 18.
                    saniyeIki = (tempControl1.SelectedIndex + 1) * 6
                ElseIf i Mod 4 = 1 Then
                    gunBir = tempControl1.SelectedIndex
                ElseIf i Mod 4 = 2 Then
                    gun = (tempControl1.SelectedIndex + 1) * 6
                ElseIf i Mod 4 = 3 Then
                    saniyeBir = tempControl1.SelectedIndex
                End If
                If i Mod 4 = 1 Then
                    ' Example: index 2 at position 0 and index 3 at position 1 give LowByte = 18 +
                    ' 3 = 21.
                    WORKOUT(j).LowByte = saniyeIki + gunBir
                ElseIf i Mod 4 = 3 Then
                    ' Example: index 0 at position 2 and index 4 at position 3 give HighByte = 6 +
                    ' 4 = 10. j then moves on, so eight ComboBoxes fill WORKOUT(0) and WORKOUT(1).
                    WORKOUT(j).HighByte = gun + saniyeBir
                    j += 1
                End If
                i += 1
            End If
        Next
        i = 0
        ' On the third tab page, i counts ComboBoxes only. The first 48 form eight groups of six
        ' for INDEF, and any after those fill RELAY_CNF.
        For Each Ctrl In TabControl1.TabPages(2).Controls

            If (Ctrl.GetType.ToString = "System.Windows.Forms.ComboBox") Then
                Dim tempControl1 As ComboBox
                tempControl1 = DirectCast(Ctrl, ComboBox)

                ' These six strings are set to empty at the start of every pass through the loop.
                Dim saniye1Bir As String
                saniye1Bir = ""
                Dim saniye1Iki As String
                saniye1Iki = ""
                Dim saatBir As String
                saatBir = ""
                Dim saatIki As String
                saatIki = ""
                Dim gunBir As String
                gunBir = ""
                Dim gunIki As String
                gunIki = ""

                If i < 48 Then
                    Select Case (i Mod 6)
                        Case 0
                            saniye1Iki = "000" & cBIN(tempControl1.SelectedIndex)
                            ' Prefixing zeros and keeping the rightmost two characters gives a
                            ' field exactly two characters wide, whatever length cBIN returns.
                            saniye1Iki = saniye1Iki.Substring(saniye1Iki.Length - 2, 2)
                        Case 1
                            saniye1Bir = "000" & cBIN(tempControl1.SelectedIndex)
                            saniye1Bir = saniye1Bir.Substring(saniye1Bir.Length - 2, 2)
                        Case 2
                            saatIki = cBIN(tempControl1.SelectedIndex)
                        Case 3
                            saatBir = cBIN(tempControl1.SelectedIndex)
                        Case 4
                            gunIki = cBIN(tempControl1.SelectedIndex)
                        Case 5
                            gunBir = cBIN(tempControl1.SelectedIndex)
                            ' i \ 6 picks the entry for the group; for example, i = 11 closes the
                            ' second group and writes INDEF(1).
                            INDEF(i \ 6) = Convert.ToInt16(gunBir & gunIki & saatBir & saatIki & saniye1Bir & saniye1Iki, 2)
                    End Select
                Else
                    ' Example: the third control past the INDEF groups (i = 50) stores its
                    ' SelectedIndex in RELAY_CNF(2); with no selection, this is -1.
                    RELAY_CNF(i - 48) = DirectCast(Ctrl, ComboBox).SelectedIndex
                End If
                i += 1
            End If
        Next

        ' i starts at 131 so the table ranges below can be tested against fixed numbers. Text
        ' boxes 131 to 142 fill OIL_TBL(0..5), and later ones fill TEMP_TBL.
        i = 131
        For Each Ctrl In TabControl1.TabPages(3).Controls
            If (Ctrl.GetType.ToString = "System.Windows.Forms.TextBox") Then
                ' Over-long text is limited at once, e.g. "1234567" becomes "65535". The
                ' result is then clamped to 0..65535 and written back into the text
                ' box, so the user sees the corrected value. Empty or non-numeric text makes CInt
                ' throw.
                If (Ctrl.Text.Length > 5) Then
                    Ctrl.Text = Math.Min(Math.Max(CDbl(Ctrl.Text), 0.0), 65535.0).ToString
                End If
                If (Convert.ToInt64(CInt(Ctrl.Text)) > 65535) Then
                    Ctrl.Text = "65535"
                End If
                If (Convert.ToInt64(CInt(Ctrl.Text)) < 0) Then
                    Ctrl.Text = "0"
                End If
                ' Within each table, an even offset stores Resistor and an odd offset stores
                ' Value. For example, i = 136 gives y = 2 with offset 5, so it writes
                ' OIL_TBL(2).Value, using the "x0.1" format for oil values.
                If (i >= 131 And i <= 142) Then
                    Dim y As Integer = (i - 131) \ 2
                    If (((i - 131) Mod 2) = 0) Then
                        OIL_TBL(y).Resistor = formatDataValueReverse(Ctrl.Text, (0))
                    Else
                        OIL_TBL(y).Value = formatDataValueReverse(Ctrl.Text, "x0.1")
                    End If
                ElseIf (i > 142) Then
                    ' Example: i = 146 gives offset 3, so it writes TEMP_TBL(1).Value.
                    Dim y As Integer = (i - 143) \ 2
                    If (((i - 143) Mod 2) = 0) Then
                        TEMP_TBL(y).Resistor = formatDataValueReverse(Ctrl.Text, 0)
                    Else
                        TEMP_TBL(y).Value = formatDataValueReverse(Ctrl.Text, 0)
                    End If
                End If
                i += 1
            End If
        Next

        i = 0
        For Each Ctrl In TabControl1.TabPages(5).Controls
            ' A control is taken here if it is exactly a TextBox or if its text contains the given
            ' validator name. i then steps through the branches in Controls order, using
            ' programTypesOnlyPC for the formats.
            If (Ctrl.GetType.ToString = "System.Windows.Forms.TextBox" Or Ctrl.Text.Contains("{TextBoxValidate.TextBoxValidator}")) Then
                If (i = 0) Then
                    ExerStartDay = formatDataValueReverse(Ctrl.Text, programTypesOnlyPC(i))
                    i += 1
                ElseIf (i = 1) Then
                    ExerDuration = formatDataValueReverse(Ctrl.Text, programTypesOnlyPC(i))
                    i += 1
                ElseIf (i = 2) Then
                    opmode2_1 = formatDataValueReverse(Ctrl.Text, programTypesOnlyPC(i))

                    ' Only the last binary character is kept, so opmode2_1 becomes a single 0 or
                    ' 1. OPMODE_2 is then rebuilt with it in bit position 1.
                    cevrilen1Opmode2_1 = LongToBinary(opmode2_1, True)

                    cevrilen2Opmode2_1 = cevrilen1Opmode2_1.Substring(cevrilen1Opmode2_1.Length - 1, 1)
                    opmode2_1 = CByte(cevrilen2Opmode2_1)
                    OPMODE_2 = Convert.ToInt16(opmode2_7.ToString & opmode2_6.ToString & opmode2_5.ToString & opmode2_4.ToString & cevrilen2Opmode2_23.ToString & cevrilen2Opmode2_1.ToString & opmode2_0.ToString, 2)
                    i += 1
                ElseIf (i = 3) Then
                    opmode3_01 = formatDataValueReverse(Ctrl.Text, programTypesOnlyPC(i))

                    cevrilen1Opmode3_01 = LongToBinary(opmode3_01, True)
                    ' The low two characters fill bit positions 1 and 0 of OPMODE_3, as composed
                    ' at index 4.
                    cevrilen2Opmode3_01 = cevrilen1Opmode3_01.Substring(cevrilen1Opmode3_01.Length - 2, 2)
                    i += 1
                ElseIf (i = 4) Then
                    ' The entry is scaled by 100 and split as deger = bin1·1048576 + bin3·4096 +
                    ' bin5·16 + bin6. Convert.ToInt64 throws on text that is not a whole number.
                    Dim deger As Long = (Convert.ToInt64(Ctrl.Text) * 100)
                    Dim bin1 As Integer
                    Dim bin2 As Double
                    Dim bin3 As Integer
                    Dim bin4 As Double
                    Dim bin5 As Integer
                    Dim bin6 As Double
                    ' Example: 50 gives deger 5000. This takes the middle branch, with bin3 = 1
                    ' and remainder 904, so bin5 = 56 and bin6 = 8 (4096 + 896 + 8). bin3 and bin5
                    ' stay within 0..255 because they come from remainders.
                    If deger >= 1048576 Then
                        bin1 = deger \ 1048576
                        bin2 = deger Mod 1048576

                        bin3 = (deger - (bin1 * 1048576)) \ 4096
                        bin4 = ((deger - (bin1 * 1048576)) Mod 4096)

                        bin5 = (deger - (bin1 * 1048576) - (bin3 * 4096)) \ 16
                        bin6 = (deger - (bin1 * 1048576) - (bin3 * 4096)) Mod 16
                    ElseIf deger >= 4096 And deger < 1048576 Then
                        bin3 = deger \ 4096
                        bin4 = deger Mod 4096

                        bin5 = (deger - (bin3 * 4096)) \ 16
                        bin6 = (deger - (bin3 * 4096)) Mod 16
                    ElseIf deger < 4096 Then
                        bin5 = (deger) \ 16
                        bin6 = (deger) Mod 16

                    End If

                    Dim binary As String = ""

                    ' bin6 picks a 16-bit mask whose lowest bin6 bits are cleared. A non-negative
                    ' deger gives bin6 in 0..15.
                    If bin6 = 0 Then binary = "1111111111111111"
                    If bin6 = 1 Then binary = "1111111111111110"
                    If bin6 = 2 Then binary = "1111111111111100"
                    If bin6 = 3 Then binary = "1111111111111000"
                    If bin6 = 4 Then binary = "1111111111110000"
                    If bin6 = 5 Then binary = "1111111111100000"
                    If bin6 = 6 Then binary = "1111111111000000"
                    If bin6 = 7 Then binary = "1111111110000000"
                    If bin6 = 8 Then binary = "1111111100000000"
                    If bin6 = 9 Then binary = "1111111000000000"
                    If bin6 = 10 Then binary = "1111110000000000"
                    If bin6 = 11 Then binary = "1111100000000000"
                    If bin6 = 12 Then binary = "1111000000000000"
                    If bin6 = 13 Then binary = "1110000000000000"
                    If bin6 = 14 Then binary = "1100000000000000"
                    If bin6 = 15 Then binary = "1000000000000000"
                    If bin6 = 16 Then binary = "0000000000000000"

                    ' The mask's high eight characters go to HOURS_Byte40 and its low eight go to
                    ' HOURS_Byte41. For example, bin6 = 3 gives 255 and 248, and bin6 = 8 gives
                    ' 255 and 0.
                    HOURS_Byte40 = Convert.ToInt16(binary.Substring(0, 8), 2)
                    HOURS_Byte41 = Convert.ToInt16(binary.Substring(8, 8), 2)

                    ' A part equal to zero is written as well, so no HOURS byte keeps a value
                    ' from before. Convert.ToByte throws if a part exceeds 255.
                    If bin5 >= 0 Then
                        HOURS_Byte42 = Convert.ToByte(bin5)
                    End If
                    If bin3 >= 0 Then
                        HOURS_Byte43 = Convert.ToByte(bin3)
                    End If
                    If bin1 >= 0 Then
                        HOURS_Byte44 = Convert.ToByte(bin1)
                    End If

                    i += 1
                    ' All three mode bytes are composed again here, after the first tab and the
                    ' earlier branches of this tab have set their parts. OPMODE_2 now uses
                    ' cevrilen2Opmode2_1, and OPMODE_3 takes its two low positions from
                    ' cevrilen2Opmode3_01.
                    OPMODE_1 = Convert.ToInt16(opmode1_7.ToString & opmode1_6.ToString & opmode1_5.ToString & opmode1_4.ToString & opmode1_3.ToString & opmode1_2.ToString & opmode1_1.ToString & opmode1_0.ToString, 2)
                    OPMODE_2 = Convert.ToInt16(opmode2_7.ToString & opmode2_6.ToString & opmode2_5.ToString & opmode2_4.ToString & cevrilen2Opmode2_23.ToString & cevrilen2Opmode2_1.ToString & opmode2_0.ToString, 2)
                    OPMODE_3 = Convert.ToInt16(opmode3_7.ToString & opmode3_6.ToString & opmode3_5.ToString & opmode3_4.ToString & opmode3_3.ToString & opmode3_2.ToString & cevrilen2Opmode3_01.ToString, 2)

                ElseIf (i = 5 And chooseDevice = "307m") Then
                    ' With chooseDevice "307m", the sixth and seventh matched controls hold
                    ' SerialLetter and the password; other devices take three phone numbers and
                    ' SIID at indexes 5 to 8 instead.
                    SerialLetter = CByte(Ctrl.Text)
                    i += 1
                ElseIf (i = 6 And chooseDevice = "307m") Then
                    ' This replaces the PASS value set from the first tab.
                    PASS.Value = Convert.ToInt32(Ctrl.Text)
                    PASS.LowByte = loByte(PASS.Value)
                    PASS.HighByte = hiByte(PASS.Value)
                    i += 1
                ElseIf (i = 5 And Not (chooseDevice = "307m")) Then
                    TELNO1 = Ctrl.Text
                    i += 1
                ElseIf (i = 6 And Not (chooseDevice = "307m")) Then
                    TELNO2 = Ctrl.Text
                    i += 1
                ElseIf (i = 7 And Not (chooseDevice = "307m")) Then
                    TELNO3 = Ctrl.Text
                    i += 1
                ElseIf (i = 8 And Not (chooseDevice = "307m")) Then
                    SIID = Ctrl.Text
                    i += 1
                End If
            End If
        Next


        i = 0
        ' The sixth tab page is walked again, this time matching controls whose type name contains
        ' "TextBoxValidat". This pass runs last, so its values replace the earlier SerialLetter
        ' and PASS.
        For Each Ctrl In TabControl1.TabPages(5).Controls
            If (Ctrl.GetType.ToString.Contains("TextBoxValidat")) Then
                If (i = 0) Then
                    ' Convert.ToChar on a string throws unless the text is exactly one character.
                    ' AscW then stores its UTF-16 code, for example "A" as 65.
                    SerialLetter = AscW(Convert.ToChar(Ctrl.Text))
                    i += 1
                ElseIf (i = 1) Then
                    ' i is not advanced here, so each further matching control also passes through
                    ' this branch and overwrites PASS.
                    PASS.Value = Convert.ToInt32(Ctrl.Text)
                    PASS.LowByte = loByte(PASS.Value)
                    PASS.HighByte = hiByte(PASS.Value)
                End If
            End If
        Next


        ' The device codes 527, 537, 547, 557 and 543k use overWriteProgramMessage527; any other
        ' chooseDevice value, including "307m", uses overWriteProgramMessage307.
        If Not (chooseDevice = "527") And Not (chooseDevice = "537") And Not (chooseDevice = "547") And Not (chooseDevice = "557") And Not (chooseDevice = "543k") Then
            overWriteProgramMessage307()
        Else
            overWriteProgramMessage527()
        End If

    End Sub

End Class
