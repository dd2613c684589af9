' Reads the values entered on the parameter tabs back into the form's parameter fields. It walks
' each tab page's Controls collection in order, and a running counter decides which field each
' TextBox or ComboBox feeds, so the collection order is the mapping. Numeric text goes through
' formatDataValueReverse with a type taken from programTypes or programTypesOnlyPC at the same
' counter; two-byte values also get LowByte and HighByte filled. Single bits and two-digit groups
' are joined as base-2 text into the OPMODE_1, OPMODE_2 and OPMODE_3 bytes, and ComboBox groups
' are packed into WORKOUT and INDEF. The pages must be read in this order, since later steps
' rebuild the OPMODE bytes from bits read earlier and the final TextBoxValidat pass replaces
' SerialLetter and PASS. The method ends by calling overWriteProgramMessage527 or
' overWriteProgramMessage307, chosen by chooseDevice.
Imports System.Convert

Partial Public Class frmParameters
    Inherits System.Windows.Forms.Form

    Private Sub restoreParameters527()
        Dim c, d As Control
        Dim e As ComboBox
        ' Position among the matching controls on the current page; reset before each page, and
        ' started at 131 on the fourth page so the OIL_TBL and TEMP_TBL slots are worked out from
        ' offsets above 131.
        Dim control_sayac As Integer = 0
        ' Index into WORKOUT, advanced once per complete group of four ComboBoxes on the second
        ' page.
        Dim frequency_sayac As Integer = 0

        Dim a As ComboBox
        ' Parts of one WORKOUT entry: the two sat values are multiples of 6 and the two vites
        ' values are raw selection indexes.
        Dim sat_low1, vites1_low1, sat_low2, vites1_low2 As Integer
        Dim index, str, val_1, val_2, val_3, val_4 As String
        ' These byte parts are locals, so they start at 0 on each call, which the smaller hour
        ' ranges rely on when they leave the higher parts unassigned.
        Dim i, byte44Value As Integer
        Dim qq As Double
        Dim byte43Value As Integer
        Dim ww As Double
        Dim byte42Value As Integer
        Dim wwww_long As Double
        ' Hour-counter input multiplied by 100, later split into HOURS_Byte40 to HOURS_Byte44.
        Dim MATH1 As Long

        Dim HourBinary As String

        'FIRST PAGE
        For Each c In TabControl1.TabPages(0).Controls
            ' Only controls whose runtime type is exactly TextBox count, because GetType.ToString
            ' gives the full type name; a subclass of TextBox is skipped and does not advance the
            ' counter. Adding or reordering TextBoxes on this tab shifts every field after the
            ' change.
            If (c.GetType.ToString = "System.Windows.Forms.TextBox") Then
                If (control_sayac = 0) Then
                    ' Each value uses the programTypes entry at the same counter, so that array
                    ' and this tab's TextBox order must agree. RATIO is kept whole and also split
                    ' through loByte and hiByte into its two byte fields.
                    RATIO.Value = formatDataValueReverse(CDbl(c.Text), programTypes(control_sayac))
                    RATIO.LowByte = loByte(CInt(RATIO.Value))
                    RATIO.HighByte = hiByte(CInt(RATIO.Value))

                    control_sayac += 1

                ElseIf (control_sayac = 1) Then

                    opmode2_23 = formatDataValueReverse(CDbl(c.Text), programTypes(control_sayac))
                    ' The last two characters of the LongToBinary text form a two-digit group;
                    ' they fill the two positions between opmode2_4 and opmode2_1 when OPMODE_2 is
                    ' joined as base-2 text.
                    cevrilen1Opmode2_23 = LongToBinary(opmode2_23, True)
                    cevrilen2Opmode2_23 = cevrilen1Opmode2_23.Substring(cevrilen1Opmode2_23.Length - 2, 2)

                    control_sayac += 1

                ElseIf (control_sayac = 2) Then
                    OVERCURR.Value = formatDataValueReverse(CDbl(c.Text), programTypes(control_sayac))
                    OVERCURR.LowByte = loByte(CInt(OVERCURR.Value))
                    OVERCURR.HighByte = hiByte(CInt(OVERCURR.Value))
                    control_sayac += 1

                ElseIf (control_sayac = 3) Then
                    EXC_POWER.Value = formatDataValueReverse(CDbl(c.Text), programTypes(control_sayac))
                    EXC_POWER.LowByte = loByte(CInt(EXC_POWER.Value))
                    EXC_POWER.HighByte = hiByte(CInt(EXC_POWER.Value))
                    control_sayac += 1

                ElseIf (control_sayac = 4) Then
                    ' From here to counter 36 each TextBox maps straight to one field, with no
                    ' byte splitting or bit packing.
                    MAINS_LOW = formatDataValueReverse(CDbl(c.Text), programTypes(control_sayac))
                    control_sayac += 1

                ElseIf (control_sayac = 5) Then
                    MAINS_HIGH = formatDataValueReverse(CDbl(c.Text), programTypes(control_sayac))
                    control_sayac += 1

                ElseIf (control_sayac = 6) Then
                    GEN_LOW = formatDataValueReverse(CDbl(c.Text), programTypes(control_sayac))
                    control_sayac += 1

                ElseIf (control_sayac = 7) Then
                    GEN_HIGH = formatDataValueReverse(CDbl(c.Text), programTypes(control_sayac))
                    control_sayac += 1

                ElseIf (control_sayac = 8) Then
                    FR_L_STOP = formatDataValueReverse(CDbl(c.Text), programTypes(control_sayac))
                    control_sayac += 1

                ElseIf (control_sayac = 9) Then
                    FR_L_WARN = formatDataValueReverse(CDbl(c.Text), programTypes(control_sayac))
                    control_sayac += 1

                ElseIf (control_sayac = 10) Then
                    FR_H_WARN = formatDataValueReverse(CDbl(c.Text), programTypes(control_sayac))
                    control_sayac += 1

                ElseIf (control_sayac = 11) Then
                    FR_H_STOP = formatDataValueReverse(CDbl(c.Text), programTypes(control_sayac))
                    control_sayac += 1

                ElseIf (control_sayac = 12) Then
                    BAT_LOW = formatDataValueReverse(CDbl(c.Text), programTypes(control_sayac))
                    control_sayac += 1

                ElseIf (control_sayac = 13) Then
                    BAT_WARN = formatDataValueReverse(CDbl(c.Text), programTypes(control_sayac))
                    control_sayac += 1

                ElseIf (control_sayac = 14) Then
                    BAT_STOP = formatDataValueReverse(CDbl(c.Text), programTypes(control_sayac))
                    control_sayac += 1

                ElseIf (control_sayac = 15) Then
                    OIL_WARN = formatDataValueReverse(CDbl(c.Text), programTypes(control_sayac))
                    control_sayac += 1

                ElseIf (control_sayac = 16) Then
                    OIL_STOP = formatDataValueReverse(CDbl(c.Text), programTypes(control_sayac))
                    control_sayac += 1

                ElseIf (control_sayac = 17) Then
                    TEMP_WARN = formatDataValueReverse(CDbl(c.Text), programTypes(control_sayac))
                    control_sayac += 1

                ElseIf (control_sayac = 18) Then
                    TEMP_STOP = formatDataValueReverse(CDbl(c.Text), programTypes(control_sayac))
                    control_sayac += 1

                ElseIf (control_sayac = 19) Then
                    OIL_SENSOR = formatDataValueReverse(CDbl(c.Text), programTypes(control_sayac))
                    control_sayac += 1

                ElseIf (control_sayac = 20) Then
                    TEMP_SENSOR = formatDataValueReverse(CDbl(c.Text), programTypes(control_sayac))
                    control_sayac += 1

                ElseIf (control_sayac = 21) Then
                    VOLT_HYST = formatDataValueReverse(CDbl(c.Text), programTypes(control_sayac))
                    control_sayac += 1

                ElseIf (control_sayac = 22) Then
                    HEAT_TEMP = formatDataValueReverse(CDbl(c.Text), programTypes(control_sayac))
                    control_sayac += 1

                ElseIf (control_sayac = 23) Then
                    HOLDOFF = formatDataValueReverse(CDbl(c.Text), programTypes(control_sayac))
                    control_sayac += 1

                ElseIf (control_sayac = 24) Then
                    OVL_TIMOUT = formatDataValueReverse(CDbl(c.Text), programTypes(control_sayac))
                    control_sayac += 1

                ElseIf (control_sayac = 25) Then
                    FUEL_TIM_OR_OPMODE_5 = formatDataValueReverse(CDbl(c.Text), programTypes(control_sayac))
                    control_sayac += 1

                ElseIf (control_sayac = 26) Then
                    PREH_TIM = formatDataValueReverse(CDbl(c.Text), programTypes(control_sayac))
                    control_sayac += 1

                ElseIf (control_sayac = 27) Then
                    START_TIM = formatDataValueReverse(CDbl(c.Text), programTypes(control_sayac))
                    control_sayac += 1

                ElseIf (control_sayac = 28) Then
                    ST_WT_TIM = formatDataValueReverse(CDbl(c.Text), programTypes(control_sayac))
                    control_sayac += 1

                ElseIf (control_sayac = 29) Then
                    HEAT_TIM = formatDataValueReverse(CDbl(c.Text), programTypes(control_sayac))
                    control_sayac += 1

                ElseIf (control_sayac = 30) Then
                    LINE_TIM = formatDataValueReverse(CDbl(c.Text), programTypes(control_sayac))
                    control_sayac += 1

                ElseIf (control_sayac = 31) Then
                    COOL_TIM = formatDataValueReverse(CDbl(c.Text), programTypes(control_sayac))
                    control_sayac += 1

                ElseIf (control_sayac = 32) Then
                    GC_TIM = formatDataValueReverse(CDbl(c.Text), programTypes(control_sayac))
                    control_sayac += 1

                ElseIf (control_sayac = 33) Then
                    MC_TIM = formatDataValueReverse(CDbl(c.Text), programTypes(control_sayac))
                    control_sayac += 1

                ElseIf (control_sayac = 34) Then
                    STOP_TIM = formatDataValueReverse(CDbl(c.Text), programTypes(control_sayac))
                    control_sayac += 1

                ElseIf (control_sayac = 35) Then
                    STARTS = formatDataValueReverse(CDbl(c.Text), programTypes(control_sayac))
                    control_sayac += 1

                ElseIf (control_sayac = 36) Then
                    HORN_TIM = formatDataValueReverse(CDbl(c.Text), programTypes(control_sayac))
                    control_sayac += 1

                ElseIf (control_sayac = 37) Then
                    opmode1_0 = formatDataValueReverse(CDbl(c.Text), programTypes(control_sayac))
                    control_sayac += 1

                ElseIf (control_sayac = 38) Then
                    opmode1_2 = formatDataValueReverse(CDbl(c.Text), programTypes(control_sayac))
                    control_sayac += 1

                ElseIf (control_sayac = 39) Then
                    opmode1_3 = formatDataValueReverse(CDbl(c.Text), programTypes(control_sayac))
                    control_sayac += 1

                ElseIf (control_sayac = 40) Then
                    opmode1_4 = formatDataValueReverse(CDbl(c.Text), programTypes(control_sayac))
                    control_sayac += 1

                ElseIf (control_sayac = 41) Then
                    opmode1_5 = formatDataValueReverse(CDbl(c.Text), programTypes(control_sayac))
                    control_sayac += 1

                ElseIf (control_sayac = 42) Then
                    opmode1_6 = formatDataValueReverse(CDbl(c.Text), programTypes(control_sayac))
                    ' opmode1_7 is first seeded from bit 7 of the OPMODE_1 already held, so that
                    ' bit carries over unless a TextBox reaches counter 53, which overwrites it.
                    opmode1_7 = getNthBit(OPMODE_1, 7, 0)
                    control_sayac += 1
                ElseIf (control_sayac = 43) Then
                    opmode2_0 = formatDataValueReverse(CDbl(c.Text), programTypes(control_sayac))
                    control_sayac += 1
                ElseIf (control_sayac = 44) Then
                    SERV_HOURS = formatDataValueReverse(CDbl(c.Text), programTypes(control_sayac))
                    control_sayac += 1
                ElseIf (control_sayac = 45) Then
                    SERV_PER = formatDataValueReverse(CDbl(c.Text), programTypes(control_sayac))
                    control_sayac += 1
                ElseIf (control_sayac = 46) Then
                    CLK_ADJ = formatDataValueReverse(CDbl(c.Text), programTypes(control_sayac))
                    control_sayac += 1
                ElseIf (control_sayac = 47) Then
                    MAX_RUNTIM = formatDataValueReverse(CDbl(c.Text), programTypes(control_sayac))
                    control_sayac += 1
                ElseIf (control_sayac = 48) Then
                    ' PASS is first set here from the first tab; the tab at index 5 can replace it
                    ' later in this method.
                    PASS.Value = formatDataValueReverse(CDbl(c.Text), programTypes(control_sayac))
                    PASS.LowByte = loByte(CInt(PASS.Value))
                    PASS.HighByte = hiByte(CInt(PASS.Value))
                    ' OPMODE_1 is built by joining eight values from bit 7 down to bit 0 and
                    ' parsing the text in base 2, e.g. 1,0,0,0,0,0,1,1 gives "10000011" = 131;
                    ' each value must print as the single digit 0 or 1. Counters 50 and 53 come
                    ' later, so opmode1_1 and opmode1_7 still hold earlier values here and the
                    ' byte is rebuilt afterwards.
                    OPMODE_1 = CByte(Convert.ToInt16(opmode1_7.ToString & opmode1_6.ToString & opmode1_5.ToString & opmode1_4.ToString & opmode1_3.ToString & opmode1_2.ToString & opmode1_1.ToString & opmode1_0.ToString, 2))
                    control_sayac += 1
                ElseIf (control_sayac = 49) Then
                    opmode2_4 = formatDataValueReverse(CDbl(c.Text), programTypes(control_sayac))
                    control_sayac += 1
                ElseIf (control_sayac = 50) Then
                    opmode1_1 = formatDataValueReverse(CDbl(c.Text), programTypes(control_sayac))
                    control_sayac += 1
                ElseIf (control_sayac = 51) Then
                    opmode3_2 = formatDataValueReverse(CDbl(c.Text), programTypes(control_sayac))
                    control_sayac += 1
                ElseIf (control_sayac = 52) Then
                    CANSEL = formatDataValueReverse(CDbl(c.Text), programTypes(control_sayac))
                    control_sayac += 1
                ElseIf (control_sayac = 53) Then
                    opmode1_7 = formatDataValueReverse(CDbl(c.Text), programTypes(control_sayac))
                    ' Second build of OPMODE_1, now including the bits read at counters 50 and 53.
                    OPMODE_1 = CByte(Convert.ToInt16(opmode1_7.ToString & opmode1_6.ToString & opmode1_5.ToString & opmode1_4.ToString & opmode1_3.ToString & opmode1_2.ToString & opmode1_1.ToString & opmode1_0.ToString, 2))
                    control_sayac += 1
                ElseIf (control_sayac = 54) Then
                    opmode2_5 = formatDataValueReverse(CDbl(c.Text), programTypes(control_sayac))
                    control_sayac += 1
                ElseIf (control_sayac = 55) Then
                    IDLE_TIM = formatDataValueReverse(CDbl(c.Text), programTypes(control_sayac))
                    control_sayac += 1
                ElseIf (control_sayac = 56) Then
                    opmode2_6 = formatDataValueReverse(CDbl(c.Text), programTypes(control_sayac))
                    ' OPMODE_2 is joined from bit 7 down: four single digits, the two-digit group
                    ' from counter 1, then opmode2_1 and opmode2_0, eight digits in all. opmode2_7
                    ' and the later opmode2_1 are read after this point, so the byte is rebuilt at
                    ' counter 59 and on the tab at index 5.
                    OPMODE_2 = CByte(Convert.ToInt16(opmode2_7.ToString & opmode2_6.ToString & opmode2_5.ToString & opmode2_4.ToString & cevrilen2Opmode2_23.ToString & opmode2_1.ToString & opmode2_0.ToString, 2))
                    control_sayac += 1
                ElseIf (control_sayac = 57) Then
                    MOD_ADDRESS = formatDataValueReverse(CDbl(c.Text), programTypes(control_sayac))
                    control_sayac += 1
                ElseIf (control_sayac = 58) Then
                    MTR_SPEED = formatDataValueReverse(CDbl(c.Text), programTypes(control_sayac))
                    control_sayac += 1
                ElseIf (control_sayac = 59) Then
                    opmode2_7 = formatDataValueReverse(CDbl(c.Text), programTypes(control_sayac))
                    OPMODE_2 = CByte(Convert.ToInt16(opmode2_7.ToString & opmode2_6.ToString & opmode2_5.ToString & opmode2_4.ToString & cevrilen2Opmode2_23.ToString & opmode2_1.ToString & opmode2_0.ToString, 2))
                    control_sayac += 1
                ElseIf (control_sayac = 60) Then
                    GAS_TIM = formatDataValueReverse(CDbl(c.Text), programTypes(control_sayac))
                    control_sayac += 1
                ElseIf (control_sayac = 61) Then
                    low_fuel_warning = formatDataValueReverse(CDbl(c.Text), programTypes(control_sayac))
                    control_sayac += 1

                End If
            End If
        Next
        '*******************************************************************************
        'SECOND PAGE
        control_sayac = 0
        frequency_sayac = 0
        For Each c In TabControl1.TabPages(1).Controls
            ' TextBoxes on this page are passed over without advancing the counter; only
            ' ComboBoxes, in Controls order, form the groups of four.
            If (c.GetType.ToString = "System.Windows.Forms.TextBox") Then
            ElseIf (c.GetType.ToString = "System.Windows.Forms.ComboBox") Then
                a = DirectCast(c, Global.System.Windows.Forms.ComboBox)

                If (((control_sayac) Mod 4 = 0)) Then
                    ' Positions 0 and 2 of each group turn the selection into a multiple of 6:
                    ' index 2 gives (2+1)*6 = 18, and no selection (index -1) gives 0.
                    sat_low1 = (a.SelectedIndex + 1) * 6
                ElseIf (((control_sayac) Mod 4 = 1)) Then
                    vites1_low1 = a.SelectedIndex
                ElseIf (((control_sayac) Mod 4 = 2)) Then
                    sat_low2 = (a.SelectedIndex + 1) * 6
                ElseIf (((control_sayac) Mod 4 = 3)) Then
                    vites1_low2 = a.SelectedIndex
                End If

                If (((control_sayac) Mod 4 = 1)) Then
                    ' The byte is the sat part plus the vites part, e.g. 18 + 3 = 21. CByte throws
                    ' OverflowException when the sum falls outside 0..255, such as when the vites
                    ' combo has no selection and the sat part is 0.
                    WORKOUT(frequency_sayac).LowByte = CByte(sat_low1 + vites1_low1)
                ElseIf (((control_sayac) Mod 4 = 3)) Then
                    WORKOUT(frequency_sayac).HighByte = CByte(sat_low2 + vites1_low2)
                    ' WORKOUT(k) thus takes ComboBoxes 4k to 4k+3, so the array needs one slot per
                    ' complete group.
                    frequency_sayac += 1
                End If

                control_sayac += 1

            End If

        Next
        '*******************************************************************************
        'THIRD PAGE
        control_sayac = 0
        For Each c In TabControl1.TabPages(2).Controls
            If (c.GetType.ToString = "System.Windows.Forms.ComboBox") Then
                e = DirectCast(c, Global.System.Windows.Forms.ComboBox)
                ' The strings are cleared at the start of each group of six so a group never
                ' inherits digits from the one before.
                If ((control_sayac) Mod 6 = 0) Then
                    index = ""
                    str = ""
                    val_1 = ""
                    val_2 = ""
                    val_3 = ""
                    val_4 = ""
                End If

                ' The first 48 ComboBoxes make eight INDEF bytes; every later ComboBox becomes a
                ' RELAY_CNF entry.
                If (control_sayac < 48) Then
                    If (((control_sayac) Mod 6 = 0)) Then
                        val_1 = cBIN(e.SelectedIndex)
                        ' Padding with "000" and keeping the last two characters fixes val_1 at
                        ' two digits, e.g. "1" becomes "0001" then "01"; val_2 is handled the same
                        ' way, while val_3, val_4, index and str are used exactly as cBIN returns
                        ' them.
                        val_1 = "000" & val_1
                        val_1 = val_1.Substring(val_1.Length - 2, 2)
                    ElseIf (((control_sayac) Mod 6 = 1)) Then
                        val_2 = cBIN(e.SelectedIndex)
                        val_2 = "000" & val_2
                        val_2 = val_2.Substring(val_2.Length - 2, 2)
                    ElseIf (((control_sayac) Mod 6 = 2)) Then
                        val_3 = cBIN(e.SelectedIndex)
                    ElseIf (((control_sayac) Mod 6 = 3)) Then
                        val_4 = cBIN(e.SelectedIndex)
                    ElseIf (((control_sayac) Mod 6 = 4)) Then
                        index = cBIN(e.SelectedIndex)
                    ElseIf (((control_sayac) Mod 6 = 5)) Then
                        str = cBIN(e.SelectedIndex)
                        ' The group number is control_sayac \ 6, so counter 5 fills INDEF(0) and
                        ' counter 47 fills INDEF(7). str supplies the highest digits and val_1 the
                        ' lowest. For example "1","0","1","0","10","01" gives "10101001" = 169 in
                        ' base 2.
                        INDEF(control_sayac \ 6) = CByte(Convert.ToInt16(str & index & val_4 & val_3 & val_2 & val_1, 2))
                    End If
                Else
                    ' Counter 48 maps to RELAY_CNF(0), 49 to RELAY_CNF(1) and so on; CByte throws
                    ' OverflowException for a selection index of -1.
                    RELAY_CNF(control_sayac - 48) = CByte(e.SelectedIndex)
                End If

                control_sayac += 1
            End If
        Next
        '*******************************************************************************
        'FOURTH SHEET
        control_sayac = 131
        For Each c In TabControl1.TabPages(3).Controls
            If (c.GetType.ToString = "System.Windows.Forms.TextBox") Then
                ' The text is cut to its last five characters and then clamped into 0..65535. The
                ' result is written back into the TextBox so the screen shows the value used:
                ' "1234567" becomes "34567", "99999" becomes "65535" and "-5" becomes "0". CInt
                ' throws on text that is not a number.
                If (c.Text.Length > 5) Then c.Text = c.Text.Substring(c.Text.Length - 5, 5)
                If (ToInt64(CInt(c.Text)) > 65535) Then c.Text = "65535"
                If (ToInt64(CInt(c.Text)) < 0) Then c.Text = "0"

                If (control_sayac >= 131 And control_sayac <= 142) Then
                    ' Counters 131 to 142 are six OIL_TBL rows: an even offset from 131 is the
                    ' Resistor and an odd one the Value of the same row, e.g. 134 is offset 3, row
                    ' 1, Value. Values use the "x0.1" type and resistors the "0" type.
                    i = (control_sayac - 131) \ 2

                    If ((control_sayac - 131) Mod 2 = 0) Then
                        OIL_TBL(i).Resistor = formatDataValueReverse(CDbl(c.Text), CStr(0))
                    Else
                        OIL_TBL(i).Value = formatDataValueReverse(CDbl(c.Text), "x0.1")
                    End If

                ElseIf (control_sayac > 142) Then
                    ' From 143 on, offsets restart, so 143 and 144 fill TEMP_TBL(0) Resistor and
                    ' Value, 145 and 146 fill TEMP_TBL(1), and so on; both parts use the "0" type.
                    i = (control_sayac - 143) \ 2

                    If ((control_sayac - 143) Mod 2 = 0) Then
                        TEMP_TBL(i).Resistor = formatDataValueReverse(CDbl(c.Text), CStr(0))
                    Else
                        TEMP_TBL(i).Value = formatDataValueReverse(CDbl(c.Text), CStr(0))
                    End If
                End If

                control_sayac += 1
            End If
        Next
        '*******************************************************************************
        'FIFTH SHEET
        control_sayac = 0
        ' The tab at index 5 is read next, and index 4 is not read by this method. A control
        ' counts if it is exactly a TextBox or its Text contains the literal
        ' "{TextBoxValidate.TextBoxValidator}".
        For Each c In TabControl1.TabPages(5).Controls
            'MM+ modeminde sadece 2 adet parametre bulunuyor. Serial Letter ve şifre.
            If ((c.GetType.ToString = "System.Windows.Forms.TextBox") Or (c.Text.Contains("{TextBoxValidate.TextBoxValidator}"))) Then
                ' Counters on this tab index programTypesOnlyPC rather than programTypes.
                If (control_sayac = 0) Then
                    'EXER START DAY FOR PC PROGRAM
                    ExerStartDay = formatDataValueReverse(CDbl(c.Text), programTypesOnlyPC(control_sayac))
                    'EXER DURATION MINUTES
                    control_sayac += 1
                ElseIf (control_sayac = 1) Then
                    ExerDuration = formatDataValueReverse(CDbl(c.Text), programTypesOnlyPC(control_sayac))
                    control_sayac += 1
                    'DO WE HAVE 50/60 HZ OPTION?
                ElseIf (control_sayac = 2) Then
                    ' Only the last character of the LongToBinary text is kept and turned back
                    ' into a byte, so opmode2_1 fills one digit of OPMODE_2; the byte is rebuilt
                    ' right away to include it.
                    opmode2_1 = formatDataValueReverse(CDbl(c.Text), programTypesOnlyPC(control_sayac))
                    cevrilen1Opmode2_1 = LongToBinary(opmode2_1, True)
                    cevrilen2Opmode2_1 = cevrilen1Opmode2_1.Substring(cevrilen1Opmode2_1.Length - 1, 1)
                    opmode2_1 = CByte(cevrilen2Opmode2_1)

                    OPMODE_2 = CByte(Convert.ToInt16(opmode2_7.ToString & opmode2_6.ToString & opmode2_5.ToString & opmode2_4.ToString & cevrilen2Opmode2_23.ToString & opmode2_1.ToString & opmode2_0.ToString, 2))
                    control_sayac += 1
                ElseIf (control_sayac = 3) Then
                    'ANY RESERVED
                    opmode3_01 = formatDataValueReverse(CDbl(c.Text), programTypesOnlyPC(control_sayac))
                    ' The last two characters give the two-digit group that becomes the lowest two
                    ' positions of OPMODE_3 at the hour-counter step.
                    cevrilen1Opmode3_01 = LongToBinary(opmode3_01, True)
                    cevrilen2Opmode3_01 = cevrilen1Opmode3_01.Substring(cevrilen1Opmode3_01.Length - 2, 2)

                    control_sayac += 1
                ElseIf (control_sayac = 4) Then
                    'HOURS FOR PC PROGRAM
                    MATH1 = ToInt64(c.Text) * 100

                    ' MATH1 is split as byte44*1048576 + byte43*4096 + byte42*16 + a low part, so
                    ' byte43 and byte42 each stay within 0..255 and the low part within 0..15.
                    ' Example: an input of 12345 gives MATH1 1234500, byte44 1, remainder 185924,
                    ' byte43 45, remainder 1604, byte42 100, low part 4. ToInt64 throws
                    ' FormatException on non-numeric text.
                    If (MATH1 >= 1048576) Then
                        byte44Value = MATH1 \ 1048576
                        qq = MATH1 Mod 1048576
                        byte43Value = (MATH1 - byte44Value * 1048576) \ 4096
                        ww = (MATH1 - byte44Value * 1048576) Mod 4096
                        byte42Value = (MATH1 - byte44Value * 1048576 - byte43Value * 4096) \ 16
                        wwww_long = (MATH1 - byte44Value * 1048576 - byte43Value * 4096) Mod 16
                    ElseIf (MATH1 >= 4096 And MATH1 < 1048576) Then
                        ' Below 1048576 byte44Value is not assigned and stays 0; below 4096
                        ' byte43Value stays 0 as well.
                        byte43Value = MATH1 \ 4096

                        ww = MATH1 Mod 4096
                        byte42Value = (MATH1 - byte43Value * 4096) \ 16
                        wwww_long = (MATH1 - byte43Value * 4096) Mod 16
                    ElseIf (MATH1 < 4096) Then
                        ' Example: an input of 25 gives MATH1 2500, byte42 156 and low part 4. A
                        ' negative input makes both results negative, so no pattern below matches,
                        ' HourBinary stays empty and the Substring for HOURS_Byte40 throws.
                        byte42Value = MATH1 \ 16
                        wwww_long = MATH1 Mod 16
                    End If

                    HourBinary = ""
                    ' The low part becomes a 16-digit mask whose count of trailing zeros equals
                    ' its value: 0 gives all ones, and 4 gives twelve ones then four zeros.
                    If wwww_long = 0 Then HourBinary = "1111111111111111"
                    If wwww_long = 1 Then HourBinary = "1111111111111110"
                    If wwww_long = 2 Then HourBinary = "1111111111111100"
                    If wwww_long = 3 Then HourBinary = "1111111111111000"
                    If wwww_long = 4 Then HourBinary = "1111111111110000"
                    If wwww_long = 5 Then HourBinary = "1111111111100000"
                    If wwww_long = 6 Then HourBinary = "1111111111000000"
                    If wwww_long = 7 Then HourBinary = "1111111110000000"
                    If wwww_long = 8 Then HourBinary = "1111111100000000"
                    If wwww_long = 9 Then HourBinary = "1111111000000000"
                    If wwww_long = 10 Then HourBinary = "1111110000000000"
                    If wwww_long = 11 Then HourBinary = "1111100000000000"
                    If wwww_long = 12 Then HourBinary = "1111000000000000"
                    If wwww_long = 13 Then HourBinary = "1110000000000000"
                    If wwww_long = 14 Then HourBinary = "1100000000000000"
                    If wwww_long = 15 Then HourBinary = "1000000000000000"
                    If wwww_long = 16 Then HourBinary = "0000000000000000"

                    ' The mask's first eight digits form HOURS_Byte40 and the last eight
                    ' HOURS_Byte41; for a low part of 4 these are "11111111" = 255 and "11110000"
                    ' = 240.
                    HOURS_Byte40 = CByte(Convert.ToInt16(HourBinary.Substring(0, 8), 2))

                    HOURS_Byte41 = CByte(Convert.ToInt16(HourBinary.Substring(8, 8), 2))

                    ' Every part is written, including one that works out to zero. Convert.ToByte
                    ' throws OverflowException above 255, which only
                    ' byte44Value can exceed, once the input times 100 reaches 268435456.
                    HOURS_Byte42 = System.Convert.ToByte(byte42Value)
                    HOURS_Byte43 = System.Convert.ToByte(byte43Value)
                    HOURS_Byte44 = System.Convert.ToByte(byte44Value)


                    control_sayac += 1


                    ' All three OPMODE bytes are rebuilt here from every bit gathered on the first
                    ' tab and this one, so this step must come after counters 2 and 3. OPMODE_3
                    ' takes opmode3_7 down to opmode3_2 as single digits, followed by the
                    ' two-digit group from counter 3.
                    OPMODE_1 = CByte(Convert.ToInt16(opmode1_7.ToString & opmode1_6.ToString & opmode1_5.ToString & opmode1_4.ToString & opmode1_3.ToString & opmode1_2.ToString & opmode1_1.ToString & opmode1_0.ToString, 2))
                    OPMODE_2 = CByte(Convert.ToInt16(opmode2_7.ToString & opmode2_6.ToString & opmode2_5.ToString & opmode2_4.ToString & cevrilen2Opmode2_23.ToString & opmode2_1.ToString & opmode2_0.ToString, 2))
                    OPMODE_3 = CByte(Convert.ToInt16(opmode3_7.ToString & opmode3_6.ToString & opmode3_5.ToString & opmode3_4.ToString & opmode3_3.ToString & opmode3_2.ToString & cevrilen2Opmode3_01.ToString, 2))
                ElseIf (control_sayac = 5 And chooseDevice = "307m") Then
                    'SERIAL LETTER FOR METER
                    SerialLetter = CByte(c.Text)
                    control_sayac += 1
                ElseIf (control_sayac = 6 And chooseDevice = "307m") Then
                    ' For "307m", counter 5 stored the text as a byte, and counter 6 fills PASS
                    ' straight from ToInt32 without formatDataValueReverse.
                    PASS.Value = ToInt32(c.Text)
                    PASS.LowByte = loByte(CInt(PASS.Value))
                    PASS.HighByte = hiByte(CInt(PASS.Value))
                    control_sayac += 1
                ElseIf (control_sayac = 5 And chooseDevice <> "307m") Then
                    'TELEFON NO 1
                    TELNO1 = CStr(c.Text)
                    ' For any other device, counters 5 to 7 hold phone numbers and counter 8 holds
                    ' SIID, all kept as text with no conversion.
                    control_sayac += 1
                ElseIf (control_sayac = 6 And chooseDevice <> "307m") Then
                    'TELEFON NO 2
                    TELNO2 = CStr(c.Text)
                    control_sayac += 1
                ElseIf (control_sayac = 7 And chooseDevice <> "307m") Then
                    'TELEFON NO 3
                    TELNO3 = CStr(c.Text)
                    control_sayac += 1
                ElseIf (control_sayac = 8 And chooseDevice <> "307m") Then
                    SIID = CStr(c.Text)
                    control_sayac += 1
                End If

            End If
        Next

        control_sayac = 0
        ' A second pass over the same tab looks only at controls whose type name contains
        ' "TextBoxValidat". It runs after the first pass, so its SerialLetter and PASS replace any
        ' set earlier.
        For Each d In TabControl1.TabPages(5).Controls
            If (d.GetType.ToString().Contains("TextBoxValidat")) Then
                If (control_sayac = 0) Then
                    ' ToChar needs text of exactly one character and throws FormatException
                    ' otherwise; SerialLetter stores that character's code, e.g. "A" gives 65.
                    SerialLetter = CByte(AscW(ToChar(d.Text)))
                    control_sayac += 1
                ElseIf (control_sayac = 1) Then
                    ' The counter is not advanced past 1, so every further matching control also
                    ' lands here and the last one's text ends up in PASS.
                    PASS.Value = ToInt32(d.Text)
                    PASS.LowByte = loByte(CInt(PASS.Value))
                    PASS.HighByte = hiByte(CInt(PASS.Value))
                End If

            End If
        Next


        ' Devices 527, 537, 547, 557 and 543k share overWriteProgramMessage527; any other
        ' chooseDevice value, "307m" included, goes to overWriteProgramMessage307.
        If (chooseDevice = "527") Or (chooseDevice = "537") Or (chooseDevice = "547") Or (chooseDevice = "557") Or (chooseDevice = "543k") Then
            overWriteProgramMessage527()
        Else
            overWriteProgramMessage307()
        End If

    End Sub

End Class
