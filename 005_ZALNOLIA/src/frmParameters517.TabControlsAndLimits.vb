' Builds the parameter editor's controls at run time and keeps edited values inside their limits.
' The create routines place an input on a tab page of TabControl1: a relay drop-down, an
' hour/minute pair or a numeric spinner. They can also place a read-only counter. Each derives its
' row from an index, aligns title and unit labels against it, and is enabled through the form's
' show flags. getLimits and getLimitsOnlyPC store a "<range>_<dataType>" string per control key in
' limitsByName or limitsByNameOnlyPC. textChanges looks that string up by the sender's name, lets
' assignLimits clamp the text, and may reformat related txtpgm fields.
Partial Public Class frmParameters517
    Inherits System.Windows.Forms.Form
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths

#Disable Warning BC42105 ' Function doesn't return a value on all code paths

    '--> Fonction de creation des champs de parametres numeriques
#Region "Function to generate control parameters"
    'Creation dun controle de type relais pour les tabs
    Private Sub createTabControlRelDef(ByVal controlName As String, ByVal title As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal relValue As Integer)
        ' Builds one relay-selection row: a 185-pixel drop-down listing every relay definition,
        ' plus a title label 65 pixels to its left, both on the given tab page; rows are 22 pixels
        ' apart starting at 10.
        Dim cmbCommande As System.Windows.Forms.ComboBox
        Dim j As Integer
        Dim k As Integer
        Dim lblTitle As System.Windows.Forms.Label = New Label
        cmbCommande = New ComboBox
        Dim txtLabel As TextBox = New TextBox
        Try
            With cmbCommande
                .Name = "cmb" & controlName
                .Left = xPosition
                .Top = Index * 22 + 10
                .Font = New System.Drawing.Font("Arial", 10, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
                .Width = 185
                .DropDownStyle = ComboBoxStyle.DropDownList
                ' k starts at 0 because Integer locals default to zero, so each item is prefixed
                ' with its zero-padded position: k = 7 gives "0007", whose last three characters
                ' form "007:" followed by the definition text.
                For j = LBound(relayDefinitions) To UBound(relayDefinitions)
                    .Items.Add(("000" & k).Substring(("000" & k).Length - 3, 3) & ":" & relayDefinitions(j))
                    k += 1
                Next
                ' relValue must be a valid item index; an out-of-range value throws here, before
                ' the combo is added, so the catch shows the localized error and neither control
                ' reaches the tab page.
                .SelectedIndex = relValue
                .Visible = True
                .Enabled = showInputRelayParam
                'adding a control
                .BringToFront()
            End With
            TabControl1.TabPages(ownerTabIndex).Controls.Add(cmbCommande)
            With lblTitle
                .AutoSize = True
                .Visible = True
                .Text = title
                .Left = xPosition - 65
                ' Centres the label vertically on the combo; its font is the default font of an
                ' unplaced TextBox, not the combo's Arial 10.
                .Top = cmbCommande.Top + (cmbCommande.Height - lblTitle.Height) / 2
                .Font = txtLabel.Font
                .BringToFront()
            End With
            TabControl1.TabPages(ownerTabIndex).Controls.Add(lblTitle)
        Catch ex As Exception
            MsgBox(LangBufferHash.Item("createTabControlRelDef_ex"))
        End Try
    End Sub
    'Creation dun controle de type counters pour les tabs
    Private Sub createTabControlCounters(ByVal ownerTabIndex As Integer, ByVal controlName As String, ByVal title As String, ByVal value As String, ByVal index As Integer, ByVal xPosition As Integer, ByVal unit As String)
        ' Shows a read-only counter as three labels: the value at xPosition, a bold dark-blue
        ' title 150 pixels to its left, and the unit just right of the value. Rows are 14 pixels
        ' apart, tighter than the 22-pixel input rows.
        Dim lblText As System.Windows.Forms.Label = New Label
        Dim lblUnit As System.Windows.Forms.Label = New Label
        Dim txtValue As Label = New Label
        With txtValue
            .Name = "txt" & controlName & index
            .Text = value
            .AutoSize = True
            .Left = xPosition
            .Top = index * 14 + 10
            .Font = New System.Drawing.Font("Arial", 10, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
            .ForeColor = Color.Black
        End With
        With lblText
            .AutoSize = True
            .Visible = True
            .Text = title.Trim
            .Left = xPosition - 150
            .Top = txtValue.Top + (txtValue.Height - lblText.Height) / 2
            .Font = txtValue.Font
            .BringToFront()
            .AutoSize = True
            .Font = New System.Drawing.Font("Arial", 10, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel)
            .ForeColor = Color.DarkBlue
        End With
        With lblUnit
            .AutoSize = True
            .Visible = True
            .Text = unit
            ' The unit is placed from the value label's Width as it stands at this point, plus a
            ' 5-pixel gap, and shares the title's Top.
            .Left = txtValue.Left + txtValue.Width + 5
            .Top = lblText.Top
            .Font = txtValue.Font
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(txtValue)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblText)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblUnit)
    End Sub
    'Creation du control weekly sched
    Private Sub createTabControlWorkout(ByVal controlName As String, ByVal title As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal value As Integer, ByVal day_of_week As Byte)
        ' Builds a weekly-schedule row: an hour drop-down, a ten-minute drop-down, the day name
        ' and a title label, placed one row below Index at (Index + 1) * 22 + 10.
        Dim cmbCommande As System.Windows.Forms.ComboBox
        Dim LabelLibelle As System.Windows.Forms.Label = New Label
        cmbCommande = New ComboBox
        Dim txtLabel As TextBox = New TextBox
        Dim j As Integer
        Dim strTextByte As String

        cmbCommande = New ComboBox
        With cmbCommande
            .Name = "cmb" & controlName & Index & "2"
            .Left = xPosition + 85
            .Top = (Index + 1) * 22 + 10
            .Font = New System.Drawing.Font("Arial", 10, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
            .Width = 40
            .Enabled = showWeeklySchedule
            ' Hours are listed 01 to 24, so item index = hour - 1.
            For j = 1 To 24
                strTextByte = "00" & j
                .Items.Add(strTextByte.Substring((strTextByte.Length - 2)))
            Next
            .DropDownStyle = ComboBoxStyle.DropDownList
            ' value counts ten-minute steps: the hour is value \ 6 and the minutes are value Mod 6
            ' tens. Example: value 75 gives 75 \ 6 = 12, index 11 ("12"), and 75 Mod 6 = 3, index
            ' 3 ("30"), so 12:30. Values 0 to 5 give index -1, leaving the hour unselected.
            .SelectedIndex = (value \ 6) - 1
            .Visible = True
            'adding a control
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmbCommande)
        cmbCommande = New ComboBox
        With cmbCommande
            .Name = "cmb" & controlName & Index & "2"
            .Left = xPosition + 130
            .Top = (Index + 1) * 22 + 10
            .Font = New System.Drawing.Font("Arial", 10, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
            .Width = 40
            .Enabled = showWeeklySchedule
            ' Six entries 00, 10 … 50, one for each remainder of value Mod 6.
            For j = 0 To 50 Step 10
                strTextByte = "00" & j
                .Items.Add(strTextByte.Substring((strTextByte.Length - 2)))
            Next
            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = value Mod 6
            .Visible = True
            'adding a control
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmbCommande)
        Dim countWeek() As String
        ' Day names come from a localized comma-separated string; day_of_week indexes it directly,
        ' starting at 0.
        countWeek = Split(LangBufferHash.Item("strParamDaysArray1"), ",")
        With LabelLibelle
            .AutoSize = True
            .Visible = True
            .Text = countWeek(day_of_week)
            .Left = xPosition
            .Top = cmbCommande.Top + (cmbCommande.Height - LabelLibelle.Height) / 2
            .Font = New System.Drawing.Font("Arial", 10, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
            .BringToFront()
        End With
        'adding a control
        TabControl1.TabPages(ownerTabIndex).Controls.Add(LabelLibelle)
        ' A fresh label is needed for the title because the day label is already on the page; the
        ' title sits 45 pixels left of xPosition on the same row.
        LabelLibelle = Nothing
        LabelLibelle = New Label
        With LabelLibelle
            .AutoSize = True
            .Visible = True
            .Text = title
            .Left = xPosition - 45
            .Top = cmbCommande.Top + (cmbCommande.Height - LabelLibelle.Height) / 2
            .Font = New System.Drawing.Font("Arial", 10, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
            .BringToFront()
        End With
        'adding a control
        TabControl1.TabPages(ownerTabIndex).Controls.Add(LabelLibelle)
    End Sub
    'Permet de generer un champ de parametres numeriques
    Private Sub createTabControlNumeric(ByVal controlName As String, ByVal title As String, ByVal typeData As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal byteValue As Double, Optional txtlength As Integer = 0, Optional paramLength As Integer = 0)
        ' Builds a spinner for a one-decimal value between 0 and 9999.9, with a bold title 175
        ' pixels to its left and an optional unit label to its right.
        Dim LabelLibelle As System.Windows.Forms.Label = New Label
        Dim txtLabel As System.Windows.Forms.Label = New Label
        Dim nbrInteclage As Integer
        Dim strValue As String
        Dim txtControl As System.Windows.Forms.NumericUpDown = New NumericUpDown
        ' byteValue is cut, not rounded, to one decimal through its text form; the separator is a
        ' comma or a dot depending on the current culture. Example: 12.345 becomes "12.3", which
        ' CDbl parses back. Whole numbers have no separator and pass unchanged.
        strValue = byteValue.ToString
        'Validate text length
        If strValue.Contains(",") Then
            nbrInteclage = strValue.IndexOf(",")
            strValue = strValue.Substring(0, nbrInteclage + 2)
        ElseIf strValue.Contains(".") Then
            nbrInteclage = strValue.IndexOf(".")
            strValue = strValue.Substring(0, nbrInteclage + 2)
        End If
        byteValue = CDbl(strValue)
        With txtControl
            .Name = "nbrUpDown" & controlName & Index
            .Maximum = 9999.9D
            .Minimum = 0
            .DecimalPlaces = 1
            .Increment = 0.1D
            ' Value must lie between the Minimum and Maximum set just above, so those lines must
            ' stay before it; a value above 9999.9 or below 0 throws here.
            .Value = byteValue
            .Left = xPosition
            ' Index Mod 25 restarts the row position every 25 entries, so entry 25 lands on the
            ' same row as entry 0 and needs a different xPosition.
            .Top = (Index Mod 25) * 22 + 10
            .Font = New System.Drawing.Font("Arial", 10, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
            .Width = 65
            .TextAlign = HorizontalAlignment.Right
            ' The handler is attached after Value is set, so loading the initial value does not
            ' raise valueChanged.
            AddHandler txtControl.ValueChanged, AddressOf valueChanged
            ' Starts disabled. Names containing "pgm" and the exact names "con" and "op_mode" are
            ' then enabled by their own show flags; "modem" names and any other names stay
            ' disabled.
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
        With LabelLibelle
            .AutoSize = True
            .Visible = True
            .Text = title
            .Left = xPosition - 175
            .Top = txtControl.Top + (txtControl.Height - LabelLibelle.Height) / 2 + 5
            .Font = New System.Drawing.Font("Arial", 10, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel)
            .ForeColor = Color.Black
            .BringToFront()
        End With
        With txtLabel
            .AutoSize = True
            .Visible = True
            ' The unit text is filled only for titles containing "PC", taken from
            ' programUnitsOnlyPC by the same Index; otherwise the label stays empty.
            If title.Contains("PC") Then
                .Text = programUnitsOnlyPC(Index)
            End If
            .ForeColor = Color.Black
            .Left = txtControl.Left + txtControl.Width + 5
            .Top = LabelLibelle.Top + 5
            .Font = txtControl.Font
            .Font = New System.Drawing.Font("Arial", 10, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel)
            .ForeColor = Color.DarkBlue
            .BringToFront()
        End With
        ' For bar or V units the displayed text is reformatted with one decimal.
        If txtLabel.Text = "bar" Or txtLabel.Text = "V" Then
            txtControl.Text = FormatNumber(txtControl.Text, 1)

        End If


        TabControl1.TabPages(ownerTabIndex).Controls.Add(txtControl)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(LabelLibelle)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(txtLabel)
    End Sub
#End Region
    ''' <summary>
    ''' Records the allowed range for one control key as "&lt;range&gt;_&lt;dataType&gt;", the
    ''' format assignLimits parses. pgm and oil or temperature table names take
    ''' programLimits(index), and pass gets a fixed "255" range. INDEF, RELDEF and any other names
    ''' leave the key unset.
    ''' </summary>
    Private Sub getLimits(ByVal controlName As String, ByVal key As String, ByVal index As Integer, ByVal dataType As String)
        If controlName = "pgm" Then
            limitsByName(key) = programLimits(index) & "_" & dataType
        ElseIf InStr(controlName, "OIL_TBL_") > 0 Or InStr(controlName, "TEMP_TBL_") > 0 Then
            limitsByName(key) = programLimits(index) & "_" & dataType
        ElseIf controlName = "pass" Then
            limitsByName(key) = "255_" & dataType
        ElseIf controlName = "INDEF" Then
        ElseIf controlName = "RELDEF" Then
        End If
    End Sub
#Disable Warning BC42105 ' Function doesn't return a value on all code paths

    ''' <summary>
    ''' Mirrors getLimits but reads programLimitsOnlyPC and writes limitsByNameOnlyPC, the table
    ''' textChanges uses for names containing "PC".
    ''' </summary>
    Private Sub getLimitsOnlyPC(ByVal controlName As String, ByVal key As String, ByVal index As Integer, ByVal dataType As String)
        If controlName = "pgm" Then
            limitsByNameOnlyPC(key) = programLimitsOnlyPC(index) & "_" & dataType
        ElseIf InStr(controlName, "OIL_TBL_") > 0 Or InStr(controlName, "TEMP_TBL_") > 0 Then
            limitsByNameOnlyPC(key) = programLimitsOnlyPC(index) & "_" & dataType
        ElseIf controlName = "pass" Then
            limitsByNameOnlyPC(key) = "255_" & dataType
        ElseIf controlName = "INDEF" Then
        ElseIf controlName = "RELDEF" Then
        End If
    End Sub
#Disable Warning BC42105 ' Function doesn't return a value on all code paths

    ''' <summary>
    ''' Clamps currentValue into the range given by limitValue and returns it as text. The part
    ''' before "_" is split on "x" into a hexadecimal minimum and maximum. The part after "_" is the
    ''' data type that formatDataValue uses to scale both bounds. Example: "0x64_byte" gives type
    ''' "byte" and raw bounds &amp;H0 = 0 and &amp;H64 = 100.
    ''' </summary>
    Private Function assignLimits(ByVal limitValue As String, ByVal currentValue As String) As String
        Dim intMinValue, intMaxValue As Integer
        ' InStr is 1-based, so dataLen is also the 0-based index of the first character after "_".
        ' That is why Substring(dataLen, …) yields the type and Substring(0, dataLen - 1) yields
        ' the range.
        Dim dataLen As Integer = InStr(limitValue, "_")
        If Not IsNothing(limitValue) Then
            Try
                If dataLen > 0 Then
                    Dim dataLenTxt As String = limitValue.Substring(dataLen, limitValue.Length - dataLen)
                    Dim limitHexValues() As String = Split(limitValue.Substring(0, dataLen - 1), "x")
                    intMinValue = formatDataValue(CDbl("&H" & limitHexValues(0)), dataLenTxt)
                    intMaxValue = formatDataValue(CDbl("&H" & limitHexValues(1)), dataLenTxt)
                End If
                ' Below the minimum returns the minimum and above the maximum returns the maximum;
                ' otherwise the original text is returned unchanged. Without an "_" both bounds
                ' stay 0, so any positive value comes back as 0.
                If CDbl(currentValue) >= intMinValue Then
                    If CDbl(currentValue) <= intMaxValue Then
                        Return currentValue
                    Else
                        Return intMaxValue
                    End If
                Else
                    Return intMinValue
                End If
            Catch ex As Exception
                ' A non-numeric currentValue or a range that cannot be parsed makes CDbl throw,
                ' and the result becomes "0".
                Return 0
            End Try
        Else
            ' No limit recorded: the value passes through unchanged.
            Return currentValue
        End If
    End Function
    ''' <summary>
    ''' Shared handler for parameter text boxes; sender is used late-bound, so it must expose Text
    ''' and Name.
    ''' </summary>
    Private Sub textChanges(sender As Object, e As EventArgs)
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
        Dim txtControl As System.Windows.Forms.TextBox = New TextBox
#Disable Warning BC42105 ' Function doesn't return a value on all code paths

        ' An emptied box is set to 0 before clamping, so CDbl in assignLimits has a number to
        ' read.
        If sender.Text = "" Then sender.Text = 0
#Disable Warning BC42105 ' Function doesn't return a value on all code paths

        Try

            ' Names containing "TEL" are never clamped. Names containing "PC" use the PC-only
            ' table and others use limitsByName, both keyed by the control name.
            If Not sender.Name.ToString.Contains("TEL") Then
                If sender.Name.ToString.Contains("PC") Then
                    sender.Text = assignLimits(limitsByNameOnlyPC(sender.Name), sender.Text)
                Else
                    sender.Text = assignLimits(limitsByName(sender.Name), sender.Text)
                End If
            End If
            ' Any edit marks the parameters as modified; "calsaat" fields also set
            ' parameterHoursModified.
            parameterModified = True
            If sender.Name.ToString.Contains("calsaat") Then
                parameterHoursModified = True
            End If

            'Exemple controle de unites
            If CStr(sender.name) = "txtpgm1" Then
                Select Case CInt(sender.text)
                    Case 0 'Si le parametre est sur pc, tous les autres sont sur pc
                        txtControl = GetControl(Me, "txtpgm0")
                        txtControl.Text = FormatNumber(txtControl.Text.Replace(",", ""), 0)
                        txtControl = GetControl(Me, "txtpgm2")
                        txtControl.Text = FormatNumber(txtControl.Text.Replace(",", ""), 0)

                        txtControl = GetControl(Me, "txtpgm3")
                        txtControl.Text = FormatNumber(txtControl.Text.Replace(",", ""), 0)

                    Case 1 'Si le parametre est sur bar tous les autres sont sur bar

                        txtControl = GetControl(Me, "txtpgm0")
                        txtControl.Text = FormatNumber(txtControl.Text.Replace(",", ""), 0)
                        txtControl.Text = FormatNumber(txtControl.Text.Insert(1, ","), 2)

                        txtControl = GetControl(Me, "txtpgm2")
                        txtControl.Text = FormatNumber(txtControl.Text.Replace(",", ""), 0)
                        txtControl.Text = FormatNumber(txtControl.Text.Insert(1, ","), 2)

                        txtControl = GetControl(Me, "txtpgm3")
                        txtControl.Text = FormatNumber(txtControl.Text.Replace(",", ""), 0)
                        txtControl.Text = FormatNumber(txtControl.Text.Insert(1, ","), 2)
                    Case 2 'Si le parametre est sur V tous les autres sont sur V
                        txtControl = GetControl(Me, "txtpgm0")
                        txtControl.Text = FormatNumber(txtControl.Text.Replace(",", ""), 0)
                        txtControl.Text = FormatNumber(txtControl.Text.Insert(2, ","), 1)

                        txtControl = GetControl(Me, "txtpgm2")
                        txtControl.Text = FormatNumber(txtControl.Text.Replace(",", ""), 0)
                        txtControl.Text = FormatNumber(txtControl.Text.Insert(2, ","), 1)

                        txtControl = GetControl(Me, "txtpgm3")
                        txtControl.Text = FormatNumber(txtControl.Text.Replace(",", ""), 0)
                        txtControl.Text = FormatNumber(txtControl.Text.Insert(2, ","), 1)
                End Select
            ElseIf CStr(sender.name) = "txtpgm53" Then
                txtControl = GetControl(Me, "txtpgm53")
                txtControl.Text = FormatNumber(txtControl.Text.Replace(",", ""), 0)
                txtControl.Text = FormatNumber(txtControl.Text.Replace(".", ""), 0)
            End If
        Catch ex As Exception
        End Try
#Disable Warning BC42105 ' Function doesn't return a value on all code paths

    End Sub
#Disable Warning BC42105 ' Function doesn't return a value on all code paths

End Class
