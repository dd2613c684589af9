' Handles the parameter window's menu commands and produces a text report of the shown values.
' Loading a .prm file copies its bytes into one of two EEPROM buffers, chosen by the chooseDevice
' list, decodes them and rebuilds the controls, while the download command fetches the same data
' through mainForm.downloadParam. The save commands run a restore routine picked by that same
' device list, set the three save flags and close the form, so the flags are what those paths
' leave behind. sendToPrinter and printToFile walk the controls of TabPage1, TabPage2 and TabPage4
' in collection order and build the same report. sendToPrinter sends it raw to a chosen printer,
' and printToFile writes it to parameters.txt and opens that file in Notepad.
Option Strict Off
Option Explicit On

Imports System.IO
Imports Microsoft.Win32

Partial Public Class frmParameters217
    Inherits System.Windows.Forms.Form

#Region "Variables Definition"
    ''' <summary>
    ''' Set to True by checkPassword together with the other show flags; of those flags, only this
    ''' one is declared in this part of the class.
    ''' </summary>
    Dim showStringParam As Boolean

    ''' <summary>
    ''' MenuItem2, MenuItem5 and MenuItem6 are enabled or disabled by the load and download handlers
    ''' depending on isDeviceConnected.
    ''' </summary>
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents dlgOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
#End Region

