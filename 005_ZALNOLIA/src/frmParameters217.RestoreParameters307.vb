' Reads the values typed or selected on the parameter form back into the parameter variables, then
' calls one of two program-message routines chosen by device. restoreParameters307 walks the
' controls of tab pages 0, 1, 2 and 4 in collection order. On each page a running counter,
' advanced only for the kind of control that page reads, decides which variable each control
' fills. Text goes through formatDataValueReverse with the format at the same position in
' programTypes or programTypesOnlyPC, while combo box indexes are packed into bit strings and
' parsed as base-2 numbers. The pages must be read in this order, because OPMODE_1 and OPMODE_2,
' built on tab 4, use bits gathered on tab 0.
Partial Public Class frmParameters217
    Inherits System.Windows.Forms.Form

    Private Sub restoreParameters307()
        ' count is the position among matching controls, not the index in the Controls collection,
        ' so adding or reordering text boxes on a tab shifts every later mapping.
        Dim count As Integer = 0

        ' Only TextBoxes advance count here. Positions past 42 are ignored, and
        ' programTypes(count) must hold a format for every position from 0 to 42.
        For Each oControl As Control In TabControl1.TabPages.Item(0).Controls
            If (oControl.GetType.ToString = "System.Windows.Forms.TextBox") Then

                If count = 0 Then
                    ' RATIO keeps the parsed value together with the results of loByte and hiByte
                    ' on it, so all three stay consistent whenever the value changes.
                    RATIO.Value = formatDataValueReverse(oControl.Text, programTypes(count))
                    RATIO.LowByte = loByte(RATIO.Value)
                    RATIO.HighByte = hiByte(RATIO.Value)
                    count += 1

                ElseIf count = 1 Then
                    opmode2_23 = formatDataValueReverse(oControl.Text, programTypes(count))
                    ' Only the last two characters of the binary string are kept, so the string
                    ' must have at least two characters or Substring throws. They become the
                    ' middle bits of OPMODE_2 later on tab 4.
                    cevrilen1Opmode2_23 = LongToBinary(opmode2_23, True)
                    cevrilen2Opmode2_23 = cevrilen1Opmode2_23.Substring(cevrilen1Opmode2_23.Length - 2, 2)
                    count += 1

                ElseIf count = 2 Then
                    OVERCURR.Value = formatDataValueReverse(oControl.Text, programTypes(count))
                    OVERCURR.LowByte = loByte(OVERCURR.Value)
                    OVERCURR.HighByte = hiByte(OVERCURR.Value)
                    count += 1
                ElseIf count = 3 Then
                    EXC_POWER.Value = formatDataValueReverse(oControl.Text, programTypes(count))
                    EXC_POWER.LowByte = loByte(EXC_POWER.Value)
                    EXC_POWER.HighByte = hiByte(EXC_POWER.Value)
                    count += 1

                ElseIf count = 4 Then
                    Busbar_low_voltage = formatDataValueReverse(oControl.Text, programTypes(count))
                    count += 1
                ElseIf count = 5 Then
                    Busbar_high_voltage = formatDataValueReverse(oControl.Text, programTypes(count))
                    count += 1

                ElseIf count = 6 Then
                    GEN_LOW = formatDataValueReverse(oControl.Text, programTypes(count))
                    count += 1
                ElseIf count = 7 Then
                    GEN_HIGH = formatDataValueReverse(oControl.Text, programTypes(count))
                    count += 1
                ElseIf count = 8 Then
                    FR_L_STOP = formatDataValueReverse(oControl.Text, programTypes(count))
                    count += 1
                ElseIf count = 9 Then
                    FR_L_WARN = formatDataValueReverse(oControl.Text, programTypes(count))
                    count += 1
                ElseIf count = 10 Then
                    FR_H_WARN = formatDataValueReverse(oControl.Text, programTypes(count))
                    count += 1
                ElseIf count = 11 Then
                    FR_H_STOP = formatDataValueReverse(oControl.Text, programTypes(count))
                    count += 1
                ElseIf count = 12 Then
                    BAT_LOW = formatDataValueReverse(oControl.Text, programTypes(count))
                    count += 1
                ElseIf count = 13 Then
                    BAT_WARN = formatDataValueReverse(oControl.Text, programTypes(count))
                    count += 1
                ElseIf count = 14 Then
                    BAT_STOP = formatDataValueReverse(oControl.Text, programTypes(count))
                    count += 1
                ElseIf count = 15 Then
                    OIL_WARN = formatDataValueReverse(oControl.Text, programTypes(count))
                    count += 1
                ElseIf count = 16 Then
                    OIL_STOP = formatDataValueReverse(oControl.Text, programTypes(count))
                    count += 1
                ElseIf count = 17 Then
                    TEMP_WARN = formatDataValueReverse(oControl.Text, programTypes(count))
                    count += 1
                ElseIf count = 18 Then
                    TEMP_STOP = formatDataValueReverse(oControl.Text, programTypes(count))
                    count += 1
                ElseIf count = 19 Then
                    OIL_SENSOR = formatDataValueReverse(oControl.Text, programTypes(count))
                    count += 1
                ElseIf count = 20 Then
                    TEMP_SENSOR = formatDataValueReverse(oControl.Text, programTypes(count))
                    count += 1
                ElseIf count = 21 Then
                    VOLT_HYST = formatDataValueReverse(oControl.Text, programTypes(count))
                    count += 1
                ElseIf count = 22 Then
                    HEAT_TEMP = formatDataValueReverse(oControl.Text, programTypes(count))
                    count += 1
                ElseIf count = 23 Then
                    HOLDOFF = formatDataValueReverse(oControl.Text, programTypes(count))
                    count += 1
                ElseIf count = 24 Then
                    OVL_TIMOUT = formatDataValueReverse(oControl.Text, programTypes(count))
                    count += 1
                ElseIf count = 25 Then
                    PREH_TIM = formatDataValueReverse(oControl.Text, programTypes(count))
                    count += 1
                ElseIf count = 26 Then
                    START_TIM = formatDataValueReverse(oControl.Text, programTypes(count))
                    count += 1
                ElseIf count = 27 Then
                    ST_WT_TIM = formatDataValueReverse(oControl.Text, programTypes(count))
                    count += 1
                ElseIf count = 28 Then
                    HEAT_TIM = formatDataValueReverse(oControl.Text, programTypes(count))
                    count += 1
                ElseIf count = 29 Then
                    COOL_TIM = formatDataValueReverse(oControl.Text, programTypes(count))
                    count += 1
                ElseIf count = 30 Then
                    STOP_TIM = formatDataValueReverse(oControl.Text, programTypes(count))
                    count += 1
                ElseIf count = 31 Then
                    STARTS = formatDataValueReverse(oControl.Text, programTypes(count))
                    count += 1
                ElseIf count = 32 Then
                    HORN_TIM = formatDataValueReverse(oControl.Text, programTypes(count))
                    count += 1
                ElseIf count = 33 Then
                    ' Positions 33 to 38 and 42 fill opmode1_0 to opmode1_6 out of order
                    ' (opmode1_1 is last). OPMODE_1 concatenates them as digits, so each must end
                    ' up as a single 0 or 1.
                    opmode1_0 = formatDataValueReverse(oControl.Text, programTypes(count))
                    count += 1
                ElseIf count = 34 Then
                    opmode1_2 = formatDataValueReverse(oControl.Text, programTypes(count))
                    count += 1
                ElseIf count = 35 Then
                    opmode1_3 = formatDataValueReverse(oControl.Text, programTypes(count))
                    count += 1
                ElseIf count = 36 Then
                    opmode1_4 = formatDataValueReverse(oControl.Text, programTypes(count))
                    count += 1
                ElseIf count = 37 Then
                    opmode1_5 = formatDataValueReverse(oControl.Text, programTypes(count))
                    count += 1
                ElseIf count = 38 Then
                    opmode1_6 = formatDataValueReverse(oControl.Text, programTypes(count))
                    count += 1
                ElseIf count = 39 Then
                    ' opmode2_0 is read here but only used when OPMODE_2 is packed on tab 4.
                    opmode2_0 = formatDataValueReverse(oControl.Text, programTypes(count))
                    count += 1
                ElseIf count = 40 Then
                    SERV_HOURS = formatDataValueReverse(oControl.Text, programTypes(count))
                    count += 1
                ElseIf count = 41 Then
                    SERV_PER = formatDataValueReverse(oControl.Text, programTypes(count))
                    count += 1
                ElseIf count = 42 Then
                    opmode1_1 = formatDataValueReverse(oControl.Text, programTypes(count))
                    count += 1
                End If
            End If

        Next

        Dim HSA As String = ""
        Dim HSB As String = ""
        Dim HSC As String = ""
        Dim HSD As String = ""
        Dim HSE As String = ""
        Dim HSE_F As String = ""
        count = 0
        ' Tab 1 is read by ComboBox position. Positions 0 to 35 form six groups of six that each
        ' become one INDEF entry, and positions 36 to 51 go to RELAY_CNF.
        For Each oControl As Control In TabControl1.TabPages.Item(1).Controls

            If (oControl.GetType.ToString = "System.Windows.Forms.ComboBox") Then
                Dim cbox1 As Windows.Forms.ComboBox = oControl

                If count < 36 Then
                    ' Each selection goes into the bit field for its position Mod 6. HSA and HSB
                    ' are padded with "000" and then cut to their last two digits.
                    Select Case count Mod 6
                        Case 0
                            HSA = "000" + cBIN(cbox1.SelectedIndex)
                            HSA = HSA.Substring(HSA.Length - 2, 2)
                        Case 1
                            HSB = "000" + cBIN(cbox1.SelectedIndex)
                            HSB = HSB.Substring(HSB.Length - 2, 2)
                        Case 2
                            HSC = cBIN(cbox1.SelectedIndex)
                        Case 3
                            HSD = cBIN(cbox1.SelectedIndex)
                        Case 4
                            HSE = cBIN(cbox1.SelectedIndex)
                        Case 5
                            HSE_F = cBIN(cbox1.SelectedIndex)
                            ' The group's six parts are joined with HSE_F as the high end and HSA
                            ' as the low end. count \ 6 picks the entry, so position 5 fills
                            ' INDEF(0) and position 35 fills INDEF(5). Convert.ToInt16 with base 2
                            ' throws if the joined string has more than 16 digits or any character
                            ' other than 0 or 1.
                            INDEF(count \ 6) = Convert.ToInt16(HSE_F & HSE & HSD & HSC & HSB & HSA, 2)
                    End Select
                ElseIf count < 52 And count > 35 Then

                    ' Position 36 fills RELAY_CNF(0) and position 51 fills RELAY_CNF(15). A box
                    ' with nothing selected stores -1.
                    RELAY_CNF(count - 36) = cbox1.SelectedIndex
                End If
                count += 1

            End If

        Next



        ' count starts at 131 so that the first twelve text boxes of tab 2 land in OIL_TBL and the
        ' rest in TEMP_TBL.
        count = 131
        For Each oControl As Control In TabControl1.TabPages.Item(2).Controls
            If (oControl.GetType.ToString = "System.Windows.Forms.TextBox") Then
                ' Longer text is limited at once, so "1234567" becomes "65535". The result
                ' is then clamped to 0 to 65535.
                If oControl.Text.Length > 5 Then
                    oControl.Text = Math.Min(Math.Max(CDbl(oControl.Text), 0.0), 65535.0).ToString
                End If

                ''textbox text should be between 0-65535
                If (Convert.ToInt64(CInt(oControl.Text)) > 65535) Then oControl.Text = "65535"
                ' Both checks rewrite the box itself, so the user sees the clamped text. CInt
                ' throws for text that isn't numeric, including an empty box.
                If (Convert.ToInt64(CInt(oControl.Text)) < 0) Then oControl.Text = "0"

                ''bir oil paraview icin

                If count >= 131 And count <= 142 Then
                    Dim datanum As Integer
                    ' Each table row takes two boxes: position 131 fills row 0's Resistor, 132
                    ' fills row 0's Value, and 142 fills row 5's Value, so OIL_TBL uses rows 0 to
                    ' 5.
                    datanum = (count - 131) \ 2

                    If ((count - 131) Mod 2) = 0 Then 'resistor saved in even numbers
                        OIL_TBL(datanum).Resistor = formatDataValueReverse(oControl.Text, 0)
                    Else 'values saved in odd numbers
                        ' The oil values are formatted with "x0.1", while the temperature values
                        ' below use 0 like the resistors.
                        OIL_TBL(datanum).Value = formatDataValueReverse(oControl.Text, "x0.1")
                    End If
                    'in temp paraview
                ElseIf count > 142 Then


                    Dim datanum As Integer
                    ' Position 143 fills TEMP_TBL(0).Resistor and 144 fills TEMP_TBL(0).Value, so
                    ' the row count follows the number of text boxes left on the tab.
                    datanum = (count - 143) \ 2

                    If ((count - 143) Mod 2) = 0 Then 'resistor saved in even numbers
                        TEMP_TBL(datanum).Resistor = formatDataValueReverse(oControl.Text, 0)
                    Else 'values saved in odd numbers
                        TEMP_TBL(datanum).Value = formatDataValueReverse(oControl.Text, 0)
                    End If

                End If
                count += 1
            End If
        Next

        count = 0
        ' Tab 4 is read with programTypesOnlyPC, and it also accepts controls whose text contains
        ' the validator marker. Which variables positions 5 to 8 fill depends on chooseDevice.
        For Each oControl As Control In TabControl1.TabPages.Item(4).Controls
            ''menu 2 Begin
            If (oControl.GetType.ToString = "System.Windows.Forms.TextBox" Or oControl.Text.Contains("{TextBoxValidate.TextBoxValidator}")) Then

                If count = 0 Then
                    ExerStartDay = formatDataValueReverse(oControl.Text, programTypesOnlyPC(count)) '' First Menu First Page firstly Exer ExerStartDay
                    count += 1
                ElseIf count = 1 Then
                    ExerDuration = formatDataValueReverse(oControl.Text, programTypesOnlyPC(count))
                    count += 1
                ElseIf count = 2 Then
                    opmode2_1 = formatDataValueReverse(oControl.Text, programTypesOnlyPC(count))

                    cevrilen1Opmode2_1 = LongToBinary(opmode2_1, True)


                    cevrilen2Opmode2_1 = cevrilen1Opmode2_1.Substring(cevrilen1Opmode2_1.Length - 1, 1)
                    ' Only the last binary digit of opmode2_1 is kept, and CByte turns it back
                    ' into 0 or 1 for use as a single bit.
                    opmode2_1 = CByte(cevrilen2Opmode2_1)

                    ' OPMODE_2 is built from bits 7 to 4, the two-digit part from tab 0 position
                    ' 1, then bits 1 and 0. For example 0, 0, 0, 1, "10", 1, 0 gives "00011010",
                    ' which is 26.
                    OPMODE_2 = Convert.ToInt16(opmode2_7.ToString & opmode2_6.ToString & opmode2_5.ToString & opmode2_4.ToString & cevrilen2Opmode2_23.ToString & opmode2_1.ToString & opmode2_0.ToString, 2)

                    count += 1
                ElseIf count = 3 Then
                    opmode3_01 = formatDataValueReverse(oControl.Text, programTypesOnlyPC(count))

                    cevrilen1Opmode3_01 = LongToBinary(opmode3_01, True)
                    ' As with opmode2_23, the last two binary digits are kept and become the low
                    ' two bits of OPMODE_3.
                    cevrilen2Opmode3_01 = cevrilen1Opmode3_01.Substring(cevrilen1Opmode3_01.Length - 2, 2)
                    count += 1
                ElseIf count = 4 Then
                    ' The text is multiplied by 100, then split into units of 1,048,576, 4,096 and
                    ' 16, with d3 as the remainder below 16. For example "50000" gives 5,000,000,
                    ' which splits into hour_M 4, hour_k 196, hour_10 180 and d3 0.
                    Dim lng As Long = Convert.ToInt64(oControl.Text) * 100

                    Dim hour_M, hour_k, hour_10 As Integer
                    Dim d1, d2, d3 As Double

                    ' Each quotient is at most 255 except hour_M. Text of 2,684,355 or more gives
                    ' hour_M of 256 or more, and Convert.ToByte below then throws an
                    ' OverflowException.
                    If lng >= (1024 * 1024) Then
                        hour_M = lng \ (1024 * 1024)
                        d1 = lng Mod 1048576
                        hour_k = (lng - hour_M * 1048576) \ (1024 * 4)
                        d2 = (lng - hour_M * 1048576) Mod (1024 * 4)
                        hour_10 = (lng - hour_M * 1048576 - hour_k * 1024 * 4) \ 16
                        d3 = (lng - hour_M * 1048576 - hour_k * 1024 * 4) Mod (16)
                    ElseIf lng >= (1024 * 4) And lng < (1024 * 1024) Then
                        hour_k = lng \ (1024 * 4)
                        d2 = lng Mod (1024 * 4)
                        hour_10 = (lng - hour_k * 1024 * 4) \ 16
                        d3 = (lng - hour_k * 1024 * 4) Mod (16)
                    ElseIf lng < (1024 * 4) Then
                        hour_10 = lng \ 16
                        d3 = lng Mod (16)
                    End If

                    Dim d33 As String = ""

                    ' d3 selects a sixteen-digit pattern whose lowest d3 digits are 0 and the rest
                    ' 1. With d3 of 8 the pattern is "1111111100000000".
                    If d3 = 0 Then d33 = "1111111111111111"
                    If d3 = 1 Then d33 = "1111111111111110"
                    If d3 = 2 Then d33 = "1111111111111100"
                    If d3 = 3 Then d33 = "1111111111111000"
                    If d3 = 4 Then d33 = "1111111111110000"
                    If d3 = 5 Then d33 = "1111111111100000"
                    If d3 = 6 Then d33 = "1111111111000000"
                    If d3 = 7 Then d33 = "1111111110000000"
                    If d3 = 8 Then d33 = "1111111100000000"
                    If d3 = 9 Then d33 = "1111111000000000"
                    If d3 = 10 Then d33 = "1111110000000000"
                    If d3 = 11 Then d33 = "1111100000000000"
                    If d3 = 12 Then d33 = "1111000000000000"
                    If d3 = 13 Then d33 = "1110000000000000"
                    If d3 = 14 Then d33 = "1100000000000000"
                    If d3 = 15 Then d33 = "1000000000000000"
                    If d3 = 16 Then d33 = "0000000000000000"

                    ' The first eight digits go to HOURS_Byte40 and the last eight to
                    ' HOURS_Byte41, so d3 of 8 gives 255 and 0, and d3 of 0 gives 255 and 255.
                    HOURS_Byte40 = Convert.ToInt16(d33.Substring(0, 8), 2)
                    HOURS_Byte41 = Convert.ToInt16(d33.Substring(8, 8), 2)

                    ' A zero part is written as well, so a smaller counter clears a byte that was
                    ' set earlier.
                    If hour_10 >= 0 Then
                        HOURS_Byte42 = Convert.ToByte(hour_10)
                    End If
                    If hour_k >= 0 Then
                        HOURS_Byte43 = Convert.ToByte(hour_k)
                    End If
                    If hour_M >= 0 Then
                        HOURS_Byte44 = Convert.ToByte(hour_M)
                    End If

                    count += 1


                    ' OPMODE_1, OPMODE_2 and OPMODE_3 are packed only after position 4 is read, so
                    ' position 3 has already set cevrilen2Opmode3_01. A parse failure shows a
                    ' message box, and any of the three values not yet assigned keeps its earlier
                    ' value.
                    Try
                        ' opmode1_0 to opmode1_6 come from the first tab, positions 33 to 38 and 42.
                        OPMODE_1 = Convert.ToInt16(opmode1_7.ToString & opmode1_6.ToString & opmode1_5.ToString & opmode1_4.ToString & opmode1_3.ToString & opmode1_2.ToString & opmode1_1.ToString & opmode1_0.ToString, 2)
                        OPMODE_2 = Convert.ToInt16(opmode2_7.ToString & opmode2_6.ToString & opmode2_5.ToString & opmode2_4.ToString & cevrilen2Opmode2_23.ToString & opmode2_1.ToString & opmode2_0.ToString, 2)
                        OPMODE_3 = Convert.ToInt16(opmode3_7.ToString & opmode3_6.ToString & opmode3_5.ToString & opmode3_4.ToString & opmode3_3.ToString & opmode3_2.ToString & cevrilen2Opmode3_01.ToString, 2)
                    Catch ex As Exception
                        MsgBox("Convert to int error : -->" & ex.ToString)

                    End Try

                ElseIf count = 5 And chooseDevice = "307m" Then
                    ' For "307m" the text at position 5 is stored as it is. The second pass below
                    ' may replace it with a character code.
                    SerialLetter = oControl.Text
                    count += 1
                ElseIf count = 6 And chooseDevice = "307m" Then

                    ' Convert.ToInt32 throws for empty or non-numeric text, and the value is split
                    ' with loByte and hiByte like RATIO.
                    PASS.Value = Convert.ToInt32(oControl.Text)
                    PASS.LowByte = loByte(PASS.Value)
                    PASS.HighByte = hiByte(PASS.Value)
                    count += 1
                ElseIf count = 5 And chooseDevice <> "307m" Then
                    ' For other devices, positions 5 to 8 are stored as raw text with no
                    ' formatting.
                    TELNO1 = (oControl.Text)
                    count += 1
                ElseIf count = 6 And chooseDevice <> "307m" Then
                    TELNO2 = (oControl.Text)
                    count += 1
                ElseIf count = 7 And chooseDevice <> "307m" Then
                    TELNO3 = (oControl.Text)
                    count += 1
                ElseIf count = 8 And chooseDevice <> "307m" Then
                    SIID = (oControl.Text)
                    count += 1
                End If
            End If
        Next

        ''pass and deviceNumber

        count = 0
        ' A second pass over tab 4 reads only controls whose type name contains "TextBoxValidat".
        ' Its values overwrite SerialLetter and PASS from the first pass.
        For Each oControl As Control In TabControl1.TabPages.Item(4).Controls
            If (oControl.GetType.ToString.Contains("TextBoxValidat")) Then
                If count = 0 Then
                    ' count advances for every box, so an empty serial box leaves SerialLetter as is.
                    If oControl.Text <> "" Then
                        ' Convert.ToChar needs exactly one character, and AscW stores its UTF-16
                        ' code, so "A" becomes 65.
                        SerialLetter = AscW(Convert.ToChar(oControl.Text))
                    End If
                    count += 1
                ElseIf count = 1 Then

                    ' count stays at 1 here, so each later validator box on the tab is read into
                    ' PASS in turn and the last one's value is kept.
                    PASS.Value = Convert.ToInt32(oControl.Text)
                    PASS.LowByte = loByte(PASS.Value)
                    PASS.HighByte = hiByte(PASS.Value)
                End If
            End If
        Next

        ' The five listed device names go to overWriteProgramMessage527, and every other value,
        ' including "307m", goes to overWriteProgramMessage307. The routine runs only after all
        ' four tabs have been read.
        If chooseDevice <> "527" And chooseDevice <> "537" And chooseDevice <> "547" And chooseDevice <> "557" And chooseDevice <> "543k" Then
            overWriteProgramMessage307()
        Else
            overWriteProgramMessage527()
        End If

    End Sub

End Class
