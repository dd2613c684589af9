''' <summary>
''' Shows readings for up to three gauges picked by checked radio buttons on chartForm, for the day
''' chosen in DateTimePicker1. Loading collects the checked gauge names into gaugeNameStr and draws
''' for the picker's date; changing the date redraws. drawChart and WriteChartExcel both split that
''' list, reset the Values grid, and read each gauge's records into it by hour and minute. The
''' export also builds tab-separated text and writes it to an .xls file on C:. printChart puts the
''' rotated picPrint image into a new Word document with the caption and the date, so gaugeNameStr
''' must be filled by loading before any drawing, export or caption.
''' </summary>
Public Class frmChart
    Dim ctl As Control
    Dim ctl1, ctl2 As RadioButton
    ''' <summary>
    ''' Holds a comma-led list such as ",Temp,Flow"; after Split, element 0 is empty, which is why
    ''' the gauge loops start at index 1.
    ''' </summary>
    Dim gaugeNameStr As String
    Dim custom_date As String
    Dim graphCount As Integer
    ''' <summary>
    ''' Indexed by hour 0–24 and minute 0–60; any cell without a non-null reading keeps the -5000
    ''' fill.
    ''' </summary>
    Dim Values(24, 60) As Double

    Private Sub frmChart_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim gaugeNameStr2 As String
        graphCount = 0
        Try
            ' Only group boxes are searched, and a checked button contributes its name minus the
            ' first three characters, so "rdoTemp" gives "Temp".
            For Each ctl In chartForm.Controls
                If ctl.GetType().ToString() = "System.Windows.Forms.GroupBox" Then
                    ' ctl2 is typed RadioButton, so every control inside such a group box must be
                    ' one, or the cast throws and loading ends in the handler's message.
                    For Each ctl2 In ctl.Controls
                        ' This exit and the one after the inner loop stop the scan once three
                        ' gauges are taken, so later boxes are not examined.
                        If graphCount >= 3 Then Exit For
                        gaugeNameStr2 = ctl2.Name.ToString.Substring(3)
                        If ctl2.Checked Then
                            ' The first append joins onto an unset string, which yields the
                            ' leading comma that drawChart relies on.
                            gaugeNameStr = gaugeNameStr & "," & gaugeNameStr2
                            graphCount += 1
                        End If
                    Next
                    If graphCount >= 3 Then Exit For
                End If
            Next
            drawChartByDate()
        Catch ex As Exception
            MsgBox("Invalid parameter set in frmChart_Load():" & ex.Message)
        End Try
    End Sub

    Sub drawChart(ByVal dateStr As String)
        Dim gaugeStr() As String
        Dim i, j As Integer
        Dim rs As ADODB.Recordset
        Try
            custom_date = dateStr
            gaugeStr = Split(gaugeNameStr, ",")

            ' Resets every cell so readings from an earlier date or gauge set do not survive a
            ' redraw.
            For i = 0 To 24
                For j = 0 To 60
                    Values(i, j) = -5000
                Next
            Next

            For i = 1 To UBound(gaugeStr)
                rs = getReportTXT(gaugeStr(i), dateStr)
                ' EOF and BOF both true means the recordset is empty, so that gauge adds nothing.
                If Not (rs.EOF And rs.BOF) Then
                    While Not rs.EOF
                        If Not IsDBNull(rs.Fields("data_value").Value) Then
                            ' A later record with the same hour and minute, from this or another
                            ' gauge, overwrites the cell; an hour or minute outside the grid
                            ' throws and ends in the handler's message.
                            Values(formatDateStr(rs.Fields("data_date").Value, dateTypes.hourStr), formatDateStr(rs.Fields("data_date").Value, dateTypes.minStr)) = rs.Fields("data_value").Value
                        End If
                        rs.MoveNext()
                    End While
                End If
                rs = Nothing
            Next
            ' The caption uses only the first gauge. With no gauge checked, index 1 does not
            ' exist, so this throws.
            lblGraphCaption.Text = gaugeNames.Item(gaugeStr(1)) & " (" & gaugeUnits.Item(gaugeStr(1)) & ")"
            ' Centres the label, e.g. a form 600 wide and a label 200 wide gives Left 200.
            lblGraphCaption.Left = (Me.Width - lblGraphCaption.Width) / 2
        Catch error_Renamed As Exception
            MsgBox("Invalid parameter set in drawChart():" & error_Renamed.Message)
        End Try
    End Sub

    Public Sub WriteChartExcel(ByVal dateStr As String)
        Dim gaugeStr() As String
        Dim i, j As Integer
        Dim rs As ADODB.Recordset
        Dim valuesString As String
        Try
            custom_date = dateStr
            gaugeStr = Split(gaugeNameStr, ",")

            For i = 0 To 24
                For j = 0 To 60
                    Values(i, j) = -5000
                Next
            Next

            ' The header is the first gauge's caption followed by three tabs and a blank line,
            ' then a column heading row.
            valuesString = ReplaceTR(gaugeNames.Item(gaugeStr(1)) & " (" & gaugeUnits.Item(gaugeStr(1)) & ")") & Chr(9) & Chr(9) & Chr(9) & vbCrLf & vbCrLf
            valuesString = valuesString & "DATA VALUE" & Chr(9) & "DATE" & Chr(9) & "HOUR" & Chr(9) & "MINUTE"
            For i = 1 To UBound(gaugeStr)
                rs = getReportTXT(gaugeStr(i), dateStr)
                If Not (rs.EOF And rs.BOF) Then
                    While Not rs.EOF
                        If Not IsDBNull(rs.Fields("data_value").Value) Then
                            Values(formatDateStr(rs.Fields("data_date").Value, dateTypes.hourStr), formatDateStr(rs.Fields("data_date").Value, dateTypes.minStr)) = rs.Fields("data_value").Value
                            ' Rows from all gauges follow one another with no gauge column; null
                            ' readings are left out of both the grid and the file.
                            valuesString = valuesString & vbCrLf & rs.Fields("data_value").Value & Chr(9) & formatDateStr(rs.Fields("data_date").Value, dateTypes.dateStr) & Chr(9) & formatDateStr(rs.Fields("data_date").Value, dateTypes.hourStr) & Chr(9) & formatDateStr(rs.Fields("data_date").Value, dateTypes.minStr)
                        End If
                        rs.MoveNext()
                    End While
                End If
                rs = Nothing
            Next

            If System.IO.File.Exists("c:\" & chooseDevice & "-Values.xls") Then
                'Delete the file if it exists.
                System.IO.File.Delete("c:\" & chooseDevice & "-Values.xls")
            End If

            ' After the delete, OpenOrCreate makes a fresh file. Because the writer seeks to the
            ' end, keeping an old file would append this export after its contents.
            Dim fs As New System.IO.FileStream("c:\" & chooseDevice & "-Values.xls", IO.FileMode.OpenOrCreate)
            Dim sw As New IO.StreamWriter(fs)
            sw.BaseStream.Seek(0, IO.SeekOrigin.End)
            sw.Write(valuesString)
            ' Flushing before fs.Close is what moves the writer's buffered text into the file.
            sw.Flush()
            fs.Close()
            sw = Nothing
            fs = Nothing
            MsgBox("File is created : c:\" & chooseDevice & "-Values.xls", MsgBoxStyle.Information)
        Catch error_Renamed As Exception
            MsgBox("Invalid parameter set in WriteChartExcel():" & error_Renamed.Message)
        End Try
    End Sub

    Private Sub DateTimePicker1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker1.ValueChanged
        Try
            drawChartByDate()
        Catch ex As Exception
            MsgBox("Invalid parameter set in DateTimePicker1_Value():" & ex.Message)
        End Try
    End Sub

    Private Sub drawChartByDate()
        Dim cDateStr, cDay, cMonth As String
        Try
            ' Prefixing "00" and keeping the last two characters pads to two digits: day 7 gives
            ' "007", then "07"; day 15 gives "0015", then "15".
            cDay = "00" & DateTimePicker1.Value.Day
            cDay = cDay.Substring(cDay.Length - 2, 2)
            cMonth = "00" & DateTimePicker1.Value.Month
            cMonth = cMonth.Substring(cMonth.Length - 2, 2)
            ' Produces year, month and day as yyyyMMdd, the form drawChart passes on to
            ' getReportTXT.
            cDateStr = DateTimePicker1.Value.Year & cMonth & cDay
            drawChart(cDateStr)
        Catch ex As Exception
            MsgBox("Invalid parameter set in drawChartByDate():" & ex.Message)
        End Try
    End Sub

    Private Sub WriteExcelByDate()
        Dim cDateStr, cDay, cMonth As String
        Try
            cDay = "00" & DateTimePicker1.Value.Day
            cDay = cDay.Substring(cDay.Length - 2, 2)
            cMonth = "00" & DateTimePicker1.Value.Month
            cMonth = cMonth.Substring(cMonth.Length - 2, 2)
            cDateStr = DateTimePicker1.Value.Year & cMonth & cDay
            ' Uses the same yyyyMMdd conversion as drawChartByDate, so the file matches the date
            ' on screen.
            WriteChartExcel(cDateStr)
        Catch ex As Exception
            MsgBox("Invalid parameter set in WriteExcelByDate():" & ex.Message)
        End Try
    End Sub

    Sub printChart()
        Dim WordObj As Word.Application
        Dim WordDoc As Word.Document
        Try
            WordObj = New Word.ApplicationClass()
            WordDoc = New Word.DocumentClass()

            ' Turns the displayed image itself a quarter turn clockwise before saving it as the
            ' bitmap that Word inserts.
            picPrint.Image.RotateFlip(Drawing.RotateFlipType.Rotate90FlipNone)
            picPrint.Image.Save("c:\chart.bmp", System.Drawing.Imaging.ImageFormat.Bmp)
            WordObj.Visible = True
            WordDoc = WordObj.Documents.Add()
            WordDoc.InlineShapes.AddPicture("c:\chart.bmp", False, True)
            ' Inserting at range 0,0 puts the caption and a blank line above the picture, while
            ' the next line appends the date at the end.
            WordDoc.Range(0, 0).InsertAfter(Me.lblGraphCaption.Text & vbCrLf & vbCrLf)
            WordDoc.Range.InsertAfter(vbCrLf & Me.DateTimePicker1.Value.Date)
            ' Runs after all text is added, so font, size and bold apply to the whole document.
            WordDoc.Range.Font.Name = "Arial"
            WordDoc.Range.Font.Size = "12"
            WordDoc.Range.Font.Bold = True
        Catch error_Renamed As Exception
            MessageBox.Show("Invalid parameter set in printChart():" & error_Renamed.Message)
        End Try
    End Sub

    Private Sub cmdExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExcel.Click
        ' Exports for the date currently shown in the picker.
        WriteExcelByDate()
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
End Class
