' Builds parameter-editing controls at runtime on TabControl1 pages and clamps what the user types
' into them. There are relay-definition drop-downs, read-only counter rows with units, and
' hour/minute drop-downs for a weekly schedule. getLimits and getLimitsOnlyPC store a
' "minxmax_dataType" limit string per control name in limitsByName or limitsByNameOnlyPC.
' textChanges and textChangesID later look those strings up by the sender's Name and hand them to
' assignLimits, which scales the bounds through formatDataValue and clamps the text. Both handlers
' set the shared parameterModified flag.
Imports System
Imports System.Math
Partial Public Class frmParameter215
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds one relay-definition drop-down and its caption to the tab page at ownerTabIndex,
    ''' preselecting relValue. Errors are reported with a localized message box.
    ''' </summary>
    Private Sub createTabControlRelDef(ByVal controlName As String, ByVal title As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal relValue As Integer)
        Dim lblParamLabel As New Label
        Dim cmbParamValue As New ComboBox
        Dim txtParamValue As New TextBox
        Try
            With cmbParamValue
                Dim i As Int32
                Dim j As Int32
                .Name = "cmb" & controlName
                .Left = xPosition
                ' Rows are 22 px apart, so Index 3 lands at Top 76.
                .Top = Index * 22 + 10
                .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
                .Width = 185

                .DropDownStyle = ComboBoxStyle.DropDownList
                ' j starts at 0 whatever LBound is, so the first item reads "000:" followed by the
                ' first definition, then "001:", and so on. The prefix is the last three
                ' characters of "000" plus j.
                For i = LBound(relayDefinitions) To UBound(relayDefinitions)
                    .Items.Add(("000" & CStr(j)).Substring(("000" & (CStr(j))).Length - 3, 3) & ":" & relayDefinitions(i))
                    j = j + 1
                Next i

                ' A relValue outside the item range throws here, before the combo is added, so the
                ' page gets neither control and only the error message shows.
                .SelectedIndex = relValue
                .Visible = True
                .Enabled = showInputRelayParam
                .BringToFront()
            End With
            Me.TabControl1.TabPages(ownerTabIndex).Controls.Add(cmbParamValue)

            With lblParamLabel
                .AutoSize = True
                .Visible = True
                .Text = title
                .Left = xPosition - 65
                ' Centers the caption vertically on the combo's row; it sits 65 px to the combo's
                ' left.
                .Top = cmbParamValue.Top + (cmbParamValue.Height - lblParamLabel.Height) / 2
                ' The TextBox is never placed; it only supplies a default font for the caption.
                .Font = txtParamValue.Font
                .BringToFront()
            End With
            Me.TabControl1.TabPages(ownerTabIndex).Controls.Add(lblParamLabel)
        Catch ex As Exception
            MsgBox(LangugaeManagment.LangBufferHash("createTabControlRelDef_ex"))
        End Try
    End Sub

    ''' <summary>
    ''' Adds a read-only counter row: a plain-font value label, a bold dark-blue caption 150 px to
    ''' its left, and a bold unit label to its right. No error handling, so exceptions reach the
    ''' caller.
    ''' </summary>
    Private Sub createTabControlCounters(ByVal ownerTabIndex As Integer, ByVal controlName As String, ByVal title As String, ByVal value As String, ByVal index As Integer, ByVal xPosition As Integer, ByVal unit As String)
        Dim lblParamLabel As New Label
        Dim lblUnit As New Label
        Dim txtParamValue As New Label
        With txtParamValue
            ' The index is appended so repeated calls with the same controlName get distinct
            ' names.
            .Name = "txt" & controlName & index
            .Text = value
            .AutoSize = True
            .Left = xPosition
            ' Counter rows use 14 px spacing, tighter than the 22 px of the input rows.
            .Top = index * 14 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .ForeColor = System.Drawing.Color.Black
        End With

        With lblParamLabel
            .AutoSize = True
            .Visible = True
            .Text = title.Trim
            .Left = xPosition - 150
            .Top = txtParamValue.Top + (txtParamValue.Height - lblParamLabel.Height) / 2
            .Font = txtParamValue.Font
            .BringToFront()
            .AutoSize = True
            ' Replaces the font assigned two lines above, so the caption ends up bold. Its Top was
            ' already computed with the earlier font.
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Bold, GraphicsUnit.Pixel)
            .ForeColor = System.Drawing.Color.DarkBlue
        End With

        With lblUnit
            .AutoSize = True
            .Visible = True
            .Text = unit
            ' Placed 5 px past the value label's current width, with the same Top as the caption.
            .Left = txtParamValue.Left + txtParamValue.Width + 5
            .Top = lblParamLabel.Top
            .Font = txtParamValue.Font
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Bold, GraphicsUnit.Pixel)
            .ForeColor = System.Drawing.Color.DarkBlue
            .BringToFront()
        End With

        Me.TabControl1.TabPages(ownerTabIndex).Controls.Add(txtParamValue)
        Me.TabControl1.TabPages(ownerTabIndex).Controls.Add(lblParamLabel)
        Me.TabControl1.TabPages(ownerTabIndex).Controls.Add(lblUnit)
    End Sub


    ''' <summary>
    ''' Adds one weekly-schedule row: a localized day name, a caption, and hour and minute
    ''' drop-downs. value counts 10-minute steps.
    ''' </summary>
    Private Sub createTabControlWorkout(ByVal controlName As String, ByVal title As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal value As Integer, ByVal day_of_week As Byte)
        Dim lblParamLabel As New Label()
        Dim cmbParamValue As New ComboBox
        Dim txtParamValue As New TextBox
        Dim arr() As String
        Dim i As Int32
        Dim str As String
        Dim str2 As String
        ' Saat ayarları
        cmbParamValue = New ComboBox
        With cmbParamValue
            .Name = "cmb" & controlName & Index & "2"
            .Left = xPosition + 85
            ' Index + 1 leaves the first 22 px row free.
            .Top = (Index + 1) * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 40
            .Enabled = showWeeklySchedule

            ' Hour items are "01" through "24"; item k shows hour k+1.
            For i = 1 To 24
                str = "00" & i
                .Items.Add(str.Substring(str.Length - 2))
            Next
            .DropDownStyle = ComboBoxStyle.DropDownList

            ' value 75 gives 75 \ 6 = 12, index 11, showing "12". Values 0 to 5 give index -1,
            ' which leaves no hour selected. Values from 150 up throw, uncaught.
            .SelectedIndex = (value \ 6) - 1
            .Visible = True
            .BringToFront()
        End With
        Me.TabControl1.TabPages(ownerTabIndex).Controls.Add(cmbParamValue)
        ' dakika ayarları
        cmbParamValue = New ComboBox
        With cmbParamValue
            .Name = "cmb" & controlName & Index & "2"
            .Left = xPosition + 130
            .Top = (Index + 1) * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 40
            .Enabled = showWeeklySchedule
            ' Minute items are "00", "10", ... "50", six entries, matching value Mod 6.
            For i = 0 To 50 Step 10
                str2 = "00" & i
                .Items.Add(str2.Substring(str2.Length - 2))
            Next
            .DropDownStyle = ComboBoxStyle.DropDownList

            ' value 75 gives 75 Mod 6 = 3, showing "30", so the row reads 12:30.
            .SelectedIndex = value Mod 6
            .Visible = True
            .BringToFront()
        End With
        Me.TabControl1.TabPages(ownerTabIndex).Controls.Add(cmbParamValue)

        ' The localized day list is comma-separated. day_of_week indexes it from 0, so it must be
        ' below the entry count.
        arr = Split(LangugaeManagment.LangBufferHash("strParamDaysArray"), ",")

        ' gün ayarları
        With lblParamLabel
            .AutoSize = True
            .Visible = True
            .Text = arr(day_of_week)
            .Left = xPosition
            ' Uses the minute combo's Top, which equals the hour combo's, so the day name centers
            ' on the same row.
            .Top = cmbParamValue.Top + (cmbParamValue.Height - lblParamLabel.Height) / 2
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .BringToFront()
        End With
        Me.TabControl1.TabPages(ownerTabIndex).Controls.Add(lblParamLabel)
        lblParamLabel = Nothing

        lblParamLabel = New Label
        With lblParamLabel
            .AutoSize = True
            .Visible = True
            .Text = title
            ' The caption sits 45 px left of the day name.
            .Left = xPosition - 45
            .Top = cmbParamValue.Top + (cmbParamValue.Height - lblParamLabel.Height) / 2
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .BringToFront()
        End With
        Me.TabControl1.TabPages(ownerTabIndex).Controls.Add(lblParamLabel)
    End Sub
    ''' <summary>
    ''' Records the limit string for one control under key in limitsByName as
    ''' "&lt;limits&gt;_&lt;dataType&gt;". Names INDEF and RELDEF, and any unmatched name, store
    ''' nothing.
    ''' </summary>
    Private Sub getLimits(ByVal controlName As String, ByVal key As String, ByVal index As Integer, ByVal dataType As String)
        Dim found As Boolean
        If controlName = "pgm" Then
            limitsByName.Item(key) = programLimits(index) & "_" & dataType
            found = True
        ElseIf InStr(controlName, "OIL_TBL_") > 0 Or InStr(controlName, "TEMP_TBL_") > 0 Then
            limitsByName.Item(key) = programLimits(index) & "_" & dataType
        ElseIf controlName = "pass" Then
            ' Hex(255) is "FF", so a password field is limited to 0x0 through 0xFF, that is 0 to
            ' 255 before scaling.
            limitsByName.Item(key) = "0x" & Hex(255) & "_" & dataType
            found = True
        ElseIf controlName = "INDEF" Then
            found = True
        ElseIf controlName = "RELDEF" Then
            found = True
        Else
        End If

    End Sub

    ''' <summary>
    ''' Same as getLimits, but reads programLimitsOnlyPC and writes limitsByNameOnlyPC, the table
    ''' that textChanges uses for names containing "PC".
    ''' </summary>
    Private Sub getLimitsOnlyPC(ByVal controlName As String, ByVal key As String, ByVal index As Integer, ByVal dataType As String)
        Dim found As Boolean
        If controlName = "pgm" Then
            limitsByNameOnlyPC.Item(key) = programLimitsOnlyPC(index) & "_" & dataType
            found = True
        ElseIf InStr(controlName, "OIL_TBL_") > 0 Or InStr(controlName, "TEMP_TBL_") > 0 Then
            limitsByNameOnlyPC.Item(key) = programLimitsOnlyPC(index) & "_" & dataType
        ElseIf controlName = "pass" Then
            limitsByNameOnlyPC.Item(key) = "0x" & Hex(255) & "_" & dataType
            found = True
        ElseIf controlName = "INDEF" Then
            found = True
        ElseIf controlName = "RELDEF" Then
            found = True
        Else
        End If

    End Sub

    ''' <summary>
    ''' Clamps currentValue into the range encoded in limitValue and returns it as text. The bounds
    ''' are hex before "_", split on "x", and scaled by the dataType after "_".
    ''' </summary>
    Private Function assignLimits(ByVal limitValue As String, ByVal currentValue As String) As String
        Dim lowPoint As Integer
        Dim highPoint As Integer
        Dim limits() As String
        Dim minLimit As Integer
        Dim maxLimit As Integer
        Dim dataType As String
        Dim pos As Integer
        Dim returnValue As String
        ' InStr returns 0 for Nothing, so this line is safe even when no limit was stored.
        pos = InStr(limitValue, "_")
        If Not IsNothing(limitValue) Then
            Try
                ' Without an underscore both bounds stay 0, so any non-negative value comes back
                ' as 0.
                If pos > 0 Then
                    ' pos is 1-based, so starting the Substring at pos skips the underscore
                    ' itself.
                    dataType = limitValue.Substring(pos, limitValue.Length - pos)
                    ' Splitting only the part before the underscore keeps the "x" of types like
                    ' "x10" out of the bounds.
                    limits = Split(limitValue.Substring(0, pos - 1), "x")
                    ' formatDataValue returns a Double that is stored in an Integer, so fractional
                    ' bounds are rounded. "0x64_x2" gives 0 to 200, and "250" returns "200".
                    minLimit = formatDataValue(CInt(CDbl("&H" & limits(0))), dataType)
                    maxLimit = formatDataValue(CInt(CDbl("&H" & limits(1))), dataType)
                End If
                ' The string is compared numerically against the Integer bound. Non-numeric text
                ' throws and falls into the Catch.
                If currentValue >= minLimit Then
                    If currentValue <= maxLimit Then
                        returnValue = currentValue
                    Else
                        returnValue = maxLimit
                    End If
                Else
                    returnValue = minLimit
                End If
            Catch ex As Exception
                ' Any parse or conversion failure resets the field to 0.
                returnValue = 0
            End Try
        Else
            ' With no limit string the text passes through unchanged.
            returnValue = currentValue
        End If
        Return returnValue
    End Function

    ''' <summary>
    ''' Text-change handler for generated parameter boxes. It clamps the value, flags the change,
    ''' and reformats the pgm fields whose decimal position depends on txtpgm1.
    ''' </summary>
    Private Sub textChanges(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim valueInt As Integer
        Dim lowLimit As Integer
        Dim highLimit As Integer
        Dim txtBox As New TextBox


        ' Empty input becomes 0 so the numeric clamp below has something to compare.
        If sender.Text = "" Then
            sender.Text = 0
        End If
        Try
            ' Names containing "TEL" skip clamping. Those containing "PC" use the PC-only limits,
            ' all others the general table.
            If Not (sender.Name.ToString.Contains("TEL")) Then
                If sender.Name.ToString.Contains("PC") Then
                    sender.Text = assignLimits(limitsByNameOnlyPC.Item(sender.Name), sender.Text)
                Else
                    sender.Text = assignLimits(limitsByName.Item(sender.Name), sender.Text)
                End If
            End If
            parameterModified = True
            ' Any name containing "calsaat" also marks the hours as modified.
            If sender.Name.ToString.Contains("calsaat") Then
                parameterHoursModified = True
            End If

            ' txtpgm1 selects the decimal position shown in txtpgm0, txtpgm2 and txtpgm3: 0 means
            ' whole numbers, 1 means a comma after the first digit with two decimals, 2 means
            ' after the second digit with one decimal.
            If sender.name = "txtpgm1" Then
                Select Case CInt(sender.text)
                    Case 0
                        txtBox = GetControl(Me, "txtpgm0")
                        txtBox.Text = FormatNumber(txtBox.Text.Replace(",", ""), 0)
                        txtBox = GetControl(Me, "txtpgm2")
                        txtBox.Text = FormatNumber(txtBox.Text.Replace(",", ""), 0)
                        txtBox = GetControl(Me, "txtpgm3")
                        txtBox.Text = FormatNumber(txtBox.Text.Replace(",", ""), 0)
                    Case 1
                        txtBox = GetControl(Me, "txtpgm0")
                        ' Commas are stripped first so a previous decimal position does not stack
                        ' with the new one. The result depends on the current culture's
                        ' separators.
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
                ' Strips commas and dots so txtpgm53 always shows a whole number.
                txtBox = GetControl(Me, "txtpgm53")
                txtBox.Text = FormatNumber(txtBox.Text.Replace(",", ""), 0)
                txtBox.Text = FormatNumber(txtBox.Text.Replace(".", ""), 0)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Text-change handler for ID boxes, which always use the PC-only limit table.
    ''' </summary>
    Private Sub textChangesID(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim valueInt As Integer
        Dim lowLimit As Integer
        Dim highLimit As Integer
        Dim txtBox As New TextBox
        lowLimit = 0
        highLimit = 65535

        If sender.Text = "" Then
            sender.Text = 0
        End If

        Try
            ' Text that is not an integer throws here. The text then stays as typed and
            ' parameterModified is not set.
            valueInt = Convert.ToInt32(sender.Text)
            sender.Text = assignLimits(limitsByNameOnlyPC.Item(sender.Name), sender.Text)
            parameterModified = True

            txtBox.Text = FormatNumber(txtBox.Text.Replace(".", ""), 0)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Converts a raw value to its displayed value by the dataType multiplier. "0" and unknown
    ''' types mean 1, and the result is rounded to one decimal. For example, 255 with "x0.5" gives
    ''' 127.5.
    ''' </summary>
    Private Function formatDataValue(ByVal data As Integer, ByVal dataType As String) As Double
        Dim factor As Double = 1
        Dim returnValue As Double
        Select Case dataType
            Case "0"
                factor = 1
            Case "x2"
                factor = 2
            Case "x10"
                factor = 10
            Case "x50"
                factor = 50
            Case "x0.1"
                factor = 0.1
            Case "x0.2"
                factor = 0.2
            Case "x0.5"
                factor = 0.5
            Case Else
                factor = 1
        End Select
        returnValue = FormatNumber(factor * data, 1)
        Return returnValue
    End Function
    ''' <summary>
    ''' Inverts formatDataValue for the same dataType: 127.5 with "x0.5" gives 255, again rounded to
    ''' one decimal.
    ''' </summary>
    Private Function formatDataValueReverse(ByVal data As Double, ByVal dataType As String) As Double
        Dim factor As Double = 1
        Dim returnValue As Double
        Select Case dataType
            Case "0"
                factor = 1
            Case "x2"
                factor = 1 / 2
            Case "x10"
                factor = 1 / 10
            Case "x50"
                factor = 1 / 50
            Case "x0.1"
                factor = 1 / 0.1
            Case "x0.2"
                factor = 1 / 0.2
            Case "x0.5"
                factor = 1 / 0.5
            Case Else
                factor = 1
        End Select
        returnValue = FormatNumber(factor * data, 1)
        Return returnValue
    End Function


End Class
