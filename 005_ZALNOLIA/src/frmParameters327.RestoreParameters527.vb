' Copies the values shown on the parameter form back into the class-level parameter fields, then
' builds the outgoing program message from them. It reads tab pages 0, 1, 2, 3 and 5 in that
' order. For each page, one counter is reset and counts the controls of one kind, and the
' counter's value picks the field each control fills. Text is turned into a stored value by
' formatDataValueReverse, using the type entry for that position, and two-byte values are split
' with loByte and hiByte. Single-bit options are joined as binary text into OPMODE_1, OPMODE_2 and
' OPMODE_3, and each of these is rebuilt several times so every rebuild uses the bits read so far.
' All field writes finish before overWriteProgramMessage307 or overWriteProgramMessage527 is
' called.
Option Explicit On
Imports System
Imports TextBoxValidate
Partial Public Class frmParameters327
    Inherits System.Windows.Forms.Form
#Region "Restore Old Parameter Values"
    ''' <summary>
    ''' Takes no arguments and returns nothing. Its only results are writes to class fields and, on
    ''' tab 3, to the text of out-of-range boxes.
    ''' </summary>
    Private Sub restoreParameters527()
        Dim oldName As Control
        Dim newName As Control
        Dim name As ComboBox
        ' Position counter for the current tab page. It is reset before each page, so the same
        ' number means a different field on each page.
        Dim adetSayxing = 0
        ' Index into WORKOUT. It advances once for every four combo boxes on tab 1.
        Dim adetSayxingYeni = 0
        Dim combo As ComboBox
        Dim startHours As Integer, startMinutes As Integer
        Dim stopHours As Integer, stopMinutes As Integer
        Dim stHoursText As String, stMinutesText As String, stDayText As String
        Dim stopHoursText As String, stopMinutesText As String, stopdayText As String
        'for the TextBox's including frequency and hour fields (Device Parameters Tab)
        Dim dortluHex As Integer
        Dim napFreq As Double
        Dim napFreqDouble As Double
        ' The integer parts hold hex-sized slices of the frequency entered on tab 5. They are
        ' split out below into HOURS_Byte42 to HOURS_Byte44.
        Dim ucluHex As Integer
        Dim napFreqTenth As Double
        Dim ikiliHex As Integer
        Dim prehFrValueBin As String
        'for the TextBox's including frequency fields (Temperature & Oil Senser Tab)
        Dim index As Integer
        ' Controls are visited in the order held by the page's Controls collection. Inserting,
        ' removing or reordering a text box on this page shifts every later field by one.
        For Each oldName In Me.TabControl1.TabPages(0).Controls
            ' This compares the exact runtime type name, so a control derived from TextBox does
            ' not match and is skipped here.
            If oldName.GetType().ToString() = "System.Windows.Forms.TextBox" Then
                If adetSayxing = 0 Then
                    ' programTypes is indexed by the same position as the field, so its entries
                    ' must stay in step with this chain. RATIO keeps the whole value and also its
                    ' two bytes.
                    RATIO.Value = formatDataValueReverse(oldName.Text, programTypes(adetSayxing))
                    RATIO.LowByte = loByte(RATIO.Value)
                    RATIO.HighByte = hiByte(RATIO.Value)
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 1 Then
                    opmode2_23 = formatDataValueReverse(oldName.Text, programTypes(adetSayxing))
                    ' The value becomes binary text, and only its last two characters are kept.
                    ' These two characters fill the two digits that sit between opmode2_4 and
                    ' opmode2_1 in every OPMODE_2 rebuild.
                    cevrilen1Opmode2_23 = LongToBinary((opmode2_23), True)
                    cevrilen2Opmode2_23 = cevrilen1Opmode2_23.Substring(cevrilen1Opmode2_23.Length - 2, 2)
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 2 Then
                    ' OVERCURR, EXC_POWER and, at index 48, PASS are stored with their low and
                    ' high bytes, the same way as RATIO.
                    OVERCURR.Value = formatDataValueReverse(oldName.Text, programTypes(adetSayxing))
                    OVERCURR.LowByte = loByte(OVERCURR.Value)
                    OVERCURR.HighByte = hiByte(OVERCURR.Value)
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 3 Then
                    EXC_POWER.Value = formatDataValueReverse(oldName.Text, programTypes(adetSayxing))
                    EXC_POWER.LowByte = loByte(EXC_POWER.Value)
                    EXC_POWER.HighByte = hiByte(EXC_POWER.Value)
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 4 Then
                    MAINS_LOW = formatDataValueReverse(oldName.Text, programTypes(adetSayxing))
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 5 Then
                    MAINS_HIGH = formatDataValueReverse(oldName.Text, programTypes(adetSayxing))
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 6 Then
                    GEN_LOW = formatDataValueReverse(oldName.Text, programTypes(adetSayxing))
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 7 Then
                    GEN_HIGH = formatDataValueReverse(oldName.Text, programTypes(adetSayxing))
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 8 Then
                    FR_L_STOP = formatDataValueReverse(oldName.Text, programTypes(adetSayxing))
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 9 Then
                    FR_L_WARN = formatDataValueReverse(oldName.Text, programTypes(adetSayxing))
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 10 Then
                    FR_H_WARN = formatDataValueReverse(oldName.Text, programTypes(adetSayxing))
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 11 Then
                    FR_H_STOP = formatDataValueReverse(oldName.Text, programTypes(adetSayxing))
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 12 Then
                    BAT_LOW = formatDataValueReverse(oldName.Text, programTypes(adetSayxing))
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 13 Then
                    BAT_WARN = formatDataValueReverse(oldName.Text, programTypes(adetSayxing))
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 14 Then
                    BAT_STOP = formatDataValueReverse(oldName.Text, programTypes(adetSayxing))
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 15 Then
                    OIL_WARN = formatDataValueReverse(oldName.Text, programTypes(adetSayxing))
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 16 Then
                    OIL_STOP = formatDataValueReverse(oldName.Text, programTypes(adetSayxing))
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 17 Then
                    TEMP_WARN = formatDataValueReverse(oldName.Text, programTypes(adetSayxing))
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 18 Then
                    TEMP_STOP = formatDataValueReverse(oldName.Text, programTypes(adetSayxing))
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 19 Then
                    OIL_SENSOR = formatDataValueReverse(oldName.Text, programTypes(adetSayxing))
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 20 Then
                    TEMP_SENSOR = formatDataValueReverse(oldName.Text, programTypes(adetSayxing))
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 21 Then
                    VOLT_HYST = formatDataValueReverse(oldName.Text, programTypes(adetSayxing))
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 22 Then
                    HEAT_TEMP = formatDataValueReverse(oldName.Text, programTypes(adetSayxing))
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 23 Then
                    HOLDOFF = formatDataValueReverse(oldName.Text, programTypes(adetSayxing))
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 24 Then
                    OVL_TIMOUT = formatDataValueReverse(oldName.Text, programTypes(adetSayxing))
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 25 Then
                    FUEL_TIM_OR_OPMODE_5 = formatDataValueReverse(oldName.Text, programTypes(adetSayxing))
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 26 Then
                    PREH_TIM = formatDataValueReverse(oldName.Text, programTypes(adetSayxing))
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 27 Then
                    START_TIM = formatDataValueReverse(oldName.Text, programTypes(adetSayxing))
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 28 Then
                    ST_WT_TIM = formatDataValueReverse(oldName.Text, programTypes(adetSayxing))
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 29 Then
                    HEAT_TIM = formatDataValueReverse(oldName.Text, programTypes(adetSayxing))
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 30 Then
                    LINE_TIM = formatDataValueReverse(oldName.Text, programTypes(adetSayxing))
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 31 Then
                    COOL_TIM = formatDataValueReverse(oldName.Text, programTypes(adetSayxing))
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 32 Then
                    GC_TIM = formatDataValueReverse(oldName.Text, programTypes(adetSayxing))
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 33 Then
                    MC_TIM = formatDataValueReverse(oldName.Text, programTypes(adetSayxing))
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 34 Then
                    STOP_TIM = formatDataValueReverse(oldName.Text, programTypes(adetSayxing))
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 35 Then
                    STARTS = formatDataValueReverse(oldName.Text, programTypes(adetSayxing))
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 36 Then
                    HORN_TIM = formatDataValueReverse(oldName.Text, programTypes(adetSayxing))
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 37 Then
                    opmode1_0 = formatDataValueReverse(oldName.Text, programTypes(adetSayxing))
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 38 Then
                    opmode1_2 = formatDataValueReverse(oldName.Text, programTypes(adetSayxing))
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 39 Then
                    opmode1_3 = formatDataValueReverse(oldName.Text, programTypes(adetSayxing))
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 40 Then
                    opmode1_4 = formatDataValueReverse(oldName.Text, programTypes(adetSayxing))
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 41 Then
                    opmode1_5 = formatDataValueReverse(oldName.Text, programTypes(adetSayxing))
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 42 Then
                    opmode1_6 = formatDataValueReverse(oldName.Text, programTypes(adetSayxing))
                    ' Bit 7 is first taken from the current OPMODE_1, so the rebuild at index 48
                    ' keeps it. Index 53 then replaces it with the value from its own text box.
                    opmode1_7 = getNthBit(OPMODE_1, 7, 0)
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 43 Then
                    opmode2_0 = formatDataValueReverse(oldName.Text, programTypes(adetSayxing))
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 44 Then
                    SERV_HOURS = formatDataValueReverse(oldName.Text, programTypes(adetSayxing))
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 45 Then
                    SERV_PER = formatDataValueReverse(oldName.Text, programTypes(adetSayxing))
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 46 Then
                    CLK_ADJ = formatDataValueReverse(oldName.Text, programTypes(adetSayxing))
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 47 Then
                    MAX_RUNTIM = formatDataValueReverse(oldName.Text, programTypes(adetSayxing))
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 48 Then
                    PASS.Value = formatDataValueReverse(oldName.Text, programTypes(adetSayxing))
                    PASS.LowByte = loByte(PASS.Value)
                    PASS.HighByte = hiByte(PASS.Value)
                    ' opmode1_1 is only read at index 50, so this rebuild uses its earlier value.
                    ' Each part must print as a single 0 or 1 for the joined text to be eight
                    ' binary digits. For example, parts 1,0,0,0,0,1,0,1 give "10000101", which is
                    ' 133.
                    OPMODE_1 = Convert.ToInt16(opmode1_7.ToString + opmode1_6.ToString + opmode1_5.ToString + opmode1_4.ToString + opmode1_3.ToString + opmode1_2.ToString + opmode1_1.ToString + opmode1_0.ToString, 2)
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 49 Then
                    opmode2_4 = formatDataValueReverse(oldName.Text, programTypes(adetSayxing))
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 50 Then
                    opmode1_1 = formatDataValueReverse(oldName.Text, programTypes(adetSayxing))
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 51 Then
                    opmode3_2 = formatDataValueReverse(oldName.Text, programTypes(adetSayxing))
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 52 Then
                    CANSEL = formatDataValueReverse(oldName.Text, programTypes(adetSayxing))
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 53 Then
                    opmode1_7 = formatDataValueReverse(oldName.Text, programTypes(adetSayxing))
                    ' This is the last OPMODE_1 rebuild on tab 0, and by now all eight parts have
                    ' been read. Tab 5 rebuilds it once more with the same parts.
                    OPMODE_1 = Convert.ToInt16(opmode1_7.ToString + opmode1_6.ToString + opmode1_5.ToString + opmode1_4.ToString + opmode1_3.ToString + opmode1_2.ToString + opmode1_1.ToString + opmode1_0.ToString, 2)
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 54 Then
                    opmode2_5 = formatDataValueReverse(oldName.Text, programTypes(adetSayxing))
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 55 Then
                    IDLE_TIM = formatDataValueReverse(oldName.Text, programTypes(adetSayxing))
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 56 Then
                    opmode2_6 = formatDataValueReverse(oldName.Text, programTypes(adetSayxing))
                    ' OPMODE_2 joins seven parts but eight digits, because cevrilen2Opmode2_23
                    ' supplies two. opmode2_1 is read only on tab 5, so this rebuild and the one
                    ' at index 59 use the low bit of its earlier value until the final rebuild.
                    OPMODE_2 = Convert.ToInt16(opmode2_7.ToString + opmode2_6.ToString + opmode2_5.ToString + opmode2_4.ToString + cevrilen2Opmode2_23.ToString + (opmode2_1 Mod 2).ToString + opmode2_0.ToString, 2)
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 57 Then
                    MOD_ADDRESS = formatDataValueReverse(oldName.Text, programTypes(adetSayxing))
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 58 Then
                    MTR_SPEED = formatDataValueReverse(oldName.Text, programTypes(adetSayxing))
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 59 Then
                    opmode2_7 = formatDataValueReverse(oldName.Text, programTypes(adetSayxing))
                    OPMODE_2 = Convert.ToInt16(opmode2_7.ToString + opmode2_6.ToString + opmode2_5.ToString + opmode2_4.ToString + cevrilen2Opmode2_23.ToString + (opmode2_1 Mod 2).ToString + opmode2_0.ToString, 2)
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 60 Then
                    GAS_TIM = formatDataValueReverse(oldName.Text, programTypes(adetSayxing))
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 61 Then
                    low_fuel_warning = formatDataValueReverse(oldName.Text, programTypes(adetSayxing))
                    adetSayxing = adetSayxing + 1
                End If

            End If
        Next
        ' Tab 1 starts a fresh count of combo boxes and a fresh WORKOUT index.
        adetSayxing = 0
        adetSayxingYeni = 0
        For Each newName In Me.TabControl1.TabPages(1).Controls
            ' Text boxes on tab 1 match this empty branch, so they are neither counted nor read.
            If newName.GetType().ToString() = "System.Windows.Forms.TextBox" Then
            ElseIf newName.GetType().ToString() = "System.Windows.Forms.ComboBox" Then
                name = CType(newName, ComboBox)
                ' Each group of four combo boxes holds start hour, start minute, stop hour and
                ' stop minute. A selected hour index of 2 gives (2 + 1) * 6 = 18.
                If adetSayxing Mod 4 = 0 Then
                    startHours = (name.SelectedIndex + 1) * 6
                ElseIf adetSayxing Mod 4 = 1 Then
                    startMinutes = name.SelectedIndex
                ElseIf adetSayxing Mod 4 = 2 Then
                    stopHours = (name.SelectedIndex + 1) * 6
                ElseIf adetSayxing Mod 4 = 3 Then
                    stopMinutes = name.SelectedIndex
                End If
                ' The low byte is set after the second box of a group and the high byte after the
                ' fourth, each from the sum of the pair. Hour index 2 and minute index 4 give 18 +
                ' 4 = 22.
                If adetSayxing Mod 4 = 1 Then
                    ' CType to Byte raises an OverflowException for a sum outside 0 to 255.
                    WORKOUT(adetSayxingYeni).LowByte = CType((startHours + startMinutes), Byte)
                ElseIf adetSayxing Mod 4 = 3 Then
                    WORKOUT(adetSayxingYeni).HighByte = CType((stopHours + stopMinutes), Byte)
                    ' Only the fourth box of a group moves on to the next WORKOUT entry.
                    adetSayxingYeni = adetSayxingYeni + 1
                End If
                adetSayxing = adetSayxing + 1
            End If
        Next
        adetSayxing = 0
        ' Tab 2 counts only combo boxes. The first 48 form eight groups of six, and any later ones
        ' are relay settings.
        For Each newName In Me.TabControl1.TabPages(2).Controls
            If newName.GetType().ToString() = "System.Windows.Forms.ComboBox" Then
                combo = CType(newName, ComboBox)
                ' The six text parts are cleared at the start of every group, so no digits carry
                ' over from the previous group.
                If adetSayxing Mod 6 = 0 Then
                    stDayText = ""
                    stHoursText = ""
                    stMinutesText = ""
                    stopdayText = ""
                    stopHoursText = ""
                    stopMinutesText = ""
                End If
                If adetSayxing < 48 Then
                    Select Case (adetSayxing Mod 6)
                        Case 0
                            ' Prefixing "000" and keeping the last two characters always gives
                            ' exactly two characters. Start day and start hour therefore sit at
                            ' fixed positions in the lowest four digits.
                            stDayText = "000" + cBIN(combo.SelectedIndex)
                            stDayText = stDayText.Substring(stDayText.Length - 2, 2)
                        Case 1
                            stHoursText = "000" + cBIN(combo.SelectedIndex)
                            stHoursText = stHoursText.Substring(stHoursText.Length - 2, 2)
                        Case 2
                            ' The start-minute and stop parts are not padded. Their positions in
                            ' the joined value depend on the lengths of the parts joined to their
                            ' right.
                            stMinutesText = cBIN(combo.SelectedIndex)
                        Case 3
                            stopdayText = cBIN(combo.SelectedIndex)
                        Case 4
                            stopHoursText = cBIN(combo.SelectedIndex)
                        Case 5
                            stopMinutesText = cBIN(combo.SelectedIndex)
                            ' The group number is the counter divided by six. The sixth box of the
                            ' second group has counter 11, and 11 \ 6 = 1, so it writes INDEF(1).
                            ' The joined text is parsed as base 2.
                            INDEF(adetSayxing \ 6) = Convert.ToInt16(stopMinutesText + stopHoursText + stopdayText + stMinutesText + stHoursText + stDayText, 2)
                    End Select
                Else
                    ' Combo box 48 fills RELAY_CNF(0), box 49 fills RELAY_CNF(1), and so on. Each
                    ' entry gets the raw selected index.
                    RELAY_CNF(adetSayxing - 48) = combo.SelectedIndex
                End If
                adetSayxing = adetSayxing + 1
            End If
        Next
        ' Tab 3 counting starts at 131 instead of 0. Values 131 to 142 address the oil table and
        ' higher values address the temperature table.
        adetSayxing = 131
        For Each newName In Me.TabControl1.TabPages(3).Controls
            If newName.GetType().ToString() = "System.Windows.Forms.TextBox" Then
                ' The value is clamped to 0..65535 and written back so the screen shows what is
                ' stored. "1234567" and "99999" become "65535" and "-5" becomes "0". Empty or
                ' non-numeric text counts as 0.
                Dim tblValue As Double = 0
                If Not Double.TryParse(newName.Text, tblValue) Then : newName.Text = "0" : End If
                If newName.Text.Length > 5 Then
                    newName.Text = Math.Min(Math.Max(CDbl(newName.Text), 0.0), 65535.0).ToString
                End If
                If Convert.ToInt64(CInt(newName.Text)) > 65535 Then
                    newName.Text = "65535"
                End If
                If Convert.ToInt64(CInt(newName.Text)) < 0 Then
                    newName.Text = "0"
                End If
                ' Each table row takes two boxes: the even offset is the resistor and the odd
                ' offset is the value. Counter 136 gives offset 5 and row 5 \ 2 = 2, and the
                ' offset is odd, so it sets OIL_TBL(2).Value.
                If adetSayxing >= 131 And adetSayxing <= 142 Then
                    index = (adetSayxing - 131) \ 2
                    If (adetSayxing - 131) Mod 2 = 0 Then
                        OIL_TBL(index).Resistor = formatDataValueReverse(newName.Text, 0)
                    Else
                        ' Only the oil table's value column is converted with the "x0.1" type. All
                        ' other table cells are converted with type 0.
                        OIL_TBL(index).Value = formatDataValueReverse(newName.Text, "x0.1")
                    End If
                ElseIf adetSayxing > 142 Then
                    ' Counter 145 gives offset 2 and row 1, and the offset is even, so it sets
                    ' TEMP_TBL(1).Resistor.
                    index = (adetSayxing - 143) \ 2
                    If (adetSayxing - 143) Mod 2 = 0 Then
                        TEMP_TBL(index).Resistor = formatDataValueReverse(newName.Text, 0)
                    Else
                        TEMP_TBL(index).Value = formatDataValueReverse(newName.Text, 0)
                    End If
                End If
                adetSayxing = adetSayxing + 1
            End If
        Next
        adetSayxing = 0
        ' Tab 5 is read next, and tab 4 is not read by this method. The fields set here depend on
        ' chooseDevice from index 5 on.
        For Each newName In Me.TabControl1.TabPages(5).Controls
            ' Besides plain text boxes, any control whose text contains the given marker is also
            ' counted here.
            If newName.GetType().ToString() = "System.Windows.Forms.TextBox" Or newName.Text.Contains("{TextBoxValidate.TextBoxValidator}") Then
                If adetSayxing = 0 Then
                    ExerStartDay = formatDataValueReverse(newName.Text, programTypesOnlyPC(adetSayxing))
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 1 Then
                    ExerDuration = formatDataValueReverse(newName.Text, programTypesOnlyPC(adetSayxing))
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 2 Then
                    opmode2_1 = formatDataValueReverse(newName.Text, programTypesOnlyPC(adetSayxing))
                    cevrilen1Opmode2_1 = LongToBinary((opmode2_1), True)
                    cevrilen2Opmode2_1 = cevrilen1Opmode2_1.Substring(cevrilen1Opmode2_1.Length - 1, 1)
                    OPMODE_2 = Convert.ToInt16(opmode2_7.ToString + opmode2_6.ToString + opmode2_5.ToString + opmode2_4.ToString + cevrilen2Opmode2_23.ToString + cevrilen2Opmode2_1.ToString + opmode2_0.ToString, 2)
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 3 Then
                    ' The last two binary digits of this value become the lowest two digits of
                    ' OPMODE_3.
                    opmode3_01 = formatDataValueReverse(newName.Text, programTypesOnlyPC(adetSayxing))
                    cevrilen1Opmode3_01 = LongToBinary((opmode3_01), True)
                    cevrilen2Opmode3_01 = cevrilen1Opmode3_01.Substring(cevrilen1Opmode3_01.Length - 2, 2)
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 4 Then
                    ' The entered number is scaled by 100 before being split. Convert.ToInt64
                    ' raises an exception if the text is not a whole number. For example, "50"
                    ' gives 5000.
                    Dim sayi As Long = Convert.ToInt64(newName.Text) * 100
                    If sayi >= 1048576 Then
                        ' 1048576 is 16^5 and 4096 is 16^3. So dortluHex takes everything above
                        ' five hex digits, ucluHex the next two digits, ikiliHex the two digits
                        ' above the last, and napFreqTenth the last hex digit.
                        dortluHex = sayi \ 1048576
                        napFreq = sayi Mod 1048576
                        ucluHex = (sayi - (dortluHex * 1048576)) \ 4096
                        napFreqDouble = (sayi - (dortluHex * 1048576)) Mod 4096
                        ikiliHex = (sayi - (dortluHex * 1048576) - (ucluHex * 4096)) \ 16
                        napFreqTenth = (sayi - (dortluHex * 1048576) - (ucluHex * 4096)) Mod 16
                    ElseIf sayi >= 4096 And sayi < 1048576 Then
                        ucluHex = sayi \ 4096
                        napFreqDouble = sayi Mod 4096
                        ikiliHex = (sayi - (ucluHex * 4096)) \ 16
                        napFreqTenth = (sayi - (ucluHex * 4096)) Mod 16
                    ElseIf sayi < 4096 Then
                        ikiliHex = sayi \ 16
                        napFreqTenth = sayi Mod 16
                    End If
                    ' The lowest hex digit n becomes a 16-digit mask with its n lowest digits
                    ' cleared. The mod-16 result is always between 0 and 15.
                    prehFrValueBin = ""
                    If napFreqTenth = 0 Then
                        prehFrValueBin = "1111111111111111"
                    End If
                    If napFreqTenth = 1 Then
                        prehFrValueBin = "1111111111111110"
                    End If
                    If napFreqTenth = 2 Then
                        prehFrValueBin = "1111111111111100"
                    End If
                    If napFreqTenth = 3 Then
                        prehFrValueBin = "1111111111111000"
                    End If
                    If napFreqTenth = 4 Then
                        prehFrValueBin = "1111111111110000"
                    End If
                    If napFreqTenth = 5 Then
                        prehFrValueBin = "1111111111100000"
                    End If
                    If napFreqTenth = 6 Then
                        prehFrValueBin = "1111111111000000"
                    End If
                    If napFreqTenth = 7 Then
                        prehFrValueBin = "1111111110000000"
                    End If
                    If napFreqTenth = 8 Then
                        prehFrValueBin = "1111111100000000"
                    End If
                    If napFreqTenth = 9 Then
                        prehFrValueBin = "1111111000000000"
                    End If
                    If napFreqTenth = 10 Then
                        prehFrValueBin = "1111110000000000"
                    End If
                    If napFreqTenth = 11 Then
                        prehFrValueBin = "1111100000000000"
                    End If
                    If napFreqTenth = 12 Then
                        prehFrValueBin = "1111000000000000"
                    End If
                    If napFreqTenth = 13 Then
                        prehFrValueBin = "1110000000000000"
                    End If
                    If napFreqTenth = 14 Then
                        prehFrValueBin = "1100000000000000"
                    End If
                    If napFreqTenth = 15 Then
                        prehFrValueBin = "1000000000000000"
                    End If
                    If napFreqTenth = 16 Then
                        prehFrValueBin = "0000000000000000"
                    End If

                    ' The mask is split into two bytes, high half first. For n = 8, the mask
                    ' "1111111100000000" gives HOURS_Byte40 = 255 and HOURS_Byte41 = 0.
                    HOURS_Byte40 = Convert.ToInt16(prehFrValueBin.Substring(0, 8), 2)
                    HOURS_Byte41 = Convert.ToInt16(prehFrValueBin.Substring(8, 8), 2)
                    ' The three higher parts are always written, so a zero part clears its byte.
                    HOURS_Byte42 = ikiliHex
                    ' Because 16^5 / 4096 = 256, ucluHex and ikiliHex both stay between 0 and 255.
                    ' dortluHex has no upper bound here.
                    HOURS_Byte43 = ucluHex
                    HOURS_Byte44 = dortluHex
                    adetSayxing = adetSayxing + 1

                    ' These rebuilds come after every option bit from tab 0 and tab 5 has been
                    ' read, so they hold the final option words.
                    OPMODE_1 = Convert.ToInt16(opmode1_7.ToString + opmode1_6.ToString + opmode1_5.ToString + opmode1_4.ToString + opmode1_3.ToString + opmode1_2.ToString + opmode1_1.ToString + opmode1_0.ToString, 2)
                    OPMODE_2 = Convert.ToInt16(opmode2_7.ToString + opmode2_6.ToString + opmode2_5.ToString + opmode2_4.ToString + cevrilen2Opmode2_23.ToString + cevrilen2Opmode2_1.ToString + opmode2_0.ToString, 2)
                    ' opmode3_7 down to opmode3_3 are not assigned in this method, so their
                    ' current values are used as they are.
                    OPMODE_3 = Convert.ToInt16(opmode3_7.ToString + opmode3_6.ToString + opmode3_5.ToString + opmode3_4.ToString + opmode3_3.ToString + opmode3_2.ToString + cevrilen2Opmode3_01.ToString, 2)
                ElseIf adetSayxing = 5 And chooseDevice = "307m" Then
                    SerialLetter = newName.Text
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 6 And chooseDevice = "307m" Then
                    ' This password replaces the one read at tab 0 index 48.
                    PASS.Value = Convert.ToInt32(newName.Text)
                    PASS.LowByte = loByte(PASS.Value)
                    PASS.HighByte = hiByte(PASS.Value)
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 5 And chooseDevice <> "307m" Then
                    TELNO1 = newName.Text
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 6 And chooseDevice <> "307m" Then
                    TELNO2 = newName.Text
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 7 And chooseDevice <> "307m" Then
                    TELNO3 = newName.Text
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 8 And chooseDevice <> "307m" Then
                    SIID = newName.Text
                    adetSayxing = adetSayxing + 1
                End If
            End If
        Next
        adetSayxing = 0
        ' This second pass over tab 5 looks only at controls whose type name contains
        ' "TextBoxValidat". Their values are written after the first pass, so they win over it.
        For Each newName2 As Control In Me.TabControl1.TabPages(5).Controls
            If newName2.GetType().ToString().Contains("TextBoxValidat") Then
                If adetSayxing = 0 Then
                    ' Convert.ToChar needs text of exactly one character. The UTF-16 code of that
                    ' character is stored as a Byte, so a code above 255 raises an exception.
                    SerialLetter = CByte(AscW(Convert.ToChar(newName2.Text)))
                    adetSayxing = adetSayxing + 1
                ElseIf adetSayxing = 1 Then
                    ' The counter is not advanced here, so every later matching control also
                    ' writes PASS, and the last one read wins.
                    PASS.Value = Convert.ToInt32(newName2.Text)
                    PASS.LowByte = loByte(PASS.Value)
                    PASS.HighByte = hiByte(PASS.Value)
                End If
            End If
        Next
        ' "527", "537", "547", "557" and "543k" use the 527 message layout, and any other device
        ' uses the 307 layout.
        If chooseDevice <> "527" And chooseDevice <> "537" And chooseDevice <> "547" And chooseDevice <> "557" And chooseDevice <> "543k" Then
            overWriteProgramMessage307()
        Else
            overWriteProgramMessage527()
        End If
    End Sub
#End Region
End Class
