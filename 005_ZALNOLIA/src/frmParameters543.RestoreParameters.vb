' Reads the text boxes and combo boxes on tab pages 0 to 6 of TabControl1 and stores their values
' in shared variables, which are read back here and elsewhere. A control's target variable depends
' only on its position among controls of the same type on its page, counted in the order the
' page's Controls collection returns them. Reordering or adding controls therefore silently
' changes which variable each one feeds. Bits and small fields gathered on pages 0 and 2 are
' packed into OPMODE_1 to FUEL_TIM_OR_OPMODE_5 while the first text box of page 6 is handled, so
' those pages must be read first. Page 0 also builds Sender_Fail0, page 3 fills WORKOUT, page 4
' fills OIL_TBL and TEMP_TBL, and page 5 fills INDEF_547, INDEF and RELAY_CNF. After every page is
' read, overWriteProgramMessage527 is called.
Imports ZALNOLIA.modFunctions
Partial Public Class frmParameters543
    Inherits Form

    'This function moves parameters from form fields to their corresponding linked variables

    Private Sub restoreParameters()
        ' These hold binary-digit fragments for page 5. Each group of seven combo boxes fills them
        ' in turn, and the group's seventh box joins them into one INDEF entry.
        Dim CNFBits14_20, CNFBits21_27, CNFBits28_34, CNFBits35_41, CNFBits42_48, CNFBits49_55 As String
        Dim flag As Boolean
        Dim CNFBits7_13 As String
        Dim ctrl As Control
        Dim cbox As ComboBox
        Dim tempFuelLevSndFault As String
        ' index8_13, index0_5, index14_20 and index14_20_ hold the four selections of one page-3
        ' combo group until they are summed into a WORKOUT entry. count1 is the index of that
        ' entry.
        Dim count, count1, index8_13, index0_5, index14_20, index14_20_ As Integer
        ' temp, tempSndFault_, tempFuelLevSndFault and index0_5_ all start as "00". Each is then a
        ' valid two-digit field of Sender_Fail0 even when its text box is never read.
        Dim temp As String = "00"
        Dim index0_5_ As String
        Dim index8_13_ As Integer
        Dim tempSndFault_ As String = "00"
        tempFuelLevSndFault = "00"
        index0_5_ = "00"
        CNFBits7_13 = "00"
        flag = False
        count = 0
        index8_13_ = 0

        ' Page 0: count numbers only the plain text boxes, so the Nth text box on this page always
        ' feeds the Nth variable below.
        For Each ctrl In Me.TabControl1.TabPages(0).Controls

            ' The test compares exact type names, so only plain TextBox controls match. Labels and
            ' other controls are skipped and do not advance count.
            If (ctrl.GetType.ToString() = "System.Windows.Forms.TextBox") Then
                If count = 0 Then lcd_contrast = formatDataValueReverse(ctrl.Text, "1")
                If count = 1 Then secondaryLang = formatDataValueReverse(ctrl.Text, "1")
                If count = 2 Then opmode1_4 = formatDataValueReverse(ctrl.Text, "1")
                ' The last two characters of LongToBinary's result are kept in
                ' cevrilen2Opmode4_67, which later supplies bits 7 and 6 of OPMODE_4.
                If count = 3 Then opmode4_67 = formatDataValueReverse(ctrl.Text, "1") : cevrilen1Opmode4_67 = LongToBinary(opmode4_67, True) : cevrilen2Opmode4_67 = cevrilen1Opmode4_67.Substring(cevrilen1Opmode4_67.Length - 2, 2)
                If count = 4 Then HOLDOFF = formatDataValueReverse(ctrl.Text, "1")
                If count = 5 Then HORN_TIM = formatDataValueReverse(ctrl.Text, "1")
                If count = 6 Then opmode1_7 = formatDataValueReverse(ctrl.Text, "1")
                If count = 7 Then opmode1_2 = formatDataValueReverse(ctrl.Text, "1")
                If count = 8 Then opmode1_5 = formatDataValueReverse(ctrl.Text, "1")
                If count = 9 Then ExerStartDay = formatDataValueReverse(ctrl.Text, "1")
                ' ExerDuration is the only page-0 field passed the "x10" scale; every other field
                ' here uses "1".
                If count = 10 Then ExerDuration = formatDataValueReverse(ctrl.Text, "x10")
                ' Only the last character is kept, so this field supplies a single bit, bit 1, of
                ' OPMODE_2.
                If count = 11 Then opmode2_1 = formatDataValueReverse(ctrl.Text, "1") : cevrilen1Opmode2_1 = LongToBinary(opmode2_1, True) : cevrilen2Opmode2_1 = cevrilen1Opmode2_1.Substring(cevrilen1Opmode2_1.Length - 1, 1)
                ' The last two characters become bits 1 and 0 of OPMODE_3.
                If count = 12 Then opmode3_01 = formatDataValueReverse(ctrl.Text, "1") : cevrilen1Opmode3_01 = LongToBinary(opmode3_01, True) : cevrilen2Opmode3_01 = cevrilen1Opmode3_01.Substring(cevrilen1Opmode3_01.Length - 2, 2)
                If count = 13 Then opmode4_0 = formatDataValueReverse(ctrl.Text, "1")
                If count = 14 Then opmode2_0 = formatDataValueReverse(ctrl.Text, "1")
                If count = 15 Then opmode2_6 = formatDataValueReverse(ctrl.Text, "1")
                If count = 16 Then opmode2_7 = formatDataValueReverse(ctrl.Text, "1")
                If count = 17 Then MOD_ADDRESS = formatDataValueReverse(ctrl.Text, "1")
                If count = 18 Then opmode4_4 = formatDataValueReverse(ctrl.Text, "1")
                If count = 19 Then opmode4_5 = formatDataValueReverse(ctrl.Text, "1")
                If count = 20 Then MAX_RUNTIM = formatDataValueReverse(ctrl.Text, "1")
                If count = 21 Then CLK_ADJ = formatDataValueReverse(ctrl.Text, "1")
                If count = 22 Then VOLT_HYST = formatDataValueReverse(ctrl.Text, "1")
                If count = 23 Then opmode2_5 = formatDataValueReverse(ctrl.Text, "1")
                If count = 24 Then crank_teeth_count = formatDataValueReverse(ctrl.Text, "1")
                If count = 25 Then opmode4_1 = formatDataValueReverse(ctrl.Text, "1")
                If count = 26 Then fuel_pump_low_lim = formatDataValueReverse(ctrl.Text, "1")
                If count = 27 Then fuel_pump_high_lim = formatDataValueReverse(ctrl.Text, "1")

                ' On device "543", boxes 28 to 30 each produce a two-digit field. A value of 0 or
                ' 1 is prefixed with "0" to give "00" or "01". Any other value keeps the last two
                ' characters of LongToBinary's result. This box fills the highest field of
                ' Sender_Fail0.
                If count = 28 _
                Then
                    If OSChooseDevice = "543" _
                    Then
                        OilPressSndFault = formatDataValueReverse(ctrl.Text, "1")
                        If (OilPressSndFault = 0 Or OilPressSndFault = 1) _
                        Then
                            temp = "0" & OilPressSndFault
                        Else
                            temp = LongToBinary(OilPressSndFault, True)
                            temp = temp.Substring(temp.Length - 2, 2)
                        End If
                    End If
                End If
                ' The same two-digit rule applies here. This field fills bits 3 and 2 of
                ' Sender_Fail0.
                If count = 29 _
                Then
                    If OSChooseDevice = "543" _
                    Then
                        TempSndFault = formatDataValueReverse(ctrl.Text, "1")
                        If (TempSndFault = 0 Or TempSndFault = 1) _
                        Then
                            tempSndFault_ = "0" & TempSndFault
                        Else
                            tempSndFault_ = LongToBinary(TempSndFault, True)
                            tempSndFault_ = tempSndFault_.Substring(tempSndFault_.Length - 2, 2)
                        End If
                    End If
                End If

                ' The same two-digit rule applies here. This field fills bits 5 and 4 of
                ' Sender_Fail0.
                If count = 30 _
                Then
                    If OSChooseDevice = "543" _
                    Then
                        FuelLevSndFault = formatDataValueReverse(ctrl.Text, "1")
                        If (FuelLevSndFault = 0 Or FuelLevSndFault = 1) _
                        Then
                            tempFuelLevSndFault = "0" & FuelLevSndFault
                        Else
                            tempFuelLevSndFault = LongToBinary(FuelLevSndFault, True)
                            tempFuelLevSndFault = tempFuelLevSndFault.Substring(tempFuelLevSndFault.Length - 2, 2)
                        End If
                    End If
                End If
                If count = 31 Then opmode5_5 = formatDataValueReverse(ctrl.Text, "1")
                If count = 32 Then opmode5_6 = formatDataValueReverse(ctrl.Text, "1")
                If count = 33 Then opmode5_4 = formatDataValueReverse(ctrl.Text, "1")

                ' Sender_Fail0 is rebuilt after each text box, so its final value includes all
                ' three fields read above. The fields are laid out, highest first, as oil
                ' pressure, fuel level, temperature, then index0_5_. index0_5_ stays "00" in this
                ' method. For example, "01" + "10" + "00" + "00" is binary 01100000, which is 96.
                ' On other devices every field stays "00", giving 0.
                Sender_Fail0 = Convert.ToInt16(temp + tempFuelLevSndFault + tempSndFault_ + index0_5_, 2)

                ' The counter moves on after every text box on every device. On devices other
                ' than "543", boxes 28 to 30 are counted but not read.
                count = count + 1
            End If
        Next

        count = 0

        ' Page 1 is read the same positional way.
        For Each ctrl In Me.TabControl1.TabPages(1).Controls()
            ' This page tests with Contains rather than an exact match, so any type whose name
            ' includes the TextBox name also counts.
            If (ctrl.GetType.ToString().Contains("System.Windows.Forms.TextBox")) Then
                ' RATIO keeps the value and also splits it into bytes with loByte and hiByte. CInt
                ' rounds the value to a whole number first, taking .5 to the nearest even number,
                ' before the split. OVERCURR, EXC_POWER and SC_OVERCURR follow the same pattern.
                If count = 0 Then : RATIO.Value = formatDataValueReverse(ctrl.Text, "1") : RATIO.LowByte = loByte(CInt(RATIO.Value)) : RATIO.HighByte = hiByte(CInt(RATIO.Value))
                End If
                If count = 1 Then : OVERCURR.Value = formatDataValueReverse(ctrl.Text, "1") : OVERCURR.LowByte = loByte(CInt(OVERCURR.Value)) : OVERCURR.HighByte = hiByte(CInt(OVERCURR.Value))
                End If
                If count = 2 Then : EXC_POWER.Value = formatDataValueReverse(ctrl.Text, "1") : EXC_POWER.LowByte = loByte(CInt(EXC_POWER.Value)) : EXC_POWER.HighByte = hiByte(CInt(EXC_POWER.Value))
                End If
                If count = 3 Then OVL_TIMOUT = formatDataValueReverse(ctrl.Text, "1")
                ' The mains and secondary voltage limits pass the "x2" scale to
                ' formatDataValueReverse.
                If count = 4 Then MAINS_LOW = formatDataValueReverse(ctrl.Text, "x2")
                If count = 5 Then MAINS_HIGH = formatDataValueReverse(ctrl.Text, "x2")
                If count = 6 Then Mains_Freq_Low = formatDataValueReverse(ctrl.Text, "1")
                If count = 7 Then Mains_Freq_High = formatDataValueReverse(ctrl.Text, "1")
                If count = 8 Then GEN_LOW = formatDataValueReverse(ctrl.Text, "x2")
                ' GEN_LOW_Warning, GEN_HIGH_Warning and GEN_HIGH are read with scale "1" and then
                ' divided with "/". That is floating division, so an odd input such as 231 gives
                ' 115.5 before it is stored in the target variable's type.
                If count = 9 Then GEN_LOW_Warning = formatDataValueReverse(ctrl.Text, "1") / 2
                If count = 10 Then GEN_HIGH_Warning = formatDataValueReverse(ctrl.Text, "1") / 2
                If count = 11 Then GEN_HIGH = formatDataValueReverse(ctrl.Text, "1") / 2
                ' The three battery thresholds use the "x0.2" scale.
                If count = 12 Then BAT_LOW = formatDataValueReverse(ctrl.Text, "x0.2")
                If count = 13 Then BAT_WARN = formatDataValueReverse(ctrl.Text, "x0.2")
                If count = 14 Then BAT_STOP = formatDataValueReverse(ctrl.Text, "x0.2")
                If count = 15 Then LINE_TIM = formatDataValueReverse(ctrl.Text, "x0.5")
                If count = 16 Then GC_TIM = formatDataValueReverse(ctrl.Text, "1")
                If count = 17 Then MC_TIM = formatDataValueReverse(ctrl.Text, "1")
                If count = 18 Then opmode4_2 = formatDataValueReverse(ctrl.Text, "1")
                If count = 19 Then shed_low = formatDataValueReverse(ctrl.Text, "1")
                If count = 20 Then shed_high = formatDataValueReverse(ctrl.Text, "1")
                If count = 21 Then opmode4_3 = formatDataValueReverse(ctrl.Text, "1")
                If count = 22 Then : SC_OVERCURR.Value = formatDataValueReverse(ctrl.Text, "1") : SC_OVERCURR.LowByte = loByte(CInt(SC_OVERCURR.Value)) : SC_OVERCURR.HighByte = hiByte(CInt(SC_OVERCURR.Value))
                End If
                If count = 23 Then sec_mains_low = formatDataValueReverse(ctrl.Text, "x2")
                If count = 24 Then sec_mains_high = formatDataValueReverse(ctrl.Text, "x2")
                If count = 25 Then sec_main_low_freq = formatDataValueReverse(ctrl.Text, "x1")
                If count = 26 Then sec_main_high_freq = formatDataValueReverse(ctrl.Text, "x1")
                If count = 27 Then sec_genset_low_volt_shut = formatDataValueReverse(ctrl.Text, "x2")
                If count = 28 Then sec_gen_low_volt_warn = formatDataValueReverse(ctrl.Text, "x2")
                If count = 29 Then sec_gen_high_volt_warn = formatDataValueReverse(ctrl.Text, "x2")
                If count = 30 Then sec_genset_high_volt_shut = formatDataValueReverse(ctrl.Text, "x2")

                count = count + 1
            End If

        Next

        count = 0

        ' Page 2 maps engine and sensor settings by text-box position.
        For Each ctrl In Me.TabControl1.TabPages(2).Controls()
            If (ctrl.GetType.ToString() = "System.Windows.Forms.TextBox") Then
                If count = 0 Then FR_L_STOP = formatDataValueReverse(ctrl.Text, "1")
                If count = 1 Then FR_L_WARN = formatDataValueReverse(ctrl.Text, "1")
                If count = 2 Then FR_H_WARN = formatDataValueReverse(ctrl.Text, "1")
                If count = 3 Then FR_H_STOP = formatDataValueReverse(ctrl.Text, "1")
                If count = 4 Then OIL_WARN = formatDataValueReverse(ctrl.Text, "x0.1")
                If count = 5 Then OIL_STOP = formatDataValueReverse(ctrl.Text, "x0.1")
                If count = 6 Then TEMP_WARN = formatDataValueReverse(ctrl.Text, "1")
                If count = 7 Then TEMP_STOP = formatDataValueReverse(ctrl.Text, "1")
                If count = 8 Then OIL_SENSOR = formatDataValueReverse(ctrl.Text, "1")
                If count = 9 Then TEMP_SENSOR = formatDataValueReverse(ctrl.Text, "1")
                If count = 10 Then HEAT_TEMP = formatDataValueReverse(ctrl.Text, "1")
                If count = 11 Then engine_start_delay = formatDataValueReverse(ctrl.Text, "1")
                If count = 12 Then PREH_TIM = formatDataValueReverse(ctrl.Text, "1")
                If count = 13 Then START_TIM = formatDataValueReverse(ctrl.Text, "1")
                If count = 14 Then ST_WT_TIM = formatDataValueReverse(ctrl.Text, "1")
                If count = 15 Then HEAT_TIM = formatDataValueReverse(ctrl.Text, "1")
                If count = 16 Then COOL_TIM = formatDataValueReverse(ctrl.Text, "x0.5")
                If count = 17 Then STOP_TIM = formatDataValueReverse(ctrl.Text, "1")
                If count = 18 Then STARTS = formatDataValueReverse(ctrl.Text, "1")
                If count = 19 Then choke_timer = formatDataValueReverse(ctrl.Text, "1")
                If count = 20 Then opmode1_0 = formatDataValueReverse(ctrl.Text, "1")
                If count = 21 Then SERV_HOURS = formatDataValueReverse(ctrl.Text, "x50")
                If count = 22 Then SERV_PER = formatDataValueReverse(ctrl.Text, "1")
                If count = 23 Then IDLE_TIM = formatDataValueReverse(ctrl.Text, "1")
                If count = 24 Then GAS_TIM = formatDataValueReverse(ctrl.Text, "1")
                If count = 25 Then low_fuel_warning = formatDataValueReverse(ctrl.Text, "1")
                If count = 26 Then low_fuel_shutdown = formatDataValueReverse(ctrl.Text, "1")
                If count = 27 Then fuel_consumption = formatDataValueReverse(ctrl.Text, "1")
                ' PASS is split into low and high bytes in the same way as RATIO on page 1.
                If count = 28 Then : PASS.Value = formatDataValueReverse(ctrl.Text, "1") : PASS.LowByte = loByte(CInt(PASS.Value)) : PASS.HighByte = hiByte(CInt(PASS.Value))
                End If
                If count = 29 Then TANK_CAP = formatDataValueReverse(ctrl.Text, "1")
                If count = 30 Then crank_cut_freq = formatDataValueReverse(ctrl.Text, "x0.1")
                If count = 31 Then opmode5_1 = formatDataValueReverse(ctrl.Text, "1")
                ' Bits 2, 3 and 7 of opmode5 have no text box. They are taken with getNthBit from
                ' FUEL_TIM_OR_OPMODE_5 as it stands before this method rebuilds it. The page-6
                ' rebuild places them back at positions 2, 3 and 7, so they carry through from the
                ' previous value.
                If count = 32 Then opmode5_0 = formatDataValueReverse(ctrl.Text, "1") : opmode5_2 = getNthBit(FUEL_TIM_OR_OPMODE_5, 2, 0) : opmode5_3 = getNthBit(FUEL_TIM_OR_OPMODE_5, 3, 0) : opmode5_7 = getNthBit(FUEL_TIM_OR_OPMODE_5, 7, 0)
                If count = 33 Then Low_Rpm_Shutdown = formatDataValueReverse(ctrl.Text, "1")
                If count = 34 Then Low_Rpm_Warning = formatDataValueReverse(ctrl.Text, "1")
                If count = 35 Then High_Rpm_Warning = formatDataValueReverse(ctrl.Text, "1")
                If count = 36 Then High_Rpm_Shutdown = formatDataValueReverse(ctrl.Text, "1")
                If count = 37 Then Fan_Temp_On = formatDataValueReverse(ctrl.Text, "1")
                If count = 38 Then Fan_Temp_Off = formatDataValueReverse(ctrl.Text, "1")
                If count = 39 Then sec_genset_low_freq_shut = formatDataValueReverse(ctrl.Text, "1")
                If count = 40 Then sec_genset_low_freq_warn = formatDataValueReverse(ctrl.Text, "1")
                If count = 41 Then sec_genset_high_freq_warn = formatDataValueReverse(ctrl.Text, "1")
                If count = 42 Then sec_genset_high_freq_shut = formatDataValueReverse(ctrl.Text, "1")
                If count = 43 Then SC_RPM_LOW_SHUT = formatDataValueReverse(ctrl.Text, "1")
                If count = 44 Then SC_RPM_lOW_WARN = formatDataValueReverse(ctrl.Text, "1")
                If count = 45 Then SC_RPM_HIGH_WARN = formatDataValueReverse(ctrl.Text, "1")
                If count = 46 Then SC_RPM_HIGH_SHUT = formatDataValueReverse(ctrl.Text, "1")
                count = count + 1

            End If
        Next

        count = 0
        count1 = 0

        ' Page 3 skips text boxes and reads combo boxes in groups of four, and each group fills
        ' one WORKOUT entry.
        For Each ctrl In Me.TabControl1.TabPages(3).Controls
            If (ctrl.GetType.ToString() = "System.Windows.Forms.TextBox") Then
            ElseIf (ctrl.GetType.ToString() = "System.Windows.Forms.ComboBox") Then
                cbox = ctrl
                ' The first and third boxes of a group give (SelectedIndex + 1) * 6. The second
                ' and fourth add their SelectedIndex directly. For example, selections 2 and 3
                ' give (2 + 1) * 6 + 3 = 21. SelectedIndex is -1 when nothing is chosen, so an
                ' empty first box adds 0 and an empty second box subtracts 1.
                If (count Mod 4 = 0) Then
                    index8_13 = (cbox.SelectedIndex + 1) * 6
                ElseIf (count Mod 4 = 1) Then
                    index0_5 = cbox.SelectedIndex
                ElseIf (count Mod 4 = 2) Then
                    index14_20 = (cbox.SelectedIndex + 1) * 6
                ElseIf (count Mod 4 = 3) Then
                    index14_20_ = cbox.SelectedIndex
                End If
                If (count Mod 4 = 1) Then
                    ' LowByte is written after the second box of a group and HighByte after the
                    ' fourth. count1 advances only after the fourth, so a group cut short leaves
                    ' HighByte unchanged.
                    WORKOUT(count1).LowByte = index8_13 + index0_5
                ElseIf (count Mod 4 = 3) Then
                    WORKOUT(count1).HighByte = index14_20 + index14_20_
                    count1 = count1 + 1
                End If
                count = count + 1
            End If
        Next
        ' count starts at 131, so the offsets below are measured from 131 for the oil table and
        ' from 143 for the temperature table.
        count = 131
        'Oil table and temp table
        For Each ctrl In Me.TabControl1.TabPages(4).Controls
            If (ctrl.GetType.ToString() = "System.Windows.Forms.TextBox") Then

                ctrl.Text = Math.Round(Convert.ToDouble(ctrl.Text))

                ' Text longer than five characters is clamped, so "123456" becomes "65535" and
                ' "-12345" becomes "0". The next two lines clamp the result to 0 to 65535.
                If (ctrl.Text.Length > 5) Then
                    ctrl.Text = If(ctrl.Text.StartsWith("-"), "0", "65535")
                End If
                If (Convert.ToInt64(ctrl.Text) > 65535) Then ctrl.Text = "65535"
                If (Convert.ToInt64(ctrl.Text) < 0) Then ctrl.Text = "0"
                ' Text boxes 131 to 142 fill six OIL_TBL rows, alternating Resistor then Value.
                ' For example, count 136 has offset 5, so it is row 2. The offset is odd, so it
                ' sets Value with scale "x0.1".
                If (count >= 131 And count <= 142) Then
                    index8_13_ = ((count - 131) \ 2)
                    If ((count - 131) Mod 2 = 0) Then OIL_TBL(index8_13_).Resistor = formatDataValueReverse(ctrl.Text, 0) Else OIL_TBL(index8_13_).Value = formatDataValueReverse(ctrl.Text, "x0.1")
                Else
                    ' Every later text box fills TEMP_TBL in the same alternating way, starting at
                    ' row 0. For example, count 143 sets TEMP_TBL(0).Resistor and count 144 sets
                    ' TEMP_TBL(0).Value.
                    If (count > 142) Then : index8_13_ = ((count - 143) \ 2)
                        If ((count - 143) Mod 2 = 0) Then TEMP_TBL(index8_13_).Resistor = formatDataValueReverse(ctrl.Text, 0) Else TEMP_TBL(index8_13_).Value = formatDataValueReverse(ctrl.Text, 0)
                    End If

                End If

                count = count + 1

            End If
        Next

        ' The fragments are cleared so page 5 starts from empty strings rather than anything left
        ' over.
        CNFBits14_20 = ""
        CNFBits21_27 = ""
        CNFBits28_34 = ""
        CNFBits35_41 = ""
        CNFBits42_48 = ""
        CNFBits49_55 = ""
        count = 0

        ' Page 5 reads only combo boxes. The first 56 (count 0 to 55) form eight groups of seven,
        ' and any boxes after those fill RELAY_CNF from index 0.
        For Each ctrl In Me.TabControl1.TabPages(5).Controls

            If (ctrl.GetType.ToString() = "System.Windows.Forms.ComboBox") Then
                cbox = ctrl
                If (count <= 55) Then
                    ' The first box of each group is stored directly, so group n sets
                    ' INDEF_547(n).
                    If (count Mod 7 = 0) Then INDEF_547(count \ 7) = cbox.SelectedIndex
                    ' Prefixing "000" and keeping the last two characters forces a two-digit
                    ' field. For example, if cBIN returns "1", then "0001" becomes "01".
                    If (count Mod 7 = 1) Then CNFBits14_20 = "000" + cBIN(cbox.SelectedIndex) : CNFBits14_20 = CNFBits14_20.Substring(CNFBits14_20.Length - 2, 2)
                    If (count Mod 7 = 2) Then CNFBits21_27 = "000" + cBIN(cbox.SelectedIndex) : CNFBits21_27 = CNFBits21_27.Substring(CNFBits21_27.Length - 2, 2)
                    ' The remaining fragments keep cBIN's result as returned, so their widths set
                    ' how far each later field is shifted in the packed value.
                    If (count Mod 7 = 3) Then CNFBits28_34 = cBIN(cbox.SelectedIndex)
                    If (count Mod 7 = 4) Then CNFBits35_41 = cBIN(cbox.SelectedIndex)
                    If (count Mod 7 = 5) Then CNFBits42_48 = cBIN(cbox.SelectedIndex)
                    ' The seventh box of a group triggers the packing. The fragments are joined
                    ' with 49_55 first, down to the two-digit 14_20 last, and parsed as base 2
                    ' into INDEF(n). The combined string must be a valid binary number that fits
                    ' an Int16.
                    If (count Mod 7 = 6) Then CNFBits49_55 = cBIN(cbox.SelectedIndex) : INDEF(count \ 7) = Convert.ToInt16(CNFBits49_55 + CNFBits42_48 + CNFBits35_41 + CNFBits28_34 + CNFBits21_27 + CNFBits14_20, 2)
                Else
                    ' count - 56 turns the 57th combo box into RELAY_CNF(0), the next into
                    ' RELAY_CNF(1), and so on.
                    RELAY_CNF(count - 56) = cbox.SelectedIndex
                End If
                count = count + 1
            End If
        Next

        count = 0

        ' On page 6 the first text box is the hours value, the next six are TELNO1 to TELNO6, and
        ' the eighth is SIID. count stops advancing after that, so any further text boxes are
        ' ignored.
        For Each ctrl In Me.TabControl1.TabPages(6).Controls()
            If (ctrl.GetType.ToString() = "System.Windows.Forms.TextBox") Then
                If (count = 0) _
                Then

                    Dim tempNumber_ As Int64
                    ' Convert.ToInt64 accepts only whole-number text, and the value is then scaled
                    ' by 100 before it is split.
                    tempNumber_ = Convert.ToInt64(ctrl.Text)
                    tempNumber_ = tempNumber_ * 100
                    Dim tempNumber__ As Int32

                    Dim tempNumber1 As Double
                    Dim tempNumber2 As Int32
                    Dim tempNumber3 As Double
                    Dim tempNumber4 As Int32
                    Dim tempNumber5 As Double

                    ' The scaled value is split into parts with value = a*1048576 + b*4096 + c*16
                    ' + d. Here a is tempNumber__, b is tempNumber2, c is tempNumber4 and d is
                    ' tempNumber5, with b and c in 0 to 255 and d in 0 to 15. Below each threshold
                    ' the higher parts are never assigned and stay at their default of 0.
                    If (tempNumber_ >= 1048576) Then
                        tempNumber__ = tempNumber_ \ 1048576
                        tempNumber1 = tempNumber_ Mod 1048576
                        tempNumber2 = (tempNumber_ - (tempNumber__ * 1048576)) \ 4096
                        tempNumber3 = (tempNumber_ - (tempNumber__ * 1048576)) Mod 4096
                        tempNumber4 = (tempNumber_ - (tempNumber__ * 1048576) - (tempNumber2 * 4096)) \ 16
                        tempNumber5 = (tempNumber_ - (tempNumber__ * 1048576) - (tempNumber2 * 4096)) Mod 16
                    ElseIf (tempNumber_ >= 4096 And tempNumber_ < 1048576) Then
                        tempNumber2 = tempNumber_ \ 4096
                        tempNumber3 = tempNumber_ Mod 4096
                        tempNumber4 = (tempNumber_ - (tempNumber2 * 4096)) \ 16
                        tempNumber5 = (tempNumber_ - (tempNumber2 * 4096)) Mod 16
                    ElseIf (tempNumber_ < 4096) Then
                        tempNumber4 = tempNumber_ \ 16
                        tempNumber5 = tempNumber_ Mod 16
                    End If
                    Dim tempString As String = ""
                    ' For example, 1234 gives 123400, which splits into 0, 30, 32 and 8.
                    ' tempNumber5 = 8 selects a string with eight trailing zeros, so Byte40 is 255
                    ' and Byte41, read from characters 8 to 15, is 0.
                    If (tempNumber5 = 0) Then tempString = "1111111111111111"
                    If (tempNumber5 = 1) Then tempString = "1111111111111110"
                    If (tempNumber5 = 2) Then tempString = "1111111111111100"
                    If (tempNumber5 = 3) Then tempString = "1111111111111000"
                    If (tempNumber5 = 4) Then tempString = "1111111111110000"
                    If (tempNumber5 = 5) Then tempString = "1111111111100000"
                    If (tempNumber5 = 6) Then tempString = "1111111111000000"
                    If (tempNumber5 = 7) Then tempString = "1111111110000000"
                    If (tempNumber5 = 8) Then tempString = "1111111100000000"
                    If (tempNumber5 = 9) Then tempString = "1111111000000000"
                    If (tempNumber5 = 10) Then tempString = "1111110000000000"
                    If (tempNumber5 = 11) Then tempString = "1111100000000000"
                    If (tempNumber5 = 12) Then tempString = "1111000000000000"
                    If (tempNumber5 = 13) Then tempString = "1110000000000000"
                    If (tempNumber5 = 14) Then tempString = "1100000000000000"
                    If (tempNumber5 = 15) Then tempString = "1000000000000000"
                    If (tempNumber5 = 16) Then tempString = "0000000000000000"

                    ' The first eight characters of the mask become Byte40 and the last eight
                    ' become Byte41. For example, d = 3 selects "1111111111111000", giving 255 and
                    ' 248.
                    HOURS_Byte40 = Convert.ToInt16(tempString.Substring(0, 8), 2)
                    HOURS_Byte41 = Convert.ToInt16((tempString.Substring(8, 8)), 2)
                    ' Each byte is always written from its part, so a zero part clears the
                    ' byte. Convert.ToByte throws if a part exceeds
                    ' 255.
                    HOURS_Byte42 = Convert.ToByte(tempNumber4)
                    HOURS_Byte43 = Convert.ToByte(tempNumber2)
                    HOURS_Byte44 = Convert.ToByte(tempNumber__)

                    ' The opmode bytes below are packed only here, once per call, and only if page
                    ' 6 has a text box. Each is an eight-character base-2 string with bit 7 first.
                    ' Every opmode value must therefore render as "0" or "1", and each
                    ' two-character field such as cevrilen2Opmode3_01 fills two positions.
                    ' OPMODE_2 always has "00" in bits 3 and 2. opmode1_1, opmode1_3, opmode1_6,
                    ' opmode2_4 and opmode3_2 to opmode3_7 are not set in this method, so they
                    ' keep their earlier values.
                    count = count + 1

                    'next byte
                    OPMODE_1 = Convert.ToInt16(opmode1_7.ToString() + opmode1_6.ToString() + opmode1_5.ToString() + opmode1_4.ToString() + opmode1_3.ToString() + opmode1_2.ToString() + opmode1_1.ToString() + opmode1_0.ToString(), 2)
                    'next byte
                    OPMODE_2 = Convert.ToInt16(opmode2_7.ToString() + opmode2_6.ToString() + opmode2_5.ToString() + opmode2_4.ToString() + "00" + cevrilen2Opmode2_1.ToString() + opmode2_0.ToString(), 2)
                    'next byte
                    OPMODE_3 = Convert.ToInt16(opmode3_7.ToString() + opmode3_6.ToString() + opmode3_5.ToString() + opmode3_4.ToString() + opmode3_3.ToString() + opmode3_2.ToString() + cevrilen2Opmode3_01.ToString(), 2)
                    'next byte
                    OPMODE_4 = Convert.ToInt16(cevrilen2Opmode4_67 + opmode4_5.ToString() + opmode4_4.ToString() + opmode4_3.ToString() + opmode4_2.ToString() + opmode4_1.ToString() + opmode4_0.ToString(), 2)
                    'next byte
                    FUEL_TIM_OR_OPMODE_5 = Convert.ToInt16(opmode5_7.ToString() + opmode5_6.ToString() + opmode5_5.ToString() + opmode5_4.ToString() + opmode5_3.ToString() + opmode5_2.ToString() + opmode5_1.ToString() + opmode5_0.ToString(), 2)

                ElseIf (count = 1) Then
                    ' The phone numbers are stored as raw text with no numeric conversion or
                    ' scaling.
                    TELNO1 = ctrl.Text
                    count = count + 1
                ElseIf (count = 2) Then
                    TELNO2 = ctrl.Text
                    count = count + 1
                ElseIf (count = 3) Then
                    TELNO3 = ctrl.Text
                    count = count + 1
                ElseIf (count = 4) Then
                    TELNO4 = ctrl.Text
                    count = count + 1
                ElseIf (count = 5) Then
                    TELNO5 = ctrl.Text
                    count = count + 1
                ElseIf (count = 6) Then
                    TELNO6 = ctrl.Text
                    count = count + 1
                ElseIf (count = 7) Then
                    ' SIID is copied as raw text like the phone numbers.
                    SIID = ctrl.Text
                    count = count + 1
                End If
            End If
        Next
        'CHANGE THE MESSAGE OF THE PROGRAM MAINTAIN THE SULAKSIZLANDIRILIYOR
        overWriteProgramMessage527()
    End Sub
End Class
