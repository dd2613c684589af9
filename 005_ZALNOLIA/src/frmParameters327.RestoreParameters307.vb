' Reads the tab pages of the parameter form in a fixed order and turns what the user entered into
' the shared fields that are later written to the device. These are numeric settings, workout time
' bytes, bit-packed directory words, oil and temperature resistance tables, service-hour bytes,
' mode bytes and identifiers. Each tab is walked with its own counter over controls of one type,
' so where a value lands depends mostly on its position in that page's Controls collection. The
' first tab must be read before the sixth tab (index 5), because the two digits kept from
' opmode2_23 feed the OPMODE_2 word assembled there. Once every tab is read, one of two overwrite
' routines runs, chosen by chooseDevice.
Partial Public Class frmParameters327
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole restore in one pass with no exception handling. A conversion that fails in
    ''' Convert, CInt or CByte therefore leaves this method before the final overwrite call, with
    ''' earlier fields already updated.
    ''' </summary>
    Private Sub restoreParameters307()

        '*********************************************************************************
        '********************************** COMMON PARAMETERS ****************************
        '*********************************************************************************
        '********************************** PROGRAM ==> PC  ******************************
        '*********************************************************************************
        Dim Count As Integer = 0
        ' Index into WORKOUT, advanced once for each group of four combo boxes on the second tab.
        Dim indf As Integer = 0
        ' Hour and minute parts of the two times in the current group of four. They keep their
        ' values across iterations, so a minute box can be added to the hour box read just before
        ' it.
        Dim adjHOURS, adjMINUTES, adjHOURS2, adjMINUTES2 As Integer

        ' TextBoxes are matched by their position among this page's TextBoxes. Count picks both
        ' the destination field and the format entry programTypes(Count) passed to
        ' formatDataValueReverse. Other control types are skipped without advancing Count, and
        ' TextBoxes after index 30 are ignored.
        For Each ctrl As Control In TabControl1.TabPages(0).Controls

            Dim tipi As String = ctrl.GetType().ToString()
            If (tipi = "System.Windows.Forms.TextBox") Then

                If Count = 0 Then 'RATIO
                    RATIO.Value = formatDataValueReverse(ctrl.Text, programTypes(Count))
                    ' Word values such as RATIO keep the whole value plus its low and high byte
                    ' from loByte and hiByte, so the byte pair matches Value.
                    RATIO.LowByte = loByte(RATIO.Value)
                    RATIO.HighByte = hiByte(RATIO.Value)
                    Count += 1
                ElseIf Count = 1 Then 'OPMODE2_23
                    opmode2_23 = formatDataValueReverse(ctrl.Text, programTypes(Count))
                    ' Only the two rightmost characters of the binary string are kept. In OPMODE_2
                    ' they sit between opmode2_4 and cevrilen2Opmode2_1.
                    cevrilen1Opmode2_23 = LongToBinary(opmode2_23, True)
                    cevrilen2Opmode2_23 = cevrilen1Opmode2_23.Substring(cevrilen1Opmode2_23.Length - 2, 2)
                    Count += 1

                ElseIf Count = 2 Then 'OVERCURR
                    OVERCURR.Value = formatDataValueReverse(ctrl.Text, programTypes(Count))
                    OVERCURR.LowByte = loByte(OVERCURR.Value)
                    OVERCURR.HighByte = hiByte(OVERCURR.Value)
                    Count += 1
                ElseIf Count = 3 Then 'EXC_POWER
                    EXC_POWER.Value = formatDataValueReverse(ctrl.Text, programTypes(Count))
                    EXC_POWER.LowByte = loByte(EXC_POWER.Value)
                    EXC_POWER.HighByte = hiByte(EXC_POWER.Value)
                    Count += 1
                ElseIf Count = 4 Then 'MAINS_LOW
                    MAINS_LOW = formatDataValueReverse(ctrl.Text, programTypes(Count))
                    Count += 1
                ElseIf Count = 5 Then 'MAINS_HIGH
                    MAINS_HIGH = formatDataValueReverse(ctrl.Text, programTypes(Count))
                    Count += 1
                ElseIf Count = 6 Then 'GEN_LOW
                    GEN_LOW = formatDataValueReverse(ctrl.Text, programTypes(Count))
                    Count += 1
                ElseIf Count = 7 Then 'GEN_HIGH
                    GEN_HIGH = formatDataValueReverse(ctrl.Text, programTypes(Count))
                    Count += 1
                ElseIf Count = 8 Then 'FR_L_STOP
                    FR_L_STOP = formatDataValueReverse(ctrl.Text, programTypes(Count))
                    Count += 1
                ElseIf Count = 9 Then 'FR_L_WARN
                    FR_L_WARN = formatDataValueReverse(ctrl.Text, programTypes(Count))
                    Count += 1
                ElseIf Count = 10 Then 'FR_H_WARN
                    FR_H_WARN = formatDataValueReverse(ctrl.Text, programTypes(Count))
                    Count += 1
                ElseIf Count = 11 Then 'FR_H_STOP
                    FR_H_STOP = formatDataValueReverse(ctrl.Text, programTypes(Count))
                    Count += 1
                ElseIf Count = 12 Then 'VOLT_HYST
                    VOLT_HYST = formatDataValueReverse(ctrl.Text, programTypes(Count))
                    Count += 1
                ElseIf Count = 13 Then 'HOLDOFF
                    HOLDOFF = formatDataValueReverse(ctrl.Text, programTypes(Count))
                    Count += 1
                ElseIf Count = 14 Then 'OVL_TIMOUT
                    OVL_TIMOUT = formatDataValueReverse(ctrl.Text, programTypes(Count))
                    Count += 1
                ElseIf Count = 15 Then 'FUEL_TIM_OR_OPMODE_5
                    FUEL_TIM_OR_OPMODE_5 = formatDataValueReverse(ctrl.Text, programTypes(Count))
                    Count += 1
                ElseIf Count = 16 Then 'START_TIM
                    START_TIM = formatDataValueReverse(ctrl.Text, programTypes(Count))
                    Count += 1
                ElseIf Count = 17 Then 'HEAT_TIM
                    HEAT_TIM = formatDataValueReverse(ctrl.Text, programTypes(Count))
                    Count += 1
                ElseIf Count = 18 Then 'LINE_TIM
                    LINE_TIM = formatDataValueReverse(ctrl.Text, programTypes(Count))
                    Count += 1
                ElseIf Count = 19 Then 'COOL_TIM
                    COOL_TIM = formatDataValueReverse(ctrl.Text, programTypes(Count))
                    Count += 1
                ElseIf Count = 20 Then 'GC_TIM
                    GC_TIM = formatDataValueReverse(ctrl.Text, programTypes(Count))
                    Count += 1
                ElseIf Count = 21 Then 'MC_TIM
                    MC_TIM = formatDataValueReverse(ctrl.Text, programTypes(Count))
                    Count += 1
                ElseIf Count = 22 Then 'HORN_TIM
                    HORN_TIM = formatDataValueReverse(ctrl.Text, programTypes(Count))
                    Count += 1
                ElseIf Count = 23 Then 'opmode1_3
                    opmode1_3 = formatDataValueReverse(ctrl.Text, programTypes(Count))
                    Count += 1


                ElseIf Count = 24 Then 'OPMODE1_4
                    opmode1_4 = formatDataValueReverse(ctrl.Text, programTypes(Count))
                    Count += 1
                ElseIf Count = 25 Then 'opmode1_5
                    opmode1_5 = formatDataValueReverse(ctrl.Text, programTypes(Count))
                    Count += 1

                ElseIf Count = 26 Then 'OPMODE2_0
                    opmode2_0 = formatDataValueReverse(ctrl.Text, programTypes(Count))
                    Count += 1

                ElseIf Count = 27 Then 'SERV_HOURS
                    SERV_HOURS = formatDataValueReverse(ctrl.Text, programTypes(Count))
                    Count += 1

                ElseIf Count = 28 Then 'SERV_PER
                    SERV_PER = formatDataValueReverse(ctrl.Text, programTypes(Count))
                    Count += 1

                ElseIf Count = 29 Then 'CLK_ADJ
                    CLK_ADJ = formatDataValueReverse(ctrl.Text, programTypes(Count))
                    Count += 1

                ElseIf Count = 30 Then 'opmode1_1
                    opmode1_1 = formatDataValueReverse(ctrl.Text, programTypes(Count))
                    Count += 1

                End If

            End If


        Next


        '*********************************************************************************
        '************************************TEXTBOX '==> PC  ****************************
        '*********************************************************************************

        Count = 0
        indf = 0
        For Each ctrl As Control In TabControl1.TabPages(1).Controls

            Dim tipi As String = ctrl.GetType().ToString()
            If (tipi = "System.Windows.Forms.TextBox") Then
                ' Workouts And Drills Directory

            ElseIf (tipi = "System.Windows.Forms.ComboBox") Then


                ' Only combo boxes count here. TextBoxes on this page fall into the empty branch
                ' above and do not move Count.
                Dim chgK As ComboBox = CType(ctrl, ComboBox)


                ' Each group of four boxes is read as hour, minute, hour, minute. An hour index i
                ' becomes (i + 1) * 6 and the minute index is added unchanged; for example, hour
                ' index 1 and minute index 3 give 2 * 6 + 3 = 15.
                If Count Mod 4 = 0 Then
                    adjHOURS = (chgK.SelectedIndex + 1) * 6
                ElseIf Count Mod 4 = 1 Then
                    adjMINUTES = chgK.SelectedIndex
                ElseIf Count Mod 4 = 2 Then
                    adjHOURS2 = (chgK.SelectedIndex + 1) * 6
                ElseIf Count Mod 4 = 3 Then
                    adjMINUTES2 = chgK.SelectedIndex
                End If

                ' The low byte is set once the first pair is read and the high byte once the
                ' second pair is. CByte raises an OverflowException when a sum is above 255.
                If Count Mod 4 = 1 Then
                    WORKOUT(indf).LowByte = CByte(adjHOURS + adjMINUTES)
                ElseIf Count Mod 4 = 3 Then
                    WORKOUT(indf).HighByte = CByte(adjHOURS2 + adjMINUTES2)
                    ' The next group of four fills the next WORKOUT entry, so the combo boxes on
                    ' this page are consumed strictly four at a time in collection order.
                    indf += 1
                End If
                Count += 1

            End If

        Next


        '*********************************************************************************
        '************************************T&D DIRECTORY'==> PC  ************************
        '*********************************************************************************

        Dim bayr11, bayr12, bayr21, bayr22, bayr31, bayr32 As String

        ' The six pieces start empty, and each is set within its group of six before INDEF is
        ' built from them.
        bayr11 = ""
        bayr12 = ""
        bayr21 = ""
        bayr22 = ""
        bayr31 = ""
        bayr32 = ""

        Count = 0

        For Each ctrl As Control In TabControl1.TabPages(2).Controls
            Dim tipi As String = ctrl.GetType().ToString()
            If (tipi = "System.Windows.Forms.ComboBox") Then
                Dim chgK As ComboBox = CType(ctrl, ComboBox)

                ' The first 48 combo boxes form eight groups of six that fill INDEF(0) to
                ' INDEF(7). Every later combo box goes to RELAY_CNF, starting at index 0.
                If Count < 48 Then
                    If (Count Mod 6 = 0) Then
                        ' Prefixing zeros and then taking the last two characters pads the first
                        ' two pieces to exactly two digits, so they always hold the lowest
                        ' positions of the word.
                        bayr11 = "000" + cBIN(chgK.SelectedIndex)
                        bayr11 = bayr11.Substring(bayr11.Length - 2, 2)
                    ElseIf (Count Mod 6 = 1) Then
                        bayr12 = "000" + cBIN(chgK.SelectedIndex)
                        bayr12 = bayr12.Substring(bayr12.Length - 2, 2)
                    ElseIf (Count Mod 6 = 2) Then
                        ' The other four pieces are used at whatever length cBIN returns, so each
                        ' one's position depends on the lengths of the pieces placed to its right.
                        bayr21 = cBIN(chgK.SelectedIndex)
                    ElseIf (Count Mod 6 = 3) Then
                        bayr22 = cBIN(chgK.SelectedIndex)
                    ElseIf (Count Mod 6 = 4) Then
                        bayr31 = cBIN(chgK.SelectedIndex)
                    ElseIf (Count Mod 6 = 5) Then
                        bayr32 = cBIN(chgK.SelectedIndex)
                        ' The joined string is parsed in base 2 with bayr11 at the low end. Count
                        ' \ 6 is the group number; for example, Count 17 writes INDEF(2).
                        INDEF(Count \ 6) = Convert.ToInt16(bayr32 & bayr31 & bayr22 & bayr21 & bayr12 & bayr11, 2)

                    End If

                Else
                    ' Example: the 49th combo box (Count 48) sets RELAY_CNF(0).
                    RELAY_CNF(Count - 48) = chgK.SelectedIndex
                End If


                Count += 1
            End If

        Next


        '*********************************************************************************
        '*************************** OIL&TEMP RES. TABLE '==> PC  ************************
        '*********************************************************************************
        Count = 131
        ' Count starts at 131 so the ranges below can be tested directly. Boxes 131 to 142 form
        ' the oil table and boxes 143 onward the temperature table.
        For Each ctrl As Control In TabControl1.TabPages(3).Controls

            Dim tipi As String = ctrl.GetType().ToString()
            If (tipi = "System.Windows.Forms.TextBox") Then
                ' Text that is not numeric counts as 0. The value is clamped to 0..65535 and the
                ' result is written back into the box.
                Dim tblValue As Double = 0
                If Not Double.TryParse(ctrl.Text, tblValue) Then : ctrl.Text = "0" : End If
                If ctrl.Text.Length > 5 Then
                    ctrl.Text = Math.Min(Math.Max(CDbl(ctrl.Text), 0.0), 65535.0).ToString
                End If

                ' These checks bring whole numbers from 65536 to 99999, and negative numbers, into
                ' 0..65535. Such values are five characters or fewer, so they pass the length test
                ' above without being clamped.
                If Convert.ToInt64(CInt(ctrl.Text)) > 65535 Then
                    ctrl.Text = "65535"
                End If
                If Convert.ToInt64(CInt(ctrl.Text)) < 0 Then
                    ctrl.Text = "0"
                End If

                ' Each oil entry takes two consecutive boxes: an even offset from 131 is the
                ' resistance, an odd one the value read with the "x0.1" format. Example: Count 134
                ' is offset 3, so it writes OIL_TBL(1).Value.
                If (Count >= 131 And Count <= 142) Then
                    Dim cntDiv2 As Integer
                    cntDiv2 = (Count - 131) \ 2
                    If ((Count - 131) Mod 2 = 0) Then
                        OIL_TBL(cntDiv2).Resistor = formatDataValueReverse(ctrl.Text, 0)
                    Else
                        OIL_TBL(cntDiv2).Value = formatDataValueReverse(ctrl.Text, "x0.1")
                    End If
                ElseIf Count > 142 Then
                    Dim cntDiv2 As Integer
                    ' Offsets restart at 143; for example, Count 143 and 144 fill
                    ' TEMP_TBL(0).Resistor and TEMP_TBL(0).Value, both with format 0.
                    cntDiv2 = (Count - 143) \ 2
                    If ((Count - 143) Mod 2 = 0) Then
                        TEMP_TBL(cntDiv2).Resistor = formatDataValueReverse(ctrl.Text, 0)
                    Else
                        TEMP_TBL(cntDiv2).Value = formatDataValueReverse(ctrl.Text, 0)
                    End If
                End If
                Count += 1
            End If


        Next


        '*********************************************************************************
        '*************************** SERVICING INTERVAL(s) ' ==> PC **********************
        '*********************************************************************************
        '*************************** SERVICING INTERVAL(s) ' ==> PC **********************
        '*********************************************************************************
        Count = 0


        For Each ctrl As Control In TabControl1.TabPages(5).Controls
            Dim tipi As String = ctrl.GetType().ToString()
            ' Besides TextBoxes, a control whose Text contains the validator marker also counts,
            ' so it takes a place in the numbering below.
            If (tipi = "System.Windows.Forms.TextBox") Or ctrl.Text.Contains("{TextBoxValidate.TextBoxValidator}") Then
                If Count = 0 Then 'extEEPROM.ExerStartDay
                    ' Formats come from programTypesOnlyPC rather than programTypes, indexed by
                    ' this page's own Count.
                    ExerStartDay = formatDataValueReverse(ctrl.Text, programTypesOnlyPC(Count))
                    Count += 1
                ElseIf Count = 1 Then ' extEEPROM.ExerDuration
                    ExerDuration = formatDataValueReverse(ctrl.Text, programTypesOnlyPC(Count))
                    Count += 1
                ElseIf Count = 2 Then 'extEEPROM.opmode2_1
                    opmode2_1 = formatDataValueReverse(ctrl.Text, programTypesOnlyPC(Count))
                    cevrilen1Opmode2_1 = LongToBinary(opmode2_1, True)
                    ' Only the last binary digit is kept, as the OPMODE_2 digit just above
                    ' opmode2_0.
                    cevrilen2Opmode2_1 = cevrilen1Opmode2_1.Substring(cevrilen1Opmode2_1.Length - 1, 1)

                    ' The seven pieces are joined most significant first and parsed in base 2, so
                    ' each must render as binary digits or Convert.ToInt16 raises a
                    ' FormatException. opmode2_4 to opmode2_7 are not set in this method and are
                    ' read as they stand.
                    OPMODE_2 = Convert.ToInt16(opmode2_7.ToString + opmode2_6.ToString + opmode2_5.ToString + opmode2_4.ToString + cevrilen2Opmode2_23.ToString + cevrilen2Opmode2_1.ToString + opmode2_0.ToString, 2)

                    Count += 1

                ElseIf Count = 3 Then 'extEEPROM.opmode3_01
                    opmode3_01 = formatDataValueReverse(ctrl.Text, programTypesOnlyPC(Count))
                    cevrilen1Opmode3_01 = LongToBinary(opmode3_01, True)
                    ' The two lowest binary digits become the bottom of OPMODE_3, which is built
                    ' after the service hours.
                    cevrilen2Opmode3_01 = cevrilen1Opmode3_01.Substring(cevrilen1Opmode3_01.Length - 2, 2)
                    Count += 1


                ElseIf Count = 4 Then 'ServHoursByteEEPROM

                    ' The entered hours are scaled by 100. Text that Convert.ToInt64 cannot parse
                    ' raises a FormatException.
                    Dim xH = Convert.ToInt64(ctrl.Text) * 100


                    Dim hourBit As Double, hourBitToplamByte4, hourBitToplamByte3, hourBitToplamByte2 As Int32


                    ' xH is split into multiples of 1048576, 4096 and 16, with the final remainder
                    ' left in hourBit. Example: 50 hours gives xH 5000, which takes the middle
                    ' branch: byte 43 is 1, and the remaining 904 gives byte 42 = 56 and hourBit
                    ' 8.
                    If xH >= 1048576 Then
                        hourBitToplamByte4 = CInt(xH \ 1048576)
                        hourBit = xH Mod 1048576

                        hourBitToplamByte3 = CInt((xH - hourBitToplamByte4 * 1048576) \ 4096)
                        hourBit = (xH - hourBitToplamByte4 * 1048576) Mod 4096


                        hourBitToplamByte2 = CInt((xH - hourBitToplamByte4 * 1048576 - hourBitToplamByte3 * 4096) \ 16)
                        hourBit = (xH - hourBitToplamByte4 * 1048576 - hourBitToplamByte3 * 4096) Mod 16

                    ElseIf (xH >= 4096 And xH < 1048576) Then
                        ' In this case hourBitToplamByte4 keeps its initial 0, so byte 44 is
                        ' written as 0 below.
                        hourBitToplamByte3 = CInt(xH \ 4096)
                        hourBit = xH Mod 4096

                        hourBitToplamByte2 = CInt((xH - hourBitToplamByte3 * 4096) \ 16)
                        hourBit = (xH - hourBitToplamByte3 * 4096) Mod 16


                    ElseIf xH < 4096 Then
                        ' Both higher counts stay 0 in this case, so bytes 43 and 44 are written
                        ' as 0.
                        hourBitToplamByte2 = CInt(xH \ 16)
                        hourBit = xH Mod 16

                    End If

                    Dim HOURS_Nible As String
                    HOURS_Nible = ""
                    ' The table turns the remainder r into a 16-digit string of 16 - r ones
                    ' followed by r zeros.
                    Select Case hourBit
                        Case 0
                            HOURS_Nible = "1111111111111111"
                        Case 1
                            HOURS_Nible = "1111111111111110"
                        Case 2
                            HOURS_Nible = "1111111111111100"
                        Case 3
                            HOURS_Nible = "1111111111111000"
                        Case 4
                            HOURS_Nible = "1111111111110000"
                        Case 5
                            HOURS_Nible = "1111111111100000"
                        Case 6
                            HOURS_Nible = "1111111111000000"
                        Case 7
                            HOURS_Nible = "1111111110000000"
                        Case 8
                            HOURS_Nible = "1111111100000000"
                        Case 9
                            HOURS_Nible = "1111111000000000"
                        Case 10
                            HOURS_Nible = "1111110000000000"
                        Case 11
                            HOURS_Nible = "1111100000000000"
                        Case 12
                            HOURS_Nible = "1111000000000000"
                        Case 13
                            HOURS_Nible = "1110000000000000"
                        Case 14
                            HOURS_Nible = "1100000000000000"
                        Case 15
                            HOURS_Nible = "1000000000000000"
                        Case 16
                            HOURS_Nible = "0000000000000000"
                    End Select

                    ' Byte 40 takes digits 0 to 7 and byte 41 takes the eight digits starting at
                    ' index 8. Example: remainder 4 gives "1111111111110000", so byte 40 is 255
                    ' and byte 41 is "11110000", which is 240.
                    HOURS_Byte40 = Convert.ToInt16(HOURS_Nible.Substring(0, 8), 2)
                    HOURS_Byte41 = Convert.ToInt16(HOURS_Nible.Substring(8, 8), 2)

                    ' Bytes 42 to 44 are written whenever their count is not negative, so a zero
                    ' count clears the earlier value. Convert.ToByte raises an
                    ' OverflowException above 255.
                    If hourBitToplamByte2 >= 0 Then


                        HOURS_Byte42 = Convert.ToByte(hourBitToplamByte2)

                    End If


                    If hourBitToplamByte3 >= 0 Then


                        HOURS_Byte43 = Convert.ToByte(hourBitToplamByte3)

                    End If

                    If hourBitToplamByte4 >= 0 Then


                        HOURS_Byte44 = Convert.ToByte(hourBitToplamByte4)

                    End If

                    '*********************************************************************************
                    '*************************** CALLING NO. '==> PC *********************************
                    '*********************************************************************************
                    Count += 1

                    ' All three mode words are rebuilt here, after the first tab's loop and the
                    ' branches for Count 2 and 3 have set their inputs. OPMODE_2 receives the same
                    ' value it got at Count 2, since its inputs have not changed since then.
                    OPMODE_1 = Convert.ToInt16(opmode1_7.ToString + opmode1_6.ToString + opmode1_5.ToString + opmode1_4.ToString + opmode1_3.ToString + opmode1_2.ToString + opmode1_1.ToString + opmode1_0.ToString, 2)
                    OPMODE_2 = Convert.ToInt16(opmode2_7.ToString + opmode2_6.ToString + opmode2_5.ToString + opmode2_4.ToString + cevrilen2Opmode2_23.ToString + cevrilen2Opmode2_1.ToString + opmode2_0.ToString, 2)
                    OPMODE_3 = Convert.ToInt16(opmode3_7.ToString + opmode3_6.ToString + opmode3_5.ToString + opmode3_4.ToString + opmode3_3.ToString + opmode3_2.ToString + cevrilen2Opmode3_01.ToString, 2)

                ElseIf Count = 5 And (chooseDevice = "307m") Then

                    ' For device 307m the sixth and seventh matched controls (Count 5 and 6) hold
                    ' the serial letter and the password. Other devices read three telephone
                    ' numbers and SIID from positions 5 to 8 instead.
                    SerialLetter = ctrl.Text

                    Count += 1
                ElseIf Count = 6 And (chooseDevice = "307m") Then

                    ' Convert.ToInt32 raises an exception on text that is not a whole number. The
                    ' password is then split into bytes like the other word values.
                    PASS.Value = Convert.ToInt32(ctrl.Text)
                    PASS.LowByte = loByte(PASS.Value)
                    PASS.HighByte = hiByte(PASS.Value)

                    Count += 1
                ElseIf Count = 5 And Not (chooseDevice = "307m") Then 'extEEPROM.TELNO1_AddressStart     
                    TELNO1 = ctrl.Text

                    Count += 1
                ElseIf Count = 6 And Not (chooseDevice = "307m") Then 'extEEPROM.TELNO2_AddressStart     
                    TELNO2 = ctrl.Text

                    Count += 1
                ElseIf Count = 7 And Not (chooseDevice = "307m") Then 'extEEPROM.TELNO3_AddressStart     
                    TELNO3 = ctrl.Text

                    Count += 1
                ElseIf Count = 8 And Not (chooseDevice = "307m") Then 'extEEPROM.SIID_AddressStart
                    SIID = ctrl.Text
                    Count += 1
                End If

            End If
        Next

        '*********************************************************************************
        '*************************** PASSWORD '==> PC *********************************
        '*********************************************************************************

        Count = 0
        ' A second pass over the same page matches only controls whose type name contains
        ' TextBoxValidat, with its own count. For device 307m it therefore replaces the
        ' SerialLetter text set above with a character code.
        For Each ctrl As Control In TabControl1.TabPages(5).Controls
            If ctrl.GetType().ToString().Contains("TextBoxValidat") Then
                If Count = 0 Then
                    ' Convert.ToChar needs text of exactly one character or it raises a
                    ' FormatException. AscW then stores that character's code.
                    SerialLetter = AscW(Convert.ToChar(ctrl.Text))
                    Count += 1
                ElseIf Count = 1 Then
                    ' Count is not advanced after this branch, so any later matching control also
                    ' writes PASS.
                    PASS.Value = Convert.ToInt32(ctrl.Text)
                    PASS.LowByte = loByte(PASS.Value)
                    PASS.HighByte = hiByte(PASS.Value)
                End If
            End If
        Next


        ' Devices 527, 537, 547, 557 and 543k use the 527 overwrite routine. Every other
        ' chooseDevice value, including 307m, uses the 307 one.
        If chooseDevice <> "527" And chooseDevice <> "537" And chooseDevice <> "547" And chooseDevice <> "557" And chooseDevice <> "543k" Then
            overWriteProgramMessage307()
        Else
            overWriteProgramMessage527()
        End If

    End Sub

End Class
