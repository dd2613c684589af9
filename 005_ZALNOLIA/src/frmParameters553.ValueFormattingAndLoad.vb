' Handles value entry, number and unit formatting, label padding and first-time setup for a
' parameters form. textChanges runs after a text box is edited: it fills in a zero for empty text,
' runs the value through assignLimits, raises the shared parameterModified and
' parameterHoursModified flags, and rescales the related txtpgm boxes. formatDataValue and
' formatDataValueReverse apply opposite multipliers for the same dataType code, so a value scaled
' one way can be scaled back. The Load handler resets the menus, the tab pages and the progress
' bar, and places ProgressBar1 inside panel 2 of sbr so it shows progress there.
Partial Public Class frmParameters553

    Inherits System.Windows.Forms.Form

    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents sbpStatus As System.Windows.Forms.StatusBarPanel
    ''' <summary>
    ''' Hosts ProgressBar1 over its third panel once AddControlToStatusBar has run at load.
    ''' </summary>
    Friend WithEvents sbr As System.Windows.Forms.StatusBar

    Private Sub textChanges(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim txtbox As New TextBox

        ' Empty text becomes 0 first, so the numeric conversions below have a value to parse.
        If (sender.Text = "") Then
            sender.Text = 0
        End If


        ' Any exception, such as CInt on non-numeric text, is caught and ignored, so editing a box
        ' never raises an error; the box keeps whatever text was set before the failure.
        Try

            ' Boxes whose name contains "TEL" skip assignLimits; names containing "PC" take their
            ' limits from limitsByNameOnlyPC, and all others from limitsByName.
            If Not sender.Name.ToString.Contains("TEL") Then
                If sender.Name.ToString.Contains("PC") Then
                    sender.Text = assignLimits(limitsByNameOnlyPC(sender.Name), sender.Text)
                Else
                    sender.Text = assignLimits(limitsByName(sender.Name), sender.Text)
                End If

            End If

            parameterModified = True

            If sender.Name.ToString.Contains("calsaat") = True Then
                parameterHoursModified = True
            End If
            ' The value of txtpgm1 sets the decimal places shown in txtpgm0, txtpgm2 and txtpgm3.
            ' Each box first has its commas removed and is parsed as a Double, so "1,234" becomes
            ' 1234 before any division. Values other than 0, 1 or 2 change nothing.
            If CStr(sender.name) = "txtpgm1" Then
                Select Case CInt(sender.text)
                    Case 0

                        txtbox = CType(GetControl(Me, "txtpgm0"), TextBox)
                        txtbox.Text = CType(txtbox.Text.Replace(",", ""), Double)

                        txtbox = CType(GetControl(Me, "txtpgm2"), TextBox)
                        txtbox.Text = CType(txtbox.Text.Replace(",", ""), Double)

                        txtbox = CType(GetControl(Me, "txtpgm3"), TextBox)
                        txtbox.Text = CType(txtbox.Text.Replace(",", ""), Double)

                    Case 1
                        txtbox = CType(GetControl(Me, "txtpgm0"), TextBox)
                        txtbox.Text = CType(txtbox.Text.Replace(",", ""), Double)
                        ' The value is divided by 10 for one decimal place, so 1234 becomes 123,4.
                        txtbox.Text = CType(txtbox.Text, Double) / 10

                        txtbox = CType(GetControl(Me, "txtpgm2"), TextBox)
                        txtbox.Text = CType(txtbox.Text.Replace(",", ""), Double)
                        txtbox.Text = CType(txtbox.Text, Double) / 10

                        txtbox = CType(GetControl(Me, "txtpgm3"), TextBox)
                        txtbox.Text = CType(txtbox.Text.Replace(",", ""), Double)
                        txtbox.Text = CType(txtbox.Text, Double) / 10

                    Case 2
                        txtbox = CType(GetControl(Me, "txtpgm0"), TextBox)
                        txtbox.Text = CType(txtbox.Text.Replace(",", ""), Double)
                        ' The value is divided by 100 for two decimal places, so 1234 becomes 12,34.
                        txtbox.Text = CType(txtbox.Text, Double) / 100

                        txtbox = CType(GetControl(Me, "txtpgm2"), TextBox)
                        txtbox.Text = CType(txtbox.Text.Replace(",", ""), Double)
                        txtbox.Text = CType(txtbox.Text, Double) / 100

                        txtbox = CType(GetControl(Me, "txtpgm3"), TextBox)
                        txtbox.Text = CType(txtbox.Text.Replace(",", ""), Double)
                        txtbox.Text = CType(txtbox.Text, Double) / 100

                End Select

            ElseIf CStr(sender.name) = "txtpgm53" Then
                ' Commas and then dots are removed, so "1.234" becomes 1234.
                txtbox = CType(GetControl(Me, "txtpgm53"), TextBox)
                txtbox.Text = CType(txtbox.Text.Replace(",", ""), Double)
                txtbox.Text = CType(txtbox.Text.Replace(".", ""), Double)
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Scales a raw integer by the multiplier named in dataType, for example 37 with "x0.1" gives
    ''' 3.7. Unknown codes use 1. FormatNumber rounds to one decimal and returns a string, which is
    ''' converted back to Double as the result.
    ''' </summary>
    Private Function formatDataValue(ByVal data As Integer, ByVal dataType As String) As Double

        Dim k As Double = 1

        Select Case dataType

            Case "0"

                k = 1

            Case "x2"

                k = 2

            Case "x10"

                k = 10

            Case "x50"
                k = 50

            Case "x0.1"

                k = 0.1

            Case "x0.2"

                k = 0.2

            Case "x0.5"

                k = 0.5

            Case Else

                k = 1

        End Select

        formatDataValue = FormatNumber(k * data, 1)

    End Function

    ''' <summary>
    ''' Applies the reciprocal multiplier for the same dataType codes, so 3.7 with "x0.1" gives 37
    ''' and 125 with "x50" gives 2.5. The result is rounded to one decimal in the same way as
    ''' formatDataValue.
    ''' </summary>
    Private Function formatDataValueReverse(ByVal data As Double, ByVal dataType As String) As Double

        Dim k As Double = 1

        Select Case dataType

            Case "0"

                k = 1

            Case "x2"

                k = 0.5

            Case "x10"

                k = 0.1

            Case "x50"
                k = 0.02

            Case "x0.1"

                k = 10

            Case "x0.2"

                k = 5

            Case "x0.5"

                k = 2

            Case Else

                k = 1

        End Select

        formatDataValueReverse = FormatNumber(k * data, 1)

    End Function

    Private Function formatDataUnit(ByVal data As Integer) As String

        ' Only the high byte of data selects the unit. Codes outside 0–15 match no case and return
        ' the empty string set below.
        Dim unit As Integer = hiByte(data)

        formatDataUnit = ""

        Select Case unit

            Case 0  ' 0
                formatDataUnit = "V"

            Case 1  '1
                formatDataUnit = "A"

            Case 2  '2
                formatDataUnit = "Hz"

            Case 3  '3
                formatDataUnit = "bar"

            Case 4  '4
                formatDataUnit = "°C"

            Case 5  '5
                formatDataUnit = "%"

            Case 6  '6
                formatDataUnit = "rpm"

            Case 7  '7
                formatDataUnit = "KW"

            Case 8  '8
                formatDataUnit = LangBufferHash("Prm_UnitOfMeasurment_sec")

            Case 9  '9
                formatDataUnit = LangBufferHash("Prm_UnitOfMeasurment_min")

            Case 10  '10
                formatDataUnit = LangBufferHash("Prm_UnitOfMeasurment_hour")

            Case 11  '11
                formatDataUnit = LangBufferHash("Prm_UnitOfMeasurment_day")

            Case 12  '12
                formatDataUnit = ""

            Case 13  '13
                formatDataUnit = LangBufferHash("Prm_UnitOfMeasurment_ohms")

            Case 14  '°
                formatDataUnit = "°"

            Case 15
                formatDataUnit = ""

        End Select

    End Function

    ''' <summary>
    ''' Sets every show flag to True, whatever the input, so all parameter groups are shown.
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
    ''' Places childCtl over the given panel by adding up the widths of the panels before it. For
    ''' example, with panelIndex 2 and earlier widths of 100 and 150, it sits at (252, 2), and its
    ''' width is panel 2's width minus 2.
    ''' </summary>
    Public Sub AddControlToStatusBar(ByVal sbar As StatusBar, ByVal panelIndex As Integer, ByVal childCtl As Control)
        sbar.Controls.Add(childCtl)

        ' x co-ordinate to start. Before that, add up all the panels' x-co-ords that come before this one.
        Dim positionX As Integer = 0
        Dim barBorderCount As Integer = 0
        If panelIndex > 0 Then
            For index As Integer = 0 To (panelIndex - 1)
                positionX += sbar.Panels(index).Width
                barBorderCount += 1
            Next
        End If

        ' Place the child control in the location required, taking the status bar's border width into consideration.
        childCtl.Location = New Point(positionX + barBorderCount, 2)

        ' Again, taking the status bar's border width into consideration, size the child control as required.
        childCtl.Size = New Size(sbar.Panels(panelIndex).Width - barBorderCount, sbar.Height - 2)
    End Sub

    ''' <summary>
    ''' Pads with dots, then cuts to exactly strLength characters, so "Volt" with 6 gives "Volt.."
    ''' and longer labels are truncated.
    ''' </summary>
    Private Function formatParameterLabel(ByVal paramaterLabel As String, ByVal strLength As Integer) As String

        For index As Integer = 1 To strLength
            paramaterLabel = paramaterLabel + "."
        Next

        formatParameterLabel = paramaterLabel.Substring(0, strLength)

    End Function

    ''' <summary>
    ''' Works the same as the overload above, but pads with fillWith instead of a dot.
    ''' </summary>
    Private Function formatParameterLabel(ByVal paramaterLabel As String, ByVal strLength As Integer, ByVal fillWith As Char) As String

        For index As Integer = 1 To strLength
            paramaterLabel = paramaterLabel + fillWith
        Next

        formatParameterLabel = paramaterLabel.Substring(0, strLength)

    End Function

    Private Sub frmParameters553_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = New Icon(Application.StartupPath & "\genseticonNNnn.ico")
        ' The save-related menu items start disabled, and MenuItem2 is enabled only while
        ' isDeviceConnected is set.
        MenuItem10.Enabled = False
        MenuItem9.Enabled = False
        miSavingToDevice.Enabled = False

        If isDeviceConnected Then
            MenuItem2.Enabled = True
        Else
            MenuItem2.Enabled = False
        End If

        With Me.TabControl1
            .Font = New System.Drawing.Font("Arial", 8, FontStyle.Bold, GraphicsUnit.Point)
        End With

        If isDeviceConnected Then
            MenuItem2.Enabled = True
        Else
            MenuItem2.Enabled = False
        End If

        With Me.TabControl1
            .Font = New System.Drawing.Font("Times New Roman", 8, FontStyle.Bold, GraphicsUnit.Point)
        End With

        If isDeviceConnected Then
            MenuItem2.Enabled = True
        Else
            MenuItem2.Enabled = False
        End If

        ' Panel index 2 is the third panel of sbr, and ProgressBar1 is sized to fill it.
        AddControlToStatusBar(sbr, 2, ProgressBar1)

        sbpStatus.Text = LangBufferHash("strParametreClick")

        ' The first six tab pages are emptied, so TabControl1 must have at least six pages, or
        ' this throws.
        TabControl1.TabPages(0).Controls.Clear()
        TabControl1.TabPages(1).Controls.Clear()

        TabControl1.TabPages(2).Controls.Clear()

        TabControl1.TabPages(3).Controls.Clear()

        TabControl1.TabPages(4).Controls.Clear()

        TabControl1.TabPages(5).Controls.Clear()

        ProgressBar1.Value = 0

    End Sub

End Class
