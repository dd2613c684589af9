' Builds the editing controls of the parameter tabs at run time and keeps typed values inside
' their limits. Each creator places a row of labels, text boxes or combo boxes on
' TabControl1.TabPages(ownerTabIndex), mostly 22 px apart, and most editors take their Enabled
' state from one of the show flags. getParameters must run before the creators, because they read
' the lists it splits, such as relayDefinitions, programUnitsOnlyPC and the programLimits arrays.
' createTabControl stores a limit text under each text box's name through getLimits or
' getLimitsOnlyPC. The Leave handler textChanges later looks that text up by the same name and
' clamps the entry through assignLimits, while dataScale supplies the display scaling used by
' formatDataValue.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Double
Imports System.Object

Partial Public Class frmParameters543
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every control built below is added to one of this control's pages, chosen by ownerTabIndex,
    ''' so that page must exist before a creator runs.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl

    ''' <summary>
    ''' Lays out one input-definition row: a condition list selected by indef_547, a description
    ''' label, a title label 65 px to the left, then six combo boxes whose selections are decoded
    ''' from the bits of indef. Bits 1..0 and bits 3..2 each pick one of four items, and bits 4, 5,
    ''' 6 and 7 each pick one of two. For example, indef 45 gives the text "00101101", so the
    ''' four-item boxes select 1 and 3 and the two-item boxes select 0, 1 (NC), 0 and 0. There is no
    ''' Try, so an out-of-range selection error reaches the caller.
    ''' </summary>
    Private Sub createTabControlInDef(ByVal controlName As String, ByVal title As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal indef_547 As Byte, ByVal description As String, ByVal indef As Byte)
        ' Creates control in the tab page
        Dim binArr(7) As Byte
        Dim binValueStr As String
        Dim j As Integer

        Dim strArrParam() As String

        Dim labelCondition As New Label
        Dim comboBoxCondition As New ComboBox
        Dim txtTitle As New TextBox

        ' The eight leading zeros make the text at least eight characters long, so taking its last
        ' eight always works. The loop then stores the rightmost character in binArr(0), so
        ' binArr(j) holds bit j, with Option Strict Off turning each "0" or "1" into a Byte.
        binValueStr = "00000000" + cBIN(indef) 'Convert decimal to binary 
        ' convert variable (8 bit) to string 
        binValueStr = binValueStr.Substring(Len(binValueStr) - 8, 8)
        ' parse  strin We want all 8 bits 
        For j = 0 To 7
            ' convert 0000 to  0 and so one ...
            binArr(j) = binValueStr.Substring(7 - j, 1)
        Next

        ' Each entry of this localized comma list is shown as its position, a colon and the text,
        ' so the item index equals the stored condition number.
        strArrParam = Split(LangBufferHash("strParamIndefDesc547"), ",")
        ' Condition
        ' DI stored by bytes
        ' Comboboxes still stores numeric values, to facilitate conversion to a byte variable ,  byte value to combo box value
        Dim combo_index As Byte

        With comboBoxCondition
            .Name = "cmb" & controlName & CStr(Index) & "1"
            .Left = xPosition
            ' Each row sits 22 px below the previous one, starting at 10 px: Index 3 puts the
            ' whole row at 76 px.
            .Top = Index * 22 + 10
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 160
        End With


        comboBoxCondition.DropDownStyle = ComboBoxStyle.DropDownList
        ' The last element of the split list is not shown. indef_547 must be below the number of
        ' items added, otherwise setting SelectedIndex throws.
        For j = 0 To UBound(strArrParam) - 1
            comboBoxCondition.Items.Add(CStr(j) & ":" & strArrParam(j))
        Next

        comboBoxCondition.SelectedIndex = indef_547
        comboBoxCondition.Visible = True

        ' All seven combo boxes of the row follow the same showInputRelayParam flag, so the row is
        ' either fully editable or fully read-only.
        comboBoxCondition.Enabled = showInputRelayParam
        comboBoxCondition.BringToFront()
        comboBoxCondition.Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(comboBoxCondition)
        ' Label Parameter description (index)
        With labelCondition
            .AutoSize = True
            .Visible = True
            .Text = description
            .Left = xPosition
            .Top = Index * 22 + 10
            ' txtTitle is never added to a page; it only lends its default font to the two labels.
            .Font = txtTitle.Font
            .BringToFront()

        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(labelCondition)
        ' The first label stays on the page; the variable is only reused for the title label.
        labelCondition = Nothing
        labelCondition = New Label

        With labelCondition
            '' Parameter description (title)
            .AutoSize = True
            .Visible = True
            .Text = title
            .Left = xPosition - 65
            .Top = Index * 22 + 10
            .Font = txtTitle.Font
            .BringToFront()

        End With


        TabControl1.TabPages(ownerTabIndex).Controls.Add(labelCondition)
        ' Condition
        comboBoxCondition = Nothing
        comboBoxCondition = New ComboBox

        With comboBoxCondition
            ' Parameter values
            .Name = "cmb" & controlName & CStr(Index) & "1"
            .Left = xPosition + 165
            .Top = Index * 22 + 10
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 75
            .Items.Add(LangBufferHash("createTabControlInDef_cmb0"))
            .Items.Add(LangBufferHash("createTabControlInDef_cmb1"))
            .Items.Add(LangBufferHash("createTabControlInDef_cmb2"))
            .Items.Add(LangBufferHash("createTabControlInDef_cmb3"))


            .DropDownStyle = ComboBoxStyle.DropDownList

            ' Bit 1 is the high digit and bit 0 the low one: binArr(1)=1 and binArr(0)=0 give
            ' "10", which is read in base 2 as 2 and selects the third item.
            combo_index = CByte(Convert.ToInt16(CStr(binArr(1)) & CStr(binArr(0)), 2))
            .SelectedIndex = combo_index
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()

            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
        End With

        TabControl1.TabPages(ownerTabIndex).Controls.Add(comboBoxCondition)

        ' Parameter AMB
        comboBoxCondition = New ComboBox
        With comboBoxCondition
            ' Parameter values
            .Name = "cmb" & controlName & CStr(Index) & "2"
            .Left = xPosition + 245
            .Top = Index * 22 + 10
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 115
            .Items.Add(LangBufferHash("createTabControlInDef_cmb1_0"))
            .Items.Add(LangBufferHash("createTabControlInDef_cmb1_1"))
            .Items.Add(LangBufferHash("createTabControlInDef_cmb1_2"))
            .Items.Add(LangBufferHash("createTabControlInDef_cmb1_3"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            ' Same two-bit decoding, here for bits 3 and 2, selecting one of the four localized
            ' items.
            .SelectedIndex = Convert.ToInt16(CStr(binArr(3)) & CStr(binArr(2)), 2)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(comboBoxCondition)
        ' Parameter Conditions
        comboBoxCondition = New ComboBox
        With comboBoxCondition
            ' Parameter values
            .Name = "cmb" & controlName & CStr(Index) & "3"
            .Left = xPosition + 365
            .Top = Index * 22 + 10
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 100
            .Items.Add(LangBufferHash("createTabControlInDef_cmb2_0"))
            .Items.Add(LangBufferHash("createTabControlInDef_cmb2_1"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            ' A single bit is 0 or 1, matching the two items directly; bits 5, 6 and 7 are used
            ' the same way in the boxes below.
            .SelectedIndex = binArr(4)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)

        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(comboBoxCondition)
        ' NO/NC
        comboBoxCondition = New ComboBox
        With comboBoxCondition
            ' Parameter values
            .Name = "cmb" & controlName & CStr(Index) & "4"
            .Left = xPosition + 470
            .Top = Index * 22 + 10
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 50
            ' These two items are fixed text rather than localized; bit 5 set selects "1:NC".
            .Items.Add("0:NO")
            .Items.Add("1:NC")
            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = binArr(5)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(comboBoxCondition)

        comboBoxCondition = New ComboBox
        ' days of the week
        With comboBoxCondition
            ' Parameter values
            .Name = "cmb" & controlName & CStr(Index) & "5"
            .Left = xPosition + 525
            .Top = Index * 22 + 10
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 70
            .Items.Add(LangBufferHash("createTabControlInDef_cmb3_0"))
            .Items.Add(LangBufferHash("createTabControlInDef_cmb3_1"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = binArr(6)
            .Visible = True
            .Enabled = showInputRelayParam
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(comboBoxCondition)
        comboBoxCondition = Nothing
        comboBoxCondition = New ComboBox
        ' PC of IO enable
        With comboBoxCondition
            ' Parameter values
            .Name = "cmb" & controlName & CStr(Index) & "6"
            .Left = xPosition + 600
            .Top = Index * 22 + 10
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 60
            .Items.Add(LangBufferHash("createTabControlInDef_cmb4_0"))
            .Items.Add(LangBufferHash("createTabControlInDef_cmb4_1"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = binArr(7)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(comboBoxCondition)

    End Sub
    ''' <summary>
    ''' Shows the relay definition for one output: a combo box listing every entry of
    ''' relayDefinitions, numbered from 000 in list order and selected by relValue, plus a title
    ''' label 65 px to the left, centered on it. When the list comes from getParameters, a comma is
    ''' appended before splitting, so the last item carries a number with empty text. Any exception,
    ''' such as a relValue beyond the list, shows a localized message. Because the page additions
    ''' come after the selection, neither control is added in that case.
    ''' </summary>
    Private Sub createTabControlRelDef(ByVal controlName As String, ByVal title As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal relValue As Integer)
        Dim i, idx As Integer

        Dim labelRelays As New Label
        Dim comboBoxCondition As New ComboBox
        Dim txtTitle As New TextBox

        Try
            With comboBoxCondition
                .Name = "cmb" & controlName
                .Left = xPosition
                .Top = Index * 22 + 10
                .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
                .Width = 185
                .DropDownStyle = ComboBoxStyle.DropDownList
                For i = LBound(relayDefinitions) To UBound(relayDefinitions)
                    ' idx starts at 0 and counts with i. The text is padded to three digits by
                    ' keeping the last three characters of "000" plus the number, so 7 becomes
                    ' "007" and 12 becomes "012".
                    .Items.Add(("000" & CStr(idx)).Substring(("000" & CStr(idx)).Length - 3, 3) & ":" & relayDefinitions(i))
                    idx = idx + 1
                Next i
                .SelectedIndex = relValue 'index

                .Visible = True
                .Enabled = showInputRelayParam
                .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
                .BringToFront()
            End With

            TabControl1.TabPages(ownerTabIndex).Controls.Add(comboBoxCondition)
            '' Parameter description
            With labelRelays
                .AutoSize = True
                .Visible = True
                .Text = title
                .Left = xPosition - 65
                ' Centers the label vertically on the combo box; CInt rounds the half-pixel
                ' result.
                .Top = CInt(comboBoxCondition.Top + (comboBoxCondition.Height - labelRelays.Height) / 2)
                .Font = txtTitle.Font
                .BringToFront()
            End With

            TabControl1.TabPages(ownerTabIndex).Controls.Add(labelRelays)
        Catch ex As Exception
            MsgBox(LangBufferHash("createTabControlRelDef_ex"), MsgBoxStyle.Critical)
        End Try

    End Sub
    ''' <summary>
    ''' Adds a read-only counter row: the value is shown in a Label rather than a text box, the
    ''' title sits 150 px to its left and the unit 5 px to its right. Rows here are 14 px apart, so
    ''' Index 4 sits at 66 px. No limit text or Leave handler is attached, and the value cannot be
    ''' edited.
    ''' </summary>
    Private Sub createTabControlCounters(ByVal ownerTabIndex As Integer, ByVal controlName As String, ByVal title As String, ByVal value As String, ByVal index As Integer, ByVal xPosition As Integer, ByVal unit As String)
        Dim labelTitle As New Label
        Dim labelCounterUnits As New Label
        Dim txtCounters As New Label

        With txtCounters
            .Name = "txt" & controlName & CStr(index)
            .Text = value
            .AutoSize = True
            .Left = xPosition
            .Top = index * 14 + 10
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)

        End With
        ' Parameter description
        With labelTitle
            .AutoSize = True
            .Visible = True
            .Text = title.Trim
            .Left = xPosition - 150
            ' Centers the title vertically on the value label; the unit label then copies the
            ' title's top.
            .Top = CInt(txtCounters.Top + (txtCounters.Height - labelTitle.Height) / 2)
            .Font = txtCounters.Font
            .BringToFront()
            .AutoSize = True
        End With
        ' Value unit
        With labelCounterUnits
            .AutoSize = True
            .Visible = True
            .Text = unit
            .Left = txtCounters.Left + txtCounters.Width + 5
            .Top = labelTitle.Top
            .Font = txtCounters.Font
            .BringToFront()

        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(txtCounters)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(labelTitle)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(labelCounterUnits)
    End Sub
    ''' <summary>
    ''' Adds one weekly schedule row: an hour box with "01" to "24", a minute box with "00" to "50"
    ''' in steps of 10, the day name and a title label. value counts ten-minute steps, six per hour:
    ''' 45 gives 45\6 - 1 = 6, the seventh item "07", and 45 Mod 6 = 3, the item "30", so the row
    ''' shows 07:30. Rows start one row lower than in the other creators, at (Index + 1) * 22 + 10.
    ''' </summary>
    Private Sub createTabControlWorkout(ByVal controlName As String, ByVal title As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal value As Integer, ByVal day_of_week As Byte)

        Dim strArr() As String
        Dim i As Integer

        Dim labelName As New Label

        Dim combo As New ComboBox
        Dim txtTitle As New TextBox


        Dim comboBoxCondition As New ComboBox


        Dim txt1, txt2 As String
        With comboBoxCondition
            .Name = "cmb" & controlName & CStr(Index) & "2"
            .Left = xPosition + 85
            .Top = (Index + 1) * 22 + 10

            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 45
            .Enabled = showWeeklySchedule
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)

            For i = 1 To 24
                txt1 = "00" & CStr(i)
                ' Keeping the last two characters of "00" and the number pads it to two digits: 5
                ' becomes "05" and 24 stays "24".
                .Items.Add(txt1.Substring(CInt(txt1.Length - 2)))
            Next

            .DropDownStyle = ComboBoxStyle.DropDownList
            ' Values 0 to 5 give -1, which leaves the hour box without a selection; values from
            ' 162 up skip the assignment.
            If ((value \ 6) - 1) <= 25 Then
                .SelectedIndex = (value \ 6) - 1
            End If


            .Visible = True
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(comboBoxCondition)
        ' Parameter values

        comboBoxCondition = New ComboBox
        With comboBoxCondition
            .Name = "cmb" & controlName & CStr(Index) & "2"
            .Left = xPosition + 130
            .Top = (Index + 1) * 22 + 10

            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)

            .Width = 45
            .Enabled = showWeeklySchedule
            For i = 0 To 50 Step 10
                txt2 = "00" & CStr(i)
                .Items.Add(txt2.Substring(CInt(txt2.Length - 2)))
            Next

            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)

            .DropDownStyle = ComboBoxStyle.DropDownList
            ' For any non-negative value the remainder is 0 to 5, one of the six minute items.
            .SelectedIndex = (value Mod 6)
            .Visible = True
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(comboBoxCondition)
        ' day_of_week indexes this localized comma list directly, counting from 0.
        strArr = Split(LangBufferHash("strParamDaysArray"), ",")
        With labelName
            .AutoSize = True
            .Visible = True
            .Text = strArr(CInt(day_of_week))
            .Left = xPosition
            ' Both labels are centered vertically on the minute box; the day name sits at
            ' xPosition and the title 45 px to its left.
            .Top = CInt(comboBoxCondition.Top + (comboBoxCondition.Height - labelName.Height) / 2)
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(labelName)
        labelName = Nothing
        labelName = New Label

        With labelName
            .AutoSize = True
            .Visible = True
            .Text = title
            .Left = xPosition - 45
            .Top = CInt(comboBoxCondition.Top + (comboBoxCondition.Height - labelName.Height) / 2)
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(labelName)

    End Sub
    ''' <summary>
    ''' Records the limit text for the control named key in limitsByName: the raw "lowxhigh" hex
    ''' pair from the matching list, an underscore and dataType. pgm0, pgm1 and pgm2 match only on
    ''' their own tab 0, 1 or 2, and names containing OIL_TBL_ or TEMP_TBL_ use programLimits.
    ''' "pass" gets "0xFF", a range of 0 to 255. INDEF, RELDEF and any other name store nothing, and
    ''' index must lie within the chosen list.
    ''' </summary>
    Private Sub getLimits(ByVal controlName As String, ByVal key As String, ByVal index As Integer, ByVal dataType As String, ByVal ownerIndex As Integer)
        ' According to control name, the limits are assigned by control index

        If controlName = "pgm0" And ownerIndex = 0 Then
            limitsByName.Item(key) = programLimits0(index) & "_" & dataType
        ElseIf controlName = "pgm1" And ownerIndex = 1 Then
            limitsByName.Item(key) = programLimits1(index) & "_" & dataType
        ElseIf controlName = "pgm2" And ownerIndex = 2 Then
            limitsByName.Item(key) = programLimits2(index) & "_" & dataType
        ElseIf InStr(controlName, "OIL_TBL_") > 0 Or InStr(controlName, "TEMP_TBL_") > 0 Then
            limitsByName.Item(key) = programLimits(index) & "_" & dataType
        ElseIf controlName = "pass" Then
            limitsByName.Item(key) = "0x" & Hex(255) & "_" & dataType
        ElseIf controlName = "INDEF" Then

        ElseIf controlName = "RELDEF" Then

        End If

    End Sub
    ''' <summary>
    ''' Works like getLimits for PC-only fields. It writes limitsByNameOnlyPC, reads
    ''' programLimitsOnlyPC for both "pgm" and the table names, and does not check the tab.
    ''' </summary>
    Private Sub getLimitsOnlyPC(ByVal controlName As String, ByVal key As String, ByVal index As Integer, ByVal dataType As String)
        ' According to control name, the limits are assigned by control index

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
    ''' Parses a limit text "lowxhigh_type", scales both hex bounds by the type and clamps
    ''' currentValue into them, returning text. For "0x3C_x10" the underscore is at position 5 and
    ''' the type is "x10", so the bounds are 0 and 60 * 10 = 600. "700" then returns "600", "-3"
    ''' returns "0" and "250" comes back unchanged. A Nothing limit returns the value untouched.
    ''' Text with no underscore leaves both bounds at 0, so every value becomes 0, and a non-numeric
    ''' value or bad hex also gives "0".
    ''' </summary>
    Private Function assignLimits(ByVal limitValue As String, ByVal currentValue As String) As String
        Dim limit_value As String

        Dim strLimitValues() As String

        Dim high, low As Integer
        Dim indexLimitUnit As Integer

        ' InStr is 1-based and gives 0 both when there is no underscore and for Nothing, so it can
        ' run before the Nothing check.
        indexLimitUnit = InStr(limitValue, "_")

        If Not IsNothing(limitValue) Then
            ' If more than one try to convert ...

            Try

                If indexLimitUnit > 0 Then
                    ' Substring is 0-based, so starting at the InStr position skips the underscore
                    ' itself and keeps everything after it.
                    limit_value = limitValue.Substring(indexLimitUnit, limitValue.Length - indexLimitUnit)
                    ' The bounds part ends just before the underscore, and splitting on lowercase
                    ' "x" gives the low and high hex digits. CDbl reads each one through the "&H"
                    ' prefix, and the scaled Double results are converted into the Integer bounds.
                    strLimitValues = Split(limitValue.Substring(0, indexLimitUnit - 1), "x")
                    '' min limit
                    low = formatDataValue(CDbl("&H" & strLimitValues(0)), limit_value)
                    ' max limit
                    high = formatDataValue(CDbl("&H" & strLimitValues(1)), limit_value)
                End If

                '' now lets check if the value [currentValue] is out of the desired range and assign an aproppriate value
                If CDbl(currentValue) >= low Then
                    If CDbl(currentValue) <= high Then
                        assignLimits = currentValue
                    Else
                        '' max value
                        assignLimits = CStr(high)
                    End If
                Else
                    '' min value
                    assignLimits = CStr(low)
                End If
            Catch
                assignLimits = CStr(0)
            End Try
        Else
            assignLimits = currentValue
        End If

    End Function

    ''' <summary>
    ''' Loads the localized lists read by the creators and by getLimits and getLimitsOnlyPC; it must
    ''' run before any of them.
    ''' </summary>
    Private Sub getParameters()
        ' Each list keeps one empty slot after its last item, as the sibling windows load them.
        programs = Split(LangBufferHash("programs_543") & ",", ",")
        programLimits = Split(LangBufferHash("programlimitsStr_543") & ",", ",")
        relayDefinitions = Split(LangBufferHash("reldef_543") & ",", ",")
        programsOnlyPC = Split(LangBufferHash("programs_OnlyPC_543") & ",", ",")
        programTypesOnlyPC = Split(LangBufferHash("programtypesOnlyPCStr_543") & ",", ",")
        programLimitsOnlyPC = Split(LangBufferHash("programlimitsOnlyPCStr_543") & ",", ",")
        programUnitsOnlyPC = Split(LangBufferHash("units_OnlyPC_543") & ",", ",")
        programLimits0 = Split(LangBufferHash("ProgramLimits547_0_543"), ",")
        programLimits1 = Split(LangBufferHash("ProgramLimits547_1_543") & ",", ",")
        programLimits2 = Split(LangBufferHash("ProgramLimits547_2_543") & ",", ",")
    End Sub

    ''' <summary>
    ''' Adds one parameter field: a right-aligned text box, a bold title 175 px to the left and a
    ''' dark blue unit label 5 px to its right. The title decides the box's name prefix, which
    ''' textChanges tests later: "calsaat" sets the hours flag, "TEL" skips clamping and "PC" picks
    ''' the PC limit table. Non-PC fields pass "1" as the type, which dataScale treats as 1, so
    ''' their bounds stay unscaled. Index 27 lands in row 2 at 54 px. The box starts disabled, and
    ''' only pgm, con and op_mode names enable it from their show flags.
    ''' </summary>
    Private Sub createTabControl(ByVal controlName As String, ByVal title As String, ByVal unit As String, ByVal typeData As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal byteValue As String, Optional ByVal txtlength As Integer = 0, Optional ByVal paramLength As Integer = 0)
        Dim lblTitle As New Label
        Dim lblUnit As New Label
        Dim TxtBox As New TextBox
        With TxtBox
            ' "@" wins over everything; PC and TEL titles keep their text or take the PC limits.
            If title.Contains("@") Then
                .Name = "txtcalsaat" & controlName & Index
                .Text = formatDataValue(byteValue, typeData)
            ElseIf title.Contains("PC") And title.Contains(":TEL") Then
                .Name = "txtTELPC" & controlName & Index
                .Text = byteValue
            ElseIf title.Contains("SITE") Or title.Contains("TEL NO") Then
                .Name = "txtPC" & controlName & Index
                .Text = byteValue
            ElseIf title.Contains("PC") Then
                .Name = "txtPC" & controlName & Index
                .Text = formatDataValue(byteValue, typeData)
            Else
                .Name = "txt" & controlName & Index
                .Text = formatDataValue(byteValue, typeData).ToString
                ' Only plain fields get the narrow 45 px width; the others keep the default width
                ' unless both lengths are passed.
                .Width = 45
            End If
            .Left = xPosition - 5
            ' Boxes wrap every 25 indexes into one column, 22 px per row.
            .Top = (Index Mod 25) * 22 + 10
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            If title.Contains("PC") Then
                getLimitsOnlyPC(controlName, .Name, Index, typeData)
            Else
                getLimits(controlName, .Name, Index, "1", ownerTabIndex)
            End If
            AddHandler .Leave, AddressOf textChanges
            If txtlength > 0 And paramLength > 0 Then
                ' Both lengths must be positive. The box then widens to 80 px plus txtlength and
                ' accepts at most paramLength characters, so a txtlength of 40 gives a width of
                ' 120.
                .Width = 80 + txtlength
                .MaxLength = paramLength
            End If
            ' Any control name not tested below leaves the box disabled.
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
            ' Centers the title on the box and lowers it by 5 px; the unit label below sits 3 px
            ' lower still.
            .Top = TxtBox.Top + (TxtBox.Height - lblTitle.Height) / 2 + 5
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Bold, GraphicsUnit.Pixel)
            .BringToFront()
        End With
        With lblUnit
            .AutoSize = True
            .Visible = True
            ' PC titles take their unit from programUnitsOnlyPC by Index; tabs 0 to 2 show the passed unit.
            If title.Contains("PC") Then
                ' Index must lie inside programUnitsOnlyPC. Non-PC fields on tabs above 2 get an
                ' empty unit.
                .Text = programUnitsOnlyPC(Index)
            ElseIf ownerTabIndex <= 2 Then
                .Text = unit
            End If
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
    ''' Adds one sensor field: a 40 px box shifted 40 px right, a title 108 px to its left, a header
    ''' label centered 20 px above the box and a unit label on its right. strValue is trimmed and
    ''' truncated to a whole number by Int before it is scaled by typeData. Index 131 and Index 137
    ''' both land at 32 px, while Index 134 lands at 98 px. No limit text is stored here, though
    ''' textChanges is attached to the box's Leave event.
    ''' </summary>
    Private Sub createTabControlSensor(ByVal controlName As String, ByVal title As String, ByVal label_title As String, ByVal typeData As String, ByVal unit As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal strValue As String, Optional ByVal Only As String = "")
        Dim label0 As New Label
        Dim lblUnit As New Label
        Dim label_title_Obj As New Label
        Dim txtBox As New TextBox
        xPosition = xPosition + 40
        With txtBox
            .Name = "txt" & controlName & Index
            .Text = formatDataValue(Int(Trim(strValue)), typeData)
            .Left = xPosition
            ' Sensor indexes start at 131 and wrap every 6 rows.
            .Top = ((Index - 131) Mod 6) * 22 + 32
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 40
            .TextAlign = HorizontalAlignment.Right
            AddHandler .Leave, AddressOf textChanges
            .Visible = True
            .Enabled = showSensorParam
            .BringToFront()
        End With
        With label0
            .AutoSize = True
            .Visible = True
            .Text = title
            ' An empty title puts its label at the box's own x instead of to its left.
            .Left = If(title = "", xPosition, xPosition - 108)
            .Top = txtBox.Top + ((txtBox.Height - label0.Height) / 2)
            .Font = txtBox.Font
            .BringToFront()
        End With
        With label_title_Obj
            .AutoSize = True
            .Visible = True
            .Text = label_title
            ' Centers the header horizontally over the box using half of each width.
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

    ''' <summary>
    ''' Leave handler of every editor: empty text becomes 0, then the value is clamped to its limits
    ''' (TEL fields excepted) and the parameters are marked modified.
    ''' </summary>
    Private Sub textChanges(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Empty text becomes 0 first, so the CDbl in assignLimits has a number to read. sender is
        ' late bound under Option Strict Off, so any control with Text and Name works here.
        If sender.Text = "" Then sender.Text = 0
        Try
            ' Names containing TEL are never clamped, but they still mark the parameters as
            ' modified.
            If Not sender.Name.ToString.Contains("TEL") Then
                If sender.Name.ToString.Contains("PC") Then
                    sender.Text = assignLimits(limitsByNameOnlyPC.Item(sender.Name), sender.Text)
                Else
                    sender.Text = assignLimits(limitsByName.Item(sender.Name), sender.Text)
                End If
            End If
            ' Any exception in the lookup or the clamp is swallowed; it skips both flags and
            ' leaves the text as it was.
            parameterModified = True
            ' Only boxes whose name contains "calsaat", which createTabControl gives to "@"
            ' titles, set the hours flag.
            If sender.Name.ToString.Contains("calsaat") Then parameterHoursModified = True
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Scales a raw value by the factor named in dataType (unknown names use 1), rounded to one decimal.
    ''' </summary>
    Private Function formatDataValue(ByVal data As Integer, ByVal dataType As String) As Double
        ' 7 with "x0.5" gives 3.5 and 25 with "x10" gives 250; the text from FormatNumber is
        ' turned back into a Double on return.
        Return FormatNumber(dataScale(dataType) * data, 1)
    End Function

    ''' <summary>
    ''' Inverse of formatDataValue: 250 with "x10" gives 25 and 3.5 with "x0.5" gives 7, again
    ''' rounded to one decimal.
    ''' </summary>
    Private Function formatDataValueReverse(ByVal data As Double, ByVal dataType As String) As Double
        Return FormatNumber(data / dataScale(dataType), 1)
    End Function

    ''' <summary>
    ''' Matches the whole type text exactly and case-sensitively, so "X10" or "10" falls through to
    ''' 1.
    ''' </summary>
    Private Function dataScale(ByVal dataType As String) As Double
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
