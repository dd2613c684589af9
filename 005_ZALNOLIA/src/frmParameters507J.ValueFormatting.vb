' Converts device parameter values between raw and display form, and gives the unit label for a
' parameter code. Reading scales a raw integer by the factor named in a type string. Writing
' divides by that same factor, so the two conversion functions must keep matching factor tables. A
' menu handler restores downloaded parameters with the routine for the chosen model and then
' closes the form.
Partial Public Class frmParameters507J
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Undoes formatDataValue by multiplying by the reciprocal factor, e.g. 18.5 with "x0.5" gives
    ''' 37.0; "0" and any unlisted type leave the value unchanged.
    ''' </summary>
    Private Function formatDataValueReverse(ByVal data As Double, ByVal dataType As String) As Double


        Dim tetik As Double = 1

        Select Case dataType
            Case "0"
                tetik = 1
            Case "x2"
                tetik = 0.5
            Case "x10"
                tetik = 0.1
            Case "x50"
                tetik = 0.02
            Case "x0.1"
                tetik = 10
            Case "x0.2"
                tetik = 5
            Case "x0.5"
                tetik = 2

            Case Else
                tetik = 1


        End Select


        ' FormatNumber rounds to one decimal and returns text, which is converted back to Double
        ' on return.
        Return FormatNumber(tetik * data, 1)

    End Function

    Private Function formatDataUnit(ByVal data As Integer) As String
        ' Only the high byte picks the unit; the low byte plays no part here.
        Dim dataHigherSide As Integer = hiByte(data)
        Dim unit As String = ""
        Select Case dataHigherSide
            Case 0
                unit = "V"
            Case 1
                unit = "A"
            Case 2
                unit = "Hz"
            Case 3
                unit = "bar"
            Case 4
                unit = "°C"
            Case 5
                unit = "%"
            Case 6
                unit = "rpm"
            Case 7
                unit = "KW"
            Case 8
                ' Time and resistance labels come from the language table, so they follow the
                ' selected language; the other labels are fixed text.
                unit = LangugaeManagment.LangBufferHash.Item("Prm_UnitOfMeasurment_sec")
            Case 9
                unit = LangugaeManagment.LangBufferHash.Item("Prm_UnitOfMeasurment_min")
            Case 10
                unit = LangugaeManagment.LangBufferHash.Item("Prm_UnitOfMeasurment_hour")
            Case 11
                unit = LangugaeManagment.LangBufferHash.Item("Prm_UnitOfMeasurment_day")
            Case 12
                unit = ""
            Case 13
                unit = LangugaeManagment.LangBufferHash.Item("Prm_UnitOfMeasurment_ohms")
            Case 14
                unit = "°"
            Case 15
                ' Codes 12 and 15, and any code not listed, give an empty label.
                unit = ""


        End Select

        Return unit
    End Function


    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        Try


            Dim stringToSend As String


            If chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k" Then
                stringToSend = make8BitString(Steady2)
            Else
                stringToSend = make8BitString(LED2)
            End If

            ' modemAcildi is set before the download check, so it is true even when nothing is
            ' restored.
            modemAcildi = True
            If downloaded Then
                ' Models 527, 537, 547, 557 and 543k use the 527 restore routine; every other
                ' model uses the 307 one.
                If chooseDevice = "527" Or chooseDevice = "537" Or chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k" Then
                    restoreParameters527()
                Else
                    restoreParameters307()
                End If
                ' These flags mark the restored values as going to the device rather than to a
                ' file.
                saveParametersToDevice = True
                saveParametersToFile = False

            Else
                MsgBox(LangugaeManagment.LangBufferHash.Item("nothingToDownload"))
            End If

            ' The form closes on every path, including after the failure message in the handler.
            Me.Close()
        Catch ex As Exception
            MsgBox(LangugaeManagment.LangBufferHash.Item("paramWriteFailDevice"))

            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Scales the raw value by the factor of dataType and keeps one decimal, e.g. 37 with "x0.5" gives 18.5.
    ''' </summary>
    Private Function formatDataValue(ByVal data As Integer, ByVal dataType As String) As Double
        Dim tetik As Double = 1
        Select Case dataType
            Case "x2"
                tetik = 2
            Case "x10"
                tetik = 10
            Case "x50"
                tetik = 50
            Case "x0.1"
                tetik = 0.1
            Case "x0.2"
                tetik = 0.2
            Case "x0.5"
                tetik = 0.5
        End Select
        ' Unlike the reverse function, this converts the formatted text with an explicit CDbl.
        Return CDbl(FormatNumber(tetik * data, 1))
    End Function

End Class
