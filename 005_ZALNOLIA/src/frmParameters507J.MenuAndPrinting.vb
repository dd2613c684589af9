' The menu handlers load a parameter image into the form, either from a .prm file or from the
' connected device, and then rebuild the tab pages through getParameters and initComponents. The
' chooseDevice code picks one of two buffer paths: eepromBuf with formatEEPROMMessage, or
' eepromBuf527 with formatEEPROMMessage527. The save handlers do the matching split between
' restoreParameters527 and restoreParameters307. The downloaded flag and the enabled state of
' MenuItem2 are shared between handlers, and the file loader puts both back when the dialog is
' cancelled. sendToPrinter walks the tab pages' controls in collection order, builds one
' plain-text report and hands it to the printer picked in a PrintDialog.
Imports System.Runtime.InteropServices
Partial Public Class frmParameters507J
    Inherits System.Windows.Forms.Form


    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents dlgOpen As System.Windows.Forms.OpenFileDialog

    ''' <summary>
    ''' Loads a parameter file into the EEPROM buffer for the current device family and refreshes
    ''' the form from it. Any exception, including one from a file too short for the copy loop,
    ''' shows a message and closes the form.
    ''' </summary>
    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Try
            parameterHoursModified = False
            ' The previous downloaded flag and MenuItem2 state are kept so that cancelling the
            ' dialog leaves the form as it was.
            Dim prevDownloaded As Boolean = downloaded
            downloaded = False
            Dim vFile As String = ""
            Dim prevMenu2Enabled As Boolean = MenuItem2.Enabled
            MenuItem2.Enabled = False
            dlgOpen.Filter = "PRM " & LangBufferHash("strFiles") & "(*.prm)|*.prm"
            dlgOpen.FileName = ""
            dlgOpen.ShowDialog()
            vFile = dlgOpen.FileName
            ' An empty name means the dialog was cancelled, so the flags above are put back.
            If vFile = "" Then
                downloaded = prevDownloaded
                MenuItem2.Enabled = prevMenu2Enabled
                Exit Sub
            Else

                Dim fileReader As [Byte]()
                fileReader = My.Computer.FileSystem.ReadAllBytes(vFile)

                Dim temp As Int16
                ' Only the five codes 527, 537, 547, 557 and 543k use the 527 buffer, and any
                ' other value, including an unknown one, takes the first branch.
                If chooseDevice <> "527" And chooseDevice <> "537" And chooseDevice <> "547" And chooseDevice <> "557" And chooseDevice <> "543k" Then
                    ' Copies exactly UBound + 1 bytes, so extra bytes in the file are ignored. A
                    ' shorter file throws on fileReader(temp) and ends in the Catch below.
                    For temp = 0 To UBound(eepromBuf)

                        eepromBuf(temp) = fileReader(temp)
                    Next
                    formatEEPROMMessage()
                Else
                    For temp = 0 To UBound(eepromBuf527)

                        eepromBuf527(temp) = fileReader(temp)
                    Next
                    formatEEPROMMessage527()


                End If


                ' Only the part after the last backslash is shown on the button, so
                ' "C:\data\a.prm" appears as 'a.prm'.
                Dim filelist = vFile.Split("\")

                frmMain.btnWritetoDevice.Text = LangBufferHash("MenuItem3_Click_W2D_0") & vbCrLf
                frmMain.btnWritetoDevice.Text += "'" + filelist(filelist.Length - 1) + "'" + vbCrLf
                frmMain.btnWritetoDevice.Text &= LangBufferHash("MenuItem3_Click_W2D_1")

                checkPassword()

                ' Writing back to the device through MenuItem5 and MenuItem2 is offered only while
                ' a device is connected. Saving to file through MenuItem6 is enabled either way.
                If isDeviceConnected Then
                    MenuItem5.Enabled = True
                    MenuItem2.Enabled = True

                Else
                    MenuItem5.Enabled = False
                    MenuItem2.Enabled = False


                End If
                MenuItem6.Enabled = True

                ' getParameters runs before initComponents. downloaded becomes True only if both
                ' return without throwing, and on an exception it stays False from the reset
                ' above.
                getParameters()
                initComponents()
                downloaded = True

            End If

        Catch ex As Exception

            MsgBox(LangBufferHash("paramReadFailFile") & " " & ex.Message & " " & ex.StackTrace)
            Me.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Reads the parameters from the connected device. Before the download it wipes all six tab
    ''' pages and puts a new progress picture and label on the first page.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click

        Dim ledFlash As String

        ' 547, 557 and 543k build the string from Steady2, and every other device code builds it
        ' from LED2.
        If chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k" Then
            ledFlash = make8BitString(Steady2)
        Else
            ledFlash = make8BitString(LED2)
        End If

        TabControl1.SelectedTab = TabControl1.TabPages.Item(0)
        ' Indexes 0 to 5 are cleared directly, so TabControl1 must hold at least six pages or Item
        ' throws.
        clearTabPage(TabControl1.TabPages.Item(0))
        clearTabPage(TabControl1.TabPages.Item(1))
        clearTabPage(TabControl1.TabPages.Item(2))
        clearTabPage(TabControl1.TabPages.Item(3))
        clearTabPage(TabControl1.TabPages.Item(4))
        clearTabPage(TabControl1.TabPages.Item(5))


        TabControl1.SelectedTab = TabControl1.TabPages.Item(0)
        ' New progress controls are created here because clearTabPage has just emptied the first
        ' page.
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
        parameterHoursModified = False

        MenuItem5.Enabled = True
        MenuItem6.Enabled = True
        MenuItem2.Enabled = False
        checkPassword()


        frmMain.btnWritetoDevice.Text = LangBufferHash("MenuItem2_Click_W2D_0") & vbCrLf
        frmMain.btnWritetoDevice.Text &= LangBufferHash("MenuItem2_Click_W2D_1") & vbCrLf
        frmMain.btnWritetoDevice.Text &= LangBufferHash("MenuItem2_Click_W2D_2")



        ' If the device is not connected after the download, the user is warned and the form
        ' closes without initComponents running.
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
    ''' Writes the controls back into the parameter buffer for the device family and closes the
    ''' form. Of the three save flags, only saveParametersToFile is left set.
    ''' </summary>
    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        Try
            ' Only 527, 537, 547, 557 and 543k take the 527 restore path here.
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
    ''' Same restore as MenuItem6_Click, but only saveAsParametersToFile is left set.
    ''' </summary>
    Private Sub MenuItem14_Click(sender As Object, e As EventArgs)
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

    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Sets all seven section flags to True on every call. No password is checked here.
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
    ''' Builds the report string g section by section from the tab pages' controls and prints it.
    ''' Each line's number comes from the control's position within its page's Controls collection,
    ''' so reordering controls changes the printed numbers.
    ''' </summary>
    Private Sub sendToPrinter()


        Dim cControl As Control
        Dim s As Integer = 0
        Dim i As Integer
        Dim cbo As ComboBox
        Dim TOn, TOff, hrsOn, hrsOff As String
        Dim cbo_num As Integer
        Dim g As String

        g = "************************************************************"
        g = g & vbCrLf & LangBufferHash("strPrintGenParam")
        g += vbCrLf & "************************************************************"
        g += vbCrLf & vbCrLf & "************************************************************"
        g = g & vbCrLf & LangBufferHash("strPrintFactoryConfig")
        g += vbCrLf & "************************************************************"

        s = 0


        ' Each TextBox's programs entry comes from the number that ExtractNumbers and Val take
        ' from the control's name, not from its position.
        For Each cControl In TabPage1.Controls

            If cControl.GetType().ToString = "System.Windows.Forms.TextBox" Then
                s = Val(ExtractNumbers(cControl.Name))
                g = g & vbCrLf & formatParameterLabel(programs(s), 30) + vbTab & cControl.Text

            End If
        Next

        'display weekly schedule in the factory window for the moment
        s = 0
        i = 0
        hrsOn = ""
        TOn = ""
        hrsOff = ""
        TOff = ""
        ' The weekly-schedule combos come in groups of four: on hour, on value, off hour, off
        ' value. A line is written after the second and fourth combo of each group. cbo_num starts
        ' at 0, so the labels count up from 51. For example, "7","0","18","30" prints "51:7:00 ON"
        ' and "52:18:30 OFF". Only a bare "0" is padded to "00".
        For Each cControl In TabPage3.Controls
            If cControl.GetType().ToString = "System.Windows.Forms.ComboBox" Then

                cbo = DirectCast(cControl, ComboBox)

                'print a title at the begining of the drop down list
                If s = 0 Then
                    g += vbCrLf & vbCrLf & "************************************************************"
                    g = g & vbCrLf & LangBufferHash("strPrintWeeklyOp")
                    g += vbCrLf & "************************************************************"

                End If

                If (s Mod 4) = 0 Then
                    hrsOn = cbo.Text
                    If hrsOn = "0" Then
                        hrsOn = "00"
                    End If

                ElseIf (s Mod 4) = 1 Then
                    TOn = cbo.Text
                    If TOn = "0" Then
                        TOn = "00"
                    End If

                ElseIf (s Mod 4) = 2 Then
                    hrsOff = cbo.Text
                    If hrsOff = "0" Then
                        hrsOff = "00"
                    End If

                ElseIf (s Mod 4) = 3 Then
                    TOff = cbo.Text
                    If TOff = "0" Then
                        TOff = "00"
                    End If
                End If


                If (s Mod 4) = 1 Then

                    g = g & vbCrLf & formatParameterLabel(cbo_num + 51 & ":" & hrsOn & ":" & TOn, 10, " "c) & " ON"
                    i = i + 1
                    cbo_num += 1

                ElseIf (s Mod 4) = 3 Then
                    g = g & vbCrLf & formatParameterLabel(cbo_num + 51 & ":" & hrsOff & ":" & TOff, 10, " "c) & " OFF"
                    i = i + 1
                    cbo_num += 1


                End If
                s = s + 1

            End If
        Next
        s = 0
        cbo_num = 0
        ' The first 48 combos form 8 INDEF groups of six. Each is numbered 83 + group*6 +
        ' position, so s = 14 prints parameter 97 with label sp(3). sp is indexed up to 6 and st
        ' up to 7, so strParamIndef needs at least 7 comma-separated items and strParamIndefDesc
        ' at least 8.
        For Each cControl In TabPage2.Controls
            cbo_num = 0

            If cControl.GetType().ToString = "System.Windows.Forms.ComboBox" Then

                cbo = DirectCast(cControl, ComboBox)
                If s <= 47 Then
                    If (s) = 0 Then
                        g = g & vbCrLf & vbCrLf & "************************************************************"
                        g = g & vbCrLf & LangBufferHash("strPrintInDef")
                        g += vbCrLf & "************************************************************"
                    End If
                    Dim st() As String = Split(LangBufferHash("strParamIndefDesc"), ",")
                    Dim sp() As String = Split(LangBufferHash("strParamIndef"), ",")

                    If (s Mod 6) = 0 Then
                        g = g & vbCrLf & "INDEF" & s \ 6 & " : " & st(s \ 6)
                        g = g & vbCrLf & formatParameterLabel(83 + (s \ 6) * 6 & ":" & sp(s Mod 6 + 1), 30) + vbTab & cControl.Text

                    ElseIf (s Mod 6) = 1 Then
                        g = g & vbCrLf & formatParameterLabel(83 + (s \ 6) * 6 + 1 & ":" & sp(s Mod 6 + 1), 30) + vbTab & cControl.Text


                    ElseIf (s Mod 6) = 2 Then
                        g = g & vbCrLf & formatParameterLabel(83 + (s \ 6) * 6 + 2 & ":" & sp(s Mod 6 + 1), 30) + vbTab & cControl.Text


                    ElseIf (s Mod 6) = 3 Then
                        g = g & vbCrLf & formatParameterLabel(83 + (s \ 6) * 6 + 3 & ":" & sp(s Mod 6 + 1), 30) + vbTab & cControl.Text


                    ElseIf (s Mod 6) = 4 Then
                        g = g & vbCrLf & formatParameterLabel(83 + (s \ 6) * 6 + 4 & ":" & sp(s Mod 6 + 1), 30) + vbTab & cControl.Text


                    ElseIf (s Mod 6) = 5 Then
                        g = g & vbCrLf & formatParameterLabel(83 + (s \ 6) * 6 + 5 & ":" & sp(s Mod 6 + 1), 30) + vbTab & cControl.Text


                    End If
                Else
                    ' Combos from index 48 on are relay definitions numbered 17 + s, so s = 48
                    ' prints "65: RELDEF0".
                    If (s) = 48 Then
                        g += vbCrLf & vbCrLf & "************************************************************"
                        g = g & vbCrLf & LangBufferHash("strPrintRelDef")
                        g += vbCrLf & "************************************************************"
                    End If
                    g = g & vbCrLf & formatParameterLabel(17 + (s) & ": RELDEF" & s - 48, 30) + vbTab & cControl.Text
                End If
                s += 1


            End If

        Next


        g = g & vbCrLf & vbCrLf & "************************************************************"
        g = g & vbCrLf & LangBufferHash("strPrintSensor")
        g += vbCrLf & "************************************************************"
        s = 0
        ' Sensor text boxes are numbered 131 + s. Even s is a resistance in ohm. Odd s below 12 is
        ' oil pressure in bar, and odd s from 13 to 23 is coolant temperature in °C. Headings
        ' appear at s = 0 and s = 12, and a blank line follows s = 11 and s = 23. An odd s of 25
        ' or above prints nothing.
        For Each cControl In TabPage4.Controls
            If cControl.GetType().ToString = "System.Windows.Forms.TextBox" Then
                If s = 0 Then
                    g &= vbCrLf & formatParameterLabel(LangBufferHash("strOilPress"), 25, " "c)
                End If
                If s = 12 Then
                    g &= vbCrLf & formatParameterLabel(LangBufferHash("strCoolantTemp"), 25, " "c)

                End If
                If s Mod 2 = 0 Then
                    g = g & vbCrLf & formatParameterLabel((131 + s & ":") & LangBufferHash("lblResValue"), 30) + vbTab & cControl.Text + " ohm"
                ElseIf s < 12 Then
                    g = g & vbCrLf & formatParameterLabel((131 + s & ":") & LangBufferHash("lblOilPress"), 30) + vbTab & cControl.Text + " bar"
                ElseIf s < 24 Then
                    g = g & vbCrLf & formatParameterLabel((131 + s & ":") & LangBufferHash("lblCoolantTemp"), 30) + vbTab & cControl.Text + " °C"
                End If
                If s Mod 12 = 11 Then
                    g = g & vbCrLf & " "
                End If
                s += 1
            End If
        Next


        Dim pdialog As New PrintDialog()
        pdialog.PrinterSettings = New System.Drawing.Printing.PrinterSettings()

        ' Any result other than Cancel sends the whole report string to the printer chosen in the
        ' dialog.
        If pdialog.ShowDialog(Me) <> System.Windows.Forms.DialogResult.Cancel Then
            RawPrinterHelper.SendStringToPrinter(pdialog.PrinterSettings.PrinterName, g)
        End If
    End Sub

End Class
