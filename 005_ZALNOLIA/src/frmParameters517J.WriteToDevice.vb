' Handles the menu command that writes parameters to the device. If parameters were downloaded, it
' restores them according to the selected device model and marks the device, not a file, as the
' save destination. The form closes in every case.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Public Class frmParameters517J
    Inherits System.Windows.Forms.Form

#Region "Ana Menu Button events"

    Private Sub MenuItem5_Click(sender As Object, e As System.EventArgs) Handles MenuItem5.Click
        Try

            Dim stringData As String
            If chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k" Then
                stringData = make8BitString(Steady2)
            Else
                stringData = make8BitString(LED2)
            End If
            modemAcildi = True
            If modFunctions.downloaded Then
                ' These five device codes use the 527 restore routine, and any other code falls
                ' back to the 307 routine.
                If chooseDevice = "527" Or chooseDevice = "537" Or chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k" Then
                    restoreParameters527()
                Else
                    restoreParameters307()
                End If

                modFunctions.saveParametersToDevice = True
                modFunctions.saveParametersToFile = False
            Else
                MsgBox(LangugaeManagment.LangBufferHash.Item("nothingToDownload"))
            End If

            Me.Close()

        Catch ex As Exception

            ' Any exception raised above ends here, shows the write-failure message and still
            ' closes the form.
            MsgBox(LangugaeManagment.LangBufferHash.Item("paramWriteFailDevice"))
            Me.Close()
        End Try
    End Sub
#End Region
End Class
