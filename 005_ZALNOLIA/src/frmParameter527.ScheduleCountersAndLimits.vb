' Builds the labels and drop-downs that show parameter values and weekly schedule times on pages
' of TabControl1, records a limit string per control, and pulls edited text back inside those
' limits. getLimits and getLimitsOnlyPC store "bounds_type" strings under a control name in
' limitsByName or limitsByNameOnlyPC. textChanges and textChangesID look these up by the sender's
' name and pass them to assignLimits, which reads hexadecimal bounds and scales them through
' formatDataValue. showWeeklySchedule must be set before createTabControlWorkout runs, because the
' drop-downs copy it when they are created.
Partial Public Class frmParameter527
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Read only as the Enabled value of both time drop-downs in createTabControlWorkout; it
    ''' defaults to False, which leaves them disabled.
    ''' </summary>
    Dim showWeeklySchedule As Boolean

    ''' <summary>
    ''' Adds three labels in one row: the value at xPosition, the title 150 px to its left and the
    ''' unit 5 px after the value's right edge. Row top is index * 14 + 10, so index 3 gives 52.
    ''' </summary>
    Private Sub createTabControlCounters(ByVal ownerTabIndex As Integer, ByVal controlName As String, ByVal title As String, ByVal value As String, ByVal index As Integer, ByVal xPosition As Integer, ByVal unit As String)

        'Ucinası girerken parametrelerin değerlerini yazmak için kullanılacak
        Dim currentLabel As New Label

        Dim currentLabelInfo As New Label

        Dim currentLabelValue As New Label

        With currentLabelValue
            ' With controlName "pgm" and index 4 the name becomes "txtpgm4".
            .Name = "txt" & controlName & index
            .Text = value
            .AutoSize = True
            .Left = xPosition
            .Top = index * 14 + 10
            .Font = New System.Drawing.Font("Arial", 10.0F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
            .ForeColor = Color.Black

        End With

        'Label name değeri parametreye set ediliyor
        With currentLabel
            .AutoSize = True
            .Visible = True
            .Text = title.Trim
            .Left = xPosition - 150
            ' Centres the title on the value label by half their height difference; both labels
            ' still report pre-layout heights here.
            .Top = CInt(currentLabelValue.Top + (currentLabelValue.Height - currentLabel.Height) / 2)
            .Font = currentLabelValue.Font
            .BringToFront()
            .AutoSize = True
            ' This replaces the font copied just above, so the title ends up bold and dark blue.
            .Font = New System.Drawing.Font("Arial", 10.0F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel)
            .ForeColor = Color.DarkBlue
        End With

        With currentLabelInfo
            .AutoSize = True
            .Visible = True
            .Text = unit
            ' Uses the value label's Width as it stands before it is added, so the unit's gap is
            ' measured from that width.
            .Left = currentLabelValue.Left + currentLabelValue.Width + 5
            .Top = currentLabel.Top
            .Font = currentLabelValue.Font
            .Font = New System.Drawing.Font("Arial", 10.0F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel)
            .ForeColor = Color.DarkBlue
            .BringToFront()
        End With

        ' An ownerTabIndex outside the page collection throws here, after all three labels were
        ' built.
        TabControl1.TabPages(ownerTabIndex).Controls.Add(currentLabelValue)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(currentLabel)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(currentLabelInfo)

    End Sub

    ''' <summary>
    ''' Builds one schedule row: an hour drop-down, a ten-minute drop-down, a day-name label and a
    ''' title label. value counts ten-minute steps, value = hour * 6 + tens of minutes, so 51 shows
    ''' "08" and "30".
    ''' </summary>
    Private Sub createTabControlWorkout(ByVal controlName As String, ByVal title As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal value As Integer, ByVal day_of_week As Byte)

        Dim i As Integer
        Dim daysofweek() As String
        Dim newLabel As New Label
        Dim newCombo As New ComboBox
        Dim newText As New TextBox
        Dim labelName As String

        newCombo = New System.Windows.Forms.ComboBox()
        With newCombo
            .Name = "cmb" & controlName & Index & "2"
            .Left = xPosition + 85
            ' Rows are 22 px apart: Index 0 sits at 42 and Index 2 at 86, one row below where
            ' Index alone would place them.
            .Top = (Index + 1) * 22 + 10
            .Font = New System.Drawing.Font("Arial", 10.0F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
            .Width = 40
            .Enabled = showWeeklySchedule
            For i = 1 To 24
                ' Zero-pads by keeping the last two characters: 5 gives "005" then "05"; 24 gives
                ' "0024" then "24".
                labelName = "00" & i
                .Items.Add(labelName.Substring(labelName.Length - 2))
            Next
            .DropDownStyle = ComboBoxStyle.DropDownList
            ' Hours are listed 01 to 24, hence the minus one: value 51 gives index 7, "08". value
            ' below 6 gives -1, meaning no selection. value 150 or more gives an index past 23 and
            ' throws.
            .SelectedIndex = (value \ 6) - 1
            .Visible = True
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(newCombo)
        newCombo = New System.Windows.Forms.ComboBox()
        With newCombo
            .Name = "cmb" & controlName & Index & "2"
            .Left = xPosition + 130
            .Top = (Index + 1) * 22 + 10
            .Font = New System.Drawing.Font("Arial", 10.0F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
            .Width = 40
            .Enabled = showWeeklySchedule
            For i = 0 To 50 Step 10
                labelName = "00" & i
                .Items.Add(labelName.Substring(labelName.Length - 2))
            Next
            .DropDownStyle = ComboBoxStyle.DropDownList
            ' For a non-negative value the remainder is 0 to 5, matching the six items "00" to
            ' "50".
            .SelectedIndex = CInt(value Mod 6)
            .Visible = True
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(newCombo)


        'Ucinası girerken parametrelerin değerlerini yazmak için kullanılacak
        daysofweek = Split(LangBufferHash("strParamDaysArray1"), ",")

        ' day_of_week indexes the comma-split language string directly, so 0 picks its first
        ' entry; a number beyond the list throws.
        With newLabel
            .AutoSize = True
            .Visible = True
            .Text = daysofweek(day_of_week)
            .Left = xPosition
            ' newCombo now refers to the minute drop-down; both drop-downs share one Top, so this
            ' centres the label on the row.
            .Top = CInt(newCombo.Top + (newCombo.Height - newLabel.Height) / 2)
            .Font = New System.Drawing.Font("Arial", 10.0F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
            .BringToFront()
        End With

        TabControl1.TabPages(ownerTabIndex).Controls.Add(newLabel)

        newLabel = Nothing

        ' A fresh Label is needed for the title; the day label already added stays on the page.
        newLabel = New Label
        'Label name değeri parametreye set ediliyor
        With newLabel
            .AutoSize = True
            .Visible = True
            .Text = title
            ' Horizontal layout of a row: title at xPosition - 45, day at xPosition, hour at +85,
            ' minute at +130.
            .Left = xPosition - 45
            .Top = CInt(newCombo.Top + (newCombo.Height - newLabel.Height) / 2)
            .Font = New System.Drawing.Font("Arial", 10.0F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
            .BringToFront()
        End With


        TabControl1.TabPages(ownerTabIndex).Controls.Add(newLabel)

    End Sub

    ''' <summary>
    ''' For "pgm" and any name containing "OIL_TBL_" or "TEMP_TBL_" it stores programLimits(index)
    ''' plus "_" and dataType under key; "pass" stores 255 with the type. Every other name, INDEF
    ''' and RELDEF included, stores nothing.
    ''' </summary>
    Private Sub getLimits(ByVal controlName As String, ByVal key As String, ByVal index As Integer, ByVal dataType As String)

        If controlName = "pgm" Then
            limitsByName(key) = programLimits(index) & "_" & dataType
        ElseIf InStr(controlName, "OIL_TBL_") > 0 Or InStr(controlName, "TEMP_TBL_") > 0 Then
            limitsByName(key) = programLimits(index) & "_" & dataType
        ElseIf controlName = "pass" Then
            limitsByName(key) = 255 & "_" & dataType
        Else
            If controlName = "INDEF" Then
                Exit Sub
            ElseIf controlName = "RELDEF" Then

            End If
        End If
    End Sub

    ''' <summary>
    ''' Same mapping as getLimits, but reading programLimitsOnlyPC and writing limitsByNameOnlyPC,
    ''' the table textChanges uses for names containing "PC".
    ''' </summary>
    Private Sub getLimitsOnlyPC(ByVal controlName As String, ByVal key As String, ByVal index As Integer, ByVal dataType As String)

        If controlName = "pgm" Then
            limitsByNameOnlyPC(key) = programLimitsOnlyPC(index) & "_" & dataType
        ElseIf InStr(controlName, "OIL_TBL_") > 0 Or InStr(controlName, "TEMP_TBL_") > 0 Then
            limitsByNameOnlyPC(key) = programLimitsOnlyPC(index) & "_" & dataType
        ElseIf controlName = "pass" Then
            limitsByNameOnlyPC(key) = 255 & "_" & dataType
        Else
            If controlName = "INDEF" Then
                Exit Sub
            ElseIf controlName = "RELDEF" Then

            End If
        End If

    End Sub

    ''' <summary>
    ''' Expects "lowxhigh_type" with hexadecimal bounds and clamps currentValue into the scaled
    ''' range. Example "0Ax64_x0.1": 10 and 100 scale to 1 and 10, so "12" returns 10, "0.5" returns
    ''' 1 and "7" returns "7". Without "_" both bounds stay 0, so every value returns 0.
    ''' </summary>
    Private Function assignLimits(ByVal limitValue As String, ByVal currentValue As String) As String

        Dim locco As Integer
        Dim hicco As Integer
        Dim limitCharacter As String

        Dim limitPosition As Integer

        'Eğer burada hatalıysa öncelikli PC ye gönderilen param dosyası parçalanmış geliyor demektir.
        limitPosition = InStr(limitValue, "_")

        ' When no limit is recorded the text passes through unchanged; VB's InStr returns 0 for
        ' Nothing, so the line above does not fail.
        If Not IsNothing(limitValue) Then

            Try

                If limitPosition > 0 Then

                    ' limitPosition is 1-based, so Substring(limitPosition) starts just after "_"
                    ' and Substring(0, limitPosition - 1) takes everything before it.
                    limitCharacter = limitValue.Substring(limitPosition, limitValue.Length - limitPosition)
                    Dim limits() As String = Split(limitValue.Substring(0, limitPosition - 1), "x")

                    ' CInt rounds the scaled bound, so a scaled 2.5 becomes 2 under banker's
                    ' rounding.
                    locco = CInt(formatDataValue(CInt(CDbl("&H" & limits(0))), limitCharacter))
                    hicco = CInt(formatDataValue(CInt(CDbl("&H" & limits(1))), limitCharacter))

                End If

                ' Bounds are inclusive: a value equal to locco or hicco is returned as typed.
                If CDbl(currentValue) >= locco Then

                    If CDbl(currentValue) <= hicco Then
                        assignLimits = currentValue
                    Else
                        assignLimits = hicco
                    End If

                Else
                    assignLimits = locco
                End If

            Catch ex As Exception
                ' Non-numeric text, a bounds part without a second "x" piece or bad hexadecimal
                ' all end here with "0".
                assignLimits = 0
            End Try

        Else

            assignLimits = currentValue

        End If

    End Function

    ''' <summary>
    ''' Fills empty text with 0, clamps it unless the name contains "TEL", and marks parameters
    ''' modified. Names containing "calsaat" also mark hours modified. sender is late-bound, so it
    ''' works on any control exposing Text and Name.
    ''' </summary>
    Private Sub textChanges(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim customTextBox As New TextBox

        If sender.Text = "" Then sender.Text = 0

        Try
            If Not sender.Name.ToString.Contains("TEL") Then

                If sender.Name.ToString.Contains("PC") Then
                    sender.Text = assignLimits(limitsByNameOnlyPC(sender.Name), sender.Text)
                Else
                    sender.Text = assignLimits(limitsByName(sender.Name), sender.Text)
                End If

            End If

            parameterModified = True

            If sender.Name.ToString.Contains("calsaat") Then parameterHoursModified = True

            ' txtpgm1 sets decimal places for txtpgm0, txtpgm2 and txtpgm3. Each has its commas
            ' stripped and is reformatted with no decimals; case 1 then inserts a comma after the
            ' first character and formats to 2 decimals, case 2 after the second with 1 decimal.
            ' The current culture's separators decide how that comma is read.
            If sender.name = "txtpgm1" Then

                Select Case CInt(sender.text)
                    Case 0
                        customTextBox = CType(modFunctions.GetControl(Me, "txtpgm0"), TextBox)
                        customTextBox.Text = FormatNumber(customTextBox.Text.Replace(",", ""), 0)

                        customTextBox = CType(modFunctions.GetControl(Me, "txtpgm2"), TextBox)
                        customTextBox.Text = FormatNumber(customTextBox.Text.Replace(",", ""), 0)

                        customTextBox = CType(modFunctions.GetControl(Me, "txtpgm3"), TextBox)
                        customTextBox.Text = FormatNumber(customTextBox.Text.Replace(",", ""), 0)

                    Case 1
                        customTextBox = CType(modFunctions.GetControl(Me, "txtpgm0"), TextBox)
                        customTextBox.Text = FormatNumber(customTextBox.Text.Replace(",", ""), 0)
                        customTextBox.Text = FormatNumber(customTextBox.Text.Insert(1, ","), 2)

                        customTextBox = CType(modFunctions.GetControl(Me, "txtpgm2"), TextBox)
                        customTextBox.Text = FormatNumber(customTextBox.Text.Replace(",", ""), 0)
                        customTextBox.Text = FormatNumber(customTextBox.Text.Insert(1, ","), 2)

                        customTextBox = CType(modFunctions.GetControl(Me, "txtpgm3"), TextBox)
                        customTextBox.Text = FormatNumber(customTextBox.Text.Replace(",", ""), 0)
                        customTextBox.Text = FormatNumber(customTextBox.Text.Insert(1, ","), 2)


                    Case 2
                        customTextBox = CType(modFunctions.GetControl(Me, "txtpgm0"), TextBox)
                        customTextBox.Text = FormatNumber(customTextBox.Text.Replace(",", ""), 0)
                        customTextBox.Text = FormatNumber(customTextBox.Text.Insert(2, ","), 1)

                        customTextBox = CType(modFunctions.GetControl(Me, "txtpgm2"), TextBox)
                        customTextBox.Text = FormatNumber(customTextBox.Text.Replace(",", ""), 0)
                        customTextBox.Text = FormatNumber(customTextBox.Text.Insert(2, ","), 1)

                        customTextBox = CType(modFunctions.GetControl(Me, "txtpgm3"), TextBox)
                        customTextBox.Text = FormatNumber(customTextBox.Text.Replace(",", ""), 0)
                        customTextBox.Text = FormatNumber(customTextBox.Text.Insert(2, ","), 1)

                End Select

            ElseIf sender.name = "txtpgm53" Then

                ' txtpgm53 has commas and dots removed in turn and is shown as a whole number.
                customTextBox = CType(modFunctions.GetControl(Me, "txtpgm53"), TextBox)
                customTextBox.Text = FormatNumber(customTextBox.Text.Replace(",", ""), 0)
                customTextBox.Text = FormatNumber(customTextBox.Text.Replace(".", ""), 0)

            End If

        Catch ex As Exception


        End Try

    End Sub

    ''' <summary>
    ''' Always clamps through limitsByNameOnlyPC, whatever the name, then strips dots and reformats
    ''' with no decimals.
    ''' </summary>
    Private Sub textChangesID(ByVal sender As Object, ByVal e As System.EventArgs)

        ' This cast sits outside the Try, so a sender that is not a TextBox throws here.
        Dim customTextBox As TextBox = CType(sender, TextBox)
        Dim locco As Integer
        Dim hicco As Integer

        locco = 0
        hicco = 65535

        If sender.Text = "" Then sender.Text = 0

        Dim value As Integer
        Integer.TryParse(CStr(sender.Text), value)

        Try

            sender.Text = assignLimits(limitsByNameOnlyPC(sender.Name), sender.Text)

            parameterModified = True

            customTextBox.Text = FormatNumber(customTextBox.Text.Replace(".", ""), 0)

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Multiplies the raw integer by the factor named in dataType and rounds to one decimal: 37
    ''' with "x0.5" gives 18.5, and 7 with "x10" gives 70. "0" and unknown types use factor 1.
    ''' </summary>
    Private Function formatDataValue(ByVal data As Integer, ByVal dataType As String) As Double

        Dim dataTypeValue As Double = 1

        Select Case dataType
            Case "0"
                dataTypeValue = 1
            Case "x2"
                dataTypeValue = 2
            Case "x10"
                dataTypeValue = 10
            Case "x50"
                dataTypeValue = 50
            Case "x0.1"
                dataTypeValue = 0.1
            Case "x0.2"
                dataTypeValue = 0.2
            Case "x0.5"
                dataTypeValue = 0.5
            Case Else
                dataTypeValue = 1
        End Select

        formatDataValue = CDbl(FormatNumber((dataTypeValue * data), 1))

    End Function

    ''' <summary>
    ''' Applies the inverse factor of formatDataValue, so 18.5 with "x0.5" returns 37 and 30 with
    ''' "x50" returns 0.6. Rounding to one decimal can lose precision that the forward scale
    ''' produced.
    ''' </summary>
    Private Function formatDataValueReverse(ByVal data As Double, ByVal dataType As String) As Double

        Dim dataTypeValue As Double = 1

        Select Case dataType
            Case "0"
                dataTypeValue = 1
            Case "x2"
                dataTypeValue = 0.5
            Case "x10"
                dataTypeValue = 0.1
            Case "x50"
                dataTypeValue = 0.02
            Case "x0.1"
                dataTypeValue = 10
            Case "x0.2"
                dataTypeValue = 5
            Case "x0.5"
                dataTypeValue = 2
            Case Else
                dataTypeValue = 1
        End Select

        formatDataValueReverse = CDbl(FormatNumber((dataTypeValue * data), 1))

    End Function

    ''' <summary>
    ''' The result of hiByte(data) picks the unit. Codes 8 to 11 and 13 come from the language
    ''' table; 12, 15 and any code above 15 give an empty string.
    ''' </summary>
    Private Function formatDataUnit(ByVal data As Integer) As String

        Select Case hiByte(data)
            Case 0
                formatDataUnit = "V"
            Case 1
                formatDataUnit = "A"
            Case 2
                formatDataUnit = "Hz"
            Case 3
                formatDataUnit = "bar"
            Case 4
                formatDataUnit = "°C"
            Case 5
                formatDataUnit = "%"
            Case 6
                formatDataUnit = "rpm"
            Case 7
                formatDataUnit = "KW"
            Case 8
                formatDataUnit = LangBufferHash("Prm_UnitOfMeasurment_sec")
            Case 9
                formatDataUnit = LangBufferHash("Prm_UnitOfMeasurment_min")
            Case 10
                formatDataUnit = LangBufferHash("Prm_UnitOfMeasurment_hour")
            Case 11
                formatDataUnit = LangBufferHash("Prm_UnitOfMeasurment_day")
            Case 12
                formatDataUnit = ""
            Case 13
                formatDataUnit = LangBufferHash("Prm_UnitOfMeasurment_ohms")
            Case 14
                formatDataUnit = "°"
            Case 15
                formatDataUnit = ""
            Case Else
                formatDataUnit = ""
        End Select


    End Function

End Class
