' Writes the form's parameter tabs to a text report, parameters.txt, in the application's startup
' folder and then opens it in Notepad; MenuItem12_Click calls printToFile and MenuItem13_Click
' calls sendToPrinter. printToFile reads the controls of four tab pages in collection order. For
' each section it keeps a running position counter that decides each line's number and label. It
' pads labels with formatParameterLabel so values line up after a tab, and takes headings and
' labels from LangBufferHash keys. Load enables the store menu only when a device is connected,
' hosts the progress bar in the status bar and empties six tab pages, while FormClosing clears the
' show flags and resets download state on mainForm.
Partial Public Class frmParameters327
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents sbpStatus As System.Windows.Forms.StatusBarPanel
    ''' <summary>
    ''' Sits inside the status bar rather than on the form, because Load places it there with
    ''' AddControlToStatusBar.
    ''' </summary>
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents sbr As System.Windows.Forms.StatusBar
#End Region

    Private Sub printToFile()

        '****************************************************************
        'Description: Print Parameters to File
        'Parameters : 
        'Returns    : NONE
        '****************************************************************

        Dim control As Control
        Dim combox As ComboBox
        Dim indexOfControl As Integer
        Dim brandDEF, hourON, minuteON, hourOFF, minuteOFF As String
        Dim DEFStr() As String
        Dim itemNo As Integer
        Dim counter As Integer
        Dim enable_item As Boolean
        Dim arrayIndef() As String
        Dim strPGMLabel As String
        Dim CompleteDirPath As String
        ' The report is always written next to the executable, and any earlier copy is deleted
        ' first.
        CompleteDirPath = Application.StartupPath

        If System.IO.File.Exists(CompleteDirPath & "\" & "parameters.txt") = True Then
            System.IO.File.Delete(CompleteDirPath & "\" & "parameters.txt")
        End If
        Dim strFile As System.IO.FileStream
        strFile = System.IO.File.Create(CompleteDirPath & "\" & "parameters.txt")
        ' Every line below goes through this writer; closing it at the end flushes the buffered
        ' text before Notepad opens the file.
        Dim objWriter As New System.IO.StreamWriter(strFile)

        objWriter.WriteLine("************************************************************")
        objWriter.WriteLine(LangBufferHash("strPrintGenParam"))
        objWriter.WriteLine("************************************************************")

        '************************************************************
        'General Configurations
        '************************************************************
        objWriter.WriteLine(vbCrLf & "************************************************************")
        objWriter.WriteLine(LangugaeManagment.LangBufferHash("strPrintFactoryConfig"))
        objWriter.WriteLine("************************************************************")
        indexOfControl = 0

        ' Every TextBox on this page gives one line; the label is the programs entry picked by the
        ' number found in the control's name, so values are matched to labels by name, not by
        ' position.
        For Each control In Me.TabPage1.Controls

            If control.GetType.ToString = "System.Windows.Forms.TextBox" Then

                indexOfControl = Val(ExtractNumbers(control.Name))
                objWriter.WriteLine(formatParameterLabel(programs(indexOfControl), 30) & vbTab & control.Text)
            End If
        Next

        '************************************************************
        'Weekly Schedule
        '************************************************************

        indexOfControl = 0
        itemNo = 0
        counter = 0
        brandDEF = ""
        hourON = ""
        minuteON = ""
        hourOFF = ""
        minuteOFF = ""
        strPGMLabel = ""

        ' Combo boxes are taken in collection order and grouped in fours; the heading is written
        ' only when the first combo is reached, so a page with no combos writes no heading.
        For Each control In Me.TabPage3.Controls

            If control.GetType.ToString = "System.Windows.Forms.ComboBox" Then

                If indexOfControl = 0 Then
                    objWriter.WriteLine(vbCrLf & "************************************************************")
                    objWriter.WriteLine(LangugaeManagment.LangBufferHash("strPrintWeeklyOp"))
                    objWriter.WriteLine("************************************************************")
                End If

                ' The position within the group of four picks which field the value fills; a lone
                ' "0" is widened to "00" so the times keep two digits.
                If indexOfControl Mod 4 = 0 Then
                    brandDEF = control.Text
                    If brandDEF = "0" Then
                        brandDEF = "00"
                    End If
                    itemNo += 1
                ElseIf indexOfControl Mod 4 = 1 Then
                    hourON = control.Text
                    If hourON = "0" Then
                        hourON = "00"
                    End If
                    itemNo += 1
                ElseIf indexOfControl Mod 4 = 2 Then
                    minuteON = control.Text
                    If minuteON = "0" Then
                        minuteON = "00"
                    End If
                    itemNo += 1
                ElseIf indexOfControl Mod 4 = 3 Then
                    hourOFF = control.Text
                    If hourOFF = "0" Then
                        hourOFF = "00"
                    End If
                    itemNo += 1
                    enable_item = True
                End If


                ' Here itemNo always equals indexOfControl + 1, so this fires on every fourth
                ' combo: indexes 0–3 print lines numbered 51 and 52, and indexes 4–7 print 53 and
                ' 54.
                If (itemNo Mod 4 = 0) And enable_item = True Then
                    objWriter.WriteLine(CStr(51 + counter) & " ON  :  " & brandDEF & ":" & hourON)
                    counter = counter + 1
                    objWriter.WriteLine(CStr(51 + counter) & " OFF :  " & minuteON & ":" & hourOFF)
                    counter = counter + 1
                End If
                indexOfControl = indexOfControl + 1
            End If
        Next
        '************************************************************
        'Input Definations including RELDEFs
        '************************************************************

        indexOfControl = 0
        itemNo = 0

        ' Combos 0 to 47 are read as eight input definitions of six settings each; any combo after
        ' position 47 is printed as a relay definition.
        For Each control In Me.TabPage2.Controls
            itemNo = 0
            If control.GetType.ToString = "System.Windows.Forms.ComboBox" Then

                combox = CType(control, ComboBox)

                If indexOfControl <= 47 Then

                    If indexOfControl = 0 Then
                        objWriter.WriteLine(vbCrLf & "************************************************************")
                        objWriter.WriteLine(LangugaeManagment.LangBufferHash("strPrintInDef"))
                        objWriter.WriteLine("************************************************************")

                    End If

                    ' Both lists are split again for each combo; DEFStr gives one description per
                    ' group and arrayIndef one label per setting, read from element 1 onward
                    ' because of the + 1.
                    DEFStr = Split(LangBufferHash("strParamIndefDesc"), ",")
                    arrayIndef = Split(LangBufferHash("strParamIndef"), ",")
                    ' Example: combo 12 starts group 2, so it prints "INDEF2" with DEFStr(2) and
                    ' then number 83 + 12 = 95; combo 13 is setting 1 of that group and prints as
                    ' 96 with arrayIndef(2).
                    If indexOfControl Mod 6 = 0 Then
                        objWriter.WriteLine("INDEF" & CStr(indexOfControl \ 6) & " : " & DEFStr(indexOfControl \ 6))
                        objWriter.WriteLine(formatParameterLabel(CStr(83 + (indexOfControl \ 6) * 6) & ":" & arrayIndef(indexOfControl Mod 6 + 1), 30) & vbTab & control.Text)

                    ElseIf indexOfControl Mod 6 = 1 Then
                        objWriter.WriteLine(formatParameterLabel(CStr(83 + (indexOfControl \ 6) * 6 + 1) & ":" & arrayIndef(indexOfControl Mod 6 + 1), 30) & vbTab & control.Text)
                    ElseIf indexOfControl Mod 6 = 2 Then
                        objWriter.WriteLine(formatParameterLabel(CStr(83 + (indexOfControl \ 6) * 6 + 2) & ":" & arrayIndef(indexOfControl Mod 6 + 1), 30) & vbTab & control.Text)
                    ElseIf indexOfControl Mod 6 = 3 Then
                        objWriter.WriteLine(formatParameterLabel(CStr(83 + (indexOfControl \ 6) * 6 + 3) & ":" & arrayIndef(indexOfControl Mod 6 + 1), 30) & vbTab & control.Text)
                    ElseIf indexOfControl Mod 6 = 4 Then
                        objWriter.WriteLine(formatParameterLabel(CStr(83 + (indexOfControl \ 6) * 6 + 4) & ":" & arrayIndef(indexOfControl Mod 6 + 1), 30) & vbTab & control.Text)
                    ElseIf indexOfControl Mod 6 = 5 Then
                        objWriter.WriteLine(formatParameterLabel(CStr(83 + (indexOfControl \ 6) * 6 + 5) & ":" & arrayIndef(indexOfControl Mod 6 + 1), 30) & vbTab & control.Text)
                    End If
                Else
                    ' Relay numbers continue at 17 + index, so combo 48 prints as "65: RELDEF0"
                    ' and combo 49 as "66: RELDEF1".
                    If indexOfControl = 48 Then
                        objWriter.WriteLine(vbCrLf & "************************************************************")
                        objWriter.WriteLine(LangugaeManagment.LangBufferHash("strPrintRelDef"))
                        objWriter.WriteLine("************************************************************")
                    End If
                    objWriter.WriteLine(formatParameterLabel(CStr(17 + indexOfControl) & ": RELDEF" & CStr(indexOfControl - 48), 30) & vbTab & control.Text)
                End If
                indexOfControl = indexOfControl + 1

            End If
        Next

        '************************************************************
        'AI Sensor Calibrations
        '************************************************************

        objWriter.WriteLine(vbCrLf & "************************************************************")
        objWriter.WriteLine(LangugaeManagment.LangBufferHash("strPrintSensor"))
        objWriter.WriteLine("************************************************************")
        indexOfControl = 0
        ' TextBoxes alternate between a resistance and a measured value. Even positions print in
        ' ohm. Odd positions print in bar below position 12 and in °C from 12 to 23. Odd positions
        ' from 24 up print nothing.
        For Each control In Me.TabPage4.Controls


            If control.GetType.ToString = "System.Windows.Forms.TextBox" Then


                ' The two sensor headings are padded with spaces to 25 characters instead of dots.
                If indexOfControl = 0 Then
                    objWriter.WriteLine(formatParameterLabel(LangugaeManagment.LangBufferHash("strOilPress"), 25, " "c))
                End If
                If indexOfControl = 12 Then
                    objWriter.WriteLine(formatParameterLabel(LangugaeManagment.LangBufferHash("strCoolantTemp"), 25, " "c))
                End If
                If indexOfControl Mod 2 = 0 Then
                    ' The number is 131 + position; for example, position 13 is odd and falls
                    ' between 12 and 23, so it prints as 144 with the coolant temperature label
                    ' and °C.
                    objWriter.WriteLine(formatParameterLabel(CStr(131 + indexOfControl) & ":" & LangugaeManagment.LangBufferHash("lblResValue"), 30) & vbTab & control.Text & " ohm")
                ElseIf indexOfControl < 12 Then
                    objWriter.WriteLine(formatParameterLabel(CStr(131 + indexOfControl) & ":" & LangugaeManagment.LangBufferHash("lblOilPress"), 30) & vbTab & control.Text & " bar")
                ElseIf indexOfControl < 24 Then
                    objWriter.WriteLine(formatParameterLabel(CStr(131 + indexOfControl) & ":" & LangugaeManagment.LangBufferHash("lblCoolantTemp"), 30) & vbTab & control.Text & " °C")
                End If

                ' A blank line follows positions 11, 23 and so on, closing each block of twelve
                ' boxes.
                If indexOfControl Mod 12 = 11 Then
                    objWriter.WriteLine(" ")
                End If
                indexOfControl = indexOfControl + 1
            End If
        Next
        ' The writer is closed before the stream it wraps; the message box then blocks until it is
        ' dismissed, so Notepad opens only afterwards.
        objWriter.Close()
        strFile.Close()
        MsgBox(LangugaeManagment.LangBufferHash("strParamFileCreated"))

        If System.IO.File.Exists(CompleteDirPath & "\parameters.txt") Then
            Shell("notepad.exe " & CompleteDirPath & "\" & "parameters.txt", AppWinStyle.NormalFocus)
        End If

    End Sub

    ''' <summary>
    ''' Lays childCtl over one panel. Its x position is the summed width of all earlier panels plus
    ''' one pixel per earlier panel, and its width shrinks by that same count. Example: panelIndex 2
    ''' with panel widths 100 and 150 gives x = 252 and width = panel 2 width − 2. The control sits
    ''' 2 pixels down and is 2 pixels shorter than the bar.
    ''' </summary>
    Sub AddControlToStatusBar(ByVal sbar As StatusBar, ByVal panelIndex As Integer, ByVal childCtl As Control)
        sbar.Controls.Add(childCtl)
        Dim totalOffsetX As Integer = 0
        Dim totalOffsetY As Integer = 0
        Dim loopCount As Integer
        If panelIndex > 0 Then
            For loopCount = 0 To panelIndex - 1
                totalOffsetX += sbar.Panels(loopCount).Width
                totalOffsetY += 1
            Next
        End If

        childCtl.Location = New Point(totalOffsetX + totalOffsetY, 2)
        childCtl.Size = New Size(sbar.Panels(panelIndex).Width - totalOffsetY, sbar.Height - 2)
    End Sub

    Private Sub MenuItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        printToFile()
    End Sub

    Private Sub MenuItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        sendToPrinter()
    End Sub

    ''' <summary>
    ''' Appends strLength dots and then cuts back, so the result is always exactly strLength
    ''' characters. Longer labels are truncated; for example, "Speed" with 30 becomes "Speed" plus
    ''' 25 dots. An empty label gives only dots.
    ''' </summary>
    Private Function formatParameterLabel(ByVal paramaterLabel As String, ByVal strLength As Integer) As String
        Dim formattedResult As String
        Dim counter As Integer
        For counter = 1 To strLength
            paramaterLabel = paramaterLabel & "."
        Next
        formattedResult = paramaterLabel.Substring(0, strLength)
        Return formattedResult
    End Function

    ''' <summary>
    ''' Uses the same padding and truncation as the dot version, but with the fill character given
    ''' by the caller.
    ''' </summary>
    Private Function formatParameterLabel(ByVal paramaterLabel As String, ByVal strLength As Integer, ByVal fillWith As Char) As String
        Dim formattedResult As String
        Dim counter As Integer
        For counter = 1 To strLength
            paramaterLabel = paramaterLabel & (fillWith)
        Next
        formattedResult = paramaterLabel.Substring(0, strLength)
        Return formattedResult
    End Function

    ''' <summary>
    ''' Runs on every close, whatever the reason; it clears the per-section show flags and resets
    ''' mainForm's download status, message flag, progress bar and serial warning counter.
    ''' </summary>
    Private Sub frmParameters327_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        MenuItem5.Enabled = False
        showPGMParam = False
        showFactoryParam = False
        showStringParam = False
        showSensorParam = False
        showOperatingParam = False
        showInputRelayParam = False
        showWeeklySchedule = False

        mainForm.downloadSta = 0      'Make downloading status back to 0
        downloaded = False
        mainForm.message_sent = False
        mainForm.ProgressBar1.Value = 0
        mainForm.cntSerialportwarn = 0

    End Sub

    Private Sub frmParameters327_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '****************************************************************
        '  Description: Start When were LOADED
        '
        '  Parameters : sender, e
        '  Returns    : NONE
        '****************************************************************

        Me.Icon = New Icon(Application.StartupPath & "\genseticonNNnn.ico")
        MenuItem10.Visible = False
        With Me.TabControl1
            .Font = New Font("Arial", 8, FontStyle.Bold, GraphicsUnit.Point)
        End With

        ' The store menu depends on isDeviceConnected, which is checked only once, at load time.
        If isDeviceConnected Then
            Me.MenuItem2.Enabled = True          'Store Parameters in Microcontroller
        Else
            Me.MenuItem2.Enabled = False         'Not connected then Menu Disabled
        End If

        ' Places the progress bar over the third panel (index 2) of sbr.
        Me.AddControlToStatusBar(sbr, 2, ProgressBar1)
        Me.sbpStatus.Text = LangugaeManagment.LangBufferHash("strParametreClick")


        ' Removes every control from the first six tab pages; a report printed while they are
        ' empty contains only the headings that do not depend on controls.
        Me.TabControl1.TabPages.Item(0).Controls.Clear()
        Me.TabControl1.TabPages.Item(1).Controls.Clear()
        Me.TabControl1.TabPages.Item(2).Controls.Clear()
        Me.TabControl1.TabPages.Item(3).Controls.Clear()
        Me.TabControl1.TabPages.Item(4).Controls.Clear()
        Me.TabControl1.TabPages.Item(5).Controls.Clear()

        ProgressBar1.Value = 0
    End Sub


    Private Sub TabPage1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage1.Click

    End Sub

End Class
