' Reads data blocks from the connected gauge and writes parameters back to it. It also saves the
' parameter image to a .prm file and merges a downloaded gauge database into a local XML file.
' Each download routine sets the part range (partNo to endPart), a non-zero downloadSta and fresh
' fail counters, sends the first request, and then blocks in waitUntilDownloadComplete while timer
' ticks carry the transfer on. Device handling depends on the chooseDevice code string. The
' database merge runs in stages through Temp\temp.xml and ends by swapping that file in for the
' target, keeping the previous file as a .old copy.
Imports System.Security.Cryptography
Imports System.IO
Imports System.Text.Encoding
Imports System.Data
Imports System.Xml

Partial Public Class frmMain

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the path chosen in saveToFile and is cleared to "" only after the written file passes
    ''' the read-back check.
    ''' </summary>
    Public saveFileName As String
    ''' <summary>
    ''' Counts the saves made by saveToFile; on the fifth it disposes dlgSave and goes back to 0.
    ''' </summary>
    Public sayac As Integer
    ''' <summary>
    ''' Only read in this file, where downloadSITE_ID copies it into ilerlePointer before waiting.
    ''' </summary>
    Dim receiveModemTimeOut As Integer

    ''' <summary>
    ''' saveToFile sets this dialog's filter to *.prm each time before showing it.
    ''' </summary>
    Friend WithEvents dlgSave As System.Windows.Forms.SaveFileDialog

    ''' <summary>
    ''' Reads parts 9 through 11. Unlike the other download routines it does not call
    ''' resetReadTimers; instead it sets the timer intervals itself from the link type and device
    ''' code, then blocks until the transfer ends.
    ''' </summary>
    Sub downloadSITE_ID()
        startTim = instantTmr()
        partNo = 9
        endPart = 11
        ' A value of 2 marks a read from the gauge, and waitUntilDownloadComplete keeps looping
        ' until it drops back to 0.
        downloadSta = 2 '--- Download from the gauge this time
        ' Both counters are zeroed so retry counting for this transfer starts from nothing.
        failCnt = 0
        totalFail = 0
        '--- Build and send command
        sendMessage51()

        '--- Check if it is modem related
        If btnModem.Checked Or btnLandMod.Checked Then
            ' Over a modem, codes 537/547/557/543k poll fastest (50 ms on both timers), and 527
            ' gets 50/100 ms. Any other code uses 1000/200 ms, or 500/1000 ms with the land modem;
            ' for example "327" with btnLandMod checked ends at receive 500 and RS232 1000.
            If chooseDevice = "537" Or chooseDevice = "547" _
            Or chooseDevice = "557" Or chooseDevice = "543k" Then
                tmrRecieveData.Interval = 50
                tmrRS232.Interval = 50
            ElseIf chooseDevice = "527" Then
                tmrRecieveData.Interval = 50
                tmrRS232.Interval = 100
            Else
                tmrRecieveData.Interval = 1000
                tmrRS232.Interval = 200
                ' The land-modem override exists only in this branch, so the listed device codes
                ' keep their short intervals on either modem type.
                If btnLandMod.Checked Then
                    tmrRecieveData.Interval = 500
                    tmrRS232.Interval = 1000
                End If
            End If
        Else
            ' On a direct link the receive timer always ticks at 50 ms. The RS232 interval is
            ' changed only for the listed codes, and any other device keeps the interval it
            ' already had.
            tmrRecieveData.Interval = 50
            If chooseDevice = "537" Or chooseDevice = "547" _
            Or chooseDevice = "557" Or chooseDevice = "543k" Then
                tmrRS232.Interval = 50
            ElseIf chooseDevice = "527" Then
                tmrRS232.Interval = 100
            End If
        End If
        ' These values are set before the wait loop starts, so the timer handlers that run inside
        ' it see them.
        message_sent = True
        ilerlePointer = receiveModemTimeOut
        stepstate = 1
        '--- Wait while DELAY is in the process
        waitUntilDownloadComplete()
    End Sub


    ''' <summary>
    ''' Pumps window messages, so the receive and timeout timers run, until the transfer just
    ''' started ends: downloadSta returns to 0 on completion and on failure (timeOutCheck,
    ''' unplugged port). While an incoming alarm call runs, the transfer never completes
    ''' (messageService2 and the like), and ReceiveAlarm's steps go on by ticks instead.
    ''' </summary>
    Sub waitUntilDownloadComplete()
        Do While downloadSta <> 0 And Not tmrReceiveAlarmModem.Enabled
            ' DoEvents lets the timer Tick handlers run on this same UI thread; without it nothing
            ' could change downloadSta and the loop would never exit.
            Application.DoEvents()
            ' Sleeping 1 ms between pumps keeps the loop from spinning a core at full load.
            Threading.Thread.Sleep(1)
        Loop
    End Sub

    ''' <summary>
    ''' Reads only the final block for the device type. 527/537 read from part 63 to
    ''' memoryLogoOfset509, 547/557/543k read parts 15 to 16, and every other code reads parts 31 to
    ''' 32.
    ''' </summary>
    Sub downloadLastPart()
        '--- Always do this:
        resetReadTimers()
        If chooseDevice = "527" Or chooseDevice = "537" Then
            partNo = 63
            endPart = memoryLogoOfset509
        ElseIf chooseDevice = "547" Or chooseDevice = "557" _
        Or chooseDevice = "543k" Then
            partNo = 15
            endPart = 16
        Else
            partNo = 31
            endPart = 32
        End If
        startTim = instantTmr()
        downloadSta = 2 '--- Download from the gauge this time
        failCnt = 0
        totalFail = 0
        '--- Build and send command
        sendMessage51()
        '--- wait until message timeout (or modem timeout)
        '---   exits when message counter goes beyond MAX_FAIL
        message_sent = True
        '--- Wait while DELAY is in the process
        waitUntilDownloadComplete()
    End Sub

    ''' <summary>
    ''' Reads from part 0 up to an end part that depends on the device. For example, "327" reads
    ''' parts 0 to 31, and an unlisted code reads 0 to 32.
    ''' </summary>
    Sub downloadParameters()
        '--- Always do this:
        resetReadTimers()
        ' A finished write leaves downloadFlag set; the parameter windows show a read only when it is clear.
        downloadFlag = False

        partNo = 0
        If chooseDevice = "527" Or chooseDevice = "537" Then
            endPart = memoryLogoOfset509
        ElseIf chooseDevice = "547" _
        Or chooseDevice = "557" _
        Or chooseDevice = "543k" Then
            ' Either value of insideVersionSelect gives endPart 24 here.
            If insideVersionSelect = 4 Then
                endPart = 24 'downloads until the end of serial number
            Else '--- Networl 547
                endPart = 24
            End If
        ElseIf chooseDevice = "327" Then
            endPart = 31
        Else
            endPart = 32
        End If
        startTim = instantTmr()
        downloadSta = 2 '--- Download from the gauge this time
        failCnt = 0
        totalFail = 0
        '--- Build and send command
        sendMessage51()
        '--- wait until message timeout (or modem timeout)
        '---   exits when message counter goes beyond MAX_FAIL
        message_sent = True
        '--- Wait while DELAY is in the process
        waitUntilDownloadComplete()
    End Sub

    Sub DownloadLevels()
        ' With no connected device nothing is sent and the call returns at once.
        If isDeviceConnected Then
            downloadParamLevels()
        End If
    End Sub

    ''' <summary>
    ''' Starts at part 0 but does not set endPart, so the read stops at whatever endPart the
    ''' previous download left behind.
    ''' </summary>
    Sub downloadParamLevels()
        '--- Always do this:
        resetReadTimers()

        partNo = 0
        startTim = instantTmr()
        downloadSta = 2 '--- Download from the gauge this time
        failCnt = 0
        totalFail = 0
        '--- Build and send command
        sendMessage51()
        '--- wait until message timeout (or modem timeout)
        '---   exits when message counter goes beyond MAX_FAIL
        message_sent = True
        '--- Wait while DELAY is in the process
        waitUntilDownloadComplete()
    End Sub



    ''' <summary>
    ''' modemAcildi is set before the check, so it is set even when nothing is written. The level
    ''' data is first put into the 527 image and then sent as access parameters; both happen only
    ''' after an earlier download has set downloaded.
    ''' </summary>
    Sub WriteAccessLevelTodevice()
        modemAcildi = True
        If downloaded = True Then
            OverWriteEEpromParameterLevels527()
            saveAccessToDevice()
        Else
            MsgBox(LangBufferHash("nothingToDownload"))
        End If


    End Sub

    '--- Download Parameters routine for Event LOG only
    Sub downloadParametersForEventLOG()
        '--- Always Do This:
        resetReadTimers()

        'initialize event log
        For i As Integer = 0 To EventLog527.Length - 1
            ' Every entry is preset to &HFF, so any entry the transfer does not fill keeps that
            ' value.
            EventLog527(i) = &HFF
        Next

        ' Start and end are equal by default, so only part 1848 is read. Devices 545/547/543k with
        ' inside version 3, 4 or 5 extend the end to 2047, which is 2047 - 1848 + 1 = 200 parts.
        eventLogStartPartNo = 1848
        eventLogPartNo = eventLogStartPartNo
        eventLogEndPartNo = eventLogStartPartNo

        If chooseDevice = "545" Or chooseDevice = "547" Or chooseDevice = "543k" Then
            If (insideVersionSelect = 4 Or insideVersionSelect = 3 Or insideVersionSelect = 5) Then
                eventLogEndPartNo = 2047
            End If
        End If
        startTim = instantTmr()
        ' State 10 sets this transfer apart from the parameter reads (state 2), and it is started
        ' with SendMessageEventLog instead of sendMessage51.
        downloadSta = 10
        failCnt = 0
        totalFail = 0

        '--- Build and send command
        SendMessageEventLog()

        message_sent = True
        '--- Wait while DELAY is in the process
        waitUntilDownloadComplete()
    End Sub

    ''' <summary>
    ''' Reads parts 0 to 4. The routine does nothing while a transfer in state 2 or 3 is running, so
    ''' it never starts a second read on top of one. Any exception ends it without a message.
    ''' </summary>
    Private Sub downloadCalib()
        Try
            If downloadSta <> 2 And downloadSta <> 3 Then
                ' The status text is updated only while GaugeAcik is False.
                If Not GaugeAcik Then
                    txtStatus.Text = LangBufferHash("strAskData")
                End If
                startTim = instantTmr()

                '--- Always do this:
                partNo = 0
                endPart = 4
                downloadSta = 2 '--- Download from the gauge this time
                failCnt = 0
                totalFail = 0
                '--- Build and send command
                sendMessage51()
                message_sent = True
                '--- Wait while DELAY is in the process
                waitUntilDownloadComplete()
            End If
        Catch ex As Exception

        End Try
    End Sub


    Private Sub saveToDevice()
        ' Only 547 and 557 use writeParameters; every other code, including 527, 537 and 543k,
        ' goes through writeParameters307.
        If chooseDevice <> "547" And chooseDevice <> "557" Then
            writeParameters307()
        Else
            writeParameters()
        End If

    End Sub

    ''' <summary>
    ''' Public entry to the private saveToDevice, so the device-code dispatch is applied.
    ''' </summary>
    Public Sub saveToDevice2()
        saveToDevice()
    End Sub

    Public Sub saveAccessToDevice()
        writeAccessParameters() 'for level 1,2,3 access
    End Sub

    ''' <summary>
    ''' Calls writeParameters for any device and skips the dispatch that saveToDevice does.
    ''' </summary>
    Public Sub saveParametersToController()
        writeParameters()
    End Sub


    ''' <summary>
    ''' Returns True only after the chosen file is written and every byte read back matches the
    ''' buffer. Cancel, an empty name or any exception returns the default False. A mismatch shows a
    ''' message and jumps to Check, so the dialog opens again.
    ''' </summary>
    Private Function saveToFile() As Boolean

        Dim i As Short
' Target of the GoTo on a failed byte comparison, sending the user back to choose and write a file
' again.
Check:
        Try
            '---- Sets the file filter mask
            dlgSave.Filter = "PRM " & LangBufferHash("strFiles") & "(*.prm)|*.prm"
            '--- Show dialog to user
            If dlgSave.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

                '--- Read new file name
                saveFileName = dlgSave.FileName

                '--- Check if there is a file!
                If saveFileName = "" Then Exit Function
                ' Any existing file at the chosen path is deleted before the new bytes are
                ' written.
                If System.IO.File.Exists(saveFileName) Then
                    System.IO.File.Delete(saveFileName)
                End If

                ' 527/537/547/557/543k write eepromBuf527 and other codes write eepromBuf. The
                ' same test is repeated for the read-back, so the bytes compared are the bytes
                ' that were written.
                If chooseDevice <> "527" And chooseDevice <> "537" And chooseDevice <> "547" And chooseDevice <> "557" And chooseDevice <> "543k" Then
                    My.Computer.FileSystem.WriteAllBytes(saveFileName, eepromBuf, False)
                Else
                    My.Computer.FileSystem.WriteAllBytes(saveFileName, eepromBuf527, False)

                End If

                ' Every fifth save made here disposes the dialog before the read-back check
                ' runs.
                sayac = sayac + 1
                If sayac = 5 Then
                    dlgSave.Dispose()
                    sayac = 0
                End If
                Dim a As Short

                If chooseDevice <> "527" And chooseDevice <> "537" And chooseDevice <> "547" And chooseDevice <> "557" And chooseDevice <> "543k" Then
                    eepromCheck = My.Computer.FileSystem.ReadAllBytes(saveFileName)


                    ' The comparison runs to the buffer's upper bound. If the file read back is
                    ' shorter, indexing eepromCheck throws, the Catch takes it, and the function
                    ' returns False.
                    For a = 0 To UBound(eepromBuf)

                        If eepromBuf(a) = eepromCheck(a) Then
                            saveToFileCheck(a) = True
                        Else
                            saveToFileCheck(a) = False
                        End If

                    Next a
                    ' A second pass finds the first byte flagged as a mismatch and triggers the
                    ' message and retry.
                    For i = 0 To UBound(eepromBuf)
                        If saveToFileCheck(i) = False Then
                            MsgBox(LangBufferHash("paramWriteFailFile"))
                            GoTo Check
                        End If
                    Next i
                Else
                    eepromCheck527 = My.Computer.FileSystem.ReadAllBytes(saveFileName)


                    For a = 0 To UBound(eepromBuf527)

                        If eepromBuf527(a) = eepromCheck527(a) Then
                            saveToFileCheck527(a) = True
                        Else
                            saveToFileCheck527(a) = False
                        End If

                    Next a
                    For i = 0 To UBound(eepromBuf527)
                        If saveToFileCheck527(i) = False Then
                            MsgBox(LangBufferHash("paramWriteFailFile"))
                            GoTo Check
                        End If
                    Next i

                End If

            Else
                Exit Function
            End If
saveToFile_DONE:

            ' On the success path the stored name is cleared before returning True.
            saveFileName = ""
            saveToFile = True
            Exit Function
        Catch ex As Exception

        End Try
saveToFile_ERROR:
        Exit Function
    End Function
    ''' <summary>
    ''' Runs only when TEMP\J89Y01A.xml exists. First it walks that file line by line against
    ''' fileToUpdate and writes gauge blocks to Temp\temp.xml, stopping at "&lt;parameters&gt;". It
    ''' then appends the alarm section and rebuilds the parameters block, keeping local values and
    ''' taking any extra columns from the download. Finally it re-encrypts two fields and swaps
    ''' temp.xml in as fileToUpdate, keeping a .old copy. Any exception ends the routine with no
    ''' status message.
    ''' </summary>
    Private Sub updateGaugeParameters(ByVal fileToUpdate As String)

        Dim fileModelP As String
        Dim gaugeP As DataSet
        Dim gaugeModelP As DataSet
        Dim gaugeRowsP As DataRow()
        Dim gaugeModelRowsP As DataRow()
        Dim gaugeRowP As DataRow
        Dim gaugeModelRowP As DataRow
        Dim catching As Integer
        Dim catchingModel As String
        Dim catchingDecrypted As String
        Dim captureGauge As Boolean
        Dim something As String
        Dim FiltersTable As DataTable
        Dim FiltersTableP As DataTable
        Dim gaugeModelTableP As DataSet
        Dim alarmIndexPos As Long
        Dim gaugeCaptureCount As Long

        Dim gaugeReaderP As StreamReader
        Dim gaugeModelReaderP As StreamReader
        Dim streamGaugeToWriteP As System.IO.Stream
        Dim writerP As StreamWriter
        Dim currentLineStringGaugeP As String
        Dim currentLineStringGaugeModelP As String
        Dim capturedGaugeStringP As String
        Dim tempFileStringP As String
        Dim modelFileReader As TextReader
        Dim writeFileRead As TextReader
        Dim databaseFileWriter As TextWriter

        Try
            Dim databaseLocal As String = "Temp\temp.xml"
            If System.IO.File.Exists("TEMP\J89Y01A.xml") Then
                If Not GaugeAcik Then
                    txtStatus.Text = "Database is being updated" & vbNewLine & txtStatus.Text
                End If

                If System.IO.File.Exists(databaseLocal) Then

                    System.IO.File.Delete(databaseLocal)
                End If

                ' Both readers usually advance together. Only while collecting a gauge block that
                ' differs from the local line does the downloaded reader advance alone.
                gaugeReaderP = New StreamReader("TEMP\J89Y01A.xml")
                gaugeModelReaderP = New StreamReader(fileToUpdate)
                streamGaugeToWriteP = System.IO.File.OpenWrite(databaseLocal)
                writerP = New StreamWriter(streamGaugeToWriteP)

                currentLineStringGaugeP = ""
                currentLineStringGaugeModelP = ""
                capturedGaugeStringP = ""
                captureGauge = False
                Dim insertWholeGauge As Boolean = False
                currentLineStringGaugeP = gaugeReaderP.ReadLine()
                currentLineStringGaugeModelP = gaugeModelReaderP.ReadLine()
                ' Lines are trimmed before use and written in that form, so indentation is not
                ' kept. Everything from the "<parameters>" line on is rebuilt later rather than
                ' copied.
                While currentLineStringGaugeP IsNot Nothing
                    currentLineStringGaugeP = currentLineStringGaugeP.Trim()
                    If currentLineStringGaugeP = "<parameters>" Then Exit While
                    ' Once the local file runs out, its lines are treated as "" so the comparisons
                    ' below still work.
                    If Not IsNothing(currentLineStringGaugeModelP) Then
                        currentLineStringGaugeModelP = currentLineStringGaugeModelP.Trim()
                    Else : currentLineStringGaugeModelP = ""
                    End If

                    ' After a gauge's opening line has matched in both files, lines are written
                    ' until that gauge's closing tag. They come from the local file, or from the
                    ' downloaded one if a capture is still open.
                    If insertWholeGauge Then
                        If gaugeEnd(currentLineStringGaugeP) Then
                            insertWholeGauge = False
                            If captureGauge Then
                                captureGauge = False
                            End If
                        End If
                        If captureGauge Then
                            writerP.WriteLine(currentLineStringGaugeP)
                        Else : writerP.WriteLine(currentLineStringGaugeModelP)
                        End If
                        currentLineStringGaugeP = gaugeReaderP.ReadLine()
                        currentLineStringGaugeModelP = gaugeModelReaderP.ReadLine()
                    ElseIf gaugeBeginning(currentLineStringGaugeP) Or captureGauge Then
                        If currentLineStringGaugeP = currentLineStringGaugeModelP Then
                            insertWholeGauge = True
                            ' While a capture is open, an empty local line is not written.
                            If captureGauge = False Or currentLineStringGaugeModelP <> "" Then
                                writerP.WriteLine(currentLineStringGaugeModelP)
                            End If
                            currentLineStringGaugeP = gaugeReaderP.ReadLine()
                            currentLineStringGaugeModelP = gaugeModelReaderP.ReadLine()
                        ElseIf gaugeEnd(currentLineStringGaugeP) Then
                            If capturedGaugeStringP <> "" Then
                                capturedGaugeStringP = capturedGaugeStringP & vbNewLine & currentLineStringGaugeP
                            Else
                                capturedGaugeStringP = capturedGaugeStringP & currentLineStringGaugeP
                            End If
                            If captureGauge Then captureGauge = False
                            writerP.WriteLine(capturedGaugeStringP)
                            capturedGaugeStringP = ""
                            currentLineStringGaugeP = gaugeReaderP.ReadLine()
                        Else
                            If capturedGaugeStringP <> "" Then
                                capturedGaugeStringP = capturedGaugeStringP & vbNewLine & currentLineStringGaugeP
                            Else
                                capturedGaugeStringP = capturedGaugeStringP & currentLineStringGaugeP
                            End If
                            currentLineStringGaugeP = gaugeReaderP.ReadLine()
                            captureGauge = True
                        End If

                    Else
                        ' Outside gauge blocks, local lines are copied except empty ones and
                        ' "</gauges>". The closing tag comes back later through the appended tail
                        ' or the literal added below.
                        If currentLineStringGaugeModelP <> "</gauges>" And currentLineStringGaugeModelP <> "" Then
                            writerP.WriteLine(currentLineStringGaugeModelP)
                        End If
                        currentLineStringGaugeP = gaugeReaderP.ReadLine()
                        currentLineStringGaugeModelP = gaugeModelReaderP.ReadLine()
                    End If

                End While
                ' The writer must be closed before temp.xml is reopened for reading and then
                ' recreated.
                gaugeReaderP.Close()
                gaugeModelReaderP.Close()
                writerP.Close()
                modelFileReader = System.IO.File.OpenText("TEMP\J89Y01A.xml")
                fileModelP = modelFileReader.ReadToEnd()
                modelFileReader.Close()
                writeFileRead = System.IO.File.OpenText(databaseLocal)
                tempFileStringP = writeFileRead.ReadToEnd()
                writeFileRead.Close()
                alarmIndexPos = 0
                gaugeCaptureCount = 0
                databaseFileWriter = System.IO.File.CreateText(databaseLocal)

                ' The tail copy starts at "<alarmdefinitions>" in the downloaded text. Its length
                ' is the position of "</gauges>" plus 9, the length of that tag, and Mid returns
                ' the rest of the text if fewer characters remain. Without an alarm section only
                ' the closing tag is added.
                alarmIndexPos = InStr(fileModelP, "<alarmdefinitions>")
                gaugeCaptureCount = InStr(fileModelP, "</gauges>") + 9
                If alarmIndexPos > 0 Then
                    tempFileStringP = tempFileStringP & Mid(fileModelP, alarmIndexPos, gaugeCaptureCount)
                Else
                    tempFileStringP = tempFileStringP & "</gauges>"
                End If
                databaseFileWriter.Write(tempFileStringP)
                databaseFileWriter.Flush()
                databaseFileWriter.Close()


                ' The 1001 slots are cut by ReDim Preserve to the column count. Every row writes
                ' the same slots, so only the last row's values remain.
                Dim parameterDeviceArray(1000) As String
                For catching = 0 To UBound(parameterDeviceArray)
                    parameterDeviceArray(catching) = ""
                Next
                Dim parameterModelDeviceArray(1000) As String
                For catching = 0 To UBound(parameterModelDeviceArray)
                    parameterModelDeviceArray(catching) = ""
                Next

                ' read dataset data from xml
                gaugeP = New DataSet
                readXmlWithoutDtd(gaugeP, "TEMP\J89Y01A.xml")
                FiltersTable = gaugeP.Tables("parameters")
                something = ""

                ' select filter
                gaugeRowsP = FiltersTable.Select(something)

                ' get rows
                If gaugeRowsP.Length >= 1 Then
                    For Each gaugeRowP In gaugeRowsP

                        ' get value
                        For catching = 0 To (gaugeRowP.Table.Columns.Count - 1)
                            ReDim Preserve parameterDeviceArray(catching)
                            ' networkpassword and companyid are decrypted here, so the merged file
                            ' holds plain values until they are encrypted again further down.
                            If Not gaugeRowP.Table.Columns(catching).ColumnName = "networkpassword" And Not gaugeRowP.Table.Columns(catching).ColumnName = "companyid" Then
                                parameterDeviceArray(catching) = "<" & gaugeRowP.Table.Columns(catching).ColumnName & ">" & gaugeRowP(catching) & "</" & gaugeRowP.Table.Columns(catching).ColumnName & ">"
                            Else : parameterDeviceArray(catching) = ("<" & gaugeRowP.Table.Columns(catching).ColumnName & ">" & getDecrypted(gaugeRowP(catching)) & "</" & gaugeRowP.Table.Columns(catching).ColumnName & ">")
                            End If

                        Next
                    Next
                End If
                gaugeP.Clear()
                gaugeP = Nothing

                gaugeModelP = New DataSet
                readXmlWithoutDtd(gaugeModelP, fileToUpdate)
                FiltersTableP = gaugeModelP.Tables("parameters")

                ' select filter
                gaugeModelRowsP = FiltersTableP.Select(something)

                ' get rows
                If gaugeModelRowsP.Length >= 1 Then
                    catching = 0
                    For Each gaugeModelRowP In gaugeModelRowsP
                        ' get value
                        For catching = 0 To (gaugeModelRowP.Table.Columns.Count - 1)
                            ReDim Preserve parameterModelDeviceArray(catching)
                            If Not gaugeModelRowP.Table.Columns(catching).ColumnName = "networkpassword" And Not gaugeModelRowP.Table.Columns(catching).ColumnName = "companyid" Then
                                parameterModelDeviceArray(catching) = "<" & gaugeModelRowP.Table.Columns(catching).ColumnName & ">" & gaugeModelRowP(catching) & "</" & gaugeModelRowP.Table.Columns(catching).ColumnName & ">"
                            Else : parameterModelDeviceArray(catching) = "<" & gaugeModelRowP.Table.Columns(catching).ColumnName & ">" & getDecrypted(gaugeModelRowP(catching)) & "</" & gaugeModelRowP.Table.Columns(catching).ColumnName & ">"
                            End If

                        Next
                    Next
                End If
                gaugeModelP.Clear()
                gaugeModelP = Nothing

                catchingModel = ""

                ' Runs only when the downloaded row has at least as many columns as the local
                ' one. Shared columns keep the local values, and any extra columns are taken
                ' from the downloaded file.
                If UBound(parameterDeviceArray) >= UBound(parameterModelDeviceArray) Then
                    ' Example: a downloaded row with 40 columns (upper bound 39) and a local row
                    ' with 35 (upper bound 34) gives indexes 0 to 34 from the local values and 35
                    ' to 39 from the download. If the download has fewer columns, catchingModel
                    ' stays empty.
                    For catching = LBound(parameterDeviceArray) To UBound(parameterModelDeviceArray)
                        If catchingModel <> "" Then catchingModel = catchingModel & vbNewLine
                        catchingModel = catchingModel & parameterModelDeviceArray(catching)
                    Next
                    For catching = UBound(parameterModelDeviceArray) + 1 To UBound(parameterDeviceArray)
                        If catchingModel <> "" Then catchingModel = catchingModel & vbNewLine
                        catchingModel = catchingModel & parameterDeviceArray(catching)
                    Next
                End If

                ' The rebuilt block is inserted by replacing "<alarmdefinitions>" in temp.xml with
                ' itself preceded by the new parameters section. Replace changes every occurrence
                ' of that tag.
                catchingModel = "<parameters>" & vbNewLine & catchingModel & vbNewLine & "</parameters>" & vbNewLine & "<alarmdefinitions>"
                writeFileRead = System.IO.File.OpenText(databaseLocal)
                tempFileStringP = writeFileRead.ReadToEnd()
                writeFileRead.Close()
                databaseFileWriter = System.IO.File.CreateText(databaseLocal)
                tempFileStringP = Replace(tempFileStringP, "<alarmdefinitions>", catchingModel)
                databaseFileWriter.Write(tempFileStringP)
                databaseFileWriter.Flush()
                databaseFileWriter.Close()

                ' read dataset data from xml
                gaugeModelTableP = New DataSet
                readXmlWithoutDtd(gaugeModelTableP, databaseLocal)
                FiltersTableP = gaugeModelTableP.Tables("parameters")
                catchingDecrypted = ""
                ' select filter
                gaugeRowsP = FiltersTableP.Select(catchingDecrypted)

                If gaugeRowsP.Length >= 1 Then

                    gaugeRowP = gaugeRowsP(0)
                    ' Only the first parameters row gets its two fields encrypted again.
                    gaugeRowP("networkpassword") = getEncrypted(gaugeRowP("networkpassword"))
                    gaugeRowP("companyid") = getEncrypted(gaugeRowP("companyid"))
                    gaugeModelTableP.AcceptChanges()
                    ' WriteXml rewrites the whole file from the DataSet, so the line layout built
                    ' above is replaced by the DataSet's own output.
                    gaugeModelTableP.WriteXml(databaseLocal)
                End If
                gaugeModelTableP.Clear()
                gaugeModelTableP = Nothing

                ' An older .old file is removed first, because File.Move throws when the
                ' destination exists. The local file is then renamed to .old and the merged file
                ' takes its name.
                If System.IO.File.Exists(fileToUpdate & ".old") Then
                    System.IO.File.Delete(fileToUpdate & ".old")
                End If
                System.IO.File.Move(fileToUpdate, fileToUpdate & ".old")
                System.IO.File.Move(databaseLocal, fileToUpdate)
                If Not GaugeAcik Then
                    txtStatus.Text = "Database update finished!" & vbNewLine & txtStatus.Text
                End If

            End If
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' DTDs are ignored and the resolver is Nothing, so no DTD or external resource is fetched
    ''' while filling the DataSet. Using closes the reader even when ReadXml throws.
    ''' </summary>
    Private Sub readXmlWithoutDtd(ByVal dataSetToFill As DataSet, ByVal xmlPath As String)
        Dim settings As New XmlReaderSettings()
        settings.DtdProcessing = DtdProcessing.Ignore
        settings.XmlResolver = Nothing
        Using reader As XmlReader = XmlReader.Create(xmlPath, settings)
            dataSetToFill.ReadXml(reader)
        End Using
    End Sub

    Private Function gaugeBeginning(ByVal lineRead As String) As Boolean


        ' This is a substring test, so the tag is found anywhere in the line, including after
        ' other text.
        If InStr(lineRead, "<gauge name=") > 0 Then
            gaugeBeginning = True
        Else
            gaugeBeginning = False
        End If
    End Function

    Private Function gaugeEnd(ByVal lineRead As String) As Boolean


        ' "</gauges>" does not match, since "s" follows "gauge" in it where this test needs ">".
        If InStr(lineRead, "</gauge>") > 0 Then
            gaugeEnd = True
        Else
            gaugeEnd = False
        End If

    End Function

    Private Function getNewDatabaseVersion() As String
        Dim databaseTempP As DataSet
        Dim databaseTempRows As DataRow()
        Dim databaseTempRow As DataRow
        Dim databaseTempTable As DataTable
        Dim catching As String

        Try

            ' Assigning 0 to the String result gives "0", which is returned when the file is
            ' missing or has no rows. After an exception the result is whatever was last assigned.
            getNewDatabaseVersion = (0)
            databaseTempP = New DataSet
            If File.Exists("Temp\J89Y01A.xml") Then

                readXmlWithoutDtd(databaseTempP, "Temp\J89Y01A.xml")
                ' Reads the second table of the downloaded file. The "1=1" filter selects every
                ' row, and the loop leaves the version of the last row as the result.
                databaseTempTable = databaseTempP.Tables(1)
                catching = "1=1"

                databaseTempRows = databaseTempTable.Select(catching)

                ' get rows
                If databaseTempRows.Length >= 1 Then
                    For Each databaseTempRow In databaseTempRows

                        ' get value
                        getNewDatabaseVersion = databaseTempRow("version")

                    Next
                End If
                databaseTempP.Clear()
                databaseTempP = Nothing
            End If
        Catch ex As Exception

        End Try
    End Function


    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click

        ' The port is closed before the form closes.
        closePort()

        Me.Close()
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        ' Puts the window back to its normal size and position.
        WindowState = FormWindowState.Normal
    End Sub

End Class
