' A parameter editor window that fills shared buffers from the connected device, from a .prm file
' or from an event-log read, shows them on seven tab pages, and either writes them back to the
' controller or flags them for saving to a file. The menu handlers act as a small state machine by
' enabling and disabling each other's items. Loading a file or running the event-log read sets the
' shared downloaded flag, and the write handler refuses to send unless that flag is set. Closing
' the form clears that flag and resets progress and counter fields on mainForm, so every reopening
' starts from a clean state.
Partial Public Class frmParameters319
    Inherits System.Windows.Forms.Form

    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents dlgOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents miSavingToDevice As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem16 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem17 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem15 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem18 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem19 As System.Windows.Forms.MenuItem
    Friend WithEvents mItemEventLog As System.Windows.Forms.MenuItem

    ''' <summary>
    ''' These visibility flags are reset together when the form closes.
    ''' </summary>
    Private showPGMParam As Boolean
    Private showFactoryParam As Boolean
    Private showStringParam As Boolean
    Private showSensorParam As Boolean
    Private showOperatingParam As Boolean
    Private showInputRelayParam As Boolean
    Private showWeeklySchedule As Boolean

    Private Sub frmParameters319_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Reads parameters from the device: it empties all tab pages, shows a progress picture, calls
    ''' mainForm.downloadParam, and then chooses an outcome from isDeviceConnected and downloadFlag
    ''' as that call left them.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click

        DownloadFail = False
        ' Cleared before the read: the write's last read-back leaves it set.
        downloadFlag = False
        Me.miSavingToDevice.Enabled = False
        Me.MenuItem2.Enabled = False
        Me.TabControl1.SelectedTab = Me.TabControl1.TabPages.Item(0)

        'download parameters 

        clearTabPage(Me.TabControl1.TabPages.Item(0))
        ' These calls index pages 0 to 6, so the tab control needs at least seven pages or Item
        ' throws ArgumentOutOfRangeException.
        clearTabPage(Me.TabControl1.TabPages.Item(1))
        clearTabPage(Me.TabControl1.TabPages.Item(2))
        clearTabPage(Me.TabControl1.TabPages.Item(3))
        clearTabPage(Me.TabControl1.TabPages.Item(4))
        clearTabPage(Me.TabControl1.TabPages.Item(5))
        clearTabPage(Me.TabControl1.TabPages.Item(6))
        Me.TabControl1.SelectedTab = TabControl1.TabPages.Item(0)


        ' A new PictureBox is added to page 0 on every read. It is only hidden at the end, never
        ' removed.
        picProgress = New PictureBox
        picProgress.Top = 319
        picProgress.Left = 221
        TabControl1.TabPages.Item(0).Controls.Add(picProgress)
        picProgress.Visible = True
        mainForm.downloadParam()

        Me.MenuItem2.Enabled = False
        parameterHoursModified = False
        Me.MenuItem5.Enabled = True 'when download as download complete then save enable
        Me.MenuItem6.Enabled = True
        Me.MenuItem2.Enabled = False
        checkPassword()

        frmMain.btnWritetoDevice.Text = LangugaeManagment.LangBufferHash("MenuItem2_Click_W2D_0") & vbNewLine
        frmMain.btnWritetoDevice.Text &= LangugaeManagment.LangBufferHash("MenuItem2_Click_W2D_1") & vbNewLine
        frmMain.btnWritetoDevice.Text &= LangugaeManagment.LangBufferHash("MenuItem2_Click_W2D_2")

        'if device is not connected than exit this module
        If isDeviceConnected = False Then
            ' When there is no connection, the form closes here, so FormClosing runs its resets
            ' before the remaining lines of this handler execute.
            Me.MenuItem2.Enabled = False
            MsgBox(LangugaeManagment.LangBufferHash("errNotConnected"), MsgBoxStyle.Exclamation)
            Me.Close()
            'download complete open all 
        ElseIf downloadFlag = False Then
            ' If downloadFlag is still False after the read, the read is treated as complete:
            ' writing is enabled and the controls are built from the new data.
            Me.miSavingToDevice.Enabled = True 'enable save and write to unit
            Me.MenuItem2.Enabled = True
            initComponents()
        End If
        picProgress.Visible = False
        Me.MenuItem2.Enabled = True

    End Sub

    ''' <summary>
    ''' Resetting downloaded here means the write handler refuses to send after a reopen until new
    ''' data is loaded.
    ''' </summary>
    Private Sub frmParameters319_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        Me.MenuItem5.Enabled = False
        showPGMParam = False
        showFactoryParam = False
        showStringParam = False
        showSensorParam = False
        showOperatingParam = False
        showInputRelayParam = False
        showWeeklySchedule = False

        mainForm.downloadSta = 0
        downloaded = False
        mainForm.message_sent = False
        mainForm.ProgressBar1.Value = 0
        mainForm.cntSerialportwarn = 0
    End Sub

    ''' <summary>
    ''' Loads a .prm file into the device-type-specific EEPROM buffer, formats it, and rebuilds the
    ''' tab controls.
    ''' </summary>
    Private Sub MenuItem17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem17.Click
        Dim j As Short
        Dim fn As String
        Dim x() As String
        Dim data() As Byte
        Try
            parameterHoursModified = False
            downloaded = False
            fn = ""
            miSavingToDevice.Enabled = False
            MenuItem5.Enabled = False
            dlgOpen.Filter = "PRM " & LangugaeManagment.LangBufferHash.Item("strFiles") & "(*.prm)|*.prm" '11-03-2015
            dlgOpen.FileName = ""
            dlgOpen.ShowDialog()
            fn = dlgOpen.FileName
            ' If the dialog is cancelled, FileName stays empty and the handler exits with both
            ' write items disabled and downloaded False.
            If fn = "" Then Exit Sub
            data = My.Computer.FileSystem.ReadAllBytes(fn)
            ' Device types 527, 537, 547, 557 and 543k use eepromBuf527 with its own formatter.
            ' Every other type uses eepromBuf.
            If chooseDevice <> "527" And chooseDevice <> "537" And chooseDevice <> "547" And chooseDevice <> "557" And chooseDevice <> "543k" Then
                ' Exactly UBound+1 bytes are copied and any extra bytes in the file are ignored. A
                ' file shorter than the buffer makes data(j) throw, and the Catch below reports it
                ' as a read failure.
                For j = 0 To UBound(eepromBuf)
                    eepromBuf(j) = data(j)
                Next
                formatEEPROMMessage()
            Else
                For j = 0 To UBound(eepromBuf527)
                    eepromBuf527(j) = data(j)
                Next
                formatEEPROMMessage527()
            End If
            ' The display name is the text after the last backslash, so for example "C:\p\a.prm"
            ' gives "a.prm", which is shown in quotes on the main button.
            x = fn.Split("\")
            frmMain.btnWritetoDevice.Text = LangugaeManagment.LangBufferHash.Item("MenuItem3_Click_W2D_0") & vbCrLf '11-03-2015
            frmMain.btnWritetoDevice.Text = frmMain.btnWritetoDevice.Text & "'" & x(x.Length - 1) & "'" & vbCrLf
            frmMain.btnWritetoDevice.Text = frmMain.btnWritetoDevice.Text & LangugaeManagment.LangBufferHash.Item("MenuItem3_Click_W2D_1") '11-03-2015
            checkPassword()
            ' A loaded file can only be sent while a device is connected.
            If isDeviceConnected Then
                MenuItem5.Enabled = True
            Else
                MenuItem5.Enabled = False
            End If
            MenuItem6.Enabled = True
            If Not downloadFlag Then
                miSavingToDevice.Enabled = True ' 03.11.2011
            End If
            getParameters() ' must be before intComponents
            initComponents()
            ' This flag is set last, so an exception at any earlier step leaves downloaded False
            ' and the write stays blocked.
            downloaded = True
        Catch ex As Exception
            MsgBox(LangugaeManagment.LangBufferHash.Item("paramReadFailFile")) '11-03-2015
        End Try
    End Sub
    ''' <summary>
    ''' Handles both write menu items. modemAcildi and parameterHoursModified are set even when
    ''' nothing is sent.
    ''' </summary>
    Private Sub miSavingToDevice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click, miSavingToDevice.Click
        modemAcildi = True
        parameterHoursModified = True
        If downloaded Then
            restoreParameters()
            DownloadFail = False '06-06-2013
            ' restoreParameters runs first, so the controller receives the buffers in whatever
            ' state that call leaves them.
            mainForm.saveParametersToController()
        Else
            MsgBox(LangugaeManagment.LangBufferHash.Item("nothingToDownload"))
        End If
    End Sub
    ''' <summary>
    ''' Does no file I/O itself. It restores the parameters, sets the save flags so that only
    ''' saveParametersToFile is True, and closes the form. The form also closes when an error
    ''' occurs.
    ''' </summary>
    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        Try
            parameterHoursModified = True
            restoreParameters()
            saveParametersToDevice = False
            saveParametersToFile = True
            saveAsParametersToFile = False
            Me.Close()
        Catch ex As Exception
            MsgBox(LangBufferHash("paramWriteFailFile"))
            Me.Close()
        End Try
    End Sub
    Private Sub MenuItem8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        Me.Close()
    End Sub
    Private Sub MenuItem18_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem18.Click
        frmLogo.ShowDialog(Me)
    End Sub
    ''' <summary>
    ''' The item is disabled while the event-log read runs and enabled again afterwards. downloaded
    ''' is set to True regardless of the read's result, so writing becomes available afterwards.
    ''' </summary>
    Private Sub mItemEventLog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mItemEventLog.Click
        mItemEventLog.Enabled = False
        createEventLogDataTable()
        mainForm.downloadParametersForEventLOG()
        parameterHoursModified = False
        MenuItem5.Enabled = True
        MenuItem6.Enabled = True
        checkPassword()
        downloaded = True
        mItemEventLog.Enabled = True
    End Sub
End Class
