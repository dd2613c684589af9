' Builds the parameter-editing tab pages of this form at run time. getParameters loads
' comma-separated lists from LangBufferHash into the form's program, type, limit, counter,
' relay-definition and unit arrays, taking the 527 tables when chooseDevice is "527" or "537" and
' the 307 tables otherwise. Each create routine adds one row of controls to the page at
' ownerTabIndex of TabControl1: a value box with caption and unit labels, a sensor box with a
' heading above it, or a set of drop-down lists decoded from one input-definition byte.
' createTabControl reads the unit arrays by Index, so getParameters must have filled them first.
' Both kinds of value box share the textChanges handler on Leave, and each control's Enabled state
' comes from one of the show flags.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class frmParameter215
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every row built below is added to one of this control's TabPages, chosen by the caller's
    ''' ownerTabIndex, so that page must already exist.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl

    Private Sub getParameters()

        Dim i As Integer
        Dim S() As String
        ReDim S(200)
        Dim SplitSigns() As String
        ReDim SplitSigns(200)


        Try

            ' Each target array is cut back to a single slot so a repeated call rebuilds the lists
            ' from scratch rather than appending to an earlier load.
            ReDim programs(0)
            ReDim programTypes(0)
            ReDim programLimits(0)
            ReDim programUnits(0)
            ReDim generalCounters(0)
            ReDim relayDefinitions(0)
            ReDim programsOnlyPC(0)
            ReDim programTypesOnlyPC(0)
            ReDim programLimitsOnlyPC(0)
            ReDim programUnitsOnlyPC(0)

#Region "Form215 Pgm Parameters"
            S = VB.Split(LangBufferHash("programs_215"), ",")
            ' Each part is written to slot i and the array then grows by one, so n parts leave n+1
            ' slots with the last one unset; for "a,b,c" slots 0 to 2 hold the parts and slot 3
            ' stays empty.
            For i = 0 To UBound(S)
                programs(i) = S(i)
                ReDim Preserve programs(UBound(programs) + 1)
            Next

            S = VB.Split(LangBufferHash("programtypesStr_215"), ",")
            For i = 0 To UBound(S)
                programTypes(i) = S(i)
                ReDim Preserve programTypes(UBound(programTypes) + 1)
            Next

            ' Limits, relay definitions and units differ by device: "527" and "537" share one set
            ' of tables and every other device value uses the 307 set. Names, types and general
            ' counters are the same for all devices.
            If chooseDevice = "527" Or chooseDevice = "537" Then
                S = VB.Split(LangBufferHash("programlimitsStr527_215"), ",")
            Else
                S = VB.Split(LangBufferHash("programlimitsStr307_215"), ",")
            End If
            For i = 0 To UBound(S)
                programLimits(i) = S(i)
                ReDim Preserve programLimits(UBound(programLimits) + 1)
            Next

            S = VB.Split(LangBufferHash("generalcounters_multi_215"), ",")
            For i = 0 To UBound(S)
                generalCounters(i) = S(i)
                ReDim Preserve generalCounters(UBound(generalCounters) + 1)
            Next

            If chooseDevice = "527" Or chooseDevice = "537" Then
                S = VB.Split(LangBufferHash("reldef_multi_527_215"), ",")
            Else
                S = VB.Split(LangBufferHash("reldef_multi_307_215"), ",")
            End If

            For i = 0 To UBound(S)
                relayDefinitions(i) = S(i)
                ReDim Preserve relayDefinitions(UBound(relayDefinitions) + 1)
            Next

            If chooseDevice = "527" Or chooseDevice = "537" Then
                S = VB.Split(LangBufferHash("units_multi_527_215"), ",")
            Else
                S = VB.Split(LangBufferHash("units_multi_307_215"), ",")
            End If

            For i = 0 To UBound(S)
                programUnits(i) = S(i)
                ReDim Preserve programUnits(UBound(programUnits) + 1)
            Next
#End Region

#Region "Form215 Only PC Parameters"
            ' The PC-only lists are filled in the same way and are what createTabControl reads
            ' when a title contains "PC".
            S = VB.Split(LangBufferHash("programs_multi_OnlyPC_215"), ",")
            For i = 0 To UBound(S)
                programsOnlyPC(i) = S(i)
                ReDim Preserve programsOnlyPC(UBound(programsOnlyPC) + 1)
            Next

            S = VB.Split(LangBufferHash("programtypesOnlyPCStr_215"), ",")
            For i = 0 To UBound(S)
                programTypesOnlyPC(i) = S(i)
                ReDim Preserve programTypesOnlyPC(UBound(programTypesOnlyPC) + 1)
            Next

            S = VB.Split(LangBufferHash("programlimitsOnlyPCStr_215"), ",")
            For i = 0 To UBound(S)
                programLimitsOnlyPC(i) = S(i)
                ReDim Preserve programLimitsOnlyPC(UBound(programLimitsOnlyPC) + 1)
            Next

            S = VB.Split(LangBufferHash("units_multi_OnlyPC_215"), ",")
            For i = 0 To UBound(S)
                programUnitsOnlyPC(i) = S(i)
                ReDim Preserve programUnitsOnlyPC(UBound(programUnitsOnlyPC) + 1)
            Next
#End Region

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Adds one edit row (value box, caption on the left, unit on the right) to the chosen tab
    ''' page. Index sets both the row position and the slot read from the unit array, so it must lie
    ''' inside the array getParameters built.
    ''' </summary>
    Private Sub createTabControl(ByVal controlName As String, _
                                 ByVal title As String, _
                                 ByVal typeData As String, _
                                 ByVal ownerTabIndex As Integer, _
                                 ByVal xPosition As Integer, _
                                 ByVal Index As Integer, _
                                 ByVal byteValue As String, _
                                 Optional ByVal txtlength As Integer = 0, _
                                 Optional ByVal paramLength As Integer = 0)

        Dim Label As New Label
        Dim LabelUnit As New Label
        Dim Textbox As New TextBox

        'Label altinda degiskenleri tanimla
        With Textbox
            ' The tests run in order and the first match wins: "@" beats any "PC" test, and "PC"
            ' with ":TEL" or ":SITE" keeps byteValue unformatted. A title with "PC" and "TEL" but
            ' no ":TEL" matches none of the PC branches and gets the plain "txt" prefix.
            If title.Contains("@") Then
                .Name = "txtcalsaat" & controlName & Index
                .Text = formatDataValue(byteValue, typeData)
            ElseIf title.Contains("PC") And title.Contains(":TEL") Then
                .Name = "txtTELPC" & controlName & Index
                .Text = byteValue
            ElseIf title.Contains("PC") And title.Contains(":SITE") Then
                .Name = "txtPC" & controlName & Index
                .Text = byteValue
            ElseIf title.Contains("PC") And Not title.Contains("TEL") Then
                .Name = "txtPC" & controlName & Index
                .Text = formatDataValue(byteValue, typeData)
            Else
                .Name = "txt" & controlName & Index
                .Text = formatDataValue(byteValue, typeData)
            End If

            .Left = xPosition
            ' Rows wrap every 25 indexes, so Index 27 lands at (27 Mod 25)*22+10 = 54, the same
            ' height as Index 2; the caller's xPosition keeps such rows apart.
            .Top = ((Index Mod 25) * 22) + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 40
            .TextAlign = HorizontalAlignment.Right

            ' The limit lookup gets the box's Name, so it has to run after the name branch above
            ' has set it.
            If title.Contains("PC") Then
                getLimitsOnlyPC(controlName, .Name, Index, typeData)

            Else
                getLimits(controlName, .Name, Index, typeData)
            End If

            AddHandler .Leave, AddressOf textChanges

            ' The default width of 40 is replaced, and a length limit applied, only when both
            ' optional lengths are positive; with txtlength 20 the box becomes 100 wide.
            If txtlength > 0 And paramLength > 0 Then
                .Width = 80 + txtlength
                .MaxLength = paramLength

            End If

            ' The box starts disabled and only the controlNames "pgm", "con" and "op_mode" can
            ' enable it through their flags; any other controlName leaves it read-only.
            .Enabled = False
            .Visible = True
            If controlName = "pgm" Then
                .Enabled = showPGMParam
            ElseIf controlName = "con" Then
                .Enabled = showFactoryParam
            ElseIf controlName = "op_mode" Then
                .Enabled = showOperatingParam
            End If
            .BringToFront()
        End With

        With Label
            .AutoSize = True
            .Visible = True
            .Text = title
            .Left = xPosition - 175
            ' The caption sits 175 pixels left of the box and is centred vertically on it.
            .Top = Textbox.Top + (Textbox.Height - Label.Height) / 2
            .Font = Textbox.Font
            .BringToFront()
        End With

        With LabelUnit
            .AutoSize = True
            .Visible = True
            If title.Contains("PC") Then
                ' Chooses the unit list by the same "PC" test that chose the limit lookup, so a PC
                ' row reads its unit from programUnitsOnlyPC.
                .Text = programUnitsOnlyPC(Index)
            Else
                .Text = programUnits(Index)
            End If

            .Left = Textbox.Left + Textbox.Width + 5
            .Top = Label.Top
            .Font = Textbox.Font
            .BringToFront()
        End With

        ' For bar and volt values the already formatted text is reformatted with one decimal
        ' digit, so a value of 12 is shown as 12 with one place after the decimal separator.
        If LabelUnit.Text = "bar" Or LabelUnit.Text = "V" Then
            Textbox.Text = FormatNumber(Textbox.Text, 1)
        End If


        ' The box is added before its labels; all three go to the same page.
        TabControl1.TabPages(ownerTabIndex).Controls.Add(Textbox)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(Label)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(LabelUnit)
    End Sub

    ''' <summary>
    ''' Adds one sensor row: a value box with a caption on its left, a heading centred above it and
    ''' a unit label on its right, enabled by showSensorParam.
    ''' </summary>
    Private Sub createTabControlSensor(ByVal controlName As String, _
                                       ByVal title As String, _
                                       ByVal label_title As String, _
                                       ByVal typeData As String, _
                                       ByVal unit As String, _
                                       ByVal ownerTabIndex As Integer, _
                                       ByVal xPosition As Integer, _
                                       ByVal Index As Integer, _
                                       ByVal strValue As String, _
                                       Optional ByVal Only As String = "")


        Dim Label As New Label
        Dim LabelTitle As Label
        Dim LabelUnit As New Label
        Dim Textbox As New TextBox

        ' All sensor rows are shifted 40 pixels to the right of the position the caller gives.
        xPosition = xPosition + 40

        'Label altinda degiskenleri tanimla
        With Textbox
            .Name = "txt" & controlName & Index
            ' strValue is trimmed and cut down to a whole number with Int, which rounds down,
            ' before formatting; " 12.7 " becomes 12.
            .Text = formatDataValue(VB.Int(Trim(strValue)), typeData)
            .Left = xPosition
            ' Sensor indexes are laid out from 131 in groups of six rows: Index 131 gives 32,
            ' Index 136 gives 5*22+32 = 142, and Index 137 returns to 32.
            .Top = ((Index - 131) Mod 6) * 22 + 32
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 40
            .TextAlign = HorizontalAlignment.Right
            AddHandler .Leave, AddressOf textChanges
            .Visible = True
            .Enabled = showSensorParam
            .BringToFront()
        End With

        With Label
            .AutoSize = True
            .Visible = True

            .Text = title
            .Left = xPosition - 108
            ' With no caption text the label is placed at the box's own left edge instead of 108
            ' pixels to its left.
            If title = "" Then
                .Left = xPosition
            End If

            .Top = Textbox.Top + (Textbox.Height - Label.Height) / 2
            .Font = Textbox.Font
            .BringToFront()
        End With

        LabelTitle = New Label
        With LabelTitle
            .AutoSize = True
            .Visible = True

            .Text = label_title
            ' The heading is centred on the box using its width at this point and placed 20 pixels
            ' above the box.
            .Left = Textbox.Left + (Textbox.Width / 2) - (.Width / 2)

            .Top = Textbox.Top - 20
            .Font = Textbox.Font
            .BringToFront()
        End With

        With LabelUnit
            .AutoSize = True
            .Visible = True

            .Text = unit
            .Left = Textbox.Left + Textbox.Width + 5
            .Top = Label.Top
            .Font = Textbox.Font
            .BringToFront()
        End With


        TabControl1.TabPages(ownerTabIndex).Controls.Add(Textbox)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(Label)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(LabelTitle)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(LabelUnit)

    End Sub

    ''' <summary>
    ''' Adds one input-definition row: the description and title labels, six drop-down lists that
    ''' each show a field of the indef byte, and a pin label. All six lists are enabled by
    ''' showInputRelayParam.
    ''' </summary>
    Private Sub createTabControlInDef(ByVal controlName As String, _
                                       ByVal title As String, _
                                       ByVal ownerTabIndex As Integer, _
                                       ByVal xPosition As Integer, _
                                       ByVal Index As Integer, _
                                       ByVal indef As Byte, _
                                       ByVal description As String)


        Dim Label As New Label
        Dim TextBox As New TextBox
        Dim ComboBox As New ComboBox
        Dim X As String
        Dim A() As Byte
        Dim i As Integer
        Dim outval As Byte

        ReDim A(7)
        ' Eight zeros are put in front and the last eight characters kept, so a short result is
        ' padded and a longer one keeps only its last eight.
        X = "00000000" & cBIN(indef)
        X = X.Substring(Len(X) - 8, 8)

        ' The digits are read right to left, so A(0) takes the rightmost character. For 00101101
        ' this gives A(0)=1, A(1)=0, A(2)=1, A(3)=1, A(4)=0, A(5)=1, A(6)=0, A(7)=0.
        For i = 0 To 7
            A(i) = CByte(X.Substring(7 - i, 1))
        Next

        'LABEL ALINDI3441
        With Label
            .AutoSize = True
            .Visible = True

            ' The description "RECTIFIER FAIL" is always displayed as "FUEL LEVEL SW."; every
            ' other description is shown unchanged.
            If description = "RECTIFIER FAIL" Then
                .Text = "FUEL LEVEL SW."
            Else
                .Text = description
            End If

            .Left = xPosition
            ' Rows here do not wrap: each Index moves the row down 22 pixels, starting at 10.
            .Top = Index * 22 + 10
            ' TextBox is never placed on the page; it is only a source for the default font of the
            ' labels.
            .Font = TextBox.Font
            .BringToFront()
        End With

        TabControl1.TabPages(ownerTabIndex).Controls.Add(Label)
        Label = Nothing

        'Label altinda degiskenleri tanimla
        Label = New Label

        With Label
            .AutoSize = True
            .Visible = True

            .Text = title
            .Left = xPosition - 65
            .Top = Index * 22 + 10
            .Font = TextBox.Font
            .BringToFront()
        End With

        TabControl1.TabPages(ownerTabIndex).Controls.Add(Label)
        ComboBox = Nothing

        ComboBox = New ComboBox

        'TextBox altinda degiskenleri tanimla
        With ComboBox
            ' List names end in a one-digit suffix from 1 to 6, and the pin label uses 7, so the
            ' last character of a name identifies the field within the row.
            .Name = "cmb" & controlName & Index & 1
            .Left = xPosition + 140
            .Top = Index * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 90
            .Items.Add(LangBufferHash("createTabControlInDef_cmb0"))
            .Items.Add(LangBufferHash("createTabControlInDef_cmb1"))
            .Items.Add(LangBufferHash("createTabControlInDef_cmb2"))
            .Items.Add(LangBufferHash("createTabControlInDef_cmb3"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            ' Digits 1 and 0 are read as a two-digit binary number that selects one of four items;
            ' A(1)=1 and A(0)=0 give "10", which is index 2.
            outval = Convert.ToInt16(A(1) & A(0), 2)
            .SelectedIndex = outval
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
        End With

        TabControl1.TabPages(ownerTabIndex).Controls.Add(ComboBox)
        ComboBox = New ComboBox

        'TextBox altinda degiskenleri tanimla
        With ComboBox
            .Name = "cmb" & controlName & Index & 2
            .Left = xPosition + 235
            .Top = Index * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 125
            .Items.Add(LangBufferHash("createTabControlInDef_cmb1_0"))
            .Items.Add(LangBufferHash("createTabControlInDef_cmb1_1"))
            .Items.Add(LangBufferHash("createTabControlInDef_cmb1_2"))
            .Items.Add(LangBufferHash("createTabControlInDef_cmb1_3"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            ' Digits 3 and 2 select one of four items in the same way.
            .SelectedIndex = Convert.ToInt16(A(3) & A(2), 2)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
        End With

        TabControl1.TabPages(ownerTabIndex).Controls.Add(ComboBox)
        ComboBox = New ComboBox

        'TextBox altinda degiskenleri tanimla
        With ComboBox
            .Name = "cmb" & controlName & Index & 3
            .Left = xPosition + 365
            .Top = Index * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 100
            .Items.Add(LangBufferHash("createTabControlInDef_cmb2_0"))
            .Items.Add(LangBufferHash("createTabControlInDef_cmb2_1"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            ' Each of the remaining lists has two items, and its single digit selects one of them
            ' directly: digit 4 here, then digits 5, 6 and 7 in the lists that follow.
            .SelectedIndex = A(4)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
        End With

        TabControl1.TabPages(ownerTabIndex).Controls.Add(ComboBox)

        ComboBox = New ComboBox

        'TextBox altinda degiskenleri tanimla
        With ComboBox
            .Name = "cmb" & controlName & Index & 4
            .Left = xPosition + 470
            .Top = Index * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 50
            ' Digit 5 chooses between NO and NC; these items are fixed text and are not looked up
            ' in LangBufferHash.
            .Items.Add("0:NO")
            .Items.Add("1:NC")
            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = A(5)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
        End With

        TabControl1.TabPages(ownerTabIndex).Controls.Add(ComboBox)

        ComboBox = New ComboBox

        'TextBox altinda degiskenleri tanimla
        With ComboBox
            .Name = "cmb" & controlName & Index & 5
            .Left = xPosition + 525
            .Top = Index * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 70
            .Items.Add(LangBufferHash("createTabControlInDef_cmb3_0"))
            .Items.Add(LangBufferHash("createTabControlInDef_cmb3_1"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = A(6)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
        End With

        TabControl1.TabPages(ownerTabIndex).Controls.Add(ComboBox)

        ComboBox = Nothing

        ComboBox = New ComboBox

        'TextBox altinda degiskenleri tanimla
        With ComboBox
            .Name = "cmb" & controlName & Index & 6
            .Left = xPosition + 600
            .Top = Index * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 60
            .Items.Add(LangBufferHash("createTabControlInDef_cmb4_0"))
            .Items.Add(LangBufferHash("createTabControlInDef_cmb4_1"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = A(7)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
        End With

        TabControl1.TabPages(ownerTabIndex).Controls.Add(ComboBox)

        'LABEL ALINDI3441
        Label = Nothing
        Label = New Label

        With Label
            .Name = "lbl" & controlName & Index & 7
            .Left = xPosition + 670
            ' The pin label sits 3 pixels lower than the rest of the row.
            .Top = (Index * 22) + 13
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            ' Only titles INPUT 01 to INPUT 05 get a pin, in reverse order from PIN 10 down to PIN
            ' 06; any other title leaves the label empty.
            Select Case title
                Case "INPUT 01"
                    .Text = "PIN 10"
                Case "INPUT 02"
                    .Text = "PIN 09"
                Case "INPUT 03"
                    .Text = "PIN 08"
                Case "INPUT 04"
                    .Text = "PIN 07"
                Case "INPUT 05"
                    .Text = "PIN 06"
            End Select
            .Visible = True
            .BringToFront()
        End With

        TabControl1.TabPages(ownerTabIndex).Controls.Add(Label)
    End Sub

End Class
