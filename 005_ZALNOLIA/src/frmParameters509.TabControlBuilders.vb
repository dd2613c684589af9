Imports ZALNOLIA.modFunctions
Imports ZALNOLIA.modFunctions.defaultSettings
Imports ZALNOLIA.modFunctions.generalParameters
Imports Microsoft.Office.Interop

Partial Public Class frmParameters509
    Inherits Form

    ''' <summary>
    ''' Stores the limit text for the box named key, choosing the limit list by controlName; the
    ''' pgm0, pgm1 and pgm2 lists apply only when ownerIndex equals their digit. The entry at index
    ''' is read by the same Index that created the box, so list position and box position must line
    ''' up. A controlName matching no branch stores nothing for that key.
    ''' </summary>
    Private Sub getLimits(ByVal controlName As String, ByVal key As String, ByVal index As Integer, ByVal dataType As String, ByVal ownerIndex As Integer)

        ' Limits are stored per field as "<limit>_<dataType>" for assignLimits to split.
        If controlName = "pgm0" And ownerIndex = 0 Then

            If index > UBound(programLimits0) Then
                limitsByName.Item(key) = programLimits0(index) & "_" & dataType
            Else
                limitsByName.Item(key) = programLimits0(index) & "_" & dataType
            End If

            Exit Sub
        ElseIf controlName = "pgm1" And ownerIndex = 1 Then

            ' The pgm1 list is a separate split from getParameters, so its indexes count from that
            ' list's own first entry.
            limitsByName.Item(key) = programLimits1(index) & "_" & dataType
            Exit Sub
        ElseIf controlName = "pgm2" And ownerIndex = 2 Then

            limitsByName.Item(key) = programLimits2(index) & "_" & dataType
            Exit Sub

        ElseIf InStr(controlName, "OIL_TBL_") > 0 _
            Or InStr(controlName, "TEMP_TBL_") > 0 Then

            ' Both table kinds match anywhere in the name and share one limit table.
            limitsByName.Item(key) = programLimits(index) & "_" & dataType
            ' Each matched branch exits at once, so an OIL or TEMP table name is never tested
            ' against the later "pass" branch.
            Exit Sub
        ElseIf controlName = "pass" Then

            ' The "pass" field takes the literal 255 instead of a list entry.
            limitsByName.Item(key) = 255 & "_" & dataType
        ElseIf controlName = "INDEF" Then

        ElseIf controlName = "RELDEF" Then
        End If
    End Sub

    ''' <summary>
    ''' PC counterpart of getLimits. It fills limitsByNameOnlyPC, which textChanges reads for any
    ''' box whose name contains "PC". Unlike getLimits, there is no owner tab check, and program and
    ''' table names share the same programLimitsOnlyPC list.
    ''' </summary>
    Private Sub getLimitsOnlyPC(ByVal controlName As String, ByVal key As String, ByVal index As Integer, ByVal dataType As String)

        ' An exact match is needed here, so names such as "pgm0" store nothing in this method.
        If controlName = "pgm" Then

            limitsByNameOnlyPC.Item(key) = programLimitsOnlyPC(index) & "_" & dataType
            Exit Sub

        ElseIf InStr(controlName, "OIL_TBL_") > 0 _
            Or InStr(controlName, "TEMP_TBL_") > 0 Then

            limitsByNameOnlyPC.Item(key) = programLimitsOnlyPC(index) & "_" & dataType
            Exit Sub

        ElseIf controlName = "pass" Then

            ' As in getLimits, the pass field gets the fixed 255 before the underscore.
            limitsByNameOnlyPC.Item(key) = 255 & "_" & dataType
        ElseIf controlName = "INDEF" Then

        ElseIf controlName = "RELDEF" Then
        End If
    End Sub

    ''' <summary>
    ''' Expects "LOWxHIGH_type" with hex bounds. For example, "0x3E8_t" gives the bounds &amp;H0 and
    ''' &amp;H3E8 (1000), type "t", before formatDataValue converts them.
    ''' </summary>
    Private Function assignLimits(ByVal limitValue As String, ByVal currentValue As String) As String
        ' Both bounds start at 0. With no underscore in limitValue they are never set, so any
        ' positive value is clamped down to 0.
        Dim firstLimit As Integer
        Dim secondLimit As Integer

        ' InStr is 1-based and returns 0 when there is no underscore or limitValue is Nothing.
        Dim positionOfUnderscover As Integer = InStr(limitValue, "_")

        If Not IsNothing(limitValue) Then
            Try
                If positionOfUnderscover > 0 Then
                    ' The 1-based position is used as a 0-based start, so this takes everything
                    ' after the underscore.
                    Dim typeOfData As String = limitValue.Substring(positionOfUnderscover, limitValue.Length - positionOfUnderscover)

                    ' Length positionOfUnderscover - 1 takes exactly the characters before the
                    ' underscore.
                    Dim valuesFromLimit() As String = Split(limitValue.Substring(0, positionOfUnderscover - 1), "x")

                    ' Limits from getLimits always carry the type "1", which dataScale maps to
                    ' factor 1, so those bounds stay the raw hex values. Storing the scaled result
                    ' in an Integer rounds a fractional bound to a whole number, so "0x3E8_x0.1"
                    ' gives bounds 0 and 100.
                    firstLimit = formatDataValue(CDbl("&H" & valuesFromLimit(0)), typeOfData)
                    secondLimit = formatDataValue(CDbl("&H" & valuesFromLimit(1)), typeOfData)

                End If

                ' Bounds are inclusive, and a value outside them is replaced by the nearest bound.
                If CDbl(currentValue) < firstLimit Then
                    ' Example: bounds 0 and 1000 with currentValue "1200" fall through to the next
                    ' branch and return 1000, which becomes the string "1000".
                    Return firstLimit
                ElseIf CDbl(currentValue) > secondLimit Then
                    Return secondLimit
                Else
                    ' An in-range value comes back as the original text, so its formatting, such
                    ' as "12.0", is kept.
                    Return currentValue
                End If
            Catch
                ' Any parse failure, such as non-numeric text or a missing "x" part, resets the
                ' field to 0.
                Return 0
            End Try
        Else
            ' With no limit stored for the field, the text passes through unclamped.
            Return currentValue
        End If
    End Function

    ''' <summary>
    ''' Leave handler shared by every generated box. It first replaces empty text with 0, then
    ''' clamps the value through the limit dictionary matching the box name, and then raises the
    ''' modified flags. Last, it reformats the program fields that depend on the decimal-places box.
    ''' sender is an Object used late-bound. Any exception ends the handler silently, so a failure
    ''' while clamping also skips setting the flags.
    ''' </summary>
    Private Sub textChanges(ByVal sender As Object, ByVal e As EventArgs)

        ' This instance is only a placeholder; every branch replaces it with the control found by
        ' GetControl.
        Dim textBox1 As New TextBox
        If sender.Text = "" Then : sender.Text = 0 : End If ' In case the textbox is empty, I want to load 0 first before making the maths.

        Try

            ' Fields with "TEL" in the name are never clamped but still mark the settings as
            ' changed.
            If Not sender.Name.ToString.Contains("TEL") Then
                ' The PC dictionary is keyed by the same box name that createTabControl built, so
                ' the lookup uses sender.Name unchanged.
                If sender.Name.ToString.Contains("PC") Then
                    sender.Text = assignLimits(limitsByNameOnlyPC.Item(sender.Name), sender.Text)
                Else
                    sender.Text = assignLimits(limitsByName.Item(sender.Name), sender.Text)
                End If
            End If

            ' Set for every field that reaches this point, whether or not the clamp changed the
            ' text.
            parameterModified = True
            ' Only boxes created from titles containing "@" carry "calsaat" in their name.
            If sender.Name.ToString.Contains("calsaat") Then : parameterHoursModified = True : End If

            ' The reformatting below runs after the clamp, so it acts on the already-limited
            ' decimal-places value.
            If sender.name = "txtpgm1" Then

                ' txtpgm1 holds the decimal places, and only 0, 1 and 2 reformat the related
                ' fields.
                Select Case CInt(sender.text)
                    ' With zero decimals, each of the three related fields is only reformatted as
                    ' a whole number.
                    Case 0

                        textBox1 = GetControl(Me, "txtpgm0")
                        ' Commas are stripped first so the digits are counted without the previous
                        ' separator.
                        textBox1.Text = FormatNumber(textBox1.Text.Replace(",", ""), 0)

                        textBox1 = GetControl(Me, "txtpgm2")
                        textBox1.Text = FormatNumber(textBox1.Text.Replace(",", ""), 0)

                        textBox1 = GetControl(Me, "txtpgm3")
                        textBox1.Text = FormatNumber(textBox1.Text.Replace(",", ""), 0)

                    Case 1

                        textBox1 = GetControl(Me, "txtpgm0")
                        textBox1.Text = FormatNumber(textBox1.Text.Replace(",", ""), 0)
                        ' The comma goes at a fixed position from the left, so "1234" becomes
                        ' "1,234" before formatting to two places.
                        textBox1.Text = FormatNumber(textBox1.Text.Insert(1, ","), 2)

                        textBox1 = GetControl(Me, "txtpgm2")
                        textBox1.Text = FormatNumber(textBox1.Text.Replace(",", ""), 0)
                        textBox1.Text = FormatNumber(textBox1.Text.Insert(1, ","), 2)

                        textBox1 = GetControl(Me, "txtpgm3")
                        textBox1.Text = FormatNumber(textBox1.Text.Replace(",", ""), 0)
                        textBox1.Text = FormatNumber(textBox1.Text.Insert(1, ","), 2)
                    Case 2

                        ' Two decimal places puts the separator after the second digit, so "1234"
                        ' becomes "12,34" before formatting to one place.
                        textBox1 = GetControl(Me, "txtpgm0")
                        textBox1.Text = FormatNumber(textBox1.Text.Replace(",", ""), 0)
                        textBox1.Text = FormatNumber(textBox1.Text.Insert(2, ","), 1)

                        textBox1 = GetControl(Me, "txtpgm2")
                        textBox1.Text = FormatNumber(textBox1.Text.Replace(",", ""), 0)
                        textBox1.Text = FormatNumber(textBox1.Text.Insert(2, ","), 1)

                        textBox1 = GetControl(Me, "txtpgm3")
                        textBox1.Text = FormatNumber(textBox1.Text.Replace(",", ""), 0)
                        textBox1.Text = FormatNumber(textBox1.Text.Insert(2, ","), 1)

                End Select


            ElseIf sender.name = "txtpgm53" Then

                ' The sender is fetched again by name, so the reformat acts on txtpgm53 itself.
                textBox1 = GetControl(Me, "txtpgm53")
                textBox1.Text = FormatNumber(textBox1.Text.Replace(",", ""), 0)
                ' This field is always shown as a whole number, with both separators removed.
                textBox1.Text = FormatNumber(textBox1.Text.Replace(".", ""), 0)

            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Must run before any tab is built, because getLimits, getLimitsOnlyPC and the PC unit labels
    ''' index these arrays. programLimits0 is split without the added comma, so unlike the others it
    ''' has no empty slot after its last item.
    ''' </summary>
    Private Sub getParameters()
        ' Each list keeps one empty slot after its last item, as the sibling windows load them.
        programLimits = Split(LangBufferHash("programlimitsStr_509") & ",", ",")
        ' createTabControlRelDef lists every entry of this array, so the trailing empty slot also
        ' shows up as a numbered item.
        relayDefinitions = Split(LangBufferHash("reldef_509") & ",", ",")
        programsOnlyPC = Split(LangBufferHash("programs_OnlyPC_509") & ",", ",")
        programTypesOnlyPC = Split(LangBufferHash("programtypesOnlyPCStr_509") & ",", ",")
        programLimitsOnlyPC = Split(LangBufferHash("programlimitsOnlyPCStr_509") & ",", ",")
        programUnitsOnlyPC = Split(LangBufferHash("units_OnlyPC_509") & ",", ",")
        programLimits0 = Split(LangBufferHash("ProgramLimits547_0_509"), ",")
        programLimits1 = Split(LangBufferHash("ProgramLimits547_1_509") & ",", ",")
        programLimits2 = Split(LangBufferHash("ProgramLimits547_2_509") & ",", ",")
    End Sub

    ''' <summary>
    ''' Sets all seven show flags to True. The create methods copy these flags into Enabled, so
    ''' calling this before building the tabs leaves every flag-driven field editable.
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
    ''' Builds one text box with a title label to its left and a unit label to its right, and adds
    ''' all three to tab page ownerTabIndex. The name prefix chosen from the title decides how
    ''' textChanges treats the box later: "TEL" skips clamping, "PC" uses the PC limits, and
    ''' "calsaat" marks the hours as modified. The limit entry is stored under that same name.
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
                ' Only plain fields get the fixed width 45; the other branches keep the default
                ' width unless the optional lengths widen them.
                .Name = "txt" & controlName & Index
                .Text = formatDataValue(byteValue, typeData).ToString
                .Width = 45
            End If
            ' Left sits 5 px left of xPosition. With the row wrap below, Index 27 lands at Top (27
            ' Mod 25) * 22 + 10 = 54, the third row.
            .Left = xPosition - 5
            ' Boxes wrap every 25 indexes into one column, 22 px per row.
            .Top = (Index Mod 25) * 22 + 10
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            ' The limit is stored under the final .Name, so it must be set after the name branch
            ' above. Non-PC fields always pass the type "1", so their limits are not scaled.
            If title.Contains("PC") Then
                getLimitsOnlyPC(controlName, .Name, Index, typeData)
            Else
                getLimits(controlName, .Name, Index, "1", ownerTabIndex)
            End If
            ' Validation runs when focus leaves the box, not on each keystroke.
            AddHandler .Leave, AddressOf textChanges
            ' Both optional lengths must be positive. For example, txtlength 40 and paramLength 16
            ' give width 120 and allow 16 characters.
            If txtlength > 0 And paramLength > 0 Then
                .Width = 80 + txtlength
                .MaxLength = paramLength
            End If
            ' Boxes start disabled, and only pgm, con and op_mode names are re-enabled from their
            ' flags. Any "pgm" substring matches here, not only an exact name.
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
            ' The title is centred vertically on the box and then pushed 5 px lower.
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
            ' Placed 5 px right of the box, so it follows any widening done above.
            .Left = TxtBox.Left + TxtBox.Width + 5
            .Top = lblTitle.Top + 3
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Bold, GraphicsUnit.Pixel)
            .ForeColor = Color.DarkBlue
            .BringToFront()
        End With
        ' Bar and volt values are shown with one decimal and a dot separator.
        If (lblUnit.Text = "bar" Or lblUnit.Text = "V") Then TxtBox.Text = FormatNumber(TxtBox.Text, 1).Replace(",", ".")
        ' ownerTabIndex must name an existing page, or the Add calls fail after all three controls
        ' have been configured.
        TabControl1.TabPages(ownerTabIndex).Controls.Add(TxtBox)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblTitle)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblUnit)
    End Sub

    ''' <summary>
    ''' Builds one sensor field: a box, a title on its left, a header above and a unit on its right.
    ''' All four are added to the owner tab, and the box uses the same Leave handler as other
    ''' fields. The box's enabled state comes only from showSensorParam.
    ''' </summary>
    Private Sub createTabControlSensor(ByVal controlName As String, ByVal title As String, ByVal label_title As String, ByVal typeData As String, ByVal unit As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal strValue As String, Optional ByVal Only As String = "")
        Dim label0 As New Label
        Dim lblUnit As New Label
        Dim label_title_Obj As New Label
        Dim txtBox As New TextBox
        ' Every sensor column is shifted 40 px right of the given position before any control is
        ' placed.
        xPosition = xPosition + 40
        With txtBox
            .Name = "txt" & controlName & Index
            ' strValue is trimmed and cut to a whole number before scaling, so " 25 " with "x0.1"
            ' shows 2.5. Non-numeric text throws here.
            .Text = formatDataValue(Int(Trim(strValue)), typeData)
            ' Index 137 wraps back to the first row: ((137 - 131) Mod 6) * 22 + 32 = 32.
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
            ' With an empty title the label sits at the box's own Left; otherwise it is 108 px to
            ' the left.
            .Left = If(title = "", xPosition, xPosition - 108)
            .Top = txtBox.Top + ((txtBox.Height - label0.Height) / 2)
            .Font = txtBox.Font
            .BringToFront()
        End With
        With label_title_Obj
            .AutoSize = True
            .Visible = True
            .Text = label_title
            ' The header is centred over the box using the label's width as it stands when this
            ' line runs.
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
            ' The unit shares the title's Top, so both line up with the box centre.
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
    ''' Second sensor block with the same box and Leave handling as createTabControlSensor. It
    ''' places the title above the box, a header 40 px above and shifted 30 px right, and the unit
    ''' back on the box row.
    ''' </summary>
    Private Sub createTabControlSensor2(ByVal controlName As String, ByVal title As String, ByVal label_title As String, ByVal typeData As String, ByVal unit As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal strValue As String, Optional ByVal Only As String = "")
        Dim lblTitle As New Label
        Dim lbl_hdr As New Label
        Dim lblUnit As New Label
        Dim TxtBox As New TextBox
        xPosition = xPosition + 40
        With TxtBox
            .Name = "txt" & controlName & Index
            ' Same parsing as createTabControlSensor, so non-numeric text throws before any
            ' control is added.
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
            ' The empty-title rule matches createTabControlSensor.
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
            ' The extra 30 px moves the header off the box centre toward the right.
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

    ''' <summary>
    ''' Builds one input-definition row. It holds a function list chosen by indef_547, a description
    ''' label, a title label and six option lists decoded from the bits of indef, followed by a pin
    ''' label. Every list's enabled state follows showInputRelayParam.
    ''' </summary>
    Private Sub createTabControlInDef(ByVal controlName As String, ByVal title As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal indef_547 As Byte, ByVal description As String, ByVal indef As Byte)
        Dim txt As New Label
        Dim cmb As New ComboBox
        Dim fntLabel As TextBox = New TextBox
        Dim strarrdef() As String
        Dim arrSplit(7) As Byte
        Dim tempString As String
        ' The text from cBIN is padded with eight zeros and only its last eight characters are
        ' kept, so short values still give exactly eight digits.
        tempString = "00000000" & cBIN(indef)
        tempString = tempString.Substring(Len(tempString) - 8, 8)
        Dim K As Integer
        ' arrSplit(K) takes the K-th digit from the right, so for "00010110", arrSplit(0) is 0,
        ' arrSplit(1) is 1, arrSplit(2) is 1 and arrSplit(4) is 1.
        For K = 0 To 7
            arrSplit(K) = tempString.Substring(7 - K, 1)
        Next
        Dim strr As String
        strr = LangugaeManagment.LangBufferHash("strParamIndefDesc547")
        strarrdef = Split(strr, ",")
        With cmb
            .Name = "cmb" + controlName + Index.ToString + "1"
            .Left = xPosition
            .Top = (Index * 22) + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 160
            .DropDownStyle = ComboBoxStyle.DropDownList
            ' Items run up to UBound - 1, so the last split entry is not offered. Each item is
            ' prefixed with its position, as in "3:" followed by the text.
            For K = 0 To UBound(strarrdef) - 1
                .Items.Add(K & ":" & strarrdef(K))
            Next
            ' indef_547 must be below the item count, or setting SelectedIndex throws.
            .SelectedIndex = indef_547
            .Visible = True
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
            ' The title sits 60 px left of the row and 5 px lower, to line up with the list text.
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
            ' Digits 1 and 0 form a two-bit number. For "00010110" that is "10", giving index 2.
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
            ' Digits 3 and 2 form the next two-bit number, so "00010110" gives "01", index 1.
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
            ' Each of the remaining lists has two items, and a single digit selects the first or
            ' second.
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
            ' Digit 5 picks between the two fixed items.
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
            ' Digit 6 selects between the two translated items.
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
            ' Digit 7, the leftmost, drives this last list.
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
            ' Top is 3 px lower than the lists so the text lines up with them.
            .Top = (Index * 22) + 13
            .Font = fntLabel.Font
            ' Each title is matched in both label languages to a fixed pin text; any other title
            ' leaves the label empty.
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
    ''' Builds one relay row: a list of every relay definition, each numbered with a three-digit
    ''' ordinal, with relValue selected. Any failure shows a translated message box. Since the page
    ''' Add calls come after the With block, a throw while selecting leaves neither control on the
    ''' page.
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
                    ' The counter is padded and cut to three digits, so j = 7 gives "0007" and
                    ' then "007".
                    .Items.Add(("000" & j).Substring(("000" & j).Length - 3, 3) & ":" & relayDefinitions(i))
                    j += 1
                Next
                ' relValue is an index into the list, including the final empty item from
                ' getParameters.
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
                ' The title is centred on the list and then moved 5 px lower.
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
    ''' Builds one weekly-schedule row with an hour list, a minute list in 10-minute steps, a
    ''' day-name label and a title. value counts 10-minute units, as hour * 6 + minutes / 10. For
    ''' example, 45 gives hour index 45 \ 6 - 1 = 6, shown as "07", and minute index 45 Mod 6 = 3,
    ''' shown as "30". The row sits one line below its Index.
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
            For i = 1 To 24
                daystr = "00" & i
                .Items.Add(daystr.Substring(daystr.Length - 2))
            Next
            .DropDownStyle = ComboBoxStyle.DropDownList
            ' A value below 6 gives index -1, which leaves the hour blank.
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
            ' The six items "00" to "50" match the six remainders of value Mod 6.
            For i = 0 To 50 Step 10
                daystr2 = "00" & i
                .Items.Add(daystr2.Substring(daystr2.Length - 2))
            Next
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = value Mod 6
            .Visible = True
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmb2)
        ' day_of_week indexes the comma-split day names, so it must be below their count.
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
            ' The title sits 45 px left of the day label, on the same centre line.
            .Left = xPosition - 45
            .Top = cmb2.Top + ((cmb2.Height - txt.Height) / 2)
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(txt)
    End Sub

    ''' <summary>
    ''' NumericUpDown variant of createTabControl with the same title, unit and enabling rules. It
    ''' registers no Leave handler or limit entry, and any name containing "modem" stays disabled.
    ''' </summary>
    Private Sub createTabControlNumeric(ByVal controlName As String, ByVal title As String, ByVal unit As String, ByVal typeData As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal byteValue As String, Optional ByVal txtlength As Integer = 0, Optional ByVal paramLength As Integer = 0)
        Dim lblCtrl As New Label
        Dim lblunit As New Label
        Dim nbrUpDown As New NumericUpDown
        With nbrUpDown
            .Name = "nbrUpDown" & controlName & Index
            .Text = formatDataValue(byteValue, typeData)
            .Left = xPosition - 5
            .Top = (Index Mod 25) * 22 + 15
            .Font = New Drawing.Font("Arial", 12, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 55
            .TextAlign = HorizontalAlignment.Right
            ' With the default Minimum of 0, the control's Value is held to the range 0 to 1.
            .Maximum = 1
            .Enabled = False
            .Visible = True
            If controlName.Contains("pgm") Then
                .Enabled = showPGMParam
            ElseIf controlName = "con" Then
                .Enabled = showFactoryParam
            ElseIf controlName = "op_mode" Then
                .Enabled = showOperatingParam
            ElseIf controlName.Contains("modem") Then
                .Enabled = False
            End If
            .BringToFront()
        End With
        With lblCtrl
            .AutoSize = True
            .Visible = True
            .Text = title
            .Left = xPosition - 175
            .Top = nbrUpDown.Top + ((nbrUpDown.Height - lblCtrl.Height) / 2) + 5
            .Font = New Drawing.Font("Arial", 10, FontStyle.Bold, GraphicsUnit.Pixel)
            .ForeColor = Color.Black
            .BringToFront()
        End With
        With lblunit
            .AutoSize = True
            .Visible = True
            If title.Contains("PC") Then
                .Text = programUnitsOnlyPC(Index)
            Else
                ' Tabs 0, 1 and 2 all show the passed unit; other tabs leave it blank.
                If ownerTabIndex = 0 Then
                    .Text = unit
                End If
                If ownerTabIndex = 1 Then
                    .Text = unit
                End If
                If ownerTabIndex = 2 Then
                    .Text = unit
                End If
            End If
            .ForeColor = Color.Black
            .Left = nbrUpDown.Left + nbrUpDown.Width + 5
            .Top = lblCtrl.Top + 5
            .Font = nbrUpDown.Font
            .BringToFront()
        End With
        ' Unlike createTabControl, the one-decimal text keeps the culture's separator and is not
        ' changed to a dot.
        If lblunit.Text = "bar" Or lblunit.Text = "V" Then
            nbrUpDown.Text = FormatNumber(nbrUpDown.Text, 1)
        End If
        TabControl1.TabPages(ownerTabIndex).Controls.Add(nbrUpDown)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblCtrl)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblunit)
    End Sub

    ''' <summary>
    ''' Scales a raw value by the factor named in dataType (unknown names use 1), rounded to one decimal.
    ''' </summary>
    Private Function formatDataValue(ByVal data As Integer, ByVal dataType As String) As Double
        ' The raw value is multiplied by its factor, so "x0.5" with 7 gives 3.5 and "x2" with 7
        ' gives 14.
        Return FormatNumber(dataScale(dataType) * data, 1)
    End Function

    ''' <summary>
    ''' Inverse of formatDataValue, so 2.5 with "x0.1" gives 25. The dot that volt and bar boxes show is read
    ''' as the decimal comma of the program's culture.
    ''' </summary>
    Private Function formatDataValueReverse(ByVal data As String, ByVal dataType As String) As Double
        ' A dataType of "1" divides by 1, so the value is only rounded to one decimal.
        Return FormatNumber(CDbl(data.Replace(".", ",")) / dataScale(dataType), 1)
    End Function

    ''' <summary>
    ''' The match is exact and case-sensitive, so "1", which getLimits passes, and any other name
    ''' fall to the factor 1.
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
