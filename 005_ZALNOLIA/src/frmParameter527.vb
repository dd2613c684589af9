' Builds the parameter-editing tabs of a settings form at run time, from device values and
' localized text. initComponents clears six tab pages and calls getParameters, which splits
' localized comma lists into the shared title, type, limit, unit and relay arrays. It then calls
' the create* helpers, each of which adds a text box or combo boxes, with labels, to one page at a
' row computed from an index. getParameters must run before the helpers, because createTabControl
' and createTabControlRelDef read those arrays by index. The show* flags are read when each
' control is made, which fixes its Enabled state.
Imports VB = Microsoft.VisualBasic

Partial Public Class frmParameter527
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds every generated control. initComponents addresses pages 0 to 5 by position, so the
    ''' control needs at least six pages.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl

    ''' <summary>
    ''' Read only when a control is created. createTabControl copies it into Enabled of "pgm" boxes,
    ''' so changing it afterwards leaves existing boxes as they were.
    ''' </summary>
    Dim showPGMParam As Boolean
    ''' <summary>
    ''' Copied into Enabled of text boxes that createTabControl builds with controlName "con".
    ''' </summary>
    Dim showFactoryParam As Boolean
    ''' <summary>
    ''' Copied into Enabled of every sensor table box made by createTabControlSensor.
    ''' </summary>
    Dim showSensorParam As Boolean
    ''' <summary>
    ''' Copied into Enabled of createTabControl boxes whose controlName is "op_mode".
    ''' </summary>
    Dim showOperatingParam As Boolean
    ''' <summary>
    ''' Copied into Enabled of every combo box built by createTabControlInDef and
    ''' createTabControlRelDef.
    ''' </summary>
    Dim showInputRelayParam As Boolean
    ''' <summary>
    ''' Fills the shared string arrays from comma-separated language entries. Each array is reset to
    ''' one element; each item is then written to the last slot and the array grown by one. An array
    ''' therefore ends one longer than its list, with an empty trailing element: "a,b,c" gives a, b,
    ''' c and Nothing, UBound 3. Any exception is swallowed, leaving the arrays filled only up to
    ''' the failing step.
    ''' </summary>
    Private Sub getParameters()
        Dim index As Integer
        Dim str() As String, strData() As String
        ReDim str(200)
        ReDim strData(200)

        Try

            ' ReDim without Preserve drops the lists from an earlier call, so a repeated
            ' initComponents does not append to old entries.
            ReDim programs(0), programTypes(0)
            ReDim programLimits(0), programUnits(0), generalCounters(0), relayDefinitions(0)
            ReDim programsOnlyPC(0), programTypesOnlyPC(0), programLimitsOnlyPC(0), programUnitsOnlyPC(0)

            ''programs
            str = Split(LangBufferHash("programs_527"), ",")
            ' The slot for each item already exists because the previous pass grew the array, and
            ' Preserve keeps the items written so far.
            For index = 0 To UBound(str)
                programs(index) = str(index)
                ReDim Preserve programs(UBound(programs, 1) + 1)
            Next

            ''program types
            str = Split(LangBufferHash("programtypesStr_527"), ",")
            For index = 0 To UBound(str)
                programTypes(index) = str(index)
                ReDim Preserve programTypes(UBound(programTypes, 1) + 1)
            Next

            ''program limits
            If chooseDevice = "527" Or chooseDevice = "537" Then
                ' Devices "527" and "537" share one list; any other chooseDevice value takes the
                ' 307 list. Relays and units below use the same choice.
                str = Split(LangBufferHash("programlimitsStr527_527"), ",")
            Else
                str = Split(LangBufferHash("programlimitsStr307_527"), ",")
            End If
            For index = 0 To UBound(str)
                programLimits(index) = str(index)
                ReDim Preserve programLimits(UBound(programLimits, 1) + 1)
            Next

            ''general counters
            str = Split(LangBufferHash("generalcounters_527"), ",")
            For index = 0 To UBound(str)
                generalCounters(index) = str(index)
                ReDim Preserve generalCounters(UBound(generalCounters, 1) + 1)
            Next

            ''relay definition
            If chooseDevice = "527" Or chooseDevice = "537" Then
                ' The position of each entry here becomes its number and selectable index in the
                ' relay combos of createTabControlRelDef.
                str = Split(LangBufferHash("reldef_527"), ",")
            Else
                str = Split(LangBufferHash("reldef_307_527"), ",")
            End If
            For index = 0 To UBound(str)
                relayDefinitions(index) = str(index)
                ReDim Preserve relayDefinitions(UBound(relayDefinitions, 1) + 1)
            Next

            ''programm units
            If chooseDevice = "527" Or chooseDevice = "537" Then
                ' createTabControl reads units by the same index as the text box row, so this list
                ' must line up with the programs list.
                str = Split(LangBufferHash("units_527"), ",")
            Else
                str = Split(LangBufferHash("units_307_527"), ",")
            End If
            For index = 0 To UBound(str)
                programUnits(index) = str(index)
                ReDim Preserve programUnits(UBound(programUnits, 1) + 1)
            Next
            ''only PC
            ''programs
            str = Split(LangBufferHash("programs_OnlyPC_527"), ",")
            ' createTabControl reads these only-PC lists when a title contains "PC", indexed from
            ' 0 on page 5.
            For index = 0 To UBound(str)
                programsOnlyPC(index) = str(index)
                ReDim Preserve programsOnlyPC(UBound(programsOnlyPC, 1) + 1)
            Next

            ''program types
            str = Split(LangBufferHash("programtypesOnlyPCStr_527"), ",")
            For index = 0 To UBound(str)
                programTypesOnlyPC(index) = str(index)
                ReDim Preserve programTypesOnlyPC(UBound(programTypesOnlyPC, 1) + 1)
            Next

            ''program limits
            str = Split(LangBufferHash("programlimitsOnlyPCStr_527"), ",")
            For index = 0 To UBound(str)
                programLimitsOnlyPC(index) = str(index)
                ReDim Preserve programLimitsOnlyPC(UBound(programLimitsOnlyPC, 1) + 1)
            Next

            ''programm units
            str = Split(LangBufferHash("units_OnlyPC_527"), ",")
            For index = 0 To UBound(str)
                programUnitsOnlyPC(index) = str(index)
                ReDim Preserve programUnitsOnlyPC(UBound(programUnitsOnlyPC, 1) + 1)
            Next


        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Adds one text box, a title label 175 pixels to its left and a unit label to its right, all
    ''' on the given page. Index picks the row: Index Mod 25, 22 pixels apart from top 10, so Index
    ''' 27 gives top 54. It also picks the unit entry, so it must be within programUnits or
    ''' programUnitsOnlyPC; otherwise an IndexOutOfRangeException leaves the method before anything
    ''' is added.
    ''' </summary>
    Private Sub createTabControl(ByVal controlName As String, ByVal title As String, ByVal typeData As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal byteValue As String, Optional ByVal txtlength As Integer = 0, Optional ByVal paramLength As Integer = 0)
        Dim label0 As New Label
        Dim lblUnit As New Label
        Dim txtBox As New TextBox
        With txtBox
            ' The branches are tested in order. A title with "@" wins even if it holds "PC". "PC"
            ' with ":TEL" or ":SITE" keeps the value unformatted. A title with "PC" and "TEL" but
            ' neither ":TEL" nor ":SITE" falls through to the plain "txt" prefix.
            If title.Contains("@") Then '' The TextBox is for time settings.
                .Name = "txtcalsaat" & controlName & Index
                .Text = formatDataValue(byteValue, typeData)
            ElseIf title.Contains("PC") And title.Contains(":TEL") Then ''The TextBox is for Only PC
                .Name = "txtTELPC" & controlName & Index
                .Text = byteValue
            ElseIf title.Contains("PC") And title.Contains(":SITE") Then ''The TextBox is for Only PC
                .Name = "txtPC" & controlName & Index
                .Text = byteValue
            ElseIf title.Contains("PC") And Not title.Contains("TEL") Then ''The TextBox is for Only PC
                .Name = "txtPC" & controlName & Index
                .Text = formatDataValue(byteValue, typeData)
            Else
                .Name = "txt" & controlName & Index
                .Text = formatDataValue(byteValue, typeData)
            End If
            .Left = xPosition
            .Top = ((Index Mod 25) * 22) + 10
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 40
            .TextAlign = HorizontalAlignment.Right
            ' Limits are looked up with the final name set above. The test is only for "PC", so an
            ' "@" title containing "PC" gets a txtcalsaat name but only-PC limits.
            If title.Contains("PC") Then ''only PC
                getLimitsOnlyPC(controlName, .Name, Index, typeData)
            Else
                getLimits(controlName, .Name, Index, typeData)
            End If
            AddHandler .Leave, AddressOf textChanges

            ' Both lengths must be positive to widen the box: txtlength 21 with paramLength 16
            ' gives width 101 and at most 16 characters. With either at zero, the box stays 40
            ' wide with no length cap from here.
            If txtlength > 0 And paramLength > 0 Then
                .Width = 80 + txtlength
                .MaxLength = paramLength
            End If
            ' Every box starts disabled. Only "pgm", "con" and "op_mode" boxes can be enabled,
            ' each from its matching flag.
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

        With label0
            .AutoSize = True
            .Visible = True
            .Text = title
            .Left = xPosition - 175
            .Top = txtBox.Top + ((txtBox.Height - label0.Height) / 2)
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Bold, GraphicsUnit.Pixel)
            .BringToFront()
        End With

        With lblUnit
            .AutoSize = True
            .Visible = True
            If title.Contains("PC") Then ''only PC
                .Text = programUnitsOnlyPC(Index)
            Else
                .Text = programUnits(Index)
            End If
            .Left = txtBox.Left + txtBox.Width + 5
            .Top = label0.Top
            .Font = txtBox.Font
            .BringToFront()
        End With
        ' Values shown in bar or V get one decimal, so "12" becomes "12.0" where "." is the
        ' separator. FormatNumber throws on non-numeric text, and nothing in this method catches
        ' it.
        If lblUnit.Text = "bar" Or lblUnit.Text = "V" Then
            txtBox.Text = FormatNumber(txtBox.Text, 1)
        End If

        ' The three controls join the page only after all of them are set up, so a failure above
        ' adds nothing.
        TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(txtBox)
        TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(label0)
        TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(lblUnit)
    End Sub

    ''' <summary>
    ''' Adds one entry of a sensor table: a text box, an optional side title, an optional column
    ''' header above it and a unit label. Rows come from (Index - 131) Mod 6, so indexes 131–136 and
    ''' 137–142 both map to rows 0–5 and two tables can sit side by side. Index 139 gives row 2, top
    ''' 76.
    ''' </summary>
    Private Sub createTabControlSensor(ByVal controlName As String, ByVal title As String, ByVal label_title As String, ByVal typeData As String, ByVal unit As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal strValue As String, Optional ByVal Only As String = "")
        Dim label0 As New Label
        Dim lblUnit As New Label
        Dim label_title_Obj As Label
        Dim txtBox As New TextBox

        xPosition = xPosition + 40

        With txtBox
            .Name = "txt" & controlName & Index
            ' The trimmed text is converted to a number and truncated by Int before formatting. A
            ' non-numeric strValue throws here with no handler.
            .Text = formatDataValue(Int(Trim(strValue)), typeData)
            .Left = xPosition
            .Top = ((Index - 131) Mod 6) * 22 + 32
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 40
            .TextAlign = HorizontalAlignment.Right
            AddHandler .Leave, AddressOf textChanges
            .Visible = True
            .Enabled = showSensorParam
            .BringToFront()
        End With

        With label0
            .AutoSize = True
            .Visible = True
            .Text = title
            .Left = xPosition - 108
            ' An empty title puts the label at the text box's x position instead of 108 pixels to
            ' the left.
            If title = "" Then
                .Left = xPosition
            End If
            .Top = txtBox.Top + ((txtBox.Height - label0.Height) / 2)
            .Font = txtBox.Font
            .BringToFront()
        End With

        ''label header_sensor 
        label_title_Obj = New Label
        With label_title_Obj
            .AutoSize = True
            .Visible = True
            .Text = label_title
            ' Centres the header over the text box, 20 pixels above it, in the gap left by the +32
            ' row offset.
            .Left = txtBox.Left + (txtBox.Width / 2) - (label_title_Obj.Width / 2)
            .Top = txtBox.Top - 20
            .Font = txtBox.Font
            .BringToFront()
        End With


        With lblUnit
            .AutoSize = True
            .Visible = True
            .Text = unit
            .Left = txtBox.Left + txtBox.Width + 5
            .Top = label0.Top
            .Font = txtBox.Font
            .BringToFront()
        End With

        TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(txtBox)
        TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(label0)
        TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(label_title_Obj)
        TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(lblUnit)
    End Sub

    ''' <summary>
    ''' Shows one input definition byte as six drop-downs on row Index, at top Index * 22 + 10. Bits
    ''' 1–0 and 3–2 each pick one of four items, and bits 4, 5, 6 and 7 each pick one of two. For
    ''' example, indef 45 (00101101) selects 1, 3, 0, 1 ("1:NC"), 0 and 0.
    ''' </summary>
    Private Sub createTabControlInDef(ByVal controlName As String, ByVal title As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal indef As Byte, ByVal description As String)
        Dim indefArray() As Byte
        Dim label0 As New Label
        Dim combo0 As New ComboBox
        Dim txtBox As New TextBox
        ReDim indefArray(7)
        ' Pads with eight zeros and keeps the last eight characters, so "101" becomes "00000101".
        ' The conversions below need every kept character to be 0 or 1.
        Dim indefStatusBinary As String = "00000000" & cBIN(indef)
        indefStatusBinary = indefStatusBinary.Substring(Len(indefStatusBinary) - 8, 8)

        For loopIndex As Integer = 0 To 7
            ' Reading from the right end puts the least significant bit in indefArray(0). Each "0"
            ' or "1" character becomes a Byte value.
            indefArray(loopIndex) = indefStatusBinary.Substring(7 - loopIndex, 1)
        Next
        With label0
            .AutoSize = True
            .Visible = True
            .Text = description
            .Left = xPosition
            .Top = (Index * 22) + 10
            ' txtBox is never added to the page; it only supplies a default font for the labels.
            .Font = txtBox.Font
            .BringToFront()
        End With

        TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(label0)
        label0 = Nothing

        ''Condition Number Label
        label0 = New Label
        With label0
            .AutoSize = True
            .Visible = True
            .Text = title
            .Left = xPosition - 65
            .Top = (Index * 22) + 10
            .Font = txtBox.Font
            .BringToFront()
        End With
        TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(label0)

        combo0 = Nothing
        combo0 = New ComboBox
        With combo0
            ' Names join controlName, Index and a position 1–6, so "cmbINDEF31" is the first combo
            ' of row 3.
            .Name = "cmb" & controlName & Index & "1" ''name of control (cmbpgm01, cmbpgm02,...)
            .Left = xPosition + 140
            .Top = (Index * 22) + 10
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 90
            .Items.Add(LangBufferHash("createTabControlInDef_cmb0"))
            .Items.Add(LangBufferHash("createTabControlInDef_cmb1"))
            .Items.Add(LangBufferHash("createTabControlInDef_cmb2"))
            .Items.Add(LangBufferHash("createTabControlInDef_cmb3"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            Dim indefStatus1 As Byte
            ' Joins the two bits high then low and reads them as base 2, so "10" gives item 2.
            indefStatus1 = Convert.ToInt16(indefArray(1) & indefArray(0), 2)

            .SelectedIndex = indefStatus1
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
        End With
        TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(combo0)

        combo0 = New ComboBox
        With combo0
            .Name = "cmb" & controlName & Index & "2" ''name of control (cmbpgm01, cmbpgm02,...)
            .Left = xPosition + 235
            .Top = (Index * 22) + 10
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 125
            .Items.Add(LangBufferHash("createTabControlInDef_cmb1_0"))
            .Items.Add(LangBufferHash("createTabControlInDef_cmb1_1"))
            .Items.Add(LangBufferHash("createTabControlInDef_cmb1_2"))
            .Items.Add(LangBufferHash("createTabControlInDef_cmb1_3"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = Convert.ToInt16(indefArray(3) & indefArray(2), 2)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
        End With
        TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(combo0)

        combo0 = New ComboBox
        With combo0
            .Name = "cmb" & controlName & Index & "3" ''name of control (cmbpgm01, cmbpgm02,...)
            .Left = xPosition + 365
            .Top = (Index * 22) + 10
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 100
            .Items.Add(LangBufferHash("createTabControlInDef_cmb2_0"))
            .Items.Add(LangBufferHash("createTabControlInDef_cmb2_1"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            ' A single bit selects item 0 or item 1 of the two-item list.
            .SelectedIndex = indefArray(4)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
        End With
        TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(combo0)

        combo0 = New ComboBox
        With combo0
            .Name = "cmb" & controlName & Index & "4" ''name of control (cmbpgm01, cmbpgm02,...)
            .Left = xPosition + 470
            .Top = (Index * 22) + 10
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 50
            .Items.Add("0:NO")
            .Items.Add("1:NC")
            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = indefArray(5)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
        End With
        TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(combo0)

        combo0 = New ComboBox
        With combo0
            .Name = "cmb" & controlName & Index & "5" ''name of control (cmbpgm01, cmbpgm02,...)
            .Left = xPosition + 525
            .Top = (Index * 22) + 10
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 70
            .Items.Add(LangBufferHash("createTabControlInDef_cmb3_0"))
            .Items.Add(LangBufferHash("createTabControlInDef_cmb3_1"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = indefArray(6)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
        End With
        TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(combo0)

        combo0 = Nothing
        combo0 = New ComboBox
        With combo0
            .Name = "cmb" & controlName & Index & "6" ''name of control (cmbpgm01, cmbpgm02,...)
            .Left = xPosition + 600
            .Top = (Index * 22) + 10
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 60
            .Items.Add(LangBufferHash("createTabControlInDef_cmb4_0"))
            .Items.Add(LangBufferHash("createTabControlInDef_cmb4_1"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = indefArray(7)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
        End With
        TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(combo0)
    End Sub

    ''' <summary>
    ''' Adds one relay combo and its label. The items number every relayDefinitions entry from 000
    ''' in three digits, so relValue selects the entry with that number. The combo name has no
    ''' index, so each call needs a distinct controlName. If relValue is out of range, the combo is
    ''' already on the page, the label is not added and a message box is shown.
    ''' </summary>
    Private Sub createTabControlRelDef(ByVal controlName As String, ByVal title As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal relValue As Integer)
        Dim label0 As New Label
        Dim combo0 As New ComboBox
        Dim txtBox As New TextBox
        Dim j As Integer, i As Integer
        Try
            With combo0
                .Name = "cmb" & controlName ''name of control (cmbpgm, cmbcon,...)
                .Left = xPosition
                .Top = (Index * 22) + 10
                .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
                .Width = 185
                .DropDownStyle = ComboBoxStyle.DropDownList
                For i = LBound(relayDefinitions) To UBound(relayDefinitions)
                    ' Keeps the last three characters of "000" & j, so j = 7 gives "0007" and then
                    ' "007". j counts from 0 whatever LBound is.
                    .Items.Add(("000" & j).Substring(("000" & j).Length - 3, 3) & ":" & relayDefinitions(i))
                    j += 1
                Next
                .SelectedIndex = relValue
                .Visible = True
                .Enabled = showInputRelayParam
                .BringToFront()
            End With
            TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(combo0)

            With label0
                .AutoSize = True
                .Visible = True
                .Text = title
                .Left = xPosition - 65
                ' Centres the title vertically on the combo, 65 pixels to its left.
                .Top = combo0.Top + ((combo0.Height - label0.Height) / 2)
                .Font = txtBox.Font
                .BringToFront()
            End With
            TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(label0)

        Catch ex As Exception
            MsgBox(LangBufferHash("createTabControlRelDef_ex"), MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Clears pages 0–5 and rebuilds them from the current device values. getParameters runs after
    ''' clearing and before any create call, because the loops below index the arrays it fills.
    ''' </summary>
    Private Sub initComponents()
        For j As Integer = 0 To 5
            clearTabPage(TabControl1.TabPages(j))
        Next

        Call getParameters()

        Dim i As Integer
        Dim values() As Object = {RATIO.Value, getNthBit(OPMODE_2, 2, 3), OVERCURR.Value, EXC_POWER.Value, MAINS_LOW, MAINS_HIGH, GEN_LOW, GEN_HIGH, FR_L_STOP, FR_L_WARN, FR_H_WARN, FR_H_STOP, BAT_LOW, BAT_WARN, BAT_STOP, OIL_WARN, OIL_STOP, TEMP_WARN, TEMP_STOP, OIL_SENSOR, TEMP_SENSOR, VOLT_HYST, HEAT_TEMP, HOLDOFF, OVL_TIMOUT, FUEL_TIM_OR_OPMODE_5, PREH_TIM, START_TIM, ST_WT_TIM, HEAT_TIM, LINE_TIM, COOL_TIM, GC_TIM, MC_TIM, STOP_TIM, STARTS, HORN_TIM,
            getNthBit(OPMODE_1, 0), getNthBit(OPMODE_1, 2), getNthBit(OPMODE_1, 3), getNthBit(OPMODE_1, 4), getNthBit(OPMODE_1, 5), getNthBit(OPMODE_1, 6), getNthBit(OPMODE_2, 0), SERV_HOURS, SERV_PER, CLK_ADJ, MAX_RUNTIM, PASS.Value, getNthBit(OPMODE_2, 4), getNthBit(OPMODE_1, 1), getNthBit(OPMODE_3, 2), CANSEL,
            getNthBit(OPMODE_1, 7), getNthBit(OPMODE_2, 5), IDLE_TIM, getNthBit(OPMODE_2, 6), MOD_ADDRESS, MTR_SPEED, getNthBit(OPMODE_2, 7), GAS_TIM, low_fuel_warning, CLK_ADJ, getNthBit(OPMODE_3, 3), CRANK_STOP_WITH_CHARGE}
        ' One text box per entry of restoreParameters527, in its order; 25 rows per column.
        For i = 0 To UBound(values)
            ' Column is i \ 25 and each column is 255 pixels to the right, so i = 30 gives x 455
            ' and top 120. The 65 values fill x 200, 455 and 710. programs, programTypes and
            ' programUnits therefore need at least 65 items.
            createTabControl("pgm", programs(i), programTypes(i), 0, 200 + (i \ 25) * 255, i, CStr(values(i)), 0, 0)
        Next

        ' Weekly schedule: one On/Off pair per day.
        For i = 0 To 6
            ' Day i sits on row i of page 1. The On box shows WORKOUT(i)'s low byte at x 50, and
            ' the Off box shows its high byte at x 275.
            createTabControlWorkout("work", (i + 1) & " " & LangBufferHash("strGenOn"), 1, 50, i, WORKOUT(i).LowByte, i)
            createTabControlWorkout("work", (i + 1) & " " & LangBufferHash("strGenOff"), 1, 275, i, WORKOUT(i).HighByte, i)
        Next

        Dim IndefTitles As String() = Split(LangBufferHash("strParamIndef"), ",")
        Dim IndefDesc As String() = Split(LangBufferHash("strParamIndefDesc"), ",")
        ' strParamIndef may hold at most seven titles, or headerLeft(d) throws. The headers sit at
        ' top 15, above the input rows, which start at top 32.
        Dim headerLeft As Integer() = {310, 340, 440, 560, 640, 600, 675}
        For d As Integer = 0 To UBound(IndefTitles)
            TabControl1.TabPages(2).Controls.Add(New Label With {.AutoSize = True, .Top = 15, .Left = headerLeft(d), .Text = IndefTitles(d)})
        Next
        For i = 0 To 7
            ' Index i + 1 leaves row 0 free for the headers. strParamIndefDesc must supply at
            ' least eight descriptions.
            createTabControlInDef("INDEF", LangBufferHash("Prm_input_description_array_547_" & i), 2, 70, i + 1, INDEF(i), IndefDesc(i))
        Next

        Dim relDef As String() = Split(LangBufferHash("strParamRelayDef"), ",")
        ' At most three relay headers fit these positions. They sit at top 250, just above the
        ' first relay row at top 274.
        headerLeft = {110, 360, 610}
        For d As Integer = 0 To UBound(relDef)
            TabControl1.TabPages(2).Controls.Add(New Label With {.AutoSize = True, .Top = 250, .Left = headerLeft(d), .Text = relDef(d)})
        Next
        ' RELDEF1-2, RELDEF3-10 and RELDEF11-18 in three columns from row 12.
        For i = 0 To 17
            ' i = 13 (RELDEF14) gives x 580 and row 12 + (11 Mod 8) = 15, top 340. i = 1 gives x
            ' 70 and row 13.
            createTabControlRelDef("RELDEF" & (i + 1), LangBufferHash("Prm_RELAY_CNF_" & i), 2, If(i < 2, 70, If(i < 10, 325, 580)), 12 + If(i < 2, i, (i - 2) Mod 8), RELAY_CNF(i))
        Next

        Dim ohm As String = LangBufferHash("Prm_UnitOfMeasurment_ohms")
        For i = 0 To 5
            ' Only the first row carries the side title and the column headers. The value column
            ' uses type "0" in row 0 and "x0.1" in the other rows.
            createTabControlSensor("OIL_TBL_", If(i = 0, LangBufferHash("strOilPress"), ""), If(i = 0, LangBufferHash("lblResValue"), ""), "0", ohm, 3, 110, 131 + i, OIL_TBL(i).Resistor)
            createTabControlSensor("OIL_TBL_1", "", If(i = 0, LangBufferHash("lblOilPress"), ""), If(i = 0, "0", "x0.1"), "bar", 3, 190, 131 + i, OIL_TBL(i).Value)
        Next
        For i = 0 To 5
            ' Indexes 137–142 reuse rows 0–5 through Mod 6, which puts the temperature table
            ' beside the oil table.
            createTabControlSensor("TEMP_TBL_", If(i = 0, LangBufferHash("strCoolantTemp"), ""), If(i = 0, LangBufferHash("lblResValue"), ""), "0", ohm, 3, 400, 137 + i, TEMP_TBL(i).Resistor)
            createTabControlSensor("TEMP_TBL_2", "", If(i = 0, LangBufferHash("lblCoolantTemp"), ""), "0", "°C", 3, 480, 137 + i, TEMP_TBL(i).Value)
        Next
        ' These are added after the tables, so they land behind the controls already on the page
        ' and frame the two tables.
        TabControl1.TabPages(3).Controls.Add(New GroupBox With {.Left = 30, .Width = 290, .Height = 180})
        TabControl1.TabPages(3).Controls.Add(New GroupBox With {.Left = 330, .Width = 290, .Height = 180})

        Dim cnt As String = LangBufferHash("Prm_Initialize_Counter")
        ' SERV_TIME is shown with two decimals. The five counters take positions 0–4, and only the
        ' first two get units.
        values = {SERV_ENG, FormatNumber(SERV_TIME, 2), ENG_CRANK, GEN_RUN, GEN_LOAD}
        For i = 0 To 4
            createTabControlCounters(4, cnt & i, generalCounters(i), values(i), i, 155, If(i = 0, LangBufferHash("Prm_UnitOfMeasurment_Hours"), If(i = 1, LangBufferHash("Prm_UnitOfMeasurment_day"), "")))
        Next
        ' The journal from LAST_JR backwards, wrapping round to LAST_JR + 1.
        journalCount = 31
        For i = 0 To journalCount
            ' The 32 journal entries form a ring. Adding journalCount + 1 keeps the dividend
            ' non-negative, since VB's Mod keeps its sign. With LAST_JR = 5, i = 0 reads entry 5,
            ' i = 5 reads entry 0 and i = 6 reads entry 31.
            With JOURNALS((LAST_JR - i + journalCount + 1) Mod (journalCount + 1))
                ' Journal rows continue after the five counters at position i + 5, and their names
                ' continue from cnt & 5.
                createTabControlCounters(4, cnt & (i + 5), cnt & (i + 1), .Day & "." & .Month & "." & .Year & "           " & .Hour & ":" & .Minute & "." & .Second & "          " & .Type & If(.Definition <> Nothing, " " & Trim(.Definition), ""), i + 5, 155, "")
            End With
        Next

        ' Only-PC settings, read back from page 5 by restoreParameters527.
        values = {ExerStartDay, ExerDuration, getNthBit(OPMODE_2, 1), getNthBit(OPMODE_3, 0, 1), HOURS_RUN, TELNO1, TELNO2, TELNO3, SIID}
        For i = 0 To 8
            ' All nine settings share one column at x 200. Entries 0–4 keep the 40-pixel box.
            ' Entries 5–7 get width 101 and MaxLength 16, and entry 8 gets width 101 and MaxLength
            ' 21.
            createTabControl("pgm", programsOnlyPC(i), programTypesOnlyPC(i), 5, 200, i, CStr(values(i)), If(i < 5, 0, 21), If(i < 5, 0, If(i = 8, 21, 16)))
        Next
    End Sub

End Class
