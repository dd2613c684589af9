' Collects the parameter values entered on the form's tab pages, converts them to raw numbers and
' stores them in the shared parameter fields. It then passes control to one of two program-writing
' routines, chosen by device. Each tab is read in the order of its Controls collection. A running
' index ties each control to one field by position, so reordering the controls on a page changes
' which field a box feeds. Some values are also split into low and high bytes. Single-bit options
' gathered from several pages are packed through binary strings into OPMODE_1, OPMODE_2 and
' OPMODE_3.
Imports ZALNOLIA.modFunctions
Imports ZALNOLIA.modConstants
Partial Public Class frmParameters517
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes no arguments and works only through the form's controls and the shared fields. Text
    ''' that formatDataValueReverse or the Convert calls cannot parse surfaces as an exception,
    ''' except in the hours conversion, which has its own Try.
    ''' </summary>
    Private Sub restoreParameters307()


        Dim ctrl As Control
        Dim ctrlCombo As ComboBox
        ' Position counter reused by each loop. It advances only on the kind of control a loop
        ' handles, so it counts text boxes or combo boxes rather than all controls.
        Dim index As Integer = 0

        Dim indexCheck As Integer = 0
        Dim p As Integer = 0

        ' Scratch results of the combo-box pass; each group of six overwrites the previous group's
        ' values.
        Dim resultProgramTypeOpMode2_2_3 As String

        Dim cOPMODE_2_4 As String
        Dim cOPMODE_2_5 As String
        Dim cOPMODE_2_6 As String
        Dim cOPMODE_2_7 As String
        Dim cOPMODE_2_20 As String

        ' Parts of the hours counter split from the NumericUpDown: units of 1048576, of 4096, of
        ' 16, and the remainder below 16.
        Dim millions As Integer
        Dim myMillions As Double
        Dim thousands As Integer
        Dim myThousands As Double
        Dim fives As Integer
        Dim myFives As Double
        Dim singles As Long
        Dim numericUnit As NumericUpDown
        Dim valueText As String
        ' The nth text box on the first tab, counted in Controls order, feeds the nth field and is
        ' converted with the nth entry of programTypes.
        For Each ctrl In TabControl1.TabPages(0).Controls
            ' Compares the exact runtime type name, so a control derived from TextBox neither
            ' matches nor advances the index.
            If ctrl.GetType.ToString = "System.Windows.Forms.TextBox" Then
                If index = 0 Then
                    RATIO.Value = formatDataValueReverse(ctrl.Text, programTypes(index))
                    ' Keeps the two-byte form beside the value for a byte-wise write; OVERCURR,
                    ' EXC_POWER and PASS are split the same way.
                    RATIO.LowByte = loByte(RATIO.Value)
                    RATIO.HighByte = hiByte(RATIO.Value)
                    index += 1
                ElseIf index = 1 Then
                    opmode2_23 = formatDataValueReverse(ctrl.Text, programTypes(index))
                    ' Keeps only the last two characters of the binary string; they form the
                    ' two-character middle of the OPMODE_2 bit string built later.
                    cevrilen1Opmode2_23 = LongToBinary(opmode2_23, True)
                    cevrilen2Opmode2_23 = cevrilen1Opmode2_23.Substring(cevrilen1Opmode2_23.Length - 2, 2)
                    index += 1
                ElseIf index = 2 Then
                    OVERCURR.Value = formatDataValueReverse(ctrl.Text, programTypes(index))
                    OVERCURR.LowByte = loByte(OVERCURR.Value)
                    OVERCURR.HighByte = hiByte(OVERCURR.Value)
                    index += 1
                ElseIf index = 3 Then
                    EXC_POWER.Value = formatDataValueReverse(ctrl.Text, programTypes(index))
                    EXC_POWER.LowByte = loByte(EXC_POWER.Value)
                    EXC_POWER.HighByte = hiByte(EXC_POWER.Value)
                    index += 1
                ElseIf index = 4 Then
                    GEN_LOW = formatDataValueReverse(ctrl.Text, programTypes(index))
                    index += 1
                ElseIf index = 5 Then
                    GEN_HIGH = formatDataValueReverse(ctrl.Text, programTypes(index))
                    index += 1
                ElseIf index = 6 Then
                    FR_L_STOP = formatDataValueReverse(ctrl.Text, programTypes(index))
                    index += 1
                ElseIf index = 7 Then
                    FR_L_WARN = formatDataValueReverse(ctrl.Text, programTypes(index))
                    index += 1
                ElseIf index = 8 Then
                    FR_H_WARN = formatDataValueReverse(ctrl.Text, programTypes(index))
                    index += 1
                ElseIf index = 9 Then
                    FR_H_STOP = formatDataValueReverse(ctrl.Text, programTypes(index))
                    index += 1
                ElseIf index = 10 Then
                    BAT_LOW = formatDataValueReverse(ctrl.Text, programTypes(index))
                    index += 1
                ElseIf index = 11 Then
                    BAT_WARN = formatDataValueReverse(ctrl.Text, programTypes(index))
                    index += 1
                ElseIf index = 12 Then
                    BAT_STOP = formatDataValueReverse(ctrl.Text, programTypes(index))
                    index += 1
                ElseIf index = 13 Then
                    OIL_WARN = formatDataValueReverse(ctrl.Text, programTypes(index))
                    index += 1
                ElseIf index = 14 Then
                    OIL_STOP = formatDataValueReverse(ctrl.Text, programTypes(index))
                    index += 1
                ElseIf index = 15 Then
                    TEMP_WARN = formatDataValueReverse(ctrl.Text, programTypes(index))
                    index += 1
                ElseIf index = 16 Then
                    TEMP_STOP = formatDataValueReverse(ctrl.Text, programTypes(index))
                    index += 1
                ElseIf index = 17 Then
                    OIL_SENSOR = formatDataValueReverse(ctrl.Text, programTypes(index))
                    index += 1


                ElseIf index = 18 Then
                    TEMP_SENSOR = formatDataValueReverse(ctrl.Text, programTypes(index))
                    index += 1


                ElseIf index = 19 Then
                    VOLT_HYST = formatDataValueReverse(ctrl.Text, programTypes(index))
                    index += 1
                ElseIf index = 20 Then
                    HOLDOFF = formatDataValueReverse(ctrl.Text, programTypes(index))
                    index += 1
                ElseIf index = 21 Then
                    OVL_TIMOUT = formatDataValueReverse(ctrl.Text, programTypes(index))
                    index += 1
                ElseIf index = 22 Then
                    PREH_TIM = formatDataValueReverse(ctrl.Text, programTypes(index))
                    index += 1
                ElseIf index = 23 Then
                    START_TIM = formatDataValueReverse(ctrl.Text, programTypes(index))
                    index += 1
                ElseIf index = 24 Then
                    ST_WT_TIM = formatDataValueReverse(ctrl.Text, programTypes(index))
                    index += 1
                ElseIf index = 25 Then
                    HEAT_TIM = formatDataValueReverse(ctrl.Text, programTypes(index))
                    index += 1
                ElseIf index = 26 Then
                    COOL_TIM = formatDataValueReverse(ctrl.Text, programTypes(index))
                    index += 1
                ElseIf index = 27 Then
                    STOP_TIM = formatDataValueReverse(ctrl.Text, programTypes(index))
                    index += 1
                ElseIf index = 28 Then
                    STARTS = formatDataValueReverse(ctrl.Text, programTypes(index))
                    index += 1
                ElseIf index = 29 Then
                    HORN_TIM = formatDataValueReverse(ctrl.Text, programTypes(index))
                    index += 1
                ElseIf index = 30 Then
                    opmode1_2 = formatDataValueReverse(ctrl.Text, programTypes(index))
                    index += 1
                ElseIf index = 31 Then
                    opmode1_3 = formatDataValueReverse(ctrl.Text, programTypes(index))
                    index += 1
                ElseIf index = 32 Then
                    opmode1_6 = formatDataValueReverse(ctrl.Text, programTypes(index))
                    ' Bit 7 of OPMODE_1 has no box on this tab, so it is read back from the
                    ' current OPMODE_1 and carried into the rebuilt OPMODE_1 on the fifth tab.
                    opmode1_7 = getNthBit(OPMODE_1, 7, 0)
                    index += 1
                ElseIf index = 33 Then

                    opmode2_0 = formatDataValueReverse(ctrl.Text, programTypes(index))
                    index += 1
                ElseIf index = 34 Then
                    SERV_HOURS = formatDataValueReverse(ctrl.Text, programTypes(index))
                    index += 1
                ElseIf index = 35 Then
                    SERV_PER = formatDataValueReverse(ctrl.Text, programTypes(index))
                    index += 1
                ElseIf index = 36 Then
                    ' Converted with the fixed type "1" rather than a programTypes entry. For the
                    ' 307m device, PASS is replaced again from the fifth tab.
                    PASS.Value = formatDataValueReverse(ctrl.Text, "1")
                    PASS.LowByte = loByte(PASS.Value)
                    PASS.HighByte = hiByte(PASS.Value)
                    index += 1

                ElseIf index = 37 Then
                    ' Last handled position; any further text boxes on this tab are ignored.
                    opmode2_4 = formatDataValueReverse(ctrl.Text, programTypes(index))
                    index += 1

                End If
            End If
        Next
        index = 0
        ' Combo boxes on the second tab: the first 48 are read in groups of six, and from the 49th
        ' on each SelectedIndex goes straight into RELAY_CNF.
        For Each ctrl In TabControl1.TabPages(1).Controls
            If ctrl.GetType.ToString = "System.Windows.Forms.ComboBox" Then
                ctrlCombo = ctrl
                If index < 48 Then
                    ' The position within the group of six picks which scratch string receives the
                    ' binary form of SelectedIndex.
                    Select Case index Mod 6
                        Case 0
                            ' Prefixing "000" makes the string long enough for the two-character
                            ' Substring, which keeps only the last two characters.
                            resultProgramTypeOpMode2_2_3 = "000" & cBIN(ctrlCombo.SelectedIndex)
                            resultProgramTypeOpMode2_2_3 = resultProgramTypeOpMode2_2_3.Substring(resultProgramTypeOpMode2_2_3.Length - 2, 2)
                        Case 1
                            cOPMODE_2_4 = "000" & cBIN(ctrlCombo.SelectedIndex)
                            cOPMODE_2_4 = cOPMODE_2_4.Substring(cOPMODE_2_4.Length - 2, 2)
                        Case 2
                            cOPMODE_2_5 = cBIN(ctrlCombo.SelectedIndex)
                        Case 3
                            cOPMODE_2_6 = cBIN(ctrlCombo.SelectedIndex)
                        Case 4
                            cOPMODE_2_7 = cBIN(ctrlCombo.SelectedIndex)
                        Case 5
                            cOPMODE_2_20 = cBIN(ctrlCombo.SelectedIndex)
                    End Select
                Else
                    ' For example, the 51st combo box (index 50) fills RELAY_CNF(2). A combo box
                    ' with nothing selected stores -1.
                    RELAY_CNF(index - 48) = ctrlCombo.SelectedIndex
                End If
                index += 1
            End If
        Next
        ' Starts at 131, and the ranges below are written against that base.
        index = 131
        For Each ctrl In TabControl1.TabPages(2).Controls
            If ctrl.GetType.ToString = "System.Windows.Forms.TextBox" Then
                ' Clamps the box to 0..65535, and writes the result back so the screen shows
                ' what is sent. For example, "123456" becomes "65535". Text that is not a number
                ' makes CDbl or CInt raise an exception here.
                If ctrl.Text.Length > 5 Then
                    ctrl.Text = Math.Min(Math.Max(CDbl(ctrl.Text), 0.0), 65535.0).ToString
                End If
                ' Catches five-character values the length check lets through, such as "70000";
                ' the next check turns negatives like "-5" into "0".
                If Convert.ToInt64(CInt(ctrl.Text)) > 65535 Then
                    ctrl.Text = "65535"
                End If
                If Convert.ToInt64(CInt(ctrl.Text)) < 0 Then
                    ctrl.Text = "0"
                End If

                ' Boxes 131 to 142 fill six OIL_TBL rows as resistor/value pairs. For example,
                ' index 136 gives offset 5, so it goes to row 2, and the odd offset selects
                ' OIL_TBL(2).Value.
                If index >= 131 And index <= 142 Then
                    indexCheck = (index - 131) \ 2
                    If (index - 131) Mod 2 = 0 Then
                        OIL_TBL(indexCheck).Resistor = formatDataValueReverse(ctrl.Text, 0)
                    Else
                        ' Only this value column uses the "x0.1" type; resistor columns use type
                        ' 0.
                        OIL_TBL(indexCheck).Value = formatDataValueReverse(ctrl.Text, "x0.1")
                    End If

                ElseIf index >= 143 And index <= 154 Then
                    indexCheck = (index - 143) \ 2
                    If (index - 143) Mod 2 = 0 Then
                        TEMP_TBL(indexCheck).Resistor = formatDataValueReverse(ctrl.Text, 0)
                    Else
                        TEMP_TBL(indexCheck).Value = formatDataValueReverse(ctrl.Text, 0)
                    End If

                End If

                index += 1
            End If
        Next
        ' Fifth tab: text boxes feed exercise, option-bit, serial and phone fields, and a
        ' NumericUpDown supplies the hours counter.
        index = 0
        p = 0

        For Each ctrl In TabControl1.TabPages(4).Controls
            ' Besides real TextBoxes, a control whose Text contains the validator marker string
            ' also counts as a text entry and takes a position.
            If ctrl.GetType().ToString() = "System.Windows.Forms.TextBox" Or ctrl.Text.Contains("{TextBoxValidate.TextBoxValidator}") Then
                If index = 0 Then
                    ExerStartDay = formatDataValueReverse(ctrl.Text, programTypesOnlyPC(index))
                    index += 1
                ElseIf index = 1 Then
                    ExerDuration = formatDataValueReverse(ctrl.Text, programTypesOnlyPC(index))
                    index += 1
                ElseIf index = 2 Then
                    opmode2_1 = formatDataValueReverse(ctrl.Text, programTypesOnlyPC(index))
                    cevrilen1Opmode2_1 = LongToBinary(opmode2_1, True)
                    cevrilen2Opmode2_1 = cevrilen1Opmode2_1.Substring(cevrilen1Opmode2_1.Length - 1, 1)
                    ' Only the last binary character is kept, so opmode2_1 becomes a single digit
                    ' in the bit string.
                    opmode2_1 = CByte(cevrilen2Opmode2_1)

                    ' The parts are joined into a binary string and parsed in base 2. With
                    ' opmode2_7 to opmode2_4 = 0,0,1,0, middle "10", opmode2_1 = 1 and opmode2_0 =
                    ' 0, the string is "00101010", which gives 42. It is rebuilt again in the
                    ' NumericUpDown branch.
                    OPMODE_2 = Convert.ToInt16(CStr(opmode2_7) & CStr(opmode2_6) & CStr(opmode2_5) & CStr(opmode2_4) & CStr(cevrilen2Opmode2_23) & CStr(opmode2_1) & CStr(opmode2_0), 2)

                    index += 1
                ElseIf index = 3 Then

                    opmode3_01 = formatDataValueReverse(ctrl.Text, programTypesOnlyPC(index))
                    cevrilen1Opmode3_01 = LongToBinary(opmode3_01, True)
                    ' The last two binary characters become the low two positions of the OPMODE_3
                    ' string.
                    cevrilen2Opmode3_01 = cevrilen1Opmode3_01.Substring(cevrilen1Opmode3_01.Length - 2, 2)

                    ' Skips position 4, so the next text box is handled as position 5.
                    index += 2
                ElseIf index = 5 And chooseDevice = "307m" Then
                    SerialLetter = ctrl.Text
                    index += 1
                ElseIf index = 6 And chooseDevice = "307m" Then
                    ' Overwrites the PASS read from the first tab; Convert.ToInt32 throws on
                    ' non-numeric text.
                    PASS.Value = Convert.ToInt32(ctrl.Text)
                    PASS.LowByte = loByte(PASS.Value)
                    PASS.HighByte = hiByte(PASS.Value)
                    index += 1
                ElseIf index = 5 And chooseDevice <> "307m" Then
                    TELNO1 = ctrl.Text
                    index += 1
                ElseIf index = 6 And chooseDevice <> "307m" Then
                    TELNO2 = ctrl.Text
                    index += 1
                ElseIf index = 7 And chooseDevice <> "307m" Then
                    TELNO3 = ctrl.Text
                    index += 1
                ElseIf index = 8 And chooseDevice <> "307m" Then
                    SIID = ctrl.Text
                    index += 1
                End If
            ElseIf ctrl.GetType().ToString() = "System.Windows.Forms.NumericUpDown" Then
                ' p stays 0 in this method, so every NumericUpDown on the tab goes through this
                ' branch.
                If p = 0 Then
                    Try
                        numericUnit = ctrl
                        ' Scales the hours value by 100 to a whole count; if the conversion
                        ' throws, the count falls back to 0.
                        singles = Convert.ToInt64(numericUnit.Value * 100)
                    Catch ex As Exception
                        singles = 0
                    End Try


                    ' For 123.45, singles is 12345: thousands = 3 (12288), and the remaining 57
                    ' gives fives = 3 and myFives = 9. The lower ranges leave millions, and below
                    ' 4096 also thousands, unassigned, so they keep what they held, which is zero
                    ' if nothing set them.
                    If singles >= 1048576 Then
                        millions = singles \ 1048576
                        myMillions = singles Mod 1048576
                        thousands = (singles - millions * (1024 * 1024)) \ 4096
                        myThousands = (singles - millions * (1024 * 1024)) Mod 4096
                        fives = (singles - millions * (1024 * 1024) - thousands * 4096) \ 16
                        myFives = (singles - millions * (1024 * 1024) - thousands * 4096) Mod 16
                    ElseIf singles >= 4096 And singles < 1048576 Then
                        thousands = singles \ 4096
                        myThousands = singles Mod 4096
                        fives = (singles - thousands * 4096) \ 16
                        myFives = (singles - thousands * 4096) Mod 16
                    ElseIf singles < 4096 Then
                        fives = singles \ 16
                        myFives = singles Mod 16
                    End If
                    ' myFives selects a 16-character mask with that many trailing zeros; 9 gives
                    ' "1111111000000000".
                    valueText = ""
                    If myFives = 0 Then
                        valueText = "1111111111111111"
                    End If
                    If myFives = 1 Then
                        valueText = "1111111111111110"
                    End If
                    If myFives = 2 Then
                        valueText = "1111111111111100"
                    End If
                    If myFives = 3 Then
                        valueText = "1111111111111000"
                    End If
                    If myFives = 4 Then
                        valueText = "1111111111110000"
                    End If
                    If myFives = 5 Then
                        valueText = "1111111111100000"
                    End If
                    If myFives = 6 Then
                        valueText = "1111111111000000"
                    End If
                    If myFives = 7 Then
                        valueText = "1111111110000000"
                    End If
                    If myFives = 8 Then
                        valueText = "1111111100000000"
                    End If
                    If myFives = 9 Then
                        valueText = "1111111000000000"
                    End If
                    If myFives = 10 Then
                        valueText = "1111110000000000"
                    End If
                    If myFives = 11 Then
                        valueText = "1111100000000000"
                    End If
                    If myFives = 12 Then
                        valueText = "1111000000000000"
                    End If
                    If myFives = 13 Then
                        valueText = "1110000000000000"
                    End If
                    If myFives = 14 Then
                        valueText = "1100000000000000"
                    End If
                    If myFives = 15 Then
                        valueText = "1000000000000000"
                    End If
                    If myFives = 16 Then
                        valueText = "0000000000000000"
                    End If

                    ' The mask's first eight characters become Byte41 and its last eight Byte40;
                    ' for the example above these are 254 and 0.
                    HOURS_Byte41 = Convert.ToInt16(valueText.Substring(0, 8), 2)
                    HOURS_Byte40 = Convert.ToInt16(valueText.Substring(8, 8), 2)

                    ' fives and thousands are at most 255 by construction. millions reaches 256
                    ' once the count is 268435456 or more, and Convert.ToByte then throws
                    ' OverflowException.
                    If fives > 0 Then
                        HOURS_Byte42 = Convert.ToByte(fives)
                    Else
                        HOURS_Byte42 = 0
                    End If
                    If thousands > 0 Then
                        HOURS_Byte43 = Convert.ToByte(thousands)
                    Else
                        HOURS_Byte43 = 0
                    End If
                    If millions > 0 Then
                        HOURS_Byte44 = Convert.ToByte(millions)
                    Else
                        HOURS_Byte44 = 0
                    End If


                    ' Packs all three option values from their parts. It uses whatever the text
                    ' boxes have set so far, so it relies on those boxes coming before the
                    ' NumericUpDown in Controls order. Convert.ToInt16 throws if any part is not
                    ' made of 0 and 1 characters.
                    OPMODE_1 = Convert.ToInt16(CStr(opmode1_7) & CStr(opmode1_6) & CStr(opmode1_5) & CStr(opmode1_4) & CStr(opmode1_3) & CStr(opmode1_2) & CStr(opmode1_1) & CStr(opmode1_0), 2)
                    OPMODE_2 = Convert.ToInt16(CStr(opmode2_7) & CStr(opmode2_6) & CStr(opmode2_5) & CStr(opmode2_4) & CStr(cevrilen2Opmode2_23) & CStr(opmode2_1) & CStr(opmode2_0), 2)
                    OPMODE_3 = Convert.ToInt16(CStr(opmode3_7) & CStr(opmode3_6) & CStr(opmode3_5) & CStr(opmode3_4) & CStr(opmode3_3) & CStr(opmode3_2) & CStr(cevrilen2Opmode3_01), 2)

                End If

            End If


        Next
        index = 0
        ' Second pass over the fifth tab: the first control whose type name contains
        ' "TextBoxValidat" replaces SerialLetter with the code of its character; for example, "A"
        ' gives 65.
        For Each ctrl In TabControl1.TabPages(4).Controls
            If ctrl.GetType().ToString().Contains("TextBoxValidat") Then
                If index = 0 Then
                    ' Convert.ToChar throws unless the text is exactly one character. The empty
                    ' index-1 branch leaves the index at 1, so only the first such control is
                    ' read.
                    SerialLetter = AscW(Convert.ToChar(ctrl.Text))
                    index += 1
                ElseIf index = 1 Then
                End If
            End If
        Next
        ' Devices 527, 537, 547, 557 and 543k go to overWriteProgramMessage527; every other value,
        ' including 307m, goes to overWriteProgramMessage307.
        If Not (chooseDevice = "527") And Not (chooseDevice = "537") And Not (chooseDevice = "547") And Not (chooseDevice = "557") And Not (chooseDevice = "543k") Then
            overWriteProgramMessage307()
        Else
            overWriteProgramMessage527()
        End If

    End Sub


End Class
