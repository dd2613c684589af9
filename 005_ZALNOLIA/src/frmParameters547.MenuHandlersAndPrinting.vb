Option Strict Off
Option Explicit On

Partial Public Class frmParameters547
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Visibility flags for parameter groups; checkPassword sets all of them to True.
    ''' </summary>
    Private showPGMParam As Boolean
    Private showFactoryParam As Boolean
    Private showStringParam As Boolean
    Private showSensorParam As Boolean
    Private showOperatingParam As Boolean

    ''' <summary>
    ''' Created anew on each device download and added to the first tab, then hidden once the
    ''' download handler finishes.
    ''' </summary>
    Private picProgress As PictureBox

    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents dlgOpen As System.Windows.Forms.OpenFileDialog
    ''' <summary>
    ''' Enabled only after a file load or device download has completed, so saving is not offered
    ''' for an empty form.
    ''' </summary>
    Friend WithEvents miSavingToDevice As System.Windows.Forms.MenuItem

    ' this function opens a dialog box and loads the parameters from the selected file
    Private Sub MenuItem3_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles MenuItem3.Click, _
            MenuItem17.Click
        Dim inputFile As String
        Dim fNames() As String
        Dim ctrlCount As Short
        Dim eepromByte() As Byte
        Try

            ' Cleared first so that a cancelled or failed load leaves downloaded False.
            parameterHoursModified = False
            downloaded = False

            inputFile = ""

            ' Save menus stay disabled if the user cancels, because the handler exits before
            ' re-enabling them.
            miSavingToDevice.Enabled = False
            MenuItem5.Enabled = False

            dlgOpen.Filter = "PRM " & LangBufferHash.Item("strFiles") & "(*.prm)|*.prm"
            dlgOpen.FileName = ""
            ' The dialog result is ignored; a cancel is detected by FileName still being the empty
            ' string set just above.
            dlgOpen.ShowDialog()

            inputFile = dlgOpen.FileName

            If inputFile = "" Then
                Exit Sub
            End If

            eepromByte = My.Computer.FileSystem.ReadAllBytes(inputFile)

            ' The 527, 537, 547, 557 and 543k models use the eepromBuf527 layout and its own
            ' formatter; every other model uses eepromBuf.
            If (chooseDevice <> "527") And _
                (chooseDevice <> "537") And _
                (chooseDevice <> "547") And _
                (chooseDevice <> "557") And _
                (chooseDevice <> "543k") Then

                ' Copies exactly UBound(eepromBuf)+1 bytes; extra file bytes are ignored, and a
                ' shorter file raises an index error that the Catch reports as a read failure.
                For ctrlCount = 0 To UBound(eepromBuf)
                    eepromBuf(ctrlCount) = eepromByte(ctrlCount)
                Next ctrlCount

                formatEEPROMMessage()
            Else

                For ctrlCount = 0 To UBound(eepromBuf527)
                    eepromBuf527(ctrlCount) = eepromByte(ctrlCount)
                Next ctrlCount

                formatEEPROMMessage527()

            End If

            ' Keeps only the part after the last backslash for the button caption, e.g.
            ' "C:\data\pump.prm" gives "pump.prm".
            fNames = inputFile.Split("\"c)

            frmMain.btnWritetoDevice.Text = LangBufferHash("MenuItem3_Click_W2D_0") & vbCrLf
            frmMain.btnWritetoDevice.Text &= "'" & fNames(fNames.Length - 1) & "'" & vbCrLf
            frmMain.btnWritetoDevice.Text &= LangBufferHash("MenuItem3_Click_W2D_1")
            Call checkPassword()

            ' Writing straight to the device is offered only while a device is connected.
            If isDeviceConnected = True Then
                MenuItem5.Enabled = True
            Else
                MenuItem5.Enabled = False
            End If

            MenuItem6.Enabled = True

            miSavingToDevice.Enabled = True

            ' The buffer must already be formatted before getParameters and initComponents run,
            ' because they rebuild the form from it.
            getParameters()
            initComponents()

            ' Reached only when every step above succeeded, so downloaded marks a complete load.
            downloaded = True

        Catch ex As Exception
            ' Any failure, including a short file, leaves the device-write item disabled.
            MenuItem5.Enabled = False
            MsgBox(LangBufferHash("paramReadFailFile"))
        End Try
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        'This method should send a query and check if there are any parameters.  Then it shall reconstruct the
        'parameters and place the values in the fields.

        DownloadFail = False
        miSavingToDevice.Enabled = False
        TabControl1.SelectedTab = TabControl1.TabPages.Item(0)
        MenuItem2.Enabled = False
        ' Empties all seven tab pages, indices 0 to 6, before new values arrive, so the tab
        ' control must hold at least seven pages.
        clearTabPage(TabControl1.TabPages.Item(0))
        clearTabPage(TabControl1.TabPages.Item(1))
        clearTabPage(TabControl1.TabPages.Item(2))
        clearTabPage(TabControl1.TabPages.Item(3))
        clearTabPage(TabControl1.TabPages.Item(4))
        clearTabPage(TabControl1.TabPages.Item(5))
        clearTabPage(TabControl1.TabPages.Item(6))
        TabControl1.SelectedTab = TabControl1.TabPages.Item(0)

        ' A fresh progress picture and percentage label are placed on the first tab for the
        ' download to update.
        picProgress = New PictureBox
        picProgress.Top = 319
        picProgress.Left = 221
        TabControl1.TabPages.Item(0).Controls.Add(picProgress)
        picProgress.Visible = True

        lblPercentage = New Label
        TabControl1.TabPages.Item(0).Controls.Add(lblPercentage)
        lblPercentage.Visible = True

        mainForm.downloadParam()

        MenuItem2.Enabled = False

        parameterHoursModified = False 'This sets the flag indication

        MenuItem5.Enabled = True
        MenuItem6.Enabled = True
        MenuItem2.Enabled = False

        Call checkPassword()

        frmMain.btnWritetoDevice.Text = LangBufferHash("MenuItem2_Click_W2D_0") & vbCrLf
        frmMain.btnWritetoDevice.Text &= LangBufferHash("MenuItem2_Click_W2D_1") & vbCrLf
        frmMain.btnWritetoDevice.Text &= LangBufferHash("MenuItem2_Click_W2D_2")
        ' Without a connection the form reports the error and closes instead of showing stale
        ' fields.
        If isDeviceConnected = True Then

            ' A False downloadFlag is taken as a finished read, so only then are the save menus
            ' re-enabled and the fields rebuilt.
            If downloadFlag = False Then
                'If the values were read then we initialize the components
                miSavingToDevice.Enabled = True
                MenuItem2.Enabled = True
                initComponents()
            End If
        Else
            MenuItem2.Enabled = False

            MsgBox(LangBufferHash("errNotConnected"), MsgBoxStyle.Exclamation)
            Me.Close()
        End If

        ' Marks the data as downloaded only if the device is connected, the download flag is clear
        ' and no failure was flagged.
        downloaded = (isDeviceConnected = True AndAlso downloadFlag = False AndAlso DownloadFail = False)

        Me.picProgress.Visible = False

    End Sub

    Private Sub MenuItem6_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles MenuItem6.Click

        Try

            ' Unlike the save-as handler, saving to file marks the parameter hours as modified.
            parameterHoursModified = True

            restoreParameters()

            ' Only one of the three save flags is left True, and closing the form is how the
            ' choice is handed back.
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
    ''' Save-as variant: restores parameters and selects the save-as flag but leaves
    ''' parameterHoursModified unchanged.
    ''' </summary>
    Private Sub MenuItem14_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs)
        Try

            restoreParameters()

            saveParametersToDevice = False
            saveParametersToFile = False
            saveAsParametersToFile = True
            Me.Close()
        Catch ex As Exception
            MsgBox(LangBufferHash("paramWriteFailFile"))
            Me.Close()
        End Try

    End Sub

    Private Sub MenuItem8_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles MenuItem8.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Turns on every parameter group and takes no input; it runs after each file load and device
    ''' download.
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
    ''' The report's layout depends on the order of controls within each tab's Controls collection,
    ''' because the running counter pControlIndex counts only matching controls.
    ''' </summary>
    Private Sub sendToPrinter()
        Dim ctrl As Control
        Dim cb As ComboBox
        Dim cbIndef As ComboBox

        Dim pControlIndex As Integer = 0

        Dim pIndex As Integer

        Dim hour As String
        Dim minute As String

        Dim hour1 As String
        Dim minute1 As String

        Dim pd As PrintDialog

        Dim rawData As String
        Dim pageCount As Integer = 0

        rawData = "************************************************************"
        rawData = rawData & vbCrLf & LangBufferHash("strPrintGenParam")
        rawData = rawData & vbCrLf & "************************************************************"

        rawData = rawData & vbCrLf & vbCrLf & "************************************************************"
        rawData = rawData & vbCrLf & LangBufferHash("strPrintFactoryConfig")
        rawData = rawData & vbCrLf & "************************************************************"

        'Read general parameters

        pControlIndex = 0
        For Each ctrl In Me.TabPage1.Controls
            If ctrl.GetType.ToString = "System.Windows.Forms.TextBox" Then
                ' The parameter label comes from programs(), indexed by the number ExtractNumbers
                ' takes from the control name; Val yields 0 if no number is found.
                pControlIndex = Val(ExtractNumbers(ctrl.Name))
                rawData = rawData & vbCrLf & formatParameterLabel(programs(pControlIndex), 30) & vbTab & ctrl.Text
            End If
        Next

        pControlIndex = 0
        pageCount = 0
        hour = ""
        minute = ""
        hour1 = ""
        minute1 = ""

        ' Weekly schedule combos come in groups of four: ON hour, ON minute, OFF hour, OFF minute,
        ' and a lone "0" is padded to "00".
        For Each ctrl In Me.TabPage3.Controls
            If ctrl.GetType.ToString = "System.Windows.Forms.ComboBox" Then
                cb = CType(ctrl, ComboBox)
                If pControlIndex = 0 Then
                    rawData = rawData & vbCrLf & vbCrLf & "************************************************************"


                    rawData = rawData & vbCrLf & LangBufferHash("strPrintWeeklyOp")


                    rawData = rawData & vbCrLf & "************************************************************"
                End If
                If (pControlIndex Mod 4) = 0 Then
                    hour = cb.Text
                    If hour = "0" Then hour = "00"
                ElseIf (pControlIndex Mod 4) = 1 Then
                    minute = cb.Text
                    If minute = "0" Then minute = "00"
                ElseIf (pControlIndex Mod 4) = 2 Then
                    hour1 = cb.Text
                    If hour1 = "0" Then hour1 = "00"
                ElseIf (pControlIndex Mod 4) = 3 Then
                    minute1 = cb.Text
                    If minute1 = "0" Then minute1 = "00"
                End If

                If (pControlIndex Mod 4) = 1 Then
                    ' pIndex starts at 0 as an Integer default, so combos showing 8, 0, 17, 30
                    ' print "51:8:00 ON" and then "52:17:30 OFF".
                    rawData = rawData & vbCrLf & formatParameterLabel(CStr(51 + pIndex) & ":" & hour & ":" & minute, 10, " "c) & " ON"
                    pageCount += 1
                    pIndex += 1
                ElseIf (pControlIndex Mod 4) = 3 Then
                    rawData = rawData & vbCrLf & formatParameterLabel(CStr(51 + pIndex) & ":" & hour1 & ":" & minute1, 10, " "c) & " OFF"
                    pageCount += 1
                    pIndex += 1
                End If


                pControlIndex += 1
            End If
        Next

        pControlIndex = 0
        pIndex = 0
        For Each ctrl In Me.TabPage2.Controls
            pIndex = 0
            If ctrl.GetType.ToString = "System.Windows.Forms.ComboBox" Then
                cbIndef = CType(ctrl, ComboBox)
                ' The first 48 combos form eight INDEF groups of six settings; each setting's
                ' parameter number is 83 + group*6 + position, so control 13 (group 2, position 1)
                ' prints as 96.
                If pControlIndex <= 47 Then
                    If pControlIndex = 0 Then
                        rawData = rawData & vbCrLf & vbCrLf & "************************************************************"

                        rawData = rawData & vbCrLf & LangBufferHash("strPrintInDef")

                        rawData = rawData & vbCrLf & "************************************************************"
                    End If
                    ' paramNumber is indexed by group and paramName by position+1, so the language
                    ' strings must split into at least 8 and 7 items respectively.
                    Dim paramNumber() As String = Split(LangBufferHash("strParamIndefDesc"), ",")
                    Dim paramName() As String = Split(LangBufferHash("strParamIndef"), ",")

                    If (pControlIndex Mod 6) = 0 Then
                        rawData = rawData & vbCrLf & "INDEF" & (pControlIndex \ 6) & " : " & paramNumber(pControlIndex \ 6)

                        rawData = rawData & vbCrLf & formatParameterLabel(CStr(83 + (pControlIndex \ 6) * 6) & ":" & paramName((pControlIndex Mod 6) + 1), 30) & vbTab & ctrl.Text
                    ElseIf (pControlIndex Mod 6) = 1 Then
                        rawData = rawData & vbCrLf & formatParameterLabel(CStr(83 + (pControlIndex \ 6) * 6 + 1) & ":" & paramName((pControlIndex Mod 6) + 1), 30) & vbTab & ctrl.Text
                    ElseIf (pControlIndex Mod 6) = 2 Then
                        rawData = rawData & vbCrLf & formatParameterLabel(CStr(83 + (pControlIndex \ 6) * 6 + 2) & ":" & paramName((pControlIndex Mod 6) + 1), 30) & vbTab & ctrl.Text
                    ElseIf (pControlIndex Mod 6) = 3 Then
                        rawData = rawData & vbCrLf & formatParameterLabel(CStr(83 + (pControlIndex \ 6) * 6 + 3) & ":" & paramName((pControlIndex Mod 6) + 1), 30) & vbTab & ctrl.Text
                    ElseIf (pControlIndex Mod 6) = 4 Then
                        rawData = rawData & vbCrLf & formatParameterLabel(CStr(83 + (pControlIndex \ 6) * 6 + 4) & ":" & paramName((pControlIndex Mod 6) + 1), 30) & vbTab & ctrl.Text
                    ElseIf (pControlIndex Mod 6) = 5 Then
                        rawData = rawData & vbCrLf & formatParameterLabel(CStr(83 + (pControlIndex \ 6) * 6 + 5) & ":" & paramName((pControlIndex Mod 6) + 1), 30) & vbTab & ctrl.Text
                    End If
                Else
                    If pControlIndex = 48 Then
                        rawData = rawData & vbCrLf & vbCrLf & "************************************************************"

                        rawData = rawData & vbCrLf & LangBufferHash("strPrintRelDef")

                        rawData = rawData & vbCrLf & "************************************************************"
                    End If


                    ' Combos from index 48 onward are relay definitions numbered 17 + index, so
                    ' control 48 prints "65: RELDEF0".
                    rawData = rawData & vbCrLf & formatParameterLabel(CStr(17 + pControlIndex) & ": RELDEF" & pControlIndex - 48, 30) & vbTab & ctrl.Text
                End If
                pControlIndex += 1
            End If
        Next

        'Print Sensor parameters

        rawData = rawData & vbCrLf & vbCrLf & "************************************************************"

        rawData = rawData & vbCrLf & LangBufferHash("strPrintSensor")

        rawData = rawData & vbCrLf & "************************************************************"

        pControlIndex = 0

        ' Sensor text boxes alternate resistance and value; the first twelve belong to oil
        ' pressure and the next twelve to coolant temperature, numbered from 131.
        For Each ctrl In Me.TabPage4.Controls
            If ctrl.GetType.ToString = "System.Windows.Forms.TextBox" Then
                If pControlIndex = 0 Then
                    rawData = rawData & vbCrLf & formatParameterLabel(LangBufferHash("strOilPress"), 25, " "c)
                End If
                If pControlIndex = 12 Then
                    rawData = rawData & vbCrLf & formatParameterLabel(LangBufferHash("strCoolantTemp"), 25, " "c)
                End If

                If (pControlIndex Mod 2) = 0 Then
                    ' Even indexes are resistances in ohm; an odd index prints as bar below 12 or
                    ' as °C below 24, so index 13 becomes "144" coolant temperature.
                    rawData = rawData & vbCrLf & formatParameterLabel((CStr(131 + pControlIndex) & ":") & LangBufferHash("lblResValue"), 30) & vbTab & ctrl.Text & " ohm"
                ElseIf pControlIndex < 12 Then
                    rawData = rawData & vbCrLf & formatParameterLabel((CStr(131 + pControlIndex) & ":") & LangBufferHash("lblOilPress"), 30) & vbTab & ctrl.Text & " bar"
                ElseIf (pControlIndex < 24) Then
                    rawData = rawData & vbCrLf & formatParameterLabel((CStr(131 + pControlIndex) & ":") & LangBufferHash("lblCoolantTemp"), 30) & vbTab & ctrl.Text & " °C"
                End If

                ' A blank line closes each twelve-entry sensor table.
                If pControlIndex Mod 12 = 11 Then rawData = rawData & vbCrLf & " "

                pControlIndex += 1
            End If
        Next

        pd = New PrintDialog
        pd.PrinterSettings = New System.Drawing.Printing.PrinterSettings

        ' The report is sent only if the user confirms the dialog, and it goes as a raw string to
        ' the chosen printer's name.
        If pd.ShowDialog(Me) = DialogResult.OK Then
            RawPrinterHelper.SendStringToPrinter(pd.PrinterSettings.PrinterName, rawData)
        End If

    End Sub

End Class
