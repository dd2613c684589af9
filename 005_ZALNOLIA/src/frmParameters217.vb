' Builds the parameter editor's five tab pages from values held in shared fields, all inside
' initComponents. The routine first disables MenuItem10, hands each page to clearTabPage and calls
' getParameters, and only then reads the shared values. Each value goes, with an index and a left
' offset, to one of the createTabControl helpers. Going by the page numbers passed, page 0 gets
' the program rows and page 4 the PC-only rows, plus a serial letter and number editor for some
' device models. Page 1 gets input and relay definitions, page 2 the oil and coolant sensor
' tables, and page 3 counters and the event journal. chooseDevice decides whether the serial
' editor appears and how many journal slots are read.
Imports ADODB
Imports TextBoxValidate
Partial Public Class frmParameters217
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Needs TabControl1 to hold at least five pages, because pages 0 to 4 are indexed directly,
    ''' and needs MenuItem10 to exist.
    ''' </summary>
    Private Sub initComponents()
        ' MenuItem10 stays disabled while the pages are rebuilt and is enabled again only at the
        ' very end. An exception in any step below leaves it disabled, because nothing else
        ' re-enables it on that path.
        MenuItem10.Enabled = False
        ' All five pages go through clearTabPage before getParameters and before any helper call,
        ' so new rows are added only after every page has been handled.
        clearTabPage(TabControl1.TabPages(0))
        clearTabPage(TabControl1.TabPages(1))
        clearTabPage(TabControl1.TabPages(2))
        clearTabPage(TabControl1.TabPages(3))
        clearTabPage(TabControl1.TabPages(4))

        ' getParameters must run before the first createTabControl call. Every value handed to the
        ' helpers below (RATIO, the OPMODE registers, INDEF, RELAY_CNF, the sensor tables, the
        ' counters and JOURNALS) is read after it returns.
        getParameters()
        Dim gb As System.Windows.Forms.GroupBox
        Dim counter As Integer
        'Program parameter
        Dim iIndex As Integer = 0
        ' iIndex picks both the caption from programs and the kind from programTypes, so those
        ' arrays must follow exactly the order of the values listed here and hold at least 43
        ' entries (indices 0 to 42). Inserting a row in the middle would shift every later
        ' pairing.
        createTabControl("pgm", programs(iIndex), programTypes(iIndex), 0, 200, iIndex, RATIO.Value, 0, 0)
        iIndex += 1
        ' Some rows pass a getNthBit result taken from a packed OPMODE register instead of a plain
        ' field, so one register value is split across several rows, each with its own argument
        ' pair.
        createTabControl("pgm", programs(iIndex), programTypes(iIndex), 0, 200, iIndex, getNthBit(OPMODE_2, 2, 3), 0, 0)
        iIndex += 1
        createTabControl("pgm", programs(iIndex), programTypes(iIndex), 0, 200, iIndex, OVERCURR.Value, 0, 0)
        iIndex += 1
        createTabControl("pgm", programs(iIndex), programTypes(iIndex), 0, 200, iIndex, EXC_POWER.Value, 0, 0)
        iIndex += 1
        createTabControl("pgm", programs(iIndex), programTypes(iIndex), 0, 200, iIndex, Busbar_low_voltage, 0, 0)
        iIndex += 1
        createTabControl("pgm", programs(iIndex), programTypes(iIndex), 0, 200, iIndex, Busbar_high_voltage, 0, 0)
        iIndex += 1
        createTabControl("pgm", programs(iIndex), programTypes(iIndex), 0, 200, iIndex, GEN_LOW, 0, 0)
        iIndex += 1
        createTabControl("pgm", programs(iIndex), programTypes(iIndex), 0, 200, iIndex, GEN_HIGH, 0, 0)
        iIndex += 1
        createTabControl("pgm", programs(iIndex), programTypes(iIndex), 0, 200, iIndex, FR_L_STOP, 0, 0)
        iIndex += 1
        createTabControl("pgm", programs(iIndex), programTypes(iIndex), 0, 200, iIndex, FR_L_WARN, 0, 0)
        iIndex += 1
        createTabControl("pgm", programs(iIndex), programTypes(iIndex), 0, 200, iIndex, FR_H_WARN, 0, 0)
        iIndex += 1
        createTabControl("pgm", programs(iIndex), programTypes(iIndex), 0, 200, iIndex, FR_H_STOP, 0, 0)
        iIndex += 1
        createTabControl("pgm", programs(iIndex), programTypes(iIndex), 0, 200, iIndex, BAT_LOW, 0, 0)
        iIndex += 1
        createTabControl("pgm", programs(iIndex), programTypes(iIndex), 0, 200, iIndex, BAT_WARN, 0, 0)
        iIndex += 1
        createTabControl("pgm", programs(iIndex), programTypes(iIndex), 0, 200, iIndex, BAT_STOP, 0, 0)
        iIndex += 1
        createTabControl("pgm", programs(iIndex), programTypes(iIndex), 0, 200, iIndex, OIL_WARN, 0, 0)
        iIndex += 1
        createTabControl("pgm", programs(iIndex), programTypes(iIndex), 0, 200, iIndex, OIL_STOP, 0, 0)
        iIndex += 1
        createTabControl("pgm", programs(iIndex), programTypes(iIndex), 0, 200, iIndex, TEMP_WARN, 0, 0)
        iIndex += 1
        createTabControl("pgm", programs(iIndex), programTypes(iIndex), 0, 200, iIndex, TEMP_STOP, 0, 0)
        iIndex += 1
        createTabControl("pgm", programs(iIndex), programTypes(iIndex), 0, 200, iIndex, OIL_SENSOR, 0, 0)
        iIndex += 1
        createTabControl("pgm", programs(iIndex), programTypes(iIndex), 0, 200, iIndex, TEMP_SENSOR, 0, 0)
        iIndex += 1
        createTabControl("pgm", programs(iIndex), programTypes(iIndex), 0, 200, iIndex, VOLT_HYST, 0, 0)
        iIndex += 1
        createTabControl("pgm", programs(iIndex), programTypes(iIndex), 0, 200, iIndex, HEAT_TEMP, 0, 0)
        iIndex += 1
        createTabControl("pgm", programs(iIndex), programTypes(iIndex), 0, 200, iIndex, HOLDOFF, 0, 0)
        iIndex += 1
        createTabControl("pgm", programs(iIndex), programTypes(iIndex), 0, 200, iIndex, OVL_TIMOUT, 0, 0)
        iIndex += 1
        ' From index 25 (PREH_TIM) on, the left offset changes from 200 to 553, starting a second
        ' column, while iIndex keeps counting up from 25 rather than restarting.
        createTabControl("pgm", programs(iIndex), programTypes(iIndex), 0, 553, iIndex, PREH_TIM, 0, 0)
        iIndex += 1
        createTabControl("pgm", programs(iIndex), programTypes(iIndex), 0, 553, iIndex, START_TIM, 0, 0)
        iIndex += 1
        createTabControl("pgm", programs(iIndex), programTypes(iIndex), 0, 553, iIndex, ST_WT_TIM, 0, 0)
        iIndex += 1
        createTabControl("pgm", programs(iIndex), programTypes(iIndex), 0, 553, iIndex, HEAT_TIM, 0, 0)
        iIndex += 1
        createTabControl("pgm", programs(iIndex), programTypes(iIndex), 0, 553, iIndex, COOL_TIM, 0, 0)
        iIndex += 1
        createTabControl("pgm", programs(iIndex), programTypes(iIndex), 0, 553, iIndex, STOP_TIM, 0, 0)
        iIndex += 1
        createTabControl("pgm", programs(iIndex), programTypes(iIndex), 0, 553, iIndex, STARTS, 0, 0)
        iIndex += 1
        createTabControl("pgm", programs(iIndex), programTypes(iIndex), 0, 553, iIndex, HORN_TIM, 0, 0)
        iIndex += 1
        ' OPMODE_1 supplies six rows here (second arguments 0, 2, 3, 4, 5 and 6, skipping 1).
        ' OPMODE_2 supplies one more at index 39, besides the one at index 1.
        createTabControl("pgm", programs(iIndex), programTypes(iIndex), 0, 553, iIndex, getNthBit(OPMODE_1, 0, 0), 0, 0)
        iIndex += 1
        createTabControl("pgm", programs(iIndex), programTypes(iIndex), 0, 553, iIndex, getNthBit(OPMODE_1, 2, 0), 0, 0)
        iIndex += 1
        createTabControl("pgm", programs(iIndex), programTypes(iIndex), 0, 553, iIndex, getNthBit(OPMODE_1, 3, 0), 0, 0)
        iIndex += 1
        createTabControl("pgm", programs(iIndex), programTypes(iIndex), 0, 553, iIndex, getNthBit(OPMODE_1, 4, 0), 0, 0)
        iIndex += 1
        createTabControl("pgm", programs(iIndex), programTypes(iIndex), 0, 553, iIndex, getNthBit(OPMODE_1, 5, 0), 0, 0)
        iIndex += 1
        createTabControl("pgm", programs(iIndex), programTypes(iIndex), 0, 553, iIndex, getNthBit(OPMODE_1, 6, 0), 0, 0)
        iIndex += 1
        createTabControl("pgm", programs(iIndex), programTypes(iIndex), 0, 553, iIndex, getNthBit(OPMODE_2, 0, 0), 0, 0)
        iIndex += 1
        createTabControl("pgm", programs(iIndex), programTypes(iIndex), 0, 553, iIndex, SERV_HOURS, 0, 0)
        iIndex += 1
        createTabControl("pgm", programs(iIndex), programTypes(iIndex), 0, 553, iIndex, SERV_PER, 0, 0)
        iIndex += 1
        ' Index 42 is the last program row. iIndex is not advanced after it and is set afresh for
        ' the later sections.
        createTabControl("pgm", programs(iIndex), programTypes(iIndex), 0, 553, iIndex, disable_auto_power_off, 0, 0)

        ' PC-only rows go on page 4 with their own arrays, so their index restarts at 0 and runs
        ' to 4. programsOnlyPC and programTypesOnlyPC need at least five entries each.
        createTabControl("pgm", programsOnlyPC(0), programTypesOnlyPC(0), 4, 200, 0, ExerStartDay, 0, 0)
        createTabControl("pgm", programsOnlyPC(1), programTypesOnlyPC(1), 4, 200, 1, ExerDuration, 0, 0)
        createTabControl("pgm", programsOnlyPC(2), programTypesOnlyPC(2), 4, 200, 2, getNthBit(OPMODE_2, 1, 0), 0, 0)
        createTabControl("pgm", programsOnlyPC(3), programTypesOnlyPC(3), 4, 200, 3, getNthBit(OPMODE_3, 0, 1), 0, 0)
        createTabControl("pgm", programsOnlyPC(4), programTypesOnlyPC(4), 4, 200, 4, HOURS_RUN, 0, 0)

        Dim lblTitle As New System.Windows.Forms.Label
        Dim lblName As New System.Windows.Forms.Label
        Dim lblUnitOfMeasurment As New System.Windows.Forms.Label
        Dim objCodePC As New TextBoxValidate.TextBoxValidator
        Dim obtSerialNum As New TextBoxValidate.TextBoxValidator
        ' The serial editor is added only for these six chooseDevice values. For every other
        ' model, page 4 holds just the five rows above.
        If chooseDevice = "207" Or chooseDevice = "307" Or chooseDevice = "317" Or chooseDevice = "307m" Or chooseDevice = "507" Or chooseDevice = "517" Then
            With lblTitle
                .AutoSize = True
                .Visible = True
                .Text = LangugaeManagment.LangBufferHash("prm_labelTitle_Text")
                .Left = 25
                .Top = 120
                .Font = New System.Drawing.Font("Arial", 10, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Pixel)
                .BringToFront()
            End With
            With objCodePC
                .Name = "txtPCpgm"
                ' Chr turns the numeric SerialLetter into a single character, which fits the
                ' MaxLength of 1 set below.
                .Text = CStr(Chr(SerialLetter))
                .Left = 200
                .Top = 120
                .Font = New System.Drawing.Font("Arial", 10, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Pixel)
                .Width = 40
                .TextAlign = HorizontalAlignment.Right
                ' The second Width assignment wins, so the box is 15 wide and ends at 215, exactly
                ' where the serial-number box starts. The letter and the number therefore sit side
                ' by side as one field.
                .Width = 15
                .MaxLength = 1
                .Enabled = False
                .Visible = True
                ' Enabled is first forced off and then overwritten, so only showPGMParam decides
                ' whether the field can be edited. The serial-number box repeats the same pair.
                .Enabled = showPGMParam
                .ErrorBackColor = Color.Red
                .ErrorForeColor = Color.White
                ' The pattern is anchored only at the start, so it checks that the first character
                ' is a letter or digit. With MaxLength 1, that first character is the whole entry.
                .Validation = "^[A-Za-z0-9]"
                .BringToFront()
            End With
            TabControl1.TabPages(4).Controls.Add(lblTitle)
            TabControl1.TabPages(4).Controls.Add(objCodePC)

            With obtSerialNum
                .Name = "txtPCpgm"
                ' The number part is PASS.Value shown in decimal, limited below to five
                ' characters.
                .Text = CStr(PASS.Value.ToString)
                .Left = 215
                .Top = 120
                .Font = New System.Drawing.Font("Arial", 10, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Pixel)
                .Width = 40
                .TextAlign = HorizontalAlignment.Right
                .Width = 40
                .MaxLength = 5
                .Enabled = False
                .Visible = True
                .Enabled = showPGMParam
                .ErrorBackColor = Color.Red
                .ErrorForeColor = Color.White
                ' The anchored alternatives together accept exactly the whole numbers 0 to 65535:
                ' up to five digits led by 0-5 cover 0-59999, then come 60000-64999, 65000-65499,
                ' 65500-65529 and 65530-65535. For example, 65535 matches the last branch, 65536
                ' fails every branch, and an empty entry fails because each branch needs a digit.
                .Validation = "^([0-5]?\d?\d?\d?\d|6[0-4]\d\d\d|65[0-4]\d\d|655[0-2]\d|6553[0-5])$"
                .BringToFront()
            End With
            TabControl1.TabPages(4).Controls.Add(obtSerialNum)
        End If

        'INDEF Red
        Dim arrayIndef() As String = Split(LangugaeManagment.LangBufferHash("strParamIndef"), ",")
        Dim arrayParamIndefDesc() As String = Split(LangugaeManagment.LangBufferHash("strParamIndefDesc217"), ",")
        Dim arrayParamIndefDesc527() As String = Split(LangugaeManagment.LangBufferHash("strParamIndefDesc527"), ",")
        ' Only seven header positions exist, so the comma list from strParamIndef must split into
        ' at most seven items. An eighth item would index past the end of arrayPositionIndef.
        Dim arrayPositionIndef() As Integer = {110, 240, 340, 460, 540, 600, 675}
        ' Split returns a zero-based array, so LBound is 0 and each header lands at the position
        ' with the same index, all on the line at Top 15 of page 1.
        For counter = LBound(arrayIndef) To UBound(arrayIndef)
            lblTitle = New System.Windows.Forms.Label
            With lblTitle
                .AutoSize = True
                .Visible = True
                .Top = 15
                .BringToFront()
                .Text = arrayIndef(counter)
                .Left = arrayPositionIndef(counter)
            End With
            TabControl1.TabPages(1).Controls.Add(lblTitle)
        Next counter

        'indef
        iIndex = 1
        ' The six input rows use indices 1 to 6 and take their texts from strParamIndefDesc217,
        ' which must therefore split into at least six items. iIndex ends at 7 after the last one.
        createTabControlInDef("INDEF", "INPUT 01", 1, 70, iIndex, INDEF(0), arrayParamIndefDesc(0))
        iIndex += 1
        createTabControlInDef("INDEF", "INPUT 02", 1, 70, iIndex, INDEF(1), arrayParamIndefDesc(1))
        iIndex += 1
        createTabControlInDef("INDEF", "INPUT 03", 1, 70, iIndex, INDEF(2), arrayParamIndefDesc(2))
        iIndex += 1
        createTabControlInDef("INDEF", "INPUT 04", 1, 70, iIndex, INDEF(3), arrayParamIndefDesc(3))
        iIndex += 1
        createTabControlInDef("INDEF", "INPUT 05", 1, 70, iIndex, INDEF(4), arrayParamIndefDesc(4))
        iIndex += 1
        createTabControlInDef("INDEF", "INPUT 06", 1, 70, iIndex, INDEF(5), arrayParamIndefDesc(5))
        iIndex += 1

        'RelayDef
        Dim arrayRelayDef() As String = Split(LangugaeManagment.LangBufferHash("strParamRelayDef"), ",")
        ' The same array variable is reused with three positions for the relay headers, so
        ' strParamRelayDef may hold at most three items. These headers sit at Top 210 on page 1.
        arrayPositionIndef = {110, 360, 610}
        For counter = LBound(arrayRelayDef) To UBound(arrayRelayDef)
            lblTitle = New System.Windows.Forms.Label
            With lblTitle
                .AutoSize = True
                .Visible = True
                .Top = 210
                .BringToFront()
                .Text = arrayRelayDef(counter)
                .Left = arrayPositionIndef(counter)
            End With
            TabControl1.TabPages(1).Controls.Add(lblTitle)
        Next counter

        ' iIndex goes from 7 to 10, leaving a gap of three indices between the last input row and
        ' the first relay row.
        iIndex += 3

        'relay def
        createTabControlRelDef("RELDEF1", "RELAY 01", 1, 70, iIndex, RELAY_CNF(0))
        iIndex += 1
        createTabControlRelDef("RELDEF2", "RELAY 02", 1, 70, iIndex, RELAY_CNF(1))
        ' Stepping back to 10 starts a second column at left 325, so RELAY 03 shares index 10 with
        ' RELAY 01. Relays 3 to 10 take indices 10 to 17, while the left column holds only relays
        ' 1 and 2 at indices 10 and 11.
        iIndex -= 1
        createTabControlRelDef("RELDEF3", "RELAY 03", 1, 325, iIndex, RELAY_CNF(2))
        iIndex += 1
        createTabControlRelDef("RELDEF4", "RELAY 4", 1, 325, iIndex, RELAY_CNF(3))
        iIndex += 1
        createTabControlRelDef("RELDEF5", "RELAY 5", 1, 325, iIndex, RELAY_CNF(4))
        iIndex += 1
        createTabControlRelDef("RELDEF6", "RELAY 6", 1, 325, iIndex, RELAY_CNF(5))
        iIndex += 1
        createTabControlRelDef("RELDEF7", "RELAY 7", 1, 325, iIndex, RELAY_CNF(6))
        iIndex += 1
        createTabControlRelDef("RELDEF8", "RELAY 8", 1, 325, iIndex, RELAY_CNF(7))
        iIndex += 1
        createTabControlRelDef("RELDEF9", "RELAY 9", 1, 325, iIndex, RELAY_CNF(8))
        iIndex += 1
        createTabControlRelDef("RELDEF10", "RELAY 10", 1, 325, iIndex, RELAY_CNF(9))
        ' After RELAY 10, iIndex is 17, and subtracting 7 returns it to 10. Relays 11 to 18
        ' therefore fill indices 10 to 17 at left 580, matching the middle column row for row. The
        ' final increment leaves 18, which is overwritten when the sensor section sets its own
        ' start.
        iIndex -= 7
        createTabControlRelDef("RELDEF11", "RELAY 11", 1, 580, iIndex, RELAY_CNF(10))
        iIndex += 1
        createTabControlRelDef("RELDEF12", "RELAY 12", 1, 580, iIndex, RELAY_CNF(11))
        iIndex += 1
        createTabControlRelDef("RELDEF13", "RELAY 13", 1, 580, iIndex, RELAY_CNF(12))
        iIndex += 1
        createTabControlRelDef("RELDEF14", "RELAY 14", 1, 580, iIndex, RELAY_CNF(13))
        iIndex += 1
        createTabControlRelDef("RELDEF15", "RELAY 15", 1, 580, iIndex, RELAY_CNF(14))
        iIndex += 1
        createTabControlRelDef("RELDEF16", "RELAY 16", 1, 580, iIndex, RELAY_CNF(15))
        iIndex += 1
        createTabControlRelDef("RELDEF17", "RELAY 17", 1, 580, iIndex, RELAY_CNF(16))
        iIndex += 1
        createTabControlRelDef("RELDEF18", "RELAY 18", 1, 580, iIndex, RELAY_CNF(17))
        iIndex += 1

        ' The resistance unit text is looked up once and shared by all twelve resistor cells
        ' below.
        Dim unitRes As String = LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_ohms")
        'oil pressure
        iIndex = 131
        ' The oil table starts at index 131 with six pairs: a resistor cell at left 110 and a
        ' pressure cell at left 190, both using the same index. Only the first pair carries the
        ' section title and column captions; the rest pass empty strings. The separate name
        ' prefixes keep resistor and pressure cells apart.
        createTabControlSensor("OIL_TBL_", LangugaeManagment.LangBufferHash("strOilPress"), LangugaeManagment.LangBufferHash("lblResValue"), "0", unitRes, 2, 110, iIndex, OIL_TBL(0).Resistor, "")
        createTabControlSensor("OIL_TBL_1", "", LangugaeManagment.LangBufferHash("lblOilPress"), "0", "bar", 2, 190, iIndex, OIL_TBL(0).Value, "")
        iIndex += 1
        createTabControlSensor("OIL_TBL_", "", "", "0", unitRes, 2, 110, iIndex, OIL_TBL(1).Resistor, "")
        ' From the second pair on, pressure cells pass x0.1 where the first pair and every
        ' resistor cell pass 0. These five pressure cells differ from the others only in that
        ' argument.
        createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 2, 190, iIndex, OIL_TBL(1).Value, "")
        iIndex += 1
        createTabControlSensor("OIL_TBL_", "", "", "0", unitRes, 2, 110, iIndex, OIL_TBL(2).Resistor, "")
        createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 2, 190, iIndex, OIL_TBL(2).Value, "")
        iIndex += 1
        createTabControlSensor("OIL_TBL_", "", "", "0", unitRes, 2, 110, iIndex, OIL_TBL(3).Resistor, "")
        createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 2, 190, iIndex, OIL_TBL(3).Value, "")
        iIndex += 1
        createTabControlSensor("OIL_TBL_", "", "", "0", unitRes, 2, 110, iIndex, OIL_TBL(4).Resistor, "")
        createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 2, 190, iIndex, OIL_TBL(4).Value, "")
        iIndex += 1
        createTabControlSensor("OIL_TBL_", "", "", "0", unitRes, 2, 110, iIndex, OIL_TBL(5).Resistor, "")
        createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 2, 190, iIndex, OIL_TBL(5).Value, "")
        iIndex += 1

        'coolant temp
        createTabControlSensor("TEMP_TBL_", LangugaeManagment.LangBufferHash("strCoolantTemp"), LangugaeManagment.LangBufferHash("lblResValue"), "0", unitRes, 2, 400, iIndex, TEMP_TBL(0).Resistor, "")
        ' Coolant pairs sit at left 400 and 480 and continue from index 137 instead of restarting
        ' at 131, so the twelve sensor pairs use indices 131 to 142 in all. Every coolant cell
        ' passes 0 for the factor argument, unlike most oil pressure cells.
        createTabControlSensor("TEMP_TBL_2", "", LangugaeManagment.LangBufferHash("lblCoolantTemp"), "0", "°C", 2, 480, iIndex, TEMP_TBL(0).Value, "")
        iIndex += 1
        createTabControlSensor("TEMP_TBL_", "", "", "0", unitRes, 2, 400, iIndex, TEMP_TBL(1).Resistor, "")
        createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 2, 480, iIndex, TEMP_TBL(1).Value, "")
        iIndex += 1
        createTabControlSensor("TEMP_TBL_", "", "", "0", unitRes, 2, 400, iIndex, TEMP_TBL(2).Resistor, "")
        createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 2, 480, iIndex, TEMP_TBL(2).Value, "")
        iIndex += 1
        createTabControlSensor("TEMP_TBL_", "", "", "0", unitRes, 2, 400, iIndex, TEMP_TBL(3).Resistor, "")
        createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 2, 480, iIndex, TEMP_TBL(3).Value, "")
        iIndex += 1
        createTabControlSensor("TEMP_TBL_", "", "", "0", unitRes, 2, 400, iIndex, TEMP_TBL(4).Resistor, "")
        createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 2, 480, iIndex, TEMP_TBL(4).Value, "")
        iIndex += 1
        createTabControlSensor("TEMP_TBL_", "", "", "0", unitRes, 2, 400, iIndex, TEMP_TBL(5).Resistor, "")
        createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 2, 480, iIndex, TEMP_TBL(5).Value, "")
        iIndex += 1

        'linia groupbox
        gb = New GroupBox
        ' Two group boxes, each 280 by 180, are added side by side on page 2 at left 20 and 320.
        ' Neither is given any text.
        gb.Top = 0
        gb.Left = 20
        gb.Width = 280
        gb.Height = 180
        gb.SendToBack()
        TabControl1.TabPages(2).Controls.Add(gb)

        gb = New GroupBox
        gb.Top = 0
        gb.Left = 320
        gb.Width = 280
        gb.Height = 180
        gb.SendToBack()
        TabControl1.TabPages(2).Controls.Add(gb)

        iIndex = 0
        ' Counter rows on page 3 restart at index 0, and the caption key gets that index appended
        ' (0 to 4 for these five). SERV_TIME is formatted with two decimals before display, while
        ' the other counters are passed as they are.
        createTabControlCounters(3, LangugaeManagment.LangBufferHash("Prm_Initialize_Counter") & iIndex, generalCounters(iIndex), SERV_ENG, iIndex, 155, LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_Hours"))
        iIndex += 1
        createTabControlCounters(3, LangugaeManagment.LangBufferHash("Prm_Initialize_Counter") & iIndex, generalCounters(iIndex), FormatNumber(SERV_TIME, 2), iIndex, 155, LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_day"))
        iIndex += 1
        createTabControlCounters(3, LangugaeManagment.LangBufferHash("Prm_Initialize_Counter") & iIndex, generalCounters(iIndex), ENG_CRANK, iIndex, 155, "")
        iIndex += 1
        createTabControlCounters(3, LangugaeManagment.LangBufferHash("Prm_Initialize_Counter") & iIndex, generalCounters(iIndex), GEN_RUN, iIndex, 155, "")
        iIndex += 1
        createTabControlCounters(3, LangugaeManagment.LangBufferHash("Prm_Initialize_Counter") & iIndex, generalCounters(iIndex), GEN_LOAD, iIndex, 155, "")
        iIndex += 1
        ' Devices 527, 537, 547, 557 and 543k read journal slots 0 to 31, and every other
        ' chooseDevice value reads slots 0 to 11. JOURNALS must therefore hold at least
        ' journalCount + 1 entries.
        If Not chooseDevice = "527" And Not chooseDevice = "537" And Not chooseDevice = "547" And Not chooseDevice = "557" And Not chooseDevice = "543k" Then
            journalCount = 11
        Else
            journalCount = 31
        End If
        ' Display number for the journal rows. It counts 1, 2, 3 in the order the rows are shown,
        ' regardless of which slot each row came from.
        Dim intJournalCounter As Integer = 1

        ' The two loops walk the journal as a ring: they start at slot LAST_JR, go down to 0, then
        ' wrap to the top slot. With journalCount 11 and LAST_JR 3, the order is 3, 2, 1, 0, 11,
        ' 10 and so on down to 4, giving twelve rows at indices 5 to 16 with labels 1 to 12.
        ' LAST_JR must lie between 0 and journalCount for every slot to appear exactly once.
        For counter = LAST_JR To 0 Step -1
            ' In VB, a String compared with = to Nothing is also equal when it is empty. Both a
            ' missing and an empty Definition therefore take the shorter Else text, and Trim is
            ' called only on a non-empty value.
            If Not JOURNALS(counter).Definition = Nothing Then
                ' The text joins the fields as day.month.year, then hour:minute.second, then Type
                ' and the trimmed Definition, separated by runs of spaces. No number formatting is
                ' applied here.
                createTabControlCounters(3, LangugaeManagment.LangBufferHash("Prm_Initialize_Counter") & iIndex, LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_Journal") & intJournalCounter, JOURNALS(counter).Day & "." & JOURNALS(counter).Month & "." & JOURNALS(counter).Year & "           " & JOURNALS(counter).Hour & ":" & JOURNALS(counter).Minute & "." & JOURNALS(counter).Second & "          " & JOURNALS(counter).Type & " " & JOURNALS(counter).Definition.Trim, iIndex, 155, "")
            Else
                createTabControlCounters(3, LangugaeManagment.LangBufferHash("Prm_Initialize_Counter") & iIndex, LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_Journal") & intJournalCounter, JOURNALS(counter).Day & "." & JOURNALS(counter).Month & "." & JOURNALS(counter).Year & "           " & JOURNALS(counter).Hour & ":" & JOURNALS(counter).Minute & "." & JOURNALS(counter).Second & "          " & JOURNALS(counter).Type, iIndex, 155, "")
            End If
            iIndex += 1
            intJournalCounter += 1
        Next counter

        ' This loop is the second half of the ring, running from journalCount down to just above
        ' LAST_JR. When LAST_JR equals journalCount, the range is empty and the first loop alone
        ' has shown every slot.
        For counter = journalCount To LAST_JR + 1 Step -1
            If Not JOURNALS(counter).Definition = Nothing Then
                createTabControlCounters(3, LangugaeManagment.LangBufferHash("Prm_Initialize_Counter") & iIndex, LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_Journal") & intJournalCounter, JOURNALS(counter).Day & "." & JOURNALS(counter).Month & "." & JOURNALS(counter).Year & "           " & JOURNALS(counter).Hour & ":" & JOURNALS(counter).Minute & "." & JOURNALS(counter).Second & "          " & JOURNALS(counter).Type & " " & JOURNALS(counter).Definition.Trim, iIndex, 155, "")
            Else
                createTabControlCounters(3, LangugaeManagment.LangBufferHash("Prm_Initialize_Counter") & iIndex, LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_Journal") & intJournalCounter, JOURNALS(counter).Day & "." & JOURNALS(counter).Month & "." & JOURNALS(counter).Year & "           " & JOURNALS(counter).Hour & ":" & JOURNALS(counter).Minute & "." & JOURNALS(counter).Second & "          " & JOURNALS(counter).Type, iIndex, 155, "")
            End If
            iIndex += 1
            intJournalCounter += 1
        Next counter

        ' Reached only when every step above, including the journal rows, finishes without an
        ' exception.
        MenuItem10.Enabled = True
    End Sub

End Class
