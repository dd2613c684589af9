' Reads the values entered on the tab pages of TabControl1, converts each from display text back
' to a raw value, and stores it in the shared parameter fields, byte pairs and tables. Each tab is
' walked in Controls-collection order, and a counter i decides which field the next TextBox or
' ComboBox feeds, so a control's position in its tab is what ties it to a field. Option bits are
' gathered one at a time and packed into OPMODE_1, OPMODE_2 and OPMODE_3 by joining binary digit
' strings. The packing is repeated after later contributors arrive. Tabs 0, 1, 2, 3 and 5 are read
' in that order, and chooseDevice then decides between overWriteProgramMessage307 and
' overWriteProgramMessage527.
Imports ADODB

Partial Public Class frmParameter527
    Inherits Form

    ''' <summary>
    ''' Nothing here catches exceptions, so a bad entry in any box stops the method at that point.
    ''' Fields assigned before the bad entry keep their new values, and neither
    ''' overWriteProgramMessage call at the end runs. programTypes and programTypesOnlyPC must hold
    ''' a conversion type for every index that i reaches.
    ''' </summary>
    Private Sub restoreParameters527()

        ' c walks tabs 0 to 3 and the first pass over tab 5; d is used only for the second pass
        ' over tab 5.
        Dim c, d As Control                      'controls of TabPage - each TextBox

        ' Holds each relay-tab ComboBox after the cast.
        Dim myComboBox As ComboBox          'controls of TabPage5 - one ComboBox

        ' i counts only the controls a tab's loop consumes, and it selects both the target field
        ' and the conversion-type entry.
        Dim i As Integer = 0
        ' j is the WORKOUT entry being filled on tab 1; each entry takes four ComboBoxes.
        Dim j As Integer = 0

        ' Holds each ComboBox of tab 1 after the cast.
        Dim myComboBox1 As ComboBox          'controls of TabPage5 - one ComboBox
        ' Scratch values for one group of four tab-1 ComboBoxes, combined into the two bytes of a
        ' WORKOUT entry.
        Dim ayarlananMin, ayarlananHour As Integer, workScheduleHourDay, workScheduleMinuteDay As Integer

        ' Reordering the TextBoxes of this tab in the designer changes which field each box feeds,
        ' because matching is by collection order only.
        For Each c In TabControl1.TabPages(0).Controls                          '0 = TabPage1 - System Parameters
            ' This is an exact type-name match, so a control whose class derives from TextBox has
            ' a different name, is skipped, and does not advance i.
            If c.GetType().ToString() = "System.Windows.Forms.TextBox" Then     'check if the control is a TextBox
                ' Once i passes 66, no branch matches and i stops advancing, so any further
                ' TextBoxes on this tab are ignored.
                If i = 0 Then                                                   'ratio
                    RATIO.Value = formatDataValueReverse(c.Text, programTypes(i))   'Ratio degeri kaydediliyor
                    RATIO.LowByte = loByte(RATIO.Value)                     'eger 514 demisse  buradaki ratio degerini dusukByte ve yuksekByte ojelerine bolup atiyorum. sonra bunlari kullanicaz.
                    RATIO.HighByte = hiByte(RATIO.Value)
                    i += 1

                ElseIf i = 1 Then 'opmode2_23
                    opmode2_23 = formatDataValueReverse(c.Text, programTypes(i))
                    ' Only the last two characters of the binary text are kept, in
                    ' cevrilen2Opmode2_23, and they fill bits 3 and 2 of OPMODE_2 at each packing.
                    ' Substring throws if LongToBinary returns fewer than two characters.
                    cevrilen1Opmode2_23 = LongToBinary(opmode2_23, True)
                    cevrilen2Opmode2_23 = cevrilen1Opmode2_23.Substring(cevrilen1Opmode2_23.Length - 2, 2)
                    i += 1

                ElseIf i = 2 Then                                                   'sys_param_0, sys_param_1
                    OVERCURR.Value = formatDataValueReverse(c.Text, programTypes(i))
                    OVERCURR.LowByte = loByte(OVERCURR.Value)
                    OVERCURR.HighByte = hiByte(OVERCURR.Value)
                    i += 1

                ElseIf i = 3 Then                                                       '2- power
                    EXC_POWER.Value = formatDataValueReverse(c.Text, programTypes(i))   '3.textbox m_44.0
                    EXC_POWER.LowByte = loByte(EXC_POWER.Value) 'asGUI_46' asRam_48
                    EXC_POWER.HighByte = hiByte(EXC_POWER.Value) 'asGUI_47'  asRam_49
                    i += 1

                ElseIf i = 4 Then                                                       '3- MAINS LOW
                    ' Indices 4 to 36 each store one converted value in one field, with no byte
                    ' split or packing.
                    MAINS_LOW = formatDataValueReverse(c.Text, programTypes(i))
                    i += 1

                ElseIf i = 5 Then                                                       '4- MAINS HIGH
                    MAINS_HIGH = formatDataValueReverse(c.Text, programTypes(i))
                    i += 1

                ElseIf i = 6 Then                                                       '5- GEN LOW
                    GEN_LOW = formatDataValueReverse(c.Text, programTypes(i))
                    i += 1

                ElseIf i = 7 Then                                                       '6- GEN HIGH
                    GEN_HIGH = formatDataValueReverse(c.Text, programTypes(i))
                    i += 1

                ElseIf i = 8 Then                                                       '7- FR_LSTOP
                    FR_L_STOP = formatDataValueReverse(c.Text, programTypes(i))
                    i += 1

                ElseIf i = 9 Then                                                       '8- FR_LWARN
                    FR_L_WARN = formatDataValueReverse(c.Text, programTypes(i))
                    i += 1

                ElseIf i = 10 Then                                                      '9-  FR_HWARN
                    FR_H_WARN = formatDataValueReverse(c.Text, programTypes(i))
                    i += 1

                ElseIf i = 11 Then                                                      '10- FR_HSTOP
                    FR_H_STOP = formatDataValueReverse(c.Text, programTypes(i))
                    i += 1

                ElseIf i = 12 Then                                                      '11- BAT_LOW
                    BAT_LOW = formatDataValueReverse(c.Text, programTypes(i))
                    i += 1

                ElseIf i = 13 Then                                                       '12-BAT_WARN
                    BAT_WARN = formatDataValueReverse(c.Text, programTypes(i))
                    i += 1

                ElseIf i = 14 Then                                                      '13-BAT STOP
                    BAT_STOP = formatDataValueReverse(c.Text, programTypes(i))
                    i += 1

                ElseIf i = 15 Then                                                      '14-OIL WARN
                    OIL_WARN = formatDataValueReverse(c.Text, programTypes(i))
                    i += 1

                ElseIf i = 16 Then                                                      '15-OIL_STOP
                    OIL_STOP = formatDataValueReverse(c.Text, programTypes(i))
                    i += 1

                ElseIf i = 17 Then                                                      '16-TEMP_WARN
                    TEMP_WARN = formatDataValueReverse(c.Text, programTypes(i))
                    i += 1

                ElseIf i = 18 Then                                                      '17-TEMP_STOP
                    TEMP_STOP = formatDataValueReverse(c.Text, programTypes(i))
                    i += 1

                ElseIf i = 19 Then                                                      '18  OIL_SENSOR
                    OIL_SENSOR = formatDataValueReverse(c.Text, programTypes(i))
                    i += 1

                ElseIf i = 20 Then                                                      '19  TEMP_SENSOR
                    TEMP_SENSOR = formatDataValueReverse(c.Text, programTypes(i))
                    i += 1

                ElseIf i = 21 Then                                                      '20- VOLT_HYST
                    VOLT_HYST = formatDataValueReverse(c.Text, programTypes(i))
                    i += 1

                ElseIf i = 22 Then                                                      '21- HEAT_TEMP
                    HEAT_TEMP = formatDataValueReverse(c.Text, programTypes(i))
                    i += 1

                ElseIf i = 23 Then 'holdoff                                                        '22- HOLDOFF
                    HOLDOFF = formatDataValueReverse(c.Text, programTypes(i))
                    i += 1

                ElseIf i = 24 Then                                                      'd_0 of hold_2 by_28 ovltimout
                    OVL_TIMOUT = formatDataValueReverse(c.Text, programTypes(i))
                    i += 1

                ElseIf i = 25 Then                                                      'd_0 of hold_2 by_28 fuel_timout or choosen as  5-wire conntection
                    FUEL_TIM_OR_OPMODE_5 = formatDataValueReverse(c.Text, programTypes(i))
                    i += 1

                ElseIf i = 26 Then                                                      'd_0 of hold_2 by_29 preh_tim
                    PREH_TIM = formatDataValueReverse(c.Text, programTypes(i))
                    i += 1

                ElseIf i = 27 Then                                                      'd_0 of hold_2 by_30 start_tim
                    START_TIM = formatDataValueReverse(c.Text, programTypes(i))
                    i += 1

                ElseIf i = 28 Then                                                      'd_0 of hold_2 by_31 st_wt_tim
                    ST_WT_TIM = formatDataValueReverse(c.Text, programTypes(i))
                    i += 1

                ElseIf i = 29 Then                                                      'd_0 of hold_3 by_32 heat_tim
                    HEAT_TIM = formatDataValueReverse(c.Text, programTypes(i))
                    i += 1

                ElseIf i = 30 Then                                                      'd_0 of hold_3 by_33 line_tim
                    LINE_TIM = formatDataValueReverse(c.Text, programTypes(i))
                    i += 1

                ElseIf i = 31 Then                                                      'd_0 of hold_3 by_34 cool_tim
                    COOL_TIM = formatDataValueReverse(c.Text, programTypes(i))
                    i += 1

                ElseIf i = 32 Then                                                      'd_0 of hold_3 by_35 gc_tim
                    GC_TIM = formatDataValueReverse(c.Text, programTypes(i))
                    i += 1

                ElseIf i = 33 Then                                                      'd_0 of hold_3 by_36 mc_tim
                    MC_TIM = formatDataValueReverse(c.Text, programTypes(i))
                    i += 1

                ElseIf i = 34 Then                                                      'd_0 of hold_4 by_37 stop_tim
                    STOP_TIM = formatDataValueReverse(c.Text, programTypes(i))
                    i += 1

                ElseIf i = 35 Then                                                      'd_0 of hold_4 by_38 starts
                    STARTS = formatDataValueReverse(c.Text, programTypes(i))
                    i += 1

                ElseIf i = 36 Then                                                      'd_0 of hold_4 by_39 horn_tim
                    HORN_TIM = formatDataValueReverse(c.Text, programTypes(i))
                    i += 1

                ElseIf i = 37 Then                                                      'index 37 d_0 byte 40 opmode_1      '16
                    ' Indices 37 to 42 supply bits 0 and 2 to 6 of OPMODE_1. Bit 1 comes from
                    ' index 50 and bit 7 from index 53, and the byte itself is formed only where
                    ' it is packed below.
                    opmode1_0 = formatDataValueReverse(c.Text, programTypes(i))

                    i += 1

                ElseIf i = 38 Then                                                      'index 37 d_0 byte 40 opmode_1      '16
                    opmode1_2 = formatDataValueReverse(c.Text, programTypes(i))

                    i += 1

                ElseIf i = 39 Then                                                      'index 37 d_0 byte 40 opmode_1      '16
                    opmode1_3 = formatDataValueReverse(c.Text, programTypes(i))

                    i += 1

                ElseIf i = 40 Then                                                      'index 37 d_0 byte 40 opmode_1      '16
                    opmode1_4 = formatDataValueReverse(c.Text, programTypes(i))
                    i += 1

                ElseIf i = 41 Then                                                      'index 37 d_0 byte 40 opmode_1      '16
                    opmode1_5 = formatDataValueReverse(c.Text, programTypes(i))
                    i += 1

                ElseIf i = 42 Then                                                      'index 37 d_0 byte 40 opmode_1      '16
                    opmode1_6 = formatDataValueReverse(c.Text, programTypes(i))
                    ' Takes bit 7 of the current OPMODE_1 into opmode1_7, so the packing at index
                    ' 48 keeps that bit as it was until index 53 reads a new one.
                    opmode1_7 = getNthBit(OPMODE_1, 7, 0)   'burada opmodei bittilimizde zaten 3 buyuk oldugu icin o opupdate kodlarini calistirmaya yaramiyor. o yuzden ordaki gibi burada guncellememiz gerekiyor.
                    i += 1

                ElseIf i = 43 Then                                                      'index 37 d_0 byte 40 opmode_1      '16
                    opmode2_0 = formatDataValueReverse(c.Text, programTypes(i))
                    i += 1

                ElseIf i = 44 Then                                                      ' d_0
                    SERV_HOURS = formatDataValueReverse(c.Text, programTypes(i))
                    i += 1

                ElseIf i = 45 Then                                                      'servis perioduna bir kez yapilan degismeyen degerler yaziliyor..
                    SERV_PER = formatDataValueReverse(c.Text, programTypes(i))
                    i += 1

                ElseIf i = 46 Then                                                      '58
                    'eger register x 0.1 tipindeyse yani tipi hepsi bagradan yaziliyor..
                    CLK_ADJ = formatDataValueReverse(c.Text, programTypes(i))
                    i += 1

                ElseIf i = 47 Then                                                      '59
                    MAX_RUNTIM = formatDataValueReverse(c.Text, programTypes(i))
                    i += 1

                ElseIf i = 48 Then                                                      ' BYTE 66
                    ' PASS can be reassigned from tab 5 later in this method, and whichever of
                    ' those branches runs last decides the final value.
                    PASS.Value = formatDataValueReverse(c.Text, programTypes(i))
                    PASS.LowByte = loByte(PASS.Value)
                    PASS.HighByte = hiByte(PASS.Value)
                    ' Bits are joined from 7 down to 0. For example, opmode1_7 to opmode1_0 of
                    ' 0,1,0,0,1,0,1,1 give "01001011" = 75. Each part must print as a single 0 or
                    ' 1, otherwise the string is not eight bits wide, or Convert.ToInt16 with base
                    ' 2 throws. opmode1_1 is read only at index 50, so this packing uses the value
                    ' it held before.
                    OPMODE_1 = Convert.ToInt16(opmode1_7.ToString & opmode1_6.ToString & opmode1_5.ToString & opmode1_4.ToString & opmode1_3.ToString & opmode1_2.ToString & opmode1_1.ToString & opmode1_0.ToString, 2)

                    'index 48 opmode2_4
                    i += 1

                ElseIf i = 49 Then                                                      '63
                    opmode2_4 = formatDataValueReverse(c.Text, programTypes(i))
                    i += 1

                ElseIf i = 50 Then                                                      '48 byte             For /T option       'gets index 32 also
                    opmode1_1 = formatDataValueReverse(c.Text, programTypes(i))
                    i += 1

                ElseIf i = 51 Then                                                      '57  52 byte    For Flexible maint intervall mode option
                    ' Bit 2 of OPMODE_3, which is packed at tab-5 index 4.
                    opmode3_2 = formatDataValueReverse(c.Text, programTypes(i))  'gets index 15 also
                    i += 1

                ElseIf i = 52 Then                                                      '77 olmasi gerekirken 76
                    CANSEL = formatDataValueReverse(c.Text, programTypes(i))
                    i += 1

                ElseIf i = 53 Then                                                      'index 49 opmode3_7 81
                    opmode1_7 = formatDataValueReverse(c.Text, programTypes(i))
                    ' Packs OPMODE_1 again now that opmode1_1 (index 50) and opmode1_7 are both
                    ' current.
                    OPMODE_1 = Convert.ToInt16(opmode1_7.ToString & opmode1_6.ToString & opmode1_5.ToString & opmode1_4.ToString & opmode1_3.ToString & opmode1_2.ToString & opmode1_1.ToString & opmode1_0.ToString, 2)
                    i += 1

                ElseIf i = 54 Then                                                      '61
                    opmode2_5 = formatDataValueReverse(c.Text, programTypes(i))
                    i += 1

                ElseIf i = 55 Then                                                      '64
                    IDLE_TIM = formatDataValueReverse(c.Text, programTypes(i))
                    i += 1

                ElseIf i = 56 Then  '57                                                 'Opmode_2 byte
                    opmode2_6 = formatDataValueReverse(c.Text, programTypes(i))
                    ' OPMODE_2 is bits 7..4 from opmode2_7..opmode2_4, bits 3..2 from
                    ' cevrilen2Opmode2_23, bit 1 from the low bit of opmode2_1, and bit 0 from
                    ' opmode2_0. For example, 1,0,0,1 then "10", then opmode2_1 = 3 giving 1, then
                    ' 0 produce "10011010" = 154. opmode2_7 is read only at index 59, so that
                    ' branch packs again.
                    OPMODE_2 = Convert.ToInt16(opmode2_7.ToString & opmode2_6.ToString & opmode2_5.ToString & opmode2_4.ToString & cevrilen2Opmode2_23.ToString & (opmode2_1 Mod 2).ToString & opmode2_0.ToString, 2)
                    i += 1

                ElseIf i = 57 Then                                                      '67 out1 ve inden kullanacak gui_60 ve gui_61  de kullanacak
                    MOD_ADDRESS = formatDataValueReverse(c.Text, programTypes(i))
                    i += 1

                ElseIf i = 58 Then                                                      '50   Rpm       bunu kullanacak ve ba da kullanacak
                    MTR_SPEED = formatDataValueReverse(c.Text, programTypes(i))
                    i += 1

                ElseIf i = 59 Then                                                      '47                    'out1 kullanacak ve d_0 kullanacak
                    opmode2_7 = formatDataValueReverse(c.Text, programTypes(i))
                    ' opmode2_1 still contributes only its low bit here; tab-5 index 2 later
                    ' switches the packing to cevrilen2Opmode2_1.
                    OPMODE_2 = Convert.ToInt16(opmode2_7.ToString & opmode2_6.ToString & opmode2_5.ToString & opmode2_4.ToString & cevrilen2Opmode2_23.ToString & (opmode2_1 Mod 2).ToString & opmode2_0.ToString, 2)
                    i += 1

                ElseIf i = 60 Then                                                      '51      'twowire kullanacak
                    GAS_TIM = formatDataValueReverse(c.Text, programTypes(i))
                    i += 1

                ElseIf i = 61 Then                                                      '74     'gui_4 kulllanacak
                    low_fuel_warning = formatDataValueReverse(c.Text, programTypes(i))
                    i += 1

                ElseIf i = 62 Then                                                      '58
                    ' CLK_ADJ is also assigned at index 46; this branch runs later, so the value
                    ' of this box is the one kept.
                    CLK_ADJ = formatDataValueReverse(c.Text, programTypes(i))
                    i += 1

                ElseIf i = 63 Then 'io 2                                                 '94  521 icin SLPµ
                    ' Bit 3 of OPMODE_3, packed at tab-5 index 4.
                    opmode3_3 = formatDataValueReverse(c.Text, programTypes(i))
                    i += 1

                ElseIf i = 64 Then                                                      'crank stop with charge    '510
                    CRANK_STOP_WITH_CHARGE = formatDataValueReverse(c.Text, programTypes(i))
                    i += 1

                ElseIf i = 65 Then                                                      '53 B  byte 71       dif line  'dif line deki timerde kullanacak


                    ' Indices 65 and 66 only advance i; their boxes are counted but nothing is
                    ' stored from them.
                    i += 1

                ElseIf i = 66 Then                                                      '55  byte 72    Voltage correta factor

                    i += 1

                End If 'textboxlar icin if kismi bitis kismi

            Else

            End If 'controllerin textbox kisminin kontrolu

        Next c 'tum controlleri okuduk
        ' Both counters restart for tab 1, where i counts ComboBoxes only and j the WORKOUT entry.
        i = 0
        j = 0
        'now let's reach the 2nd and 3rd and 4th tabs and read i_tems' value to save as GI'se

        'controllerin combobox disinda kalanlar tamamlandi. Simdi combobox kisimlerini tamamlayalim
        'simdi comboboxlar 3.tab a da kullanildigi icin her tab in comboboxlarini okuyup ona uygun if kisimlari yazacagiz..


        For Each c In TabControl1.TabPages(1).Controls                          '1= tabpage2 - heat cool times
            ' TextBoxes on this tab are passed over and leave i unchanged.
            If c.GetType().ToString() = "System.Windows.Forms.TextBox" Then     'check if the control is a TextBox

            ElseIf c.GetType().ToString() = "System.Windows.Forms.ComboBox" Then
                myComboBox1 = CType(c, ComboBox)                                 'Declare a ComboBox after casting c into it
                ' ComboBoxes come in fours: hour setting, hour day, minute setting, minute day. i
                ' Mod 4 tells which of the four this one is.
                If i Mod 4 = 0 Then
                    ' Each step of SelectedIndex adds 6: index 0 gives 6, index 1 gives 12. With
                    ' nothing selected, SelectedIndex is -1 and the term is 0.
                    ayarlananHour = (myComboBox1.SelectedIndex + 1) * 6
                ElseIf i Mod 4 = 1 Then
                    workScheduleHourDay = myComboBox1.SelectedIndex 'combobox3_4 times 24 then plus day sec 240
                ElseIf i Mod 4 = 2 Then
                    ayarlananMin = (myComboBox1.SelectedIndex + 1) * 6
                ElseIf i Mod 4 = 3 Then
                    workScheduleMinuteDay = myComboBox1.SelectedIndex
                End If

                ' A byte is written only after both parts of its pair are known. For example, hour
                ' index 2 (giving 18) plus day index 3 makes LowByte 21; the minute pair fills
                ' HighByte the same way, and then j moves on. WORKOUT needs one entry per four
                ' ComboBoxes on the tab.
                If i Mod 4 = 1 Then
                    WORKOUT(j).LowByte = ayarlananHour + workScheduleHourDay
                ElseIf i Mod 4 = 3 Then
                    WORKOUT(j).HighByte = ayarlananMin + workScheduleMinuteDay
                    j += 1
                End If
                i += 1

            End If 'controllerin textbox kismi control

        Next c 'tab2 nin tum controlleri

        ' i restarts to count only the relay ComboBoxes; other controls on tab 2 neither feed a
        ' field nor advance it.
        i = 0

        ' Hold the digit strings of one group of six ComboBoxes; within a group all six are set in
        ' order before Case 5 packs them.
        Dim bit74, bit73, bit72, bit71, bit70, bit66 As String
        bit74 = ""
        bit73 = ""
        bit72 = ""
        bit71 = ""
        bit70 = ""
        bit66 = ""
        For Each c In TabControl1.TabPages(2).Controls                 '2= tabpage3 - relays          İdispy
            If c.GetType().ToString() = "System.Windows.Forms.ComboBox" Then 'check if the control is a ComboBox
                myComboBox = CType(c, ComboBox)
                ' The first 48 ComboBoxes form eight groups of six, each packed into one INDEF
                ' entry; later ComboBoxes map one to one onto RELAY_CNF from index 0.
                If i < 48 Then
                    Select Case i Mod 6
                        Case 0
                            ' The first two parts are padded with zeros and cut back to two
                            ' characters, so each takes two bits; the other four are used exactly
                            ' as cBIN returns them.
                            bit74 = "000" & cBIN(myComboBox.SelectedIndex)
                            bit74 = bit74.Substring(bit74.Length - 2, 2)
                        Case 1
                            bit73 = "000" & cBIN(myComboBox.SelectedIndex)
                            bit73 = bit73.Substring(bit73.Length - 2, 2)
                        Case 2
                            bit72 = cBIN(myComboBox.SelectedIndex)
                        Case 3
                            bit71 = cBIN(myComboBox.SelectedIndex)
                        Case 4
                            bit70 = cBIN(myComboBox.SelectedIndex)
                        Case 5
                            bit66 = cBIN(myComboBox.SelectedIndex)
                            ' The first ComboBox of a group ends up in the lowest two bits. For
                            ' example, bit74 "10", bit73 "01", bit72 "1", bit71 "0", bit70 "0" and
                            ' bit66 "1" give "10010110" = 150. With i = 5 this lands in INDEF(0),
                            ' and with i = 47 in INDEF(7). Every part must consist of 0s and 1s,
                            ' otherwise Convert.ToInt16 throws.
                            INDEF(i \ 6) = Convert.ToInt16(bit66 & bit70 & bit71 & bit72 & bit73 & bit74, 2)
                    End Select
                Else
                    ' ComboBox 48 goes to RELAY_CNF(0), 49 to RELAY_CNF(1), and so on; the raw
                    ' SelectedIndex is stored, which is -1 when nothing is selected.
                    RELAY_CNF(i - 48) = myComboBox.SelectedIndex

                End If
                i += 1
            End If 'controllerin combobox kismi control
        Next c 'tab3 teki tum controlleri okuduk - relay tabi

        ' Starting at 131 makes i - 131 the offset into the oil table and i - 143 the offset into
        ' the temperature table. TextBoxes 131 to 142 are oil, and every later one is temperature.
        i = 131
        For Each c In TabControl1.TabPages(3).Controls                 '3= tabpage4 - ... oil temp fuel temp



            If c.GetType().ToString() = "System.Windows.Forms.TextBox" Then
                ' Keeps only the last five characters; for example, "1234567" becomes "34567", and
                ' a leading minus sign on longer text is cut off with the rest.
                If c.Text.Length > 5 Then
                    c.Text = c.Text.Substring(c.Text.Length - 5, 5)
                End If
                ' The clamp rewrites the box itself, so after saving the user sees 65535 or 0.
                ' CInt throws on empty or non-numeric text, which ends the method here.
                If (Convert.ToInt64(CInt(c.Text)) > 65535) Then
                    c.Text = "65535"
                End If
                If (Convert.ToInt64(CInt(c.Text)) < 0) Then
                    c.Text = "0"
                End If
                ' eger sayi 65535 ise sadece 5 ile 6 basamaklarin arasinda 3 16 lik lik basamak kullaniliyor.
                If i >= 131 And i <= 142 Then ' oil_tbl
                    Dim oil_tbl_index As Integer '0/2   2/2   4/2 ... sidirem 0 1 2 3 4 index geliyor.
                    ' Each table row takes two boxes, resistor first, then value. For example, i =
                    ' 136 gives offset 5, which is row 2 and odd, so it sets OIL_TBL(2).Value.
                    ' Resistors use conversion type 0 and oil values "x0.1".
                    oil_tbl_index = (i - 131) \ 2
                    If ((i - 131) Mod 2 = 0) Then   'if even text of textcontrol belongs to resistor else it belongs to value
                        OIL_TBL(oil_tbl_index).Resistor = formatDataValueReverse(c.Text, 0)
                    Else
                        OIL_TBL(oil_tbl_index).Value = formatDataValueReverse(c.Text, "x0.1") 'if odd then formatting for residnace not appropriate
                    End If

                ElseIf i > 142 Then     ' temp_tbl
                    Dim temp_tbl_index As Integer
                    ' Row 0 starts at i = 143. For example, i = 146 gives offset 3, which is row 1
                    ' and odd, so it sets TEMP_TBL(1).Value. Both columns here use type 0, and
                    ' TEMP_TBL needs one row per two remaining boxes.
                    temp_tbl_index = (i - 143) \ 2
                    If ((i - 143) Mod 2 = 0) Then
                        TEMP_TBL(temp_tbl_index).Resistor = formatDataValueReverse(c.Text, 0)
                    Else
                        TEMP_TBL(temp_tbl_index).Value = formatDataValueReverse(c.Text, 0)
                    End If

                End If
                i += 1
            End If 'controllerin textbox kisminin kontrolu

        Next c 'tab4 teki tum controlleri okuduk - oil fuel state

        ' Tab 5 is read in two passes: this one takes boxes in order by i, and the next picks out
        ' validator controls.
        i = 0

        For Each c In TabControl1.TabPages(5).Controls                          '5= tabpage6 - parameters devicesters pasword SIID

            ' Besides exact TextBoxes, any control whose Text contains the validator marker also
            ' counts; Or evaluates both sides. Conversion types come from programTypesOnlyPC at
            ' the same index i.
            If c.GetType().ToString() = "System.Windows.Forms.TextBox" Or (c.Text.Contains("{TextBoxValidate.TextBoxValidator}")) Then     'check if the control is a TextBox
                If i = 0 Then
                    ExerStartDay = formatDataValueReverse(c.Text, programTypesOnlyPC(i))
                    i += 1
                ElseIf i = 1 Then
                    ExerDuration = formatDataValueReverse(c.Text, programTypesOnlyPC(i))
                    i += 1
                ElseIf i = 2 Then ' Exer period unika daha yaziliyor.
                    ' Only the last binary character is kept, as bit 1 of OPMODE_2. From here on,
                    ' OPMODE_2 is packed with cevrilen2Opmode2_1 instead of opmode2_1 Mod 2.
                    opmode2_1 = formatDataValueReverse(c.Text, programTypesOnlyPC(i))
                    cevrilen1Opmode2_1 = LongToBinary(opmode2_1, True)
                    cevrilen2Opmode2_1 = cevrilen1Opmode2_1.Substring(cevrilen1Opmode2_1.Length - 1, 1)
                    OPMODE_2 = Convert.ToInt16(opmode2_7.ToString & opmode2_6.ToString & opmode2_5.ToString & opmode2_4.ToString & cevrilen2Opmode2_23.ToString & cevrilen2Opmode2_1.ToString & opmode2_0.ToString, 2)
                    i += 1
                ElseIf i = 3 Then
                    opmode3_01 = formatDataValueReverse(c.Text, programTypesOnlyPC(i))
                    cevrilen1Opmode3_01 = LongToBinary(opmode3_01, True)
                    ' The last two binary characters become bits 1 and 0 of OPMODE_3 when it is
                    ' packed at index 4.
                    cevrilen2Opmode3_01 = cevrilen1Opmode3_01.Substring(cevrilen1Opmode3_01.Length - 2, 2)
                    i += 1
                ElseIf i = 4 Then
                    Dim milyon As Integer, kalanMilyon As Double, yuzbin As Integer, kalanyuzBin As Double, binler As Integer, kalanBinler As Double
                    Dim xclkString As String

                    Dim sayi As Long
                    ' The entry is scaled by 100 and split on powers of two: 1048576 is 2^20, 4096
                    ' is 2^12 and 16 is 2^4. milyon takes bits 20 and up, yuzbin bits 12 to 19,
                    ' binler bits 4 to 11, and kalanBinler the low four bits. Convert.ToInt64
                    ' throws on text that is not a whole number.
                    sayi = Convert.ToInt64(c.Text) * 100
                    If (sayi >= 1048576) Then
                        ' "\" is integer division, so each part is truncated toward zero.
                        milyon = sayi \ 1048576
                        kalanMilyon = sayi Mod 1048576
                        yuzbin = (sayi - milyon * 1048576) \ 4096
                        kalanyuzBin = (sayi - milyon * 1048576) Mod 4096
                        binler = (sayi - milyon * 1048576 - yuzbin * 4096) \ 16
                        kalanBinler = (sayi - milyon * 1048576 - yuzbin * 4096) Mod 16
                    ElseIf (sayi >= 4096 And sayi < 1048576) Then
                        ' For example, an entry of 50 gives 5000: yuzbin 1, remainder 904, binler
                        ' 56 and kalanBinler 8, while milyon stays at its initial 0.
                        yuzbin = sayi \ 4096
                        kalanyuzBin = sayi Mod 4096
                        binler = (sayi - yuzbin * 4096) \ 16
                        kalanBinler = (sayi - yuzbin * 4096) Mod 16
                    ElseIf (sayi < 4096) Then
                        ' Below 4096, yuzbin and milyon keep their initial 0, which later gives
                        ' zero bytes for them.
                        binler = sayi \ 16
                        kalanBinler = sayi Mod 16

                    End If

                    ' xclkString becomes a 16-bit mask with as many trailing zeros as kalanBinler;
                    ' for example, 8 gives "1111111100000000". A negative entry can make
                    ' kalanBinler negative, because Mod keeps the sign; then the mask stays empty
                    ' and the Substring calls throw.
                    xclkString = ""

                    'if 16-bit clk-val's LSB nibble is zero then
                    If kalanBinler = 0 Then
                        xclkString = "1111111111111111"
                    End If


                    If kalanBinler = 1 Then
                        xclkString = "1111111111111110"
                    End If
                    If kalanBinler = 2 Then
                        xclkString = "1111111111111100"
                    End If
                    If kalanBinler = 3 Then
                        xclkString = "1111111111111000"
                    End If
                    If kalanBinler = 4 Then
                        xclkString = "1111111111110000"
                    End If
                    If kalanBinler = 5 Then
                        xclkString = "1111111111100000"
                    End If
                    If kalanBinler = 6 Then
                        xclkString = "1111111111000000"
                    End If
                    If kalanBinler = 7 Then
                        xclkString = "1111111110000000"
                    End If
                    If kalanBinler = 8 Then
                        xclkString = "1111111100000000"
                    End If
                    If kalanBinler = 9 Then
                        xclkString = "1111111000000000"
                    End If
                    If kalanBinler = 10 Then
                        xclkString = "1111110000000000"
                    End If
                    If kalanBinler = 11 Then
                        xclkString = "1111100000000000"
                    End If
                    If kalanBinler = 12 Then
                        xclkString = "1111000000000000"
                    End If
                    If kalanBinler = 13 Then
                        xclkString = "1110000000000000"
                    End If
                    If kalanBinler = 14 Then
                        xclkString = "1100000000000000"
                    End If
                    If kalanBinler = 15 Then
                        xclkString = "1000000000000000"
                    End If
                    If kalanBinler = 16 Then
                        xclkString = "0000000000000000"
                    End If
                    ' The first eight mask characters form HOURS_Byte40 and the last eight
                    ' HOURS_Byte41; "1111111100000000" gives 255 and 0.
                    HOURS_Byte40 = Convert.ToInt16(xclkString.Substring(0, 8), 2)
                    HOURS_Byte41 = Convert.ToInt16(xclkString.Substring(8, 8), 2)
                    ' A zero part sets its byte to zero. Convert.ToByte throws above 255.
                    If binler > 0 Then
                        HOURS_Byte42 = Convert.ToByte(binler)
                    Else
                        HOURS_Byte42 = 0
                    End If
                    If yuzbin > 0 Then
                        HOURS_Byte43 = Convert.ToByte(yuzbin)
                    Else
                        HOURS_Byte43 = 0
                    End If
                    ' binler and yuzbin are at most 255 by construction. milyon exceeds 255 once
                    ' the entry reaches 2684355, because 2684355 × 100 is at least 2^28.
                    If milyon > 0 Then
                        HOURS_Byte44 = Convert.ToByte(milyon)
                    Else
                        HOURS_Byte44 = 0
                    End If

                    ' All three OPMODE bytes are packed after every contributing bit has been
                    ' read, including opmode2_1 and opmode3_01 from this tab. OPMODE_3 is
                    ' opmode3_7 to opmode3_2 followed by the two characters of
                    ' cevrilen2Opmode3_01.
                    i += 1
                    OPMODE_1 = Convert.ToInt16(opmode1_7.ToString & opmode1_6.ToString & opmode1_5.ToString & opmode1_4.ToString & opmode1_3.ToString & opmode1_2.ToString & opmode1_1.ToString & opmode1_0.ToString, 2)
                    OPMODE_2 = Convert.ToInt16(opmode2_7.ToString & opmode2_6.ToString & opmode2_5.ToString & opmode2_4.ToString & cevrilen2Opmode2_23.ToString & cevrilen2Opmode2_1.ToString & opmode2_0.ToString, 2)
                    OPMODE_3 = Convert.ToInt16(opmode3_7.ToString & opmode3_6.ToString & opmode3_5.ToString & opmode3_4.ToString & opmode3_3.ToString & opmode3_2.ToString & cevrilen2Opmode3_01.ToString, 2)
                ElseIf i = 5 And chooseDevice = "307m" Then
                    ' For the 307m device, boxes 5 and 6 hold the serial letter and the password;
                    ' for any other device, boxes 5 to 8 hold three phone numbers and SIID.
                    SerialLetter = c.Text
                    i += 1
                ElseIf i = 6 And chooseDevice = "307m" Then
                    ' Convert.ToInt32 throws on non-numeric text; the value replaces the PASS read
                    ' from tab 0.
                    PASS.Value = Convert.ToInt32(c.Text)
                    PASS.LowByte = loByte(PASS.Value)
                    PASS.HighByte = hiByte(PASS.Value)
                    i += 1
                ElseIf i = 5 And chooseDevice <> "307m" Then
                    TELNO1 = c.Text
                    i += 1
                ElseIf i = 6 And chooseDevice <> "307m" Then
                    TELNO2 = c.Text
                    i += 1
                ElseIf i = 7 And chooseDevice <> "307m" Then
                    TELNO3 = c.Text
                    i += 1
                ElseIf i = 8 And chooseDevice <> "307m" Then
                    SIID = c.Text
                    i += 1
                End If

            Else

            End If 'controllerin textbox kisminin kontrolu

        Next c
        i = 0
        ' This second pass over tab 5 selects controls by a type name containing "TextBoxValidat",
        ' whatever they matched in the first pass.
        For Each d In TabControl1.TabPages(5).Controls                          '5= tabpage6 - parameters devicesters pasword SIID
            If d.GetType().ToString.Contains("TextBoxValidat") Then      'check if the control is a TextBoxValidator

                If i = 0 Then
                    ' Convert.ToChar needs text of exactly one character and throws otherwise.
                    ' AscW stores its character code, which replaces any SerialLetter text set in
                    ' the first pass.
                    SerialLetter = AscW(Convert.ToChar(d.Text))
                    i += 1
                ElseIf i = 1 Then
                    ' i is not advanced after this branch, so every further validator control also
                    ' lands here, and the last one's text decides PASS.
                    PASS.Value = Convert.ToInt32(d.Text)
                    PASS.LowByte = loByte(PASS.Value)
                    PASS.HighByte = hiByte(PASS.Value)
                End If

            End If
        Next d
        ' Any device other than 527, 537, 547, 557 and 543k, including 307m, goes to
        ' overWriteProgramMessage307; those five go to overWriteProgramMessage527. Either call is
        ' reached only after every tab above was read without an exception.
        If chooseDevice <> "527" And chooseDevice <> "537" And chooseDevice <> "547" And chooseDevice <> "557" And chooseDevice <> "543k" Then

            overWriteProgramMessage307()

        Else

            overWriteProgramMessage527()

        End If

    End Sub 'Sub restoreParameters527()
End Class 'frmParameter527
