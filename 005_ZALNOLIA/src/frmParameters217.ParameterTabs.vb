' Builds the parameter-editing tab pages of the form from localized text lists and raw device
' values. getParameters first splits comma-separated entries from LangBufferHash into form-level
' arrays such as programUnits and relayDefinitions, picking device-specific keys when chooseDevice
' is "527" or "537"; it must run before the creator methods, which read those arrays for unit
' captions and relay choices. Each createTabControl* method then builds a textbox or set of combo
' boxes plus labels for one parameter and adds them to a TabControl1 page chosen by index. The
' show* flags, read at build time, decide which editors start enabled.
Imports System.Data.OleDb
Imports System.IO.Ports
Partial Public Class frmParameters217
    Inherits System.Windows.Forms.Form

    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    ''' <summary>
    ''' Each flag is read only when a control is created, so changing it later has no effect on
    ''' editors already built. showPGMParam, showFactoryParam and showOperatingParam gate
    ''' createTabControl; showSensorParam gates sensor boxes; showInputRelayParam gates every input
    ''' and relay combo box.
    ''' </summary>
    Private showPGMParam As Boolean
    Private showFactoryParam As Boolean
    Private showSensorParam As Boolean
    Private showOperatingParam As Boolean
    Private showInputRelayParam As Boolean

    ''' <summary>
    ''' Every array keeps one extra empty slot at its end, because it grows after each assignment.
    ''' For example "a,b,c" yields four elements, the last one Nothing. Any exception, such as a
    ''' missing language key, is swallowed and leaves the remaining arrays at one empty slot.
    ''' </summary>
    Private Sub getParameters()
        Dim x As Integer
        ' The declared size of 200 does not limit anything, because each Split call replaces the
        ' whole array with one of exactly the needed length.
        Dim strArray(200) As String
        Dim strOnlyPCArray(200) As String
        Try
            ' Resetting to a single slot lets a repeated call rebuild the lists from scratch
            ' instead of appending to entries from an earlier language.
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

            strArray = Split(LangBufferHash.Item("programs_217"), ",")
            For x = 0 To UBound(strArray)
                programs(x) = strArray(x)
                ' Grow after storing so that index x + 1 exists on the next pass; this is the
                ' source of the trailing empty element.
                ReDim Preserve programs(UBound(programs) + 1)
            Next

            strArray = Split(LangBufferHash.Item("programtypesStr_217"), ",")
            For x = 0 To UBound(strArray)
                programTypes(x) = strArray(x)
                ReDim Preserve programTypes(UBound(programTypes) + 1)
            Next

            ' Limits, relay definitions and units have separate text for the 527/537 devices;
            ' every other device value falls back to the 307 keys.
            If chooseDevice = "527" Or chooseDevice = "537" Then
                strArray = Split(LangBufferHash.Item("programlimitsStr527_217"), ",")
            Else
                strArray = Split(LangBufferHash.Item("programlimitsStr307_217"), ",")
            End If
            For x = 0 To UBound(strArray)
                programLimits(x) = strArray(x)
                ReDim Preserve programLimits(UBound(programLimits) + 1)
            Next
            strArray = Split(LangBufferHash.Item("generalcounters_217"), ",")
            For x = 0 To UBound(strArray)
                generalCounters(x) = strArray(x)
                ReDim Preserve generalCounters(UBound(generalCounters) + 1)
            Next
            If chooseDevice = "527" Or chooseDevice = "537" Then
                strArray = Split(LangBufferHash.Item("reldef_217"), ",")
            Else
                strArray = Split(LangBufferHash.Item("reldef_307_217"), ",")
            End If
            For x = 0 To UBound(strArray)
                relayDefinitions(x) = strArray(x)
                ReDim Preserve relayDefinitions(UBound(relayDefinitions) + 1)
            Next
            If chooseDevice = "527" Or chooseDevice = "537" Then
                strArray = Split(LangBufferHash.Item("units_217"), ",")
            Else
                strArray = Split(LangBufferHash.Item("units_307_217"), ",")
            End If
            For x = 0 To UBound(strArray)
                programUnits(x) = strArray(x)
                ReDim Preserve programUnits(UBound(programUnits) + 1)
            Next

            strArray = Split(LangBufferHash.Item("programs_OnlyPC_217"), ",")
            For x = 0 To UBound(strArray)
                programsOnlyPC(x) = strArray(x)
                ReDim Preserve programsOnlyPC(UBound(programsOnlyPC) + 1)
            Next

            strArray = Split(LangBufferHash.Item("programtypesOnlyPCStr_217"), ",")
            For x = 0 To UBound(strArray)
                programTypesOnlyPC(x) = strArray(x)
                ReDim Preserve programTypesOnlyPC(UBound(programTypesOnlyPC) + 1)
            Next
            strArray = Split(LangBufferHash.Item("programlimitsOnlyPCStr_217"), ",")
            For x = 0 To UBound(strArray)
                programLimitsOnlyPC(x) = strArray(x)
                ReDim Preserve programLimitsOnlyPC(UBound(programLimitsOnlyPC) + 1)
            Next

            strArray = Split(LangBufferHash.Item("units_OnlyPC_217"), ",")
            For x = 0 To UBound(strArray)
                programUnitsOnlyPC(x) = strArray(x)
                ReDim Preserve programUnitsOnlyPC(UBound(programUnitsOnlyPC) + 1)
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The title text decides the textbox name prefix and whether byteValue is formatted. Titles
    ''' with "@" are checked first, so "@" wins over "PC". PC titles with ":TEL" or ":SITE" keep the
    ''' raw text. All other branches pass byteValue through CInt, so it must be numeric there.
    ''' </summary>
    Private Sub createTabControl(controlName As String, title As String, typeData As String, _
                                 ownerTabIndex As Integer, xPosition As Integer, Index As Integer, byteValue As String, Optional txtlength As Integer = 0, Optional paramLength As Integer = 0)
        Dim lblName As New Label
        Dim lblType As New Label
        Dim txtBox As New TextBox

        With txtBox
            If title.Contains("@") Then
                .Name = "txtcalsaat" & controlName & Index
                .Text = formatDataValue(CInt(byteValue), typeData)
            ElseIf (title.Contains("PC") And title.Contains(":TEL")) Then
                .Name = "txtTELPC" & controlName & Index
                .Text = byteValue
            ElseIf (title.Contains("PC") And title.Contains(":SITE")) Then
                .Name = "txtPC" & controlName & Index
                .Text = byteValue
            ElseIf (title.Contains("PC") And (Not title.Contains("TEL"))) Then
                .Name = "txtPC" & controlName & Index
                .Text = formatDataValue(CInt(byteValue), typeData)
            Else
                .Name = "txt" & controlName & Index
                .Text = formatDataValue(CInt(byteValue), typeData)
            End If
            .Left = xPosition
            ' Rows wrap every 25 indexes, so columns come from the caller's xPosition. For
            ' example, Index 27 gives (2 * 22) + 10 = 54, the same row as Index 2.
            .Top = ((Index Mod 25) * 22) + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 40
            .TextAlign = HorizontalAlignment.Right
            ' PC-only parameters take their limits from the OnlyPC tables; the same test later
            ' picks programUnitsOnlyPC for the unit label. Index must therefore lie within
            ' whichever units array applies.
            If title.Contains("PC") Then
                getLimitsOnlyPC(controlName, .Name, Index, typeData)
            Else
                getLimits(controlName, .Name, Index, typeData)
            End If
            AddHandler .Leave, AddressOf textChanges

            ' The width grows only when both lengths are positive. For example, txtlength 20 gives
            ' a width of 100, and MaxLength caps the typed characters.
            If txtlength > 0 And paramLength > 0 Then
                .Width = 80 + txtlength
                .MaxLength = paramLength
            End If
            ' Controls start disabled. Only the names "pgm", "con" and "op_mode" can be switched
            ' on by a flag; any other controlName stays read-only.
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
        With lblName
            .AutoSize = True
            .Visible = True
            .Text = title
            .Left = xPosition - 175
            ' Centers the label vertically against the textbox. The division yields a Double,
            ' which is converted back to the integer Top.
            .Top = txtBox.Top + (txtBox.Height - lblName.Height) / 2
            .Font = txtBox.Font
            .BringToFront()
        End With
        With lblType
            .AutoSize = True
            .Visible = True
            If title.Contains("PC") Then
                .Text = programUnitsOnlyPC(Index)
            Else
                .Text = programUnits(Index)
            End If

            .Left = txtBox.Left + txtBox.Width + 5
            .Top = lblName.Top
            .Font = txtBox.Font
            .BringToFront()
        End With
        ' Values whose unit is "bar" or "V" are reformatted after formatDataValue, so they always
        ' show one decimal place.
        If lblType.Text = "bar" Or lblType.Text = "V" Then
            txtBox.Text = FormatNumber(txtBox.Text, 1)
        End If
        TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(txtBox)
        TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(lblName)
        TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(lblType)
    End Sub
    ''' <summary>
    ''' Sensor boxes sit 40 pixels right of the given position and are laid out in rows of six,
    ''' starting at index 131. For example, Index 131 gives Top 32, Index 134 gives 98, and Index
    ''' 137 returns to 32. The label_title caption is placed above the box as a column heading.
    ''' </summary>
    Private Sub createTabControlSensor(controlName As String, title As String, label_title As String, typeData As String, unit As String, _
                                       ownerTabIndex As Integer, xPosition As Integer, Index As Integer, strValue As String, _
                                        Optional ByVal Only As String = "")
        Dim lblTitle As New Label
        Dim lblEmpty As Label
        Dim lblUnit As New Label
        Dim txtBox As New TextBox

        xPosition += 40
        With txtBox

            .Name = "txt" & controlName & Index
            ' Int truncates the trimmed text's numeric value toward negative infinity before
            ' formatting, so a fractional input loses its decimals.
            .Text = formatDataValue(Int((Trim(strValue))), typeData)
            .Left = xPosition
            .Top = ((Index - 131) Mod 6) * 22 + 32
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 40
            .TextAlign = HorizontalAlignment.Right
            AddHandler .Leave, AddressOf textChanges
            .Visible = True
            .Enabled = showSensorParam

            .BringToFront()
        End With
        With lblTitle
            .AutoSize = True
            .Visible = True
            .Text = title
            .Left = xPosition - 108
            ' With no title, the title label collapses onto the box's own left edge.
            If title = "" Then .Left = xPosition
            .Top = txtBox.Top + (txtBox.Height - lblTitle.Height) / 2
            .Font = txtBox.Font
            .BringToFront()
        End With
        lblEmpty = New Label
        With lblEmpty
            .AutoSize = True
            .Visible = True
            .Text = label_title
            .Left = txtBox.Left + (txtBox.Width / 2) - (lblEmpty.Width / 2)
            .Top = txtBox.Top - 20
            .Font = txtBox.Font
            .BringToFront()
        End With
        With lblUnit
            .AutoSize = True
            .Visible = True
            .Text = unit
            .Left = txtBox.Left + txtBox.Width + 5
            .Top = lblTitle.Top
            .Font = txtBox.Font
            .BringToFront()
        End With
        ' Four controls are added per sensor value: the box, its title, the heading above it and
        ' the unit caption.
        TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(txtBox)
        TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(lblTitle)
        TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(lblEmpty)
        TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(lblUnit)
    End Sub

    ''' <summary>
    ''' Splits the byte indef into bit fields, one combo box per field. Bits 1-0 select among four
    ''' options, bits 3-2 among four more, and bits 4, 5, 6 and 7 each drive a two-option box (bit 5
    ''' is NO/NC). For example, indef 45 (00101101) selects indexes 1, 3, 0, 1, 0 and 0.
    ''' </summary>
    Private Sub createTabControlInDef(controlName As String, title As String, ownerTabIndex As Integer, xPosition As Integer, Index As Integer, indef As Byte, description As String)
        Dim lblName As New Label
        Dim cmb As New ComboBox
        Dim txtBox As New TextBox
        Dim binary(7) As Byte
        Dim txtBin As String

        ' cBIN's text is left-padded and then cut to its rightmost eight characters, so a short
        ' result such as "101" becomes "00000101".
        txtBin = ("00000000" + cBIN(indef))
        txtBin = txtBin.Substring(Len(txtBin) - 8, 8)
        For x As Integer = 0 To 7
            ' Reading from the right end puts the least significant bit at binary(0). Each single
            ' digit character converts implicitly to a Byte 0 or 1.
            binary(x) = txtBin.Substring(7 - x, 1)
        Next
        With lblName
            .AutoSize = True
            .Visible = True
            .Text = description
            .Left = xPosition
            .Top = Index * 22 + 10
            ' Labels borrow the default font of a new TextBox, which is never placed on the page.
            .Font = txtBox.Font
            .BringToFront()
        End With
        TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(lblName)
        lblName = Nothing
        lblName = New Label
        With lblName
            .AutoSize = True
            .Visible = True
            .Text = title
            .Left = xPosition - 65
            .Top = Index * 22 + 10
            .Font = txtBox.Font
            .BringToFront()
        End With
        TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(lblName)
        cmb = Nothing
        cmb = New ComboBox
        With cmb
            ' The suffixes 1 to 6 after Index name each bit field, so code that reads the settings
            ' back can locate every combo box by name.
            .Name = "cmb" & controlName & Index & "1"
            .Left = xPosition + 140
            .Top = Index * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 90
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb0"))
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb1"))
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb2"))
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb3"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            Dim temp As Byte
            ' Concatenating bit 1 and bit 0 forms a two-digit binary string, and base-2 parsing
            ' turns it into an index from 0 to 3.
            temp = Convert.ToInt16(binary(1) & binary(0), 2)
            .SelectedIndex = temp
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
        End With
        TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(cmb)
        cmb = New ComboBox
        With cmb
            .Name = "cmb" & controlName & Index & "2"
            .Left = xPosition + 235
            .Top = Index * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 125
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb1_0"))
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb1_1"))
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb1_2"))
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb1_3"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = Convert.ToInt16(binary(3) & binary(2), 2)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
        End With
        TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(cmb)
        cmb = New ComboBox
        With cmb
            .Name = "cmb" & controlName & Index & "3"
            .Left = xPosition + 365
            .Top = Index * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 100
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb2_0"))
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb2_1"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            ' A single bit is 0 or 1, so it can be used directly as the index into a two-item
            ' list.
            .SelectedIndex = binary(4)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
        End With
        TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(cmb)
        cmb = New ComboBox
        With cmb
            .Name = "cmb" & controlName & Index & "4"
            .Left = xPosition + 470
            .Top = Index * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 50
            .Items.Add("0:NO")
            .Items.Add("1:NC")
            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = binary(5)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
        End With
        TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(cmb)
        cmb = New ComboBox
        With cmb
            .Name = "cmb" & controlName & Index & "5"
            .Left = xPosition + 525
            .Top = Index * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 70
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb3_0"))
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb3_1"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = binary(6)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
        End With
        TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(cmb)
        cmb = Nothing
        cmb = New ComboBox
        With cmb
            .Name = "cmb" & controlName & Index & "6"
            .Left = xPosition + 600
            .Top = Index * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 60
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb4_0"))
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb4_1"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = binary(7)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
        End With
        TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(cmb)
    End Sub

    ''' <summary>
    ''' Fills one combo box with every relay definition except the trailing empty slot, each
    ''' prefixed with its zero-padded position (for example "007:"), and selects relValue. The name
    ''' carries no Index, so callers must pass a unique controlName.
    ''' </summary>
    Private Sub createTabControlRelDef(controlName As String, title As String, _
                        ownerTabIndex As Integer, xPosition As Integer, Index As Integer, relValue As Integer)

        Dim lblName As New Label
        Dim cmb As New ComboBox
        Dim x As Integer
        Dim s As Integer
        Dim txtBox As New TextBox
        Try
            With cmb
                .Name = "cmb" & controlName
                .Left = xPosition
                .Top = Index * 22 + 10
                .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
                .Width = 185
                .DropDownStyle = ComboBoxStyle.DropDownList

                ' s starts at zero and rises with x, so each prefix equals the item's index. This
                ' is how SelectedIndex = relValue picks the entry numbered relValue.
                For x = LBound(relayDefinitions) To UBound(relayDefinitions) - 1
                    ' Padding with "000" and keeping the last three characters turns 7 into "007"
                    ' and 12 into "012".
                    .Items.Add(("000" & CStr(s)).Substring(("000" & CStr(s)).Length - 3, 3) + ":" + relayDefinitions(x))
                    s = s + 1
                Next
                ' A relValue outside the list throws here and jumps to the handler, so neither
                ' this combo box nor its label is added to the page.
                .SelectedIndex = relValue
                .Visible = True
                .Enabled = showInputRelayParam
                .BringToFront()
            End With
            TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(cmb)
            With lblName
                .AutoSize = True
                .Visible = True

                .Text = title
                .Left = xPosition - 65
                .Top = cmb.Top + (cmb.Height - lblName.Height) / 2
                .Font = txtBox.Font
                .BringToFront()
            End With
            TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(lblName)
        Catch ex As Exception
            ' Any failure while building is reported to the user with a localized message rather
            ' than stopping the form.
            MsgBox(LangBufferHash.Item("createTabControlRelDef_ex"))
        End Try
    End Sub
End Class
