' Handles the menu command that writes downloaded parameters back to the device. It restores them
' through the 527-family or 307 routine, chosen by device model, marks the device as the save
' target, and closes the form on success, when nothing was downloaded, or on failure.
Imports System.Drawing.Printing
Imports Word = Microsoft.Office.Interop.Word

Partial Public Class frmParameters227
    Inherits System.Windows.Forms.Form

    Private Sub MenuItem5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem5.Click

        Try

            Dim ByteToWrite As String



            If chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k" Then
                ByteToWrite = make8BitString(Steady2)
            Else
                ByteToWrite = make8BitString(LED2)
            End If

            modemAcildi = True

            If downloaded = True Then

                ' The 527, 537, 547, 557 and 543k models use restoreParameters527; any other model
                ' value uses restoreParameters307.
                If chooseDevice = "527" Or chooseDevice = "537" Or chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k" Then
                    restoreParameters527()
                Else
                    restoreParameters307()
                End If
                ' The two flags are set as a pair, so the device rather than a file is recorded as
                ' the save target.
                saveParametersToDevice = True
                saveParametersToFile = False

            Else
                MsgBox(LangBufferHash("nothingToDownload"))
            End If

            Me.Close()

        Catch ex As Exception
            MsgBox(LangBufferHash("paramWriteFailDevice"))
            Me.Close()
        End Try

    End Sub

End Class
