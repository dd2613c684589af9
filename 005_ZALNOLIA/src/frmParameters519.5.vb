Partial Public Class frmParameters519
    Inherits System.Windows.Forms.Form

    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        Me.Close()
    End Sub

    Private Sub MenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem15.Click
        frmLogo.ShowDialog(Me)
    End Sub

#Region "---   EVENT LOG PARAMETER"
    Private Sub TabPage1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabPage1.Click

    End Sub

    Private Sub mItemEventLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mItemEventLog.Click
        ' Disabled first so a second click cannot start another download while this one runs; it
        ' is re-enabled only at the end.
        mItemEventLog.Enabled = False
        mainForm.downloadParametersForEventLOG()
        parameterHoursModified = False

        ' These two entries become usable only once a download has run.
        MenuItem5.Enabled = True
        MenuItem6.Enabled = True
        Call checkPassword()

        ' Set only after the password check returns.
        downloaded = True
        mItemEventLog.Enabled = True
    End Sub
#End Region

End Class
