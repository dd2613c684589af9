' Builds and edits a device's parameter set on a tabbed form: getParameters splits localized comma
' lists into shared arrays of parameter names, types, limits and units, with separate PC-only
' arrays and a 527/537 versus other-device choice. initComponents then clears six tab pages,
' reloads those lists and creates controls for the stored values. Text boxes take their title,
' unit and limit entry from the array slot matching their index, so each value list in
' initComponents must follow the order of the localized lists. Input definition bytes become
' bit-field drop-downs, relay settings and schedule times become drop-down selections, and sensor
' tables become resistor/value box pairs. When a text box loses focus, textChanges clamps it
' through assignLimits, using the limit text stored under its Name, and sets parameterModified;
' formatDataValue and formatDataValueReverse convert between raw device numbers and displayed
' values by type string.
Partial Public Class frmParameters327
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pages are addressed by position: 0 general parameters, 1 weekly schedule, 2 input and relay
    ''' definitions, 3 sensor tables, 5 PC-only settings; initComponents clears 0 to 5 but adds
    ''' nothing to page 4.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl

    ''' <summary>
    ''' These flags are read only while controls are created, so a change shows only after
    ''' initComponents runs again; left at their default False, the matching controls are created
    ''' disabled.
    ''' </summary>
    Dim showPGMParam As Boolean
    Dim showFactoryParam As Boolean
    Dim showSensorParam As Boolean
    Dim showOperatingParam As Boolean
    Dim showInputRelayParam As Boolean


    ''' <summary>
    ''' Loads the localized lists that the control builders index by parameter position, so it must
    ''' run before any createTabControl, createTabControlRelDef or getLimits call; initComponents
    ''' calls it right after clearing the pages.
    ''' </summary>
    Private Sub getParameters()

        '' fill programs array from the database.
        '------------------------------------------
        Dim strparam327(200) As String
        ' The 200-slot sizes bound nothing: each Split below replaces the array with one holding
        ' exactly as many elements as the list has items.
        Dim strParamOnlyPC(200) As String
        ' Any failure ends the loading and shows a message. Lists not yet reached keep only the
        ' single empty slot from the ReDim above.
        Try

            ' Every target array restarts with a single slot so index 0 can be written before the
            ' first growth; calling again discards earlier contents.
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

            ''''''''''''''''''''''''''''''
            'get programs
            strparam327 = Split(LangBufferHash("programs_327"), ",")
            ' Each pass writes item i into the last slot and then grows the array by one, so three
            ' items "a,b,c" leave bounds 0 to 3 with slot 3 empty; every list built this way ends
            ' in one empty slot.
            For i As Integer = 0 To UBound(strparam327)
                programs(i) = strparam327(i)
                ReDim Preserve programs(UBound(programs) + 1)
            Next i

            ''''''''''''''''''''''''''''''
            'get programs types
            strparam327 = Split(LangBufferHash("programtypesStr_327"), ",")
            For i As Integer = 0 To UBound(strparam327)
                programTypes(i) = strparam327(i)
                ReDim Preserve programTypes(UBound(programTypes) + 1)
            Next i

            ''''''''''''''''''''''''''''''
            'get programs limits
            If chooseDevice = "527" Or chooseDevice = "537" Then
                ' Devices 527 and 537 take this list and any other chooseDevice value, including
                ' 307m, takes the 307 list; relay definitions and units switch on the same test,
                ' so the three stay matched.
                strparam327 = Split(LangBufferHash("programlimitsStr527_327"), ",")
            Else
                strparam327 = Split(LangBufferHash("programlimitsStr307_327"), ",")
            End If
            For i As Integer = 0 To UBound(strparam327)
                programLimits(i) = strparam327(i)
                ReDim Preserve programLimits(UBound(programLimits) + 1)
            Next i
            ''''''''''''''''''''''''''''''
            'get general counters
            strparam327 = Split(LangBufferHash(""), ",")
            For i As Integer = 0 To UBound(strparam327)
                generalCounters(i) = strparam327(i)
                ReDim Preserve generalCounters(UBound(generalCounters) + 1)
            Next i
            'rellay definitions
            If chooseDevice = "527" Or chooseDevice = "537" Then
                ' List order fixes the stored code: createTabControlRelDef lists these entries in
                ' order, and a relay's value is the position selected.
                strparam327 = Split(LangBufferHash("reldef_327"), ",")
            Else
                strparam327 = Split(LangBufferHash("reldef_307_327"), ",")
            End If
            For i As Integer = 0 To UBound(strparam327)
                relayDefinitions(i) = strparam327(i)
                ReDim Preserve relayDefinitions(UBound(relayDefinitions) + 1)
            Next i

            ''''''''''''''''''''''''''''''
            'get programs units
            If chooseDevice = "527" Or chooseDevice = "537" Then
                ' Units pair with programs by index; createTabControl shows programUnits(Index)
                ' beside each box and redisplays values whose unit is "bar" or "V" with one
                ' decimal.
                strparam327 = Split(LangBufferHash("units_327"), ",")
            Else
                strparam327 = Split(LangBufferHash("units_307_327"), ",")
            End If
            For i As Integer = 0 To UBound(strparam327)
                programUnits(i) = strparam327(i)
                ReDim Preserve programUnits(UBound(programUnits) + 1)
            Next i

            ''''''''''''''''''''''''''''''
            'get programs onlyPC
            strParamOnlyPC = Split(LangBufferHash("programs_OnlyPC_327"), ",")
            ' The PC-only lists follow the same growth pattern; createTabControl and
            ' getLimitsOnlyPC use them whenever a title contains "PC".
            For i As Integer = 0 To UBound(strParamOnlyPC)
                programsOnlyPC(i) = strParamOnlyPC(i)
                ReDim Preserve programsOnlyPC(UBound(programsOnlyPC) + 1)
            Next i

            ''''''''''''''''''''''''''''''
            'get programs types onlyPC
            strParamOnlyPC = Split(LangBufferHash("programtypesOnlyPCStr_327"), ",")
            For i As Integer = 0 To UBound(strParamOnlyPC)
                programTypesOnlyPC(i) = strParamOnlyPC(i)
                ReDim Preserve programTypesOnlyPC(UBound(programTypesOnlyPC) + 1)
            Next i

            ''''''''''''''''''''''''''''''
            'get programs limit onlyPC
            strParamOnlyPC = Split(LangBufferHash("programlimitsOnlyPCStr_327"), ",")
            For i As Integer = 0 To UBound(strParamOnlyPC)
                programLimitsOnlyPC(i) = strParamOnlyPC(i)
                ReDim Preserve programLimitsOnlyPC(UBound(programLimitsOnlyPC) + 1)
            Next i

            ''''''''''''''''''''''''''''''
            'get programs unit onlyPC
            strParamOnlyPC = Split(LangBufferHash("units_OnlyPC_327"), ",")
            For i As Integer = 0 To UBound(strParamOnlyPC)
                programUnitsOnlyPC(i) = strParamOnlyPC(i)
                ReDim Preserve programUnitsOnlyPC(UBound(programUnitsOnlyPC) + 1)
            Next i

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' Adds a text box with its title label on the left and a unit label on the right to page
    ''' ownerTabIndex. The box Name encodes its role and is also the key for the limit entry and for
    ''' the tests in textChanges, so the prefixes chosen here decide whether a value is clamped and
    ''' which limit map is used.
    ''' </summary>
    Private Sub createTabControl(ByVal controlName As String, ByVal title As String, ByVal typeData As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer,
                                 ByVal Index As Integer, ByVal byteValue As String, Optional ByVal txtlength As Integer = 0, Optional ByVal paramLength As Integer = 0)
        ' Create new label array.
        Dim newLabel As New Label
        Dim newLabelUnit As New Label
        Dim newText As New TextBox
        With newText
            ' A title containing "@" takes the txtcalsaat prefix, which textChanges recognizes to
            ' also set parameterHoursModified.
            If title.Contains("@") Then
                .Name = "txtcalsaat" & controlName & Index
                .Text = formatDataValue(byteValue, typeData)
            Else
                ' Phone entries get a name containing TEL, which textChanges skips when clamping;
                ' phone and site values are shown exactly as given, without formatDataValue.
                If title.Contains("PC") And title.Contains(":TEL") Then
                    .Name = "txtTELPC" & controlName & Index
                    .Text = byteValue
                ElseIf title.Contains("PC") And title.Contains(":SITE") Then
                    .Name = "txtPC" & controlName & Index
                    .Text = byteValue
                ElseIf title.Contains("PC") And Not title.Contains("TEL") Then
                    .Name = "txtPC" & controlName & Index
                    .Text = formatDataValue(byteValue, typeData)
                Else
                    ' Plain names such as txtpgm0 to txtpgm3 are the ones textChanges matches for
                    ' its decimal-point rule.
                    .Name = "txt" & controlName & Index
                    .Text = formatDataValue(byteValue, typeData)
                End If
            End If

            .Left = xPosition + 10
            ' Rows wrap every 25 indexes: Index 27 gives (27 Mod 25) * 22 + 10 = 54, and
            ' initComponents moves indexes from 25 upward into a second column 253 pixels to the
            ' right.
            .Top = (Index Mod 25) * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 40
            .TextAlign = HorizontalAlignment.Right
            ' The limit entry is keyed by the Name set just above, so naming has to happen first.
            If title.Contains("PC") Then
                getLimitsOnlyPC(controlName, .Name, Index, typeData)
            Else
                getLimits(controlName, .Name, Index, typeData)
            End If
            AddHandler .Leave, AddressOf textChanges
            ' The box is widened and length-capped only when both lengths are positive; e.g. 21
            ' and 16 give width 101 and at most 16 characters.
            If txtlength > 0 And paramLength > 0 Then
                .Width = 80 + txtlength
                .MaxLength = paramLength
            End If
            ' Boxes start disabled, and only names built from pgm, con or op_mode can be switched
            ' on, each by its own flag.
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
        With newLabel
            .AutoSize = True
            .Visible = True
            .Text = title
            .Left = (xPosition - 175)
            .Top = newText.Top + ((newText.Height - newLabel.Height) / 2) + 5
            .Font = New Font("Arial", 10, FontStyle.Bold, GraphicsUnit.Pixel)
            .BringToFront()
        End With

        With newLabelUnit
            .AutoSize = True
            .Visible = True
            ' The unit comes from the same Index in the PC-only or the regular units list, so
            ' Index must lie within that list.
            If title.Contains("PC") Then
                .Text = programUnitsOnlyPC(Index)
            Else
                .Text = programUnits(Index)
            End If

            .Left = newText.Left + newText.Width + 5
            .Top = newLabel.Top
            .Font = newText.Font
            .Font = New Font("Arial", 10, FontStyle.Bold, GraphicsUnit.Pixel)
            .ForeColor = Color.DarkBlue
            .BringToFront()
        End With
        ' A "bar" or "V" unit reformats the shown value to one decimal place, e.g. 12 becomes
        ' 12.0.
        If newLabelUnit.Text = "bar" Or newLabelUnit.Text = "V" Then
            newText.Text = FormatNumber(newText.Text, 1)
        End If
        TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(newText)
        TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(newLabel)
        TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(newLabelUnit)

    End Sub
    ''' <summary>
    ''' Adds one cell of a sensor table: a text box, an optional row caption to its left, an
    ''' optional column heading above it and a unit to its right. Index counts from 131 and becomes
    ''' part of the box Name, e.g. txtOIL_TBL_131.
    ''' </summary>
    Private Sub createTabControlSensor(ByVal controlName As String, ByVal title As String, ByVal label_title As String, ByVal typeData As String, ByVal unit As String, ByVal ownerTabIndex As Integer,
                                       ByVal xPosition As Integer, ByVal Index As Integer, ByVal strValue As String, Optional ByVal Only As String = "")
        ' Create new label array.
        Dim newLabel As New Label
        Dim newTitleLabel As Label
        Dim newLabelUnit As New Label
        Dim newText As New TextBox
        ' The 40-pixel shift carries to every part of the cell, since all other positions derive
        ' from xPosition or from the box's Left.
        xPosition = xPosition + 40
        With newText
            .Name = "txt" & controlName & Index
            ' The text is trimmed and turned into a whole number before scaling by typeData, so
            ' non-numeric text raises an exception here.
            .Text = formatDataValue(Int(Trim(strValue)), typeData)
            .Left = xPosition
            ' (Index - 131) Mod 6 picks the row, so oil rows 131 to 136 and coolant rows 137 to
            ' 142 both map to rows 0 to 5; 137 gives Top 32.
            .Top = ((Index - 131) Mod 6) * 22 + 32
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 40
            .TextAlign = HorizontalAlignment.Right
            AddHandler .Leave, AddressOf textChanges
            .Visible = True
            ' All sensor cells share showSensorParam.
            .Enabled = showSensorParam
            .BringToFront()
        End With
        With newLabel
            .AutoSize = True
            .Visible = True
            .Text = title
            .Left = xPosition - 108
            ' With no caption the label moves onto the box's left edge; callers pass an empty
            ' caption for every row after the first.
            If (title = "") Then
                .Left = xPosition
            End If
            .Top = newText.Top + ((newText.Height - newLabel.Height) / 2)
            .Font = newText.Font
            .BringToFront()
        End With
        newTitleLabel = New Label
        With newTitleLabel
            .AutoSize = True
            .Visible = True
            .Text = label_title
            ' The heading is centred from half the box width minus half the label's current width.
            .Left = newText.Left + ((newText.Width / 2) - (.Width / 2))
            .Top = newText.Top - 20
            .Font = newText.Font
            .BringToFront()
        End With
        With newLabelUnit
            .AutoSize = True
            .Visible = True
            .Text = unit
            .Left = newText.Left + newText.Width + 5
            .Top = newLabel.Top
            .Font = newText.Font
            .BringToFront()
        End With
        TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(newText)
        TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(newLabel)
        TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(newTitleLabel)
        TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(newLabelUnit)

    End Sub
    ''' <summary>
    ''' Splits one input definition byte into six drop-downs on a row: bits 1-0 and 3-2 as two-bit
    ''' choices, then bits 4, 5, 6 and 7 as single-bit choices. For 45, binary 00101101, the lists
    ''' select 1, 3, 0, 1, 0 and 0. The lists are named cmb &amp; controlName &amp; Index followed
    ''' by their position 1 to 6.
    ''' </summary>
    Private Sub createTabControlInDef(controlName As String, title As String, ownerTabIndex As Integer, xPosition As Integer, Index As Integer, indef As Byte, description As String)
        ' Create new label array.
        Dim newLabel As New Label
        Dim newTextInDef As New ComboBox
        ' This text box is never added to a page; it only supplies the default font that both
        ' labels copy.
        Dim newText As New TextBox

        Dim indefBYTE(7) As Byte
        Dim Bit_str As String
        ' Prefixing eight zeros and keeping the last eight characters makes the string exactly
        ' eight long, e.g. "101" becomes "00000101".
        Bit_str = "00000000" & cBIN(indef)
        Bit_str = Bit_str.Substring(Len(Bit_str) - 8, 8)

        For i = 0 To 7
            ' The order is reversed so indefBYTE(0) holds the rightmost character, the lowest bit;
            ' each character is stored as the Byte 0 or 1.
            indefBYTE(i) = Bit_str.Substring(7 - i, 1)
        Next

        Dim data_in_combo As Byte

        '-------------------------------------------
        With newLabel
            .AutoSize = True
            .Visible = True
            .Text = description
            .Left = xPosition
            ' Rows are 22 pixels apart; callers pass Index 1 to 8, so the first row sits at 32,
            ' below the headings at 15.
            .Top = Index * 22 + 10
            .Font = newText.Font
            .BringToFront()
        End With
        TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(newLabel)
        newLabel = Nothing

        '------------------------------------------------------
        newLabel = New Label
        With newLabel
            .AutoSize = True
            .Visible = True
            .Text = title
            .Left = xPosition - 65
            .Top = Index * 22 + 10
            .Font = newText.Font
            .BringToFront()
        End With
        TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(newLabel)

        '-------------------------------------------

        newTextInDef = Nothing
        newTextInDef = New ComboBox

        With newTextInDef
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
            ' Bits 1 and 0 are joined as text and read in base 2: bits 1,0 = 1,0 give "10" and
            ' select item 2, so all four items are needed.
            data_in_combo = Convert.ToInt16(indefBYTE(1) & indefBYTE(0), 2)
            .SelectedIndex = data_in_combo
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
        End With
        TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(newTextInDef)
        '-------------------------------------------

        newTextInDef = New ComboBox
        With newTextInDef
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
            ' Bits 3 and 2 select among the four items in the same way.
            .SelectedIndex = Convert.ToInt16(indefBYTE(3) & indefBYTE(2), 2)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
        End With
        TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(newTextInDef)
        '-------------------------------------------
        newTextInDef = New ComboBox
        With newTextInDef
            .Name = "cmb" & controlName & Index & "3"
            .Left = xPosition + 365
            .Top = Index * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 100

            .Items.Add(LangBufferHash("createTabControlInDef_cmb2_0"))
            .Items.Add(LangBufferHash("createTabControlInDef_cmb2_1"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            ' A single bit selects one of two items, 0 being the first.
            .SelectedIndex = indefBYTE(4)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
        End With
        TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(newTextInDef)
        '-------------------------------------------
        newTextInDef = New ComboBox
        With newTextInDef
            .Name = "cmb" & controlName & Index & "4"
            .Left = xPosition + 470
            .Top = Index * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 50
            ' These two items are fixed text rather than localized; bit 5 picks between them.
            .Items.Add("0:NO")
            .Items.Add("1:NC")
            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = indefBYTE(5)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
        End With
        TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(newTextInDef)
        '-------------------------------------------
        newTextInDef = New ComboBox
        With newTextInDef
            .Name = "cmb" & controlName & Index & "5"
            .Left = xPosition + 525
            .Top = Index * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 70

            .Items.Add(LangBufferHash("createTabControlInDef_cmb3_0"))
            .Items.Add(LangBufferHash("createTabControlInDef_cmb3_1"))

            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = indefBYTE(6)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
        End With
        TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(newTextInDef)
        '-------------------------------------------
        '-------------------------------------------

        newTextInDef = Nothing
        newTextInDef = New ComboBox

        With newTextInDef
            .Name = "cmb" & controlName & Index & "6"
            .Left = xPosition + 600
            .Top = Index * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 60

            .Items.Add(LangBufferHash("createTabControlInDef_cmb4_0"))
            .Items.Add(LangBufferHash("createTabControlInDef_cmb4_1"))

            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = indefBYTE(7)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
        End With
        TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(newTextInDef)
    End Sub

    ''' <summary>
    ''' Adds a drop-down listing the relay definitions, each prefixed with its three-digit position,
    ''' selects relValue and adds the title label to the left. If relValue is outside the list,
    ''' setting SelectedIndex throws before anything is added, and the localized error message is
    ''' shown instead.
    ''' </summary>
    Private Sub createTabControlRelDef(controlName As String, title As String, ownerTabIndex As Integer, xPosition As Integer, Index As Integer, relValue As Integer)
        ' Create new label array.
        Dim newLabel As New Label
        Dim newTextInDef As New ComboBox
        Dim newText As New TextBox
        Try
            With newTextInDef
                ' The name carries no Index, so controlName alone must be unique, e.g. cmbRELDEF5.
                .Name = "cmb" & controlName
                .Left = xPosition
                .Top = Index * 22 + 10
                .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
                .Width = 185
                .DropDownStyle = ComboBoxStyle.DropDownList

                Dim i As Integer
                Dim iters As Integer
                For i = LBound(relayDefinitions) To UBound(relayDefinitions)
                    ' iters starts at 0 and rises with i, so it matches the position: 7 gives
                    ' "0007", whose last three characters are "007". The empty slot that
                    ' getParameters leaves at the end also becomes an item, a number followed only
                    ' by the colon.
                    .Items.Add(("000" & iters).Substring(("000" & iters).Length - 3, 3) & ":" & relayDefinitions(i))
                    iters += 1
                Next
                .SelectedIndex = relValue
                .Visible = True
                .Enabled = showInputRelayParam
                .BringToFront()
            End With
            TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(newTextInDef)
            '------------------------------------------------------
            With newLabel
                .AutoSize = True
                .Visible = True
                .Text = title
                .Left = xPosition - 65
                .Top = newTextInDef.Top + ((newTextInDef.Height - newLabel.Height) / 2)
                .Font = newText.Font
                .BringToFront()
            End With
            TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(newLabel)
        Catch ex As Exception
            MsgBox(LangBufferHash("createTabControlRelDef_ex"), MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the tabs from the values loaded by getParameters, each in the order that
    ''' restoreParameters307 reads it back (the counters page stays empty on this model).
    ''' </summary>
    Private Sub initComponents()
        ' Clearing before rebuilding keeps repeated calls from stacking controls, and
        ' getParameters then reloads the lists that the builders index.
        For j As Integer = 0 To 5
            clearTabPage(TabControl1.TabPages(j))
        Next
        getParameters()
        Dim i As Integer
        ' The 31 values are matched by position to programs, programTypes and programLimits, so
        ' their order must follow the localized lists.
        Dim values() As Object = {RATIO.Value, getNthBit(OPMODE_2, 2, 3), OVERCURR.Value, EXC_POWER.Value, MAINS_LOW, MAINS_HIGH, GEN_LOW, GEN_HIGH, FR_L_STOP, FR_L_WARN, FR_H_WARN, FR_H_STOP, VOLT_HYST, HOLDOFF, OVL_TIMOUT, FUEL_TIM_OR_OPMODE_5, START_TIM, HEAT_TIM, LINE_TIM, COOL_TIM, GC_TIM, MC_TIM, HORN_TIM,
            getNthBit(OPMODE_1, 3), getNthBit(OPMODE_1, 4), getNthBit(OPMODE_1, 5), getNthBit(OPMODE_2, 0), SERV_HOURS, SERV_PER, CLK_ADJ, getNthBit(OPMODE_1, 1)}
        For i = 0 To UBound(values)
            ' i \ 25 picks the column: i = 27 goes to x 453 and, through the row wrap in
            ' createTabControl, to Top 54.
            createTabControl("pgm", programs(i), programTypes(i), 0, 200 + (i \ 25) * 253, i, CStr(values(i)))
        Next

        ' Weekly schedule: an On and an Off time per day, read back in groups of four combo boxes.
        For i = 0 To 6
            ' Row i is day i, with its On time taken from the low byte at x 50 and its Off time
            ' from the high byte at x 275.
            createTabControlWorkout("work", (i + 1) & " " & LangBufferHash("strGenOn"), 1, 50, i, WORKOUT(i).LowByte, i)
            createTabControlWorkout("work", (i + 1) & " " & LangBufferHash("strGenOff"), 1, 275, i, WORKOUT(i).HighByte, i)
        Next

        ' The heading positions come from lefts, so the heading list can have at most seven
        ' entries; desc needs eight, one per input row.
        Dim titles() As String = Split(LangBufferHash("StrParamIndef"), ",")
        Dim desc() As String = Split(LangBufferHash("strParamIndefDesc"), ",")
        Dim lefts() As Integer = {110, 240, 340, 460, 540, 600, 675}
        For i = 0 To UBound(titles)
            TabControl1.TabPages(2).Controls.Add(New Label With {.AutoSize = True, .Top = 15, .Left = lefts(i), .Text = titles(i)})
        Next
        For i = 0 To 7
            createTabControlInDef("INDEF", LangBufferHash("Prm_input_description_array_547_" & i), 2, 70, i + 1, INDEF(i), desc(i))
        Next
        titles = Split(LangBufferHash("strParamRelayDef"), ",")
        lefts = {110, 360, 610}
        For i = 0 To UBound(titles)
            TabControl1.TabPages(2).Controls.Add(New Label With {.AutoSize = True, .Top = 250, .Left = lefts(i), .Text = titles(i)})
        Next
        ' RELDEF1-2, RELDEF3-10 and RELDEF11-18 in three columns from row 12.
        For i = 0 To 17
            ' Examples: i = 1 lands at x 70, row 13; i = 9 at x 325, row 19; i = 10 at x 580, row
            ' 12. Row 12 has Top 274, below the headings at 250.
            createTabControlRelDef("RELDEF" & (i + 1), LangBufferHash("Prm_RELAY_CNF_" & i), 2, If(i < 2, 70, If(i < 10, 325, 580)), 12 + If(i < 2, i, (i - 2) Mod 8), RELAY_CNF(i))
        Next

        ' Sensor tables: resistor/value pairs, oil from 131, coolant from 143.
        Dim ohm As String = LangBufferHash("Prm_UnitOfMeasurment_ohms")
        For i = 0 To 5
            ' Only the first row gets the caption and headings; the oil value column uses type "0"
            ' on that row and "x0.1" on the others, so those raw values are shown divided by ten.
            createTabControlSensor("OIL_TBL_", If(i = 0, LangBufferHash("strOilPress"), ""), If(i = 0, LangBufferHash("lblResValue"), ""), "0", ohm, 3, 110, 131 + i, OIL_TBL(i).Resistor)
            createTabControlSensor("OIL_TBL_1", "", If(i = 0, LangBufferHash("lblOilPress"), ""), If(i = 0, "0", "x0.1"), "bar", 3, 200, 131 + i, OIL_TBL(i).Value)
        Next
        For i = 0 To 5
            ' Coolant pairs sit at x 400 and 490 with indexes 137 to 142; both of their columns
            ' use type "0", so values are shown unscaled.
            createTabControlSensor("TEMP_TBL_", If(i = 0, LangBufferHash("strCoolantTemp"), ""), If(i = 0, LangBufferHash("lblResValue"), ""), "0", ohm, 3, 400, 137 + i, TEMP_TBL(i).Resistor)
            createTabControlSensor("TEMP_TBL_2", "", If(i = 0, LangBufferHash("lblCoolantTemp"), ""), "0", "°C", 3, 490, 137 + i, TEMP_TBL(i).Value)
        Next
        TabControl1.TabPages(3).Controls.Add(New GroupBox With {.Left = 30, .Width = 290, .Height = 180})
        TabControl1.TabPages(3).Controls.Add(New GroupBox With {.Left = 330, .Width = 290, .Height = 180})

        ' Settings kept only on the PC: rows 5 and 6 are the serial letter and password on a 307m,
        ' the phone numbers and site id otherwise.
        values = {ExerStartDay, ExerDuration, getNthBit(OPMODE_2, 1), getNthBit(OPMODE_3, 0, 1), HOURS_RUN}
        ' The first five PC-only entries take rows 0 to 4 on page 5, each paired with
        ' programsOnlyPC and programTypesOnlyPC by position.
        For i = 0 To 4
            createTabControl("pgm", programsOnlyPC(i), programTypesOnlyPC(i), 5, 200, i, CStr(values(i)))
        Next
        ' A 307m supplies two values and every other device four, filling rows 5 to 6 or rows 5 to
        ' 8.
        values = If(chooseDevice = "307m", New Object() {SerialLetter, PASS.Value}, New Object() {TELNO1, TELNO2, TELNO3, SIID})
        For i = 0 To UBound(values)
            ' With txtlength 21 each box is 101 wide; i = 3, the site id, allows 21 characters and
            ' the others 16.
            createTabControl("pgm", programsOnlyPC(i + 5), programTypesOnlyPC(i + 5), 5, 200, i + 5, CStr(values(i)), 21, If(i = 3, 21, 16))
        Next
    End Sub

    ''' <summary>
    ''' An hour box (01 to 24) and a minute box (00 to 50) for one schedule time; value counts
    ''' 10-minute steps, so 75 shows 12:30.
    ''' </summary>
    Private Sub createTabControlWorkout(ByVal controlName As String, ByVal title As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal value As Integer, ByVal day_of_week As Byte)
        ' The same controlName and Index arrive twice per day, once for On and once for Off, so
        ' the two schedule columns are told apart by xPosition.
        Dim fnt As New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
        Dim cmbHour As New ComboBox With {.Name = "cmb" & controlName & Index & "2", .Left = xPosition + 85, .Top = (Index + 1) * 22 + 10, .Font = fnt, .Width = 40, .Enabled = showWeeklySchedule, .DropDownStyle = ComboBoxStyle.DropDownList}
        Dim cmbMinute As New ComboBox With {.Name = cmbHour.Name, .Left = xPosition + 130, .Top = cmbHour.Top, .Font = fnt, .Width = 40, .Enabled = showWeeklySchedule, .DropDownStyle = ComboBoxStyle.DropDownList}
        For i As Integer = 1 To 24
            cmbHour.Items.Add(Format(i, "00"))
        Next
        For i As Integer = 0 To 50 Step 10
            cmbMinute.Items.Add(Format(i, "00"))
        Next
        ' value \ 6 - 1 gives the hour index: values 6 to 149 select 01 to 24, values 0 to 5 give
        ' -1, which leaves no hour selected, and 150 or more is beyond the 24 items and throws.
        cmbHour.SelectedIndex = value \ 6 - 1
        cmbMinute.SelectedIndex = value Mod 6
        ' The day names are split again on every call; day_of_week indexes them, so the list needs
        ' seven entries.
        Dim days() As String = Split(LangBufferHash("strParamDaysArray"), ",")
        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmbHour)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmbMinute)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(New Label With {.AutoSize = True, .Text = days(day_of_week), .Left = xPosition, .Top = cmbMinute.Top + 3, .Font = fnt})
        TabControl1.TabPages(ownerTabIndex).Controls.Add(New Label With {.AutoSize = True, .Text = title, .Left = xPosition - 45, .Top = cmbMinute.Top + 3, .Font = fnt})
    End Sub

    Private Sub getLimits(ByVal controlName As String, ByVal key As String, ByVal index As Integer, ByVal dataType As String)
        ' assignLimits splits the entry at the first "_" into hex limits and data type.
        If controlName = "pgm" Or InStr(controlName, "OIL_TBL_") > 0 Or InStr(controlName, "TEMP_TBL_") > 0 Then
            ' Entries are keyed by the box Name and taken from programLimits at the same Index as
            ' the title, e.g. txtpgm4 gets programLimits(4) & "_" & its type.
            limitsByName.Item(key) = programLimits(index) & "_" & dataType
        ElseIf controlName = "pass" Then
            ' A control named pass gets the fixed text 255 as its limit part.
            limitsByName.Item(key) = 255 & "_" & dataType
        End If
    End Sub

    Private Sub getLimitsOnlyPC(ByVal controlName As String, ByVal key As String, ByVal index As Integer, ByVal dataType As String)
        ' This follows the same rule as getLimits, but fills limitsByNameOnlyPC from the PC-only
        ' limits, which textChanges consults for names containing PC.
        If controlName = "pgm" Or InStr(controlName, "OIL_TBL_") > 0 Or InStr(controlName, "TEMP_TBL_") > 0 Then
            limitsByNameOnlyPC.Item(key) = programLimitsOnlyPC(index) & "_" & dataType
        ElseIf controlName = "pass" Then
            limitsByNameOnlyPC.Item(key) = 255 & "_" & dataType
        End If
    End Sub

    ''' <summary>
    ''' Clamps currentValue to the range in limitValue ("hexStartxhexEnd_type"); "0" on bad input.
    ''' </summary>
    Private Function assignLimits(ByVal limitValue As String, ByVal currentValue As String) As String
        ' With no entry for the box, the value passes through unchanged.
        If IsNothing(limitValue) Then Return currentValue
        Dim limStart, limEnd As Integer
        ' InStr is 1-based. For "0x64_x0.1" it returns 5, the limit part "0x64" splits into hex 0
        ' and 64, and scaling by "x0.1" gives bounds 0 and 10.
        Dim index As Integer = InStr(limitValue, "_")
        Try
            If index > 0 Then
                Dim limits() As String = Split(limitValue.Substring(0, index - 1), "x")
                limStart = formatDataValue(CDbl("&H" & limits(0)), limitValue.Substring(index))
                limEnd = formatDataValue(CDbl("&H" & limits(1)), limitValue.Substring(index))
            End If
            ' currentValue is text compared numerically, so with bounds 0 and 10 the entry "12"
            ' comes back as 10. An entry without "_" leaves both bounds at 0, so any value becomes
            ' 0.
            If currentValue < limStart Then Return limStart
            If currentValue > limEnd Then Return limEnd
            Return currentValue
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Leave handler of the text boxes: clamps the value to its limits (phone numbers excepted)
    ''' and marks the parameters modified; txtpgm1 sets the decimal point of txtpgm0, 2 and 3.
    ''' </summary>
    Private Sub textChanges(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim tx As TextBox
        ' Empty text becomes 0 before clamping, so a cleared box always ends with a number.
        If sender.Text = "" Then sender.Text = 0
        Try
            ' Names containing TEL skip clamping; PC names use the PC-only limit map, all others
            ' limitsByName.
            If Not sender.Name.ToString().Contains("TEL") Then
                If sender.Name.ToString().Contains("PC") Then
                    sender.Text = assignLimits(limitsByNameOnlyPC(sender.Name), sender.Text)
                Else
                    sender.Text = assignLimits(limitsByName(sender.Name), sender.Text)
                End If
            End If
            ' The flag is set on every Leave, even when the value did not change.
            parameterModified = True
            If sender.Name.ToString().Contains("calsaat") Then parameterHoursModified = True
            ' A txtpgm1 value n of 0 to 2 sets the decimal position of the three boxes: commas are
            ' stripped and the text reformatted as a whole number, then for n above 0 a comma is
            ' inserted after n characters and the text reformatted with 3 - n decimals, e.g. n = 1
            ' turns "123" into "1,23" before the reformat.
            If sender.Name = "txtpgm1" AndAlso CInt(sender.Text) <= 2 Then
                For Each n As String In {"txtpgm0", "txtpgm2", "txtpgm3"}
                    tx = GetControl(Me, n)
                    tx.Text = FormatNumber(tx.Text.Replace(",", ""), 0)
                    If CInt(sender.Text) > 0 Then tx.Text = FormatNumber(tx.Text.Insert(CInt(sender.Text), ","), 3 - CInt(sender.Text))
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Scales a raw device value by its type: 37 with "x0.1" gives 3.7, 123 with "x50" gives 6150.
    ''' </summary>
    Private Function formatDataValue(ByVal data As Integer, ByVal dataType As String) As Double
        ' data is an Integer, so text or fractional arguments are converted first. Results are
        ' rounded to one decimal, and unknown types, including "0", return the value unchanged
        ' apart from that rounding.
        Select Case dataType
            Case "x2" : Return FormatNumber(2 * data, 1)
            Case "x10" : Return FormatNumber(10 * data, 1)
            Case "x50" : Return FormatNumber(50 * data, 1)
            Case "x0.1" : Return FormatNumber(0.1 * data, 1)
            Case "x0.2" : Return FormatNumber(0.2 * data, 1)
            Case "x0.5" : Return FormatNumber(0.5 * data, 1)
            Case Else : Return FormatNumber(data, 1)
        End Select
    End Function

    ''' <summary>
    ''' The inverse of formatDataValue: 3.7 with "x0.1" goes back to 37.
    ''' </summary>
    Private Function formatDataValueReverse(ByVal data As Double, ByVal dataType As String) As Double
        ' Results also keep one decimal, so a shown value that is not a whole multiple of the
        ' step, such as 1.3 with "x0.2", returns 6.5 rather than a whole raw value.
        Select Case dataType
            Case "x2" : Return FormatNumber(0.5 * data, 1)
            Case "x10" : Return FormatNumber(0.1 * data, 1)
            Case "x50" : Return FormatNumber(0.02 * data, 1)
            Case "x0.1" : Return FormatNumber(10 * data, 1)
            Case "x0.2" : Return FormatNumber(5 * data, 1)
            Case "x0.5" : Return FormatNumber(2 * data, 1)
            Case Else : Return FormatNumber(data, 1)
        End Select
    End Function
End Class
