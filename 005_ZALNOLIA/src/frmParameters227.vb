' Clears this form's display state when the form closes, disabling one menu item and setting seven
' Boolean show flags back to False.
Partial Public Class frmParameters227
    Inherits System.Windows.Forms.Form

    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem

    'If the program is closed, return all variables to false.
    Private showPGMParam As Boolean
    Private showFactoryParam As Boolean
    Private showStringParam As Boolean
    Private showSensorParam As Boolean
    Private showOperatingParam As Boolean
    Private showInputRelayParam As Boolean
    Private showWeeklySchedule As Boolean


    ''' <summary>
    ''' Runs on the Closing event and leaves e.Cancel untouched, so this handler never stops the
    ''' close; it only resets state.
    ''' </summary>
    Private Sub frmParameters_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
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
