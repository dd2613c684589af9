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
    ''' Downloads the unit's parameters into the tabs. The menu item stays disabled during the
    ''' download so it cannot start twice, and it is enabled again on every path at the end.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click

        DownloadFail = False
        Me.miSavingToDevice.Enabled = False
        Me.MenuItem2.Enabled = False
        Me.TabControl1.SelectedTab = Me.TabControl1.TabPages.Item(0)

        'download parameters 

        Me.TabControl1.TabPages.Item(0).Controls.Clear()
        ' Indices 0 to 6 need at least seven tab pages; with fewer, this raises an out-of-range
        ' exception.
        Me.TabControl1.TabPages.Item(1).Controls.Clear()
        Me.TabControl1.TabPages.Item(2).Controls.Clear()
        Me.TabControl1.TabPages.Item(3).Controls.Clear()
        Me.TabControl1.TabPages.Item(4).Controls.Clear()
        Me.TabControl1.TabPages.Item(5).Controls.Clear()
        Me.TabControl1.TabPages.Item(6).Controls.Clear()
        Me.TabControl1.SelectedTab = TabControl1.TabPages.Item(0)


        ' Added after page 0 is cleared, so the progress picture is the only control on it during
        ' the download.
        picProgress = New PictureBox
        picProgress.Top = 319
        picProgress.Left = 221
        TabControl1.TabPages.Item(0).Controls.Add(picProgress)
        picProgress.Visible = True
        ' Runs before the connection and download flags are read below, so those checks see the
        ' result of this download.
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
            Me.MenuItem2.Enabled = False
            ' Reached after the download attempt. The form closes, but the lines after End If
            ' still run.
            MsgBox(LangugaeManagment.LangBufferHash("errNotConnected"), MsgBoxStyle.Exclamation)
            Me.Close()
            'download complete open all 
        ElseIf downloadFlag = False Then
            ' Only here, when downloadFlag is False after the download, are the tabs filled and
            ' writing to the unit allowed.
            Me.miSavingToDevice.Enabled = True 'enable save and write to unit
            Me.MenuItem2.Enabled = True
            initComponents()
        End If
        picProgress.Visible = False
        Me.MenuItem2.Enabled = True

    End Sub

    ''' <summary>
    ''' Clears the tab flags and the main form's download state so the next opening starts a fresh
    ''' download.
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
        downloaded = True
        mainForm.message_sent = False
        mainForm.ProgressBar1.Value = 0
        mainForm.cntSerialportwarn = 0
    End Sub

End Class
