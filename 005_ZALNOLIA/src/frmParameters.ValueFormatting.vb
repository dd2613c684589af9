' Formats and converts parameter values shown on the parameters form and confirms writing
' parameters to the device. A text-change handler clamps an edited box to the limits found by its
' control name and marks the parameters as modified. Two matching functions scale a raw integer by
' a factor code for display and undo that scaling, and another picks a unit label from the value
' hiByte returns. The menu handler restores parameters for the chosen device family, flags them
' for saving to the device and closes the form.
Imports TextBoxValidate
Imports Microsoft.Office.Interop
Partial Public Class frmParameters
    Inherits System.Windows.Forms.Form

    Private Sub textChangesID(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim prm_TextBox As New TextBox, tmp_Value As Integer, tmp_buffer1 As Integer
        tmp_buffer1 = &HFFFF
        tmp_Value = 0
        ' An empty box is set to 0 first so the limit check and number formatting below get a
        ' numeric string.
        If sender.Text = "" Then
            sender.Text = 0
        End If

        tmp_buffer1 = sender.Text
        Try
            ' Limits are looked up by the control's Name, so each box clamps against its own
            ' range.
            sender.Text = assignLimits(limitsByNameOnlyPC(sender.Name), sender.Text)
            parameterModified = True
            ' Periods are removed and the value is reformatted with no decimals; any error here is
            ' caught and ignored, leaving the text as it was.
            sender.Text = FormatNumber(sender.Text.Replace(".", ""), 0)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Multiplies a raw value by the factor named by dataType and rounds it to one decimal, e.g. 37
    ''' with "x0.5" gives 18.5; unknown codes use a factor of 1.
    ''' </summary>
    Private Function formatDataValue(ByVal data As Integer, ByVal dataType As String) As Double
        Dim x, tmp_Value As Double
        x = 1
        Select Case dataType
            Case "0"
                x = 1
            Case "x2"
                x = 2
            Case "x10"
                x = 10
            Case "x50"
                x = 50
            Case "x0.1"
                x = 0.1
            Case "x0.2"
                x = 0.2
            Case "x0.5"
                x = 0.5
            Case Else
                x = 1
        End Select
        tmp_Value = FormatNumber(x * data, 1)
        Return tmp_Value
    End Function
    ''' <summary>
    ''' Inverse of formatDataValue using reciprocal factors, e.g. 18.5 with "x0.5" gives 37, so a
    ''' displayed value converts back to its raw value.
    ''' </summary>
    Private Function formatDataValueReverse(ByVal data As Double, ByVal dataType As String) As Double
        Dim x, tmp_Value As Double
        x = 1
        Select Case dataType
            Case "0"
                x = 1
            Case "x2"
                x = 0.5
            Case "x10"
                x = 0.1
            Case "x50"
                x = 0.02
            Case "x0.1"
                x = 10
            Case "x0.2"
                x = 5
            Case "x0.5"
                x = 2
            Case Else
                x = 1
        End Select
        tmp_Value = FormatNumber(x * data, 1)
        Return tmp_Value
    End Function

    Private Function formatDataUnit(ByVal data As Integer) As String
        Dim hAlarmLowAlarm As Integer, tmp_hAlarmLowAlarmStr As String
        hAlarmLowAlarm = hiByte(data)
        tmp_hAlarmLowAlarmStr = ""
        ' Codes 8 to B and D use translated labels from LangBufferHash; C, F and any value above F
        ' give an empty string.
        Select Case hAlarmLowAlarm
            Case &H0S
                tmp_hAlarmLowAlarmStr = "V"
            Case &H1S
                tmp_hAlarmLowAlarmStr = "A"
            Case &H2S
                tmp_hAlarmLowAlarmStr = "Hz"

            Case &H3S
                tmp_hAlarmLowAlarmStr = "bar"

            Case &H4S
                tmp_hAlarmLowAlarmStr = "°C"

            Case &H5S
                tmp_hAlarmLowAlarmStr = "%"

            Case &H6S
                tmp_hAlarmLowAlarmStr = "rpm"
            Case &H7S
                tmp_hAlarmLowAlarmStr = "KW"
            Case &H8S
                tmp_hAlarmLowAlarmStr = LangBufferHash.Item("Prm_UnitOfMeasurment_sec")
            Case &H9S
                tmp_hAlarmLowAlarmStr = LangBufferHash.Item("Prm_UnitOfMeasurment_min")
            Case &HAS
                tmp_hAlarmLowAlarmStr = LangBufferHash.Item("Prm_UnitOfMeasurment_hour")
            Case &HBS
                tmp_hAlarmLowAlarmStr = LangBufferHash.Item("Prm_UnitOfMeasurment_day")
            Case &HCS
                tmp_hAlarmLowAlarmStr = ""
            Case &HDS
                tmp_hAlarmLowAlarmStr = LangBufferHash.Item("Prm_UnitOfMeasurment_ohms")
            Case &HES
                tmp_hAlarmLowAlarmStr = "°"
            Case &HFS
                tmp_hAlarmLowAlarmStr = ""
            Case Else
        End Select
        Return tmp_hAlarmLowAlarmStr
    End Function
    Private Sub MenuItem5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        Dim tmp_string8 As String
        Try
            If chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k" Then
                tmp_string8 = make8BitString(Steady2)

            Else
                tmp_string8 = make8BitString(LED2)
            End If
            modemAcildi = True
            If downloaded = True Then
                ' These device codes use the 527 restore path; every other code uses the 307 path.
                If chooseDevice = "527" Or chooseDevice = "537" Or chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k" Or chooseDevice = "545" Then
                    restoreParameters527()
                Else
                    restoreParameters307()
                End If

                ' These flags send the restored parameters to the device rather than to a file.
                saveParametersToDevice = True
                saveParametersToFile = False
            Else
                MsgBox(LangBufferHash.Item("nothingToDownload"))
            End If
            ' The form closes whether or not anything was downloaded, and also when an exception
            ' occurs.
            Me.Close()
        Catch ex As Exception
            MsgBox(LangBufferHash.Item("paramWriteFailDevice"))
            Me.Close()
        End Try
    End Sub
End Class
