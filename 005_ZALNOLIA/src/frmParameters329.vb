' When this parameter form closes, its menu item and display flags are cleared, and state shared
' with the main form is put back to its starting values so the next session begins from zero.
Imports System.IO 'File I/O
Imports System.Math
Imports System.Threading.Thread
Imports ADODB


Partial Public Class frmParameters329
    Inherits System.Windows.Forms.Form

    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents miSavingToDevice As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem15 As System.Windows.Forms.MenuItem

    ''' <summary>
    ''' Flags for the parameter groups the form can show; the closing handler sets all seven False,
    ''' so none stays set after the form closes.
    ''' </summary>
    Private showPGMParam As Boolean
    Private showFactoryParam As Boolean
    Private showStringParam As Boolean
    Private showSensorParam As Boolean
    Private showOperatingParam As Boolean
    Private showInputRelayParam As Boolean
    Private showWeeklySchedule As Boolean


    Private Sub frmParameters329_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        MenuItem5.Enabled = False
        showPGMParam = False
        showFactoryParam = False
        showStringParam = False
        showSensorParam = False
        showOperatingParam = False
        showInputRelayParam = False
        showWeeklySchedule = False

        ' These members live on mainForm, so the reset changes state the main form also holds:
        ' download stage, sent flag, progress bar and serial warning count.
        mainForm.downloadSta = 0 'reset.
        Downloaded = True
        mainForm.message_sent = False
        mainForm.ProgressBar1.Value = 0
        mainForm.cntSerialportwarn = 0

    End Sub

 End Class
