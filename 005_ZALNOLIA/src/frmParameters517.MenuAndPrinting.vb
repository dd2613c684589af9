' Handles the parameter form's menu commands and its text listings. A .prm file can be loaded into
' one of two EEPROM buffers, chosen by chooseDevice, or the parameters can be downloaded from the
' connected device. Saving or closing sets shared flags and closes the form. sendToPrinter and
' printToFile build the same listing from the controls on TabPage1, TabPage2 and TabPage4. The
' listing goes to a raw printer or to parameters.txt. State is shared through module-level flags
' such as downloaded, parameterHoursModified, the show*Param flags and the saveParametersTo*
' flags. The loading paths call checkPassword before getParameters and initComponents, so all
' parameter groups are enabled before the form is refilled.
Imports System.IO
Imports Microsoft.VisualBasic.PowerPacks
Imports System.Drawing.Printing


Partial Public Class frmParameters517
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' MenuItem2 starts a device download. MenuItem3_Click disables it while the file dialog is
    ''' open and restores its earlier state on cancel. After a load or a download it stays enabled
    ''' only when isDeviceConnected is True.
    ''' </summary>
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents dlgOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage


    ''' <summary>
    ''' Loads a .prm file into the EEPROM buffer that matches chooseDevice, then refreshes the form
    ''' from it. Any exception shows the message and stack trace, then closes the form. That
    ''' includes a file with fewer bytes than the buffer, which fails inside the copy loop.
    ''' </summary>
    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Try
            ' Values loaded from a file start out unmodified.
            parameterHoursModified = False

            ' The earlier value is kept so that a cancelled dialog leaves downloaded as it was. If
            ' the load fails, downloaded stays False, because it is set True again only at the
            ' very end.
            Dim prevDownloaded As Boolean = downloaded
            downloaded = False

            Dim pathStr As String = ""
            Dim prevMenu2Enabled As Boolean = MenuItem2.Enabled
            MenuItem2.Enabled = False
            dlgOpen.Filter = "PRM " & LangBufferHash("strFiles") & "(*.prm)|*.prm"
            ' FileName is cleared first, so an empty result below means the dialog was dismissed
            ' without a choice; ShowDialog's return value is not checked.
            dlgOpen.FileName = ""
            dlgOpen.ShowDialog()
            pathStr = dlgOpen.FileName

            If pathStr = "" Then
                downloaded = prevDownloaded
                MenuItem2.Enabled = prevMenu2Enabled
                Return
            End If

            Dim fileBytes() As Byte = My.Computer.FileSystem.ReadAllBytes(pathStr)
            ' The 527, 537, 547, 557 and 543k devices use eepromBuf527 and formatEEPROMMessage527.
            ' Every other device uses eepromBuf. Only the first UBound+1 bytes of the file are
            ' copied; any extra bytes are ignored.
            If (chooseDevice <> "527") And (chooseDevice <> "537") And (chooseDevice <> "547") And (chooseDevice <> "557") And (chooseDevice <> "543k") Then
                For i As Short = 0 To UBound(eepromBuf)
                    eepromBuf(i) = fileBytes(i)
                Next
                formatEEPROMMessage()

            Else
                For i As Short = 0 To UBound(eepromBuf527)
                    eepromBuf527(i) = fileBytes(i)
                Next
                formatEEPROMMessage527()
            End If
            Dim pathDir() As String = pathStr.Split("\"c)

            frmMain.btnWritetoDevice.Text = LangBufferHash("MenuItem3_Click_W2D_0") & vbCrLf
            frmMain.btnWritetoDevice.Text &= "'" & pathDir(pathDir.Length() - 1) & "'" & vbCrLf
            frmMain.btnWritetoDevice.Text &= LangBufferHash("MenuItem3_Click_W2D_1")
            ' This sets all parameter groups visible before getParameters and initComponents
            ' rebuild the form.
            checkPassword()
            ' Menu items 5 and 2 need a live device. MenuItem6 (save to file) is enabled either
            ' way, because the data now comes from the file.
            If isDeviceConnected = True Then

                MenuItem5.Enabled = True
                MenuItem2.Enabled = True

            Else
                MenuItem5.Enabled = False
                MenuItem2.Enabled = False
            End If

            MenuItem6.Enabled = True

            getParameters()

            initComponents()

            ' This is reached only if getParameters and initComponents both return without an
            ' exception.
            downloaded = True

        Catch ex As Exception
            MsgBox(LangBufferHash("paramReadFailFile") & " " & ex.Message & " " & ex.StackTrace)
            Me.Close()

        End Try
    End Sub

    ''' <summary>
    ''' Clears all five tabs, adds a progress picture and a label to the first tab, and calls
    ''' mainForm.downloadParam. It then re-enables the menus and the write-button text. If no device
    ''' is connected afterwards, it warns the user and closes the form.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        Dim minVoltStr As String

        If (chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k") Then
            minVoltStr = make8BitString(Steady2)
        Else
            minVoltStr = make8BitString(LED2)
        End If
        Me.TabControl1.SelectedTab = TabControl1.TabPages(0)
        ' Tab indices 0 through 4 are cleared, so TabControl1 must hold at least five pages or
        ' TabPages(i) throws.
        clearTabPage(TabControl1.TabPages(0))
        clearTabPage(TabControl1.TabPages(1))
        clearTabPage(TabControl1.TabPages(2))
        clearTabPage(TabControl1.TabPages(3))
        clearTabPage(TabControl1.TabPages(4))
        Me.TabControl1.SelectedTab = TabControl1.TabPages(0)

        ' The progress picture and the percentage label are created on the first tab before
        ' downloadParam runs. The picture is hidden again at the end of this method.
        picProgress = New PictureBox()
        picProgress.Top = 319
        picProgress.Left = 221
        TabControl1.TabPages(0).Controls.Add(picProgress)
        picProgress.Visible = True

        lblPercentage = New Label()
        TabControl1.TabPages(0).Controls.Add(lblPercentage)
        lblPercentage.Visible = True

        mainForm.downloadParam()
        MenuItem2.Enabled = False

        parameterHoursModified = False
        MenuItem5.Enabled = True
        MenuItem6.Enabled = True
        MenuItem2.Enabled = False

        checkPassword()
        frmMain.btnWritetoDevice.Text = LangBufferHash("MenuItem2_Click_W2D_0") & vbCrLf
        frmMain.btnWritetoDevice.Text &= LangBufferHash("MenuItem2_Click_W2D_1") & vbCrLf
        frmMain.btnWritetoDevice.Text &= LangBufferHash("MenuItem2_Click_W2D_2")

        ' The connection is checked only after the download. When it fails, the form closes, but
        ' picProgress.Visible = False below still runs, because Me.Close does not leave the
        ' method.
        If isDeviceConnected = True Then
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
    ''' Copies the form's values back through restoreParameters527 or restoreParameters307, picked
    ''' by the same device list as the loader. It then marks a plain save to file and closes. Of the
    ''' three flags, only saveParametersToFile is set to True.
    ''' </summary>
    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        Try
            If (chooseDevice = "527" Or chooseDevice = "537" Or chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k") Then
                restoreParameters527()
            Else
                restoreParameters307()
            End If
            saveParametersToDevice = False
            saveParametersToFile = True
            saveAsParametersToFile = False
            Me.Close()
        Catch ex As Exception
            ' On an exception the save flags are left unchanged and the form still closes.
            MsgBox(LangBufferHash("paramWriteFailFile"))
            Me.Close()
        End Try
    End Sub


    ''' <summary>
    ''' This matches MenuItem6_Click except that it marks a "save as" (saveAsParametersToFile). It
    ''' has no Handles clause, so it runs only if it is attached to an event some other way.
    ''' </summary>
    Private Sub MenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If (chooseDevice = "527" Or chooseDevice = "537" Or chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k") Then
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
    ''' Closes without keeping anything. It hides every parameter group and resets the main form's
    ''' download state: downloadSta, message_sent, the progress bar and cntSerialportwarn. It also
    ''' sets downloaded to True.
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
    ''' No check is made here. All seven show flags are set to True, whatever the input.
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
    ''' Builds the whole parameter listing as one string and sends it unformatted to the printer
    ''' chosen in a PrintDialog. Its layout and numbering match printToFile line for line.
    ''' </summary>
    Private Sub sendToPrinter()
        Dim ctrl As Control
        Dim cbo As ComboBox

        Dim i As Integer = 0
        Dim parameterNos As Integer = 0

        Dim print_factory_param As String = "************************************************************"
        print_factory_param &= vbCrLf & LangBufferHash("strPrintGenParam")
        print_factory_param &= vbCrLf & "************************************************************"


        print_factory_param &= vbCrLf & vbCrLf & "************************************************************"
        print_factory_param &= vbCrLf & LangBufferHash("strPrintFactoryConfig")
        print_factory_param &= vbCrLf & "************************************************************"

        i = 0

        ' Each text box's row label comes from programs, indexed by the number that ExtractNumbers
        ' and Val take from the control's name. The order of the rows follows the Controls
        ' collection.
        For Each ctrl In Me.TabPage1.Controls
            If ctrl.GetType().ToString() = "System.Windows.Forms.TextBox" Then
                i = Val(ExtractNumbers(ctrl.Name))
                print_factory_param &= vbCrLf & Me.formatParameterLabel(programs(i), 30) & vbTab & ctrl.Text
            End If
        Next
        'general parameter

        i = 0
        parameterNos = 0
        Dim pgm As String = ""
        Dim indeftemp As String = ""
        Dim relDef As String = ""
        Dim tmp As String = ""
        i = 0
        Dim j As Integer = 0

        ' Combo boxes are counted by i in the order of the Controls collection, and other controls
        ' are skipped. Counts 0 to 47 are eight INDEF groups of six. Counts from 48 up are RELDEF
        ' entries.
        For Each ctrl In Me.TabPage2.Controls
            j = 0
            If ctrl.GetType().ToString() = "System.Windows.Forms.ComboBox" Then
                cbo = ctrl
                If i <= 47 Then
                    If i = 0 Then
                        print_factory_param &= vbCrLf & vbCrLf & "************************************************************"
                        print_factory_param &= vbCrLf & LangBufferHash("strPrintInDef")
                        print_factory_param &= vbCrLf & "************************************************************"
                    End If

                    ' Both lists are split from comma-separated language strings. inDefDescArr
                    ' needs at least 8 entries (groups 0–7). inDefArr is indexed from 1 to 6, so
                    ' element 0 is never printed.
                    Dim inDefDescArr() As String = Split(LangBufferHash("strParamIndefDesc"), ",")
                    Dim inDefArr() As String = Split(LangBufferHash("strParamIndef"), ",")
                    ' Every branch uses number = 83 + 6*(i\6) + (i Mod 6) and label inDefArr((i
                    ' Mod 6)+1). For example, i = 13 gives group 2, position 1, and the row "96:"
                    ' with inDefArr(2). Only position 0 first prints the group header with its
                    ' description.
                    If (i Mod 6 = 0) Then
                        print_factory_param &= vbCrLf & "INDEF" & (i \ 6) & " : " & inDefDescArr(i \ 6)
                        print_factory_param &= vbCrLf & Me.formatParameterLabel((83 + ((i \ 6) * 6)) & ":" & inDefArr((i Mod 6) + 1), 30) & vbTab & ctrl.Text
                    ElseIf (i Mod 6 = 1) Then
                        print_factory_param &= vbCrLf & Me.formatParameterLabel((83 + ((i \ 6) * 6) + 1) & ":" & inDefArr((i Mod 6) + 1), 30) & vbTab & ctrl.Text
                    ElseIf (i Mod 6 = 2) Then
                        print_factory_param &= vbCrLf & Me.formatParameterLabel((83 + ((i \ 6) * 6) + 2) & ":" & inDefArr((i Mod 6) + 1), 30) & vbTab & ctrl.Text
                    ElseIf (i Mod 6 = 3) Then
                        print_factory_param &= vbCrLf & Me.formatParameterLabel((83 + ((i \ 6) * 6) + 3) & ":" & inDefArr((i Mod 6) + 1), 30) & vbTab & ctrl.Text
                    ElseIf (i Mod 6 = 4) Then
                        print_factory_param &= vbCrLf & Me.formatParameterLabel((83 + ((i \ 6) * 6) + 4) & ":" & inDefArr((i Mod 6) + 1), 30) & vbTab & ctrl.Text
                    ElseIf (i Mod 6 = 5) Then
                        print_factory_param &= vbCrLf & Me.formatParameterLabel((83 + ((i \ 6) * 6) + 5) & ":" & inDefArr((i Mod 6) + 1), 30) & vbTab & ctrl.Text
                    End If
                Else
                    If (i = 48) Then
                        print_factory_param &= vbCrLf & vbCrLf & "************************************************************"
                        print_factory_param &= vbCrLf & LangBufferHash("strPrintRelDef")
                        print_factory_param &= vbCrLf & "************************************************************"

                    End If
                    ' RELDEF entries are numbered 17 + i, with index i - 48. For example, i = 48
                    ' prints "65: RELDEF0", and i = 50 prints "67: RELDEF2".
                    print_factory_param &= vbCrLf & Me.formatParameterLabel((17 + i) & ": RELDEF" & (i - 48), 30) & vbTab & ctrl.Text
                End If

                i = i + 1
            End If
        Next

        'analog parameter
        print_factory_param &= vbCrLf & vbCrLf & "************************************************************"
        print_factory_param &= vbCrLf & LangBufferHash("strPrintSensor")
        print_factory_param &= vbCrLf & "************************************************************"

        i = 0

        ' The first 12 text boxes are the oil-pressure curve and the next 12 are the
        ' coolant-temperature curve. A heading comes before count 0 and before count 12, and a
        ' blank line follows each group of 12.
        For Each ctrl In Me.TabPage4.Controls
            If ctrl.GetType().ToString() = "System.Windows.Forms.TextBox" Then

                If i = 0 Then
                    print_factory_param &= vbCrLf & Me.formatParameterLabel(LangBufferHash("strOilPress"), 25, " "c)
                End If
                If i = 12 Then
                    print_factory_param &= vbCrLf & Me.formatParameterLabel(LangBufferHash("strCoolantTemp"), 25, " "c)

                End If
                ' Even counts are resistance points in ohm. Odd counts are the matching pressure
                ' (below 12) or temperature (12–23) values. Each row is numbered 131 + i; for
                ' example, i = 13 prints "144:" in °C. An odd count of 24 or more prints nothing.
                If i Mod 2 = 0 Then
                    print_factory_param &= vbCrLf & Me.formatParameterLabel((131 + i) & ":" & LangBufferHash("lblResValue"), 30) & vbTab & ctrl.Text & " ohm"
                ElseIf i < 12 Then
                    print_factory_param &= vbCrLf & Me.formatParameterLabel((131 + i) & ":" & LangBufferHash("lblOilPress"), 30) & vbTab & ctrl.Text & " bar"

                ElseIf i < 24 Then
                    print_factory_param &= vbCrLf & Me.formatParameterLabel((131 + i) & ":" & LangBufferHash("lblCoolantTemp"), 30) & vbTab & ctrl.Text & " °C"
                End If
                If i Mod 12 = 11 Then
                    print_factory_param &= vbCrLf & " "
                End If
                i = i + 1
            End If
        Next

        ' A new PrinterSettings object starts the dialog at its defaults. The text is sent only
        ' when the user confirms with OK.
        Dim dlgPrint As New PrintDialog
        dlgPrint.PrinterSettings = New System.Drawing.Printing.PrinterSettings
        If (dlgPrint.ShowDialog(Me) = DialogResult.OK) Then
            RawPrinterHelper.SendStringToPrinter(dlgPrint.PrinterSettings.PrinterName, print_factory_param)
        End If

    End Sub


    ''' <summary>
    ''' Writes the same listing as sendToPrinter to parameters.txt, a path relative to the current
    ''' working directory. Any old file is deleted first. It then reports success and opens the file
    ''' in Notepad.
    ''' </summary>
    Private Sub printToFile()
        If (System.IO.File.Exists("parameters.txt")) Then
            System.IO.File.Delete("parameters.txt")
        End If
        Dim ctrl As Control
        Dim cbo As ComboBox
        Dim fs As FileStream = File.Create("parameters.txt")
        Dim i As Integer

        Dim sw As StreamWriter = New StreamWriter(fs)

        sw.WriteLine("************************************************************")
        sw.WriteLine(LangBufferHash("strPrintGenParam"))
        sw.WriteLine("************************************************************")

        ' The leading vbCrLf together with WriteLine leaves a blank line before each banner, which
        ' matches the double line break in the printer version.
        sw.WriteLine(vbCrLf & "************************************************************")
        sw.WriteLine(LangBufferHash("strPrintFactoryConfig"))
        sw.WriteLine("************************************************************")

        i = 0

        For Each ctrl In Me.TabPage1.Controls
            If ctrl.GetType().ToString() = "System.Windows.Forms.TextBox" Then
                i = Val(ExtractNumbers(ctrl.Name))

                sw.WriteLine(Me.formatParameterLabel(programs(i), 30) & vbTab & ctrl.Text)

            End If
        Next
        'general parameter

        i = 0
        Dim j As Integer = 0

        Dim cnt As Integer = 0
        Dim pgm As String = ""
        Dim indeftemp As String = ""
        Dim relDef As String = ""
        Dim relcnt As String = ""
        Dim index As String = ""
        Dim tmp As String = ""
        i = 0
        j = 0

        For Each ctrl In Me.TabPage2.Controls
            j = 0
            If ctrl.GetType().ToString() = "System.Windows.Forms.ComboBox" Then
                cbo = ctrl

                If i <= 47 Then
                    If i = 0 Then
                        sw.WriteLine(vbCrLf & "************************************************************")
                        sw.WriteLine(LangBufferHash("strPrintInDef"))
                        sw.WriteLine("************************************************************")
                    End If

                    Dim inDefDescArr() As String = Split(LangBufferHash("strParamIndefDesc"), ",")
                    Dim inDefArr() As String = Split(LangBufferHash("strParamIndef"), ",")
                    If (i Mod 6 = 0) Then
                        sw.WriteLine("INDEF" & (i \ 6) & " : " & inDefDescArr(i \ 6))
                        sw.WriteLine(Me.formatParameterLabel((83 + ((i \ 6) * 6)) & ":" & inDefArr((i Mod 6) + 1), 30) & vbTab & ctrl.Text)
                    ElseIf (i Mod 6 = 1) Then
                        sw.WriteLine(Me.formatParameterLabel((83 + ((i \ 6) * 6) + 1) & ":" & inDefArr((i Mod 6) + 1), 30) & vbTab & ctrl.Text)
                    ElseIf (i Mod 6 = 2) Then
                        sw.WriteLine(Me.formatParameterLabel((83 + ((i \ 6) * 6) + 2) & ":" & inDefArr((i Mod 6) + 1), 30) & vbTab & ctrl.Text)
                    ElseIf (i Mod 6 = 3) Then
                        sw.WriteLine(Me.formatParameterLabel((83 + ((i \ 6) * 6) + 3) & ":" & inDefArr((i Mod 6) + 1), 30) & vbTab & ctrl.Text)
                    ElseIf (i Mod 6 = 4) Then
                        sw.WriteLine(Me.formatParameterLabel((83 + ((i \ 6) * 6) + 4) & ":" & inDefArr((i Mod 6) + 1), 30) & vbTab & ctrl.Text)
                    ElseIf (i Mod 6 = 5) Then
                        sw.WriteLine(Me.formatParameterLabel((83 + ((i \ 6) * 6) + 5) & ":" & inDefArr((i Mod 6) + 1), 30) & vbTab & ctrl.Text)
                    End If
                Else
                    If (i = 48) Then
                        sw.WriteLine(vbCrLf & "************************************************************")
                        sw.WriteLine(LangBufferHash("strPrintRelDef"))
                        sw.WriteLine("************************************************************")

                    End If
                    sw.WriteLine(Me.formatParameterLabel((17 + i) & ": RELDEF" & (i - 48), 30) & vbTab & ctrl.Text)
                End If

                i = i + 1
            End If
        Next

        'analog parameter

        sw.WriteLine(vbCrLf & "************************************************************")
        sw.WriteLine(LangBufferHash("strPrintSensor"))
        sw.WriteLine("************************************************************")
        i = 0

        For Each ctrl In Me.TabPage4.Controls
            If ctrl.GetType().ToString() = "System.Windows.Forms.TextBox" Then

                If i = 0 Then
                    sw.WriteLine(Me.formatParameterLabel(LangBufferHash("strOilPress"), 25, " "c))
                End If
                If i = 12 Then
                    sw.WriteLine(Me.formatParameterLabel(LangBufferHash("strCoolantTemp"), 25, " "c))
                End If
                If i Mod 2 = 0 Then
                    sw.WriteLine(Me.formatParameterLabel((131 + i) & ":" & LangBufferHash("lblResValue"), 30) & vbTab & ctrl.Text & " ohm")
                ElseIf i < 12 Then
                    sw.WriteLine(Me.formatParameterLabel((131 + i) & ":" & LangBufferHash("lblOilPress"), 30) & vbTab & ctrl.Text & " bar")

                ElseIf i < 24 Then
                    sw.WriteLine(Me.formatParameterLabel((131 + i) & ":" & LangBufferHash("lblCoolantTemp"), 30) & vbTab & ctrl.Text & " °C")
                End If
                If i Mod 12 = 11 Then
                    sw.WriteLine(" ")
                End If
                i = i + 1
            End If

        Next

        ' Closing the writer first flushes its buffered text into the file before the file is
        ' shown.
        sw.Close()
        fs.Close()

        MsgBox(LangBufferHash("strParamFileCreated"))
        If (System.IO.File.Exists("parameters.txt")) Then

            ' The full path is wrapped in quotes, so Notepad still gets a single argument when the
            ' directory name contains spaces.
            Shell("notepad.exe """ & Path.GetFullPath("parameters.txt") & """", AppWinStyle.NormalFocus)
        End If

    End Sub

End Class
