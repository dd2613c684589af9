' Builds the parameter editor's tab pages at run time from device data and localized text.
' getParameters fills the module's program, limit, unit and relay-definition arrays from
' comma-separated language strings. It must run before the create* builders, which index those
' arrays by row number when they place labels, text boxes and combo boxes. Each text box registers
' a limit string under its control name through getLimits or getLimitsOnlyPC, and its Leave
' handler textChanges looks that string up again and clamps the entry through assignLimits.
' formatDataValue scales raw device values by a type factor for display, and
' formatDataValueReverse divides the factor back out.
Option Explicit On

Imports ZALNOLIA.modFunctions
Imports ZALNOLIA.LangugaeManagment

Partial Public Class frmParameters517J
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Host for every generated control; each builder adds to TabPages(ownerTabIndex), so that page
    ''' must already exist when the builder runs.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl

    ''' <summary>
    ''' Edit permissions per parameter group. The builders copy them into Enabled when a control is
    ''' made, so changing a flag later does not touch controls already built; left at False, the
    ''' matching controls stay read-only.
    ''' </summary>
    Private showPGMParam As Boolean
    Private showFactoryParam As Boolean
    Private showSensorParam As Boolean
    Private showOperatingParam As Boolean
    Private showInputRelayParam As Boolean


    ''' <summary>
    ''' Rebuilds the lookup arrays from the language buffer. Each array is reset to one slot, then
    ''' each split item is written at i and the array grows by one, so an array ends with one more
    ''' slot than there were items and that last slot is empty; for "a,b,c" the array holds a, b, c
    ''' and an empty entry.
    ''' </summary>
    Private Sub getParameters()

        Dim i As Integer
        ' These 201-slot buffers are replaced by each Split result, so their size does not cap the
        ' number of items read.
        Dim Found() As String = New String(200) {}
        Dim Value() As String = New String(200) {}
        ' Any exception stops the loading and is shown to the user, and later arrays keep only
        ' their single empty slot.
        Try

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

            Found = Split(LangBufferHash("programs_517j"), ",")
            For i = 0 To UBound(Found)
                programs(i) = Found(i)
                ReDim Preserve programs(UBound(programs) + 1)
            Next i

            Found = Split(LangBufferHash("programtypesStr_517j"), ",")

            For i = 0 To UBound(Found)
                programTypes(i) = Found(i)
                ReDim Preserve programTypes(UBound(programTypes) + 1)
            Next i

            ' Devices "527" and "537" read their own relay and unit keys; every other device
            ' reads the 307 keys. There is no 307 limits key, so all read programlimitsStr527_517j.
            If chooseDevice = "527" Or chooseDevice = "537" Then
                Found = Split(LangBufferHash("programlimitsStr527_517j"), ",")
            Else
                Found = Split(LangBufferHash("programlimitsStr527_517j"), ",")
            End If


            For i = 0 To UBound(Found)
                programLimits(i) = Found(i)
                ReDim Preserve programLimits(UBound(programLimits) + 1)
            Next i

            Found = Split(LangBufferHash("generalcounters_517j"), ",")

            For i = 0 To UBound(Found)
                generalCounters(i) = Found(i)
                ReDim Preserve generalCounters(UBound(generalCounters) + 1)
            Next i


            ' The test compares strings exactly, so any chooseDevice other than "527" or "537"
            ' takes the 307 relay and unit keys.
            If chooseDevice = "527" Or chooseDevice = "537" Then
                Found = Split(LangBufferHash("reldef_517j"), ",")
            Else
                Found = Split(LangBufferHash("reldef_307_517j"), ",")
            End If


            For i = 0 To UBound(Found)
                relayDefinitions(i) = Found(i)
                ReDim Preserve relayDefinitions(UBound(relayDefinitions) + 1)
            Next i

            If chooseDevice = "527" Or chooseDevice = "537" Then
                Found = Split(LangBufferHash("units_517j"), ",")
            Else
                Found = Split(LangBufferHash("units_307_517j"), ",")
            End If

            For i = 0 To UBound(Found)
                programUnits(i) = Found(i)
                ReDim Preserve programUnits(UBound(programUnits) + 1)
            Next i

            ' The OnlyPC arrays serve controls whose title contains "PC"; their positions must
            ' line up with the Index values passed to createTabControl.
            Found = Split(LangBufferHash("programs_OnlyPC_517j"), ",")

            For i = 0 To UBound(Found)
                programsOnlyPC(i) = Found(i)
                ReDim Preserve programsOnlyPC(UBound(programsOnlyPC) + 1)
            Next i

            Found = Split(LangBufferHash("programtypesOnlyPCStr_517j"), ",")

            For i = 0 To UBound(Found)
                programTypesOnlyPC(i) = Found(i)
                ReDim Preserve programTypesOnlyPC(UBound(programTypesOnlyPC) + 1)
            Next i

            Found = Split(LangBufferHash("programlimitsOnlyPCStr_517j"), ",")

            For i = 0 To UBound(Found)
                programLimitsOnlyPC(i) = Found(i)
                ReDim Preserve programLimitsOnlyPC(UBound(programLimitsOnlyPC) + 1)
            Next i


            Found = Split(LangBufferHash("units_OnlyPC_517j"), ",")

            For i = 0 To UBound(Found)
                programUnitsOnlyPC(i) = Found(i)
                ReDim Preserve programUnitsOnlyPC(UBound(programUnitsOnlyPC) + 1)
            Next i
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub


    ''' <summary>
    ''' Adds one editable row: a value text box, a bold title label 175 pixels to its left and a
    ''' dark-blue unit label after it. Index picks both the row position and the unit entry, so it
    ''' must lie within programUnits or programUnitsOnlyPC as filled by getParameters.
    ''' </summary>
    Private Sub createTabControl(ByVal controlName As String, ByVal title As String, ByVal typeData As String, _
                                 ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, _
                                 ByVal byteValue As String, Optional ByVal txtlength As Integer = 0, Optional ByVal paramLength As Integer = 0)

        Dim newLbl As New Label
        Dim newLbl2 As New Label
        Dim newTxt As New TextBox


        With newTxt
            ' The name prefix set here steers textChanges: "calsaat" flags hour edits, "TEL" skips
            ' clamping and "PC" selects the OnlyPC limits. Branch order matters: a title with both
            ' "@" and "PC" becomes txtcalsaat, and a "PC" title with ":SITE" keeps its raw text
            ' instead of reaching the scaled branch below it.
            If title.Contains("@") Then
                .Name = "txtcalsaat" & controlName & Index
                .Text = formatDataValue(byteValue, typeData)
            ElseIf title.Contains("PC") And title.Contains(":TEL") Then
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

            .Left = xPosition
            ' Rows wrap every 25 indexes at 22 pixels apart; Index 27 gives row 2 and Top 54, so
            ' the caller supplies a different xPosition for each column.
            .Top = ((Index Mod 25) * 22) + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 40
            .TextAlign = HorizontalAlignment.Right
            ' The limit string is stored under the name just assigned, which is the key
            ' textChanges looks up when the box loses focus.
            If (title.Contains("PC")) Then
                Call getLimitsOnlyPC(controlName, .Name, Index, typeData)
            Else
                Call getLimits(controlName, .Name, Index, typeData)
            End If


            AddHandler .Leave, AddressOf textChanges
            ' The box is widened only when both lengths are given; txtlength 20 gives Width 100
            ' and MaxLength becomes paramLength. With either left at 0 the box stays 40 pixels
            ' wide with no length cap.
            If txtlength > 0 And paramLength > 0 Then
                .Width = 80 + txtlength
                .MaxLength = paramLength
            End If

            ' Boxes start disabled; only "pgm", "con" and "op_mode" rows can be enabled by their
            ' flags, and every other controlName stays read-only.
            .Enabled = False
            .Visible = True
            If controlName = "pgm" Then
                If showPGMParam Then .Enabled = True Else .Enabled = False
            ElseIf controlName = "con" Then
                If showFactoryParam Then .Enabled = True Else .Enabled = False
            ElseIf controlName = "op_mode" Then
                If showOperatingParam Then .Enabled = True Else .Enabled = False
            End If

            .BringToFront()
        End With
        With newLbl
            .AutoSize = True
            .Visible = True
            .Text = title
            .Left = xPosition - 175
            ' Centres the title on the text box row and shifts it down 5 pixels.
            .Top = newTxt.Top + (newTxt.Height - newLbl.Height) / 2 + 5
            .Font = New Font("Arial", 10, FontStyle.Bold, GraphicsUnit.Pixel)
            .BringToFront()
        End With
        With newLbl2
            .AutoSize = True
            .Visible = True


            If title.Contains("PC") Then
                .Text = programUnitsOnlyPC(Index)
            Else
                .Text = programUnits(Index)
            End If

            .Left = newTxt.Left + newTxt.Width + 5
            .Top = newLbl.Top
            .Font = newTxt.Font
            .Font = New Font("Arial", 10, FontStyle.Bold, GraphicsUnit.Pixel)
            .ForeColor = Color.DarkBlue
            .BringToFront()
        End With
        ' Pressure and voltage values always show one decimal, so 5 becomes "5.0"; this has to
        ' follow the unit label assignment because it tests that label's text.
        If newLbl2.Text = "bar" Or newLbl2.Text = "V" Then
            newTxt.Text = FormatNumber(newTxt.Text, 1)
        End If


        TabControl1.TabPages(ownerTabIndex).Controls.Add(newTxt)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(newLbl)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(newLbl2)
    End Sub


    ''' <summary>
    ''' Adds a sensor cell: a text box, a side label, a caption centred above the box and a unit
    ''' label. strValue is trimmed and truncated with Int before scaling, so "12" with "x0.5" shows
    ''' 6.
    ''' </summary>
    Private Sub createTabControlSensor(ByVal controlName As String, ByVal title As String, ByVal label_title As String, ByVal typeData As String, ByVal unit As String, _
                                       ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal strValue As String, Optional ByVal Only As String = "")


        Dim newLbl As New Label
        Dim newLblPicoTitle As Label
        Dim newLblUnit As New Label
        Dim newTxt As New TextBox

        ' The 40-pixel shift moves every element of the cell, since all positions below are
        ' derived from xPosition.
        xPosition = xPosition + 40

        With newTxt
            .Name = "txt" & controlName & Index
            .Text = formatDataValue(Int(Trim(strValue)), typeData)
            .Left = xPosition
            ' Six rows per column, counted from Index 131: Index 134 gives (3 Mod 6) * 22 + 32 =
            ' 98. The 32-pixel start leaves room for the caption placed 20 pixels above each box.
            .Top = ((Index - 131) Mod 6) * 22 + 32
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 40
            .TextAlign = HorizontalAlignment.Right
            AddHandler .Leave, AddressOf textChanges
            .Visible = True
            .Enabled = showSensorParam
            .BringToFront()
        End With
        With newLbl
            .AutoSize = True
            .Visible = True
            .Text = title
            .Left = xPosition - 108
            ' With an empty title the label sits at the text box's own Left instead.
            If title = "" Then .Left = xPosition
            .Top = newTxt.Top + (newTxt.Height - newLbl.Height) / 2
            .Font = newTxt.Font
            .BringToFront()
        End With

        newLblPicoTitle = New Label

        With newLblPicoTitle
            .AutoSize = True
            .Visible = True
            .Text = label_title
            ' Centres the caption over the box using the label width known when this line runs.
            .Left = newTxt.Left + (newTxt.Width / 2) - (newLblPicoTitle.Width / 2)
            .Top = newTxt.Top - 20
            .Font = newTxt.Font
            .BringToFront()
        End With

        With newLblUnit
            .AutoSize = True
            .Visible = True
            .Text = unit
            .Left = newTxt.Left + newTxt.Width + 5
            .Top = newLbl.Top
            .Font = newTxt.Font
            .BringToFront()
        End With

        TabControl1.TabPages(ownerTabIndex).Controls.Add(newTxt)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(newLbl)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(newLblPicoTitle)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(newLblUnit)
    End Sub


    ''' <summary>
    ''' Shows one input definition byte as a description, a title and six drop-down lists, each
    ''' bound to a digit field of indef. Lists 1 and 2 read two digits each and offer four choices;
    ''' lists 3 to 6 read one digit each and offer two. The lists are named cmb + controlName +
    ''' Index followed by 1 to 6.
    ''' </summary>
    Private Sub createTabControlInDef(ByVal controlName As String, ByVal title As String, _
                                 ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal indef As Byte, ByVal description As String)

        Dim newLbl As New Label
        Dim newCmb As New ComboBox
        Dim newTxt As New TextBox

        Dim conv() As Byte = New Byte(7) {}
        Dim myStr As String
        Dim copyIndex As Integer

        ' Left-pads the cBIN text with zeros and keeps the last eight characters, so shorter text
        ' always yields exactly eight digits, for example "10110" becomes "00010110".
        myStr = "00000000" & cBIN(indef)

        myStr = myStr.Substring(Len(myStr) - 8, 8)

        ' conv(k) takes the k-th character from the right, so conv(0) is the rightmost digit; for
        ' "00010110" this gives conv(0)=0, conv(1)=1, conv(2)=1, conv(3)=0 and conv(4)=1.
        For copyIndex = 0 To 7
            conv(copyIndex) = CType((myStr.Substring(7 - copyIndex, 1)), Byte)
        Next


        Dim newValue As Byte

        With newLbl
            .AutoSize = True
            .Visible = True
            .Text = description
            .Left = xPosition
            ' Rows are 22 pixels apart with no wrapping, so Index 3 sits at Top 76.
            .Top = Index * 22 + 10
            ' newTxt is never added to the page; it only supplies the default font for these
            ' labels.
            .Font = newTxt.Font
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(newLbl)

        newLbl = Nothing
        newLbl = New Label
        With newLbl
            .AutoSize = True
            .Visible = True
            .Text = title
            .Left = xPosition - 65
            .Top = Index * 22 + 10
            .Font = newTxt.Font
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(newLbl)

        newCmb = Nothing
        newCmb = New ComboBox
        With newCmb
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
            ' Two digits read as binary pick the item: conv(1)=1 and conv(0)=0 give the text "10",
            ' index 2, the third entry.
            newValue = Convert.ToInt16(conv(1) & conv(0), 2)
            .SelectedIndex = newValue
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(newCmb)

        newCmb = New ComboBox
        With newCmb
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
            ' Same pairing for the next two digits; conv(3)=0 and conv(2)=1 give "01", index 1.
            .SelectedIndex = Convert.ToInt16(conv(3) & conv(2), 2)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(newCmb)

        newCmb = New ComboBox
        With newCmb
            .Name = "cmb" & controlName & Index & "3"
            .Left = xPosition + 365
            .Top = Index * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 100
            .Items.Add(LangBufferHash("createTabControlInDef_cmb2_0"))
            .Items.Add(LangBufferHash("createTabControlInDef_cmb2_1"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            ' Single digits select item 0 or 1 directly.
            .SelectedIndex = conv(4)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(newCmb)

        newCmb = New ComboBox
        With newCmb
            .Name = "cmb" & controlName & Index & "4"
            .Left = xPosition + 470
            .Top = Index * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 50
            .Items.Add("0:NO")
            .Items.Add("1:NC")
            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = conv(5)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(newCmb)

        newCmb = New ComboBox
        With newCmb
            .Name = "cmb" & controlName & Index & "5"
            .Left = xPosition + 525
            .Top = Index * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 70
            .Items.Add(LangBufferHash("createTabControlInDef_cmb3_0"))
            .Items.Add(LangBufferHash("createTabControlInDef_cmb3_1"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = conv(6)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(newCmb)

        newCmb = Nothing
        newCmb = New ComboBox
        With newCmb
            .Name = "cmb" & controlName & Index & "6"
            .Left = xPosition + 600
            .Top = Index * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 60
            .Items.Add(LangBufferHash("createTabControlInDef_cmb4_0"))
            .Items.Add(LangBufferHash("createTabControlInDef_cmb4_1"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = conv(7)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(newCmb)

    End Sub


    ''' <summary>
    ''' Adds a labelled drop-down that lists every relayDefinitions entry with its position and
    ''' selects relValue. The combo is named "cmb" &amp; controlName with no Index, so each call
    ''' needs its own controlName.
    ''' </summary>
    Private Sub createTabControlRelDef(ByVal controlName As String, ByVal title As String, _
                                 ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal relValue As Integer)

        Dim newLbl As New Label
        Dim newCmb As New ComboBox
        Dim newTxt As New TextBox
        Dim i As Integer, copyIndex As Integer

        Try

            With newCmb
                .Name = "cmb" & controlName
                .Left = xPosition
                .Top = Index * 22 + 10
                .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
                .Width = 185
                .DropDownStyle = ComboBoxStyle.DropDownList

                ' copyIndex counts from 0 and is padded to three digits, so entry 7 shows as
                ' "007:" plus its name. The trailing empty slot left by getParameters also
                ' appears, as a last item with nothing after the colon.
                For i = LBound(relayDefinitions) To UBound(relayDefinitions)
                    .Items.Add(("000" & CStr(copyIndex)).Substring(("000" & CStr(copyIndex)).Length - 3, 3) & ":" & relayDefinitions(i))
                    copyIndex += 1
                Next i

                ' A relValue outside the list throws here before anything is added, so the message
                ' is shown and neither the combo nor its label appears on the page.
                .SelectedIndex = relValue
                .Visible = True
                .Enabled = showInputRelayParam
                .BringToFront()
            End With
            TabControl1.TabPages(ownerTabIndex).Controls.Add(newCmb)

            With newLbl
                .AutoSize = True
                .Visible = True
                .Text = title
                .Left = xPosition - 65
                .Top = newCmb.Top + (newCmb.Height - newLbl.Height) / 2
                .Font = newTxt.Font
                .BringToFront()
            End With
            TabControl1.TabPages(ownerTabIndex).Controls.Add(newLbl)

        Catch ex As Exception
            MsgBox(LangBufferHash("createTabControlRelDef_ex"))
        End Try

    End Sub

    ''' <summary>
    ''' Adds a read-only counter row of three labels. Rows are 14 pixels apart, tighter than the
    ''' 22-pixel rows of editable fields, so index 4 gives Top 66; the value label still carries the
    ''' "txt" name prefix.
    ''' </summary>
    Private Sub createTabControlCounters(ByVal ownerTabIndex As Integer, ByVal controlName As String, ByVal title As String, ByVal value As String, ByVal index As Integer, ByVal xPosition As Integer, ByVal unit As String)
        Dim bold As New Font("Arial", 10, FontStyle.Bold, GraphicsUnit.Pixel)
        Dim lblValue As New Label With {.Name = "txt" & controlName & index, .Text = value, .AutoSize = True, .Left = xPosition, .Top = index * 14 + 10, .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)}
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblValue)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(New Label With {.AutoSize = True, .Text = title.Trim, .Left = xPosition - 150, .Top = lblValue.Top, .Font = bold, .ForeColor = Color.DarkBlue})
        ' The unit label is placed from lblValue.Right, which depends on the width the value label
        ' has when this line runs.
        TabControl1.TabPages(ownerTabIndex).Controls.Add(New Label With {.AutoSize = True, .Text = unit, .Left = lblValue.Right + 5, .Top = lblValue.Top, .Font = bold, .ForeColor = Color.DarkBlue})
    End Sub

    ''' <summary>
    ''' Records the range for a text box as "limit_dataType" under its control name. Only "pgm" and
    ''' names containing "OIL_TBL_" or "TEMP_TBL_" take programLimits(index), "pass" gets 255, and
    ''' any other controlName stores nothing.
    ''' </summary>
    Private Sub getLimits(ByVal controlName As String, ByVal key As String, ByVal index As Integer, ByVal dataType As String)
        If controlName = "pgm" Or InStr(controlName, "OIL_TBL_") > 0 Or InStr(controlName, "TEMP_TBL_") > 0 Then
            limitsByName(key) = programLimits(index) & "_" & dataType
        ElseIf controlName = "pass" Then
            limitsByName(key) = 255 & "_" & dataType
        End If
    End Sub

    ''' <summary>
    ''' Mirrors getLimits but reads programLimitsOnlyPC and writes limitsByNameOnlyPC, the table
    ''' textChanges uses for names containing "PC".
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
            ' For "0x64_x10", limitPosition is 5 and limitCharacter is "x10". The bounds are hex 0
            ' and 64, that is 0 and 100, scaled to 0 and 1000, so 1500 becomes 1000 and -3 becomes
            ' 0.
            If limitPosition > 0 Then
                Dim limitCharacter As String = limitValue.Substring(limitPosition)
                Dim limits() As String = Split(limitValue.Substring(0, limitPosition - 1), "x")
                locco = CInt(formatDataValue(CInt(CDbl("&H" & limits(0))), limitCharacter))
                hicco = CInt(formatDataValue(CInt(CDbl("&H" & limits(1))), limitCharacter))
            End If
            ' Values are compared as Double but the bounds are returned as Integer, so a clamped
            ' value loses any fraction while an in-range value is returned exactly as typed.
            If CDbl(currentValue) < locco Then Return locco
            If CDbl(currentValue) > hicco Then Return hicco
            Return currentValue
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Leave handler for every generated text box: it clamps the entry to the limits stored under
    ''' the box's Name and marks the parameters as modified. sender is late-bound, so it must have
    ''' Text and Name members.
    ''' </summary>
    Private Sub textChanges(ByVal sender As Object, ByVal e As System.EventArgs)
        ' An emptied box becomes 0 before clamping.
        If sender.Text = "" Then sender.Text = 0
        Try
            ' Names containing "TEL" keep free text and skip clamping; other names containing "PC"
            ' look in the OnlyPC table.
            If Not sender.Name.ToString.Contains("TEL") Then
                If sender.Name.ToString.Contains("PC") Then
                    sender.Text = assignLimits(limitsByNameOnlyPC(sender.Name), sender.Text)
                Else
                    sender.Text = assignLimits(limitsByName(sender.Name), sender.Text)
                End If
            End If
            ' Set on every Leave, even when the text did not change; an exception above jumps
            ' straight to the empty Catch and skips both flags.
            parameterModified = True
            If sender.Name.ToString.Contains("calsaat") Then parameterHoursModified = True
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Scales the raw value by the factor of dataType and keeps one decimal, e.g. 37 with "x0.5" gives 18.5.
    ''' </summary>
    Private Function formatDataValue(ByVal data As Integer, ByVal dataType As String) As Double
        ' Any dataType not listed, including an empty one, keeps factor 1. FormatNumber rounds to
        ' one decimal before the result is converted back, so 7 with "x0.2" gives 1.4.
        Dim tetik As Double = 1
        Select Case dataType
            Case "x2"
                tetik = 2
            Case "x10"
                tetik = 10
            Case "x50"
                tetik = 50
            Case "x0.1"
                tetik = 0.1
            Case "x0.2"
                tetik = 0.2
            Case "x0.5"
                tetik = 0.5
        End Select
        Return CDbl(FormatNumber(tetik * data, 1))
    End Function

    ''' <summary>
    ''' Undoes formatDataValue: 2.5 with "x0.1" gives 25.
    ''' </summary>
    Private Function formatDataValueReverse(ByVal data As Double, ByVal dataType As String) As Double
        ' The factor is recovered by scaling 1, so for "x0.2" it is 0.2 and 3.0 becomes 15; an
        ' unknown type divides by 1 and only rounds to one decimal.
        Return CDbl(FormatNumber(data / formatDataValue(1, dataType), 1))
    End Function

End Class
