Imports ADODB
Imports ZALNOLIA.modFunctions

Partial Public Class frmParameter319J
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
#End Region

    ''' <summary>
    ''' Fills the form-level lists that the builders below read: limit entries for getLimits and
    ''' getLimitsOnlyPC, unit texts for createTabControl and createTabControlNumeric, and relay
    ''' names for createTabControlRelDef. Each source is one comma-separated text from
    ''' LangBufferHash, so item i of a list is the i-th field of that text. It has to run before any
    ''' builder that indexes these lists.
    ''' </summary>
    Private Sub getParameters()
        Dim ds As New DataSet
        Dim i As Integer
        ' Split replaces this array outright, so its declared size puts no limit on how many
        ' fields a list can hold.
        Dim arrValue(200) As String
        Dim vtLimit(200) As String
        Try
            ' All lists are reset before loading. If an exception stops loading, lists filled so
            ' far keep their items and later ones stay at a single empty slot.
            ReDim programs(0) : ReDim programTypes(0) : ReDim programLimits(0) : ReDim programLimits0(0) : ReDim programLimits1(0) : ReDim programLimits2(0) : ReDim programUnits(0)
            ReDim programUnits0(0) : ReDim programUnits1(0) : ReDim programUnits2(0) : ReDim generalCounters(0) : ReDim relayDefinitions(0) : ReDim programsOnlyPC(0) : ReDim programTypesOnlyPC(0)
            ReDim programLimitsOnlyPC(0) : ReDim programUnitsOnlyPC(0)

            ' Each list starts at one slot, stores item i, then grows by one. After loading,
            ' UBound equals the item count and the last slot is an empty Nothing. Three items give
            ' slots 0 to 3.
            arrValue = Split(LangBufferHash("programs_319j"), ",") : For i = 0 To UBound(arrValue) : programs(i) = arrValue(i) : ReDim Preserve programs(UBound(programs) + 1) : Next
            arrValue = Split(LangBufferHash("programtypesStr_319j"), ",") : For i = 0 To UBound(arrValue) : programTypes(i) = arrValue(i) : ReDim Preserve programTypes(UBound(programTypes) + 1) : Next
            ' getLimits reads programLimits with the box Index for any name containing OIL_TBL_ or
            ' TEMP_TBL_, so the field order of this text has to follow those box indexes.
            arrValue = Split(LangBufferHash("programlimitsStr_319j"), ",") : For i = 0 To UBound(arrValue) : programLimits(i) = arrValue(i) : ReDim Preserve programLimits(UBound(programLimits) + 1) : Next

            arrValue = Split(LangBufferHash("generalcounters_319j"), ",") : For i = 0 To UBound(arrValue) : generalCounters(i) = arrValue(i) : ReDim Preserve generalCounters(UBound(generalCounters) + 1) : Next
            ' relayDefinitions keeps its trailing empty slot, and createTabControlRelDef lists
            ' every slot. The combo therefore gets one extra numbered item with no name after the
            ' last definition.
            arrValue = Split(LangBufferHash("reldef_319J"), ",") : For i = 0 To UBound(arrValue) : relayDefinitions(i) = arrValue(i) : ReDim Preserve relayDefinitions(UBound(relayDefinitions) + 1) : Next
            arrValue = Split(LangBufferHash("units_319j"), ",") : For i = 0 To UBound(arrValue) : programUnits(i) = arrValue(i) : ReDim Preserve programUnits(UBound(programUnits) + 1) : Next

            '-------------------------------------------------
            arrValue = Split(LangBufferHash("programs_OnlyPC_319j"), ",") : For i = 0 To UBound(arrValue) : programsOnlyPC(i) = arrValue(i) : ReDim Preserve programsOnlyPC(UBound(programsOnlyPC) + 1) : Next
            arrValue = Split(LangBufferHash("programtypesOnlyPCStr_319j"), ",") : For i = 0 To UBound(arrValue) : programTypesOnlyPC(i) = arrValue(i) : ReDim Preserve programTypesOnlyPC(UBound(programTypesOnlyPC) + 1) : Next
            ' getLimitsOnlyPC reads programLimitsOnlyPC with the box Index for PC titles.
            arrValue = Split(LangBufferHash("programlimitsOnlyPCStr_319j"), ",") : For i = 0 To UBound(arrValue) : programLimitsOnlyPC(i) = arrValue(i) : ReDim Preserve programLimitsOnlyPC(UBound(programLimitsOnlyPC) + 1) : Next
            ' programUnitsOnlyPC supplies the unit label of every PC title in createTabControl and
            ' createTabControlNumeric, indexed the same way.
            arrValue = Split(LangBufferHash("units_OnlyPC_319j"), ",") : For i = 0 To UBound(arrValue) : programUnitsOnlyPC(i) = arrValue(i) : ReDim Preserve programUnitsOnlyPC(UBound(programUnitsOnlyPC) + 1) : Next
            '-------------------------------------------------

            If chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k" Then
                ' Unlike the other lists, this one skips the grow step after the last item, so
                ' programLimits0 has exactly one slot per entry and no trailing empty slot.
                arrValue = Split(LangBufferHash("ProgramLimits547_0_319j"), ",") : For i = 0 To UBound(arrValue) : programLimits0(i) = arrValue(i) : If i <> UBound(arrValue) Then ReDim Preserve programLimits0(UBound(programLimits0) + 1)
                Next
                ' getLimits reads programLimits1 only for pgm1 on tab 1 and programLimits2 only
                ' for pgm2 on tab 2. For devices outside this branch these lists keep their single
                ' empty slot, so only index 0 exists in them.
                arrValue = Split(LangBufferHash("ProgramLimits547_1_319j"), ",") : For i = 0 To UBound(arrValue) : programLimits1(i) = arrValue(i) : ReDim Preserve programLimits1(UBound(programLimits1) + 1) : Next
                arrValue = Split(LangBufferHash("ProgramLimits547_2_319j"), ",") : For i = 0 To UBound(arrValue) : programLimits2(i) = arrValue(i) : ReDim Preserve programLimits2(UBound(programLimits2) + 1) : Next

                arrValue = Split(LangBufferHash("Units547_0_319j"), ",") : For i = 0 To UBound(arrValue) : programUnits0(i) = arrValue(i) : ReDim Preserve programUnits0(UBound(programUnits0) + 1) : Next
                arrValue = Split(LangBufferHash("Units547_1_319j"), ",") : For i = 0 To UBound(arrValue) : programUnits1(i) = arrValue(i) : ReDim Preserve programUnits1(UBound(programUnits1) + 1) : Next

                ' Only the third unit list has a second table key, picked by OSChooseDevice. The
                ' other 547 lists use one key for every OS.
                If OSChooseDevice = "319" Or OSChooseDevice = "317-MPU" Then
                    arrValue = Split(LangBufferHash("Units547_2_319j"), ",")
                Else
                    arrValue = Split(LangBufferHash("UnitsEN547_2_J_319J"), ",")
                End If


                ' The loop runs on whichever text was picked above, so programUnits2 has the same
                ' layout either way, including the trailing empty slot.
                For i = 0 To UBound(arrValue) : programUnits2(i) = arrValue(i) : ReDim Preserve programUnits2(UBound(programUnits2) + 1) : Next
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Builds one editable row on tab page ownerTabIndex: a right-aligned text box, a bold title
    ''' label 175 px to its left and a unit label to its right. The title picks the box's name
    ''' prefix (txtcalsaat, txtTELPC, txtPC or txt), and textChanges later uses that prefix to
    ''' decide how to treat the box. The method also stores the box's limit entry under its name and
    ''' hooks the Leave event, so getParameters must have run first.
    ''' </summary>
    Private Sub createTabControl(ByVal controlName As String, ByVal title As String, ByVal unit As String, ByVal typeData As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal byteValue As String, Optional ByVal txtlength As Integer = 0, Optional ByVal paramLength As Integer = 0)
        Dim lblTitle As New Label
        Dim lblUnit As New Label
        Dim Len As Integer
        Dim strbytevalue As String
        Dim TxtBox As New TextBox
        ' strbytevalue is a working copy that only the tab 6, index 1 branch rewrites; every other
        ' branch reads byteValue itself.
        strbytevalue = byteValue.ToString
        With TxtBox
            ' Order matters because titles can match several tests. "@" wins over everything. "PC"
            ' with ":TEL" is checked before ":SITE", and both before plain "SITE". A "PC ... TEL
            ' NO" title passes the PC tests and lands in the "TEL NO" branch.
            If title.Contains("@") Then
                .Name = "txtcalsaat" & controlName & Index
                ' formatDataValue takes an Integer, so byteValue is converted to a whole number
                ' first and then scaled by the multiplier named in typeData.
                .Text = formatDataValue(byteValue, typeData)

            ElseIf title.Contains("PC") And title.Contains(":TEL") Then
                .Name = "txtTELPC" & controlName & Index
                ' TEL boxes keep the raw text. textChanges skips the limit check for any name
                ' containing TEL, so these boxes are never clamped.
                .Text = byteValue
            ElseIf title.Contains("PC") And title.Contains(":SITE") Then
                .Name = "txtPC" & controlName & Index
                .Text = byteValue
            ElseIf title.Contains("SITE") Then
                .Name = "txtPC" & controlName & Index
                .Text = byteValue
            ElseIf title.Contains("PC") And Not title.Contains("TEL") Then
                .Name = "txtPC" & controlName & Index
                .Text = formatDataValue(byteValue, typeData)
            ElseIf title.Contains("TEL NO") Then
                .Name = "txtPC" & controlName & Index
                .Text = byteValue
            Else
                .Name = "txt" & controlName & Index
                ' Box 1 on tab 6 shows its value as a decimal with one digit after a dot, built by
                ' text edits and not by formatDataValue.
                If ownerTabIndex = 6 And Index = 1 Then
                    If strbytevalue.Contains(",") Then
                        strbytevalue = strbytevalue.Replace(",", ".")
                    ElseIf Not strbytevalue.Contains(",") And Not strbytevalue.Contains(".") Then
                        strbytevalue = strbytevalue + ".0"
                    End If
                    ' The value needs at least one digit after the separator. "12,345" becomes
                    ' "12.3", "7" becomes "7.0", and "12." becomes "12.0".
                    If strbytevalue.EndsWith(".") Then strbytevalue = strbytevalue + "0"
                    ' IndexOf finds the first dot, so a value holding both a dot and a comma is
                    ' cut after the first dot: "1.234,5" becomes "1.234.5" and then "1.2".
                    Len = strbytevalue.IndexOf(".")
                    strbytevalue = strbytevalue.Substring(0, Len + 2)
                    .Text = strbytevalue
                    ' The 52 px width fits the decimal text, while other plain boxes get 45 px;
                    ' the txtlength rule below can replace either width.
                    .Width = 52
                Else
                    .Text = formatDataValue(byteValue, typeData).ToString
                    .Width = 45
                End If
            End If
            If title.Contains("PC1") Then .Height = 20
            ' The box starts 5 px left of xPosition, and the title label is placed from the same
            ' xPosition.
            .Left = xPosition - 5
            ' Boxes wrap every 25 indexes into one column, 22 px per row. Index 27 gives row 2 and
            ' Top 54.
            .Top = (Index Mod 25) * 22 + 10
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .TextAlign = System.Windows.Forms.HorizontalAlignment.Right

            If title.Contains("PC") Then
                ' PC titles store their entry in limitsByNameOnlyPC with the real typeData, so
                ' assignLimits scales those bounds by the box's own multiplier.
                getLimitsOnlyPC(controlName, .Name, Index, typeData)
            Else
                ' The data type passed here is always "1". formatDataValue treats it as a
                ' multiplier of 1, so bounds stored in limitsByName are compared unscaled.
                getLimits(controlName, .Name, Index, "1", ownerTabIndex)
            End If

            ' textChanges runs when focus leaves the box and clamps the text against the entry
            ' stored above under the same name.
            AddHandler .Leave, AddressOf textChanges
            ' This width overrides the 45 or 52 set above. It must come before the unit label is
            ' placed, because that label is positioned from the final width.
            If txtlength > 0 And paramLength > 0 Then
                .Width = 80 + txtlength
                .MaxLength = paramLength
            End If

            ' Boxes start disabled. Only the pgm, con and op_mode groups can be enabled by their
            ' access flags, so any other controlName stays read-only.
            .Enabled = False
            '-------------------------------------------------

            .Visible = True

            ' "pgm" matches anywhere in the name, but "con" and "op_mode" must match exactly.
            If controlName.Contains("pgm") Then
                ' The flag is read only when the box is created; changing showPGMParam later does
                ' not update boxes already built.
                .Enabled = showPGMParam
            ElseIf controlName = "con" Then
                .Enabled = showFactoryParam
            ElseIf controlName = "op_mode" Then
                .Enabled = showOperatingParam
            ElseIf (controlName.Contains("modem")) Then
                .Enabled = False
            End If

            .BringToFront()
        End With

        With lblTitle
            .AutoSize = True
            .Visible = True
            .Text = title
            .Left = xPosition - 175
            ' The title is centred vertically on the box and then moved 5 px down.
            .Top = TxtBox.Top + (TxtBox.Height - lblTitle.Height) / 2 + 5
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Bold, GraphicsUnit.Pixel)
            .ForeColor = Color.Black
            .BringToFront()
        End With

        With lblUnit
            .AutoSize = True
            .Visible = True

            If title.Contains("PC") Then
                ' For PC titles the unit comes from programUnitsOnlyPC by Index, so Index must not
                ' exceed that list's item count.
                .Text = programUnitsOnlyPC(Index)
            Else
                ' Only tabs 0 to 2 show the passed unit. Other tabs leave the unit label empty.
                If ownerTabIndex = 0 Then .Text = unit
                If ownerTabIndex = 1 Then .Text = unit
                If ownerTabIndex = 2 Then .Text = unit
            End If

            .ForeColor = Color.Black
            .Left = TxtBox.Left + TxtBox.Width + 5
            .Top = lblTitle.Top + 3
            .Font = TxtBox.Font
            ' The second Font assignment replaces the first, and DarkBlue below replaces Black.
            ' The unit text is therefore bold dark blue and does not use the box's regular font.
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Bold, GraphicsUnit.Pixel)
            .ForeColor = Color.DarkBlue
            .BringToFront()
        End With

        ' Bar and volt values are shown with one decimal and a dot separator. The check uses the
        ' unit label, so it has to run after that label is filled.
        If (lblUnit.Text = "bar" Or lblUnit.Text = "V") Then
            ' FormatNumber rounds to one decimal and may add group separators. Every comma then
            ' becomes a dot, whether it was a decimal or a group separator.
            TxtBox.Text = FormatNumber(TxtBox.Text, 1).Replace(",", ".")
        End If

        ' ownerTabIndex must be a valid page index of TabControl1; all three controls go to that
        ' one page.
        TabControl1.TabPages(ownerTabIndex).Controls.Add(TxtBox)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblTitle)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblUnit)

        ' Runs after the access checks and overrides them, so LCD Contrast stays read-only on the
        ' CAN devices even with factory access.
        If title = "LCD Contrast" And (OSChooseDevice = "317-CAN" Or OSChooseDevice = "517-CAN") Then
            TxtBox.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Builds one sensor cell on a six-row grid: a box with a title on its left, a header above and
    ''' a unit on its right. Unlike createTabControl, it stores no limit entry, and showSensorParam
    ''' alone sets editing until the version check below overrides it.
    ''' </summary>
    Private Sub createTabControlSensor(ByVal controlName As String, ByVal title As String, ByVal label_title As String, ByVal typeData As String, ByVal unit As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal strValue As String, Optional ByVal Only As String = "")
        Dim lblTitle As New Label
        Dim lbl_hdr As Label
        Dim lblUnit As New Label
        Dim TxtBox As New TextBox

        ' Every control of the cell sits 40 px right of the given xPosition, because the title,
        ' header and unit are all placed from the shifted value.
        xPosition = xPosition + 40

        With TxtBox
            .Name = "txt" & controlName & Index
            ' Int rounds the parsed value down before formatting, so "12.9" is shown as 12.
            .Text = formatDataValue(Int(Trim(strValue)), typeData)
            .Left = xPosition
            ' Sensor boxes form six rows counted from index 131. Index 133 gives row 2 and Top 76.
            ' An index below 131 gives a negative remainder and a row above the grid.
            .Top = ((Index - 131) Mod 6) * 22 + 32
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 45
            .TextAlign = System.Windows.Forms.HorizontalAlignment.Right

            ' Leave is hooked as on other boxes, but this method stores no limit entry under the
            ' box's name.
            AddHandler .Leave, AddressOf textChanges
            .Visible = True
            .Enabled = showSensorParam
            .BringToFront()

            ' Placed after the access flag so version 3 always disables the box.
            If insideVersionSelect = 3 Then .Enabled = False
        End With

        With lblTitle
            .AutoSize = True
            .Visible = True
            .Text = title
            ' The title starts 108 px left of the box. An empty title is moved onto the box's left
            ' edge instead.
            .Left = xPosition - 108

            If title = "" Then .Left = xPosition

            .Top = TxtBox.Top + (TxtBox.Height - lblTitle.Height) / 2
            .Font = TxtBox.Font
            .BringToFront()
        End With

        lbl_hdr = New Label

        With lbl_hdr
            .AutoSize = True
            .Visible = True
            .Text = label_title
            ' The header is centred over the box using its own width and then shifted 27 px right.
            .Left = TxtBox.Left + TxtBox.Width / 2 - (lbl_hdr.Width / 2) + 2 + 25
            ' The header sits 20 px above the box, so grid row 0 (Top 32) puts it at Top 12.
            .Top = TxtBox.Top - 20
            .Font = TxtBox.Font
            .BringToFront()
        End With

        With lblUnit
            .AutoSize = True
            .Visible = True
            .Text = unit
            .Left = TxtBox.Left + TxtBox.Width + 5
            .Top = lblTitle.Top
            .Font = TxtBox.Font
            .BringToFront()
        End With

        TabControl1.TabPages(ownerTabIndex).Controls.Add(TxtBox)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblTitle)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lbl_hdr)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblUnit)
    End Sub

    ''' <summary>
    ''' Builds the same cell as createTabControlSensor in a lower block. Here the box is 40 px wide,
    ''' the title sits one 20 px step above the box row and the header sits two steps above.
    ''' </summary>
    Private Sub createTabControlSensor2(ByVal controlName As String, ByVal title As String, ByVal label_title As String, ByVal typeData As String, ByVal unit As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal strValue As String, Optional ByVal Only As String = "")
        Dim lblTitle As New Label
        Dim lbl_hdr As Label
        Dim lblUnit As New Label
        Dim TxtBox As New TextBox

        xPosition = xPosition + 40

        With TxtBox
            .Name = "txt" & controlName & Index
            .Text = formatDataValue(Int(Trim(strValue)), typeData)
            .Left = xPosition
            ' Same six-row grid as createTabControlSensor, drawn 178 px lower starting at Top 210.
            ' Index 131 gives Top 210.
            .Top = ((Index - 131) Mod 6) * 22 + 210
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 40
            .TextAlign = System.Windows.Forms.HorizontalAlignment.Right

            AddHandler .Leave, AddressOf textChanges
            .Visible = True

            ' As in the other builders, the access flag is read once, when the box is created.
            .Enabled = showSensorParam
            .BringToFront()

            ' Placed after the access flag so version 3 always disables the box.
            If insideVersionSelect = 3 Then .Enabled = False
        End With

        With lblTitle
            .AutoSize = True
            .Visible = True
            .Text = title
            .Left = xPosition - 108

            If title = "" Then .Left = xPosition

            ' The title sits 20 px above the box row. The unit label adds those 20 px back, so it
            ' lines up with the box.
            .Top = TxtBox.Top + (TxtBox.Height - lblTitle.Height) / 2 - 20
            .Font = TxtBox.Font
            .BringToFront()
        End With

        lbl_hdr = New Label

        With lbl_hdr
            .AutoSize = True
            .Visible = True
            .Text = label_title
            ' The header is centred over the box and shifted 30 px right, 3 px further than in
            ' createTabControlSensor.
            .Left = TxtBox.Left + TxtBox.Width / 2 - (lbl_hdr.Width / 2) + 30
            ' At 40 px above the box, the header sits 20 px above the title; for index 131 the box
            ' is at Top 210 and the header at Top 170.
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
    ''' Builds one input row from two bytes. indef_547 selects an item of the first combo directly,
    ''' and the eight bits of indef are split over six more combos, all gated by
    ''' showInputRelayParam. Each combo is named cmb plus controlName, Index and a suffix. A
    ''' description label, a title label and a pin label complete the row.
    ''' </summary>
    Private Sub createTabControlInDef(ByVal controlName As String, ByVal title As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal indef_547 As Byte, ByVal description As String, ByVal indef As Byte)
        Dim LabelTitleHeader As New Label
        Dim cBox1 As New ComboBox
        Dim textBox As New TextBox
        Dim arrIndefBin(7) As Byte
        Dim strInput As String
        Dim j As Integer
        Dim strIndesConfig() As String
        ' Left-pads with eight zeros and keeps the last eight characters, so "101" becomes
        ' "00000101" and a longer text keeps only its last eight.
        strInput = "00000000" & cBIN(indef)
        strInput = strInput.Substring(Len(strInput) - 8, 8)
        For j = 0 To 7
            ' j counts from the right end, so arrIndefBin(0) holds the last character. For
            ' "00100110" the array becomes 0,1,1,0,0,1,0,0.
            arrIndefBin(j) = strInput.Substring(7 - j, 1)
        Next
        strIndesConfig = Split(LangugaeManagment.LangBufferHash("strParamIndefDesc547"), ",")
        With cBox1
            .Name = "cmb" & controlName & Index & "1"
            .Left = xPosition
            .Top = (Index * 22) + 10       'Indexes begin with 1
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
            .Width = 160
            .DropDownStyle = ComboBoxStyle.DropDownList
            ' Items are numbered from 0 as "0:text". The loop stops one short of the last split
            ' field, so that field is never listed.
            For j = 0 To UBound(strIndesConfig) - 1
                .Items.Add(j & ":" & strIndesConfig(j))
            Next
            ' indef_547 must be below the item count, or setting SelectedIndex throws; nothing in
            ' this method catches it.
            .SelectedIndex = indef_547
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(cBox1)
        With LabelTitleHeader
            .AutoSize = True
            .Visible = True
            ' The description label takes the first combo's Left and Top and is added to the page
            ' after it.
            .Text = description
            .Left = xPosition
            .Top = (Index * 22) + 10
            ' textBox is never placed on the page; it only supplies the default TextBox font for
            ' these labels.
            .Font = textBox.Font
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(LabelTitleHeader)
        LabelTitleHeader = Nothing
        LabelTitleHeader = New Label
        With LabelTitleHeader
            .AutoSize = True
            .Visible = True
            .Text = title
            ' The title label starts 60 px left of the row and 5 px lower than the combos.
            .Left = xPosition - 60
            .Top = (Index * 22) + 10 + 5
            .Font = textBox.Font
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(LabelTitleHeader)
        cBox1 = Nothing
        cBox1 = New ComboBox
        With cBox1
            .Name = "cmb" & controlName & Index & "1"
            .Left = (xPosition + 165)
            .Top = (Index * 22) + 10
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
            .Width = 75
            .Items.Add(LangugaeManagment.LangBufferHash("createTabControlInDef_cmb0"))
            .Items.Add(LangugaeManagment.LangBufferHash("createTabControlInDef_cmb1"))
            .Items.Add(LangugaeManagment.LangBufferHash("createTabControlInDef_cmb2"))
            .Items.Add(LangugaeManagment.LangBufferHash("createTabControlInDef_cmb3"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            Dim value As Byte
            ' Bits 1 and 0 are read as a two-digit base-2 number from 0 to 3, one per item. With
            ' the array above, "1" & "0" gives 2. Convert.ToInt16 with base 2 needs both
            ' characters to be 0 or 1.
            value = Convert.ToInt16(arrIndefBin(1) & arrIndefBin(0), 2)
            .SelectedIndex = value
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(cBox1)
        cBox1 = New ComboBox
        With cBox1
            .Name = "cmb" & controlName & Index & "2"
            .Left = (xPosition + 245)
            .Top = (Index * 22) + 10
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
            .Width = 115
            .Items.Add(LangugaeManagment.LangBufferHash("createTabControlInDef_cmb1_0"))
            .Items.Add(LangugaeManagment.LangBufferHash("createTabControlInDef_cmb1_1"))
            .Items.Add(LangugaeManagment.LangBufferHash("createTabControlInDef_cmb1_2"))
            .Items.Add(LangugaeManagment.LangBufferHash("createTabControlInDef_cmb1_3"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            ' Bits 3 and 2 select this combo the same way; with the array above, "0" & "1" gives
            ' 1.
            .SelectedIndex = Convert.ToInt16(arrIndefBin(3) & arrIndefBin(2), 2)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(cBox1)
        cBox1 = New ComboBox
        With cBox1
            .Name = "cmb" & controlName & Index & "3"
            .Left = (xPosition + 365)
            .Top = (Index * 22) + 10       'Indexes begin with 1
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
            .Width = 100
            .Items.Add(LangugaeManagment.LangBufferHash("createTabControlInDef_cmb2_0"))
            .Items.Add(LangugaeManagment.LangBufferHash("createTabControlInDef_cmb2_1"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            ' Bits 4 to 7 each select item 0 or 1 of a two-item combo.
            .SelectedIndex = arrIndefBin(4)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(cBox1)
        cBox1 = New ComboBox
        With cBox1
            .Name = "cmb" & controlName & Index & "4"
            .Left = (xPosition + 470)
            .Top = (Index * 22) + 10                 'Indexes begin with 1
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
            .Width = 50
            .Items.Add("0:NO")
            .Items.Add("1:NC")
            .DropDownStyle = ComboBoxStyle.DropDownList
            ' Bit 5 chooses between NO and NC; in the example it is 1, so "1:NC" is shown.
            .SelectedIndex = arrIndefBin(5)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(cBox1)
        cBox1 = New ComboBox
        With cBox1
            .Name = "cmb" & controlName & Index & "5"
            .Left = (xPosition + 525)
            .Top = (Index * 22) + 10                 'Indexes begin with 1
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
            .Width = 70
            .Items.Add(LangugaeManagment.LangBufferHash("createTabControlInDef_cmb3_0"))
            .Items.Add(LangugaeManagment.LangBufferHash("createTabControlInDef_cmb3_1"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = arrIndefBin(6)
            .Visible = True
            .Enabled = showInputRelayParam
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(cBox1)
        cBox1 = Nothing
        cBox1 = New ComboBox
        With cBox1
            .Name = "cmb" & controlName & Index & "6"
            .Left = (xPosition + 600)
            .Top = (Index * 22) + 10                 'Indexes begin with 1
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
            .Width = 60
            .Items.Add(LangugaeManagment.LangBufferHash("createTabControlInDef_cmb4_0"))
            .Items.Add(LangugaeManagment.LangBufferHash("createTabControlInDef_cmb4_1"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = arrIndefBin(7)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(cBox1)
        LabelTitleHeader = Nothing
        LabelTitleHeader = New Label
        With LabelTitleHeader
            .Name = "lbl" & controlName & Index & "7"
            .Left = (xPosition + 670)
            .Top = (Index * 22) + 13      'Indexes begin with 1
            .Font = textBox.Font
            ' Only seven fixed titles get a pin text; any other title leaves this label empty.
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
        TabControl1.TabPages(ownerTabIndex).Controls.Add(LabelTitleHeader)
    End Sub
    ''' <summary>
    ''' Builds a numbered combo of relay names plus a title label for one relay. relayDefinitions
    ''' must already be filled by getParameters, and relValue selects the item shown.
    ''' </summary>
    Private Sub createTabControlRelDef(ByVal controlName As String, ByVal title As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal relValue As Integer)
        Dim LabelTitleHeader As New Label
        Dim comboBox As New ComboBox
        Dim textBox As New TextBox
        Dim i As Integer
        ' x is never assigned before the loop and starts at 0, so numbering begins at 000.
        Dim x As Integer
        Try
            With comboBox
                .Name = "cmb" & controlName
                .Left = xPosition
                .Top = (Index * 22) + 10
                .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
                .Width = 185
                .DropDownStyle = ComboBoxStyle.DropDownList
                For i = LBound(relayDefinitions) To UBound(relayDefinitions)
                    ' Each number is padded to three digits: 7 gives "007" and 12 gives "012".
                    ' Three definitions plus the trailing empty slot give 000 to 003, with 003
                    ' showing no name.
                    .Items.Add((("000" & x)).Substring(("000" & x).Length - 3, 3) & ":" & relayDefinitions(i))
                    x += 1
                Next
                ' A relValue that is not below the item count throws here. The Catch then shows a
                ' message, and neither control is added to the page.
                .SelectedIndex = relValue
                .Visible = True
                .Enabled = showInputRelayParam
                .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
                .BringToFront()
            End With
            TabControl1.TabPages(ownerTabIndex).Controls.Add(comboBox)
            With LabelTitleHeader
                .AutoSize = True
                .Visible = True
                .Text = title
                .Left = xPosition - 60
                ' The label is centred on the combo height and moved 5 px lower.
                .Top = (comboBox.Top + (((comboBox.Height - LabelTitleHeader.Height) / 2)) + 5)      'Indexes begin with 1
                .Font = textBox.Font
                .BringToFront()
            End With
            TabControl1.TabPages(ownerTabIndex).Controls.Add(LabelTitleHeader)
        Catch ex As Exception
            MsgBox(LangugaeManagment.LangBufferHash("createTabControlRelDef_ex"), MsgBoxStyle.Critical)
        End Try
    End Sub
    ''' <summary>
    ''' Builds one time-of-day pair for a weekly schedule row: an hour combo, a ten-minute combo,
    ''' the day name and a title. value counts ten-minute steps, six per hour, and the hour and
    ''' minutes are read back out of it.
    ''' </summary>
    Private Sub createTabControlWorkout(ByVal controlName As String, ByVal title As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal value As Integer, ByVal day_of_week As Byte)
        Dim strDaysArray() As String
        Dim i As Integer
        Dim labelTitle As New Label
        Dim comboBox_hour1 As New ComboBox
        Dim textBox As New TextBox
        Dim strPeroidInDay As String
        Dim strLabel As String
        comboBox_hour1 = New ComboBox
        With comboBox_hour1
            .Name = "cmb" & controlName & Index & "2"
            .Left = (xPosition + 85)
            ' Rows sit one step lower than Index, so Index 0 uses Top 32.
            .Top = ((Index + 1) * 22) + 10
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
            .Width = 45
            .Enabled = showWeeklySchedule
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
            ' Hours are listed as "01" to "24", so item k shows hour k + 1.
            For i = 1 To 24
                strPeroidInDay = ("00" & i)
                .Items.Add(strPeroidInDay.Substring(strPeroidInDay.Length - 2))
            Next
            .DropDownStyle = ComboBoxStyle.DropDownList
            If (value \ 6) - 1 <= 25 Then
                ' For example, value 75 gives 75 \ 6 = 12, so item 11 is selected and shown as
                ' "12". A value below 6 gives -1, which leaves no hour selected.
                .SelectedIndex = (value \ 6) - 1
            End If
            .Visible = True
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(comboBox_hour1)
        comboBox_hour1 = New ComboBox
        With comboBox_hour1
            .Name = "cmb" & controlName & Index & "2"
            .Left = (xPosition + 130)
            .Top = ((Index + 1) * 22) + 10
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
            .Width = 45
            .Enabled = showWeeklySchedule
            ' The items 00, 10, 20, 30, 40 and 50 give one item for each remainder of value Mod 6.
            For i = 0 To 50 Step 10
                strLabel = ("00" & i)
                .Items.Add(strLabel.Substring(strLabel.Length - 2))
            Next
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
            .DropDownStyle = ComboBoxStyle.DropDownList
            ' For example, 75 Mod 6 = 3 selects "30", so value 75 reads as 12:30.
            .SelectedIndex = value Mod 6
            .Visible = True
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(comboBox_hour1)
        ' Day names come from a resource text split on commas, so day_of_week must index one of
        ' its fields.
        strDaysArray = Split(LocRM.GetString("strParamDaysArray"), ",")
        With labelTitle
            .AutoSize = True
            .Visible = True
            .Text = strDaysArray(day_of_week)
            .Left = xPosition
            ' Both labels are centred on the minute combo, which has the same Top as the hour
            ' combo.
            .Top = (comboBox_hour1.Top + (((comboBox_hour1.Height - labelTitle.Height) / 2)))     'Indexes begin with 1
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(labelTitle)
        labelTitle = Nothing
        labelTitle = New Label
        With labelTitle
            .AutoSize = True
            .Visible = True
            .Text = title
            ' The title starts 45 px left of the day label.
            .Left = xPosition - 45
            .Top = (comboBox_hour1.Top + (((comboBox_hour1.Height - labelTitle.Height) / 2)))      'Indexes begin with 1
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(labelTitle)
    End Sub
    ''' <summary>
    ''' A NumericUpDown form of createTabControl with the same title, unit and access rules. It has
    ''' no title-based name prefix, no limit entry and no Leave handler, and bar and V values keep
    ''' their commas.
    ''' </summary>
    Private Sub createTabControlNumeric(ByVal controlName As String, ByVal title As String, ByVal unit As String, ByVal typeData As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal byteValue As String, Optional ByVal txtlength As Integer = 0, Optional ByVal paramLength As Integer = 0)
        Dim lblCtrl As New Label
        Dim lblunit As New Label
        Dim nbrUpDown As New NumericUpDown
        With nbrUpDown
            .Name = "nbrUpDown" & controlName & Index
            .Text = formatDataValue(byteValue, typeData)
            .Left = xPosition - 5
            ' Top is 5 px lower than in createTabControl for the same Index.
            .Top = (Index Mod 25) * 22 + 15
            .Font = New Drawing.Font("Arial", 12, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 55
            .TextAlign = HorizontalAlignment.Right
            .Maximum = 1
            ' As in createTabControl, the control stays disabled unless one of the three access
            ' flags applies to its name.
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
                ' For PC titles, Index must be within programUnitsOnlyPC.
                .Text = programUnitsOnlyPC(Index)
            Else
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
        If lblunit.Text = "bar" Or lblunit.Text = "V" Then
            nbrUpDown.Text = FormatNumber(nbrUpDown.Text, 1)
        End If
        TabControl1.TabPages(ownerTabIndex).Controls.Add(nbrUpDown)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblCtrl)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblunit)
    End Sub
    ''' <summary>
    ''' Stores a limit entry for the box key as "&lt;limits&gt;_&lt;dataType&gt;", the format that
    ''' assignLimits parses. The pgm0, pgm1 and pgm2 lists apply only on their own tab (0, 1, 2).
    ''' OIL_TBL_ and TEMP_TBL_ names use programLimits, and pass gets a fixed range of 0 to 255.
    ''' INDEF, RELDEF and any other name store nothing.
    ''' </summary>
    Private Sub getLimits(ByVal controlName As String, ByVal key As String, ByVal index As Integer, ByVal dataType As String, ByVal ownerIndex As Integer)
        If controlName = "pgm0" And ownerIndex = 0 Then
            limitsByName.Item(key) = programLimits0(index) & "_" & dataType
        ElseIf controlName = "pgm1" And ownerIndex = 1 Then
            limitsByName.Item(key) = programLimits1(index) & "_" & dataType
        ElseIf controlName = "pgm2" And ownerIndex = 2 Then
            limitsByName.Item(key) = programLimits2(index) & "_" & dataType
        ElseIf InStr(controlName, "OIL_TBL_") > 0 Or InStr(controlName, "TEMP_TBL_") > 0 Then
            ' InStr returns 0 when the text is absent, so any name that contains either marker
            ' anywhere matches.
            limitsByName.Item(key) = programLimits(index) & "_" & dataType
        ElseIf controlName = "pass" Then
            ' Hex(255) is "FF", so the entry is "0xFF_" plus dataType, and assignLimits splits
            ' "0xFF" at the x into 0 and 255.
            limitsByName.Item(key) = "0x" & Hex(255) & "_" & dataType
        ElseIf controlName = "INDEF" Then
        ElseIf controlName = "RELDEF" Then
        End If
    End Sub
    ''' <summary>
    ''' The PC counterpart of getLimits. Only the exact name "pgm" and the table names use
    ''' programLimitsOnlyPC, and the entries go to limitsByNameOnlyPC, which textChanges reads for
    ''' names containing PC.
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
    ''' Turns a raw integer into its display value with a multiplier named by dataType; unknown
    ''' types, "1" included, use 1. For example, 25 with "x10" gives 250, 25 with "x0.1" gives 2.5
    ''' and 7 with "x0.2" gives 1.4. The product passes through FormatNumber with one decimal, so
    ''' the result is rounded to one decimal.
    ''' </summary>
    Private Function formatDataValue(ByVal data As Integer, ByVal dataType As String) As Double
        Dim tmpMultipler As Double = 1
        Select Case dataType
            Case "0"
                tmpMultipler = 1
            Case "x2"
                tmpMultipler = 2
            Case "x10"
                tmpMultipler = 10
            Case "x50"
                tmpMultipler = 50
            Case "x0.1"
                tmpMultipler = 0.1
            Case "x0.2"
                tmpMultipler = 0.2
            Case "x0.5"
                tmpMultipler = 0.5
            Case Else
                tmpMultipler = 1
        End Select
        Return FormatNumber(tmpMultipler * data, 1)
    End Function
    ''' <summary>
    ''' The reverse of formatDataValue: each multiplier is the reciprocal, so 250 with "x10" gives
    ''' 25 and 2.5 with "x0.1" gives 25.
    ''' </summary>
    Private Function formatDataValueReverse(ByVal data As String, ByVal dataType As String) As Double
        Dim tmpMultipler As Double = 1
        Select Case dataType
            Case "0"
                tmpMultipler = 1
            Case "x2"
                tmpMultipler = 0.5
            Case "x10"
                tmpMultipler = 0.1
            Case "x50"
                tmpMultipler = 0.02
            Case "x0.1"
                tmpMultipler = 10
            Case "x0.2"
                tmpMultipler = 5
            Case "x0.5"
                tmpMultipler = 2
            Case Else
                tmpMultipler = 1
        End Select
        ' Dots are turned into commas before CDbl, so how "2.5" is read depends on the current
        ' culture's decimal separator.
        Return FormatNumber(tmpMultipler * CDbl(data.Replace(".", ",")), 1)
    End Function
    ''' <summary>
    ''' Clamps currentValue into the range encoded in limitValue and returns the result as text.
    ''' limitValue has the form "&lt;low&gt;x&lt;high&gt;_&lt;type&gt;", with low and high in hex,
    ''' and both bounds are scaled by formatDataValue with that type. For example, "0Ax64_1" gives
    ''' bounds 10 and 100, so "150" becomes 100, "5" becomes 10 and "42" is returned unchanged.
    ''' </summary>
    Private Function assignLimits(ByVal limitValue As String, ByVal currentValue As String) As String
        Dim firstLimit As Integer
        Dim secondLimit As Integer
        ' InStr is 1-based, so for "0Ax64_1" it returns 6: the type is the text after that
        ' position and the range is the five characters before it.
        Dim positionOfUnderscover As Integer = InStr(limitValue, "_")
        If Not IsNothing(limitValue) Then
            Try
                ' Without an underscore both bounds stay 0, so any value other than 0 comes back
                ' as 0.
                If positionOfUnderscover > 0 Then
                    Dim typeOfData As String = limitValue.Substring(positionOfUnderscover, limitValue.Length - positionOfUnderscover)
                    ' The range is split on a lowercase x only, and each part is read as hex
                    ' through the "&H" prefix.
                    Dim valuesFromLimit() As String = Split(limitValue.Substring(0, positionOfUnderscover - 1), "x")
                    firstLimit = formatDataValue(CDbl("&H" & valuesFromLimit(0)), typeOfData)
                    secondLimit = formatDataValue(CDbl("&H" & valuesFromLimit(1)), typeOfData)
                End If
                If CDbl(currentValue) < firstLimit Then
                    Return firstLimit
                ElseIf CDbl(currentValue) > secondLimit Then
                    Return secondLimit
                Else
                    Return currentValue
                End If
            Catch
                ' Any failure, such as non-numeric text or a range with only one part, returns 0.
                Return 0
            End Try
        Else
            ' With no entry, the value passes through unchanged.
            Return currentValue
        End If
    End Function
    ''' <summary>
    ''' The Leave handler shared by the text boxes from createTabControl and the sensor builders. It
    ''' clamps the text with the entry stored under the box's name and marks the parameters as
    ''' modified. For txtpgm1 and txtpgm53 it also rewrites the formatting of boxes.
    ''' </summary>
    Private Sub textChanges(ByVal sender As Object, ByVal e As EventArgs)
        Dim textBox1 As New TextBox
        If sender.Text = "" Then : sender.Text = 0 : End If ' In case the textbox is empty, I want to load 0 first before making the maths.
        Try
            ' Names containing TEL skip clamping, so txtTELPC boxes keep whatever was typed.
            If Not sender.Name.ToString.Contains("TEL") Then
                ' The name decides which dictionary is read: names containing PC use
                ' limitsByNameOnlyPC and all others use limitsByName.
                If sender.Name.ToString.Contains("PC") Then
                    sender.Text = assignLimits(limitsByNameOnlyPC.Item(sender.Name), sender.Text)
                Else
                    sender.Text = assignLimits(limitsByName.Item(sender.Name), sender.Text)
                End If
            End If
            ' The flag is set on every leave, even when the text did not change.
            parameterModified = True
            If sender.Name.ToString.Contains("calsaat") Then : parameterHoursModified = True : End If
            ' The value in txtpgm1 sets how many decimals txtpgm0, txtpgm2 and txtpgm3 show: 0
            ' gives none, 1 gives two and 2 gives one. Each box first has its commas stripped and
            ' is formatted as a whole number; then a comma is inserted after its first or second
            ' character.
            If sender.name = "txtpgm1" Then
                Select Case CInt(sender.text)
                    Case 0
                        textBox1 = GetControl(Me, "txtpgm0")
                        ' If a lookup or a format fails, the Catch ends the handler with no
                        ' message, and boxes rewritten before that keep their new text.
                        textBox1.Text = FormatNumber(textBox1.Text.Replace(",", ""), 0)
                        textBox1 = GetControl(Me, "txtpgm2")
                        textBox1.Text = FormatNumber(textBox1.Text.Replace(",", ""), 0)
                        textBox1 = GetControl(Me, "txtpgm3")
                        textBox1.Text = FormatNumber(textBox1.Text.Replace(",", ""), 0)
                    Case 1
                        textBox1 = GetControl(Me, "txtpgm0")
                        textBox1.Text = FormatNumber(textBox1.Text.Replace(",", ""), 0)
                        ' Inserting at position 1 and then formatting with two decimals puts the
                        ' comma after the first character.
                        textBox1.Text = FormatNumber(textBox1.Text.Insert(1, ","), 2)
                        textBox1 = GetControl(Me, "txtpgm2")
                        textBox1.Text = FormatNumber(textBox1.Text.Replace(",", ""), 0)
                        textBox1.Text = FormatNumber(textBox1.Text.Insert(1, ","), 2)
                        textBox1 = GetControl(Me, "txtpgm3")
                        textBox1.Text = FormatNumber(textBox1.Text.Replace(",", ""), 0)
                        textBox1.Text = FormatNumber(textBox1.Text.Insert(1, ","), 2)
                    Case 2
                        textBox1 = GetControl(Me, "txtpgm0")
                        textBox1.Text = FormatNumber(textBox1.Text.Replace(",", ""), 0)
                        ' Works the same way, with the comma after the second character and one
                        ' decimal.
                        textBox1.Text = FormatNumber(textBox1.Text.Insert(2, ","), 1)
                        textBox1 = GetControl(Me, "txtpgm2")
                        textBox1.Text = FormatNumber(textBox1.Text.Replace(",", ""), 0)
                        textBox1.Text = FormatNumber(textBox1.Text.Insert(2, ","), 1)
                        textBox1 = GetControl(Me, "txtpgm3")
                        textBox1.Text = FormatNumber(textBox1.Text.Replace(",", ""), 0)
                        textBox1.Text = FormatNumber(textBox1.Text.Insert(2, ","), 1)
                End Select
            ElseIf sender.name = "txtpgm53" Then
                ' txtpgm53 loses both separators: commas are removed and the text is formatted as
                ' a whole number, then dots are removed and it is formatted as a whole number
                ' again.
                textBox1 = GetControl(Me, "txtpgm53")
                textBox1.Text = FormatNumber(textBox1.Text.Replace(",", ""), 0)
                textBox1.Text = FormatNumber(textBox1.Text.Replace(".", ""), 0)
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Sets all seven access flags to True with no check. The builders read these flags only when
    ''' they create a control, so this must run before them for the controls to be editable;
    ''' controls built earlier keep their state.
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
End Class
