' Handles the parameter form's menus: loading a parameter image from a .prm file, downloading one
' from the connected device, sending edited values back to the device or flagging them for a file
' save, and printing them as plain text. Both load paths fill shared state and then rebuild the
' tab controls with initComponents. They also set the shared downloaded flag, which
' MenuItem5_Click checks before it calls restoreParameters and
' mainForm.saveParametersToController. The file-save handlers write nothing here; they set the
' saveParametersTo... flags and close the form. sendToPrinter walks four tab pages in Controls
' order, builds one string and hands it to RawPrinterHelper.SendStringToPrinter.
#Region "Imports"

Imports System.IO
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Word

#End Region

Partial Public Class frmParameters543
    Inherits System.Windows.Forms.Form

#Region "Fields"

    ''' <summary>
    ''' A new instance is created on every download, placed on the General tab and hidden again when
    ''' the download handler finishes.
    ''' </summary>
    Private picProgress As System.Windows.Forms.PictureBox
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem

#End Region

#Region "Methods"

#Region "buttons"

#Region "file menu"

    ''' <summary>
    ''' Bound to both MenuItem3 and MenuItem17, so both menu entries load a file the same way.
    ''' </summary>
    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click, MenuItem17.Click
        Try
            'Use Browser dialogue to select parameter file

            parameterHoursModified = False
            ' Cleared before anything can fail, so a cancelled dialog or a bad file leaves
            ' downloaded False and MenuItem5_Click refuses to save to the device.
            downloaded = False

            Dim prmPath As String = ""
            Dim prmDir() As String
            ' Int16 counter, so the buffer's upper bound must stay within 32767 or the loop
            ' overflows.
            Dim i As Int16
            miSavingToDevice.Enabled = False

            dlgOpen.Filter = "PRM " & LangBufferHash.Item("strFiles") & "(*.prm)|*.prm"
            dlgOpen.FileName = ""
            ' The dialog result is not checked; cancelling leaves FileName as the empty string set
            ' just above, which the next check returns on.
            dlgOpen.ShowDialog()
            prmPath = dlgOpen.FileName
            If prmPath = "" Then Return
            Dim file As Byte() = My.Computer.FileSystem.ReadAllBytes(prmPath)
            ' The models 527, 537, 547, 557 and 543k use eepromBuf527 and formatEEPROMMessage527;
            ' every other value of chooseDevice, including an unset one, uses eepromBuf.
            If chooseDevice <> "527" And chooseDevice <> "537" And chooseDevice <> "547" And chooseDevice <> "557" And chooseDevice <> "543k" Then
                ' Only as many bytes as the buffer holds are copied and any extra file bytes are
                ' ignored; a shorter file makes file(i) throw, which lands in the Catch.
                For i = 0 To UBound(eepromBuf)
                    eepromBuf(i) = file(i)
                Next
                formatEEPROMMessage()
            Else

                For i = 0 To UBound(eepromBuf527)
                    eepromBuf527(i) = file(i)
                Next
                formatEEPROMMessage527()
            End If
            prmDir = prmPath.Split("\"c)
            frmMain.btnWritetoDevice.Text = LangBufferHash.Item("MenuItem3_Click_W2D_0") & vbCrLf
            frmMain.btnWritetoDevice.Text &= "'" & prmDir(prmDir.Length - 1) & "'" & vbCrLf
            frmMain.btnWritetoDevice.Text &= LangBufferHash.Item("MenuItem3_Click_W2D_1")
            checkPassword()

            If isDeviceConnected = True Then
                MenuItem5.Enabled = True
            Else
                MenuItem5.Enabled = False

            End If

            MenuItem6.Enabled = True
            miSavingToDevice.Enabled = True
            ' Runs after the buffer is filled and formatted; downloaded becomes True only if this
            ' and initComponents complete without throwing.
            getParameters()
            initComponents()
            downloaded = True

        Catch ex As Exception
            'reading parameter failed, disable "save to device" menu
            MenuItem5.Enabled = False

            MsgBox(LocRM.GetString("paramReadFailFile"))
        End Try

    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click

        DownloadFail = False
        'change the current page to the General tab
        TabControl1.SelectedTab = TabControl1.TabPages(0)

        'disable the download menu so that the program can only be download once
        MenuItem2.Enabled = False
        'disable save to device until we are done with the download
        miSavingToDevice.Enabled = False

        'clear the controls on the tabs
        clearTabPage(TabControl1.TabPages(0))
        ' Indexes 0 to 6 are cleared, so TabControl1 must have at least seven pages or this
        ' throws.
        clearTabPage(TabControl1.TabPages(1))
        clearTabPage(TabControl1.TabPages(2))
        clearTabPage(TabControl1.TabPages(3))
        clearTabPage(TabControl1.TabPages(4))
        clearTabPage(TabControl1.TabPages(5))
        clearTabPage(TabControl1.TabPages(6))

        TabControl1.SelectedTab = TabControl1.TabPages(0)

        picProgress = New PictureBox

        ' Fixed position on the General tab, not derived from the tab's size.
        picProgress.Top = 319
        picProgress.Left = 221

        TabControl1.TabPages(0).Controls.Add(picProgress)

        picProgress.Visible = True

        lblPercentage = New Label()

        TabControl1.TabPages(0).Controls.Add(lblPercentage)
        lblPercentage.Visible = True

        ' Success is read afterwards from downloadFlag and DownloadFail, not from a return value.
        mainForm.downloadParam()
        MenuItem2.Enabled = False
        parameterHoursModified = False

        ' Enabled before the connection check; the not-connected branch turns MenuItem2 off again
        ' and closes the form.
        MenuItem5.Enabled = True
        MenuItem6.Enabled = True
        MenuItem2.Enabled = False

        checkPassword()
        'code the message on button "download"
        frmMain.btnWritetoDevice.Text = LangBufferHash.Item("MenuItem2_Click_W2D_0") & vbCrLf
        frmMain.btnWritetoDevice.Text &= LangBufferHash.Item("MenuItem2_Click_W2D_1") & vbCrLf
        frmMain.btnWritetoDevice.Text &= LangBufferHash.Item("MenuItem2_Click_W2D_2")

        If isDeviceConnected = True Then
            ' downloadFlag False is treated as a finished download; only then are save-to-device
            ' and the download menu re-enabled and the controls rebuilt.
            If downloadFlag = False Then

                miSavingToDevice.Enabled = True
                MenuItem2.Enabled = True
                initComponents()
            End If

        Else

            MenuItem2.Enabled = False
            MsgBox(LangBufferHash.Item("errNotConnected"), MsgBoxStyle.Exclamation)
            ' The lines after Close still run, so downloaded is cleared and the progress picture
            ' is hidden when there is no device.
            Me.Close()

        End If


        ' True only for connected, downloadFlag False and DownloadFail False; e.g. connected with
        ' DownloadFail True gives False, so MenuItem5_Click will refuse to save.
        downloaded = (isDeviceConnected = True AndAlso downloadFlag = False AndAlso DownloadFail = False)
        picProgress.Visible = False
    End Sub

#End Region

#Region "save to device"

    ''' <summary>
    ''' Sets device False, file True and save-as False before closing; if restoreParameters throws,
    ''' the flags keep their previous values and the form still closes after the message.
    ''' </summary>
    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        Try
            parameterHoursModified = True
            restoreParameters()
            'disable EEPROM write operation and PRM saving operation after they are saved to file
            saveParametersToDevice = False
            saveParametersToFile = True
            saveAsParametersToFile = False
            Me.Close()
        Catch ex As Exception
            MsgBox(LangBufferHash.Item("paramWriteFailFile"))
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Same as MenuItem6_Click except that save-as is flagged instead of save, and
    ''' parameterHoursModified is left unchanged.
    ''' </summary>
    Private Sub MenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            restoreParameters()
            'disable EEPROM write operation and PRM saving operation after they are saved to file
            saveParametersToDevice = False
            saveParametersToFile = False
            saveAsParametersToFile = True
            Me.Close()
        Catch ex As Exception
            MsgBox(LangBufferHash.Item("paramWriteFailFile"))
            Me.Close()
        End Try
    End Sub

    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shared by MenuItem5 and miSavingToDevice. modemAcildi and parameterHoursModified are set
    ''' even when nothing has been loaded.
    ''' </summary>
    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click, miSavingToDevice.Click
        modemAcildi = True
        parameterHoursModified = True
        If downloaded Then
            ' Control values are written back before the controller save, and DownloadFail is
            ' reset so the save starts from a clean failure state.
            restoreParameters()
            DownloadFail = False
            mainForm.saveParametersToController()
        Else
            MsgBox(LangugaeManagment.LangBufferHash.Item("nothingToDownload"))
        End If
    End Sub

#End Region

#End Region

    ''' <summary>
    ''' Unconditionally sets every section flag to True, so every parameter group is shown after
    ''' either load path.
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

