''' <summary>
''' Hands plain text to a printer through the system's print spooler (CUPS: lp -d printer).
''' </summary>
Public Class RawPrinterHelper
    ''' <summary>True when the spooler accepted the job.</summary>
    Public Shared Function SendStringToPrinter(ByVal printerName As String, ByVal text As String) As Boolean
        Dim psi As New ProcessStartInfo("lp", "-d """ & printerName & """")
        psi.UseShellExecute = False
        psi.RedirectStandardInput = True
        Try
            Using p As Process = Process.Start(psi)
                p.StandardInput.Write(text)
                p.StandardInput.Close()
                p.WaitForExit()
                Return p.ExitCode = 0
            End Using
        Catch ex As ComponentModel.Win32Exception
            Return False
        End Try
    End Function
End Class
