' Builds a plain-text report of the parameters shown on this form's tab pages, writes it to
' parameters.txt in the current directory and opens it in Notepad; the rest of the partial class
' sets up the form on load, resets shared state on close and routes menu clicks. printToFile walks
' each tab page's controls in collection order and derives each parameter's number from that
' position, so the report depends on the order in which the controls sit in each page. On load the
' progress bar is placed inside the status bar with AddControlToStatusBar and six tab pages are
' emptied. On close, module-level show flags and several mainForm download fields are reset.
Imports System.Drawing
Imports System.Windows.Forms
Imports System.IO
Imports System.IO.Ports

Partial Public Class frmParameters547
    Inherits System.Windows.Forms.Form

    Friend WithEvents sbpStatus As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sbr As System.Windows.Forms.StatusBar
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents miEventLog As System.Windows.Forms.MenuItem

    ''' <summary>
    ''' Writes the report in fixed sections: general and factory headings, the factory TextBoxes,
    ''' weekly schedule, input and relay definitions, then sensor tables.
    ''' </summary>
    Private Sub printToFile()
        Dim eachControl As Control
        Dim paramName As String

        ' Any previous report is removed so the new one starts empty.
        If File.Exists("parameters.txt") Then
            File.Delete("parameters.txt")
        End If
        ' The file is written to the current directory, and Notepad opens it there by its full
        ' path.
        Dim fs As FileStream = File.Create("parameters.txt")
        Dim DateInfo As StreamWriter = New StreamWriter(fs)

        DateInfo.WriteLine("************************************************************")
        DateInfo.WriteLine(LangBufferHash("strPrintGenParam"))
        DateInfo.WriteLine("************************************************************")

        DateInfo.WriteLine(vbCrLf + "************************************************************")
        DateInfo.WriteLine(LangBufferHash("strPrintFactoryConfig"))
        DateInfo.WriteLine("************************************************************")

        Dim ind As Integer = 0
        ' Each TextBox's label is looked up in programs by the number ExtractNumbers yields from
        ' the control's name, converted with Val.
        For Each eachControl In TabPage1.Controls
            If eachControl.GetType().ToString = "System.Windows.Forms.TextBox" Then

                ind = Val(ExtractNumbers(eachControl.Name))
                DateInfo.WriteLine(formatParameterLabel(programs(ind), 30) & vbTab & eachControl.Text)
            End If
        Next

        Dim cnt As Integer
        Dim intCnt As Integer
        Dim hoursoff, minutesoff, hourson, minuteson, days As String
        Dim print As Boolean

        ind = 0
        intCnt = 0
        cnt = 0
        hourson = ""
        minuteson = ""
        hoursoff = ""
        minutesoff = ""
        paramName = ""
        days = ""

        ' Weekly ComboBoxes are read in groups of four: hour on, minute on, hour off, minute off,
        ' with "0" shown as "00". The heading is written only when the first ComboBox is met.
        For Each eachControl In TabPage3.Controls
            If eachControl.GetType().ToString = "System.Windows.Forms.ComboBox" Then

                If ind = 0 Then
                    DateInfo.WriteLine(vbCrLf + "************************************************************")
                    DateInfo.WriteLine(LangBufferHash("strPrintWeeklyOp"))
                    DateInfo.WriteLine("************************************************************")
                End If

                If ind Mod 4 = 0 Then
                    hourson = eachControl.Text
                    If hourson = "0" Then
                        hourson = "00"
                    End If
                    intCnt = intCnt + 1
                ElseIf ind Mod 4 = 1 Then
                    minuteson = eachControl.Text
                    If minuteson = "0" Then
                        minuteson = "00"
                    End If
                    intCnt = intCnt + 1
                ElseIf ind Mod 4 = 2 Then
                    hoursoff = eachControl.Text
                    If hoursoff = "0" Then
                        hoursoff = "00"
                    End If
                    intCnt = intCnt + 1
                ElseIf ind Mod 4 = 3 Then
                    minutesoff = eachControl.Text
                    If minutesoff = "0" Then
                        minutesoff = "00"
                    End If
                    intCnt = intCnt + 1
                    print = True
                End If
                ' intCnt reaches a multiple of four only after the fourth box of a group, so each
                ' complete group writes one ON and one OFF line. Example: boxes 0 to 3 give intCnt
                ' 4, writing "51 ON" and "52 OFF"; the next group writes 53 and 54.
                If (intCnt Mod 4 = 0) And (print) Then
                    DateInfo.WriteLine(51 + cnt & " ON  :  " & hourson & ":" & minuteson)
                    cnt = cnt + 1
                    DateInfo.WriteLine(51 + cnt & " OFF :  " & hoursoff & ":" & minutesoff)
                    cnt = cnt + 1
                End If
                ind = ind + 1
            End If
        Next

        ind = 0
        intCnt = 0
        ' The first 48 ComboBoxes (ind 0 to 47) form eight INDEF groups of six; later ones are
        ' relay definitions.
        For Each eachControl In TabPage2.Controls
            intCnt = 0
            If eachControl.GetType().ToString = "System.Windows.Forms.ComboBox" Then
                Dim combo As ComboBox = eachControl
                If ind <= 47 Then
                    If ind = 0 Then
                        DateInfo.WriteLine(vbCrLf + "************************************************************")
                        DateInfo.WriteLine(LangBufferHash("strPrintInDef"))
                        DateInfo.WriteLine("************************************************************")
                    End If
                    Dim paramline(), paramnames() As String
                    ' paramnames is indexed by position plus one, so its first comma-separated
                    ' entry is not used as a field name here.
                    paramline = Split(LangBufferHash("strParamIndefDesc"), ",")
                    paramnames = Split(LangBufferHash("strParamIndef"), ",")

                    ' The label number is 83 + group * 6 + position, computed before the & joins
                    ' because + binds tighter. Example: ind 13 is group 2, position 1, giving
                    ' "96:" with paramnames(2). Position 0 also writes the group's line from
                    ' paramline.
                    If ind Mod 6 = 0 Then
                        DateInfo.WriteLine("INDEF" & ind \ 6 & " : " & paramline(ind \ 6))
                        DateInfo.WriteLine(formatParameterLabel((83 + (ind \ 6) * 6 & ":" & paramnames(ind Mod 6 + 1)), 30) & vbTab & eachControl.Text)
                    ElseIf ind Mod 6 = 1 Then
                        DateInfo.WriteLine(formatParameterLabel((83 + (ind \ 6) * 6 + 1 & ":" & paramnames(ind Mod 6 + 1)), 30) & vbTab & eachControl.Text)
                    ElseIf ind Mod 6 = 2 Then
                        DateInfo.WriteLine(formatParameterLabel((83 + (ind \ 6) * 6 + 2 & ":" & paramnames(ind Mod 6 + 1)), 30) & vbTab & eachControl.Text)
                    ElseIf ind Mod 6 = 3 Then
                        DateInfo.WriteLine(formatParameterLabel((83 + (ind \ 6) * 6 + 3 & ":" & paramnames(ind Mod 6 + 1)), 30) & vbTab & eachControl.Text)
                    ElseIf ind Mod 6 = 4 Then
                        DateInfo.WriteLine(formatParameterLabel((83 + (ind \ 6) * 6 + 4 & ":" & paramnames(ind Mod 6 + 1)), 30) & vbTab & eachControl.Text)
                    ElseIf ind Mod 6 = 5 Then
                        DateInfo.WriteLine(formatParameterLabel((83 + (ind \ 6) * 6 + 5 & ":" & paramnames(ind Mod 6 + 1)), 30) & vbTab & eachControl.Text)
                    End If

                Else
                    ' Relay numbers start at 65: ind 48 writes "65: RELDEF0", ind 50 writes "67:
                    ' RELDEF2".
                    If ind = 48 Then
                        DateInfo.WriteLine(vbCrLf + "************************************************************")
                        DateInfo.WriteLine(LangBufferHash("strPrintRelDef"))
                        DateInfo.WriteLine("************************************************************")
                    End If
                    DateInfo.WriteLine(formatParameterLabel((17 + ind & ": RELDEF" & ind - 48), 30) & vbTab & eachControl.Text)
                End If
                ind = ind + 1
            End If
        Next

        DateInfo.WriteLine(vbCrLf + "************************************************************")
        DateInfo.WriteLine(LangBufferHash("strPrintSensor"))
        DateInfo.WriteLine("************************************************************")
        ind = 0
        ' Sensor TextBoxes alternate resistance (even ind) and reading (odd ind); ind 0 to 11 are
        ' oil pressure in bar, 12 to 23 coolant temperature in °C, numbered from 131. Example: ind
        ' 0 is "131" resistance, ind 1 is "132" oil pressure.
        For Each eachControl In TabPage4.Controls
            If eachControl.GetType().ToString = "System.Windows.Forms.TextBox" Then
                If ind = 0 Then
                    DateInfo.WriteLine(formatParameterLabel(LangBufferHash("strOilPress"), 25, " "c))
                End If

                If ind = 12 Then
                    DateInfo.WriteLine(formatParameterLabel(LangBufferHash("strCoolantTemp"), 25, " "c))

                End If
                ' Odd ind of 24 or more writes nothing, while even ind is still written as a
                ' resistance.
                If ind Mod 2 = 0 Then
                    DateInfo.WriteLine(formatParameterLabel((131 + ind & ":" & LangBufferHash("lblResValue")), 30) & vbTab & eachControl.Text & " ohm")
                ElseIf ind < 12 Then
                    DateInfo.WriteLine(formatParameterLabel((131 + ind & ":" & LangBufferHash("lblOilPress")), 30) & vbTab & eachControl.Text & " bar")
                ElseIf ind < 24 Then
                    DateInfo.WriteLine(formatParameterLabel((131 + ind & ":" & LangBufferHash("lblCoolantTemp")), 30) & vbTab & eachControl.Text & " °C")
                End If
                ' A blank line follows every twelfth box, closing each sensor table.
                If ind Mod 12 = 11 Then
                    DateInfo.WriteLine(" ")
                End If
                ind = ind + 1
            End If


        Next

        ' The writer is closed before Notepad opens the file so the buffered text is on disk.
        DateInfo.Close()
        fs.Close()

        MsgBox(LangBufferHash("strParamFileCreated"))

        If File.Exists("parameters.txt") Then
            ' The full path is quoted so a directory containing spaces still opens.
            Shell("notepad.exe """ & Path.GetFullPath("parameters.txt") & """", AppWinStyle.NormalFocus)
        End If


    End Sub
    ''' <summary>
    ''' Places childCtl over a status bar panel: x is the sum of the preceding panels' widths plus
    ''' one pixel per preceding panel, and the width shrinks by that same count. Example: panels 100
    ''' and 150 wide with panelIndex 2 give x 252 and width of panel 2 minus 2. panelIndex must be a
    ''' valid index into sbar.Panels.
    ''' </summary>
    Public Sub AddControlToStatusBar(ByVal sbar As StatusBar, ByVal panelIndex As Integer, ByVal childCtl As Control)
        sbar.Controls.Add(childCtl)
        Dim loc As Integer = 0
        Dim space As Integer = 0
        If panelIndex > 0 Then
            For currentPanelIndex As Integer = 0 To panelIndex - 1
                loc += sbar.Panels(currentPanelIndex).Width
                space += 1
            Next currentPanelIndex
        End If
        childCtl.Location = New Point(loc + space, 2)
        childCtl.Size = New Size(sbar.Panels(panelIndex).Width - space, sbar.Height - 2)
    End Sub

    Private Sub MenuItem12_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem12.Click
        printToFile()
    End Sub

    Private Sub MenuItem13_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem13.Click
        sendToPrinter()
    End Sub

    ''' <summary>
    ''' Appends strLength dots and cuts to strLength, so short labels are padded and long ones
    ''' truncated. Example: "65: RELDEF0" (11 chars) with 30 becomes those 11 chars and 19 dots; an
    ''' empty label becomes 30 dots.
    ''' </summary>
    Private Function formatParameterLabel(ByVal paramaterLabel As String, ByVal strLength As Integer) As String
        For i As Integer = 1 To strLength
            paramaterLabel = paramaterLabel & "."
        Next
        formatParameterLabel = paramaterLabel.Substring(0, strLength)
    End Function

    ''' <summary>
    ''' Same padding with a chosen fill character; the sensor sub-headings use spaces.
    ''' </summary>
    Private Function formatParameterLabel(ByVal paramaterLabel As String, ByVal strLength As Integer, ByVal fillWith As Char) As String
        For i As Integer = 1 To strLength
            paramaterLabel = paramaterLabel & fillWith
        Next
        formatParameterLabel = paramaterLabel.Substring(0, strLength)
    End Function

    ''' <summary>
    ''' Clears every show flag and mainForm's download status, message flag, progress and serial
    ''' warning counter, and marks parameters as not downloaded.
    ''' </summary>
    Private Sub frmParameters547_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        MenuItem5.Enabled = False

        showPGMParam = False
        showFactoryParam = False
        showStringParam = False
        showSensorParam = False
        showOperatingParam = False
        showInputRelayParam = False
        showWeeklySchedule = False

        mainForm.downloadSta = 0
        downloaded = False
        mainForm.message_sent = False
        mainForm.ProgressBar1.Value = 0
        mainForm.cntSerialportwarn = 0

    End Sub

    ''' <summary>
    ''' Sets the icon from the startup folder, hides the spare menu items and the event log item,
    ''' and enables MenuItem2 only while a device is connected.
    ''' </summary>
    Private Sub frmParameters547_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Icon = New Icon(Application.StartupPath & "\genseticonNNnn.ico")
        MenuItem10.Visible = False
        MenuItem9.Visible = False
        miSavingToDevice.Enabled = False
        With TabControl1
            .Font = New Font("Arial", 8, FontStyle.Bold, GraphicsUnit.Point)
        End With
        miEventLog.Enabled = False
        miEventLog.Visible = False


        If isDeviceConnected = True Then
            MenuItem2.Enabled = True
        Else
            MenuItem2.Enabled = False
        End If

        ' The progress bar is laid over the status bar's third panel (index 2).
        AddControlToStatusBar(sbr, 2, ProgressBar1)

        sbpStatus.Text = LangBufferHash("strParametreClick")

        ' Tab pages 0 to 5 are emptied.
        TabControl1.TabPages.Item(0).Controls.Clear()
        TabControl1.TabPages.Item(1).Controls.Clear()
        TabControl1.TabPages.Item(2).Controls.Clear()
        TabControl1.TabPages.Item(3).Controls.Clear()
        TabControl1.TabPages.Item(4).Controls.Clear()
        TabControl1.TabPages.Item(5).Controls.Clear()


        ProgressBar1.Value = 0
    End Sub

    ''' <summary>
    ''' Downloads parameters for the event log through mainForm, resets the menus and runs
    ''' checkPassword. If no device is connected it warns and closes; either way downloaded is set
    ''' and the form closes at the end.
    ''' </summary>
    Private Sub miEventLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        miEventLog.Enabled = False
        mainForm.downloadParametersForEventLOG()


        MenuItem2.Enabled = False
        parameterHoursModified = False
        MenuItem5.Enabled = True
        MenuItem6.Enabled = True



        MenuItem2.Enabled = False
        checkPassword()

        If isDeviceConnected = True Then
            MenuItem2.Enabled = True
        Else

            MenuItem2.Enabled = False
            MsgBox(LangBufferHash("errNotConnected"), vbExclamation)
            Me.Close()
        End If
        downloaded = True
        miEventLog.Enabled = True

        Me.Close()
    End Sub

    Private Sub MenuItem18_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem18.Click
        ' Shown modally with this form as owner.
        frmLogo.ShowDialog(Me)
    End Sub

    Private Sub TabPage1_Click(sender As System.Object, e As System.EventArgs) Handles TabPage1.Click

    End Sub
End Class
