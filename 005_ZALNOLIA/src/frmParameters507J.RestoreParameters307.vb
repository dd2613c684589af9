' Reads the values shown on the parameter form's tab pages back into the shared device-parameter
' variables, then passes control to one of two overwrite routines chosen by chooseDevice. Each
' page is walked in its Controls collection order, and a counter maps the nth matching textbox or
' combobox to a fixed variable, so a control's position on its page decides which parameter it
' fills. Textbox text goes through formatDataValueReverse with a per-position type from
' programTypes or programTypesOnlyPC. Single-bit and two-bit fields are kept as digit strings and
' joined into OPMODE_1, OPMODE_2 and OPMODE_3 by parsing them as binary, while combobox indices
' fill the workout, input-definition and relay tables. The opmode bits this method never assigns
' (opmode2_4 to opmode2_7, opmode3_2 to opmode3_7) go into those words with whatever values they
' already hold.
Imports System.IO.Ports
Imports Word = Microsoft.Office.Interop.Word


Partial Public Class frmParameters507J
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' CInt and the Convert calls throw on text they cannot parse, and there is no Try block here,
    ''' so such a failure leaves the method before either overWriteProgramMessage call, with every
    ''' variable assigned up to that point already changed.
    ''' </summary>
    Private Sub restoreParameters307()
        ' These six strings hold the binary-digit fields of one group of six comboboxes on the
        ' third page, and they are concatenated into one INDEF entry when the sixth combobox of
        ' the group is read.
        Dim stopCTRLWord As String
        Dim startCTRLWord As String
        Dim actionCRTLWord As String
        Dim actionNoCRTLWord As String
        Dim alarmCRTLWord As String
        Dim resetCTRLWord As String


        ' ctr counts the matching controls already read on the current page and so selects the
        ' target variable; ctr2 is the row index into WORKOUT, OIL_TBL or TEMP_TBL.
        Dim ctr As Integer = 0
        Dim ctr2 As Integer = 0


        ' Only controls whose type is exactly TextBox advance ctr, so adding, removing or
        ' reordering a textbox on this page shifts every later mapping by one.
        For Each ctl1 As System.Windows.Forms.Control In Me.TabControl1.TabPages(0).Controls
            If (ctl1.GetType.ToString = "System.Windows.Forms.TextBox") Then 'for textboxes 
                If ctr = 0 Then
                    ' programTypes(ctr) supplies the conversion type that belongs to this
                    ' position, so that array must follow the same order as the textboxes.
                    RATIO.Value = formatDataValueReverse(ctl1.Text, programTypes(ctr))
                    ' RATIO keeps its low and high byte next to the value, taken from the integer
                    ' form of the converted value.
                    RATIO.LowByte = loByte(CInt(RATIO.Value))
                    RATIO.HighByte = hiByte(CInt(RATIO.Value))
                    ctr = ctr + 1
                ElseIf ctr = 1 Then
                    opmode2_23 = formatDataValueReverse(ctl1.Text, programTypes(ctr))
                    cevrilen1Opmode2_23 = LongToBinary(opmode2_23, True)
                    ' Only the last two characters of the LongToBinary result are kept, as the
                    ' two-bit field that fills the middle of OPMODE_2; a result shorter than two
                    ' characters makes Substring throw.
                    cevrilen2Opmode2_23 = cevrilen1Opmode2_23.Substring(cevrilen1Opmode2_23.Length - 2, 2)
                    ctr = ctr + 1
                ElseIf ctr = 2 Then
                    OVERCURR.Value = formatDataValueReverse(ctl1.Text, programTypes(ctr))
                    OVERCURR.LowByte = loByte(CInt(OVERCURR.Value))
                    OVERCURR.HighByte = hiByte(CInt(OVERCURR.Value))
                    ctr = ctr + 1
                ElseIf ctr = 3 Then
                    EXC_POWER.Value = formatDataValueReverse(ctl1.Text, programTypes(ctr))
                    EXC_POWER.LowByte = loByte(CInt(EXC_POWER.Value))
                    EXC_POWER.HighByte = hiByte(CInt(EXC_POWER.Value))
                    ctr = ctr + 1
                ElseIf ctr = 4 Then
                    MAINS_LOW = formatDataValueReverse(ctl1.Text, programTypes(ctr))
                    ctr = ctr + 1
                ElseIf ctr = 5 Then
                    MAINS_HIGH = formatDataValueReverse(ctl1.Text, programTypes(ctr))
                    ctr = ctr + 1
                ElseIf ctr = 6 Then
                    GEN_LOW = formatDataValueReverse(ctl1.Text, programTypes(ctr))
                    ctr = ctr + 1
                ElseIf ctr = 7 Then
                    GEN_HIGH = formatDataValueReverse(ctl1.Text, programTypes(ctr))
                    ctr = ctr + 1
                ElseIf ctr = 8 Then
                    FR_L_STOP = formatDataValueReverse(ctl1.Text, programTypes(ctr))
                    ctr = ctr + 1
                ElseIf ctr = 9 Then
                    FR_L_WARN = formatDataValueReverse(ctl1.Text, programTypes(ctr))
                    ctr = ctr + 1
                ElseIf ctr = 10 Then
                    FR_H_WARN = formatDataValueReverse(ctl1.Text, programTypes(ctr))
                    ctr = ctr + 1
                ElseIf ctr = 11 Then
                    FR_H_STOP = formatDataValueReverse(ctl1.Text, programTypes(ctr))
                    ctr = ctr + 1
                ElseIf ctr = 12 Then
                    BAT_LOW = formatDataValueReverse(ctl1.Text, programTypes(ctr))
                    ctr = ctr + 1
                ElseIf ctr = 13 Then
                    BAT_WARN = formatDataValueReverse(ctl1.Text, programTypes(ctr))
                    ctr = ctr + 1
                ElseIf ctr = 14 Then
                    BAT_STOP = formatDataValueReverse(ctl1.Text, programTypes(ctr))
                    ctr = ctr + 1
                ElseIf ctr = 15 Then
                    OIL_WARN = formatDataValueReverse(ctl1.Text, programTypes(ctr))
                    ctr = ctr + 1
                ElseIf ctr = 16 Then
                    OIL_STOP = formatDataValueReverse(ctl1.Text, programTypes(ctr))
                    ctr = ctr + 1
                ElseIf ctr = 17 Then
                    TEMP_WARN = formatDataValueReverse(ctl1.Text, programTypes(ctr))
                    ctr = ctr + 1
                ElseIf ctr = 18 Then
                    TEMP_STOP = formatDataValueReverse(ctl1.Text, programTypes(ctr))
                    ctr = ctr + 1
                ElseIf ctr = 19 Then
                    OIL_SENSOR = formatDataValueReverse(ctl1.Text, programTypes(ctr))
                    ctr = ctr + 1
                ElseIf ctr = 20 Then
                    TEMP_SENSOR = formatDataValueReverse(ctl1.Text, programTypes(ctr))
                    ctr = ctr + 1
                ElseIf ctr = 21 Then
                    VOLT_HYST = formatDataValueReverse(ctl1.Text, programTypes(ctr))
                    ctr = ctr + 1
                ElseIf ctr = 22 Then
                    HEAT_TEMP = formatDataValueReverse(ctl1.Text, programTypes(ctr))
                    ctr = ctr + 1
                ElseIf ctr = 23 Then
                    HOLDOFF = formatDataValueReverse(ctl1.Text, programTypes(ctr))
                    ctr = ctr + 1
                ElseIf ctr = 24 Then
                    OVL_TIMOUT = formatDataValueReverse(ctl1.Text, programTypes(ctr))
                    ctr = ctr + 1
                ElseIf ctr = 25 Then
                    FUEL_TIM_OR_OPMODE_5 = formatDataValueReverse(ctl1.Text, programTypes(ctr))
                    ctr = ctr + 1
                ElseIf ctr = 26 Then
                    PREH_TIM = formatDataValueReverse(ctl1.Text, programTypes(ctr))
                    ctr = ctr + 1
                ElseIf ctr = 27 Then
                    START_TIM = formatDataValueReverse(ctl1.Text, programTypes(ctr))
                    ctr = ctr + 1
                ElseIf ctr = 28 Then
                    ST_WT_TIM = formatDataValueReverse(ctl1.Text, programTypes(ctr))
                    ctr = ctr + 1
                ElseIf ctr = 29 Then
                    HEAT_TIM = formatDataValueReverse(ctl1.Text, programTypes(ctr))
                    ctr = ctr + 1
                ElseIf ctr = 30 Then
                    LINE_TIM = formatDataValueReverse(ctl1.Text, programTypes(ctr))
                    ctr = ctr + 1
                ElseIf ctr = 31 Then
                    COOL_TIM = formatDataValueReverse(ctl1.Text, programTypes(ctr))
                    ctr = ctr + 1
                ElseIf ctr = 32 Then
                    GC_TIM = formatDataValueReverse(ctl1.Text, programTypes(ctr))
                    ctr = ctr + 1
                ElseIf ctr = 33 Then
                    MC_TIM = formatDataValueReverse(ctl1.Text, programTypes(ctr))
                    ctr = ctr + 1
                ElseIf ctr = 34 Then
                    STOP_TIM = formatDataValueReverse(ctl1.Text, programTypes(ctr))
                    ctr = ctr + 1
                ElseIf ctr = 35 Then
                    STARTS = formatDataValueReverse(ctl1.Text, programTypes(ctr))
                    ctr = ctr + 1
                ElseIf ctr = 36 Then
                    HORN_TIM = formatDataValueReverse(ctl1.Text, programTypes(ctr))
                    ctr = ctr + 1
                ElseIf ctr = 37 Then
                    opmode1_0 = formatDataValueReverse(ctl1.Text, programTypes(ctr))
                    ctr = ctr + 1
                ElseIf ctr = 38 Then
                    opmode1_2 = formatDataValueReverse(ctl1.Text, programTypes(ctr))
                    ctr = ctr + 1
                ElseIf ctr = 39 Then
                    opmode1_3 = formatDataValueReverse(ctl1.Text, programTypes(ctr))
                    ctr = ctr + 1
                ElseIf ctr = 40 Then
                    opmode1_4 = formatDataValueReverse(ctl1.Text, programTypes(ctr))
                    ctr = ctr + 1
                ElseIf ctr = 41 Then
                    opmode1_5 = formatDataValueReverse(ctl1.Text, programTypes(ctr))
                    ctr = ctr + 1
                ElseIf ctr = 42 Then
                    opmode1_6 = formatDataValueReverse(ctl1.Text, programTypes(ctr))
                    ' opmode1_7 is not read from a textbox; it comes from getNthBit applied to
                    ' OPMODE_1 as it stands before this method rebuilds that word.
                    opmode1_7 = getNthBit(OPMODE_1, 7, 0)
                    ctr = ctr + 1
                ElseIf ctr = 43 Then
                    opmode2_0 = formatDataValueReverse(ctl1.Text, programTypes(ctr))
                    ctr = ctr + 1
                ElseIf ctr = 44 Then
                    SERV_HOURS = formatDataValueReverse(ctl1.Text, programTypes(ctr))
                    ctr = ctr + 1
                ElseIf ctr = 45 Then
                    SERV_PER = formatDataValueReverse(ctl1.Text, programTypes(ctr))
                    ctr = ctr + 1
                ElseIf ctr = 46 Then
                    CLK_ADJ = formatDataValueReverse(ctl1.Text, programTypes(ctr))
                    ctr = ctr + 1
                ElseIf ctr = 47 Then
                    ' ctr is not incremented here, so every further textbox on the page also runs
                    ' this branch, and the last one sets opmode1_1; the conversion type here is
                    ' the literal "1" rather than a programTypes entry.
                    opmode1_1 = formatDataValueReverse(ctl1.Text, "1")
                    ' The eight one-digit strings are joined from bit 7 down to bit 0 and parsed
                    ' as base 2; for example, if only opmode1_0 and opmode1_2 are 1 the string is
                    ' "00000101" and OPMODE_1 becomes 5.
                    OPMODE_1 = Convert.ToInt16(opmode1_7.ToString + opmode1_6.ToString + opmode1_5.ToString + opmode1_4.ToString + opmode1_3.ToString + opmode1_2.ToString + opmode1_1.ToString + opmode1_0.ToString, 2)
                    ' OPMODE_2 joins six one-digit pieces and the two-character
                    ' cevrilen2Opmode2_23 into eight digits, so that field fills bits 3 and 2;
                    ' with only that field set to "10" the string is "00001000" and OPMODE_2 is 8.
                    OPMODE_2 = Convert.ToInt16(opmode2_7.ToString + opmode2_6.ToString + opmode2_5.ToString + opmode2_4.ToString + cevrilen2Opmode2_23.ToString + opmode2_1.ToString + opmode2_0.ToString, 2)
                ElseIf ctr = 48 Then
                    opmode1_1 = formatDataValueReverse(ctl1.Text, programTypes(ctr))
                    OPMODE_1 = Convert.ToInt16(opmode1_7.ToString + opmode1_6.ToString + opmode1_5.ToString + opmode1_4.ToString + opmode1_3.ToString + opmode1_2.ToString + opmode1_1.ToString + opmode1_0.ToString, 2)
                    OPMODE_2 = Convert.ToInt16(opmode2_7.ToString + opmode2_6.ToString + opmode2_5.ToString + opmode2_4.ToString + cevrilen2Opmode2_23.ToString + opmode2_1.ToString + opmode2_0.ToString, 2)
                End If
            End If
        Next ctl1

        'initialize all variables for workout table
        ctr = 0
        ctr2 = 0
        Dim onDay As Integer
        Dim onMonth As Integer
        Dim offDay As Integer
        Dim offMonth As Integer

        ' On this page textboxes are skipped and only comboboxes count, read in groups of four: on
        ' day, on month, off day, off month.
        For Each ctl1 As System.Windows.Forms.Control In Me.TabControl1.TabPages(1).Controls
            If (ctl1.GetType.ToString = "System.Windows.Forms.TextBox") Then 'for textboxes 
            ElseIf (ctl1.GetType.ToString = "System.Windows.Forms.ComboBox") Then
                Dim tempComboBox As ComboBox = CType(ctl1, ComboBox)
                If ctr Mod 4 = 0 Then
                    ' The day index is scaled by 6 and the month index added later; day index 2
                    ' gives 18, and with month index 3 the stored byte is 21.
                    onDay = (tempComboBox.SelectedIndex + 1) * 6
                ElseIf ctr Mod 4 = 1 Then
                    onMonth = tempComboBox.SelectedIndex
                ElseIf ctr Mod 4 = 2 Then
                    offDay = (tempComboBox.SelectedIndex + 1) * 6
                ElseIf ctr Mod 4 = 3 Then
                    offMonth = tempComboBox.SelectedIndex
                End If

                If ctr Mod 4 = 1 Then
                    ' The low byte is written once both "on" comboboxes of the group are read, and
                    ' the high byte after both "off" ones, so each group of four fills exactly one
                    ' WORKOUT row.
                    WORKOUT(ctr2).LowByte = onDay + onMonth
                ElseIf ctr Mod 4 = 3 Then
                    WORKOUT(ctr2).HighByte = offDay + offMonth
                    ' ctr2 advances only after the fourth combobox, so a page whose combobox count
                    ' is not a multiple of four leaves its last row partly updated.
                    ctr2 = ctr2 + 1
                End If
                ctr = ctr + 1
            End If
        Next ctl1

        ' The fragments are cleared before the third page is walked; each one is then overwritten
        ' within every group of six.
        stopCTRLWord = ""
        startCTRLWord = ""
        actionCRTLWord = ""
        actionNoCRTLWord = ""
        alarmCRTLWord = ""
        resetCTRLWord = ""


        ctr = 0
        Dim cbox As ComboBox
        For Each ctl1 As System.Windows.Forms.Control In Me.TabControl1.TabPages(2).Controls
            If (ctl1.GetType.ToString = "System.Windows.Forms.ComboBox") Then
                cbox = CType(ctl1, ComboBox)
                ' The first 48 comboboxes form eight groups of six, one per INDEF entry (0 to 7);
                ' every later combobox goes straight into RELAY_CNF.
                If ctr < 48 Then
                    Select Case (ctr Mod 6)
                        Case 0
                            ' Prefixing "000" before keeping the last two characters guarantees a
                            ' two-digit field even when cBIN yields one digit: a result of "1"
                            ' becomes "0001" and then "01".
                            stopCTRLWord = "000" + cBIN(cbox.SelectedIndex)
                            stopCTRLWord = stopCTRLWord.Substring(stopCTRLWord.Length - 2, 2)
                        Case 1
                            startCTRLWord = "000" + cBIN(cbox.SelectedIndex)
                            startCTRLWord = startCTRLWord.Substring(startCTRLWord.Length - 2, 2)
                        Case 2
                            actionCRTLWord = cBIN(cbox.SelectedIndex)
                        Case 3
                            actionNoCRTLWord = cBIN(cbox.SelectedIndex)
                        Case 4
                            alarmCRTLWord = cBIN(cbox.SelectedIndex)
                        Case 5
                            resetCTRLWord = cBIN(cbox.SelectedIndex)
                            ' The fields are joined from reset down to stop, so reset lands in the
                            ' highest bits and stop in the lowest two; ctr \ 6 picks the entry,
                            ' e.g. the sixth combobox of the second group (ctr 11) writes
                            ' INDEF(1).
                            INDEF(ctr \ 6) = Convert.ToInt16(resetCTRLWord + alarmCRTLWord + actionNoCRTLWord + actionCRTLWord + startCTRLWord + stopCTRLWord, 2)
                    End Select
                Else
                    ' The selected index is stored raw, so the 49th combobox (ctr 48) fills
                    ' RELAY_CNF(0), and no combobox selection gives -1.
                    RELAY_CNF(ctr - 48) = cbox.SelectedIndex
                End If
                ctr = ctr + 1
            End If
        Next ctl1

        'oil and temperature tables
        ctr = 131
        ' ctr starts at 131 and acts only as an offset: the first twelve textboxes (131 to 142)
        ' form six OIL_TBL rows and every later one goes to TEMP_TBL.
        For Each ctl1 As System.Windows.Forms.Control In Me.TabControl1.TabPages(3).Controls
            If (ctl1.GetType.ToString = "System.Windows.Forms.TextBox") Then
                ' The value is clamped to
                ' 0..65535. The corrected text is written back into the box. CInt throws on text
                ' that is not numeric.
                If (ctl1.Text.Length > 5) Then
                    ' Longer text is parsed as a Double and clamped, so "70000.5" becomes "65535";
                    ' text of five characters or fewer skips this and is checked by the two tests
                    ' below.
                    ctl1.Text = Math.Min(Math.Max(CDbl(ctl1.Text), 0.0), 65535.0).ToString
                End If
                If Convert.ToInt64(CInt(ctl1.Text)) > 65535 Then
                    ctl1.Text = "65535"
                End If
                If Convert.ToInt64(CInt(ctl1.Text)) < 0 Then
                    ctl1.Text = "0"
                End If
                ' Within each table pair the even offset is the resistor and the odd offset the
                ' value; ctr 134 gives offset 3, so it fills OIL_TBL(1).Value, using the "x0.1"
                ' type that the oil values alone use.
                If ctr >= 131 And ctr <= 131 + 11 Then
                    ctr2 = (ctr - 131) \ 2
                    If (ctr - 131) Mod 2 = 0 Then
                        OIL_TBL(ctr2).Resistor = formatDataValueReverse(ctl1.Text, "0")
                    Else
                        OIL_TBL(ctr2).Value = formatDataValueReverse(ctl1.Text, "x0.1")
                    End If
                ElseIf ctr > 131 + 11 Then
                    ' Offsets restart at 143 for the temperature table; ctr 145 gives row (145 -
                    ' 143) \ 2 = 1 and an even offset, so it fills TEMP_TBL(1).Resistor. The row
                    ' index has no upper bound here, so the page's textbox count sets how many
                    ' rows are written.
                    ctr2 = (ctr - (131 + 12)) \ 2
                    If (ctr - 143) Mod 2 = 0 Then
                        TEMP_TBL(ctr2).Resistor = formatDataValueReverse(ctl1.Text, "0")
                    Else
                        TEMP_TBL(ctr2).Value = formatDataValueReverse(ctl1.Text, "0")
                    End If
                End If
                ctr = ctr + 1
            End If
        Next ctl1

        'pass
        ctr = 0
        Dim minutes As Long
        Dim hours As Integer
        Dim months As Integer
        Dim days As Integer
        Dim just_months As Double
        Dim just_days As Double
        Dim just_hours As Double

        Dim calistimBase2 As String
        For Each ctl1 As System.Windows.Forms.Control In Me.TabControl1.TabPages(5).Controls
            ' A control is taken either when its type is exactly TextBox or when its Text contains
            ' the given marker string; Or evaluates both tests.
            If (ctl1.GetType.ToString = "System.Windows.Forms.TextBox" Or ctl1.Text.Contains("{TextBoxValidate.TextBoxValidator}")) Then
                If ctr = 0 Then
                    ' Positions on this page use programTypesOnlyPC instead of programTypes,
                    ' indexed by the same counter.
                    ExerStartDay = formatDataValueReverse(ctl1.Text, programTypesOnlyPC(ctr))
                    ctr = ctr + 1
                ElseIf ctr = 1 Then
                    ExerDuration = formatDataValueReverse(ctl1.Text, programTypesOnlyPC(ctr))
                    ctr = ctr + 1
                ElseIf ctr = 2 Then
                    opmode2_1 = formatDataValueReverse(ctl1.Text, programTypesOnlyPC(ctr))
                    cevrilen1Opmode2_1 = LongToBinary(opmode2_1, True)
                    ' Only the last binary digit is kept and turned back into a byte, so opmode2_1
                    ' ends up as 0 or 1 before OPMODE_2 is rebuilt with it.
                    cevrilen2Opmode2_1 = cevrilen1Opmode2_1.Substring(cevrilen1Opmode2_1.Length - 1, 1)
                    opmode2_1 = CByte(cevrilen2Opmode2_1)
                    OPMODE_2 = Convert.ToInt16(opmode2_7.ToString + opmode2_6.ToString + opmode2_5.ToString + opmode2_4.ToString + cevrilen2Opmode2_23.ToString + opmode2_1.ToString + opmode2_0.ToString, 2)
                    ctr = ctr + 1
                ElseIf ctr = 3 Then
                    opmode3_01 = formatDataValueReverse(ctl1.Text, programTypesOnlyPC(ctr))
                    cevrilen1Opmode3_01 = LongToBinary(opmode3_01, True)
                    ' As with the OPMODE_2 field, the last two digits become cevrilen2Opmode3_01,
                    ' the lowest two bits of OPMODE_3.
                    cevrilen2Opmode3_01 = cevrilen1Opmode3_01.Substring(cevrilen1Opmode3_01.Length - 2, 2)
                    ctr = ctr + 1
                ElseIf ctr = 4 Then
                    ' The entered value is multiplied by 100 and then split with divisors 1048576,
                    ' 4096 and 16. "\" is integer division, so each quotient is truncated.
                    ' Example: "41" gives 4100,
                    ' so days = 1, hours = 0 and just_hours = 4.
                    minutes = Convert.ToInt64(ctl1.Text) * 100
                    ' months and days are only assigned in the branches that reach them, so below
                    ' 1048576 months keeps its initial 0, and below 4096 days does too.
                    If minutes >= 1048576 Then
                        months = minutes \ 1048576
                        just_months = minutes Mod 1048576
                        ' Example: "20000" gives 2000000, so months = 1, the remainder 951424
                        ' gives days = 232, the next remainder 1152 gives hours = 72 and
                        ' just_hours = 0.
                        days = (minutes - (months * 1048576)) \ 4096
                        just_days = (minutes - (months * 1048576)) Mod 4096
                        hours = (minutes - (months * 1048576) - (days * 4096)) \ 16
                        just_hours = (minutes - (months * 1048576) - (days * 4096)) Mod 16
                    ElseIf minutes >= 4096 And minutes < 1048576 Then
                        days = minutes \ 4096
                        just_days = minutes Mod 4096
                        hours = (minutes - (days * 4096)) \ 16
                        just_hours = (minutes - (days * 4096)) Mod 16
                    ElseIf minutes < 4096 Then
                        hours = minutes \ 16
                        just_hours = minutes Mod 16
                    End If
                    calistimBase2 = ""
                    ' After Mod 16 a non-negative entry gives just_hours from 0 to 15, and each
                    ' step clears one more low bit: k yields 16 - k ones followed by k zeros. A
                    ' negative entry gives a negative remainder, no pattern matches, and the empty
                    ' string makes the Substring calls below throw.
                    If just_hours = 0 Then : calistimBase2 = "1111111111111111" : End If
                    If just_hours = 1 Then : calistimBase2 = "1111111111111110" : End If
                    If just_hours = 2 Then : calistimBase2 = "1111111111111100" : End If
                    If just_hours = 3 Then : calistimBase2 = "1111111111111000" : End If
                    If just_hours = 4 Then : calistimBase2 = "1111111111110000" : End If
                    If just_hours = 5 Then : calistimBase2 = "1111111111100000" : End If
                    If just_hours = 6 Then : calistimBase2 = "1111111111000000" : End If
                    If just_hours = 7 Then : calistimBase2 = "1111111110000000" : End If
                    If just_hours = 8 Then : calistimBase2 = "1111111100000000" : End If
                    If just_hours = 9 Then : calistimBase2 = "1111111000000000" : End If
                    If just_hours = 10 Then : calistimBase2 = "1111110000000000" : End If
                    If just_hours = 11 Then : calistimBase2 = "1111100000000000" : End If
                    If just_hours = 12 Then : calistimBase2 = "1111000000000000" : End If
                    If just_hours = 13 Then : calistimBase2 = "1110000000000000" : End If
                    If just_hours = 14 Then : calistimBase2 = "1100000000000000" : End If
                    If just_hours = 15 Then : calistimBase2 = "1000000000000000" : End If
                    If just_hours = 16 Then : calistimBase2 = "0000000000000000" : End If

                    ' The 16-digit pattern is split into two bytes; for "41", just_hours 4 gives
                    ' "1111111111110000", so Byte40 is 255 and Byte41 is 240.
                    HOURS_Byte40 = Convert.ToInt16(calistimBase2.Substring(0, 8), 2)
                    HOURS_Byte41 = Convert.ToInt16(calistimBase2.Substring(8, 8), 2)
                    ' A zero count clears its byte. Convert.ToByte throws when a
                    ' count exceeds 255.
                    If hours >= 0 Then : HOURS_Byte42 = Convert.ToByte(hours) : End If
                    If days >= 0 Then : HOURS_Byte43 = Convert.ToByte(days) : End If
                    ' The remainders bound days and hours at 255, so only months can overflow: an
                    ' entry of 2684355 gives 268435500 minutes and months = 256, which throws,
                    ' while 2684354 still gives 255.
                    If months >= 0 Then : HOURS_Byte44 = Convert.ToByte(months) : End If
                    ctr = ctr + 1
                    ' All three words are rebuilt here so OPMODE_3 picks up the field from
                    ' position 3 and OPMODE_1 and OPMODE_2 reflect every bit read so far.
                    OPMODE_1 = Convert.ToInt16(opmode1_7.ToString + opmode1_6.ToString + opmode1_5.ToString + opmode1_4.ToString + opmode1_3.ToString + opmode1_2.ToString + opmode1_1.ToString + opmode1_0.ToString, 2)
                    OPMODE_2 = Convert.ToInt16(opmode2_7.ToString + opmode2_6.ToString + opmode2_5.ToString + opmode2_4.ToString + cevrilen2Opmode2_23.ToString + opmode2_1.ToString + opmode2_0.ToString, 2)
                    OPMODE_3 = Convert.ToInt16(opmode3_7.ToString + opmode3_6.ToString + opmode3_5.ToString + opmode3_4.ToString + opmode3_3.ToString + opmode3_2.ToString + cevrilen2Opmode3_01.ToString, 2)
                ElseIf ctr = 5 And chooseDevice = "307m" Then
                    SerialLetter = ctl1.Text
                    ctr = ctr + 1
                ElseIf ctr = 6 And chooseDevice = "307m" Then
                    ' PASS keeps its value split into low and high bytes like RATIO;
                    ' Convert.ToInt32 throws on non-numeric text.
                    PASS.Value = Convert.ToInt32(ctl1.Text)
                    PASS.LowByte = loByte(CInt(PASS.Value))
                    PASS.HighByte = hiByte(CInt(PASS.Value))
                    ctr = ctr + 1
                ElseIf ctr = 5 And chooseDevice <> "307m" Then
                    TELNO1 = ctl1.Text
                    ctr = ctr + 1
                ElseIf ctr = 6 And chooseDevice <> "307m" Then
                    TELNO2 = ctl1.Text
                    ctr = ctr + 1
                ElseIf ctr = 7 And chooseDevice <> "307m" Then
                    TELNO3 = ctl1.Text
                    ctr = ctr + 1
                ElseIf ctr = 8 And chooseDevice <> "307m" Then
                    SIID = ctl1.Text
                    ctr = ctr + 1
                End If
            End If

        Next ctl1

        ctr = 0
        ' This second pass over the same page runs after the first, so for matching controls its
        ' SerialLetter and PASS replace any values set above.
        For Each ctl1 As System.Windows.Forms.Control In Me.TabControl1.TabPages(5).Controls
            If ctl1.GetType.ToString.Contains("TextBoxValidat") Then
                If ctr = 0 Then
                    ' Convert.ToChar on a string requires exactly one character and throws
                    ' otherwise; SerialLetter here becomes the character code, e.g. "A" gives 65.
                    SerialLetter = AscW(Convert.ToChar(ctl1.Text))
                    ctr = ctr + 1
                ElseIf ctr = 1 Then
                    ' ctr is not incremented after this position, so every further matching
                    ' control also goes through this branch and the last one sets PASS.
                    PASS.Value = Convert.ToInt32(ctl1.Text)
                    PASS.LowByte = loByte(CInt(PASS.Value))
                    PASS.HighByte = hiByte(CInt(PASS.Value))
                End If
            End If
        Next ctl1

        ' Devices "527", "537", "547", "557" and "543k" go to overWriteProgramMessage527; every
        ' other chooseDevice value, including "307m", goes to overWriteProgramMessage307.
        If chooseDevice <> "527" And chooseDevice <> "537" And chooseDevice <> "547" And chooseDevice <> "557" And chooseDevice <> "543k" Then
            overWriteProgramMessage307()
        Else
            overWriteProgramMessage527()
        End If
    End Sub

End Class
