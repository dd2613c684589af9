' Handles the parameter window's menu commands and its printed report: loading a .prm file into an
' EEPROM buffer, downloading parameters from the connected device, choosing save or save-as,
' cancelling, and printing. Loading copies the file's raw bytes into eepromBuf or eepromBuf527,
' depending on chooseDevice. It then formats them, turns on every parameter group through
' checkPassword, and refreshes the controls with getParameters followed by initComponents. Shared
' flags such as downloaded, the show*Param flags and the saveParameters* flags are set here before
' the form closes. Printing walks the controls of TabPage1, TabPage2 and TabPage4 in collection
' order, so the printed parameter numbers depend on that order.
Partial Public Class frmParameter215
    Inherits System.Windows.Forms.Form

    'First Time patameter show flags

    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents dlgOpen As System.Windows.Forms.OpenFileDialog

    ''' <summary>
    ''' Loads a parameter file. downloaded is cleared first and set back to True only after every
    ''' step succeeds. Any exception, such as a file shorter than the target buffer, skips that and
    ''' closes the form after a message.
    ''' </summary>
    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Try
            parameterHoursModified = False
            Dim strTokens() As String
            Dim index As Short
            Dim fileName As String
            fileName = ""

            dlgOpen.Filter = "PRM " & LocRM.GetString("strFiles") & "(*.prm)|*.prm"
            dlgOpen.FileName = ""
            dlgOpen.ShowDialog()
            fileName = dlgOpen.FileName
            ' Cancelling the dialog leaves FileName empty, so the handler returns with the buffers
            ' and menus untouched.
            If fileName = "" Then Exit Sub
            downloaded = False
            MenuItem2.Enabled = False
            Dim byteArray() As Byte
            byteArray = My.Computer.FileSystem.ReadAllBytes(fileName)
            'Read Array
            If chooseDevice <> "527" And chooseDevice <> "537" And chooseDevice <> "547" And chooseDevice <> "557" And chooseDevice <> "543k" Then
                ' Copies exactly UBound(eepromBuf)+1 bytes. Extra bytes in the file are ignored,
                ' and a shorter file raises an index error that lands in the Catch.
                For index = 0 To UBound(eepromBuf)
                    eepromBuf(index) = byteArray(index)
                Next
                'call the formatEEPROMMessage
                formatEEPROMMessage()
            Else
                ' The five device codes tested above use the separate eepromBuf527 buffer and its
                ' own formatter.
                For index = 0 To UBound(eepromBuf527)
                    eepromBuf527(index) = byteArray(index)
                Next
                'call the formatEEPROMMessage
                formatEEPROMMessage527()
            End If

            strTokens = fileName.Split("\"c)
            frmMain.btnWritetoDevice.Text = LangBufferHash("MenuItem3_Click_W2D_0") & vbCrLf
            frmMain.btnWritetoDevice.Text = frmMain.btnWritetoDevice.Text & "'" & strTokens(strTokens.Length - 1) & "'" & vbCrLf
            frmMain.btnWritetoDevice.Text = frmMain.btnWritetoDevice.Text & LangBufferHash("MenuItem3_Click_W2D_1")

            checkPassword()

            ' Writing to the device (MenuItem5) and downloading (MenuItem2) are only offered while
            ' a device is connected. Saving to file (MenuItem6) is enabled either way.
            If isDeviceConnected = True Then
                MenuItem5.Enabled = True
                MenuItem2.Enabled = True
            Else
                MenuItem5.Enabled = False
                MenuItem2.Enabled = False
            End If
            MenuItem6.Enabled = True
            ' getParameters runs before initComponents, so the controls are built from the values
            ' just formatted out of the loaded buffer.
            getParameters()
            initComponents()

            downloaded = True
        Catch ex As Exception
            ' The message includes the exception text and stack trace, and the form is closed
            ' instead of being left half-loaded.
            MsgBox(LangBufferHash("paramReadFailFile") & " " & ex.Message & " " & ex.StackTrace)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Downloads parameters from the device into this form. Every tab is emptied and a progress
    ''' picture and label are placed on the first tab during the download. Afterwards the controls
    ''' are rebuilt only if the device is still connected.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        Dim Steady As String
        If chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k" Then
            Steady = make8BitString(Steady2)
        Else
            Steady = make8BitString(LED2)
        End If

        TabControl1.SelectedTab = TabControl1.TabPages.Item(0)


        ' Indexes 0 to 4 are cleared, so the tab control must hold at least five pages here.
        clearTabPage(TabControl1.TabPages.Item(0))
        clearTabPage(TabControl1.TabPages.Item(1))
        clearTabPage(TabControl1.TabPages.Item(2))
        clearTabPage(TabControl1.TabPages.Item(3))
        clearTabPage(TabControl1.TabPages.Item(4))

        TabControl1.SelectedTab = TabControl1.TabPages(0)

        ' The progress picture and percentage label are created fresh on each download and added
        ' to the first tab page, which was just cleared.
        picProgress = New System.Windows.Forms.PictureBox
        picProgress.Top = 319
        picProgress.Left = 221
        TabControl1.TabPages(0).Controls.Add(picProgress)
        picProgress.Visible = True
        lblPercentage = New System.Windows.Forms.Label
        TabControl1.TabPages(0).Controls.Add(lblPercentage)
        lblPercentage.Visible = True
        lblPercentage.ForeColor = System.Drawing.Color.Blue

        mainForm.downloadParam()
        ' MenuItem2 stays disabled through the rest of the handler and is re-enabled only in the
        ' connected branch below.
        MenuItem2.Enabled = False
        parameterHoursModified = False
        MenuItem5.Enabled = True
        MenuItem6.Enabled = True
        MenuItem2.Enabled = False
        checkPassword()

        frmMain.btnWritetoDevice.Text = LangBufferHash("MenuItem2_Click_W2D_0") & vbCrLf
        frmMain.btnWritetoDevice.Text = frmMain.btnWritetoDevice.Text & LangBufferHash("MenuItem2_Click_W2D_1") & vbCrLf
        frmMain.btnWritetoDevice.Text = frmMain.btnWritetoDevice.Text & LangBufferHash("MenuItem2_Click_W2D_2")

        ' A lost connection after the download closes the form with a warning instead of building
        ' controls from incomplete data.
        If isDeviceConnected = True Then
            MenuItem2.Enabled = True
            initComponents()
        Else
            MenuItem2.Enabled = False
            MsgBox(LangBufferHash("errNotConnected"), MsgBoxStyle.Exclamation)
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Save-to-file: restoreParameters307 runs first. If it throws, the save flags keep their
    ''' previous values, but the form still closes after the message.
    ''' </summary>
    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        Try
            restoreParameters307()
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
    ''' Same as the save handler, but it selects save-as by setting saveAsParametersToFile and
    ''' clearing the other two flags.
    ''' </summary>
    Private Sub MenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            restoreParameters307()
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
    ''' Cancel: hides every parameter group, resets the main form's download state, progress bar and
    ''' serial warning counter, and marks downloaded as True before closing.
    ''' </summary>
    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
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
        Me.Close()
    End Sub

    ''' <summary>
    ''' Sets all seven show flags to True with no condition, so every parameter group becomes
    ''' visible.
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
    ''' Builds the whole report as one text string, with section banners between groups, and sends
    ''' it as raw text to the printer picked in a print dialog.
    ''' </summary>
    Private Sub sendToPrinter()
        Dim ctl As Control
        Dim cmbWeek As ComboBox
        Dim hours, mins As String
        Dim cntr As Integer = 0
        Dim i As Integer

        'Create a string that will hold all the parameter names and values 
        Dim line As String = "************************************************************"
        line = line & vbCrLf & LangBufferHash("strPrintGenParam")
        line = line & vbCrLf & "************************************************************"

        line = line & vbCrLf & vbCrLf & "************************************************************"
        line = line & vbCrLf & LangBufferHash("strPrintFactoryConfig")
        line = line & vbCrLf & "************************************************************"

        cntr = 0
        For Each ctl In TabPage1.Controls
            ' Controls are matched by their full type name, so only exact TextBox instances are
            ' printed and subclasses are skipped.
            If ctl.GetType().ToString = "System.Windows.Forms.TextBox" Then
                ' The programs index comes from the numbers ExtractNumbers takes from the
                ' control's name, converted with Val and CInt. A name yielding no digits gives
                ' index 0.
                cntr = CInt(Val(ExtractNumbers(ctl.Name)))
                line = line & vbCrLf & formatParameterLabel(programs(cntr), 30) & vbTab & ctl.Text
            End If
        Next

        cntr = 0
        i = 0

        Dim timeHours As String = ""
        Dim timeMins As String = ""
        Dim relayHours As String = ""
        Dim relayMins As String = ""

        ' Weekly schedule: combo boxes are taken in groups of four, ON hour, ON minute, OFF hour
        ' and OFF minute, and a line is printed after each minute. Numbers start at 51 and rise by
        ' one per line. For example, combos 6, 30, 18, 0 print "51:6:30 ON" and "52:18:00 OFF".
        ' Only a value of exactly "0" is padded to "00".
        For Each ctl In TabPage2.Controls
            If ctl.GetType().ToString = "System.Windows.Forms.ComboBox" Then
                cmbWeek = ctl
                If cntr = 0 Then
                    line = line & vbCrLf & vbCrLf & "************************************************************"
                    line = line & vbCrLf & LangBufferHash("strPrintWeeklyOp")
                    line = line & vbCrLf & "************************************************************"
                End If
                If (cntr Mod 4) = 0 Then
                    timeHours = cmbWeek.Text
                    If timeHours = "0" Then
                        timeHours = "00"
                    End If
                ElseIf (cntr Mod 4) = 1 Then
                    timeMins = cmbWeek.Text
                    If timeMins = "0" Then
                        timeMins = "00"
                    End If
                ElseIf (cntr Mod 4) = 2 Then
                    relayHours = cmbWeek.Text
                    If relayHours = "0" Then
                        relayHours = "00"
                    End If
                ElseIf (cntr Mod 4) = 3 Then
                    relayMins = cmbWeek.Text
                    If relayMins = "0" Then
                        relayMins = "00"
                    End If
                End If
                If (cntr Mod 4) = 1 Then
                    line = line & vbCrLf & formatParameterLabel(CStr(51 + i) & ":" & timeHours & ":" & timeMins, 10, " "c) & " ON"
                    i = i + 1
                ElseIf (cntr Mod 4) = 3 Then
                    line = line & vbCrLf & formatParameterLabel(CStr(51 + i) & ":" & relayHours & ":" & relayMins, 10, " "c) & " OFF"
                    i = i + 1
                End If
                cntr = cntr + 1
            End If
        Next

        ' Second pass over the same TabPage2 combo boxes, with the counter restarted at 0.
        cntr = 0
        i = 0
        For Each ctl In TabPage2.Controls
            i = 0
            If ctl.GetType().ToString = "System.Windows.Forms.ComboBox" Then
                cmbWeek = ctl
                ' The first 48 combos form eight input definitions of six entries each. cntr\6
                ' picks the group description, and cntr Mod 6 + 1 picks the entry label, skipping
                ' element 0. The parameter number is 83 + cntr, e.g. cntr 13 prints as 96 with
                ' paramref(2) in group 2.
                If cntr <= 47 Then

                    If cntr = 0 Then
                        line = line & vbCrLf & vbCrLf & "************************************************************"
                        line = line & vbCrLf & LangBufferHash("strPrintInDef")
                        line = line & vbCrLf & "************************************************************"
                    End If

                    Dim params As String() = Split(LangBufferHash("strParamIndefDesc"), ",")
                    Dim paramref As String() = Split(LangBufferHash("strParamIndef"), ",")


                    If (cntr Mod 6) = 0 Then
                        line = line & vbCrLf & "INDEF" & (cntr \ 6) & " : " & params((cntr \ 6))
                        line = line & vbCrLf & formatParameterLabel(CStr(83 + (cntr \ 6) * 6) & ":" & paramref((cntr Mod 6) + 1), 30) & vbTab & ctl.Text
                    ElseIf (cntr Mod 6) = 1 Then
                        line = line & vbCrLf & formatParameterLabel(CStr(83 + (cntr \ 6) * 6 + 1) & ":" & paramref((cntr Mod 6) + 1), 30) & vbTab & ctl.Text
                    ElseIf (cntr Mod 6) = 2 Then
                        line = line & vbCrLf & formatParameterLabel(CStr(83 + (cntr \ 6) * 6 + 2) & ":" & paramref((cntr Mod 6) + 1), 30) & vbTab & ctl.Text
                    ElseIf (cntr Mod 6) = 3 Then
                        line = line & vbCrLf & formatParameterLabel(CStr(83 + (cntr \ 6) * 6 + 3) & ":" & paramref((cntr Mod 6) + 1), 30) & vbTab & ctl.Text
                    ElseIf (cntr Mod 6) = 4 Then
                        line = line & vbCrLf & formatParameterLabel(CStr(83 + (cntr \ 6) * 6 + 4) & ":" & paramref((cntr Mod 6) + 1), 30) & vbTab & ctl.Text
                    ElseIf (cntr Mod 6) = 5 Then
                        line = line & vbCrLf & formatParameterLabel(CStr(83 + (cntr \ 6) * 6 + 5) & ":" & paramref((cntr Mod 6) + 1), 30) & vbTab & ctl.Text
                    End If
                Else
                    ' Combos from index 48 on are relay definitions numbered 17 + cntr, e.g. cntr
                    ' 48 prints "65: RELDEF0".
                    If cntr = 48 Then
                        line = line & vbCrLf & vbCrLf & "************************************************************"
                        line = line & vbCrLf & LangBufferHash("strPrintRelDef")
                        line = line & vbCrLf & "************************************************************"
                    End If

                    line = line & vbCrLf & formatParameterLabel(CStr(17 + cntr) & ": RELDEF" & CStr(cntr - 48), 30) & vbTab & ctl.Text
                End If
                cntr = cntr + 1
            End If
        Next

        line = line & vbCrLf & vbCrLf & "************************************************************"
        line = line & vbCrLf & LangBufferHash("strPrintSensor")
        line = line & vbCrLf & "************************************************************"

        cntr = 0
        ' Sensor text boxes alternate between a resistance value (even counter) and its reading
        ' (odd counter). Readings are bar for counters below 12 and °C from 12 to 23. Parameter
        ' numbers are 131 + cntr, e.g. cntr 13 prints "144:" as a coolant temperature. A blank
        ' line follows every twelfth box.
        For Each ctl In TabPage4.Controls
            If ctl.GetType().ToString = "System.Windows.Forms.TextBox" Then
                If cntr = 0 Then
                    line = line & vbCrLf & formatParameterLabel(LangBufferHash("strOilPress"), 25, " "c)
                End If
                If cntr = 12 Then
                    line = line & vbCrLf & formatParameterLabel(LangBufferHash("strCoolantTemp"), 25, " "c)
                End If
                If cntr Mod 2 = 0 Then
                    line = line & vbCrLf & formatParameterLabel((CStr(131 + cntr) & ":" & LangBufferHash("lblResValue")), 30) & vbTab & ctl.Text & " ohm"
                ElseIf cntr < 12 Then
                    line = line & vbCrLf & formatParameterLabel((CStr(131 + cntr) & ":" & LangBufferHash("lblOilPress")), 30) & vbTab & ctl.Text & " bar"
                ElseIf cntr < 24 Then
                    line = line & vbCrLf & formatParameterLabel((CStr(131 + cntr) & ":" & LangBufferHash("lblCoolantTemp")), 30) & vbTab & ctl.Text & " °C"
                End If

                If cntr Mod 12 = 11 Then
                    line = line & vbCrLf & " "
                End If
                cntr = cntr + 1
            End If
        Next

        'creating a new print dialog
        Dim MyDialog As PrintDialog = New PrintDialog
        ' The dialog starts from fresh default printer settings. The report is sent only when the
        ' user confirms with OK, using the chosen printer's name.
        MyDialog.PrinterSettings = New System.Drawing.Printing.PrinterSettings
        'launching the dialog
        If MyDialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            RawPrinterHelper.SendStringToPrinter(MyDialog.PrinterSettings.PrinterName, line)
        End If
    End Sub
End Class
