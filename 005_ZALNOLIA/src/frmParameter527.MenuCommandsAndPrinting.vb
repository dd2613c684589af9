' Handles the parameter window's menu commands and its printed report: loading a .prm file into an
' EEPROM byte buffer, downloading parameters from the connected device, setting a save flag and
' closing, and printing the tab page contents. Loading and downloading both end by calling
' checkPassword and initComponents, then enable the download and save items according to
' isDeviceConnected. Both save commands first run restoreParameters527 or restoreParameters307,
' chosen by the chooseDevice code, then set exactly one of three save flags before closing.
' sendToPrinter walks four tab pages' Controls collections in order, so the printed numbering
' depends on the order in which those controls were added.
Imports System.IO.File ' for read all function 

Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing
Imports System.ComponentModel ' for localization Resource Manager
Imports System.Threading ' for localization Resource Manager
Imports System.Runtime.InteropServices ' for Dll printer
Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6 ' for VB6 printer
Imports System.IO.Path

Partial Public Class frmParameter527
    Inherits System.Windows.Forms.Form

    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Shared by the load command, which sets a .prm filter and clears the previous file name
    ''' before each use.
    ''' </summary>
    Friend WithEvents dlgOpen As System.Windows.Forms.OpenFileDialog

    ''' <summary>
    ''' Set True by checkPassword along with the other show flags.
    ''' </summary>
    Private showStringParam As Boolean

    ''' <summary>
    ''' Loads a parameter file into memory. downloaded is cleared first and set True only as the
    ''' last step, so any exception on the way leaves it False. If the dialog is cancelled, FileName
    ''' stays empty and the sub exits with MenuItem2 still disabled.
    ''' </summary>
    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click

        Try
            Dim fileNames() As String

            parameterHoursModified = False

            downloaded = False
            Dim fileName As String = ""
            Dim x As Short

            MenuItem2.Enabled = False
            dlgOpen.Filter = "PRM " & LangBufferHash.Item("strFiles") & "(*.prm)|*.prm"
            dlgOpen.FileName = ""
            dlgOpen.ShowDialog()

            fileName = dlgOpen.FileName
            If fileName = "" Then Exit Sub

            'This variable will get the eepromBuf(x) from the file
            Dim readBuf() As Byte = My.Computer.FileSystem.ReadAllBytes(fileName)

            ' The five codes 527, 537, 547, 557 and 543k use eepromBuf527 and its formatter; every
            ' other device uses eepromBuf. The copy runs to the target buffer's upper bound. Extra
            ' file bytes are ignored, and a shorter file makes readBuf(x) throw, which the Catch
            ' reports before closing the form. Because x is a Short, a bound above 32767 would
            ' overflow.
            If chooseDevice <> "527" And chooseDevice <> "537" And chooseDevice <> "547" And chooseDevice <> "557" And chooseDevice <> "543k" Then
                For x = 0 To UBound(eepromBuf)
                    eepromBuf(x) = readBuf(x)
                Next x

                formatEEPROMMessage()
            Else
                For x = 0 To UBound(eepromBuf527)
                    eepromBuf527(x) = readBuf(x)
                Next x

                formatEEPROMMessage527()
            End If

            fileNames = fileName.Split("\"c)

            ' The button caption has three lines: a localized prefix, the quoted file name and a
            ' localized suffix.
            frmMain.btnWritetoDevice.Text = LangBufferHash.Item("MenuItem3_Click_W2D_0") & vbNewLine
            frmMain.btnWritetoDevice.Text &= "'" & fileNames(fileNames.Length - 1) & "'" & vbNewLine
            frmMain.btnWritetoDevice.Text &= LangBufferHash.Item("MenuItem3_Click_W2D_1")

            checkPassword()

            'Update UI
            If isDeviceConnected = True Then
                MenuItem5.Enabled = True
                MenuItem2.Enabled = True
            Else
                MenuItem5.Enabled = False
                MenuItem2.Enabled = False
            End If

            ' Saving is enabled even without a device, because the buffer now holds the file's
            ' data.
            MenuItem6.Enabled = True

            getParameters()

            initComponents()

            downloaded = True

        Catch ex As Exception
            ' Shows the localized prefix with the exception message and stack trace, then closes
            ' the form.
            MsgBox(LangBufferHash.Item("paramReadFailFile") & " " & ex.Message & " " & ex.StackTrace)

            Me.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Downloads parameters from the device. All six tabs (indexes 0 to 5) are cleared first, so
    ''' TabControl1 must have at least six pages. There is no Try here, so exceptions from clearing
    ''' or downloading propagate to the caller.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click

        Dim message As String

        If chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k" Then
            'power of 2, steady on and off control
            message = make8BitString(Steady2)
        Else
            message = make8BitString(LED2)
        End If

        TabControl1.SelectedTab = TabControl1.TabPages.Item(0)

        clearTabPage(TabControl1.TabPages.Item(0))
        clearTabPage(TabControl1.TabPages.Item(1))
        clearTabPage(TabControl1.TabPages.Item(2))
        clearTabPage(TabControl1.TabPages.Item(3))
        clearTabPage(TabControl1.TabPages.Item(4))
        clearTabPage(TabControl1.TabPages.Item(5))

        TabControl1.SelectedTab = TabControl1.TabPages.Item(0)

        ' Fresh progress picture and percentage label controls are placed on the first tab before
        ' mainForm.downloadParam is called. picProgress is hidden again at the end of the sub.
        picProgress = New PictureBox()
        picProgress.Top = 319
        picProgress.Left = 221
        TabControl1.TabPages.Item(0).Controls.Add(picProgress)
        picProgress.Visible = True

        lblPercentage = New Label()
        TabControl1.TabPages.Item(0).Controls.Add(lblPercentage)
        lblPercentage.Visible = True

        mainForm.downloadParam()

        MenuItem2.Enabled = False

        'reset parameter hours modified variable to check if hours have been modified, if so then 
        'request to clear the hours
        parameterHoursModified = False

        MenuItem5.Enabled = True
        MenuItem6.Enabled = True

        MenuItem2.Enabled = False

        checkPassword()

        frmMain.btnWritetoDevice.Text = LangBufferHash.Item("MenuItem2_Click_W2D_0") & vbNewLine
        frmMain.btnWritetoDevice.Text &= LangBufferHash.Item("MenuItem2_Click_W2D_1") & vbNewLine
        frmMain.btnWritetoDevice.Text &= LangBufferHash.Item("MenuItem2_Click_W2D_2")

        ' initComponents runs only when the device is still connected. Otherwise a warning is
        ' shown and the form closes, and the final hide of picProgress still executes after Close.
        If isDeviceConnected = True Then
            MenuItem2.Enabled = True
            initComponents()
        Else
            MenuItem2.Enabled = False
            MsgBox(LangBufferHash.Item("errNotConnected"), MsgBoxStyle.Exclamation)
            Me.Close()
        End If

        picProgress.Visible = False

    End Sub

    ''' <summary>
    ''' Save to file. The flags are set only after the restore routine returns without an exception.
    ''' On failure the localized error is shown, the flags are left unchanged and the form closes.
    ''' </summary>
    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click

        Try
            ' 527, 537, 547, 557 and 543k restore through restoreParameters527.
            If chooseDevice = "527" Or chooseDevice = "537" Or chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k" Then
                restoreParameters527()
            Else
                restoreParameters307()
            End If

            saveParametersToDevice = False
            saveParametersToFile = True
            saveAsParametersToFile = False

            Close()
        Catch ex As Exception
            MsgBox(LangBufferHash.Item("paramWriteFailFile"))

            Me.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Same sequence as the save command, but it marks the save-as path instead of the plain save.
    ''' </summary>
    Private Sub MenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try
            If chooseDevice = "527" Or chooseDevice = "537" Or chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k" Then
                restoreParameters527()
            Else
                restoreParameters307()
            End If

            saveParametersToDevice = False
            saveParametersToFile = False
            saveAsParametersToFile = True

            Close()
        Catch ex As Exception
            MsgBox(LangBufferHash.Item("paramWriteFailFile"))

            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Closes the form without touching any save flag.
    ''' </summary>
    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click

        Me.Close()

    End Sub

#Region "Check password"


    ''' <summary>
    ''' Turns on every parameter section's visibility flag unconditionally. No input is checked, so
    ''' all seven flags are True after each load or download.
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

#End Region
#Region "printing"

    ''' <summary>
    ''' Builds a plain-text report in one string and sends it to the printer chosen in a
    ''' PrintDialog. Nothing is sent if the dialog is not confirmed. Sections come in this order:
    ''' headers, factory configuration from TabPage1, weekly operation from TabPage3, INDEF and
    ''' RELDEF definitions from TabPage2, and sensor tables from TabPage4.
    ''' </summary>
    Private Sub sendToPrinter()
        Dim ctl As Control
        Dim comboBox As ComboBox
        Dim startVar As String
        Dim stopVar As String
        Dim paramMessage As String = ""
        Dim paramNum As Integer = 0

        Dim LEDNum As Integer

        Dim paramHoursPrint As Integer = 0

        paramMessage = "************************************************************"
        paramMessage = paramMessage & vbNewLine

        'Print general parameters
        paramMessage = paramMessage & LangBufferHash.Item("strPrintGenParam")
        paramMessage = paramMessage & vbNewLine & "************************************************************"
        paramMessage = paramMessage & vbNewLine
        paramMessage = paramMessage & vbNewLine & "************************************************************"
        paramMessage = paramMessage & vbNewLine
        paramMessage = paramMessage & LangBufferHash.Item("strPrintFactoryConfig")
        paramMessage = paramMessage & vbNewLine & "************************************************************"

        For Each ctl In TabPage1.Controls
            ' The type is compared by its full runtime name, so controls derived from TextBox are
            ' not matched.
            If ctl.GetType.ToString = "System.Windows.Forms.TextBox" Then

                ' The digits in the control's name, as returned by ExtractNumbers, index the
                ' programs label array. For example, a name yielding 12 prints programs(12),
                ' dot-padded or cut to 30 characters, then a tab and the text.
                paramNum = Val(ExtractNumbers(ctl.Name))

                paramMessage = paramMessage & vbNewLine & formatParameterLabel(programs(paramNum), 30) & vbTab & ctl.Text

            End If
        Next

        paramNum = 0

        paramHoursPrint = 0
        startVar = ""
        stopVar = ""

        Dim startText As String = ""
        Dim stopText As String = ""

        ' The combos are read in groups of four. Positions 0 and 1 form the ON entry, printed when
        ' position 1 is read, and positions 2 and 3 form the OFF entry, printed at position 3. A
        ' lone "0" becomes "00". LEDNum starts at 0 and rises per printed line, so combos
        ' "6","0","18","30" print "51:6:00 ON" and "52:18:30 OFF".
        For Each ctl In TabPage3.Controls
            If ctl.GetType.ToString = "System.Windows.Forms.ComboBox" Then
                comboBox = ctl

                If paramNum = 0 Then
                    paramMessage = paramMessage & vbNewLine
                    paramMessage = paramMessage & vbNewLine & "************************************************************"
                    paramMessage = paramMessage & vbNewLine
                    paramMessage = paramMessage & LangBufferHash.Item("strPrintWeeklyOp")
                    paramMessage = paramMessage & vbNewLine & "************************************************************"
                End If

                If paramNum Mod 4 = 0 Then
                    startVar = comboBox.Text
                    If startVar = "0" Then startVar = "00"
                ElseIf paramNum Mod 4 = 1 Then
                    startText = comboBox.Text
                    If startText = "0" Then startText = "00"
                ElseIf paramNum Mod 4 = 2 Then
                    stopVar = comboBox.Text
                    If stopVar = "0" Then stopVar = "00"
                ElseIf paramNum Mod 4 = 3 Then
                    stopText = comboBox.Text
                    If stopText = "0" Then stopText = "00"
                End If

                If paramNum Mod 4 = 1 Then
                    paramMessage = paramMessage & vbNewLine & formatParameterLabel(CStr((51 + LEDNum)) & ":" & startVar & ":" & startText, 10, " "c) & " ON"
                    paramHoursPrint += 1
                    LEDNum += 1
                ElseIf paramNum Mod 4 = 3 Then
                    paramMessage = paramMessage & vbNewLine & formatParameterLabel(CStr((51 + LEDNum)) & ":" & stopVar & ":" & stopText, 10, " "c) & " OFF"
                    paramHoursPrint += 1
                    LEDNum += 1
                End If

                paramNum += 1

            End If
        Next

        paramNum = 0
        LEDNum = 0

        For Each ctl In TabPage2.Controls
            'Check each option in the ComboBox
            LEDNum = 0
            ' The first 48 combos (0 to 47) form eight groups of six, and later ones are relay
            ' definitions. Both localized lists are split on commas. The description list needs at
            ' least eight items and the label list at least seven, because indexes reach 7 and 6.
            If ctl.GetType.ToString = "System.Windows.Forms.ComboBox" Then
                comboBox = ctl

                If paramNum <= 47 Then
                    If paramNum = 0 Then
                        paramMessage = paramMessage & vbNewLine
                        paramMessage = paramMessage & vbNewLine & "************************************************************"
                        paramMessage = paramMessage & vbNewLine
                        paramMessage = paramMessage & LangBufferHash.Item("strPrintInDef")
                        paramMessage = paramMessage & vbNewLine & "************************************************************"
                    End If


                    Dim parts() As String = Split(LangBufferHash.Item("strParamIndefDesc"), ",")
                    Dim partsb() As String = Split(LangBufferHash.Item("StrParamIndef"), ",")
                    ' Each group's first combo also prints an "INDEFn : description" line. Line
                    ' numbers are 83 + group*6 + offset, so paramNum 14 (group 2, offset 2) prints
                    ' "95:" followed by label item 3.
                    If paramNum Mod 6 = 0 Then
                        paramMessage = paramMessage & vbNewLine & "INDEF" & CStr(paramNum \ 6) & " : " & parts(CInt(paramNum \ 6))
                        paramMessage = paramMessage & vbNewLine & formatParameterLabel(CStr(83 + (paramNum \ 6) * 6) & ":" & partsb(paramNum Mod 6 + 1), 30) & vbTab & comboBox.Text
                    ElseIf paramNum Mod 6 = 1 Then
                        paramMessage = paramMessage & vbNewLine & formatParameterLabel(CStr(83 + (paramNum \ 6) * 6 + 1) & ":" & partsb(paramNum Mod 6 + 1), 30) & vbTab & comboBox.Text
                    ElseIf paramNum Mod 6 = 2 Then
                        paramMessage = paramMessage & vbNewLine & formatParameterLabel(CStr(83 + (paramNum \ 6) * 6 + 2) & ":" & partsb(paramNum Mod 6 + 1), 30) & vbTab & comboBox.Text
                    ElseIf paramNum Mod 6 = 3 Then
                        paramMessage = paramMessage & vbNewLine & formatParameterLabel(CStr(83 + (paramNum \ 6) * 6 + 3) & ":" & partsb(paramNum Mod 6 + 1), 30) & vbTab & comboBox.Text
                    ElseIf paramNum Mod 6 = 4 Then
                        paramMessage = paramMessage & vbNewLine & formatParameterLabel(CStr(83 + (paramNum \ 6) * 6 + 4) & ":" & partsb(paramNum Mod 6 + 1), 30) & vbTab & comboBox.Text
                    ElseIf paramNum Mod 6 = 5 Then
                        paramMessage = paramMessage & vbNewLine & formatParameterLabel(CStr(83 + (paramNum \ 6) * 6 + 5) & ":" & partsb(paramNum Mod 6 + 1), 30) & vbTab & comboBox.Text
                    End If

                Else

                    If paramNum = 48 Then
                        paramMessage = paramMessage & vbNewLine
                        paramMessage = paramMessage & vbNewLine & "************************************************************"
                        paramMessage = paramMessage & vbNewLine
                        paramMessage = paramMessage & LangBufferHash.Item("strPrintRelDef")
                        paramMessage = paramMessage & vbNewLine & "************************************************************"
                    End If

                    ' Relay combos are numbered 17 + paramNum, so the 48th-index combo prints "65:
                    ' RELDEF0".
                    paramMessage = paramMessage & vbNewLine & formatParameterLabel(CStr(17 + paramNum) & ": " & "RELDEF" & CStr(paramNum - 48), 30) & vbTab & comboBox.Text
                End If

                paramNum += 1

            End If
        Next

        paramMessage = paramMessage & vbNewLine
        paramMessage = paramMessage & vbNewLine & "************************************************************"
        paramMessage = paramMessage & vbNewLine
        paramMessage = paramMessage & LangBufferHash.Item("strPrintSensor")
        paramMessage = paramMessage & vbNewLine & "************************************************************"

        paramNum = 0

        ' Even positions are resistances in ohm. Odd positions below 12 are oil pressures in bar,
        ' and odd positions from 13 to 23 are coolant temperatures in °C. Odd positions from 24 up
        ' print nothing but still advance the count. Headers appear at positions 0 and 12, and a
        ' blank line follows every twelfth box.
        For Each ctl In TabPage4.Controls

            If ctl.GetType.ToString = "System.Windows.Forms.TextBox" Then

                If paramNum = 0 Then
                    paramMessage &= vbNewLine & formatParameterLabel(LangBufferHash.Item("strOilPress"), 25, " "c)
                End If

                If paramNum = 12 Then
                    ' This header text comes from the LocRM resource manager, not from
                    ' LangBufferHash like the other texts.
                    paramMessage &= vbNewLine & formatParameterLabel(LocRM.GetString("strCoolantTemp"), 25, " "c)
                End If

                If paramNum Mod 2 = 0 Then
                    ' The + runs before the &, so paramNum 3 gives "134:" and then the localized
                    ' label.
                    paramMessage = paramMessage & vbNewLine & formatParameterLabel(CStr(131 + paramNum & ":") & LangBufferHash.Item("lblResValue"), 30) & vbTab & ctl.Text & " ohm"
                ElseIf paramNum < 12 Then
                    paramMessage = paramMessage & vbNewLine & formatParameterLabel(CStr(131 + paramNum & ":") & LangBufferHash.Item("lblOilPress"), 30) & vbTab & ctl.Text & " bar"
                ElseIf paramNum < 24 Then
                    paramMessage = paramMessage & vbNewLine & formatParameterLabel((CStr(131 + paramNum & ":") & LangBufferHash.Item("lblCoolantTemp")), 30) & vbTab & ctl.Text & " °C"
                End If

                If paramNum Mod 12 = 11 Then
                    paramMessage &= vbNewLine & " "
                End If

                paramNum += 1

            End If

        Next

        'Print text file
        Dim pgDlg As New PrintDialog
        ' A new PrinterSettings starts the dialog on the system default printer. The report string
        ' is passed unchanged, with the chosen printer's name, to
        ' RawPrinterHelper.SendStringToPrinter.
        pgDlg.PrinterSettings = New Drawing.Printing.PrinterSettings
        If pgDlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            RawPrinterHelper.SendStringToPrinter(pgDlg.PrinterSettings.PrinterName, paramMessage)
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Overload that pads with dots, used for the "label....value" lines.
    ''' </summary>
    Private Function formatParameterLabel(ByVal paramaterLabel As String, ByVal strLength As Integer) As String
        Return formatParameterLabel(paramaterLabel, strLength, "."c)
    End Function

    Private Function formatParameterLabel(ByVal paramaterLabel As String, ByVal strLength As Integer, ByVal fillWith As Char) As String
        ' Appending strLength fill characters and keeping the first strLength both pads and
        ' truncates. For example, "ABC" with 6 and '.' gives "ABC...", and "ABCDEFGH" with 6 gives
        ' "ABCDEF". A Nothing label concatenates as empty and yields only fill characters.
        Return (paramaterLabel & New String(fillWith, strLength)).Substring(0, strLength)
    End Function

End Class
