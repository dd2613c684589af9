' Menu handlers for the parameter form: loading a .prm file, downloading from the device, closing
' with save flags set, cancelling, and writing the parameter tabs out as text. A loaded file's
' bytes go into eepromBuf or eepromBuf527, chosen by chooseDevice. The matching format routine
' runs next, then getParameters and initComponents, and only then is downloaded set True. The
' handlers share the downloaded, parameterHoursModified, show and save flags and the MenuItem2/5/6
' enabled states. sendToPrinter and printToFile build the same report by walking TabPage1,
' TabPage2 and TabPage4 in control-collection order, so that order decides every printed parameter
' number.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class frmParameters517J
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Set True by checkPassword and cleared by MenuItem8_Click, together with the other show
	''' flags.
	''' </summary>
	Private showStringParam As Boolean
    Private showWeeklySchedule As Boolean
	Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
	Friend WithEvents dlgOpen As System.Windows.Forms.OpenFileDialog
	Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
	Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
	Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
	Friend WithEvents TabPage4 As System.Windows.Forms.TabPage

	''' <summary>
	''' Loads a .prm file chosen by the user into the EEPROM buffer for the current device family,
	''' then rebuilds the form from it.
	''' </summary>
	Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
		Dim tab As String
		Dim strName() As String
		Dim CNo As Short
		Dim byteArray() As Byte
		Try
			 parameterHoursModified = False
            ' The previous downloaded value is kept so a cancelled dialog can restore it;
            ' downloaded becomes True again only after the whole load succeeds.
            Dim prevDownloaded As Boolean = downloaded
            downloaded = False
            tab = ""

            ' MenuItem2 is disabled while the dialog is open, and its old state is kept for the
            ' cancel path.
            Dim prevMenu2Enabled As Boolean = MenuItem2.Enabled
            MenuItem2.Enabled = False
            dlgOpen.Filter = "PRM " & LangugaeManagment.LangBufferHash("strFiles") & "(*.prm)|*.prm"
            dlgOpen.FileName = ""

            dlgOpen.ShowDialog()
            tab = dlgOpen.FileName

            ' The dialog leaves FileName empty when cancelled, so nothing is read and the
            ' flags above are put back.
            If tab = "" Then
                downloaded = prevDownloaded
                MenuItem2.Enabled = prevMenu2Enabled
                Exit Sub
            End If
            ' The file is read whole, but only the first UBound+1 bytes are copied, so any extra
            ' bytes are ignored. A file shorter than the buffer makes the copy throw, which lands
            ' in the Catch and closes the form.
            byteArray = My.Computer.FileSystem.ReadAllBytes(tab)
            ' The five codes 527, 537, 547, 557 and 543k use eepromBuf527 and its formatter; any
            ' other chooseDevice value uses eepromBuf.
            If chooseDevice <> "527" And chooseDevice <> "537" And chooseDevice <> "547" And chooseDevice <> "557" And chooseDevice <> "543k" Then
                For CNo = 0 To UBound(eepromBuf)
                    eepromBuf(CNo) = byteArray(CNo)
                Next CNo
                formatEEPROMMessage()
            Else
                For CNo = 0 To UBound(eepromBuf527)
                    eepromBuf527(CNo) = byteArray(CNo)
                Next CNo
                formatEEPROMMessage527()
            End If
            strName = tab.Split("\"c)
            frmMain.btnWritetoDevice.Text = LangugaeManagment.LangBufferHash("MenuItem3_Click_W2D_0") & vbNewLine
            frmMain.btnWritetoDevice.Text &= "'" & strName(strName.Length - 1) & "'" & vbNewLine
            frmMain.btnWritetoDevice.Text &= LangugaeManagment.LangBufferHash("MenuItem3_Click_W2D_1")

            ' Turns on all seven show flags before the tabs are rebuilt.
            checkPassword()

            ' Reading and writing the device stay enabled only while a device is connected;
            ' MenuItem6 is enabled either way because it works from the loaded buffer.
            If isDeviceConnected Then
                MenuItem5.Enabled = True
                MenuItem2.Enabled = True
            Else
                MenuItem5.Enabled = False
                MenuItem2.Enabled = False
            End If
            MenuItem6.Enabled = True

            ' Order matters: getParameters, then initComponents, then downloaded = True, so a
            ' failure in either call leaves downloaded False.
            getParameters()
            initComponents()
            downloaded = True

        Catch ErrObj As Exception
            ' Any failure, including a short file, shows the message with the stack trace and
            ' closes the form.
            MsgBox(LangugaeManagment.LangBufferHash("paramReadFailFile") & " " & ErrObj.Message & " " & ErrObj.StackTrace)
            Me.Close()
        End Try
	End Sub

	''' <summary>
	''' Clears all tabs, adds fresh progress controls to the first tab and asks mainForm to download
	''' the parameters from the device.
	''' </summary>
	Private Sub MenuItem2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
		Dim selText As String
		If chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k" Then
			selText = make8BitString(Steady2)
		Else
			selText = make8BitString(LED2)
		End If

		' Five tab pages (indices 0 to 4) are cleared, so TabControl1 must hold at least five
		' pages.
		TabControl1.SelectedTab = TabControl1.TabPages(0)
		clearTabPage(TabControl1.TabPages(0))
		clearTabPage(TabControl1.TabPages(1))
        clearTabPage(TabControl1.TabPages(2))
		clearTabPage(TabControl1.TabPages(3))
        clearTabPage(TabControl1.TabPages(4))

		TabControl1.SelectedTab = TabControl1.TabPages(0)
		' A new PictureBox and Label are created and added to the first tab on every call;
		' picProgress is hidden again at the end.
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

		' After the download, MenuItem5 and MenuItem6 are enabled, and MenuItem2's final state
		' depends on the connection check below.
		parameterHoursModified = False
		MenuItem5.Enabled = True
		MenuItem6.Enabled = True
		MenuItem2.Enabled = False

        checkPassword()
		frmMain.btnWritetoDevice.Text = LangugaeManagment.LangBufferHash("MenuItem2_Click_W2D_0") & vbNewLine
		frmMain.btnWritetoDevice.Text &= LangugaeManagment.LangBufferHash("MenuItem2_Click_W2D_1") & _
		vbNewLine

		frmMain.btnWritetoDevice.Text &= LangugaeManagment.LangBufferHash("MenuItem2_Click_W2D_2")
		' With no device connected, the user is warned and the form closes. The picProgress line
		' after End If still runs on that path.
		If isDeviceConnected Then
			MenuItem2.Enabled = True
			initComponents()
		Else
			MenuItem2.Enabled = False
            MsgBox(LangugaeManagment.LangBufferHash("errNotConnected"), MsgBoxStyle.Exclamation)
			Me.Close()
		End If
        picProgress.Visible = False
    End Sub

	''' <summary>
	''' Restores parameters with the routine for the device family, then sets only
	''' saveParametersToFile of the three save flags and closes the form.
	''' </summary>
	Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
		Try
			' The same five device codes as in MenuItem3_Click choose the 527 routine; every other
			' code uses restoreParameters307.
			If chooseDevice = "527" Or chooseDevice = "537" Or chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k" Then
				Call restoreParameters527()
			Else
				Call restoreParameters307()
			End If
			saveParametersToDevice = False
			saveParametersToFile = True
			saveAsParametersToFile = False

			Me.Close()
		Catch ErrObj As Exception
            MsgBox(LangugaeManagment.LangBufferHash("paramWriteFailFile"))
			Me.Close()
		End Try
	End Sub

	''' <summary>
	''' Has no Handles clause. Otherwise it matches MenuItem6_Click, except that
	''' saveAsParametersToFile is the only save flag set True.
	''' </summary>
	Private Sub MenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
		Try
			If chooseDevice = "527" Or chooseDevice = "537" Or chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k" Then
				Call restoreParameters527()
			Else
				Call restoreParameters307()
			End If
			saveParametersToDevice = False
			saveParametersToFile = False
			saveAsParametersToFile = True

			Me.Close()
		Catch ErrObj As Exception
            MsgBox(LangugaeManagment.LangBufferHash("paramWriteFailFile"))
			Me.Close()
		End Try
	End Sub

	''' <summary>
	''' Cancels: clears every show flag, resets mainForm's download counter, sent flag, progress bar
	''' and serial-port warning count, and closes the form.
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
        ' downloaded is set True here even though nothing was loaded.
        downloaded = True

        mainForm.message_sent = False

        mainForm.ProgressBar1.Value = 0
		mainForm.cntSerialportwarn = 0

        Me.Close()
    End Sub

    ''' <summary>
    ''' Sets all seven show flags to True with no condition and no password check.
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
    ''' Builds the whole report as one string with section banners and sends it raw to a printer the
    ''' user picks.
    ''' </summary>
    Private Sub sendToPrinter()
		Dim obj As Control
		Dim cboObj As ComboBox
		Dim strTemp As String
		Dim val1 As String
		Dim val2 As String
		Dim CNo As Integer
		CNo = 0

		Dim X As Integer 'Temp Integer to secure current controls index
        Dim Y As Integer 'Temp Integer to secure current controls index
		Dim toPrint As String
        toPrint = "************************************************************"
        toPrint &= vbNewLine & LangugaeManagment.LangBufferHash("strPrintGenParam")
        toPrint &= vbNewLine & "************************************************************"
        toPrint &= vbNewLine & vbNewLine & "************************************************************"
        toPrint &= vbNewLine & LangugaeManagment.LangBufferHash("strPrintFactoryConfig")
        toPrint &= vbNewLine & "************************************************************"

		CNo = 0
        ' Only TextBoxes count. The number taken from each control's name through
        ' modFunctions.ExtractNumbers and Val indexes programs for the label, e.g. a box named
        ' with 12 prints programs(12).
        For Each obj In TabPage1.Controls
            If obj.GetType.ToString = "System.Windows.Forms.TextBox" Then
                X = Val(modFunctions.ExtractNumbers(obj.Name))
                toPrint &= vbNewLine & formatParameterLabel(programs(X), 30) & vbTab & obj.Text
            End If
        Next
		CNo = 0

        X = 0
        Y = 0
        val1 = ""
        strTemp = ""
        val2 = ""
        CNo = 0
        ' CNo counts only ComboBoxes. The first 48 (CNo 0 to 47) are printed as eight INDEF groups
        ' of six, and every later one as a RELDEF entry.
        For Each obj In TabPage2.Controls
			Y = 0
            If obj.GetType.ToString = "System.Windows.Forms.ComboBox" Then
                cboObj = obj
                If CNo <= 47 Then
                    If CNo = 0 Then
                        toPrint &= vbNewLine & vbNewLine & "************************************************************"
                        toPrint &= vbNewLine & LangugaeManagment.LangBufferHash("strPrintInDef")
                        toPrint &= vbNewLine & "************************************************************"
                    End If
                    ' Both language strings are split on commas for each combo. strArr is indexed
                    ' by group number and strArr2 by position+1, so element 0 of strArr2 is never
                    ' used here.
                    Dim strArr() As String = Split(LangugaeManagment.LangBufferHash("strParamIndefDesc"), ",")
                    Dim strArr2() As String = Split(LangugaeManagment.LangBufferHash("strParamIndef"), ",")
                    ' The six branches differ only in the offset, which equals CNo Mod 6, so each
                    ' parameter number is 83+CNo. E.g. CNo=13 is group 2, position 1, giving "96:"
                    ' with label strArr2(2); CNo=12 first prints the header "INDEF2 : " &
                    ' strArr(2).
                    If CNo Mod 6 = 0 Then
                        toPrint &= vbNewLine & "INDEF" & CStr(CNo \ 6) & " : " & strArr(CNo \ 6)
                        toPrint &= vbNewLine & formatParameterLabel(83 + (CNo \ 6) * 6 & ":" & strArr2(CNo Mod 6 + 1), 30) & vbTab & cboObj.Text
                    ElseIf CNo Mod 6 = 1 Then
                        toPrint &= vbNewLine & formatParameterLabel(83 + (CNo \ 6) * 6 + 1 & ":" & strArr2(CNo Mod 6 + 1), 30) & vbTab & cboObj.Text
                    ElseIf CNo Mod 6 = 2 Then
                        toPrint &= vbNewLine & formatParameterLabel(83 + (CNo \ 6) * 6 + 2 & ":" & strArr2(CNo Mod 6 + 1), 30) & vbTab & cboObj.Text
                    ElseIf CNo Mod 6 = 3 Then
                        toPrint &= vbNewLine & formatParameterLabel(83 + (CNo \ 6) * 6 + 3 & ":" & strArr2(CNo Mod 6 + 1), 30) & vbTab & cboObj.Text
                    ElseIf CNo Mod 6 = 4 Then
                        toPrint &= vbNewLine & formatParameterLabel(83 + (CNo \ 6) * 6 + 4 & ":" & strArr2(CNo Mod 6 + 1), 30) & vbTab & cboObj.Text
                    ElseIf CNo Mod 6 = 5 Then
                        toPrint &= vbNewLine & formatParameterLabel(83 + (CNo \ 6) * 6 + 5 & ":" & strArr2(CNo Mod 6 + 1), 30) & vbTab & cboObj.Text
                    End If
                Else
                    If CNo = 48 Then
						toPrint &= vbNewLine & vbNewLine & "************************************************************"
                        toPrint &= vbNewLine & LangugaeManagment.LangBufferHash("strPrintRelDef")
						toPrint &= vbNewLine & "************************************************************"
					End If
                    ' Arithmetic binds tighter than &, so CNo-48 is computed before it is joined.
                    ' CNo=48 prints "65: RELDEF0", and CNo=50 prints "67: RELDEF2".
                    toPrint &= vbNewLine & formatParameterLabel((CNo + 17) & ": RELDEF" & CNo - 48, 30) & vbTab & cboObj.Text
                End If
                CNo = CNo + 1
            End If
        Next
        toPrint &= vbNewLine & vbNewLine & "************************************************************"
        toPrint &= vbNewLine & LangugaeManagment.LangBufferHash("strPrintSensor")
		toPrint &= vbNewLine & "************************************************************"
		CNo = 0
		' Sensor TextBoxes alternate resistance and value, numbered 131+CNo. CNo 0 to 11 are oil
		' pressure in bar, and 12 to 23 are coolant temperature in °C. E.g. CNo=13 prints "144:"
		' with the coolant label and °C.
		For Each obj In TabPage4.Controls
			If obj.GetType.ToString = "System.Windows.Forms.TextBox" Then
                If CNo = 0 Then
                    toPrint = toPrint & vbNewLine & formatParameterLabel(LangugaeManagment.LangBufferHash("strOilPress"), 25, " ")
                End If
                If CNo = 12 Then
                    toPrint = toPrint & vbNewLine & formatParameterLabel(LangugaeManagment.LangBufferHash("strCoolantTemp"), 25, " ")
                End If
                ' Even positions always print as ohm. Odd positions from 24 upward match neither
                ' branch and print nothing.
                If CNo Mod 2 = 0 Then
                    toPrint &= vbNewLine & formatParameterLabel((131 + CNo) & ":" & LangugaeManagment.LangBufferHash("lblResValue"), 30) & vbTab & obj.Text & " ohm"
                ElseIf CNo < 12 Then
                    toPrint &= vbNewLine & formatParameterLabel((131 + CNo) & ":" & LangugaeManagment.LangBufferHash("lblOilPress"), 30) & vbTab & obj.Text & " bar"
                ElseIf CNo < 24 Then
                    toPrint &= vbNewLine & formatParameterLabel((131 + CNo) & ":" & LangugaeManagment.LangBufferHash("lblCoolantTemp"), 30) & vbTab & obj.Text & " °C"
                End If
                ' Adds a spacer line after positions 11 and 23, closing each block of twelve.
                If CNo Mod 12 = 11 Then
                    toPrint &= vbNewLine & " "
                End If
                CNo = CNo + 1
            End If
        Next

        ' A fresh PrinterSettings is given to the dialog, and the text is sent only when the user
        ' confirms with OK.
        Dim PrintDialog1 As New PrintDialog
        PrintDialog1.PrinterSettings = New System.Drawing.Printing.PrinterSettings

        If PrintDialog1.ShowDialog(Me) = DialogResult.OK Then
            RawPrinterHelper.SendStringToPrinter(PrintDialog1.PrinterSettings.PrinterName, toPrint)
        End If
    End Sub

    ''' <summary>
    ''' Writes the same report as sendToPrinter to parameters.txt in the current working directory,
    ''' then opens it in Notepad.
    ''' </summary>
    Private Sub printToFile()

        ' Any earlier report is deleted first, so the file holds only this run's output.
        If System.IO.File.Exists("parameters.txt") = True Then
            System.IO.File.Delete("parameters.txt")
        End If
        Dim obj As Control
        Dim cboObj As ComboBox
        Dim tab As String
        Dim val1 As String
        Dim val2 As String
        Dim fs As System.IO.FileStream
        Dim CNo As Integer
        Dim writer As System.IO.StreamWriter
        fs = System.IO.File.Create("parameters.txt")
        writer = New System.IO.StreamWriter(fs)

        writer.WriteLine("************************************************************")
        writer.WriteLine(LangugaeManagment.LangBufferHash("strPrintGenParam"))
        writer.WriteLine("************************************************************")


        writer.WriteLine(vbNewLine & "************************************************************")
        writer.WriteLine(LangugaeManagment.LangBufferHash("strPrintFactoryConfig"))
        writer.WriteLine("************************************************************")
        Dim X As Integer 'Temp Integer to secure current controls index
        Dim Y As Integer 'Temp Integer to secure current controls index
        CNo = 0
        For Each obj In TabPage1.Controls
            If obj.GetType.ToString = "System.Windows.Forms.TextBox" Then
                X = Val(modFunctions.ExtractNumbers(obj.Name))
                writer.WriteLine(formatParameterLabel(programs(X), 30) & vbTab & obj.Text)
            End If
        Next
        CNo = 0

        X = 0
        Y = 0
        val1 = ""
        tab = ""
        val2 = ""
        CNo = 0
        For Each obj In TabPage2.Controls
            Y = 0

            If obj.GetType.ToString = "System.Windows.Forms.ComboBox" Then
                cboObj = obj
                If CNo <= 47 Then
                    If CNo = 0 Then
                        ' The vbNewLine prefix gives the blank line that sendToPrinter gets from
                        ' its doubled vbNewLine.
                        writer.WriteLine(vbNewLine & "************************************************************")
                        writer.WriteLine(LangugaeManagment.LangBufferHash("strPrintInDef"))
                        writer.WriteLine("************************************************************")
                    End If
                    Dim strArr() As String = Split(LangugaeManagment.LangBufferHash("strParamIndefDesc"), ",")
                    Dim strArr2() As String = Split(LangugaeManagment.LangBufferHash("strParamIndef"), ",")
                    If CNo Mod 6 = 0 Then
                        writer.WriteLine("INDEF" & CStr(CNo \ 6) & " : " & strArr(CNo \ 6))
                        writer.WriteLine(formatParameterLabel(83 + (CNo \ 6) * 6 & ":" & strArr2(CNo Mod 6 + 1), 30) & vbTab & cboObj.Text)
                    ElseIf CNo Mod 6 = 1 Then
                        writer.WriteLine(formatParameterLabel(83 + (CNo \ 6) * 6 + 1 & ":" & strArr2(CNo Mod 6 + 1), 30) & vbTab & cboObj.Text)
                    ElseIf CNo Mod 6 = 2 Then
                        writer.WriteLine(formatParameterLabel(83 + (CNo \ 6) * 6 + 2 & ":" & strArr2(CNo Mod 6 + 1), 30) & vbTab & cboObj.Text)
                    ElseIf CNo Mod 6 = 3 Then
                        writer.WriteLine(formatParameterLabel(83 + (CNo \ 6) * 6 + 3 & ":" & strArr2(CNo Mod 6 + 1), 30) & vbTab & cboObj.Text)

                    ElseIf CNo Mod 6 = 4 Then
                        writer.WriteLine(formatParameterLabel(83 + (CNo \ 6) * 6 + 4 & ":" & strArr2(CNo Mod 6 + 1), 30) & vbTab & cboObj.Text)
                    ElseIf CNo Mod 6 = 5 Then
                        writer.WriteLine(formatParameterLabel(83 + (CNo \ 6) * 6 + 5 & ":" & strArr2(CNo Mod 6 + 1), 30) & vbTab & cboObj.Text)
                    End If

                Else
                    If CNo = 48 Then
                        writer.WriteLine(vbNewLine & "************************************************************")
                        writer.WriteLine(LangugaeManagment.LangBufferHash("strPrintRelDef"))
                        writer.WriteLine("************************************************************")
                    End If
                    ' Same numbering as the printed report: CNo+17 and RELDEF CNo-48, e.g. CNo=49
                    ' gives "66: RELDEF1".
                    writer.WriteLine(formatParameterLabel((CNo + 17) & ": RELDEF" & CNo - 48, 30) & vbTab & cboObj.Text)
                End If
                CNo = CNo + 1
            End If
        Next
        writer.WriteLine(vbNewLine & "************************************************************")
        writer.WriteLine(LangugaeManagment.LangBufferHash("strPrintSensor"))
        writer.WriteLine("************************************************************")
        CNo = 0
        For Each obj In TabPage4.Controls

            If obj.GetType.ToString = "System.Windows.Forms.TextBox" Then
                If CNo = 0 Then
                    writer.WriteLine(formatParameterLabel(LangugaeManagment.LangBufferHash("strOilPress"), 25, " "))
                End If
                If CNo = 12 Then
                    writer.WriteLine(formatParameterLabel(LangugaeManagment.LangBufferHash("strCoolantTemp"), 25, " "))
                End If
                ' The same even/odd and 12-box split as in sendToPrinter, so both outputs number
                ' sensor entries 131+CNo.
                If CNo Mod 2 = 0 Then
                    writer.WriteLine(formatParameterLabel((131 + CNo) & ":" & LangugaeManagment.LangBufferHash("lblResValue"), 30) & vbTab & obj.Text & " ohm")
                ElseIf CNo < 12 Then
                    writer.WriteLine(formatParameterLabel((131 + CNo) & ":" & LangugaeManagment.LangBufferHash("lblOilPress"), 30) & vbTab & obj.Text & " bar")
                ElseIf CNo < 24 Then
                    writer.WriteLine(formatParameterLabel((131 + CNo) & ":" & LangugaeManagment.LangBufferHash("lblCoolantTemp"), 30) & vbTab & obj.Text & " °C")
                End If
                If CNo Mod 12 = 11 Then
                    writer.WriteLine(" ")
                End If
                CNo = CNo + 1
            End If
        Next

        ' Closing the writer flushes its buffered text to the file before the message box and
        ' Notepad see it.
        writer.Close()
        fs.Close()
        MsgBox(LangugaeManagment.LangBufferHash("strParamFileCreated"))
        If System.IO.File.Exists("parameters.txt") = True Then
            ' The full path is quoted so a working directory with spaces still opens; Shell does
            ' not wait for Notepad to exit.
            Shell("notepad.exe """ & System.IO.Path.GetFullPath("parameters.txt") & """", AppWinStyle.NormalFocus, False)
        End If
    End Sub

End Class
