Option Strict Off
Option Explicit On
Imports ADODB
Partial Public Class frmParameter319J
	Inherits System.Windows.Forms.Form

    Private Sub MenuItem8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        Me.Close()
    End Sub

    Private Sub MenuItem18_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem18.Click
        frmLogo.ShowDialog(Me)
    End Sub

    Private Sub TabPage1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage1.Click
    End Sub

    Private Sub mItemEventLog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mItemEventLog.Click

        ' Disabled so a second click cannot start another download before this handler finishes;
        ' it is re-enabled at the end.
        mItemEventLog.Enabled = False
        mainForm.downloadParametersForEventLOG()
        parameterHoursModified = False
        MenuItem5.Enabled = True
        MenuItem6.Enabled = True

        checkPassword()
        ' Set only after the download and the password check have both run.
        downloaded = True
        mItemEventLog.Enabled = True
    End Sub
End Class
