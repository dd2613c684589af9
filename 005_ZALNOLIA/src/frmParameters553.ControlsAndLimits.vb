' Builds the editing controls of the frmParameters553 window at run time. Each creator method
' makes text boxes, combo boxes and labels, places them on a row computed from an index, and adds
' them to a page of TabControl1. Raw values are turned into display form by formatDataValue, by
' bit splitting or by integer division. Text boxes get textChanges as their Leave handler, and
' createTabControl records a min/max limit string under each box name through getLimits or
' getLimitsOnlyPC, which assignLimits can parse to clamp a value. getParameters must fill the
' limit, unit and relay lists from LangBufferHash before any creator reads them, and TabControl1
' must already hold the target pages.
Partial Public Class frmParameters553
    Inherits Form

    ''' <summary>
    ''' Holds the pages every creator method adds its controls to; each ownerTabIndex argument
    ''' indexes into its TabPages.
    ''' </summary>
    Friend WithEvents TabControl1 As TabControl

    ''' <summary>
    ''' Lays out one input definition row: a type combo selected by indef_547, a description label,
    ''' a title label 65 px to the left, and six combos that each show one bit field of the indef
    ''' byte. All controls share Top = Index * 22 + 10. Each field combo starts 5 px after the
    ''' previous one ends: +165 with width 75 ends at +240, so the next starts at +245, then +365,
    ''' +470, +525 and +600.
    ''' </summary>
    Private Sub createTabControlInDef(ByVal controlName As String, ByVal title As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal indef_547 As Byte, ByVal description As String, ByVal indef As Byte)
        Dim lblDimmedIndefTitle As New Label
        Dim cmbDimmedIndefValue As New ComboBox
        Dim txtTemp As New TextBox
        Dim i As Integer
        Dim b() As Byte = New Byte(8 - 1) {}
        Dim strTemp As String
        Dim tempIndef As Byte
        Dim labelArray() As String

        ' Zero-padding and then keeping the last eight characters makes the binary text exactly
        ' eight characters long, so every b index used below exists.
        strTemp = "00000000" & cBIN(indef)
        strTemp = strTemp.Substring(Len(strTemp) - 8, 8)
        ' b(0) takes the rightmost character and b(7) the leftmost, each converted to a Byte; for
        ' example "00010110" gives b(0)=0, b(1)=1, b(2)=1, b(3)=0, b(4)=1 and b(5) to b(7)=0.
        For i = 0 To 8 - 1
            b(i) = strTemp.Substring(7 - i, 1)
        Next
        ' The description list is comma separated; its item n becomes the entry "n:text" in the
        ' type combo.
        labelArray = Split(LangBufferHash.Item("strParamIndefDesc547"), ",")

        With cmbDimmedIndefValue
            .Name = "cmb" & controlName & Index & "1"
            .Left = xPosition
            .Top = Index * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 160
            .DropDownStyle = ComboBoxStyle.DropDownList
            ' do not activate indef option for Back-up voltage forbidden flag for the moment
            For i = 0 To UBound(labelArray) - 1
                .Items.Add(i & ":" & labelArray(i))
            Next
            ' indef_547 selects the type entry directly, so it must be below the number of entries
            ' added above or this assignment throws.
            .SelectedIndex = indef_547
            .Visible = True
            ' Every combo in this row is editable only when showInputRelayParam is set.
            .Enabled = showInputRelayParam
            .BringToFront()
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
        End With
        TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(cmbDimmedIndefValue)

        With lblDimmedIndefTitle
            .AutoSize = True
            .Visible = True
            .Text = description
            .Left = xPosition
            .Top = Index * 22 + 10
            .Font = txtTemp.Font
            .BringToFront()
        End With
        TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(lblDimmedIndefTitle)

        lblDimmedIndefTitle = Nothing
        lblDimmedIndefTitle = New Label
        With lblDimmedIndefTitle
            .AutoSize = True
            .Visible = True
            .Text = title
            ' The title sits 65 px left of xPosition, the same offset createTabControlRelDef uses.
            .Left = xPosition - 65
            .Top = Index * 22 + 10
            .Font = txtTemp.Font
            .BringToFront()
        End With
        TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(lblDimmedIndefTitle)


        cmbDimmedIndefValue = Nothing
        cmbDimmedIndefValue = New ComboBox
        With cmbDimmedIndefValue
            .Name = "cmb" & controlName & Index & "1"
            .Left = xPosition + 165
            .Top = Index * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 75
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb0"))
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb1"))
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb2"))
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb3"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            ' Bits 1 and 0 joined as a two-digit binary string give an index from 0 to 3 into the
            ' four entries; in the example above "10" selects entry 2.
            tempIndef = Convert.ToInt16(b(1) & b(0), 2)
            .SelectedIndex = tempIndef
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
        End With
        TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(cmbDimmedIndefValue)

        cmbDimmedIndefValue = New ComboBox
        With cmbDimmedIndefValue
            .Name = "cmb" & controlName & Index & "2"
            .Left = xPosition + 165 + 80
            .Top = Index * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 115
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb1_0"))
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb1_1"))
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb1_2"))
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb1_3"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            ' Bits 3 and 2 form the second two-bit field; in the example "01" selects entry 1.
            .SelectedIndex = Convert.ToInt16(b(3) & b(2), 2)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
        End With
        TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(cmbDimmedIndefValue)

        cmbDimmedIndefValue = New ComboBox
        With cmbDimmedIndefValue
            .Name = "cmb" & controlName & Index & "3"
            .Left = xPosition + 165 + 200
            .Top = Index * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 100
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb2_0"))
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb2_1"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            ' Single bits 4, 5, 6 and 7 each select entry 0 or 1 of a two-entry combo, here and in
            ' the combos below.
            .SelectedIndex = b(4)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
        End With
        TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(cmbDimmedIndefValue)


        cmbDimmedIndefValue = New ComboBox
        With cmbDimmedIndefValue
            .Name = "cmb" & controlName & Index & "4"
            .Left = xPosition + 165 + 200 + 105
            .Top = Index * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 50
            ' Entry 0 is NO and entry 1 is NC, so bit 5 chooses between them.
            .Items.Add("0:NO")
            .Items.Add("1:NC")
            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = b(5)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
        End With
        TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(cmbDimmedIndefValue)

        cmbDimmedIndefValue = New ComboBox
        With cmbDimmedIndefValue
            .Name = "cmb" & controlName & Index & "5"
            .Left = xPosition + 165 + 200 + 105 + 55
            .Top = Index * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 70
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb3_0"))
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb3_1"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = b(6)
            .Visible = True
            .Enabled = showInputRelayParam
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .BringToFront()
        End With
        TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(cmbDimmedIndefValue)


        cmbDimmedIndefValue = Nothing
        cmbDimmedIndefValue = New ComboBox
        With cmbDimmedIndefValue
            .Name = "cmb" & controlName & Index & "6"
            .Left = xPosition + 165 + 200 + 105 + 130
            .Top = Index * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 60
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb4_0"))
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb4_1"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = b(7)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
        End With
        TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(cmbDimmedIndefValue)

    End Sub

    ''' <summary>
    ''' Builds one relay definition combo that lists every relayDefinitions entry and preselects
    ''' relValue. The title goes 65 px to its left, centred vertically on the combo.
    ''' </summary>
    Private Sub createTabControlRelDef(ByVal controlName As String, ByVal title As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal relValue As Integer)
        Dim lblRelDefTitle As New Label
        Dim cmbRelDefValue As New ComboBox
        Dim txtTemp As New TextBox
        Dim i As Integer
        Dim relDefCount As Integer
        Try
            With cmbRelDefValue
                .Name = "cmb" & controlName
                .Left = xPosition
                .Top = Index * 22 + 10
                .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
                .Width = 185
                .DropDownStyle = ComboBoxStyle.DropDownList

                For i = LBound(relayDefinitions) To UBound(relayDefinitions)
                    ' Each entry is prefixed with its running count padded to three digits: count
                    ' 7 gives "0007", whose last three characters make "007:" before the
                    ' definition text.
                    .Items.Add(("000" & relDefCount).Substring(("000" & relDefCount).Length - 3, 3) & ":" & relayDefinitions(i))
                    relDefCount += 1
                Next i
                ' A relValue outside the list throws here, before the combo is added, so the Catch
                ' shows the message and neither control appears.
                .SelectedIndex = relValue
                .Visible = True
                .Enabled = showInputRelayParam
                .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
                .BringToFront()
            End With
            TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(cmbRelDefValue)

            With lblRelDefTitle
                .AutoSize = True
                .Visible = True
                .Text = title
                .Left = xPosition - 65
                ' Half the height difference centres the label on the combo; the Double result is
                ' rounded when it is stored in the Integer Top.
                .Top = cmbRelDefValue.Top + (cmbRelDefValue.Height - lblRelDefTitle.Height) / 2
                .Font = txtTemp.Font
                .BringToFront()
            End With
            TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(lblRelDefTitle)

        Catch ex As Exception
            MsgBox(LangBufferHash.Item("createTabControlRelDef_ex"), MsgBoxStyle.Critical)
        End Try
    End Sub


    ''' <summary>
    ''' Adds a read-only counter row of three labels: the value at xPosition, the trimmed title 150
    ''' px to its left, and the unit 5 px past the value's width.
    ''' </summary>
    Private Sub createTabControlCounters(ByVal ownerTabIndex As Integer, ByVal controlName As String, ByVal title As String,
                                        ByVal value As String, ByVal index As Integer, ByVal xPosition As Integer, ByVal unit As String)
        Dim lblCounterTitle As New Label
        Dim lblCounterUnit As New Label
        Dim lblCounterValue As New Label



        With lblCounterValue
            .Name = "txt" & controlName & index
            .Text = value
            .AutoSize = True
            .Left = xPosition
            ' Rows are 14 px apart here, tighter than the 22 px rows of the editable controls;
            ' index 3 gives Top 52.
            .Top = index * 14 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
        End With

        With lblCounterTitle
            .AutoSize = True
            .Visible = True
            .Text = title.Trim
            .Left = xPosition - 150
            .Top = lblCounterValue.Top + (lblCounterValue.Height - lblCounterTitle.Height) / 2
            .Font = lblCounterValue.Font

            .BringToFront()
            .AutoSize = True

        End With

        With lblCounterUnit
            .AutoSize = True
            .Visible = True
            .Text = unit
            .Left = lblCounterValue.Left + lblCounterValue.Width + 5
            ' The unit shares the title's Top, so the two line up on either side of the value.
            .Top = lblCounterTitle.Top

            .Font = lblCounterValue.Font
            .BringToFront()
        End With

        TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(lblCounterValue)
        TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(lblCounterTitle)
        TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(lblCounterUnit)

    End Sub


    ''' <summary>
    ''' Builds one weekly schedule row. An hour combo and a minute combo together show value as a
    ''' time in ten-minute steps, followed by the day name from strParamDaysArray and the title 45
    ''' px to its left, placed one 22 px row below Index. Both combos are editable only when
    ''' showWeeklySchedule is set.
    ''' </summary>
    Private Sub createTabControlWorkout(ByVal controlName As String, ByVal title As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal value As Integer, ByVal day_of_week As Byte)
        Dim lblCurrentTitle As New Label
        Dim cmbCurrentValue As New ComboBox
        Dim txtTemp As New TextBox
        cmbCurrentValue = New ComboBox
        Dim strTemp, strTemp2 As String
        Dim i As Integer
        Dim labelArray() As String

        With cmbCurrentValue
            .Name = "cmb" & controlName & Index & "2"
            .Left = xPosition + 85
            .Top = (Index + 1) * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 45
            .Enabled = showWeeklySchedule
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            ' Hour entries run from 01 to 24, so entry n shows hour n + 1.
            For i = 1 To 24
                strTemp = "00" & i
                .Items.Add(strTemp.Substring(strTemp.Length - 2))
            Next
            .DropDownStyle = ComboBoxStyle.DropDownList
            ' value \ 6 is the hour count, minus 1 because the list starts at 01: value 51 gives 8
            ' and selects entry 7, "08". A value below 6 yields -1, which leaves the hour box
            ' empty.
            If (value \ 6) - 1 <= 25 Then
                .SelectedIndex = (value \ 6) - 1
            End If

            .Visible = True
            .BringToFront()
        End With
        TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(cmbCurrentValue)


        cmbCurrentValue = New ComboBox
        With cmbCurrentValue
            .Name = "cmb" & controlName & Index & "2"
            .Left = xPosition + 130
            .Top = (Index + 1) * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 45
            .Enabled = showWeeklySchedule
            ' There are six entries, 00, 10 and so on up to 50, so value Mod 6 picks the
            ' ten-minute step: value 51 gives 3 and shows "30", which makes 08:30 together with
            ' the hour above.
            For i = 0 To 50 Step 10
                strTemp2 = "00" & i
                .Items.Add(strTemp2.Substring(strTemp2.Length - 2))
            Next
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = (value Mod 6)
            .Visible = True
            .BringToFront()
        End With
        TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(cmbCurrentValue)

        labelArray = Split(LangBufferHash.Item("strParamDaysArray"), ",")

        With lblCurrentTitle
            .AutoSize = True
            .Visible = True
            ' day_of_week indexes the comma-separated day names and must fall within that list.
            .Text = labelArray(day_of_week)
            .Left = xPosition
            .Top = cmbCurrentValue.Top + (cmbCurrentValue.Height - lblCurrentTitle.Height) / 2
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .BringToFront()
        End With
        TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(lblCurrentTitle)

        lblCurrentTitle = Nothing
        lblCurrentTitle = New Label

        With lblCurrentTitle
            .AutoSize = True
            .Visible = True
            .Text = title
            .Left = xPosition - 45
            .Top = cmbCurrentValue.Top + (cmbCurrentValue.Height - lblCurrentTitle.Height) / 2
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .BringToFront()
        End With
        TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(lblCurrentTitle)

    End Sub


    ''' <summary>
    ''' Stores the limit string for one control under key in limitsByName, as the program limit
    ''' entry followed by "_" and dataType, the form that assignLimits splits. pgm0, pgm1 and pgm2
    ''' match only on their own owner index, and names containing OIL_TBL_ or TEMP_TBL_ use
    ''' programLimits. INDEF, RELDEF and any other name store nothing.
    ''' </summary>
    Private Sub getLimits(ByVal controlName As String, ByVal key As String, ByVal index As Integer, ByVal dataType As String, ByVal ownerIndex As Integer)
        If controlName = "pgm0" And ownerIndex = 0 Then
            limitsByName.Item(key) = programLimits0(index) & "_" & dataType
        ElseIf controlName = "pgm1" And ownerIndex = 1 Then
            limitsByName.Item(key) = programLimits1(index) & "_" & dataType
        ElseIf controlName = "pgm2" And ownerIndex = 2 Then
            limitsByName.Item(key) = programLimits2(index) & "_" & dataType
        ElseIf InStr(controlName, "OIL_TBL_") > 0 Or InStr(controlName, "TEMP_TBL_") > 0 Then
            limitsByName.Item(key) = programLimits(index) & "_" & dataType
        ElseIf controlName = "pass" Then
            ' The password entry is fixed: Hex(255) is "FF", so the stored text is "0xFF_" plus
            ' dataType, which assignLimits reads as the range 0 to 255 before formatting.
            limitsByName.Item(key) = "0x" & Hex(255) & "_" & dataType
        ElseIf controlName = "INDEF" Then
        ElseIf controlName = "RELDEF" Then
        End If
    End Sub


    ''' <summary>
    ''' Uses the same scheme as getLimits for boxes whose title contains PC, writing into
    ''' limitsByNameOnlyPC from programLimitsOnlyPC. Here the name must be exactly pgm, and no owner
    ''' index is checked.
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
    ''' Clamps currentValue into the range encoded in limitValue as min hex, "x", max hex, "_",
    ''' type, and returns the result as a String. For example, "0xFF_1" splits before the underscore
    ''' into "0" and "FF", giving the bounds formatDataValue(0, "1") and formatDataValue(255, "1").
    ''' A value above the maximum returns the maximum, and one below the minimum returns the
    ''' minimum.
    ''' </summary>
    Private Function assignLimits(ByVal limitValue As String, ByVal currentValue As String) As String
        Dim loc As Integer
        Dim maxL As Integer
        Dim minL As Integer
        Dim limitStr As String
        Dim limitStrArray() As String
        ' InStr is 1-based, so loc is both the position of the underscore and the number of
        ' characters before it, which is what both Substring calls rely on.
        loc = InStr(limitValue, "_")
        ' With no limit string, the value passes through unchanged.
        If Not IsNothing(limitValue) Then
            Try
                If loc > 0 Then
                    limitStr = limitValue.Substring(loc, limitValue.Length - loc) 'striping _INT8...
                    limitStrArray = Split(limitValue.Substring(0, loc - 1), "x") 'striping _INT8...
                    minL = formatDataValue(CDbl("&H" & limitStrArray(0)), limitStr)
                    maxL = formatDataValue(CDbl("&H" & limitStrArray(1)), limitStr)
                End If

                ' The String currentValue is converted to a number for these comparisons. Text
                ' that does not convert, or bad hex in the limit, throws and lands in the Catch,
                ' which returns 0.
                If currentValue >= minL Then
                    If currentValue <= maxL Then
                        assignLimits = currentValue
                    Else
                        assignLimits = maxL
                    End If
                Else
                    assignLimits = minL
                End If
            Catch ex As Exception
                assignLimits = 0
            End Try
        Else
            assignLimits = currentValue
        End If

    End Function

    ''' <summary>
    ''' Fills the shared lists the creator methods read, each by splitting a comma-separated
    ''' LangBufferHash entry. It must run before any creator call that indexes them.
    ''' </summary>
    Private Sub getParameters()
        ' Each list keeps one empty slot after its last item, as the sibling windows load them.
        programLimits = Split(LangBufferHash("programlimitsStr_553") & ",", ",")
        relayDefinitions = Split(LangBufferHash("reldef_553") & ",", ",")
        programsOnlyPC = Split(LangBufferHash("programs_OnlyPC_553") & ",", ",")
        programTypesOnlyPC = Split(LangBufferHash("programtypesOnlyPCStr_553") & ",", ",")
        programLimitsOnlyPC = Split(LangBufferHash("programlimitsOnlyPCStr_553") & ",", ",")
        programUnitsOnlyPC = Split(LangBufferHash("units_OnlyPC_553") & ",", ",")
        programLimits0 = Split(LangBufferHash("ProgramLimits547_0_553"), ",")
        programLimits1 = Split(LangBufferHash("ProgramLimits547_1_553") & ",", ",")
        programLimits2 = Split(LangBufferHash("ProgramLimits547_2_553") & ",", ",")
    End Sub

    ''' <summary>
    ''' Builds one labelled text box row: the box near xPosition, a bold title 175 px to its left,
    ''' and a dark blue unit label 5 px past the box. The title text decides the name prefix and
    ''' whether the box shows the raw text or the formatDataValue result. The box name then becomes
    ''' the key of its limit entry.
    ''' </summary>
    Private Sub createTabControl(ByVal controlName As String, ByVal title As String, ByVal unit As String, ByVal typeData As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal byteValue As String, Optional ByVal txtlength As Integer = 0, Optional ByVal paramLength As Integer = 0)
        Dim lblTitle As New Label
        Dim lblUnit As New Label
        Dim TxtBox As New TextBox
        With TxtBox
            ' "@" wins over everything; PC and TEL titles keep their text or take the PC limits.
            If title.Contains("@") Then
                .Name = "txtcalsaat" & controlName & Index
                .Text = formatDataValue(byteValue, typeData)
            ElseIf title.Contains("PC") And title.Contains(":TEL") Then
                .Name = "txtTELPC" & controlName & Index
                .Text = byteValue
            ElseIf title.Contains("SITE") Or title.Contains("TEL NO") Then
                .Name = "txtPC" & controlName & Index
                .Text = byteValue
            ElseIf title.Contains("PC") Then
                .Name = "txtPC" & controlName & Index
                .Text = formatDataValue(byteValue, typeData)
            Else
                .Name = "txt" & controlName & Index
                .Text = formatDataValue(byteValue, typeData).ToString
                .Width = 45
            End If
            .Left = xPosition - 5
            ' Boxes wrap every 25 indexes into one column, 22 px per row.
            .Top = (Index Mod 25) * 22 + 10
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            ' PC boxes look up their limits by Index with typeData as the type. Other boxes pass
            ' the fixed type text "1" and their tab index to getLimits, so a SITE or TEL NO title
            ' without PC goes there too.
            If title.Contains("PC") Then
                getLimitsOnlyPC(controlName, .Name, Index, typeData)
            Else
                getLimits(controlName, .Name, Index, "1", ownerTabIndex)
            End If
            ' textChanges runs when focus leaves the box; each created box gets its own handler
            ' registration.
            AddHandler .Leave, AddressOf textChanges
            ' Both optional lengths must be positive to override the width: txtlength 40 gives
            ' width 120, and the box then accepts at most paramLength characters.
            If txtlength > 0 And paramLength > 0 Then
                .Width = 80 + txtlength
                .MaxLength = paramLength
            End If
            ' Boxes start disabled. They are enabled only for names containing pgm or equal to con
            ' or op_mode, each by its own show flag; all other boxes stay disabled.
            .Enabled = False
            .Visible = True
            If controlName.Contains("pgm") Then
                .Enabled = showPGMParam
            ElseIf controlName = "con" Then
                .Enabled = showFactoryParam
            ElseIf controlName = "op_mode" Then
                .Enabled = showOperatingParam
            End If
            .BringToFront()
        End With
        With lblTitle
            .AutoSize = True
            .Visible = True
            .Text = title
            .Left = xPosition - 175
            ' The extra 5 px sets the title slightly below the centre of the box.
            .Top = TxtBox.Top + (TxtBox.Height - lblTitle.Height) / 2 + 5
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Bold, GraphicsUnit.Pixel)
            .BringToFront()
        End With
        With lblUnit
            .AutoSize = True
            .Visible = True
            ' PC titles take their unit from programUnitsOnlyPC by Index; tabs 0 to 2 show the passed unit.
            If title.Contains("PC") Then
                .Text = programUnitsOnlyPC(Index)
            ElseIf ownerTabIndex <= 2 Then
                .Text = unit
            End If
            ' The unit is placed after the final box width, so wider boxes push their unit further
            ' right.
            .Left = TxtBox.Left + TxtBox.Width + 5
            .Top = lblTitle.Top + 3
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Bold, GraphicsUnit.Pixel)
            .ForeColor = Color.DarkBlue
            .BringToFront()
        End With
        ' Bar and volt values are shown with one decimal, in the culture's decimal comma that the write reads back.
        If (lblUnit.Text = "bar" Or lblUnit.Text = "V") Then TxtBox.Text = FormatNumber(TxtBox.Text, 1)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(TxtBox)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblTitle)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblUnit)
    End Sub

    ''' <summary>
    ''' Builds one sensor box with a side title, a caption above it and a unit to its right.
    ''' xPosition is first moved 40 px right. The value is trimmed and reduced to a whole number
    ''' with Int before formatDataValue, so any fraction is dropped.
    ''' </summary>
    Private Sub createTabControlSensor(ByVal controlName As String, ByVal title As String, ByVal label_title As String, ByVal typeData As String, ByVal unit As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal strValue As String, Optional ByVal Only As String = "")
        Dim label0 As New Label
        Dim lblUnit As New Label
        Dim label_title_Obj As New Label
        Dim txtBox As New TextBox
        xPosition = xPosition + 40
        With txtBox
            .Name = "txt" & controlName & Index
            .Text = formatDataValue(Int(Trim(strValue)), typeData)
            .Left = xPosition
            ' Sensor indexes start at 131 and wrap every 6 rows.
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
            ' An empty title puts its label at the box's own x, not 108 px to the left of it.
            .Left = If(title = "", xPosition, xPosition - 108)
            .Top = txtBox.Top + ((txtBox.Height - label0.Height) / 2)
            .Font = txtBox.Font
            .BringToFront()
        End With
        With label_title_Obj
            .AutoSize = True
            .Visible = True
            .Text = label_title
            ' The caption is centred horizontally over the box and sits 20 px above it.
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
        TabControl1.TabPages(ownerTabIndex).Controls.Add(txtBox)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(label0)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(label_title_Obj)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblUnit)
    End Sub

    ''' <summary>
    ''' Uses the same layout as createTabControlSensor for a second block lower on the page. The
    ''' title is lifted 20 px above the box row, and the caption sits 40 px above the box, shifted
    ''' 30 px right.
    ''' </summary>
    Private Sub createTabControlSensor2(ByVal controlName As String, ByVal title As String, ByVal label_title As String, ByVal typeData As String, ByVal unit As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal strValue As String, Optional ByVal Only As String = "")
        Dim lblTitle As New Label
        Dim lbl_hdr As New Label
        Dim lblUnit As New Label
        Dim TxtBox As New TextBox
        xPosition = xPosition + 40
        With TxtBox
            .Name = "txt" & controlName & Index
            .Text = formatDataValue(Int(Trim(strValue)), typeData)
            .Left = xPosition
            ' Same six-row grid as createTabControlSensor, drawn lower starting at Top 210.
            .Top = ((Index - 131) Mod 6) * 22 + 210
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 40
            .TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            AddHandler .Leave, AddressOf textChanges
            .Visible = True
            .Enabled = showSensorParam
            .BringToFront()
        End With
        With lblTitle
            .AutoSize = True
            .Visible = True
            .Text = title
            .Left = If(title = "", xPosition, xPosition - 108)
            ' The title sits 20 px above the box row; the unit label adds them back.
            .Top = TxtBox.Top + (TxtBox.Height - lblTitle.Height) / 2 - 20
            .Font = TxtBox.Font
            .BringToFront()
        End With
        With lbl_hdr
            .AutoSize = True
            .Visible = True
            .Text = label_title
            .Left = TxtBox.Left + TxtBox.Width / 2 - (lbl_hdr.Width / 2) + 30
            .Top = TxtBox.Top - 40
            .Font = TxtBox.Font
            .BringToFront()
        End With
        With lblUnit
            .AutoSize = True
            .Visible = True
            .Text = unit
            .Left = TxtBox.Left + TxtBox.Width + 5
            .Top = lblTitle.Top + 20
            .Font = TxtBox.Font
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(TxtBox)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblTitle)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lbl_hdr)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblUnit)
    End Sub
End Class
