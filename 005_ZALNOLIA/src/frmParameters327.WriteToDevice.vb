' Prepares parameters for writing to the device: if data was downloaded, it restores them through
' the routine for the selected device family and marks the save as device-bound, then closes the
' form.
Imports System.IO.Ports
Imports System.Windows.Forms.TreeView
Imports System.Deployment.Application
Imports TextBoxValidate
Imports System.Security.Permissions
Imports Microsoft.VisualBasic.FileIO
Imports System.Drawing.Printing
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Math
Imports Microsoft.VisualBasic.PowerPacks
Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6

Partial Public Class frmParameters327
    Inherits System.Windows.Forms.Form

#Region "Menu Items"
    Private Sub MenuItem5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        Try
            Dim LoraFix As String

            ' Only these three device codes build the string from Steady2; all others, including
            ' 527 and 537, use LED2.
            If chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k" Then
                LoraFix = make8BitString(Steady2)
            Else
                LoraFix = make8BitString(LED2)
            End If
            modemAcildi = True

            If downloaded Then

                ' Any code outside these five goes to the 307 routine.
                If chooseDevice = "527" Or chooseDevice = "537" Or chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k" Then
                    restoreParameters527()
                Else
                    restoreParameters307()
                End If
                saveParametersToDevice = True
                saveParametersToFile = False
            Else
                ' With nothing downloaded, the save flags keep their earlier values.
                MsgBox(LangBufferHash("nothingToDownload"))

            End If

            Me.Close()
        Catch ex As Exception
            ' Any exception from the restore routines lands here, and the form still closes.
            MsgBox(LangBufferHash("paramWriteFailDevice"))
            Me.Close()
        End Try

    End Sub
#End Region
End Class
