' Handles the parameter form's menu commands: loading a .prm file into an EEPROM byte buffer,
' reading the parameters from the connected device, requesting a save to file, closing the form,
' and printing a plain-text report of the tab pages. Loading and reading both fill the buffers,
' then call checkPassword to switch on every parameter section, rewrite the caption of frmMain's
' write button and call initComponents to rebuild the tabs. The menu items' Enabled states are
' kept in step with isDeviceConnected: reading from the device (MenuItem2) is left enabled only
' while a device is connected. The save handlers record the requested save in three flags before
' closing. chooseDevice picks between the 527-family buffer and restore routine and the others.
Partial Public Class frmParameters
    Inherits System.Windows.Forms.Form

    Friend WithEvents dlgOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        '  ##Check the default path name
        Dim defaultPathName As String
        Dim splitPathName() As String
        Dim hexFileIndex As Short
        Dim fileByteArray() As Byte


        Try
            ' Cleared first, so even a cancelled dialog discards the modified flag.
            parameterHoursModified = False

            defaultPathName = ""

            ' *** Begin get File dialog

            dlgOpen.Filter = "PRM " & LangugaeManagment.LangBufferHash("strFiles") & "(*.prm)|*.prm"
            ' Emptying FileName keeps the dialog from preselecting the last file, so the
            ' empty-name check below reliably means cancel.
            dlgOpen.FileName = ""

            'Call the dialog

            dlgOpen.ShowDialog()

            'Get the path name and pre-process it

            defaultPathName = dlgOpen.FileName
            ' An empty name means the dialog was cancelled. The method returns with the earlier
            ' data and menu state kept.
            If defaultPathName = "" Then
                Exit Sub
            End If
            ' downloaded is set back to True only at the very end, so a failed load leaves it
            ' False. Reading from the device stays disabled until the load has finished and the
            ' connection has been checked.
            downloaded = False
            MenuItem2.Enabled = False

            ' The whole file is read into memory; any I/O error jumps to the Catch, which reports
            ' it and closes the form.
            fileByteArray = My.Computer.FileSystem.ReadAllBytes(defaultPathName)

            '*** End get file dialog


            If chooseDevice <> "527" And chooseDevice <> "537" And chooseDevice <> "547" And chooseDevice <> "557" And chooseDevice <> "543k" Then
                ' Exactly UBound(eepromBuf)+1 bytes are copied. Extra bytes in the file are
                ' ignored. A file shorter than the buffer raises an index exception, which the
                ' Catch reports before closing the form.
                For hexFileIndex = 0 To UBound(eepromBuf)
                    eepromBuf(hexFileIndex) = fileByteArray(hexFileIndex)
                Next hexFileIndex
                formatEEPROMMessage()
            Else
                ' The 527, 537, 547, 557 and 543k models use the separate eepromBuf527 layout and
                ' its own formatting routine.
                For hexFileIndex = 0 To UBound(eepromBuf527)

                    eepromBuf527(hexFileIndex) = fileByteArray(hexFileIndex)
                Next hexFileIndex
                formatEEPROMMessage527()
            End If
            splitPathName = defaultPathName.Split("\") 'Put the needed info in an array


            ' The caption is built from three lines: a localized prefix, the quoted file name and
            ' a localized suffix.
            frmMain.btnWritetoDevice.Text = LangugaeManagment.LangBufferHash("MenuItem3_Click_W2D_0") & vbCrLf
            frmMain.btnWritetoDevice.Text = frmMain.btnWritetoDevice.Text & "'" & splitPathName(splitPathName.Length - 1) & "'" & vbCrLf
            frmMain.btnWritetoDevice.Text = frmMain.btnWritetoDevice.Text & LangugaeManagment.LangBufferHash("MenuItem3_Click_W2D_1")

            checkPassword()

            ' Enable menu items if connected

            If isDeviceConnected = True Then
                MenuItem5.Enabled = True
                MenuItem2.Enabled = True
            Else
                MenuItem5.Enabled = False
                MenuItem2.Enabled = False
            End If

            ' Saving to file becomes available after a successful load, whatever the connection
            ' state.
            MenuItem6.Enabled = True

            'Load the parameters From a File.

            getParameters()

            ' getParameters runs first so that initComponents builds the controls from the newly
            ' loaded values.
            initComponents()
            downloaded = True
        Catch ex As Exception
            ' The message carries both the exception text and its stack trace. Because the form
            ' closes here, downloaded stays False.
            MsgBox(LangugaeManagment.LangBufferHash("paramReadFailFile") & " " & ex.Message & " " & ex.StackTrace)

            Me.Close()
        End Try
    End Sub


    ''' <summary>
    ''' Reads the parameters from the connected device, rebuilds the tabs and updates the
    ''' write-button caption. The form closes if the connection is gone afterwards.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        Dim strCommandToSend As String

        ' The 547, 557 and 543k models take Steady2, all others LED2, each converted by
        ' make8BitString.
        If chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k" Then
            strCommandToSend = make8BitString(Steady2)
        Else
            strCommandToSend = make8BitString(LED2)
        End If

        ' **** Refresh tabs to remove old images
        TabControl1.SelectedTab = TabControl1.TabPages(0)

        ' Pages 0 to 5 are cleared by index, so TabControl1 must hold at least six pages or
        ' TabPages(5) throws.
        clearTabPage(TabControl1.TabPages(0))
        clearTabPage(TabControl1.TabPages(1))
        clearTabPage(TabControl1.TabPages(2))
        clearTabPage(TabControl1.TabPages(3))
        clearTabPage(TabControl1.TabPages(4))
        clearTabPage(TabControl1.TabPages(5))

        TabControl1.SelectedTab = TabControl1.TabPages(0)

        ' The progress picture and percentage label are new controls on every click, placed on the
        ' freshly cleared first page at a fixed position before the download starts.
        picProgress = New PictureBox
        picProgress.Top = 319
        picProgress.Left = 221
        TabControl1.TabPages(0).Controls.Add(picProgress)
        picProgress.Visible = True
        lblPercentage = New Label
        TabControl1.TabPages(0).Controls.Add(lblPercentage)
        lblPercentage.Visible = True

        ' Download parameters from device
        mainForm.downloadParam()

        ' Disabled during the update and enabled again below only if the device is still
        ' connected.
        MenuItem2.Enabled = False
        parameterHoursModified = False
        MenuItem5.Enabled = True
        MenuItem6.Enabled = True

        MenuItem2.Enabled = False

        checkPassword()
        frmMain.btnWritetoDevice.Text = LangugaeManagment.LangBufferHash("MenuItem2_Click_W2D_0") & vbCrLf
        frmMain.btnWritetoDevice.Text = frmMain.btnWritetoDevice.Text & LangugaeManagment.LangBufferHash("MenuItem2_Click_W2D_1") & vbCrLf
        frmMain.btnWritetoDevice.Text = frmMain.btnWritetoDevice.Text & LangugaeManagment.LangBufferHash("MenuItem2_Click_W2D_2")

        ' A connection lost during the download leads to a warning and the form closing instead of
        ' rebuilding the controls.
        If isDeviceConnected = True Then
            MenuItem2.Enabled = True
            initComponents()
        Else
            MenuItem2.Enabled = False
            MsgBox(LocRM.GetString("errNotConnected"), MsgBoxStyle.Exclamation)

            Me.Close()
        End If
        ' This still runs after Me.Close in the disconnected branch.
        picProgress.Visible = False
    End Sub


    ''' <summary>
    ''' Copies the edited values back through the model's restore routine, then flags a plain save
    ''' to file and closes. If the restore throws, the three save flags keep their earlier values.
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
            MsgBox(LangugaeManagment.LangBufferHash("paramWriteFailFile"))
            Me.Close()
        End Try


    End Sub


    ''' <summary>
    ''' Same as MenuItem6_Click but flags a save-as. It has no Handles clause, so it runs only when
    ''' attached to an event with AddHandler.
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
            MsgBox(LangugaeManagment.LangBufferHash("paramWriteFailFile"))
            Me.Close()
        End Try


    End Sub


    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Sets all seven section flags to True unconditionally. No password is checked here.
    ''' </summary>
    Private Sub checkPassword()
        'Enable param
        showPGMParam = True
        showFactoryParam = True
        showStringParam = True
        showSensorParam = True
        showOperatingParam = True
        showInputRelayParam = True
        showWeeklySchedule = True
    End Sub


    ''' <summary>
    ''' Builds one text report from the tab pages and sends it unformatted to a printer chosen by
    ''' the user. The sections are the headings, TabPage1 text boxes, the TabPage3 weekly schedule,
    ''' the TabPage2 input and relay definitions and the TabPage4 sensor tables. Each section lists
    ''' controls in the order of their Controls collection.
    ''' </summary>
    Private Sub sendToPrinter()
        Dim comp As Control
        Dim i As Integer
        Dim cmb As ComboBox

        Dim strParamHr_param() As String
        Dim strParamHr_val() As String

        Dim tempHoursIndex As Integer

        Dim operTypeCommon As String

        Dim on1 As String
        Dim on2 As String
        Dim off1 As String
        Dim off2 As String
        Dim timeBaseCounter As Integer

        i = 0
        ' Each section heading sits between two lines of 60 asterisks.
        operTypeCommon = "************************************************************"
        operTypeCommon = operTypeCommon & vbCrLf & LangugaeManagment.LangBufferHash("strPrintGenParam")
        operTypeCommon = operTypeCommon & vbCrLf & "************************************************************"

        operTypeCommon = operTypeCommon & vbCrLf & vbCrLf & "************************************************************"
        operTypeCommon = operTypeCommon & vbCrLf & LangugaeManagment.LangBufferHash("strPrintFactoryConfig")
        operTypeCommon = operTypeCommon & vbCrLf & "************************************************************"

        i = 0

        ' The number in each text box name selects its label in programs. A name holding 12 prints
        ' programs(12), padded to 30, then a tab and the box text.
        For Each comp In Me.TabPage1.Controls
            If comp.GetType().ToString = "System.Windows.Forms.TextBox" Then
                i = CInt(Val(ExtractNumbers(comp.Name)))
                operTypeCommon = operTypeCommon & vbCrLf & formatParameterLabel(programs(i), 30) & vbTab & comp.Text
            End If
        Next

        i = 0

        timeBaseCounter = 0

        on1 = ""
        on2 = ""
        off1 = ""
        off2 = ""

        ' The combos are taken in groups of four (on1, on2, off1, off2). The ON line is written
        ' after the second combo of a group and the OFF line after the fourth. The heading appears
        ' only before the first combo.
        For Each comp In Me.TabPage3.Controls
            If comp.GetType.ToString = "System.Windows.Forms.ComboBox" Then
                cmb = comp
                If i = 0 Then
                    operTypeCommon = operTypeCommon & vbCrLf & vbCrLf & "************************************************************"
                    operTypeCommon = operTypeCommon & vbCrLf & LangugaeManagment.LangBufferHash("strPrintWeeklyOp")
                    operTypeCommon = operTypeCommon & vbCrLf & "************************************************************"
                End If
                If i Mod 4 = 0 Then
                    on1 = cmb.Text

                    ' Only an exact "0" is widened to "00"; "5" stays "5".
                    If on1 = "0" Then
                        on1 = "00"
                    End If

                ElseIf i Mod 4 = 1 Then
                    on2 = cmb.Text

                    If on2 = "0" Then
                        on2 = "00"
                    End If

                ElseIf i Mod 4 = 2 Then
                    off1 = cmb.Text

                    If off1 = "0" Then
                        off1 = "00"
                    End If

                ElseIf i Mod 4 = 3 Then
                    off2 = cmb.Text
                    If off2 = "0" Then
                        off2 = "00"
                    End If

                End If

                If i Mod 4 = 1 Then

                    ' tempHoursIndex starts at 0, so the first eight combos print 51 ON, 52 OFF,
                    ' 53 ON, 54 OFF. Each label is padded to 10 with spaces.
                    operTypeCommon = operTypeCommon & vbCrLf & formatParameterLabel(CStr(51 + tempHoursIndex) & ":" & on1 & ":" & on2, 10, " "c) & " ON"
                    timeBaseCounter = timeBaseCounter + 1
                    tempHoursIndex = tempHoursIndex + 1

                ElseIf i Mod 4 = 3 Then
                    operTypeCommon = operTypeCommon & vbCrLf & formatParameterLabel(CStr(51 + tempHoursIndex) & ":" & off1 & ":" & off2, 10, " "c) & " OFF"
                    timeBaseCounter = timeBaseCounter + 1
                    tempHoursIndex = tempHoursIndex + 1

                End If
                i = i + 1

            End If

        Next

        i = 0
        tempHoursIndex = 0

        ' ********   prints the Tab page2 part
        For Each comp In Me.TabPage2.Controls
            tempHoursIndex = 0
            ' Combos 0 to 47 form eight INDEF groups of six. Later combos are relay definitions.
            If comp.GetType.ToString = "System.Windows.Forms.ComboBox" Then
                cmb = comp
                If i <= 47 Then
                    If i = 0 Then
                        operTypeCommon = operTypeCommon & vbCrLf & vbCrLf & "************************************************************"
                        operTypeCommon = operTypeCommon & vbCrLf & LangugaeManagment.LangBufferHash("strPrintInDef")
                        operTypeCommon = operTypeCommon & vbCrLf & "************************************************************"

                    End If


                    ' Both localized strings are comma-split, so strParamHr_param needs eight
                    ' entries (i \ 6 reaches 7) and strParamHr_val needs seven (i Mod 6 + 1
                    ' reaches 6).
                    strParamHr_param = Split(LangugaeManagment.LangBufferHash("strParamIndefDesc"), ",")
                    strParamHr_val = Split(LangugaeManagment.LangBufferHash("strParamIndef"), ",")
                    If i Mod 6 = 0 Then
                        ' Each branch gives parameter number 83 + i. For i = 13 that is group 2,
                        ' number 96, with value label entry 2.
                        operTypeCommon = operTypeCommon & vbCrLf & "INDEF" & CStr(i \ 6) & " : " & strParamHr_param(i \ 6)
                        operTypeCommon = operTypeCommon & vbCrLf & formatParameterLabel(CStr(83 + (i \ 6) * 6) & ":" & strParamHr_val(i Mod 6 + 1), 30) & vbTab & comp.Text
                    ElseIf i Mod 6 = 1 Then
                        operTypeCommon = operTypeCommon & vbCrLf & formatParameterLabel(CStr(83 + (i \ 6) * 6 + 1) & ":" & strParamHr_val(i Mod 6 + 1), 30) & vbTab & comp.Text
                    ElseIf i Mod 6 = 2 Then
                        operTypeCommon = operTypeCommon & vbCrLf & formatParameterLabel(CStr(83 + (i \ 6) * 6 + 2) & ":" & strParamHr_val(i Mod 6 + 1), 30) & vbTab & comp.Text
                    ElseIf i Mod 6 = 3 Then
                        operTypeCommon = operTypeCommon & vbCrLf & formatParameterLabel(CStr(83 + (i \ 6) * 6 + 3) & ":" & strParamHr_val(i Mod 6 + 1), 30) & vbTab & comp.Text
                    ElseIf i Mod 6 = 4 Then
                        operTypeCommon = operTypeCommon & vbCrLf & formatParameterLabel(CStr(83 + (i \ 6) * 6 + 4) & ":" & strParamHr_val(i Mod 6 + 1), 30) & vbTab & comp.Text
                    ElseIf i Mod 6 = 5 Then
                        operTypeCommon = operTypeCommon & vbCrLf & formatParameterLabel(CStr(83 + (i \ 6) * 6 + 5) & ":" & strParamHr_val(i Mod 6 + 1), 30) & vbTab & comp.Text
                    End If

                Else
                    If i = 48 Then
                        operTypeCommon = operTypeCommon & vbCrLf & vbCrLf & "************************************************************"
                        operTypeCommon = operTypeCommon & vbCrLf & LangugaeManagment.LangBufferHash("strPrintRelDef")
                        operTypeCommon = operTypeCommon & vbCrLf & "************************************************************"

                    End If
                    ' The relay number is 17 + i, so i = 48 prints "65: RELDEF0".
                    operTypeCommon = operTypeCommon & vbCrLf & formatParameterLabel(CStr(17 + i) & ": RELDEF" & CStr(i - 48), 30) & vbTab & comp.Text
                End If

                i = i + 1

            End If
        Next


        operTypeCommon = operTypeCommon & vbCrLf & vbCrLf & "************************************************************"
        operTypeCommon = operTypeCommon & vbCrLf & LangugaeManagment.LangBufferHash("strPrintSensor")
        operTypeCommon = operTypeCommon & vbCrLf & "************************************************************"

        i = 0

        ' The text boxes alternate: even i is a resistance in ohm, odd i is an oil pressure in bar
        ' below 12 or a coolant temperature in °C from 12 to 23. The parameter number is 131 + i,
        ' so i = 13 prints 144 as a temperature. Odd i of 24 or more prints nothing.
        For Each comp In Me.TabPage4.Controls
            If comp.GetType().ToString = "System.Windows.Forms.TextBox" Then
                If i = 0 Then
                    operTypeCommon = operTypeCommon & vbCrLf & formatParameterLabel(LangugaeManagment.LangBufferHash("strOilPress"), 25, " "c)
                End If
                If i = 12 Then
                    operTypeCommon = operTypeCommon & vbCrLf & formatParameterLabel(LangugaeManagment.LangBufferHash("strCoolantTemp"), 25, " "c)
                End If
                If i Mod 2 = 0 Then
                    operTypeCommon = operTypeCommon & vbCrLf & formatParameterLabel(CStr(131 + i) & ":" & LangugaeManagment.LangBufferHash("lblResValue"), 30) & vbTab & comp.Text & " ohm"
                ElseIf i < 12 Then
                    operTypeCommon = operTypeCommon & vbCrLf & formatParameterLabel(CStr(131 + i) & ":" & LangugaeManagment.LangBufferHash("lblOilPress"), 30) & vbTab & comp.Text & " bar"
                ElseIf i < 24 Then
                    operTypeCommon = operTypeCommon & vbCrLf & formatParameterLabel(CStr(131 + i) & ":" & LangugaeManagment.LangBufferHash("lblCoolantTemp"), 30) & vbTab & comp.Text & " °C"
                End If
                ' A blank line follows every twelfth box (i = 11, 23, ...), closing each sensor
                ' table.
                If i Mod 12 = 11 Then
                    operTypeCommon = operTypeCommon & vbCrLf & " "
                End If
                i = i + 1
            End If
        Next

        ' ******* End print


        Dim Printer As New PrintDialog
        ' The report goes to the printer only when the dialog returns OK. RawPrinterHelper sends
        ' the string to the chosen printer by name.
        Printer.PrinterSettings = New System.Drawing.Printing.PrinterSettings
        If Printer.ShowDialog(Me) = DialogResult.OK Then
            RawPrinterHelper.SendStringToPrinter(Printer.PrinterSettings.PrinterName, operTypeCommon)
        End If

    End Sub


End Class
