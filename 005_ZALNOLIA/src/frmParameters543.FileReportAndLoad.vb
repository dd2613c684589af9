' Writes the values shown on the parameter tabs to a labeled text report, opens it in Notepad, and
' handles the form's load and close bookkeeping. printToFile reads TabPage1, TabPage3, TabPage2
' and TabPage4 in that order. For TabPage1 it takes the parameter index from the control name; on
' the other three tabs it relies on the order of the Controls collection to give each control its
' parameter number. formatParameterLabel pads those labels to a fixed width. Load clears all six
' tab pages and fits the progress bar into the status bar through AddControlToStatusBar. Closing
' resets the display, download and progress state also kept on mainForm, the same steps as
' ResetFlags.
Partial Public Class frmParameters543
    Inherits System.Windows.Forms.Form

    Friend WithEvents miEventLog As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem

    Private Sub printToFile()
        Dim cntr As Integer
        Dim temp1Str As String
        Dim temp2Str As String
        Dim ctl As Control
        Dim cbo As ComboBox
        Dim strHourOn As String
        Dim strHourOff As String
        Dim strMinOff As String
        Dim strOnTime As String
        Dim intCntr2 As Integer
        Dim intCntr3 As Integer
        Dim bfound As Boolean

        ' The report is rebuilt from scratch each time, and the relative path means it lands in
        ' the current working directory.
        If System.IO.File.Exists("parameters.txt") Then
            System.IO.File.Delete("parameters.txt")
        End If
        Dim fs As System.IO.FileStream = System.IO.File.Create("parameters.txt")
        Dim sw As System.IO.StreamWriter = New System.IO.StreamWriter(fs)
        'Write to the file:
        sw.WriteLine("************************************************************")
        sw.WriteLine(LangBufferHash.Item("strPrintGenParam"))
        sw.WriteLine("************************************************************")
        sw.WriteLine(vbCrLf & "************************************************************")
        sw.WriteLine(LangBufferHash.Item("strPrintFactoryConfig"))
        sw.WriteLine("************************************************************")
        cntr = 0
        For Each ctl In TabPage1.Controls
            If ctl.GetType().ToString = "System.Windows.Forms.TextBox" Then
                ' The label index is not the control's position: the value ExtractNumbers gives
                ' for the TextBox name is parsed with Val and used to index programs.
                cntr = CInt(Val(ExtractNumbers(ctl.Name)))
                sw.WriteLine(formatParameterLabel(programs(cntr), 30) & vbTab & ctl.Text)
            End If
        Next

        cntr = 0
        intCntr2 = 0
        intCntr3 = 0
        strHourOn = ""
        temp1Str = ""
        strHourOff = ""
        strMinOff = ""
        strOnTime = ""
        temp2Str = ""
        ' Weekly schedule combos are read in groups of four: on hour, on minute, off hour, off
        ' minute. The section header is written only when at least one combo exists, so an empty
        ' tab adds nothing.
        For Each ctl In TabPage3.Controls
            If ctl.GetType().ToString = "System.Windows.Forms.ComboBox" Then
                If cntr = 0 Then
                    sw.WriteLine(vbCrLf & "************************************************************")
                    sw.WriteLine(LangBufferHash.Item("strPrintWeeklyOp"))
                    sw.WriteLine("************************************************************")
                End If

                If cntr Mod 4 = 0 Then
                    strHourOn = ctl.Text
                    ' Only an exact "0" is widened to "00"; other single digits such as "5" stay
                    ' one character.
                    If strHourOn = "0" Then strHourOn = "00"
                    intCntr2 += 1
                ElseIf cntr Mod 4 = 1 Then
                    temp1Str = ctl.Text
                    If temp1Str = "0" Then temp1Str = "00"
                    intCntr2 += 1
                ElseIf cntr Mod 4 = 2 Then
                    strHourOff = ctl.Text
                    If strHourOff = "0" Then strHourOff = "00"
                    intCntr2 += 1
                ElseIf cntr Mod 4 = 3 Then
                    strMinOff = ctl.Text
                    If strMinOff = "0" Then strMinOff = "00"
                    intCntr2 += 1
                    bfound = True
                End If


                ' intCntr2 rises once per combo, so it is a multiple of four only after each
                ' fourth combo, when a full on/off group is held.
                If intCntr2 Mod 4 = 0 And bfound = True Then
                    ' intCntr3 advances by two per group, so the first group prints as 51 and 52
                    ' and the second as 53 and 54.
                    sw.WriteLine(CInt(51 + intCntr3) & " ON  :  " & strHourOn & ":" & temp1Str)
                    intCntr3 += 1
                    sw.WriteLine(CInt(51 + intCntr3) & " OFF :  " & strHourOff & ":" & strMinOff)

                    intCntr3 += 1
                End If

                cntr = cntr + 1
            End If
        Next

        cntr = 0
        intCntr2 = 0
        ' The first 48 combos (cntr 0 to 47) form eight INDEF groups of six; every combo after
        ' that is a RELDEF entry.
        For Each ctl In TabPage2.Controls
            intCntr2 = 0
            If ctl.GetType().ToString = "System.Windows.Forms.ComboBox" Then

                cbo = CType(ctl, ComboBox)

                If (cntr <= 47) Then
                    If (cntr = 0) Then
                        sw.WriteLine(vbCrLf & "************************************************************")
                        sw.WriteLine(LangBufferHash.Item("strPrintInDef"))
                        sw.WriteLine("************************************************************")
                    End If

                    ' aLangList is indexed by group (0 to 7) and aParamList by position plus one
                    ' (1 to 6), so these lists need at least eight and seven entries.
                    Dim aLangList() As String = Split(LangBufferHash.Item("strParamIndefDesc"), ",")
                    Dim aParamList() As String = Split(LangBufferHash.Item("strParamIndef"), ",")
                    If (cntr Mod 6 = 0) Then
                        sw.WriteLine("INDEF" & CInt(cntr \ 6) & " : " & aLangList(cntr \ 6))
                        ' Each branch's number works out to 83 + cntr; for example cntr 7 is group
                        ' 1, position 1, giving 83 + 6 + 1 = 90.
                        sw.WriteLine(formatParameterLabel(83 + ((cntr \ 6) * 6) & ":" & aParamList(cntr Mod 6 + 1), 30) & vbTab & ctl.Text)
                    ElseIf cntr Mod 6 = 1 Then
                        sw.WriteLine(formatParameterLabel(83 + ((cntr \ 6) * 6 + 1) & ":" & aParamList(cntr Mod 6 + 1), 30) & vbTab & ctl.Text)
                    ElseIf cntr Mod 6 = 2 Then
                        sw.WriteLine(formatParameterLabel(83 + ((cntr \ 6) * 6 + 2) & ":" & aParamList(cntr Mod 6 + 1), 30) & vbTab & ctl.Text)
                    ElseIf cntr Mod 6 = 3 Then
                        sw.WriteLine(formatParameterLabel(83 + ((cntr \ 6) * 6 + 3) & ":" & aParamList(cntr Mod 6 + 1), 30) & vbTab & ctl.Text)
                    ElseIf cntr Mod 6 = 4 Then
                        sw.WriteLine(formatParameterLabel(83 + ((cntr \ 6) * 6 + 4) & ":" & aParamList(cntr Mod 6 + 1), 30) & vbTab & ctl.Text)
                    ElseIf cntr Mod 6 = 5 Then
                        sw.WriteLine(formatParameterLabel(83 + ((cntr \ 6) * 6 + 5) & ":" & aParamList(cntr Mod 6 + 1), 30) & vbTab & ctl.Text)
                    End If

                Else

                    If (cntr = 48) Then
                        sw.WriteLine(vbCrLf & "************************************************************")
                        sw.WriteLine(LangBufferHash.Item("strPrintRelDef"))
                        sw.WriteLine("************************************************************")

                    End If
                    ' Relay numbers continue from 65, so cntr 48 prints "65: RELDEF0" and cntr 49
                    ' prints "66: RELDEF1".
                    sw.WriteLine(formatParameterLabel((17 + cntr) & ": RELDEF" & CInt(cntr - 48), 30) & vbTab & ctl.Text)

                End If

                cntr += 1
            End If
        Next
        sw.WriteLine(vbCrLf & "************************************************************")
        sw.WriteLine(LangBufferHash.Item("strPrintSensor"))
        sw.WriteLine("************************************************************")
        cntr = 0
        ' Sensor text boxes come in resistance/value pairs. The first twelve are oil pressure and
        ' the next twelve are coolant temperature, each numbered 131 + cntr. For example, cntr 13
        ' gives 144 with a coolant reading.
        For Each ctl In TabPage4.Controls
            If ctl.GetType().ToString = "System.Windows.Forms.TextBox" Then
                If cntr = 0 Then sw.WriteLine(formatParameterLabel(CStr(LangBufferHash.Item("strOilPress")), 25, " "c))
                If cntr = 12 Then sw.WriteLine(formatParameterLabel(CStr(LangBufferHash.Item("strCoolantTemp")), 25, " "c))
                If cntr Mod 2 = 0 Then
                    sw.WriteLine(formatParameterLabel(CStr(CInt(131 + cntr) & ":" & LangBufferHash.Item("lblResValue")), 30) & vbTab & ctl.Text & " ohm")
                Else
                    ' From cntr 24 on, odd boxes print nothing, while even boxes still print an
                    ' ohm line.
                    If cntr < 12 Then
                        sw.WriteLine(formatParameterLabel(CStr(CInt(131 + cntr) & ":" & LangBufferHash.Item("lblOilPress")), 30) & vbTab & ctl.Text & " bar")
                    ElseIf cntr < 24 Then
                        sw.WriteLine(formatParameterLabel(CStr(CInt(131 + cntr) & ":" & LangBufferHash.Item("lblCoolantTemp")), 30) & vbTab & ctl.Text & " °C")
                    End If
                End If
                ' A blank line follows every twelfth box, separating the two sensor tables.
                If cntr Mod 12 = 11 Then sw.WriteLine(" ")
                cntr = cntr + 1
            End If
        Next
        ' The writer is closed before its stream so buffered text is flushed into the file before
        ' Notepad opens it.
        sw.Close()
        fs.Close()
        MsgBox(LangBufferHash.Item("strParamFileCreated"))
        If System.IO.File.Exists("parameters.txt") Then
            ' The full path is wrapped in quotes so Notepad receives it as one argument even if it
            ' contains spaces.
            Shell("notepad.exe """ & System.IO.Path.GetFullPath("parameters.txt") & """", AppWinStyle.NormalFocus)
        End If

    End Sub

    ''' <summary>
    ''' Places a control over one status bar panel. X sums the widths of all panels before
    ''' panelIndex, and each earlier panel adds one pixel for its separator. For example, panelIndex
    ''' 2 with widths 100 and 150 gives X 250, location 252, and width equal to panel 2's width
    ''' minus 2.
    ''' </summary>
    Sub AddControlToStatusBar(ByVal sbar As StatusBar, ByVal panelIndex As Integer, ByVal childCtl As Control)
        sbar.Controls.Add(childCtl)
        Dim X As Integer = 0
        Dim sepcount As Integer = 0

        If (panelIndex > 0) Then
            For i As Integer = 0 To panelIndex - 1
                X += sbar.Panels(i).Width
                sepcount += 1
            Next
        End If

        childCtl.Location = New Point(X + sepcount, 2)
        childCtl.Size = New Size(sbar.Panels(panelIndex).Width - sepcount, sbar.Height - 2)
    End Sub

    ''' <summary>
    ''' Writes the parameter report to a file and shows it.
    ''' </summary>
    Private Sub MenuItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem12.Click
        printToFile()
    End Sub

    Private Sub MenuItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem13.Click
        sendToPrinter()
    End Sub
    ''' <summary>
    ''' Appends strLength dots and then cuts to exactly strLength characters, so short labels are
    ''' dot-filled and long ones truncated. For example, "ABC" with 5 becomes "ABC.." and "ABCDEFG"
    ''' becomes "ABCDE".
    ''' </summary>
    Private Function formatParameterLabel(ByVal paramaterLabel As String, ByVal strLength As Integer) As String
        Dim cntr As Integer
        Dim retStr As String
        For cntr = 1 To strLength
            paramaterLabel &= "."
        Next
        retStr = paramaterLabel.Substring(0, strLength)
        Return retStr
    End Function
    ''' <summary>
    ''' Same padding with a chosen fill character; printToFile passes a space for the oil pressure
    ''' and coolant subheadings.
    ''' </summary>
    Private Function formatParameterLabel(ByVal paramaterLabel As String, ByVal strLength As Integer, ByVal fillWith As Char) As String
        Dim cntr As Integer
        Dim retStr As String
        For cntr = 1 To strLength
            paramaterLabel &= fillWith
        Next
        retStr = paramaterLabel.Substring(0, strLength)
        Return retStr
    End Function

    ''' <summary>
    ''' Clearing these flags on close lets the next opening of a parameter view start from a clean
    ''' state.
    ''' </summary>
    Private Sub frmParameters543_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' disable open saved file menu item when any parameter is open
        MenuItem5.Enabled = False

        showPGMParam = False
        showFactoryParam = False
        showStringParam = False
        showSensorParam = False
        showOperatingParam = False
        showInputRelayParam = False
        showWeeklySchedule = False

        ' Download status, the sent-message flag, the progress bar and the serial warning count on
        ' mainForm return to zero so a later download starts fresh.
        mainForm.downloadSta = 0
        downloaded = False
        downloadFlag = False
        mainForm.message_sent = False

        mainForm.ProgressBar1.Value = 0
        mainForm.cntSerialportwarn = 0

    End Sub

    ''' <summary>
    ''' Performs the same resets as FormClosing without closing the form.
    ''' </summary>
    Private Sub ResetFlags()
        ' disable open saved file menu item when any parameter is open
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
        downloadFlag = False
        mainForm.message_sent = False

        mainForm.ProgressBar1.Value = 0
        mainForm.cntSerialportwarn = 0

    End Sub

    Private Sub frmParameters543_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = New System.Drawing.Icon(Application.StartupPath & "\genseticonNNnn.ico")
        MenuItem10.Visible = False
        MenuItem9.Visible = False
        miSavingToDevice.Enabled = False


        ' The menu item stays enabled only while a device is connected.
        If isDeviceConnected = True Then
            MenuItem2.Enabled = True
        Else
            MenuItem2.Enabled = False
        End If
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
        ' The progress bar is laid over status bar panel 2.
        AddControlToStatusBar(sbr, 2, ProgressBar1)
        sbpStatus.Text = LangBufferHash.Item("strParametreClick")
        ' All six tabs start empty; printToFile on empty tabs writes only the factory and sensor
        ' headers.
        TabControl1.TabPages(0).Controls.Clear()
        TabControl1.TabPages(1).Controls.Clear()
        TabControl1.TabPages(2).Controls.Clear()
        TabControl1.TabPages(3).Controls.Clear()
        TabControl1.TabPages(4).Controls.Clear()
        TabControl1.TabPages(5).Controls.Clear()

        ProgressBar1.Value = 0

    End Sub

    ''' <summary>
    ''' Downloads the parameters for the event log through mainForm and runs the password check.
    ''' When no device is connected it shows an error and closes the form. The form then closes in
    ''' either case.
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
            MsgBox(LangBufferHash.Item("errNotConnected"), MsgBoxStyle.Exclamation)
            Me.Close()
        End If
        ' downloaded is set even when the device was found disconnected above.
        downloaded = True

        miEventLog.Enabled = True
        Me.Close()

    End Sub

    Private Sub MenuItem18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem18.Click
        ' The logo form opens modally with this form as its owner.
        frmLogo.ShowDialog(Me)
    End Sub


    Private Sub TabPage1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabPage1.Click

    End Sub
End Class
