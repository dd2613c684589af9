' Copies the values shown on the form's tab pages back into the form's parameter fields, then
' calls one of two overwrite routines. Text boxes on pages 0, 2 and 4 are matched to fields only
' by the order in which they appear in each page's Controls collection. Combo boxes on page 1 are
' packed bit by bit into INDEF and RELAY_CNF. Single flag digits read along the way are joined
' into binary strings to rebuild OPMODE_1, OPMODE_2 and OPMODE_3, so the pages must be read in
' this order for the last rebuild to see every flag. The value of chooseDevice then picks
' overWriteProgramMessage307 or overWriteProgramMessage527.
Imports ADODB
Imports System.Drawing.Printing
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic.PowerPacks
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.IO.Ports
Partial Public Class frmParameters517J
    Inherits System.Windows.Forms.Form
#Region "527"

#Region "527"
    ''' <summary>
    ''' Each page is walked with For Each over its Controls collection, and a running counter
    ''' advances only for matching controls, so the Nth TextBox feeds the Nth field. Adding,
    ''' removing or reordering a TextBox on a page shifts every field after it.
    ''' </summary>
    Private Sub restoreParameters527()
        Dim ctrl As Control
        ' counter selects both the target field and the programTypes entry for the current TextBox
        ' on page 0; it is reset to zero before page 4 is read.
        Dim counter As Integer = 0
        ' comboNo counts ComboBoxes on page 1 and is later reused, starting at 131, as the
        ' position counter for TextBoxes on page 2.
        Dim comboNo As Integer = 0
        For Each ctrl In TabControl1.TabPages(0).Controls
            ' Matching is done on the full type name, so a control whose type derives from TextBox
            ' does not count here and does not advance counter.
            If ctrl.GetType.ToString = "System.Windows.Forms.TextBox" Then
                If counter = 0 Then
                    ' Sixteen-bit values such as RATIO keep the converted Value and also split it
                    ' into LowByte and HighByte through loByte and hiByte; OVERCURR, EXC_POWER and
                    ' PASS follow the same pattern.
                    RATIO.Value = formatDataValueReverse(ctrl.Text, programTypes(counter))
                    RATIO.LowByte = loByte(RATIO.Value)
                    RATIO.HighByte = hiByte(RATIO.Value)
                    counter += 1
                ElseIf counter = 1 Then
                    opmode2_23 = formatDataValueReverse(ctrl.Text, programTypes(counter))
                    ' opmode2_23 holds two flag bits together. Only the last two characters of its
                    ' LongToBinary text are kept, and that two-character string fills the bit 3
                    ' and bit 2 positions when OPMODE_2 is rebuilt.
                    cevrilen1Opmode2_23 = LongToBinary(opmode2_23, True)
                    cevrilen2Opmode2_23 = cevrilen1Opmode2_23.Substring(cevrilen1Opmode2_23.Length - 2, 2)
                    counter += 1
                ElseIf counter = 2 Then
                    OVERCURR.Value = formatDataValueReverse(ctrl.Text, programTypes(counter))
                    OVERCURR.LowByte = loByte(OVERCURR.Value)
                    OVERCURR.HighByte = hiByte(OVERCURR.Value)
                    counter += 1
                ElseIf counter = 3 Then
                    EXC_POWER.Value = formatDataValueReverse(ctrl.Text, programTypes(counter))
                    EXC_POWER.LowByte = loByte(EXC_POWER.Value)
                    EXC_POWER.HighByte = hiByte(EXC_POWER.Value)
                    counter += 1
                ElseIf counter = 4 Then
                    ' From here on most entries are single-byte fields, so the converted value
                    ' goes through CByte, which throws OverflowException outside 0 to 255 and
                    ' rounds fractional values to the nearest even integer.
                    GEN_LOW = CByte(formatDataValueReverse(ctrl.Text, programTypes(counter)))
                    counter += 1
                ElseIf counter = 5 Then
                    GEN_HIGH = CByte(formatDataValueReverse(ctrl.Text, programTypes(counter)))
                    counter += 1
                ElseIf counter = 6 Then
                    FR_L_STOP = CByte(formatDataValueReverse(ctrl.Text, programTypes(counter)))
                    counter += 1
                ElseIf counter = 7 Then
                    FR_L_WARN = CByte(formatDataValueReverse(ctrl.Text, programTypes(counter)))
                    counter += 1
                ElseIf counter = 8 Then
                    FR_H_WARN = CByte(formatDataValueReverse(ctrl.Text, programTypes(counter)))
                    counter += 1
                ElseIf counter = 9 Then
                    FR_H_STOP = CByte(formatDataValueReverse(ctrl.Text, programTypes(counter)))
                    counter += 1
                ElseIf counter = 10 Then
                    BAT_LOW = CByte(formatDataValueReverse(ctrl.Text, programTypes(counter)))
                    counter += 1
                ElseIf counter = 11 Then
                    BAT_WARN = CByte(formatDataValueReverse(ctrl.Text, programTypes(counter)))
                    counter += 1
                ElseIf counter = 12 Then
                    BAT_STOP = CByte(formatDataValueReverse(ctrl.Text, programTypes(counter)))
                    counter += 1
                ElseIf counter = 13 Then
                    OIL_WARN = CByte(formatDataValueReverse(ctrl.Text, programTypes(counter)))
                    counter += 1
                ElseIf counter = 14 Then
                    OIL_STOP = CByte(formatDataValueReverse(ctrl.Text, programTypes(counter)))
                    counter += 1
                ElseIf counter = 15 Then
                    TEMP_WARN = CByte(formatDataValueReverse(ctrl.Text, programTypes(counter)))
                    counter += 1
                ElseIf counter = 16 Then
                    TEMP_STOP = CByte(formatDataValueReverse(ctrl.Text, programTypes(counter)))
                    counter += 1
                ElseIf counter = 17 Then
                    OIL_SENSOR = CByte(formatDataValueReverse(ctrl.Text, programTypes(counter)))
                    counter += 1
                ElseIf counter = 18 Then
                    TEMP_SENSOR = CByte(formatDataValueReverse(ctrl.Text, programTypes(counter)))
                    counter += 1
                ElseIf counter = 19 Then
                    VOLT_HYST = CByte(formatDataValueReverse(ctrl.Text, programTypes(counter)))
                    counter += 1
                ElseIf counter = 20 Then
                    HEAT_TEMP = CByte(formatDataValueReverse(ctrl.Text, programTypes(counter)))
                    counter += 1
                ElseIf counter = 21 Then
                    HOLDOFF = CByte(formatDataValueReverse(ctrl.Text, programTypes(counter)))
                    counter += 1
                ElseIf counter = 22 Then
                    OVL_TIMOUT = CByte(formatDataValueReverse(ctrl.Text, programTypes(counter)))
                    counter += 1
                ElseIf counter = 23 Then
                    FUEL_TIM_OR_OPMODE_5 = CByte(formatDataValueReverse(ctrl.Text, programTypes(counter)))
                    counter += 1
                ElseIf counter = 24 Then
                    PREH_TIM = CByte(formatDataValueReverse(ctrl.Text, programTypes(counter)))
                    counter += 1
                ElseIf counter = 25 Then
                    START_TIM = CByte(formatDataValueReverse(ctrl.Text, programTypes(counter)))
                    counter += 1
                ElseIf counter = 26 Then
                    ST_WT_TIM = CByte(formatDataValueReverse(ctrl.Text, programTypes(counter)))
                    counter += 1
                ElseIf counter = 27 Then
                    HEAT_TIM = CByte(formatDataValueReverse(ctrl.Text, programTypes(counter)))
                    counter += 1
                ElseIf counter = 28 Then
                    COOL_TIM = CByte(formatDataValueReverse(ctrl.Text, programTypes(counter)))
                    counter += 1
                ElseIf counter = 29 Then
                    STOP_TIM = CByte(formatDataValueReverse(ctrl.Text, programTypes(counter)))
                    counter += 1
                ElseIf counter = 30 Then
                    STARTS = CByte(formatDataValueReverse(ctrl.Text, programTypes(counter)))
                    counter += 1
                ElseIf counter = 31 Then
                    HORN_TIM = CByte(formatDataValueReverse(ctrl.Text, programTypes(counter)))
                    counter += 1
                ElseIf counter = 32 Then
                    ' Counters 32 to 36 read single flag digits of OPMODE_1. opmode1_1 and
                    ' opmode1_4 are not read from this page and keep whatever values they already
                    ' hold when OPMODE_1 is rebuilt.
                    opmode1_0 = CByte(formatDataValueReverse(ctrl.Text, programTypes(counter)))
                    counter += 1
                ElseIf counter = 33 Then
                    opmode1_2 = CByte(formatDataValueReverse(ctrl.Text, programTypes(counter)))
                    counter += 1
                ElseIf counter = 34 Then
                    opmode1_3 = CByte(formatDataValueReverse(ctrl.Text, programTypes(counter)))
                    counter += 1
                ElseIf counter = 35 Then
                    opmode1_5 = CByte(formatDataValueReverse(ctrl.Text, programTypes(counter)))
                    counter += 1
                ElseIf counter = 36 Then
                    opmode1_6 = CByte(formatDataValueReverse(ctrl.Text, programTypes(counter)))
                    ' opmode1_7 is first taken from bit 7 of the current OPMODE_1 through
                    ' getNthBit, so the rebuild at counter 42 keeps that bit. Counter 46 later
                    ' replaces it with the value on the page and rebuilds OPMODE_1 again.
                    opmode1_7 = getNthBit(OPMODE_1, 7, 0)
                    counter += 1
                ElseIf counter = 37 Then
                    opmode2_0 = CByte(formatDataValueReverse(ctrl.Text, programTypes(counter)))
                    counter += 1
                ElseIf counter = 38 Then
                    SERV_HOURS = CByte(formatDataValueReverse(ctrl.Text, programTypes(counter)))
                    counter += 1
                ElseIf counter = 39 Then
                    SERV_PER = CByte(formatDataValueReverse(ctrl.Text, programTypes(counter)))
                    counter += 1
                ElseIf counter = 40 Then
                    CLK_ADJ = CByte(formatDataValueReverse(ctrl.Text, programTypes(counter)))
                    counter += 1
                ElseIf counter = 41 Then
                    MAX_RUNTIM = CByte(formatDataValueReverse(ctrl.Text, programTypes(counter)))
                    counter += 1
                ElseIf counter = 42 Then
                    PASS.Value = formatDataValueReverse(ctrl.Text, programTypes(counter))
                    PASS.LowByte = loByte(PASS.Value)
                    PASS.HighByte = hiByte(PASS.Value)
                    ' The eight flag digits are joined most significant first and parsed as base
                    ' 2. For example, opmode1_7 = 1 with the rest 0 gives "10000000" = 128, while
                    ' opmode1_0 = 1 alone gives 1. Each piece must print as a single 0 or 1 for
                    ' the digits to line up with the bits.
                    OPMODE_1 = Convert.ToInt16(opmode1_7.ToString & opmode1_6.ToString & opmode1_5.ToString & opmode1_4.ToString & opmode1_3.ToString & opmode1_2.ToString & opmode1_1.ToString & opmode1_0.ToString, 2)
                    counter += 1
                ElseIf counter = 43 Then
                    opmode2_4 = CByte(formatDataValueReverse(ctrl.Text, programTypes(counter)))
                    counter += 1
                ElseIf counter = 44 Then
                    opmode3_2 = CByte(formatDataValueReverse(ctrl.Text, programTypes(counter)))
                    counter += 1
                ElseIf counter = 45 Then
                    ' CANSEL, MOD_ADDRESS and GAS_TIM are assigned without a CByte conversion,
                    ' unlike most entries on this page.
                    CANSEL = formatDataValueReverse(ctrl.Text, programTypes(counter))
                    counter += 1
                ElseIf counter = 46 Then
                    opmode1_7 = CByte(formatDataValueReverse(ctrl.Text, programTypes(counter)))
                    OPMODE_1 = Convert.ToInt16(opmode1_7.ToString & opmode1_6.ToString & opmode1_5.ToString & opmode1_4.ToString & opmode1_3.ToString & opmode1_2.ToString & opmode1_1.ToString & opmode1_0.ToString, 2)
                    counter += 1
                ElseIf counter = 47 Then
                    opmode2_5 = CByte(formatDataValueReverse(ctrl.Text, programTypes(counter)))
                    counter += 1
                ElseIf counter = 48 Then
                    IDLE_TIM = CByte(formatDataValueReverse(ctrl.Text, programTypes(counter)))
                    counter += 1
                ElseIf counter = 49 Then
                    opmode2_6 = CByte(formatDataValueReverse(ctrl.Text, programTypes(counter)))
                    ' OPMODE_2 is rebuilt at counters 49 and 52 with the opmode2_1 still held from
                    ' before. Page 4 later replaces opmode2_1 and rebuilds OPMODE_2, so its final
                    ' value comes from page 4.
                    OPMODE_2 = Convert.ToInt16(opmode2_7.ToString & opmode2_6.ToString & opmode2_5.ToString & opmode2_4.ToString & cevrilen2Opmode2_23.ToString & opmode2_1.ToString & opmode2_0.ToString, 2)
                    counter += 1
                ElseIf counter = 50 Then
                    MOD_ADDRESS = formatDataValueReverse(ctrl.Text, programTypes(counter))
                    counter += 1
                ElseIf counter = 51 Then
                    MTR_SPEED = CByte(formatDataValueReverse(ctrl.Text, programTypes(counter)))
                    counter += 1
                ElseIf counter = 52 Then
                    opmode2_7 = CByte(formatDataValueReverse(ctrl.Text, programTypes(counter)))
                    OPMODE_2 = Convert.ToInt16(opmode2_7.ToString & opmode2_6.ToString & opmode2_5.ToString & opmode2_4.ToString & cevrilen2Opmode2_23.ToString & opmode2_1.ToString & opmode2_0.ToString, 2)
                    counter += 1
                ElseIf counter = 53 Then
                    GAS_TIM = formatDataValueReverse(ctrl.Text, programTypes(counter))
                    counter += 1
                ElseIf counter = 54 Then
                    low_fuel_warning = CByte(formatDataValueReverse(ctrl.Text, programTypes(counter)))
                    counter += 1
                ElseIf counter = 55 Then
                    ' The last three page-0 entries are converted with the literal type "1" rather
                    ' than an entry of programTypes.
                    opmode3_7 = CByte(formatDataValueReverse(ctrl.Text, "1"))
                    counter += 1
                ElseIf counter = 56 Then
                    opmode3_4 = CByte(formatDataValueReverse(ctrl.Text, "1"))
                    counter += 1
                ElseIf counter = 57 Then
                    ' counter is not advanced after this entry, so any further TextBox on page 0
                    ' is also read into opmode3_5.
                    opmode3_5 = CByte(formatDataValueReverse(ctrl.Text, "1"))
                End If
            End If
        Next

        ' These strings carry the bit pieces of one six-combo group across loop iterations until
        ' the group's sixth combo packs them.
        Dim TempStr As String = "", TempStr1 As String = "", TempRELAY_INPUT_OIL_TEMP_VOLT3 As String = ""
        Dim RELAY_INPUT_OIL_TEMP_VOLT2 As String = "", RELAY_INPUT_OIL_TEMP_VOLT1 As String = "", RELAY_INPUT_OIL_TEMP_VOLT0 As String = ""
        For Each ctrl In TabControl1.TabPages(1).Controls
            ' Only ComboBoxes on page 1 count; every other control is skipped without advancing
            ' comboNo.
            If (Not ctrl.GetType.ToString = "System.Windows.Forms.ComboBox") Then
                Continue For
            Else
                Dim comboBox2 As ComboBox = DirectCast(ctrl, System.Windows.Forms.ComboBox)

                ' The first 48 ComboBoxes form eight groups of six, and each group is packed into
                ' one INDEF entry. Every later ComboBox stores its SelectedIndex directly in
                ' RELAY_CNF.
                If comboNo < 16 * 3 Then
                    'INDEF
                    Select Case comboNo Mod 6
                        Case 0
                            TempStr = cBIN(comboBox2.SelectedIndex)
                            ' Padding with "000" and keeping the last two characters forces a
                            ' two-character field: a cBIN result of "1" becomes "0001" and then
                            ' "01", while "10" stays "10".
                            TempStr = "000" & TempStr
                            TempStr = TempStr.Substring(TempStr.Length() - 2, 2)
                        Case 1
                            TempStr1 = "000" & cBIN(comboBox2.SelectedIndex)
                            TempStr1 = TempStr1.Substring(TempStr1.Length() - 2, 2)
                        Case 2
                            RELAY_INPUT_OIL_TEMP_VOLT2 = cBIN(comboBox2.SelectedIndex)
                        Case 3
                            RELAY_INPUT_OIL_TEMP_VOLT1 = cBIN(comboBox2.SelectedIndex)
                        Case 4
                            RELAY_INPUT_OIL_TEMP_VOLT0 = cBIN(comboBox2.SelectedIndex)
                        Case 5
                            TempRELAY_INPUT_OIL_TEMP_VOLT3 = cBIN(comboBox2.SelectedIndex)
                            ' The group is joined as VOLT3, VOLT0, VOLT1, VOLT2, then TempStr1 and
                            ' TempStr, and parsed as base 2. With one character from each of
                            ' combos 2 to 5, the string has eight digits. comboNo \ 6 maps combo 5
                            ' to INDEF(0), combo 11 to INDEF(1) and combo 47 to INDEF(7).
                            INDEF(comboNo \ 6) = Convert.ToInt16(TempRELAY_INPUT_OIL_TEMP_VOLT3 & RELAY_INPUT_OIL_TEMP_VOLT0 & RELAY_INPUT_OIL_TEMP_VOLT1 & RELAY_INPUT_OIL_TEMP_VOLT2 & TempStr1 & TempStr, 2)
                    End Select

                Else
                    ' Combo 48 writes RELAY_CNF(0), combo 49 writes RELAY_CNF(1), and so on. A
                    ' ComboBox with nothing selected stores -1 from SelectedIndex.
                    RELAY_CNF(comboNo - 16 * 3) = comboBox2.SelectedIndex
                End If
                comboNo += 1
            End If

        Next
        ' Page 2 positions start at 131: offsets 0 to 11 fill OIL_TBL, and offsets 12 and up fill
        ' TEMP_TBL.
        comboNo = 131
        For Each ctrl In TabControl1.TabPages(2).Controls
            If ctrl.GetType.ToString = "System.Windows.Forms.TextBox" Then

                ' Longer text is clamped to 0..65535, so CInt below stays within Integer range.
                If ctrl.Text.Length > 5 Then
                    ' CDbl needs numeric text. The clamped number is written back into the TextBox
                    ' itself, so the control shows the corrected text afterwards.
                    ctrl.Text = Math.Min(Math.Max(CDbl(ctrl.Text), 0.0), 65535.0).ToString
                End If

                ' Text of five characters or fewer is range-checked through CInt, which rounds
                ' fractional text and throws InvalidCastException on empty or non-numeric text.
                ' For example, "99999" is written back as "65535" and "-9999" as "0".
                If CLng(CInt(ctrl.Text)) > 65535 Then
                    ctrl.Text = "65535"
                End If
                If CLng(CInt(ctrl.Text)) < 0 Then
                    ctrl.Text = "0"
                End If
                If comboNo >= 131 And comboNo <= 131 + 11 Then
                    ' Each OIL_TBL entry takes two consecutive TextBoxes: even offsets set
                    ' Resistor and odd offsets set Value with the "x0.1" type. Position 134
                    ' (offset 3) sets OIL_TBL(1).Value, and position 142 (offset 11) sets
                    ' OIL_TBL(5).Value.
                    Dim counterOilVolt As Integer = (comboNo - 131) \ 2
                    If (comboNo - 131) Mod 2 = 0 Then
                        OIL_TBL(counterOilVolt).Resistor = formatDataValueReverse(ctrl.Text, "0")
                    Else
                        OIL_TBL(counterOilVolt).Value = formatDataValueReverse(ctrl.Text, "x0.1")
                    End If
                ElseIf comboNo > 131 + 11 Then
                    ' TEMP_TBL uses the same even/odd pairing counted from 143. For example, 146
                    ' has offset 3 and sets TEMP_TBL(1).Value. Both halves are converted with the
                    ' number 0 as the type instead of a string.
                    Dim counterTempVolt As Integer = (comboNo - (131 + 12)) \ 2
                    If (comboNo - (131 + 12)) Mod 2 = 0 Then
                        TEMP_TBL(counterTempVolt).Resistor = formatDataValueReverse(ctrl.Text, 0)
                    Else
                        TEMP_TBL(counterTempVolt).Value = formatDataValueReverse(ctrl.Text, 0)
                    End If
                End If
                ' comboNo advances only for TextBoxes, so other controls on page 2 do not shift
                ' the positions.
                comboNo += 1
            End If
        Next
        counter = 0
        For Each ctrl In TabControl1.TabPages(4).Controls
            ' A control also counts when its Text contains the literal
            ' "{TextBoxValidate.TextBoxValidator}", even if it is not a TextBox. VB's Or evaluates
            ' both sides, so Text is read for every control on the page.
            If ctrl.GetType.ToString = "System.Windows.Forms.TextBox" Or ctrl.Text.Contains("{TextBoxValidate.TextBoxValidator}") Then
                If counter = 0 Then
                    ' Page 4 entries are converted with the programTypesOnlyPC entry at the same
                    ' counter.
                    ExerStartDay = CByte(formatDataValueReverse(ctrl.Text, programTypesOnlyPC(counter)))
                    counter += 1
                ElseIf counter = 1 Then
                    ExerDuration = CByte(formatDataValueReverse(ctrl.Text, programTypesOnlyPC(counter)))
                    counter += 1
                ElseIf counter = 2 Then
                    opmode2_1 = CByte(formatDataValueReverse(ctrl.Text, programTypesOnlyPC(counter)))
                    ' Only the last character of the LongToBinary text is kept, and CByte parses
                    ' that one character back into opmode2_1.
                    cevrilen1Opmode2_1 = LongToBinary(opmode2_1, True)
                    cevrilen2Opmode2_1 = cevrilen1Opmode2_1.Substring(cevrilen1Opmode2_1.Length - 1, 1)
                    opmode2_1 = CByte(cevrilen2Opmode2_1)
                    ' This is the first OPMODE_2 rebuild that sees the page-4 opmode2_1.
                    OPMODE_2 = Convert.ToInt16(opmode2_7.ToString & opmode2_6.ToString & opmode2_5.ToString & opmode2_4.ToString & cevrilen2Opmode2_23.ToString & opmode2_1.ToString & opmode2_0.ToString, 2)
                    counter += 1

                ElseIf counter = 3 Then
                    opmode3_01 = formatDataValueReverse(ctrl.Text, programTypesOnlyPC(counter))
                    cevrilen1Opmode3_01 = LongToBinary(opmode3_01, True)
                    ' Like opmode2_23, opmode3_01 contributes the last two characters of its
                    ' LongToBinary text, which fill the two lowest positions when OPMODE_3 is
                    ' built below.
                    cevrilen2Opmode3_01 = cevrilen1Opmode3_01.Substring(cevrilen1Opmode3_01.Length - 2, 2)

                    counter += 1
                ElseIf counter = 4 Then
                    Dim hours44 As Integer, devamHOURS_Byte41 As Double, hours43 As Integer, devamHOURS_Byte43 As Double, hours42 As Integer, hours40 As Double
                    ' The entered hours are multiplied by 100 and split into a 1048576 part
                    ' (hours44), a 4096 part (hours43), a 16 part (hours42) and a remainder below
                    ' 16 (hours40). For 50 the total is 5000: hours43 = 1, leaving 904, so hours42
                    ' = 56 and hours40 = 8, with hours44 = 0. For 20000 the total is 2000000:
                    ' hours44 = 1, hours43 = 232, hours42 = 72 and hours40 = 0. Convert.ToInt64
                    ' throws on non-numeric text.
                    Dim totalValue As Long = Convert.ToInt64(ctrl.Text) * 100
                    ' Pieces that a branch does not compute keep the default 0 from their local
                    ' declaration.
                    If totalValue >= 1048576 Then
                        hours44 = CInt(totalValue \ 1048576)
                        devamHOURS_Byte41 = totalValue Mod 1048576
                        hours43 = CInt((totalValue - (hours44 * 1048576)) \ 4096)
                        devamHOURS_Byte43 = ((totalValue - (hours44 * 1048576)) Mod 4096)
                        hours42 = CInt((totalValue - (hours44 * 1048576) - (hours43 * 4096)) \ 16)
                        hours40 = (totalValue - (hours44 * 1048576) - (hours43 * 4096)) Mod 16
                    ElseIf totalValue >= 4096 And totalValue < 1048576 Then
                        hours43 = CInt(totalValue \ 4096)
                        devamHOURS_Byte43 = totalValue Mod 4096
                        hours42 = CInt((totalValue - (hours43 * 4096)) \ 16)
                        hours40 = (totalValue - (hours43 * 4096)) Mod 16
                    ElseIf totalValue < 4096 Then
                        hours42 = CInt(totalValue \ 16)
                        hours40 = totalValue Mod 16
                    End If
                    ' The remainder below 16 becomes a 16-digit mask with that many low digits
                    ' cleared: 0 gives all ones, and 8 gives "1111111100000000".
                    Dim HOURS_Byte40AndByte41 = ""
                    If hours40 = 0 Then HOURS_Byte40AndByte41 = "1111111111111111"
                    If hours40 = 1 Then HOURS_Byte40AndByte41 = "1111111111111110"
                    If hours40 = 2 Then HOURS_Byte40AndByte41 = "1111111111111100"
                    If hours40 = 3 Then HOURS_Byte40AndByte41 = "1111111111111000"
                    If hours40 = 4 Then HOURS_Byte40AndByte41 = "1111111111110000"
                    If hours40 = 5 Then HOURS_Byte40AndByte41 = "1111111111100000"
                    If hours40 = 6 Then HOURS_Byte40AndByte41 = "1111111111000000"
                    If hours40 = 7 Then HOURS_Byte40AndByte41 = "1111111110000000"
                    If hours40 = 8 Then HOURS_Byte40AndByte41 = "1111111100000000"
                    If hours40 = 9 Then HOURS_Byte40AndByte41 = "1111111000000000"
                    If hours40 = 10 Then HOURS_Byte40AndByte41 = "1111110000000000"
                    If hours40 = 11 Then HOURS_Byte40AndByte41 = "1111100000000000"
                    If hours40 = 12 Then HOURS_Byte40AndByte41 = "1111000000000000"
                    If hours40 = 13 Then HOURS_Byte40AndByte41 = "1110000000000000"
                    If hours40 = 14 Then HOURS_Byte40AndByte41 = "1100000000000000"
                    If hours40 = 15 Then HOURS_Byte40AndByte41 = "1000000000000000"
                    If hours40 = 16 Then HOURS_Byte40AndByte41 = "0000000000000000"
                    ' The mask's left eight digits become HOURS_Byte40 and its right eight become
                    ' HOURS_Byte41. For a remainder of 8 these are 255 and 0; for 0 they are 255
                    ' and 255.
                    HOURS_Byte40 = Convert.ToInt16(HOURS_Byte40AndByte41.Substring(0, 8), 2)
                    HOURS_Byte41 = Convert.ToInt16(HOURS_Byte40AndByte41.Substring(8, 8), 2)
                    ' HOURS_Byte42..44 are always written, so a zero piece clears the value already
                    ' held. Convert.ToByte throws for a piece above
                    ' 255.
                    HOURS_Byte42 = Convert.ToByte(hours42)
                    HOURS_Byte43 = Convert.ToByte(hours43)
                    HOURS_Byte44 = Convert.ToByte(hours44)
                    counter += 1
                    ' All three OPMODE values are rebuilt here, after every flag on pages 0 and 4
                    ' has been read, so these are the values left in place when the overwrite
                    ' routine runs.
                    OPMODE_1 = Convert.ToInt16(opmode1_7.ToString & opmode1_6.ToString & opmode1_5.ToString & opmode1_4.ToString & opmode1_3.ToString & opmode1_2.ToString & opmode1_1.ToString & opmode1_0.ToString, 2)
                    OPMODE_2 = Convert.ToInt16(opmode2_7.ToString & opmode2_6.ToString & opmode2_5.ToString & opmode2_4.ToString & cevrilen2Opmode2_23.ToString & opmode2_1.ToString & opmode2_0.ToString, 2)
                    ' OPMODE_3 is built only here, from opmode3_7 down to opmode3_2 followed by
                    ' the two digits taken from opmode3_01. opmode3_6 and opmode3_3 are not read
                    ' on any page and keep their earlier values.
                    OPMODE_3 = Convert.ToInt16(opmode3_7.ToString & opmode3_6.ToString & opmode3_5.ToString & opmode3_4.ToString & opmode3_3.ToString & opmode3_2.ToString & cevrilen2Opmode3_01.ToString, 2)
                ElseIf counter = 5 And chooseDevice = "307m" Then
                    ' Here SerialLetter is the numeric value of the text, whereas the second pass
                    ' below stores a character code instead.
                    SerialLetter = CByte(ctrl.Text)
                    counter += 1
                ElseIf counter = 6 And chooseDevice = "307m" Then
                    PASS.Value = Convert.ToInt32(ctrl.Text)
                    PASS.LowByte = loByte(PASS.Value)
                    PASS.HighByte = hiByte(PASS.Value)
                    counter += 1
                ElseIf counter = 5 And chooseDevice <> "307m" Then
                    TELNO1 = ctrl.Text
                    counter += 1
                ElseIf counter = 6 And chooseDevice <> "307m" Then
                    TELNO2 = ctrl.Text
                    counter += 1
                ElseIf counter = 7 And chooseDevice <> "307m" Then
                    TELNO3 = ctrl.Text
                    counter += 1
                ElseIf counter = 8 And chooseDevice <> "307m" Then
                    SIID = ctrl.Text
                    counter += 1
                End If
            End If
        Next

        counter = 0
        ' This second pass over page 4 runs after the first, so for controls whose type name
        ' contains "TextBoxValidat" it overwrites SerialLetter and PASS. That includes the PASS
        ' set on page 0 at counter 42.
        For Each ctrl In TabControl1.TabPages(4).Controls
            If ctrl.GetType.ToString.Contains("TextBoxValidat") Then
                If counter = 0 Then
                    ' Convert.ToChar needs a string of exactly one character and throws otherwise.
                    ' AscW gives its UTF-16 code, for example 65 for "A", and CByte requires that
                    ' code to fit in a byte.
                    SerialLetter = CByte(AscW(Convert.ToChar(ctrl.Text)))
                    counter += 1
                ElseIf counter = 1 Then
                    PASS.Value = Convert.ToInt32(ctrl.Text)
                    PASS.LowByte = loByte(PASS.Value)
                    ' counter is not advanced here, so each later matching control reassigns PASS.
                    PASS.HighByte = hiByte(PASS.Value)
                End If
            End If
        Next



        ' Only the five listed device codes use overWriteProgramMessage527; every other value of
        ' chooseDevice, including "307m", goes to overWriteProgramMessage307.
        If chooseDevice <> "527" And chooseDevice <> "537" And chooseDevice <> "547" And chooseDevice <> "557" And chooseDevice <> "543k" Then
            overWriteProgramMessage307()
        Else
            overWriteProgramMessage527()
        End If
    End Sub
#End Region


#End Region

End Class
