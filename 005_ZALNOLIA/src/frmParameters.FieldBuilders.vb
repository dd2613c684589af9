' Builds the parameter editor's tab pages at run time from the device values and from
' comma-separated text lists in LangBufferHash. getParameters splits those lists into the title,
' type, limit and unit arrays. initComponents clears pages 0 to 5 and calls getParameters first,
' because createTabControl reads a unit from programUnits or programUnitsOnlyPC at its Index. It
' then passes each device value to the create helpers. Each helper adds a text box or combo boxes
' plus labels to one page of TabControl1. It names them from a prefix, controlName and Index, and
' places them by Index. Whether they can be edited depends on the show*Param flags.
Imports System.Data.SqlTypes

Partial Public Class frmParameters
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' initComponents fills page 0 with device parameters and page 1 with the weekly schedule. Page
    ''' 2 takes input and relay definitions, page 3 the sensor tables, page 4 the counters and
    ''' journal, and page 5 the PC-only settings.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl

    ''' <summary>
    ''' Fills the shared title, type, limit, unit, counter and relay arrays from LangBufferHash
    ''' lists. Each array is first cut to one slot. Each item is then written to the last slot, and
    ''' the array grows by one. So a list "a,b,c" leaves bounds 0 to 3 with element 3 still Nothing.
    ''' The empty Catch stops filling at the first exception. No error is shown, and the remaining
    ''' arrays keep their single empty slot.
    ''' </summary>
    Private Sub getParameters()


        Dim i As Integer
        Dim arr(200) As String
        Dim arr2(200) As String
        Try

            ' The arrays are reset, so calling this again rebuilds them instead of appending to
            ' the previous lists.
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


            'array values for programs
            arr = Split(LangBufferHash.Item("programs_prm"), ",")
            For i = 0 To UBound(arr)
                programs(i) = arr(i)
                ReDim Preserve programs(UBound(programs) + 1)
            Next


            'array values for programTypes
            arr = Split(LangBufferHash.Item("programtypesStr_prm"), ",")
            For i = 0 To UBound(arr)
                programTypes(i) = arr(i)
                ReDim Preserve programTypes(UBound(programTypes) + 1)
            Next

            'array values for programlimits
            If chooseDevice = "527" Or chooseDevice = "537" Then
                arr = Split(LangBufferHash.Item("programlimitsStr527_prm"), ",")
            Else
                arr = Split(LangBufferHash.Item("programlimitsStr307_prm"), ",")
            End If

            For i = 0 To UBound(arr)
                programLimits(i) = arr(i)
                ReDim Preserve programLimits(UBound(programLimits) + 1)
            Next


            'array values for generalCounters
            arr = Split(LangBufferHash.Item("generalcounters_prm"), ",")
            For i = 0 To UBound(arr)
                generalCounters(i) = arr(i)
                ReDim Preserve generalCounters(UBound(generalCounters) + 1)
            Next


            'array values for relayDefinitions
            If chooseDevice = "527" Or chooseDevice = "537" Then
                arr = Split(LangBufferHash.Item("reldef_prm"), ",")
            Else
                arr = Split(LangBufferHash.Item("reldef_307_prm"), ",")
            End If
            For i = 0 To UBound(arr)
                relayDefinitions(i) = arr(i)
                ReDim Preserve relayDefinitions(UBound(relayDefinitions) + 1)
            Next


            'array values for programUnits
            If chooseDevice = "527" Or chooseDevice = "537" Then
                arr = Split(LangBufferHash.Item("units_prm"), ",")
            Else
                arr = Split(LangBufferHash.Item("units_307_prm"), ",")
            End If

            For i = 0 To UBound(arr)
                programUnits(i) = arr(i)
                ReDim Preserve programUnits(UBound(programUnits) + 1)
            Next


            'array values for OnlyPC
            arr = Split(LangBufferHash.Item("programs_OnlyPC_prm"), ",")
            For i = 0 To UBound(arr)
                programsOnlyPC(i) = arr(i)
                ReDim Preserve programsOnlyPC(UBound(programsOnlyPC) + 1)
            Next


            'array values for programTypes OnlyPC
            arr = Split(LangBufferHash.Item("programtypesOnlyPCStr_prm"), ",")
            For i = 0 To UBound(arr)
                programTypesOnlyPC(i) = arr(i)
                ReDim Preserve programTypesOnlyPC(UBound(programTypesOnlyPC) + 1)
            Next


            'array values for programlimits OnlyPC
            arr = Split(LangBufferHash.Item("programlimitsOnlyPCStr_prm"), ",")
            For i = 0 To UBound(arr)
                programLimitsOnlyPC(i) = arr(i)
                ReDim Preserve programLimitsOnlyPC(UBound(programLimitsOnlyPC) + 1)
            Next


            'array values for programUnits OnlyPC
            arr = Split(LangBufferHash.Item("units_enOnlyPC_prm"), ",")
            For i = 0 To UBound(arr)
                programUnitsOnlyPC(i) = arr(i)
                ReDim Preserve programUnitsOnlyPC(UBound(programUnitsOnlyPC) + 1)
            Next


        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Adds one parameter row to page ownerTabIndex: an input text box, a bold title label to its
    ''' left and a unit label to its right. The title text chooses the box's name prefix and whether
    ''' byteValue is shown raw or through formatDataValue. The ElseIf order matters: a title with
    ''' "PC" and ":TEL" keeps raw text as txtTELPC. A title with "PC" and "TEL" but neither ":TEL"
    ''' nor ":SITE" falls through to the plain "txt" branch.
    ''' </summary>
    Private Sub createTabControl(ByVal controlName As String,
                                    ByVal title As String,
                                    ByVal typeData As String,
                                    ByVal ownerTabIndex As Integer,
                                    ByVal xPosition As Integer,
                                    ByVal Index As Integer,
                                    ByVal byteValue As String,
                                    Optional ByVal txtlength As Integer = 0,
                                    Optional ByVal paramLength As Integer = 0)
        Dim label1 As New Label
        Dim label2 As New Label
        Dim txtInput As New TextBox
        With txtInput
            If title.Contains("@") Then
                .Name = "txtcalsaat" & controlName & Index
                .Text = formatDataValue(byteValue, typeData)
            ElseIf title.Contains("PC") And title.Contains(":TEL") Then
                .Name = "txtTELPC" & controlName & Index
                .Text = byteValue
            ElseIf title.Contains("PC") And title.Contains(":SITE") Then
                .Name = "txtPC" & controlName & Index
                .Text = byteValue
            ElseIf title.Contains("PC") And Not title.Contains("TEL") Then
                .Name = "txtPC" & controlName & Index
                .Text = formatDataValue(byteValue, typeData)
            Else
                .Name = "txt" & controlName & Index
                .Text = formatDataValue(byteValue, typeData)
            End If
            .Left = xPosition
            ' Rows wrap every 25 indexes at 22 pixels each. For Index 27, the row is 27 Mod 25 =
            ' 2, so Top = 54. initComponents moves that index to the second column at x = 200 +
            ' 253 = 453.
            .Top = (Index Mod 25) * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 40
            .TextAlign = HorizontalAlignment.Right
            ' The limit lookup receives .Name, so the name must be assigned above before this
            ' call.
            If title.Contains("PC") Then
                getLimitsOnlyPC(controlName, .Name, Index, typeData)
            Else
                getLimits(controlName, .Name, Index, typeData)
            End If
            AddHandler .Leave, AddressOf textChanges
            ' Width and MaxLength change only when both optional lengths are positive. For
            ' txtlength 21, the box becomes 101 pixels wide.
            If txtlength > 0 And paramLength > 0 Then
                .Width = 80 + txtlength
                .MaxLength = paramLength
            End If
            ' Every box starts disabled. Only the controlNames "pgm", "con" and "op_mode" are
            ' re-enabled, by their show flags; any other name stays read-only.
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

        With label1
            .AutoSize = True
            .Visible = True
            .Text = title
            ' The title sits 175 pixels left of the box, so xPosition below 175 pushes it off the
            ' left edge. initComponents passes 200.
            .Left = xPosition - 175
            ' Centres the label on the box's height and adds 5 pixels. The division gives a
            ' Double, which is rounded when assigned to the Integer Top.
            .Top = ((txtInput.Top) + (((txtInput.Height - label1.Height) / 2)) + 5)
            .Font = New Font("Arial", 10, FontStyle.Bold, GraphicsUnit.Pixel)
            .BringToFront()
        End With

        With label2
            .AutoSize = True
            .Visible = True
            ' The unit comes from the array at Index, so Index must lie within what getParameters
            ' filled, or the exception leaves this method.
            If title.Contains("PC") Then
                .Text = programUnitsOnlyPC(Index)
            Else
                .Text = programUnits(Index)
            End If
            .Left = txtInput.Left + txtInput.Width + 5
            .Top = label1.Top
            .Font = txtInput.Font
            .BringToFront()
        End With
        ' Units "bar" and "V" are shown with one decimal place after formatDataValue, for example
        ' "230" becomes "230.0".
        If label2.Text = "bar" Or label2.Text = "V" Then
            txtInput.Text = FormatNumber(txtInput.Text, 1)
        End If
        TabControl1.TabPages(ownerTabIndex).Controls.Add(txtInput)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(label1)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(label2)
    End Sub

    ''' <summary>
    ''' Adds one sensor-table cell: a value box, an optional row title, an optional column header
    ''' above it, and a unit label. Rows repeat every six indexes from 131. Index 139 gives (8 Mod
    ''' 6) = 2, so Top = 76.
    ''' </summary>
    Private Sub createTabControlSensor(ByVal controlName As String,
                                    ByVal title As String,
                                    ByVal label_title As String,
                                    ByVal typeData As String,
                                    ByVal unit As String,
                                    ByVal ownerTabIndex As Integer,
                                    ByVal xPosition As Integer,
                                    ByVal Index As Integer,
                                    ByVal strValue As String,
                                    Optional ByVal Only As String = "")
        Dim label1 As New Label
        Dim label2 As New Label
        Dim label3 As Label
        Dim txtInput As New TextBox

        ' Every element of the cell is placed relative to this shifted x, 40 pixels right of the
        ' caller's value.
        xPosition += 40

        With txtInput
            .Name = "txt" & controlName & Index

            ' Int drops any fractional part of the trimmed text before formatting, so " 12.7"
            ' becomes 12. Text that is not numeric throws here.
            .Text = formatDataValue(Int(Trim(strValue)), typeData)


            .Left = xPosition
            .Top = ((Index - 131) Mod 6) * 22 + 32
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 40
            .TextAlign = HorizontalAlignment.Right
            AddHandler .Leave, AddressOf textChanges
            .Visible = True
            .Enabled = showSensorParam
            .BringToFront()
        End With

        With label1
            .AutoSize = True
            .Visible = True
            .Text = title
            .Left = xPosition - 108
            ' Rows after the first pass an empty title, so their label sits at the box's x instead
            ' of 108 pixels to the left.
            If title = "" Then
                .Left = xPosition
            End If
            .Top = ((txtInput.Top) + (((txtInput.Height - label1.Height) / 2)))
            .Font = txtInput.Font
            .BringToFront()
        End With

        label3 = New Label
        With label3
            .AutoSize = True
            .Visible = True
            .Text = label_title
            ' Centres the header over the box using the label's current width. For row 0, Top = 32
            ' - 20 = 12, which is above the first box.
            .Left = (txtInput.Left) + (((txtInput.Width) / 2) - (.Width / 2))
            .Top = txtInput.Top - 20
            .Font = txtInput.Font
            .BringToFront()
        End With

        With label2
            .AutoSize = True
            .Visible = True
            .Text = unit
            .Left = txtInput.Left + txtInput.Width + 5
            .Top = label1.Top
            .Font = txtInput.Font
            .BringToFront()
        End With


        TabControl1.TabPages(ownerTabIndex).Controls.Add(txtInput)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(label1)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(label3)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(label2)

    End Sub

    ''' <summary>
    ''' Turns one input-definition byte into a row of six drop-down lists. Bits 1-0 and bits 3-2
    ''' each choose one of four entries. Bits 4, 5, 6 and 7 each choose one of two. The row also
    ''' gets a title label, a description label and, for INPUT 01 to 05, a pin label. The lists are
    ''' named "cmb" &amp; controlName &amp; Index plus a suffix from 1 to 6, for example
    ''' "cmbINDEF31".
    ''' </summary>
    Private Sub createTabControlInDef(ByVal controlName As String,
                                        ByVal title As String,
                                        ByVal ownerTabIndex As Integer,
                                        ByVal xPosition As Integer,
                                        ByVal Index As Integer,
                                        ByVal indef As Byte,
                                        ByVal description As String)


        Dim label1 As New Label
        Dim comboBox1 As New ComboBox
        Dim txtInput As New TextBox
        Dim bit(7) As Byte
        Dim newValue As String
        Dim i As Integer
        Dim ret As Byte

        ' The binary text from cBIN is left-padded to eight characters, and bit(i) is read from
        ' the right. For indef = 13, "1101" becomes "00001101", so bit(0) = 1, bit(1) = 0, bit(2)
        ' = 1 and bit(3) = 1.
        newValue = "00000000" + cBIN(indef)
        newValue = newValue.Substring(Len(newValue) - 8, 8)
        For i = 0 To 7
            bit(i) = CByte(newValue.Substring(7 - i, 1))

        Next

        With label1
            .AutoSize = True
            .Visible = True
            .Text = description
            .Left = xPosition
            .Top = (Index) * 22 + 10
            ' txtInput is never added to the page. It only supplies its default Font to the
            ' labels.
            .Font = txtInput.Font
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(label1)

        label1 = Nothing
        label1 = New Label
        With label1
            .AutoSize = True
            .Visible = True
            .Text = title
            .Left = xPosition - 65
            .Top = (Index) * 22 + 10
            .Font = txtInput.Font
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(label1)

        comboBox1 = Nothing
        comboBox1 = New ComboBox
        With comboBox1
            .Name = "cmb" & controlName & Index & "1"
            .Left = xPosition + 140
            .Top = (Index) * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 90
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb0"))
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb1"))
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb2"))
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb3"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            ' The two bits are joined as text and parsed as base 2. For 13, "0" & "1" gives "01",
            ' so the first list selects entry 1. Bits 3-2 give "11", so the second list selects
            ' entry 3.
            ret = Convert.ToInt16(bit(1) & bit(0), 2)
            .SelectedIndex = ret
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(comboBox1)

        comboBox1 = New ComboBox
        With comboBox1
            .Name = "cmb" & controlName & Index & "2"
            .Left = xPosition + 235
            .Top = (Index) * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 125
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb1_0"))
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb1_1"))
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb1_2"))
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb1_3"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = Convert.ToInt16(bit(3) & bit(2), 2)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(comboBox1)

        comboBox1 = New ComboBox
        With comboBox1
            .Name = "cmb" & controlName & Index & "3"
            .Left = xPosition + 365
            .Top = (Index) * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 100
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb2_0"))
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb2_1"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = bit(4)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(comboBox1)

        comboBox1 = New ComboBox
        With comboBox1
            .Name = "cmb" & controlName & Index & "4"
            .Left = xPosition + 470
            .Top = (Index) * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 50
            .Items.Add("0:NO")
            .Items.Add("1:NC")
            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = bit(5)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(comboBox1)

        comboBox1 = New ComboBox
        With comboBox1
            .Name = "cmb" & controlName & Index & "5"
            .Left = xPosition + 525
            .Top = (Index) * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 70
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb3_0"))
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb3_1"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = bit(6)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(comboBox1)

        comboBox1 = Nothing
        comboBox1 = New ComboBox
        With comboBox1
            .Name = "cmb" & controlName & Index & "6"
            .Left = xPosition + 600
            .Top = (Index) * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 60
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb4_0"))
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb4_1"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = bit(7)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(comboBox1)

        label1 = Nothing
        label1 = New Label
        With label1
            .Name = "lbl" & controlName & Index & "7"
            .Left = xPosition + 670
            .Top = (Index) * 22 + 13
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            ' The pin label is set only for the exact titles "INPUT 01" to "INPUT 05". Any other
            ' title leaves it empty.
            Select Case title
                Case "INPUT 01"
                    .Text = "PIN 06"
                Case "INPUT 02"
                    .Text = "PIN 07"
                Case "INPUT 03"
                    .Text = "PIN 08"
                Case "INPUT 04"
                    .Text = "PIN 09"
                Case "INPUT 05"
                    .Text = "PIN 10"
            End Select
            .Visible = True
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(label1)

    End Sub

    ''' <summary>
    ''' Rebuilds the six tabs from the values loaded by getParameters, each tab in the order that
    ''' restoreParameters307 (or restoreParameters527 for 527, 537 and 547) reads it back.
    ''' </summary>
    Private Sub initComponents()
        ' Clearing first stops a rebuild from stacking new controls on top of the old ones.
        For j As Integer = 0 To 5
            clearTabPage(TabControl1.TabPages(j))
        Next
        getParameters()
        ' Here "547" counts as the 527 layout, unlike in getParameters.
        Dim is527 As Boolean = chooseDevice = "527" Or chooseDevice = "537" Or chooseDevice = "547"
        Dim i As Integer
        ' The common block holds 47 entries, indexes 0 to 46, in the order their titles appear in
        ' programs.
        Dim values() As Object = {RATIO.Value, getNthBit(OPMODE_2, 2, 3), OVERCURR.Value, EXC_POWER.Value, MAINS_LOW, MAINS_HIGH, GEN_LOW, GEN_HIGH, FR_L_STOP, FR_L_WARN, FR_H_WARN, FR_H_STOP, BAT_LOW, BAT_WARN, BAT_STOP, OIL_WARN, OIL_STOP, TEMP_WARN, TEMP_STOP, OIL_SENSOR, TEMP_SENSOR, VOLT_HYST, HEAT_TEMP, HOLDOFF, OVL_TIMOUT, FUEL_TIM_OR_OPMODE_5, PREH_TIM, START_TIM, ST_WT_TIM, HEAT_TIM, LINE_TIM, COOL_TIM, GC_TIM, MC_TIM, STOP_TIM, STARTS, HORN_TIM,
            getNthBit(OPMODE_1, 0), getNthBit(OPMODE_1, 2), getNthBit(OPMODE_1, 3), getNthBit(OPMODE_1, 4), getNthBit(OPMODE_1, 5), getNthBit(OPMODE_1, 6), getNthBit(OPMODE_2, 0), SERV_HOURS, SERV_PER, CLK_ADJ}
        ' From index 47 on the 527 layout adds MAX_RUNTIM, PASS and its extra settings.
        Dim extra() As Object = If(is527, New Object() {MAX_RUNTIM, PASS.Value, getNthBit(OPMODE_2, 4), getNthBit(OPMODE_1, 1), getNthBit(OPMODE_3, 2), CANSEL, getNthBit(OPMODE_1, 7), getNthBit(OPMODE_2, 5), IDLE_TIM, getNthBit(OPMODE_2, 6), MOD_ADDRESS, MTR_SPEED, getNthBit(OPMODE_2, 7), GAS_TIM, low_fuel_warning}, New Object() {getNthBit(OPMODE_1, 1)})
        ' The 527 extras add 15 entries, so values becomes 0 to 61. The 307 layout adds one, so it
        ' becomes 0 to 47.
        ReDim Preserve values(46 + extra.Length)
        extra.CopyTo(values, 47)
        ' One text box per parameter, 25 rows per column.
        For i = 0 To UBound(values)
            ' Index i \ 25 picks the column. i = 30 lands in column 1 at x 453, row 5. programs(i)
            ' and programTypes(i) must exist for every i.
            createTabControl("pgm", programs(i), programTypes(i), 0, 200 + (i \ 25) * 253, i, CStr(values(i)))
        Next

        ' Weekly schedule: an On and an Off time per day, read back in groups of four combo boxes.
        For i = 0 To 6
            ' For day i, the low byte of WORKOUT(i) goes to the column at x 50 and the high byte
            ' to the column at x 275, both on page 1.
            createTabControlWorkout("work", (i + 1) & " " & LangBufferHash("strGenOn"), 1, 50, i, WORKOUT(i).LowByte, i)
            createTabControlWorkout("work", (i + 1) & " " & LangBufferHash("strGenOff"), 1, 275, i, WORKOUT(i).HighByte, i)
        Next

        Dim titles() As String = Split(LangBufferHash("StrParamIndef"), ",")
        Dim desc() As String = Split(LangBufferHash("strParamIndefDesc"), ",")
        ' There is one header per entry in StrParamIndef. lefts holds positions for up to seven
        ' headers.
        Dim lefts() As Integer = {110, 240, 340, 460, 540, 600, 675}
        For i = 0 To UBound(titles)
            TabControl1.TabPages(2).Controls.Add(New Label With {.AutoSize = True, .Top = 15, .Left = lefts(i), .Text = titles(i)})
        Next
        ' Eight input rows use Index 1 to 8, so they run from Top 32 to 186 beneath the headers at
        ' 15. desc needs at least eight items.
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
            ' i = 0 and 1 fill rows 12 and 13 at x 70. i = 2 to 9 use rows 12 to 19 at x 325. i =
            ' 10 to 17 wrap by Mod 8, so i = 12 gives row 12 + 2 = 14 at x 580.
            createTabControlRelDef("RELDEF" & (i + 1), LangBufferHash("Prm_RELAY_CNF_" & i), 2, If(i < 2, 70, If(i < 10, 325, 580)), 12 + If(i < 2, i, (i - 2) Mod 8), RELAY_CNF(i))
        Next

        ' Sensor tables: resistor/value pairs, oil from 131, coolant from 143.
        Dim ohm As String = LangBufferHash("Prm_UnitOfMeasurment_ohms")
        ' Only row 0 gets the table title and the column headers. The oil value column uses type
        ' "0" on row 0 and "x0.1" on the other rows. Oil uses indexes 131 to 136 and coolant 137
        ' to 142; Mod 6 puts both on rows 0 to 5.
        For i = 0 To 5
            createTabControlSensor("OIL_TBL_", If(i = 0, LangBufferHash("strOilPress"), ""), If(i = 0, LangBufferHash("lblResValue"), ""), "0", ohm, 3, 110, 131 + i, OIL_TBL(i).Resistor)
            createTabControlSensor("OIL_TBL_1", "", If(i = 0, LangBufferHash("lblOilPress"), ""), If(i = 0, "0", "x0.1"), "bar", 3, 200, 131 + i, OIL_TBL(i).Value)
        Next
        For i = 0 To 5
            createTabControlSensor("TEMP_TBL_", If(i = 0, LangBufferHash("strCoolantTemp"), ""), If(i = 0, LangBufferHash("lblResValue"), ""), "0", ohm, 3, 400, 137 + i, TEMP_TBL(i).Resistor)
            createTabControlSensor("TEMP_TBL_2", "", If(i = 0, LangBufferHash("lblCoolantTemp"), ""), "0", "°C", 3, 490, 137 + i, TEMP_TBL(i).Value)
        Next
        ' These two frames, 290 by 180 pixels at the page top, are added after the cells and
        ' outline the oil and coolant tables.
        TabControl1.TabPages(3).Controls.Add(New GroupBox With {.Left = 30, .Width = 290, .Height = 180})
        TabControl1.TabPages(3).Controls.Add(New GroupBox With {.Left = 330, .Width = 290, .Height = 180})

        ' Counters, then the journal from the newest entry LAST_JR backwards.
        Dim cnt As String = LangBufferHash("Prm_Initialize_Counter")
        ' SERV_TIME is pre-formatted to two decimals. Only the first two counters get a unit:
        ' hours, then days.
        values = {SERV_ENG, FormatNumber(SERV_TIME, 2), ENG_CRANK, GEN_RUN, GEN_LOAD}
        For i = 0 To 4
            createTabControlCounters(4, cnt & i, generalCounters(i), values(i), i, 155, If(i = 0, LangBufferHash("Prm_UnitOfMeasurment_Hours"), If(i = 1, LangBufferHash("Prm_UnitOfMeasurment_day"), "")))
        Next
        ' The journal holds journalCount + 1 entries: 32 for 527 and 12 for 307. Counting back
        ' from LAST_JR, adding the length keeps the Mod non-negative. With LAST_JR = 3 and 12
        ' entries, i = 0 reads 3, i = 3 reads 0, and i = 4 wraps to 11.
        journalCount = If(is527, 31, 11)
        For i = 0 To journalCount
            With JOURNALS((LAST_JR - i + journalCount + 1) Mod (journalCount + 1))
                ' Date and time parts are joined without zero padding. The trimmed Definition is
                ' appended only when it is not Nothing.
                createTabControlCounters(4, cnt & (i + 5), LangBufferHash("Prm_UnitOfMeasurment_Journal") & (i + 1), .Day & "." & .Month & "." & .Year & "           " & .Hour & ":" & .Minute & "." & .Second & "          " & .Type & If(.Definition <> Nothing, " " & Trim(.Definition), ""), i + 5, 155, "")
            End With
        Next

        ' Settings kept only on the PC; the hours run are a text box in the 527 layout and a
        ' NumericUpDown (skipped by the text box count) in the 307 layout.
        values = {ExerStartDay, ExerDuration, getNthBit(OPMODE_2, 1), getNthBit(OPMODE_3, 0, 1)}
        For i = 0 To 3
            createTabControl("pgm", programsOnlyPC(i), programTypesOnlyPC(i), 5, 200, i, CStr(values(i)))
        Next
        If is527 Then
            createTabControl("pgm", programsOnlyPC(4), programTypesOnlyPC(4), 5, 200, 4, CStr(HOURS_RUN))
        Else
            createTabControlNumeric("pgm", programsOnlyPC(4), programTypesOnlyPC(4), 5, 200, 4, HOURS_RUN)
        End If
        ' Three phone numbers and SIID use indexes 5 to 8, which places them at Top 120 to 186.
        ' The boxes are 101 pixels wide and accept 16 characters, except 21 for SIID. This block
        ' is skipped entirely for "307m".
        If chooseDevice <> "307m" Then
            values = {TELNO1, TELNO2, TELNO3, SIID}
            For i = 5 To 8
                createTabControl("pgm", programsOnlyPC(i), programTypesOnlyPC(i), 5, 200, i, values(i - 5), 21, If(i = 8, 21, 16))
            Next
        End If
        If Not is527 Then
            ' Serial letter and password, read back by the validator pass of restoreParameters307.
            Dim txtSerial As New TextBoxValidate.TextBoxValidator With {.Name = "txtPCpgm", .Text = Chr(SerialLetter), .Left = 200, .Top = 230, .Width = 15, .MaxLength = 1, .Enabled = showPGMParam, .ErrorBackColor = Color.Red, .ErrorForeColor = Color.White, .Validation = "^[A-Za-z0-9]"}
            Dim txtPass As New TextBoxValidate.TextBoxValidator With {.Name = "txtPCpgm", .Text = PASS.Value.ToString(), .Left = 215, .Top = 230, .Width = 40, .MaxLength = 5, .Enabled = showPGMParam, .ErrorBackColor = Color.Red, .ErrorForeColor = Color.White, .Validation = "^([0-5]?\d?\d?\d?\d|6[0-4]\d\d\d|65[0-4]\d\d|655[0-2]\d|6553[0-5])$"}
            TabControl1.TabPages(5).Controls.Add(New Label With {.AutoSize = True, .Left = 25, .Top = 230, .Text = LangBufferHash("prm_labelTitle_Text")})
            TabControl1.TabPages(5).Controls.Add(txtSerial)
            TabControl1.TabPages(5).Controls.Add(txtPass)
        End If
    End Sub
End Class
