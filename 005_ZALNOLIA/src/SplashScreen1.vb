Public Class SplashScreen1
    ' Sub main blocks its thread while the splash shows, so paint at once when it becomes visible.
    Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
        MyBase.OnVisibleChanged(e)
        If Visible Then Refresh()
    End Sub
End Class