#Region "form events"
    ''' <summary>
    ''' Loads a parameter file. Both flags are cleared first, and downloaded is set back to True
    ''' only as the last step, so a cancelled or failed load leaves it False.
    ''' </summary>
    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Try
            parameterHoursModified = False
            downloaded = False

            Dim s As String
            Dim Dummy() As String

            Dim byteData() As Byte
            Dim i As Short

            s = ""
            ' MenuItem2 stays disabled through the load and is re-enabled further down only when a
            ' device is connected.
            MenuItem2.Enabled = False
            dlgOpen.Filter = "PRM " & LangBufferHash("strFiles") & "(*.prm)|*.prm"
            dlgOpen.FileName = ""
            dlgOpen.ShowDialog()
            s = dlgOpen.FileName
            ' A cancelled dialog leaves FileName empty, so the handler returns before any buffer
            ' is touched.
            If s = "" Then
                Exit Sub
            End If

            byteData = My.Computer.FileSystem.ReadAllBytes(s)
            ' The devices 527, 537, 547, 557 and 543k use eepromBuf527 and formatEEPROMMessage527;
            ' every other value uses eepromBuf. The number of bytes copied comes from the buffer's
            ' upper bound, not from the file. A file shorter than the buffer raises an index
            ' exception, which the Catch below handles, and extra bytes at the end of the file are
            ' ignored.
            If ((chooseDevice <> "527") And (chooseDevice <> "537") And (chooseDevice <> "547") And (chooseDevice <> "557") And (chooseDevice <> "543k")) Then
                For i = 0 To UBound(eepromBuf)
                    eepromBuf(i) = byteData(i)
                Next i
                formatEEPROMMessage()
            Else
                For i = 0 To UBound(eepromBuf527)
                    eepromBuf527(i) = byteData(i)
                Next i
                formatEEPROMMessage527()
            End If

            Dummy = s.Split(New Char() {"\"c})
            frmMain.btnWritetoDevice.Text = LangBufferHash("MenuItem3_Click_W2D_0") & Chr(13) & Chr(10)
            frmMain.btnWritetoDevice.Text &= "'" & Dummy(Dummy.Length - 1) & "'" & Chr(13) & Chr(10)
            frmMain.btnWritetoDevice.Text &= LangBufferHash("MenuItem3_Click_W2D_1")


            ' The show flags are all set before getParameters and initComponents rebuild the tabs
            ' from the decoded buffer.
            checkPassword()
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


            downloaded = True
        Catch ex As Exception
            MsgBox(LangBufferHash("paramReadFailFile") & " " & ex.Message & " " & ex.StackTrace)
            Me.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Downloads the parameters from the device through mainForm.downloadParam and then rebuilds
    ''' the tabs only if the device is still connected.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        Dim st As String
        If (chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k") Then
            st = make8BitString(Steady2)
        Else
            st = make8BitString(LED2)
        End If
        ' TabPages(0) to TabPages(4) are all indexed, so the control must hold at least five pages
        ' or an exception is thrown here.
        TabControl1.SelectedTab = TabControl1.TabPages(0)
        MenuItem2.Enabled = False
        clearTabPage(Me.TabControl1.TabPages(0))
        clearTabPage(Me.TabControl1.TabPages(1))
        clearTabPage(Me.TabControl1.TabPages(2))
        clearTabPage(Me.TabControl1.TabPages(3))
        clearTabPage(Me.TabControl1.TabPages(4))
        Me.TabControl1.SelectedTab = TabControl1.TabPages(0)

        ' A new picProgress and lblPercentage are created after the first tab is cleared, which
        ' removes its earlier controls. They are added to that tab, at a fixed position for the
        ' picture, before mainForm.downloadParam runs.
        picProgress = New PictureBox
        picProgress.Top = 319
        picProgress.Left = 221
        Me.TabControl1.TabPages(0).Controls.Add(picProgress)
        picProgress.Visible = True

        lblPercentage = New Label
        Me.TabControl1.TabPages(0).Controls.Add(lblPercentage)
        lblPercentage.Visible = True

        mainForm.downloadParam()
        MenuItem2.Enabled = False
        parameterHoursModified = False

        MenuItem5.Enabled = True
        MenuItem6.Enabled = True
        MenuItem2.Enabled = False
        checkPassword()

        frmMain.btnWritetoDevice.Text = LangBufferHash("MenuItem2_Click_W2D_0") & Chr(13) & Chr(10)
        frmMain.btnWritetoDevice.Text &= LangBufferHash("MenuItem2_Click_W2D_1") & Chr(13) & Chr(10)
        frmMain.btnWritetoDevice.Text &= LangBufferHash("MenuItem2_Click_W2D_2")
        ' On a lost connection the user is warned and the form closes without calling
        ' initComponents, so the cleared tabs are never rebuilt.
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
    ''' Saves to a file. The restore routine uses the same five-device list as loading, so the
    ''' buffer written back matches the one that was filled. The save flags are the only result left
    ''' when the form closes.
    ''' </summary>
    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        Try
            ' Here 527, 537, 547, 557 and 543k use restoreParameters527, as in WriteToDevice.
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
            MsgBox(LangBufferHash("paramWriteFailFile"))
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Works like MenuItem6_Click but sets saveAsParametersToFile instead. It has no Handles
    ''' clause, so it runs only if attached with AddHandler.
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

    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Sets all seven show flags to True with no condition; nothing is checked.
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
    ''' Builds the whole report in memory as one CRLF-separated string and sends it to a printer
    ''' only if the print dialog returns OK.
    ''' </summary>
    Private Sub sendToPrinter()
        Dim ctl As Control
        Dim cb As ComboBox

        Dim sPrintParam As String

        Dim GenParam As Integer = 0

        Dim index As Integer
        index = 0
        sPrintParam = "************************************************************"
        sPrintParam &= vbCrLf & LangBufferHash("strPrintGenParam")

        sPrintParam &= vbCrLf & "************************************************************"

        sPrintParam &= vbCrLf & vbCrLf & "************************************************************"
        sPrintParam &= vbCrLf & LangBufferHash("strPrintFactoryConfig")
        sPrintParam &= vbCrLf & "************************************************************"
        GenParam = 0
        ' Each TextBox on TabPage1 gets its label from programs, indexed by the number that
        ' ExtractNumbers takes from the control name. The line order follows the Controls
        ' collection order, not that number.
        For Each ctl In Me.TabPage1.Controls

            If ctl.GetType.ToString = "System.Windows.Forms.TextBox" Then
                GenParam = Val(ExtractNumbers(ctl.Name))
                sPrintParam &= vbCrLf & formatParameterLabel(programs(GenParam), 30) & vbTab & (ctl.Text)
            End If
        Next ctl
        GenParam = 0

        index = 0

        Dim indefParamDesc As String
        Dim indefParam As String

        indefParamDesc = ""
        indefParam = ""

        Dim strTemp2 As String
        Dim strTemp3 As String

        strTemp2 = ""
        strTemp3 = ""
        GenParam = 0

        Dim Counter As Integer
        Counter = 0
        ' GenParam counts only ComboBoxes, in collection order. Counts 0 to 47 are INDEF entries
        ' in 8 groups of 6, and every branch prints the number 83 + GenParam. For example,
        ' GenParam 13 is group 2, slot 1, which prints "96:" with indefNameList(2).
        For Each ctl In Me.TabPage2.Controls
            Counter = 0
            If ctl.GetType.ToString = "System.Windows.Forms.ComboBox" Then
                cb = ctl

                If GenParam <= 47 Then

                    If GenParam = 0 Then
                        sPrintParam &= vbCrLf & vbCrLf & "************************************************************"
                        sPrintParam &= vbCrLf & LangBufferHash("strPrintInDef")
                        sPrintParam &= vbCrLf & "************************************************************"
                    End If

                    Dim indefDescList() As String
                    Dim indefNameList() As String

                    ' Both lists are split again for every ComboBox. indefDescList needs at least
                    ' 8 entries (index 0 to 7), and indefNameList needs at least 7, because slot
                    ' indices 1 to 6 are read and entry 0 is never used.
                    indefDescList = Split(LangBufferHash("strParamIndefDesc"), ",")
                    indefNameList = Split(LangBufferHash("strParamIndef"), ",")

                    ' Only the first slot of each group prints the "INDEFn : description" header,
                    ' so the header appears once per group of six.
                    If (GenParam Mod 6 = 0) Then
                        sPrintParam &= vbCrLf & "INDEF" & (GenParam \ 6) & " : " & indefDescList((GenParam \ 6))
                        sPrintParam &= vbCrLf & formatParameterLabel(CInt(83 + ((GenParam \ 6) * 6)) & ":" & indefNameList(GenParam Mod 6 + 1), 30) & vbTab & ctl.Text
                    ElseIf (GenParam Mod 6 = 1) Then
                        sPrintParam &= vbCrLf & formatParameterLabel(CInt(83 + ((GenParam \ 6) * 6) + 1) & ":" & indefNameList(GenParam Mod 6 + 1), 30) & vbTab & ctl.Text
                    ElseIf (GenParam Mod 6 = 2) Then
                        sPrintParam &= vbCrLf & formatParameterLabel(CInt(83 + ((GenParam \ 6) * 6) + 2) & ":" & indefNameList(GenParam Mod 6 + 1), 30) & vbTab & ctl.Text
                    ElseIf (GenParam Mod 6 = 3) Then
                        sPrintParam &= vbCrLf & formatParameterLabel(CInt(83 + ((GenParam \ 6) * 6) + 3) & ":" & indefNameList(GenParam Mod 6 + 1), 30) & vbTab & ctl.Text
                    ElseIf (GenParam Mod 6 = 4) Then
                        sPrintParam &= vbCrLf & formatParameterLabel(CInt(83 + ((GenParam \ 6) * 6) + 4) & ":" & indefNameList(GenParam Mod 6 + 1), 30) & vbTab & ctl.Text
                    ElseIf (GenParam Mod 6 = 5) Then
                        sPrintParam &= vbCrLf & formatParameterLabel(CInt(83 + ((GenParam \ 6) * 6) + 5) & ":" & indefNameList(GenParam Mod 6 + 1), 30) & vbTab & ctl.Text
                    End If
                Else
                    ' Every ComboBox from count 48 onward is a RELDEF line numbered 17 + GenParam.
                    ' For example, count 48 prints "65: RELDEF0" and count 50 prints "67:
                    ' RELDEF2".
                    If GenParam = 48 Then
                        sPrintParam &= vbCrLf & vbCrLf & "************************************************************"
                        sPrintParam &= vbCrLf & LangBufferHash("strPrintRelDef")
                        sPrintParam &= vbCrLf & "************************************************************"
                    End If
                    sPrintParam &= vbCrLf & formatParameterLabel(CInt(17 + GenParam) & ": RELDEF" & (GenParam - 48), 30) & vbTab & ctl.Text
                End If
                GenParam = GenParam + 1
            End If
        Next ctl

        sPrintParam &= vbCrLf & vbCrLf & "************************************************************"
        sPrintParam &= vbCrLf & LangBufferHash("strPrintSensor")
        sPrintParam &= vbCrLf & "************************************************************"
        GenParam = 0
        ' Sensor TextBoxes come in pairs: counts 0 to 11 form the oil pressure table and 12 to 23
        ' the coolant temperature table, each introduced by a localized header. Parameter numbers
        ' are 131 + count, so count 13 is 144, a coolant value.
        For Each ctl In Me.TabPage4.Controls
            If ctl.GetType.ToString = "System.Windows.Forms.TextBox" Then
                If GenParam = 0 Then
                    sPrintParam += vbCrLf & formatParameterLabel(LangBufferHash("strOilPress"), 25, " "c)
                End If
                If GenParam = 12 Then
                    sPrintParam += vbCrLf & formatParameterLabel(LangBufferHash("strCoolantTemp"), 25, " "c)
                End If

                ' Even counts are resistance points in ohms, and odd counts are the matching bar
                ' or °C value. An odd count of 24 or more matches neither branch and prints
                ' nothing.
                If ((GenParam Mod 2) = 0) Then
                    ' The resistance label here is read through LocRM.GetString, while printToFile
                    ' reads it from LangBufferHash.
                    sPrintParam += vbCrLf & formatParameterLabel(CStr(131 + GenParam) & ":" & LocRM.GetString("lblResValue"), 30) & vbTab & ctl.Text & " ohm"
                ElseIf (GenParam < 12) Then
                    sPrintParam += vbCrLf & formatParameterLabel(CStr(131 + GenParam) & ":" & LangBufferHash("lblOilPress"), 30) & vbTab & ctl.Text & " bar"
                ElseIf (GenParam < 24) Then
                    sPrintParam += vbCrLf & formatParameterLabel(CStr(131 + GenParam) & ":" & LangBufferHash("lblCoolantTemp"), 30) & vbTab & ctl.Text & " °C"
                End If

                ' A blank line follows counts 11 and 23, closing each 12-entry table.
                If (GenParam Mod 12 = 11) Then
                    sPrintParam += vbCrLf & " "
                End If
                GenParam = GenParam + 1
            End If

        Next ctl


        'Send the string to Printer
        Dim pdialog As PrintDialog = New PrintDialog
        ' The report is handed over as raw text to the selected printer's name through
        ' RawPrinterHelper.SendStringToPrinter.
        pdialog.PrinterSettings = New Printing.PrinterSettings
        If pdialog.ShowDialog(Me) = DialogResult.OK Then
            RawPrinterHelper.SendStringToPrinter(pdialog.PrinterSettings.PrinterName, sPrintParam)
        End If

    End Sub
    ''' <summary>
    ''' Writes the same report as sendToPrinter to parameters.txt in the current working directory.
    ''' The file is deleted and created again on each call, so the previous report is replaced.
    ''' </summary>
    Private Sub printToFile()
        Dim ctl As Control
        Dim cb As ComboBox
        Dim GenParam As String, IndefParamText As String
        'Delete File, if existed
        If IO.File.Exists("parameters.txt") Then
            IO.File.Delete("parameters.txt")
        End If

        'Create file parameters.txt
        Dim fstream As FileStream = IO.File.Create("parameters.txt")

        Dim pGen As Integer, index2 As Integer
        Dim sw As StreamWriter = New StreamWriter(fstream)
        sw.WriteLine("************************************************************")
        sw.WriteLine(LangBufferHash("strPrintGenParam"))
        sw.WriteLine("************************************************************")

        sw.WriteLine(vbCrLf & "************************************************************")
        sw.WriteLine(LangBufferHash("strPrintFactoryConfig"))
        sw.WriteLine("************************************************************")
        'Write General parameters
        pGen = 0
        ' Same label lookup as in sendToPrinter: programs is indexed by the number that
        ' ExtractNumbers takes from the TextBox name.
        For Each ctl In Me.TabPage1.Controls
            If ctl.GetType.ToString = "System.Windows.Forms.TextBox" Then
                pGen = Val(ExtractNumbers(ctl.Name))
                sw.WriteLine(formatParameterLabel(programs(pGen), 30) & vbTab & (ctl.Text))
            End If
        Next ctl

        pGen = 0
        index2 = 0
        Dim RS232ParamDesc As String
        Dim indefParamDesc As String
        Dim indefParam As String
        Dim strTemp As String

        GenParam = ""
        RS232ParamDesc = ""
        IndefParamText = ""
        indefParamDesc = ""
        indefParam = ""
        strTemp = ""

        Dim i As Integer
        i = 0

        pGen = 0
        index2 = 0
        ' pGen counts ComboBoxes only. Counts 0 to 47 become INDEF lines numbered 83 + pGen, and
        ' later counts become RELDEF lines numbered 17 + pGen, exactly as in sendToPrinter.
        For Each ctl In Me.TabPage2.Controls
            index2 = 0
            If ctl.GetType.ToString = "System.Windows.Forms.ComboBox" Then
                cb = ctl
                'write INDEF parameters
                If pGen <= 47 Then
                    If pGen = 0 Then
                        sw.WriteLine(vbCrLf & "************************************************************")
                        sw.WriteLine(LangBufferHash("strPrintInDef"))
                        sw.WriteLine("************************************************************")
                    End If

                    Dim strTemp2() As String
                    Dim strTemp3() As String

                    ' Both localized lists are split again for each ComboBox, with the same
                    ' minimum lengths as in sendToPrinter: 8 descriptions and 7 names.
                    strTemp2 = Split(LangBufferHash("strParamIndefDesc"), ",")
                    strTemp3 = Split(LangBufferHash("strParamIndef"), ",")

                    If (pGen Mod 6 = 0) Then
                        sw.WriteLine("INDEF" & (pGen \ 6) & " : " & strTemp2(pGen \ 6))
                        sw.WriteLine(formatParameterLabel(CInt(83 + ((pGen \ 6) * 6)) & ":" & strTemp3((pGen Mod 6) + 1), 30) & vbTab & (ctl.Text))
                    ElseIf (pGen Mod 6 = 1) Then
                        sw.WriteLine(formatParameterLabel(CInt(83 + ((pGen \ 6) * 6) + 1) & ":" & strTemp3((pGen Mod 6) + 1), 30) & vbTab & (ctl.Text))
                    ElseIf (pGen Mod 6 = 2) Then
                        sw.WriteLine(formatParameterLabel(CInt(83 + ((pGen \ 6) * 6) + 2) & ":" & strTemp3((pGen Mod 6) + 1), 30) & vbTab & (ctl.Text))
                    ElseIf (pGen Mod 6 = 3) Then
                        sw.WriteLine(formatParameterLabel(CInt(83 + ((pGen \ 6) * 6) + 3) & ":" & strTemp3((pGen Mod 6) + 1), 30) & vbTab & (ctl.Text))
                    ElseIf (pGen Mod 6 = 4) Then
                        sw.WriteLine(formatParameterLabel(CInt(83 + ((pGen \ 6) * 6) + 4) & ":" & strTemp3((pGen Mod 6) + 1), 30) & vbTab & (ctl.Text))
                    ElseIf (pGen Mod 6 = 5) Then
                        sw.WriteLine(formatParameterLabel(CInt(83 + ((pGen \ 6) * 6) + 5) & ":" & strTemp3((pGen Mod 6) + 1), 30) & vbTab & (ctl.Text))
                    End If
                Else
                    ' The RELDEF header is written only once, when the count first reaches 48.
                    If pGen = 48 Then
                        sw.WriteLine(vbCrLf & "************************************************************")
                        sw.WriteLine(LangBufferHash("strPrintRelDef"))
                        sw.WriteLine("************************************************************")
                    End If
                    sw.WriteLine(formatParameterLabel(CInt(17 + pGen) & ": RELDEF" & (pGen - 48), 30) & vbTab & (ctl.Text))

                End If

                pGen = pGen + 1
            End If
        Next ctl

        sw.WriteLine(vbCrLf & "************************************************************")
        sw.WriteLine(LangBufferHash("strPrintSensor"))
        sw.WriteLine("************************************************************")
        pGen = 0
        ' Sensor rows follow the same pairing as in sendToPrinter: even counts are ohm values, odd
        ' counts are bar up to 11 and °C up to 23, and a blank line follows each 12-entry table.
        For Each ctl In Me.TabPage4.Controls
            If ctl.GetType.ToString = "System.Windows.Forms.TextBox" Then
                If pGen = 0 Then
                    sw.WriteLine(formatParameterLabel(LangBufferHash("strOilPress"), 25, " "c))
                End If
                If pGen = 12 Then
                    sw.WriteLine(formatParameterLabel(LangBufferHash("strCoolantTemp"), 25, " "c))
                End If

                If ((pGen Mod 2) = 0) Then
                    sw.WriteLine(formatParameterLabel(CStr(131 + pGen) & ":" & LangBufferHash("lblResValue"), 30) & vbTab & ctl.Text & " ohm")
                ElseIf (pGen < 12) Then
                    sw.WriteLine(formatParameterLabel(CStr(131 + pGen) & ":" & LangBufferHash("lblOilPress"), 30) & vbTab & ctl.Text & " bar")
                ElseIf (pGen < 24) Then
                    sw.WriteLine(formatParameterLabel(CStr(131 + pGen) & ":" & LangBufferHash("lblCoolantTemp"), 30) & vbTab & ctl.Text & " °C")
                End If

                If (pGen Mod 12 = 11) Then
                    sw.WriteLine(" ")
                End If
                pGen = pGen + 1
            End If

        Next ctl
        ' The writer is closed before the message and Notepad so that its buffered text is written
        ' to the file first. Closing it also closes fstream, so the second Close has no further
        ' effect.
        sw.Close()
        fstream.Close()
        MsgBox(LangBufferHash("strParamFileCreated"))

        'Open File using note pad
        If IO.File.Exists("parameters.txt") Then
            ' The full path is wrapped in quotes so that a path with spaces stays one argument,
            ' and style 1 opens Notepad in a normal, focused window.
            Shell("notepad.exe """ & IO.Path.GetFullPath("parameters.txt") & """", 1)
        End If
    End Sub
#End Region


End Class
