Partial Public Class frmParameters227
    Inherits System.Windows.Forms.Form

    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents dlgOpen As System.Windows.Forms.OpenFileDialog

    ' Added 27/11/09 for alternate param tabs:

    'Object: MenuItem3
    'Event : Click event
    'Tasks : 'Loads the file and writes the tooltip in the menu control invoking the form
    
    Private Sub MenuItem3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Dim files() As String     ' To separate filename from path
        Dim bytes() As Byte     ' To read parameters for the file
        Dim i As Short    ' a loop variable.
        Try   ' to catch exception 
            ' Both flags are cleared first, so a cancelled or failed load leaves downloaded False.
            ' It becomes True only after getParameters and initComponents have finished.
            parameterHoursModified = False
            downloaded = False

            Dim strFiles As String
            strFiles = ""
            MenuItem2.Enabled = False ' disable download option

            With dlgOpen
                ' Setting Title Strings for Open dialog.
                .Filter = "PRM " & LangBufferHash("strFiles") & "(*.prm)|*.prm"
                .FileName = ""
                .ShowDialog()
            End With ' Setting required filepath
            strFiles = Me.dlgOpen.FileName()

            ' A cancelled dialog leaves FileName empty, so the method exits here with the download
            ' option still disabled.
            If strFiles = "" Then
                Exit Sub
            End If

            ' Devices 527, 537, 547, 557 and 543k load into eepromBuf527 and use
            ' formatEEPROMMessage527, while all other devices use eepromBuf.
            bytes = My.Computer.FileSystem.ReadAllBytes(strFiles)
            ' EEPROM gets copies in two different public variables based on the device 
            If chooseDevice <> "527" And chooseDevice <> "537" And chooseDevice <> "547" And chooseDevice <> "557" And chooseDevice <> "543k" Then
                ' Minimum  index value for eeprom buffer 0
                For i = 0 To UBound(eepromBuf)
                    ' A file shorter than the buffer raises an error here. The bytes already
                    ' copied stay in the buffer, and the Catch shows the message and closes the
                    ' form. Bytes past the buffer length are ignored. Because i is a Short, the
                    ' buffer's upper bound must stay below 32768.
                    eepromBuf(i) = bytes(i)
                Next
                formatEEPROMMessage()
            Else
                For i = 0 To UBound(eepromBuf527)
                    eepromBuf527(i) = bytes(i)
                Next
                formatEEPROMMessage527()
            End If
            ' The last piece of the path split on backslashes is the bare file name, which is
            ' shown in quotes on the main form's button.
            files = strFiles.Split("\"c)
            frmMain.btnWritetoDevice.Text = LangBufferHash("MenuItem3_Click_W2D_0") & vbNewLine
            frmMain.btnWritetoDevice.Text = frmMain.btnWritetoDevice.Text + "'" + files(files.Length - 1) + "'" + vbNewLine
            frmMain.btnWritetoDevice.Text = frmMain.btnWritetoDevice.Text & LangBufferHash("MenuItem3_Click_W2D_1")

            checkPassword() 'check the password for deciding the display of tabs
            If isDeviceConnected = True Then
                MenuItem5.Enabled = True
                MenuItem2.Enabled = True
            Else               'check for device connection and enabling the download menu control
                MenuItem5.Enabled = False
                MenuItem2.Enabled = False
            End If

            MenuItem6.Enabled = True

            ' getParameters fills the parameter values from the buffer, so it runs before
            ' initComponents builds the controls with those values.
            Call getParameters() 'get variable values of all parameters from the eeprombuffer
            Call initComponents()  ' initialize all components.
            downloaded = True
        Catch ex As Exception ' Catch exception if any 
            ' Handle exception.
            MsgBox(LangBufferHash("paramReadFailFile") & " " & ex.Message & " " _
                         & ex.StackTrace)
            ' Any load error closes the form, and the message includes the stack trace.
            Me.Close()

        End Try

    End Sub

    Private Sub MenuItem2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        'Tasks : Downloads all the parameters from the eeprom buffer to the device
        'and checks device connection. If device not connected then form closes 
        'and user is prompted to connect the device.

        Dim strings As String   ' buffers for actual packets and labels....

        If chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k" Then
            strings = make8BitString(Steady2)
        Else
            strings = make8BitString(LED2) ' tooltips shown in the menu control
        End If
        Me.TabControl1.SelectedTab = Me.TabControl1.TabPages(0)
        MenuItem2.Enabled = False

        ' Pages 0 to 5 are cleared by index, so the tab control needs at least six pages. This
        ' leaves the progress picture and label as the only content of the first page during the
        ' download.
        clearTabPage(TabControl1.TabPages.Item(0))
        clearTabPage(TabControl1.TabPages.Item(1))
        clearTabPage(TabControl1.TabPages.Item(2))
        clearTabPage(TabControl1.TabPages.Item(3))
        clearTabPage(TabControl1.TabPages.Item(4))
        clearTabPage(TabControl1.TabPages.Item(5))
        TabControl1.SelectedTab = TabControl1.TabPages(0)
        picProgress = New PictureBox()
        picProgress.Top = 319
        picProgress.Left = 221
        TabControl1.TabPages.Item(0).Controls.Add(picProgress) ' to add picture box to tab control for 
        ' displaying progress bar while uploading parameters
        picProgress.Visible = True
        lblPercentage = New Label()
        TabControl1.TabPages.Item(0).Controls.Add(lblPercentage) ' to add label to tab control for 
        ' displaying progress percentage while uploading parameters
        lblPercentage.Visible = True

        Call mainForm.downloadParam()  'download and initialise components
        MenuItem2.Enabled = False
        parameterHoursModified = False
        MenuItem5.Enabled = True
        MenuItem6.Enabled = True
        MenuItem2.Enabled = False

        Call checkPassword() 'check password for display of tab pages 
        frmMain.btnWritetoDevice.Text = LangBufferHash("MenuItem2_Click_W2D_0") & vbNewLine
        frmMain.btnWritetoDevice.Text &= LangBufferHash("MenuItem2_Click_W2D_1") & vbNewLine
        frmMain.btnWritetoDevice.Text &= LangBufferHash("MenuItem2_Click_W2D_2")
        ' The tabs were emptied above, so initComponents rebuilds them only while the device is
        ' still connected. Otherwise the form closes with empty tabs.
        If isDeviceConnected = True Then
            MenuItem2.Enabled = True
            Call initComponents() 'initialising components with the values
        Else            'if device is not connected then the form closes after showing a message 
            MenuItem2.Enabled = False
            MsgBox(LangBufferHash("errNotConnected"), MsgBoxStyle.Exclamation)
            Me.Close()

        End If

    End Sub

    Private Sub MenuItem6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        'Tasks : Saves all the parameters to the source file. 
        'This option can only be performed when source file is already loaded.

        Try
            'check device type
            If chooseDevice = "527" Or chooseDevice = "537" Or chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k" Then
                ' Only 527, 537, 547, 557 and 543k take restoreParameters527 here.
                restoreParameters527() 'store parameter values
            Else
                restoreParameters307()
            End If
            ' Exactly one of the three save flags is left True, and here it selects a save to the
            ' loaded file.
            saveParametersToDevice = False
            saveParametersToFile = True ' saving the parameters to file based on the users choice
            saveAsParametersToFile = False
            Close() ' and closing the window 
        Catch ex As Exception
            MsgBox(LangBufferHash("paramWriteFailFile")) ' if any exception occurs then user is prompted 
            Me.Close()
        End Try

    End Sub

    Private Sub MenuItem14_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If chooseDevice = "527" Or chooseDevice = "537" Or chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k" Then
                restoreParameters527()
            Else
                restoreParameters307()
            End If
            ' This is the same as MenuItem6_Click, except that it selects the Save As flag
            ' instead.
            saveParametersToDevice = False
            saveParametersToFile = False
            saveAsParametersToFile = True
            Close()    'closing the window 
        Catch ex As Exception
            MsgBox(LangBufferHash("paramWriteFailFile"))
            Me.Close()
        End Try

    End Sub

    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        ' Cancel button is clicked
        Call Close()  'closing the window without informing user

    End Sub

    Private Sub checkPassword()
        ' Displaying all kind of parameters as both password are entered by the user. 
        showPGMParam = True
        showFactoryParam = True
        'Added 27/11/09 for Alternate param tabs
        showStringParam = True
        showSensorParam = True
        showOperatingParam = True
        showInputRelayParam = True
        showWeeklySchedule = True
    End Sub

    Private Sub sendToPrinter()
        'Tasks : Send all the parameters to the selected printer based on the selection of the user   
        Dim cntrl As Control
        Dim i As Integer = 0
        Dim st1 As String
        Dim hour1 As ComboBox
        Dim refHrCnt As Integer ' to keep track of referring value of the start hour
        Dim refCombo As Integer 'to keep track of the index of combobox
        Dim ind As Integer = 0
        Dim mybuffer As String = "************************************************************"
        mybuffer &= vbNewLine & LangBufferHash("strPrintGenParam")
        mybuffer += vbNewLine + "************************************************************"
        mybuffer += vbNewLine + vbNewLine + "************************************************************"
        mybuffer &= vbNewLine & LangBufferHash("strPrintFactoryConfig")
        mybuffer += vbNewLine + "************************************************************"

        ' TAB 1 - GENERAL PARAMETERS 
        ' LOOP TO ADD THE VALUES OF GENERAL PARAMETER TEXTBOXES AND THEIR LABELS IN THE DEFINITION ORDER
        i = 0
        For Each cntrl In TabPage1.Controls
            ' Matching on the full type name counts only controls whose type is exactly TextBox,
            ' so subclasses are skipped. The report follows Controls collection order, not screen
            ' position.
            If cntrl.GetType().ToString = "System.Windows.Forms.TextBox" Then
                ' The parameter index comes from the digits in the control name, so a name ending
                ' in 12 prints programs(12). Val gives 0 when the name has no digits.
                i = Val(ExtractNumbers(cntrl.Name))
                mybuffer = mybuffer + vbNewLine + formatParameterLabel(programs(i), 30) + "" + vbTab + cntrl.Text

            End If
        Next

        ' TAB 3 - WEEKLY SCHEDULE
        ' LOOP TO READ VALUES FROM THE COMBOBOXES AND ADD THEM IN THE DEFINITION ORDER 
        i = 0
        ind = 0
        st1 = ""
        Dim hour2 As String = ""
        Dim minute1 As String = ""
        Dim minute2 As String = ""
        For Each cntrl In TabPage3.Controls
            If cntrl.GetType().ToString = "System.Windows.Forms.ComboBox" Then
                hour1 = CType(cntrl, ComboBox)

                If i = 0 Then

                    mybuffer = mybuffer + vbNewLine + vbNewLine + "************************************************************"
                    mybuffer = mybuffer + vbNewLine & LangBufferHash("strPrintWeeklyOp")
                    mybuffer = mybuffer + vbNewLine + "************************************************************"
                End If

                ' Every four comboboxes make one schedule entry: the first two give the ON time
                ' and the last two the OFF time. Only an exact "0" is padded to "00", so other
                ' single digits print as they are.
                If i Mod 4 = 0 Then
                    st1 = hour1.Text
                    If st1 = "0" Then
                        st1 = "00"
                    End If
                ElseIf i Mod 4 = 1 Then
                    hour2 = hour1.Text
                    If hour2 = "0" Then
                        hour2 = "00"
                    End If
                ElseIf i Mod 4 = 2 Then
                    minute1 = hour1.Text
                    If minute1 = "0" Then
                        minute1 = "00"
                    End If
                ElseIf i Mod 4 = 3 Then

                    minute2 = hour1.Text
                    If minute2 = "0" Then
                        minute2 = "00"
                    End If

                End If
                ' COMPLETING THE CYCLE TO GET FOUR COMBOBOXES OF TIME VALUES BEFORE PRINTING EACH WEEKDAY RECORD
                If i Mod 4 = 1 Then
                    ' The ON line is written once the second combobox of the four is read, and the
                    ' OFF line once the fourth is read. Lines are numbered 51 + refHrCnt, which
                    ' starts at 0 and rises once per line. The first entry prints 51 ON and 52
                    ' OFF, and the second prints 53 and 54.
                    mybuffer = mybuffer + vbNewLine + formatParameterLabel(CStr(51 + refHrCnt) + ":" + st1 + ":" _
                                                                        + hour2, 10, " ") + " ON"
                    ind += 1
                    refHrCnt += 1
                ElseIf i Mod 4 = 3 Then

                    mybuffer = mybuffer + vbNewLine + formatParameterLabel(CStr(51 + refHrCnt) + ":" + minute1 + _
                                                ":" + minute2, 10, " ") + " OFF"
                    ind += 1
                    refHrCnt += 1

                End If

                i += 1
            End If
        Next

        ' TAB 2 - INPUT PARAMETERS
        ' LOOP TO READ VALUES FROM THE COMBOBOX AND ADD THEM IN THE DEFINITION ORDER
        i = 0
        refHrCnt = 0
        Dim combBox As ComboBox

        Dim str1 As String()
        Dim str As String()
        For Each cntrl In TabPage2.Controls
            refCombo = 0
            If cntrl.GetType().ToString = "System.Windows.Forms.ComboBox" Then
                combBox = CType(cntrl, ComboBox)

                ' The first 48 comboboxes form eight INDEF groups of six in Controls order, and
                ' every later combobox is a relay definition.
                If i <= 47 Then
                    If i = 0 Then
                        mybuffer = mybuffer + vbNewLine + vbNewLine + "************************************************************"
                        mybuffer = mybuffer + vbNewLine & LangBufferHash("strPrintInDef")
                        mybuffer = mybuffer + vbNewLine + "************************************************************"

                    End If

                    ' str1 is read at i Mod 6 + 1, so it needs at least seven entries and index 0
                    ' is never used. str needs at least eight entries, one for each INDEF group 0
                    ' to 7.
                    str = Split(LangBufferHash("strParamIndefDesc"), ",")
                    str1 = Split(LangBufferHash("strParamIndef"), ",")
                    If i Mod 6 = 0 Then
                        mybuffer = mybuffer + vbNewLine + "INDEF" + CStr((i \ 6)) + " : " + str(i \ 6)
                        ' (i \ 6) * 6 is the first index of the group, so the printed number is
                        ' 83 + i. For i = 7 that is 90, and for i = 40 it is 123.
                        mybuffer = mybuffer + vbNewLine + formatParameterLabel(CStr(83 + (i \ 6) * 6) + ":" + str1(i Mod 6 + 1), 30) _
                                + "" + vbTab + cntrl.Text

                    ElseIf i Mod 6 = 1 Then
                        mybuffer = mybuffer + vbNewLine + formatParameterLabel(CStr(83 + (i \ 6) * 6 + 1) + ":" + str1(i Mod 6 + 1), 30) _
                                + "" + vbTab + cntrl.Text
                    ElseIf i Mod 6 = 2 Then
                        mybuffer = mybuffer + vbNewLine + formatParameterLabel(CStr(83 + (i \ 6) * 6 + 2) + ":" + str1(i Mod 6 + 1), 30) _
                                + "" + vbTab + cntrl.Text
                    ElseIf i Mod 6 = 3 Then

                        mybuffer = mybuffer + vbNewLine + formatParameterLabel(CStr(83 + (i \ 6) * 6 + 3) + ":" + str1(i Mod 6 + 1), 30) _
                                + "" + vbTab + cntrl.Text


                    ElseIf i Mod 6 = 4 Then

                        mybuffer = mybuffer + vbNewLine + formatParameterLabel(CStr(83 + (i \ 6) * 6 + 4) + ":" + str1(i Mod 6 + 1), 30) _
                                + "" + vbTab + cntrl.Text
                    ElseIf i Mod 6 = 5 Then

                        mybuffer = mybuffer + vbNewLine + formatParameterLabel(CStr(83 + (i \ 6) * 6 + 5) + ":" + str1(i Mod 6 + 1), 30) _
                                + "" + vbTab + cntrl.Text


                    End If

                Else
                    If i = 48 Then
                        mybuffer = mybuffer + vbNewLine + vbNewLine + "************************************************************"
                        mybuffer = mybuffer + vbNewLine & LangBufferHash("strPrintRelDef")
                        mybuffer = mybuffer + vbNewLine + "************************************************************"
                    End If
                    ' Relay numbers continue from 17 + i, so the first relay, at i = 48, prints as
                    ' 65: RELDEF0.
                    mybuffer = mybuffer + vbNewLine + formatParameterLabel(CStr(17 + i) + ": RELDEF" + CStr(i - 48), 30) _
                        + "" + vbTab + cntrl.Text

                End If

                i += 1
            End If
        Next

        mybuffer = mybuffer + vbNewLine + vbNewLine + "************************************************************"
        mybuffer = mybuffer + vbNewLine & LangBufferHash("strPrintSensor")
        mybuffer = mybuffer + vbNewLine + "************************************************************"
        ' TAB 4 - SENSOR PARAMETERS
        ' LOOP THAT READ SENSOR PARAMETER TEXTBOXES AND ALSO ADDS THE LABELS NECESSARY TO IDENTIFY
        ' THE SENSOR PARAMETERS AS OIL PRESSURE OR COOLANT TEMPERATURE.
        i = 0
        For Each cntrl In TabPage4.Controls
            If cntrl.GetType().ToString = "System.Windows.Forms.TextBox" Then
                If i = 0 Then
                    mybuffer = mybuffer + vbNewLine + formatParameterLabel(LangBufferHash("strOilPress"), 25, " ")
                End If
                If i = 12 Then
                    mybuffer = mybuffer + vbNewLine + formatParameterLabel(LangBufferHash("strCoolantTemp"), 25, " ")
                End If
                ' Even positions are resistance values. Odd positions are oil pressure for i below
                ' 12 and coolant temperature for 12 to 23, and from 24 on an odd textbox adds no
                ' line. Numbers run 131 + i, so i = 12 prints 143.
                If i Mod 2 = 0 Then
                    mybuffer = mybuffer + vbNewLine + formatParameterLabel(CStr(131 + i) + ":" _
                                    & LangBufferHash("lblResValue"), 30) + "" + vbTab + cntrl.Text + " ohm"
                Else
                    If i < 12 Then
                        mybuffer = mybuffer + vbNewLine + formatParameterLabel(CStr(131 + i) + ":" _
                                                            & LangBufferHash("lblOilPress"), 30) + "" + vbTab + cntrl.Text + " bar"
                    ElseIf i < 24 Then
                        mybuffer = mybuffer + vbNewLine + formatParameterLabel(CStr(131 + i) + ":" & _
                                    LangBufferHash("lblCoolantTemp"), 30) + "" + vbTab + cntrl.Text + " °C"
                    End If

                End If
                ' A blank line closes each block of twelve textboxes.
                If i Mod 12 = 11 Then
                    mybuffer = mybuffer + vbNewLine + " "
                End If

                i += 1
            End If
        Next

        'Prepare the printer ready for printing
        Dim pd As New PrintDialog
        ' A fresh PrinterSettings makes the dialog start on the default printer. If the dialog is
        ' not confirmed with OK, the report is discarded.
        pd.PrinterSettings = New System.Drawing.Printing.PrinterSettings
        Dim res As DialogResult = pd.ShowDialog(Me)
        If res = DialogResult.OK Then
            RawPrinterHelper.SendStringToPrinter(pd.PrinterSettings.PrinterName, mybuffer)

        End If
    End Sub

  
End Class
