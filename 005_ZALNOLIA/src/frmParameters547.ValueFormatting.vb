' Keeps the parameter form's text boxes in valid form, converts raw controller values to display
' values and back, and starts the save to the device. textChanges clamps each edited box through
' assignLimits, sets the modified flags and reformats the txtpgm boxes. The two formatDataValue
' functions apply matching scale factors in opposite directions, and formatDataUnit maps a code to
' a unit label. MenuItem5_Click passes the form's values on to mainForm only after a download has
' set downloaded.
Imports ZALNOLIA.modFunctions
' ============================================================================
' Parameters
' ===========================================================================
Partial Public Class frmParameters547
    Inherits System.Windows.Forms.Form

#Region "Variables"

#End Region

#Region "Events and functions"
   
    ''' <summary>
    ''' Runs with late binding on sender, so it works with any control that has Text and Name. Any
    ''' exception, such as a non-numeric text or a name missing from a limits table, is caught and
    ''' shown in a message box.
    ''' </summary>
    Private Sub textChanges(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim theTxtBx As New TextBox
        ' An emptied box becomes "0" before anything else runs, so assignLimits and CInt always
        ' get a value.
        If sender.Text = "" Then sender.Text = 0
        Try
            ' Controls whose name contains "TEL" skip clamping entirely. Names containing "PC"
            ' take their limits from limitsByNameOnlyPC, and all others from limitsByName, keyed
            ' by the control's name.
            If Not sender.Name.ToString.Contains("TEL") Then
                If sender.Name.ToString.Contains("PC") Then
                    'Control have special limit
                    sender.Text = assignLimits(limitsByNameOnlyPC.Item(sender.Name), sender.Text)
                ElseIf True Then
                    sender.Text = assignLimits(limitsByName.Item(sender.Name), sender.Text)
                End If
            End If

            ' Set on every edit that gets this far, including "TEL" boxes. Boxes whose name
            ' contains "calsaat" also raise the separate hours flag.
            parameterModified = True
            If sender.Name.ToString.Contains("calsaat") Then
                parameterHoursModified = True
            End If
            'need proper masking for Program names
            If sender.name = "txtpgm1" Then
                ' The value typed in txtpgm1 picks how txtpgm0, txtpgm2 and txtpgm3 are shown. 0
                ' shows whole numbers, 1 puts a comma after the first digit and shows two
                ' decimals, and 2 puts it after the second digit and shows one decimal. Any other
                ' value leaves them unchanged.
                Select Case CInt(sender.text)
                    Case 0
                        theTxtBx = GetControl(Me, "txtpgm0")
                        theTxtBx.Text = FormatNumber(theTxtBx.Text.Replace(",", ""), 0)
                        theTxtBx = GetControl(Me, "txtpgm2")
                        theTxtBx.Text = FormatNumber(theTxtBx.Text.Replace(",", ""), 0)
                        theTxtBx = GetControl(Me, "txtpgm3")
                        theTxtBx.Text = FormatNumber(theTxtBx.Text.Replace(",", ""), 0)
                        'pgm0 pgm2 pgm3
                    Case 1
                        ' Commas are stripped before the new one is inserted, so repeated edits do
                        ' not pile up separators. In a culture using a comma as decimal separator,
                        ' "123" becomes "1,23".
                        theTxtBx = GetControl(Me, "txtpgm0")
                        theTxtBx.Text = FormatNumber(theTxtBx.Text.Replace(",", ""), 0)
                        theTxtBx.Text = FormatNumber(theTxtBx.Text.Insert(1, ","), 2)
                        theTxtBx = GetControl(Me, "txtpgm2")
                        theTxtBx.Text = FormatNumber(theTxtBx.Text.Replace(",", ""), 0)
                        theTxtBx.Text = FormatNumber(theTxtBx.Text.Insert(1, ","), 2)
                        theTxtBx = GetControl(Me, "txtpgm3")
                        theTxtBx.Text = FormatNumber(theTxtBx.Text.Replace(",", ""), 0)
                        theTxtBx.Text = FormatNumber(theTxtBx.Text.Insert(1, ","), 2)
                        'pgm0.pgm2.pgm3
                    Case 2
                        theTxtBx = GetControl(Me, "txtpgm0")
                        theTxtBx.Text = FormatNumber(theTxtBx.Text.Replace(",", ""), 0)
                        theTxtBx.Text = FormatNumber(theTxtBx.Text.Insert(2, ","), 1)
                        theTxtBx = GetControl(Me, "txtpgm2")
                        theTxtBx.Text = FormatNumber(theTxtBx.Text.Replace(",", ""), 0)
                        theTxtBx.Text = FormatNumber(theTxtBx.Text.Insert(2, ","), 1)
                        theTxtBx = GetControl(Me, "txtpgm3")
                        theTxtBx.Text = FormatNumber(theTxtBx.Text.Replace(",", ""), 0)
                        theTxtBx.Text = FormatNumber(theTxtBx.Text.Insert(2, ","), 1)
                        'pgm0.pgm2.pgm3
                End Select
            ElseIf sender.name = "txtpgm53" Then
                'special case need to filter data
                theTxtBx = GetControl(Me, "txtpgm53")
                ' Both commas and dots are removed, so txtpgm53 always ends up as a whole number.
                theTxtBx.Text = FormatNumber(theTxtBx.Text.Replace(",", ""), 0)
                theTxtBx.Text = FormatNumber(theTxtBx.Text.Replace(".", ""), 0)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

   
    ''' <summary>
    ''' Multiplies a raw value by the factor named in dataType and rounds to one decimal. For
    ''' example, 37 with "x0.1" gives 3.7. "0" and unknown codes use a factor of 1.
    ''' </summary>
    Private Function formatDataValue(ByVal data As Integer, ByVal dataType As String) As Double
        Dim val As Double = 1
        Select Case dataType
            Case "0"
                val = 1
            Case "x2"
                val = 2
            Case "x10"
                val = 10
            Case "x50"
                val = 50
            Case "x0.1"
                val = 0.1
            Case "x0.2"
                val = 0.2
            Case "x0.5"
                val = 0.5
            Case Else
                val = 1
        End Select

        Return FormatNumber(val * data, 1)
    End Function

    ''' <summary>
    ''' The inverse of formatDataValue for the same dataType, so 3.7 with "x0.1" returns 37. The
    ''' result is still rounded to one decimal.
    ''' </summary>
    Private Function formatDataValueReverse(ByVal data As Double, ByVal dataType As String) As Double
        Dim val As Double = 1
        Select Case dataType
            Case "0"
                val = 1
            Case "x2"
                val = 1 / 2
            Case "x10"
                val = 1 / 10
            Case "x50"
                val = 1 / 50
            Case "x0.1"
                val = 1 / 0.1
            Case "x0.2"
                val = 1 / 0.2
            Case "x0.5"
                val = 1 / 0.5
            Case Else
                val = 1
        End Select

        Return FormatNumber(val * data, 1)
    End Function

    ''' <summary>
    ''' The value returned by hiByte picks the label. Codes 8 to 11 and 13 come from the language
    ''' table. Codes 12, 15 and anything outside 0 to 15 give an empty string.
    ''' </summary>
    Private Function formatDataUnit(ByVal data As Integer) As String
        Dim lowByteData As Integer = hiByte(data)
        formatDataUnit = ""
        Select Case lowByteData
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
                formatDataUnit = LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_sec")
            Case 9
                formatDataUnit = LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_min")
            Case 10
                formatDataUnit = LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_hour")
            Case 11
                formatDataUnit = LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_day")
            Case 12
                formatDataUnit = ""
            Case 13
                formatDataUnit = LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_ohms")
            Case 14
                formatDataUnit = "°"
            Case 15
                formatDataUnit = ""
        End Select

    End Function

    
    ''' <summary>
    ''' Handles both menu items.
    ''' </summary>
    Private Sub MenuItem5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem5.Click, miSavingToDevice.Click
        parameterHoursModified = True
        modemAcildi = True

        ' Without a prior download there is nothing to send, so only a message is shown, though
        ' both flags above are already set. restoreParameters runs before
        ' saveParametersToController, and DownloadFail is cleared first.
        If downloaded = True Then
            restoreParameters()
            DownloadFail = False
            mainForm.saveParametersToController()

        Else
            MsgBox(LangugaeManagment.LangBufferHash("nothingToDownload"))

        End If

    End Sub

#End Region

End Class