#Region "Printing"

    ''' <summary>
    ''' Output order follows each tab's Controls collection, so reordering controls on a tab changes
    ''' which label a value is printed under.
    ''' </summary>
    Private Sub sendToPrinter()
        Dim c As Control, cb As ComboBox

        Dim tmpStr As String = ""
        Dim value As Integer = 0
        Dim paramIndex As Integer = 0
        Dim buf(), bufDesc() As String

        Dim i As Integer = 0


        'print header
        tmpStr = "************************************************************"
        tmpStr &= vbCrLf & LangBufferHash.Item("strPrintGenParam")
        tmpStr &= vbCrLf & "************************************************************"

        ' The factory header follows the general header directly; the TabPage1 values are printed
        ' under both.
        tmpStr &= vbCrLf & vbCrLf & "************************************************************"
        tmpStr &= vbCrLf & LangBufferHash.Item("strPrintFactoryConfig")
        tmpStr &= vbCrLf & "************************************************************"


        'first print the general config
        i = 0

        For Each c In TabPage1.Controls
            If c.GetType.ToString = "System.Windows.Forms.TextBox" Then
                ' The result of ExtractNumbers for the control's name, converted with Val, indexes
                ' programs for the label, so each TextBox name must map to a valid programs index.
                i = CInt(Val(ExtractNumbers(c.Name)))
                tmpStr &= vbCrLf & formatParameterLabel(programs(i), 30) & Chr(9) & CType(c, System.Windows.Forms.TextBox).Text
            End If
        Next

        'then print the weekly schedule
        i = 0
        paramIndex = 0
        Dim tmpHex As String = "", tmpHex1 As String = "", tmpHex2 As String = "", tmpHex3 As String = ""
        ' Every four combo boxes form one schedule entry pair: positions 0 and 1 make the ON line,
        ' 2 and 3 the OFF line, and a lone "0" is padded to "00".
        For Each c In TabPage3.Controls
            If c.GetType.ToString = "System.Windows.Forms.ComboBox" Then

                cb = CType(c, System.Windows.Forms.ComboBox)
                If i = 0 Then
                    tmpStr &= vbCrLf & vbCrLf & "************************************************************"
                    tmpStr &= vbCrLf & LangBufferHash.Item("strPrintWeeklyOp")
                    tmpStr &= vbCrLf & "************************************************************"
                End If

                If (i Mod 4) = 0 Then
                    tmpHex = cb.Text
                    If tmpHex = "0" Then tmpHex = "00"

                ElseIf (i Mod 4) = 1 Then
                    tmpHex1 = cb.Text
                    If tmpHex1 = "0" Then tmpHex1 = "00"


                ElseIf (i Mod 4) = 2 Then
                    tmpHex2 = cb.Text
                    If tmpHex2 = "0" Then tmpHex2 = "00"


                ElseIf (i Mod 4) = 3 Then
                    tmpHex3 = cb.Text
                    If tmpHex3 = "0" Then tmpHex3 = "00"


                End If

                If (i Mod 4) = 1 Then
                    ' Parameter numbers count up from 51 per printed line, e.g. i=1 prints 51 ON,
                    ' i=3 prints 52 OFF, i=5 prints 53 ON.
                    tmpStr &= vbCrLf & formatParameterLabel(51 + value & ":" & tmpHex & ":" & tmpHex1, 10, " "c) & " ON"

                    paramIndex += 1
                    value += 1

                ElseIf (i Mod 4) = 3 Then
                    tmpStr &= vbCrLf & formatParameterLabel(51 + value & ":" & tmpHex2 & ":" & tmpHex3, 10, " "c) & " OFF"
                    paramIndex += 1
                    value += 1

                End If
                i += 1
            End If

        Next

        'print the input relay configuration

        i = 0
        value = 0
        For Each c In TabPage2.Controls
            value = 0
            If c.GetType.ToString = "System.Windows.Forms.ComboBox" Then
                cb = CType(c, System.Windows.Forms.ComboBox)
                ' The first 48 combo boxes are eight input definitions of six values each; the
                ' rest are relay definitions.
                If i <= 47 Then

                    If i = 0 Then
                        tmpStr &= vbCrLf & vbCrLf & "************************************************************"
                        tmpStr &= vbCrLf & LangBufferHash.Item("strPrintInDef")
                        tmpStr &= vbCrLf & "************************************************************"
                    End If
                    ' Both lists are split again for every combo box; strParamIndefDesc needs
                    ' eight entries (indexes 0 to 7) and strParamIndef seven (indexes 1 to 6 are
                    ' read).
                    buf = Split(LocRM.GetString("strParamIndefDesc"), ",")
                    bufDesc = Split(LocRM.GetString("strParamIndef"), ",")
                    If i Mod 6 = 0 Then

                        ' A heading line precedes each group's first value; e.g. i=12 prints
                        ' INDEF2 with buf(2).
                        tmpStr &= vbCrLf & "INDEF" & CStr(i \ 6) & " : " & buf((i \ 6))
                        ' Number is 83 + group*6 + position; e.g. i=14 is group 2, position 2,
                        ' giving 97 with description bufDesc(3).
                        tmpStr &= vbCrLf & formatParameterLabel(CStr(83 + (i \ 6) * 6) & ":" & bufDesc(i Mod 6 + 1), 30) & Chr(9) & CType(c, System.Windows.Forms.ComboBox).Text

                    ElseIf i Mod 6 = 1 Then
                        tmpStr &= vbCrLf & formatParameterLabel(CStr(83 + (i \ 6) * 6 + 1) & ":" & bufDesc(i Mod 6 + 1), 30) & Chr(9) & CType(c, System.Windows.Forms.ComboBox).Text


                    ElseIf i Mod 6 = 2 Then
                        tmpStr &= vbCrLf & formatParameterLabel(CStr(83 + (i \ 6) * 6 + 2) & ":" & bufDesc(i Mod 6 + 1), 30) & Chr(9) & CType(c, System.Windows.Forms.ComboBox).Text


                    ElseIf i Mod 6 = 3 Then
                        tmpStr &= vbCrLf & formatParameterLabel(CStr(83 + (i \ 6) * 6 + 3) & ":" & bufDesc(i Mod 6 + 1), 30) & Chr(9) & CType(c, System.Windows.Forms.ComboBox).Text


                    ElseIf i Mod 6 = 4 Then
                        tmpStr &= vbCrLf & formatParameterLabel(CStr(83 + (i \ 6) * 6 + 4) & ":" & bufDesc(i Mod 6 + 1), 30) & Chr(9) & CType(c, System.Windows.Forms.ComboBox).Text


                    ElseIf i Mod 6 = 5 Then
                        tmpStr &= vbCrLf & formatParameterLabel(CStr(83 + (i \ 6) * 6 + 5) & ":" & bufDesc(i Mod 6 + 1), 30) & Chr(9) & CType(c, System.Windows.Forms.ComboBox).Text

                    End If
                Else
                    If i = 48 Then
                        tmpStr &= vbCrLf & vbCrLf & "************************************************************"
                        tmpStr &= vbCrLf & LangBufferHash.Item("strPrintRelDef")
                        tmpStr &= vbCrLf & "************************************************************"
                    End If
                    ' Subtraction binds tighter than &, so i=48 prints "65: RELDEF0" and i=50
                    ' prints "67: RELDEF2".
                    tmpStr &= vbCrLf & formatParameterLabel(CStr(17 + i) & ": " & "RELDEF" & i - 48, 30) & Chr(9) & CType(c, System.Windows.Forms.ComboBox).Text


                End If
                i += 1
            End If

        Next

        ' print the sensor configurations
        tmpStr &= vbCrLf & vbCrLf & "************************************************************"
        tmpStr &= vbCrLf & LangBufferHash.Item("strPrintSensor")
        tmpStr &= vbCrLf & "************************************************************"

        i = 0
        ' TextBoxes come in pairs: even indexes are resistances in ohm, odd ones below 12 are oil
        ' pressure in bar, odd 12 to 23 are coolant temperature in °C.
        For Each c In TabPage4.Controls
            If c.GetType.ToString = "System.Windows.Forms.TextBox" Then
                If i = 0 Then
                    tmpStr &= vbCrLf & formatParameterLabel(LangBufferHash.Item("strOilPress"), 25, " "c)

                End If
                If i = 12 Then
                    tmpStr &= vbCrLf & formatParameterLabel(LangBufferHash.Item("strCoolantTemp"), 25, " "c)
                End If
                If i Mod 2 = 0 Then 'Paramters
                    ' Numbered from 131, e.g. i=0 gives 131 and i=13 gives 144; odd indexes of 24
                    ' or more print nothing.
                    tmpStr &= vbCrLf & formatParameterLabel(CStr(i + 131) & ":" & LangBufferHash.Item("lblResValue"), 30) & Chr(9) & CType(c, System.Windows.Forms.TextBox).Text & " ohm"
                ElseIf i < 12 Then
                    tmpStr &= vbCrLf & formatParameterLabel(CStr(i + 131) & ":" & LangBufferHash.Item("lblOilPress"), 30) & Chr(9) & CType(c, System.Windows.Forms.TextBox).Text & " bar"
                ElseIf i < 24 Then
                    tmpStr &= vbCrLf & formatParameterLabel(CStr(i + 131) & ":" & LangBufferHash.Item("lblCoolantTemp"), 30) & Chr(9) & CType(c, System.Windows.Forms.TextBox).Text & " °C"
                End If
                ' A blank line follows each block of 12, after i=11 and i=23.
                If i Mod 12 = 11 Then
                    tmpStr &= vbCrLf & " "
                End If
                i += 1
            End If


        Next

        'show the print dialogue and indicate if the target printer is offline
        Dim printerDialog = New System.Windows.Forms.PrintDialog()

        ' A fresh PrinterSettings starts on the system default printer.
        printerDialog.PrinterSettings = New System.Drawing.Printing.PrinterSettings()

        If printerDialog.ShowDialog(Me) = DialogResult.OK Then
            ' The text is sent as a raw string only when the user confirms the dialog; cancelling
            ' discards it.
            RawPrinterHelper.SendStringToPrinter(printerDialog.PrinterSettings.PrinterName, tmpStr)
        End If

    End Sub

#End Region

#End Region

End Class
