' Supports the parameter form by clamping edited text boxes to per-control limits, converting raw
' integer parameter values to and from scaled display values, turning a unit code into a unit
' label, and handling the menu command that restores parameters and flags them for writing to the
' device. formatDataValue and formatDataValueReverse use the same scale codes with inverse
' multipliers. The menu handler reads the form-level state chooseDevice and downloaded, then sets
' the save flags and closes the form.
Imports Microsoft.Win32
Imports System.io.ports
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Partial Public Class frmParameters517
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Private Sub textChangesID(ByVal sender As Object, ByVal e As System.EventArgs)
        'UPDATE controls
        Dim responseValue As Integer
        Dim responseValue2 As Integer
        Dim dataTemp As New TextBox
        responseValue2 = 0
        responseValue = 65535
        ' An emptied box is set to "0" so that assignLimits always receives a number.
        If sender.Text = "" Then
            sender.Text = "0"
            responseValue = CInt(sender.Text)
        Else
            Integer.TryParse(sender.Text, responseValue)

        End If
        Try

            ' The limits are looked up by the control's Name, so each edited box needs an entry in
            ' limitsByNameOnlyPC. If the lookup or clamping throws, the exception is swallowed,
            ' the text stays as typed, and parameterModified is not set.
            sender.Text = assignLimits(limitsByNameOnlyPC.Item(sender.Name), sender.Text)

            parameterModified = True

            dataTemp.Text = FormatNumber(dataTemp.Text.Replace(".", ""), 0, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)

        Catch ex As Exception

        End Try
    End Sub

    Private Function formatDataValue(ByVal data As Integer, ByVal dataType As String) As Double
        Dim result As Double
        Dim multipler As Double = 1
        ' The scale code picks the factor applied to the raw value, and unknown codes fall back to
        ' 1. Example: data 37 with "x0.5" gives 18.5, and data 7 with "x10" gives 70.
        Select Case dataType
            Case "0"
                multipler = 1
            Case "x2"
                multipler = 2
            Case "x10"
                multipler = 10
            Case "x50"
                multipler = 50
            Case "x0.1"
                multipler = 0.1
            Case "x0.2"
                multipler = 0.2
            Case "x0.5"
                multipler = 0.5
            Case Else
                multipler = 1
        End Select
        ' FormatNumber returns a string rounded to one decimal, which is converted back to Double
        ' on assignment.
        result = FormatNumber((multipler * data), 1)
        Return result
    End Function

    Private Function formatDataValueReverse(ByVal data As Double, ByVal dataType As String) As Double
        Dim result As Double
        Dim multipler As Double = 1
        ' Each factor is the inverse of the one in formatDataValue, turning a display value back
        ' into a raw one. Example: 18.5 with "x0.5" gives 18.5 * 2 = 37.
        Select Case dataType
            Case "0"
                multipler = 1
            Case "x2"
                multipler = 1 / 2
            Case "x10"
                multipler = 1 / 10
            Case "x50"
                multipler = 1 / 50
            Case "x0.1"
                multipler = 1 / (1 / 10)
            Case "x0.2"
                multipler = 1 / (1 / 5)
            Case "x0.5"
                multipler = 1 / (1 / 2)
            Case Else
                multipler = 1
        End Select
        ' Rounding to one decimal can lose precision on large divisors. Example: 37 with "x50"
        ' gives 0.74, which is stored as 0.7.
        result = FormatNumber((multipler * data), 1)
        Return result
    End Function

    Private Function formatDataUnit(ByVal data As Integer) As String
        Dim result As String
        Dim unit As Integer
        ' The unit code is whatever hiByte returns for data, and it selects the label below.
        unit = hiByte(data)
        result = ""
        Select Case unit
            Case 0
                result = "V"
            Case 1
                result = "A"
            Case 2
                result = "Hz"
            Case 3
                result = "bar"
            Case 4
                result = "°C"
            Case 5
                result = "%"
            Case 6
                result = "rpm"
            Case 7
                result = "KW"
            Case 8 'sec
                ' Time and resistance units are fetched from the language table so they follow the
                ' selected language, while the other symbols are fixed.
                result = LangugaeManagment.LangBufferHash.Item("Prm_UnitOfMeasurment_sec")
            Case 9 'min
                result = LangugaeManagment.LangBufferHash.Item("Prm_UnitOfMeasurment_min")
            Case 10 'hour
                result = LangugaeManagment.LangBufferHash.Item("Prm_UnitOfMeasurment_hour")
            Case 11 'day
                result = LangugaeManagment.LangBufferHash.Item("Prm_UnitOfMeasurment_day")
            Case 12
                result = ""
            Case 13 'ohm
                result = LangugaeManagment.LangBufferHash.Item("Prm_UnitOfMeasurment_ohms")
            Case 14
                result = "°"
            Case 15
                ' Codes 12 and 15, and any code not listed, return an empty string.
                result = ""
        End Select
        Return result
    End Function

    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click

        Dim message As String

        Try
            If chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k" Then

                message = make8BitString(Steady2)
            Else
                message = make8BitString(LED2)
            End If

            modemAcildi = True

            ' Parameters are restored only after a download. The 527 family restore covers these
            ' five device types, and every other type uses the 307 restore.
            If downloaded Then
                If chooseDevice = "527" Or _
                               chooseDevice = "537" Or _
                                chooseDevice = "547" Or _
                                 chooseDevice = "557" Or _
                                    chooseDevice = "543k" Then
                    Call restoreParameters527()
                Else
                    Call restoreParameters307()
                End If

                ' The data is marked for the device rather than a file before the form closes.
                saveParametersToDevice = True
                saveParametersToFile = False
            Else
                MsgBox(LangugaeManagment.LangBufferHash.Item("nothingToDownload"))
            End If

            Me.Close()


        Catch ex As Exception
            ' On any error the failure message is shown and the form still closes, so the dialog
            ' never stays open after this command.
            MsgBox(LangugaeManagment.LangBufferHash.Item("paramWriteFailDevice"))
            Me.Close()

        End Try


    End Sub

#End Region

End Class
