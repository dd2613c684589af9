' Rebuilds the parameter form's tab pages from the current parameter globals each time it runs. It
' empties pages 0 to 5, calls getParameters, then adds one row of controls per parameter through
' the createTabControl family of helpers. A running index i selects both the entry from the
' programs arrays and the row number, so each block of calls depends on the value the previous
' block left in i. The chooseDevice string decides which extra rows and password fields appear,
' and how long the journal is. The counters page ends with the event journal, which is read as a
' ring that starts at LAST_JR.
Imports Microsoft.VisualBasic.PowerPacks
Imports TextBoxValidate
Partial Public Class frmParameters517J
    Inherits System.Windows.Forms.Form

    ' Pravi parametrite vo panelot prazna
    Private Sub initComponents()
        ' MenuItem10 is disabled while the pages are rebuilt and only re-enabled on the last line,
        ' so it stays disabled if any step in between throws.
        MenuItem10.Enabled = False

        ' Pages 0 to 5 are emptied so a repeated call does not stack a second set of controls on
        ' them.
        For j As Integer = 0 To 5
            clearTabPage(TabControl1.TabPages(j))
        Next

        ' This call sits after the pages are emptied and before any value is read, so every
        ' control below shows the globals (RATIO, OPMODE_1 and so on) as they are after it
        ' returns.
        Call getParameters()

        ' i is the index into programs and programTypes and is also passed as the row argument, so
        ' name, type and row always move together.
        Dim i As Integer = 0

        ' This first block covers i = 0 to 24 with 200 as the fifth argument. From i = 25 on, the
        ' value changes to 453.
        createTabControl("pgm", programs(i), programTypes(i), 0, 200, i, RATIO.Value.ToString, 0, 0) : i += 1
        createTabControl("pgm", programs(i), programTypes(i), 0, 200, i, getNthBit(OPMODE_2, 2, 3).ToString, 0, 0) : i += 1
        createTabControl("pgm", programs(i), programTypes(i), 0, 200, i, OVERCURR.Value.ToString, 0, 0) : i += 1
        createTabControl("pgm", programs(i), programTypes(i), 0, 200, i, EXC_POWER.Value.ToString, 0, 0) : i += 1
        createTabControl("pgm", programs(i), programTypes(i), 0, 200, i, GEN_LOW.ToString, 0, 0) : i += 1
        createTabControl("pgm", programs(i), programTypes(i), 0, 200, i, GEN_HIGH.ToString, 0, 0) : i += 1
        createTabControl("pgm", programs(i), programTypes(i), 0, 200, i, FR_L_STOP.ToString, 0, 0) : i += 1
        createTabControl("pgm", programs(i), programTypes(i), 0, 200, i, FR_L_WARN.ToString, 0, 0) : i += 1
        createTabControl("pgm", programs(i), programTypes(i), 0, 200, i, FR_H_WARN.ToString, 0, 0) : i += 1
        createTabControl("pgm", programs(i), programTypes(i), 0, 200, i, FR_H_STOP.ToString, 0, 0) : i += 1

        ' naponski relni parametri boraat so stepenot...
        createTabControl("pgm", programs(i), programTypes(i), 0, 200, i, BAT_LOW.ToString, 0, 0) : i += 1
        createTabControl("pgm", programs(i), programTypes(i), 0, 200, i, BAT_WARN.ToString, 0, 0) : i += 1
        createTabControl("pgm", programs(i), programTypes(i), 0, 200, i, BAT_STOP.ToString, 0, 0) : i += 1

        createTabControl("pgm", programs(i), programTypes(i), 0, 200, i, OIL_WARN.ToString, 0, 0) : i += 1
        createTabControl("pgm", programs(i), programTypes(i), 0, 200, i, OIL_STOP.ToString, 0, 0) : i += 1
        createTabControl("pgm", programs(i), programTypes(i), 0, 200, i, TEMP_WARN.ToString, 0, 0) : i += 1
        createTabControl("pgm", programs(i), programTypes(i), 0, 200, i, TEMP_STOP.ToString, 0, 0) : i += 1

        createTabControl("pgm", programs(i), programTypes(i), 0, 200, i, OIL_SENSOR.ToString, 0, 0) : i += 1
        createTabControl("pgm", programs(i), programTypes(i), 0, 200, i, TEMP_SENSOR.ToString, 0, 0) : i += 1
        createTabControl("pgm", programs(i), programTypes(i), 0, 200, i, VOLT_HYST.ToString, 0, 0) : i += 1
        createTabControl("pgm", programs(i), programTypes(i), 0, 200, i, HEAT_TEMP.ToString, 0, 0) : i += 1
        createTabControl("pgm", programs(i), programTypes(i), 0, 200, i, HOLDOFF.ToString, 0, 0) : i += 1

        createTabControl("pgm", programs(i), programTypes(i), 0, 200, i, OVL_TIMOUT.ToString, 0, 0) : i += 1 ' OVERLOAD DELAY TIME (S)
        createTabControl("pgm", programs(i), programTypes(i), 0, 200, i, FUEL_TIM_OR_OPMODE_5.ToString, 0, 0) : i += 1 ' FUEL WAIT TIME or/and SELECT PARALLEL/SINGLE MODE/SEQ STARTING
        createTabControl("pgm", programs(i), programTypes(i), 0, 200, i, PREH_TIM.ToString, 0, 0) : i += 1
        ' Rows 25 to 41 use 453. The calls from here to the end of the block pass 453 instead of
        ' 200, which splits the list into two groups.
        createTabControl("pgm", programs(i), programTypes(i), 0, 453, i, START_TIM.ToString, 0, 0) : i += 1
        createTabControl("pgm", programs(i), programTypes(i), 0, 453, i, ST_WT_TIM.ToString, 0, 0) : i += 1
        createTabControl("pgm", programs(i), programTypes(i), 0, 453, i, HEAT_TIM.ToString, 0, 0) : i += 1
        createTabControl("pgm", programs(i), programTypes(i), 0, 453, i, COOL_TIM.ToString, 0, 0) : i += 1
        createTabControl("pgm", programs(i), programTypes(i), 0, 453, i, STOP_TIM.ToString, 0, 0) : i += 1
        createTabControl("pgm", programs(i), programTypes(i), 0, 453, i, STARTS.ToString, 0, 0) : i += 1
        createTabControl("pgm", programs(i), programTypes(i), 0, 453, i, HORN_TIM.ToString, 0, 0) : i += 1
        ' Bits 0, 2, 3, 4 and 6 of OPMODE_1 each get their own row here. Bit 7 is used only in the
        ' 527-family block further down.
        createTabControl("pgm", programs(i), programTypes(i), 0, 453, i, getNthBit(OPMODE_1, 0).ToString, 0, 0) : i += 1
        createTabControl("pgm", programs(i), programTypes(i), 0, 453, i, getNthBit(OPMODE_1, 2).ToString, 0, 0) : i += 1
        createTabControl("pgm", programs(i), programTypes(i), 0, 453, i, getNthBit(OPMODE_1, 3).ToString, 0, 0) : i += 1
        createTabControl("pgm", programs(i), programTypes(i), 0, 453, i, getNthBit(OPMODE_1, 4).ToString, 0, 0) : i += 1
        createTabControl("pgm", programs(i), programTypes(i), 0, 453, i, getNthBit(OPMODE_1, 6).ToString, 0, 0) : i += 1
        createTabControl("pgm", programs(i), programTypes(i), 0, 453, i, getNthBit(OPMODE_2, 0).ToString, 0, 0) : i += 1
        createTabControl("pgm", programs(i), programTypes(i), 0, 453, i, SERV_HOURS.ToString, 0, 0) : i += 1
        createTabControl("pgm", programs(i), programTypes(i), 0, 453, i, SERV_PER.ToString, 0, 0) : i += 1
        createTabControl("pgm", programs(i), programTypes(i), 0, 453, i, CLK_ADJ.ToString, 0, 0) : i += 1
        ' This call has no increment, so i stays at 41. The 527-family block below sets i to 42
        ' explicitly, which continues the sequence without a gap.
        createTabControl("pgm", programs(i), programTypes(i), 0, 453, i, MAX_RUNTIM.ToString, 0, 0)

        ' Params only for PC tab Times & Counters
        createTabControl("pgm", programsOnlyPC(0), programTypesOnlyPC(0), 4, 200, 0, ExerStartDay.ToString, 0, 0)
        createTabControl("pgm", programsOnlyPC(1), programTypesOnlyPC(1), 4, 200, 1, ExerDuration.ToString, 0, 0)
        createTabControl("pgm", programsOnlyPC(2), programTypesOnlyPC(2), 4, 200, 2, getNthBit(OPMODE_2, 1).ToString, 0, 0)
        createTabControl("pgm", programsOnlyPC(3), programTypesOnlyPC(3), 4, 200, 3, getNthBit(OPMODE_3, 0, 1).ToString, 0, 0)
        createTabControl("pgm", programsOnlyPC(4), programTypesOnlyPC(4), 4, 200, 4, HOURS_RUN.ToString, 0, 0)

        ' lbl is replaced with a new Label on each pass of the title loops below. Reusing one
        ' instance would only move that single label around.
        Dim lbl As New Label
        Dim lbl1 As New Label
        Dim lblPASS As New Label
        Dim eng_crnk_color As Integer()
        Dim TextboxVpass As New TextBoxValidator
        Dim tbPass As New TextBoxValidator

        ' The string comparisons are exact, so a device code outside this list (for example "527")
        ' gets no separate password fields. The 527 family shows the password as program row 42
        ' instead.
        If chooseDevice = "207" Or chooseDevice = "217" Or chooseDevice = "307" Or chooseDevice = "317" Or chooseDevice = "307m" Or chooseDevice = "507" Or chooseDevice = "517" Then
            With lblPASS
                .AutoSize = True
                .Visible = True
                .Text = LangugaeManagment.LangBufferHash.Item("prm_labelTitle_Text")
                .Left = 25
                .Top = 120
                .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
                .BringToFront()
            End With

            With TextboxVpass
                .Name = "txtPCpgm"
                ' The field holds a single character built from SerialLetter, matching MaxLength 1
                ' below.
                .Text = Chr(SerialLetter)
                .Left = 200
                .Top = 120
                .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
                .Width = 40
                .TextAlign = HorizontalAlignment.Right
                ' Width is set twice, and the later value of 15 is the one that applies. Likewise,
                ' Enabled ends as showPGMParam, not False.
                .Width = 15
                .MaxLength = 1
                .Enabled = False
                .Visible = True
                .Enabled = showPGMParam
                .ErrorBackColor = Color.Red
                .ErrorForeColor = Color.White
                ' The pattern is anchored only at the start, so it checks the first character.
                ' With MaxLength 1, that is the whole text.
                .Validation = "^[A-Za-z0-9]"
                .BringToFront()
            End With

            TabControl1.TabPages(5).Controls.Add(lblPASS)
            TabControl1.TabPages(5).Controls.Add(TextboxVpass)

            ' Left 215 is 200 plus the 15-pixel width of the serial-letter field, so the two boxes
            ' sit side by side on row Top 120.
            With tbPass
                .Name = "txtPCpgm"
                .Text = PASS.Value.ToString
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
                ' The alternatives accept whole numbers from 0 to 65535. For example, 65535
                ' matches 6553[0-5], while 65536 fails every branch: 3 is outside [0-2] and 5 is
                ' outside [0-4]. The first branch allows up to five digits with a leading digit
                ' from 0 to 5, so 59999 passes.
                .Validation = "^([0-5]?\d?\d?\d?\d|6[0-4]\d\d\d|65[0-4]\d\d|655[0-2]\d|6553[0-5])$"
                .BringToFront()
            End With
            TabControl1.TabPages(5).Controls.Add(tbPass)
        End If

        'Params only for 547 controller
        If chooseDevice = "527" Or chooseDevice = "537" Or chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k" Then

            ' Resetting to 42 continues directly after row 41 from the main list. From row 43 on,
            ' the type argument is the literal "0" instead of programTypes(i).
            i = 42
            createTabControl("pgm", programs(i), programTypes(i), 0, 453, i, PASS.Value.ToString, 0, 0) : i += 1 'password
            createTabControl("pgm", programs(i), "0", 0, 453, i, getNthBit(OPMODE_2, 4).ToString, 0, 0) : i += 1 'ENABEL 4 PRECONGIG 753
            createTabControl("pgm", programs(i), "0", 0, 453, i, getNthBit(OPMODE_3, 2).ToString, 0, 0) : i += 1 ' 2 precong. maks 1000
            createTabControl("pgm", programs(i), "0", 0, 453, i, CANSEL.ToString, 0, 0) : i += 1 ' ODB. MOD SBUS V281 CANB...
            createTabControl("pgm", programs(i), "0", 0, 453, i, getNthBit(OPMODE_1, 7).ToString, 0, 0) : i += 1 'AUTO CHANGE
            createTabControl("pgm", programs(i), "0", 0, 453, i, getNthBit(OPMODE_2, 5).ToString, 0, 0) : i += 1 ' FAC SPEED 105
            createTabControl("pgm", programs(i), "0", 0, 453, i, IDLE_TIM.ToString, 0, 0) : i += 1
            createTabControl("pgm", programs(i), "0", 0, 453, i, getNthBit(OPMODE_2, 6).ToString, 0, 0) : i += 1 'PARALLEL

            ' ControlSettings
            createTabControl("pgm", programs(i), "0", 0, 710, i, MOD_ADDRESS.ToString, 0, 0) : i += 1
            createTabControl("pgm", programs(i), "0", 0, 710, i, MTR_SPEED.ToString, 0, 0) : i += 1
            createTabControl("pgm", programs(i), "0", 0, 710, i, getNthBit(OPMODE_2, 7).ToString, 0, 0) : i += 1
            createTabControl("pgm", programs(i), "0", 0, 710, i, GAS_TIM.ToString, 0, 0) : i += 1
            createTabControl("pgm", programs(i), "0", 0, 710, i, low_fuel_warning.ToString, 0, 0) : i += 1
            createTabControl("pgm", programs(i), "0", 0, 710, i, getNthBit(OPMODE_3, 7).ToString, 0, 0) : i += 1
            createTabControl("pgm", programs(i), "0", 0, 710, i, getNthBit(OPMODE_3, 4).ToString, 0, 0) : i += 1
            createTabControl("pgm", programs(i), "0", 0, 710, i, getNthBit(OPMODE_3, 5).ToString, 0, 0)

            ' GSMSettings
            createTabControl("pgm", programsOnlyPC(5), programTypesOnlyPC(5), 4, 200, 5, TELNO1, 21, 16)
            createTabControl("pgm", programsOnlyPC(6), programTypesOnlyPC(6), 4, 200, 6, TELNO2, 21, 16)
            createTabControl("pgm", programsOnlyPC(7), programTypesOnlyPC(7), 4, 200, 7, TELNO3, 21, 16)
            createTabControl("pgm", programsOnlyPC(8), programTypesOnlyPC(8), 4, 200, 8, SIID, 21, 21)

        End If

        ' Each language entry is split on commas. The calls below read IndefDesc(0) to
        ' IndefDesc(7) and IndefDesc527(7), so both lists need at least eight items.
        Dim IndefTitles As String() = Split(LangugaeManagment.LangBufferHash.Item("strParamIndef"), ",")
        Dim IndefDesc As String() = Split(LangugaeManagment.LangBufferHash.Item("strParamIndefDesc"), ",")
        Dim IndefDesc527 As String() = Split(LangugaeManagment.LangBufferHash.Item("strParamIndefDesc527"), ",")

        ' There are seven left positions, one per title. If strParamIndef splits into more than
        ' seven items, eng_crnk_color(d) goes out of range.
        eng_crnk_color = New Integer() {310, 340, 440, 560, 640, 600, 675}

        For d As Integer = LBound(IndefTitles) To UBound(IndefTitles)
            lbl = New Label
            With lbl
                .AutoSize = True
                .Visible = True
                .Top = 15
                .BringToFront()
                .Text = IndefTitles(d)
                .Left = eng_crnk_color(d)
            End With
            TabControl1.TabPages(1).Controls.Add(lbl)
        Next

        i = 1

        ' The input-definition rows use i = 1 to 8. This is independent of the parameter rows,
        ' since i is reused as a row counter per page.
        createTabControlInDef("INDEF", LangugaeManagment.LangBufferHash.Item("Prm_input_description_array_547_0"), 1, 70, i, INDEF(0), IndefDesc(0)) : i += 1
        createTabControlInDef("INDEF", LangugaeManagment.LangBufferHash.Item("Prm_input_description_array_547_1"), 1, 70, i, INDEF(1), IndefDesc(1)) : i += 1
        createTabControlInDef("INDEF", LangugaeManagment.LangBufferHash.Item("Prm_input_description_array_547_2"), 1, 70, i, INDEF(2), IndefDesc(2)) : i += 1
        createTabControlInDef("INDEF", LangugaeManagment.LangBufferHash.Item("Prm_input_description_array_547_3"), 1, 70, i, INDEF(3), IndefDesc(3)) : i += 1
        createTabControlInDef("INDEF", LangugaeManagment.LangBufferHash.Item("Prm_input_description_array_547_4"), 1, 70, i, INDEF(4), IndefDesc(4)) : i += 1
        createTabControlInDef("INDEF", LangugaeManagment.LangBufferHash.Item("Prm_input_description_array_547_5"), 1, 70, i, INDEF(5), IndefDesc(5)) : i += 1
        createTabControlInDef("INDEF", LangugaeManagment.LangBufferHash.Item("Prm_input_description_array_547_6"), 1, 70, i, INDEF(6), IndefDesc(6)) : i += 1
        ' For 527 and 537, only the eighth row takes its description from the 527 list. The other
        ' seven rows share IndefDesc.
        If chooseDevice = "527" Or chooseDevice = "537" Then
            createTabControlInDef("INDEF", LangugaeManagment.LangBufferHash.Item("Prm_input_description_array_547_7"), 1, 70, i, INDEF(7), IndefDesc527(7))
        Else
            createTabControlInDef("INDEF", LangugaeManagment.LangBufferHash.Item("Prm_input_description_array_547_7"), 1, 70, i, INDEF(7), IndefDesc(7))
        End If
        ' The increment is outside the If, so both branches leave i at 9.
        i += 1

        Dim relDef As String() = Split(LangugaeManagment.LangBufferHash.Item("strParamRelayDef"), ",")
        ' There are three relay columns with headers at 110, 360 and 610, so strParamRelayDef must
        ' split into at most three items.
        Dim eng_crnk_color_RELAY As Integer() = New Integer() {110, 360, 610}

        For d As Integer = LBound(relDef) To UBound(relDef)
            lbl = New Label
            With lbl
                .AutoSize = True
                .Visible = True
                .Top = 250
                .BringToFront()
                .Text = relDef(d)
                .Left = eng_crnk_color_RELAY(d)
            End With
            TabControl1.TabPages(1).Controls.Add(lbl)
        Next

        ' Starting from 9, this gives i = 12, the first relay row.
        i += 3

        createTabControlRelDef("RELDEF1", LangugaeManagment.LangBufferHash.Item("Prm_RELAY_CNF_0"), 1, 70, i, RELAY_CNF(0)) : i += 1
        ' Worked trace: RELDEF1 uses row 12 and RELDEF2 uses row 13 in column x 70. Stepping back
        ' to 12 starts the next column at the same height.
        createTabControlRelDef("RELDEF2", LangugaeManagment.LangBufferHash.Item("Prm_RELAY_CNF_1"), 1, 70, i, RELAY_CNF(1)) : i -= 1
        createTabControlRelDef("RELDEF3", LangugaeManagment.LangBufferHash.Item("Prm_RELAY_CNF_2"), 1, 325, i, RELAY_CNF(2)) : i += 1
        createTabControlRelDef("RELDEF4", LangugaeManagment.LangBufferHash.Item("Prm_RELAY_CNF_3"), 1, 325, i, RELAY_CNF(3)) : i += 1
        createTabControlRelDef("RELDEF5", LangugaeManagment.LangBufferHash.Item("Prm_RELAY_CNF_4"), 1, 325, i, RELAY_CNF(4)) : i += 1
        createTabControlRelDef("RELDEF6", LangugaeManagment.LangBufferHash.Item("Prm_RELAY_CNF_5"), 1, 325, i, RELAY_CNF(5)) : i += 1
        createTabControlRelDef("RELDEF7", LangugaeManagment.LangBufferHash.Item("Prm_RELAY_CNF_6"), 1, 325, i, RELAY_CNF(6)) : i += 1
        createTabControlRelDef("RELDEF8", LangugaeManagment.LangBufferHash.Item("Prm_RELAY_CNF_7"), 1, 325, i, RELAY_CNF(7)) : i += 1
        createTabControlRelDef("RELDEF9", LangugaeManagment.LangBufferHash.Item("Prm_RELAY_CNF_8"), 1, 325, i, RELAY_CNF(8)) : i += 1
        ' RELDEF3 to RELDEF10 fill rows 12 to 19 at x 325. Subtracting 7 from 19 returns i to 12,
        ' so RELDEF11 to RELDEF18 fill rows 12 to 19 at x 580.
        createTabControlRelDef("RELDEF10", LangugaeManagment.LangBufferHash.Item("Prm_RELAY_CNF_9"), 1, 325, i, RELAY_CNF(9)) : i -= 7
        createTabControlRelDef("RELDEF11", LangugaeManagment.LangBufferHash.Item("Prm_RELAY_CNF_10"), 1, 580, i, RELAY_CNF(10)) : i += 1
        createTabControlRelDef("RELDEF12", LangugaeManagment.LangBufferHash.Item("Prm_RELAY_CNF_11"), 1, 580, i, RELAY_CNF(11)) : i += 1
        createTabControlRelDef("RELDEF13", LangugaeManagment.LangBufferHash.Item("Prm_RELAY_CNF_12"), 1, 580, i, RELAY_CNF(12)) : i += 1
        createTabControlRelDef("RELDEF14", LangugaeManagment.LangBufferHash.Item("Prm_RELAY_CNF_13"), 1, 580, i, RELAY_CNF(13)) : i += 1
        createTabControlRelDef("RELDEF15", LangugaeManagment.LangBufferHash.Item("Prm_RELAY_CNF_14"), 1, 580, i, RELAY_CNF(14)) : i += 1
        createTabControlRelDef("RELDEF16", LangugaeManagment.LangBufferHash.Item("Prm_RELAY_CNF_15"), 1, 580, i, RELAY_CNF(15)) : i += 1
        createTabControlRelDef("RELDEF17", LangugaeManagment.LangBufferHash.Item("Prm_RELAY_CNF_16"), 1, 580, i, RELAY_CNF(16)) : i += 1
        createTabControlRelDef("RELDEF18", LangugaeManagment.LangBufferHash.Item("Prm_RELAY_CNF_17"), 1, 580, i, RELAY_CNF(17)) : i += 1

        ' The ohms unit text is read once and passed to every resistor field in both sensor
        ' tables.
        Dim MeasurmentOms As String = LangugaeManagment.LangBufferHash.Item("Prm_UnitOfMeasurment_ohms")
        ' OIL_PRESS
        i = 131
        ' The oil table uses rows 131 to 136. Each row makes two calls with the same i: one for
        ' the resistor value at x 110 and one for the pressure at x 190. Only the first row passes
        ' titles and captions.
        createTabControlSensor("OIL_TBL_", LangugaeManagment.LangBufferHash.Item("strOilPress"), LangugaeManagment.LangBufferHash.Item("lblResValue"), "0", MeasurmentOms, 2, 110, i, OIL_TBL(0).Resistor, "")
        createTabControlSensor("OIL_TBL_1", "", LangugaeManagment.LangBufferHash.Item("lblOilPress"), "0", "bar", 2, 190, i, OIL_TBL(0).Value, "") : i += 1
        createTabControlSensor("OIL_TBL_", "", "", "0", MeasurmentOms, 2, 110, i, OIL_TBL(1).Resistor, "")
        ' The first oil row passes "0" in this argument, while rows 1 to 5 pass "x0.1". The
        ' temperature rows pass "0" throughout.
        createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 2, 190, i, OIL_TBL(1).Value, "") : i += 1
        createTabControlSensor("OIL_TBL_", "", "", "0", MeasurmentOms, 2, 110, i, OIL_TBL(2).Resistor, "")
        createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 2, 190, i, OIL_TBL(2).Value, "") : i += 1
        createTabControlSensor("OIL_TBL_", "", "", "0", MeasurmentOms, 2, 110, i, OIL_TBL(3).Resistor, "")
        createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 2, 190, i, OIL_TBL(3).Value, "") : i += 1
        createTabControlSensor("OIL_TBL_", "", "", "0", MeasurmentOms, 2, 110, i, OIL_TBL(4).Resistor, "")
        createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 2, 190, i, OIL_TBL(4).Value, "") : i += 1
        createTabControlSensor("OIL_TBL_", "", "", "0", MeasurmentOms, 2, 110, i, OIL_TBL(5).Resistor, "")
        createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 2, 190, i, OIL_TBL(5).Value, "") : i += 1

        ' TEMPERATURE
        createTabControlSensor("TEMP_TBL_", LangugaeManagment.LangBufferHash.Item("strCoolantTemp"), LangugaeManagment.LangBufferHash.Item("lblResValue"), "0", MeasurmentOms, 2, 400, i, TEMP_TBL(0).Resistor, "")
        ' i is not reset after the oil table, so the temperature rows are 137 to 142 at x 400 and
        ' 480. This keeps every sensor index distinct even though the tables sit side by side.
        createTabControlSensor("TEMP_TBL_2", "", LangugaeManagment.LangBufferHash.Item("lblCoolantTemp"), "0", "°C", 2, 480, i, TEMP_TBL(0).Value, "") : i += 1
        createTabControlSensor("TEMP_TBL_", "", "", "0", MeasurmentOms, 2, 400, i, TEMP_TBL(1).Resistor, "")
        createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 2, 480, i, TEMP_TBL(1).Value, "") : i += 1
        createTabControlSensor("TEMP_TBL_", "", "", "0", MeasurmentOms, 2, 400, i, TEMP_TBL(2).Resistor, "")
        createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 2, 480, i, TEMP_TBL(2).Value, "") : i += 1
        createTabControlSensor("TEMP_TBL_", "", "", "0", MeasurmentOms, 2, 400, i, TEMP_TBL(3).Resistor, "")
        createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 2, 480, i, TEMP_TBL(3).Value, "") : i += 1
        createTabControlSensor("TEMP_TBL_", "", "", "0", MeasurmentOms, 2, 400, i, TEMP_TBL(4).Resistor, "")
        createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 2, 480, i, TEMP_TBL(4).Value, "") : i += 1
        createTabControlSensor("TEMP_TBL_", "", "", "0", MeasurmentOms, 2, 400, i, TEMP_TBL(5).Resistor, "")
        createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 2, 480, i, TEMP_TBL(5).Value, "") : i += 1

        ' The two 290-pixel boxes sit at 30 and 330. The first ends at 320, leaving a 10-pixel
        ' gap, and both go on page 2 with the sensor tables.
        Dim gb As New GroupBox
        gb.Top = 0
        gb.Left = 30
        gb.Width = 290
        gb.Height = 180
        gb.SendToBack()

        TabControl1.TabPages(2).Controls.Add(gb)

        gb = New GroupBox
        gb.Top = 0
        gb.Left = 330
        gb.Width = 290
        gb.Height = 180
        gb.SendToBack()

        TabControl1.TabPages(2).Controls.Add(gb)

        ' i restarts at 0 for page 3. The five general counters take rows 0 to 4, and the journal
        ' continues from row 5.
        i = 0
        createTabControlCounters(3, LangugaeManagment.LangBufferHash.Item("Prm_Initialize_Counter") & i, generalCounters(i), SERV_ENG, i, 155, LangugaeManagment.LangBufferHash.Item("Prm_UnitOfMeasurment_Hours")) : i += 1
        ' FormatNumber with 2 shows SERV_TIME to two decimal places, using the current culture's
        ' separators.
        createTabControlCounters(3, LangugaeManagment.LangBufferHash.Item("Prm_Initialize_Counter") & i, generalCounters(i), FormatNumber(SERV_TIME, 2), i, 155, LangugaeManagment.LangBufferHash.Item("Prm_UnitOfMeasurment_day")) : i += 1
        createTabControlCounters(3, LangugaeManagment.LangBufferHash.Item("Prm_Initialize_Counter") & i, generalCounters(i), ENG_CRANK, i, 155, "") : i += 1
        createTabControlCounters(3, LangugaeManagment.LangBufferHash.Item("Prm_Initialize_Counter") & i, generalCounters(i), GEN_RUN, i, 155, "") : i += 1
        createTabControlCounters(3, LangugaeManagment.LangBufferHash.Item("Prm_Initialize_Counter") & i, generalCounters(i), GEN_LOAD, i, 155, "") : i += 1

        ' The 527 family gets journal indices 0 to 31, and all other devices get 0 to 11. JOURNALS
        ' must hold at least journalCount + 1 entries.
        If Not chooseDevice = "527" And Not chooseDevice = "537" And Not chooseDevice = "547" And Not chooseDevice = "557" And Not chooseDevice = "543k" Then
            journalCount = 11
        Else
            journalCount = 31
        End If
        ' counter numbers the journal lines from 1, while i keeps running on from the counter
        ' rows.
        Dim counter As Integer = 1

        ' The journal is read as a ring: first from LAST_JR down to 0, then (below) from
        ' journalCount down to LAST_JR + 1. Example with LAST_JR = 3 and journalCount = 11:
        ' indices 3, 2, 1, 0, 11, 10 … 4, which is twelve lines, with counter 1 to 12 and i 5 to
        ' 16.
        For j As Integer = LAST_JR To 0 Step -1
            ' In Visual Basic, a String compared with Nothing equals it when it is Nothing or
            ' empty. So Trim is called only on a non-empty Definition, and an empty one adds
            ' nothing to the line.
            If JOURNALS(j).Definition <> Nothing Then
                createTabControlCounters(3, LangugaeManagment.LangBufferHash.Item("Prm_Initialize_Counter") & i, LangugaeManagment.LangBufferHash.Item("Prm_Initialize_Counter") & counter, JOURNALS(j).Day & "." & JOURNALS(j).Month & "." & JOURNALS(j).Year & "           " & JOURNALS(j).Hour & ":" & JOURNALS(j).Minute & "." & JOURNALS(j).Second & "          " & JOURNALS(j).Type & " " & JOURNALS(j).Definition.Trim, i, 155, "")
            Else
                createTabControlCounters(3, LangugaeManagment.LangBufferHash.Item("Prm_Initialize_Counter") & i, LangugaeManagment.LangBufferHash.Item("Prm_Initialize_Counter") & counter, JOURNALS(j).Day & "." & JOURNALS(j).Month & "." & JOURNALS(j).Year & "           " & JOURNALS(j).Hour & ":" & JOURNALS(j).Minute & "." & JOURNALS(j).Second & "          " & JOURNALS(j).Type, i, 155, "")
            End If
            i += 1
            counter += 1
        Next

        ' When LAST_JR equals journalCount, this loop runs zero times, because the first loop has
        ' already covered every index.
        For j As Integer = journalCount To LAST_JR + 1 Step -1
            If JOURNALS(j).Definition <> Nothing Then
                createTabControlCounters(3, LangugaeManagment.LangBufferHash.Item("Prm_Initialize_Counter") & i, LangugaeManagment.LangBufferHash.Item("Prm_Initialize_Counter") & counter, JOURNALS(j).Day & "." & JOURNALS(j).Month & "." & JOURNALS(j).Year & "           " & JOURNALS(j).Hour & ":" & JOURNALS(j).Minute & "." & JOURNALS(j).Second & "          " & JOURNALS(j).Type & " " & JOURNALS(j).Definition.Trim, i, 155, "")
            Else
                createTabControlCounters(3, LangugaeManagment.LangBufferHash.Item("Prm_Initialize_Counter") & i, LangugaeManagment.LangBufferHash.Item("Prm_Initialize_Counter") & counter, JOURNALS(j).Day & "." & JOURNALS(j).Month & "." & JOURNALS(j).Year & "           " & JOURNALS(j).Hour & ":" & JOURNALS(j).Minute & "." & JOURNALS(j).Second & "          " & JOURNALS(j).Type, i, 155, "")
            End If
            i += 1
            counter += 1
        Next

        ' This is reached only after every page has been rebuilt. It pairs with the disable at the
        ' start of the method.
        MenuItem10.Enabled = True
    End Sub
End Class
