Option Explicit On

Imports Microsoft.VisualBasic
Partial Public Class frmParameters227
    Inherits System.Windows.Forms.Form

    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl

#Region "Create Tab control parameters"

    ''' <summary>
    ''' Adds one read-only row of title, value and unit to the given tab page.
    ''' </summary>
    Private Sub createTabControlCounters(ByVal ownerTabIndex As Integer, ByVal controlName As String, ByVal title As String, ByVal value As String, ByVal index As Integer, ByVal xPosition As Integer, ByVal unit As String)
        Dim labelName As New Label
        Dim labelUnit As New Label
        Dim text As New Label

        With text
            .Name = "txt" & controlName & index
            .Text = value
            .AutoSize = True
            .Left = xPosition
            ' Counter rows are 14 px apart, starting 10 px from the top of the page.
            .Top = index * 14 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .ForeColor = Color.Black
        End With

        With labelName
            .AutoSize = True
            .Visible = True
            .Text = title.Trim
            ' The title column sits 150 px left of the value column.
            .Left = xPosition - 150
            ' This centres the title vertically on the value line.
            .Top = text.Top + ((text.Height - labelName.Height) / 2)
            .Font = text.Font
            .BringToFront()
            .AutoSize = True
            ' This replaces the font copied above, so titles draw bold.
            .Font = New Font("Arial", 10, FontStyle.Bold, GraphicsUnit.Pixel)
            .ForeColor = Color.DarkBlue
        End With

        With labelUnit
            .AutoSize = True
            .Visible = True
            .Text = unit
            ' The unit sits 5 px right of the value text.
            .Left = text.Left + text.Width + 5
            .Top = labelName.Top
            .Font = text.Font
            .Font = New Font("Arial", 10, FontStyle.Bold, GraphicsUnit.Pixel)
            .ForeColor = Color.DarkBlue
            .BringToFront()
        End With


        TabControl1.TabPages(ownerTabIndex).Controls.Add(text)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(labelName)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(labelUnit)
    End Sub

    ''' <summary>
    ''' Adds one schedule row to the given tab: day label, hour and minute pickers, and a title.
    ''' </summary>
    Private Sub createTabControlWorkout(ByVal controlName As String, ByVal title As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal value As Integer, ByVal day_of_week As Byte)
        Dim label1 As New Label
        Dim combo1 As New ComboBox
        Dim text1 As New TextBox
        Dim combo2 As New ComboBox

        ' Create Combo - Hours
        Dim i As Integer
        combo1 = New ComboBox
        With combo1
            .Name = "cmb" & controlName & Index & "2"
            .Left = xPosition + 85
            ' Schedule rows are 22 px apart, and the first row sits one step below the top.
            .Top = ((Index + 1) * 22) + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 40
            ' Schedule pickers are editable only when showWeeklySchedule is set.
            .Enabled = showWeeklySchedule
            For i = 1 To 24
                ' Prefixing "00" and keeping the last two characters pads to two digits. For
                ' example, 5 becomes "05" and 24 stays "24".
                Dim itemLabel As String = "00" & i
                .Items.Add(itemLabel.Substring(itemLabel.Length - 2))
            Next
            .DropDownStyle = ComboBoxStyle.DropDownList
            ' The schedule value counts ten-minute steps, so value \ 6 is the hour and the list
            ' starts at "01". For example, 45 gives 45 \ 6 = 7, which is index 6, the "07" entry.
            .SelectedIndex = (value \ 6) - 1
            .Visible = True
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(combo1)

        ' Create Combo - minutes
        combo2 = New ComboBox
        With combo2
            .Name = "cmb" & controlName & Index & "2"
            .Left = xPosition + 130
            .Top = ((Index + 1) * 22) + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 40
            .Enabled = showWeeklySchedule
            For i = 0 To 50 Step 10
                Dim itemLabel As String = "00" & i
                .Items.Add(itemLabel.Substring(itemLabel.Length - 2))
            Next
            .DropDownStyle = ComboBoxStyle.DropDownList
            ' The remainder picks the ten-minute slot. For example, 45 Mod 6 = 3 selects "30", so
            ' 45 shows as 07:30.
            .SelectedIndex = value Mod 6
            .Visible = True
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(combo2)

        ' Create Label
        Dim DaysArray() As String = Split(LangBufferHash.Item("strParamDaysArray1"), ",")
        With label1
            .AutoSize = True
            .Visible = True
            ' Day names come from a comma-separated language string, indexed from zero by
            ' day_of_week.
            .Text = DaysArray(day_of_week)
            .Left = xPosition
            .Top = (combo2.Top + ((combo2.Height - label1.Height) / 2))
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(label1)

        ' Create Label 
        label1 = Nothing
        label1 = New Label
        With label1
            .AutoSize = True
            .Visible = True
            .Text = title
            ' The title sits 45 px left of the day label.
            .Left = xPosition - 45
            .Top = (combo2.Top + ((combo2.Height - label1.Height) / 2))
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(label1)

    End Sub

