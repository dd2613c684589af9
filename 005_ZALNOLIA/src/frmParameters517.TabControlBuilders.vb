Partial Public Class frmParameters517
    Inherits System.Windows.Forms.Form

    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl

#Region "Global Variables"


#End Region


#Region "Private SupportFunctions (configuration Table VA)"

    ' Retrieve language dependent lists of parameters limits
    Private Sub getParameters()
        ' retrieve parameters from language array
        Dim tempArray(200) As String
        ' Fills the program, limit, unit, counter and relay lists from comma-separated entries in
        ' LangBufferHash. Any exception is shown to the user, and a failure leaves the later lists
        ' still holding only their single empty slot.
        Dim tempArrayDef(200) As String ' parameters limits default values (factory)
        Try
            ' Each list starts with one empty slot. The loops fill that slot and then grow the
            ' list by one, so each list ends with an extra empty slot. For example, "a,b,c" gives
            ' indices 0 to 3, and index 3 is Nothing.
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

            ' create a 0 based array
            tempArray = Split(LangBufferHash.Item("programs_517"), ",")
            For k = 0 To UBound(tempArray)
                programs(k) = tempArray(k)
                ReDim Preserve programs(UBound(programs) + 1)
            Next


            tempArray = Split(LangBufferHash.Item("programtypesStr_517"), ",")
            For k = 0 To UBound(tempArray)
                programTypes(k) = tempArray(k)
                ReDim Preserve programTypes(UBound(programTypes) + 1)
            Next

            ' Devices "527" and "537" read the 527 set of limits, relays and units. Every other
            ' device value reads the 307 set.
            If chooseDevice = "527" Or chooseDevice = "537" Then
                tempArray = Split(LangBufferHash.Item("programlimitsStr527_517"), ",") ' parameters limits
            Else
                tempArray = Split(LangBufferHash.Item("programlimitsStr307_517"), ",") ' parameters limits
            End If

            For k = 0 To UBound(tempArray)
                programLimits(k) = tempArray(k)
                ReDim Preserve programLimits(UBound(programLimits) + 1)
            Next


            tempArray = Split(LangBufferHash.Item("generalcounters_517"), ",") ' parameters limits
            For k = 0 To UBound(tempArray)
                generalCounters(k) = tempArray(k)
                ReDim Preserve generalCounters(UBound(generalCounters) + 1)
            Next

            If chooseDevice = "527" Or chooseDevice = "537" Then
                tempArray = Split(LangBufferHash.Item("reldef_517"), ",") ' relay definitions
            Else
                tempArray = Split(LangBufferHash.Item("reldef_307_517"), ",") ' relay definitions
            End If

            For k = 0 To UBound(tempArray)
                relayDefinitions(k) = tempArray(k)
                ReDim Preserve relayDefinitions(UBound(relayDefinitions) + 1)
            Next


            If chooseDevice = "527" Or chooseDevice = "537" Then
                tempArray = Split(LangBufferHash.Item("units_517"), ",") ' parameters limits untis
            Else
                tempArray = Split(LangBufferHash.Item("units_307_517"), ",") ' parameters limits untis
            End If

            For k = 0 To UBound(tempArray)
                programUnits(k) = tempArray(k)
                ReDim Preserve programUnits(UBound(programUnits) + 1)
            Next

            ' Parametri per pc
            tempArray = Split(LangBufferHash.Item("programs_OnlyPC_517"), ",")
            For k = 0 To UBound(tempArray)
                programsOnlyPC(k) = tempArray(k)

                ReDim Preserve programsOnlyPC(UBound(programsOnlyPC) + 1)
            Next

            tempArray = Split(LangBufferHash.Item("programtypesOnlyPCStr_517"), ",")
            For k = 0 To UBound(tempArray)
                programTypesOnlyPC(k) = tempArray(k)

                ReDim Preserve programTypesOnlyPC(UBound(programTypesOnlyPC) + 1)
            Next

            tempArray = Split(LangBufferHash.Item("programlimitsOnlyPCStr_517"), ",")  ' parameters limits
            For k = 0 To UBound(tempArray)
                programLimitsOnlyPC(k) = tempArray(k)

                ReDim Preserve programLimitsOnlyPC(UBound(programLimitsOnlyPC) + 1)
            Next

            tempArray = Split(LangBufferHash.Item("units_OnlyPC_517"), ",")  ' parameters limits untis
            For k = 0 To UBound(tempArray)
                programUnitsOnlyPC(k) = tempArray(k)

                ReDim Preserve programUnitsOnlyPC(UBound(programUnitsOnlyPC) + 1)
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub createTabControl(ByVal controlName As String, ByVal title As String, ByVal typeData As String, ByVal ownerTabIndex As Integer, _
                                 ByVal xPosition As Integer, ByVal Index As Integer, ByVal byteValue As String, Optional ByVal txtlength As Integer = 0, _
                                 Optional ByVal paramLength As Integer = 0)
        ' Funzione che genera delle textbox e delle label per la pagina Tab Control passata.
        Dim newTxtBox As TextBox
        Dim newLabel As Label
        Dim newLabelzupdate As Label ' label for measure unit (bar, cbar, ms, s, min, d, degC)
        newTxtBox = New TextBox
        newLabel = New Label
        newLabelzupdate = New Label

        With newTxtBox
            ' The order of these tests matters: a title with "@" takes the txtcalsaat prefix even
            ' if it also contains "PC". Titles with ":TEL" or ":SITE" keep the raw text, while the
            ' other branches pass the value through formatDataValue.
            If title.Contains("@") Then
                .Name = "txtcalsaat" & controlName & Index
                .Text = formatDataValue(byteValue, typeData)
            ElseIf (title.Contains("PC") And title.Contains(":TEL")) Then
                .Name = "txtTELPC" & controlName & Index
                .Text = byteValue
            ElseIf (title.Contains("PC") And title.Contains(":SITE")) Then
                .Name = "txtPC" & controlName & Index
                .Text = byteValue
            ElseIf (title.Contains("PC") And (Not title.Contains("TEL"))) Then
                .Name = "txtPC" & controlName & Index
                .Text = formatDataValue(byteValue, typeData)
            Else
                .Name = "txt" & controlName & Index
                .Text = formatDataValue(byteValue, typeData)
            End If

            .Left = xPosition
            ' Rows wrap every 25 indices, and the caller's xPosition picks the column. For
            ' example, Index 27 gives row 2 and Top 54.
            .Top = (Index Mod 25) * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 40
            .TextAlign = HorizontalAlignment.Right
            ' .Name is set above before the limits are looked up because it is passed to them. The
            ' "PC" test here must match the one used for the unit label, so limits and units come
            ' from the same list.
            If title.Contains("PC") Then
                getLimitsOnlyPC(controlName, .Name, Index, typeData)
            Else
                getLimits(controlName, .Name, Index, typeData)
            End If

            AddHandler .Leave, AddressOf textChanges
            ' The default width of 40 is widened, and MaxLength is set, only when both optional
            ' lengths are positive.
            If txtlength > 0 And paramLength > 0 Then
                .Width = 80 + txtlength
                .MaxLength = paramLength
            End If

            ' Any controlName other than "pgm", "con" or "op_mode" leaves the box disabled. Note
            ' that "con" follows showFactoryParam.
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

        ' Label per il nome del parametro.
        With newLabel
            .AutoSize = True 'uncomment/comment this line to change the label width
            .Visible = True
            .Text = title
            .Left = xPosition - 175
            .Top = CInt(newTxtBox.Top + (newTxtBox.Height - newLabel.Height) / 2 + 5)
            .Font = New Font("Arial", 10, FontStyle.Bold, GraphicsUnit.Pixel) ' modificato
            .BringToFront()
        End With

        ' Label per aggiornare i parametri.
        With newLabelzupdate
            .AutoSize = True
            .Visible = True
            If title.Contains("PC") Then
                ' Index must lie inside the chosen units list, or this throws. The list also has a
                ' trailing empty entry.
                .Text = programUnitsOnlyPC(Index)
            Else
                .Text = programUnits(Index)
            End If
            .Left = newTxtBox.Left + newTxtBox.Width + 5
            .Top = newLabel.Top
            .Font = newTxtBox.Font
            .Font = New Font("Arial", 10, FontStyle.Bold, GraphicsUnit.Pixel) ' modificato
            .ForeColor = Color.DarkBlue
            .BringToFront()
        End With
        ' rounding value: se l'unita' di misura usata e' bar o V, allora occorre arrotondare il valore esadecimale convertito in decimale
        If newLabelzupdate.Text = "bar" Or newLabelzupdate.Text = "V" Then
            newTxtBox.Text = FormatNumber(newTxtBox.Text, 1)
        End If

        ' aggiunta dei controlli al tab corretto.
        TabControl1.TabPages(ownerTabIndex).Controls.Add(newTxtBox)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(newLabel)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(newLabelzupdate)
    End Sub

    Private Sub createTabControlSensor(ByVal controlName As String, ByVal title As String, ByVal label_title As String, ByVal typeData As String, ByVal unit As String, ByVal ownerTabIndex As Integer, _
                                ByVal xPosition As Integer, ByVal Index As Integer, ByVal strValue As String, Optional ByVal Only As String = "")
        ' Funzione che genera delle textbox e delle label per la pagina Tab Control passata.
        xPosition = xPosition + 40 ' xposition migliorie
        Dim newLabel As Label
        Dim newLabels_title As Label
        Dim newLabels_UDM As Label
        Dim newTxtBox As TextBox
        newLabel = New Label
        newLabels_UDM = New Label
        newTxtBox = New TextBox

        With newTxtBox
            .Name = "txt" & controlName & Index
            ' strValue must be numeric after trimming. Int rounds toward negative infinity, so
            ' "-2.5" gives -3 before formatting.
            .Text = formatDataValue(Int(Trim(strValue)), typeData)
            .Left = xPosition
            .Top = (Index - 131) Mod 6 * 22 + 32

            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 40
            .TextAlign = HorizontalAlignment.Right
            AddHandler .Leave, AddressOf textChanges
            .Visible = True
            ' Every sensor box follows showSensorParam, whatever its controlName.
            .Enabled = showSensorParam
            .BringToFront()
        End With

        With newLabel
            .AutoSize = True 'uncomment/comment this line to change the label width
            .Visible = True
            .Text = title
            .Left = xPosition - 108
            ' With an empty title, the label sits at the box's own left instead of 108 pixels to
            ' the left of it.
            If title = "" Then
                .Left = xPosition
            End If
            .Top = CInt(newTxtBox.Top + (newTxtBox.Height - newLabel.Height) / 2)
            .Font = newTxtBox.Font
            .BringToFront()
        End With

        ' nuovo codice
        newLabels_title = New Label
        With newLabels_title
            .AutoSize = True 'uncomment/comment this line to change the label width
            .Visible = True
            .Text = label_title
            ' The title label is centred over the box and placed 20 pixels above it.
            .Left = CInt(newTxtBox.Left + newTxtBox.Width / 2 - newLabels_title.Width / 2)
            .Top = newTxtBox.Top - 20
            .Font = newTxtBox.Font
            .BringToFront()
        End With

        ' nuovo codice
        With newLabels_UDM
            .AutoSize = True 'uncomment/comment this line to change the label width
            .Visible = True
            .Text = unit
            .Left = newTxtBox.Left + newTxtBox.Width + 5
            .Top = newLabel.Top
            .Font = newTxtBox.Font
            .BringToFront()
        End With

        TabControl1.TabPages(ownerTabIndex).Controls.Add(newTxtBox)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(newLabel)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(newLabels_title)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(newLabels_UDM)
    End Sub

    ''' <summary>
    ''' Builds one row for an input relay: a description label, a title label and six drop-down
    ''' lists. These split the byte indef into fields of bits.
    ''' </summary>
    Private Sub createTabControlInDef(ByVal controlName As String, ByVal title As String, ByVal ownerTabIndex As Integer, _
                               ByVal xPosition As Integer, ByVal Index As Integer, ByVal indef As Byte, _
                               ByVal description As String)
        ' Funzione che genera delle combox e delle label per la pagina Tab Control passata.
        ' Crea le label per ogni relé di ingresso 1, 2, 3, 4.
        Dim newLabel As Label
        newLabel = New Label
        Dim newCmb As ComboBox
        newCmb = New ComboBox
        Dim actBIN As String
        Dim newTxt As TextBox

        ' This text box is never added to the form. It only supplies the default TextBox font for
        ' the labels.
        newTxt = New TextBox
        Dim bits(7) As Byte
        ' The result is left-padded with zeros and cut to its last eight characters. Each
        ' character must be 0 or 1, or CByte throws.
        actBIN = "00000000" & cBIN(indef)
        actBIN = actBIN.Substring(Len(actBIN) - 8, 8)
        ' bits(k) is bit k counting from the least significant bit, so the string is read from its
        ' right end. For example, "00101101" gives bits(0)=1, bits(1)=0, bits(2)=1, bits(3)=1,
        ' bits(4)=0, bits(5)=1, bits(6)=0 and bits(7)=0.
        For k = 0 To 7
            bits(k) = CByte(actBIN.Substring(7 - k, 1))
        Next
        Dim index0 As Byte
        With newLabel
            .AutoSize = True 'uncomment/comment this line to change the label width
            .Visible = True
            .Text = description
            .Left = xPosition
            ' Rows here are Index*22+10 with no wrap, unlike createTabControl.
            .Top = Index * 22 + 10
            .Font = newTxt.Font
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(newLabel)
        newLabel = Nothing
        newLabel = New Label
        With newLabel
            .AutoSize = True 'uncomment/comment this line to change the label width
            .Visible = True
            .Text = title
            .Left = xPosition - 65
            .Top = Index * 22 + 10
            .Font = newTxt.Font
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(newLabel)


        newCmb = Nothing
        newCmb = New ComboBox
        With newCmb
            ' The last character of each combo name is the field number 1 to 6. Any reader of
            ' these combos relies on that suffix together with controlName and Index.
            .Name = "cmb" & controlName & Index & "1" ' definizione ingresso relé 1: 0-OFF, 1-ON, 2-TOGGLE, 3: PULSE
            .Left = xPosition + 140
            .Top = Index * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 90
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb0"))
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb1"))
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb2"))
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb3"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            ' Bits 1 and 0 form a value from 0 to 3, matching the four items. With the example
            ' byte above, "01" selects item 1.
            index0 = Convert.ToInt16(bits(1) & bits(0), 2)
            .SelectedIndex = index0
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(newCmb)

        newCmb = New ComboBox
        With newCmb
            .Name = "cmb" & controlName & Index & "2" ' definizione ingresso relé 2: 0-Manual, 1-Auto
            .Left = xPosition + 235
            .Top = Index * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 125
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb1_0"))
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb1_1"))
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb1_2"))
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb1_3"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            ' Bits 3 and 2 give a value from 0 to 3. With the example byte above, "11" selects
            ' item 3.
            .SelectedIndex = Convert.ToInt16(bits(3) & bits(2), 2)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(newCmb)

        newCmb = New ComboBox
        With newCmb
            .Name = "cmb" & controlName & Index & "3" ' definizione ingresso relé 3: 0-Off, 1-Pulse
            .Left = xPosition + 365
            .Top = Index * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 100
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb2_0"))
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb2_1"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            ' Single bits 4 to 7 each select one of the two items in their list, so any byte value
            ' gives a valid selection.
            .SelectedIndex = bits(4)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(newCmb)

        newCmb = New ComboBox
        With newCmb
            .Name = "cmb" & controlName & Index & "4" ' definizione ingresso relé 4: 0-NO, 1-NC
            .Left = xPosition + 470
            .Top = Index * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 50
            .Items.Add("0:NO")
            .Items.Add("1:NC")
            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = bits(5)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(newCmb)

        newCmb = New ComboBox
        With newCmb
            .Name = "cmb" & controlName & Index & "5" ' definizione uscita relé: 0-Active, 1-Inactive
            .Left = xPosition + 525
            .Top = Index * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 70
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb3_0"))
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb3_1"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = bits(6)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(newCmb)

        newCmb = Nothing
        newCmb = New ComboBox
        With newCmb
            .Name = "cmb" & controlName & Index & "6" ' definizione blocco uscita relé: 0-Locked, 1-Unlocked 
            .Left = xPosition + 600
            .Top = Index * 22 + 10
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 60
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb4_0"))
            .Items.Add(LangBufferHash.Item("createTabControlInDef_cmb4_1"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = bits(7)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(newCmb)

    End Sub

#End Region

End Class
