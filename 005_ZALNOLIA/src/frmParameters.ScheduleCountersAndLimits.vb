' Builds the parameter form's tab pages at runtime and checks edited values against stored limits.
' The create methods add controls to TabControl1 pages: relay-definition drop-downs, read-only
' counter readouts, weekly-schedule hour and minute pickers, and one-decimal numeric fields. Their
' positions come from a row index, and the show* flags decide whether each control is enabled.
' getLimits and getLimitsOnlyPC store "startxend_type" strings in limitsByName and
' limitsByNameOnlyPC under a control key. textChanges then reads those entries and passes them to
' assignLimits, which clamps the field's text, so the limit tables must be filled before an edit
' can be clamped.
Imports TextBoxValidate
Imports ADODB 'just for using ADODB
Imports Microsoft.VisualBasic.PowerPacks

Imports Microsoft.VisualBasic
Imports System.IO 'bibliothèque permettant d'utiliser l'objet fichier FileStream
Imports Microsoft.Win32


Partial Public Class frmParameters
    Inherits System.Windows.Forms.Form


#Region "Properties"


#End Region

    ''' <summary>
    ''' Adds one drop-down and its caption to the given tab page. The drop-down lists every
    ''' relayDefinitions entry, and relValue picks the entry that starts out selected.
    ''' </summary>
    Private Sub createTabControlRelDef(ByVal controlName As String, ByVal title As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal relValue As Integer)

        Dim l1 As New Label                 'create a label for the combobox
        Dim x_bin As Integer
        Dim Combo_Relays As New ComboBox
        Dim tempText As New TextBox          'just for geting the font's properties of the textboxes
        Try
            With Combo_Relays
                .Name = "cmb" & controlName
                .Left = xPosition
                .Top = Index * 22 + 10
                .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
                .Width = 185

                .DropDownStyle = ComboBoxStyle.DropDownList
                Dim i As Integer
                For i = LBound(relayDefinitions) To UBound(relayDefinitions)
                    ' x_bin starts at zero, and only the last three characters of the padded text
                    ' are kept: for x_bin 7, "0007" becomes "007:" followed by the definition.
                    .Items.Add(("000" & x_bin).Substring(("000" & x_bin).Length - 3, 3) & ":" & relayDefinitions(i))
                    x_bin = x_bin + 1

                Next

                ' relValue must be a valid item position. Otherwise SelectedIndex throws, the
                ' catch shows the language message, and neither control reaches the tab page,
                ' because the add comes after this line.
                .SelectedIndex = relValue
                .Visible = True
                .Enabled = showInputRelayParam
                .BringToFront()

            End With
            TabControl1.TabPages(ownerTabIndex).Controls.Add(Combo_Relays)


            With l1
                .AutoSize = True
                .Visible = True

                .Text = title
                .Left = xPosition - 65
                .Top = (Combo_Relays.Top + (Combo_Relays.Height - l1.Height) / 2)         'this will center the Label beside the ComboBox
                .Font = tempText.Font
                .BringToFront()

            End With
            TabControl1.TabPages(ownerTabIndex).Controls.Add(l1)

        Catch ex As Exception
            MsgBox(LangBufferHash("createTabControlRelDef_ex"))
        End Try
    End Sub

    ''' <summary>
    ''' Shows a counter as three labels on one row, not as editable fields: a bold title at 150
    ''' pixels left of xPosition, the value at xPosition, and the unit just right of the value.
    ''' </summary>
    Private Sub createTabControlCounters(ByVal ownerTabIndex As Integer, ByVal controlName As String, ByVal title As String, ByVal value As String, ByVal index As Integer, ByVal xPosition As Integer, ByVal unit As String)
        Dim Counters As New Label                                       'el nombre de los counters
        Dim lblUnits As New Label
        Dim lblValue As New Label
        With lblValue
            ' Giving the value label a "txt" name with the index appended lets it be told apart
            ' from other counters on the same page.
            .Name = "txt" & controlName & index                                'el valor numerico del contador
            .Text = value
            .AutoSize = True
            .Left = xPosition
            ' Counter rows are 14 pixels apart, tighter than the 22-pixel rows of the editable
            ' fields. For example, index 3 gives a top of 52.
            .Top = index * 14 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .ForeColor = Color.Black

        End With

        With Counters
            .AutoSize = True
            .Visible = True
            .Text = title.Trim()
            .Left = xPosition - 150
            .Top = (lblValue.Top + (lblValue.Height - Counters.Height) / 2)         'this will center the Label beside the value
            .Font = lblValue.Font
            .BringToFront()
            .AutoSize = True
            .Font = New Font("Arial", 10, FontStyle.Bold, GraphicsUnit.Pixel)
            .ForeColor = Color.DarkBlue


        End With

        With lblUnits
            .AutoSize = True
            .Visible = True
            .Text = unit
            ' The unit starts 5 pixels after the value label's current right edge, so its place
            ' depends on the width the value label has at this moment.
            .Left = lblValue.Left + lblValue.Width + 5
            .Top = Counters.Top
            .Font = lblValue.Font
            .Font = New Font("Arial", 10, FontStyle.Bold, GraphicsUnit.Pixel)
            .ForeColor = Color.DarkBlue
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblValue)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(Counters)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblUnits)
    End Sub

    ''' <summary>
    ''' Adds a schedule row: the day name at xPosition, the title 45 pixels to its left, and an hour
    ''' and a minute drop-down at +85 and +130. The value is a count of 10-minute steps.
    ''' </summary>
    Private Sub createTabControlWorkout(ByVal controlName As String, ByVal title As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal value As Integer, day_of_week As Byte)

        Dim l1 As New Label                 'create a label for the combobox
        Dim combo_Hour As New ComboBox
        Dim tempText As New TextBox          'just for geting the font's properties of the textboxes
        Dim partdays() As String

        combo_Hour = New ComboBox
        With combo_Hour
            .Name = "cmb" & controlName & index & "2"                       'Name of the combobox
            .Left = xPosition + 85                                                'Left position
            ' The (Index + 1) puts this row one 22-pixel row lower than a relay row with the same
            ' Index.
            .Top = (Index + 1) * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 40
            .Enabled = showWeeklySchedule
            For i = 1 To 24 Step 1
                Dim strValue As String
                strValue = "00" & i
                .Items.Add(strValue.Substring(strValue.Length - 2))
            Next
            .DropDownStyle = ComboBoxStyle.DropDownList
            ' Hours are listed 01 to 24, so the item index is the hour minus one. For example,
            ' value 45 gives 45 \ 6 = 7, which is index 6, shown as "07".
            .SelectedIndex = value \ 6 - 1
            .Visible = True
            .BringToFront()

        End With

        TabControl1.TabPages(ownerTabIndex).Controls.Add(combo_Hour)

        combo_Hour = New ComboBox()

        With combo_Hour
            .Name = "cmb" & controlName & index & "2"                       'Name of the combobox
            .Left = xPosition + 130                                                'Left position
            .Top = (Index + 1) * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 40
            .Enabled = showWeeklySchedule

            For i As Integer = 0 To 50 Step (10)
                Dim strValue As String
                strValue = "00" & i
                .Items.Add(strValue.Substring(strValue.Length - 2))
            Next
            .DropDownStyle = ComboBoxStyle.DropDownList
            ' Minutes are listed as 00, 10 … 50, one item per step. Value 45 gives 45 Mod 6 = 3,
            ' shown as "30", so the row reads 07:30.
            .SelectedIndex = value Mod 6
            .Visible = True
            .BringToFront()

        End With

        TabControl1.TabPages(ownerTabIndex).Controls.Add(combo_Hour)

        ' The day names come from one comma-separated language string, and day_of_week is used as
        ' a zero-based position in that list.
        partdays = Split(LangugaeManagment.LangBufferHash!strParamDaysArray, ",")

        With l1
            .AutoSize = True
            .Visible = True

            .Text = partdays(day_of_week)
            .Left = xPosition
            ' combo_Hour now points to the minute drop-down, which has the same Top as the hour
            ' drop-down, so either one centres the labels.
            .Top = (combo_Hour.Top + (combo_Hour.Height - l1.Height) / 2)         'this will center the Label beside the ComboBox
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(l1)


        l1 = Nothing
        l1 = New Label()

        With l1
            .AutoSize = True
            .Visible = True

            .Text = title
            .Left = xPosition - 45
            .Top = (combo_Hour.Top + (combo_Hour.Height - l1.Height) / 2)         'this will center the Label beside the ComboBox
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .BringToFront()
        End With

        TabControl1.TabPages(ownerTabIndex).Controls.Add(l1)

    End Sub

    ''' <summary>
    ''' Adds a NumericUpDown with a bold caption 175 pixels to its left and a unit label to its
    ''' right. The value is cut, not rounded, to one decimal before it is shown.
    ''' </summary>
    Private Sub createTabControlNumeric(ByVal controlName As String, ByVal title As String, ByVal typeData As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal byteValue As Double, Optional ByVal txtlength As Integer = 0, Optional ByVal paramLength As Integer = 0)


        Dim l1 As New Label                 'create a label for the numeric field
        Dim l2 As New Label                 'create a label for displaying the unit of the numeric field
        Dim index2 As Integer
        Dim strVal As String


        Dim nud5 As New NumericUpDown
        ' The cut is done on the text, with either decimal separator. For example, 12.37 gives
        ' "12.37", the separator is at position 2, Substring(0, 4) gives "12.3", and CDbl turns it
        ' back into 12.3. Whole numbers have no separator and pass through unchanged.
        strVal = byteValue.ToString()
        If (strVal.Contains(",")) Then
            index2 = strVal.IndexOf(",")
            strVal = strVal.Substring(0, index2 + 2)
        ElseIf (strVal.Contains(".")) Then
            index2 = strVal.IndexOf(".")
            strVal = strVal.Substring(0, index2 + 2)
        End If
        byteValue = CDbl(strVal)
        With nud5                       'make all the properties
            .Name = "nbrUpDown" & controlName & Index
            .Maximum = 9999.9
            .Minimum = 0.0
            .DecimalPlaces = 1
            .Increment = 0.1
            ' The value must lie between 0 and 9999.9, because a NumericUpDown throws when Value
            ' is set outside Minimum and Maximum, and this method has no handler for that.
            .Value = byteValue
            .Left = xPosition
            ' The Mod 25 starts the column again at the top every 25 fields. For example, Index 27
            ' lands in row 2, with a top of 54.
            .Top = (Index Mod 25) * 22 + 10        'this will space the fields with 22 pixels between them
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 65
            .TextAlign = HorizontalAlignment.Right
            AddHandler .ValueChanged, AddressOf valueChanged        ' Handler for the ValueChanged Event
            ' Fields stay disabled unless their name falls into one of the categories below. Any
            ' name containing "modem" is always disabled.
            .Enabled = False
            .Visible = True

            If (controlName.Contains("pgm")) Then
                .Enabled = showPGMParam
            ElseIf (controlName = "con") Then
                .Enabled = showFactoryParam
            ElseIf (controlName = "op_mode") Then
                .Enabled = showOperatingParam
            ElseIf (controlName.Contains("modem")) Then
                .Enabled = False
            End If

            .BringToFront()

        End With

        With l1
            .AutoSize = True
            .Visible = True

            .Text = title
            .Left = xPosition - 175
            .Top = (nud5.Top + (nud5.Height - l1.Height) / 2) + 5          'this will center the Label beside the numeric field
            .Font = New Font("Arial", 10, FontStyle.Bold, GraphicsUnit.Pixel)
            .ForeColor = Color.Black
            .BringToFront()
        End With

        With l2
            .AutoSize = True
            .Visible = True
            ' A unit is looked up only for titles containing "PC", and programUnitsOnlyPC is
            ' indexed by the same Index as the field.
            If (title.Contains("PC")) Then
                .Text = programUnitsOnlyPC(Index)
            End If

            .ForeColor = Color.Black
            .Left = nud5.Left + nud5.Width + 5
            .Top = l1.Top + 5
            .Font = nud5.Font
            .Font = New Font("Arial", 10, FontStyle.Bold, GraphicsUnit.Pixel)
            .ForeColor = Color.DarkBlue
            .BringToFront()
        End With


        ' Bar and volt fields have their text reformatted to exactly one decimal.
        If (l2.Text = "bar" Or l2.Text = "V") Then
            nud5.Text = FormatNumber(nud5.Text, 1)
        End If

        TabControl1.TabPages(ownerTabIndex).Controls.Add(nud5)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(l1)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(l2)
    End Sub

    ''' <summary>
    ''' Records the allowed range for one control key as programLimits(index) followed by "_" and
    ''' the data type. "pass" always gets 0 to FF. INDEF and RELDEF store nothing, as does any other
    ''' name.
    ''' </summary>
    Private Sub getLimits(ByVal controlName As String, ByVal key As String, ByVal index As Integer, ByVal dataType As String) 'txtKEY

        If (controlName = "pgm") Then
            limitsByName.Item(key) = programLimits(index) & "_" & dataType
        ElseIf (InStr(controlName, "OIL_TBL_") > 0 Or InStr(controlName, "TEMP_TBL_") > 0) Then
            limitsByName.Item(key) = programLimits(index) & "_" & dataType
        ElseIf (controlName = "pass") Then
            limitsByName.Item(key) = "0x" & Hex(255) & "_" & dataType
        ElseIf (controlName = "INDEF") Then
        ElseIf (controlName = "RELDEF") Then
        End If
    End Sub

    ''' <summary>
    ''' Works the same way as getLimits, but reads programLimitsOnlyPC and writes
    ''' limitsByNameOnlyPC, the table used for control names containing "PC".
    ''' </summary>
    Private Sub getLimitsOnlyPC(ByVal controlName As String, ByVal key As String, ByVal index As Integer, ByVal dataType As String) 'txtKEY

        If (controlName = "pgm") Then
            limitsByNameOnlyPC.Item(key) = programLimitsOnlyPC(index) & "_" & dataType
        ElseIf (InStr(controlName, "OIL_TBL_") > 0 Or InStr(controlName, "TEMP_TBL_") > 0) Then
            limitsByNameOnlyPC.Item(key) = programLimitsOnlyPC(index) & "_" & dataType
        ElseIf (controlName = "pass") Then
            limitsByNameOnlyPC.Item(key) = "0x" & Hex(255) & "_" & dataType
        ElseIf (controlName = "INDEF") Then
        ElseIf (controlName = "RELDEF") Then
        End If
    End Sub

    ''' <summary>
    ''' Clamps currentValue to the range encoded in limitValue, written as
    ''' "&lt;startHex&gt;x&lt;endHex&gt;_&lt;type&gt;". It returns the value itself, the nearer
    ''' bound, or "0" when parsing fails.
    ''' </summary>
    Private Function assignLimits(ByVal limitValue As String, ByVal currentValue As String) As String

        Dim temp As String = Nothing

        'Parsing the limits values of each parameter

        Dim index, limEnd, limStart As Integer
        ' InStr counts from 1, so index is one past the "_" in zero-based terms. That is why
        ' Substring(index, …) starts just after the underscore and Substring(0, index - 1) stops
        ' just before it.
        index = InStr(limitValue, "_")
        'Note: "_" separates the limits from the data type



        If (Not (IsNothing(limitValue))) Then
            Try

                If index > 0 Then
                    Dim limitDignity As String = limitValue.Substring(index, limitValue.Length - index)
                    Dim limitValueArray() As String = Split(limitValue.Substring(0, index - 1), "x")
                    ' For "0xFF_t", the text before the underscore splits on "x" into "0" and
                    ' "FF", giving 0 and 255. formatDataValue then converts each bound for the
                    ' type, and the result is stored as an Integer.
                    limStart = formatDataValue(CDbl("&H" & limitValueArray(0)), limitDignity)
                    limEnd = formatDataValue(CDbl("&H" & limitValueArray(1)), limitDignity)

                End If

                ' The string is compared with the Integer bounds as a number. If there is no "_",
                ' both bounds stay 0, so every value is clamped to 0.
                If (currentValue >= limStart) Then
                    If (currentValue <= limEnd) Then
                        temp = currentValue
                    Else
                        temp = limEnd
                    End If
                Else
                    temp = limStart
                End If
            Catch ex As Exception
                ' Text that cannot be read as a number, or a bound that fails to parse, lands here
                ' and becomes "0".
                temp = 0
            End Try
        Else
            ' When there is no limit entry, the text is returned unchanged.
            temp = currentValue
        End If


        Return temp
    End Function

    ''' <summary>
    ''' Handles an edit on a parameter field through late binding. It turns empty text into 0,
    ''' clamps the value with the matching limit table, raises the modified flags, and reformats the
    ''' linked program fields.
    ''' </summary>
    Private Sub textChanges(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim tx As New TextBox

        If (sender.Text = "") Then

            sender.Text = 0

        End If
        Try
            ' Fields whose names contain "TEL" are never clamped. Names containing "PC" are
            ' checked against the OnlyPC table.
            If (Not sender.Name.ToString().Contains("TEL")) Then
                If (sender.Name.ToString().Contains("PC")) Then
                    sender.Text = assignLimits(limitsByNameOnlyPC(sender.Name), sender.Text)
                Else
                    sender.Text = assignLimits(limitsByName(sender.Name), sender.Text)
                End If
            End If

            ' parameterModified is set on every edit that gets this far, including edits that
            ' clamping changed back. Names containing "calsaat" also set parameterHoursModified.
            parameterModified = True

            If (sender.Name.ToString().Contains("calsaat")) Then
                parameterHoursModified = True
            End If

            ' The value of txtpgm1 sets where the decimal comma falls in txtpgm0, txtpgm2 and
            ' txtpgm3. Each of those is first stripped of commas and shown as a whole number. Any
            ' other value leaves them untouched.
            If (sender.name = "txtpgm1") Then

                Select Case CInt(sender.text)
                    Case 0
                        tx = GetControl(Me, "txtpgm0")
                        tx.Text = FormatNumber(tx.Text.Replace(",", ""), 0)

                        tx = GetControl(Me, "txtpgm2")
                        tx.Text = FormatNumber(tx.Text.Replace(",", ""), 0)

                        tx = GetControl(Me, "txtpgm3")
                        tx.Text = FormatNumber(tx.Text.Replace(",", ""), 0)


                    ' Here the comma goes after the first digit, and the result is formatted with
                    ' two decimals. For the digits 1234 this gives "1,234" before FormatNumber
                    ' reads it in the current culture.
                    Case 1
                        tx = GetControl(Me, "txtpgm0")
                        tx.Text = FormatNumber(tx.Text.Replace(",", ""), 0)
                        tx.Text = FormatNumber(tx.Text.Insert(1, ","), 2)

                        tx = GetControl(Me, "txtpgm2")
                        tx.Text = FormatNumber(tx.Text.Replace(",", ""), 0)
                        tx.Text = FormatNumber(tx.Text.Insert(1, ","), 2)

                        tx = GetControl(Me, "txtpgm3")
                        tx.Text = FormatNumber(tx.Text.Replace(",", ""), 0)
                        tx.Text = FormatNumber(tx.Text.Insert(1, ","), 2)

                    ' Here the comma goes after the second digit, so 1234 becomes "12,34",
                    ' formatted with one decimal.
                    Case 2
                        tx = GetControl(Me, "txtpgm0")
                        tx.Text = FormatNumber(tx.Text.Replace(",", ""), 0)
                        tx.Text = FormatNumber(tx.Text.Insert(2, ","), 1)

                        tx = GetControl(Me, "txtpgm2")
                        tx.Text = FormatNumber(tx.Text.Replace(",", ""), 0)
                        tx.Text = FormatNumber(tx.Text.Insert(2, ","), 1)

                        tx = GetControl(Me, "txtpgm3")
                        tx.Text = FormatNumber(tx.Text.Replace(",", ""), 0)
                        tx.Text = FormatNumber(tx.Text.Insert(2, ","), 1)

                End Select
            ElseIf (sender.name = "txtpgm53") Then

                ' txtpgm53 is always shown as a whole number, with both commas and periods
                ' removed.
                tx = GetControl(Me, "txtpgm53")
                tx.Text = FormatNumber(tx.Text.Replace(",", ""), 0)
                tx.Text = FormatNumber(tx.Text.Replace(".", ""), 0)
            End If


        Catch ex As Exception

        End Try


    End Sub






End Class
