' Builds the labels and time pickers that fill the tab pages of the parameter form, and checks and
' formats what the user types into parameter text boxes. getLimits and getLimitsOnlyPC store a
' limit string for each control name in limitsByName or limitsByNameOnlyPC. The text-change
' handlers look up that string by the sender's Name and pass it to assignLimits. assignLimits
' reads a hex minimum and maximum from the string, scales them with formatDataValue and clamps the
' typed value between them. Limits have to be stored under a control's exact Name before its
' handler runs, or that box is not clamped against them.
Partial Public Class frmParameters217
    Inherits System.Windows.Forms.Form

#Region "Controls"

    ''' <summary>
    ''' Every combo box that createTabControlWorkout builds copies this flag into Enabled, so it
    ''' must be set before those boxes are created; they do not follow later changes.
    ''' </summary>
    Private showWeeklySchedule As Boolean

    ''' <summary>
    ''' Adds three labels to one tab page: the value, a bold title 150 px to its left and a bold
    ''' unit just to its right. The value label is named "txt" + controlName + index so other code
    ''' can find it by that name.
    ''' </summary>
    Private Sub createTabControlCounters(ownerTabIndex As Integer, controlName As String, title As String, value As String, index As Integer, xPosition As Integer, unit As String)
        Dim newLabel_title As New Label
        Dim newLabel_unit As New Label
        Dim newText As New Label

        With newText
            .Name = "txt" + controlName + CStr(index)
            .Text = value
            .AutoSize = True
            .Left = xPosition
            ' Rows are 14 px apart, so index 3 gives Top = 3 * 14 + 10 = 52.
            .Top = index * 14 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .ForeColor = Color.Black
        End With

        With newLabel_title
            .AutoSize = True
            .Visible = True
            .Text = title.Trim
            .Left = xPosition - 150
            ' Centres the title vertically on the value label's row.
            .Top = newText.Top + (newText.Height - newLabel_title.Height) / 2
            .Font = newText.Font
            .BringToFront()
            .AutoSize = True
            .Font = New Font("Arial", 10, FontStyle.Bold, GraphicsUnit.Pixel)
            .ForeColor = Color.DarkBlue
        End With

        With newLabel_unit
            .AutoSize = True
            .Visible = True
            .Text = unit
            ' The unit sits 5 px past the value label's right edge, so its place depends on the
            ' value label's width.
            .Left = newText.Left + newText.Width + 5
            .Top = newLabel_title.Top
            .Font = newText.Font
            .Font = New Font("Arial", 10, FontStyle.Bold, GraphicsUnit.Pixel)
            .ForeColor = Color.DarkBlue
            .BringToFront()
        End With

        TabControl1.TabPages(ownerTabIndex).Controls.Add(newText)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(newLabel_title)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(newLabel_unit)

    End Sub

    ''' <summary>
    ''' Adds one schedule row: a day-name label, an hour combo box, a minute combo box and a title
    ''' label 45 px left of the row. The combo boxes are named "cmb" + controlName + Index, with "1"
    ''' added for the hour box and "2" for the minute box.
    ''' </summary>
    Private Sub createTabControlWorkout(controlName As String, title As String, ownerTabIndex As Integer, xPosition As Integer, Index As Integer, value As Integer, day_of_week As Byte)
        Dim newLabel_day As New Label
        Dim newDropDown As New ComboBox
        Dim newTextBox As New TextBox

        Dim dayOfWeekString As String
        Dim valueString As String
        Dim result As String

        newDropDown = New ComboBox
        With newDropDown
            .Name = "cmb" + controlName + CStr(Index) + CStr(1)
            .Left = xPosition + 85
            .Top = (Index + 1) * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 40
            .Enabled = showWeeklySchedule
            ' Prefixing "00" and keeping the last two characters gives zero-padded hours "01" to
            ' "24".
            For i As Integer = 1 To 24
                valueString = "00" + CStr(i)
                .Items.Add(valueString.Substring(valueString.Length - 2))
            Next

            .DropDownStyle = ComboBoxStyle.DropDownList
            ' value counts ten-minute steps. For example, 75 gives 75 \ 6 - 1 = 11, which selects
            ' "12", and 75 Mod 6 = 3 selects "30", so the row shows 12:30. Values 6 to 149 select
            ' an hour. Below 6 the index is -1, which leaves the hour unselected. At 150 or more
            ' the index is past the 24 items.
            .SelectedIndex = value \ 6 - 1
            .Visible = True
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(newDropDown)

        newDropDown = New ComboBox
        With newDropDown
            .Name = "cmb" + controlName + CStr(Index) + CStr(2)
            .Left = xPosition + 130
            .Top = (Index + 1) * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 40
            .Enabled = showWeeklySchedule
            ' Minute items run "00" to "50" in steps of 10, six items, which matches the Mod 6
            ' below.
            For i As Integer = 0 To 50 Step 10
                valueString = "00" + CStr(i)
                .Items.Add(valueString.Substring(valueString.Length - 2))
            Next

            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = value Mod 6
            .Visible = True
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(newDropDown)

        ' The day names come from the language buffer as one comma-separated string, and
        ' day_of_week picks an entry by zero-based position.
        dayOfWeekString = CStr(LangugaeManagment.LangBufferHash.Item("strParamDaysArray"))
        result = Split(dayOfWeekString, ",")(CInt(day_of_week))


        With newLabel_day
            .AutoSize = True
            .Visible = True
            .Text = result
            .Left = xPosition
            ' Centres the label on the row of the minute combo box; both combo boxes share the
            ' same Top.
            .Top = newDropDown.Top + (newDropDown.Height - newLabel_day.Height) / 2
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .BringToFront()
        End With

        TabControl1.TabPages(ownerTabIndex).Controls.Add(newLabel_day)

        ' A new Label is needed here because the first one is already on the tab page; changing it
        ' would move the day label.
        newLabel_day = New Label

        With newLabel_day
            .AutoSize = True
            .Visible = True
            .Text = title
            .Left = xPosition - 45
            .Top = newDropDown.Top + (newDropDown.Height - newLabel_day.Height) / 2
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .BringToFront()
        End With

        TabControl1.TabPages(ownerTabIndex).Controls.Add(newLabel_day)

    End Sub

    ''' <summary>
    ''' Stores "&lt;limits&gt;_&lt;dataType&gt;" under key, in the format that assignLimits parses.
    ''' "pgm" and names containing "OIL_TBL_" or "TEMP_TBL_" take their limits from
    ''' programLimits(index). The INDEF and RELDEF branches store nothing.
    ''' </summary>
    Private Sub getLimits(controlName As String, key As String, index As Integer, dataType As String)

        If controlName = "pgm" Then
            limitsByName.Item(key) = programLimits(index) & "_" & dataType
        ElseIf InStr(controlName, "OIL_TBL_") > 0 Or InStr(controlName, "TEMP_TBL_") > 0 Then
            limitsByName.Item(key) = programLimits(index) & "_" & dataType
        ElseIf controlName = "pass" Then
            ' Gives "0xFF", which assignLimits splits into minimum 0 and maximum 255 before
            ' scaling.
            limitsByName.Item(key) = "0x" & Hex(255) & "_" & dataType
        ElseIf controlName = "INDEF" Then

        ElseIf controlName = "RELDEF" Then

        End If

    End Sub

    ''' <summary>
    ''' Works like getLimits, but reads programLimitsOnlyPC and writes limitsByNameOnlyPC, the table
    ''' that textChanges uses for names containing "PC".
    ''' </summary>
    Private Sub getLimitsOnlyPC(controlName As String, key As String, index As Integer, dataType As String)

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
    ''' Returns currentValue clamped to the scaled range in limitValue. A Nothing limit returns the
    ''' value unchanged. Text that does not parse as a number returns "0".
    ''' </summary>
    Private Function assignLimits(limitValue As String, currentValue As String) As String
        Dim result As String
        Dim minValue As Double
        Dim maxValue As Double

        ' InStr is 1-based, so dataIndex is the position of "_" counted from 1, and it is 0 when
        ' there is none.
        Dim dataIndex As Integer = InStr(limitValue, "_")
        If Not IsNothing(limitValue) Then

            Try
                If dataIndex > 0 Then
                    Dim dataType As String
                    dataType = limitValue.Substring(dataIndex, limitValue.Length - dataIndex)
                    ' For example, "0xFF_x0.1" has dataIndex 5. The data type is "x0.1", and
                    ' "0xFF" splits on "x" into "0" and "FF".
                    Dim minMax As String() = Split(limitValue.Substring(0, dataIndex - 1), "x")
                    ' The "&H" prefix makes CDbl read the part as hex. With "x0.1", min is 0 * 0.1
                    ' = 0 and max is 255 * 0.1 = 25.5, so an entry of "30" becomes "25.5".
                    minValue = formatDataValue(CInt(CDbl("&H" & minMax(0))), dataType)
                    maxValue = formatDataValue(CInt(CDbl("&H" & minMax(1))), dataType)
                End If

                ' If the limit has no "_", min and max stay 0, so every number is clamped to 0.
                If (CDbl(currentValue) >= minValue) Then
                    If (CDbl(currentValue) <= maxValue) Then
                        result = currentValue
                    Else
                        result = maxValue
                    End If
                Else
                    result = minValue
                End If
            Catch
                result = 0
            End Try
        Else
            result = currentValue
        End If

        Return result
    End Function

    ''' <summary>
    ''' Handles edits to parameter boxes. Names containing "TEL" skip clamping. Names containing
    ''' "PC" use the PC-only limits, and all others use limitsByName. Any exception is swallowed, so
    ''' the text keeps whatever it held when the failure happened.
    ''' </summary>
    Private Sub textChanges(sender As Object, e As EventArgs)
        Dim newTextBox As New TextBox
        Dim ex As Exception

        ' Empty text becomes "0", so the numeric conversions below have something to read.
        If sender.Text = "" Then sender.Text = 0
        Try
            If sender.Name.ToString.Contains("TEL") Then
                'Do nothing
            ElseIf sender.Name.ToString.Contains("PC") Then
                sender.Text = assignLimits(limitsByNameOnlyPC.Item(sender.Name), sender.Text)
            Else
                sender.Text = assignLimits(limitsByName.Item(sender.Name), sender.Text)
            End If

            parameterModified = True

            ' Names containing "calsaat" also set parameterHoursModified, on top of
            ' parameterModified.
            If sender.Name.ToString.Contains("calsaat") Then parameterHoursModified = True

            ' The value of txtpgm1, from 0 to 2, sets how many decimal places txtpgm0, txtpgm2 and
            ' txtpgm3 show. Each of those is first reduced to a whole number by removing commas.
            If sender.name = "txtpgm1" Then
                Select Case CInt(sender.text)
                    Case 0
                        newTextBox = GetControl(Me, "txtpgm0")
                        newTextBox.Text = FormatNumber(newTextBox.Text.Replace(",", ""), 0)
                        newTextBox = GetControl(Me, "txtpgm2")
                        newTextBox.Text = FormatNumber(newTextBox.Text.Replace(",", ""), 0)
                        newTextBox = GetControl(Me, "txtpgm3")
                        newTextBox.Text = FormatNumber(newTextBox.Text.Replace(",", ""), 0)
                    Case 1
                        newTextBox = GetControl(Me, "txtpgm0")
                        newTextBox.Text = FormatNumber(newTextBox.Text.Replace(",", ""), 0)
                        ' A comma goes in after the first digit before the two-decimal format, so
                        ' "123" becomes "1,23".
                        newTextBox.Text = FormatNumber(newTextBox.Text.Insert(1, ","), 2)
                        newTextBox = GetControl(Me, "txtpgm2")
                        newTextBox.Text = FormatNumber(newTextBox.Text.Replace(",", ""), 0)
                        newTextBox.Text = FormatNumber(newTextBox.Text.Insert(1, ","), 2)
                        newTextBox = GetControl(Me, "txtpgm3")
                        newTextBox.Text = FormatNumber(newTextBox.Text.Replace(",", ""), 0)
                        newTextBox.Text = FormatNumber(newTextBox.Text.Insert(1, ","), 2)
                    Case 2
                        newTextBox = GetControl(Me, "txtpgm0")
                        newTextBox.Text = FormatNumber(newTextBox.Text.Replace(",", ""), 0)
                        ' Padding to two digits lets the comma go in after the second digit, so
                        ' "5" becomes "05" and then "05,".
                        newTextBox.Text = FormatNumber(newTextBox.Text.PadLeft(2, "0"c).Insert(2, ","), 1)
                        newTextBox = GetControl(Me, "txtpgm2")
                        newTextBox.Text = FormatNumber(newTextBox.Text.Replace(",", ""), 0)
                        newTextBox.Text = FormatNumber(newTextBox.Text.PadLeft(2, "0"c).Insert(2, ","), 1)
                        newTextBox = GetControl(Me, "txtpgm3")
                        newTextBox.Text = FormatNumber(newTextBox.Text.Replace(",", ""), 0)
                        newTextBox.Text = FormatNumber(newTextBox.Text.PadLeft(2, "0"c).Insert(2, ","), 1)
                End Select
            ElseIf sender.name = "txtpgm53" Then
                ' txtpgm53 is reformatted as a whole number with its commas and dots removed.
                newTextBox = GetControl(Me, "txtpgm53")
                newTextBox.Text = FormatNumber(newTextBox.Text.Replace(",", ""), 0)
                newTextBox.Text = FormatNumber(newTextBox.Text.Replace(".", ""), 0)
            End If
        Catch ex
        End Try

    End Sub

    ''' <summary>
    ''' Clamps ID boxes against limitsByNameOnlyPC. When the text is not an integer, Convert.ToInt32
    ''' throws before the clamp, so neither the clamp nor parameterModified happens.
    ''' </summary>
    Private Sub textChangesID(sender As Object, e As EventArgs)
        Dim newTextBox As New TextBox
        Dim ex As Exception
        Dim MIN_ID_VALUE As Integer = 0
        Dim MAX_ID_VALUE As Integer = 65535
        If sender.Text = "" Then sender.Text = 0
        Try
            Dim senderIDNumber As Integer = Convert.ToInt32(sender.Text)

            sender.Text = assignLimits(limitsByNameOnlyPC.Item(sender.Name), sender.Text)
            parameterModified = True
            newTextBox.Text = FormatNumber(newTextBox.Text.Replace(".", ""), 0)
        Catch ex
        End Try

    End Sub

    ''' <summary>
    ''' Scales a raw integer by the multiplier its dataType code names and rounds to one decimal,
    ''' for example 255 with "x0.1" gives 25.5. An unknown code scales by 1.
    ''' </summary>
    Private Function formatDataValue(data As Integer, dataType As String) As Double
        Dim result As Double
        Dim dataMult As Double = 1

        Select Case dataType
            Case "0"
                dataMult = 1.0
            Case "x2"
                dataMult = 2.0
            Case "x10"
                dataMult = 10.0
            Case "x50"
                dataMult = 50.0
            Case "x0.1"
                dataMult = 0.1
            Case "x0.2"
                dataMult = 0.2
            Case "x0.5"
                dataMult = 0.5
            Case Else
                dataMult = 1.0
        End Select

        result = FormatNumber(dataMult * data, 1)

        Return result
    End Function

    ''' <summary>
    ''' Applies the reciprocal of formatDataValue's multiplier, turning a displayed value back into
    ''' its raw value, for example 25.5 with "x0.1" gives 255. The result is rounded to one decimal.
    ''' </summary>
    Private Function formatDataValueReverse(data As Double, dataType As String) As Double
        Dim result As Double
        Dim dataMult As Double = 1

        Select Case dataType
            Case "0"
                dataMult = 1.0
            Case "x2"
                dataMult = 0.5
            Case "x10"
                dataMult = 0.1
            Case "x50"
                dataMult = 0.02
            Case "x0.1"
                dataMult = 10.0
            Case "x0.2"
                dataMult = 5.0
            Case "x0.5"
                dataMult = 2.0
            Case Else
                dataMult = 1.0
        End Select

        result = FormatNumber(dataMult * data, 1)

        Return result
    End Function

    ''' <summary>
    ''' Picks a unit symbol from the value that hiByte(data) returns. Seconds, minutes, hours, days
    ''' and ohms come from the language buffer. Codes 12 and 15, and any code not listed, give an
    ''' empty string.
    ''' </summary>
    Private Function formatDataUnit(data As Integer) As String
        Dim result As String
        Dim unit As Integer = hiByte(data)
        result = ""

        Select Case unit
            Case 0
                result = "V"
            Case 1 'A
                result = "A"
            Case 2 'Hz
                result = "Hz"
            Case 3 'Bar
                result = "bar"
            Case 4 'Temp C
                result = "°C"
            Case 5 'Percent
                result = "%"
            Case 6
                result = "rpm"
            Case 7 'KW
                result = "KW"
            Case 8 'Seconds
                result = CStr(LangugaeManagment.LangBufferHash.Item("Prm_UnitOfMeasurment_sec"))
            Case 9  'Minutes
                result = CStr(LangugaeManagment.LangBufferHash.Item("Prm_UnitOfMeasurment_min"))
            Case 10 'Hours
                result = CStr(LangugaeManagment.LangBufferHash.Item("Prm_UnitOfMeasurment_hour"))
            Case 11
                result = CStr(LangugaeManagment.LangBufferHash.Item("Prm_UnitOfMeasurment_day"))
            Case 12
                result = ""
            Case 13
                result = CStr(LangugaeManagment.LangBufferHash.Item("Prm_UnitOfMeasurment_ohms"))
            Case 14
                result = "°"
            Case 15
                result = ""
        End Select

        Return result
    End Function

#End Region


End Class
