' Builds the parameter editor's screen at runtime from values already held in shared fields such
' as the parameter and journal arrays and the device codes. It empties five tab pages, calls
' getParameters, and then fills each page through the createTabControl family of helpers. Those
' are general program settings, input and relay definitions, oil and temperature sensor tables,
' counters with the event journal, and PC-only settings with a serial field. One running counter i
' gives each helper its row or slot and is reset or shifted between sections. chooseDevice and
' OSChooseDevice decide which extra entries appear and where some of them land.
Partial Public Class frmParameters517
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds every generated control from scratch, so it can run again after parameters change
    ''' without stacking duplicates, provided clearTabPage removes the earlier controls. The small
    ''' integer handed to each helper (0, 1, 2, 3 or 4) matches the tab page that the hand-made
    ''' labels of that section are added to.
    ''' </summary>
    Private Sub initComponents()

        ' Pages 0 to 4 are cleared before anything is added, so the form must have at least five
        ' tab pages or these indexes throw.
        clearTabPage(TabControl1.TabPages(0))
        clearTabPage(TabControl1.TabPages(1))
        clearTabPage(TabControl1.TabPages(2))
        clearTabPage(TabControl1.TabPages(3))
        clearTabPage(TabControl1.TabPages(4))

        ' Loads the parameters before any control is built, because every value passed below, such
        ' as RATIO.Value or the OPMODE words, is read from the fields it is expected to fill.
        getParameters()
        ' i is both the index into programs/programTypes and the slot number given to
        ' createTabControl, so entry text, type and position stay paired as long as each call is
        ' followed by i += 1.
        Dim i As Integer = 0

        ' Slots 0 to 24 use column 200. Counting the calls gives 6 general values, 4 frequency
        ' limits, 7 battery/oil/temperature limits, 2 sensor selections and 6 timers.
        createTabControl("pgm", programs(i), programTypes(i), 0, 200, i, RATIO.Value, 0, 0) : i += 1
        ' Several entries are single fields taken out of the shared mode words OPMODE_1, OPMODE_2
        ' and OPMODE_3 through getNthBit, instead of being stand-alone parameters.
        createTabControl("pgm", programs(i), programTypes(i), 0, 200, i, getNthBit(OPMODE_2, 2, 3), 0, 0) : i += 1
        createTabControl("pgm", programs(i), programTypes(i), 0, 200, i, OVERCURR.Value, 0, 0) : i += 1
        createTabControl("pgm", programs(i), programTypes(i), 0, 200, i, EXC_POWER.Value, 0, 0) : i += 1
        createTabControl("pgm", programs(i), programTypes(i), 0, 200, i, GEN_LOW, 0, 0) : i += 1
        createTabControl("pgm", programs(i), programTypes(i), 0, 200, i, GEN_HIGH, 0, 0) : i += 1

        createTabControl("pgm", programs(i), programTypes(i), 0, 200, i, FR_L_STOP, 0, 0) : i += 1
        createTabControl("pgm", programs(i), programTypes(i), 0, 200, i, FR_L_WARN, 0, 0) : i += 1
        createTabControl("pgm", programs(i), programTypes(i), 0, 200, i, FR_H_WARN, 0, 0) : i += 1
        createTabControl("pgm", programs(i), programTypes(i), 0, 200, i, FR_H_STOP, 0, 0) : i += 1

        createTabControl("pgm", programs(i), programTypes(i), 0, 200, i, BAT_LOW, 0, 0) : i += 1
        createTabControl("pgm", programs(i), programTypes(i), 0, 200, i, BAT_WARN, 0, 0) : i += 1
        createTabControl("pgm", programs(i), programTypes(i), 0, 200, i, BAT_STOP, 0, 0) : i += 1
        createTabControl("pgm", programs(i), programTypes(i), 0, 200, i, OIL_WARN, 0, 0) : i += 1
        createTabControl("pgm", programs(i), programTypes(i), 0, 200, i, OIL_STOP, 0, 0) : i += 1
        createTabControl("pgm", programs(i), programTypes(i), 0, 200, i, TEMP_WARN, 0, 0) : i += 1
        createTabControl("pgm", programs(i), programTypes(i), 0, 200, i, TEMP_STOP, 0, 0) : i += 1

        createTabControl("pgm", programs(i), programTypes(i), 0, 200, i, OIL_SENSOR, 0, 0) : i += 1
        createTabControl("pgm", programs(i), programTypes(i), 0, 200, i, TEMP_SENSOR, 0, 0) : i += 1

        createTabControl("pgm", programs(i), programTypes(i), 0, 200, i, VOLT_HYST, 0, 0) : i += 1
        createTabControl("pgm", programs(i), programTypes(i), 0, 200, i, HOLDOFF, 0, 0) : i += 1
        createTabControl("pgm", programs(i), programTypes(i), 0, 200, i, OVL_TIMOUT, 0, 0) : i += 1
        createTabControl("pgm", programs(i), programTypes(i), 0, 200, i, PREH_TIM, 0, 0) : i += 1
        createTabControl("pgm", programs(i), programTypes(i), 0, 200, i, START_TIM, 0, 0) : i += 1
        createTabControl("pgm", programs(i), programTypes(i), 0, 200, i, ST_WT_TIM, 0, 0) : i += 1

        ' From slot 25 the column changes to 453, which places this second group of entries beside
        ' the first.
        createTabControl("pgm", programs(i), programTypes(i), 0, 453, i, HEAT_TIM, 0, 0) : i += 1
        createTabControl("pgm", programs(i), programTypes(i), 0, 453, i, COOL_TIM, 0, 0) : i += 1
        createTabControl("pgm", programs(i), programTypes(i), 0, 453, i, STOP_TIM, 0, 0) : i += 1
        createTabControl("pgm", programs(i), programTypes(i), 0, 453, i, STARTS, 0, 0) : i += 1
        createTabControl("pgm", programs(i), programTypes(i), 0, 453, i, HORN_TIM, 0, 0) : i += 1
        createTabControl("pgm", programs(i), programTypes(i), 0, 453, i, getNthBit(OPMODE_1, 2, 0), 0, 0) : i += 1
        createTabControl("pgm", programs(i), programTypes(i), 0, 453, i, getNthBit(OPMODE_1, 3, 0), 0, 0) : i += 1
        createTabControl("pgm", programs(i), programTypes(i), 0, 453, i, getNthBit(OPMODE_1, 6, 0), 0, 0) : i += 1
        createTabControl("pgm", programs(i), programTypes(i), 0, 453, i, getNthBit(OPMODE_2, 0, 0), 0, 0) : i += 1

        createTabControl("pgm", programs(i), programTypes(i), 0, 453, i, SERV_HOURS, 0, 0) : i += 1
        createTabControl("pgm", programs(i), programTypes(i), 0, 453, i, SERV_PER, 0, 0) : i += 1
        ' The password sits at slot 36 and has no increment, so i stays 36 and each optional entry
        ' below must raise it before use.
        createTabControl("pgm", programs(i), programTypes(i), 0, 453, i, PASS.Value.ToString(), 0, 0)

        ' The first condition needs OSChooseDevice = "517" and the second needs it to differ, so
        ' at most one of these two extra entries is created, and either one takes slot 37.
        If OSChooseDevice = "517" Then
            i += 1 : createTabControl("pgm", programs(i), "0", 0, 453, i, getNthBit(OPMODE_2, 4, 0), 0, 0)
        End If
        ' Besides being another OS device, the device must not be one of the 527-family codes,
        ' which get their own extra entries further down.
        If OSChooseDevice <> "517" And OSChooseDevice <> "317" AndAlso (chooseDevice <> "527" And chooseDevice <> "537" And chooseDevice <> "547" And chooseDevice <> "557" And chooseDevice <> "543k") Then
            ' This entry reads its caption from the fixed index programs(50) but takes slot i, so
            ' its text does not follow the running counter.
            i += 1 : createTabControl("pgm", programs(50), "0", 0, 200, i, getNthBit(OPMODE_1, 1, 0), 0, 0)
        End If

        ' The PC-only entries have their own slot numbering from 0, independent of i, and come
        ' from the separate programsOnlyPC/programTypesOnlyPC arrays.
        createTabControl("pgm", programsOnlyPC(0), programTypesOnlyPC(0), 4, 200, 0, ExerStartDay, 0, 0)
        createTabControl("pgm", programsOnlyPC(1), programTypesOnlyPC(1), 4, 200, 1, ExerDuration, 0, 0)
        createTabControl("pgm", programsOnlyPC(2), programTypesOnlyPC(2), 4, 200, 2, getNthBit(OPMODE_2, 1, 0), 0, 0)
        createTabControl("pgm", programsOnlyPC(3), programTypesOnlyPC(3), 4, 200, 3, getNthBit(OPMODE_3, 0, 1), 0, 0)
        ' Only the run-hours value goes through the numeric variant of the helper, while the other
        ' PC-only entries use the ordinary one.
        createTabControlNumeric("pgm", programsOnlyPC(4), programTypesOnlyPC(4), 4, 200, 4, HOURS_RUN, 0, 0)

        ' lbl and RELlbl are replaced with a new Label on each loop pass below, so only these
        ' declarations reuse the variables.
        Dim lbl As New Label
        Dim RELlbl As New Label
        Dim SERlbl As New Label
        Dim txtSerialNumber As New TextBoxValidate.TextBoxValidator
        Dim txtSerialParam As New TextBoxValidate.TextBoxValidator


        ' Only these older device codes show the serial number on the PC-only page, built by hand
        ' as a one-letter prefix box with the number box directly to its right.
        If chooseDevice = "207" Or chooseDevice = "217" Or chooseDevice = "307" Or chooseDevice = "317" Or chooseDevice = "307m" Or chooseDevice = "507" Or chooseDevice = "517" Then
            With SERlbl
                .AutoSize = True
                .Visible = True
                .Text = LangBufferHash("prm_labelTitle_Text")
                .Left = 25
                .Top = 120
                .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
                .BringToFront()
            End With

            ' The prefix box is shown at width 15 because Width is set twice and the later value
            ' wins. Its text is the character whose code is stored in SerialLetter.
            With txtSerialNumber
                .Name = "txtPCpgm"
                .Text = Chr(SerialLetter)
                .Left = 200
                .Top = 120
                .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
                .Width = 40
                .TextAlign = HorizontalAlignment.Right
                .Width = 15
                .MaxLength = 1
                .Enabled = False
                .Visible = True
                ' Enabled is set twice, and the later showPGMParam value is the one that counts,
                ' so editing depends on that flag.
                .Enabled = showPGMParam
                .ErrorBackColor = Color.Red
                .ErrorForeColor = Color.White
                ' With MaxLength 1 this pattern only has to accept a single letter or digit, which
                ' is why it is anchored at the start alone.
                .Validation = "^[A-Za-z0-9]"
                .BringToFront()
            End With

            TabControl1.TabPages(4).Controls.Add(SERlbl)
            TabControl1.TabPages(4).Controls.Add(txtSerialNumber)

            ' Placed at Left 215, immediately after the 15-pixel-wide prefix box at 200, so the
            ' two read as one serial, and filled from the same PASS value used for the password
            ' entry.
            With txtSerialParam
                .Name = "txtPCpgm"
                .Text = PASS.Value.ToString()
                .Left = 215
                .Top = 120
                .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
                .Width = 40
                .TextAlign = HorizontalAlignment.Right
                .Width = 40
                .MaxLength = 5
                .Enabled = False
                .Visible = True
                .Enabled = showPGMParam
                .ErrorBackColor = Color.Red
                .ErrorForeColor = Color.White
                ' Accepts whole numbers from 0 to 65535. The first branch covers up to 59999, and
                ' 6[0-4]\d\d\d, 65[0-4]\d\d, 655[0-2]\d and 6553[0-5] cover the rest, so 65535
                ' passes and 65536 matches none.
                .Validation = "^([0-5]?\d?\d?\d?\d|6[0-4]\d\d\d|65[0-4]\d\d|655[0-2]\d|6553[0-5])$"
                .BringToFront()
            End With

            TabControl1.TabPages(4).Controls.Add(txtSerialParam)
        End If

        ' For the 527 family the counter jumps to 48. The password and one OPMODE_2 field then
        ' come from programs(48) and programs(49) and occupy slots 48 and 49 instead of following
        ' slot 36.
        If chooseDevice = "527" Or chooseDevice = "537" Or chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k" Then
            i = 48
            createTabControl("pgm", programs(i), programTypes(i), 0, 453, i, PASS.Value.ToString(), 0, 0) : i += 1
            createTabControl("pgm", programs(i), "0", 0, 453, i, getNthBit(OPMODE_2, 4, 0), 0, 0)
        End If

        ' The caption lists come from comma-separated language strings, so the number of columns
        ' shown follows the translation text.
        Dim strParamIndef() As String = Split(LangBufferHash("StrParamIndef"), ",")
        Dim strParamIndefDesc() As String = Split(LangBufferHash("strParamIndefDesc"), ",")
        Dim strParamIndefDesc527() As String = Split(LangBufferHash("strParamIndefDesc527"), ",")

        ' Gives the horizontal positions of the input-definition column headers, so StrParamIndef
        ' may split into at most seven parts before horSerialLabels(j) runs past its end.
        Dim horSerialLabels() As Integer = {110, 240, 340, 460, 540, 600, 675}

        ' Split returns a zero-based array, so j runs from 0 and pairs each caption with the
        ' position at the same index.
        For j = LBound(strParamIndef) To UBound(strParamIndef)
            lbl = New Label
            With lbl
                .AutoSize = True
                .Visible = True
                .Top = 15
                .BringToFront()
                .Text = strParamIndef(j)
                .Left = horSerialLabels(j)
            End With
            TabControl1.TabPages(1).Controls.Add(lbl)
        Next

        ' Input definitions take rows 1 to 8, one per INDEF element 0 to 7, with the description
        ' for each taken from the split list at the same index.
        i = 1
        createTabControlInDef("INDEF", LangBufferHash("Prm_input_description_array_547_0"), 1, 70, i, INDEF(0), strParamIndefDesc(0)) : i += 1
        createTabControlInDef("INDEF", LangBufferHash("Prm_input_description_array_547_1"), 1, 70, i, INDEF(1), strParamIndefDesc(1)) : i += 1
        createTabControlInDef("INDEF", LangBufferHash("Prm_input_description_array_547_2"), 1, 70, i, INDEF(2), strParamIndefDesc(2)) : i += 1
        createTabControlInDef("INDEF", LangBufferHash("Prm_input_description_array_547_3"), 1, 70, i, INDEF(3), strParamIndefDesc(3)) : i += 1
        createTabControlInDef("INDEF", LangBufferHash("Prm_input_description_array_547_4"), 1, 70, i, INDEF(4), strParamIndefDesc(4)) : i += 1
        createTabControlInDef("INDEF", LangBufferHash("Prm_input_description_array_547_5"), 1, 70, i, INDEF(5), strParamIndefDesc(5)) : i += 1
        createTabControlInDef("INDEF", LangBufferHash("Prm_input_description_array_547_6"), 1, 70, i, INDEF(6), strParamIndefDesc(6)) : i += 1
        ' Devices 527 and 537 take the description of the eighth input from their own list, so
        ' that list must have at least eight comma-separated parts.
        If chooseDevice = "527" Or chooseDevice = "537" Then
            createTabControlInDef("INDEF", LangBufferHash("Prm_input_description_array_547_7"), 1, 70, i, INDEF(7), strParamIndefDesc527(7))
        Else
            createTabControlInDef("INDEF", LangBufferHash("Prm_input_description_array_547_7"), 1, 70, i, INDEF(7), strParamIndefDesc(7))
        End If
        ' After eight inputs i is 9. Adding 3 below makes the relay block start at row 12.
        i += 1

        Dim strParamRelayDef() As String = Split(LangBufferHash("strParamRelayDef"), ",")
        ' The three relay column headers sit at Top 250 above the three relay columns created
        ' below, so strParamRelayDef may have at most three parts.
        Dim horRelayLabels() As Integer = {110, 360, 610}
        For j = LBound(strParamRelayDef) To UBound(strParamRelayDef)
            RELlbl = New Label
            With RELlbl
                .AutoSize = True
                .Visible = True
                .Top = 250
                .BringToFront()
                .Text = strParamRelayDef(j)
                .Left = horRelayLabels(j)
            End With
            TabControl1.TabPages(1).Controls.Add(RELlbl)
        Next

        '
        'automatic change required offset due to 517/527 changes
        '
        i = i + 3

        ' The relay definitions fill three columns that all start at row 12. Column 70 holds
        ' relays 0 and 1 at rows 12 and 13, and the i -= 1 after the second returns to row 12.
        createTabControlRelDef("RELDEF1", LangBufferHash("Prm_RELAY_CNF_0"), 1, 70, i, RELAY_CNF(0)) : i += 1
        createTabControlRelDef("RELDEF2", LangBufferHash("Prm_RELAY_CNF_1"), 1, 70, i, RELAY_CNF(1)) : i -= 1
        ' Column 325 holds relays 2 to 9 at rows 12 to 19.
        createTabControlRelDef("RELDEF3", LangBufferHash("Prm_RELAY_CNF_2"), 1, 325, i, RELAY_CNF(2)) : i += 1
        createTabControlRelDef("RELDEF4", LangBufferHash("Prm_RELAY_CNF_3"), 1, 325, i, RELAY_CNF(3)) : i += 1
        createTabControlRelDef("RELDEF5", LangBufferHash("Prm_RELAY_CNF_4"), 1, 325, i, RELAY_CNF(4)) : i += 1
        createTabControlRelDef("RELDEF6", LangBufferHash("Prm_RELAY_CNF_5"), 1, 325, i, RELAY_CNF(5)) : i += 1
        createTabControlRelDef("RELDEF7", LangBufferHash("Prm_RELAY_CNF_6"), 1, 325, i, RELAY_CNF(6)) : i += 1
        createTabControlRelDef("RELDEF8", LangBufferHash("Prm_RELAY_CNF_7"), 1, 325, i, RELAY_CNF(7)) : i += 1
        createTabControlRelDef("RELDEF9", LangBufferHash("Prm_RELAY_CNF_8"), 1, 325, i, RELAY_CNF(8)) : i += 1
        ' After the tenth relay i is 19. Subtracting 7 brings it back to 12, so the third column
        ' lines up with the other two.
        createTabControlRelDef("RELDEF10", LangBufferHash("Prm_RELAY_CNF_9"), 1, 325, i, RELAY_CNF(9)) : i -= 7

        ' Column 580 holds relays 10 to 17 at rows 12 to 19, which leaves i at 20 afterwards.
        createTabControlRelDef("RELDEF11", LangBufferHash("Prm_RELAY_CNF_10"), 1, 580, i, RELAY_CNF(10)) : i += 1
        createTabControlRelDef("RELDEF12", LangBufferHash("Prm_RELAY_CNF_11"), 1, 580, i, RELAY_CNF(11)) : i += 1
        createTabControlRelDef("RELDEF13", LangBufferHash("Prm_RELAY_CNF_12"), 1, 580, i, RELAY_CNF(12)) : i += 1
        createTabControlRelDef("RELDEF14", LangBufferHash("Prm_RELAY_CNF_13"), 1, 580, i, RELAY_CNF(13)) : i += 1
        createTabControlRelDef("RELDEF15", LangBufferHash("Prm_RELAY_CNF_14"), 1, 580, i, RELAY_CNF(14)) : i += 1
        createTabControlRelDef("RELDEF16", LangBufferHash("Prm_RELAY_CNF_15"), 1, 580, i, RELAY_CNF(15)) : i += 1
        createTabControlRelDef("RELDEF17", LangBufferHash("Prm_RELAY_CNF_16"), 1, 580, i, RELAY_CNF(16)) : i += 1
        createTabControlRelDef("RELDEF18", LangBufferHash("Prm_RELAY_CNF_17"), 1, 580, i, RELAY_CNF(17)) : i += 1

        ' The resistance unit is translated once and shared by every resistor field of both sensor
        ' tables.
        Dim Res As String = LangBufferHash("Prm_UnitOfMeasurment_ohms")

        ' The sensor tables use a fixed starting index of 131, detached from the rows used above.
        ' Oil takes 131 to 136 and temperature continues at 137 to 142.
        i = 131
        ' Each table row is a pair of fields, the resistor value on the left and the reading on
        ' the right. Only the first row of each table carries the table title and column captions.
        createTabControlSensor("OIL_TBL_", LangBufferHash("strOilPress"), LangBufferHash("lblResValue"), "0", Res, 2, 110, i, OIL_TBL(0).Resistor, "") : createTabControlSensor("OIL_TBL_1", "", LangBufferHash("lblOilPress"), "0", "bar", 2, 200, i, OIL_TBL(0).Value, "") : i += 1
        ' From the second oil row on, the reading field gets the "x0.1" string where the first row
        ' has "0", so the oil pressure is entered on a different scale after the first point.
        createTabControlSensor("OIL_TBL_", "", "", "0", Res, 2, 110, i, OIL_TBL(1).Resistor, "") : createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 2, 200, i, OIL_TBL(1).Value, "") : i += 1
        createTabControlSensor("OIL_TBL_", "", "", "0", Res, 2, 110, i, OIL_TBL(2).Resistor, "") : createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 2, 200, i, OIL_TBL(2).Value, "") : i += 1
        createTabControlSensor("OIL_TBL_", "", "", "0", Res, 2, 110, i, OIL_TBL(3).Resistor, "") : createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 2, 200, i, OIL_TBL(3).Value, "") : i += 1
        createTabControlSensor("OIL_TBL_", "", "", "0", Res, 2, 110, i, OIL_TBL(4).Resistor, "") : createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 2, 200, i, OIL_TBL(4).Value, "") : i += 1
        createTabControlSensor("OIL_TBL_", "", "", "0", Res, 2, 110, i, OIL_TBL(5).Resistor, "") : createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 2, 200, i, OIL_TBL(5).Value, "") : i += 1

        ' The temperature table keeps counting from i = 137 instead of restarting, while its
        ' columns move to 400 and 490 so it sits beside the oil table.
        createTabControlSensor("TEMP_TBL_", LangBufferHash("strCoolantTemp"), LangBufferHash("lblResValue"), "0", Res, 2, 400, i, TEMP_TBL(0).Resistor, "") : createTabControlSensor("TEMP_TBL_2", "", LangBufferHash("lblCoolantTemp"), "0", "°C", 2, 490, i, TEMP_TBL(0).Value, "") : i += 1
        createTabControlSensor("TEMP_TBL_", "", "", "0", Res, 2, 400, i, TEMP_TBL(1).Resistor, "") : createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 2, 490, i, TEMP_TBL(1).Value, "") : i += 1
        createTabControlSensor("TEMP_TBL_", "", "", "0", Res, 2, 400, i, TEMP_TBL(2).Resistor, "") : createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 2, 490, i, TEMP_TBL(2).Value, "") : i += 1
        createTabControlSensor("TEMP_TBL_", "", "", "0", Res, 2, 400, i, TEMP_TBL(3).Resistor, "") : createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 2, 490, i, TEMP_TBL(3).Value, "") : i += 1
        createTabControlSensor("TEMP_TBL_", "", "", "0", Res, 2, 400, i, TEMP_TBL(4).Resistor, "") : createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 2, 490, i, TEMP_TBL(4).Value, "") : i += 1
        createTabControlSensor("TEMP_TBL_", "", "", "0", Res, 2, 400, i, TEMP_TBL(5).Resistor, "") : createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 2, 490, i, TEMP_TBL(5).Value, "") : i += 1

        ' Two 290 by 180 frames are placed side by side on page 2, at Left 30 and 330, behind the
        ' sensor fields.
        Dim drawGroupBox As New System.Windows.Forms.GroupBox
        drawGroupBox.Top = 0
        drawGroupBox.Left = 30
        drawGroupBox.Width = 290
        drawGroupBox.Height = 180
        ' SendToBack is called before the box is added to the page. The variable is then pointed
        ' at a new GroupBox, so each frame is a separate control.
        drawGroupBox.SendToBack()
        TabControl1.TabPages(2).Controls.Add(drawGroupBox)
        drawGroupBox = New GroupBox
        drawGroupBox.Top = 0
        drawGroupBox.Left = 330
        drawGroupBox.Width = 290
        drawGroupBox.Height = 180
        drawGroupBox.SendToBack()
        TabControl1.TabPages(2).Controls.Add(drawGroupBox)

        ' The counters page starts at row 0. The caption of each row is the translated text with
        ' the row number appended, so row 0 reads as that text followed by "0".
        i = 0
        createTabControlCounters(3, LangBufferHash("Prm_Initialize_Counter") & i, generalCounters(i), SERV_ENG, i, 155, LangBufferHash("Prm_UnitOfMeasurment_Hours")) : i += 1
        ' Service time is formatted with two decimals, so 12.5 is shown as "12.50" days.
        createTabControlCounters(3, LangBufferHash("Prm_Initialize_Counter") & i, generalCounters(i), FormatNumber(SERV_TIME, 2), i, 155, LangBufferHash("Prm_UnitOfMeasurment_day")) : i += 1
        createTabControlCounters(3, LangBufferHash("Prm_Initialize_Counter") & i, generalCounters(i), ENG_CRANK, i, 155, "") : i += 1

        createTabControlCounters(3, LangBufferHash("Prm_Initialize_Counter") & i, generalCounters(i), GEN_RUN, i, 155, "") : i += 1
        createTabControlCounters(3, LangBufferHash("Prm_Initialize_Counter") & i, generalCounters(i), GEN_LOAD, i, 155, "") : i += 1

        ' journalCount is the highest journal index read below: 11 gives 12 slots and 31 gives 32
        ' slots for the 527 family.
        If chooseDevice <> "527" And chooseDevice <> "537" And chooseDevice <> "547" And chooseDevice <> "557" And chooseDevice <> "543k" Then
            journalCount = 11
        Else
            journalCount = 31
        End If

        ' k numbers the journal rows for display from 1, while i keeps counting the page rows from
        ' 5 after the five counters.
        Dim k As Integer = 1
        ' The journal is shown starting at LAST_JR and walking backwards. The next loop wraps from
        ' journalCount down to LAST_JR + 1. For example, journalCount 11 and LAST_JR 3 give 3, 2,
        ' 1, 0, 11, 10 and so on down to 4, each of the 12 slots once.
        For j = LAST_JR To 0 Step -1
            ' VB treats an empty string as equal to Nothing here, so an empty Definition also
            ' takes the shorter text without the trailing definition.
            If JOURNALS(j).Definition <> Nothing Then
                ' The text is built as day.month.year, time as hour:minute.second, then the type
                ' and the trimmed definition. The numbers are concatenated as they are, with no
                ' zero padding added here.
                createTabControlCounters(3, LangBufferHash("Prm_Initialize_Counter") & i, LangBufferHash("Prm_UnitOfMeasurment_Journal") & k, JOURNALS(j).Day & "." & JOURNALS(j).Month & "." & JOURNALS(j).Year & "           " & JOURNALS(j).Hour & ":" & JOURNALS(j).Minute & "." & JOURNALS(j).Second & "          " & JOURNALS(j).Type & " " & JOURNALS(j).Definition.Trim(), i, 155, "")
            Else
                createTabControlCounters(3, LangBufferHash("Prm_Initialize_Counter") & i, LangBufferHash("Prm_UnitOfMeasurment_Journal") & k, JOURNALS(j).Day & "." & JOURNALS(j).Month & "." & JOURNALS(j).Year & "           " & JOURNALS(j).Hour & ":" & JOURNALS(j).Minute & "." & JOURNALS(j).Second & "          " & JOURNALS(j).Type, i, 155, "")
            End If
            i += 1
            k += 1
        Next

        ' When LAST_JR equals journalCount this range is empty, and the first loop has already
        ' shown every slot.
        For j = journalCount To LAST_JR + 1 Step -1
            If JOURNALS(j).Definition <> Nothing Then
                createTabControlCounters(3, LangBufferHash("Prm_Initialize_Counter") & i, LangBufferHash("Prm_UnitOfMeasurment_Journal") & k, JOURNALS(j).Day & "." & JOURNALS(j).Month & "." & JOURNALS(j).Year & "           " & JOURNALS(j).Hour & ":" & JOURNALS(j).Minute & "." & JOURNALS(j).Second & "          " & JOURNALS(j).Type & " " & JOURNALS(j).Definition.Trim(), i, 155, "")
            Else
                createTabControlCounters(3, LangBufferHash("Prm_Initialize_Counter") & i, LangBufferHash("Prm_UnitOfMeasurment_Journal") & k, JOURNALS(j).Day & "." & JOURNALS(j).Month & "." & JOURNALS(j).Year & "           " & JOURNALS(j).Hour & ":" & JOURNALS(j).Minute & "." & JOURNALS(j).Second & "          " & JOURNALS(j).Type, i, 155, "")
            End If
            i += 1
            k += 1
        Next


    End Sub

End Class
