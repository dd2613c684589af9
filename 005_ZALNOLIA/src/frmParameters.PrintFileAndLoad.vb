' Writes the form's parameter settings to a text report and opens it in Notepad, and also handles
' form loading, closing and value-change bookkeeping. printToFile walks the controls of four tab
' pages in collection order. It turns each control's position into a printed parameter number and
' pads labels through the formatParameterLabel overloads. A menu item calls it. The Load handler
' clears all six tab pages and embeds the progress bar in the status bar through
' AddControlToStatusBar, while the closing handler resets shared flags and the main form's
' download state.
Imports System
Imports System.IO
Imports System.Linq
Imports System.Windows.Forms

Partial Public Class frmParameters
    Inherits System.Windows.Forms.Form

    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents sbr As System.Windows.Forms.StatusBar
    Friend WithEvents sbpStatus As System.Windows.Forms.StatusBarPanel
    ''' <summary>
    ''' The Load handler places this over the third status bar panel, so its bounds are set in code.
    ''' </summary>
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar

    Private Sub printToFile()
        ' The report is rebuilt from scratch each time. The relative name resolves against the
        ' current working directory, which the Notepad call later expands with GetFullPath.
        If IO.File.Exists("parameters.txt") Then
            IO.File.Delete("parameters.txt")
        End If

        Dim objctrl As Control
        Dim liste As System.Windows.Forms.ComboBox
        Dim hour As String
        Dim minute As String
        Dim parsed As String()
        Dim weekdays As String()

        Dim parametre As String
        Dim valeur As String

        Dim myFileStream As FileStream
        Dim myStreamWriter As StreamWriter

        myFileStream = IO.File.Create("parameters.txt")

        myStreamWriter = New StreamWriter(myFileStream)


        myStreamWriter.WriteLine("************************************************************")
        myStreamWriter.WriteLine(LangugaeManagment.LangBufferHash.Item("strPrintGenParam"))
        myStreamWriter.WriteLine("************************************************************")


        ' The general-parameters heading is followed directly by the factory heading, so nothing
        ' is printed under the first one.
        myStreamWriter.WriteLine(vbNewLine & "************************************************************")
        myStreamWriter.WriteLine(LangugaeManagment.LangBufferHash.Item("strPrintFactoryConfig"))
        myStreamWriter.WriteLine("************************************************************")

        Dim inc As Integer
        Dim nbrListe As Integer
        inc = 0

        Dim streamNo As Boolean
        Dim total As Integer
        ' The loops below rely on the Controls collection order, because a control's printed
        ' number and role come from its position. The type test compares the exact type name, so
        ' subclasses of TextBox are skipped.
        For Each objctrl In TabPage1.Controls
            If objctrl.GetType.ToString = "System.Windows.Forms.TextBox" Then
                ' The digits in the control name select the label from programs. A name ending in
                ' 12 prints programs(12), padded with dots to 30 characters, then a tab and the
                ' box text.
                inc = Val(ExtractNumbers(objctrl.Name))
                myStreamWriter.WriteLine(formatParameterLabel(programs(inc), 30) & vbTab & objctrl.Text)
            End If
        Next

        inc = 0
        nbrListe = 0
        total = 0

        Dim heures_stop As String
        Dim minutes_stop As String

        hour = ""
        minute = ""
        heures_stop = ""
        minutes_stop = ""
        parametre = ""
        valeur = ""

        ' ComboBoxes are read as groups of four: start hour, start minute, stop hour, stop minute.
        ' The heading is printed only if at least one combo exists.
        For Each objctrl In TabPage3.Controls
            If objctrl.GetType.ToString = "System.Windows.Forms.ComboBox" Then

                If inc = 0 Then
                    myStreamWriter.WriteLine(vbNewLine & "************************************************************")
                    myStreamWriter.WriteLine(LangugaeManagment.LangBufferHash.Item("strPrintWeeklyOp"))
                    myStreamWriter.WriteLine("************************************************************")
                End If

                If ((inc Mod 4) = 0) Then
                    hour = objctrl.Text
                    ' Only an exact "0" is widened to "00"; other single digits such as "5" print
                    ' unchanged.
                    If hour = "0" Then
                        hour = "00"
                    End If
                    total = total + 1

                ElseIf ((inc Mod 4) = 1) Then
                    minute = objctrl.Text
                    If minute = "0" Then
                        minute = "00"
                    End If
                    total = total + 1

                ElseIf ((inc Mod 4) = 2) Then
                    heures_stop = objctrl.Text
                    If heures_stop = "0" Then
                        heures_stop = "00"
                    End If
                    total = total + 1

                ElseIf ((inc Mod 4) = 3) Then
                    minutes_stop = objctrl.Text
                    If minutes_stop = "0" Then
                        minutes_stop = "00"
                    End If
                    total = total + 1
                    streamNo = True
                End If

                ' total reaches a multiple of four only after a group's fourth combo, so each
                ' complete group prints one ON and one OFF line. The first group prints 51 and 52,
                ' the second 53 and 54. A trailing group of fewer than four prints nothing.
                If ((total Mod 4) = 0) And (streamNo = True) Then
                    myStreamWriter.WriteLine((51 + nbrListe) & " ON  :  " & hour & ":" & minute)
                    nbrListe = nbrListe + 1
                    myStreamWriter.WriteLine((51 + nbrListe) & " OFF :  " & heures_stop & ":" & minutes_stop)
                    nbrListe = nbrListe + 1
                End If


                inc = inc + 1
            End If
        Next

        inc = 0
        total = 0
        For Each objctrl In TabPage2.Controls
            total = 0
            If objctrl.GetType.ToString = "System.Windows.Forms.ComboBox" Then
                liste = objctrl
                ' The first 48 combos (inc 0 to 47) form eight INDEF groups of six, and any later
                ' combos are RELDEF entries.
                If inc <= 47 Then
                    If inc = 0 Then
                        myStreamWriter.WriteLine(vbNewLine & "************************************************************")
                        myStreamWriter.WriteLine(LangugaeManagment.LangBufferHash.Item("strPrintInDef"))
                        myStreamWriter.WriteLine("************************************************************")
                    End If
                    ' Both lists are re-split for each combo. parsed needs one entry per group,
                    ' and weekdays is indexed from 1 to 6, so it needs at least seven
                    ' comma-separated entries.
                    parsed = Split(LangugaeManagment.LangBufferHash.Item("strParamIndefDesc"), ",")
                    weekdays = Split(LangugaeManagment.LangBufferHash.Item("strParamIndef"), ",")

                    ' Each branch prints the number 83 + inc, because + binds tighter than &. For
                    ' example, inc 13 is group 2, position 1, and prints 96 with weekdays(2). The
                    ' INDEF group line appears only before position 0.
                    If ((inc Mod 6) = 0) Then
                        myStreamWriter.WriteLine("INDEF" & (inc \ 6) & " : " & parsed(inc \ 6))
                        myStreamWriter.WriteLine(formatParameterLabel(83 + ((inc \ 6) * 6) & ":" & weekdays((inc Mod 6) + 1), 30) & vbTab & objctrl.Text)
                    ElseIf ((inc Mod 6) = 1) Then
                        myStreamWriter.WriteLine(formatParameterLabel(83 + ((inc \ 6) * 6) + 1 & ":" & weekdays((inc Mod 6) + 1), 30) & vbTab & objctrl.Text)
                    ElseIf ((inc Mod 6) = 2) Then
                        myStreamWriter.WriteLine(formatParameterLabel(83 + ((inc \ 6) * 6) + 2 & ":" & weekdays((inc Mod 6) + 1), 30) & vbTab & objctrl.Text)
                    ElseIf ((inc Mod 6) = 3) Then
                        myStreamWriter.WriteLine(formatParameterLabel(83 + ((inc \ 6) * 6) + 3 & ":" & weekdays((inc Mod 6) + 1), 30) & vbTab & objctrl.Text)
                    ElseIf ((inc Mod 6) = 4) Then
                        myStreamWriter.WriteLine(formatParameterLabel(83 + ((inc \ 6) * 6) + 4 & ":" & weekdays((inc Mod 6) + 1), 30) & vbTab & objctrl.Text)
                    ElseIf ((inc Mod 6) = 5) Then
                        myStreamWriter.WriteLine(formatParameterLabel(83 + ((inc \ 6) * 6) + 5 & ":" & weekdays((inc Mod 6) + 1), 30) & vbTab & objctrl.Text)
                    End If
                Else
                    If inc = 48 Then
                        myStreamWriter.WriteLine(vbNewLine & "************************************************************")
                        myStreamWriter.WriteLine(LangugaeManagment.LangBufferHash.Item("strPrintRelDef"))
                        myStreamWriter.WriteLine("************************************************************")
                    End If

                    ' Numbering continues at 17 + inc, so the first relay combo (inc 48) prints
                    ' "65: RELDEF0".
                    myStreamWriter.WriteLine(formatParameterLabel((17 + inc) & ": RELDEF" & (inc - 48), 30) & vbTab & objctrl.Text)
                End If

                inc = inc + 1
            End If
        Next

        ' Unlike the other sections, this heading is printed even when TabPage4 has no text boxes.
        myStreamWriter.WriteLine(vbNewLine & "************************************************************")
        myStreamWriter.WriteLine(LangugaeManagment.LangBufferHash.Item("strPrintSensor"))
        myStreamWriter.WriteLine("************************************************************")
        inc = 0
        For Each objctrl In TabPage4.Controls
            If objctrl.GetType.ToString = "System.Windows.Forms.TextBox" Then
                If inc = 0 Then
                    ' Subheadings are padded with spaces to 25 characters and come before the
                    ' first and the thirteenth text box.
                    myStreamWriter.WriteLine(formatParameterLabel(LangugaeManagment.LangBufferHash.Item("strOilPress"), 25, " "c))

                End If
                If inc = 12 Then
                    myStreamWriter.WriteLine(formatParameterLabel(LangugaeManagment.LangBufferHash.Item("strCoolantTemp"), 25, " "c))
                End If
                ' Boxes alternate between a resistance and its reading, numbered 131 + inc. inc 0
                ' prints 131 in ohm, inc 1 prints 132 in bar, and odd boxes from 13 to 23 print in
                ' °C. Odd boxes from 25 on print nothing.
                If (inc Mod 2) = 0 Then
                    myStreamWriter.WriteLine(formatParameterLabel(132 + inc - 1 & ":" & LangugaeManagment.LangBufferHash.Item("lblResValue"), 30) & vbTab & objctrl.Text & " ohm")
                ElseIf inc < 12 Then
                    myStreamWriter.WriteLine(formatParameterLabel(132 + inc - 1 & ":" & LangugaeManagment.LangBufferHash.Item("lblOilPress"), 30) & vbTab & objctrl.Text & " bar")
                ElseIf inc < 24 Then
                    myStreamWriter.WriteLine(formatParameterLabel(132 + inc - 1 & ":" & LangugaeManagment.LangBufferHash.Item("lblCoolantTemp"), 30) & vbTab & objctrl.Text & " °C")
                End If

                ' A blank line closes each block of twelve boxes, after inc 11, 23 and so on.
                If (inc Mod 12) = 11 Then
                    myStreamWriter.WriteLine(" ")
                End If

                inc = inc + 1
            End If
        Next

        ' Closing the writer flushes buffered text and also closes the underlying stream, so the
        ' file is complete before the message box and Notepad.
        myStreamWriter.Close()
        myFileStream.Close()

        MsgBox(LangugaeManagment.LangBufferHash.Item("strParamFileCreated"))

        If IO.File.Exists("parameters.txt") Then
            ' The full path is quoted so that a folder with spaces still reaches Notepad as one
            ' argument.
            Shell("notepad.exe """ & IO.Path.GetFullPath("parameters.txt") & """", AppWinStyle.NormalFocus)
        End If


    End Sub

    'publique pour acces à partir des autres form
    Public Sub AddControlToStatusBar(ByVal sbar As StatusBar, ByVal panelIndex As Integer, ByVal childCtl As Control)
        ' Once added, the control's Location is measured relative to the status bar.
        sbar.Controls.Add(childCtl)

        Dim pLeft As Integer = 0
        Dim totPanelBorderWidth As Integer = 0

        'Collecte le total, en pixels, du côté gauche de la zone du panel
        If panelIndex > 0 Then
            ' The left edge is the sum of the preceding panel widths plus one pixel per preceding
            ' panel. panelIndex 2 with widths 100 and 150 gives x = 252. The same border total is
            ' subtracted from the target panel's width.
            For pIndex As Integer = 0 To panelIndex - 1
                pLeft += sbar.Panels(pIndex).Width
                totPanelBorderWidth += 1
            Next
        End If

        'Positionne le contrôle
        childCtl.Location = New Point(pLeft + totPanelBorderWidth, 2)
        ' Top is 2, so the height is reduced by 2 to stay inside the bar. panelIndex must name an
        ' existing panel.
        childCtl.Size = New Size(sbar.Panels(panelIndex).Width - totPanelBorderWidth, _
        sbar.Height - 2)

    End Sub

    Private Sub MenuItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem12.Click
        printToFile()
    End Sub

    Private Sub MenuItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem13.Click
        sendToPrinter()
    End Sub

    ''' <summary>
    ''' Appends strLength dots, then cuts to strLength, so short labels are dot-padded and long ones
    ''' truncated. "Abc" with 6 gives "Abc...".
    ''' </summary>
    Private Function formatParameterLabel(ByVal paramaterLabel As String, ByVal strLength As Integer) As String
        Dim i As Integer
        For i = 1 To strLength
            paramaterLabel = paramaterLabel & "."
        Next
        Return paramaterLabel.Substring(0, strLength)
    End Function

    ''' <summary>
    ''' Same padding with a chosen fill character. The sensor subheadings use a space.
    ''' </summary>
    Private Function formatParameterLabel(ByVal paramaterLabel As String, ByVal strLength As Integer, ByVal fillWith As Char) As String
        Dim i As Integer
        For i = 1 To strLength
            paramaterLabel = paramaterLabel & fillWith
        Next
        Return paramaterLabel.Substring(0, strLength)
    End Function

    ''' <summary>
    ''' Clears the shared display flags, sets downloaded, and resets the main form's download
    ''' status, message flag, progress bar and serial-port warning counter.
    ''' </summary>
    Private Sub frmParameters_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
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

    Private Sub frmParameters_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The icon is read from a file in the application folder, and the Icon constructor throws
        ' if that file cannot be read.
        Me.Icon = New Icon(Application.StartupPath & "\genseticonNNnn.ico")
        MenuItem10.Visible = False
        MenuItem9.Visible = False

        With TabControl1
            .Font = New Font("Arial", 8, FontStyle.Bold, GraphicsUnit.Point)
        End With
        MenuItem10.Visible = False

        ' Menu item 2 is usable only while a device is connected.
        If isDeviceConnected Then
            MenuItem2.Enabled = True
        Else
            MenuItem2.Enabled = False
        End If

        ' Panel index 2 means the status bar needs at least three panels.
        AddControlToStatusBar(sbr, 2, ProgressBar1)
        sbpStatus.Text = LangugaeManagment.LangBufferHash.Item("strParametreClick") 'Veuillez cliquer sur un tableau affichant les paramètres
        ' All six tab pages start empty, so TabControl1 must have at least six pages. printToFile
        ' only finds controls that are added after this.
        TabControl1.TabPages.Item(0).Controls.Clear()
        TabControl1.TabPages.Item(1).Controls.Clear()
        TabControl1.TabPages.Item(2).Controls.Clear()
        TabControl1.TabPages.Item(3).Controls.Clear()
        TabControl1.TabPages.Item(4).Controls.Clear()
        TabControl1.TabPages.Item(5).Controls.Clear()
        ProgressBar1.Value = 0

    End Sub

    Private Sub TabPage1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabPage1.Click

    End Sub

    ''' <summary>
    ''' No Handles clause attaches this handler here. sender is used late-bound, so its Text and
    ''' Name are resolved at runtime.
    ''' </summary>
    Private Sub valueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim unUtil As NumericUpDown
        unUtil = New NumericUpDown

        ' An emptied field is set back to 0 before the change is recorded.
        If sender.Text = "" Then
            sender.Text = 0
        End If

        Try

            parameterModified = True

            ' A control whose name contains "calsaat", or the control named "nbrUpDownpgm4", also
            ' marks the hours as modified.
            If sender.Name.ToString.Contains("calsaat") Then
                parameterHoursModified = True
            End If

            If sender.Name = "nbrUpDownpgm4" Then
                parameterHoursModified = True
            End If


        Catch ex As Exception

        End Try
    End Sub


End Class
