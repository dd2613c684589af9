' Copies the values a user edited on the parameter form back into the shared parameter fields that
' the overwrite routines send to the device. It walks tab pages 0, 1, 2 and 4 in turn. On each
' page the position of a control among the matching controls picks which field it fills, so the
' order of the page's Controls collection is part of the contract. Text is converted with
' formatDataValueReverse. Single bits are packed into the OPMODE bytes as base-2 strings, and
' 16-bit values are split with loByte and hiByte. When all fields are set, chooseDevice selects
' which overwrite routine runs.
Partial Public Class frmParameters517
    Inherits Form

    Private Sub restoreParameters527()
        Dim ctrl As Control
        ' The position counter counts only the controls that pass each page's type test. It is
        ' reset before every page, so the same number means a different field on each page.
        Dim temp As Integer = 0
        Dim temp1 As Integer = 0

        ' The boxes are taken in the order of the page's Controls collection. Adding, removing or
        ' reordering a TextBox here shifts every later assignment and its programTypes entry by
        ' one.
        For Each ctrl In TabControl1.TabPages(0).Controls
            ' The exact type name is compared, so labels and other controls, and any TextBox
            ' subclass, neither fill a field nor advance the counter.
            If ctrl.GetType.ToString = "System.Windows.Forms.TextBox" Then
                If temp = 0 Then
                    ' RATIO, OVERCURR, EXC_POWER and PASS keep the full value and also its low and
                    ' high bytes, which are derived from the converted value each time it is set.
                    RATIO.Value = formatDataValueReverse(ctrl.Text, programTypes(temp))
                    RATIO.LowByte = loByte(RATIO.Value)
                    RATIO.HighByte = hiByte(RATIO.Value)
                    temp = temp + 1
                ElseIf temp = 1 Then
                    opmode2_23 = formatDataValueReverse(ctrl.Text, programTypes(temp))
                    ' Only the last two characters of the binary text are kept. They become the
                    ' two-character middle field packed into OPMODE_2.
                    cevrilen1Opmode2_23 = LongToBinary(opmode2_23, True)
                    cevrilen2Opmode2_23 = cevrilen1Opmode2_23.Substring(cevrilen1Opmode2_23.Length - 2, 2)
                    temp = temp + 1
                ElseIf temp = 2 Then
                    OVERCURR.Value = formatDataValueReverse(ctrl.Text, programTypes(temp))
                    OVERCURR.LowByte = loByte(OVERCURR.Value)
                    OVERCURR.HighByte = hiByte(OVERCURR.Value)
                    temp = temp + 1
                ElseIf temp = 3 Then
                    EXC_POWER.Value = formatDataValueReverse(ctrl.Text, programTypes(temp))
                    EXC_POWER.LowByte = loByte(EXC_POWER.Value)
                    EXC_POWER.HighByte = hiByte(EXC_POWER.Value)
                    temp = temp + 1
                ElseIf temp = 4 Then
                    MAINS_LOW = formatDataValueReverse(ctrl.Text, programTypes(temp))
                    temp = temp + 1
                ElseIf temp = 5 Then
                    MAINS_HIGH = formatDataValueReverse(ctrl.Text, programTypes(temp))
                    temp = temp + 1
                ElseIf temp = 6 Then
                    GEN_LOW = formatDataValueReverse(ctrl.Text, programTypes(temp))
                    temp = temp + 1
                ElseIf temp = 7 Then
                    GEN_HIGH = formatDataValueReverse(ctrl.Text, programTypes(temp))
                    temp = temp + 1
                ElseIf temp = 8 Then
                    FR_L_STOP = formatDataValueReverse(ctrl.Text, programTypes(temp))
                    temp = temp + 1
                ElseIf temp = 9 Then
                    FR_L_WARN = formatDataValueReverse(ctrl.Text, programTypes(temp))
                    temp = temp + 1
                ElseIf temp = 10 Then
                    FR_H_WARN = formatDataValueReverse(ctrl.Text, programTypes(temp))
                    temp = temp + 1
                ElseIf temp = 11 Then
                    FR_H_STOP = formatDataValueReverse(ctrl.Text, programTypes(temp))
                    temp = temp + 1
                ElseIf temp = 12 Then
                    BAT_LOW = formatDataValueReverse(ctrl.Text, programTypes(temp))
                    temp = temp + 1
                ElseIf temp = 13 Then
                    BAT_WARN = formatDataValueReverse(ctrl.Text, programTypes(temp))
                    temp = temp + 1
                ElseIf temp = 14 Then
                    BAT_STOP = formatDataValueReverse(ctrl.Text, programTypes(temp))
                    temp = temp + 1
                ElseIf temp = 15 Then
                    OIL_WARN = formatDataValueReverse(ctrl.Text, programTypes(temp))
                    temp = temp + 1
                ElseIf temp = 16 Then
                    OIL_STOP = formatDataValueReverse(ctrl.Text, programTypes(temp))
                    temp = temp + 1
                ElseIf temp = 17 Then
                    TEMP_WARN = formatDataValueReverse(ctrl.Text, programTypes(temp))
                    temp = temp + 1
                ElseIf temp = 18 Then
                    TEMP_STOP = formatDataValueReverse(ctrl.Text, programTypes(temp))
                    temp = temp + 1
                ElseIf temp = 19 Then
                    OIL_SENSOR = formatDataValueReverse(ctrl.Text, programTypes(temp))
                    temp = temp + 1
                ElseIf temp = 20 Then
                    TEMP_SENSOR = formatDataValueReverse(ctrl.Text, programTypes(temp))
                    temp = temp + 1
                ElseIf temp = 21 Then
                    VOLT_HYST = formatDataValueReverse(ctrl.Text, programTypes(temp))
                    temp = temp + 1
                ElseIf temp = 22 Then
                    HEAT_TEMP = formatDataValueReverse(ctrl.Text, programTypes(temp))
                    temp = temp + 1
                ElseIf temp = 23 Then
                    HOLDOFF = formatDataValueReverse(ctrl.Text, programTypes(temp))
                    temp = temp + 1
                ElseIf temp = 24 Then
                    OVL_TIMOUT = formatDataValueReverse(ctrl.Text, programTypes(temp))
                    temp = temp + 1
                ElseIf temp = 25 Then
                    FUEL_TIM_OR_OPMODE_5 = formatDataValueReverse(ctrl.Text, programTypes(temp))
                    temp = temp + 1
                ElseIf temp = 26 Then
                    PREH_TIM = formatDataValueReverse(ctrl.Text, programTypes(temp))
                    temp = temp + 1
                ElseIf temp = 27 Then
                    START_TIM = formatDataValueReverse(ctrl.Text, programTypes(temp))
                    temp = temp + 1
                ElseIf temp = 28 Then
                    ST_WT_TIM = formatDataValueReverse(ctrl.Text, programTypes(temp))
                    temp = temp + 1
                ElseIf temp = 29 Then
                    HEAT_TIM = formatDataValueReverse(ctrl.Text, programTypes(temp))
                    temp = temp + 1
                ElseIf temp = 30 Then
                    LINE_TIM = formatDataValueReverse(ctrl.Text, programTypes(temp))
                    temp = temp + 1
                ElseIf temp = 31 Then
                    COOL_TIM = formatDataValueReverse(ctrl.Text, programTypes(temp))
                    temp = temp + 1
                ElseIf temp = 32 Then
                    GC_TIM = formatDataValueReverse(ctrl.Text, programTypes(temp))
                    temp = temp + 1
                ElseIf temp = 33 Then
                    MC_TIM = formatDataValueReverse(ctrl.Text, programTypes(temp))
                    temp = temp + 1
                ElseIf temp = 34 Then
                    STOP_TIM = formatDataValueReverse(ctrl.Text, programTypes(temp))
                    temp = temp + 1
                ElseIf temp = 35 Then
                    STARTS = formatDataValueReverse(ctrl.Text, programTypes(temp))
                    temp = temp + 1
                ElseIf temp = 36 Then
                    HORN_TIM = formatDataValueReverse(ctrl.Text, programTypes(temp))
                    temp = temp + 1
                ElseIf temp = 37 Then
                    opmode1_0 = formatDataValueReverse(ctrl.Text, programTypes(temp))
                    temp = temp + 1
                ElseIf temp = 38 Then
                    opmode1_2 = formatDataValueReverse(ctrl.Text, programTypes(temp))
                    temp = temp + 1
                ElseIf temp = 39 Then
                    opmode1_3 = formatDataValueReverse(ctrl.Text, programTypes(temp))
                    temp = temp + 1
                ElseIf temp = 40 Then
                    opmode1_4 = formatDataValueReverse(ctrl.Text, programTypes(temp))
                    temp = temp + 1
                ElseIf temp = 41 Then
                    opmode1_5 = formatDataValueReverse(ctrl.Text, programTypes(temp))
                    temp = temp + 1
                ElseIf temp = 42 Then
                    opmode1_6 = formatDataValueReverse(ctrl.Text, programTypes(temp))
                    ' Bit 7 of the current OPMODE_1 is copied into opmode1_7, so the rebuild at
                    ' position 48 keeps the stored bit 7. Position 53 later replaces it with the
                    ' value from its own box.
                    opmode1_7 = getNthBit(OPMODE_1, 7, 0)
                    temp = temp + 1
                ElseIf temp = 43 Then
                    opmode2_0 = formatDataValueReverse(ctrl.Text, programTypes(temp))
                    temp = temp + 1
                ElseIf temp = 44 Then
                    SERV_HOURS = formatDataValueReverse(ctrl.Text, programTypes(temp))
                    temp = temp + 1
                ElseIf temp = 45 Then
                    SERV_PER = formatDataValueReverse(ctrl.Text, programTypes(temp))
                    temp = temp + 1
                ElseIf temp = 46 Then
                    CLK_ADJ = formatDataValueReverse(ctrl.Text, programTypes(temp))
                    temp = temp + 1
                ElseIf temp = 47 Then
                    MAX_RUNTIM = formatDataValueReverse(ctrl.Text, programTypes(temp))
                    temp = temp + 1
                ElseIf temp = 48 Then
                    PASS.Value = formatDataValueReverse(ctrl.Text, programTypes(temp))
                    PASS.LowByte = loByte(PASS.Value)
                    PASS.HighByte = hiByte(PASS.Value)
                    ' The eight bit fields are joined from bit 7 down to bit 0 and parsed as base
                    ' 2. For example, opmode1_7 = 1 and opmode1_0 = 1 with the rest 0 gives
                    ' "10000001" = 129. A field that prints as anything other than a single 0 or 1
                    ' shifts the other bits or makes the parse throw.
                    OPMODE_1 = Convert.ToInt16(opmode1_7.ToString + opmode1_6.ToString + opmode1_5.ToString + opmode1_4.ToString + opmode1_3.ToString + opmode1_2.ToString + opmode1_1.ToString + opmode1_0.ToString, 2)
                    temp = temp + 1
                ElseIf temp = 49 Then
                    opmode2_4 = formatDataValueReverse(ctrl.Text, programTypes(temp))
                    temp = temp + 1
                ElseIf temp = 50 Then
                    ' opmode1_1 is read after the rebuild at position 48, so only the rebuild at
                    ' position 53 includes this box's value.
                    opmode1_1 = formatDataValueReverse(ctrl.Text, programTypes(temp))
                    temp = temp + 1
                ElseIf temp = 51 Then
                    opmode3_2 = formatDataValueReverse(ctrl.Text, programTypes(temp))
                    temp = temp + 1
                ElseIf temp = 52 Then
                    CANSEL = formatDataValueReverse(ctrl.Text, programTypes(temp))
                    temp = temp + 1
                ElseIf temp = 53 Then
                    opmode1_7 = formatDataValueReverse(ctrl.Text, programTypes(temp))
                    ' This is the last OPMODE_1 rebuild on this page, and it includes every
                    ' opmode1 field set above.
                    OPMODE_1 = Convert.ToInt16(opmode1_7.ToString + opmode1_6.ToString + opmode1_5.ToString + opmode1_4.ToString + opmode1_3.ToString + opmode1_2.ToString + opmode1_1.ToString + opmode1_0.ToString, 2)
                    temp = temp + 1
                ElseIf temp = 54 Then
                    opmode2_5 = formatDataValueReverse(ctrl.Text, programTypes(temp))
                    temp = temp + 1
                ElseIf temp = 55 Then
                    IDLE_TIM = formatDataValueReverse(ctrl.Text, programTypes(temp))
                    temp = temp + 1
                ElseIf temp = 56 Then
                    opmode2_6 = formatDataValueReverse(ctrl.Text, programTypes(temp))
                    ' Bits 7 to 4 come from single fields, bits 3 and 2 from the two-character
                    ' cevrilen2Opmode2_23, then opmode2_1 and opmode2_0. OPMODE_2 is rebuilt again
                    ' at position 59 and on page 4, each time from whatever the fields hold at
                    ' that moment.
                    OPMODE_2 = Convert.ToInt16(opmode2_7.ToString + opmode2_6.ToString + opmode2_5.ToString + opmode2_4.ToString + cevrilen2Opmode2_23.ToString + opmode2_1.ToString + opmode2_0.ToString, 2)
                    temp = temp + 1
                ElseIf temp = 57 Then
                    MOD_ADDRESS = formatDataValueReverse(ctrl.Text, programTypes(temp))
                    temp = temp + 1
                ElseIf temp = 58 Then
                    MTR_SPEED = formatDataValueReverse(ctrl.Text, programTypes(temp))
                    temp = temp + 1
                ElseIf temp = 59 Then
                    opmode2_7 = formatDataValueReverse(ctrl.Text, programTypes(temp))
                    OPMODE_2 = Convert.ToInt16(opmode2_7.ToString + opmode2_6.ToString + opmode2_5.ToString + opmode2_4.ToString + cevrilen2Opmode2_23.ToString + opmode2_1.ToString + opmode2_0.ToString, 2)
                    temp = temp + 1
                ElseIf temp = 60 Then
                    GAS_TIM = formatDataValueReverse(ctrl.Text, programTypes(temp))
                    temp = temp + 1
                ElseIf temp = 61 Then
                    low_fuel_warning = formatDataValueReverse(ctrl.Text, programTypes(temp))
                    temp = temp + 1
                End If
            End If
        Next

        temp = 0
        ' These six pieces carry over from one combo box to the next, so they can be assembled
        ' when the sixth box of a group is reached.
        Dim cevrilen_24, cevrilen_68, cevrilen1_1012, cevrilen2_1012, cevrilen3_1012, cevrilen4_1012 As String
        cevrilen_24 = ""
        cevrilen_68 = ""
        cevrilen1_1012 = ""
        cevrilen2_1012 = ""
        cevrilen3_1012 = ""
        cevrilen4_1012 = ""
        For Each ctrl In TabControl1.TabPages(1).Controls
            If ctrl.GetType.ToString = "System.Windows.Forms.ComboBox" Then
                Dim c As ComboBox = CType(ctrl, ComboBox)
                ' The first 48 combo boxes form eight groups of six, one group for each INDEF
                ' entry. Every later combo box stores its index straight into RELAY_CNF.
                If temp < 48 Then
                    If temp Mod 6 = 0 Then
                        ' Prefixing "000" and keeping the last two characters pads the binary text
                        ' to exactly two characters. A one-character result such as "1" becomes
                        ' "0001" and then "01".
                        cevrilen_24 = "000" + cBIN(c.SelectedIndex)
                        cevrilen_24 = cevrilen_24.Substring(cevrilen_24.Length - 2, 2)
                    ElseIf temp Mod 6 = 1 Then
                        cevrilen_68 = "000" + cBIN(c.SelectedIndex)
                        cevrilen_68 = cevrilen_68.Substring(cevrilen_68.Length - 2, 2)
                    ElseIf temp Mod 6 = 2 Then
                        ' The next four pieces are not padded, so their width is whatever cBIN
                        ' returns.
                        cevrilen1_1012 = cBIN(c.SelectedIndex)
                    ElseIf temp Mod 6 = 3 Then
                        cevrilen2_1012 = cBIN(c.SelectedIndex)
                    ElseIf temp Mod 6 = 4 Then
                        cevrilen3_1012 = cBIN(c.SelectedIndex)
                    ElseIf temp Mod 6 = 5 Then
                        cevrilen4_1012 = cBIN(c.SelectedIndex)
                        ' INDEF is written only on the sixth box of a group. Box 0 of the group
                        ' lands in the lowest two bits, box 1 in the next two, and boxes 2 to 5
                        ' toward the high end in reverse order. With temp = 11, the result goes to
                        ' INDEF(1).
                        INDEF(temp \ 6) = Convert.ToInt16((cevrilen4_1012 + cevrilen3_1012 + cevrilen2_1012 + cevrilen1_1012 + cevrilen_68 + cevrilen_24), 2)
                    End If
                Else
                    ' For example, the 49th combo box has temp 48 and goes to RELAY_CNF(0). The
                    ' raw SelectedIndex is stored, which is -1 when nothing is selected.
                    RELAY_CNF(temp - 48) = c.SelectedIndex
                End If

                temp = temp + 1
            End If
        Next
        ' Starting the counter at 131 lets the offsets from 131 and 143 choose both the table and
        ' the slot.
        temp = 131
        For Each ctrl In TabControl1.TabPages(2).Controls
            If ctrl.GetType.ToString = "System.Windows.Forms.TextBox" Then
                ' The text is clamped to 0 to 65535. It is
                ' written back to the box, so the box shows what is stored. Empty or non-numeric
                ' text makes CInt throw.
                If ctrl.Text.Length > 5 Then ctrl.Text = Math.Min(Math.Max(CDbl(ctrl.Text), 0.0), 65535.0).ToString
                If Convert.ToInt64(CInt(ctrl.Text)) > 65535L Then ctrl.Text = "65535"
                If Convert.ToInt64(CInt(ctrl.Text)) < 0 Then ctrl.Text = "0"
                ' The twelve boxes counted 131 to 142 fill six OIL_TBL rows, Resistor first and
                ' then Value. For example, temp 136 gives index 2 and an odd offset, so it writes
                ' OIL_TBL(2).Value.
                If temp >= 131 And temp <= 142 Then
                    Dim index = (temp - 131) \ 2
                    If (temp - 131) Mod 2 = 0 Then
                        OIL_TBL(index).Resistor = formatDataValueReverse(ctrl.Text, 0)
                    Else
                        ' Oil Values use the "x0.1" type, while Resistors and both TEMP_TBL
                        ' columns use type 0.
                        OIL_TBL(index).Value = formatDataValueReverse(ctrl.Text, "x0.1")
                    End If
                ElseIf temp > 142 Then
                    ' Boxes from 143 on fill TEMP_TBL in pairs. Temp 143 writes
                    ' TEMP_TBL(0).Resistor, and 144 writes TEMP_TBL(0).Value.
                    Dim index = (temp - 143) \ 2

                    If (temp - 143) Mod 2 = 0 Then
                        TEMP_TBL(index).Resistor = formatDataValueReverse(ctrl.Text, 0)
                    Else
                        TEMP_TBL(index).Value = formatDataValueReverse(ctrl.Text, 0)
                    End If
                End If
                temp = temp + 1
            End If
        Next
        temp = 0

        ' Page 3 is never read. Page 4 converts its values with programTypesOnlyPC instead of
        ' programTypes.
        For Each ctrl In TabControl1.TabPages(4).Controls
            ' A control qualifies either by exact TextBox type or by text containing the validator
            ' marker. Only qualifying controls advance the counter.
            If ctrl.GetType.ToString = "System.Windows.Forms.TextBox" Or ctrl.Text.Contains("{TextBoxValidate.TextBoxValidator}") Then

                If temp = 0 Then
                    ExerStartDay = formatDataValueReverse(ctrl.Text, programTypesOnlyPC(temp))
                    temp = temp + 1
                ElseIf temp = 1 Then
                    ExerDuration = formatDataValueReverse(ctrl.Text, programTypesOnlyPC(temp))
                    temp = temp + 1
                ElseIf temp = 2 Then
                    opmode2_1 = formatDataValueReverse(ctrl.Text, programTypesOnlyPC(temp))
                    cevrilen1Opmode2_1 = LongToBinary(opmode2_1, True)
                    ' Only the last character of the binary text is kept and turned back into a
                    ' number with CByte, so opmode2_1 keeps just the lowest bit.
                    cevrilen2Opmode2_1 = cevrilen1Opmode2_1.Substring(cevrilen1Opmode2_1.Length - 1, 1)
                    opmode2_1 = CByte(cevrilen2Opmode2_1)
                    ' OPMODE_2 is rebuilt at once so that it carries the new bit 1.
                    OPMODE_2 = Convert.ToInt16(opmode2_7.ToString + opmode2_6.ToString + opmode2_5.ToString + opmode2_4.ToString + cevrilen2Opmode2_23.ToString + opmode2_1.ToString + opmode2_0.ToString, 2)
                    temp = temp + 1
                ElseIf temp = 3 Then
                    opmode3_01 = formatDataValueReverse(ctrl.Text, programTypesOnlyPC(temp))
                    cevrilen1Opmode3_01 = LongToBinary(opmode3_01, True)
                    ' The two lowest binary digits become bits 1 and 0 of OPMODE_3, which is
                    ' assembled after the run hours are split.
                    cevrilen2Opmode3_01 = cevrilen1Opmode3_01.Substring(cevrilen1Opmode3_01.Length - 2, 2)
                    temp = temp + 1
                ElseIf temp = 4 Then

                    ' The entered figure is scaled by 100 before it is split, so "50" becomes
                    ' 5000. Non-numeric text makes Convert.ToInt64 throw.
                    Dim runhours As Long = Convert.ToInt64(ctrl.Text) * 100
                    Dim Hbit As Integer
                    Dim Hbitx As Double
                    Dim lowHbit As Integer
                    Dim lowHbitx As Double
                    Dim lowLbit As Integer
                    Dim lowLbitx As Double

                    ' The value is cut into Hbit (bit 20 and up), lowHbit (bits 12 to 19), lowLbit
                    ' (bits 4 to 11) and lowLbitx (bits 0 to 3). A branch skips the parts that
                    ' would be zero, and those locals stay at their default of 0.
                    If runhours >= 2 ^ 20 Then
                        Hbit = runhours \ (2 ^ 20)
                        Hbitx = runhours Mod (2 ^ 20)
                        lowHbit = (runhours - (Hbit * (2 ^ 20))) \ 2 ^ 12
                        lowHbitx = (runhours - (Hbit * (2 ^ 20))) Mod 2 ^ 12
                        lowLbit = (runhours - (Hbit * (2 ^ 20)) - (lowHbit * (2 ^ 12))) \ (2 ^ 4)
                        lowLbitx = (runhours - (Hbit * (2 ^ 20)) - (lowHbit * (2 ^ 12))) Mod (2 ^ 4)

                    ElseIf runhours >= 2 ^ 12 And runhours < 2 ^ 20 Then

                        ' For example, 5000 gives lowHbit = 1 and a remainder of 904. Then lowLbit
                        ' = 904 \ 16 = 56 and lowLbitx = 904 Mod 16 = 8, while Hbit stays 0.
                        lowHbit = runhours \ (2 ^ 12)
                        lowHbitx = runhours Mod 2 ^ 12
                        lowLbit = (runhours - (lowHbit * (2 ^ 12))) \ (2 ^ 4)
                        lowLbitx = (runhours - (lowHbit * (2 ^ 12))) Mod (2 ^ 4)
                    ElseIf runhours < 2 ^ 12 Then

                        ' For example, the text "1" gives 100, so lowLbit = 6 and lowLbitx = 4.
                        lowLbit = runhours \ 2 ^ 4
                        lowLbitx = runhours Mod 2 ^ 4

                    End If
                    Dim asd As String
                    asd = ""
                    ' The remainder clears that many low bits from a run of sixteen ones. A
                    ' remainder of 4 gives "1111111111110000", which yields Byte40 = 255 and
                    ' Byte41 = "11110000" = 240.
                    If lowLbitx = 0 Then asd = "1111111111111111"
                    If lowLbitx = 1 Then asd = "1111111111111110"
                    If lowLbitx = 2 Then asd = "1111111111111100"
                    If lowLbitx = 3 Then asd = "1111111111111000"
                    If lowLbitx = 4 Then asd = "1111111111110000"
                    If lowLbitx = 5 Then asd = "1111111111100000"
                    If lowLbitx = 6 Then asd = "1111111111000000"
                    If lowLbitx = 7 Then asd = "1111111110000000"
                    If lowLbitx = 8 Then asd = "1111111100000000"
                    If lowLbitx = 9 Then asd = "1111111000000000"
                    If lowLbitx = 10 Then asd = "1111110000000000"
                    If lowLbitx = 11 Then asd = "1111100000000000"
                    If lowLbitx = 12 Then asd = "1111000000000000"
                    If lowLbitx = 13 Then asd = "1110000000000000"
                    If lowLbitx = 14 Then asd = "1100000000000000"
                    If lowLbitx = 15 Then asd = "1000000000000000"
                    If lowLbitx = 16 Then asd = "0000000000000000"

                    ' The mask's first eight characters give Byte40 and its last eight give
                    ' Byte41. For the 5000 example, the remainder 8 yields "1111111100000000", so
                    ' Byte40 = 255 and Byte41 = 0.
                    HOURS_Byte40 = Convert.ToInt16(asd.Substring(0, 8), 2)
                    HOURS_Byte41 = Convert.ToInt16(asd.Substring(8, 8), 2)
                    ' Every part is written, so a part that works out to zero clears its byte.
                    ' Convert.ToByte throws for any part above 255.
                    If lowLbit >= 0 Then HOURS_Byte42 = Convert.ToByte(lowLbit)
                    If lowHbit >= 0 Then HOURS_Byte43 = Convert.ToByte(lowHbit)
                    If Hbit >= 0 Then HOURS_Byte44 = Convert.ToByte(Hbit)
                    temp = temp + 1

                    ' All three OPMODE bytes are rebuilt from the bits gathered on pages 0 and 4.
                    ' OPMODE_3 takes opmode3_7 to opmode3_2 as they currently stand, plus the two
                    ' low digits read above.
                    OPMODE_1 = Convert.ToInt16(opmode1_7.ToString + opmode1_6.ToString + opmode1_5.ToString + opmode1_4.ToString + opmode1_3.ToString + opmode1_2.ToString + opmode1_1.ToString + opmode1_0.ToString, 2)
                    OPMODE_2 = Convert.ToInt16(opmode2_7.ToString + opmode2_6.ToString + opmode2_5.ToString + opmode2_4.ToString + cevrilen2Opmode2_23.ToString + opmode2_1.ToString + opmode2_0.ToString, 2)
                    OPMODE_3 = Convert.ToInt16(opmode3_7.ToString + opmode3_6.ToString + opmode3_5.ToString + opmode3_4.ToString + opmode3_3.ToString + opmode3_2.ToString + cevrilen2Opmode3_01.ToString, 2)
                ElseIf temp = 5 And chooseDevice = "307m" Then
                    SerialLetter = ctrl.Text
                    temp = temp + 1
                ElseIf temp = 6 And chooseDevice = "307m" Then
                    ' Non-numeric text makes Convert.ToInt32 throw. The value is split into low
                    ' and high bytes as on page 0.
                    PASS.Value = Convert.ToInt32(ctrl.Text)
                    PASS.LowByte = loByte(PASS.Value)
                    PASS.HighByte = hiByte(PASS.Value)
                    temp = temp + 1
                ElseIf temp = 5 And Not chooseDevice = "307m" Then
                    TELNO1 = ctrl.Text
                    temp = temp + 1
                ElseIf temp = 6 And Not chooseDevice = "307m" Then
                    TELNO2 = ctrl.Text
                    temp = temp + 1
                ElseIf temp = 7 And Not chooseDevice = "307m" Then
                    TELNO3 = ctrl.Text
                    temp = temp + 1
                ElseIf temp = 8 And Not chooseDevice = "307m" Then
                    SIID = ctrl.Text
                    temp = temp + 1
                End If
            End If
        Next

        temp = 0

        ' This second pass over page 4 takes only controls whose type name contains
        ' "TextBoxValidat". Because it runs later, its SerialLetter and PASS replace any values
        ' the first pass set.
        For Each ctrl In TabControl1.TabPages(4).Controls
            If ctrl.GetType.ToString.Contains("TextBoxValidat") Then

                If temp = 0 Then
                    ' Here SerialLetter gets the character code rather than the text.
                    ' Convert.ToChar throws unless the text is exactly one character; for example,
                    ' "A" gives 65.
                    SerialLetter = AscW(Convert.ToChar(ctrl.Text))
                    temp = temp + 1
                ElseIf temp = 1 Then
                    ' The counter is not advanced here, so every later matching control writes
                    ' PASS again and the last one wins.
                    PASS.Value = Convert.ToInt32(ctrl.Text)
                    PASS.LowByte = loByte(PASS.Value)
                    PASS.HighByte = hiByte(PASS.Value)
                End If
            End If
        Next
        ' Only the five listed device codes use the 527 overwrite routine. Every other code,
        ' including "307m", uses the 307 routine. Both run only after all fields above are set.
        If Not chooseDevice = "527" And Not chooseDevice = "537" And Not chooseDevice = "547" And Not chooseDevice = "557" And Not chooseDevice = "543k" Then
            overWriteProgramMessage307()
        Else
            overWriteProgramMessage527()
        End If
    End Sub

End Class
