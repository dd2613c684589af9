' On closing, the parameters form disables a menu item and sets every parameter-view flag back to
' False.
Partial Public Class frmParameters507J
    Inherits System.Windows.Forms.Form

    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem

    ''' <summary>
    ''' The form's code shares these seven view flags; each starts False.
    ''' </summary>
    Dim showPGMParam, showFactoryParam, showStringParam,
        showSensorParam, showOperatingParam, showInputRelayParam, _
        showWeeklySchedule As Boolean

    Private Sub frmParameters_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' e.Cancel is never set here, so the close always goes ahead.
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
