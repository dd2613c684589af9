' Reads the parameter editor's tab pages back into the form's shared parameter fields, then builds
' the outgoing program message with a routine chosen by device. Each page's controls are walked in
' Controls collection order, and a running counter decides which field each control feeds, so the
' order of controls on every page is part of the contract. Text goes through
' formatDataValueReverse with a per-position type, word values are split with loByte and hiByte,
' and mode bytes are assembled as binary strings parsed by Convert.ToInt16(..., 2). Everything
' sits in one Try block, so the final message call runs only if every earlier step succeeded.
Imports ADODB
Imports System.Math
Imports System.Data.SqlClient
Imports TextBoxValidate

Partial Public Class frmParameters
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes shared fields rather than returning a result. Controls change only on the fourth
    ''' page, where out-of-range text is clamped in place.
    ''' </summary>
    Private Sub restoreParameters307()

        Try

            ' Position counter reused by every loop; in each loop its value selects the field for
            ' the current control.
            Dim i As Int32 = 0
            ' Index into WORKOUT, advanced once per group of four combo boxes on the second page.
            Dim gen2 As Int32 = 0
            Dim giris As Int32 = 0
            Dim hour1 As Int32 = 0, minute1 As Int32 = 0, hour2 As Int32 = 0, minute2 As Int32 = 0

            ' Only exact TextBox controls count on the first page, so position i selects both the
            ' target field and the programTypes(i) format entry. Inserting a text box ahead of
            ' others shifts every later value into the wrong field.
            For Each ctrl As Control In TabControl1.TabPages(0).Controls

                ' Compares the full runtime type name, so subclasses of TextBox do not match here.
                If ctrl.[GetType]().ToString() = "System.Windows.Forms.TextBox" Then

                    If i = 0 Then

                        ' The whole value and its two bytes are kept in step, with loByte and
                        ' hiByte deriving the bytes from the converted value.
                        RATIO.Value = formatDataValueReverse(ctrl.Text, programTypes(i))
                        RATIO.LowByte = loByte(RATIO.Value)
                        RATIO.HighByte = hiByte(RATIO.Value)

                        i = i + 1

                    ElseIf i = 1 Then

                        opmode2_23 = formatDataValueReverse(ctrl.Text, programTypes(i))

                        ' ''''''''''' opmode2   2. ve 3.bitler bul 
                        cevrilen1Opmode2_23 = LongToBinary(opmode2_23, True)
                        ' Keeps the last two characters of the binary text, which are the value's
                        ' two lowest bits. They later fill bits 3 and 2 of OPMODE_2. For example,
                        ' text "110" leaves "10".
                        cevrilen2Opmode2_23 = cevrilen1Opmode2_23.Substring((cevrilen1Opmode2_23.Length) - 2, 2)

                        i = i + 1

                    ElseIf i = 2 Then

                        OVERCURR.Value = formatDataValueReverse(ctrl.Text, programTypes(i))
                        OVERCURR.LowByte = loByte(OVERCURR.Value)
                        OVERCURR.HighByte = hiByte(OVERCURR.Value)
                        i = i + 1

                    ElseIf i = 3 Then

                        EXC_POWER.Value = formatDataValueReverse(ctrl.Text, programTypes(i))
                        EXC_POWER.LowByte = loByte(EXC_POWER.Value)
                        EXC_POWER.HighByte = hiByte(EXC_POWER.Value)
                        i = i + 1

                    ElseIf i = 4 Then

                        ' Positions 4 to 36 map one text box to one scalar field, with no
                        ' processing beyond formatDataValueReverse.
                        MAINS_LOW = formatDataValueReverse(ctrl.Text, programTypes(i))
                        i = i + 1

                    ElseIf i = 5 Then

                        MAINS_HIGH = formatDataValueReverse(ctrl.Text, programTypes(i))
                        i = i + 1

                    ElseIf i = 6 Then

                        GEN_LOW = formatDataValueReverse(ctrl.Text, programTypes(i))
                        i = i + 1

                    ElseIf i = 7 Then

                        GEN_HIGH = formatDataValueReverse(ctrl.Text, programTypes(i))
                        i = i + 1

                    ElseIf i = 8 Then

                        FR_L_STOP = formatDataValueReverse(ctrl.Text, programTypes(i))
                        i = i + 1

                    ElseIf i = 9 Then

                        FR_L_WARN = formatDataValueReverse(ctrl.Text, programTypes(i))
                        i = i + 1

                    ElseIf i = 10 Then

                        FR_H_WARN = formatDataValueReverse(ctrl.Text, programTypes(i))
                        i = i + 1

                    ElseIf i = 11 Then

                        FR_H_STOP = formatDataValueReverse(ctrl.Text, programTypes(i))
                        i = i + 1

                    ElseIf i = 12 Then

                        BAT_LOW = formatDataValueReverse(ctrl.Text, programTypes(i))
                        i = i + 1

                    ElseIf i = 13 Then

                        BAT_WARN = formatDataValueReverse(ctrl.Text, programTypes(i))
                        i = i + 1

                    ElseIf i = 14 Then

                        BAT_STOP = formatDataValueReverse(ctrl.Text, programTypes(i))
                        i = i + 1

                    ElseIf i = 15 Then

                        OIL_WARN = formatDataValueReverse(ctrl.Text, programTypes(i))
                        i = i + 1

                    ElseIf i = 16 Then

                        OIL_STOP = formatDataValueReverse(ctrl.Text, programTypes(i))
                        i = i + 1

                    ElseIf i = 17 Then

                        TEMP_WARN = formatDataValueReverse(ctrl.Text, programTypes(i))
                        i = i + 1

                    ElseIf i = 18 Then

                        TEMP_STOP = formatDataValueReverse(ctrl.Text, programTypes(i))
                        i = i + 1

                    ElseIf i = 19 Then

                        OIL_SENSOR = formatDataValueReverse(ctrl.Text, programTypes(i))
                        i = i + 1

                    ElseIf i = 20 Then

                        TEMP_SENSOR = formatDataValueReverse(ctrl.Text, programTypes(i))
                        i = i + 1

                    ElseIf i = 21 Then

                        VOLT_HYST = formatDataValueReverse(ctrl.Text, programTypes(i))
                        i = i + 1

                    ElseIf i = 22 Then

                        HEAT_TEMP = formatDataValueReverse(ctrl.Text, programTypes(i))
                        i = i + 1

                    ElseIf i = 23 Then

                        HOLDOFF = formatDataValueReverse(ctrl.Text, programTypes(i))
                        i = i + 1

                    ElseIf i = 24 Then

                        OVL_TIMOUT = formatDataValueReverse(ctrl.Text, programTypes(i))
                        i = i + 1

                    ElseIf i = 25 Then

                        FUEL_TIM_OR_OPMODE_5 = formatDataValueReverse(ctrl.Text, programTypes(i))
                        i = i + 1

                    ElseIf i = 26 Then

                        PREH_TIM = formatDataValueReverse(ctrl.Text, programTypes(i))
                        i = i + 1

                    ElseIf i = 27 Then

                        START_TIM = formatDataValueReverse(ctrl.Text, programTypes(i))
                        i = i + 1

                    ElseIf i = 28 Then

                        ST_WT_TIM = formatDataValueReverse(ctrl.Text, programTypes(i))
                        i = i + 1

                    ElseIf i = 29 Then

                        HEAT_TIM = formatDataValueReverse(ctrl.Text, programTypes(i))
                        i = i + 1

                    ElseIf i = 30 Then

                        LINE_TIM = formatDataValueReverse(ctrl.Text, programTypes(i))
                        i = i + 1

                    ElseIf i = 31 Then

                        COOL_TIM = formatDataValueReverse(ctrl.Text, programTypes(i))
                        i = i + 1

                    ElseIf i = 32 Then

                        GC_TIM = formatDataValueReverse(ctrl.Text, programTypes(i))
                        i = i + 1

                    ElseIf i = 33 Then

                        MC_TIM = formatDataValueReverse(ctrl.Text, programTypes(i))
                        i = i + 1

                    ElseIf i = 34 Then

                        STOP_TIM = formatDataValueReverse(ctrl.Text, programTypes(i))
                        i = i + 1

                    ElseIf i = 35 Then

                        STARTS = formatDataValueReverse(ctrl.Text, programTypes(i))
                        i = i + 1

                    ElseIf i = 36 Then

                        HORN_TIM = formatDataValueReverse(ctrl.Text, programTypes(i))
                        i = i + 1

                    ElseIf i = 37 Then

                        ' opmode1_0 to opmode1_6 each supply one character of the OPMODE_1 binary
                        ' string. A value other than 0 or 1 makes the base-2 parse fail, and the
                        ' outer handler catches that.
                        opmode1_0 = formatDataValueReverse(ctrl.Text, programTypes(i))
                        ' ''''''''''' opmode1 1 2 3 4 5 6 7   bul 
                        i = i + 1

                    ElseIf i = 38 Then

                        opmode1_2 = formatDataValueReverse(ctrl.Text, programTypes(i))
                        ''''''''''''''''''''' opmode1 1 2 3 4 5 6 7   bul 
                        i = i + 1

                    ElseIf i = 39 Then

                        opmode1_3 = formatDataValueReverse(ctrl.Text, programTypes(i))
                        ' ''''''''''' opmode1 1 2 3 4 5 6 7   bul 
                        i = i + 1

                    ElseIf i = 40 Then

                        opmode1_4 = formatDataValueReverse(ctrl.Text, programTypes(i))
                        ' ''''''''''' opmode1 1 2 3 4 5 6 7   bul 
                        i = i + 1

                    ElseIf i = 41 Then

                        opmode1_5 = formatDataValueReverse(ctrl.Text, programTypes(i))
                        ' ''''''''''' opmode1 1 2 3 4 5 6 7   bul 
                        i = i + 1

                    ElseIf i = 42 Then

                        opmode1_6 = formatDataValueReverse(ctrl.Text, programTypes(i))
                        ' Bit 7 is not read from the page. getNthBit takes it from the current
                        ' OPMODE_1, so the existing bit 7 carries into the rebuilt byte.
                        opmode1_7 = getNthBit(OPMODE_1, 7, 0) '   bul 
                        i = i + 1

                    ElseIf i = 43 Then

                        ' Becomes the lowest character of the OPMODE_2 string.
                        opmode2_0 = formatDataValueReverse(ctrl.Text, programTypes(i))
                        i = i + 1

                    ElseIf i = 44 Then

                        SERV_HOURS = formatDataValueReverse(ctrl.Text, programTypes(i))
                        i = i + 1

                    ElseIf i = 45 Then

                        SERV_PER = formatDataValueReverse(ctrl.Text, programTypes(i))
                        i = i + 1

                    ElseIf i = 46 Then

                        CLK_ADJ = formatDataValueReverse(ctrl.Text, programTypes(i))
                        i = i + 1

                    ElseIf i = 47 Then

                        ' Once the last page-one bit is known, OPMODE_1 is rebuilt from eight
                        ' characters, bit 7 first. For example, 0,1,0,0,0,0,1,1 gives "01000011",
                        ' which is 67.
                        opmode1_1 = formatDataValueReverse(ctrl.Text, "1")
                        OPMODE_1 = Convert.ToInt16(opmode1_7.ToString() + opmode1_6.ToString() + opmode1_5.ToString() + opmode1_4.ToString() + opmode1_3.ToString() + opmode1_2.ToString() + opmode1_1.ToString() + opmode1_0.ToString(), 2)

                        ' opmode2_7 to opmode2_4 are not set in this method, so their current
                        ' values are reused. opmode2_1 also keeps its prior value until the sixth
                        ' page updates it and OPMODE_2 is rebuilt there.
                        OPMODE_2 = Convert.ToInt16(opmode2_7.ToString() + opmode2_6.ToString() + opmode2_5.ToString() + opmode2_4.ToString() + cevrilen2Opmode2_23.ToString() + opmode2_1.ToString() + opmode2_0.ToString(), 2)
                        i = i + 1

                    ElseIf i = 48 Then

                        ' i is not advanced here, so every further text box on the page lands in
                        ' this branch and the last one wins.
                        opmode1_1 = formatDataValueReverse(ctrl.Text, programTypes(i))
                        OPMODE_1 = Convert.ToInt16(opmode1_7.ToString() + opmode1_6.ToString() + opmode1_5.ToString() + opmode1_4.ToString() + opmode1_3.ToString() + opmode1_2.ToString() + opmode1_1.ToString() + opmode1_0.ToString(), 2)
                        OPMODE_2 = Convert.ToInt16(opmode2_7.ToString() + opmode2_6.ToString() + opmode2_5.ToString() + opmode2_4.ToString() + cevrilen2Opmode2_23.ToString() + opmode2_1.ToString() + opmode2_0.ToString(), 2)

                    End If

                End If

            Next

            i = 0
            gen2 = 0
            ' On the second page, text boxes are matched but ignored, so only combo boxes advance
            ' i. Each four boxes (hour, minute, hour, minute) fill one WORKOUT entry.
            For Each ctrl As Control In TabControl1.TabPages(1).Controls

                If ctrl.[GetType]().ToString() = "System.Windows.Forms.TextBox" Then

                ElseIf ctrl.[GetType]().ToString() = "System.Windows.Forms.ComboBox" Then

                    Dim cmbox As ComboBox = ctrl

                    If (i Mod 4 = 0) Then
                        ' Turns the hour index into (index + 1) * 6. For example, index 2 gives
                        ' 18.
                        hour1 = (cmbox.SelectedIndex + 1) * 6

                    ElseIf (i Mod 4 = 1) Then
                        minute1 = cmbox.SelectedIndex

                    ElseIf (i Mod 4 = 2) Then

                        hour2 = (cmbox.SelectedIndex + 1) * 6

                    ElseIf (i Mod 4 = 3) Then

                        minute2 = cmbox.SelectedIndex

                    End If

                    If (i Mod 4 = 1) Then

                        ' After the second box of a group, the hour and minute are added into the
                        ' low byte. For example, hour index 1 (12) with minute index 5 gives 17.
                        ' The high byte is written after the fourth box, and then gen2 moves to
                        ' the next entry.
                        WORKOUT(gen2).LowByte = hour1 + minute1

                    ElseIf (i Mod 4 = 3) Then

                        WORKOUT(gen2).HighByte = hour2 + minute2
                        gen2 = gen2 + 1

                    End If

                    i = i + 1
                End If

            Next

            ' Binary pieces of one INDEF word, collected across six consecutive combo boxes.
            Dim str1 As String = ""
            Dim str2 As String = ""
            Dim str3 As String = ""
            Dim str4 As String = ""
            Dim str5 As String = ""
            Dim str6 As String = ""

            i = 0
            ' The first 48 combo boxes form INDEF(0) to INDEF(7), six boxes each. Any further
            ' combo boxes go to RELAY_CNF, starting at index 0.
            For Each ctrl As Control In TabControl1.TabPages(2).Controls  'Tab relay control.---------- Relay , Indef  byte-ları doldur! ------

                If (ctrl.[GetType]().ToString() = "System.Windows.Forms.ComboBox") Then

                    Dim cmbox As ComboBox = ctrl
                    If i < 48 Then

                        If (i Mod 6 = 0) Then

                            ' Padding with zeros and keeping the last two characters always yields
                            ' exactly two digits, so str1 fills bits 1 and 0 of the word.
                            str1 = "000" & cBIN(cmbox.SelectedIndex)
                            str1 = str1.Substring(str1.Length - 2, 2)

                        ElseIf (i Mod 6 = 1) Then

                            str2 = "000" & cBIN(cmbox.SelectedIndex)
                            str2 = str2.Substring(str2.Length - 2, 2)

                        ElseIf (i Mod 6 = 2) Then

                            ' str3 to str6 are used as cBIN returns them, so their bit widths
                            ' follow its output, while str1 and str2 stay fixed at the low end.
                            str3 = cBIN(cmbox.SelectedIndex)

                        ElseIf (i Mod 6 = 3) Then

                            str4 = cBIN(cmbox.SelectedIndex)

                        ElseIf (i Mod 6 = 4) Then

                            str5 = cBIN(cmbox.SelectedIndex)

                        ElseIf (i Mod 6 = 5) Then

                            str6 = cBIN(cmbox.SelectedIndex)

                            ' On the sixth box of a group, the pieces are joined with str6 highest
                            ' and parsed base 2. i \ 6 picks the entry, so i = 5 gives 0 and i =
                            ' 11 gives 1.
                            INDEF(i \ 6) = Convert.ToInt16(str6 & str5 & str4 & str3 & str2 & str1, 2)
                        End If

                    Else
                        ' Box 48 fills RELAY_CNF(0), box 49 fills RELAY_CNF(1), and so on.
                        RELAY_CNF(i - 48) = cmbox.SelectedIndex
                    End If
                    i = i + 1

                End If

            Next

            ' Starting at 131 makes i 131 to 142 cover OIL_TBL (six resistor/value pairs) and i
            ' from 143 cover TEMP_TBL. For example, i = 136 gives j = 2 with an odd offset, so it
            ' fills OIL_TBL(2).Value.
            i = 131

            For Each ctrl As Control In TabControl1.TabPages(3).Controls  ' oilTable temp Table

                If ctrl.[GetType]().ToString() = "System.Windows.Forms.TextBox" Then

                    ' Clamps the box text in place before conversion: it keeps the last five
                    ' characters and limits the number to 0 to 65535. Non-numeric text makes CInt
                    ' throw, which the outer handler reports.
                    If ctrl.Text.Length > 5 Then ctrl.Text = ctrl.Text.Substring(ctrl.Text.Length - 5, 5)
                    If Convert.ToInt64(CInt(ctrl.Text)) > 65535 Then ctrl.Text = "65535"
                    If Convert.ToInt64(CInt(ctrl.Text)) < 0 Then ctrl.Text = "0"

                    Dim j As Int32

                    If i >= 131 And i <= 142 Then

                        j = (i - 131) \ 2

                        If (i - 131) Mod 2 = 0 Then

                            ' Even offsets within a pair are resistors and odd offsets are values.
                            ' Oil values use format "x0.1", while the temperature table uses 0 for
                            ' both parts.
                            OIL_TBL(j).Resistor = formatDataValueReverse(ctrl.Text, 0)
                        Else
                            OIL_TBL(j).Value = formatDataValueReverse(ctrl.Text, "x0.1")
                        End If

                    ElseIf i > 142 Then


                        j = (i - 143) \ 2

                        If (i - 143) Mod 2 = 0 Then

                            TEMP_TBL(j).Resistor = formatDataValueReverse(ctrl.Text, 0)
                        Else
                            TEMP_TBL(j).Value = formatDataValueReverse(ctrl.Text, 0)

                        End If

                    End If

                    i = i + 1

                End If

            Next
            i = 0
            ' Sixth page (index 5). Position i selects the field and the matching
            ' programTypesOnlyPC entry.
            For Each ctrl As Control In TabControl1.TabPages(5).Controls

                If (ctrl.[GetType]().ToString() = "System.Windows.Forms.TextBox") Or ctrl.Text.Contains("{TextBoxValidate.TextBoxValidator}") Then

                    If i = 0 Then
                        ExerStartDay = formatDataValueReverse(ctrl.Text, programTypesOnlyPC(i))
                        i = i + 1
                    ElseIf i = 1 Then
                        ExerDuration = formatDataValueReverse(ctrl.Text, programTypesOnlyPC(i))
                        i = i + 1
                    ElseIf i = 2 Then
                        opmode2_1 = formatDataValueReverse(ctrl.Text, programTypesOnlyPC(i))
                        ' ''''''''''' opmode2   1. biti bul 
                        cevrilen1Opmode2_1 = LongToBinary(opmode2_1, True)
                        ' Keeps only the lowest bit of the entered value, so 3 ("11") becomes 1.
                        ' OPMODE_2 is then rebuilt with that bit in position 1.
                        cevrilen2Opmode2_1 = cevrilen1Opmode2_1.Substring((cevrilen1Opmode2_1.Length) - 1, 1)
                        opmode2_1 = CByte(cevrilen2Opmode2_1)

                        OPMODE_2 = Convert.ToInt16(opmode2_7.ToString() + opmode2_6.ToString() + opmode2_5.ToString() + opmode2_4.ToString() + cevrilen2Opmode2_23.ToString() + cevrilen2Opmode2_1.ToString() + opmode2_0.ToString(), 2)

                        i = i + 1
                    ElseIf i = 3 Then

                        ''''''''''' opmode3 0 ve 1. bit bul 
                        opmode3_01 = formatDataValueReverse(ctrl.Text, programTypesOnlyPC(i))

                        ' ''''''''''' opmode3   0. ve 1.biti bul 
                        cevrilen1Opmode3_01 = LongToBinary(opmode3_01, True)
                        ' The last two binary characters later form bits 1 and 0 of OPMODE_3.
                        cevrilen2Opmode3_01 = cevrilen1Opmode3_01.Substring((cevrilen1Opmode3_01.Length) - 2, 2)

                        ' Skips position 4, so the next matching box is handled as position 5.
                        i = i + 2

                    ElseIf i = 5 And chooseDevice = "307m" Then

                        SerialLetter = ctrl.Text

                        i = i + 1

                    ElseIf i = 6 And chooseDevice = "307m" Then

                        ' Convert.ToInt32 throws on non-numeric text, which aborts the rest of the
                        ' method through the outer handler.
                        PASS.Value = Convert.ToInt32(ctrl.Text)
                        PASS.LowByte = loByte(PASS.Value)
                        PASS.HighByte = hiByte(PASS.Value)
                        i = i + 1

                    ElseIf i = 5 And chooseDevice <> "307m" Then

                        TELNO1 = ctrl.Text
                        i = i + 1

                    ElseIf i = 6 And chooseDevice <> "307m" Then

                        TELNO2 = ctrl.Text
                        i = i + 1

                    ElseIf i = 7 And chooseDevice <> "307m" Then

                        TELNO3 = ctrl.Text
                        i = i + 1

                    ElseIf i = 8 And chooseDevice <> "307m" Then

                        SIID = ctrl.Text
                        i = i + 1

                    End If

                ElseIf ctrl.[GetType]().ToString() = "System.Windows.Forms.NumericUpDown" AndAlso giris = 0 Then

                    Dim altinciKisimText As Int64
                    Dim nmrctrl As NumericUpDown

                    Try

                        nmrctrl = ctrl
                        ' Scales the control value by 100 into a whole number. If the conversion
                        ' fails, 0 is used.
                        altinciKisimText = CLng(nmrctrl.Value * 100)

                    Catch ex As Exception
                        altinciKisimText = 0
                    End Try

                    Dim bayt As Int32, PPPP As Double, bayt2 As Int32, PPT As Double, bayt3 As Int32, PP As Double
                    ' Splits the number into fields: bayt = value \ 2^20, bayt2 = the next eight
                    ' bits, bayt3 = bits 4 to 11, and PP = the low four bits. For example, 1234567
                    ' gives bayt 1, bayt2 45, bayt3 104 and PP 7.
                    If altinciKisimText >= 1048576 Then
                        bayt = altinciKisimText \ 1048576
                        PPPP = altinciKisimText Mod 1048576

                        bayt2 = (altinciKisimText - bayt * 1048576) \ 4096
                        PPT = (altinciKisimText - bayt * 1048576) Mod 4096

                        bayt3 = (altinciKisimText - bayt * 1048576 - bayt2 * 4096) \ 16
                        PP = (altinciKisimText - bayt * 1048576 - bayt2 * 4096) Mod 16

                    ElseIf altinciKisimText >= 4096 And altinciKisimText < 1048576 Then

                        bayt2 = altinciKisimText \ 4096
                        PPT = (altinciKisimText Mod 4096)

                        bayt3 = (altinciKisimText - bayt2 * 4096) \ 16
                        PP = (altinciKisimText - bayt2 * 4096) Mod 16

                    ElseIf altinciKisimText < 4096 Then

                        bayt3 = altinciKisimText \ 16

                        PP = altinciKisimText Mod 16

                    End If

                    Dim mesaj1text As String = ""
                    ' mesaj1text holds 16 - PP ones followed by PP zeros, so PP = 7 gives
                    ' "1111111110000000".
                    If PP = 0 Then
                        mesaj1text = "1111111111111111"
                    End If
                    If PP = 1 Then
                        mesaj1text = "1111111111111110"
                    End If
                    If PP = 2 Then
                        mesaj1text = "1111111111111100"
                    End If
                    If PP = 3 Then
                        mesaj1text = "1111111111111000"
                    End If
                    If PP = 4 Then
                        mesaj1text = "1111111111110000"
                    End If
                    If PP = 5 Then
                        mesaj1text = "1111111111100000"
                    End If
                    If PP = 6 Then
                        mesaj1text = "1111111111000000"
                    End If
                    If PP = 7 Then
                        mesaj1text = "1111111110000000"
                    End If
                    If PP = 8 Then
                        mesaj1text = "1111111100000000"
                    End If
                    If PP = 9 Then
                        mesaj1text = "1111111000000000"
                    End If
                    If PP = 10 Then
                        mesaj1text = "1111110000000000"
                    End If
                    If PP = 11 Then
                        mesaj1text = "1111100000000000"
                    End If
                    If PP = 12 Then
                        mesaj1text = "1111000000000000"
                    End If
                    If PP = 13 Then
                        mesaj1text = "1110000000000000"
                    End If
                    If PP = 14 Then
                        mesaj1text = "1100000000000000"
                    End If
                    If PP = 15 Then
                        mesaj1text = "1000000000000000"
                    End If
                    If PP = 16 Then
                        mesaj1text = "0000000000000000"
                    End If

                    ' The first eight characters go to HOURS_Byte41 and the last eight to
                    ' HOURS_Byte40. For PP = 7 these are 255 and 128.
                    HOURS_Byte41 = Convert.ToInt16(mesaj1text.Substring(0, 8), 2)
                    HOURS_Byte40 = Convert.ToInt16(mesaj1text.Substring(8, 8), 2)

                    ' bayt3, bayt2 and bayt land in HOURS_Byte42, HOURS_Byte43 and HOURS_Byte44,
                    ' and values not above zero are stored as 0.
                    If bayt3 > 0 Then
                        HOURS_Byte42 = bayt3
                    Else
                        HOURS_Byte42 = 0
                    End If

                    If bayt2 > 0 Then
                        HOURS_Byte43 = bayt2
                    Else
                        HOURS_Byte43 = 0
                    End If

                    If bayt > 0 Then
                        HOURS_Byte44 = bayt
                    Else
                        HOURS_Byte44 = 0
                    End If

                    ' ''''''''''' opmode1 1 2 3 4 5 6 7   bul 
                    OPMODE_1 = Convert.ToInt16(opmode1_7.ToString() + opmode1_6.ToString() + opmode1_5.ToString() + opmode1_4.ToString() + opmode1_3.ToString() + opmode1_2.ToString() + opmode1_1.ToString() + opmode1_0.ToString(), 2)
                    OPMODE_2 = Convert.ToInt16(opmode2_7.ToString() + opmode2_6.ToString() + opmode2_5.ToString() + opmode2_4.ToString() + cevrilen2Opmode2_23.ToString() + opmode2_1.ToString() + opmode2_0.ToString(), 2)
                    ' OPMODE_3 bits 7 to 2 come from fields not set in this method. Its low two
                    ' bits come from the sixth-page entry at position 3.
                    OPMODE_3 = Convert.ToInt16(opmode3_7.ToString() + opmode3_6.ToString() + opmode3_5.ToString() + opmode3_4.ToString() + opmode3_3.ToString() + opmode3_2.ToString() + cevrilen2Opmode3_01.ToString(), 2)

                End If

            Next
            '//////////////////////////////////////////////////////////////////////////////////////////////
            i = 0
            ' A second pass over the same page picks up the validator boxes, which the exact
            ' TextBox comparison above did not match by type. Values set here override the first
            ' pass.
            For Each ctrl As Control In TabControl1.TabPages(5).Controls

                If ctrl.GetType().ToString().Contains("TextBoxValidat") Then

                    If i = 0 Then

                        ' Convert.ToChar needs text of exactly one character. SerialLetter then
                        ' receives that character's code.
                        SerialLetter = AscW(Convert.ToChar(ctrl.Text))
                        i = i + 1

                    ElseIf i = 1 Then

                        PASS.Value = Convert.ToInt32(ctrl.Text)
                        PASS.LowByte = loByte(PASS.Value)
                        PASS.HighByte = hiByte(PASS.Value)

                    End If

                End If

            Next
            '//////////////////////////////////////////////////////////////////////////////////

            If chooseDevice <> "527" And chooseDevice <> "537" And chooseDevice <> "547" And chooseDevice <> "557" And chooseDevice <> "543k" Then '1 nisan 2014
                ' Devices "527", "537", "547", "557" and "543k" use the 527 message builder, and
                ' every other value, including "307m", uses the 307 builder.
                overWriteProgramMessage307()

            Else
                overWriteProgramMessage527()

            End If

        Catch exp As Exception
            ' Any exception skips the remaining steps, including the message build, and shows the
            ' full exception text. Fields assigned before the failure keep their new values.
            MessageBox.Show("Restore307Parameters() : --->" + exp.ToString)

        End Try

    End Sub

End Class