#End Region


#Region "Assignment of limits to parameter values"

    Private Sub getLimits(ByVal controlName As String, ByVal key As String, ByVal index As Integer, ByVal dataType As String)
        If controlName = "pgm" Then
            ' The stored entry is "<limits>_<type>", the format that assignLimits parses.
            limitsByName.Item(key) = programLimits(index) & "_" & dataType
        ElseIf InStr(controlName, "OIL_TBL_") > 0 Or InStr(controlName, "TEMP_TBL_") > 0 Then
            limitsByName.Item(key) = programLimits(index) & "_" & dataType
        ElseIf controlName = "pass" Then
            limitsByName.Item(key) = 255 & "_" & dataType
        ElseIf controlName = "INDEF" Then

        ElseIf controlName = "RELDEF" Then

        End If
    End Sub

    ''' <summary>
    ''' This is the same mapping as getLimits, but it fills the PC-only table.
    ''' </summary>
    Private Sub getLimitsOnlyPC(ByVal controlName As String, ByVal key As String, ByVal index As Integer, ByVal dataType As String)
        If controlName = "pgm" Then
            limitsByNameOnlyPC.Item(key) = programLimitsOnlyPC(index) & "_" & dataType
        ElseIf InStr(controlName, "OIL_TBL_") > 0 Or InStr(controlName, "TEMP_TBL_") > 0 Then
            limitsByNameOnlyPC.Item(key) = programLimitsOnlyPC(index) & "_" & dataType
        ElseIf controlName = "pass" Then
            limitsByNameOnlyPC.Item(key) = 255 & "_" & dataType
        ElseIf controlName = "INDEF" Then

        ElseIf controlName = "RELDEF" Then

        End If
    End Sub

    ''' <summary>
    ''' Clamps currentValue to the scaled limits in limitValue, or returns it unchanged when
    ''' limitValue is Nothing.
    ''' </summary>
    Private Function assignLimits(ByVal limitValue As String, ByVal currentValue As String) As String
        Dim limitMax, limitMin As Integer

        ' InStr returns 0 for Nothing, so this runs before the Nothing check without throwing.
        Dim dataType As Integer = InStr(limitValue, "_")

        ' Check if has limits
        If Not IsNothing(limitValue) Then
            Try
                ' If it has data length
                If dataType > 0 Then
                    ' Get the limit data type
                    Dim type As String = limitValue.Substring(dataType, limitValue.Length - dataType)

                    ' The text before "_" holds hex min and max joined by "x". For example,
                    ' "0x3E8_x0.1" gives 0 and 1000, which scale to 0 and 100.
                    Dim limits() As String = Split(limitValue.Substring(0, dataType - 1), "x")

                    ' Convert the values from Hex to Integers
                    limitMin = formatDataValue(CDbl("&H" & limits(0)), type)
                    limitMax = formatDataValue(CDbl("&H" & limits(1)), type)
                End If

                ' Check if the value is between the range of max and min
                If CDbl(currentValue) < limitMin Then
                    ' if parameter is less then minimum.. assign the minimum
                    Return limitMin
                Else
                    If CDbl(currentValue) > limitMax Then
                        'if parameter is more then maximum.. assign the maximum
                        Return limitMax
                    Else
                        ' An in-range value comes back exactly as typed, keeping the user's
                        ' formatting.
                        Return currentValue
                    End If
                End If

            Catch

                ' Any failure here puts 0 in the box, such as non-numeric text or an unparsable
                ' hex limit.
                Return 0
            End Try
        Else
            'if parameter has no limits.. assign the value entered by user
            Return currentValue

        End If

    End Function

#End Region

#Region "Item Changed"

    Private Sub textChanges(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim txtBox As New TextBox

        ' An empty box becomes 0 so the numeric conversions that follow have a number to work on.
        If sender.Text = "" Then
            sender.Text = 0
        End If

        Try
            ' assignment of limit values
            If Not sender.Name.ToString.Contains("TEL") Then
                If sender.Name.ToString.Contains("PC") Then
                    sender.Text = assignLimits(limitsByNameOnlyPC.Item(sender.Name), sender.Text)
                Else
                    sender.Text = assignLimits(limitsByName.Item(sender.Name), sender.Text)
                End If
            End If

            parameterModified = True
            If sender.Name.ToString.Contains("calsaat") Then
                ' Changes to "calsaat" boxes are also flagged separately from the general modified
                ' flag.
                parameterHoursModified = True
            End If

            ' Special formating of the value 
            If sender.name = "txtpgm1" Then
                ' The value of txtpgm1 sets how many digits precede the comma in pgm0, pgm2 and
                ' pgm3. 0 shows whole numbers, 1 puts a comma after the first digit, and 2 puts it
                ' after the second.
                Select Case CInt(sender.text)
                    Case 0
                        txtBox = GetControl(Me, "txtpgm0")
                        ' Existing commas are removed first so that repeated changes do not stack
                        ' separators.
                        txtBox.Text = FormatNumber(txtBox.Text.Replace(",", ""), 0)
                        txtBox = GetControl(Me, "txtpgm2")
                        txtBox.Text = FormatNumber(txtBox.Text.Replace(",", ""), 0)
                        txtBox = GetControl(Me, "txtpgm3")
                        txtBox.Text = FormatNumber(txtBox.Text.Replace(",", ""), 0)
                    Case 1
                        txtBox = GetControl(Me, "txtpgm0")
                        txtBox.Text = FormatNumber(txtBox.Text.Replace(",", ""), 0)
                        txtBox.Text = FormatNumber(txtBox.Text.Insert(1, ","), 2)
                        txtBox = GetControl(Me, "txtpgm2")
                        txtBox.Text = FormatNumber(txtBox.Text.Replace(",", ""), 0)
                        txtBox.Text = FormatNumber(txtBox.Text.Insert(1, ","), 2)
                        txtBox = GetControl(Me, "txtpgm3")
                        txtBox.Text = FormatNumber(txtBox.Text.Replace(",", ""), 0)
                        txtBox.Text = FormatNumber(txtBox.Text.Insert(1, ","), 2)

                    Case 2
                        txtBox = GetControl(Me, "txtpgm0")
                        txtBox.Text = FormatNumber(txtBox.Text.Replace(",", ""), 0)
                        txtBox.Text = FormatNumber(txtBox.Text.Insert(2, ","), 1)
                        txtBox = GetControl(Me, "txtpgm2")
                        txtBox.Text = FormatNumber(txtBox.Text.Replace(",", ""), 0)
                        txtBox.Text = FormatNumber(txtBox.Text.Insert(2, ","), 1)
                        txtBox = GetControl(Me, "txtpgm3")
                        txtBox.Text = FormatNumber(txtBox.Text.Replace(",", ""), 0)
                        txtBox.Text = FormatNumber(txtBox.Text.Insert(2, ","), 1)
                End Select

            ElseIf sender.name = "txtpgm53" Then
                txtBox = GetControl(Me, "txtpgm53")
                txtBox.Text = FormatNumber(txtBox.Text.Replace(",", ""), 0)
                ' Both separators are stripped, so this box always shows a whole number.
                txtBox.Text = FormatNumber(txtBox.Text.Replace(".", ""), 0)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub textChangesID(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim txtBox As New TextBox

        Dim value As Integer
        Dim dataControlID As Integer = 0
        Dim maxValue As Integer = 65535


        If sender.Text = "" Then
            sender.Text = 0
        End If

        value = Convert.ToInt32(sender.Text)
        Try
            ' assignment of limit values
            sender.Text = assignLimits(limitsByNameOnlyPC.Item(sender.Name), sender.Text)
            parameterModified = True

            txtBox.Text = FormatNumber(txtBox.Text.Replace(".", ""), 0)
        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "Format data values"
    Private Function formatDataValue(ByVal data As Integer, ByVal dataType As String) As Double
        Dim multiplier As Double = 1
        Select Case dataType
            Case "0"
                multiplier = 1
            Case "x2"
                multiplier = 2
            Case "x10"
                multiplier = 10
            Case "x50"
                multiplier = 50
            Case "x0.1"
                multiplier = 0.1
            Case "x0.2"
                multiplier = 0.2
            Case "x0.5"
                multiplier = 0.5
            Case Else
                multiplier = 1
        End Select
        ' This is the raw value times the data type's factor, rounded to one decimal. For example,
        ' 250 with "x0.1" gives 25.0. Unknown types are treated as x1.
        Return FormatNumber(multiplier * data, 1)
    End Function

    Private Function formatDataValueReverse(ByVal data As Double, ByVal dataType As String) As Double
        Dim multiplier As Double = 1
        Select Case dataType
            Case "0"
                multiplier = 1
            Case "x2"
                multiplier = 1 / 2
            Case "x10"
                multiplier = 1 / 10
            Case "x50"
                multiplier = 1 / 50
            Case "x0.1"
                multiplier = 1 / 0.1
            Case "x0.2"
                multiplier = 1 / 0.2
            Case "x0.5"
                multiplier = 1 / 0.5
            Case Else
                multiplier = 1
        End Select
        ' This is the inverse of formatDataValue. For example, 25 with "x0.1" gives 250. Results
        ' keep one decimal, so 7 with "x50" gives 0.1.
        Return FormatNumber(multiplier * data, 1)
    End Function

    Private Function formatDataUnit(ByVal data As Integer) As String
        Dim unit As Integer

        ' The unit code comes from hiByte(data). Codes above 15 match no Case and return an empty
        ' string.
        unit = hiByte(data)
        formatDataUnit = ""

        Select Case unit
            Case 0 '"Volts"
                formatDataUnit = "V"
            Case 1 'Amper"
                formatDataUnit = "A"
            Case 2 'Herz"
                formatDataUnit = "Hz"
            Case 3 'Bar"
                formatDataUnit = "bar"
            Case 4 'gradC"
                formatDataUnit = "°C"
            Case 5 'Percent"
                formatDataUnit = "%"
            Case 6 'rpm"
                formatDataUnit = "rpm"
            Case 7 'Kilowatte"
                formatDataUnit = "KW"
            Case 8
                ' Time and ohm units come from the language table, so they follow the UI language.
                formatDataUnit = LangBufferHash.Item("Prm_UnitOfMeasurment_sec")
            Case 9
                formatDataUnit = LangBufferHash.Item("Prm_UnitOfMeasurment_min")
            Case 10
                formatDataUnit = LangBufferHash.Item("Prm_UnitOfMeasurment_hour")
            Case 11
                formatDataUnit = LangBufferHash.Item("Prm_UnitOfMeasurment_day")
            Case 12
                formatDataUnit = ""
            Case 13
                formatDataUnit = LangBufferHash.Item("Prm_UnitOfMeasurment_ohms")
            Case 14
                formatDataUnit = "°"
            Case 15
                formatDataUnit = ""
        End Select
        'No need of "lower\upper byte" because have no more parameters in each unit class

        Return formatDataUnit
    End Function

#End Region

End Class
