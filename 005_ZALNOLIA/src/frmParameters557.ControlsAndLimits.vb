' Builds parameter rows at runtime on the pages of TabControl1: each create method lays out one
' row of combo boxes, text boxes and labels at a vertical position derived from its Index, fills
' item texts from LangBufferHash, and enables the row only when the matching show flag is set.
' getParameters loads the comma-separated lists that the relay-definition, limit and PC-only code
' reads. So these methods expect those arrays to be filled first. createTabControl stores a limit
' string under each text box's Name in limitsByName or limitsByNameOnlyPC and hooks textChanges to
' the box's Leave event. assignLimits clamps a value to a limit string of that form.
Partial Public Class frmParameters557
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every create method adds its controls to TabControl1.TabPages(ownerTabIndex), so that page
    ''' must already exist or the Add call throws.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl

    ''' <summary>
    ''' Builds one input-definition row. It has a title label at xPosition-65, a description label,
    ''' and seven DropDownList combos placed left to right at fixed offsets. indef_547 selects the
    ''' first combo, and the bits of indef select the other six.
    ''' </summary>
    Private Sub createTabControlInDef(ByVal controlName As String, ByVal title As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal indef_547 As Byte, ByVal description As String, ByVal indef As Byte)
        Dim cmb As New System.Windows.Forms.ComboBox
        Dim lbl As New Label
        Dim txtBox As New TextBox
        ' indef8(Y) holds the character for position Y of indef's text, counted from the right.
        Dim indef8(7) As Byte
        Dim value As String

        ' The cBIN text is left-padded with zeros and cut to its last eight characters. Each
        ' character must be a digit, or CByte throws. If cBIN gave "1011", the text becomes
        ' "00001011", so indef8(0)=1, indef8(1)=1, indef8(2)=0 and indef8(3)=1.
        value = "00000000" & cBIN(indef)
        value = value.Substring(Len(value) - 8, 8)
        For Y As Integer = 0 To 7
            indef8(Y) = CByte(value.Substring(7 - Y, 1))
        Next

        ' The description list is split on commas. The loop below adds every piece except the
        ' last.
        Dim stringValues() As String = Split(CType(LangBufferHash("strParamIndefDesc547"), String), ",")

        With cmb
            'set dimensions
            .Name = "cmb" & controlName & Index & "1"
            .Left = xPosition
            .Top = Index * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 160
            .DropDownStyle = ComboBoxStyle.DropDownList

            'complete list of item
            For Y As Integer = 0 To UBound(stringValues) - 1
                ' Each item is prefixed with its zero-based position, so the entries read "0:...",
                ' "1:..." and so on.
                .Items.Add(Y & ":" & stringValues(Y))
            Next

            ' indef_547 must be below the number of items added, or setting SelectedIndex throws.
            .SelectedIndex = indef_547
            'set visiblity 
            .Visible = True
            ' When showInputRelayParam is false, the row is shown but cannot be changed.
            .Enabled = showInputRelayParam
            .BringToFront()
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmb)

        'create label for the row next to combobox
        With lbl
            .AutoSize = True
            .Visible = True
            .Text = description
            .Left = xPosition
            .Top = Index * 22 + 10
            ' txtBox is never added to a page; it only lends the default TextBox font to the
            ' labels.
            .Font = txtBox.Font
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
            .Font = txtBox.Font
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lbl)

        cmb = Nothing
        cmb = New System.Windows.Forms.ComboBox
        With cmb
            'set dimensions
            .Name = "cmb" & controlName & Index & "1"
            .Left = xPosition + 165
            .Top = Index * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 75

            'complete list of item
            .Items.Add(LangBufferHash("createTabControlInDef_cmb0"))
            .Items.Add(LangBufferHash("createTabControlInDef_cmb1"))
            .Items.Add(LangBufferHash("createTabControlInDef_cmb2"))
            .Items.Add(LangBufferHash("createTabControlInDef_cmb3"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            ' Positions 1 and 0 form a two-digit binary number that picks one of four items. With
            ' the "00001011" example, "11" gives index 3, and the next combo's "10" (positions 3
            ' and 2) gives index 2.
            .SelectedIndex = Convert.ToInt16(indef8(1) & indef8(0), 2)
            'set visiblity 
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmb)

        cmb = New System.Windows.Forms.ComboBox
        With cmb
            'set dimensions
            .Name = "cmb" & controlName & Index & "2"
            .Left = xPosition + 245
            .Top = Index * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 115

            'complete list of item
            .Items.Add(LangBufferHash("createTabControlInDef_cmb1_0"))
            .Items.Add(LangBufferHash("createTabControlInDef_cmb1_1"))
            .Items.Add(LangBufferHash("createTabControlInDef_cmb1_2"))
            .Items.Add(LangBufferHash("createTabControlInDef_cmb1_3"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = Convert.ToInt16(indef8(3) & indef8(2), 2)
            'set visiblity 
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmb)

        cmb = New System.Windows.Forms.ComboBox
        With cmb
            'set dimensions
            .Name = "cmb" & controlName & Index & "3"
            .Left = xPosition + 365
            .Top = Index * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 100

            'complete list of item
            .Items.Add(LangBufferHash("createTabControlInDef_cmb2_0"))
            .Items.Add(LangBufferHash("createTabControlInDef_cmb2_1"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            ' Positions 4 to 7 are single digits, each choosing item 0 or 1 of a two-item combo. A
            ' digit above 1 would be out of range.
            .SelectedIndex = indef8(4)
            'set visiblity 
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmb)

        cmb = New System.Windows.Forms.ComboBox
        With cmb
            'set dimensions
            .Name = "cmb" & controlName & Index & "4"
            .Left = xPosition + 470
            .Top = Index * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 50

            'complete list of items
            .Items.Add("0:NO")
            .Items.Add("1:NC")
            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = indef8(5)
            'set visiblity 
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmb)

        cmb = New System.Windows.Forms.ComboBox
        With cmb
            'set dimensions
            .Name = "cmb" & controlName & Index & "5"
            .Left = xPosition + 525
            .Top = Index * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 70

            'complete list of items
            .Items.Add(LangBufferHash("createTabControlInDef_cmb3_0"))
            .Items.Add(LangBufferHash("createTabControlInDef_cmb3_1"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = indef8(6)
            'set visiblity 
            .Visible = True
            .Enabled = showInputRelayParam
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmb)

        cmb = Nothing
        cmb = New System.Windows.Forms.ComboBox
        With cmb
            'set dimensions
            .Name = "cmb" & controlName & Index & "6"
            .Left = xPosition + 600
            .Top = Index * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 60

            'complete list of items
            .Items.Add(LangBufferHash("createTabControlInDef_cmb4_0"))
            .Items.Add(LangBufferHash("createTabControlInDef_cmb4_1"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = indef8(7)
            'set visiblity 
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmb)

    End Sub

    ''' <summary>
    ''' Builds one relay-definition row: a combo listing every entry of relayDefinitions with a
    ''' numbered prefix, selected at relValue, and a title label to its left.
    ''' </summary>
    Private Sub createTabControlRelDef(ByVal controlName As String, ByVal title As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal relValue As Integer)
        Dim cmb As New System.Windows.Forms.ComboBox
        Dim lbl As New Label
        Dim txtBox As New TextBox
        Dim itemNumber As Integer

        ' Any failure, such as relayDefinitions still being Nothing or relValue being out of
        ' range, is caught before the combo is added, so the row is not built and a localized
        ' message appears instead.
        Try
            'create combobox for input relay parameters
            With cmb
                'set dimensions
                .Name = "cmb" & controlName
                .Left = xPosition
                .Top = Index * 22 + 10
                .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
                .Width = 185
                .DropDownStyle = ComboBoxStyle.DropDownList

                'complete list of relay definition items
                Dim Y As Integer
                For Y = LBound(relayDefinitions) To UBound(relayDefinitions)
                    ' itemNumber starts at 0 and is padded to three digits from the right, so 7
                    ' becomes "0007" and then "007:". Because the loop runs to UBound, the list
                    ' also gets a numbered entry for the empty slot getParameters appends.
                    .Items.Add(("000" & itemNumber).Substring(("000" & itemNumber).Length - 3, 3) & ":" & relayDefinitions(Y))
                    itemNumber = itemNumber + 1
                Next Y
                .SelectedIndex = relValue
                'set visiblity 
                .Visible = True
                .Enabled = showInputRelayParam
                .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)

                .BringToFront()
            End With
            TabControl1.TabPages(ownerTabIndex).Controls.Add(cmb)

            'create label for the row next to combobox
            With lbl
                .AutoSize = True
                .Visible = True
                .Text = title
                .Left = xPosition - 65
                ' The label is vertically centred on the combo. Its Height is read before its Font
                ' changes, so the centring uses the default label height.
                .Top = cmb.Top + (cmb.Height - lbl.Height) / 2
                .Font = txtBox.Font
                .BringToFront()
            End With
            TabControl1.TabPages(ownerTabIndex).Controls.Add(lbl)

        Catch ex As Exception
            ' The row is not retried; the caller carries on with the next row.
            MsgBox(LangBufferHash("createTabControlRelDef_ex"), MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' Builds a read-only counter row from three labels: the value, a trimmed legend 150 px to its
    ''' left, and the unit just after it. No text box or limit is involved.
    ''' </summary>
    Private Sub createTabControlCounters(ByVal ownerTabIndex As Integer, ByVal controlName As String, ByVal title As String, ByVal value As String, ByVal index As Integer, ByVal xPosition As Integer, ByVal unit As String)
        Dim lbl1 As New Label
        Dim lbl2 As New Label
        Dim lblValue As New Label

        With lblValue
            .Name = "txt" & controlName & index
            .Text = value
            .AutoSize = True
            .Left = xPosition
            ' Counter rows use a 14 px pitch, tighter than the 22 px of the editable rows.
            .Top = index * 14 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)

        End With

        'create label used like a legend
        With lbl1
            .AutoSize = True
            .Visible = True
            .Text = title.Trim
            .Left = xPosition - 150
            ' The legend is centred on the value label's height as it stands before either label
            ' is added to the page.
            .Top = lblValue.Top + (lblValue.Height - lbl1.Height) / 2
            .Font = lblValue.Font
            .BringToFront()
            .AutoSize = True
        End With

        'create label with the unit
        With lbl2
            .AutoSize = True
            .Visible = True
            .Text = unit
            ' The unit starts 5 px past the value label's right edge, using the width the value
            ' label reports at this point.
            .Left = lblValue.Left + lblValue.Width + 5
            .Top = lbl1.Top
            .Font = lblValue.Font
            .BringToFront()
        End With

        ' The labels are added only after all three are positioned, since the legend and unit take
        ' their places from lblValue.
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblValue)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lbl1)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lbl2)

    End Sub

    ''' <summary>
    ''' Builds one weekly-schedule row: an hour combo, a minute combo, a day-name label and a title
    ''' label. The time comes packed in value as a count of 10-minute steps.
    ''' </summary>
    Private Sub createTabControlWorkout(ByVal controlName As String, ByVal title As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal value As Integer, ByVal day_of_week As Byte)
        Dim cmb As New System.Windows.Forms.ComboBox
        Dim lbl As New Label
        Dim txtBox As New TextBox

        Dim selectedIndex As Integer
        Dim strDays() As String
        Dim tempValue As String

        cmb = New System.Windows.Forms.ComboBox
        With cmb
            'set dimensions
            .Name = "cmb" & controlName & Index & "2"
            .Left = xPosition + 85
            ' (Index + 1) pushes each row one 22 px step lower than the other row types use, which
            ' leaves the top line free.
            .Top = (Index + 1) * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 45
            .Enabled = showWeeklySchedule
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)

            'complete list of hour items
            For selectedIndex = 1 To 24
                ' Hours are listed "01" to "24", so item 0 stands for hour 1.
                tempValue = "00" & selectedIndex
                .Items.Add(tempValue.Substring(tempValue.Length - 2))
            Next selectedIndex
            .DropDownStyle = ComboBoxStyle.DropDownList

            ' value \ 6 is the hour, and the -1 maps it onto the list that starts at "01". For
            ' value 75, 75 \ 6 = 12, giving index 11, which shows "12". SelectedIndex is only set
            ' when this index is at most 25.
            If value \ 6 - 1 <= 25 Then .SelectedIndex = value \ 6 - 1

            'set visibility 
            .Visible = True
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmb)

        cmb = New System.Windows.Forms.ComboBox
        With cmb
            'set dimensions
            .Name = "cmb" & controlName & Index & "2"
            .Left = xPosition + 130
            .Top = (Index + 1) * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 45
            .Enabled = showWeeklySchedule
            ' Minutes are listed "00" to "50" in tens, six items that match value Mod 6.
            For selectedIndex = 0 To 50 Step 10
                tempValue = "00" & selectedIndex
                .Items.Add(tempValue.Substring(tempValue.Length - 2))
            Next selectedIndex
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .DropDownStyle = ComboBoxStyle.DropDownList
            ' For value 75, 75 Mod 6 = 3 selects "30", so 75 reads as 12:30.
            .SelectedIndex = value Mod 6
            'set visiblity 
            .Visible = True
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmb)

        ' day_of_week indexes the split day list directly. A value past the list's end throws,
        ' because there is no Try here.
        strDays = Split(CType(LangBufferHash("strParamDaysArray"), String), ",")

        With lbl
            .AutoSize = True
            .Visible = True
            .Text = strDays(day_of_week)
            .Left = xPosition
            ' Both labels are centred on the minute combo, which is the last one created.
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
            ' The title sits 45 px left of the day label.
            .Left = xPosition - 45
            .Top = cmb.Top + (cmb.Height - lbl.Height) / 2
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lbl)


    End Sub

    ''' <summary>
    ''' Stores under key a limit string of the form "&lt;limit entry&gt;_&lt;dataType&gt;". The
    ''' source array is chosen from the control name and, for the three program names, the owning
    ''' tab. A name that matches no branch, or pgm0 to pgm2 on a different tab, stores nothing.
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
            ' Hex(255) makes "0xFF", so a pass box gets "0xFF_<dataType>", a low bound of 0 and a
            ' high bound of FF in the format assignLimits splits.
            limitsByName.Item(key) = "0x" & Hex(255) & "_" & dataType
        ElseIf controlName = "INDEF" Then
        ElseIf controlName = "RELDEF" Then
        End If
    End Sub
    ''' <summary>
    ''' Works like getLimits but fills limitsByNameOnlyPC. It uses programLimitsOnlyPC for both the
    ''' exact name "pgm" and the table names, and ignores the tab.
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
    ''' Clamps currentValue to the bounds encoded in limitValue and returns the result as text.
    ''' Bounds are hex numbers joined by "x", followed by "_" and a data type passed to
    ''' formatDataValue.
    ''' </summary>
    Private Function assignLimits(ByVal limitValue As String, ByVal currentValue As String) As String
        Dim leftValue As Integer
        Dim rightValue As Integer
        ' InStr returns 0 for a Nothing string, so this line does not throw before the Nothing
        ' check below.
        Dim separatorPos As Integer = InStr(limitValue, "_")

        If Not IsNothing(limitValue) Then
            Try
                If separatorPos > 0 Then
                    ' For "0xFF_1", separatorPos is 5, so dataType is "1", the text before "_" is
                    ' "0xFF", and the split gives "0" and "FF". Each bound passes through
                    ' formatDataValue before use.
                    Dim dataType As String = limitValue.Substring(separatorPos, limitValue.Length - separatorPos)
                    Dim values() As String = Split(limitValue.Substring(0, separatorPos - 1), "x")
                    leftValue = formatDataValue(CInt(CDbl("&H" & values(0))), dataType)
                    rightValue = formatDataValue(CInt(CDbl("&H" & values(1))), dataType)
                End If
                ' Without a "_", both bounds stay 0, so any number other than 0 comes back as 0.
                ' With raw bounds 0 and 255, "300" gives "255", "-4" gives "0", and "12" is
                ' returned unchanged.
                If CDbl(currentValue) < leftValue Then
                    assignLimits = leftValue
                ElseIf CDbl(currentValue) > rightValue Then
                    assignLimits = rightValue
                Else
                    assignLimits = currentValue
                End If
            Catch
                ' A non-numeric currentValue or a malformed bound lands here and yields "0".
                assignLimits = 0
            End Try
        Else
            ' With no limit string at all, the value passes through untouched.
            assignLimits = currentValue
        End If
    End Function

    ''' <summary>
    ''' Loads every list used to build and bound the rows from LangBufferHash, each split on commas.
    ''' </summary>
    Private Sub getParameters()
        ' Each list keeps one empty slot after its last item, as the sibling windows load them.
        programLimits = Split(LangBufferHash("programlimitsStr_557") & ",", ",")
        relayDefinitions = Split(LangBufferHash("reldef_557") & ",", ",")
        programsOnlyPC = Split(LangBufferHash("programs_OnlyPC_557") & ",", ",")
        programTypesOnlyPC = Split(LangBufferHash("programtypesOnlyPCStr_557") & ",", ",")
        programLimitsOnlyPC = Split(LangBufferHash("programlimitsOnlyPCStr_557") & ",", ",")
        programUnitsOnlyPC = Split(LangBufferHash("units_OnlyPC_557") & ",", ",")
        ' programLimits0 is split without the extra comma, so it ends with an empty slot only if
        ' its stored text already does.
        programLimits0 = Split(LangBufferHash("ProgramLimits547_0_557"), ",")
        programLimits1 = Split(LangBufferHash("ProgramLimits547_1_557") & ",", ",")
        programLimits2 = Split(LangBufferHash("ProgramLimits547_2_557") & ",", ",")
    End Sub

    ''' <summary>
    ''' Builds one parameter row: a right-aligned text box, a bold title 175 px to its left, and a
    ''' dark-blue unit label after the box. The box's Name encodes its kind and is also the key its
    ''' limit string is stored under.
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
                ' Plain rows start 45 px wide. The engine-hours case and the txtlength override
                ' below can widen them.
                .Text = formatDataValue(byteValue, typeData).ToString
                .Width = 45
                ' The engine hours (tab 6, row 1) keep their first decimal, with a dot.
                If ownerTabIndex = 6 And Index = 1 Then
                    ' "1234,56" becomes "1234.56" and is cut to "1234.5"; "15" becomes "15.0".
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
            ' PC rows register their real typeData, while every other row registers the fixed data
            ' type "1".
            If title.Contains("PC") Then
                getLimitsOnlyPC(controlName, .Name, Index, typeData)
            Else
                getLimits(controlName, .Name, Index, "1", ownerTabIndex)
            End If
            ' textChanges runs each time the box loses focus.
            AddHandler .Leave, AddressOf textChanges
            ' Only when both lengths are given does the width become 80 + txtlength, replacing
            ' every earlier width, and input is capped at paramLength characters.
            If txtlength > 0 And paramLength > 0 Then
                .Width = 80 + txtlength
                .MaxLength = paramLength
            End If
            ' The box starts disabled, and only pgm, con and op_mode names can turn it on through
            ' their flags. Any other name stays read-only.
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
            ' The unit label is placed after the box's final width is known. Rows on tabs above 2
            ' without PC in the title leave it empty.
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
    ''' Builds one sensor cell: a 40 px value box, a row label, a caption centred above the box and
    ''' a unit label after it.
    ''' </summary>
    Private Sub createTabControlSensor(ByVal controlName As String, ByVal title As String, ByVal label_title As String, ByVal typeData As String, ByVal unit As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal strValue As String, Optional ByVal Only As String = "")
        Dim label0 As New Label
        Dim lblUnit As New Label
        Dim label_title_Obj As New Label
        Dim txtBox As New TextBox
        ' The whole cell is shifted 40 px right of the given position.
        xPosition = xPosition + 40
        With txtBox
            .Name = "txt" & controlName & Index
            ' The trimmed text is converted with Int, which rounds down, so "3.7" becomes 3 and
            ' "-3.7" becomes -4 before formatting.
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
            ' With an empty title the label sits at the box's own left edge; otherwise it sits 108
            ' px further left.
            .Left = If(title = "", xPosition, xPosition - 108)
            .Top = txtBox.Top + ((txtBox.Height - label0.Height) / 2)
            .Font = txtBox.Font
            .BringToFront()
        End With
        With label_title_Obj
            .AutoSize = True
            .Visible = True
            .Text = label_title
            ' The caption is centred on the box by half-widths and placed 20 px above it.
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
