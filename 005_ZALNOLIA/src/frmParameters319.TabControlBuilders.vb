Imports VB = Microsoft.VisualBasic

Partial Public Class frmParameters319
    Inherits System.Windows.Forms.Form

    'This file is the partial calss of frmParameters for the Model 319

#Region "Tab Page Control"

    ''' <summary>
    ''' Builds one sensor entry as a value box with a header, a title above it and a unit to its
    ''' right. All four are placed relative to the value box.
    ''' </summary>
    Private Sub createTabControlSensor3(ByVal controlName As String, ByVal title As String, ByVal label_title As String, ByVal typeData As String, ByVal unit As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal strValue As String, Optional ByVal Only As String = "")
        Dim LabelTitle As Label
        Dim LabelTitleHeader As New Label
        Dim LabelUnit As New Label
        Dim textBox As New TextBox
        Dim checkBox As New CheckBox
        Dim Indentation As Integer
        'TextBox
        Indentation = 40
        ' The value box is shifted 40 px right. The header label sits 108 px to the left of the
        ' shifted position.
        xPosition = xPosition + Indentation
        With textBox
            .Name = "txt" & controlName & Index
            ' Trims the text and converts it to a number. Int rounds toward negative infinity, so
            ' "-2.5" becomes -3. Text that is empty or not numeric makes the conversion throw.
            .Text = formatDataValue(VB.Int(VB.Trim(strValue)), typeData)
            .Left = xPosition
            ' Six rows per column, 22 px apart, starting at 387. Example: index 131 gives 387, 136
            ' gives 497, and 137 wraps back to 387.
            .Top = (((Index - 131) Mod 6) * 22) + 32 + 355        'Indexes begin with 1
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
            .Width = 40
            .TextAlign = HorizontalAlignment.Right
            ' The edit is handled when focus leaves the box, not on every keystroke.
            AddHandler .Leave, AddressOf textChanges
            .Visible = True
            .Enabled = showSensorParam
            .BringToFront()
            'check
            If insideVersionSelect = 3 Then
                .Enabled = False
            End If
        End With

        'Title Header
        With LabelTitleHeader
            .AutoSize = True
            .Visible = True
            .Text = title
            .Left = xPosition - 108
            ' An empty title leaves the header at the box position instead of 108 px to its left.
            If title = "" Then
                .Left = xPosition
            End If
            .Top = textBox.Top + (((textBox.Height - .Height) / 2))      'Indexes begin with 1
            .Font = textBox.Font
            .BringToFront()
        End With

        'Label Title
        LabelTitle = New Label
        With LabelTitle
            .AutoSize = True
            .Visible = True
            .Text = label_title
            .Left = textBox.Left + (textBox.Width / 2) - (.Width / 2)
            .Top = textBox.Top - 20        'Indexes begin with 1
            .Font = textBox.Font
            .BringToFront()
        End With

        'Label Unit
        With LabelUnit
            .AutoSize = True
            .Visible = True
            .Text = unit
            .Left = textBox.Left + textBox.Width + 5
            .Top = LabelTitleHeader.Top
            .Font = textBox.Font
            .BringToFront()
        End With

        TabControl1.TabPages(ownerTabIndex).Controls.Add(textBox)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(LabelTitleHeader)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(LabelTitle)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(LabelUnit)
    End Sub
    ''' <summary>
    ''' Builds one input-definition row: a function dropdown, a title label and six dropdowns
    ''' unpacked from the bits of indef, plus a pin label. indef_547 selects the function item. Each
    ''' bits dropdown takes one or two bits, lowest bit first.
    ''' </summary>
    Private Sub createTabControlInDef(ByVal controlName As String, ByVal title As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal indef_547 As Byte, ByVal description As String, ByVal indef As Byte)
        Dim LabelTitleHeader As New Label
        Dim cBox1 As New ComboBox
        Dim textBox As New TextBox

        Dim arrIndefBin(7) As Byte
        Dim strInput As String
        Dim j As Integer
        Dim strIndesConfig() As String

        ' Left-pads the binary text to eight digits and keeps the last eight, so arrIndefBin(0) is
        ' the lowest bit. Example: indef 6 gives "00000110", so arrIndefBin(1) and arrIndefBin(2)
        ' are 1 and the rest are 0.
        strInput = "00000000" & cBIN(indef)
        strInput = strInput.Substring(VB.Len(strInput) - 8, 8)
        For j = 0 To 7
            arrIndefBin(j) = strInput.Substring(7 - j, 1)
        Next
        ' The function list comes from the language table as one comma-separated string, so its
        ' order decides which text indef_547 selects.
        strIndesConfig = Split(LangugaeManagment.LangBufferHash("strParamIndefDesc547"), ",")

        With cBox1
            .Name = "cmb" & controlName & Index & "1"
            .Left = xPosition
            ' Each input row sits 22 px below the previous one, starting from 10. Example: index 1
            ' is at 32.
            .Top = (Index * 22) + 10       'Indexes begin with 1
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
            .Width = 160
            .DropDownStyle = ComboBoxStyle.DropDownList
            ' Stops one short of UBound, so the last comma-separated entry is never added as an
            ' item.
            For j = 0 To UBound(strIndesConfig) - 1
                .Items.Add(j & ":" & strIndesConfig(j))
            Next
            ' indef_547 must be below the item count, or setting SelectedIndex throws
            ' ArgumentOutOfRangeException.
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
            .Text = description
            .Left = xPosition
            .Top = (Index * 22) + 10
            ' textBox is never added to the page. Here it only supplies its default font.
            .Font = textBox.Font
            .BringToFront()
        End With

        TabControl1.TabPages(ownerTabIndex).Controls.Add(LabelTitleHeader)
        ' Drops only the local reference. The label already added stays on the tab page.
        LabelTitleHeader = Nothing

        LabelTitleHeader = New Label
        With LabelTitleHeader
            .AutoSize = True
            .Visible = True
            .Text = title
            ' The title label sits 60 px left of the row and 5 px lower than the description
            ' label.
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
            ' Item order matters: the selected index is the two-bit value, so the Nth text shown
            ' stands for bit value N.
            .Items.Add(LangugaeManagment.LangBufferHash("createTabControlInDef_cmb0"))
            .Items.Add(LangugaeManagment.LangBufferHash("createTabControlInDef_cmb1"))
            .Items.Add(LangugaeManagment.LangBufferHash("createTabControlInDef_cmb2"))
            .Items.Add(LangugaeManagment.LangBufferHash("createTabControlInDef_cmb3"))
            .DropDownStyle = ComboBoxStyle.DropDownList

            Dim value As Byte
            ' Bits 1 and 0 form a two-bit number from 0 to 3 that picks one of the four items.
            ' Example: bit 1 set and bit 0 clear give "10", which selects index 2.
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

            ' Same as above with bits 3 and 2.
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
            ' Bits 4 to 7 each pick one of two items, so the single bit value is the index.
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
            ' The pin text is matched on the exact title in either language. Any other title
            ' leaves this label empty.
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
    ''' Builds one relay dropdown that lists every relayDefinitions entry with a three-digit number.
    ''' </summary>
    Private Sub createTabControlRelDef(ByVal controlName As String, ByVal title As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal relValue As Integer)
        Dim LabelTitleHeader As New Label
        Dim comboBox As New ComboBox
        Dim textBox As New TextBox
        Dim i As Integer
        Dim x As Integer
        Try
            'Combobox
            With comboBox
                .Name = "cmb" & controlName
                .Left = xPosition
                ' Example: index 2 puts the dropdown at 54.
                .Top = (Index * 22) + 10
                .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
                .Width = 185
                .DropDownStyle = ComboBoxStyle.DropDownList

                ' When relayDefinitions was filled by getParameters, its last slot is the empty
                ' one that loop leaves. The final item then shows only its number and a colon.
                For i = LBound(relayDefinitions) To UBound(relayDefinitions)
                    ' x counts from 0 whatever LBound is, so items are numbered 000, 001 and so
                    ' on. Example: x = 7 gives "007:" and the entry text.
                    .Items.Add((("000" & x)).Substring(("000" & x).Length - 3, 3) & ":" & relayDefinitions(i))
                    x += 1
                Next

                ' relValue must be below the item count. If it is not, the Catch shows a message
                ' and nothing has been added to the page yet.
                .SelectedIndex = relValue

                .Visible = True
                .Enabled = showInputRelayParam
                .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
                .BringToFront()
            End With
            TabControl1.TabPages(ownerTabIndex).Controls.Add(comboBox)

            'Label Title
            With LabelTitleHeader
                .AutoSize = True
                .Visible = True
                .Text = title
                .Left = xPosition - 60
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
    ''' Builds a read-only counter row as a value label with a title 150 px to its left and a unit
    ''' to its right.
    ''' </summary>
    Private Sub createTabControlCounters(ByVal ownerTabIndex As Integer, ByVal controlName As String, ByVal title As String, ByVal value As String, ByVal index As Integer, ByVal xPosition As Integer, ByVal unit As String)
        Dim title_label As New Label
        Dim unit_label As New Label
        Dim value_label As New Label

        With value_label
            .Name = "txt" & controlName & index
            .Text = value
            .AutoSize = True
            .Left = xPosition
            ' Rows are 14 px apart. Example: index 1 sits at 24 and index 2 at 38.
            .Top = (((index) * 14) + 10)       'Indexes begin with 1
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        End With
        With title_label
            .AutoSize = True
            .Visible = True
            ' Only the title is trimmed. The value and the unit are shown as given.
            .Text = title.Trim()
            .Left = xPosition - 150
            .Top = (value_label.Top + (((value_label.Height - title_label.Height) / 2)))      'Indexes begin with 1
            .Font = value_label.Font
            .BringToFront()
            .AutoSize = True
        End With

        With unit_label
            .AutoSize = True
            .Visible = True
            .Text = unit
            .Left = value_label.Left + value_label.Width + 5
            .Top = title_label.Top
            .Font = value_label.Font
            .BringToFront()
        End With

        TabControl1.TabPages(ownerTabIndex).Controls.Add(value_label)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(title_label)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(unit_label)

    End Sub

    ''' <summary>
    ''' Builds one schedule row. value counts ten-minute steps, so value \ 6 is the hour and value
    ''' Mod 6 is the tens of minutes.
    ''' </summary>
    Private Sub createTabControlWorkout(ByVal controlName As String, ByVal title As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal value As Integer, ByVal day_of_week As Byte)
        Dim strDaysArray() As String
        Dim i As Integer
        Dim labelTitle As New Label
        Dim comboBox_hour1 As New ComboBox
        Dim textBox As New TextBox
        Dim strPeroidInDay As String
        Dim strLabel As String
        'Combobox Work out
        comboBox_hour1 = New ComboBox
        With comboBox_hour1
            .Name = "cmb" & controlName & Index & "2"
            .Left = (xPosition + 85)
            ' Rows start one row lower than the index (Index + 1), unlike the other tabs.
            .Top = ((Index + 1) * 22) + 10
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
            .Width = 45
            .Enabled = showWeeklySchedule
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
            For i = 1 To 24
                strPeroidInDay = ("00" & i)
                .Items.Add(strPeroidInDay.Substring(strPeroidInDay.Length - 2))
            Next
            .DropDownStyle = ComboBoxStyle.DropDownList
            ' The hour items start at "01", so index value \ 6 - 1 shows hour value \ 6. Example:
            ' value 45 shows "07" here and "30" in the minute box, which is 7:30. A value below 6
            ' gives -1, which leaves no hour selected.
            If (value \ 6) - 1 <= 23 Then
                .SelectedIndex = (value \ 6) - 1
            End If
            .Visible = True
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(comboBox_hour1)

        'Second ComboBox
        comboBox_hour1 = New ComboBox
        With comboBox_hour1
            .Name = "cmb" & controlName & Index & "2"
            .Left = (xPosition + 130)
            .Top = ((Index + 1) * 22) + 10
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
            .Width = 45
            .Enabled = showWeeklySchedule
            ' Six items from 00 to 50, so value Mod 6 always lands on one of them for a
            ' non-negative value.
            For i = 0 To 50 Step 10
                strLabel = ("00" & i)
                .Items.Add(strLabel.Substring(strLabel.Length - 2))
            Next
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = value Mod 6
            .Visible = True
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(comboBox_hour1)
        ' Day names come from LocRM, not from the language hash used elsewhere in this file, and
        ' are split on commas.
        strDaysArray = Split(LocRM.GetString("strParamDaysArray"), ",")

        'Label Title
        With labelTitle
            .AutoSize = True
            .Visible = True
            ' day_of_week indexes the comma-split day names directly from 0 and must be below
            ' their count.
            .Text = strDaysArray(day_of_week)
            .Left = xPosition
            .Top = (comboBox_hour1.Top + (((comboBox_hour1.Height - labelTitle.Height) / 2)))     'Indexes begin with 1
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(labelTitle)

        'Label Title
        labelTitle = Nothing
        labelTitle = New Label
        With labelTitle
            .AutoSize = True
            .Visible = True
            .Text = title
            ' The row title sits 45 px left of the day label, which is at xPosition.
            .Left = xPosition - 45
            .Top = (comboBox_hour1.Top + (((comboBox_hour1.Height - labelTitle.Height) / 2)))      'Indexes begin with 1
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(labelTitle)
    End Sub
