' Partial form class whose closing handler turns off its parameter-editing flags and sets the
' download and serial-port bookkeeping on the main form back to zero or False.
Partial Public Class frmParameters557
    Inherits System.Windows.Forms.Form

    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents dlgOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents imgList As System.Windows.Forms.ImageList
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents miSavingToDevice As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem16 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem17 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem15 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem18 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem

    'variables used to enable or disable edit code for different kind of parameters
    Dim showPGMParam As Boolean
    Dim showFactoryParam As Boolean
    Dim showStringParam As Boolean
    Dim showSensorParam As Boolean
    Dim showOperatingParam As Boolean
    Dim showInputRelayParam As Boolean
    Dim showWeeklySchedule As Boolean


    ''' <summary>
    ''' This handles FormClosing and never sets e.Cancel, so these resets run whenever closing
    ''' begins.
    ''' </summary>
    Private Sub frmParameters557_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        MenuItem5.Enabled = False
        ' All seven flags go back to False, so no kind of parameter stays editable until a flag is
        ' set again.
        Me.showPGMParam = False
        Me.showFactoryParam = False
        Me.showStringParam = False
        Me.showSensorParam = False
        Me.showOperatingParam = False
        Me.showInputRelayParam = False
        Me.showWeeklySchedule = False
        ' The main form's download status, the downloaded flag and the message-sent flag are
        ' cleared together, so no transfer state outlives the form.
        mainForm.downloadSta = 0
        downloaded = False
        mainForm.message_sent = False
        ' Empties the main form's progress bar before its warning counter is zeroed.
        mainForm.ProgressBar1.Value = 0
        mainForm.cntSerialportwarn = 0

    End Sub

End Class
