' Builds the parameter editor's tab pages at run time from the controller's current parameter
' values. initComponents clears pages 0 to 5 and calls getParameters to load the localized name,
' type, limit and unit lists. It then calls the builder methods, which place text boxes, combo
' boxes and labels on TabControl1 pages by index. Each text box from createTabControl stores a
' 'limit_type' string under its own control name in limitsByName or limitsByNameOnlyPC.
' textChanges, wired to each box's Leave event, looks that string up by sender name and clamps the
' entry through assignLimits. The 'PC', 'TEL' and 'calsaat' substrings in control names therefore
' decide which dictionary and which modified flags apply.
Imports VB = Microsoft.VisualBasic
Imports System.Math
Partial Public Class frmParameters507J
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every builder adds its controls to a page of this control chosen by index. initComponents
    ''' uses 0 for the 'pgm' list, 1 for the weekly schedule, 2 for input and relay definitions, 3
    ''' for the sensor tables, 4 for counters and journal, and 5 for the only-PC entries.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl


    ''' <summary>
    ''' Reloads the ten lookup arrays that createTabControl and createTabControlRelDef index by
    ''' position. Each list is one LangBufferHash string split on commas. Each loop stores element i
    ''' and then grows the array by one, so every array ends with one extra empty slot: 'a,b,c'
    ''' gives four elements, the last one Nothing.
    ''' </summary>
    Private Sub getParameters()
        Dim rcds1(200), rcds2(200) As String
        Dim i As Integer
        Try


            ' Shrinking to a single slot means a second call does not keep entries left from a
            ' previous load or another device.
            ReDim programs(0)
            ReDim programTypes(0)
            ReDim programLimits(0)
            ReDim programUnits(0)
            ReDim generalCounters(0)
            ReDim relayDefinitions(0)

            ReDim programsOnlyPC(0)
            ReDim programTypesOnlyPC(0)
            ReDim programLimitsOnlyPC(0)
            ReDim programUnitsOnlyPC(0)


            rcds1 = Split(LangBufferHash("programs_507j"), ",")

            For i = 0 To UBound(rcds1)

                programs(i) = rcds1(i)
                ReDim Preserve programs(UBound(programs) + 1)
            Next

            rcds1 = Split(LangBufferHash("programtypesStr_507j"), ",")

            For i = 0 To UBound(rcds1)

                programTypes(i) = rcds1(i)
                ReDim Preserve programTypes(UBound(programTypes) + 1)
            Next

            ' Devices '527' and '537' use their own limit, relay-definition and unit keys, and
            ' every other chooseDevice value uses the 307 keys. The name, type, counter and
            ' only-PC lists are the same for all devices.
            If chooseDevice = "527" Or chooseDevice = "537" Then
                rcds1 = Split(LangBufferHash("programlimitsStr527_507j"), ",")
            Else
                rcds1 = Split(LangBufferHash("programlimitsStr307_507j"), ",")
            End If

            For i = 0 To UBound(rcds1)

                programLimits(i) = rcds1(i)
                ReDim Preserve programLimits(UBound(programLimits) + 1)
            Next

            rcds1 = Split(LangBufferHash("generalcounters_507j"), ",")

            For i = 0 To UBound(rcds1)

                generalCounters(i) = rcds1(i)
                ReDim Preserve generalCounters(UBound(generalCounters) + 1)
            Next

            If chooseDevice = "527" Or chooseDevice = "537" Then
                rcds1 = Split(LangBufferHash("reldef_507j"), ",")
            Else
                rcds1 = Split(LangBufferHash("reldef_307_507j"), ",")
            End If

            For i = 0 To UBound(rcds1)

                ' Because the loop stores and then grows, UBound(relayDefinitions) counts the
                ' trailing empty slot, and createTabControlRelDef shows it as one more numbered
                ' item with no text.
                relayDefinitions(i) = rcds1(i)
                ReDim Preserve relayDefinitions(UBound(relayDefinitions) + 1)
            Next

            If chooseDevice = "527" Or chooseDevice = "537" Then
                rcds1 = Split(LangBufferHash("units_507j"), ",")
            Else
                rcds1 = Split(LangBufferHash("units_307_507j"), ",")
            End If

            For i = 0 To UBound(rcds1)

                programUnits(i) = rcds1(i)
                ReDim Preserve programUnits(UBound(programUnits) + 1)
            Next

            ' The only-PC arrays are indexed with the same positions as the values in the last
            ' loop of initComponents, and they feed limitsByNameOnlyPC through getLimitsOnlyPC.
            rcds1 = Split(LangBufferHash("programs_OnlyPC_507j"), ",")

            For i = 0 To UBound(rcds1)

                programsOnlyPC(i) = rcds1(i)
                ReDim Preserve programsOnlyPC(UBound(programsOnlyPC) + 1)
            Next

            rcds1 = Split(LangBufferHash("programtypesOnlyPCStr_507j"), ",")

            For i = 0 To UBound(rcds1)

                programTypesOnlyPC(i) = rcds1(i)
                ReDim Preserve programTypesOnlyPC(UBound(programTypesOnlyPC) + 1)
            Next

            rcds1 = Split(LangBufferHash("programlimitsOnlyPCStr_507j"), ",")

            For i = 0 To UBound(rcds1)

                programLimitsOnlyPC(i) = rcds1(i)
                ReDim Preserve programLimitsOnlyPC(UBound(programLimitsOnlyPC) + 1)
            Next

            rcds1 = Split(LangBufferHash("units_OnlyPC_507j"), ",")

            For i = 0 To UBound(rcds1)

                programUnitsOnlyPC(i) = rcds1(i)
                ReDim Preserve programUnitsOnlyPC(UBound(programUnitsOnlyPC) + 1)
            Next
        Catch ex As Exception
            ' Arrays filled before the failing step keep their data, and the later ones stay at
            ' their one-slot reset.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Builds one text box with its name label and unit label for entry Index and adds them to page
    ''' ownerTabIndex. The title's substrings pick the name prefix, and textChanges later routes the
    ''' box by that prefix. The limits entry must be keyed by the final .Name, so getLimits runs
    ''' only after naming.
    ''' </summary>
    Private Sub createTabControl(ByVal controlName As String, ByVal title As String, ByVal typeData As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal byteValue As String, Optional ByVal txtlength As Integer = 0, Optional ByVal paramLength As Integer = 0)
        Dim lbl As New Label, lblUnit As New Label
        Dim txt As New TextBox
        With txt
            ' Branch order matters: a title with '@' becomes 'txtcalsaat' even if it also contains
            ' 'PC' or 'TEL', and textChanges sets parameterHoursModified for that prefix. Both TEL
            ' branches yield 'txtTELPC' with the raw text, which textChanges never clamps because
            ' it tests TEL first.
            If title.Contains("@") Then
                .Name = "txtcalsaat" & controlName & Index
                .Text = formatDataValue(byteValue, typeData)

            ElseIf title.Contains("PC") And title.Contains("TEL") Then
                .Name = "txtTELPC" & controlName & Index
                .Text = byteValue
            ElseIf title.Contains("TEL") Then

                .Name = "txtTELPC" & controlName & Index
                .Text = byteValue
            ElseIf title.Contains("PC") And title.Contains(":SITE") Then

                .Name = "txtPC" & controlName & Index
                .Text = byteValue
            ElseIf title.Contains("PC") And title.Contains("TEL") = False Then


                .Name = "txtPC" & controlName & Index
                .Text = formatDataValue(byteValue, typeData)

            Else
                .Name = "txt" & controlName & Index
                .Text = formatDataValue(byteValue, typeData)
            End If
            ' The column comes from xPosition, which initComponents steps by 255 per block of 25
            ' entries. Entry 30, for example, gets xPosition 455 and a box at Left 465.
            .Left = xPosition + 10
            .Top = Index Mod 25 * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)

            .Width = 40
            .TextAlign = HorizontalAlignment.Right

            If title.Contains("PC") Then
                Call getLimitsOnlyPC(controlName, .Name, Index, typeData)
            Else
                Call getLimits(controlName, .Name, Index, typeData, ownerTabIndex)
            End If
            AddHandler .Leave, AddressOf textChanges

            ' Width and MaxLength change only when both lengths are positive, giving a box 80
            ' pixels wider than txtlength. Every call with zeros keeps the 40-pixel default and no
            ' length cap.
            If txtlength > 0 And paramLength > 0 Then

                .Width = 80 + txtlength
                .MaxLength = paramLength
            End If

            ' Boxes start disabled. Only the 'pgm', 'con' and 'op_mode' names follow a permission
            ' flag; any other controlName stays read-only.
            .Enabled = False
            .Visible = True

            If controlName = "pgm" Then
                .Enabled = showPGMParam
            ElseIf controlName = "con" Then
                .Enabled = showFactoryParam
            ElseIf controlName = "op_mode" Then
                .Enabled = showOperatingParam
            End If

            .BringToFront()
        End With


        With lbl
            .AutoSize = True
            .Visible = True
            .Text = title
            .Left = xPosition - 175
            ' Centres the label on the text box height, then moves it 5 pixels down.
            .Top = txt.Top + (txt.Height - lbl.Height) / 2 + 5
            .Font = New Font("Arial", 10, FontStyle.Bold, GraphicsUnit.Pixel)
            .BringToFront()
        End With

        With lblUnit
            .AutoSize = True
            .Visible = True
            ' 'pgm' titles naming TEL, Exercise, Daily or Engine Hours without a colon take their
            ' unit from programUnitsOnlyPC at the same Index. Every other title reads
            ' programUnits, so Index must lie within that array.
            If controlName.Contains("pgm") And (title.Contains("TEL") Or title.Contains("Exercise") Or title.Contains("Daily") Or title.Contains("Engine Hours")) And Not title.Contains(":") Then
                .Text = programUnitsOnlyPC(Index)
            Else
                .Text = programUnits(Index)
            End If
            .Left = txt.Left + txt.Width + 5
            .Top = lbl.Top
            .Font = txt.Font
            .Font = New Font("Arial", 10, FontStyle.Bold, GraphicsUnit.Pixel)
            .ForeColor = Color.DarkBlue
            .BringToFront()
        End With
        ' This runs after the unit is known, so a 'bar' or 'V' box is reformatted to one decimal
        ' place on top of formatDataValue's result. For example '12' becomes '12.0', with the
        ' locale's decimal separator.
        If lblUnit.Text = "bar" Or lblUnit.Text = "V" Then
            txt.Text = FormatNumber(txt.Text, 1)
        End If


        ' The three controls appear only once added to the page, and this order sets their order
        ' in the page's control collection.
        TabControl1.TabPages(ownerTabIndex).Controls.Add(txt)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lbl)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblUnit)
    End Sub

    ''' <summary>
    ''' Builds one cell of a sensor table on page ownerTabIndex: a text box, a row label to its
    ''' left, a column heading above it and a unit label to its right. Int drops any fraction in
    ''' strValue before formatDataValue applies typeData.
    ''' </summary>
    Private Sub createTabControlSensor(ByVal controlName As String, ByVal title As String, ByVal label_title As String, ByVal typeData As String, ByVal unit As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal strValue As String, Optional ByVal Only As String = "")
        Dim lbl As New Label, lblTitle As Label, lblUnit As New Label
        Dim txt As New TextBox

        ' All parts of the cell are placed from this shifted value, so the caller's xPosition
        ' marks a point 40 pixels left of the text box.
        xPosition += 40

        With txt
            .Name = "txt" & controlName & Index
            .Text = formatDataValue(Int(Trim(strValue)), typeData)
            .Left = xPosition
            .Top = (Index - 131) Mod 6 * 22 + 32

            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)

            .Width = 40
            .TextAlign = HorizontalAlignment.Right
            AddHandler .Leave, AddressOf textChanges

            .Visible = True
            .Enabled = showSensorParam

            .BringToFront()
        End With


        With lbl
            .AutoSize = True
            .Visible = True
            .Text = title
            .Left = xPosition - 108
            ' Rows after the first pass an empty title. The empty label then sits on the box
            ' position instead of 108 pixels to its left.
            If title = "" Then
                .Left = xPosition
            End If
            .Top = txt.Top + (txt.Height - lbl.Height) / 2
            .Font = txt.Font
            .BringToFront()
        End With

        lblTitle = New Label
        With lblTitle
            .AutoSize = True
            .Visible = True
            .Text = label_title
            ' Centres the heading over the text box using the label's width at this moment.
            ' initComponents passes a heading only for the first row of each column.
            .Left = txt.Left + txt.Width / 2 - .Width / 2
            .Top = txt.Top - 20
            .Font = txt.Font
            .BringToFront()
        End With

        With lblUnit
            .AutoSize = True
            .Visible = True
            .Text = unit
            .Left = txt.Left + txt.Width + 5
            .Top = lbl.Top

            .Font = txt.Font

            .BringToFront()
        End With

        TabControl1.TabPages(ownerTabIndex).Controls.Add(txt)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lbl)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblTitle)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblUnit)
    End Sub


    ''' <summary>
    ''' Shows one input definition byte as six drop-down lists named 'cmb' &amp; controlName &amp;
    ''' Index followed by 1 to 6, plus a description label and a title label, all on row Index. Bits
    ''' 1-0 and bits 3-2 each select one of four items, and bits 4, 5, 6 and 7 each select one of
    ''' two.
    ''' </summary>
    Private Sub createTabControlInDef(ByVal controlName As String, ByVal title As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal indef As Byte, _
                                      ByVal description As String)

        Dim cmbDef As New ComboBox
        Dim lbl As New Label, inArray(7) As Byte, cnvrt As String
        Dim txt As New TextBox

        ' Pads the binary text from cBIN to at least eight digits and keeps the last eight, so
        ' inArray(0) is the lowest bit. If cBIN gives plain binary digits, indef 45 is '00101101':
        ' bits 1-0 ('01') select item 1, bits 3-2 ('11') select item 3, bit 5 selects '1:NC', and
        ' bits 4, 6 and 7 select item 0.
        cnvrt = "00000000" & cBIN(indef)
        cnvrt = cnvrt.Substring(Len(cnvrt) - 8, 8)
        For i As Integer = 0 To 7
            inArray(i) = cnvrt.Substring(7 - i, 1)
        Next
        With lbl
            .AutoSize = True
            .Visible = True
            .Text = description
            .Left = xPosition
            .Top = Index * 22 + 10
            ' txt is never added to the page; here it only supplies a default font for the labels.
            .Font = txt.Font
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lbl)
        lbl = Nothing
        lbl = New Label

        With lbl
            .AutoSize = True
            .Visible = True
            .Text = title
            .Left = xPosition - 65
            .Top = Index * 22 + 10
            .Font = txt.Font
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lbl)
        cmbDef = Nothing
        cmbDef = New ComboBox

        Dim indexOfCmbDef As Byte

        With cmbDef
            .Name = "cmb" & controlName & Index & "1"
            .Left = xPosition + 140
            .Top = Index * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 90
            .Items.Add(LangBufferHash("createTabControlInDef_cmb0"))
            .Items.Add(LangBufferHash("createTabControlInDef_cmb1"))
            .Items.Add(LangBufferHash("createTabControlInDef_cmb2"))
            .Items.Add(LangBufferHash("createTabControlInDef_cmb3"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            ' Joins two bit digits into a two-character base-2 string, so the index is 0 to 3,
            ' which matches the four items.
            indexOfCmbDef = Convert.ToInt16(inArray(1) & inArray(0), 2)
            .SelectedIndex = indexOfCmbDef
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmbDef)
        cmbDef = New ComboBox

        With cmbDef
            .Name = "cmb" & controlName & Index & "2"
            .Left = xPosition + 235
            .Top = Index * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 125
            .Items.Add(LangBufferHash("createTabControlInDef_cmb1_0"))
            .Items.Add(LangBufferHash("createTabControlInDef_cmb1_1"))
            .Items.Add(LangBufferHash("createTabControlInDef_cmb1_2"))
            .Items.Add(LangBufferHash("createTabControlInDef_cmb1_3"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = Convert.ToInt16(inArray(3) & inArray(2), 2)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmbDef)
        cmbDef = New ComboBox

        With cmbDef
            .Name = "cmb" & controlName & Index & "3"
            .Left = xPosition + 365
            .Top = Index * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 100
            .Items.Add(LangBufferHash("createTabControlInDef_cmb2_0"))
            .Items.Add(LangBufferHash("createTabControlInDef_cmb2_1"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = inArray(4)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmbDef)
        cmbDef = New ComboBox

        With cmbDef
            .Name = "cmb" & controlName & Index & "4"
            .Left = xPosition + 470
            .Top = Index * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 50
            .Items.Add("0:NO")
            .Items.Add("1:NC")
            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = inArray(5)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmbDef)
        cmbDef = New ComboBox

        With cmbDef
            .Name = "cmb" & controlName & Index & "5"
            .Left = xPosition + 525
            .Top = Index * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 70
            .Items.Add(LangBufferHash("createTabControlInDef_cmb3_0"))
            .Items.Add(LangBufferHash("createTabControlInDef_cmb3_1"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = inArray(6)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmbDef)
        cmbDef = Nothing
        cmbDef = New ComboBox

        With cmbDef
            .Name = "cmb" & controlName & Index & "6"
            .Left = xPosition + 600
            .Top = Index * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 60
            .Items.Add(LangBufferHash("createTabControlInDef_cmb4_0"))
            .Items.Add(LangBufferHash("createTabControlInDef_cmb4_1"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = inArray(7)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmbDef)


    End Sub

    ''' <summary>
    ''' Rebuilds every page from the current parameter variables. Pages 0 to 5 are cleared first so
    ''' that repeated calls do not stack controls. getParameters must run before any builder,
    ''' because createTabControl and createTabControlRelDef index its arrays.
    ''' </summary>
    Private Sub initComponents()
        For j As Integer = 0 To 5
            clearTabPage(TabControl1.TabPages(j))
        Next

        Call getParameters()

        Dim i As Integer
        ' Position i here must match entry i of programs and programTypes, since the loop indexes
        ' both with the same i. Entries are raw variables or single bits taken by getNthBit, and
        ' CStr turns each into the text shown.
        Dim values() As Object = {RATIO.Value, getNthBit(OPMODE_2, 2, 3), OVERCURR.Value, EXC_POWER.Value, MAINS_LOW, MAINS_HIGH, GEN_LOW, GEN_HIGH, FR_L_STOP, FR_L_WARN, FR_H_WARN, FR_H_STOP, BAT_LOW, BAT_WARN, BAT_STOP, OIL_WARN, OIL_STOP, TEMP_WARN, TEMP_STOP, OIL_SENSOR, TEMP_SENSOR, VOLT_HYST, HEAT_TEMP, HOLDOFF, OVL_TIMOUT, FUEL_TIM_OR_OPMODE_5, PREH_TIM, START_TIM, ST_WT_TIM, HEAT_TIM, LINE_TIM, COOL_TIM, GC_TIM, MC_TIM, STOP_TIM, STARTS, HORN_TIM,
            getNthBit(OPMODE_1, 0), getNthBit(OPMODE_1, 2), getNthBit(OPMODE_1, 3), getNthBit(OPMODE_1, 4), getNthBit(OPMODE_1, 5), getNthBit(OPMODE_1, 6), getNthBit(OPMODE_2, 0), SERV_HOURS, SERV_PER, CLK_ADJ, MAX_RUNTIM, PASS.Value, getNthBit(OPMODE_2, 4), getNthBit(OPMODE_1, 1), getNthBit(OPMODE_3, 2), CANSEL,
            getNthBit(OPMODE_1, 7), getNthBit(OPMODE_2, 5), IDLE_TIM, getNthBit(OPMODE_2, 6), MOD_ADDRESS, MTR_SPEED, getNthBit(OPMODE_2, 7), GAS_TIM, low_fuel_warning, low_fuel_warning, getNthBit(OPMODE_3, 3)}
        ' One text box per entry of restoreParameters527, in its order; 25 rows per column.
        For i = 0 To UBound(values)
            createTabControl("pgm", programs(i), programTypes(i), 0, 200 + (i \ 25) * 255, i, CStr(values(i)), 0, 0)
        Next

        ' Weekly schedule: one On/Off pair per day.
        For i = 0 To 6
            ' Each day writes two rows with the same Index: the On time from the low byte at x 50
            ' and the Off time from the high byte at x 275.
            createTabControlWorkout("work", (i + 1) & " " & LangBufferHash("strGenOn"), 1, 50, i, WORKOUT(i).LowByte, i)
            createTabControlWorkout("work", (i + 1) & " " & LangBufferHash("strGenOff"), 1, 275, i, WORKOUT(i).HighByte, i)
        Next

        Dim IndefTitles As String() = Split(LangBufferHash("strParamIndef"), ",")
        Dim IndefDesc As String() = Split(LangBufferHash("strParamIndefDesc"), ",")
        ' There is one fixed left position per heading, so strParamIndef may hold at most seven
        ' comma-separated titles.
        Dim headerLeft As Integer() = {310, 340, 440, 560, 640, 600, 675}
        For d As Integer = 0 To UBound(IndefTitles)
            TabControl1.TabPages(2).Controls.Add(New Label With {.AutoSize = True, .Top = 15, .Left = headerLeft(d), .Text = IndefTitles(d)})
        Next
        ' Rows 1 to 8 leave row 0 free for the headings, and IndefDesc needs at least eight
        ' entries.
        For i = 0 To 7
            createTabControlInDef("INDEF", LangBufferHash("Prm_input_description_array_547_" & i), 2, 70, i + 1, INDEF(i), IndefDesc(i))
        Next

        Dim relDef As String() = Split(LangBufferHash("strParamRelayDef"), ",")
        headerLeft = {110, 360, 610}
        For d As Integer = 0 To UBound(relDef)
            TabControl1.TabPages(2).Controls.Add(New Label With {.AutoSize = True, .Top = 250, .Left = headerLeft(d), .Text = relDef(d)})
        Next
        ' RELDEF1-2, RELDEF3-10 and RELDEF11-18 in three columns from row 12.
        For i = 0 To 17
            ' For i = 10, (10 - 2) Mod 8 is 0, so RELDEF11 lands in row 12 at Top 12 * 22 + 10 =
            ' 274 and x 580. i = 9 gives row 19 in the middle column.
            createTabControlRelDef("RELDEF" & (i + 1), LangBufferHash("Prm_RELAY_CNF_" & i), 2, If(i < 2, 70, If(i < 10, 325, 580)), 12 + If(i < 2, i, (i - 2) Mod 8), RELAY_CNF(i))
        Next

        Dim ohm As String = LangBufferHash("Prm_UnitOfMeasurment_ohms")
        For i = 0 To 5
            ' Each row has a resistance cell at x 110 and a reading cell at x 190. The first oil
            ' reading uses type '0' and the later ones 'x0.1'. Indexes 131-136 and 137-142 keep
            ' the two tables' control names distinct, and the headings and row title appear only
            ' on row 0.
            createTabControlSensor("OIL_TBL_", If(i = 0, LangBufferHash("strOilPress"), ""), If(i = 0, LangBufferHash("lblResValue"), ""), "0", ohm, 3, 110, 131 + i, OIL_TBL(i).Resistor)
            createTabControlSensor("OIL_TBL_1", "", If(i = 0, LangBufferHash("lblOilPress"), ""), If(i = 0, "0", "x0.1"), "bar", 3, 190, 131 + i, OIL_TBL(i).Value)
        Next
        For i = 0 To 5
            createTabControlSensor("TEMP_TBL_", If(i = 0, LangBufferHash("strCoolantTemp"), ""), If(i = 0, LangBufferHash("lblResValue"), ""), "0", ohm, 3, 400, 137 + i, TEMP_TBL(i).Resistor)
            createTabControlSensor("TEMP_TBL_2", "", If(i = 0, LangBufferHash("lblCoolantTemp"), ""), "0", "°C", 3, 480, 137 + i, TEMP_TBL(i).Value)
        Next
        TabControl1.TabPages(3).Controls.Add(New GroupBox With {.Left = 30, .Width = 290, .Height = 180})
        TabControl1.TabPages(3).Controls.Add(New GroupBox With {.Left = 330, .Width = 290, .Height = 180})

        Dim cnt As String = LangBufferHash("Prm_Initialize_Counter")
        ' These are counters 0 to 4, with SERV_TIME shown to two decimals. Only the first two rows
        ' get a unit.
        values = {SERV_ENG, FormatNumber(SERV_TIME, 2), ENG_CRANK, GEN_RUN, GEN_LOAD}
        For i = 0 To 4
            createTabControlCounters(4, cnt & i, generalCounters(i), values(i), i, 155, If(i = 0, LangBufferHash("Prm_UnitOfMeasurment_Hours"), If(i = 1, LangBufferHash("Prm_UnitOfMeasurment_day"), "")))
        Next
        ' The journal from LAST_JR backwards, wrapping round to LAST_JR + 1.
        journalCount = 31
        ' journalCount 31 gives 32 entries, indexes 0 to 31, shown as rows 5 to 36 below the five
        ' counters.
        For i = 0 To journalCount
            ' Walks from newest to oldest. With LAST_JR = 3, i = 0 to 3 reads entries 3 down to 0,
            ' and i = 4 wraps to entry 31.
            With JOURNALS((LAST_JR - i + journalCount + 1) Mod (journalCount + 1))
                ' The row text is the date, time and type, followed by the trimmed Definition when
                ' one is set.
                createTabControlCounters(4, cnt & (i + 5), cnt & (i + 1), .Day & "." & .Month & "." & .Year & "           " & .Hour & ":" & .Minute & "." & .Second & "          " & .Type & If(.Definition <> Nothing, " " & Trim(.Definition), ""), i + 5, 155, "")
            End With
        Next

        ' Only-PC settings, read back from page 5 by restoreParameters527.
        values = {ExerStartDay, ExerDuration, getNthBit(OPMODE_2, 1), getNthBit(OPMODE_3, 0, 1), HOURS_RUN, TELNO1, TELNO2, TELNO3, SIID}
        For i = 0 To 8
            ' Entries 0-4 keep the default 40-pixel box. Entries 5-8 get width 101, with a
            ' 16-character cap, or 21 for entry 8.
            createTabControl("pgm", programsOnlyPC(i), programTypesOnlyPC(i), 5, 200, i, CStr(values(i)), If(i < 5, 0, 21), If(i < 5, 0, If(i = 8, 21, 16)))
        Next
    End Sub

    ''' <summary>
    ''' Adds one schedule row: an hour box and a minute box, with the day name and the On/Off title
    ''' to their left.
    ''' </summary>
    Private Sub createTabControlWorkout(ByVal controlName As String, ByVal title As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal value As Integer, ByVal day_of_week As Byte)
        Dim cmb As ComboBox = Nothing
        ' An hour box (01-24, value \ 6 - 1) and a ten-minute box (00-50, value Mod 6).
        For k As Integer = 0 To 1
            cmb = New ComboBox With {.Name = "cmb" & controlName & Index & "2", .Left = xPosition + 85 + k * 45, .Top = (Index + 1) * 22 + 10, .Width = 40, .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel), .DropDownStyle = ComboBoxStyle.DropDownList, .Enabled = showWeeklySchedule}
            For i As Integer = 0 To If(k = 0, 23, 5)
                cmb.Items.Add(Format(If(k = 0, i + 1, i * 10), "00"))
            Next
            ' value 45 selects hour index 6 ('07') and minute index 3 ('30'). A value from 0 to 5
            ' gives hour index -1, meaning no selection, and a value above 149 gives an index past
            ' 23, which raises an exception.
            cmb.SelectedIndex = If(k = 0, value \ 6 - 1, value Mod 6)
            TabControl1.TabPages(ownerTabIndex).Controls.Add(cmb)
        Next
        ' Both labels take Top and font from the last box built. day_of_week indexes the comma
        ' list of day names, so it must be a valid position in that list.
        TabControl1.TabPages(ownerTabIndex).Controls.Add(New Label With {.AutoSize = True, .Text = Split(LangBufferHash("strParamDaysArray1"), ",")(day_of_week), .Left = xPosition, .Top = cmb.Top + 3, .Font = cmb.Font})
        TabControl1.TabPages(ownerTabIndex).Controls.Add(New Label With {.AutoSize = True, .Text = title, .Left = xPosition - 45, .Top = cmb.Top + 3, .Font = cmb.Font})
    End Sub

    ''' <summary>
    ''' Fills a drop-down with every relay definition, numbered '000:', '001:' and so on, and
    ''' selects relValue. If relValue is outside the item range, the assignment throws. The box and
    ''' its label are then never added, and a localized error message is shown.
    ''' </summary>
    Private Sub createTabControlRelDef(ByVal controlName As String, ByVal title As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal relValue As Integer)
        Try
            Dim cmb As New ComboBox With {.Name = "cmb" & controlName, .Left = xPosition, .Top = Index * 22 + 10, .Width = 185, .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel), .DropDownStyle = ComboBoxStyle.DropDownList}
            For i As Integer = 0 To UBound(relayDefinitions)
                cmb.Items.Add(Format(i, "000") & ":" & relayDefinitions(i))
            Next
            cmb.SelectedIndex = relValue
            cmb.Enabled = showInputRelayParam
            TabControl1.TabPages(ownerTabIndex).Controls.Add(cmb)
            TabControl1.TabPages(ownerTabIndex).Controls.Add(New Label With {.AutoSize = True, .Text = title, .Left = xPosition - 65, .Top = cmb.Top + 3})
        Catch ex As Exception
            MsgBox(LangBufferHash("createTabControlRelDef_ex"), MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub createTabControlCounters(ByVal ownerTabIndex As Integer, ByVal controlName As String, ByVal title As String, ByVal value As String, ByVal index As Integer, ByVal xPosition As Integer, ByVal unit As String)
        Dim bold As New Font("Arial", 10, FontStyle.Bold, GraphicsUnit.Pixel)
        ' The value is a label named like a text box ('txt' & controlName & index), so it cannot
        ' be edited. Rows are 14 pixels apart, so journal row 36 sits at Top 514.
        Dim lblValue As New Label With {.Name = "txt" & controlName & index, .Text = value, .AutoSize = True, .Left = xPosition, .Top = index * 14 + 10, .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)}
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblValue)
        ' The bold title sits 150 pixels left of the value, and the unit follows right after the
        ' value's right edge.
        TabControl1.TabPages(ownerTabIndex).Controls.Add(New Label With {.AutoSize = True, .Text = title.Trim, .Left = xPosition - 150, .Top = lblValue.Top, .Font = bold, .ForeColor = Color.DarkBlue})
        TabControl1.TabPages(ownerTabIndex).Controls.Add(New Label With {.AutoSize = True, .Text = unit, .Left = lblValue.Right + 5, .Top = lblValue.Top, .Font = bold, .ForeColor = Color.DarkBlue})
    End Sub

    ''' <summary>
    ''' Stores 'limit_type' under the text box name so textChanges can find it. 'pgm' and the
    ''' sensor-table prefixes read programLimits at index, and 'pass' gets a fixed 255. Any other
    ''' controlName stores nothing.
    ''' </summary>
    Private Sub getLimits(ByVal controlName As String, ByVal key As String, ByVal index As Integer, ByVal dataType As String, ByVal ownerIndex As Integer)
        If controlName = "pgm" Or InStr(controlName, "OIL_TBL_") > 0 Or InStr(controlName, "TEMP_TBL_") > 0 Then
            limitsByName(key) = programLimits(index) & "_" & dataType
        ElseIf controlName = "pass" Then
            limitsByName(key) = 255 & "_" & dataType
        End If
    End Sub

    ''' <summary>
    ''' Follows the same rule as getLimits, but fills limitsByNameOnlyPC from programLimitsOnlyPC,
    ''' which textChanges reads for names containing 'PC'.
    ''' </summary>
    Private Sub getLimitsOnlyPC(ByVal controlName As String, ByVal key As String, ByVal index As Integer, ByVal dataType As String)
        If controlName = "pgm" Or InStr(controlName, "OIL_TBL_") > 0 Or InStr(controlName, "TEMP_TBL_") > 0 Then
            limitsByNameOnlyPC(key) = programLimitsOnlyPC(index) & "_" & dataType
        ElseIf controlName = "pass" Then
            limitsByNameOnlyPC(key) = 255 & "_" & dataType
        End If
    End Sub

    ''' <summary>
    ''' Clamps currentValue to the "LOxHI_type" limit (hex bounds, scaled by type); non-numeric text gives 0.
    ''' </summary>
    Private Function assignLimits(ByVal limitValue As String, ByVal currentValue As String) As String
        Dim locco, hicco As Integer
        Dim limitPosition As Integer = InStr(limitValue, "_")
        If IsNothing(limitValue) Then Return currentValue
        Try
            ' With no '_' both bounds stay 0, so any numeric input comes back as 0.
            If limitPosition > 0 Then
                ' The text before '_' holds two hex numbers split on 'x', and the text after '_'
                ' is handed to formatDataValue to scale both bounds. For '0Ax64_0', InStr gives 6,
                ' the type is '0', and the raw bounds are 10 and 100 before that scaling.
                Dim limitCharacter As String = limitValue.Substring(limitPosition)
                Dim limits() As String = Split(limitValue.Substring(0, limitPosition - 1), "x")
                locco = CInt(formatDataValue(CInt(CDbl("&H" & limits(0))), limitCharacter))
                hicco = CInt(formatDataValue(CInt(CDbl("&H" & limits(1))), limitCharacter))
            End If
            ' The comparison is numeric, but the in-range case returns the original text
            ' unchanged, so the user's formatting is kept.
            If CDbl(currentValue) < locco Then Return locco
            If CDbl(currentValue) > hicco Then Return hicco
            Return currentValue
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Leave handler for every generated text box; sender is used late-bound, so its members are
    ''' resolved at run time. Empty text becomes 0 before any check. Names containing 'TEL' skip
    ''' clamping, including 'txtTELPC'. Other 'PC' names use the only-PC limits, and all the rest
    ''' use limitsByName.
    ''' </summary>
    Private Sub textChanges(ByVal sender As Object, ByVal e As System.EventArgs)
        If sender.Text = "" Then sender.Text = 0
        Try
            If Not sender.Name.ToString.Contains("TEL") Then
                If sender.Name.ToString.Contains("PC") Then
                    sender.Text = assignLimits(limitsByNameOnlyPC(sender.Name), sender.Text)
                Else
                    sender.Text = assignLimits(limitsByName(sender.Name), sender.Text)
                End If
            End If
            ' Any exception in this block skips both modified flags. A 'calsaat' name also marks
            ' the hours as changed.
            parameterModified = True
            If sender.Name.ToString.Contains("calsaat") Then parameterHoursModified = True
        Catch ex As Exception
        End Try
    End Sub

End Class
