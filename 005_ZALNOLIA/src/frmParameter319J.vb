' Reads parameters from a connected device into this form's tabs and resets shared transfer state
' when the form closes. The read menu handler clears the six tab pages and shows a progress
' picture. It then calls mainForm.downloadParam and decides the outcome from isDeviceConnected and
' downloadFlag once that call returns. The closing handler clears the section flags and zeroes
' counters and the progress bar on mainForm so a later session begins from clean values.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.Office.Interop

Partial Public Class frmParameter319J
    Inherits System.Windows.Forms.Form

    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage8 As System.Windows.Forms.TabPage
    Friend WithEvents sbpStatus As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sbpComNo As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sbpProgressBar As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sbr As System.Windows.Forms.StatusBar
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents miSavingToDevice As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem16 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem17 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem15 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem18 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem19 As System.Windows.Forms.MenuItem
    Friend WithEvents mItemEventLog As System.Windows.Forms.MenuItem

    ''' <summary>
    ''' Flags per parameter section; FormClosing sets every one to False, so a reopened form starts
    ''' with none marked shown.
    ''' </summary>
    Private showPGMParam As Boolean
    Private showFactoryParam As Boolean
    Private showStringParam As Boolean
    Private showSensorParam As Boolean
    Private showOperatingParam As Boolean
    Private showInputRelayParam As Boolean
    Private showWeeklySchedule As Boolean

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        ' DownloadFail is reset so a failure left from an earlier transfer does not carry into
        ' this read.
        DownloadFail = False
        ' Cleared before the read: the write's last read-back leaves it set.
        downloadFlag = False
        ' Both transfer menu items stay disabled while the read runs, so a second read or write
        ' cannot start on top of it.
        miSavingToDevice.Enabled = False
        MenuItem2.Enabled = False

        Me.TabControl1.SelectedTab = TabControl1.TabPages(0)
        ' Indexes 0 to 5 are cleared, so TabControl1 must hold at least six pages or TabPages(5)
        ' throws.
        clearTabPage(TabControl1.TabPages(0))
        clearTabPage(TabControl1.TabPages(1))
        clearTabPage(TabControl1.TabPages(2))
        clearTabPage(TabControl1.TabPages(3))
        clearTabPage(TabControl1.TabPages(4))
        clearTabPage(TabControl1.TabPages(5))
        TabControl1.SelectedTab = TabControl1.TabPages(0)

        'Set up Progress Icon
        picProgress = New PictureBox
        ' The progress picture goes at fixed coordinates (left 221, top 319) on the first tab,
        ' which was selected just above.
        picProgress.Top = 319
        picProgress.Left = 221
        TabControl1.TabPages(0).Controls.Add(picProgress)
        picProgress.Visible = True

        ' The checks below read isDeviceConnected and downloadFlag as they stand once
        ' downloadParam returns.
        mainForm.downloadParam()

        MenuItem2.Enabled = False
        parameterHoursModified = False
        MenuItem5.Enabled = True
        MenuItem6.Enabled = True
        MenuItem2.Enabled = False
        checkPassword()
        frmMain.btnWritetoDevice.Text = LangugaeManagment.LangBufferHash("MenuItem2_Click_W2D_0") & vbCrLf
        frmMain.btnWritetoDevice.Text &= LangugaeManagment.LangBufferHash("MenuItem2_Click_W2D_1") & vbCrLf
        frmMain.btnWritetoDevice.Text &= LangugaeManagment.LangBufferHash("MenuItem2_Click_W2D_2")
        ' Write, read and control setup are enabled only when the device is connected and
        ' downloadFlag is still False. A disconnected device gets a warning and Me.Close, which
        ' raises FormClosing.
        If isDeviceConnected Then
            If Not downloadFlag Then
                miSavingToDevice.Enabled = True
                MenuItem2.Enabled = True
                initComponents()
            End If
        Else
            MenuItem2.Enabled = False
            MsgBox(LangugaeManagment.LangBufferHash("errNotConnected"), MsgBoxStyle.Exclamation)
            Me.Close()
        End If
        ' Runs on both branches, even after Me.Close, so the read item ends enabled whatever
        ' happened.
        picProgress.Visible = False
        MenuItem2.Enabled = True
    End Sub

    Private Sub frmParameter319J_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        MenuItem5.Enabled = False
        showPGMParam = False
        showFactoryParam = False
        showStringParam = False
        showSensorParam = False
        showOperatingParam = False
        showInputRelayParam = False
        showWeeklySchedule = False
        ' Shared values on mainForm are returned to zero or False and downloaded is set True, so
        ' the next session starts from these values.
        mainForm.downloadSta = 0
        downloaded = True
        mainForm.message_sent = False
        mainForm.ProgressBar1.Value = 0
        mainForm.cntSerialportwarn = 0
    End Sub

End Class
