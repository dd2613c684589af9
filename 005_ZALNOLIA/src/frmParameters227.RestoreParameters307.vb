' Copies the values entered on the parameter form's tab pages back into the shared parameter
' variables, then hands off to a routine chosen by chooseDevice. Each tab page's controls are
' walked in collection order, and a running counter decides which variable each text box, combo
' box or NumericUpDown feeds. Text goes through formatDataValueReverse with a per-position type
' from programTypes or programTypesOnlyPC. 16-bit values are also split with loByte/hiByte, and
' groups of combo selections or single flag values are joined as digit strings and parsed base 2.
' Tab 0 must be read before tab 5, because the OPMODE_2 rebuilt there uses cevrilen2Opmode2_23
' from tab 0.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Imports Microsoft.VisualBasic.PowerPacks
Imports tss
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop
Imports VB = Microsoft.VisualBasic
Imports TextBoxValidate.TextBoxValidator


Partial Public Class frmParameters227
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Every assignment depends on the order of each tab page's Controls collection. Adding,
    ''' removing or reordering a control of a counted type shifts every later value to the wrong
    ''' variable.
    ''' </summary>
    Private Sub restoreParameters307()
        Dim sirasi As Integer = 0
        Dim sirasi2 As Integer = 0
        For Each ctl As Control In TabControl1.TabPages(0).Controls
            ' The exact type-name comparison matches only plain TextBox controls. Any control
            ' whose runtime type has another name, including a TextBox subclass, is skipped and
            ' does not advance the counter.
            If ctl.GetType().ToString = "System.Windows.Forms.TextBox" Then
                If sirasi = 0 Then
                    ' RATIO, OVERCURR, EXC_POWER and PASS keep the whole value plus its low and
                    ' high bytes. The other parameters keep only the converted value.
                    RATIO.Value = formatDataValueReverse(ctl.Text, programTypes(sirasi))
                    RATIO.LowByte = loByte(RATIO.Value)
                    RATIO.HighByte = hiByte(RATIO.Value)
                    sirasi = sirasi + 1

                ElseIf sirasi = 1 Then
                    opmode2_23 = formatDataValueReverse(ctl.Text, programTypes(sirasi))
                    ' Only the last two characters of the LongToBinary result are kept, so that
                    ' result must be at least two characters long. These two characters later take
                    ' two bit places in OPMODE_2.
                    cevrilen1Opmode2_23 = LongToBinary(CLng(opmode2_23), 1)
                    cevrilen2Opmode2_23 = cevrilen1Opmode2_23.Substring(cevrilen1Opmode2_23.Length - 2, 2)
                    sirasi = sirasi + 1
                ElseIf sirasi = 2 Then
                    OVERCURR.Value = formatDataValueReverse(ctl.Text, programTypes(sirasi))
                    OVERCURR.LowByte = loByte(OVERCURR.Value)
                    OVERCURR.HighByte = hiByte(OVERCURR.Value)
                    sirasi = sirasi + 1
                ElseIf sirasi = 3 Then
                    EXC_POWER.Value = formatDataValueReverse(ctl.Text, programTypes(sirasi))
                    EXC_POWER.LowByte = loByte(EXC_POWER.Value)
                    EXC_POWER.HighByte = hiByte(EXC_POWER.Value)
                    sirasi = sirasi + 1
                ElseIf sirasi = 4 Then
                    GEN_LOW = formatDataValueReverse(ctl.Text, programTypes(sirasi))
                    sirasi = sirasi + 1
                ElseIf sirasi = 5 Then
                    GEN_HIGH = formatDataValueReverse(ctl.Text, programTypes(sirasi))
                    sirasi = sirasi + 1
                ElseIf sirasi = 6 Then
                    FR_L_STOP = formatDataValueReverse(ctl.Text, programTypes(sirasi))
                    sirasi = sirasi + 1
                ElseIf sirasi = 7 Then
                    FR_L_WARN = formatDataValueReverse(ctl.Text, programTypes(sirasi))
                    sirasi = sirasi + 1
                ElseIf sirasi = 8 Then
                    FR_H_WARN = formatDataValueReverse(ctl.Text, programTypes(sirasi))
                    sirasi = sirasi + 1
                ElseIf sirasi = 9 Then
                    FR_H_STOP = formatDataValueReverse(ctl.Text, programTypes(sirasi))
                    sirasi = sirasi + 1
                ElseIf sirasi = 10 Then
                    BAT_LOW = formatDataValueReverse(ctl.Text, programTypes(sirasi))
                    sirasi = sirasi + 1
                ElseIf sirasi = 11 Then
                    BAT_WARN = formatDataValueReverse(ctl.Text, programTypes(sirasi))
                    sirasi = sirasi + 1
                ElseIf sirasi = 12 Then
                    BAT_STOP = formatDataValueReverse(ctl.Text, programTypes(sirasi))
                    sirasi = sirasi + 1
                ElseIf sirasi = 13 Then
                    OIL_WARN = formatDataValueReverse(ctl.Text, programTypes(sirasi))
                    sirasi = sirasi + 1
                ElseIf sirasi = 14 Then
                    OIL_STOP = formatDataValueReverse(ctl.Text, programTypes(sirasi))
                    sirasi = sirasi + 1
                ElseIf sirasi = 15 Then
                    TEMP_WARN = formatDataValueReverse(ctl.Text, programTypes(sirasi))
                    sirasi = sirasi + 1
                ElseIf sirasi = 16 Then
                    TEMP_STOP = formatDataValueReverse(ctl.Text, programTypes(sirasi))
                    sirasi = sirasi + 1
                ElseIf sirasi = 17 Then
                    OIL_SENSOR = formatDataValueReverse(ctl.Text, programTypes(sirasi))
                    sirasi = sirasi + 1
                ElseIf sirasi = 18 Then
                    TEMP_SENSOR = formatDataValueReverse(ctl.Text, programTypes(sirasi))
                    sirasi = sirasi + 1
                ElseIf sirasi = 19 Then
                    VOLT_HYST = formatDataValueReverse(ctl.Text, programTypes(sirasi))
                    sirasi = sirasi + 1
                ElseIf sirasi = 20 Then
                    HEAT_TEMP = formatDataValueReverse(ctl.Text, programTypes(sirasi))
                    sirasi = sirasi + 1
                ElseIf sirasi = 21 Then
                    HOLDOFF = formatDataValueReverse(ctl.Text, programTypes(sirasi))
                    sirasi = sirasi + 1
                ElseIf sirasi = 22 Then
                    OVL_TIMOUT = formatDataValueReverse(ctl.Text, programTypes(sirasi))
                    sirasi = sirasi + 1
                ElseIf sirasi = 23 Then
                    PREH_TIM = formatDataValueReverse(ctl.Text, programTypes(sirasi))
                    sirasi = sirasi + 1
                ElseIf sirasi = 24 Then
                    START_TIM = formatDataValueReverse(ctl.Text, programTypes(sirasi))
                    sirasi = sirasi + 1
                ElseIf sirasi = 25 Then
                    ST_WT_TIM = formatDataValueReverse(ctl.Text, programTypes(sirasi))
                    sirasi = sirasi + 1
                ElseIf sirasi = 26 Then
                    HEAT_TIM = formatDataValueReverse(ctl.Text, programTypes(sirasi))
                    sirasi = sirasi + 1
                ElseIf sirasi = 27 Then
                    COOL_TIM = formatDataValueReverse(ctl.Text, programTypes(sirasi))
                    sirasi = sirasi + 1
                ElseIf sirasi = 28 Then
                    STOP_TIM = formatDataValueReverse(ctl.Text, programTypes(sirasi))
                    sirasi = sirasi + 1
                ElseIf sirasi = 29 Then
                    STARTS = formatDataValueReverse(ctl.Text, programTypes(sirasi))
                    sirasi = sirasi + 1
                ElseIf sirasi = 30 Then
                    HORN_TIM = formatDataValueReverse(ctl.Text, programTypes(sirasi))
                    sirasi = sirasi + 1
                ElseIf sirasi = 31 Then
                    ' These single flag values are later joined by ToString into the OPMODE_1 and
                    ' OPMODE_2 bit strings. Each must therefore print as 0 or 1 for the base-2
                    ' parse to succeed.
                    opmode1_0 = formatDataValueReverse(ctl.Text, programTypes(sirasi))
                    sirasi = sirasi + 1
                ElseIf sirasi = 32 Then
                    opmode1_2 = formatDataValueReverse(ctl.Text, programTypes(sirasi))
                    sirasi = sirasi + 1
                ElseIf sirasi = 33 Then
                    opmode2_0 = formatDataValueReverse(ctl.Text, programTypes(sirasi))
                    sirasi = sirasi + 1
                ElseIf sirasi = 34 Then
                    SERV_HOURS = formatDataValueReverse(ctl.Text, programTypes(sirasi))
                    sirasi = sirasi + 1
                ElseIf sirasi = 35 Then
                    SERV_PER = formatDataValueReverse(ctl.Text, programTypes(sirasi))
                    sirasi = sirasi + 1
                ElseIf sirasi = 36 Then
                    opmode1_1 = formatDataValueReverse(ctl.Text, programTypes(sirasi))
                    ' Position 36 is the last one handled here. Any further text box matches no
                    ' branch and leaves the counter at 37, so all later boxes on this tab are
                    ' ignored.
                    sirasi = sirasi + 1
                End If
            End If
        Next


        sirasi = 0
        sirasi2 = 0
        ' On this tab the counter advances only for combo boxes; text boxes match the empty first
        ' branch and are skipped.
        For Each ctl As Control In TabControl1.TabPages(1).Controls
            If ctl.GetType().ToString = "System.Windows.Forms.TextBox" Then

            ElseIf ctl.GetType().ToString = "System.Windows.Forms.ComboBox" Then
                Dim c As ComboBox = ctl
                Dim start As Integer
                Dim stop_ As Integer
                Dim start2 As Integer
                Dim stop2 As Integer
                ' start and start2 are declared without initializers inside the loop body. In VB
                ' such locals keep their value from the previous iteration, so the value set by
                ' one combo is still there when the next combo adds to it. Example: combo 0 with
                ' SelectedIndex 2 gives start 18, and combo 1 with index 5 makes LowByte 23.
                If sirasi Mod 4 = 0 Then start = (c.SelectedIndex + 1) * 6
                ' With no selection SelectedIndex is -1. A start combo then contributes 0, and a
                ' stop combo contributes -1.
                If sirasi Mod 4 = 1 Then stop2 = c.SelectedIndex
                If sirasi Mod 4 = 2 Then start2 = (c.SelectedIndex + 1) * 6
                If sirasi Mod 4 = 3 Then stop_ = c.SelectedIndex

                ' Four combos fill one WORKOUT entry: the first pair gives LowByte and the second
                ' pair gives HighByte. Only after the fourth combo does sirasi2 move to the next
                ' entry.
                If sirasi Mod 4 = 1 Then WORKOUT(sirasi2).LowByte = start + stop2
                If sirasi Mod 4 = 3 Then
                    WORKOUT(sirasi2).HighByte = start2 + stop_
                    sirasi2 = sirasi2 + 1
                End If
                sirasi = sirasi + 1

            End If
        Next

        ' These bit groups are declared outside the loop so that the six combos of one group can
        ' each set their part before the sixth one combines them.
        Dim bin As String = ""
        Dim bin2 As String = ""
        Dim bin3 As String = ""
        Dim bin4 As String = ""
        Dim bin5 As String = ""
        Dim bin6 As String = ""


        sirasi = 0
        For Each ctl As Control In TabControl1.TabPages(2).Controls
            If ctl.GetType().ToString = "System.Windows.Forms.ComboBox" Then
                Dim c As ComboBox = ctl
                ' The first 48 combos form eight INDEF entries of six combos each. Every later
                ' combo stores its raw SelectedIndex in RELAY_CNF, starting at index 0 for the
                ' 49th combo.
                If sirasi < 48 Then
                    If sirasi Mod 6 = 0 Then
                        ' The text from cBIN is left-padded with zeros and cut to its last two
                        ' characters, so "1" becomes "01". bin and bin2 therefore always take
                        ' exactly two places.
                        bin = "000" + cBIN(c.SelectedIndex)
                        bin = bin.Substring(bin.Length - 2, 2)
                    End If
                    If sirasi Mod 6 = 1 Then
                        bin2 = "000" + cBIN(c.SelectedIndex)
                        bin2 = bin2.Substring(bin2.Length - 2, 2)
                    End If
                    If sirasi Mod 6 = 2 Then
                        ' bin3 to bin6 are used as cBIN returns them, without padding.
                        bin3 = cBIN(c.SelectedIndex)
                    End If
                    If sirasi Mod 6 = 3 Then
                        bin4 = cBIN(c.SelectedIndex)
                    End If
                    If sirasi Mod 6 = 4 Then
                        bin5 = cBIN(c.SelectedIndex)
                    End If

                    If sirasi Mod 6 = 5 Then
                        bin6 = cBIN(c.SelectedIndex)

                        ' The first combo's bits end up rightmost and the sixth combo's leftmost.
                        ' Example: bin "01", bin2 "10", bin3 "1", bin4 "0", bin5 "0", bin6 "1"
                        ' join to "10011001", which gives 153. sirasi \ 6 picks the entry, so
                        ' sirasi 11 writes INDEF(1).
                        INDEF((sirasi) \ 6) = Convert.ToInt16(bin6 & bin5 & bin4 & bin3 & bin2 & bin, 2)
                    End If
                Else
                    RELAY_CNF(sirasi - 48) = c.SelectedIndex
                End If
                sirasi = sirasi + 1
            End If
        Next


        ' The counter starts at 131. Positions 131 to 142 (twelve boxes) fill OIL_TBL rows 0 to 5,
        ' and position 143 onward fills TEMP_TBL.
        sirasi = 131
        For Each ctl As Control In TabControl1.TabPages(3).Controls
            If ctl.GetType().ToString = "System.Windows.Forms.TextBox" Then
                ' Text longer than five characters is clamped first, so "123456" becomes "65535".
                ' The clamped text is written back to the box. CInt throws on non-numeric
                ' text.
                If ctl.Text.Length > 5 Then
                    If CDbl(ctl.Text) > 65535 Then ctl.Text = "65535"
                    If CDbl(ctl.Text) < 0 Then ctl.Text = "0"

                End If
                ' After the length clamp, the text is limited again to the range 0 to 65535 and
                ' written back. The table values below are therefore built from the clamped text.
                If Convert.ToInt64(CInt(ctl.Text)) > 65535 Then
                    ctl.Text = "65535"
                End If
                If Convert.ToInt64(CInt(ctl.Text)) < 0 Then
                    ctl.Text = "0"
                End If
                Dim index As Integer

                If sirasi >= 131 And sirasi <= 142 Then
                    ' Even offsets set a row's Resistor and odd offsets set its Value. Example:
                    ' sirasi 134 has offset 3, which gives row 1 and sets its Value.
                    index = CInt(sirasi - 131) \ 2
                    If (sirasi - 131) Mod 2 = 0 Then
                        OIL_TBL(index).Resistor = formatDataValueReverse(ctl.Text, 0)
                    Else
                        ' Only the oil table's Value is converted with the "x0.1" type. Its
                        ' Resistor and both temperature columns use type 0.
                        OIL_TBL(index).Value = formatDataValueReverse(ctl.Text, "x0.1")
                    End If
                ElseIf sirasi > 142 Then
                    ' Example: sirasi 146 has offset 3, so TEMP_TBL row 1 gets its Value.
                    index = CInt(sirasi - 143) \ 2
                    If (sirasi - 143) Mod 2 = 0 Then
                        TEMP_TBL(index).Resistor = formatDataValueReverse(ctl.Text, 0)
                    Else
                        TEMP_TBL(index).Value = formatDataValueReverse(ctl.Text, 0)
                    End If
                End If

                sirasi = sirasi + 1
            End If
        Next

        ' Tab 5 counts plain TextBox and NumericUpDown controls and takes conversion types from
        ' programTypesOnlyPC rather than programTypes.
        sirasi = 0
        For Each ctl As Control In TabControl1.TabPages(5).Controls
            If ctl.GetType().ToString = "System.Windows.Forms.TextBox" Or TypeOf ctl Is NumericUpDown Then
                If sirasi = 0 Then
                    ExerStartDay = formatDataValueReverse(ctl.Text, programTypesOnlyPC(sirasi))
                    sirasi = sirasi + 1
                ElseIf sirasi = 1 Then
                    ExerDuration = formatDataValueReverse(ctl.Text, programTypesOnlyPC(sirasi))
                    sirasi = sirasi + 1
                ElseIf sirasi = 2 Then
                    opmode2_1 = formatDataValueReverse(ctl.Text, programTypesOnlyPC(sirasi))
                    cevrilen1Opmode2_1 = LongToBinary(opmode2_1, 1)
                    ' Only the last character is kept, and CByte turns it back into a number.
                    ' opmode2_1 thus becomes a single digit.
                    cevrilen2Opmode2_1 = cevrilen1Opmode2_1.Substring(cevrilen1Opmode2_1.Length - 1, 1)
                    opmode2_1 = CByte(cevrilen2Opmode2_1)
                    ' The bit string runs from opmode2_7 on the left to opmode2_0 on the right,
                    ' with the two characters of cevrilen2Opmode2_23 in the middle. opmode2_4 to
                    ' opmode2_7 are not assigned in this method, so their current values are used.
                    ' OPMODE_2 is built again after the hours value.
                    OPMODE_2 = Convert.ToInt16(opmode2_7.ToString() & opmode2_6.ToString() & opmode2_5.ToString() & opmode2_4.ToString() & cevrilen2Opmode2_23.ToString() & opmode2_1.ToString() & opmode2_0.ToString(), 2)
                    sirasi = sirasi + 1
                ElseIf sirasi = 3 Then

                    opmode3_01 = formatDataValueReverse(ctl.Text, programTypesOnlyPC(sirasi))
                    cevrilen1Opmode3_01 = LongToBinary(opmode3_01, 1)
                    ' Only the last two characters are kept. They become the two rightmost places
                    ' of OPMODE_3.
                    cevrilen2Opmode3_01 = cevrilen1Opmode3_01.Substring(cevrilen1Opmode3_01.Length - 2, 2)
                    sirasi = sirasi + 1


                ElseIf sirasi = 4 Then
                    Dim WorkTime As NumericUpDown
                    Dim check As Long
                    Try
                        ' The hours are scaled to hundredths. The hours box is a text box unless it
                        ' is a NumericUpDown; text that does not parse falls back to 0.
                        If TypeOf ctl Is NumericUpDown Then
                            WorkTime = ctl
                            ' Example: 12.34 hours becomes check 1234.
                            check = Convert.ToInt64(WorkTime.Value * 100)
                        Else
                            check = Convert.ToInt64(Convert.ToDecimal(ctl.Text.Replace(",", "."), System.Globalization.CultureInfo.InvariantCulture) * 100)
                        End If
                    Catch ex As Exception
                        check = 0
                    End Try
                    Dim A19, A18, A17 As Integer
                    Dim B10, B09, B08 As Double
                    ' check is split into A19 (multiples of 1048576), A18 (multiples of 4096 in
                    ' the remainder), A17 (multiples of 16) and B08 (the rest below 16). Example:
                    ' 123456 gives A19 0, A18 30 (122880), A17 36 (576) and B08 0. A17 and A18
                    ' stay at or below 255. Convert.ToByte throws OverflowException once A19
                    ' exceeds 255.
                    If check >= 1048576 Then
                        A19 = CInt(check \ 1048576)
                        B10 = check Mod 1048576
                        A18 = CInt((check - A19 * 1048576) \ 4096)
                        B09 = (check - A19 * 1048576) Mod 4096
                        A17 = CInt((check - A19 * 1048576 - A18 * 4096) \ 16)
                        B08 = (check - A19 * 1048576 - A18 * 4096) Mod 16
                    ElseIf check >= 4096 And check < 1048576 Then
                        A18 = CInt(check \ 4096)
                        B09 = check Mod 4096
                        A17 = CInt((check - A18 * 4096) \ 16)
                        B08 = (check - A18 * 4096) Mod 16
                    ElseIf check < 4096 Then
                        A17 = CInt(check \ 16)
                        B08 = check Mod 16
                    End If

                    Dim binDegisken As String = ""
                    ' B08 selects a 16-character pattern with B08 zeros on the right. Example: B08
                    ' = 3 gives "1111111111111000".
                    If B08 = 0 Then binDegisken = "1111111111111111"
                    If B08 = 1 Then binDegisken = "1111111111111110"
                    If B08 = 2 Then binDegisken = "1111111111111100"
                    If B08 = 3 Then binDegisken = "1111111111111000"
                    If B08 = 4 Then binDegisken = "1111111111110000"
                    If B08 = 5 Then binDegisken = "1111111111100000"
                    If B08 = 6 Then binDegisken = "1111111111000000"
                    If B08 = 7 Then binDegisken = "1111111110000000"
                    If B08 = 8 Then binDegisken = "1111111100000000"
                    If B08 = 9 Then binDegisken = "1111111000000000"

                    If B08 = 10 Then binDegisken = "1111110000000000"
                    If B08 = 11 Then binDegisken = "1111100000000000"
                    If B08 = 12 Then binDegisken = "1111000000000000"
                    If B08 = 13 Then binDegisken = "1110000000000000"
                    If B08 = 14 Then binDegisken = "1100000000000000"
                    If B08 = 15 Then binDegisken = "1000000000000000"
                    If B08 = 16 Then binDegisken = "0000000000000000"

                    ' The pattern is split into two 8-character halves. For B08 = 3 this gives
                    ' Byte40 = 255 and Byte41 = 248.
                    HOURS_Byte40 = Convert.ToInt16(binDegisken.Substring(0, 8), 2)
                    HOURS_Byte41 = Convert.ToInt16(binDegisken.Substring(8, 8), 2)

                    ' Every part assigns its byte, so a part that is zero sets its byte to zero.
                    HOURS_Byte42 = Convert.ToByte(A17)
                    HOURS_Byte43 = Convert.ToByte(A18)
                    HOURS_Byte44 = Convert.ToByte(A19)
                    ' All three OPMODE values are rebuilt here. They combine flag values from tab
                    ' 0 with the two-place fields read at positions 2 and 3 of this tab.
                    sirasi = sirasi + 1


                    ' opmode1_0, opmode1_1 and opmode1_2 come from tab 0. The higher flags are not
                    ' assigned in this method.
                    OPMODE_1 = Convert.ToInt16(opmode1_7.ToString() & opmode1_6.ToString() & opmode1_5.ToString() & opmode1_4.ToString() & opmode1_3.ToString() & opmode1_2.ToString() & opmode1_1.ToString() & opmode1_0.ToString(), 2)
                    OPMODE_2 = Convert.ToInt16(opmode2_7.ToString() & opmode2_6.ToString() & opmode2_5.ToString() & opmode2_4.ToString() & cevrilen2Opmode2_23.ToString() & opmode2_1.ToString() & opmode2_0.ToString(), 2)
                    ' cevrilen2Opmode3_01 fills the two rightmost places, so OPMODE_3 has seven
                    ' parts but eight places.
                    OPMODE_3 = Convert.ToInt16(opmode3_7.ToString() & opmode3_6.ToString() & opmode3_5.ToString() & opmode3_4.ToString() & opmode3_3.ToString() & opmode3_2.ToString() & cevrilen2Opmode3_01.ToString(), 2)


                ElseIf sirasi = 5 And chooseDevice = "307m" Then
                    ' For chooseDevice "307m", positions 5 and 6 hold SerialLetter and the
                    ' password. For any other device, positions 5 to 8 hold TELNO1, TELNO2, TELNO3
                    ' and SIID as plain text.
                    SerialLetter = ctl.Text
                    sirasi = sirasi + 1
                ElseIf sirasi = 6 And chooseDevice = "307m" Then
                    ' Convert.ToInt32 throws on empty or non-numeric text. The value is kept whole
                    ' and as low and high bytes.
                    PASS.Value = Convert.ToInt32(ctl.Text)
                    PASS.LowByte = loByte(PASS.Value)
                    PASS.HighByte = hiByte(PASS.Value)
                    sirasi = sirasi + 1


                ElseIf sirasi = 5 And chooseDevice <> "307m" Then
                    TELNO1 = ctl.Text
                    sirasi = sirasi + 1
                ElseIf sirasi = 6 And chooseDevice <> "307m" Then
                    TELNO2 = ctl.Text
                    sirasi = sirasi + 1
                ElseIf sirasi = 7 And chooseDevice <> "307m" Then
                    TELNO3 = ctl.Text
                    sirasi = sirasi + 1
                ElseIf sirasi = 8 And chooseDevice <> "307m" Then
                    SIID = ctl.Text
                    sirasi = sirasi + 1
                End If
            End If
        Next
        ' The second pass counts only controls whose type name contains "TextBoxValidat". Such a
        ' name can never equal the exact TextBox name checked above, so these controls never shift
        ' the first pass's counter.
        sirasi = 0

        For Each ctl As Control In TabControl1.TabPages(5).Controls
            If ctl.GetType().ToString.Contains("TextBoxValidat") Then
                If sirasi = 0 Then
                    If ctl.Text <> "" Then
                        ' This overwrites the SerialLetter text set above with the character's
                        ' code. Convert.ToChar needs exactly one character here. The counter
                        ' advances for every box, so an empty first box leaves SerialLetter as is.
                        SerialLetter = AscW(Convert.ToChar(ctl.Text))
                    End If
                    sirasi = sirasi + 1
                ElseIf sirasi = 1 Then
                    ' sirasi is not advanced in this branch. Any further matching box also lands
                    ' here, so the last such box's text decides PASS. This overrides any PASS set
                    ' in the first pass.
                    PASS.Value = Convert.ToInt32(ctl.Text)
                    PASS.LowByte = loByte(PASS.Value)
                    PASS.HighByte = hiByte(PASS.Value)
                End If
            End If
        Next


        ' Devices "527", "537", "547", "557" and "543k" go to overWriteProgramMessage527. Every
        ' other chooseDevice value, including "307m", goes to overWriteProgramMessage307. Both run
        ' only after every tab's values are stored.
        If chooseDevice <> "527" And chooseDevice <> "537" And chooseDevice <> "547" And chooseDevice <> "557" And chooseDevice <> "543k" Then
            overWriteProgramMessage307()
        Else
            overWriteProgramMessage527()
        End If


    End Sub


End Class
