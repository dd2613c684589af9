' Holds the menu items, progress bar and panel-open flags of a parameters window, plus a shared
' 8096-byte buffer (indexes 0 to 8095) that every instance of the form uses. When the form closes,
' its handler clears all the panel flags and resets download and messaging state on mainForm. This
' way a later session starts from zero instead of from whatever state the last transfer reached.
Imports System
Imports ADODB
Imports Microsoft.Office.Interop
Imports TextBoxValidate
Imports ZALNOLIA.modFunctions


<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmParameters509
    Inherits System.Windows.Forms.Form

    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents miSavingToDevice As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem15 As System.Windows.Forms.MenuItem
    Friend WithEvents miEventLog As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem16 As System.Windows.Forms.MenuItem
    Friend WithEvents mItemEventLog As System.Windows.Forms.MenuItem

    '========================================================================
    ' Variables to check if Panel Child forms are opened or not
    '========================================================================
    Private showPGMParam As Boolean
    Private showFactoryParam As Boolean
    Private showStringParam As Boolean
    Private showSensorParam As Boolean
    Private showOperatingParam As Boolean
    Private showInputRelayParam As Boolean
    Private showWeeklySchedule As Boolean
    '========================================================================
    ' Variables to Save Parameters through Serial Port
    '========================================================================
    Public Shared LngBuff(8095) As Byte
    '========================================================================
    ' Procedure for Closing the Form
    '========================================================================
    Private Sub frmParameters509_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' MenuItem5 is turned off here, and nothing in this handler turns it back on.
        MenuItem5.Enabled = False
        ' All seven panel flags are set to False so that none of them still reports a child panel
        ' as open after closing.
        showPGMParam = False
        showFactoryParam = False
        showStringParam = False
        showSensorParam = False
        showOperatingParam = False
        showInputRelayParam = False
        showWeeklySchedule = False

        ' Download status is reset whatever point the transfer had reached: downloadSta returns to
        ' 0 and downloaded is set to True.
        mainForm.downloadSta = 0
        downloaded = True

        ' The main form's message flag, progress bar and serial port warning counter are cleared
        ' so the next session starts with an empty bar and a zero count.
        mainForm.message_sent = False
        mainForm.ProgressBar1.Value = 0
        mainForm.cntSerialportwarn = 0
    End Sub

End Class
