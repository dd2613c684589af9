<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmParameters109
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents sbr As System.Windows.Forms.StatusBar
    Friend WithEvents sbpStatus As System.Windows.Forms.StatusBarPanel

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.MenuItem12 = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.MenuItem13 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.miSavingToDevice = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.miLoadFromFile = New System.Windows.Forms.MenuItem
        Me.MenuItem15 = New System.Windows.Forms.MenuItem
        Me.mItemEventLog = New System.Windows.Forms.MenuItem
        Me.MenuItem14 = New System.Windows.Forms.MenuItem
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.TabPage6 = New System.Windows.Forms.TabPage
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.sbr = New System.Windows.Forms.StatusBar
        Me.sbpStatus = New System.Windows.Forms.StatusBarPanel
        Me.dlgOpen = New System.Windows.Forms.OpenFileDialog
        CType(Me.sbpStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem10, Me.MenuItem13})
        Me.MenuItem10.Index = 0
        Me.MenuItem10.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem3, Me.MenuItem6, Me.MenuItem12, Me.MenuItem8})
        Me.MenuItem10.Text = "&File"
        Me.MenuItem3.Index = 0
        Me.MenuItem3.Text = "&Open File..."
        Me.MenuItem6.Index = 1
        Me.MenuItem6.Text = "&Save to File..."
        Me.MenuItem12.Index = 2
        Me.MenuItem12.Text = "-"
        Me.MenuItem8.Index = 3
        Me.MenuItem8.Text = "&Close"
        Me.MenuItem13.Index = 1
        Me.MenuItem13.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem2, Me.miSavingToDevice, Me.MenuItem5, Me.miLoadFromFile, Me.MenuItem15, Me.mItemEventLog, Me.MenuItem14})
        Me.MenuItem13.Text = "&Device"
        Me.MenuItem2.Index = 0
        Me.MenuItem2.Text = "&Read from Device"
        Me.miSavingToDevice.Index = 1
        Me.miSavingToDevice.Text = "&Write to Device"
        Me.MenuItem5.Index = 2
        Me.MenuItem5.Text = "Write to Device"
        Me.MenuItem5.Visible = False
        Me.miLoadFromFile.Index = 3
        Me.miLoadFromFile.Text = "Open File..."
        Me.miLoadFromFile.Visible = False
        Me.MenuItem15.Index = 4
        Me.MenuItem15.Text = "-"
        Me.mItemEventLog.Index = 5
        Me.mItemEventLog.Text = "&Event Log"
        Me.MenuItem14.Index = 6
        Me.MenuItem14.Text = "&Logo..."
        '
        Me.TabControl1.Controls.AddRange(New System.Windows.Forms.Control() {Me.TabPage1, Me.TabPage2, Me.TabPage3, Me.TabPage4, Me.TabPage5, Me.TabPage6})
        Me.TabControl1.Location = New System.Drawing.Point(4, 4)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(808, 580)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Text = "Parameters 1"
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Text = "Parameters 2"
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Text = "Parameters 3"
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Text = "Sensors"
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Text = "Inputs / Relays"
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Text = "PC Settings"
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(4, 588)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(808, 12)
        '
        Me.sbr.Name = "sbr"
        Me.sbr.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.sbpStatus})
        Me.sbr.ShowPanels = True
        Me.sbpStatus.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.sbpStatus.Name = "sbpStatus"
        Me.dlgOpen.Filter = "PRM files (*.prm)|*.prm"
        '
        Me.ClientSize = New System.Drawing.Size(816, 626)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.TabControl1, Me.ProgressBar1, Me.sbr})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.Name = "frmParameters109"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Parameters"
        CType(Me.sbpStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

End Class
