<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmParameters519
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents sbr As System.Windows.Forms.StatusBar
    Friend WithEvents sbpStatus As System.Windows.Forms.StatusBarPanel
    Friend WithEvents dlgOpen As System.Windows.Forms.OpenFileDialog

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.MenuItem12 = New System.Windows.Forms.MenuItem()
        Me.MenuItem6 = New System.Windows.Forms.MenuItem()
        Me.MenuItem10 = New System.Windows.Forms.MenuItem()
        Me.MenuItem8 = New System.Windows.Forms.MenuItem()
        Me.MenuItem13 = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.MenuItem5 = New System.Windows.Forms.MenuItem()
        Me.MenuItem16 = New System.Windows.Forms.MenuItem()
        Me.MenuItem15 = New System.Windows.Forms.MenuItem()
        Me.mItemEventLog = New System.Windows.Forms.MenuItem()
        Me.MenuItem14 = New System.Windows.Forms.MenuItem()
        Me.miSavingToDevice = New System.Windows.Forms.MenuItem()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.sbr = New System.Windows.Forms.StatusBar()
        Me.sbpStatus = New System.Windows.Forms.StatusBarPanel()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.dlgOpen = New System.Windows.Forms.OpenFileDialog()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.imgList = New System.Windows.Forms.ImageList(Me.components)
        Me.TabControl1.SuspendLayout()
        Me.SuspendLayout()
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem12, Me.MenuItem13, Me.MenuItem14, Me.miSavingToDevice})
        Me.MenuItem12.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem6, Me.MenuItem10, Me.MenuItem8})
        Me.MenuItem12.Text = "&File"
        Me.MenuItem6.Text = "Save to file"
        Me.MenuItem10.Text = "-"
        Me.MenuItem8.Text = "Close"
        Me.MenuItem13.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem2, Me.MenuItem5, Me.MenuItem16, Me.MenuItem15, Me.mItemEventLog})
        Me.MenuItem13.Text = "&Device"
        Me.MenuItem2.Text = "Read from device"
        Me.MenuItem5.Text = "Write to device"
        Me.MenuItem16.Text = "-"
        Me.MenuItem15.Text = "Logo"
        Me.mItemEventLog.Text = "Event log"
        Me.MenuItem14.Text = "Open file"
        Me.miSavingToDevice.Text = "Write to device"
        Me.TabPage1.Text = "General"
        Me.TabControl1.TabPages.AddRange(New System.Windows.Forms.TabPage() {Me.TabPage1, New System.Windows.Forms.TabPage("Electrical"), New System.Windows.Forms.TabPage("Engine"), New System.Windows.Forms.TabPage("Weekly schedule"), New System.Windows.Forms.TabPage("Sensors"), New System.Windows.Forms.TabPage("Inputs / relays"), New System.Windows.Forms.TabPage("PC settings")})
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sbpStatus.Width = 500
        Me.sbr.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.sbpStatus})
        Me.sbr.ShowPanels = True
        Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ClientSize = New System.Drawing.Size(820, 640)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.sbr)
        Me.Menu = Me.MainMenu1
        Me.Name = "frmParameters519"
        Me.Text = "Parameters"
        Me.TabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub
End Class
