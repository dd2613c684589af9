Partial Class frmMonitor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Public, so code outside the form can reach this label.
    ''' </summary>
    Public WithEvents lbl_CanopyTemp As System.Windows.Forms.Label
    ''' <summary>
    ''' WithEvents lets Handles clauses bind to this gauge's events.
    ''' </summary>
    Private WithEvents CanOpyTemp As AGauge
End Class
