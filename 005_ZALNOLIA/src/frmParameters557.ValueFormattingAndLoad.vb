' Formats and clamps parameter values typed into the form's text boxes, and prepares the form when
' it loads. textChanges takes its sender late-bound: it fills empty boxes with 0, clamps values
' through assignLimits and raises the parameterModified and parameterHoursModified flags. When
' txtpgm1 changes, it reformats txtpgm0, txtpgm2 and txtpgm3 to the decimal count that txtpgm1
' selects. formatDataValue and formatDataValueReverse scale a raw value by a multiplier code and
' back, and formatDataUnit maps the high byte of a value to a unit label. On load the form places
' the progress bar over the status bar, sets menu states from isDeviceConnected and empties six
' tab pages.
Partial Public Class frmParameters557
    Inherits System.Windows.Forms.Form

    Friend WithEvents sbpStatus As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sbr As System.Windows.Forms.StatusBar
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem

    ''' <summary>
    ''' Works on sender late-bound, so the sender must expose Text and Name. Every exception is
    ''' swallowed by the empty Catch, including one from comparing non-numeric text in the Select
    ''' below, and any text already assigned stays as it is.
    ''' </summary>
    Private Sub textChanges(ByVal sender As Object, ByVal e As System.EventArgs)


        Dim tmpControl As New TextBox

        ' An emptied box becomes 0 before clamping, so assignLimits and the decimal switch below
        ' get a number rather than an empty string.
        If sender.Text = "" Then
            sender.Text = 0
        End If

        Try
            ' Names containing TEL skip clamping. Names containing PC are checked against
            ' limitsByNameOnlyPC instead of limitsByName, and the result of assignLimits replaces
            ' the typed text.
            If Not sender.Name.ToString().Contains("TEL") Then
                If sender.Name.ToString().Contains("PC") Then
                    sender.Text = assignLimits(limitsByNameOnlyPC(sender.Name), sender.Text)
                Else
                    sender.Text = assignLimits(limitsByName(sender.Name), sender.Text)
                End If
            End If

            ' Any edit marks the parameters modified, even one that clamping turned back into the
            ' old value. Boxes whose name contains calsaat also mark the hour settings.
            parameterModified = True
            If sender.Name.ToString().Contains("calsaat") Then
                parameterHoursModified = True
            End If

            '6000 tipi için pgm<->calsaat1<->calsaat2<->calsaat3 arasındaki bağlantının kodlandığı yer
            If sender.name = "txtpgm1" Then 'eğer değişiklik 5. tuş için yapıldı ise
                ' The value of txtpgm1 picks the decimal count for txtpgm0, txtpgm2 and txtpgm3.
                ' The text is compared numerically, so values other than 0, 1 or 2 leave those
                ' boxes untouched.
                Select Case sender.text      ' 1. tuşa gelen karşılığı değiştir
                    Case 0
                        tmpControl = GetControl(Me, "txtpgm0")
                        ' Commas are stripped first so that a separator inserted by an earlier
                        ' change does not pile up. Case 0 stops here, leaving plain whole numbers.
                        tmpControl.Text = FormatNumber(tmpControl.Text.Replace(",", ""), 0)
                        tmpControl = GetControl(Me, "txtpgm2")
                        tmpControl.Text = FormatNumber(tmpControl.Text.Replace(",", ""), 0)
                        tmpControl = GetControl(Me, "txtpgm3")
                        tmpControl.Text = FormatNumber(tmpControl.Text.Replace(",", ""), 0)
                    Case 1
                        tmpControl = GetControl(Me, "txtpgm0")
                        tmpControl.Text = FormatNumber(tmpControl.Text.Replace(",", ""), 0)
                        ' The comma goes after the first digit before formatting to two decimals,
                        ' so 123 becomes 1,23.
                        tmpControl.Text = FormatNumber(tmpControl.Text.Insert(1, ","), 2)
                        tmpControl = GetControl(Me, "txtpgm2")
                        tmpControl.Text = FormatNumber(tmpControl.Text.Replace(",", ""), 0)
                        tmpControl.Text = FormatNumber(tmpControl.Text.Insert(1, ","), 2)
                        tmpControl = GetControl(Me, "txtpgm3")
                        tmpControl.Text = FormatNumber(tmpControl.Text.Replace(",", ""), 0)
                        tmpControl.Text = FormatNumber(tmpControl.Text.Insert(1, ","), 2)
                    Case 2
                        tmpControl = GetControl(Me, "txtpgm0")
                        tmpControl.Text = FormatNumber(tmpControl.Text.Replace(",", ""), 0)
                        ' Here the comma goes after the second digit with one decimal, so 123
                        ' becomes 12,3 before formatting.
                        tmpControl.Text = FormatNumber(tmpControl.Text.Insert(2, ","), 1)
                        tmpControl = GetControl(Me, "txtpgm2")
                        tmpControl.Text = FormatNumber(tmpControl.Text.Replace(",", ""), 0)
                        tmpControl.Text = FormatNumber(tmpControl.Text.Insert(2, ","), 1)
                        tmpControl = GetControl(Me, "txtpgm3")
                        tmpControl.Text = FormatNumber(tmpControl.Text.Replace(",", ""), 0)
                        tmpControl.Text = FormatNumber(tmpControl.Text.Insert(2, ","), 1)
                End Select
            ElseIf sender.name = "txtpgm53" Then
                ' txtpgm53 is reduced to a whole number with both commas and dots removed, so any
                ' separator, whether typed or produced by formatting, is dropped.
                tmpControl = GetControl(Me, "txtpgm53")
                tmpControl.Text = FormatNumber(tmpControl.Text.Replace(",", ""), 0)
                tmpControl.Text = FormatNumber(tmpControl.Text.Replace(".", ""), 0)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Scales a raw integer by the multiplier named in dataType, for example 25 with x0.1 gives
    ''' 2.5. The code 0 and any unknown code use 1. FormatNumber yields a one-decimal string, which
    ''' is converted back to Double on return.
    ''' </summary>
    Private Function formatDataValue(ByVal data As Integer, ByVal dataType As String) As Double
        Dim tmpMultipler As Double = 1
        Select Case dataType
            Case "0"
                tmpMultipler = 1
            Case "x2"
                tmpMultipler = 2
            Case "x10"
                tmpMultipler = 10
            Case "x50"
                tmpMultipler = 50
            Case "x0.1"
                tmpMultipler = 0.1
            Case "x0.2"
                tmpMultipler = 0.2
            Case "x0.5"
                tmpMultipler = 0.5
            Case Else
                tmpMultipler = 1
        End Select

        Return FormatNumber(tmpMultipler * data, 1)
    End Function

    ''' <summary>
    ''' Inverse of formatDataValue, using each code's reciprocal multiplier: 2.5 with x0.1 gives 25,
    ''' and 60 with x2 gives 30, again rounded to one decimal.
    ''' </summary>
    Private Function formatDataValueReverse(ByVal data As Double, ByVal dataType As String) As Double
        Dim tmpMultipler As Double = 1
        Select Case dataType
            Case "0"
                tmpMultipler = 1
            Case "x2"
                tmpMultipler = 0.5
            Case "x10"
                tmpMultipler = 0.1
            Case "x50"
                tmpMultipler = 0.02
            Case "x0.1"
                tmpMultipler = 10
            Case "x0.2"
                tmpMultipler = 5
            Case "x0.5"
                tmpMultipler = 2
            Case Else
                tmpMultipler = 1
        End Select

        Return FormatNumber(tmpMultipler * data, 1)
    End Function


    ''' <summary>
    ''' The unit code is the value returned by hiByte for data. Codes 8 to 11 and 13 are localized
    ''' through LangBufferHash. Codes 12 and 15, and any code outside 0 to 15, return the empty
    ''' string from the initial assignment.
    ''' </summary>
    Private Function formatDataUnit(ByVal data As Integer) As String
        Dim unit As Integer = hiByte(data)
        formatDataUnit = ""
        Select Case unit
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
        End Select
    End Function

    ''' <summary>
    ''' Sets all seven visibility flags to True without testing any condition.
    ''' </summary>
    Private Sub checkPassword()
        showPGMParam = True
        showFactoryParam = True
        showStringParam = True
        showSensorParam = True
        showOperatingParam = True
        showInputRelayParam = True
        showWeeklySchedule = True
    End Sub

    ''' <summary>
    ''' Places childCtl over the panel at panelIndex. X is the sum of the widths of the earlier
    ''' panels plus one pixel per earlier panel. With panels 100 and 150 wide before index 2, the
    ''' control sits at (252, 2) and is two pixels narrower than its panel. panelIndex must be a
    ''' valid panel index, or Panels throws.
    ''' </summary>
    Public Sub AddControlToStatusBar(ByVal sbar As StatusBar, ByVal panelIndex As Integer, ByVal childCtl As Control)
        sbar.Controls.Add(childCtl)
        Dim X As Integer = 0
        Dim spaceCount As Integer = 0
        If panelIndex > 0 Then
            For idx As Integer = 0 To panelIndex - 1
                X += sbar.Panels(idx).Width
                spaceCount += 1
            Next
        End If
        ' Setting the location of the control in the statusbar
        childCtl.Location = New Point(X + spaceCount, 2)
        ' Setting the height of the control depending on the height of the statusbar
        childCtl.Size = New Size(sbar.Panels(panelIndex).Width - spaceCount, sbar.Height - 2)
    End Sub

    ''' <summary>
    ''' Returns exactly strLength characters: the label is padded with strLength dots and then cut.
    ''' Volt with 8 gives Volt...., longer labels are truncated, and a negative strLength makes
    ''' Substring throw.
    ''' </summary>
    Private Function formatParameterLabel(ByVal paramaterLabel As String, ByVal strLength As Integer) As String
        For i As Integer = 1 To strLength
            paramaterLabel &= "."
        Next
        formatParameterLabel = paramaterLabel.Substring(0, strLength)
    End Function

    ''' <summary>
    ''' Same padding and truncation as the dot version, but pads with fillWith.
    ''' </summary>
    Private Function formatParameterLabel(ByVal paramaterLabel As String, ByVal strLength As Integer, ByVal fillWith As Char) As String
        For i As Integer = 1 To strLength
            paramaterLabel &= fillWith
        Next
        formatParameterLabel = paramaterLabel.Substring(0, strLength)
    End Function

    Private Sub frmParameters557_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The icon file is read from the application folder. If it is missing, New Icon throws and
        ' none of the remaining load steps run.
        Me.Icon = New Icon(Application.StartupPath & "\genseticonNNnn.ico")

        MenuItem10.Visible = False
        MenuItem9.Visible = False

        miSavingToDevice.Enabled = False

        ' MenuItem2 is enabled only while a device is connected, and saving to the device starts
        ' disabled in every case.
        If isDeviceConnected Then
            MenuItem2.Enabled = True
        Else
            MenuItem2.Enabled = False
        End If


        TabControl1.Font = New Font("Arial", 8, FontStyle.Bold, GraphicsUnit.Point)

        ' The progress bar is laid over the third panel, index 2, so sbr needs at least three
        ' panels.
        AddControlToStatusBar(sbr, 2, Me.ProgressBar1)
        sbpStatus.Text = LangBufferHash("strParametreClick")

        ' The first six tab pages are emptied, so they hold no controls from this point on.
        TabControl1.TabPages(0).Controls.Clear()
        TabControl1.TabPages(1).Controls.Clear()
        TabControl1.TabPages(2).Controls.Clear()
        TabControl1.TabPages(3).Controls.Clear()
        TabControl1.TabPages(4).Controls.Clear()
        TabControl1.TabPages(5).Controls.Clear()

        ProgressBar1.Value = 0

    End Sub

End Class
