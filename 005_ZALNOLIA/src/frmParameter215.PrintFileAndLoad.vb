Imports System.IO

Partial Public Class frmParameter215
    Inherits System.Windows.Forms.Form

    Friend WithEvents sbpStatus As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sbr As System.Windows.Forms.StatusBar
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem

#Region "properties for showing forms"
#End Region

#Region "printer/file --> parameters"
    Private Sub printToFile()
        Dim i As Integer
        Dim ctl As Control
        Dim combox As ComboBox
        Dim fs As FileStream
        Dim SW As StreamWriter
        ' The file name is relative, so it resolves against the process's current directory. Any
        ' earlier file there is replaced.
        If File.Exists("parameters.txt") Then
            File.Delete("parameters.txt")
        End If

        fs = File.Create("parameters.txt")
        SW = New StreamWriter(fs)

        SW.WriteLine("************************************************************")
        SW.WriteLine(LangBufferHash("strPrintGenParam"))
        SW.WriteLine("************************************************************")
        SW.WriteLine(vbCrLf & "************************************************************")
        SW.WriteLine(LangBufferHash("strPrintFactoryConfig"))
        SW.WriteLine("************************************************************")

        i = 0

        For Each ctl In TabPage1.Controls
            If ctl.GetType().ToString() = "System.Windows.Forms.TextBox" Then
                ' The digits in the text box name select the label from programs, so a box whose
                ' name contains 12 is printed with programs(12).
                i = Val(ExtractNumbers(ctl.Name))
                SW.WriteLine(formatParameterLabel(programs(i), 30) & vbTab & ctl.Text)
            End If
        Next

        '**************************************************************
        '*                  Print in/rel parameters                   *
        '**************************************************************
        Dim idx As Integer = 0
        Dim j As Integer = 0
        For Each ctl In TabPage2.Controls
            j = 0
            ' idx counts only combo boxes, in the order of the Controls collection. Other control
            ' types leave the numbering unchanged.
            If ctl.GetType().ToString() = "System.Windows.Forms.ComboBox" Then
                combox = ctl
                ' The first 48 combo boxes (idx 0 to 47) are inputs in 8 groups of 6. An INDEF
                ' line starts each group.
                If idx <= 47 Then  'input

                    If idx = 0 Then
                        SW.WriteLine(vbCrLf & "************************************************************")
                        SW.WriteLine(LangBufferHash("strPrintInDef"))
                        SW.WriteLine("************************************************************")
                    End If


                    Dim strInDesc As String() = Split(LangBufferHash("strParamIndefDesc"), ",")
                    Dim strInParam As String() = Split(LangBufferHash("strParamIndef"), ",")

                    ' Every branch prints the number 83 + idx and takes strInParam at position +
                    ' 1, so index 0 of that list is never used here. For example, idx 13 is group
                    ' 2, position 1, and is printed as 96 with strInParam(2).
                    If idx Mod 6 = 0 Then
                        SW.WriteLine("INDEF" & CStr(idx \ 6) & " : " & strInDesc(idx \ 6))
                        SW.WriteLine(formatParameterLabel(CStr(83 + (idx \ 6) * 6) & ":" & strInParam(idx Mod 6 + 1), 30) & vbTab & ctl.Text)
                    ElseIf idx Mod 6 = 1 Then
                        SW.WriteLine(formatParameterLabel(CStr(83 + (idx \ 6) * 6 + 1) & ":" & strInParam(idx Mod 6 + 1), 30) & vbTab & ctl.Text)
                    ElseIf idx Mod 6 = 2 Then
                        SW.WriteLine(formatParameterLabel(CStr(83 + (idx \ 6) * 6 + 2) & ":" & strInParam(idx Mod 6 + 1), 30) & vbTab & ctl.Text)
                    ElseIf idx Mod 6 = 3 Then
                        SW.WriteLine(formatParameterLabel(CStr(83 + (idx \ 6) * 6 + 3) & ":" & strInParam(idx Mod 6 + 1), 30) & vbTab & ctl.Text)
                    ElseIf idx Mod 6 = 4 Then
                        SW.WriteLine(formatParameterLabel(CStr(83 + (idx \ 6) * 6 + 4) & ":" & strInParam(idx Mod 6 + 1), 30) & vbTab & ctl.Text)
                    ElseIf idx Mod 6 = 5 Then
                        SW.WriteLine(formatParameterLabel(CStr(83 + (idx \ 6) * 6 + 5) & ":" & strInParam(idx Mod 6 + 1), 30) & vbTab & ctl.Text)
                    End If
                Else  ' relay
                    If idx = 48 Then
                        SW.WriteLine(vbCrLf & "************************************************************")
                        SW.WriteLine(LangBufferHash("strPrintRelDef"))
                        SW.WriteLine("************************************************************")
                    End If

                    ' Relay numbers continue at 17 + idx, so idx 48 prints as 65 with RELDEF0.
                    SW.WriteLine(formatParameterLabel(CStr(17 + idx) & ": RELDEF" & CStr(idx - 48), 30) & vbTab & ctl.Text)

                End If
                idx += 1
            End If
        Next
        SW.WriteLine(vbCrLf & "************************************************************")
        SW.WriteLine(LangBufferHash("strPrintSensor"))
        SW.WriteLine("************************************************************")

        idx = 0
        For Each ctl In TabPage4.Controls
            ' Text boxes alternate between a resistance value in ohm and a reading. The first 12
            ' (idx 0 to 11) belong to oil pressure and the next 12 (idx 12 to 23) to coolant
            ' temperature. Odd indexes of 24 or more print nothing but are still counted.
            If ctl.GetType().ToString() = "System.Windows.Forms.TextBox" Then
                If idx = 0 Then
                    SW.WriteLine(formatParameterLabel(CStr(LangBufferHash("strOilPress")), 25, " "c))
                End If
                If idx = 12 Then
                    SW.WriteLine(formatParameterLabel(CStr(LangBufferHash("strCoolantTemp")), 25, " "c))
                End If
                If idx Mod 2 = 0 Then 'print station label
                    ' The parameter number is 131 + idx, so idx 13 prints as 144, a coolant
                    ' temperature reading.
                    SW.WriteLine(formatParameterLabel(CStr(131 + idx) & ":" & LangBufferHash("lblResValue"), 30) & vbTab & ctl.Text & " " & "ohm")
                ElseIf idx < 12 Then
                    SW.WriteLine(formatParameterLabel(CStr(131 + idx) & ":" & LangBufferHash("lblOilPress"), 30) & vbTab & ctl.Text & " " & "bar")
                ElseIf idx < 24 Then
                    SW.WriteLine(formatParameterLabel(CStr(131 + idx) & ":" & LangBufferHash("lblCoolantTemp"), 30) & vbTab & ctl.Text & " " & "°C")
                End If
                ' A blank line follows every twelfth box, which separates the two sensor tables.
                If idx Mod 12 = 11 Then SW.WriteLine(" ")
                idx += 1
            End If
        Next
        ' Closing the writer first flushes its buffer, so the file is complete before Notepad
        ' opens it.
        SW.Close()
        fs.Close()

        MsgBox(LangBufferHash("strParamFileCreated"))

        If File.Exists("parameters.txt") Then
            ' The full path is wrapped in quotes so that a directory containing spaces still
            ' reaches Notepad as one argument.
            Shell("notepad.exe """ & Path.GetFullPath("parameters.txt") & """", AppWinStyle.NormalFocus)
        End If


    End Sub

#End Region

#Region "stauts bar panel for progress bar"
    ''' <summary>
    ''' Places childCtl over the panel at panelIndex. It sums the widths of all earlier panels and
    ''' adds one pixel per panel for the borders. For example, with widths 100 and 150 and
    ''' panelIndex 2, x is 252 and the width is the panel's width minus 2.
    ''' </summary>
    Public Sub AddControlToStatusBar(ByVal sbar As StatusBar, ByVal panelIndex As Integer, ByVal childCtl As Control)
        sbar.Controls.Add(childCtl)
        Dim w As Integer = 0
        Dim bw As Integer = 0
        For idx As Integer = 0 To panelIndex - 1
            w += sbar.Panels(idx).Width
            bw += 1
        Next
        childCtl.Location = New System.Drawing.Point(w + bw, 2)
        ' The control starts 2 pixels down and is 2 pixels shorter than the bar, so it stays
        ' inside the bar's top edge.
        childCtl.Size = New Size(sbar.Panels(panelIndex).Width - bw, sbar.Height - 2)

    End Sub
#End Region

    Private Sub MenuItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem12.Click
        printToFile()
    End Sub

    Private Sub MenuItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem13.Click
        sendToPrinter()
    End Sub

    'fill string with periods
    Private Function formatParameterLabel(ByVal paramaterLabel As String, ByVal strLength As Integer) As String
        ' The loop appends strLength periods before the cut, so the result is always exactly
        ' strLength characters. For example, "96:Mode" at 30 becomes 7 characters plus 23 periods,
        ' while a longer label is truncated.
        For i As Integer = 1 To strLength
            paramaterLabel = paramaterLabel & "."
        Next
        formatParameterLabel = paramaterLabel.Substring(0, strLength)
        Exit Function
    End Function

    ''' <summary>
    ''' This overload works the same way but pads with fillWith. The sensor section headings use it
    ''' with spaces.
    ''' </summary>
    Private Function formatParameterLabel(ByVal paramaterLabel As String, ByVal strLength As Integer, ByVal fillWith As Char) As String
        For i As Integer = 1 To strLength
            paramaterLabel = paramaterLabel & fillWith
        Next
        formatParameterLabel = paramaterLabel.Substring(0, strLength)
        Exit Function
    End Function


    Private Sub frmParameter215_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Closing clears every show flag and returns mainForm's download state, message flag,
        ' progress bar and serial-port warning counter to zero.
        MenuItem5.Enabled = False
        showPGMParam = False
        showFactoryParam = False
        showStringParam = False
        showSensorParam = False
        showOperatingParam = False
        showInputRelayParam = False
        showWeeklySchedule = False
        mainForm.downloadSta = 0
        downloaded = True
        mainForm.message_sent = False
        mainForm.ProgressBar1.Value = 0
        mainForm.cntSerialportwarn = 0

    End Sub

    Private Sub frmParameter215_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        ' The icon is loaded from the application's startup folder, not from the current directory
        ' that printToFile writes to.
        Me.Icon = New System.Drawing.Icon(Application.StartupPath & "\" & "genseticonNNnn.ico")
        MenuItem10.Visible = False
        MenuItem9.Visible = False
        With TabControl1
            .Font = New Font("Arial", 8, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        End With
        MenuItem10.Visible = False
        ' Menu item 2 is enabled only while a device is connected.
        If isDeviceConnected = True Then
            MenuItem2.Enabled = True
        Else
            MenuItem2.Enabled = False
        End If

        ' Puts ProgressBar1 over panel 2 of sbr, using the widths of panels 0 and 1.
        Call AddControlToStatusBar(sbr, 2, ProgressBar1)
        sbpStatus.Text = LangBufferHash("strParametreClick")

        ' Removes every control from the first five tab pages when the form loads.
        TabControl1.TabPages.Item(0).Controls.Clear()
        TabControl1.TabPages.Item(1).Controls.Clear()
        TabControl1.TabPages.Item(2).Controls.Clear()
        TabControl1.TabPages.Item(3).Controls.Clear()
        TabControl1.TabPages.Item(4).Controls.Clear()

        ProgressBar1.Value = 0

    End Sub

    Private Sub TabPage1_Click(sender As System.Object, e As System.EventArgs) Handles TabPage1.Click

    End Sub
End Class
