' Declares a form with menu, dialog, printing, progress and tooltip controls, plus seven flags
' that mark which parameter groups to show. On closing, the form disables one menu item, clears
' all seven flags, and resets download and serial-port state that it shares with mainForm and the
' downloaded flag.
Imports System.Drawing.Printing
Imports System.Windows.Forms.VisualStyles.VisualStyleElement

Imports System.IO.Ports

Partial Public Class frmParameters309
    Inherits System.Windows.Forms.Form

    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents imgList As System.Windows.Forms.ImageList
    Friend WithEvents dlgOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem15 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem16 As System.Windows.Forms.MenuItem
    Friend WithEvents mItemEventLog As System.Windows.Forms.MenuItem

    'We need to get rid of them when we turn it into Dll

    Private showPGMParam As Boolean
    ''' <summary>
    ''' All seven show flags are cleared together in the closing handler.
    ''' </summary>
    Private showFactoryParam As Boolean
    Private showStringParam As Boolean
    Private showSensorParam As Boolean
    Private showOperatingParam As Boolean
    Private showInputRelayParam As Boolean
    Private showWeeklySchedule As Boolean


#Region "309 Form Closing"

    Private Sub frmParameters309_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Me.MenuItem5.Enabled = False

        showPGMParam = False
        showFactoryParam = False
        showStringParam = False
        showSensorParam = False
        showOperatingParam = False
        showInputRelayParam = False
        showWeeklySchedule = False

        ' These values live on mainForm, so closing this form also zeroes the main window's
        ' download status, progress bar and serial-port warning count and clears its message_sent
        ' flag.
        mainForm.downloadSta = 0
        downloaded = False
        mainForm.message_sent = False
        mainForm.ProgressBar1.Value = 0
        mainForm.cntSerialportwarn = 0


    End Sub

#End Region

End Class
