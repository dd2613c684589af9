' Hosts a set of gauge controls and handles three things: closing the form, repositioning gauges
' by dragging while design mode is on, and turning clicks on the mode pictures into status
' requests. Closing clears GaugeAcik. Unless the close is cancelled, it also resets the shared
' flags isGaugeFromOpen, showGaugesInDesignMode and isDesign; if gauges were shown in design mode,
' the user is first asked whether to keep their positions through saveGaugePosition. The three
' mouse handlers share dragging, beginX and beginY: press records the grab point, move shifts the
' gauge's parent by the offset from it, and release ends the drag.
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

        ' FormClosed only follows a FormClosing that was not cancelled, so GaugeAcik stays set
        ' when the user cancels the save prompt.
        GaugeAcik = False

    End Sub
    Private Sub frmMonitor_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' The question is asked only when gauges were shown in design mode; otherwise the three
        ' flags are simply reset. Both prompt texts are looked up in LangBufferHash by key.
        If showGaugesInDesignMode Then
            Dim msg As DialogResult = MessageBox.Show(LangBufferHash.Item("frmMonitor_FormClosing_Try_Text"), LangBufferHash.Item("frmMonitor_FormClosing_Try_Text1"), _
                                                      MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            If msg = Windows.Forms.DialogResult.Yes Then
                ' Yes stores the positions first and then resets the same three flags as No does,
                ' so the two answers differ only in the saving.
                saveGaugePosition()
                isGaugeFromOpen = False
                showGaugesInDesignMode = False
                isDesign = False
            ElseIf msg = Windows.Forms.DialogResult.No Then

                isGaugeFromOpen = False
                showGaugesInDesignMode = False
                isDesign = False
            ElseIf msg = Windows.Forms.DialogResult.Cancel Then
                ' Cancel keeps the form open with every flag and gauge position unchanged, and
                ' FormClosed is not raised.
                e.Cancel = True
            End If
        Else

            isGaugeFromOpen = False
            showGaugesInDesignMode = False
            isDesign = False
        End If

    End Sub

#End Region

#Region "Design Mode"

    ' In design mode a gauge is dragged by the mouse; its group box moves with it.
    Private Sub Gauge_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _
        NWVPR.MouseDown, NWVPS.MouseDown, NWVPT.MouseDown, NWVPRS.MouseDown, NWVPST.MouseDown, NWVPTR.MouseDown, mainsFrequency.MouseDown, GVPU.MouseDown, _
        GVPV.MouseDown, GVPW.MouseDown, GVPUV.MouseDown, GVPVW.MouseDown, GVPWU.MouseDown, GF.MouseDown, GCPU.MouseDown, GCPV.MouseDown, _
        GCPW.MouseDown, GKW.MouseDown, GTCP.MouseDown, EartCurrent.MouseDown, RPM.MouseDown, appPower1.MouseDown, appPower2.MouseDown, appPower3.MouseDown, _
        reacPower1.MouseDown, reacPower2.MouseDown, reacPower3.MouseDown, AV.MouseDown, WT.MouseDown, OP.MouseDown, OT.MouseDown, FL.MouseDown, _
        CanOpyTemp.MouseDown
        ' A drag starts only with the left button while isDesign is set, so outside design mode
        ' pressing a gauge has no effect here.
        If isDesign And e.Button = Windows.Forms.MouseButtons.Left Then
            dragging = True
            ' e.X and e.Y are relative to the gauge itself, so the grab point is stored in gauge
            ' coordinates.
            beginX = e.X
            beginY = e.Y
        End If
    End Sub

    Private Sub Gauge_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _
        NWVPR.MouseMove, NWVPS.MouseMove, NWVPT.MouseMove, NWVPRS.MouseMove, NWVPST.MouseMove, NWVPTR.MouseMove, mainsFrequency.MouseMove, GVPU.MouseMove, _
        GVPV.MouseMove, GVPW.MouseMove, GVPUV.MouseMove, GVPVW.MouseMove, GVPWU.MouseMove, GF.MouseMove, GCPU.MouseMove, GCPV.MouseMove, _
        GCPW.MouseMove, GKW.MouseMove, GTCP.MouseMove, EartCurrent.MouseMove, RPM.MouseMove, appPower1.MouseMove, appPower2.MouseMove, appPower3.MouseMove, _
        reacPower1.MouseMove, reacPower2.MouseMove, reacPower3.MouseMove, AV.MouseMove, WT.MouseMove, OP.MouseMove, OT.MouseMove, FL.MouseMove, _
        CanOpyTemp.MouseMove
        If dragging Then
            ' The parent container is moved rather than the gauge, so the gauge keeps its place
            ' inside it.
            Dim grp As Control = CType(sender, Control).Parent
            ' Once the parent has moved, the cursor sits at the grab point again in gauge
            ' coordinates, so each move adds only the new offset. For example, grabbed at X 10 and
            ' moved to X 15, Left grows by 5 and the gauge-relative X is back to 10.
            grp.Left += e.X - beginX
            grp.Top += e.Y - beginY
        End If
    End Sub

    Private Sub Gauge_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _
        NWVPR.MouseUp, NWVPS.MouseUp, NWVPT.MouseUp, NWVPRS.MouseUp, NWVPST.MouseUp, NWVPTR.MouseUp, mainsFrequency.MouseUp, GVPU.MouseUp, _
        GVPV.MouseUp, GVPW.MouseUp, GVPUV.MouseUp, GVPVW.MouseUp, GVPWU.MouseUp, GF.MouseUp, GCPU.MouseUp, GCPV.MouseUp, _
        GCPW.MouseUp, GKW.MouseUp, GTCP.MouseUp, EartCurrent.MouseUp, RPM.MouseUp, appPower1.MouseUp, appPower2.MouseUp, appPower3.MouseUp, _
        reacPower1.MouseUp, reacPower2.MouseUp, reacPower3.MouseUp, AV.MouseUp, WT.MouseUp, OP.MouseUp, OT.MouseUp, FL.MouseUp, _
        CanOpyTemp.MouseUp
        ' Cleared on any button release and regardless of isDesign, so a drag never carries over
        ' past a release.
        dragging = False
    End Sub

#End Region

#Region "Mode Buttons"

    Private Sub picAuto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picAuto.Click
        ' Each mode picture sends one fixed key; what the key does is decided inside updateStatus.
        updateStatus("flashAuto")
    End Sub

    ' SendMessage has no run command; the run picture starts the load test.
    Private Sub picRun_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picRun.Click
        updateStatus("flashLoadTest")
    End Sub

    Private Sub picStop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picStop.Click
        updateStatus("flashOff")
    End Sub

    Private Sub picTest_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picTest.Click
        updateStatus("flashTest")
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
    End Sub

#End Region

End Class
