' Reads the values typed into the parameter form's tab pages back into shared parameter fields,
' then hands off to one of two message builders. Each page is walked in Controls-collection order,
' and a counter ties the Nth text box or combo box to one fixed field, so reordering controls on a
' page changes which field gets which value. Numeric text passes through formatDataValueReverse
' with a format chosen per position. Single-bit options are joined as binary strings and parsed
' into the OPMODE_1, OPMODE_2 and OPMODE_3 bytes. The final call picks overWriteProgramMessage307
' or overWriteProgramMessage527 from chooseDevice, after every field has been written.
Imports ZALNOLIA.modFunctions
Imports TextBoxValidate

Partial Public Class frmParameters517J
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes no arguments and returns nothing; it works only through fields declared outside this
    ''' method and by rewriting the text of some boxes on the fourth page. CDbl, CInt, CByte and the
    ''' Convert calls throw on text or indexes they cannot convert, which stops the method before
    ''' the final message call.
    ''' </summary>
    Private Sub restoreParameters307()
        Dim strCEMENTER As String
        Dim strSAFER As String
        Dim strFREQ_SRC As String
        Dim strOTHR_OPT As String
        Dim strFRONT_IO As String
        Dim strREN_REL As String

        Dim cntr As Integer
        Dim cntrWorkinHours As Integer

        Dim monthH As Integer
        Dim monthL As Integer
        Dim dayH As Integer
        Dim dayL As Integer
        Dim intCntr As Integer

        Dim tmpLastCompMachHours As Double

        Dim tmpLastCompMachHoursYear As Integer
        Dim tmpLastCompMachHoursMonth As Integer
        Dim tmpLastCompMachHoursDay As Integer
        Dim tmpLastCompMachHoursHour As Double
        Dim tmpLastCompMachHours0paired As Double

        Dim tmpLastMachHoursMillis As Long
        Dim Tmpx7E As String

        ' Page 0: cntr counts only text boxes, so the Nth text box maps to branch N and to
        ' programTypes(N); other control types are passed over without advancing it.
        cntr = 0
        cntrWorkinHours = 0
        For Each ctrl As Control In Me.TabControl1.TabPages(0).Controls
            If ctrl.GetType.ToString = "System.Windows.Forms.TextBox" Then
                If cntr = 0 Then
                    ' The value is stored whole and also split through loByte and hiByte, so the
                    ' two-byte form sits beside it; OVERCURR, EXC_POWER and PASS follow the same
                    ' pattern.
                    RATIO.Value = formatDataValueReverse(CDbl(ctrl.Text), programTypes(cntr))
                    RATIO.LowByte = loByte(RATIO.Value)
                    RATIO.HighByte = hiByte(RATIO.Value)
                    cntr += 1
                ElseIf cntr = 1 Then
                    opmode2_23 = formatDataValueReverse(CDbl(ctrl.Text), programTypes(cntr))
                    ' Only the last two characters of the binary string are kept, because this
                    ' field fills bit positions 3 and 2 of OPMODE_2.
                    cevrilen1Opmode2_23 = LongToBinary(CLng(opmode2_23), True)
                    cevrilen2Opmode2_23 = cevrilen1Opmode2_23.Substring(cevrilen1Opmode2_23.Length - 2)
                    cntr += 1
                ElseIf cntr = 2 Then
                    OVERCURR.Value = formatDataValueReverse(CDbl(ctrl.Text), programTypes(cntr))
                    OVERCURR.LowByte = loByte(OVERCURR.Value)
                    OVERCURR.HighByte = hiByte(OVERCURR.Value)
                    cntr += 1
                ElseIf cntr = 3 Then
                    EXC_POWER.Value = formatDataValueReverse(CDbl(ctrl.Text), programTypes(cntr))
                    EXC_POWER.LowByte = loByte(EXC_POWER.Value)
                    EXC_POWER.HighByte = hiByte(EXC_POWER.Value)
                    cntr += 1
                ElseIf cntr = 4 Then
                    MAINS_LOW = formatDataValueReverse(CDbl(ctrl.Text), programTypes(cntr))
                    cntr += 1
                ElseIf cntr = 5 Then
                    MAINS_HIGH = formatDataValueReverse(CDbl(ctrl.Text), programTypes(cntr))
                    cntr += 1
                ElseIf cntr = 6 Then
                    GEN_LOW = formatDataValueReverse(CDbl(ctrl.Text), programTypes(cntr))
                    cntr += 1
                ElseIf cntr = 7 Then
                    GEN_HIGH = formatDataValueReverse(CDbl(ctrl.Text), programTypes(cntr))
                    cntr += 1
                ElseIf cntr = 8 Then
                    FR_L_STOP = formatDataValueReverse(CDbl(ctrl.Text), programTypes(cntr))
                    cntr += 1
                ElseIf cntr = 9 Then
                    FR_L_WARN = formatDataValueReverse(CDbl(ctrl.Text), programTypes(cntr))
                    cntr += 1
                ElseIf cntr = 10 Then
                    FR_H_WARN = formatDataValueReverse(CDbl(ctrl.Text), programTypes(cntr))
                    cntr += 1
                ElseIf cntr = 11 Then
                    FR_H_STOP = formatDataValueReverse(CDbl(ctrl.Text), programTypes(cntr))
                    cntr += 1
                ElseIf cntr = 12 Then
                    BAT_LOW = formatDataValueReverse(CDbl(ctrl.Text), programTypes(cntr))
                    cntr += 1
                ElseIf cntr = 13 Then
                    BAT_WARN = formatDataValueReverse(CDbl(ctrl.Text), programTypes(cntr))
                    cntr += 1
                ElseIf cntr = 14 Then
                    BAT_STOP = formatDataValueReverse(CDbl(ctrl.Text), programTypes(cntr))
                    cntr += 1
                ElseIf cntr = 15 Then
                    OIL_WARN = formatDataValueReverse(CDbl(ctrl.Text), programTypes(cntr))
                    cntr += 1
                ElseIf cntr = 16 Then
                    OIL_STOP = formatDataValueReverse(CDbl(ctrl.Text), programTypes(cntr))
                    cntr += 1
                ElseIf cntr = 17 Then
                    TEMP_WARN = formatDataValueReverse(CDbl(ctrl.Text), programTypes(cntr))
                    cntr += 1
                ElseIf cntr = 18 Then
                    TEMP_STOP = formatDataValueReverse(CDbl(ctrl.Text), programTypes(cntr))
                    cntr += 1
                ElseIf cntr = 19 Then
                    OIL_SENSOR = formatDataValueReverse(CDbl(ctrl.Text), programTypes(cntr))
                    cntr += 1
                    ' temperature sensor/sender
                ElseIf cntr = 20 Then
                    TEMP_SENSOR = formatDataValueReverse(CDbl(ctrl.Text), programTypes(cntr))
                    cntr += 1
                ElseIf cntr = 21 Then
                    VOLT_HYST = formatDataValueReverse(CDbl(ctrl.Text), programTypes(cntr))
                    cntr += 1
                ElseIf cntr = 22 Then
                    HEAT_TEMP = formatDataValueReverse(CDbl(ctrl.Text), programTypes(cntr))
                    cntr += 1
                ElseIf cntr = 23 Then
                    HOLDOFF = formatDataValueReverse(CDbl(ctrl.Text), programTypes(cntr))
                    cntr += 1
                ElseIf cntr = 24 Then
                    OVL_TIMOUT = formatDataValueReverse(CDbl(ctrl.Text), programTypes(cntr))
                    cntr += 1
                ElseIf cntr = 25 Then
                    FUEL_TIM_OR_OPMODE_5 = formatDataValueReverse(CDbl(ctrl.Text), programTypes(cntr))
                    cntr += 1
                ElseIf cntr = 26 Then
                    PREH_TIM = formatDataValueReverse(CDbl(ctrl.Text), programTypes(cntr))
                    cntr += 1
                ElseIf cntr = 27 Then
                    START_TIM = formatDataValueReverse(CDbl(ctrl.Text), programTypes(cntr))
                    cntr += 1
                ElseIf cntr = 28 Then
                    ST_WT_TIM = formatDataValueReverse(CDbl(ctrl.Text), programTypes(cntr))
                    cntr += 1
                ElseIf cntr = 29 Then
                    HEAT_TIM = formatDataValueReverse(CDbl(ctrl.Text), programTypes(cntr))
                    cntr += 1
                ElseIf cntr = 30 Then
                    LINE_TIM = formatDataValueReverse(CDbl(ctrl.Text), programTypes(cntr))
                    cntr += 1
                ElseIf cntr = 31 Then
                    COOL_TIM = formatDataValueReverse(CDbl(ctrl.Text), programTypes(cntr))
                    cntr += 1
                ElseIf cntr = 32 Then
                    GC_TIM = formatDataValueReverse(CDbl(ctrl.Text), programTypes(cntr))
                    cntr += 1
                ElseIf cntr = 33 Then
                    MC_TIM = formatDataValueReverse(CDbl(ctrl.Text), programTypes(cntr))
                    cntr += 1
                ElseIf cntr = 34 Then
                    STOP_TIM = formatDataValueReverse(CDbl(ctrl.Text), programTypes(cntr))
                    cntr += 1
                ElseIf cntr = 35 Then
                    STARTS = formatDataValueReverse(CDbl(ctrl.Text), programTypes(cntr))
                    cntr += 1
                    ' horn
                ElseIf cntr = 36 Then
                    HORN_TIM = formatDataValueReverse(CDbl(ctrl.Text), programTypes(cntr))
                    cntr += 1
                ElseIf cntr = 37 Then
                    opmode1_0 = formatDataValueReverse(CDbl(ctrl.Text), programTypes(cntr))
                    cntr += 1
                ElseIf cntr = 38 Then
                    opmode1_2 = formatDataValueReverse(CDbl(ctrl.Text), programTypes(cntr))
                    cntr += 1
                ElseIf cntr = 39 Then
                    opmode1_3 = formatDataValueReverse(CDbl(ctrl.Text), programTypes(cntr))
                    cntr += 1
                ElseIf cntr = 40 Then
                    opmode1_4 = formatDataValueReverse(CDbl(ctrl.Text), programTypes(cntr))
                    cntr += 1
                ElseIf cntr = 41 Then
                    opmode1_5 = formatDataValueReverse(CDbl(ctrl.Text), programTypes(cntr))
                    cntr += 1
                ElseIf cntr = 42 Then
                    opmode1_6 = formatDataValueReverse(CDbl(ctrl.Text), programTypes(cntr))
                    ' opmode1_7 has no text box on this page; it is taken from the current
                    ' OPMODE_1 through getNthBit, so the rebuild at the 49th box carries that bit
                    ' over.
                    opmode1_7 = getNthBit(OPMODE_1, 7, 0)
                    cntr += 1
                ElseIf cntr = 43 Then
                    opmode2_0 = formatDataValueReverse(CDbl(ctrl.Text), programTypes(cntr))
                    cntr += 1
                ElseIf cntr = 44 Then
                    SERV_HOURS = formatDataValueReverse(CDbl(ctrl.Text), programTypes(cntr))
                    cntr += 1
                ElseIf cntr = 45 Then
                    SERV_PER = formatDataValueReverse(CDbl(ctrl.Text), programTypes(cntr))
                    cntr += 1
                ElseIf cntr = 46 Then
                    CLK_ADJ = formatDataValueReverse(CDbl(ctrl.Text), programTypes(cntr))
                    cntr += 1
                ElseIf cntr = 47 Then
                    MAX_RUNTIM = formatDataValueReverse(CDbl(ctrl.Text), programTypes(cntr))
                    cntr += 1
                ElseIf cntr = 48 Then
                    opmode1_1 = formatDataValueReverse(CDbl(ctrl.Text), programTypes(cntr))
                    ' Bits are joined most significant first, opmode1_7 down to opmode1_0, and
                    ' parsed as base 2; e.g. 0,1,0,0,0,0,1,1 gives "01000011" = 67. Each field is
                    ' expected to print as a single 0 or 1 so the string has eight binary digits.
                    OPMODE_1 = CByte(Convert.ToInt16(opmode1_7.ToString & opmode1_6.ToString & opmode1_5.ToString & _
                                      opmode1_4.ToString & opmode1_3.ToString & opmode1_2.ToString & _
                                      opmode1_1.ToString & opmode1_0.ToString, 2))
                    ' OPMODE_2 is built from opmode2_7 to opmode2_4, the two-character opmode2_23
                    ' slice, opmode2_1 and opmode2_0; opmode2_1 is replaced later from page 5 and
                    ' OPMODE_2 is rebuilt there.
                    OPMODE_2 = CByte(Convert.ToInt16(opmode2_7.ToString & opmode2_6.ToString & opmode2_5.ToString & _
                                      opmode2_4.ToString & cevrilen2Opmode2_23.ToString & _
                                      opmode2_1.ToString & opmode2_0.ToString, 2))
                End If
            End If
        Next ctrl


        ' Page 1: text boxes are ignored; combo boxes are read in groups of four (month high,
        ' month low, day high, day low), and each complete group fills the next WORKOUT entry.
        cntr = 0
        cntrWorkinHours = 0
        For Each ctrl As Control In Me.TabControl1.TabPages(1).Controls
            If ctrl.GetType.ToString = "System.Windows.Forms.TextBox" Then
            ElseIf ctrl.GetType.ToString = "System.Windows.Forms.ComboBox" Then

                Dim cb As ComboBox = CType(ctrl, ComboBox)
                If cntr Mod 4 = 0 Then
                    ' The high part steps by 6 per index: index 0 gives 6, index 2 gives 18, and
                    ' no selection (-1) gives 0.
                    monthH = (cb.SelectedIndex + 1) * 6
                ElseIf cntr Mod 4 = 1 Then
                    monthL = cb.SelectedIndex
                ElseIf cntr Mod 4 = 2 Then
                    dayH = (cb.SelectedIndex + 1) * 6
                Else
                    dayL = cb.SelectedIndex
                End If

                If cntr Mod 4 = 1 Then
                    ' Written on the second combo of the group, once monthH and monthL are both
                    ' known; e.g. indexes 1 and 3 give 12 + 3 = 15. CByte throws if the sum falls
                    ' outside 0..255.
                    WORKOUT(cntrWorkinHours).LowByte = CByte(monthH + monthL)

                ElseIf cntr Mod 4 = 3 Then
                    ' The fourth combo completes the entry and only then advances cntrWorkinHours,
                    ' so a trailing partial group sets a LowByte but leaves that entry's HighByte
                    ' unchanged.
                    WORKOUT(cntrWorkinHours).HighByte = CByte(dayH + dayL)
                    cntrWorkinHours += 1
                End If

                cntr += 1
            End If

        Next ctrl

        ' Cleared before page 2; each group of six combos reassigns all six strings before they
        ' are joined, so nothing carries from one group to the next.
        strCEMENTER = ""
        strSAFER = ""
        strFREQ_SRC = ""
        strOTHR_OPT = ""
        strFRONT_IO = ""
        strREN_REL = ""

        cntr = 0
        For Each ctrl As Control In Me.TabControl1.TabPages(2).Controls
            If ctrl.GetType.ToString = "System.Windows.Forms.ComboBox" Then
                Dim cb As ComboBox = CType(ctrl, ComboBox)
                ' The first 48 combos form eight groups of six, one INDEF byte per group; each
                ' later combo is copied as its raw SelectedIndex into RELAY_CNF, starting at index
                ' 0.
                If cntr < 48 Then
                    Select Case cntr Mod 6
                        Case 0
                            ' The cementer and safer fields take two bit positions each, so their
                            ' text is left-padded and cut to the last two characters, e.g. "1"
                            ' becomes "0001" then "01"; the other four are used as cBIN returns
                            ' them.
                            strCEMENTER = "000" & cBIN(cb.SelectedIndex)
                            strCEMENTER = strCEMENTER.Substring(strCEMENTER.Length - 2)
                        Case 1
                            strSAFER = "000" & cBIN(cb.SelectedIndex)
                            strSAFER = strSAFER.Substring(strSAFER.Length - 2)
                        Case 2
                            strFREQ_SRC = cBIN(cb.SelectedIndex)
                        Case 3
                            strOTHR_OPT = cBIN(cb.SelectedIndex)
                        Case 4
                            strFRONT_IO = cBIN(cb.SelectedIndex)
                        Case 5
                            strREN_REL = cBIN(cb.SelectedIndex)
                            ' Runs on the sixth combo of a group, where cntr \ 6 is the group
                            ' number (cntr 5 gives 0, cntr 47 gives 7). Strings are joined highest
                            ' bit first; e.g. "0","1","0","1","01","10" give "01010110" = 86.
                            INDEF(cntr \ 6) = CByte(Convert.ToInt16(strREN_REL & strFRONT_IO & strOTHR_OPT & strFREQ_SRC & strSAFER & strCEMENTER, 2))
                    End Select
                Else
                    RELAY_CNF(cntr - 48) = cb.SelectedIndex
                End If
                cntr += 1
            End If
        Next ctrl
        'tabPage 4 levels scale
        cntr = 131
        ' Page 3: cntr starts at 131 so its offset from 131 picks the table slot; the first 12
        ' text boxes fill OIL_TBL(0) to OIL_TBL(5), and later ones fill TEMP_TBL, alternating
        ' Resistor and Value.
        For Each ctrl As Control In Me.TabControl1.TabPages(3).Controls
            If ctrl.GetType.ToString = "System.Windows.Forms.TextBox" Then
                ' The text is clamped to 0..65535 so it fits 16 bits. The clamped text is written
                ' back to the box. CInt throws on non-numeric text.
                If ctrl.Text.Length > 5 Then
                    ctrl.Text = Math.Min(Math.Max(CDbl(ctrl.Text), 0.0), 65535.0).ToString
                End If
                If Convert.ToInt64(CInt(ctrl.Text)) > 65535 Then
                    ctrl.Text = "65535"
                End If
                If Convert.ToInt64(CInt(ctrl.Text)) < 0 Then
                    ctrl.Text = "0"
                End If
                If cntr >= 131 And cntr <= 142 Then
                    ' Even offsets are resistors and odd offsets the paired value; e.g. cntr 136
                    ' is offset 5, so intCntr is 2 and the box fills OIL_TBL(2).Value.
                    intCntr = CInt(cntr - 131) \ 2
                    If CInt(cntr - 131) Mod 2 = 0 Then
                        OIL_TBL(intCntr).Resistor = formatDataValueReverse(CDbl(ctrl.Text), "0")

                    Else
                        ' Oil values use the "x0.1" format, while oil resistors use "0" and both
                        ' temperature fields pass the number 0 as the format.
                        OIL_TBL(intCntr).Value = formatDataValueReverse(CDbl(ctrl.Text), "x0.1")
                    End If

                ElseIf cntr > 142 Then
                    ' Temperature offsets count from 143; e.g. cntr 146 is offset 3, which gives
                    ' TEMP_TBL(1).Value.
                    intCntr = CInt(cntr - 143) \ 2
                    If CInt(cntr - 143) Mod 2 = 0 Then
                        TEMP_TBL(intCntr).Resistor = formatDataValueReverse(CDbl(ctrl.Text), 0)

                    Else
                        TEMP_TBL(intCntr).Value = formatDataValueReverse(CDbl(ctrl.Text), 0)
                    End If
                End If
                cntr += 1

            End If

        Next ctrl

        ' Page 5 (page index 4 is not read here): text boxes in order, where positions 0 to 4 are
        ' shared and positions from 5 on depend on whether chooseDevice is "307m".
        cntr = 0

        For Each ctrl As Control In Me.TabControl1.TabPages(5).Controls
            If ctrl.GetType.ToString = "System.Windows.Forms.TextBox" Or ctrl.Text.Contains("{TextBoxValidate.TextBoxValidator}") Then
                If cntr = 0 Then
                    ' programTypesOnlyPC supplies the format for this page, indexed by the same
                    ' counter.
                    ExerStartDay = formatDataValueReverse(CDbl(ctrl.Text), programTypesOnlyPC(cntr))
                    cntr += 1
                ElseIf cntr = 1 Then
                    ExerDuration = formatDataValueReverse(CDbl(ctrl.Text), programTypesOnlyPC(cntr))
                    cntr += 1
                ElseIf cntr = 2 Then
                    opmode2_1 = formatDataValueReverse(CDbl(ctrl.Text), programTypesOnlyPC(cntr))
                    ' Only the last binary digit is kept, so opmode2_1 becomes a single bit, and
                    ' OPMODE_2 is rebuilt at once to hold it.
                    cevrilen1Opmode2_1 = LongToBinary(opmode2_1, True)
                    cevrilen2Opmode2_1 = cevrilen1Opmode2_1.Substring(cevrilen1Opmode2_1.Length - 1)
                    opmode2_1 = CByte(cevrilen2Opmode2_1)
                    OPMODE_2 = CByte(Convert.ToInt16(opmode2_7.ToString & opmode2_6.ToString & opmode2_5.ToString & _
                                      opmode2_4.ToString & cevrilen2Opmode2_23.ToString & _
                                      opmode2_1.ToString & opmode2_0.ToString, 2))
                    cntr += 1
                ElseIf cntr = 3 Then
                    opmode3_01 = formatDataValueReverse(CDbl(ctrl.Text), programTypesOnlyPC(cntr))
                    cevrilen1Opmode3_01 = LongToBinary(opmode3_01, True)
                    ' The last two binary digits become the two lowest bits of OPMODE_3, which is
                    ' assembled at the next text box.
                    cevrilen2Opmode3_01 = cevrilen1Opmode3_01.Substring(cevrilen1Opmode3_01.Length - 2)
                    cntr += 1
                ElseIf cntr = 4 Then

                    ' The entered number is multiplied by 100 and then split as a packed value:
                    ' bits 20 and up hold the year, bits 12-19 the month, bits 4-11 the day and
                    ' bits 0-3 the hour. Convert.ToInt64 throws on non-integer text.
                    tmpLastMachHoursMillis = Convert.ToInt64(ctrl.Text) * 100

                    ' The three branches give the same split. The smaller ranges only skip fields
                    ' that would be zero, and those stay 0 because locals start at zero and this
                    ' branch runs once per call.
                    If tmpLastMachHoursMillis >= 1048576 Then
                        ' "\" is integer division here, so each field is truncated rather than
                        ' rounded.
                        tmpLastCompMachHoursYear = tmpLastMachHoursMillis \ 1048576
                        tmpLastCompMachHours = tmpLastMachHoursMillis Mod 1048576
                        tmpLastCompMachHoursMonth = (tmpLastMachHoursMillis - tmpLastCompMachHoursYear * 1048576) \ 4096
                        tmpLastCompMachHours0paired = (tmpLastMachHoursMillis - tmpLastCompMachHoursYear * 1048576) Mod 4096
                        tmpLastCompMachHoursDay = (tmpLastMachHoursMillis - tmpLastCompMachHoursYear * 1048576 - tmpLastCompMachHoursMonth * 4096) \ 16
                        tmpLastCompMachHoursHour = (tmpLastMachHoursMillis - tmpLastCompMachHoursYear * 1048576 - tmpLastCompMachHoursMonth * 4096) Mod 16

                    ElseIf tmpLastMachHoursMillis >= 4096 And tmpLastMachHoursMillis < 1048576 Then
                        ' E.g. text 500 gives 50000: month is 50000 \ 4096 = 12 with remainder
                        ' 848, day is 848 \ 16 = 53, and hour is 848 Mod 16 = 0.
                        tmpLastCompMachHoursMonth = tmpLastMachHoursMillis \ 4096
                        tmpLastCompMachHours0paired = tmpLastMachHoursMillis Mod 4096
                        tmpLastCompMachHoursDay = (tmpLastMachHoursMillis - tmpLastCompMachHoursMonth * 4096) \ 16
                        tmpLastCompMachHoursHour = (tmpLastMachHoursMillis - tmpLastCompMachHoursMonth * 4096) Mod 16
                    ElseIf tmpLastMachHoursMillis < 4096 Then
                        tmpLastCompMachHoursDay = tmpLastMachHoursMillis \ 16
                        tmpLastCompMachHoursHour = tmpLastMachHoursMillis Mod 16
                    End If
                    Tmpx7E = ""

                    ' Mod 16 keeps the hour in 0..15; each pattern has 16 minus hour leading ones
                    ' followed by hour zeros, e.g. hour 3 gives thirteen ones then 000.
                    If tmpLastCompMachHoursHour = 0 Then
                        Tmpx7E = "1111111111111111"
                    End If

                    If tmpLastCompMachHoursHour = 1 Then
                        Tmpx7E = "1111111111111110"
                    End If

                    If tmpLastCompMachHoursHour = 2 Then
                        Tmpx7E = "1111111111111100"
                    End If

                    If tmpLastCompMachHoursHour = 3 Then
                        Tmpx7E = "1111111111111000"
                    End If

                    If tmpLastCompMachHoursHour = 4 Then
                        Tmpx7E = "1111111111110000"
                    End If

                    If tmpLastCompMachHoursHour = 5 Then
                        Tmpx7E = "1111111111100000"
                    End If

                    If tmpLastCompMachHoursHour = 6 Then
                        Tmpx7E = "1111111111000000"
                    End If

                    If tmpLastCompMachHoursHour = 7 Then
                        Tmpx7E = "1111111110000000"
                    End If

                    If tmpLastCompMachHoursHour = 8 Then
                        Tmpx7E = "1111111100000000"
                    End If

                    If tmpLastCompMachHoursHour = 9 Then
                        Tmpx7E = "1111111000000000"
                    End If

                    If tmpLastCompMachHoursHour = 10 Then
                        Tmpx7E = "1111110000000000"
                    End If

                    If tmpLastCompMachHoursHour = 11 Then
                        Tmpx7E = "1111100000000000"
                    End If

                    If tmpLastCompMachHoursHour = 12 Then
                        Tmpx7E = "1111000000000000"
                    End If

                    If tmpLastCompMachHoursHour = 13 Then
                        Tmpx7E = "1110000000000000"
                    End If

                    If tmpLastCompMachHoursHour = 14 Then
                        Tmpx7E = "1100000000000000"
                    End If

                    If tmpLastCompMachHoursHour = 15 Then
                        Tmpx7E = "1000000000000000"
                    End If

                    If tmpLastCompMachHoursHour = 16 Then
                        Tmpx7E = "0000000000000000"
                    End If
                    ' The 16-character pattern is split into two bytes, with the first half in
                    ' HOURS_Byte40; e.g. hour 3 gives 255 and 248, and hour 10 gives 252 and 0.
                    HOURS_Byte40 = Convert.ToInt16(Tmpx7E.Substring(0, 8), 2)
                    HOURS_Byte41 = Convert.ToInt16(Tmpx7E.Substring(8, 8), 2)


                    ' The day, month and year bytes are always written, so a zero field gives a
                    ' zero byte. Convert.ToByte throws
                    ' for values above 255.
                    If tmpLastCompMachHoursDay >= 0 Then
                        ' The divisions above keep day and month within 0..255; only the year can
                        ' exceed a byte, once the packed value reaches 256 × 1048576.
                        HOURS_Byte42 = Convert.ToByte(tmpLastCompMachHoursDay)
                    End If
                    If tmpLastCompMachHoursMonth >= 0 Then
                        HOURS_Byte43 = Convert.ToByte(tmpLastCompMachHoursMonth)
                    End If
                    If tmpLastCompMachHoursYear >= 0 Then
                        HOURS_Byte44 = Convert.ToByte(tmpLastCompMachHoursYear)
                    End If
                    cntr += 1
                    ' All three mode bytes are rebuilt after opmode2_1 and opmode3_01 are read, so
                    ' they carry the page-5 bits; OPMODE_3 is opmode3_7 to opmode3_2 followed by
                    ' the two-character opmode3_01 slice.
                    OPMODE_1 = CByte(Convert.ToInt16(opmode1_7.ToString & opmode1_6.ToString & opmode1_5.ToString & _
                                     opmode1_4.ToString & opmode1_3.ToString & opmode1_2.ToString & _
                                     opmode1_1.ToString & opmode1_0.ToString, 2))
                    OPMODE_2 = CByte(Convert.ToInt16(opmode2_7.ToString & opmode2_6.ToString & opmode2_5.ToString & _
                                    opmode2_4.ToString & cevrilen2Opmode2_23.ToString & _
                                    opmode2_1.ToString & opmode2_0.ToString, 2))
                    OPMODE_3 = CByte(Convert.ToInt16(opmode3_7.ToString & opmode3_6.ToString & opmode3_5.ToString & _
                              opmode3_4.ToString & opmode3_3.ToString & opmode3_2.ToString & _
                              cevrilen2Opmode3_01.ToString, 2))

                ElseIf cntr = 5 And chooseDevice = "307m" Then
                    ' For "307m" the sixth and seventh boxes hold the serial letter as a number
                    ' and the password; for other devices, positions 5 to 8 hold three phone
                    ' numbers and SIID as plain text.
                    SerialLetter = CByte(ctrl.Text)
                    cntr += 1
                ElseIf cntr = 6 And chooseDevice = "307m" Then

                    ' Convert.ToInt32 throws on non-integer text before PASS is split into its two
                    ' bytes.
                    PASS.Value = Convert.ToInt32(ctrl.Text)
                    PASS.LowByte = loByte(PASS.Value)
                    PASS.HighByte = hiByte(PASS.Value)
                    cntr += 1
                ElseIf cntr = 5 And chooseDevice <> "307m" Then
                    TELNO1 = ctrl.Text
                    cntr += 1
                ElseIf cntr = 6 And chooseDevice <> "307m" Then
                    TELNO2 = ctrl.Text
                    cntr += 1
                ElseIf cntr = 7 And chooseDevice <> "307m" Then
                    TELNO3 = ctrl.Text
                    cntr += 1
                ElseIf cntr = 8 And chooseDevice <> "307m" Then
                    SIID = ctrl.Text
                    cntr += 1
                End If
            End If
        Next ctrl

        ' A second pass over page 5 reads only controls whose type name contains "TextBoxValidat",
        ' in order: first the serial letter, then the password. It runs after the first pass, so
        ' its values replace any SerialLetter and PASS set there.
        cntr = 0

        For Each ctrl As Control In Me.TabControl1.TabPages(5).Controls
            If ctrl.GetType.ToString.Contains("TextBoxValidat") Then
                If cntr = 0 Then

                    ' Here the serial letter is the character code of the text, not a number;
                    ' Convert.ToChar throws unless the text is exactly one character, and CByte
                    ' throws for codes above 255.
                    SerialLetter = CByte(AscW(Convert.ToChar(ctrl.Text)))
                    cntr += 1
                ElseIf cntr = 1 Then
                    PASS.Value = Convert.ToInt32(ctrl.Text)
                    PASS.LowByte = loByte(PASS.Value)
                    PASS.HighByte = hiByte(PASS.Value)
                End If
            End If
        Next ctrl
        ' Every device code other than 527, 537, 547, 557 and 543k, including "307m", goes to
        ' overWriteProgramMessage307; the call comes only after all the fields above are written.
        If chooseDevice <> "527" And chooseDevice <> "537" And chooseDevice <> "547" And chooseDevice <> "557" And chooseDevice <> "543k" Then
            overWriteProgramMessage307()
        Else
            overWriteProgramMessage527()
        End If


        Return
    End Sub

End Class
