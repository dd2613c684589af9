' Reads the values entered on the parameter form's tab pages and stores them, converted back to
' device format, in fields outside this method. It then calls an overwrite routine chosen by the
' device type. Each tab page is walked in its Controls order with a running counter, so a
' control's position among the controls of the matched type decides which field it fills;
' reordering controls on a page shifts every later value. Bit flags gathered along the way are
' joined as binary digits into OPMODE_1, OPMODE_2 and OPMODE_3, and these are rebuilt several
' times so that the build in the exerciser section sees bits taken from every page. Combo
' selections become the packed WORKOUT, INDEF and RELAY_CNF values, table text boxes fill OIL_TBL
' and TEMP_TBL, and the exerciser time is split across HOURS_Byte40 to HOURS_Byte44. Parsing uses
' CDbl and Convert calls that throw on text that isn't numeric, so one bad entry ends the method
' before the overwrite call runs.
Partial Class frmParameters507J
    Inherits System.Windows.Forms.Form

    Private Sub restoreParameters527()

        Dim programControl As System.Windows.Forms.Control
        Dim tempCombo As ComboBox
        Dim programCouner As Integer = 0
        Dim workCounter As Integer = 0
        Dim testBox As ComboBox
        Dim compValue1, compValue2 As Integer
        Dim fuelSelect1, fuelSelect2 As Integer
        Dim logSelect1, logSelect2, logSelect3, logSelect4, lastTest, firstTest As String
        Dim i As Integer 'counters
        ' Quotients of the exerciser-time split. As locals they start at 0, so a part that a
        ' smaller input never reaches stays 0 and clears its HOURS byte.
        Dim byte8, byte16, byte24 As Integer
        Dim byte8m, byte16m, byte24m As Double
        Dim byte1M As Long
        Dim byte32 As String

        'For scanning textbox on tabControl1
        For Each programControl In TabControl1.TabPages(0).Controls
            ' The match is on the exact type name, so subclasses of TextBox are skipped here. The
            ' counter moves only on a match, and the number of the matched text box picks both the
            ' target field and its programTypes entry.
            If programControl.GetType.ToString = "System.Windows.Forms.TextBox" Then
                If programCouner = 0 Then
                    ' CDbl throws on empty or non-numeric text. programTypes is indexed by the
                    ' same counter, so its order must match the order of the text boxes. The
                    ' two-byte fields keep the whole value and also its low and high bytes, split
                    ' by loByte and hiByte.
                    RATIO.Value = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))   'reverseformat of data
                    RATIO.LowByte = loByte(RATIO.Value)
                    RATIO.HighByte = hiByte(RATIO.Value)
                    programCouner = programCouner + 1
                ElseIf programCouner = 1 Then
                    opmode2_23 = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    ' LongToBinary turns the value into binary text. Only the last two characters
                    ' are kept, and they become two adjacent bits of OPMODE_2 in every later build
                    ' of that word.
                    cevrilen1Opmode2_23 = LongToBinary(opmode2_23, True)
                    cevrilen2Opmode2_23 = cevrilen1Opmode2_23.Substring(cevrilen1Opmode2_23.Length - 2, 2)
                    programCouner = programCouner + 1
                ElseIf programCouner = 2 Then
                    OVERCURR.Value = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    OVERCURR.LowByte = loByte(OVERCURR.Value)
                    OVERCURR.HighByte = hiByte(OVERCURR.Value)
                    programCouner = programCouner + 1
                ElseIf programCouner = 3 Then
                    EXC_POWER.Value = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    EXC_POWER.LowByte = loByte(EXC_POWER.Value)
                    EXC_POWER.HighByte = hiByte(EXC_POWER.Value)
                    programCouner = programCouner + 1
                ElseIf programCouner = 4 Then
                    ' From here on, most positions store the converted value directly in a single
                    ' field and have no byte split.
                    MAINS_LOW = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    programCouner = programCouner + 1
                ElseIf programCouner = 5 Then
                    MAINS_HIGH = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    programCouner = programCouner + 1
                ElseIf programCouner = 6 Then
                    GEN_LOW = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    programCouner = programCouner + 1
                ElseIf programCouner = 7 Then
                    GEN_HIGH = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    programCouner = programCouner + 1
                ElseIf programCouner = 8 Then
                    FR_L_STOP = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    programCouner = programCouner + 1
                ElseIf programCouner = 9 Then
                    FR_L_WARN = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    programCouner = programCouner + 1
                ElseIf programCouner = 10 Then
                    FR_H_WARN = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    programCouner = programCouner + 1
                ElseIf programCouner = 11 Then
                    FR_H_STOP = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    programCouner = programCouner + 1
                ElseIf programCouner = 12 Then
                    BAT_LOW = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    programCouner = programCouner + 1
                ElseIf programCouner = 13 Then
                    BAT_WARN = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    programCouner = programCouner + 1
                ElseIf programCouner = 14 Then
                    BAT_STOP = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    programCouner = programCouner + 1
                ElseIf programCouner = 15 Then
                    OIL_WARN = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    programCouner = programCouner + 1
                ElseIf programCouner = 16 Then
                    OIL_STOP = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    programCouner = programCouner + 1
                ElseIf programCouner = 17 Then
                    TEMP_WARN = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    programCouner = programCouner + 1
                ElseIf programCouner = 18 Then
                    TEMP_STOP = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    programCouner = programCouner + 1
                ElseIf programCouner = 19 Then
                    OIL_SENSOR = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    programCouner = programCouner + 1
                ElseIf programCouner = 20 Then
                    TEMP_SENSOR = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    programCouner = programCouner + 1
                ElseIf programCouner = 21 Then
                    VOLT_HYST = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    programCouner = programCouner + 1
                ElseIf programCouner = 22 Then
                    HEAT_TEMP = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    programCouner = programCouner + 1
                ElseIf programCouner = 23 Then
                    HOLDOFF = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    programCouner = programCouner + 1
                ElseIf programCouner = 24 Then
                    OVL_TIMOUT = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    programCouner = programCouner + 1
                ElseIf programCouner = 25 Then
                    FUEL_TIM_OR_OPMODE_5 = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    programCouner = programCouner + 1
                ElseIf programCouner = 26 Then
                    PREH_TIM = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    programCouner = programCouner + 1
                ElseIf programCouner = 27 Then
                    START_TIM = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    programCouner = programCouner + 1
                ElseIf programCouner = 28 Then
                    ST_WT_TIM = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    programCouner = programCouner + 1
                ElseIf programCouner = 29 Then
                    HEAT_TIM = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    programCouner = programCouner + 1
                ElseIf programCouner = 30 Then
                    LINE_TIM = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    programCouner = programCouner + 1
                ElseIf programCouner = 31 Then
                    COOL_TIM = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    programCouner = programCouner + 1
                ElseIf programCouner = 32 Then
                    GC_TIM = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    programCouner = programCouner + 1
                ElseIf programCouner = 33 Then
                    MC_TIM = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    programCouner = programCouner + 1
                ElseIf programCouner = 34 Then
                    STOP_TIM = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    programCouner = programCouner + 1
                ElseIf programCouner = 35 Then
                    STARTS = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    programCouner = programCouner + 1
                ElseIf programCouner = 36 Then
                    HORN_TIM = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    programCouner = programCouner + 1
                ElseIf programCouner = 37 Then
                    ' The opmode1_x values are used as single binary digits when OPMODE_1 is
                    ' built. Each one must convert to "0" or "1", or the base-2 parse throws.
                    opmode1_0 = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    programCouner = programCouner + 1

                ElseIf programCouner = 38 Then
                    opmode1_2 = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    programCouner = programCouner + 1
                ElseIf programCouner = 39 Then
                    opmode1_3 = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    programCouner = programCouner + 1
                ElseIf programCouner = 40 Then
                    opmode1_4 = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    programCouner = programCouner + 1
                ElseIf programCouner = 41 Then
                    opmode1_5 = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    programCouner = programCouner + 1
                ElseIf programCouner = 42 Then
                    opmode1_6 = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    ' Bit 7 is first taken from the current OPMODE_1, so the build at position 48
                    ' keeps the old bit 7. Position 53 later replaces it with the value from its
                    ' own box.
                    opmode1_7 = getNthBit(OPMODE_1, 7, 0)
                    programCouner = programCouner + 1
                ElseIf programCouner = 43 Then
                    opmode2_0 = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    programCouner = programCouner + 1
                ElseIf programCouner = 44 Then
                    SERV_HOURS = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    programCouner = programCouner + 1
                ElseIf programCouner = 45 Then
                    SERV_PER = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    programCouner = programCouner + 1
                ElseIf programCouner = 46 Then
                    CLK_ADJ = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    programCouner = programCouner + 1
                ElseIf programCouner = 47 Then
                    MAX_RUNTIM = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    programCouner = programCouner + 1
                ElseIf programCouner = 48 Then
                    PASS.Value = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    PASS.LowByte = loByte(PASS.Value)
                    PASS.HighByte = hiByte(PASS.Value)
                    ' The eight digits run from bit 7 down to bit 0. At this point opmode1_1 still
                    ' holds whatever it had before this method, because it is only read at
                    ' position 50. The builds at 53 and in the exerciser section pick up the new
                    ' value.
                    OPMODE_1 = Convert.ToInt16(opmode1_7.ToString + opmode1_6.ToString +
                                          opmode1_5.ToString + opmode1_4.ToString + opmode1_3.ToString +
                                          opmode1_2.ToString + opmode1_1.ToString +
                                          opmode1_0.ToString, 2)
                    programCouner = programCouner + 1
                ElseIf programCouner = 49 Then
                    opmode2_4 = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    programCouner = programCouner + 1
                ElseIf programCouner = 50 Then
                    opmode1_1 = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    programCouner = programCouner + 1
                ElseIf programCouner = 51 Then
                    opmode3_2 = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    programCouner = programCouner + 1
                ElseIf programCouner = 52 Then
                    CANSEL = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    programCouner = programCouner + 1
                ElseIf programCouner = 53 Then
                    ' Bit 7 is replaced by the entered value, and OPMODE_1 is built again with the
                    ' opmode1_1 read at position 50.
                    opmode1_7 = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    OPMODE_1 = Convert.ToInt16(opmode1_7.ToString + opmode1_6.ToString +
                                          opmode1_5.ToString + opmode1_4.ToString + opmode1_3.ToString +
                                          opmode1_2.ToString + opmode1_1.ToString +
                                          opmode1_0.ToString, 2)
                    programCouner = programCouner + 1
                ElseIf programCouner = 54 Then
                    opmode2_5 = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    programCouner = programCouner + 1
                ElseIf programCouner = 55 Then
                    IDLE_TIM = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    programCouner = programCouner + 1
                ElseIf programCouner = 56 Then
                    opmode2_6 = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    ' OPMODE_2 is built from four single digits, the two-digit cevrilen2Opmode2_23
                    ' and two more single digits, which makes eight bits. Here opmode2_7 still
                    ' holds its old value until position 59 rebuilds the word.
                    OPMODE_2 = Convert.ToInt16(opmode2_7.ToString + opmode2_6.ToString +
                                          opmode2_5.ToString + opmode2_4.ToString + cevrilen2Opmode2_23.ToString +
                                          opmode2_1.ToString +
                                          opmode2_0.ToString, 2)
                    programCouner = programCouner + 1
                ElseIf programCouner = 57 Then
                    MOD_ADDRESS = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    programCouner = programCouner + 1
                ElseIf programCouner = 58 Then
                    MTR_SPEED = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    programCouner = programCouner + 1  'take care with this !!!!!!!!!!!!!!!!!!!!!!!!
                ElseIf programCouner = 59 Then
                    opmode2_7 = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    OPMODE_2 = Convert.ToInt16(opmode2_7.ToString + opmode2_6.ToString +
                                          opmode2_5.ToString + opmode2_4.ToString + cevrilen2Opmode2_23.ToString +
                                          opmode2_1.ToString +
                                          opmode2_0.ToString, 2)
                    programCouner = programCouner + 1
                ElseIf programCouner = 60 Then
                    GAS_TIM = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    programCouner = programCouner + 1
                ElseIf programCouner = 61 Then
                    low_fuel_warning = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    programCouner = programCouner + 1
                ElseIf programCouner = 62 Then
                    low_fuel_warning = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    programCouner = programCouner + 1
                ElseIf programCouner = 63 Then
                    opmode3_3 = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    programCouner = programCouner + 1
                ElseIf programCouner = 64 Then
                    low_fuel_warning = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    programCouner = programCouner + 1
                ElseIf programCouner = 65 Then
                    low_fuel_warning = formatDataValueReverse(CDbl(programControl.Text), programTypes(programCouner))
                    programCouner = programCouner + 1

                End If
            End If

        Next

        'modbus speed ayarlamak icin var.

        programCouner = 0
        ' workCounter indexes WORKOUT and advances once per group of four combos.
        workCounter = 0
        ''-----------------------------------------------------------------------------------------------------------
        'For scanning ComboBoxes on Daily Exerciser
        For Each programControl In TabControl1.TabPages(1).Controls
            ' Text boxes on this page are passed over, and the counter moves only on combos.
            If programControl.GetType.ToString = "System.Windows.Forms.TextBox" Then            'If TextBox => go next.

            ElseIf programControl.GetType.ToString = "System.Windows.Forms.ComboBox" Then       'If ComboBox then run
                testBox = CType(programControl, System.Windows.Forms.ComboBox)            'It makes testBox acting like ComboBox
                ' Combos come in groups of four. For example, a group with selections 2, 1, 0 and
                ' 3 gives LowByte = (2+1)*6 + 1 = 19 and HighByte = (0+1)*6 + 3 = 9. An empty
                ' selection (-1) yields 0 for the multiplied part and -1 for the added part.
                If programCouner Mod 4 = 0 Then                                     '1 time run while 4 times loaded
                    compValue1 = (testBox.SelectedIndex + 1) * 6                  'it calc on every first selection and multiply 6-12-18-24
                ElseIf programCouner Mod 4 = 1 Then                                 'on the first combo of pair 
                    fuelSelect1 = testBox.SelectedIndex                           'it assigns selected Index to fuelSelect1
                ElseIf programCouner Mod 4 = 2 Then                                 '1 time run while 4 times loaded
                    compValue2 = (testBox.SelectedIndex + 1) * 6                  'it calc on every first selection and multiply 6-12-18-24
                ElseIf programCouner Mod 4 = 3 Then                                 'on the second combo of pair
                    fuelSelect2 = testBox.SelectedIndex                           'it assigns selected Index to fuelSelect2
                End If
                If programCouner Mod 4 = 1 Then                                     'on the first combo of pair
                    ' The assignment is made on the second combo of each half, after both parts
                    ' are known. A first combo at the end of the page with no partner therefore
                    ' writes nothing.
                    WORKOUT(workCounter).LowByte = compValue1 + fuelSelect1         'sums them and assigns to WorkOut(i).LowByte
                ElseIf programCouner Mod 4 = 3 Then                                 'on the second combo of pair
                    WORKOUT(workCounter).HighByte = compValue2 + fuelSelect2        'sums them and assigns to WorkOut(i).HighByte
                    ' The move to the next WORKOUT entry happens only after its high byte is set.
                    ' Pages with more groups than WORKOUT has entries would index past its end.
                    workCounter = workCounter + 1                       'it increases!!!!!!!!!!!!!!!!!!!!!!
                End If
                programCouner = programCouner + 1
            End If
        Next
        programCouner = 0
        'These are for Reverse format binary numbers in Definition tab
        logSelect1 = ""
        logSelect2 = ""
        logSelect3 = ""
        logSelect4 = ""
        firstTest = ""
        lastTest = ""

        'For scanning ComboBoxes on Definitions
        For Each programControl In TabControl1.TabPages(2).Controls
            ' Only ComboBoxes count here, matched by exact type name.
            If programControl.GetType.ToString = "System.Windows.Forms.ComboBox" Then
                tempCombo = CType(programControl, System.Windows.Forms.ComboBox)            'It makes tempCombo acting like ComboBox
                'Below if block is building 6 lines in tabPage(2) and these use four couples on every line
                If programCouner < 48 Then
                    If programCouner Mod 6 = 0 Then
                        ' Prefixing "000" before taking the last two characters keeps these fields
                        ' exactly two characters wide even when cBIN returns a single digit.
                        logSelect1 = "000" + cBIN(tempCombo.SelectedIndex)
                        logSelect1 = logSelect1.Substring(logSelect1.Length - 2, 2)
                    ElseIf programCouner Mod 6 = 1 Then
                        logSelect2 = "000" + cBIN(tempCombo.SelectedIndex)
                        logSelect2 = logSelect2.Substring(logSelect2.Length - 2, 2)
                    ElseIf programCouner Mod 6 = 2 Then
                        ' These four parts are used at whatever length cBIN gives, so the bit
                        ' positions of the earlier parts depend on those lengths.
                        logSelect3 = cBIN(tempCombo.SelectedIndex)
                    ElseIf programCouner Mod 6 = 3 Then
                        logSelect4 = cBIN(tempCombo.SelectedIndex)
                    ElseIf programCouner Mod 6 = 4 Then
                        firstTest = cBIN(tempCombo.SelectedIndex)
                    ElseIf programCouner Mod 6 = 5 Then
                        lastTest = cBIN(tempCombo.SelectedIndex)
                        ' The parts are joined with the sixth combo most significant and the first
                        ' combo least significant, then parsed as base 2. For example, with parts
                        ' "1", "0", "1", "1", "10" and "01", the string "10111001" gives 185.
                        ' Group n writes INDEF(n), because position \ 6 equals n for every
                        ' position in the group.
                        INDEF(programCouner \ 6) = Convert.ToInt16(lastTest + firstTest + logSelect4 + logSelect3 + logSelect2 + logSelect1, 2)
                        ' The parts are cleared so the next group begins empty.
                        logSelect1 = ""
                        logSelect2 = ""
                        logSelect3 = ""
                        logSelect4 = ""
                        firstTest = ""
                        lastTest = ""
                    End If
                Else                                                                           ' For scanning 4 Relay Outputs type
                    ' Combos 48 and later go to RELAY_CNF, starting at index 0. CByte throws for
                    ' an empty selection (-1).
                    RELAY_CNF(programCouner - 48) = CByte(tempCombo.SelectedIndex)
                End If
                programCouner = programCouner + 1
            End If
        Next

        ' The counter starts at 131 so that positions 131 to 142 map to the oil table and
        ' positions from 143 on map to the temperature table.
        programCouner = 131
        ''------------------------------------------------------------------------------------------------------------
        'For scanning textbox Oil&Thermister tables on tabControl1
        For Each programControl In TabControl1.TabPages(3).Controls
            ' Before use, each table text box is forced into 0..65535, and the corrected text is
            ' written back to the control.
            If programControl.GetType.ToString = "System.Windows.Forms.TextBox" Then
                ' Longer text is clamped to 0..65535 before the range checks. "123456" becomes
                ' "65535", and "-123456" becomes "0", so the result always fits CInt.
                If programControl.Text.Length > 5 Then                                  'This block control textbox maxlimit
                    programControl.Text = Math.Min(Math.Max(CDbl(programControl.Text), 0.0), 65535.0).ToString
                End If
                ' Text of five characters or fewer can still be out of range, for example "99999"
                ' or "-9999", and these two checks catch those cases. CInt throws on non-numeric
                ' text.
                If Convert.ToInt64(CInt(programControl.Text)) > 65535 Then
                    programControl.Text = "65535"
                End If
                If Convert.ToInt64(CInt(programControl.Text)) < 0 Then
                    programControl.Text = "0"
                End If
                ' Six oil rows use twelve boxes, taken as pairs of resistor then value.
                If programCouner >= 131 And programCouner <= 142 Then
                    ' For example, position 136 gives i = 2 and an odd offset of 5, so it sets
                    ' OIL_TBL(2).Value.
                    i = (programCouner - 131) \ 2
                    If (programCouner - 131) Mod 2 = 0 Then
                        OIL_TBL(i).Resistor = formatDataValueReverse(CDbl(programControl.Text), 0)
                    Else
                        ' Oil values are converted with the "x0.1" type, while resistors and all
                        ' temperature-table entries are converted with type 0.
                        OIL_TBL(i).Value = formatDataValueReverse(CDbl(programControl.Text), "x0.1")
                    End If
                ElseIf programCouner > 142 Then
                    ' For example, position 146 gives i = 1 and an odd offset of 3, so it sets
                    ' TEMP_TBL(1).Value. Rows keep counting for as many boxes as the page holds.
                    i = (programCouner - 143) \ 2
                    If (programCouner - 143) Mod 2 = 0 Then
                        TEMP_TBL(i).Resistor = formatDataValueReverse(CDbl(programControl.Text), 0)
                    Else
                        TEMP_TBL(i).Value = formatDataValueReverse(CDbl(programControl.Text), 0)
                    End If
                End If
                programCouner = programCouner + 1
            End If
        Next
        programCouner = 0
        'For scanning textbox & ComboBoxes on Exerciser
        For Each programControl In TabControl1.TabPages(5).Controls
            ' This also accepts any control whose Text contains the validator marker. Conversion
            ' types here come from programTypesOnlyPC, indexed by this page's own counter.
            If programControl.GetType.ToString = "System.Windows.Forms.TextBox" Or programControl.Text.Contains("{TextBoxValidate.TextBoxValidator}") Then
                If programCouner = 0 Then       'First EXERCISER_DAY_a
                    ' Positions 0 and 1 hold the exerciser start day and duration.
                    ExerStartDay = formatDataValueReverse(CDbl(programControl.Text), programTypesOnlyPC(programCouner))
                    programCouner = programCouner + 1
                ElseIf programCouner = 1 Then   'Secondly EXERCISER_1_DUR 
                    ExerDuration = formatDataValueReverse(CDbl(programControl.Text), programTypesOnlyPC(programCouner))
                    programCouner = programCouner + 1
                ElseIf programCouner = 2 Then      'If yes than it will run periodically
                    ' The periodic flag is reduced to one binary digit, so that it fits its single
                    ' place in OPMODE_2.
                    opmode2_1 = formatDataValueReverse(CDbl(programControl.Text), programTypesOnlyPC(programCouner))
                    cevrilen1Opmode2_1 = LongToBinary(opmode2_1, True)
                    ' Only the last binary character is kept, and opmode2_1 is set to it for
                    ' OPMODE_2 below.
                    cevrilen2Opmode2_1 = cevrilen1Opmode2_1.Substring(cevrilen1Opmode2_1.Length - 1, 1)
                    opmode2_1 = CByte(cevrilen2Opmode2_1)
                    ' OPMODE_2 is built again so that it includes the new bit 1.
                    OPMODE_2 = Convert.ToInt16(opmode2_7.ToString + opmode2_6.ToString +
                                                opmode2_5.ToString + opmode2_4.ToString + cevrilen2Opmode2_23.ToString +
                                                opmode2_1.ToString + opmode2_0.ToString, 2)
                    programCouner = programCouner + 1

                ElseIf programCouner = 3 Then
                    ' As with opmode2_23, only the last two binary digits are kept. They form the
                    ' low two bits of OPMODE_3.
                    opmode3_01 = formatDataValueReverse(CDbl(programControl.Text), programTypesOnlyPC(programCouner))
                    cevrilen1Opmode3_01 = LongToBinary(opmode3_01, True)
                    cevrilen2Opmode3_01 = cevrilen1Opmode3_01.Substring(cevrilen1Opmode3_01.Length - 2, 2)
                    programCouner = programCouner + 1
                ElseIf programCouner = 4 Then                'EXERCISER_TIME gosterecek en son programCounter=5 yapilmali
                    ' Convert.ToInt64 throws on text with a decimal point, unlike the CDbl calls
                    ' elsewhere.
                    byte1M = Convert.ToInt64(programControl.Text) * 100         'Assuring that receiving number such 4. 40. 400. 4000 and so on!!
                    ' The value is split by 16^5, 16^3 and 16. For example, entering 12000 gives
                    ' 1200000, so byte24 = 1, byte16 = 36, byte8 = 248 and the remainder byte8m is
                    ' 0, which makes all sixteen pattern bits 1.
                    If byte1M >= 1048576 Then
                        byte24 = CInt(byte1M \ 1048576)
                        byte24m = byte1M Mod 1048576
                        byte16 = CInt((byte1M - byte24 * 1048576) \ 4096)
                        byte16m = (byte1M - byte24 * 1048576) Mod 4096
                        ' Each level subtracts the higher parts before dividing, so byte8 and
                        ' byte16 stay within 0..255 for any non-negative value.
                        byte8 = CInt((byte1M - byte24 * 1048576 - byte16 * 4096) \ 16)
                        byte8m = (byte1M - byte24 * 1048576 - byte16 * 4096) Mod 16
                    ElseIf byte1M >= 4096 And byte1M < 1048576 Then
                        byte16 = CInt(byte1M \ 4096)
                        byte16m = byte1M Mod 4096
                        byte8 = CInt((byte1M - byte16 * 4096) \ 16)
                        byte8m = (byte1M - byte16 * 4096) Mod 16
                    ElseIf byte1M < 4096 Then
                        ' For example, entering 30 gives 3000, so byte8 = 187 and byte8m = 8. The
                        ' pattern is then "1111111100000000", which gives HOURS_Byte40 = 255 and
                        ' HOURS_Byte41 = 0.
                        byte8 = CInt(byte1M \ 16)
                        byte8m = byte1M Mod 16
                    End If
                    ' byte32 holds sixteen binary digits, and the number of trailing zeros equals
                    ' the remainder byte8m.
                    byte32 = ""                                                          ' This program represent exerciser timer
                    If byte8m = 0 Then                                                  ' in the decrising  fashion!!!
                        byte32 = "1111111111111111"
                    End If
                    If byte8m = 1 Then
                        byte32 = "1111111111111110"
                    End If
                    If byte8m = 2 Then
                        byte32 = "1111111111111100"
                    End If
                    If byte8m = 3 Then
                        byte32 = "1111111111111000"
                    End If
                    If byte8m = 4 Then
                        byte32 = "1111111111110000"
                    End If
                    If byte8m = 5 Then
                        byte32 = "1111111111100000"
                    End If
                    If byte8m = 6 Then
                        byte32 = "1111111111000000"
                    End If
                    If byte8m = 7 Then
                        byte32 = "1111111110000000"
                    End If
                    If byte8m = 8 Then
                        byte32 = "1111111100000000"
                    End If
                    If byte8m = 9 Then
                        byte32 = "1111111000000000"
                    End If
                    If byte8m = 10 Then
                        byte32 = "1111110000000000"
                    End If
                    If byte8m = 11 Then
                        byte32 = "1111100000000000"
                    End If
                    If byte8m = 12 Then
                        byte32 = "1111000000000000"
                    End If
                    If byte8m = 13 Then
                        byte32 = "1110000000000000"
                    End If
                    If byte8m = 14 Then
                        byte32 = "1100000000000000"
                    End If
                    If byte8m = 15 Then
                        byte32 = "1000000000000000"
                    End If
                    If byte8m = 16 Then
                        byte32 = "0000000000000000"
                    End If
                    ' byte8m is the remainder of 16, so it is always 0..15, and the pattern ends
                    ' in that many zeros. For a remainder of 4 the pattern is "1111111111110000",
                    ' which gives 255 here and 240 in the next line. A negative entry leaves
                    ' byte32 empty, and Substring then throws.
                    HOURS_Byte40 = Convert.ToInt16(byte32.Substring(0, 8), 2)
                    HOURS_Byte41 = Convert.ToInt16(byte32.Substring(8, 8), 2)
                    ' Each of these bytes is written from its part, so a zero part clears the
                    ' byte. Convert.ToByte throws once byte24
                    ' passes 255, which happens for entries of 2684355 or more.
                    If byte8 >= 0 Then
                        HOURS_Byte42 = Convert.ToByte(byte8)
                    End If
                    If byte16 >= 0 Then
                        HOURS_Byte43 = Convert.ToByte(byte16)
                    End If
                    If byte24 >= 0 Then
                        HOURS_Byte44 = Convert.ToByte(byte24)
                    End If

                    programCouner = programCouner + 1
                    ' All three mode words are built at the end of the exerciser-time step, so
                    ' they see the bits read on page 0 and at positions 2 and 3 here. This is the
                    ' only place OPMODE_3 is built, and opmode3_4 to opmode3_7 keep whatever
                    ' values they already had.
                    OPMODE_1 = Convert.ToInt16(opmode1_7.ToString + opmode1_6.ToString +
                                              opmode1_5.ToString + opmode1_4.ToString + opmode1_3.ToString +
                                              opmode1_2.ToString + opmode1_1.ToString +
                                              opmode1_0.ToString, 2)
                    OPMODE_2 = Convert.ToInt16(opmode2_7.ToString + opmode2_6.ToString +
                                               opmode2_5.ToString + opmode2_4.ToString + cevrilen2Opmode2_23.ToString +
                                               opmode2_1.ToString + opmode2_0.ToString, 2)
                    OPMODE_3 = Convert.ToInt16(opmode3_7.ToString + opmode3_6.ToString +
                                               opmode3_5.ToString + opmode3_4.ToString + opmode3_3.ToString +
                                               opmode3_2.ToString + cevrilen2Opmode3_01.ToString, 2)
                ElseIf programCouner = 5 And chooseDevice = "307m" Then  'If scanning TextBoxValidate which are runnig on tabpage 5
                    ' For device "307m", positions 5 and 6 hold the serial letter, parsed as a
                    ' number, and the password. The password replaces the one read on page 0.
                    SerialLetter = CType(programControl.Text, Byte)
                    programCouner = programCouner + 1
                ElseIf programCouner = 6 And chooseDevice = "307m" Then  'If scanning TextBoxValidate which are runnig on tabpage 5
                    ' The password is split into bytes in the same way as on page 0.
                    PASS.Value = Convert.ToInt32(programControl.Text)
                    PASS.LowByte = loByte(PASS.Value)
                    PASS.HighByte = hiByte(PASS.Value)
                    programCouner = programCouner + 1
                ElseIf programCouner = 5 And chooseDevice <> "307m" Then 'If scanning textbox telephone numbers on tabpage5
                    ' For every other device, positions 5 to 8 are stored as raw text with no
                    ' conversion.
                    TELNO1 = programControl.Text
                    programCouner = programCouner + 1
                ElseIf programCouner = 6 And chooseDevice <> "307m" Then 'If scanning textbox telephone numbers on tabpage5
                    TELNO2 = programControl.Text
                    programCouner = programCouner + 1
                ElseIf programCouner = 7 And chooseDevice <> "307m" Then 'If scanning textbox telephone numbers on tabpage5
                    TELNO3 = programControl.Text
                    programCouner = programCouner + 1
                ElseIf programCouner = 8 And chooseDevice <> "307m" Then 'If scanning textbox telephone numbers on tabpage5
                    SIID = programControl.Text
                    programCouner = programCouner + 1
                End If

            End If
        Next
        ' This second pass over the same page runs after the first one, so its values replace any
        ' serial letter and password set above.
        programCouner = 0
        'This program running only under Alarm Setup 
        For Each programControl In TabControl1.TabPages(5).Controls

            ' Matching on part of the type name picks up the validator controls, whatever their
            ' exact type name.
            If programControl.GetType.ToString().Contains("TextBoxValidat") Then
                If programCouner = 0 Then
                    ' Convert.ToChar needs text of exactly one character, and it throws otherwise.
                    ' The stored value is that character's code, which must fit in a byte.
                    SerialLetter = CByte(AscW(Convert.ToChar(programControl.Text)))
                    programCouner = programCouner + 1
                ElseIf programCouner = 1 Then
                    ' The counter is not advanced after this step, so every further matching
                    ' control overwrites the password again, and the last one wins.
                    PASS.Value = Convert.ToInt32(programControl.Text)
                    PASS.LowByte = loByte(PASS.Value)
                    PASS.HighByte = hiByte(PASS.Value)
                End If
            End If
        Next

        'That statement containing is all other than 527, 537, 547, 557, and 543k
        If (chooseDevice <> "527") And (chooseDevice <> "537") And (chooseDevice <> "547") And (chooseDevice <> "557") And (chooseDevice <> "543k") Then
            ' Every device outside the five listed IDs gets the 307 message routine, and the
            ' listed five get the 527 one.
            overWriteProgramMessage307()
        Else                                'That statement containing just 527, 537, 547, 557, and 543
            overWriteProgramMessage527()
        End If
    End Sub


End Class
