#Region "imports"
Imports System
Imports System.IO
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Collections
Imports Microsoft.Win32
Imports System.Drawing.Drawing2D
Imports ADODB
Imports System.Data.OleDb
Imports System.Runtime.InteropServices.Marshal

#End Region
Partial Public Class frmParameters227
    Inherits System.Windows.Forms.Form

#Region "file declaration"

    Friend WithEvents sbpStatus As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sbr As System.Windows.Forms.StatusBar
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar

    'controls visibility in other tabs


#End Region
#Region "Methods"

#Region "printToFile"

    '/// <summary>
    '/// This method writes all the parameters to a text file. This file is then
    '/// displayed in notepad.
    '/// 1. Delete parameters.txt file if it exists.
    '/// 2. Define some variables to use to hold values from each setting.
    '/// 3. Write headers for text file.
    '/// 4. Write all factory configuration settings to text file.
    '/// 5. Write all weekly operation settings to text file.
    '/// 6. Write all input and relay definitions to text file.
    '/// 7. Write all sensor settings to text file.
    '/// 8. Finally, make an announcement that params are printed to file.
    '/// </summary>
    '/// <remarks>Updated: 18.02.2011</remarks>
    '///
    Private Sub printToFile()
        Dim stn As IO.Ports.SerialPort

        Dim ctl, ctl3 As Control
        Dim txtBox As TextBox
        Dim cboBox3 As ComboBox
        Dim prtStartTime As String
        Dim prtStopTime As String
        Dim prtString As String
        Dim prtPumpSel As String

        Dim cnt As Integer
        Dim cnt2 As Integer

        Dim eepromSector As Integer

        'if file exists then delete...
        If File.Exists("parameters.txt") Then
            File.Delete("parameters.txt")
        End If

        'create txt file here
        Dim fs As FileStream = File.Create("parameters.txt")

        'initialise writing to textfile
        Dim sw As New StreamWriter(fs)
        sw.WriteLine("************************************************************")
        ' Add some text to the file.
        sw.WriteLine(LangBufferHash("strPrintGenParam"))
        sw.WriteLine("************************************************************")

        '1. general description
        sw.WriteLine(vbNewLine & "************************************************************")
        sw.WriteLine(LangBufferHash("strPrintFactoryConfig"))
        sw.WriteLine("************************************************************")

        ' Display strings in every TextBox.
        cnt = 0
        ' For Each walks the controls in the order they were added to the page, not their position
        ' on screen, so the printed numbering depends on that order. The digits in each text box
        ' name choose its label in programs.
        For Each ctl In TabPage1.Controls
            If ctl.GetType.ToString = "System.Windows.Forms.TextBox" Then
                cnt = Val(ExtractNumbers(ctl.Name))
                sw.WriteLine(formatParameterLabel(programs(cnt), 30) & vbTab & ctl.Text)
            End If
        Next


        '2. weekly operation codes
        cnt = 0
        cnt2 = 0
        Dim i2 As Integer = 0
        Dim t1start As String = ""
        Dim t1stop As String = ""
        Dim t2start As String = ""
        Dim t2stop As String = ""
        Dim onStr, offStr As String
        Dim txt2 As String = ""
        Dim txt1 As String = ""
        ' Nothing assigned to a Boolean is False, so nothing prints until the fourth box of the
        ' first group has been read.
        Dim allowPrint As Boolean = Nothing
        For Each ctl3 In TabPage3.Controls
            If ctl3.GetType.ToString = "System.Windows.Forms.ComboBox" Then
                ' The section header is written only when the page holds at least one combo box.
                ' An empty page leaves the whole section out.
                If cnt = 0 Then

                    sw.WriteLine(vbNewLine & "************************************************************")
                    sw.WriteLine(LangBufferHash("strPrintWeeklyOp"))
                    sw.WriteLine("************************************************************")

                End If

                ' Combo boxes are taken in groups of four. The first two form the ON line as
                ' "first:second" and the last two form the OFF line. Only an exact "0" becomes
                ' "00"; other single digits stay as they are.
                If cnt Mod 4 = 0 Then
                    t1start = ctl3.Text
                    If t1start = "0" Then
                        t1start = "00"
                    End If

                    cnt2 += 1
                Else
                    If cnt Mod 4 = 1 Then
                        t1stop = ctl3.Text
                        If t1stop = "0" Then
                            t1stop = "00"
                        End If

                        cnt2 += 1
                    Else
                        If cnt Mod 4 = 2 Then
                            t2start = ctl3.Text
                            If t2start = "0" Then
                                t2start = "00"
                            End If

                            cnt2 += 1
                        Else
                            If cnt Mod 4 = 3 Then
                                t2stop = ctl3.Text
                                If t2stop = "0" Then
                                    t2stop = "00"
                                End If

                                cnt2 += 1
                                allowPrint = True
                            End If
                        End If
                    End If
                End If

                ' cnt2 reaches a multiple of four only after the fourth box of a group, so each
                ' group prints once. Group k gets the numbers 51 + 2k for ON and 52 + 2k for OFF,
                ' so the first group prints 51 and 52.
                If cnt2 Mod 4 = 0 And allowPrint = True Then
                    sw.WriteLine((51 + i2) & " ON  :  " & t1start & ":" & t1stop)
                    i2 += 1
                    sw.WriteLine((51 + i2) & " OFF :  " & t2start & ":" & t2stop)
                    i2 += 1
                End If

                cnt = cnt + 1
            End If
        Next

        '3. input definitions
        cnt = 0
        cnt2 = 0
        For Each ctl3 In TabPage2.Controls
            cnt2 = 0

            If ctl3.GetType.ToString = "System.Windows.Forms.ComboBox" Then
                cboBox3 = CType(ctl3, ComboBox)
                ' The first 48 combo boxes are input definitions, six per definition, so
                ' labelField needs at least eight entries. Every later box is a relay definition.
                If cnt <= 47 Then
                    '---------------------------------------------------------------------------------------
                    If cnt = 0 Then


                        sw.WriteLine(vbNewLine & "************************************************************")
                        sw.WriteLine(LangBufferHash("strPrintInDef"))
                        sw.WriteLine("************************************************************")
                    End If

                    Dim labelField As String()
                    Dim valueType As String()

                    labelField = Split(LangBufferHash("strParamIndefDesc"), ",")
                    valueType = Split(LangBufferHash("strParamIndef"), ",")


                    If cnt Mod 6 = 0 Then
                        sw.WriteLine("INDEF" & (cnt \ 6) & " : " & labelField((cnt \ 6)))

                        ' The parameter number works out to 83 + cnt, because (cnt \ 6) * 6 plus
                        ' the remainder is cnt itself. For example, cnt 13 prints as 96. valueType
                        ' is read at (cnt Mod 6) + 1, so it needs at least seven entries; entry 0
                        ' is never used.
                        sw.WriteLine(formatParameterLabel((83 + (cnt \ 6) * 6) & ":" & (valueType((cnt Mod 6) + 1)), 30) & vbTab & ctl3.Text)

                    Else
                        If cnt Mod 6 = 1 Then

                            sw.WriteLine(formatParameterLabel((83 + (cnt \ 6) * 6 + 1) & ":" & (valueType((cnt Mod 6) + 1)), 30) & vbTab & ctl3.Text)

                        Else
                            If cnt Mod 6 = 2 Then
                                sw.WriteLine(formatParameterLabel((83 + (cnt \ 6) * 6 + 2) & ":" & (valueType((cnt Mod 6) + 1)), 30) & vbTab & ctl3.Text)

                            Else
                                If cnt Mod 6 = 3 Then
                                    sw.WriteLine(formatParameterLabel((83 + (cnt \ 6) * 6 + 3) & ":" & (valueType((cnt Mod 6) + 1)), 30) & vbTab & ctl3.Text)

                                Else
                                    If cnt Mod 6 = 4 Then
                                        sw.WriteLine(formatParameterLabel((83 + (cnt \ 6) * 6 + 4) & ":" & (valueType((cnt Mod 6) + 1)), 30) & vbTab & ctl3.Text)

                                    Else
                                        If cnt Mod 6 = 5 Then
                                            sw.WriteLine(formatParameterLabel((83 + (cnt \ 6) * 6 + 5) & ":" & (valueType((cnt Mod 6) + 1)), 30) & vbTab & ctl3.Text)

                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                Else
                    If cnt = 48 Then

                        sw.WriteLine(vbNewLine & "************************************************************")
                        sw.WriteLine(LangBufferHash("strPrintRelDef"))
                        sw.WriteLine("************************************************************")
                    End If
                    ' In VB, + binds tighter than &, so 17 + cnt is added as a number. For
                    ' example, cnt 48 prints as "65: RELDEF0".
                    sw.WriteLine(formatParameterLabel((17 + cnt & ": " & "RELDEF" & (cnt - 48)), 30) & vbTab & ctl3.Text)

                End If


                cnt = cnt + 1

            End If
        Next

        '4. sensors
        sw.WriteLine(vbNewLine & "************************************************************")
        sw.WriteLine(LangBufferHash("strPrintSensor"))
        sw.WriteLine("************************************************************")

        cnt = 0

        For Each ctl In TabPage4.Controls
            If ctl.GetType.ToString = "System.Windows.Forms.TextBox" Then
                If cnt = 0 Then

                    sw.WriteLine(formatParameterLabel(LangBufferHash("strOilPress"), 25, " "))
                End If


                If cnt = 12 Then

                    sw.WriteLine(formatParameterLabel(LangBufferHash("strCoolantTemp"), 25, " "))
                End If


                ' Sensor text boxes alternate between a resistance (even cnt) and its value (odd
                ' cnt), numbered from 131. The first twelve form the oil pressure curve and the
                ' next twelve the coolant curve; for example, cnt 13 prints as 144 in °C.
                If cnt Mod 2 = 0 Then
                    sw.WriteLine(formatParameterLabel(cnt + 131 & ":" & LangBufferHash("lblResValue"), 30) & vbTab & ctl.Text & " ohm")
                Else
                    If cnt < 12 Then

                        sw.WriteLine(formatParameterLabel(cnt + 131 & ":" & LangBufferHash("lblOilPress"), 30) & vbTab & ctl.Text & " bar")

                    Else
                        If cnt < 24 Then

                            sw.WriteLine(formatParameterLabel(cnt + 131 & ":" & LangBufferHash("lblCoolantTemp"), 30) & vbTab & ctl.Text & " °C")

                        End If

                    End If
                End If
                ' Each curve of twelve boxes ends with a blank line.
                If cnt Mod 12 = 11 Then

                    sw.WriteLine(" ")
                End If


                cnt = cnt + 1


            End If
        Next


        'Close the stream.
        sw.Close()
        fs.Close()

        MsgBox(LangBufferHash("strParamFileCreated"))
        ' The file is created in the current directory, and notepad is given its full quoted path.
        ' Style 1 opens notepad normal
        ' and focused, and Shell returns without waiting for it.
        If File.Exists("parameters.txt") Then
            Shell("notepad.exe" & " """ & Path.GetFullPath("parameters.txt") & """", 1)
        End If
    End Sub

#End Region
#Region "AddControlToStatusBar"
    ''' <summary>
    ''' Places childCtl over one panel of sbar. panelIndex must be a valid panel index.
    ''' </summary>
    Sub AddControlToStatusBar(ByVal sbar As StatusBar, ByVal panelIndex As Integer, ByVal childCtl As Control)
        sbar.Controls.Add(childCtl)
        Dim xpos As Integer = 0
        Dim inc As Integer = 0
        ' x is the sum of the widths of the panels before this one plus one pixel per panel, and
        ' the width is reduced by that same count. For example, with panels 100 and 150 wide and
        ' panelIndex 2, x is 252 and the width is two less than the panel's.
        If panelIndex > 0 Then
            For i As Integer = 0 To panelIndex - 1
                xpos += sbar.Panels(i).Width
                inc += 1
            Next
        End If
        childCtl.Location = New Point(xpos + inc, 2)
        childCtl.Size = New Size(sbar.Panels(panelIndex).Width - inc, sbar.Height - 2)
    End Sub
#End Region

#End Region
#Region "Form Selections"


#Region "Program file events"

    '/// <summary>
    '/// The frmParams_Load method prepares the parameters selection form.
    '/// 1. Set the icon and the tab font.
    '/// 2. Enable buttons and controls.
    '/// 3. Clear the tabs.
    '///</summary> 
    '/// <param name="sender"></param>
    '/// <param name="e">None.</param>
    '/// <remarks>Updated: 28.09.2012</remarks>
    '///
    Private Sub frmParameters227_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '1. set icon and font
        '
        Me.Icon = New System.Drawing.Icon(Application.StartupPath & "\genseticonNNnn.ico")
        Me.MenuItem10.Visible = False
        Me.MenuItem9.Visible = False
        With Me.TabControl1
            .Font = New System.Drawing.Font("Arial", 8, FontStyle.Bold, GraphicsUnit.Point)
        End With

        '2. Enable buttons and controls
        '
        Me.MenuItem10.Visible = False
        ' Sending is allowed only while a device is connected.
        If isDeviceConnected Then

            Me.MenuItem2.Enabled = True
        Else

            Me.MenuItem2.Enabled = False
        End If

        ' This needs at least three panels in sbr.
        AddControlToStatusBar(sbr, 2, ProgressBar1)
        sbpStatus.Text = LangBufferHash("strParametreClick")

        '3 clear the tabs
        TabControl1.TabPages(0).Controls.Clear()
        TabControl1.TabPages(1).Controls.Clear()
        TabControl1.TabPages(2).Controls.Clear()
        TabControl1.TabPages(3).Controls.Clear()

        TabControl1.TabPages(4).Controls.Clear()
        TabControl1.TabPages(5).Controls.Clear()
        ProgressBar1.Value = 0

    End Sub

    '/// <summary>
    '/// The closing window event resets the parameter and download state.
    '///</summary> 
    '/// <param name="sender"></param>
    '/// <param name="e">None.</param>
    '/// <remarks>Updated: 28.09.2012</remarks>
    ''
    Private Sub frmParameters227_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        MenuItem5.Enabled = False
        showPGMparam = False
        showFactoryparam = False
        showStringparam = False
        showSensorparam = False
        showOperatingparam = False
        showInputrelayParam = False
        showWeeklyschedule = False

        ' Resets the main window's download state, so a later download starts from zero.
        mainForm.downloadSta = 0
        downloaded = True
        mainForm.message_sent = False
        mainForm.ProgressBar1.Value = 0
        mainForm.cntSerialportwarn = 0
    End Sub

#End Region


    '/// <summary>
    '/// The generic formating method used to format certain labels
    '/// 1. pad the label with dots and cut it to the given length.
    '/// </summary>
    '/// <param name="paramaterLabel">The paramter text to format.</param>
    '/// <remarks>Updated: 07.11.2012</remarks>
    '///
    Private Function formatParameterLabel(ByVal paramaterLabel As String, ByVal strLength As Integer) As String
        Dim formatedString As String

        ' Appending strLength dots guarantees the string is at least strLength long, so Substring
        ' never runs past the end. A longer label is cut off. For example, "Speed" with 30 becomes
        ' "Speed" followed by 25 dots.
        For i As Integer = 1 To strLength
            paramaterLabel = paramaterLabel & "."
        Next

        formatedString = paramaterLabel.Substring(0, strLength)

        Return formatedString
    End Function

    '/// <summary>
    '/// The generic formating method used to format certain labels
    '/// 1. pad the label with the given character and cut it to the given length.
    '/// </summary>
    '/// <param name="paramaterLabel">The parameter text to format.</param>
    '/// <param name="strLength">Amount of characters to return.</param>
    '/// <param name="fillWith">The padding character</param>
    '/// <remarks>Updated: 07.11.2012</remarks>
    ''
    Private Function formatParameterLabel(ByVal paramaterLabel As String, ByVal strLength As Integer, ByVal fillWith As Char) As String
        Dim formatedString As String
        ' This works the same way as the dot version but with any fill character. A strLength of 0
        ' returns an empty string.
        For i As Integer = 1 To strLength
            paramaterLabel = paramaterLabel & fillWith
        Next

        formatedString = paramaterLabel.Substring(0, strLength)

        Return formatedString
    End Function

#Region "Menu Item Actions"

    '/// <summary>
    '/// Print parameters to text file
    '///</summary> 
    '/// <param name="sender"></param>
    '/// <param name="e">None.</param>
    '/// <remarks>Updated: 28.09.2012</remarks>
    ''
    Private Sub MenuItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem12.Click
        printToFile()
    End Sub


    '/// <summary>
    '/// Send parameters to printer
    '///</summary> 
    '/// <param name="sender"></param>
    '/// <param name="e">None.</param>
    '/// <remarks>Updated: 28.09.2012</remarks>
    ''
    Private Sub MenuItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem13.Click
        sendToPrinter()
    End Sub


#End Region
#End Region
End Class
