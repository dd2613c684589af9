' Holds seven Boolean show flags and a menu item for a parameters window; when the window starts
' closing, its Closing handler disables the menu item and sets every flag back to False.
Partial Public Class frmParameters
    Inherits System.Windows.Forms.Form
#Region "Forms Code"
    ''' <summary>
    ''' These flags start as False by default, and in this class only the Closing handler writes
    ''' them.
    ''' </summary>
    Dim showPGMParam As Boolean
    Dim showFactoryParam As Boolean
    Dim showStringParam As Boolean
    Dim showSensorParam As Boolean
    Dim showOperatingParam As Boolean
    Dim showInputRelayParam As Boolean
    Dim showWeeklySchedule As Boolean
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem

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

#End Region

End Class
