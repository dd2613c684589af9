' Refreshes the form's seven tab pages from a menu command. The command clears the pages, puts a
' progress picture on the first page, calls mainForm.downloadParam, then resets the menu items. If
' isDeviceConnected holds, it runs initComponents; otherwise it warns and closes the form. Closing
' clears the form's seven show flags and resets mainForm's download state, progress bar and
' serial-port warning counter, so the next opening starts from zero.
Partial Public Class frmParameters519
    Inherits System.Windows.Forms.Form

    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents imgList As System.Windows.Forms.ImageList
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents miSavingToDevice As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem13 As MenuItem
    Friend WithEvents MenuItem14 As MenuItem
    Friend WithEvents MenuItem12 As MenuItem
    Friend WithEvents MenuItem15 As MenuItem
    Friend WithEvents MenuItem16 As MenuItem
    Friend WithEvents mItemEventLog As MenuItem

    ''' <summary>
    ''' Seven show flags, one per parameter group, which are all cleared together in FormClosing.
    ''' </summary>
    Dim showPGMParam As Boolean
    Dim showFactoryParam As Boolean
    Dim showStringParam As Boolean
    Dim showSensorParam As Boolean
    Dim showOperatingParam As Boolean
    Dim showInputRelayParam As Boolean
    Dim showWeeklySchedule As Boolean

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        ' this is the download and upload menu

        downloadFail = False

        ' Saving to the device stays disabled until the connection check at the end of this
        ' handler succeeds.
        miSavingToDevice.Enabled = False

        TabControl1.SelectedTab = TabControl1.TabPages(0)

        ' Disabling this item stops a second click while the pages are cleared and the download
        ' runs.
        MenuItem2.Enabled = False
        clearTabPage(TabControl1.TabPages(0))
        clearTabPage(TabControl1.TabPages(1))
        clearTabPage(TabControl1.TabPages(2))
        clearTabPage(TabControl1.TabPages(3))
        clearTabPage(TabControl1.TabPages(4))
        clearTabPage(TabControl1.TabPages(5))
        ' Page 0 is selected again before page 6 is cleared, so page 0 is the visible page when
        ' the progress picture is added to it.
        TabControl1.SelectedTab = TabControl1.TabPages(0)
        clearTabPage(TabControl1.TabPages(6))

        ' A new progress picture is made on each click and placed at a fixed spot on page 0.
        picProgress = New PictureBox
        picProgress.Top = 319
        picProgress.Left = 221

        TabControl1.TabPages(0).Controls.Add(picProgress)
        picProgress.Visible = True

        mainForm.downloadParam()

        MenuItem2.Enabled = False
        parameterHoursModified = False

         MenuItem5.Enabled = True
        MenuItem6.Enabled = True
        MenuItem2.Enabled = False

        checkPassword()

        ' The write button on frmMain gets three localized lines, each followed by a line break
        ' except the last.
        frmMain.btnWritetoDevice.Text = langBufferHash("MenuItem2_Click_W2D_0") & vbNewLine
        frmMain.btnWritetoDevice.Text &= langBufferHash("MenuItem2_Click_W2D_1") & vbNewLine
        frmMain.btnWritetoDevice.Text &= langBufferHash("MenuItem2_Click_W2D_2")

        ' MenuItem2 ends up enabled only when connected; otherwise Me.Close raises FormClosing,
        ' which runs the reset below.
        If isDeviceConnected Then
            MenuItem2.Enabled = True
            initComponents()
            miSavingToDevice.Enabled = True
        Else
            MenuItem2.Enabled = False
            MsgBox(langBufferHash("errNotConnected"), MsgBoxStyle.Exclamation)
            Me.Close()

        End If
    End Sub

    private sub frmParameters519_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        MenuItem5.Enabled = False
        showPGMParam = false
        showFactoryParam = false
        showStringParam = false
        showSensorParam = false
        showOperatingParam = false
        showInputRelayParam = false
        showWeeklySchedule = false
        ' Zeroing mainForm's download state, progress bar and warning counter lets a later
        ' download start from the beginning.
        mainForm.downloadSta = 0
        downloaded = False
        mainForm.message_sent = False
        mainForm.ProgressBar1.Value = 0
        mainForm.cntSerialportwarn = 0
    End sub
End Class
