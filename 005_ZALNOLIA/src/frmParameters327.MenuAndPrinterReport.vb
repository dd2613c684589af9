' Builds the parameter form's menu actions: loading a .prm file into an EEPROM byte buffer,
' downloading parameters from a connected device, marking the edited values for saving, and
' printing a text report. The shared chooseDevice value picks the path throughout: models "527",
' "537", "547", "557" and "543k" use eepromBuf527 and the 527 routines, and every other value uses
' eepromBuf and the 307 routines. Loading and downloading both reset menu states, call
' checkPassword and rebuild the tab pages through initComponents. The save handlers set exactly
' one of three shared save flags and then close the form, so whatever opened the form reads those
' flags afterwards. sendToPrinter walks the controls of four tab pages and sends one plain string
' to the chosen printer.
Option Strict Off
Option Explicit On

Partial Public Class frmParameters327
    Inherits System.Windows.Forms.Form

    Friend WithEvents dlgOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    ''' <summary>
    ''' MenuItem2 triggers a download; the load and download handlers enable it only while
    ''' isDeviceConnected is true.
    ''' </summary>
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem

    ''' <summary>
    ''' Both flags are set to True by checkPassword and are not read anywhere in this class.
    ''' </summary>
    Dim showStringParam As Boolean
    Dim showWeeklySchedule As Boolean
    ''' <summary>
    ''' Loads a parameter file; the flags are cleared first and downloaded becomes True only after
    ''' every step succeeds, so any exception leaves it False, shows the message with the stack
    ''' trace and closes the form.
    ''' </summary>
    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Dim paramFile As String
        Dim splitParamFile() As String
        Dim i As Short
        Try
            parameterHoursModified = False
            downloaded = False
            paramFile = ""
            MenuItem2.Enabled = False
            dlgOpen.Filter = "PRM " & LangBufferHash("strFiles") & "(*.prm)|*.prm"
            dlgOpen.FileName = ""
            dlgOpen.ShowDialog()
            paramFile = dlgOpen.FileName
            ' A cancelled dialog leaves FileName empty, so the method returns with MenuItem2
            ' disabled and both flags cleared.
            If paramFile = "" Then Exit Sub
            Dim bytes As Byte() = My.Computer.FileSystem.ReadAllBytes(paramFile)
            ' Copies exactly UBound+1 bytes, so a buffer with upper bound n takes bytes 0 through
            ' n; extra bytes in the file are ignored, and a shorter file throws IndexOutOfRange,
            ' which the Catch block handles. The Short counter limits the buffer to 32767 as its
            ' upper bound.
            If Not chooseDevice = "527" And Not chooseDevice = "537" And Not chooseDevice = "547" And Not chooseDevice = "557" And Not chooseDevice = "543k" Then
                For i = 0 To UBound(eepromBuf)
                    eepromBuf(i) = bytes(i)
                Next
                formatEEPROMMessage()
            Else
                For i = 0 To UBound(eepromBuf527)
                    eepromBuf527(i) = bytes(i)
                Next
                formatEEPROMMessage527()
            End If
            splitParamFile = paramFile.Split("\")
            frmMain.btnWritetoDevice.Text = LangBufferHash("MenuItem3_Click_W2D_0") & vbNewLine

            frmMain.btnWritetoDevice.Text += "'" & splitParamFile(splitParamFile.Length - 1) & "'" & vbNewLine

            frmMain.btnWritetoDevice.Text &= LangBufferHash("MenuItem3_Click_W2D_1")
            checkPassword()
            ' Download and its companion item are usable only with a live connection, while the
            ' file-save item is enabled whenever a file has loaded.
            If isDeviceConnected Then
                MenuItem5.Enabled = True
                MenuItem2.Enabled = True
            Else
                MenuItem5.Enabled = False
                MenuItem2.Enabled = False
            End If
            MenuItem6.Enabled = True
            ' These calls run after the buffer has been filled and the menus set; downloaded is
            ' set only once both return without error.
            getParameters()
            initComponents()
            downloaded = True
        Catch ex As Exception
            MsgBox(LangBufferHash("paramReadFailFile") & " " & ex.Message & " " & ex.StackTrace)
            Me.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Downloads parameters from the device, then rebuilds the form or closes it when no connection
    ''' remains.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        Dim strOMFaultHex As String
        If (chooseDevice = "547") Or (chooseDevice = "557") Or (chooseDevice = "543k") Then
            strOMFaultHex = make8BitString(Steady2)
        Else
            strOMFaultHex = make8BitString(LED2)
        End If

        ' Six tab pages are cleared by index 0 to 5, so the control must hold at least six pages
        ' or this throws.
        TabControl1.SelectedTab = TabControl1.TabPages(0)
        clearTabPage(TabControl1.TabPages(0))
        clearTabPage(TabControl1.TabPages(1))
        clearTabPage(TabControl1.TabPages(2))
        clearTabPage(TabControl1.TabPages(3))
        clearTabPage(TabControl1.TabPages(4))
        clearTabPage(TabControl1.TabPages(5))

        TabControl1.SelectedTab = TabControl1.TabPages(0)

        ' A new progress picture box and percentage label are added to the first page on each
        ' call, so they are visible while mainForm.downloadParam runs; the picture box is hidden
        ' at the end.
        picProgress = New PictureBox
        picProgress.Top = 319
        picProgress.Left = 221
        TabControl1.TabPages(0).Controls.Add(picProgress)
        picProgress.Visible = True

        lblPercentage = New Label
        TabControl1.TabPages(0).Controls.Add(lblPercentage)
        lblPercentage.Visible = True
        mainForm.downloadParam()

        MenuItem2.Enabled = False

        parameterHoursModified = False

        MenuItem5.Enabled = True
        MenuItem6.Enabled = True
        MenuItem2.Enabled = False
        checkPassword()

        frmMain.btnWritetoDevice.Text = LangBufferHash("MenuItem2_Click_W2D_0") & vbNewLine

        frmMain.btnWritetoDevice.Text &= LangBufferHash("MenuItem2_Click_W2D_1") & vbNewLine

        frmMain.btnWritetoDevice.Text &= LangBufferHash("MenuItem2_Click_W2D_2")

        ' The connection is checked after the download; if it is lost, the user is warned and the
        ' form closes instead of being rebuilt.
        If isDeviceConnected Then
            MenuItem2.Enabled = True
            initComponents()
        Else
            MenuItem2.Enabled = False
            MsgBox(LangBufferHash("errNotConnected"), MsgBoxStyle.Exclamation)
            Me.Close()
        End If

        picProgress.Visible = False


    End Sub
    ''' <summary>
    ''' Restores parameters for the device family, then marks a plain save to file and closes. If
    ''' restoring fails, a message is shown and the form still closes with the save flags unchanged.
    ''' </summary>
    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        Try
            If chooseDevice = "527" Or chooseDevice = "537" Or chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k" Then
                restoreParameters527()
            Else
                restoreParameters307()
            End If
            saveParametersToDevice = False
            saveParametersToFile = True
            saveAsParametersToFile = False
            Me.Close()
        Catch ex As Exception
            MsgBox(LangBufferHash("paramWriteFailFile"))
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Same as MenuItem6_Click, except that it sets the save-as flag instead of the plain save
    ''' flag.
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
            Me.Close()
        Catch ex As Exception
            MsgBox(LangBufferHash("paramWriteFailFile"))
            Me.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Closes without touching the save flags, so they keep whatever values they already held.
    ''' </summary>
    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Every section flag is set to True unconditionally, so all parameter groups are shown
    ''' whatever the login level.
    ''' </summary>
    Private Sub checkPassword()
        '********************************************************************************
        'checkPassword
        'Check to see what level of password user can access after successful login
        '********************************************************************************
        showPGMParam = True
        showFactoryParam = True
        showStringParam = True
        showSensorParam = True
        showOperatingParam = True
        showInputRelayParam = True
        showWeeklySchedule = True

    End Sub
    ''' <summary>
    ''' Sections are emitted in a fixed order: general and factory headers, factory values, weekly
    ''' schedule, input definitions, relay definitions, sensor tables. Within each section, controls
    ''' are read in the order the tab page's Controls collection holds them, so that order sets the
    ''' report line order.
    ''' </summary>
    Private Sub sendToPrinter()
        '********************************************************************************
        'sendToPrinter()
        'Send the operating and weekly parameters to the printer
        '********************************************************************************
        Dim objControl As Control
        Dim cmb As ComboBox
        Dim progIndex As Integer
        Dim i As Integer = 0
        Dim minZeroStr As String
        Dim hourZeroStr As String
        Dim onOffZeroStr As String
        Dim secZeroStr As String

        Dim tempSTR As String
        Dim linectr As Integer
        Dim inCom As Integer
        Dim indefArray() As String
        Dim partArray() As String

        Dim myPrintDialog As PrintDialog


        'tempSTR is the string which holds the parameters to be printed.
        'Cycle through the combo boxes and textboxes of each tab page
        'and add each of the parameters with its value.
        'The operating parameters are stored in the TextBox controls. The programming
        'entered by the customer which depicts the wiring of the programs controlled
        'by the relays is filled in the ComboBoxes.
        ' stores the general parameters
        tempSTR = "************************************************************"
        ' The general header is followed directly by the factory header, so the TextBox values
        ' from TabPage1 print under the factory section.
        tempSTR = tempSTR & vbNewLine & LangBufferHash("strPrintGenParam")
        tempSTR = tempSTR & vbNewLine & "************************************************************"
        tempSTR = tempSTR & vbNewLine & vbNewLine & "************************************************************"
        tempSTR = tempSTR & vbNewLine & LangBufferHash("strPrintFactoryConfig")
        tempSTR = tempSTR & vbNewLine & "************************************************************"

        linectr = 0


        For Each objControl In TabPage1.Controls
            ' loops to read the program values
            If objControl.GetType.ToString = "System.Windows.Forms.TextBox" Then
                ' Val of the number ExtractNumbers takes from the control's name indexes programs
                ' for the label, which is padded to 30 characters; a name with no matching program
                ' index throws.
                progIndex = Val(ExtractNumbers(objControl.Name))
                tempSTR = tempSTR & vbNewLine & formatParameterLabel(programs(progIndex), 30) & ControlChars.Tab _
                & objControl.Text
            End If
        Next

        ' stores the weekly parameters
        linectr = 0
        inCom = 0
        hourZeroStr = ""
        minZeroStr = ""
        onOffZeroStr = ""
        secZeroStr = ""

        ' loops to read the program values, both time and mode
        For Each objControl In TabPage3.Controls
            ' Combo boxes come in groups of four (hour, minute, then the second time's two
            ' fields), and each pair prints one numbered line. For example, texts
            ' "6","0","18","30" give "51:6:00 ON" and "52:18:30 OFF". Only an exact "0" is padded,
            ' so "5" stays "5". The header prints only when at least one combo box exists.
            If objControl.GetType.ToString = "System.Windows.Forms.ComboBox" Then
                cmb = objControl
                If linectr = 0 Then
                    tempSTR = tempSTR & vbNewLine & vbNewLine & "************************************************************"
                    tempSTR = tempSTR & vbNewLine & LangBufferHash("strPrintWeeklyOp")
                    tempSTR = tempSTR & vbNewLine & "************************************************************"
                End If
                If (linectr Mod 4) = 0 Then
                    hourZeroStr = cmb.Text
                    If hourZeroStr = "0" Then hourZeroStr = "00"
                ElseIf (linectr Mod 4) = 1 Then
                    minZeroStr = cmb.Text
                    If minZeroStr = "0" Then minZeroStr = "00"
                ElseIf (linectr Mod 4) = 2 Then
                    onOffZeroStr = cmb.Text
                    If onOffZeroStr = "0" Then onOffZeroStr = "00"
                ElseIf (linectr Mod 4) = 3 Then
                    secZeroStr = cmb.Text
                    If secZeroStr = "0" Then secZeroStr = "00"
                End If
                If (linectr Mod 4) = 1 Then
                    tempSTR = tempSTR & vbNewLine & formatParameterLabel( _
                    (51 + i) & ":" & hourZeroStr & ":" & minZeroStr, 10, " "c) & " ON"
                    inCom = inCom + 1
                    i += 1
                ElseIf (linectr Mod 4) = 3 Then
                    tempSTR = tempSTR & vbNewLine & formatParameterLabel( _
                    (51 + i) & ":" & onOffZeroStr & ":" & secZeroStr, 10, " "c) & " OFF"
                    inCom = inCom + 1
                    i += 1
                End If
                linectr = linectr + 1
            End If
        Next

        ' stores the input and relay definitions
        linectr = 0
        i = 0
        For Each objControl In TabPage2.Controls
            i = 0
            If objControl.GetType.ToString = "System.Windows.Forms.ComboBox" Then
                cmb = objControl
                ' The first 48 combo boxes (linectr 0 to 47) are input definitions in groups of
                ' six; each group opens with an INDEF line taken from indefArray, so it needs at
                ' least 8 entries, and partArray needs at least 7.
                If linectr <= (2 + 4 + 17 + 24) Then
                    If linectr = 0 Then
                        tempSTR = tempSTR & vbNewLine & vbNewLine & "************************************************************"
                        tempSTR = tempSTR & vbNewLine & LangBufferHash("strPrintInDef")
                        tempSTR = tempSTR & vbNewLine & "************************************************************"
                    End If
                    indefArray = Split(LangBufferHash("strParamIndefDesc"), ",")
                    partArray = Split(LangBufferHash("strParamIndef"), ",")
                    If linectr Mod 6 = 0 Then
                        ' The printed number always works out to 83+linectr; for linectr 8 the
                        ' group is 1 and the position 2, giving 83+6+2=91 with label partArray(3).
                        tempSTR = tempSTR & vbNewLine & "INDEF" + CStr(linectr \ 6) + " : " + indefArray(linectr \ 6)
                        tempSTR = tempSTR & vbNewLine & formatParameterLabel((CStr(83 + (linectr \ 6) * 6) + ":" + partArray(linectr Mod 6 + 1)), 30) _
                        & ControlChars.Tab _
                        & objControl.Text
                    ElseIf linectr Mod 6 = 1 Then
                        tempSTR = tempSTR & vbNewLine & formatParameterLabel((CStr(83 + (linectr \ 6) * 6 + 1) + ":" + partArray(linectr Mod 6 + 1)), 30) _
                        & ControlChars.Tab _
                        & objControl.Text
                    ElseIf linectr Mod 6 = 2 Then
                        tempSTR = tempSTR & vbNewLine & formatParameterLabel((CStr(83 + (linectr \ 6) * 6 + 2) + ":" + partArray(linectr Mod 6 + 1)), 30) _
                        & ControlChars.Tab _
                        & objControl.Text
                    ElseIf linectr Mod 6 = 3 Then
                        tempSTR = tempSTR & vbNewLine & formatParameterLabel((CStr(83 + (linectr \ 6) * 6 + 3) + ":" + partArray(linectr Mod 6 + 1)), 30) _
                        & ControlChars.Tab _
                        & objControl.Text
                    ElseIf linectr Mod 6 = 4 Then
                        tempSTR = tempSTR & vbNewLine & formatParameterLabel((CStr(83 + (linectr \ 6) * 6 + 4) + ":" + partArray(linectr Mod 6 + 1)), 30) _
                        & ControlChars.Tab _
                        & objControl.Text
                    ElseIf linectr Mod 6 = 5 Then
                        tempSTR = tempSTR & vbNewLine & formatParameterLabel((CStr(83 + (linectr \ 6) * 6 + 5) + ":" + partArray(linectr Mod 6 + 1)), 30) _
                        & ControlChars.Tab _
                        & objControl.Text
                    End If
                Else
                    ' From linectr 48 on, combo boxes are relay definitions numbered 17+linectr,
                    ' so the first prints "65: RELDEF0", and the relay header appears once before
                    ' it.
                    If linectr = (2 + 4 + 17 + 24 + 1) Then
                        tempSTR = tempSTR & vbNewLine & vbNewLine & "************************************************************"
                        tempSTR = tempSTR & vbNewLine & LangBufferHash("strPrintRelDef")
                        tempSTR = tempSTR & vbNewLine & "************************************************************"
                    End If
                    tempSTR = tempSTR & vbNewLine & formatParameterLabel((CStr(17 + linectr) + ": RELDEF" + CStr(linectr - (2 + 4 + 17 + 24 + 1))), 30) _
                    & ControlChars.Tab _
                    & objControl.Text
                End If
                linectr = linectr + 1
            End If
        Next

        ' stores the sensor configuration
        tempSTR = tempSTR & vbNewLine & vbNewLine & "************************************************************"
        tempSTR = tempSTR & vbNewLine & LangBufferHash("strPrintSensor")
        tempSTR = tempSTR & vbNewLine & "************************************************************"
        i = 0
        ' TextBoxes alternate between a resistance (even i) and its reading (odd i). Indices 0 to
        ' 11 are oil pressure in bar and 12 to 23 are coolant temperature in °C, each block
        ' opening with a heading and ending with a blank line at i 11 and 23. For example, i=13
        ' prints "144:" with the coolant label.
        For Each objControl In TabPage4.Controls
            If objControl.GetType.ToString = "System.Windows.Forms.TextBox" Then
                If i = 0 Then tempSTR = tempSTR & vbNewLine & formatParameterLabel(LangBufferHash("strOilPress"), 25, " "c)
                If i = 12 Then tempSTR = tempSTR & vbNewLine & formatParameterLabel(LangBufferHash("strCoolantTemp"), 25, " "c)
                If i Mod 2 = 0 Then
                    tempSTR = tempSTR & vbNewLine & formatParameterLabel((CStr(131 + i) & ":" & LangBufferHash("lblResValue")), 30) _
                    & ControlChars.Tab _
                    & objControl.Text & " ohm"
                ElseIf i < 12 Then
                    tempSTR = tempSTR & vbNewLine & formatParameterLabel((CStr(131 + i) & ":" & LangBufferHash("lblOilPress")), 30) _
                    & ControlChars.Tab _
                    & objControl.Text & " bar"
                ElseIf i < 24 Then
                    tempSTR = tempSTR & vbNewLine & formatParameterLabel((CStr(131 + i) & ":" & LangBufferHash("lblCoolantTemp")), 30) _
                    & ControlChars.Tab _
                    & objControl.Text & " " & ChrW(176) & "C"
                End If
                If i Mod 12 = 11 Then
                    tempSTR = tempSTR & vbNewLine & " "
                End If
                i = i + 1
            End If
        Next

        ' A fresh PrinterSettings starts the dialog on default settings; the report is sent as a
        ' raw string only when the user confirms, and cancelling discards it.
        myPrintDialog = New PrintDialog
        myPrintDialog.PrinterSettings = New Drawing.Printing.PrinterSettings

        If myPrintDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            RawPrinterHelper.SendStringToPrinter(myPrintDialog.PrinterSettings.PrinterName, tempSTR)
        End If

    End Sub

End Class
