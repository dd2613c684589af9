Partial Public Class frmMonitor
    Inherits System.Windows.Forms.Form

    Public WithEvents lbl_OT As System.Windows.Forms.Label
    Private WithEvents OT As AGauge
    Public WithEvents lbl_RPM As System.Windows.Forms.Label
    Private WithEvents RPM As AGauge
    Public WithEvents lbl_GF As System.Windows.Forms.Label
    Private WithEvents GF As AGauge
    Public WithEvents lbl_GTCP As System.Windows.Forms.Label
    Private WithEvents GTCP As AGauge
    Public WithEvents OvalShape2 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Public WithEvents OvalShape1 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Public WithEvents LineShape4 As Microsoft.VisualBasic.PowerPacks.LineShape
    Public WithEvents OvalShape5 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Public WithEvents OvalShape4 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Public WithEvents OvalShape3 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Public WithEvents LineShape6 As Microsoft.VisualBasic.PowerPacks.LineShape

#Region "Form Events"

    Private Sub frmMonitor_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' Cleared only here, not in FormClosing, because FormClosed runs only when no handler
        ' cancelled the close, so a cancelled close leaves GaugeAcik set.
        GaugeAcik = False

    End Sub
    ''' <summary>
    ''' This handler decides whether the close goes ahead. Every path that lets it proceed clears
    ''' isGaugeFromOpen, showGaugesInDesignMode and isDesign, so the next opening starts outside
    ''' layout editing.
    ''' </summary>
    Private Sub frmMonitor_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Only layout editing prompts. Otherwise there are no unsaved positions and the flags are
        ' simply reset.
        If showGaugesInDesignMode Then
            Dim msg As DialogResult = MessageBox.Show(LangBufferHash.Item("frmMonitor_FormClosing_Try_Text"), LangBufferHash.Item("frmMonitor_FormClosing_Try_Text1"), _
                                                      MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            If msg = Windows.Forms.DialogResult.Yes Then
                ' Positions are saved before the flags are cleared, while the form is still in
                ' design mode.
                saveGaugePosition()
                isGaugeFromOpen = False
                showGaugesInDesignMode = False
                isDesign = False
            ElseIf msg = Windows.Forms.DialogResult.No Then

                ' Discard path: same flag reset as Yes but with no save, so edits made this
                ' session are not written.
                isGaugeFromOpen = False
                showGaugesInDesignMode = False
                isDesign = False
            ElseIf msg = Windows.Forms.DialogResult.Cancel Then
                ' Cancelling keeps the form open with all design flags untouched, so editing
                ' continues. Any other result, such as the dialog returning None, falls through
                ' without cancelling or resetting the flags.
                e.Cancel = True
            End If
        Else

            isGaugeFromOpen = False
            showGaugesInDesignMode = False
            isDesign = False
        End If

    End Sub

#End Region

End Class
