' Writes the 507J parameter form's tab-page contents to a text report, opens it in Notepad, and
' handles the form's load and close housekeeping. printToFile reads TabPage1, TabPage3, TabPage2
' and TabPage4 in that order. Within each page, the position of a TextBox or ComboBox among the
' page's controls becomes its parameter index, so the report layout depends on the order in which
' each Controls collection yields its controls. formatParameterLabel sets labels to a fixed width.
' Load places ProgressBar1 inside the status bar and empties all six tab pages, and FormClosing
' resets the shared show flags and the main form's download state.
Imports System.IO

Partial Public Class frmParameters507J
  Inherits System.Windows.Forms.Form

  Friend WithEvents sbpStatus As System.Windows.Forms.StatusBarPanel
  Friend WithEvents sbr As System.Windows.Forms.StatusBar
  Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
  Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
  ''' <summary>
  ''' Load moves this bar into the status bar and sizes it to the panel at index 2, so its designer
  ''' position is not where it appears.
  ''' </summary>
  Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar

  ''' <summary>
  ''' The report is written in fixed sections. A control counts only if its exact type name is
  ''' TextBox or ComboBox, so subclasses of either are skipped and do not advance any counter.
  ''' </summary>
  Private Sub printToFile()
    ' The file is written in the current directory, and Notepad is given its full path.
    ' Deleting first makes the file start empty.
    Dim reportPath As String = Path.GetFullPath("parameters.txt")
    If File.Exists(reportPath) Then
      System.IO.File.Delete(reportPath)
    End If

    Dim fs As FileStream = System.IO.File.Create(reportPath)

    Dim streamWr As New StreamWriter(fs)

    'Creating text title that will go into the file for general param 507J
    streamWr.WriteLine("************************************************************")
    streamWr.WriteLine(LangBufferHash("strPrintGenParam"))
    streamWr.WriteLine("************************************************************")

    'Creating text title that will go into the file for factory config 507J 
    streamWr.WriteLine(ControlChars.CrLf + "************************************************************")
    streamWr.WriteLine(LangBufferHash("strPrintFactoryConfig"))
    streamWr.WriteLine("************************************************************")

    'Dump all general parameters into txt file 
    Dim counter As Integer = 0

    For Each ct As Control In TabPage1.Controls
      If ct.GetType.ToString = "System.Windows.Forms.TextBox" Then
        ' On this page the label comes from the digits in the TextBox name, not from its position,
        ' so each label matches its own box even though lines follow collection order.
        counter = CInt(Val(ExtractNumbers(ct.Name)))
        streamWr.WriteLine(formatParameterLabel(programs(counter), 30) + ControlChars.Tab + ct.Text)
      End If
    Next

    counter = 0

    ' dp rises once per ComboBox, so dp Mod 4 = 0 falls exactly where counter Mod 4 = 3, the last
    ' combo of a four-combo group.
    Dim dp As Integer = 0  'index for checking when end is reached
    Dim imp As Integer = 0 'index for the relay parameters
    Dim startH, startM, stopH, stopM As String
    Dim endH, endM As String
    startH = ""
    startM = ""
    stopH = ""
    stopM = ""
    endH = ""
    endM = ""
    Dim reachedEnd As Boolean

    'Dump operational parameters
    For Each ct As Control In TabPage3.Controls
      If ct.GetType.ToString = "System.Windows.Forms.ComboBox" Then

        ' The weekly header is written only when the page holds at least one ComboBox.
        If counter = 0 Then
          streamWr.WriteLine(ControlChars.CrLf + "************************************************************")
          streamWr.WriteLine(LangBufferHash("strPrintWeeklyOp"))
          streamWr.WriteLine("************************************************************")
        End If

        If counter Mod 4 = 0 Then 'reached the start hour
          startH = ct.Text
          ' Only a lone "0" is widened to "00", so other single digits print as they are.
          If startH = "0" Then startH = "00"
          dp = dp + 1
        ElseIf counter Mod 4 = 1 Then 'reached the start minute
          startM = ct.Text
          If startM = "0" Then startM = "00"
          dp = dp + 1
        ElseIf counter Mod 4 = 2 Then 'reached the stop hour
          stopH = ct.Text
          If stopH = "0" Then stopH = "00"
          dp = dp + 1
        ElseIf counter Mod 4 = 3 Then 'reached the stop minute
          stopM = ct.Text
          If stopM = "0" Then stopM = "00"
          dp = dp + 1
          ' reachedEnd is never reset, so after the first complete group only dp decides when a
          ' record is written.
          reachedEnd = True

        End If
        If dp Mod 4 = 0 And reachedEnd = True Then 'if we reached four
          'write the record into the file
          streamWr.WriteLine(51 + imp & " ON  :  " & startH & ":" & startM)
          imp = imp + 1
          streamWr.WriteLine(51 + imp & " OFF :  " & stopH & ":" & stopM)
          imp = imp + 1

        End If

        counter = counter + 1
      End If
    Next

    counter = 0
    dp = 0

    For Each ct As Control In TabPage2.Controls
      dp = 0
      If ct.GetType.ToString = "System.Windows.Forms.ComboBox" Then
        Dim cmb As ComboBox = CType(ct, ComboBox)

        ' Combos 0 to 47 form eight INDEF groups of six, and every later combo is a relay
        ' definition.
        If counter <= 47 Then
          If counter = 0 Then
            streamWr.WriteLine(ControlChars.CrLf + "************************************************************")
            streamWr.WriteLine(LangBufferHash("strPrintInDef"))
            streamWr.WriteLine("************************************************************")

          End If
          'INDEF0 HANDLING
          Dim strIndefDesc() As String = Split(CStr(LangBufferHash("strParamIndefDesc")), ",")
          Dim strIndef() As String = Split(CStr(LangBufferHash("strParamIndef")), ",")

          ' Every branch yields 83 + counter as the parameter number. For example, counter 7 is
          ' group 1, offset 1, giving "90:" with strIndef(2). The "INDEFn" heading is written only
          ' before offset 0 of each group.
          If counter Mod 6 = 0 Then
            streamWr.WriteLine("INDEF" + (counter \ 6).ToString + " : " + strIndefDesc(counter \ 6))
            streamWr.WriteLine(formatParameterLabel((83 + (counter \ 6) * 6).ToString + ":" + strIndef((counter Mod 6) + 1), 30) + ControlChars.Tab + ct.Text)
          ElseIf counter Mod 6 = 1 Then
            streamWr.WriteLine(formatParameterLabel((83 + (counter \ 6) * 6 + 1).ToString + ":" + strIndef((counter Mod 6) + 1), 30) + ControlChars.Tab + ct.Text)
          ElseIf counter Mod 6 = 2 Then
            streamWr.WriteLine(formatParameterLabel((83 + (counter \ 6) * 6 + 2).ToString + ":" + strIndef((counter Mod 6) + 1), 30) + ControlChars.Tab + ct.Text)
          ElseIf counter Mod 6 = 3 Then
            streamWr.WriteLine(formatParameterLabel((83 + (counter \ 6) * 6 + 3).ToString + ":" + strIndef((counter Mod 6) + 1), 30) + ControlChars.Tab + ct.Text)
          ElseIf counter Mod 6 = 4 Then
            streamWr.WriteLine(formatParameterLabel((83 + (counter \ 6) * 6 + 4).ToString + ":" + strIndef((counter Mod 6) + 1), 30) + ControlChars.Tab + ct.Text)
          ElseIf counter Mod 6 = 5 Then
            streamWr.WriteLine(formatParameterLabel((83 + (counter \ 6) * 6 + 5).ToString + ":" + strIndef((counter Mod 6) + 1), 30) + ControlChars.Tab + ct.Text)
          End If

        Else
          If counter = 48 Then
            streamWr.WriteLine(ControlChars.CrLf + "************************************************************")
            streamWr.WriteLine(LangBufferHash("strPrintRelDef"))
            streamWr.WriteLine("************************************************************")

          End If

          'RELDEF OUTPUT HANDLING
          'write the parameter numbers, the relay names and the selected relay definitions
          streamWr.WriteLine(formatParameterLabel((17 + counter).ToString + ": RELDEF" + (counter - 48).ToString, 30) + ControlChars.Tab + ct.Text)
        End If
        counter = counter + 1
      End If
    Next

    streamWr.WriteLine(ControlChars.CrLf + "************************************************************")
    streamWr.WriteLine(LangBufferHash("strPrintSensor"))
    streamWr.WriteLine("************************************************************")

    'Dumping Sensor parameters
    counter = 0

    For Each ct As Control In TabPage4.Controls
      If ct.GetType.ToString = "System.Windows.Forms.TextBox" Then
        'Write here parameter number : label : the text
        If counter = 0 Then streamWr.WriteLine(formatParameterLabel(CStr(LangBufferHash("strOilPress")), 25, " "c))
        If counter = (2 * 6) Then streamWr.WriteLine(formatParameterLabel(CStr(LangBufferHash("strCoolantTemp")), 25, " "c))
        ' Even counters print ohm values. Odd counters print the reading, for example counter 13
        ' as parameter 144 in °C. Odd counters from 24 upward print nothing but still advance the
        ' numbering.
        If counter Mod 2 = 0 Then
          streamWr.WriteLine(formatParameterLabel(CStr((131 + counter).ToString + ":" & LangBufferHash("lblResValue")), 30) + ControlChars.Tab + ct.Text + " ohm")
        ElseIf counter < 2 * 6 Then
          streamWr.WriteLine(formatParameterLabel(CStr((131 + counter).ToString + ":" & LangBufferHash("lblOilPress")), 30) + ControlChars.Tab + ct.Text + " bar")
        ElseIf counter < 2 * 6 * 2 Then
          streamWr.WriteLine(formatParameterLabel(CStr((131 + counter).ToString + ":" & LangBufferHash("lblCoolantTemp")), 30) + ControlChars.Tab + ct.Text + " °C")
        End If
        ' A blank line follows every twelfth box, which closes each sensor table.
        If counter Mod 12 = 11 Then streamWr.WriteLine(" ")

        counter = counter + 1
      End If
    Next

    ' Closing the writer first flushes its buffered text, so the file is complete before the
    ' message box and Notepad.
    streamWr.Close()
    fs.Close()

    MsgBox(LangBufferHash("strParamFileCreated"))

    If File.Exists(reportPath) Then
      ' The path is quoted so that spaces in the current directory do not split the Notepad
      ' argument.
      Shell("notepad.exe """ + reportPath + """", AppWinStyle.NormalFocus)
    End If
  End Sub

  ''' <summary>
  ''' Lays childCtl over panel panelIndex. The x position is the sum of the preceding panel widths
  ''' plus one pixel per preceding panel, and the width is reduced by the same count. For example,
  ''' with panels of 200 and 100 before index 2, x is 302 and the width is Panels(2).Width - 2. The
  ''' height leaves 2 pixels at the top.
  ''' </summary>
  Public Sub AddControlToStatusBar(ByVal sbar As StatusBar, ByVal panelIndex As Integer, ByVal childCtl As Control)
    sbar.Controls.Add(childCtl)
    Dim offset As Integer = 0
    Dim count As Integer = 0


    If panelIndex > 0 Then
      For i As Integer = 0 To panelIndex - 1
        offset += sbar.Panels(i).Width
        count += 1
      Next
    End If

    childCtl.Location = New Point(offset + count, 2)
    childCtl.Size = New Size(sbar.Panels(panelIndex).Width - count, sbar.Height - 2)


  End Sub
  ''' <summary>
  ''' MenuItem12 writes the text report, while MenuItem13 goes to sendToPrinter instead.
  ''' </summary>
  Private Sub MenuItem12_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem12.Click
    printToFile()
  End Sub

  Private Sub MenuItem13_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem13.Click
    sendToPrinter()

  End Sub

  ''' <summary>
  ''' Appends strLength dots and then keeps the first strLength characters, so short labels are
  ''' padded and long ones are cut. For example, "90:Mode" with 10 gives "90:Mode...".
  ''' </summary>
  Private Function formatParameterLabel(ByVal paramaterLabel As String, ByVal strLength As Integer) As String
    Dim retStr As String

    For i As Integer = 1 To strLength
      paramaterLabel = paramaterLabel + "."
    Next

    retStr = paramaterLabel.Substring(0, strLength)

    Return retStr
  End Function

  ''' <summary>
  ''' Works the same way with a caller-chosen fill character; the sensor table headings use a space.
  ''' </summary>
  Private Function formatParameterLabel(ByVal paramaterLabel As String, ByVal strLength As Integer, ByVal fillWith As Char) As String
    Dim retStr As String

    For i As Integer = 1 To strLength
      paramaterLabel = paramaterLabel + fillWith
    Next

    retStr = paramaterLabel.Substring(0, strLength)

    Return retStr
  End Function

  ''' <summary>
  ''' Besides hiding the parameter views through the shared flags, this clears the main form's
  ''' download, message and serial-warning state and resets its progress bar.
  ''' </summary>
  Private Sub frmParameters507J_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    MenuItem5.Enabled = False
    showPGMParam = False
    showFactoryParam = False
    showStringParam = False
    showSensorParam = False
    showOperatingParam = False
    showInputRelayParam = False
    showWeeklySchedule = False
    'sometimes the override made it so when this form was closed the mainform could not respond to
    'the communication issues(stopped download). this fixes the issue
    mainForm.downloadSta = 0
    downloaded = True
    mainForm.message_sent = False
    mainForm.ProgressBar1.Value = 0
    mainForm.cntSerialportwarn = 0
  End Sub

  Private Sub frmParameters507J_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    'Load icon
    Me.Icon = New Icon(Application.StartupPath + "\genseticonNNnn.ico")

    MenuItem10.Visible = False
    MenuItem9.Visible = False

    With TabControl1
      .Font = New Font("Arial", 8, FontStyle.Bold, GraphicsUnit.Point)
    End With

    ' MenuItem2 is usable only while a device is connected.
    If isDeviceConnected = True Then
      MenuItem2.Enabled = True
    Else
      MenuItem2.Enabled = False
    End If

    ' Index 2 is the third panel, and the bar is offset by the widths of the first two.
    AddControlToStatusBar(sbr, 2, ProgressBar1)
    sbpStatus.Text = CStr(LangBufferHash("strParametreClick"))

    ' All six pages are emptied here, so printToFile reports only controls that exist on the pages
    ' when it runs.
    TabControl1.TabPages(0).Controls.Clear()
    TabControl1.TabPages(1).Controls.Clear()
    TabControl1.TabPages(2).Controls.Clear()
    TabControl1.TabPages(3).Controls.Clear()
    TabControl1.TabPages(4).Controls.Clear()
    TabControl1.TabPages(5).Controls.Clear()

    ProgressBar1.Value = 0
  End Sub

  Private Sub TabPage1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabPage1.Click

  End Sub
End Class
