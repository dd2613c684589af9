''' <summary>
''' Language chooser dialog that loads its icon from the startup folder and defaults to the English
''' radio button. Button1 sets selectLanguage to 0 for English, otherwise 1. Button2 always sets 0,
''' and both buttons close the dialog.
''' </summary>
Public Class frmPopMessage
    Public selectLanguage As Integer

    Private Sub frmPopMessage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Icon = New Icon(Application.StartupPath & "\genseticonNNnn.ico")

        rdbtnEng.Checked = True

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If rdbtnEng.Checked Then
            selectLanguage = 0
        Else
            selectLanguage = 1
        End If
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        selectLanguage = 0
        Me.Close()
    End Sub
End Class
