<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmParameter527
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
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents sbr As System.Windows.Forms.StatusBar
    Friend WithEvents sbpStatus As System.Windows.Forms.StatusBarPanel
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.MenuItem5 = New System.Windows.Forms.MenuItem()
        Me.MenuItem6 = New System.Windows.Forms.MenuItem()
        Me.MenuItem8 = New System.Windows.Forms.MenuItem()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.sbr = New System.Windows.Forms.StatusBar()
        Me.sbpStatus = New System.Windows.Forms.StatusBarPanel()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.dlgOpen = New System.Windows.Forms.OpenFileDialog()
        Me.TabControl1.SuspendLayout()
        Me.SuspendLayout()
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1})
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem2, Me.MenuItem3, Me.MenuItem5, Me.MenuItem6, Me.MenuItem8})
        Me.MenuItem1.Text = "&File"
        Me.MenuItem2.Text = "Read from device"
        Me.MenuItem3.Text = "Open file..."
        Me.MenuItem5.Text = "Write to device"
        Me.MenuItem6.Text = "Save to file"
        Me.MenuItem8.Text = "Close"
        Me.TabPage1.Text = "Parameters"
        Me.TabPage3.Text = "Weekly schedule"
        Me.TabPage2.Text = "Inputs / relays"
        Me.TabPage4.Text = "Sensors"
        Me.TabControl1.TabPages.AddRange(New System.Windows.Forms.TabPage() {Me.TabPage1, Me.TabPage3, Me.TabPage2, Me.TabPage4, New System.Windows.Forms.TabPage("Counters"), New System.Windows.Forms.TabPage("PC settings")})
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sbpStatus.Width = 600
        Me.sbr.Panels.Add(Me.sbpStatus)
        Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Right
        Me.ProgressBar1.Width = 200
        Me.sbr.Controls.Add(Me.ProgressBar1)
        Me.sbr.ShowPanels = True
        Me.ClientSize = New System.Drawing.Size(820, 640)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.sbr)
        Me.Menu = Me.MainMenu1
        Me.Name = "frmParameter527"
        Me.Text = "Parameters"
        Me.TabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub
End Class
