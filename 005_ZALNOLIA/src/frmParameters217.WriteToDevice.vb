' Writes previously read parameters back to the device from a menu command. If data was
' downloaded, it restores through the 527-family or 307 routine and flags the device as the
' target, not a file. Otherwise it reports nothing to write. The form closes in every path.
Partial Public Class frmParameters217
    Inherits Form

    Private Sub MenuItem5_Click(sender As Object, e As EventArgs) Handles MenuItem5.Click
        Try
            Dim ledSt As String
            If chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k" Then

                ledSt = make8BitString(Steady2)

            Else
                ledSt = make8BitString(LED2)

            End If

            modemAcildi = True
            If downloaded Then
                ' Device codes 527, 537, 547, 557 and 543k use the 527 routine, and every other
                ' code falls to the 307 routine.
                If chooseDevice = "527" Or chooseDevice = "537" Or chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k" Then
                    restoreParameters527()
                Else
                    restoreParameters307()

                End If

                saveParametersToDevice = True
                saveParametersToFile = False

            Else
                MsgBox(LangBufferHash.Item("nothingToDownload"))

            End If

            Close()


        Catch ex As Exception

            ' Any exception shows a failure message and still closes the form.
            MsgBox(LangBufferHash.Item("paramWriteFailDevice"))
            Close()

        End Try
    End Sub
End Class
