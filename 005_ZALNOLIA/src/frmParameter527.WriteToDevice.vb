' On a menu click, restores the downloaded parameters with the routine for the chosen device
' family, flags them for writing to the device rather than to a file, and closes the form.
Partial Public Class frmParameter527
    Inherits System.Windows.Forms.Form

    Private Sub MenuItem5_Click(sender As System.Object, e As System.EventArgs) Handles MenuItem5.Click
        Try
            Dim cihazLED2 As String
            If chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k" Then
                cihazLED2 = make8BitString(Steady2)
            Else
                cihazLED2 = make8BitString(LED2)
            End If

            modemAcildi = True

            If downloaded = True Then
                ' The 527 routine also covers 537 and 545, which the LED2 branch above treats
                ' differently; any other device value uses the 307 routine.
                If chooseDevice = "527" Or chooseDevice = "537" Or chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k" Or chooseDevice = "545" Then
                    restoreParameters527()
                Else
                    restoreParameters307()
                End If

                saveParametersToDevice = True
                saveParametersToFile = False
            Else
                MsgBox(LangugaeManagment.LangBufferHash("nothingToDownload"))
            End If

            ' The form closes even when nothing was downloaded, and any exception shows the
            ' write-failure message before closing.
            Me.Close()
        Catch ex As Exception
            MsgBox(LangugaeManagment.LangBufferHash("paramWriteFailDevice"))
            Me.Close()
        End Try
    End Sub
End Class
