' Part of a Windows Forms form class that, when the form closes, disables one menu item and clears
' every flag recording which parameter view is shown.
Imports TEXT_TV
Imports System.Drawing.Printing

Partial Public Class frmParameter215
    Inherits System.Windows.Forms.Form

    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar

    ''' <summary>
    ''' Seven display flags share one declaration and start False.
    ''' </summary>
    Dim showPGMParam, showFactoryParam, showStringParam, showSensorParam, showOperatingParam, showInputRelayParam, showWeeklySchedule As Boolean

    ''' <summary>
    ''' Leaves e untouched, so this handler never cancels the close.
    ''' </summary>
    Private Sub frmParameters_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        MenuItem5.Enabled = False
        showPGMParam = False
        showFactoryParam = False
        showStringParam = False
        showSensorParam = False
        showOperatingParam = False
        showInputRelayParam = False
        showWeeklySchedule = False
    End Sub

End Class
