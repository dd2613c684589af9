' Builds a parameter editor's controls at run time, placing each labelled text box, numeric box or
' combo box on the TabControl1 page chosen by ownerTabIndex. Each builder computes positions from
' Index on a fixed row grid and names controls from controlName and Index so they can be found
' again by name. Raw device values are scaled for display through formatDataValue and dataScale,
' and formatDataValueReverse divides them back. Whether a control is enabled depends on the show
' flags that checkPassword sets, and the relay and PC lists come from getParameters, so both must
' run before the builders that read them.
Imports System.IO.Ports
Imports System.ComponentModel
Partial Public Class frmParameters309
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every builder adds its controls to TabControl1.TabPages(ownerTabIndex), so ownerTabIndex
    ''' must be an existing page index or the Add call throws.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl


    ' this function creates control array for only input relay which has def  0 to 1023
    Private Sub createTabControlInDef(ByVal controlName As String, ByVal title As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal indef_547 As Byte, ByVal description As String, ByVal indef As Byte)

        ' Holds the eight bits of indef, least significant first, so byteArray(0) is bit 0 and
        ' byteArray(7) is bit 7.
        Dim byteArray(7) As Byte
        Dim lblTitle As New Label
        Dim cmbCtrl As New ComboBox
        Dim txtName As New TextBox


        Dim strBin As String

        strBin = modFunctions.cBin(indef)
        ' Left-pads the binary text to eight characters by prefixing eight zeros and keeping the
        ' last eight, so "101" becomes "00000101"; longer text keeps only its rightmost eight
        ' characters.
        strBin = Mid("00000000" + strBin, Len("00000000" + strBin) - 7, 8)
        ' 8 defa dönüyir
        Dim i As Integer
        i = 0
        While i < 8
            ' Reads characters from right to left: for "00000101", i = 0 takes the last character,
            ' so byteArray(0) = 1, byteArray(1) = 0, byteArray(2) = 1 and the rest are 0.
            byteArray(i) = CByte(Mid(strBin, 8 - i, 1))
            i = i + 1
        End While

        Dim txtArray() As String
        ' The descriptions for the first combo come from one comma-separated language string; each
        ' piece becomes one item.
        txtArray = Split(LangBufferHash("strParamIndefDesc547"), ",")

        ' -------------------------------------------------------------------------
        '  This is the first combo box

        With cmbCtrl
            .Name = "cmb" & controlName & Index & "1"
            .Left = xPosition
            .Top = Index * 22 + 10
            .Font = New Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 160
            .DropDownStyle = ComboBoxStyle.DropDownList

            Dim indefVal As Integer = 0
            ' The loop stops at UBound - 1, so the last piece of the split string is not added:
            ' five comma-separated pieces give four items, numbered "0:" to "3:".
            For i = indefVal To UBound(txtArray) - 1
                cmbCtrl.Items.Add(CStr(i) & ":" & txtArray(i))
            Next

            ' indef_547 must be below the item count, because ComboBox throws
            ' ArgumentOutOfRangeException for a larger SelectedIndex.
            .SelectedIndex = indef_547

            .Visible = True
            ' All seven combos in this row follow showInputRelayParam, which checkPassword sets to
            ' True.
            .Enabled = showInputRelayParam
            .BringToFront()
            .Font = New Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
        End With

        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmbCtrl)

        ' The description label shares the first combo's Left and Top and is added after it.
        With lblTitle
            .AutoSize = True
            .Visible = True
            .Text = description
            .Left = xPosition
            .Top = Index * 22 + 10
            ' txtName is never added to a page; it only supplies a default font for the labels.
            .Font = txtName.Font
            .BringToFront()
        End With

        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblTitle)

        lblTitle = Nothing
        lblTitle = New Label

        With lblTitle
            .AutoSize = True
            .Visible = True
            .Text = title
            ' The row title sits 60 px left of the first combo and 5 px lower. With 22 px per row,
            ' Index 3 puts the combos at Top 76 and this title at 81.
            .Left = xPosition - 60
            .Top = Index * 22 + 10 + 5
            .Font = txtName.Font
            .BringToFront()
        End With

        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblTitle)

        cmbCtrl = Nothing
        cmbCtrl = New ComboBox

        ' -------------------------------------------------------------------------
        '  This is the second combo box
        With cmbCtrl
            .Name = "cmb" & controlName & Index & "1"
            ' The columns leave a 5 px gap after each box: 0 + 160 gives 165, 165 + 75 gives 245,
            ' 245 + 115 gives 365, then 470, 525, 600 and the pin label at 670.
            .Left = xPosition + 165
            .Top = Index * 22 + 10
            .Font = New Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 75

            cmbCtrl.Items.Add(LangBufferHash("createTabControlInDef_cmb0"))
            cmbCtrl.Items.Add(LangBufferHash("createTabControlInDef_cmb1"))
            cmbCtrl.Items.Add(LangBufferHash("createTabControlInDef_cmb2"))
            cmbCtrl.Items.Add(LangBufferHash("createTabControlInDef_cmb3"))

            .DropDownStyle = ComboBoxStyle.DropDownList

            ' Bits 1 and 0 form a two-bit number from 0 to 3 that picks one of the four items:
            ' byteArray(1) = 1 and byteArray(0) = 0 give "10", which is 2.
            Dim idx As Byte = Convert.ToInt16(CStr(byteArray(1)) & CStr(byteArray(0)), 2)

            .SelectedIndex = idx

            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
            .Font = New Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)

        End With

        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmbCtrl)

        ' -------------------------------------------------------------------------
        ' This is the third combo box
        cmbCtrl = New ComboBox
        With cmbCtrl
            .Name = "cmb" & controlName & Index & "2"
            .Left = xPosition + 245
            .Top = Index * 22 + 10
            .Font = New Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 115

            cmbCtrl.Items.Add(LangBufferHash("createTabControlInDef_cmb1_0"))
            cmbCtrl.Items.Add(LangBufferHash("createTabControlInDef_cmb1_1"))
            cmbCtrl.Items.Add(LangBufferHash("createTabControlInDef_cmb1_2"))
            cmbCtrl.Items.Add(LangBufferHash("createTabControlInDef_cmb1_3"))
            .DropDownStyle = ComboBoxStyle.DropDownList

            ' Bits 3 and 2 select the third combo's item the same way, so 1 and 1 give "11", which
            ' is 3.
            .SelectedIndex = Convert.ToInt16(CStr(byteArray(3)) & CStr(byteArray(2)), 2)

            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
            .Font = New Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
        End With

        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmbCtrl)

        ' -------------------------------------------------------------------------
        ' This is the fourth combo box
        cmbCtrl = New ComboBox

        With cmbCtrl
            .Name = "cmb" & controlName & Index & "3"
            .Left = xPosition + 365
            .Top = Index * 22 + 10
            .Font = New Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 100

            cmbCtrl.Items.Add(LangBufferHash("createTabControlInDef_cmb2_0"))
            cmbCtrl.Items.Add(LangBufferHash("createTabControlInDef_cmb2_1"))

            .DropDownStyle = ComboBoxStyle.DropDownList
            ' Bit 4 alone picks one of the two items.
            .SelectedIndex = byteArray(4)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
            .Font = New Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
        End With

        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmbCtrl)

        ' -------------------------------------------------------------------------
        ' This is the fifth combo box
        cmbCtrl = New ComboBox

        With cmbCtrl
            .Name = "cmb" & controlName & Index & "4"
            .Left = xPosition + 470
            .Top = Index * 22 + 10
            .Font = New Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 50

            .Items.Add("0:NO")
            .Items.Add("1:NC")
            .DropDownStyle = ComboBoxStyle.DropDownList
            ' Bit 5 picks the contact type: 0 shows "0:NO", 1 shows "1:NC".
            .SelectedIndex = byteArray(5)

            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
            .Font = New Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
        End With

        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmbCtrl)

        ' -------------------------------------------------------------------------
        ' This is the sixth combo box
        cmbCtrl = New ComboBox

        With cmbCtrl
            .Name = "cmb" & controlName & Index & "5"
            .Left = xPosition + 525
            .Top = Index * 22 + 10
            .Font = New Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 70

            cmbCtrl.Items.Add(LangBufferHash("createTabControlInDef_cmb3_0"))
            cmbCtrl.Items.Add(LangBufferHash("createTabControlInDef_cmb3_1"))

            .DropDownStyle = ComboBoxStyle.DropDownList
            ' Bit 6 picks one of the two items.
            .SelectedIndex = byteArray(6)

            .Visible = True
            .Enabled = showInputRelayParam
            .Font = New Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .BringToFront()
        End With

        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmbCtrl)

        ' -------------------------------------------------------------------------
        ' This is the seventh combo box

        cmbCtrl = Nothing
        cmbCtrl = New ComboBox

        With cmbCtrl
            .Name = "cmb" & controlName & Index & "6"
            .Left = xPosition + 600
            .Top = Index * 22 + 10
            .Font = New Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 60

            cmbCtrl.Items.Add(LangBufferHash("createTabControlInDef_cmb4_0"))
            cmbCtrl.Items.Add(LangBufferHash("createTabControlInDef_cmb4_1"))

            .DropDownStyle = ComboBoxStyle.DropDownList
            ' Bit 7, the highest bit of indef, picks one of the two items.
            .SelectedIndex = byteArray(7)

            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
            .Font = New Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
        End With

        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmbCtrl)

        lblTitle = Nothing
        lblTitle = New Label

        With lblTitle
            .Name = "lbl" & controlName & Index & "7"
            .Left = xPosition + 670
            ' The pin label sits 3 px lower than the combos, which start at Index * 22 + 10.
            .Top = Index * 22 + 13
            .Font = txtName.Font

            ' Only the seven listed titles, each in either of two language forms, get a pin text;
            ' any other title leaves this label empty.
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

        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblTitle)
    End Sub
    ' Create tabControl for all Relay Definition parameters
    Private Sub createTabControlRelDef(ByVal controlName As String, ByVal title As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal relValue As Integer)
        Dim lblCtrl As New Label
        Dim cmbCtrl As New ComboBox
        Dim txtName As New TextBox
        ' j is never assigned before the loop, so it starts at the Integer default of 0 and the
        ' first item is numbered "000".
        Dim i, j As Integer

        Try
            ' Combo box

            With cmbCtrl
                .Name = "cmb" & controlName
                .Left = xPosition
                .Top = Index * 22 + 10
                .Font = New Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
                .Width = 185
                .DropDownStyle = ComboBoxStyle.DropDownList

                For i = LBound(relayDefinitions) To UBound(relayDefinitions)
                    ' Each item is a three-digit counter, a colon and the definition: j = 7 gives
                    ' "0007", and its last three characters make "007:". relayDefinitions is split
                    ' with an extra trailing comma, so the last item has an empty description.
                    cmbCtrl.Items.Add(("000" & CStr(j)).Substring(("000" & CStr(j)).Length - 3, 3) & ":" & relayDefinitions(i))
                    j = j + 1
                Next

                ' relValue is the zero-based item number. A value outside the list throws, and the
                ' Catch below handles it.
                .SelectedIndex = relValue

                .Visible = True
                .Enabled = showInputRelayParam
                .Font = New Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
                .BringToFront()
            End With

            TabControl1.TabPages(ownerTabIndex).Controls.Add(cmbCtrl)

            With lblCtrl
                .AutoSize = True
                .Visible = True
                .Text = title
                .Left = xPosition - 60
                ' Centres the title on the combo's height and then moves it 5 px down.
                .Top = cmbCtrl.Top + ((cmbCtrl.Height - lblCtrl.Height) / 2) + 5
                .Font = txtName.Font
                .BringToFront()
            End With

            TabControl1.TabPages(ownerTabIndex).Controls.Add(lblCtrl)
        Catch ex As Exception
            ' Any failure, such as relayDefinitions not yet being loaded or relValue being out of
            ' range, shows a localized message instead of throwing. Controls already added stay on
            ' the page.
            MsgBox(LangBufferHash("createTabControlRelDef_ex"), MsgBoxStyle.Critical)
        End Try

    End Sub
    ''' <summary>
    ''' Shows a read-only counter as three labels (value, title and unit), with rows 14 px apart
    ''' instead of the 22 px used by editable rows.
    ''' </summary>
    Private Sub createTabControlCounters(ByVal ownerTabIndex As Integer, ByVal controlName As String, ByVal title As String, ByVal value As String, ByVal index As Integer, ByVal xPosition As Integer, ByVal unit As String)

        Dim lblCtrl As New Label
        Dim lblUnit As New Label
        Dim lblName As New Label

        With lblName
            ' The value is shown in a Label, even though its name starts with "txt" like the text
            ' boxes made elsewhere.
            .Name = "txt" & controlName & index
            .Text = value
            .AutoSize = True
            .Left = xPosition
            .Top = index * 14 + 10
            .Font = New Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
        End With

        With lblCtrl
            .AutoSize = True
            .Visible = True
            .Text = title.Trim
            ' The title is placed 150 px left of the value and vertically centred on it.
            .Left = xPosition - 150
            .Top = lblName.Top + ((lblName.Height - lblCtrl.Height) / 2)
            .Font = lblName.Font
            .BringToFront()
            .AutoSize = True
        End With

        With lblUnit
            .AutoSize = True
            .Visible = True
            .Text = unit

            ' The unit starts 5 px past the value label's current width.
            .Left = lblName.Left + lblName.Width + 5
            .Top = lblCtrl.Top
            .Font = lblName.Font
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblName)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblCtrl)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblUnit)

    End Sub

    ''' <summary>
    ''' value encodes a time of day in ten-minute steps: value \ 6 picks the hour and value Mod 6
    ''' picks the minutes. For example, 75 gives hour item 11 ("12") and minute item 3 ("30"), so
    ''' 12:30.
    ''' </summary>
    Private Sub createTabControlWorkout(ByVal controlName As String, ByVal title As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal value As Integer, ByVal day_of_week As Byte)
        Dim lblCtrl As New Label
        Dim cmbCtrl As New ComboBox
        Dim txtName As New TextBox
        cmbCtrl = New ComboBox
        Dim strHour As String
        Dim strMin As String
        Dim strDayOfWeek As String()
        Dim k As Integer

        With cmbCtrl
            .Name = "cmb" & controlName & Index & "2"
            .Left = xPosition + 85
            ' Workout rows use (Index + 1), so they start one 22 px row lower than rows built from
            ' the same Index elsewhere.
            .Top = (Index + 1) * 22 + 10
            .Font = New Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 45
            .Enabled = showWeeklySchedule

            .Font = New Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            ' The hour list runs "01" to "24", so item n shows hour n + 1. This is why the
            ' selection below subtracts 1.
            For k = 1 To 24
                strHour = "00" & k
                cmbCtrl.Items.Add(strHour.Substring(strHour.Length - 2))
            Next
            .DropDownStyle = ComboBoxStyle.DropDownList
            ' If value \ 6 - 1 is above 23 (value 150 or more), no hour is selected. A value below
            ' 6 gives -1, which ComboBox accepts as no selection.
            If ((value \ 6) - 1) <= 23 Then
                .SelectedIndex = (value \ 6) - 1
            End If
            .Visible = True
            .BringToFront()
        End With

        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmbCtrl)

        cmbCtrl = New ComboBox
        With cmbCtrl
            .Name = "cmb" & controlName & Index & "2"
            .Left = xPosition + 130
            .Top = (Index + 1) * 22 + 10
            .Font = New Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 45
            .Enabled = showWeeklySchedule
            ' The minute list holds "00", "10", "20", "30", "40" and "50", six items matching
            ' value Mod 6.
            For k = 0 To 50 Step 10
                strMin = "00" & k
                cmbCtrl.Items.Add(strMin.Substring(strMin.Length - 2))
            Next
            .Font = New Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = value Mod 6
            .Visible = True
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmbCtrl)

        ' The day names come from one comma-separated resource string. day_of_week indexes it
        ' directly, so an index past the last name throws IndexOutOfRangeException here, because
        ' nothing catches it.
        strDayOfWeek = Split(LocRM.GetString("strParamDaysArray"), ",")
        ' Create specific day
        With lblCtrl
            .AutoSize = True
            .Visible = True
            .Text = strDayOfWeek(day_of_week)
            .Left = xPosition
            ' The day label is vertically centred on the minute combo, which is the last combo
            ' created.
            .Top = cmbCtrl.Top + ((cmbCtrl.Height - lblCtrl.Height) / 2)
            .Font = New Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblCtrl)


        lblCtrl = Nothing
        lblCtrl = New Label
        ' Create label 
        With lblCtrl
            .AutoSize = True
            .Visible = True
            .Text = title

            ' The row title sits 45 px left of the day label.
            .Left = xPosition - 45
            .Top = cmbCtrl.Top + ((cmbCtrl.Height - lblCtrl.Height) / 2)
            .Font = New Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblCtrl)

    End Sub
    ''' <summary>
    ''' Builds a NumericUpDown with its title and unit. It starts with Maximum 1 and disabled, and
    ''' createTabControlNumUpDown later finds it by its name to widen the range.
    ''' </summary>
    Private Sub createTabControlNumeric(ByVal controlName As String, ByVal title As String, ByVal unit As String, ByVal typeData As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal byteValue As String, Optional ByVal txtlength As Integer = 0, Optional ByVal paramLength As Integer = 0)
        Dim lblCtrl As New Label
        Dim lblunit As New Label
        Dim nbrUpDown As New NumericUpDown

        With nbrUpDown
            .Name = "nbrUpDown" & controlName & Index
            ' The box shows the raw byteValue scaled by typeData, rounded to one decimal.
            .Text = formatDataValue(byteValue, typeData)
            .Left = xPosition - 5
            ' Rows wrap every 25 indexes and sit 5 px lower than createTabControl's text boxes, so
            ' Index 27 uses row 2 at Top 59.
            .Top = (Index Mod 25) * 22 + 15
            .Font = New Drawing.Font("Arial", 12, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 55

            .TextAlign = HorizontalAlignment.Right
            .Maximum = 1
            .Enabled = False
            .Visible = True

            ' Names containing "pgm" follow showPGMParam, "con" and "op_mode" must match exactly,
            ' and names containing "modem" or matching no rule stay disabled.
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

            ' apply text center
            .Top = nbrUpDown.Top + ((nbrUpDown.Height - lblCtrl.Height) / 2) + 5

            .Font = New Drawing.Font("Arial", 10, FontStyle.Bold, GraphicsUnit.Pixel)
            .ForeColor = Color.Black
            .BringToFront()
        End With

        With lblunit
            .AutoSize = True
            .Visible = True

            ' Titles containing "PC" take their unit from programUnitsOnlyPC by Index, so Index
            ' must lie inside that list. For other titles, only pages 0 to 2 show the passed unit
            ' and later pages leave it empty.
            If title.Contains("PC") Then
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
            ' The unit label is 5 px below the title's Top, which was already moved 5 px down from
            ' centre.
            .Top = lblCtrl.Top + 5
            .Font = nbrUpDown.Font
            .BringToFront()
        End With
        ' Bar and volt values are reformatted with exactly one decimal place.
        If lblunit.Text = "bar" Or lblunit.Text = "V" Then
            nbrUpDown.Text = FormatNumber(nbrUpDown.Text, 1)
        End If
        TabControl1.TabPages(ownerTabIndex).Controls.Add(nbrUpDown)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblCtrl)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblunit)

    End Sub

    ''' <summary>
    ''' Fills the form's relay, program, program-type and unit lists from language strings.
    ''' createTabControlRelDef and the PC-titled boxes index these lists, so this must run first.
    ''' </summary>
    Private Sub getParameters()
        ' Each list keeps one empty slot after its last item, as the sibling windows load them.
        relayDefinitions = Split(LangBufferHash("reldef_309") & ",", ",")
        programsOnlyPC = Split(LangBufferHash("programs_OnlyPC_309") & ",", ",")
        programTypesOnlyPC = Split(LangBufferHash("programtypesOnlyPCStr_309") & ",", ",")
        programUnitsOnlyPC = Split(LangBufferHash("units_OnlyPC_309") & ",", ",")
    End Sub

    Private Sub checkPassword()
        ' Every show flag is set to True, so each builder enables its controls. Modem numeric
        ' boxes still stay disabled, and sensor boxes also depend on insideVersionSelect.
        showPGMParam = True
        showFactoryParam = True
        showStringParam = True
        showSensorParam = True
        showOperatingParam = True
        showInputRelayParam = True
        showWeeklySchedule = True
    End Sub

    ''' <summary>
    ''' Clamps currentValue into the "lowxhigh_dataType" range of limitValue; Nothing leaves it as it is.
    ''' </summary>
    Private Function assignLimits(ByVal limitValue As String, ByVal currentValue As String) As String
        ' InStr gives the 1-based position of "_", so pos - 1 is the number of characters before
        ' it.
        Dim pos As Integer = InStr(limitValue, "_")
        Dim minLimit, maxLimit As Integer
        If IsNothing(limitValue) Then Return currentValue
        Try
            If pos > 0 Then
                ' With limitValue "0Ax64_x0.5", pos is 6, the text before "_" is "0Ax64" and the
                ' limits read as hex 0A and 64, which are 10 and 100.
                Dim limits() As String = Split(limitValue.Substring(0, pos - 1), "x")
                ' Each limit is scaled by the type after "_": with "x0.5", 10 and 100 become 5 and
                ' 50. Storing them in Integer rounds any fractional bound to a whole number.
                minLimit = formatDataValue(CInt(CDbl("&H" & limits(0))), limitValue.Substring(pos))
                maxLimit = formatDataValue(CInt(CDbl("&H" & limits(1))), limitValue.Substring(pos))
            End If
            ' currentValue is compared as a number, so "70" against the bounds 5 and 50 returns
            ' 50. Non-numeric text throws, and the Catch turns that into 0.
            If currentValue < minLimit Then Return minLimit
            If currentValue > maxLimit Then Return maxLimit
            Return currentValue
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' A createTabControlNumeric box for a whole scaled range: up to 255 steps of the data type.
    ''' </summary>
    Private Sub createTabControlNumUpDown(ByVal controlName As String, ByVal title As String, ByVal unit As String, ByVal typeData As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal byteValue As String, Optional ByVal txtlength As Integer = 0, Optional ByVal paramLength As Integer = 0)
        ' Creates the box first, then looks it up on the same page by the name
        ' createTabControlNumeric gave it, "nbrUpDown" & controlName & Index.
        createTabControlNumeric(controlName, title, unit, typeData, ownerTabIndex, xPosition, Index, byteValue, txtlength, paramLength)
        With CType(TabControl1.TabPages(ownerTabIndex).Controls("nbrUpDown" & controlName & Index), NumericUpDown)
            ' Maximum is widened to 255 scaled steps, for example 127.5 for "x0.5". Value must be
            ' set after this, because NumericUpDown rejects a Value above Maximum.
            .Maximum = formatDataValue(255, typeData)
            .DecimalPlaces = 1
            ' The raw value is scaled again for Value. With "x0.5", byteValue "40" gives 20.0. A
            ' scaled value outside 0 to Maximum throws ArgumentOutOfRangeException.
            .Value = formatDataValue(byteValue, typeData)
        End With
    End Sub

    ''' <summary>
    ''' As createTabControlNumUpDown, but the arrows step by the data type's scale (0.5 for "x0.5").
    ''' </summary>
    Private Sub createTabControlNumericDynIncrement(ByVal controlName As String, ByVal title As String, ByVal unit As String, ByVal typeData As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal byteValue As String, Optional ByVal txtlength As Integer = 0, Optional ByVal paramLength As Integer = 0)
        createTabControlNumUpDown(controlName, title, unit, typeData, ownerTabIndex, xPosition, Index, byteValue, txtlength, paramLength)
        ' The box is located by the same name after createTabControlNumUpDown has built it. With
        ' "x10", each arrow click changes the value by 10.
        CType(TabControl1.TabPages(ownerTabIndex).Controls("nbrUpDown" & controlName & Index), NumericUpDown).Increment = formatDataValue(1, typeData)
    End Sub

    Private Sub createTabControl(ByVal controlName As String, ByVal title As String, ByVal unit As String, ByVal typeData As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal byteValue As String, Optional ByVal txtlength As Integer = 0, Optional ByVal paramLength As Integer = 0)
        Dim lblTitle As New Label
        Dim lblUnit As New Label
        Dim TxtBox As New TextBox
        With TxtBox
            ' "@" wins over everything; PC and TEL titles keep their text or take the PC limits.
            If title.Contains("@") Then
                ' Titles containing "@" get the "txtcalsaat" prefix and a scaled value.
                .Name = "txtcalsaat" & controlName & Index
                .Text = formatDataValue(byteValue, typeData)
            ElseIf title.Contains("PC") And title.Contains(":TEL") Then
                .Name = "txtTELPC" & controlName & Index
                ' PC telephone fields keep byteValue as text, unscaled.
                .Text = byteValue
            ElseIf title.Contains("SITE") Or title.Contains("TEL NO") Then
                .Name = "txtPC" & controlName & Index
                .Text = byteValue
            ElseIf title.Contains("PC") Then
                .Name = "txtPC" & controlName & Index
                .Text = formatDataValue(byteValue, typeData)
            Else
                .Name = "txt" & controlName & Index
                ' Ordinary fields show the scaled value in a 45 px box. The other branches keep
                ' the default TextBox width unless the length arguments set one.
                .Text = formatDataValue(byteValue, typeData).ToString
                .Width = 45
            End If
            .Left = xPosition - 5
            ' Boxes wrap every 25 indexes into one column, 22 px per row.
            .Top = (Index Mod 25) * 22 + 10
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            ' Every text box built here calls valueChanged when focus leaves it, so edits are
            ' handled on leaving the field rather than on each keystroke.
            AddHandler .Leave, AddressOf valueChanged
            ' Both lengths must be positive to apply. The box then becomes 80 + txtlength px wide,
            ' which also overrides the 45 px width, and MaxLength limits the typed characters to
            ' paramLength.
            If txtlength > 0 And paramLength > 0 Then
                .Width = 80 + txtlength
                .MaxLength = paramLength
            End If
            ' Boxes start disabled. Only controlName values matching the pgm, con or op_mode rules
            ' below are enabled, through their show flags.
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
            ' Centres the title on the text box's height and moves it 5 px down, 175 px to the
            ' left of the box.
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
            ' The unit starts 5 px past the box's final width, so it moves along when txtlength
            ' widens the box.
            .Left = TxtBox.Left + TxtBox.Width + 5
            .Top = lblTitle.Top + 3
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Bold, GraphicsUnit.Pixel)
            .ForeColor = Color.DarkBlue
            .BringToFront()
        End With
        ' Bar and volt values are shown with one decimal, in the culture's decimal comma that the write reads back.
        If (lblUnit.Text = "bar" Or lblUnit.Text = "V") Then TxtBox.Text = FormatNumber(TxtBox.Text, 1)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(TxtBox)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblTitle)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblUnit)
    End Sub

    ''' <summary>
    ''' Builds one sensor value box with a row title, a header above and a unit, in the grid used
    ''' for sensor indexes.
    ''' </summary>
    Private Sub createTabControlSensor(ByVal controlName As String, ByVal title As String, ByVal label_title As String, ByVal typeData As String, ByVal unit As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal strValue As String, Optional ByVal Only As String = "")
        Dim label0 As New Label
        Dim lblUnit As New Label
        Dim label_title_Obj As New Label
        Dim txtBox As New TextBox
        ' Sensor boxes are shifted 40 px right of the given xPosition, and the row title and
        ' header are placed relative to this shifted position.
        xPosition = xPosition + 40
        With txtBox
            .Name = "txt" & controlName & Index
            ' Int converts the trimmed text to a number and rounds it down before scaling, so " 25
            ' " with "x0.1" shows 2.5. Text that is not a number throws here.
            .Text = formatDataValue(Int(Trim(strValue)), typeData)
            .Left = xPosition
            ' Sensor indexes start at 131 and wrap every 6 rows.
            .Top = ((Index - 131) Mod 6) * 22 + 32
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 40
            .TextAlign = HorizontalAlignment.Right
            AddHandler .Leave, AddressOf valueChanged
            .Visible = True
            ' The box is editable only when showSensorParam is True and insideVersionSelect is not
            ' 3.
            .Enabled = showSensorParam And insideVersionSelect <> 3
            .BringToFront()
        End With
        With label0
            .AutoSize = True
            .Visible = True
            .Text = title
            ' An empty title keeps the label at the box's x; otherwise the title starts 108 px to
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
            ' The header is centred over the box, 20 px above it.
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
            .Top = label0.Top
            .Font = txtBox.Font
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(txtBox)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(label0)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(label_title_Obj)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblUnit)
    End Sub

    Private Sub createTabControlSensor2(ByVal controlName As String, ByVal title As String, ByVal label_title As String, ByVal typeData As String, ByVal unit As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal strValue As String, Optional ByVal Only As String = "")
        Dim lblTitle As New Label
        Dim lbl_hdr As New Label
        Dim lblUnit As New Label
        Dim TxtBox As New TextBox
        xPosition = xPosition + 40
        With TxtBox
            .Name = "txt" & controlName & Index
            ' Same conversion as createTabControlSensor: the trimmed text is rounded down to a
            ' whole number and then scaled.
            .Text = formatDataValue(Int(Trim(strValue)), typeData)
            .Left = xPosition
            ' Same six-row grid as createTabControlSensor, drawn lower starting at Top 210.
            .Top = ((Index - 131) Mod 6) * 22 + 210
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 40
            .TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            AddHandler .Leave, AddressOf valueChanged
            .Visible = True
            .Enabled = showSensorParam And insideVersionSelect <> 3
            .BringToFront()
        End With
        With lblTitle
            .AutoSize = True
            .Visible = True
            .Text = title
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
            ' The header is centred over the box, shifted 30 px right and placed 40 px above it.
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
    ''' Scales a raw value by the factor named in dataType (unknown names use 1), rounded to one decimal.
    ''' </summary>
    Private Function formatDataValue(ByVal data As Integer, ByVal dataType As String) As Double
        ' FormatNumber returns text in the current culture, which is converted back to Double. For
        ' example, 25 with "x0.1" gives 2.5, and 7 with "x2" gives 14.
        Return FormatNumber(dataScale(dataType) * data, 1)
    End Function

    ''' <summary>
    ''' Undoes formatDataValue by dividing by the same scale: 2.5 with "x0.1" gives 25. dataScale
    ''' never returns 0, so the division cannot fail.
    ''' </summary>
    Private Function formatDataValueReverse(ByVal data As Double, ByVal dataType As String) As Double
        Return FormatNumber(data / dataScale(dataType), 1)
    End Function

    Private Function dataScale(ByVal dataType As String) As Double
        ' Type names must match exactly. Any other text, including an empty string, scales by 1.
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
