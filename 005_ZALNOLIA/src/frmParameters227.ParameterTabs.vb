' Builds the parameter editor's six tab pages at run time and keeps each edited value inside its
' stored limits. initComponents clears the tabs, calls getParameters to load the caption, type,
' limit and unit lists from the language table, then calls the create routines with each device
' value. createTabControl derives a text box name from the caption and registers that name's limit
' string through getLimits or getLimitsOnlyPC. When a box loses focus, textChanges looks the limit
' string up by the same name and clamps the entry through assignLimits. formatDataValue and
' formatDataValueReverse convert between raw device numbers and display values for the same type
' codes.
Option Explicit On

Imports Microsoft.VisualBasic
Partial Public Class frmParameters227
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every create routine adds to TabPages(0) through TabPages(5) by fixed index, so the control
    ''' must already hold six pages before initComponents runs.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl

#Region "Create Tab control parameters"

    ''' <summary>
    ''' Adds one read-only row: the value label, a bold title label 150 px to its left and a bold
    ''' unit label just after it. Rows are 14 px apart, so index 5 sits at Top 80.
    ''' </summary>
    Private Sub createTabControlCounters(ByVal ownerTabIndex As Integer, ByVal controlName As String, ByVal title As String, ByVal value As String, ByVal index As Integer, ByVal xPosition As Integer, ByVal unit As String)
        Dim labelName As New Label
        Dim labelUnit As New Label
        Dim text As New Label

        With text
            ' Named "txt" & controlName & index, the same prefix as editable boxes, so GetControl
            ' lookups must not confuse the two.
            .Name = "txt" & controlName & index
            .Text = value
            .AutoSize = True
            .Left = xPosition
            .Top = index * 14 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .ForeColor = Color.Black
        End With

        With labelName
            .AutoSize = True
            .Visible = True
            .Text = title.Trim
            .Left = xPosition - 150
            ' labelName is not yet on a page here, so the centring uses its default height.
            .Top = text.Top + ((text.Height - labelName.Height) / 2)
            .Font = text.Font
            .BringToFront()
            .AutoSize = True
            .Font = New Font("Arial", 10, FontStyle.Bold, GraphicsUnit.Pixel)
            .ForeColor = Color.DarkBlue
        End With

        With labelUnit
            .AutoSize = True
            .Visible = True
            .Text = unit
            ' text.Width is only the AutoSize result at this point if the label has measured
            ' itself before being parented; the unit is placed from whatever width it reports now.
            .Left = text.Left + text.Width + 5
            .Top = labelName.Top
            .Font = text.Font
            .Font = New Font("Arial", 10, FontStyle.Bold, GraphicsUnit.Pixel)
            .ForeColor = Color.DarkBlue
            .BringToFront()
        End With


        ' Added in value, title, unit order; the value label is named so it can be found later,
        ' while the two other labels are unnamed.
        TabControl1.TabPages(ownerTabIndex).Controls.Add(text)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(labelName)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(labelUnit)
    End Sub

    ''' <summary>
    ''' Draws one time of day as an hour combo and a ten-minute combo, plus a day label and a title.
    ''' value packs hour*6 + minutes/10, so 75 shows hour "12" (75\6-1 = 11) and minute "30" (75 Mod
    ''' 6 = 3).
    ''' </summary>
    Private Sub createTabControlWorkout(ByVal controlName As String, ByVal title As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal value As Integer, ByVal day_of_week As Byte)
        Dim label1 As New Label
        Dim combo1 As New ComboBox
        Dim text1 As New TextBox
        Dim combo2 As New ComboBox

        ' Create Combo - Hours
        Dim i As Integer
        combo1 = New ComboBox
        With combo1
            ' initComponents calls this twice per day with the same controlName and Index, so the
            ' On and Off combos share these names.
            .Name = "cmb" & controlName & Index & "1"
            .Left = xPosition + 85
            .Top = ((Index + 1) * 22) + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 40
            .Enabled = showWeeklySchedule
            For i = 1 To 24
                ' Prefixing "00" and keeping the last two characters zero-pads the item: i = 5
                ' gives "005" then "05", i = 12 gives "0012" then "12".
                Dim itemLabel As String = "00" & i
                .Items.Add(itemLabel.Substring(itemLabel.Length - 2))
            Next
            .DropDownStyle = ComboBoxStyle.DropDownList
            ' Items run from "01" to "24", so value 0 gives index -1 (no selection), and values of
            ' 150 or more exceed the list and throw.
            .SelectedIndex = (value \ 6) - 1
            .Visible = True
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(combo1)

        ' Create Combo - minutes
        combo2 = New ComboBox
        With combo2
            .Name = "cmb" & controlName & Index & "2"
            .Left = xPosition + 130
            .Top = ((Index + 1) * 22) + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 40
            .Enabled = showWeeklySchedule
            For i = 0 To 50 Step 10
                Dim itemLabel As String = "00" & i
                .Items.Add(itemLabel.Substring(itemLabel.Length - 2))
            Next
            .DropDownStyle = ComboBoxStyle.DropDownList
            ' Items are 00, 10, 20, 30, 40 and 50, so the remainder 0-5 always matches an item.
            .SelectedIndex = value Mod 6
            .Visible = True
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(combo2)

        ' Create Label
        Dim DaysArray() As String = Split(LangBufferHash.Item("strParamDaysArray1"), ",")
        With label1
            .AutoSize = True
            .Visible = True
            .Text = DaysArray(day_of_week)
            .Left = xPosition
            ' Centres the label against the combo row; label1 has no parent yet, so its default
            ' height is used.
            .Top = (combo2.Top + ((combo2.Height - label1.Height) / 2))
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(label1)

        ' Create Label 
        label1 = Nothing
        label1 = New Label
        With label1
            .AutoSize = True
            .Visible = True
            .Text = title
            .Left = xPosition - 45
            .Top = (combo2.Top + ((combo2.Height - label1.Height) / 2))
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(label1)

    End Sub

#End Region


#Region "Assignment of limits to parameter values"

    ''' <summary>
    ''' Registers the limit string for a text box under its name in limitsByName, as
    ''' programLimits(index) &amp; "_" &amp; dataType. assignLimits later parses this as "minHex x
    ''' maxHex _ type". INDEF and RELDEF leave the table unchanged, so such keys have no entry from
    ''' here.
    ''' </summary>
    Private Sub getLimits(ByVal controlName As String, ByVal key As String, ByVal index As Integer, ByVal dataType As String)
        If controlName = "pgm" Then
            limitsByName.Item(key) = programLimits(index) & "_" & dataType
        ElseIf InStr(controlName, "OIL_TBL_") > 0 Or InStr(controlName, "TEMP_TBL_") > 0 Then
            limitsByName.Item(key) = programLimits(index) & "_" & dataType
        ElseIf controlName = "pass" Then
            ' A fixed range 0 to FF, giving "0xFF_" plus the type, so with type "0" the limits are
            ' 0 and 255.
            limitsByName.Item(key) = "0x" & Hex(255) & "_" & dataType
        ElseIf controlName = "INDEF" Then

        ElseIf controlName = "RELDEF" Then

        End If
    End Sub

    ''' <summary>
    ''' Same as getLimits, but fills limitsByNameOnlyPC from programLimitsOnlyPC, the table that
    ''' textChanges uses for names containing "PC".
    ''' </summary>
    Private Sub getLimitsOnlyPC(ByVal controlName As String, ByVal key As String, ByVal index As Integer, ByVal dataType As String)
        If controlName = "pgm" Then
            limitsByNameOnlyPC.Item(key) = programLimitsOnlyPC(index) & "_" & dataType
        ElseIf InStr(controlName, "OIL_TBL_") > 0 Or InStr(controlName, "TEMP_TBL_") > 0 Then
            limitsByNameOnlyPC.Item(key) = programLimitsOnlyPC(index) & "_" & dataType
        ElseIf controlName = "pass" Then
            limitsByNameOnlyPC.Item(key) = "0x" & Hex(255) & "_" & dataType
        ElseIf controlName = "INDEF" Then

        ElseIf controlName = "RELDEF" Then

        End If
    End Sub

    ''' <summary>
    ''' Parses a limit string such as "0xFF_0" and clamps currentValue to it. The text after "_" is
    ''' the type, and the text before it is split on "x" into hex minimum and maximum, each scaled
    ''' by formatDataValue. With "0xFF_0", "300" returns 255 and "-4" returns 0. A non-numeric
    ''' currentValue makes CDbl throw and the function returns 0.
    ''' </summary>
    Private Function assignLimits(ByVal limitValue As String, ByVal currentValue As String) As String
        Dim limitMax, limitMin As Double

        ' InStr is 1-based, so for "0xFF_0" this is 5: Substring(5) gives the type "0" and
        ' Substring(0, 4) gives "0xFF".
        Dim dataType As Integer = InStr(limitValue, "_")

        ' Check if has limits
        If Not IsNothing(limitValue) Then
            Try
                ' If it has data length
                If dataType > 0 Then
                    ' Get the limit data type
                    Dim type As String = limitValue.Substring(dataType, limitValue.Length - dataType)

                    ' Splitting "0xFF" on "x" yields "0" and "FF"; the leading "0x" is what makes
                    ' limits(0) the minimum.
                    Dim limits() As String = Split(limitValue.Substring(0, dataType - 1), "x")

                    ' Convert the values from Hex to numbers
                    limitMin = formatDataValue(CDbl("&H" & limits(0)), type)
                    ' Both bounds go through the same multiplier as the displayed value, so
                    ' "0x64_x0.1" compares against 0 and 10.0, not 100.
                    limitMax = formatDataValue(CDbl("&H" & limits(1)), type)
                End If

                ' Check if the value is between the range of max and min
                If CDbl(currentValue) < limitMin Then
                    ' if parameter is less then minimum.. assign the minimum
                    Return limitMin
                Else
                    If CDbl(currentValue) > limitMax Then
                        'if parameter is more then maximum.. assign the maximum
                        Return limitMax
                    Else
                        ' Within range the caller's text comes back unchanged, so its formatting
                        ' is kept.
                        Return currentValue
                    End If
                End If

            Catch

                ' Any parse failure, including a limit string without two hex parts, resets the
                ' box to 0.
                Return 0
            End Try
        Else
            'if parameter has no limits.. assign the value entered by user
            Return currentValue

        End If

    End Function

#End Region

#Region "Item Changed"

    ''' <summary>
    ''' Leave handler shared by every text box from createTabControl and createTabControlSensor. It
    ''' clamps the text to the limit registered under the box name, raises the modified flags, and
    ''' reformats related boxes when the display mode or one special field changes. All exceptions
    ''' are swallowed, so a failing step leaves the text as it was set just before.
    ''' </summary>
    Private Sub textChanges(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim txtBox As New TextBox

        ' An empty box becomes "0" so that the CDbl in assignLimits has a number to parse.
        If sender.Text = "" Then
            sender.Text = 0
        End If

        Try
            ' assignment of limit values
            If Not sender.Name.ToString.Contains("TEL") Then
                If sender.Name.ToString.Contains("PC") Then
                    sender.Text = assignLimits(limitsByNameOnlyPC.Item(sender.Name), sender.Text)
                Else
                    sender.Text = assignLimits(limitsByName.Item(sender.Name), sender.Text)
                End If
            End If

            parameterModified = True
            ' Only boxes created from a title containing "@" carry "calsaat", so only they set
            ' parameterHoursModified.
            If sender.Name.ToString.Contains("calsaat") Then
                parameterHoursModified = True
            End If

            ' Special formating of the value 
            If sender.name = "txtpgm1" Then
                Select Case CInt(sender.text)
                    Case 0
                        txtBox = GetControl(Me, "txtpgm0")
                        ' Each branch first strips commas and reformats with no decimals, so
                        ' switching modes repeatedly does not stack separators.
                        txtBox.Text = FormatNumber(txtBox.Text.Replace(",", ""), 0)
                        txtBox = GetControl(Me, "txtpgm2")
                        txtBox.Text = FormatNumber(txtBox.Text.Replace(",", ""), 0)
                        txtBox = GetControl(Me, "txtpgm3")
                        txtBox.Text = FormatNumber(txtBox.Text.Replace(",", ""), 0)
                    Case 1
                        txtBox = GetControl(Me, "txtpgm0")
                        txtBox.Text = FormatNumber(txtBox.Text.Replace(",", ""), 0)
                        ' "230" becomes "2,30" before FormatNumber; whether the comma reads as a
                        ' decimal or group separator depends on the current culture.
                        txtBox.Text = FormatNumber(txtBox.Text.Insert(1, ","), 2)
                        txtBox = GetControl(Me, "txtpgm2")
                        txtBox.Text = FormatNumber(txtBox.Text.Replace(",", ""), 0)
                        txtBox.Text = FormatNumber(txtBox.Text.Insert(1, ","), 2)
                        txtBox = GetControl(Me, "txtpgm3")
                        txtBox.Text = FormatNumber(txtBox.Text.Replace(",", ""), 0)
                        txtBox.Text = FormatNumber(txtBox.Text.Insert(1, ","), 2)

                    Case 2
                        txtBox = GetControl(Me, "txtpgm0")
                        txtBox.Text = FormatNumber(txtBox.Text.Replace(",", ""), 0)
                        ' PadLeft(2) keeps a one-digit value long enough for Insert(2): "5"
                        ' becomes "05" then "05,".
                        txtBox.Text = FormatNumber(txtBox.Text.PadLeft(2, "0"c).Insert(2, ","), 1)
                        txtBox = GetControl(Me, "txtpgm2")
                        txtBox.Text = FormatNumber(txtBox.Text.Replace(",", ""), 0)
                        txtBox.Text = FormatNumber(txtBox.Text.PadLeft(2, "0"c).Insert(2, ","), 1)
                        txtBox = GetControl(Me, "txtpgm3")
                        txtBox.Text = FormatNumber(txtBox.Text.Replace(",", ""), 0)
                        txtBox.Text = FormatNumber(txtBox.Text.PadLeft(2, "0"c).Insert(2, ","), 1)
                End Select

            ElseIf sender.name = "txtpgm53" Then
                ' txtpgm53 is reformatted with commas and dots removed, so it shows as a plain
                ' whole number.
                txtBox = GetControl(Me, "txtpgm53")
                txtBox.Text = FormatNumber(txtBox.Text.Replace(",", ""), 0)
                txtBox.Text = FormatNumber(txtBox.Text.Replace(".", ""), 0)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Leave handler variant that requires an Int32 entry before clamping with the PC-only limit
    ''' table. A non-integer such as "12.5" throws in Convert.ToInt32, the exception is swallowed,
    ''' and the text stays unclamped with parameterModified unchanged.
    ''' </summary>
    Private Sub textChangesID(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim txtBox As New TextBox

        Dim value As Integer
        Dim dataControlID As Integer = 0
        Dim maxValue As Integer = 65535


        ' An empty box becomes "0" before conversion, so it passes the Int32 check.
        If sender.Text = "" Then
            sender.Text = 0
        End If

        Try
            value = Convert.ToInt32(sender.Text)
            ' assignment of limit values
            sender.Text = assignLimits(limitsByNameOnlyPC.Item(sender.Name), sender.Text)
            parameterModified = True

            txtBox.Text = FormatNumber(txtBox.Text.Replace(".", ""), 0)
        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "Format data values"
    ''' <summary>
    ''' Converts a raw device number into its display value by the type code: "x0.1" turns 235 into
    ''' 23.5 and "x50" turns 4 into 200. Unknown codes, including an empty one, use 1. The result is
    ''' rounded to one decimal by FormatNumber, and that string is converted back to Double under
    ''' the current culture.
    ''' </summary>
    Private Function formatDataValue(ByVal data As Integer, ByVal dataType As String) As Double
        Dim multiplier As Double = 1
        Select Case dataType
            Case "0"
                multiplier = 1
            Case "x2"
                multiplier = 2
            Case "x10"
                multiplier = 10
            Case "x50"
                multiplier = 50
            Case "x0.1"
                multiplier = 0.1
            Case "x0.2"
                multiplier = 0.2
            Case "x0.5"
                multiplier = 0.5
            Case Else
                multiplier = 1
        End Select
        Return FormatNumber(multiplier * data, 1)
    End Function

    ''' <summary>
    ''' Inverse of formatDataValue for the same codes, turning a display value back into a raw
    ''' number: 23.5 with "x0.1" gives 235, and 200 with "x50" gives 4.
    ''' </summary>
    Private Function formatDataValueReverse(ByVal data As Double, ByVal dataType As String) As Double
        Dim multiplier As Double = 1
        Select Case dataType
            Case "0"
                multiplier = 1
            Case "x2"
                multiplier = 1 / 2
            Case "x10"
                multiplier = 1 / 10
            Case "x50"
                multiplier = 1 / 50
            Case "x0.1"
                multiplier = 1 / 0.1
            Case "x0.2"
                multiplier = 1 / 0.2
            Case "x0.5"
                multiplier = 1 / 0.5
            Case Else
                multiplier = 1
        End Select
        Return FormatNumber(multiplier * data, 1)
    End Function

    ''' <summary>
    ''' Returns the unit text chosen by the value from hiByte(data). Units 0-7 and 14 are fixed
    ''' symbols, units 8-11 and 13 come from the language table, and 12, 15 and any other value give
    ''' an empty string.
    ''' </summary>
    Private Function formatDataUnit(ByVal data As Integer) As String
        Dim unit As Integer

        unit = hiByte(data)
        formatDataUnit = ""

        Select Case unit
            Case 0 '"Volts"
                formatDataUnit = "V"
            Case 1 'Amper"
                formatDataUnit = "A"
            Case 2 'Herz"
                formatDataUnit = "Hz"
            Case 3 'Bar"
                formatDataUnit = "bar"
            Case 4 'gradC"
                formatDataUnit = "°C"
            Case 5 'Percent"
                formatDataUnit = "%"
            Case 6 'rpm"
                formatDataUnit = "rpm"
            Case 7 'Kilowatte"
                formatDataUnit = "KW"
            Case 8
                formatDataUnit = LangBufferHash.Item("Prm_UnitOfMeasurment_sec")
            Case 9
                formatDataUnit = LangBufferHash.Item("Prm_UnitOfMeasurment_min")
            Case 10
                formatDataUnit = LangBufferHash.Item("Prm_UnitOfMeasurment_hour")
            Case 11
                formatDataUnit = LangBufferHash.Item("Prm_UnitOfMeasurment_day")
            Case 12
                formatDataUnit = ""
            Case 13
                formatDataUnit = LangBufferHash.Item("Prm_UnitOfMeasurment_ohms")
            Case 14
                formatDataUnit = "°"
            Case 15
                formatDataUnit = ""
        End Select
        'No need of "lower\upper byte" because have no more parameters in each unit class

        Return formatDataUnit
    End Function

#End Region

    ''' <summary>
    ''' Loads this model's lists from the language table; the 527 family (527, 537) has its own
    ''' limits, relay definitions and units. Each list keeps one empty entry at its end.
    ''' </summary>
    Private Sub getParameters()
        ' Devices "527" and "537" take the 527 limit, relay definition and unit lists; every other
        ' device, "307m" included, takes the 307 lists.
        Dim is527 As Boolean = chooseDevice = "527" Or chooseDevice = "537"
        ' Each language entry is a comma list; appending "," makes Split return one trailing empty
        ' element, so "a,b" yields three elements. createTabControlRelDef stops one short of
        ' UBound for this reason.
        programs = Split(LangBufferHash("programs_227") & ",", ",")
        programTypes = Split(LangBufferHash("programtypesStr_227") & ",", ",")
        programLimits = Split(LangBufferHash(If(is527, "programlimitsStr527_227", "programlimitsStr307_227")) & ",", ",")
        generalCounters = Split(LangBufferHash("generalcounters_227") & ",", ",")
        relayDefinitions = Split(LangBufferHash(If(is527, "reldef_227", "reldef_307_227")) & ",", ",")
        programUnits = Split(LangBufferHash(If(is527, "units_227", "units_307_227")) & ",", ",")
        programsOnlyPC = Split(LangBufferHash("programs_OnlyPC_227") & ",", ",")
        programTypesOnlyPC = Split(LangBufferHash("programtypesOnlyPCStr_227") & ",", ",")
        programLimitsOnlyPC = Split(LangBufferHash("programlimitsOnlyPCStr_227") & ",", ",")
        programUnitsOnlyPC = Split(LangBufferHash("units_OnlyPC_227") & ",", ",")
    End Sub

    ''' <summary>
    ''' Rebuilds the six tabs from the values loaded by getParameters, each in the order that
    ''' restoreParameters307 reads it back.
    ''' </summary>
    Private Sub initComponents()
        ' Empties all six pages first, so calling initComponents again rebuilds the tabs instead
        ' of stacking duplicate controls.
        For j As Integer = 0 To 5
            clearTabPage(TabControl1.TabPages(j))
        Next
        getParameters()
        Dim i As Integer
        ' Thirty-seven values for tab 0, matched by position to programs, programTypes,
        ' programLimits and programUnits; reordering this array shifts every caption, limit and
        ' unit.
        Dim values() As Object = {RATIO.Value, getNthBit(OPMODE_2, 2, 3), OVERCURR.Value, EXC_POWER.Value, GEN_LOW, GEN_HIGH, FR_L_STOP, FR_L_WARN, FR_H_WARN, FR_H_STOP, BAT_LOW, BAT_WARN, BAT_STOP, OIL_WARN, OIL_STOP, TEMP_WARN, TEMP_STOP, OIL_SENSOR, TEMP_SENSOR, VOLT_HYST, HEAT_TEMP, HOLDOFF, OVL_TIMOUT,
            PREH_TIM, START_TIM, ST_WT_TIM, HEAT_TIM, COOL_TIM, STOP_TIM, STARTS, HORN_TIM, getNthBit(OPMODE_1, 0), getNthBit(OPMODE_1, 2), getNthBit(OPMODE_2, 0), SERV_HOURS, SERV_PER, getNthBit(OPMODE_1, 1)}
        For i = 0 To UBound(values)
            ' Indices 0-24 fill the first column at x 200 and 25-36 the second at x 453;
            ' createTabControl's Index Mod 25 sends index 25 back to the top row.
            createTabControl("pgm", programs(i), programTypes(i), 0, 200 + (i \ 25) * 253, i, CStr(values(i)))
        Next

        ' Weekly schedule: an On and an Off time per day, read back in groups of four combo boxes.
        For i = 0 To 6
            ' The On combos use the low byte of each day's word at x 50 and the Off combos use the
            ' high byte at x 275, both on tab 1, one row per day.
            createTabControlWorkout("work", (i + 1) & " " & LangBufferHash("strGenOn"), 1, 50, i, WORKOUT(i).LowByte, i)
            createTabControlWorkout("work", (i + 1) & " " & LangBufferHash("strGenOff"), 1, 275, i, WORKOUT(i).HighByte, i)
        Next

        Dim titles() As String = Split(LangBufferHash("StrParamIndef"), ",")
        Dim desc() As String = Split(LangBufferHash("strParamIndefDesc"), ",")
        ' Column x positions for the input definition headings; more than seven headings in the
        ' language entry would run past this array.
        Dim lefts() As Integer = {110, 240, 340, 460, 540, 600, 675}
        For i = 0 To UBound(titles)
            TabControl1.TabPages(2).Controls.Add(New Label With {.AutoSize = True, .Top = 15, .Left = lefts(i), .Text = titles(i)})
        Next
        For i = 0 To 7
            ' Eight inputs on rows 1-8 (Top 32 to 186), below the headings at Top 15; desc(i) must
            ' exist for each of them.
            createTabControlInDef("INDEF", LangBufferHash("Prm_input_description_array_547_" & i), 2, 70, i + 1, INDEF(i), desc(i))
        Next
        titles = Split(LangBufferHash("strParamRelayDef"), ",")
        lefts = {110, 360, 610}
        For i = 0 To UBound(titles)
            TabControl1.TabPages(2).Controls.Add(New Label With {.AutoSize = True, .Top = 250, .Left = lefts(i), .Text = titles(i)})
        Next
        ' RELDEF1-2, RELDEF3-10 and RELDEF11-18 in three columns from row 12.
        For i = 0 To 17
            ' Example: i = 10 is RELDEF11 at x 580, row 12 + (10-2) Mod 8 = 12, so Top 274, just
            ' under the headings at 250.
            createTabControlRelDef("RELDEF" & (i + 1), LangBufferHash("Prm_RELAY_CNF_" & i), 2, If(i < 2, 70, If(i < 10, 325, 580)), 12 + If(i < 2, i, (i - 2) Mod 8), RELAY_CNF(i))
        Next

        ' Sensor tables: resistor/value pairs, oil from 131, coolant from 143.
        Dim ohm As String = LangBufferHash("Prm_UnitOfMeasurment_ohms")
        For i = 0 To 5
            ' Oil rows use Index 131-136. Row 0 carries the table title and column heading, and
            ' the other rows pass empty texts so only the boxes repeat.
            createTabControlSensor("OIL_TBL_", If(i = 0, LangBufferHash("strOilPress"), ""), If(i = 0, LangBufferHash("lblResValue"), ""), "0", ohm, 3, 110, 131 + i, OIL_TBL(i).Resistor)
            ' The first oil value row uses type "0" and the rest "x0.1", so raw 35 shows as 35.0
            ' in row 0 and 3.5 below it.
            createTabControlSensor("OIL_TBL_1", "", If(i = 0, LangBufferHash("lblOilPress"), ""), If(i = 0, "0", "x0.1"), "bar", 3, 200, 131 + i, OIL_TBL(i).Value)
        Next
        For i = 0 To 5
            ' Coolant Index 137-142 gives (137-131) Mod 6 = 0, so these rows line up with the oil
            ' rows while sitting at x 400 and 490.
            createTabControlSensor("TEMP_TBL_", If(i = 0, LangBufferHash("strCoolantTemp"), ""), If(i = 0, LangBufferHash("lblResValue"), ""), "0", ohm, 3, 400, 137 + i, TEMP_TBL(i).Resistor)
            createTabControlSensor("TEMP_TBL_2", "", If(i = 0, LangBufferHash("lblCoolantTemp"), ""), "0", "°C", 3, 490, 137 + i, TEMP_TBL(i).Value)
        Next
        ' Two frames behind the oil and coolant tables; the default Top of 0 places them at the
        ' top of the page.
        TabControl1.TabPages(3).Controls.Add(New GroupBox With {.Left = 30, .Width = 290, .Height = 180})
        TabControl1.TabPages(3).Controls.Add(New GroupBox With {.Left = 330, .Width = 290, .Height = 180})

        ' Counters, then the journal from the newest entry LAST_JR backwards.
        Dim cnt As String = LangBufferHash("Prm_Initialize_Counter")
        ' Five counters on tab 4, rows 0-4; SERV_TIME is shown with two decimals and the others as
        ' stored.
        values = {SERV_ENG, FormatNumber(SERV_TIME, 2), ENG_CRANK, GEN_RUN, GEN_LOAD}
        For i = 0 To 4
            createTabControlCounters(4, cnt & i, generalCounters(i), values(i), i, 155, If(i = 0, LangBufferHash("Prm_UnitOfMeasurment_Hours"), If(i = 1, LangBufferHash("Prm_UnitOfMeasurment_day"), "")))
        Next
        journalCount = 11
        For i = 0 To journalCount
            ' Walks the ring of twelve journal entries from LAST_JR backwards: with LAST_JR = 3, i
            ' = 0..3 reads entries 3..0 and i = 4 wraps to 11.
            With JOURNALS((LAST_JR - i + journalCount + 1) Mod (journalCount + 1))
                ' Journal rows follow the counters as rows 5-16 and take names cnt & 5 through cnt
                ' & 16.
                createTabControlCounters(4, cnt & (i + 5), LangBufferHash("Prm_UnitOfMeasurment_Journal") & (i + 1), .Day & "." & .Month & "." & .Year & "           " & .Hour & ":" & .Minute & "." & .Second & "          " & .Type & If(.Definition <> Nothing, " " & Trim(.Definition), ""), i + 5, 155, "")
            End With
        Next

        ' Settings kept only on the PC: rows 5 and 6 are the serial letter and password on a 307m,
        ' the phone numbers and site id otherwise.
        values = {ExerStartDay, ExerDuration, getNthBit(OPMODE_2, 1), getNthBit(OPMODE_3, 0, 1), HOURS_RUN}
        For i = 0 To 4
            ' The first five PC-only settings go to tab 5 rows 0-4 and use limitsByNameOnlyPC when
            ' their caption contains "PC".
            createTabControl("pgm", programsOnlyPC(i), programTypesOnlyPC(i), 5, 200, i, CStr(values(i)))
        Next
        values = If(chooseDevice = "307m", New Object() {SerialLetter, PASS.Value}, New Object() {TELNO1, TELNO2, TELNO3, SIID})
        For i = 0 To UBound(values)
            ' Rows from 5 use width 101 (80 + 21); MaxLength is 21 for the fourth value and 16
            ' otherwise, so a 307m's two rows both get 16.
            createTabControl("pgm", programsOnlyPC(i + 5), programTypesOnlyPC(i + 5), 5, 200, i + 5, CStr(values(i)), 21, If(i = 3, 21, 16))
        Next
        ' Serial letter and password, read back by the validator pass of restoreParameters307.
        Dim txtSerial As New TextBoxValidate.TextBoxValidator With {.Name = "txtPCpgm", .Text = Chr(SerialLetter), .Left = 200, .Top = 230, .Width = 15, .MaxLength = 1, .Enabled = showPGMParam, .ErrorBackColor = Color.Red, .ErrorForeColor = Color.White, .Validation = "^[A-Za-z0-9]"}
        ' The pattern accepts whole numbers from 0 to 65535, the range of an unsigned 16-bit
        ' value. Both validators share the name "txtPCpgm".
        Dim txtPass As New TextBoxValidate.TextBoxValidator With {.Name = "txtPCpgm", .Text = PASS.Value.ToString(), .Left = 215, .Top = 230, .Width = 40, .MaxLength = 5, .Enabled = showPGMParam, .ErrorBackColor = Color.Red, .ErrorForeColor = Color.White, .Validation = "^([0-5]?\d?\d?\d?\d|6[0-4]\d\d\d|65[0-4]\d\d|655[0-2]\d|6553[0-5])$"}
        TabControl1.TabPages(5).Controls.Add(New Label With {.AutoSize = True, .Left = 25, .Top = 230, .Text = LangBufferHash("prm_labelTitle_Text")})
        TabControl1.TabPages(5).Controls.Add(txtSerial)
        TabControl1.TabPages(5).Controls.Add(txtPass)
    End Sub

    ''' <summary>
    ''' A text box with its name and unit labels. The box name tells textChanges which limits
    ''' apply: txtcalsaat (hours, title with "@"), txtTELPC (phone number), txtPC (PC only), txt.
    ''' </summary>
    Private Sub createTabControl(ByVal controlName As String, ByVal title As String, ByVal typeData As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal byteValue As String, Optional ByVal txtlength As Integer = 0, Optional ByVal paramLength As Integer = 0)
        Dim fnt As New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
        Dim txtBox As New TextBox With {.Left = xPosition, .Top = (Index Mod 25) * 22 + 10, .Font = fnt, .Width = 40, .TextAlign = HorizontalAlignment.Right}
        If title.Contains("@") Then
            txtBox.Name = "txtcalsaat" & controlName & Index
            ' Both this branch and the final Else scale byteValue by typeData, so they need an
            ' integer string; the TEL and SITE branches show the text as given.
            txtBox.Text = formatDataValue(CInt(byteValue), typeData)
        ElseIf title.Contains("PC") And title.Contains(":TEL") Then
            txtBox.Name = "txtTELPC" & controlName & Index
            txtBox.Text = byteValue
        ElseIf title.Contains("PC") And title.Contains(":SITE") Then
            txtBox.Name = "txtPC" & controlName & Index
            txtBox.Text = byteValue
        Else
            ' A caption containing "PC" but not "TEL" gets the txtPC prefix, which routes
            ' textChanges to the PC-only limit table.
            txtBox.Name = If(title.Contains("PC") And Not title.Contains("TEL"), "txtPC", "txt") & controlName & Index
            txtBox.Text = formatDataValue(CInt(byteValue), typeData)
        End If
        If title.Contains("PC") Then
            getLimitsOnlyPC(controlName, txtBox.Name, Index, typeData)
        Else
            getLimits(controlName, txtBox.Name, Index, typeData)
        End If
        AddHandler txtBox.Leave, AddressOf textChanges
        If txtlength > 0 And paramLength > 0 Then
            ' Only calls that pass both optional lengths widen the box beyond 40 px and cap its
            ' length.
            txtBox.Width = 80 + txtlength
            txtBox.MaxLength = paramLength
        End If
        txtBox.Enabled = (controlName = "pgm" And showPGMParam) Or (controlName = "con" And showFactoryParam) Or (controlName = "op_mode" And showOperatingParam)
        Dim lblName As New Label With {.AutoSize = True, .Text = title, .Left = xPosition - 175, .Top = txtBox.Top + 3, .Font = fnt}
        ' Units are indexed by the same Index as the caption, so the unit list must have at least
        ' as many entries as the caption list.
        Dim lblUnit As New Label With {.AutoSize = True, .Text = If(title.Contains("PC"), programUnitsOnlyPC(Index), programUnits(Index)), .Left = txtBox.Left + txtBox.Width + 5, .Top = lblName.Top, .Font = fnt}
        ' Volt and bar values are always shown with one decimal, even when the type code is "0".
        If lblUnit.Text = "bar" Or lblUnit.Text = "V" Then txtBox.Text = FormatNumber(txtBox.Text, 1)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(txtBox)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblName)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblUnit)
    End Sub

    ''' <summary>
    ''' One box of a sensor table (Index 131 upwards, six rows per table) with its title, column
    ''' heading and unit.
    ''' </summary>
    Private Sub createTabControlSensor(ByVal controlName As String, ByVal title As String, ByVal label_title As String, ByVal typeData As String, ByVal unit As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal strValue As String, Optional ByVal Only As String = "")
        Dim fnt As New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
        xPosition += 40
        ' Int(Trim(strValue)) drops any fractional part before scaling, and a non-numeric string
        ' throws here before the box is added.
        Dim txtBox As New TextBox With {.Name = "txt" & controlName & Index, .Text = formatDataValue(Int(Trim(strValue)), typeData), .Left = xPosition, .Top = ((Index - 131) Mod 6) * 22 + 32, .Font = fnt, .Width = 40, .TextAlign = HorizontalAlignment.Right, .Enabled = showSensorParam}
        AddHandler txtBox.Leave, AddressOf textChanges
        TabControl1.TabPages(ownerTabIndex).Controls.Add(txtBox)
        ' A titled row places its title 108 px left of the box; an empty title keeps Left at the
        ' box position with no text.
        TabControl1.TabPages(ownerTabIndex).Controls.Add(New Label With {.AutoSize = True, .Text = title, .Left = If(title = "", xPosition, xPosition - 108), .Top = txtBox.Top + 3, .Font = fnt})
        TabControl1.TabPages(ownerTabIndex).Controls.Add(New Label With {.AutoSize = True, .Text = label_title, .Left = txtBox.Left, .Top = txtBox.Top - 20, .Font = fnt})
        TabControl1.TabPages(ownerTabIndex).Controls.Add(New Label With {.AutoSize = True, .Text = unit, .Left = txtBox.Left + txtBox.Width + 5, .Top = txtBox.Top + 3, .Font = fnt})
    End Sub

    ''' <summary>
    ''' One input definition: six combo boxes for the bit fields of the INDEF byte (bits 1-0, 3-2,
    ''' 4, 5, 6 and 7), read back in this order by restoreParameters307.
    ''' </summary>
    Private Sub createTabControlInDef(ByVal controlName As String, ByVal title As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal indef As Byte, ByVal description As String)
        Dim fnt As New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
        Dim bits As String = Strings.Right("00000000" & cBIN(indef), 8)
        Dim top As Integer = Index * 22 + 10
        TabControl1.TabPages(ownerTabIndex).Controls.Add(New Label With {.AutoSize = True, .Text = description, .Left = xPosition, .Top = top})
        TabControl1.TabPages(ownerTabIndex).Controls.Add(New Label With {.AutoSize = True, .Text = title, .Left = xPosition - 65, .Top = top})
        Dim lefts() As Integer = {140, 235, 365, 470, 525, 600}
        Dim widths() As Integer = {90, 125, 100, 50, 70, 60}
        ' A Nothing entry marks the field that uses the fixed NO/NC pair instead of language text.
        Dim keys()() As String = {New String() {"cmb0", "cmb1", "cmb2", "cmb3"}, New String() {"cmb1_0", "cmb1_1", "cmb1_2", "cmb1_3"}, New String() {"cmb2_0", "cmb2_1"}, Nothing, New String() {"cmb3_0", "cmb3_1"}, New String() {"cmb4_0", "cmb4_1"}}
        Dim fields() As String = {bits.Substring(6, 2), bits.Substring(4, 2), bits.Substring(3, 1), bits.Substring(2, 1), bits.Substring(1, 1), bits.Substring(0, 1)}
        For k As Integer = 0 To 5
            ' Names run "cmbINDEF" & Index & 1..6, so input 1 gives cmbINDEF11 through cmbINDEF16.
            Dim cmb As New ComboBox With {.Name = "cmb" & controlName & Index & (k + 1), .Left = xPosition + lefts(k), .Top = top, .Font = fnt, .Width = widths(k), .DropDownStyle = ComboBoxStyle.DropDownList, .Enabled = showInputRelayParam}
            If keys(k) Is Nothing Then
                cmb.Items.AddRange(New Object() {"0:NO", "1:NC"})
            Else
                For Each key As String In keys(k)
                    cmb.Items.Add(LangBufferHash("createTabControlInDef_" & key))
                Next
            End If
            cmb.SelectedIndex = Convert.ToInt32(fields(k), 2)
            TabControl1.TabPages(ownerTabIndex).Controls.Add(cmb)
        Next
    End Sub

    ''' <summary>
    ''' One relay definition: a combo box listing relayDefinitions as "000:text".
    ''' </summary>
    Private Sub createTabControlRelDef(ByVal controlName As String, ByVal title As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal relValue As Integer)
        Try
            Dim cmb As New ComboBox With {.Name = "cmb" & controlName, .Left = xPosition, .Top = Index * 22 + 10, .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel), .Width = 185, .DropDownStyle = ComboBoxStyle.DropDownList, .Enabled = showInputRelayParam}
            For x As Integer = 0 To UBound(relayDefinitions) - 1
                cmb.Items.Add(Format(x, "000") & ":" & relayDefinitions(x))
            Next
            cmb.SelectedIndex = relValue
            TabControl1.TabPages(ownerTabIndex).Controls.Add(cmb)
            TabControl1.TabPages(ownerTabIndex).Controls.Add(New Label With {.AutoSize = True, .Text = title, .Left = xPosition - 65, .Top = cmb.Top + 3})
        Catch ex As Exception
            MsgBox(LangBufferHash("createTabControlRelDef_ex"))
        End Try
    End Sub
End Class
