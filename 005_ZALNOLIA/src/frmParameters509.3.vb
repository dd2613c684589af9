Imports ZALNOLIA.modFunctions
Imports ZALNOLIA.modFunctions.defaultSettings
Imports ZALNOLIA.modFunctions.generalParameters
Imports Microsoft.Office.Interop

Partial Public Class frmParameters509
    Inherits Form

    Private Sub getLimits(ByVal controlName As String, ByVal key As String, ByVal index As Integer, ByVal dataType As String, ByVal ownerIndex As Integer)

        ' Limits are stored per field as "<limit>_<dataType>" for assignLimits to split.
        If controlName = "pgm0" And ownerIndex = 0 Then

            If index > UBound(programLimits0) Then
                limitsByName.Item(key) = programLimits0(index) & "_" & dataType
            Else
                limitsByName.Item(key) = programLimits0(index) & "_" & dataType
            End If

            Exit Sub
        ElseIf controlName = "pgm1" And ownerIndex = 1 Then

            limitsByName.Item(key) = programLimits1(index) & "_" & dataType
            Exit Sub
        ElseIf controlName = "pgm2" And ownerIndex = 2 Then

            limitsByName.Item(key) = programLimits2(index) & "_" & dataType
            Exit Sub

        ElseIf InStr(controlName, "OIL_TBL_") > 0 _
            Or InStr(controlName, "TEMP_TBL_") > 0 Then

            ' Both table kinds match anywhere in the name and share one limit table.
            limitsByName.Item(key) = programLimits(index) & "_" & dataType
            Exit Sub
        ElseIf controlName = "pass" Then

            limitsByName.Item(key) = 255 & "_" & dataType
        ElseIf controlName = "INDEF" Then

        ElseIf controlName = "RELDEF" Then
        End If
    End Sub

    Private Sub getLimitsOnlyPC(ByVal controlName As String, ByVal key As String, ByVal index As Integer, ByVal dataType As String)

        If controlName = "pgm" Then

            limitsByNameOnlyPC.Item(key) = programLimitsOnlyPC(index) & "_" & dataType
            Exit Sub

        ElseIf InStr(controlName, "OIL_TBL_") > 0 _
            Or InStr(controlName, "TEMP_TBL_") > 0 Then

            limitsByNameOnlyPC.Item(key) = programLimitsOnlyPC(index) & "_" & dataType
            Exit Sub

        ElseIf controlName = "pass" Then

            limitsByNameOnlyPC.Item(key) = 255 & "_" & dataType
        ElseIf controlName = "INDEF" Then

        ElseIf controlName = "RELDEF" Then
        End If
    End Sub

    ''' <summary>
    ''' Expects "LOWxHIGH_type" with hex bounds. For example, "0x3E8_t" gives the bounds &amp;H0 and
    ''' &amp;H3E8 (1000), type "t", before formatDataValue converts them.
    ''' </summary>
    Private Function assignLimits(ByVal limitValue As String, ByVal currentValue As String) As String
        Dim firstLimit As Integer
        Dim secondLimit As Integer

        ' InStr is 1-based and returns 0 when there is no underscore or limitValue is Nothing.
        Dim positionOfUnderscover As Integer = InStr(limitValue, "_")

        If Not IsNothing(limitValue) Then
            Try
                If positionOfUnderscover > 0 Then
                    ' The 1-based position is used as a 0-based start, so this takes everything
                    ' after the underscore.
                    Dim typeOfData As String = limitValue.Substring(positionOfUnderscover, limitValue.Length - positionOfUnderscover)

                    ' Length positionOfUnderscover - 1 takes exactly the characters before the
                    ' underscore.
                    Dim valuesFromLimit() As String = Split(limitValue.Substring(0, positionOfUnderscover - 1), "x")

                    firstLimit = formatDataValue(CDbl("&H" & valuesFromLimit(0)), typeOfData)
                    secondLimit = formatDataValue(CDbl("&H" & valuesFromLimit(1)), typeOfData)

                End If

                ' Bounds are inclusive, and a value outside them is replaced by the nearest bound.
                If CDbl(currentValue) < firstLimit Then
                    Return firstLimit
                ElseIf CDbl(currentValue) > secondLimit Then
                    Return secondLimit
                Else
                    Return currentValue
                End If
            Catch
                ' Any parse failure, such as non-numeric text or a missing "x" part, resets the
                ' field to 0.
                Return 0
            End Try
        Else
            Return currentValue
        End If
    End Function

    Private Sub textChanges(ByVal sender As Object, ByVal e As EventArgs)

        Dim textBox1 As New TextBox
        If sender.Text = "" Then : sender.Text = 0 : End If ' In case the textbox is empty, I want to load 0 first before making the maths.

        Try

            ' Fields with "TEL" in the name are never clamped but still mark the settings as
            ' changed.
            If Not sender.Name.ToString.Contains("TEL") Then
                If sender.Name.ToString.Contains("PC") Then
                    sender.Text = assignLimits(limitsByNameOnlyPC.Item(sender.Name), sender.Text)
                Else
                    sender.Text = assignLimits(limitsByName.Item(sender.Name), sender.Text)
                End If
            End If

            parameterModified = True
            If sender.Name.ToString.Contains("calsaat") Then : parameterHoursModified = True : End If

            If sender.name = "txtpgm1" Then

                ' txtpgm1 holds the decimal places, and only 0, 1 and 2 reformat the related
                ' fields.
                Select Case CInt(sender.text)
                    Case 0

                        textBox1 = GetControl(Me, "txtpgm0")
                        ' Commas are stripped first so the digits are counted without the previous
                        ' separator.
                        textBox1.Text = FormatNumber(textBox1.Text.Replace(",", ""), 0)

                        textBox1 = GetControl(Me, "txtpgm2")
                        textBox1.Text = FormatNumber(textBox1.Text.Replace(",", ""), 0)

                        textBox1 = GetControl(Me, "txtpgm3")
                        textBox1.Text = FormatNumber(textBox1.Text.Replace(",", ""), 0)

                    Case 1

                        textBox1 = GetControl(Me, "txtpgm0")
                        textBox1.Text = FormatNumber(textBox1.Text.Replace(",", ""), 0)
                        ' The comma goes at a fixed position from the left, so "1234" becomes
                        ' "1,234" before formatting to two places.
                        textBox1.Text = FormatNumber(textBox1.Text.Insert(1, ","), 2)

                        textBox1 = GetControl(Me, "txtpgm2")
                        textBox1.Text = FormatNumber(textBox1.Text.Replace(",", ""), 0)
                        textBox1.Text = FormatNumber(textBox1.Text.Insert(1, ","), 2)

                        textBox1 = GetControl(Me, "txtpgm3")
                        textBox1.Text = FormatNumber(textBox1.Text.Replace(",", ""), 0)
                        textBox1.Text = FormatNumber(textBox1.Text.Insert(1, ","), 2)
                    Case 2

                        textBox1 = GetControl(Me, "txtpgm0")
                        textBox1.Text = FormatNumber(textBox1.Text.Replace(",", ""), 0)
                        textBox1.Text = FormatNumber(textBox1.Text.Insert(2, ","), 1)

                        textBox1 = GetControl(Me, "txtpgm2")
                        textBox1.Text = FormatNumber(textBox1.Text.Replace(",", ""), 0)
                        textBox1.Text = FormatNumber(textBox1.Text.Insert(2, ","), 1)

                        textBox1 = GetControl(Me, "txtpgm3")
                        textBox1.Text = FormatNumber(textBox1.Text.Replace(",", ""), 0)
                        textBox1.Text = FormatNumber(textBox1.Text.Insert(2, ","), 1)

                End Select


            ElseIf sender.name = "txtpgm53" Then

                textBox1 = GetControl(Me, "txtpgm53")
                textBox1.Text = FormatNumber(textBox1.Text.Replace(",", ""), 0)
                ' This field is always shown as a whole number, with both separators removed.
                textBox1.Text = FormatNumber(textBox1.Text.Replace(".", ""), 0)

            End If

        Catch ex As Exception

        End Try

    End Sub

End Class
