<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmParameters557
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
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.MenuItem5 = New System.Windows.Forms.MenuItem()
        Me.MenuItem6 = New System.Windows.Forms.MenuItem()
        Me.MenuItem14 = New System.Windows.Forms.MenuItem()
        Me.MenuItem9 = New System.Windows.Forms.MenuItem()
        Me.MenuItem8 = New System.Windows.Forms.MenuItem()
        Me.MenuItem10 = New System.Windows.Forms.MenuItem()
        Me.MenuItem13 = New System.Windows.Forms.MenuItem()
        Me.MenuItem16 = New System.Windows.Forms.MenuItem()
        Me.MenuItem17 = New System.Windows.Forms.MenuItem()
        Me.miSavingToDevice = New System.Windows.Forms.MenuItem()
        Me.MenuItem15 = New System.Windows.Forms.MenuItem()
        Me.MenuItem18 = New System.Windows.Forms.MenuItem()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.sbr = New System.Windows.Forms.StatusBar()
        Me.sbpStatus = New System.Windows.Forms.StatusBarPanel()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.dlgOpen = New System.Windows.Forms.OpenFileDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.imgList = New System.Windows.Forms.ImageList(Me.components)
        Me.TabControl1.SuspendLayout()
        Me.SuspendLayout()
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem10, Me.MenuItem16})
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem2, Me.MenuItem3, Me.MenuItem5, Me.MenuItem6, Me.MenuItem14, Me.MenuItem9, Me.MenuItem8})
        Me.MenuItem1.Text = "&File"
        Me.MenuItem2.Text = "Read from device"
        Me.MenuItem3.Text = "Open file..."
        Me.MenuItem5.Text = "Write to device"
        Me.MenuItem6.Text = "Save to file"
        Me.MenuItem14.Text = "Save as..."
        Me.MenuItem9.Text = "-"
        Me.MenuItem8.Text = "Close"
        Me.MenuItem10.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem13})
        Me.MenuItem10.Text = "&Print"
        Me.MenuItem13.Text = "Print..."
        Me.MenuItem16.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem17, Me.miSavingToDevice, Me.MenuItem15, Me.MenuItem18})
        Me.MenuItem16.Text = "&Tools"
        Me.MenuItem17.Text = "Open file..."
        Me.miSavingToDevice.Text = "Write to device"
        Me.MenuItem15.Text = "-"
        Me.MenuItem18.Text = "Logo"
        Me.TabPage1.Text = "General"
        Me.TabControl1.TabPages.AddRange(New System.Windows.Forms.TabPage() {Me.TabPage1, New System.Windows.Forms.TabPage("Electrical"), New System.Windows.Forms.TabPage("Protections"), New System.Windows.Forms.TabPage("Weekly schedule"), New System.Windows.Forms.TabPage("Sensors"), New System.Windows.Forms.TabPage("Inputs / relays"), New System.Windows.Forms.TabPage("PC settings")})
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sbpStatus.Width = 500
        Me.sbr.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.sbpStatus, New System.Windows.Forms.StatusBarPanel(), New System.Windows.Forms.StatusBarPanel() With {.Width = 200}})
        Me.sbr.ShowPanels = True
        Me.ClientSize = New System.Drawing.Size(820, 640)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.sbr)
        Me.Menu = Me.MainMenu1
        Me.Name = "frmParameters557"
        Me.Text = "Parameters"
        Me.TabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub
End Class
