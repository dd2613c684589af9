' Lets the user pick a controller model from a device tree, plus a serial port and a GSM port, and
' keeps the options in settings.ini next to the executable. On load, captions come from the
' language table and every serial port on the machine is listed in both port combos.
' getProgramParameters then copies settings.ini into the controls and opens a log file, trimming
' it once it grows past a share of maxDataSize. Saving maps the model to global device flags
' through setDevice, rejects placeholder entries, writes the controls back through
' updateProgramParameters and updates mainForm. The log writer opened on load is closed again in
' FormClosing.
Imports System.IO
Imports System.IO.Ports
Public Class frmSettings

    Dim itemDataLanguages As Mylist
    Dim itemDataPort As Mylist

#Region "LangBufferHash Filling Function"
    ''' <summary>
    ''' Sets every caption from a key equal to the control's own name. If loading SystemLang.xml
    ''' fails, only a message box is shown and the lookups below still run against whatever the
    ''' table already holds.
    ''' </summary>
    Private Sub Load_Language_Data()
        Try
            LangugaeManagment.LoadLangData(Application.StartupPath + "\SystemLang.xml")
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

        Me.cmdSave.Text = LangBufferHash("cmdSave")
        Me.grpInit.Text = LangBufferHash("grpInit")
        Me.chkAudibleWarning.Text = LangBufferHash("chkAudibleWarning")
        Me.chkAutoAdjust.Text = LangBufferHash("chkAutoAdjust")
        Me.cmdBrowse.Text = LangBufferHash("cmdBrowse")
        Me.chkGSM.Text = LangBufferHash("chkGSM")
        Me.chkGSMnone.Text = LangBufferHash("chkGSMnone")
        Me.chkSameGSM.Text = LangBufferHash("chkSameGSM")
        Me.chkWakeUp.Text = LangBufferHash("chkWakeUp")
        Me.GroupBox1.Text = LangBufferHash("GroupBox1")
        Me.Label1.Text = LangBufferHash("Label1")
        Me.Label2.Text = LangBufferHash("Label2")
        Me.Label3.Text = LangBufferHash("Label3")
        Me.Label4.Text = LangBufferHash("Label4")
        Me.lblComPort.Text = LangBufferHash("lblComPort")
        Me.lblLanguage.Text = LangBufferHash("lblLanguage")
        Me.lblMaxDataSize.Text = LangBufferHash("lblMaxDataSize")
        Me.lblSoundFile.Text = LangBufferHash("lblSoundFile")
        ' Besides the captions, the table's "Language" entry is copied into the global language,
        ' and updateProgramParameters later writes it to settings.ini.
        language = LangBufferHash("Language")
    End Sub
#End Region

    ''' <summary>
    ''' Releases the log writer opened by getProgramParameters and clears OpenLog, so the next time
    ''' the form loads the file is opened again instead of reusing a closed writer.
    ''' </summary>
    Private Sub frmSettings_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If Not sLog Is Nothing Then
            sLog.Close()
            sLog = Nothing
            fsLog = Nothing
            OpenLog = False
        End If
    End Sub

    ''' <summary>
    ''' Captions must be set first, because later steps such as the title and getProgramParameters'
    ''' messages read the same tables.
    ''' </summary>
    Private Sub frmSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Load_Language_Data()
        Me.Icon = New Icon(Application.StartupPath + "\genseticonNNnn.ico")
        Me.cmdSave.BackgroundImage = New Bitmap(Application.StartupPath + "/save_40.png")
        Me.cmdClose.BackgroundImage = New Bitmap(Application.StartupPath + "/close_50.png")
        ' Once a valid device has been saved in this session (isSettingOK), the language list is
        ' locked on later openings.
        If isSettingOK Then
            Me.cmbLanguages.Enabled = False
        End If
        Me.ShowInTaskbar = True
        Me.lblSoundFile.Visible = False
        Me.txtSoundFile.Visible = False
        Me.cmdBrowse.Visible = False
        Me.chkWakeUp.Visible = False
        Me.txtMaxDataSize.Visible = False
        Me.lblMaxDataSize.Visible = False
        Me.Label2.Visible = False

        Try
            Me.chkAutoAdjust.Visible = False

            ' Only values 5 and 3 change the window title, and the software version is appended to
            ' it; any other value keeps the designer's title.
            If insideVersionSelect = 5 Then
                Me.Text = "RAINBOW " & softwareVersion
            ElseIf insideVersionSelect = 3 Then
                Me.Text = "RAINBOW-MONITORING " & softwareVersion
            End If

            Try
                mainAcildi = False
                If mainAcildi = True Then
                    cmdSave.Text = ""
                    cmdSave.Text = LangBufferHash("lgStr_cmdSave")
                End If

                ' Cleared here and set back to True only when updateProgramParameters finishes
                ' without an exception.
                saveOptions = False
                Try
                    ' Each port name is wrapped in a Mylist together with a counter starting at 0.
                    ' For example, COM1 and COM3 become entries 0 and 1 in both cmbComPort and
                    ' cmbGSMport. A failure here only shows a message, and getProgramParameters
                    ' still runs afterwards.
                    Dim portNames() As String = System.IO.Ports.SerialPort.GetPortNames()
                    Dim portCounter As Integer
                    Dim portCounterGSM As Integer
                    For Each n As String In portNames
                        Me.cmbComPort.Items.Add(New Mylist(n, portCounter))

                        portCounter = portCounter + 1
                    Next

                    Dim gsmPortNames() As String = System.IO.Ports.SerialPort.GetPortNames()
                    For Each n As String In portNames
                        cmbGSMport.Items.Add(New Mylist(n, portCounterGSM))
                        portCounterGSM = portCounterGSM + 1
                    Next
                Catch ex As Exception
                    MsgBox("While Loading COM Ports : " & ex.ToString)
                End Try

                ' Reads settings.ini into the controls after the combos are filled.
                Call getProgramParameters()
            Catch ex As Exception
                MsgBox("IsMainOpen :<421> ::" & ex.ToString)
            End Try
        Catch ex As Exception
            MsgBox("VersionSelect :<412> ::" & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the path only when the dialog reports a non-empty FileName; otherwise txtSoundFile
    ''' keeps its old text.
    ''' </summary>
    Private Sub cmdBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.dlgOpen.Filter = "WAV " & LocRM.GetString("strFiles") + "(*.WAV)|*.wav"
        Me.dlgOpen.ShowDialog()
        If Me.dlgOpen.FileName <> "" Then
            Me.txtSoundFile.Text = Me.dlgOpen.FileName
        End If
    End Sub

    ''' <summary>
    ''' saveContinue becomes True only after cmdSave_Click accepts a device, so closing before any
    ''' valid save ends the whole application rather than just this form.
    ''' </summary>
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        If saveContinue Then
            Me.Close()
        Else

            Application.Exit()
        End If
    End Sub

    ''' <summary>
    ''' Maps a tree node's model name to three globals: the device family in chooseDevice, isMainsOK
    ''' and threeButton. For example, "517-J" gives "537" with both flags False, and "M-DCM-317-A"
    ''' gives "307" with isMainsOK True. A name that matches no Case leaves all three globals at
    ''' their previous values.
    ''' </summary>
    Private Sub setDevice(ByVal device As String)
        Select Case device
            Case "319", "319-CAN", "557", "519", "519-J", "553", "319-MPU", "519-MPU", "519-CAN"
                chooseDevice = "547"
                isMainsOK = False
                threeButton = False

            Case "317-MPU", "317-CAN", "517-MPU", "517-CAN"
                chooseDevice = "547"
                isMainsOK = False
                threeButton = True

            Case "317"
                chooseDevice = "317"
                isMainsOK = False
                threeButton = True

            Case "307", "327", "M-DCM-317-A"
                chooseDevice = "307"
                isMainsOK = True
                threeButton = False

            Case "109", "109-J", "543", "509", "309", "309-CAN", "309-MPU", "547", "GPK-540", "329", "307-MPU", "307-CAN", "507-MPU", "509-MPU", "209", "509-J", "TJ-509", "509-CAN", "507-CAN", "379"
                chooseDevice = "547"
                isMainsOK = True
                threeButton = False

            Case "119", "119-J"
                chooseDevice = "547"
                isMainsOK = False
                threeButton = True

            Case "537", "GPK-510", "517-J"
                chooseDevice = "537"
                isMainsOK = False
                threeButton = False

            Case "517"
                chooseDevice = "517"
                isMainsOK = False
                threeButton = False

            Case "227", "217"
                chooseDevice = "217"
                isMainsOK = False
                threeButton = False

            Case "507-J", "TJ-507", "527", "GPK-500"
                chooseDevice = "527"
                isMainsOK = True
                threeButton = False

            Case "507"
                chooseDevice = "507"
                isMainsOK = True
                threeButton = False

            Case "215"
                chooseDevice = "215"
                isMainsOK = False
                threeButton = False

        End Select
    End Sub

    ''' <summary>
    ''' Returns False only for the group placeholders "1XX", "2XX", "3XX", "5XX", "XXX" and for an
    ''' empty name. Every other string counts as valid, including names setDevice has no Case for.
    ''' </summary>
    Private Function isValidDevice(ByVal device As String) As Boolean
        isValidDevice = True
        Select Case device
            Case "1XX"
                isValidDevice = False

            Case "2XX"
                isValidDevice = False

            Case "3XX"
                isValidDevice = False

            Case "5XX"
                isValidDevice = False

            Case "XXX"
                isValidDevice = False

            Case ""
                isValidDevice = False
        End Select
    End Function

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' isSettingOK is set only once a valid device is accepted below. frmSettings_Load reads it
        ' to lock the language list.
        If Not (Me.tvDeviceList.SelectedNode Is Nothing) Then
            ' With no node selected, OSChooseDevice and the setDevice globals keep whatever an
            ' earlier save left, and that earlier name is what gets validated below.
            setDevice(Me.tvDeviceList.SelectedNode.Text)
            OSChooseDevice = Me.tvDeviceList.SelectedNode.Text
        End If

        If Not isValidDevice(OSChooseDevice) Then
            MessageBox.Show(LangBufferHash("lgStr_isValidDevice_OSChooseDevice"), "RAINBOW", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
        Else
            ' These flags stay True even if the user answers No to a port prompt below and the
            ' handler exits.
            isSettingOK = True
            saveContinue = True
        End If


        ' The port choice sets two flags. With neither port chosen, GlbCOMPortSelected and
        ' ComPortActivation are both False. With no serial port but a GSM port, both are True.
        ' With a serial port but no GSM port, they are True and False. With both ports chosen,
        ' both are True. Every case except the last asks for Yes before saving.
        If cmbComPort.SelectedIndex < 0 And Me.cmbGSMport.SelectedIndex < 0 Then
            Dim answer As DialogResult = MessageBox.Show(LangBufferHash("lgStr_mbComPort_SelectedIndex"), "Rainbow", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If answer = Windows.Forms.DialogResult.No Then
                Exit Sub
            Else
                Call updateProgramParameters()
                GlbCOMPortSelected = False
                ComPortActivation = False
                Me.Close()
            End If
        ElseIf cmbComPort.SelectedIndex < 0 Then
            Dim answer As DialogResult = MessageBox.Show(LangBufferHash("lgStr_SerialComPort_SelectedIndex_1"), "Rainbow", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If answer = Windows.Forms.DialogResult.No Then
                Exit Sub
            Else
                Call updateProgramParameters()
                GlbCOMPortSelected = True
                ComPortActivation = True
                Me.Close()
            End If
        ElseIf Me.cmbGSMport.SelectedIndex < 0 Then
            Dim answer As DialogResult = MessageBox.Show(LangBufferHash("lgStr_SerialComPort_SelectedIndex_2"), "Rainbow", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If answer = Windows.Forms.DialogResult.No Then
                Exit Sub
            Else
                Call updateProgramParameters()
                GlbCOMPortSelected = True
                ComPortActivation = False
                Me.Close()
            End If
        Else
            GlbCOMPortSelected = True
            ComPortActivation = True
            Call updateProgramParameters()
            Me.Close()
        End If



        ' Me.Close above does not leave this handler, so this block and the two mainForm calls
        ' below still run after the form has closed. When isContinue is set, settings.ini is
        ' written a second time and mainForm's buttons are relabelled.
        If isContinue Then
            Call updateProgramParameters()
            mainForm.btnConnect.Text = LangBufferHash("lgStr_mainForm_btnConnect_Text")
            mainForm.btnDisconnect.Text = LangBufferHash("lgStr_mainForm_btnDisconnect_Text")
            mainForm.btnGaugeSelection.Text = LangBufferHash("lgStr_mainForm_btnGaugeSelection_Text")
            mainForm.btnProgramSettings.Text = LangBufferHash("lgStr_mainForm_btnProgramSettings_Text")
            mainForm.btGaugePositioning.Text = LangBufferHash("lgStr_mainForm_btGaugePositioning_Text")
            mainForm.btnParamSettings2.Text = LangBufferHash("lgStr_mainForm_btnParamSettings2_Text")
            mainForm.btnStartSoftware.Text = LangBufferHash("lgStr_mainForm_btnStartSoftware_Text")
            mainForm.chkMute.Text = LangBufferHash("lgStr_mainForm_chkMute_Text")
            isContinue = False
        End If
        mainForm.CloseComPortSelection()
        mainForm.DeviceLangButtonEnable(OSChooseDevice)
    End Sub

#Region "Log File Func"
    ''' <summary>
    ''' FileMode.Open needs an existing file; getProgramParameters creates LOG_FILE beforehand. The
    ''' path is relative, so it resolves against the current directory, not StartupPath.
    ''' </summary>
    Private Sub openLogFile()

        fsLog = New FileStream(LOG_FILE, FileMode.Open)
        sLog = New StreamWriter(fsLog)
    End Sub

    Private Sub Log(ByVal data As String, ByVal lineFeed As Boolean)

        ' A stream opened with FileMode.Open starts at position 0, so seeking to the end makes new
        ' text append instead of overwriting. Flush then writes it straight to disk.
        sLog.BaseStream.Seek(0, SeekOrigin.End)

        sLog.WriteLine(vbCrLf)
        sLog.Flush()

    End Sub
#End Region

#Region "getProgramParameters() - Set UI components according to settings"

    Dim fsLog As FileStream
    Dim sLog As StreamWriter
    ''' <summary>
    ''' Relative name shared by openLogFile, Log, getProgramParameters and reduceLogFileSize.
    ''' </summary>
    Const LOG_FILE As String = "J89WXML.LOG"

    ''' <summary>
    ''' Ensures the log file exists and is trimmed before opening it, then fills the controls from
    ''' settings.ini. An exception at any step jumps to the Catch and skips every later assignment.
    ''' </summary>
    Private Sub getProgramParameters()
        Dim iniFile As New IniFile(Application.StartupPath & "\settings.ini")
        Try
            If Not File.Exists(LOG_FILE) Then

                Dim fs As FileStream = File.Create(LOG_FILE)

                fs.Close()
            Else
                Dim checkFile As New FileInfo(LOG_FILE)

                ' The trim threshold is 4% of maxDataSize. For example, a maxDataSize of 50000
                ' trims once the log reaches 2000 bytes.
                If checkFile.Length >= (maxDataSize * 0.04) Then

                    reduceLogFileSize()
                End If
                checkFile = Nothing

            End If
            ' OpenLog guards against opening a second writer on the same file while one from an
            ' earlier load is still open.
            If Not OpenLog Then
                openLogFile()
                Log("", True)
                OpenLog = True
            End If

            ' Checked is assigned the raw ini text through implicit conversion, so a value that is
            ' not valid Boolean text throws and the remaining settings are not loaded.
            Me.chkWakeUp.Checked = iniFile.GetString("Settings", "wakeup", "")
            Me.txtMaxDataSize.Text = iniFile.GetString("Settings", "maxdatasize", "")
            Me.chkAutoAdjust.Checked = iniFile.GetString("Settings", "autoadjust", "")
            Me.chkAudibleWarning.Checked = iniFile.GetString("Settings", "audible", "")
            Me.txtSoundFile.Text = iniFile.GetString("Settings", "soundfile", "")

            Me.txtSoundFile.SelectAll()

            Dim GSMseriBagli As Integer
            ' The codes 1, 2 and 3 check chkSameGSM, chkGSM and chkGSMnone respectively, matching
            ' what updateProgramParameters writes. Any other number leaves all three unchecked,
            ' and text that is not a number throws.
            GSMseriBagli = Convert.ToInt32(iniFile.GetString("Settings", "GSMseriBagli", ""))
            If GSMseriBagli = 1 Then
                Me.chkSameGSM.Checked = True

            ElseIf GSMseriBagli = 2 Then
                Me.chkGSM.Checked = True

            ElseIf GSMseriBagli = 3 Then
                Me.chkGSMnone.Checked = True
            End If

        Catch ex As Exception

            MsgBox(LangBufferHash("lgStr_getProgramParameters_Try") & "   " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

#End Region

#Region "updateProgramParameters() - Save UI parameters "
    ''' <summary>
    ''' Writes the controls to settings.ini, then reads a set of keys back into globals, so the
    ''' globals reflect the file rather than the controls. The wakeup, serialport, webserver and
    ''' updatetime keys are only read here, so they keep whatever the file already held.
    ''' </summary>
    Private Sub updateProgramParameters()
        Dim iniFile As New IniFile(Application.StartupPath & "\settings.ini")


        Try
            iniFile.WriteString("Settings", "maxdatasize", Me.txtMaxDataSize.Text)
            iniFile.WriteString("Settings", "autoadjust", CStr(Me.chkAutoAdjust.Checked))
            iniFile.WriteString("Settings", "audible", CStr(Me.chkAudibleWarning.Checked))
            iniFile.WriteString("Settings", "soundfile", Me.txtSoundFile.Text)
            iniFile.WriteString("Settings", "language", LangBufferHash("Language"))
            ' If none of the three GSM options is checked, the key is not written and its previous
            ' value stays in the file.
            If Me.chkSameGSM.Checked = True Then
                iniFile.WriteString("Settings", "GSMseriBagli", "1")
            ElseIf Me.chkGSM.Checked = True Then
                iniFile.WriteString("Settings", "GSMseriBagli", "2")
            ElseIf Me.chkGSMnone.Checked = True Then
                iniFile.WriteString("Settings", "GSMseriBagli", "3")
            End If
            ' Stores the text of cmbDevice, not the tree node chosen in cmdSave_Click.
            iniFile.WriteString("Settings", "choosedDevice", Me.cmbDevice.Text)

            wakeUp = iniFile.GetString("Settings", "wakeup", "")
            maxDataSize = iniFile.GetString("Settings", "maxdatasize", "")
            autoAdjust = iniFile.GetString("Settings", "autoadjust", "")
            audibleWarning = iniFile.GetString("Settings", "audible", "")
            soundFile = iniFile.GetString("Settings", "soundfile", "")
            language = iniFile.GetString("Settings", "language", "")
            serialport = iniFile.GetString("Settings", "serialport", "")
            webServer = iniFile.GetString("Settings", "webserver", "")
            updateTime = iniFile.GetString("Settings", "updatetime", "")
            saveOptions = True

        Catch ex As Exception
            MessageBox.Show("Error Occured While Reading .ini file  =====>" + ex.ToString, _
                  "RAINBOW", MessageBoxButtons.OK)
        End Try
    End Sub

#End Region

#Region "reduceLogFileSize() - when maxdatasize limit is exceeded"
    ''' <summary>
    ''' Keeps roughly the newer half of the log, starting at the first line break in that half. Any
    ''' exception is swallowed and leaves the file as it was.
    ''' </summary>
    Private Sub reduceLogFileSize()

        Try

            Const FILE_NAME As String = LOG_FILE

            Dim data As String = String.Empty
            Dim tId As Integer = 0
            Dim teamSize As Integer = 0

            Dim reader As TextReader = File.OpenText(FILE_NAME)
            data = reader.ReadToEnd
            reader.Close()

            ' Find start of line position:
            If data.Length Mod 2 = 0 Then
                ' For an even length of 10, tId is 4 and the six characters at indexes 4 to 9 are
                ' kept. For an odd length of 11, tId is 5 and again six characters remain. A
                ' length of 0 gives -1, so Substring throws.
                tId = CInt(data.Length / 2 - 1)
            End If

            If data.Length Mod 2 = 1 Then
                tId = CInt((data.Length + 1) / 2 - 1)
            End If
            teamSize = data.Length - tId
            data = data.Substring(tId, teamSize)
            ' The kept text starts at the line break itself, so the rewritten file begins with
            ' CRLF. If the half contains no line break, IndexOf returns -1, Substring throws and
            ' the file is left untouched.
            tId = data.IndexOf(vbCrLf)
            teamSize = data.Length - tId
            data = data.Substring(tId, teamSize)
            ' CreateText truncates the file before the shortened text is written.
            Dim writer As TextWriter = File.CreateText(FILE_NAME)
            writer.Write(data)
            writer.Flush()
            writer.Close()

        Catch ex As Exception

        End Try
    End Sub
#End Region

    Private Sub cmbComPort_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbComPort.SelectedIndexChanged
        ' Keeps the selected Mylist entry, with its name and list position, in the global
        ' tempItemDataPort.
        tempItemDataPort = CType(Me.cmbComPort.Items(Me.cmbComPort.SelectedIndex), Mylist)
    End Sub

    Private Sub tvDeviceList_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvDeviceList.AfterSelect
        Dim SelectedNode As String
        SelectedNode = Me.tvDeviceList.SelectedNode.Text
        ' The label shows "DKG-" plus the node text, except for names starting with GPK or
        ' containing TJ or M-DCM, which appear unchanged. For example, "517" shows "DKG-517" and
        ' "TJ-509" shows "TJ-509". Placeholder and empty names clear the label.
        Me.lblDeviceInfo.Font = New Font("Arial", 15, FontStyle.Bold, GraphicsUnit.Pixel)
        If SelectedNode <> "" Then
            If isValidDevice(SelectedNode) Then
                If SelectedNode.StartsWith("GPK") Then
                    Me.lblDeviceInfo.Text = SelectedNode
                ElseIf SelectedNode.Contains("TJ") Then
                    Me.lblDeviceInfo.Text = SelectedNode
                ElseIf SelectedNode.Contains("M-DCM") Then
                    Me.lblDeviceInfo.Text = SelectedNode
                Else
                    Me.lblDeviceInfo.Text = "DKG-" + SelectedNode
                End If
            Else
                Me.lblDeviceInfo.Text = ""
            End If

        End If
        ' Only the listed models show the auto-adjust box. Group nodes whose text contains "X"
        ' just hide it. Any other model hides it and also resets the global autoAdjust to False.
        If SelectedNode = "547" Or SelectedNode = "329" Or SelectedNode = "557" Or _
            SelectedNode = "109" Or SelectedNode = "109-J" Or _
            SelectedNode = "119" Or SelectedNode = "119-J" Or SelectedNode = "309" Or _
            SelectedNode = "309-J" Or SelectedNode = "319" Or SelectedNode = "319-J" Or _
            SelectedNode = "509" Or SelectedNode = "509-J" Or SelectedNode = "519" Or _
            SelectedNode = "519-J" Or SelectedNode = "543" Or SelectedNode = "547" Or _
            SelectedNode = "553" Or SelectedNode = "527" Or SelectedNode = "327" Or _
            SelectedNode = "GPK-510" Or SelectedNode = "GPK-500" Or SelectedNode = "GPK-540" Or _
            SelectedNode = "TJ-509" Or SelectedNode = "307-II" Or SelectedNode = "307-J-II" Or _
            SelectedNode = "317-II" Or SelectedNode = "317-J-II" Or SelectedNode = "379" Then
            Me.chkAutoAdjust.Visible = True

        ElseIf (Me.tvDeviceList.SelectedNode.Text.Contains("X")) Then
            Me.chkAutoAdjust.Visible = False

        Else
            Me.chkAutoAdjust.Visible = False
            autoAdjust = False
        End If

    End Sub

    Private Sub cmbLanguages_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLanguages.SelectedIndexChanged

    End Sub

    Private Sub grpInit_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grpInit.Enter

    End Sub

    Private Sub cmbGSMport_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbGSMport.SelectedIndexChanged
        ' Same as for the serial port combo, but stores the GSM port entry in tempGSMDataPort.
        tempGSMDataPort = CType(Me.cmbGSMport.Items(Me.cmbGSMport.SelectedIndex), Mylist)
    End Sub

End Class
