' Builds the controls on the parameter form's tab pages and clamps entered values against
' per-field limit strings. Each create routine makes text boxes, combo boxes and labels. It places
' them in rows worked out from an index and adds them to the page of TabControl1 chosen by
' ownerTabIndex. Text boxes register their names through getLimits or getLimitsOnlyPC, which store
' a "minxmax_type" string in limitsByName or limitsByNameOnlyPC, and they hook textChanges on
' Leave; assignLimits parses such a string and clamps a value into its range. getParameters has to
' run first, because the builders and limit routines read the lists it splits out of
' LangBufferHash.
Imports System.Math, System.IO, System.Globalization

Partial Public Class frmParameters547
    Inherits System.Windows.Forms.Form

    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl

    ''' <summary>
    ''' Read once, when each input and relay definition combo is created, to set its Enabled state;
    ''' changing it later has no effect on controls already built.
    ''' </summary>
    Private showInputRelayParam As Boolean
    ''' <summary>
    ''' Read once, when the hour and minute combos of createTabControlWorkout are created, to set
    ''' their Enabled state.
    ''' </summary>
    Private showWeeklySchedule As Boolean

    ''' <summary>
    ''' Builds one input definition row: a 160 px function combo filled from strParamIndefDesc547
    ''' and selected by indef_547, a description label, a title label, then six combos that decode
    ''' the bit fields of indef. Bits 0-1 and 2-3 each give an index into a four-item combo, and
    ''' bits 4, 5, 6 and 7 each pick one of two items. Example: indef = &amp;HB5 (10110101) gives
    ''' bits 0-1 "01" = 1, bits 2-3 "01" = 1, bit 4 = 1, bit 5 = 1, bit 6 = 0 and bit 7 = 1.
    ''' </summary>
    Private Sub createTabControlInDef(ByVal controlName As String, ByVal title As String, ByVal ownerTabIndex As Integer, _
        ByVal xPosition As Integer, ByVal Index As Integer, ByVal indef_547 As Byte, ByVal description As String, ByVal indef As Byte)

        Dim lbl As New Label
        Dim cmb As New ComboBox
        Dim txt As New TextBox
        Dim index_byte(7) As Byte
        Dim cBin_indef As String
        Dim i As Integer
        Dim values() As String

        ' Left-padding with zeros and keeping the last eight characters fixes the width at eight,
        ' so that character 7 - i always holds bit i.
        cBin_indef = "00000000" & cBIN(indef)

        cBin_indef = cBin_indef.Substring((Len(cBin_indef) - 8), 8)


        ' This reverses the text order, so index_byte(0) is the rightmost, least significant
        ' character.
        For i = 0 To 7
            index_byte(i) = CType(cBin_indef.Substring(7 - i, 1), Byte)
        Next

        ' The loop below stops at UBound - 1, so the last element after the final comma never
        ' becomes an item.
        values = Split(LangBufferHash.Item("strParamIndefDesc547"), ",")

        With cmb
            .Name = "cmb" & controlName & Index & 1
            .Left = xPosition
            ' Rows are 22 px apart from a 10 px margin, so Index 3 sits at Top 76.
            .Top = Index * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 160
            .DropDownStyle = ComboBoxStyle.DropDownList

            For i = 0 To UBound(values) - 1
                .Items.Add(i & ":" & values(i))
            Next
            ' indef_547 must be below the number of listed items, or setting SelectedIndex throws
            ' ArgumentOutOfRangeException.
            .SelectedIndex = indef_547
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
        End With

        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmb)

        With lbl
            .AutoSize = True
            .Visible = True
            .Text = description
            .Left = xPosition
            .Top = Index * 22 + 10
            ' txt is never added to the page; it only supplies the default TextBox font for the
            ' labels.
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
            ' The title sits 65 px left of the function combo, in the same row.
            .Left = xPosition - 65
            .Top = Index * 22 + 10
            .Font = txt.Font
            .BringToFront()
        End With

        TabControl1.TabPages(ownerTabIndex).Controls.Add(lbl)
        cmb = Nothing

        '0
        cmb = New ComboBox
        With cmb
            .Name = "cmb" & controlName & Index & 1
            ' The bit combos follow each other with 5 px gaps: 0 + 160 ends at 160, so 165; 165 +
            ' 75 gives 245; 245 + 115 gives 365; 365 + 100 gives 470; 470 + 50 gives 525; 525 + 70
            ' gives 600.
            .Left = xPosition + 165
            .Top = Index * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)

            .Width = 75
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb0"))
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb1"))
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb2"))
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb3"))

            .DropDownStyle = ComboBoxStyle.DropDownList
            ' Bit 1 then bit 0 are joined and parsed as base 2, giving 0 to 3; bits "1","0" become
            ' "10" = 2, which selects the third item.
            Dim value1 As Byte = Convert.ToInt16("" & index_byte(1) & index_byte(0), 2)
            .SelectedIndex = value1
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
        End With

        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmb)

        '1
        cmb = New ComboBox
        With cmb
            .Name = "cmb" & controlName & Index & 2
            .Left = xPosition + 245
            .Top = Index * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)

            .Width = 115
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb1_0"))
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb1_1"))
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb1_2"))
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb1_3"))

            .DropDownStyle = ComboBoxStyle.DropDownList
            ' The same two-bit decoding applied to bits 3 and 2.
            Dim value2 As Integer = Convert.ToInt16("" & index_byte(3) & index_byte(2), 2)
            .SelectedIndex = value2
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)

        End With

        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmb)

        '2
        cmb = New ComboBox
        With cmb
            .Name = "cmb" & controlName & Index & 3
            .Left = xPosition + 365
            .Top = Index * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)

            .Width = 100
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb2_0"))
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb2_1"))

            .DropDownStyle = ComboBoxStyle.DropDownList
            ' A single bit, 0 or 1, selects one of the two items directly.
            .SelectedIndex = index_byte(4)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
        End With

        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmb)

        '3
        cmb = New ComboBox
        With cmb
            .Name = "cmb" & controlName & Index & 4
            .Left = xPosition + 470
            .Top = Index * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)

            .Width = 50
            ' These two items are fixed text and are not looked up in LangBufferHash.
            .Items.Add("0:NO")
            .Items.Add("1:NC")

            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = index_byte(5)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
        End With

        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmb)

        '4
        cmb = New ComboBox
        With cmb
            .Name = "cmb" & controlName & Index & 5
            .Left = xPosition + 525
            .Top = Index * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)

            .Width = 70

            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb3_0"))
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb3_1"))

            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = index_byte(6)
            .Visible = True
            .Enabled = showInputRelayParam
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .BringToFront()
        End With

        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmb)
        cmb = Nothing

        '5
        cmb = New ComboBox
        With cmb
            .Name = "cmb" & controlName & Index & 6
            .Left = xPosition + 600
            .Top = Index * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)

            .Width = 60
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb4_0"))
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb4_1"))

            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = index_byte(7)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
        End With

        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmb)

    End Sub

    ''' <summary>
    ''' Builds one relay row: a combo listing every relayDefinitions entry with its zero-based
    ''' position padded to three digits, so the eighth entry shows as "007:...", plus a title label
    ''' 65 px to the left. If anything throws, for example relValue outside the item range, a
    ''' localized error box is shown and the rest of the row is not built.
    ''' </summary>
    Private Sub createTabControlRelDef(ByVal controlName As String, ByVal title As String, ByVal ownerTabIndex As Integer, _
        ByVal xPosition As Integer, ByVal Index As Integer, ByVal relValue As Integer)

        Dim lbl As New Label
        Dim cmb As New ComboBox
        Dim txt As New TextBox
        Dim i, z As Integer

        Try
            With cmb
                .Name = "cmb" & controlName
                .Left = xPosition
                .Top = Index * 22 + 10
                .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
                .Width = 185
                .DropDownStyle = ComboBoxStyle.DropDownList

                ' z counts from 0 on its own, apart from i. Because getParameters adds a trailing
                ' comma, the last item is a number followed by empty text.
                For i = LBound(relayDefinitions) To UBound(relayDefinitions)
                    .Items.Add(("000" & z).Substring(("000" & z).Length - 3, 3) & ":" & relayDefinitions(i))
                    z = z + 1
                Next
                ' relValue is the zero-based position in relayDefinitions, the same number as the
                ' three-digit prefix.
                .SelectedIndex = relValue
                .Visible = True
                .Enabled = showInputRelayParam
                .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
                .BringToFront()
            End With

            TabControl1.TabPages(ownerTabIndex).Controls.Add(cmb)
            With lbl
                .AutoSize = True
                .Visible = True
                .Text = title
                .Left = xPosition - 65
                ' Centres the label vertically on the combo; the Double from "/" is rounded when
                ' assigned to Top.
                .Top = cmb.Top + (cmb.Height - lbl.Height) / 2
                .Font = txt.Font
                .BringToFront()
            End With

            TabControl1.TabPages(ownerTabIndex).Controls.Add(lbl)

        Catch ex As Exception
            MsgBox(LangBufferHash.Item("createTabControlRelDef_ex"), MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' Builds one read-only counter row: the value in a Label, the trimmed title 150 px to its left
    ''' and the unit 5 px after the value's width. Rows here are 14 px apart rather than 22, so
    ''' counters pack tighter than the editable rows.
    ''' </summary>
    Private Sub createTabControlCounters(ByVal ownerTabIndex As Integer, ByVal controlName As String, ByVal title As String, _
                                    ByVal value As String, ByVal index As Integer, ByVal xPosition As Integer, ByVal unit As String)

        Dim lbl As New Label
        Dim lblUnit As New Label
        ' The value is held in a Label, not a TextBox, so counters cannot be edited and get no
        ' Leave handler or limits.
        Dim txt As New Label

        With txt
            .Name = "txt" & controlName & index
            .Text = value
            .AutoSize = True
            .Left = xPosition
            .Top = index * 14 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
        End With

        With lbl
            .AutoSize = True
            .Visible = True
            .Text = title.Trim
            .Left = xPosition - 150
            .Top = txt.Top + (txt.Height - lbl.Height) / 2
            .Font = txt.Font
            .BringToFront()
            .AutoSize = True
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
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblUnit)

    End Sub

    ''' <summary>
    ''' Builds one day of the weekly schedule. value counts ten-minute steps, hour * 6 + minutes /
    ''' 10; the hour combo takes value \ 6 - 1 and the minute combo takes value Mod 6. Example:
    ''' value 75 gives 75 \ 6 = 12, index 11 = "12", and 75 Mod 6 = 3, "30", so 12:30. Rows use
    ''' Index + 1, one row lower than the other builders.
    ''' </summary>
    Private Sub createTabControlWorkout(ByVal controlName As String, ByVal title As String, ByVal ownerTabIndex As Integer, _
        ByVal xPosition As Integer, ByVal Index As Integer, ByVal value As Integer, ByVal day_of_week As Byte)

        Dim lbl As New Label
        Dim cmb As New ComboBox
        Dim txt As New TextBox
        cmb = New ComboBox

        Dim strHour As String
        Dim strMin As String
        Dim i As Integer

        Dim arrayOfDays() As String

        With cmb
            .Name = "cmb" & controlName & Index & 2
            .Left = xPosition + 85
            .Top = (Index + 1) * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 45

            .Enabled = showWeeklySchedule
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)

            ' Hours are listed 01 to 24 with no 00, so index k shows hour k + 1.
            For i = 1 To 24
                strHour = "00" & i
                .Items.Add(strHour.Substring(strHour.Length - 2))
            Next

            .DropDownStyle = ComboBoxStyle.DropDownList
            ' Values 0 to 5 give index -1, which leaves the hour combo with nothing selected.
            If (value \ 6) - 1 <= 25 Then
                .SelectedIndex = (value \ 6) - 1
            End If

            .Visible = True
            .BringToFront()
        End With

        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmb)
        cmb = New ComboBox

        With cmb
            .Name = "cmb" & controlName & Index & 2
            .Left = xPosition + 130
            .Top = (Index + 1) * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)


            .Width = 45

            .Enabled = showWeeklySchedule

            ' Six items, 00 to 50, one per ten-minute step, matching value Mod 6.
            For i = 0 To 50 Step 10
                strMin = "00" & i
                .Items.Add(strMin.Substring(strMin.Length - 2))
            Next

            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = value Mod 6
            .Visible = True
            .BringToFront()

        End With


        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmb)
        ' day_of_week indexes the split day names directly, so it must lie within that list.
        arrayOfDays = Split(LangBufferHash.Item("strParamDaysArray"), ",")

        With lbl
            .AutoSize = True
            .Visible = True
            .Text = arrayOfDays(day_of_week)
            .Left = xPosition
            ' cmb now refers to the minute combo, so the day label is centred on that row.
            .Top = cmb.Top + (cmb.Height - lbl.Height) / 2
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .BringToFront()
        End With

        TabControl1.TabPages(ownerTabIndex).Controls.Add(lbl)
        lbl = Nothing

        lbl = New Label
        With lbl
            .AutoSize = True
            .Visible = True
            .Text = title
            ' The title sits 45 px left of the day name.
            .Left = xPosition - 45
            .Top = cmb.Top + (cmb.Height - lbl.Height) / 2
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .BringToFront()
        End With

        TabControl1.TabPages(ownerTabIndex).Controls.Add(lbl)

    End Sub

    ''' <summary>
    ''' Stores limitsByName(key) as "&lt;limit&gt;_&lt;dataType&gt;", choosing the limit list from
    ''' controlName. The pgm0, pgm1 and pgm2 lists are used only when ownerIndex matches the digit;
    ''' otherwise the name falls through to the table and "pass" tests and may store nothing. The
    ''' INDEF and RELDEF branches store nothing.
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
            ' This gives "0xFF_" plus the type, which assignLimits reads as minimum 0 and maximum
            ' FF, that is 255.
            limitsByName.Item(key) = "0x" & Hex(255) & "_" & dataType
        ElseIf controlName = "INDEF" Then
        ElseIf controlName = "RELDEF" Then
        End If

    End Sub

    ''' <summary>
    ''' Same scheme as getLimits, but into limitsByNameOnlyPC, from the single programLimitsOnlyPC
    ''' list and with no tab check. Here "pgm" must match exactly, while createTabControl's Enabled
    ''' test uses Contains("pgm").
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
    ''' Clamps currentValue into the range held in limitValue, "minxmax_type" with min and max in
    ''' hex, both passed through formatDataValue. An in-range value comes back unchanged and an
    ''' out-of-range value becomes the nearer bound. Any conversion failure, such as a non-numeric
    ''' currentValue, returns 0. Example: with bounds 0 and 255, "300" returns 255, "-4" returns 0
    ''' and "12" returns "12".
    ''' </summary>
    Private Function assignLimits(ByVal limitValue As String, ByVal currentValue As String) As String

        Dim dataType As String
        Dim localMax As Integer
        Dim localMin As Integer

        ' VB's InStr returns 0 for a Nothing string, so this is computed before the Nothing check
        ' without error.
        Dim divideString As Integer = InStr(limitValue, "_")

        If Not IsNothing(limitValue) Then

            Try

                'Getting Max and Min
                '*****************************

                If divideString > 0 Then
                    ' divideString is the 1-based position of "_", which as a 0-based index is the
                    ' character after it. For "0xFF_1" it is 5, so dataType = "1" and the text
                    ' before it is "0xFF", which splits on "x" into "0" and "FF".
                    dataType = limitValue.Substring(divideString, limitValue.Length - divideString)
                    Dim maxAndMin() As String = Split(limitValue.Substring(0, divideString - 1), "x")
                    ' Bounds are stored as Integer, so any fraction from formatDataValue is
                    ' rounded away.
                    localMin = formatDataValue(CDbl("&H" & maxAndMin(0)), dataType)
                    localMax = formatDataValue(CDbl("&H" & maxAndMin(1)), dataType)

                End If
                '******************************

                If CDbl(currentValue) >= localMin Then
                    If CDbl(currentValue) <= localMax Then
                        assignLimits = currentValue
                    Else
                        assignLimits = localMax
                    End If

                Else
                    assignLimits = localMin
                End If

            Catch
                assignLimits = 0
            End Try

        Else
            assignLimits = currentValue
        End If

    End Function

    ''' <summary>
    ''' Fills the shared lists read by the builders and limit routines from LangBufferHash; it must
    ''' run before any of them.
    ''' </summary>
    Private Sub getParameters()
        ' Each list keeps one empty slot after its last item, as the sibling windows load them.
        programs = Split(LangBufferHash("programs_547") & ",", ",")
        programLimits = Split(LangBufferHash("programlimitsStr_547") & ",", ",")
        relayDefinitions = Split(LangBufferHash("reldef_547") & ",", ",")
        programsOnlyPC = Split(LangBufferHash("programs_OnlyPC_547") & ",", ",")
        programTypesOnlyPC = Split(LangBufferHash("programtypesOnlyPCStr_547") & ",", ",")
        programLimitsOnlyPC = Split(LangBufferHash("programlimitsOnlyPCStr_547") & ",", ",")
        programUnitsOnlyPC = Split(LangBufferHash("units_OnlyPC_547") & ",", ",")
        ' programLimits0 is split without the extra comma, so it has no empty last slot.
        programLimits0 = Split(LangBufferHash("ProgramLimits547_0_547"), ",")
        programLimits1 = Split(LangBufferHash("ProgramLimits547_1_547") & ",", ",")
        programLimits2 = Split(LangBufferHash("ProgramLimits547_2_547") & ",", ",")
    End Sub

    ''' <summary>
    ''' Builds one parameter row: a right-aligned text box, a bold title 175 px to its left and a
    ''' dark blue unit after it. The title text picks the name prefix and whether the value goes
    ''' through formatDataValue. The limits are registered under that name. The box is enabled only
    ''' for controlName families pgm, con and op_mode, and stays disabled otherwise.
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
                ' The engine hours (tab 6, row 1) keep their first decimal, with a dot.
                If ownerTabIndex = 6 And Index = 1 Then
                    ' Example: "1234,56" becomes "1234.56" and is cut to "1234.5", truncating
                    ' without rounding; "87" becomes "87.0".
                    Dim hours As String = byteValue.Replace(",", ".")
                    If Not hours.Contains(".") Then hours &= ".0"
                    .Text = hours.Substring(0, hours.IndexOf(".") + 2)
                    .Width = 52
                End If
            End If
            .Left = xPosition - 5
            ' Boxes wrap every 25 indexes into one column, 22 px per row.
            .Top = (Index Mod 25) * 22 + 10
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            ' PC titles register with the real typeData, while all others pass a fixed "1" as
            ' dataType to getLimits.
            If title.Contains("PC") Then
                getLimitsOnlyPC(controlName, .Name, Index, typeData)
            Else
                getLimits(controlName, .Name, Index, "1", ownerTabIndex)
            End If
            AddHandler .Leave, AddressOf textChanges
            ' Both lengths must be positive: the width grows from 80 by txtlength and MaxLength
            ' limits typing to paramLength.
            If txtlength > 0 And paramLength > 0 Then
                .Width = 80 + txtlength
                .MaxLength = paramLength
            End If
            ' Disabled by default; only the three controlName cases below switch it on, using
            ' their show flags.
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
            ' The extra 5 px lowers the bold title slightly below the box's centre.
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
            ' Placed after the box's final width, so the 45, 52 or 80 + txtlength widths are
            ' already applied.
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
    ''' Builds one sensor cell: a 40 px right-aligned box, a row label to the left, a column heading
    ''' centred above and the unit to the right. The value is truncated to a whole number before
    ''' formatting, and the box is enabled by showSensorParam.
    ''' </summary>
    Private Sub createTabControlSensor(ByVal controlName As String, ByVal title As String, ByVal label_title As String, ByVal typeData As String, ByVal unit As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal strValue As String, Optional ByVal Only As String = "")
        Dim label0 As New Label
        Dim lblUnit As New Label
        Dim label_title_Obj As New Label
        Dim txtBox As New TextBox
        ' Shifts the whole cell 40 px right of the position passed in.
        xPosition = xPosition + 40
        With txtBox
            .Name = "txt" & controlName & Index
            ' Int floors the trimmed value, so "12.7" becomes 12 and "-2.5" becomes -3.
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
            ' An empty title puts the label at the box's Left instead of 108 px to the left.
            .Left = If(title = "", xPosition, xPosition - 108)
            .Top = txtBox.Top + ((txtBox.Height - label0.Height) / 2)
            .Font = txtBox.Font
            .BringToFront()
        End With
        With label_title_Obj
            .AutoSize = True
            .Visible = True
            .Text = label_title
            ' Centres the heading over the box using the label's width at this moment.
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

End Class