#End Region

    ''' <summary>
    ''' Stores the limit for one field under key as the limit and the data type joined by "_".
    ''' Example: a limit of 100 with data type T is stored as "100_T".
    ''' </summary>
    Private Sub getLimits(ByVal controlName As String, ByVal key As String, ByVal index As Integer, ByVal dataType As String, ByVal ownerIndex As Integer)

        ' Each program table is used only with its matching owner index. A pgm name with another
        ' owner index matches none of the pgm branches and stores nothing.
        If controlName = "pgm0" And ownerIndex = 0 Then
            ' index picks the entry by field position, so it has to fall within the table loaded
            ' by getParameters.
            limitsByName.Item(key) = programLimits0(index) & "_" & dataType
        ElseIf controlName = "pgm1" And ownerIndex = 1 Then
            limitsByName.Item(key) = programLimits1(index) & "_" & dataType
        ElseIf controlName = "pgm2" And ownerIndex = 2 Then
            limitsByName.Item(key) = programLimits2(index) & "_" & dataType
        ElseIf InStr(controlName, "OIL_TBL_") > 0 Or InStr(controlName, "TEMP_TBL_") > 0 Then
            'tempLimits or oilLimits
            limitsByName.Item(key) = programLimits(index) & "_" & dataType
        ElseIf controlName = "pass" Then
            ' Password fields get a fixed limit of 255.
            limitsByName.Item(key) = 255 & "_" & dataType
        ElseIf controlName = "INDEF" Then
            'No limit control
        ElseIf controlName = "RELDEF" Then
        End If
    End Sub

    ''' <summary>
    ''' Same as getLimits, but it writes to limitsByNameOnlyPC. Here "pgm" is matched without an
    ''' owner index, and the table fields also read programLimitsOnlyPC.
    ''' </summary>
    Private Sub getLimitsOnlyPC(ByVal controlName As String, ByVal key As String, ByVal index As Integer, ByVal dataType As String)

        ' Any other name, including the pgm0 to pgm2 names that getLimits handles, stores nothing
        ' here.
        If controlName = "pgm" Then
            limitsByNameOnlyPC.Item(key) = programLimitsOnlyPC(index) & "_" & dataType
        ElseIf InStr(controlName, "OIL_TBL_") > 0 Or InStr(controlName, "TEMP_TBL_") > 0 Then
            'tempLimits or oilLimits
            limitsByNameOnlyPC.Item(key) = programLimitsOnlyPC(index) & "_" & dataType
        ElseIf controlName = "pass" Then
            limitsByNameOnlyPC.Item(key) = 255 & "_" & dataType
        ElseIf controlName = "INDEF" Then
            'No limit control
        ElseIf controlName = "RELDEF" Then
        End If
    End Sub
    ''' <summary>
    ''' Loads the parameter tables from the language hash into the form's arrays, one
    ''' comma-separated list per key. createTabControl, getLimits and getLimitsOnlyPC read these
    ''' arrays by field index, so they rely on this having run first.
    ''' </summary>
    Private Sub getParameters()
        Dim ds As New DataSet
        Dim i As Integer
        ' arrValue is replaced by each Split result, so its declared size of 200 never limits how
        ' long a list can be.
        Dim arrValue(200) As String
        Dim vtLimit(200) As String
        Try
            ' Every array is reset to a single empty slot first, so a second call starts over
            ' instead of appending to the old contents.
            ReDim programs(0) : ReDim programTypes(0) : ReDim programLimits(0) : ReDim programLimits0(0) : ReDim programLimits1(0) : ReDim programLimits2(0) : ReDim programUnits(0)
            ReDim programUnits0(0) : ReDim programUnits1(0) : ReDim programUnits2(0) : ReDim generalCounters(0) : ReDim relayDefinitions(0) : ReDim programsOnlyPC(0) : ReDim programTypesOnlyPC(0)
            ReDim programLimitsOnlyPC(0) : ReDim programUnitsOnlyPC(0)
            ' Each entry is written into the current last slot, and the array then grows by one.
            ' An n-entry list therefore leaves n + 1 slots, with the last one empty. Example:
            ' "a,b,c" gives indexes 0 to 3, and 3 stays unset.
            arrValue = Split(LangBufferHash("programs_319j"), ",") : For i = 0 To UBound(arrValue) : programs(i) = arrValue(i) : ReDim Preserve programs(UBound(programs) + 1) : Next
            arrValue = Split(LangBufferHash("programtypesStr_319j"), ",") : For i = 0 To UBound(arrValue) : programTypes(i) = arrValue(i) : ReDim Preserve programTypes(UBound(programTypes) + 1) : Next
            arrValue = Split(LangBufferHash("programlimitsStr_319j"), ",") : For i = 0 To UBound(arrValue) : programLimits(i) = arrValue(i) : ReDim Preserve programLimits(UBound(programLimits) + 1) : Next
            arrValue = Split(LangBufferHash("generalcounters_319j"), ",") : For i = 0 To UBound(arrValue) : generalCounters(i) = arrValue(i) : ReDim Preserve generalCounters(UBound(generalCounters) + 1) : Next
            arrValue = Split(LangBufferHash("reldef_319J"), ",") : For i = 0 To UBound(arrValue) : relayDefinitions(i) = arrValue(i) : ReDim Preserve relayDefinitions(UBound(relayDefinitions) + 1) : Next
            arrValue = Split(LangBufferHash("units_319j"), ",") : For i = 0 To UBound(arrValue) : programUnits(i) = arrValue(i) : ReDim Preserve programUnits(UBound(programUnits) + 1) : Next
            arrValue = Split(LangBufferHash("programs_OnlyPC_319j"), ",") : For i = 0 To UBound(arrValue) : programsOnlyPC(i) = arrValue(i) : ReDim Preserve programsOnlyPC(UBound(programsOnlyPC) + 1) : Next
            arrValue = Split(LangBufferHash("programtypesOnlyPCStr_319j"), ",") : For i = 0 To UBound(arrValue) : programTypesOnlyPC(i) = arrValue(i) : ReDim Preserve programTypesOnlyPC(UBound(programTypesOnlyPC) + 1) : Next
            arrValue = Split(LangBufferHash("programlimitsOnlyPCStr_319j"), ",") : For i = 0 To UBound(arrValue) : programLimitsOnlyPC(i) = arrValue(i) : ReDim Preserve programLimitsOnlyPC(UBound(programLimitsOnlyPC) + 1) : Next
            arrValue = Split(LangBufferHash("units_OnlyPC_319j"), ",") : For i = 0 To UBound(arrValue) : programUnitsOnlyPC(i) = arrValue(i) : ReDim Preserve programUnitsOnlyPC(UBound(programUnitsOnlyPC) + 1) : Next
            ' The three split program tables and their units are loaded only for these device
            ' codes. For any other device they keep the single empty slot from the reset above, so
            ' only index 0 exists in them.
            If chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k" Then
                ' Unlike the other loops, this one grows only between entries. programLimits0
                ' therefore ends with exactly as many slots as the list has entries and no empty
                ' tail.
                arrValue = Split(LangBufferHash("ProgramLimits547_0_319j"), ",") : For i = 0 To UBound(arrValue) : programLimits0(i) = arrValue(i) : If i <> UBound(arrValue) Then ReDim Preserve programLimits0(UBound(programLimits0) + 1)
                Next
                arrValue = Split(LangBufferHash("ProgramLimits547_1_319j"), ",") : For i = 0 To UBound(arrValue) : programLimits1(i) = arrValue(i) : ReDim Preserve programLimits1(UBound(programLimits1) + 1) : Next
                arrValue = Split(LangBufferHash("ProgramLimits547_2_319j"), ",") : For i = 0 To UBound(arrValue) : programLimits2(i) = arrValue(i) : ReDim Preserve programLimits2(UBound(programLimits2) + 1) : Next
                arrValue = Split(LangBufferHash("Units547_0_319j"), ",") : For i = 0 To UBound(arrValue) : programUnits0(i) = arrValue(i) : ReDim Preserve programUnits0(UBound(programUnits0) + 1) : Next
                arrValue = Split(LangBufferHash("Units547_1_319j"), ",") : For i = 0 To UBound(arrValue) : programUnits1(i) = arrValue(i) : ReDim Preserve programUnits1(UBound(programUnits1) + 1) : Next
                ' Only the units of the third table depend on OSChooseDevice. 319 and 317-MPU read
                ' one key, and every other value reads the other.
                If OSChooseDevice = "319" Or OSChooseDevice = "317-MPU" Then
                    arrValue = Split(LangBufferHash("Units547_2_319j"), ",")
                Else
                    arrValue = Split(LangBufferHash("UnitsEN547_2_J_319J"), ",")
                End If
                For i = 0 To UBound(arrValue) : programUnits2(i) = arrValue(i) : ReDim Preserve programUnits2(UBound(programUnits2) + 1) : Next
            End If
        Catch ex As Exception
            ' A failure stops loading at that point and shows the exception text. Arrays filled
            ' before it keep their new contents, and the rest keep the single slot from the reset.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Builds one editable parameter row: a right-aligned value box, a bold title 175 px to its
    ''' left and a unit label to its right. The box name is chosen from the title and decides how
    ''' textChanges treats the box later. The same name is the key under which getLimits or
    ''' getLimitsOnlyPC store its limit.
    ''' </summary>
    Private Sub createTabControl(ByVal controlName As String, ByVal title As String, ByVal unit As String, ByVal typeData As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal byteValue As String, Optional ByVal txtlength As Integer = 0, Optional ByVal paramLength As Integer = 0)
        Dim lblTitle As New Label
        Dim lblUnit As New Label
        Dim Len As Integer
        Dim strbytevalue As String
        Dim TxtBox As New TextBox
        strbytevalue = byteValue.ToString
        With TxtBox
            ' The branches are tested in order and the first match wins, so "PC:TEL" titles are
            ' caught before the plain PC branch. Names containing TEL skip clamping in
            ' textChanges, and names containing PC use the PC-only limits. TEL and SITE texts are
            ' shown as given, not scaled.
            If title.Contains("@") Then
                .Name = "txtcalsaat" & controlName & Index
                .Text = formatDataValue(byteValue, typeData)
            ElseIf title.Contains("PC") And title.Contains(":TEL") Then
                .Name = "txtTELPC" & controlName & Index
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
                ' Field 1 of tab 6 is shown as text with exactly one decimal instead of going
                ' through formatDataValue. Example: "12,345" becomes "12.345" and then "12.3", and
                ' "7" becomes "7.0".
                If ownerTabIndex = 6 And Index = 1 Then
                    If strbytevalue.Contains(",") Then
                        strbytevalue = strbytevalue.Replace(",", ".")
                    ElseIf Not strbytevalue.Contains(",") And Not strbytevalue.Contains(".") Then
                        strbytevalue = strbytevalue + ".0"
                    End If
                    ' Len is the position of the dot, so Len + 2 keeps the dot and one digit after
                    ' it.
                    Len = strbytevalue.IndexOf(".")
                    strbytevalue = strbytevalue.Substring(0, Len + 2)
                    .Text = strbytevalue
                    .Width = 52
                Else
                    .Text = formatDataValue(byteValue, typeData).ToString
                    .Width = 45
                End If
            End If
            If title.Contains("PC1") Then .Height = 20
            .Left = xPosition - 5
            ' Up to 25 rows per column, 22 px apart, starting at 10. Example: index 3 gives 76,
            ' and index 25 wraps back to 10.
            .Top = (Index Mod 25) * 22 + 10
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            ' The limit is stored under the box name set just above, which is the key textChanges
            ' looks up later. Non-PC fields always pass "1" as the data type, and assignLimits
            ' scales that by 1.
            If title.Contains("PC") Then
                getLimitsOnlyPC(controlName, .Name, Index, typeData)
            Else
                getLimits(controlName, .Name, Index, "1", ownerTabIndex)
            End If
            AddHandler .Leave, AddressOf textChanges
            ' The box is widened and its input capped only when both lengths are positive.
            ' Otherwise the width set above stays and MaxLength is untouched.
            If txtlength > 0 And paramLength > 0 Then
                .Width = 80 + txtlength
                .MaxLength = paramLength
            End If
            ' Boxes start disabled and are enabled only by the permission flag that matches their
            ' control name. Names that match none of the branches stay disabled, and modem fields
            ' always do.
            .Enabled = False
            .Visible = True
            If controlName.Contains("pgm") Then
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
            .Top = TxtBox.Top + (TxtBox.Height - lblTitle.Height) / 2 + 5
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Bold, GraphicsUnit.Pixel)
            .ForeColor = Color.Black
            .BringToFront()
        End With
        With lblUnit
            .AutoSize = True
            .Visible = True
            ' PC titles take their unit from programUnitsOnlyPC by field index and ignore the unit
            ' argument. Other rows show the unit only on tabs 0 to 2 and leave it empty on any
            ' other tab.
            If title.Contains("PC") Then
                .Text = programUnitsOnlyPC(Index)
            Else
                If ownerTabIndex = 0 Then .Text = unit
                If ownerTabIndex = 1 Then .Text = unit
                If ownerTabIndex = 2 Then .Text = unit
            End If
            .ForeColor = Color.Black
            .Left = TxtBox.Left + TxtBox.Width + 5
            .Top = lblTitle.Top + 3
            .Font = TxtBox.Font
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Bold, GraphicsUnit.Pixel)
            .ForeColor = Color.DarkBlue
            .BringToFront()
        End With
        ' Only bar and V fields are reformatted to one decimal, with any comma in the formatted
        ' result turned into a dot. This test needs the unit text, so it has to come after the
        ' unit label is filled.
        If (lblUnit.Text = "bar" Or lblUnit.Text = "V") Then
            TxtBox.Text = FormatNumber(TxtBox.Text, 1).Replace(",", ".")
        End If
        TabControl1.TabPages(ownerTabIndex).Controls.Add(TxtBox)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblTitle)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblUnit)
        ' This runs last, after the flag-based Enabled above. For these two device models the LCD
        ' Contrast box therefore stays disabled whatever the flags say.
        If title = "LCD Contrast" And (OSChooseDevice = "317-CAN" Or OSChooseDevice = "517-CAN") Then
            TxtBox.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Same layout as createTabControlSensor3, but for the first block. Rows start at 32, the box
    ''' is 45 px wide, and the header label is shifted 27 px further right of the box centre.
    ''' </summary>
    Private Sub createTabControlSensor(ByVal controlName As String, ByVal title As String, ByVal label_title As String, ByVal typeData As String, ByVal unit As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal strValue As String, Optional ByVal Only As String = "")
        Dim lblTitle As New Label
        Dim lbl_hdr As Label
        Dim lblUnit As New Label
        Dim TxtBox As New TextBox
        xPosition = xPosition + 40
        With TxtBox
            .Name = "txt" & controlName & Index
            .Text = formatDataValue(Int(Trim(strValue)), typeData)
            .Left = xPosition
            ' Six rows per column from 32, 22 px apart. Example: index 131 gives 32, 136 gives
            ' 142, and 137 wraps back to 32.
            .Top = ((Index - 131) Mod 6) * 22 + 32
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 45
            .TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            AddHandler .Leave, AddressOf textChanges
            .Visible = True
            .Enabled = showSensorParam
            .BringToFront()
            ' This is checked after Enabled is set, so insideVersionSelect 3 overrides
            ' showSensorParam.
            If insideVersionSelect = 3 Then .Enabled = False
        End With
        With lblTitle
            .AutoSize = True
            .Visible = True
            .Text = title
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
            .Left = TxtBox.Left + TxtBox.Width / 2 - (lbl_hdr.Width / 2) + 2 + 25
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
    ''' Same as createTabControlSensor, but the block starts at 210 and the box is 40 px wide. The
    ''' title is raised 20 px above the box centre and the header sits 40 px above the box. The unit
    ''' is moved back down 20 px so it lines up with the box.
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
            ' Example: index 133 gives 2 * 22 + 210 = 254, and index 137 wraps back to 210.
            .Top = ((Index - 131) Mod 6) * 22 + 210
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 40
            .TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            AddHandler .Leave, AddressOf textChanges
            .Visible = True
            .Enabled = showSensorParam
            .BringToFront()
            If insideVersionSelect = 3 Then .Enabled = False
        End With
        With lblTitle
            .AutoSize = True
            .Visible = True
            .Text = title
            .Left = xPosition - 108
            If title = "" Then .Left = xPosition
            .Top = TxtBox.Top + (TxtBox.Height - lblTitle.Height) / 2 - 20
            .Font = TxtBox.Font
            .BringToFront()
        End With
        lbl_hdr = New Label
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
    ''' <summary>
    ''' Turns a stored value into the displayed one by multiplying it by the factor its type code
    ''' names. Any other code, including "1", uses 1. FormatNumber rounds to one decimal and the
    ''' result comes back as a Double. Example: 37 with "x0.1" gives 3.7, and 3 with "x50" gives
    ''' 150.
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
    ''' Undoes formatDataValue: each factor is the reciprocal of the one used there, so x0.1
    ''' multiplies by 10 and x50 by 0.02. Dots become commas before CDbl, so the parse follows how
    ''' the current culture reads commas.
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
        Return FormatNumber(tmpMultipler * CDbl(data.Replace(".", ",")), 1)
    End Function
    ''' <summary>
    ''' Clamps an entered value to the limit pair stored for its box. limitValue holds two
    ''' hexadecimal numbers joined by "x", then "_" and the data type. Both numbers are scaled with
    ''' formatDataValue and held as Integers for the comparison.
    ''' </summary>
    Private Function assignLimits(ByVal limitValue As String, ByVal currentValue As String) As String
        Dim firstLimit As Integer
        Dim secondLimit As Integer
        Dim positionOfUnderscover As Integer = InStr(limitValue, "_")
        If Not IsNothing(limitValue) Then
            Try
                If positionOfUnderscover > 0 Then
                    ' InStr counts from 1, so the same number is the 0-based index just past the
                    ' underscore here and the length of the part before it below. Example:
                    ' "0Ax64_1" has the underscore at 6, which gives type "1" and limits "0A" and
                    ' "64", that is 10 and 100.
                    Dim typeOfData As String = limitValue.Substring(positionOfUnderscover, limitValue.Length - positionOfUnderscover)
                    Dim valuesFromLimit() As String = Split(limitValue.Substring(0, positionOfUnderscover - 1), "x")
                    firstLimit = formatDataValue(CDbl("&H" & valuesFromLimit(0)), typeOfData)
                    secondLimit = formatDataValue(CDbl("&H" & valuesFromLimit(1)), typeOfData)
                End If
                ' Example with limits 10 and 100: "5" returns 10, "250" returns 100, and "42"
                ' returns "42" unchanged. Without an underscore both limits stay 0, so any number
                ' comes back as 0.
                If CDbl(currentValue) < firstLimit Then
                    Return firstLimit
                ElseIf CDbl(currentValue) > secondLimit Then
                    Return secondLimit
                Else
                    Return currentValue
                End If
            Catch
                ' Any conversion failure, such as non-numeric text or a limit without two parts
                ' around "x", returns 0, and textChanges writes that 0 into the box.
                Return 0
            End Try
        Else
            ' With no stored limit the text is returned as entered.
            Return currentValue
        End If
    End Function
    ''' <summary>
    ''' Leave handler shared by the value boxes built here. It clamps the text to the box's stored
    ''' limit and marks the parameters as modified. For txtpgm1 it also reformats three other
    ''' program boxes. Any exception is swallowed, and the box keeps whatever text was last set.
    ''' </summary>
    Private Sub textChanges(ByVal sender As Object, ByVal e As EventArgs)
        Dim textBox1 As New TextBox
        If sender.Text = "" Then : sender.Text = 0 : End If ' In case the textbox is empty, I want to load 0 first before making the maths.
        Try
            ' Names containing TEL are never clamped, and names containing PC look up the PC-only
            ' table. txtTELPC names therefore skip clamping even though they contain PC.
            If Not sender.Name.ToString.Contains("TEL") Then
                If sender.Name.ToString.Contains("PC") Then
                    sender.Text = assignLimits(limitsByNameOnlyPC.Item(sender.Name), sender.Text)
                Else
                    sender.Text = assignLimits(limitsByName.Item(sender.Name), sender.Text)
                End If
            End If
            ' The flag is set after every Leave that gets this far, even when the value did not
            ' change. It is not set if the limit lookup above throws.
            parameterModified = True
            If sender.Name.ToString.Contains("calsaat") Then : parameterHoursModified = True : End If
            ' The value of txtpgm1 decides how txtpgm0, txtpgm2 and txtpgm3 are shown. Each first
            ' has its commas stripped and is reformatted with no decimals. For 1, a comma then
            ' goes after the first digit and two decimals are shown. For 2, it goes after the
            ' second digit with one decimal. Any other value leaves them untouched.
            If sender.name = "txtpgm1" Then
                Select Case CInt(sender.text)
                    Case 0
                        textBox1 = GetControl(Me, "txtpgm0")
                        textBox1.Text = FormatNumber(textBox1.Text.Replace(",", ""), 0)
                        textBox1 = GetControl(Me, "txtpgm2")
                        textBox1.Text = FormatNumber(textBox1.Text.Replace(",", ""), 0)
                        textBox1 = GetControl(Me, "txtpgm3")
                        textBox1.Text = FormatNumber(textBox1.Text.Replace(",", ""), 0)
                    Case 1
                        textBox1 = GetControl(Me, "txtpgm0")
                        textBox1.Text = FormatNumber(textBox1.Text.Replace(",", ""), 0)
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
                        textBox1.Text = FormatNumber(textBox1.Text.Insert(2, ","), 1)
                        textBox1 = GetControl(Me, "txtpgm2")
                        textBox1.Text = FormatNumber(textBox1.Text.Replace(",", ""), 0)
                        textBox1.Text = FormatNumber(textBox1.Text.Insert(2, ","), 1)
                        textBox1 = GetControl(Me, "txtpgm3")
                        textBox1.Text = FormatNumber(textBox1.Text.Replace(",", ""), 0)
                        textBox1.Text = FormatNumber(textBox1.Text.Insert(2, ","), 1)
                End Select
            ElseIf sender.name = "txtpgm53" Then
                textBox1 = GetControl(Me, "txtpgm53")
                textBox1.Text = FormatNumber(textBox1.Text.Replace(",", ""), 0)
                textBox1.Text = FormatNumber(textBox1.Text.Replace(".", ""), 0)
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Sets all seven permission flags to True. The builders read these flags only when they create
    ''' a control, so boxes built before this call keep the Enabled value they already had.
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
