' Part of a parameters form whose closing handler disables MenuItem5, clears every section-display
' flag and resets shared download and progress state on mainForm.
Partial Public Class frmParameters109
    Inherits System.Windows.Forms.Form

    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents miSavingToDevice As System.Windows.Forms.MenuItem
    Friend WithEvents miLoadFromFile As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem15 As System.Windows.Forms.MenuItem
    Friend WithEvents mItemEventLog As System.Windows.Forms.MenuItem

#Region "vars"
    ''' <summary>
    ''' These flags record which parameter groups are shown, and the closing handler sets each one
    ''' back to False.
    ''' </summary>
    Dim showPGMParam As Boolean
    Dim showFactoryParam As Boolean
    Dim showStringParam As Boolean
    Dim showSensorParam As Boolean
    Dim showOperatingParam As Boolean
    Dim showInputRelayParam As Boolean
    Dim showWeeklySchedule As Boolean
#End Region


    Private Sub frmParameters109_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        MenuItem5.Enabled = False
        showPGMParam = False
        showFactoryParam = False
        showStringParam = False
        showSensorParam = False
        showOperatingParam = False
        showInputRelayParam = False
        showWeeklySchedule = False
        ' Sets mainForm's download status to 0, sets downloaded to True, clears mainForm's
        ' sent-message flag, empties its progress bar and zeroes its serial-port warning count.
        mainForm.downloadSta = 0
        downloaded = True
        mainForm.message_sent = False
        mainForm.ProgressBar1.Value = 0
        mainForm.cntSerialportwarn = 0
    End Sub


End Class
