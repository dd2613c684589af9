' Windows Forms dialog whose closing handler puts a session back to its starting state by
' disabling MenuItem5, clearing every configuration-mode flag and resetting the download status,
' message flag, progress bar and serial-port warning counter kept on mainForm.
Partial Public Class frmParameters553
    Inherits System.Windows.Forms.Form

    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents miSavingToDevice As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem15 As System.Windows.Forms.MenuItem

    'CONFIGURATION MODE
    Dim showPGMParam As Boolean
    Dim showFactoryParam As Boolean
    Dim showStringParam As Boolean
    Dim showSensorParam As Boolean
    Dim showOperatingParam As Boolean
    Dim showInputRelayParam As Boolean
    Dim showWeeklySchedule As Boolean

    ''' <summary>
    ''' The handler never sets e.Cancel, so it never stops the form from closing.
    ''' </summary>
    Private Sub frmParameters553_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        MenuItem5.Enabled = False   'SAVING
        'CONFIGURATION MODE

        showPGMParam = False
        showFactoryParam = False
        showStringParam = False
        showSensorParam = False
        showOperatingParam = False
        showInputRelayParam = False
        showWeeklySchedule = False

        ' These values live on mainForm, so zeroing them here means the next download starts from
        ' a clean status and an empty progress bar.
        mainForm.downloadSta = 0
        downloaded = False
        mainForm.message_sent = False
        mainForm.ProgressBar1.Value = 0
        mainForm.cntSerialportwarn = 0
    End Sub

End Class
