' Builds the parameter window's editors at runtime and clamps what the user types into them. Each
' create method makes text boxes, combo boxes and labels and places them on page ownerTabIndex of
' TabControl1 by row arithmetic on its index. It reads the show flags that checkPassword sets at
' creation time, and some create methods read the lists that getParameters loads, so both must be
' set before they run. Each text box records a limit string under its own control name through
' getLimits or getLimitsOnlyPC and gets textChanges as its Leave handler. That handler looks the
' name up again, and assignLimits parses the string and clamps the value; formatDataValue and
' dataScale turn raw integers into displayed numbers.
Imports System.Math
Imports ADODB

Partial Public Class frmParameters519
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lays out one input row from the byte indef: a definition combo chosen by indef_547, then
    ''' combos fed by bit fields of indef. Bits 0-1 and 2-3 each pick one of four items, and bits 4
    ''' to 7 each pick one of two. Columns start at xPosition, +165, +245, +365, +470, +525, +600
    ''' and +670. Each column starts at the previous left plus its width plus 5, for example 165 +
    ''' 75 + 5 = 245.
    ''' </summary>
    Private Sub createTabControlInDef(ByVal controlName As String, ByVal title As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal indef_547 As Byte, ByVal description As String, ByVal indef As Byte)
        Dim txt As New Label
        Dim cmb As New ComboBox
        ' Never added to the page; it only lends a TextBox's default font to the labels below.
        Dim fntLabel As TextBox = New TextBox

        '> INDEF_547
        Dim strarrdef() As String
        Dim arrSplit(7) As Byte
        Dim tempString As String

        ' The text cBIN returns is padded on the left and cut to its last eight characters, so
        ' shorter results still give exactly eight digits.
        tempString = "00000000" & cBIN(indef)
        tempString = tempString.Substring(Len(tempString) - 8, 8)

        Dim K As Integer
        For K = 0 To 7
            ' Reversed so arrSplit(0) holds the rightmost, least significant digit. For indef 45
            ' ("00101101") this gives arrSplit = 1,0,1,1,0,1,0,0.
            arrSplit(K) = tempString.Substring(7 - K, 1)
        Next

        Dim strr As String
        strr = LangugaeManagment.LangBufferHash("strParamIndefDesc547")

        ' Only the pieces before the last comma become items, because the loop stops at UBound -
        ' 1; each item is shown as "K:text".
        strarrdef = Split(strr, ",")

        With cmb
            .Name = "cmb" + controlName + Index.ToString + "1"
            .Left = xPosition
            .Top = (Index * 22) + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 160

            .DropDownStyle = ComboBoxStyle.DropDownList
            For K = 0 To UBound(strarrdef) - 1
                .Items.Add(K & ":" & strarrdef(K))
            Next
            ' indef_547 must be below the item count, or setting SelectedIndex throws
            ' ArgumentOutOfRangeException.
            .SelectedIndex = indef_547

            .Visible = True
            ' Enabled follows showInputRelayParam as it stands now; later flag changes do not
            ' reach controls already built.
            .Enabled = showInputRelayParam
            .BringToFront()
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
        End With

        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmb)

        With txt
            .AutoSize = True
            .Visible = True
            .Text = description
            .Left = xPosition
            .Top = (Index * 22) + 10
            .Font = fntLabel.Font

            .BringToFront()
        End With


        TabControl1.TabPages(ownerTabIndex).Controls.Add(txt)

        txt = Nothing
        txt = New Label

        With txt
            .AutoSize = True
            .Visible = True
            .Text = title
            ' The row title sits 60 px left of the first combo and 5 px lower.
            .Left = xPosition - 60
            .Top = (Index * 22) + 10 + 5
            .Font = fntLabel.Font

            .BringToFront()
        End With

        TabControl1.TabPages(ownerTabIndex).Controls.Add(txt)
        cmb = Nothing

        cmb = New ComboBox
        With cmb
            .Name = "cmb" + controlName + Index.ToString + "1"
            .Left = xPosition + 165
            .Top = (Index * 22) + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)

            .Width = 75
            .Items.Add(LangugaeManagment.LangBufferHash("createTabControlInDef_cmb0"))
            .Items.Add(LangugaeManagment.LangBufferHash("createTabControlInDef_cmb1"))
            .Items.Add(LangugaeManagment.LangBufferHash("createTabControlInDef_cmb2"))
            .Items.Add(LangugaeManagment.LangBufferHash("createTabControlInDef_cmb3"))

            .DropDownStyle = ComboBoxStyle.DropDownList

            ' Bits 1 and 0 read as a two-digit binary number; in the indef 45 example "01" selects
            ' item 1.
            Dim indefIndex As Byte = Convert.ToInt16(arrSplit(1) & arrSplit(0), 2)
            .SelectedIndex = indefIndex

            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
        End With

        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmb)

        cmb = New ComboBox
        With cmb
            .Name = "cmb" + controlName + Index.ToString + "2"
            .Left = xPosition + 245
            .Top = (Index * 22) + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)

            .Width = 115
            .Items.Add(LangugaeManagment.LangBufferHash("createTabControlInDef_cmb1_0"))
            .Items.Add(LangugaeManagment.LangBufferHash("createTabControlInDef_cmb1_1"))
            .Items.Add(LangugaeManagment.LangBufferHash("createTabControlInDef_cmb1_2"))
            .Items.Add(LangugaeManagment.LangBufferHash("createTabControlInDef_cmb1_3"))

            .DropDownStyle = ComboBoxStyle.DropDownList
            Dim tempIndex As Integer
            ' Bits 3 and 2 form the second two-bit index; for indef 45 "11" selects item 3, the
            ' last of the four.
            tempIndex = Convert.ToInt16(arrSplit(3) & arrSplit(2), 2)
            .SelectedIndex = tempIndex

            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
        End With

        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmb)

        cmb = New ComboBox
        With cmb
            .Name = "cmb" + controlName + Index.ToString + "3"
            .Left = xPosition + 365
            .Top = (Index * 22) + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)

            .Width = 100
            .Items.Add(LangugaeManagment.LangBufferHash("createTabControlInDef_cmb2_0"))
            .Items.Add(LangugaeManagment.LangBufferHash("createTabControlInDef_cmb2_1"))

            .DropDownStyle = ComboBoxStyle.DropDownList
            ' Single-bit fields are used directly as the index of a two-item list.
            .SelectedIndex = arrSplit(4)

            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
        End With

        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmb)

        cmb = New ComboBox
        With cmb

            .Name = "cmb" + controlName + Index.ToString + "4"
            .Left = xPosition + 470
            .Top = (Index * 22) + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)

            .Width = 50
            .Items.Add("0:NO")
            .Items.Add("1:NC")

            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = arrSplit(5)

            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
        End With

        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmb)

        cmb = New ComboBox
        With cmb
            .Name = "cmb" + controlName + Index.ToString + "5"
            .Left = xPosition + 525
            .Top = (Index * 22) + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)

            .Width = 70
            .Items.Add(LangugaeManagment.LangBufferHash("createTabControlInDef_cmb3_0"))
            .Items.Add(LangugaeManagment.LangBufferHash("createTabControlInDef_cmb3_1"))

            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = arrSplit(6)

            .Visible = True
            .Enabled = showInputRelayParam
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmb)

        cmb = Nothing
        cmb = New ComboBox
        With cmb
            .Name = "cmb" + controlName + Index.ToString + "6"
            .Left = xPosition + 600
            .Top = (Index * 22) + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)

            .Width = 60
            .Items.Add(LangugaeManagment.LangBufferHash("createTabControlInDef_cmb4_0"))
            .Items.Add(LangugaeManagment.LangBufferHash("createTabControlInDef_cmb4_1"))

            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = arrSplit(7)

            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmb)

        txt = Nothing
        txt = New Label
        With txt
            .Name = "lbl" + controlName + Index.ToString + "7"
            .Left = xPosition + 670
            .Top = (Index * 22) + 13
            .Font = fntLabel.Font

            ' Titles not listed here leave the pin label empty; both the English and the Turkish
            ' title spellings map to the same pin.
            Select Case title
                Case "INPUT 01", "GIRIS 01"
                    .Text = "PIN 27"
                Case "INPUT 02", "GIRIS 02"
                    .Text = "PIN 26"
                Case "INPUT 03", "GIRIS 03"
                    .Text = "PIN 25"
                Case "INPUT 04", "GIRIS 04"
                    .Text = "PIN 28"
                Case "INPUT 05", "GIRIS 05"
                    .Text = "PIN 21"
                Case "INPUT 06", "GIRIS 06"
                    .Text = "PIN 24"
                Case "INPUT 07", "GIRIS 07"
                    .Text = "PIN 22"
            End Select

            .Visible = True

            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(txt)

    End Sub

    ''' <summary>
    ''' Builds one relay definition combo listing every entry of relayDefinitions, numbered from
    ''' 000, with relValue selected and a title label to its left.
    ''' </summary>
    Private Sub createTabControlRelDef(ByVal controlName As String, ByVal title As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal relValue As Integer)

        Dim i As Integer
        Dim j As Integer
        Dim txt As New Label
        Dim cmb As New ComboBox
        Dim fntLabel As TextBox = New TextBox

        Try


            With cmb
                .Name = "cmb" + controlName
                .Left = xPosition
                .Top = (Index * 22) + 10
                .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)

                .Width = 185

                .DropDownStyle = ComboBoxStyle.DropDownList
                For i = LBound(relayDefinitions) To UBound(relayDefinitions)
                    ' j starts at 0 and is zero-padded to three digits, so j = 7 gives "0007" and
                    ' the last three characters "007". Because getParameters appends a comma to
                    ' the list, its final empty entry shows as a numbered item with no text.
                    .Items.Add(("000" & j).Substring(("000" & j).Length - 3, 3) & ":" & relayDefinitions(i))
                    j += 1
                Next
                ' A relValue outside the list throws here; the Catch shows a message and the title
                ' label is then never added.
                .SelectedIndex = relValue

                .Visible = True
                .Enabled = showInputRelayParam
                .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
                .BringToFront()
            End With

            TabControl1.TabPages(ownerTabIndex).Controls.Add(cmb)
            With txt
                .AutoSize = True
                .Visible = True
                .Text = title
                .Left = xPosition - 60
                ' Centres the label on the combo's height, then shifts it 5 px down.
                .Top = cmb.Top + ((cmb.Height - txt.Height) / 2) + 5
                .Font = fntLabel.Font

                .BringToFront()
            End With

            TabControl1.TabPages(ownerTabIndex).Controls.Add(txt)
        Catch ex As Exception

            MsgBox(LangugaeManagment.LangBufferHash("createTabControlRelDef_ex"))
        End Try

    End Sub

    ''' <summary>
    ''' Shows a read-only counter: value, title and unit are all labels, so no limits or Leave
    ''' handler are attached. Rows are 14 px apart, tighter than the 22 px of the editable rows.
    ''' </summary>
    Private Sub createTabControlCounters(ByVal ownerTabIndex As Integer, ByVal controlName As String, ByVal title As String, ByVal value As String, ByVal index As Integer, ByVal xPosition As Integer, ByVal unit As String)

        Dim txt As New Label
        Dim txt1 As New Label
        Dim txtValue As New Label

        With txtValue

            .Name = "txt" + controlName + index.ToString
            .Text = value
            .AutoSize = True
            .Left = xPosition
            .Top = (index * 14) + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)

        End With

        With txt
            .AutoSize = True
            .Visible = True
            .Text = title.Trim
            .Left = xPosition - 150
            ' The title is placed 150 px left of the value and centred on its height.
            .Top = txtValue.Top + ((txtValue.Height - txt.Height) / 2)
            .Font = txtValue.Font

            .BringToFront()
            .AutoSize = True
        End With

        With txt1
            .AutoSize = True
            .Visible = True
            .Text = unit
            ' The unit follows the value label's current width plus a 5 px gap.
            .Left = txtValue.Left + txtValue.Width + 5
            .Top = txt.Top
            .Font = txtValue.Font

            .BringToFront()
        End With

        TabControl1.TabPages(ownerTabIndex).Controls.Add(txtValue)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(txt)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(txt1)

    End Sub

    ''' <summary>
    ''' Shows a weekly schedule entry as a day label, an hour combo and a minute combo decoded from
    ''' value, counted in ten-minute steps. Rows start one line lower, at (Index + 1) * 22 + 10.
    ''' </summary>
    Private Sub createTabControlWorkout(ByVal controlName As String, ByVal title As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal value As Integer, ByVal day_of_week As Byte)
        Dim txt As New Label
        Dim cmb As New ComboBox
        Dim fontLabel As TextBox = New TextBox
        Dim cmb2 As New ComboBox
        Dim strarrdays() As String

        Dim daystr As String
        Dim daystr2 As String
        With cmb
            .Name = "cmb" + controlName + Index.ToString + "2"
            .Left = xPosition + 85
            .Top = (Index + 1) * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)

            .Width = 45

            .Enabled = showWeeklySchedule
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            ' Hour items run "01" to "24", so item 0 stands for hour 1.
            For i = 1 To 24
                daystr = "00" & i
                .Items.Add(daystr.Substring(daystr.Length - 2))
            Next

            .DropDownStyle = ComboBoxStyle.DropDownList
            ' Hour index is value \ 6 - 1; value 51 gives 8 - 1 = 7, showing "08". Values 0 to 5
            ' give -1, which leaves the combo with no selection.
            If (value \ 6) - 1 <= 25 Then
                .SelectedIndex = (value \ 6) - 1
            End If
            .Visible = True
            .BringToFront()

        End With

        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmb)

        cmb2 = New ComboBox
        With cmb2
            .Name = "cmb" + controlName + Index.ToString + "2"
            .Left = xPosition + 130
            .Top = (Index + 1) * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)

            .Width = 45

            .Enabled = showWeeklySchedule
            ' Minute items are "00", "10" up to "50", one per ten-minute step.
            For i = 0 To 50 Step 10
                daystr2 = "00" & i
                .Items.Add(daystr2.Substring(daystr2.Length - 2))
            Next
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .DropDownStyle = ComboBoxStyle.DropDownList
            ' The remainder picks the minute; value 51 gives 51 Mod 6 = 3, showing "30", so the
            ' entry reads 08:30.
            .SelectedIndex = value Mod 6
            .Visible = True
            .BringToFront()
        End With

        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmb2)

        ' day_of_week indexes the comma-separated day names, so it must be below their count.
        strarrdays = Split(LocRM.GetString("strParamDaysArray"), ",")

        With txt
            .AutoSize = True
            .Visible = True
            .Text = strarrdays(day_of_week)
            .Left = xPosition
            .Top = cmb2.Top + ((cmb2.Height - txt.Height) / 2)
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)

            .BringToFront()
        End With


        TabControl1.TabPages(ownerTabIndex).Controls.Add(txt)

        txt = Nothing
        txt = New Label

        With txt
            .AutoSize = True
            .Visible = True
            .Text = title
            .Left = xPosition - 45
            .Top = cmb2.Top + ((cmb2.Height - txt.Height) / 2)
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)

            .BringToFront()
        End With

        TabControl1.TabPages(ownerTabIndex).Controls.Add(txt)

    End Sub

    ''' <summary>
    ''' Records the limit string for a box under key, in the form "&lt;min hex&gt;x&lt;max
    ''' hex&gt;_&lt;dataType&gt;" that assignLimits parses. The source list depends on controlName
    ''' and, for the three program lists, on matching ownerIndex. INDEF, RELDEF and unmatched names
    ''' get no entry.
    ''' </summary>
    Private Sub getLimits(ByVal controlName As String, ByVal key As String, ByVal index As Integer, ByVal dataType As String, ByVal ownerIndex As Int32)

        If controlName = "pgm0" And ownerIndex = 0 Then
            ' index selects the entry in the list, so the box's Index must lie inside that list.
            limitsByName.Item(key) = programLimits0(index) & "_" & dataType
        ElseIf controlName = "pgm1" And ownerIndex = 1 Then
            limitsByName.Item(key) = programLimits1(index) & "_" & dataType
        ElseIf controlName = "pgm2" And ownerIndex = 2 Then
            limitsByName.Item(key) = programLimits2(index) & "_" & dataType
        ElseIf InStr(controlName, "OIL_TBL_") > 0 Or InStr(controlName, "TEMP_TBL_") > 0 Then
            limitsByName.Item(key) = programLimits(index) & "_" & dataType
        ElseIf controlName = "pass" Then
            ' The password box is bounded by "0xFF": split on "x" this gives min 0 and max 255.
            limitsByName.Item(key) = "0x" & Hex(255) & "_" & dataType
        ElseIf controlName = "INDEF" Then
        ElseIf controlName = "RELDEF" Then
        End If

    End Sub

    ''' <summary>
    ''' Same scheme as getLimits, but for boxes whose names contain "PC". All of these read from
    ''' programLimitsOnlyPC and store into limitsByNameOnlyPC, which textChanges consults for such
    ''' names.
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
    ''' Clamps currentValue between the min and max encoded in limitValue and returns the result as
    ''' text. A Nothing limit returns the value unchanged, and a non-numeric value comes back as 0.
    ''' </summary>
    Private Function assignLimits(ByVal limitValue As String, ByVal currentValue As String) As String
        Dim maxValue As Integer
        Dim minValue As Integer
        Dim str As String
        Dim len As Integer

        ' InStr gives the 1-based position of "_", and 0 when it is absent or limitValue is
        ' Nothing, so this line is reached before the Nothing check.
        len = InStr(limitValue, "_")

        If IsNothing(limitValue) = False Then

            Try
                If len > 0 Then
                    Dim datType As String
                    Dim valueS() As String

                    datType = limitValue.Substring(len, (limitValue.Length - len))
                    ' For "0x64_x0.1", len is 5, the type is "x0.1", and the range part "0x64"
                    ' splits into "0" and "64".
                    valueS = Split(limitValue.Substring(0, len - 1), "x")

                    ' Each bound is read as hex and scaled like the displayed value: "64" is 100,
                    ' and 100 * 0.1 gives a max of 10.
                    minValue = formatDataValue(CDbl("&H" & valueS(0)), datType)
                    maxValue = formatDataValue(CDbl("&H" & valueS(1)), datType)
                End If

                ' With the bounds 0 and 10, "12" returns "10", "-3" returns "0" and "7" stays "7".
                ' Without "_" both bounds stay 0, so every number comes back as 0.
                If CDbl(currentValue) >= minValue Then
                    If CDbl(currentValue) <= maxValue Then
                        str = currentValue
                    Else
                        str = maxValue

                    End If
                Else
                    str = minValue
                End If
            Catch ex As Exception
                ' Any parse or conversion failure, such as text that CDbl cannot read, yields 0.
                str = 0
            End Try

        Else
            str = currentValue

        End If

        assignLimits = str

    End Function

    Private Sub getParameters()
        ' Each list keeps one empty slot after its last item, as the sibling windows load them.
        programLimits = Split(LangBufferHash("programlimitsStr_519") & ",", ",")
        relayDefinitions = Split(LangBufferHash("reldef_519") & ",", ",")
        programsOnlyPC = Split(LangBufferHash("programs_OnlyPC_519") & ",", ",")
        programTypesOnlyPC = Split(LangBufferHash("programtypesOnlyPCStr_519") & ",", ",")
        programLimitsOnlyPC = Split(LangBufferHash("programlimitsOnlyPCStr_519") & ",", ",")
        programUnitsOnlyPC = Split(LangBufferHash("units_OnlyPC_519") & ",", ",")
        programLimits0 = Split(LangBufferHash("ProgramLimits547_0_519"), ",")
        programLimits1 = Split(LangBufferHash("ProgramLimits547_1_519") & ",", ",")
        programLimits2 = Split(LangBufferHash("ProgramLimits547_2_519") & ",", ",")
    End Sub

    ''' <summary>
    ''' Sets every show flag to True; the create methods copy these flags into Enabled when they
    ''' build each control.
    ''' </summary>
    Private Sub checkPassword()
        showPGMParam = True
        showFactoryParam = True
        showStringParam = True
        showSensorParam = True
        showOperatingParam = True
        showInputRelayParam = True
        showWeeklySchedule = True
    End Sub

    ''' <summary>
    ''' Builds one labelled numeric text box with its unit. The name prefix it chooses drives
    ''' textChanges later: "TEL" skips clamping, "PC" selects the PC limit table, and "calsaat" also
    ''' marks the hours as modified.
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
            If title.Contains("PC") Then
                getLimitsOnlyPC(controlName, .Name, Index, typeData)
            Else
                ' Limits here are stored with dataType "1", which dataScale treats as factor 1, so
                ' the hex bounds are compared unscaled.
                getLimits(controlName, .Name, Index, "1", ownerTabIndex)
            End If
            ' Every box gets the same Leave handler, so clamping happens when focus leaves, not on
            ' each keystroke.
            AddHandler .Leave, AddressOf textChanges
            ' Both lengths must be positive to widen the box to 80 + txtlength and cap its input
            ' at paramLength characters.
            If txtlength > 0 And paramLength > 0 Then
                .Width = 80 + txtlength
                .MaxLength = paramLength
            End If
            ' Starts disabled; only names containing "pgm", or exactly "con" or "op_mode", are
            ' re-enabled from their flags.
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
            .Left = TxtBox.Left + TxtBox.Width + 5
            .Top = lblTitle.Top + 3
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Bold, GraphicsUnit.Pixel)
            .ForeColor = Color.DarkBlue
            .BringToFront()
        End With
        ' Bar and volt values are shown with one decimal and a dot separator.
        If (lblUnit.Text = "bar" Or lblUnit.Text = "V") Then TxtBox.Text = FormatNumber(TxtBox.Text, 1).Replace(",", ".")
        TabControl1.TabPages(ownerTabIndex).Controls.Add(TxtBox)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblTitle)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblUnit)
    End Sub

    ''' <summary>
    ''' Builds one sensor text box with a side title, a header centred above and a unit to its
    ''' right. The box is enabled from showSensorParam and clamped on leave like the others.
    ''' </summary>
    Private Sub createTabControlSensor(ByVal controlName As String, ByVal title As String, ByVal label_title As String, ByVal typeData As String, ByVal unit As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal strValue As String, Optional ByVal Only As String = "")
        Dim label0 As New Label
        Dim lblUnit As New Label
        Dim label_title_Obj As New Label
        Dim txtBox As New TextBox
        ' All four controls are shifted 40 px right of the caller's position.
        xPosition = xPosition + 40
        With txtBox
            .Name = "txt" & controlName & Index
            ' Int drops any fraction of the trimmed text before scaling, so " 25 " with "x0.1"
            ' shows 2.5.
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
            ' An empty title is placed at the box's own left instead of 108 px before it.
            .Left = If(title = "", xPosition, xPosition - 108)
            .Top = txtBox.Top + ((txtBox.Height - label0.Height) / 2)
            .Font = txtBox.Font
            .BringToFront()
        End With
        With label_title_Obj
            .AutoSize = True
            .Visible = True
            .Text = label_title
            ' Centres the header over the 40 px box, 20 px above it.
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
    ''' Second sensor block, laid out like createTabControlSensor but lower. Its header sits 40 px
    ''' above the box and 30 px to the right of centre.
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
            ' Adding 20 back lines the unit up with the text box row.
            .Top = lblTitle.Top + 20
            .Font = TxtBox.Font
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(TxtBox)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblTitle)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lbl_hdr)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblUnit)
    End Sub

    ''' <summary>
    ''' Leave handler of every editor: empty text becomes 0, then the value is clamped to its limits
    ''' (TEL fields excepted) and the parameters are marked modified.
    ''' </summary>
    Private Sub textChanges(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' An empty box is set to 0 before clamping, so a cleared field never keeps empty text.
        If sender.Text = "" Then sender.Text = 0
        Try
            ' sender is late bound; every box reaching here is a TextBox made by the create
            ' methods, whose Name prefix chooses the branch.
            If Not sender.Name.ToString.Contains("TEL") Then
                If sender.Name.ToString.Contains("PC") Then
                    sender.Text = assignLimits(limitsByNameOnlyPC.Item(sender.Name), sender.Text)
                Else
                    sender.Text = assignLimits(limitsByName.Item(sender.Name), sender.Text)
                End If
            End If
            ' Set only after clamping succeeds; an exception in the lookup or clamp skips both
            ' flags.
            parameterModified = True
            If sender.Name.ToString.Contains("calsaat") Then parameterHoursModified = True
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Scales a raw value by the factor named in dataType (unknown names use 1), rounded to one decimal.
    ''' </summary>
    Private Function formatDataValue(ByVal data As Integer, ByVal dataType As String) As Double
        ' For example 25 with "x0.1" gives 2.5, and 3 with "x50" gives 150.
        Return FormatNumber(dataScale(dataType) * data, 1)
    End Function

    ''' <summary>
    ''' Inverse of formatDataValue, so 2.5 with "x0.1" gives 25. The dot that volt and bar boxes show is read
    ''' as the decimal comma of the program's culture.
    ''' </summary>
    Private Function formatDataValueReverse(ByVal data As String, ByVal dataType As String) As Double
        Return FormatNumber(CDbl(data.Replace(".", ",")) / dataScale(dataType), 1)
    End Function

    ''' <summary>
    ''' Maps a type name to its multiplier; any other name, including "1" and an empty string,
    ''' scales by 1.
    ''' </summary>
    Private Function dataScale(ByVal dataType As String) As Double
        Select Case dataType
            Case "x2" : Return 2
            Case "x10" : Return 10
            Case "x50" : Return 50
            Case "x0.1" : Return 0.1
            Case "x0.2" : Return 0.2
            Case "x0.5" : Return 0.5
            Case Else : Return 1
        End Select
    End Function
End Class
