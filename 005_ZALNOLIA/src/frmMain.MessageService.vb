' Handles the serial message exchange with the connected device. Incoming bytes sit in a ring
' buffer that ibufLen and readIbuf read. messageService then routes each parsed frame by its code
' byte to a handler. Most handlers compare the received part number with partNo or eventLogPartNo,
' advance on a match, and either call sendMessage51 for the next part or, past the end part, run a
' Format routine and clear downloadSta, downloaded and message_sent. timeOutCheck re-requests
' parts when no reply arrives, and the SendDeviceLang routines build checksummed language-data
' frames. The two reduce routines trim the report and log files to their newer half.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


#Region " Source Code for SCON03 "


    ''' <summary>
    ''' Next event-log part expected by messageService53; the download ends once it passes
    ''' eventLogEndPartNo, so the end part number is inclusive.
    ''' </summary>
    Public eventLogPartNo As Integer
    Public eventLogEndPartNo As Integer

    ''' <summary>
    ''' Length byte of the current received frame; messageService1, messageService2 and
    ''' messageService18 check it to accept or drop a frame.
    ''' </summary>
    Dim len As Byte
    ''' <summary>
    ''' Code byte of the current received frame, used by messageService to pick a handler.
    ''' </summary>
    Dim code As Byte

    ''' <summary>
    ''' Reference time that timeOutCheck subtracts from instantTmr to measure how long the device
    ''' has been silent.
    ''' </summary>
    Dim refTim As Long

    ''' <summary>
    ''' Consecutive failed write verifications in messageService18; reset to zero by each verified
    ''' part.
    ''' </summary>
    Public WriteFailCount As Integer


    ''' <summary>
    ''' Keeps roughly the second half of the report file, starting at a line break, and puts the
    ''' column header back in front. The file is only re-created after all slicing succeeds. An
    ''' empty file, or a tail with no CRLF, makes Substring throw before CreateText runs, so the
    ''' file stays unchanged and the error is swallowed.
    ''' </summary>
    Private Sub reduceReportFileSize()
        Try

            'delete the begining of the report and remain just to 1/2 of the report file size
            Dim ReportData As String
            Dim NewReportData As String
            Dim startPointer As Integer
            Dim MessageLength As Integer
            Dim reportFileName As String

            reportFileName = "reports\report.txt"

            ReportData = String.Empty

            startPointer = 0
            MessageLength = 0

            'Open the files for reading
            Dim sr As IO.TextReader = IO.File.OpenText(reportFileName)

            ReportData = sr.ReadToEnd()
            sr.Close()

            ' Integer division through a Double here; for a 100-character file startPointer = 49,
            ' so characters 49 to 99 are kept.
            startPointer = (ReportData.Length / 2) - 1
            MessageLength = ReportData.Length - startPointer

            ReportData = ReportData.Substring(startPointer, MessageLength)

            ' The kept text is cut again at its first CRLF, so the partial line at the cut is
            ' dropped and the text starts with CRLF, which then follows the header.
            startPointer = ReportData.IndexOf(vbCrLf)

            MessageLength = ReportData.Length - startPointer

            ReportData = ReportData.Substring(startPointer, MessageLength)

            'Open the files for writing
            Dim sw As IO.TextWriter = IO.File.CreateText(reportFileName)

            'write at the start of the file
            NewReportData = "data_name|data_value|data_date" + ReportData
            sw.Write(NewReportData)
            'close file
            sw.Flush()
            sw.Close()


        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Same halving as reduceReportFileSize but for LOG_FILE and without a header line; parsing
    ''' errors are swallowed before the file is rewritten.
    ''' </summary>
    Private Sub reduceLogFileSize()
        Try
            'Open the files for reading
            Dim sr2 As IO.TextReader = IO.File.OpenText(LOG_FILE)

            'delete the begining of the report and remain just to 1/2 of the report file size
            Dim ReportData As String
            Dim NewReportData As String
            Dim startPointer As Integer
            Dim MessageLength As Integer

            ReportData = String.Empty

            startPointer = 0
            MessageLength = 0

            ReportData = sr2.ReadToEnd()
            sr2.Close()

            ' Rounds the midpoint explicitly: length 10 gives startPointer 4, and length 11 gives
            ' (12 / 2) - 1 = 5.
            If ReportData.Length Mod 2 = 0 Then
                startPointer = (ReportData.Length / 2) - 1
            End If

            If ReportData.Length Mod 2 = 1 Then
                startPointer = ((ReportData.Length + 1) / 2) - 1
            End If

            MessageLength = ReportData.Length - startPointer

            ReportData = ReportData.Substring(startPointer, MessageLength)

            ' The text is trimmed to start at the first CRLF of the kept half, so no partial line
            ' remains at the top.
            startPointer = ReportData.IndexOf(vbCrLf)

            MessageLength = ReportData.Length - startPointer

            ReportData = ReportData.Substring(startPointer, MessageLength)

            'Open the files for writing
            Dim sw2 As IO.TextWriter = IO.File.CreateText(LOG_FILE)

            NewReportData = ReportData
            ReportData = String.Empty
            sw2.Write(NewReportData)
            'close file
            sw2.Flush()
            sw2.Close()

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Runs only while a download is active (downloadSta not 0). Once the silence since refTim
    ''' reaches the limit, it counts a failure and re-requests through sendMessage51. After MAX_FAIL
    ''' consecutive failures it also reports the timeout and ends the download.
    ''' </summary>
    Public Sub timeOutCheck()

        Try
            Dim refNow As Long
            Dim diff As Long
            Dim timeLimit As Long


            ' An enabled modem group allows 5000 ticks of silence instead of 1000.
            If grpModem.Enabled Then
                timeLimit = 5000&
            Else
                timeLimit = 1000&
            End If

            If downloadSta = 0 Then
                Exit Sub
            End If

            refNow = instantTmr()
            diff = refNow - refTim
            ' Folds the difference into one 86,400,000-tick day so a clock rollover still gives a
            ' small gap; refTim 86,399,500 and refNow 300 give -86,399,200 + 86,400,000 = 800.
            If diff > 24& * 60& * 60& * 1000& Then
                diff = diff - 24& * 60& * 60& * 1000&
            End If
            If diff < 0 Then
                diff = diff + 24& * 60& * 60& * 1000&
            End If

            If diff >= timeLimit Then
                failCnt = failCnt + 1
                totalFail = totalFail + 1
                If failCnt >= MAX_FAIL Then
                    ' Devices outside the 527, 537, 547, 557 and 543k family have both timer
                    ' intervals reset when the download is abandoned.
                    If chooseDevice <> "527" And chooseDevice <> "537" And chooseDevice <> "547" And chooseDevice <> "557" And chooseDevice <> "543k" Then
                        tmrRecieveData.Interval = 100
                        tmrRS232.Interval = 1000
                    End If
                    DownloadFail = True
                    WriteMessage(LangugaeManagment.LangBufferHash("timeOutCheck_msg").ToString, True)
                    failCnt = 0
                    ProgressBar1.Value = 0
                    downloadSta = 0
                    message_sent = False
                End If

                ' Called on every timeout, including the one that hits MAX_FAIL after downloadSta
                ' has been cleared.
                sendMessage51()
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Sends obuf byte by byte, 66 bytes from index 0 to 65.
    ''' </summary>
    Private Sub Transmit()
        Dim i As Integer

        For i = 0 To 65
            sendData(obuf(i))
        Next
    End Sub

    ''' <summary>
    ''' Stores B at outwpt and advances with wrap at BUFSIZ. When outwpt equals outrpt the pointer
    ''' stays put, so the next Send overwrites that slot.
    ''' </summary>
    Private Sub Send(ByVal B As Byte)
        outbuf(outwpt) = B
        If outwpt <> outrpt Then
            outwpt = outwpt + 1
            If outwpt >= BUFSIZ Then
                outwpt = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' inrpt marks the last slot read, so unread bytes are those after inrpt up to before inwpt;
    ''' with inrpt = BUFSIZ - 2 and inwpt = 1 the raw value 2 - BUFSIZ wraps to 2, and inwpt = inrpt
    ''' + 1 means empty.
    ''' </summary>
    Function ibufLen() As Integer
        Dim value As Integer


        value = inwpt - inrpt - 1
        If value < 0 Then
            value = value + BUFSIZ
        End If
        ibufLen = value
        value = Nothing
    End Function

    ''' <summary>
    ''' Returns the byte after inrpt. inrpt only advances when that slot is not the write position,
    ''' so on an empty buffer the byte at inwpt is returned and nothing is consumed.
    ''' </summary>
    Function readIbuf() As Byte
        Dim nxtPt As Integer
        Dim B As Byte

        nxtPt = inrpt + 1
        If nxtPt >= BUFSIZ Then
            nxtPt = 0
        End If
        If nxtPt <> inwpt Then
            inrpt = nxtPt
        End If
        B = inbuf(nxtPt)
        nxtPt = Nothing
        readIbuf = B
        B = Nothing
    End Function


    ''' <summary>
    ''' Any reply resets failCnt so timeOutCheck starts counting afresh; codes other than the eight
    ''' listed are ignored.
    ''' </summary>
    Private Sub messageService()

        failCnt = 0

        If code = 1 Then
            messageService1()
        End If
        If code = 2 Then
            messageService2()
        End If
        If code = 3 Then
            messageService3()
        End If
        If code = 18 Then
            messageService18()
        End If
        If code = 19 Then
            messageService19()
        End If
        If code = 53 Then
            messageService53()
        End If

        If code = 78 Then
            messageService78()
        End If

        If code = 79 Then
            messageService79()
        End If

    End Sub
    ''' <summary>
    ''' mesbuf carries a two-byte index, low byte first, then a 64-byte language data body at
    ''' offsets 2 to 65.
    ''' </summary>
    Public Sub messageService78()
        Dim Item As New LangugaeManagment.DeviceLangDataItem
        Item.index_LByte = mesbuf(0)
        Item.index_HByte = mesbuf(1)
        For i As Integer = 0 To 63
            Item.Messagebody(i) = mesbuf(2 + i)
        Next
        ' During a read-back check the item goes to DataWriteResponce for comparison; otherwise it
        ' is collected into DataPack.
        If LangugaeManagment.DeviceLangBuffer.ReadLangDataForCheck Then
            LangugaeManagment.DeviceLangBuffer.DataWriteResponce.Add(Item)
        Else
            LangugaeManagment.DeviceLangBuffer.DataPack.Add(Item)
        End If
        LangugaeManagment.DeviceLangBuffer.isPackageRecieved = True
        downloadSta = 0
        downloaded = True
        message_sent = False
    End Sub

    Public Sub messageService79()
        ' Combines the little-endian index bytes; for example 0x34 and 0x12 give 0x1234 = 4660.
        LangugaeManagment.DeviceLangBuffer.WriteResponceIndex = CShort(mesbuf(0) + (mesbuf(1) * 256))
        LangugaeManagment.DeviceLangBuffer.isPackageRecieved = True
        downloadSta = 0
        downloaded = True
        message_sent = False
    End Sub

    ''' <summary>
    ''' write and write32 convert the index to Short, so CShort throws for values outside the Short
    ''' range; read passes it through as Object.
    ''' </summary>
    Public Sub SendDeviceLang(ByVal indexInDeviceLangBuffer As Integer, ByVal state As LangugaeManagment.DeviceLangMessageType, Optional ByVal LangColumnIndex As Integer = 0)
        Select Case state
            Case LangugaeManagment.DeviceLangMessageType.write
                SendDeviceLangWrite(CShort(indexInDeviceLangBuffer))
            Case LangugaeManagment.DeviceLangMessageType.read
                SendDeviceLangRead(indexInDeviceLangBuffer)
            Case LangugaeManagment.DeviceLangMessageType.write32
                SendDeviceLangWrite32(CShort(indexInDeviceLangBuffer))
        End Select
    End Sub

    ''' <summary>
    ''' Builds a 70-byte frame: 0xAA, length 0x42, code 0x4F, two address bytes, the 64-byte body of
    ''' DataPack(index), then a checksum at offset 69. Any exception is swallowed and no frame is
    ''' sent.
    ''' </summary>
    Public Sub SendDeviceLangWrite(ByVal IndexInDeviceLangBuffer As Short)
        Dim len As Byte
        Dim code As Byte
        Dim i As Integer
        Dim cs As Integer
        Dim st As Integer

        ' Byte address is the buffer index times memoryLogoOfset509; a LOCATION of 300 is sent as
        ' low 44 and high 1, and a value of 65,536 or more makes CByte throw.
        Dim LOCATION As Integer = IndexInDeviceLangBuffer * memoryLogoOfset509
        Dim LOCATIONhbyte As Byte
        Dim LOCATIONLbyte As Byte

        Dim obufLocal(69) As Byte
        For i = 0 To obufLocal.Length - 1
            obufLocal(i) = 0
        Next

        Try
            len = &H42
            code = &H4F
            st = System.Convert.ToInt32(CByte(&HAA)) + len + code
            LOCATIONLbyte = CByte(LOCATION Mod 256)
            LOCATIONhbyte = CByte(LOCATION \ 256)
            obufLocal(0) = &HAA
            obufLocal(1) = len
            obufLocal(2) = code
            obufLocal(3) = LOCATIONLbyte
            obufLocal(4) = LOCATIONhbyte

            ' Body bytes fill offsets 5 to 68, which leaves offset 69 (&H45) for the checksum.
            For i = 0 To 63
                obufLocal(5 + i) = LangugaeManagment.DeviceLangBuffer.DataPack(IndexInDeviceLangBuffer).Messagebody(i)
            Next
            cs = 0
            ' Checksum is the low byte of the sum of all 70 bytes; offset 69 is still zero at this
            ' point, so it adds nothing.
            For i = 0 To 69
                cs = cs + obufLocal(i)
            Next
            obufLocal(&H45) = CByte(cs And &HFF)
            For i = 0 To 69
                Log("+" + obufLocal(i).ToString)
            Next
            ' Pauses of 100 ms around the send, with DoEvents, keep the form responsive and space
            ' consecutive frames.
            Application.DoEvents()
            Threading.Thread.Sleep(100)
            sendDataWithoutLockCheck(obufLocal)
            Application.DoEvents()
            Threading.Thread.Sleep(100)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same frame layout and code as SendDeviceLangWrite. Here the address bytes are the index
    ''' itself, not a multiplied offset, and the 64 body bytes stay zero, so only the header bytes
    ''' enter the checksum.
    ''' </summary>
    Public Sub SendDeviceLangWrite32(ByVal IndexInDeviceLangBuffer As Short)
        Dim len As Byte
        Dim code As Byte
        Dim i As Integer
        Dim cs As Integer
        Dim st As Integer

        Dim Address_hbyte As Byte
        Dim address_LByte As Byte

        Dim obufLocal(69) As Byte
        For i = 0 To obufLocal.Length - 1
            obufLocal(i) = 0
        Next

        Try
            len = &H42
            code = &H4F
            st = System.Convert.ToInt32(CByte(&HAA)) + len + code
            address_LByte = CByte(IndexInDeviceLangBuffer Mod 256)
            Address_hbyte = CByte(IndexInDeviceLangBuffer \ 256)
            obufLocal(0) = &HAA
            obufLocal(1) = len
            obufLocal(2) = code
            obufLocal(3) = address_LByte
            obufLocal(4) = Address_hbyte
            cs = 0
            For i = 0 To 69
                cs = cs + obufLocal(i)
            Next
            obufLocal(&H45) = CByte(cs And &HFF)
            For i = 0 To 69
                Log("+" + obufLocal(i).ToString)
            Next
            Application.DoEvents()
            Threading.Thread.Sleep(100)
            sendDataWithoutLockCheck(obufLocal)
            Application.DoEvents()
            Threading.Thread.Sleep(100)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Builds a 13-byte read request: 0xAA, length 9, code 0x4E, a two-byte address, seven zero
    ''' bytes, and a checksum at offset 12. The frame is not logged.
    ''' </summary>
    Public Sub SendDeviceLangRead(ByVal IndexInDeviceLangBuffer As Object)
        Dim len As Byte
        Dim code As Byte
        Dim i As Integer
        Dim cs As Integer
        Dim st As Integer

        Dim Address_hbyte As Byte
        Dim address_LByte As Byte

        Dim obufLocal(12) As Byte
        For i = 0 To obufLocal.Length - 1
            obufLocal(i) = 0
        Next

        Try
            len = &H9
            code = &H4E
            st = System.Convert.ToInt32(CByte(&HAA)) + len + code
            ' Mod and \ act on the Object parameter through late binding before CByte narrows each
            ' half.
            address_LByte = CByte(IndexInDeviceLangBuffer Mod 256)
            Address_hbyte = CByte(IndexInDeviceLangBuffer \ 256)
            obufLocal(0) = &HAA
            obufLocal(1) = len
            obufLocal(2) = code
            obufLocal(3) = address_LByte
            obufLocal(4) = Address_hbyte
            For i = 5 To 11
                obufLocal(i) = 0
            Next
            cs = 0
            For i = 0 To 11
                cs = cs + obufLocal(i)
            Next
            obufLocal(&HC) = CByte(cs And &HFF)
            Application.DoEvents()
            Threading.Thread.Sleep(100)
            sendDataWithoutLockCheck(obufLocal)
            Application.DoEvents()
            Threading.Thread.Sleep(100)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub messageService1()

        If chooseDevice = "527" Or chooseDevice = "537" Or chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k" Then
            ' For these device types, frames longer than 0x8E (142) are ignored rather than parsed
            ' as measurement values.
            If len > &H8E Then
                Exit Sub
            End If
        End If

        handleMessage(messageTypes.message_307_read_measurement_values)

    End Sub

    ''' <summary>
    ''' Handles an event-log part. Its part number is the little-endian pair in mesbuf(0) and
    ''' mesbuf(1). A duplicate or out-of-order part is still handled but does not advance
    ''' eventLogPartNo.
    ''' </summary>
    Private Sub messageService53()
        Dim eventLog As Integer
        eventLog = CInt(mesbuf(1)) * 256
        eventLog = eventLog + CInt(mesbuf(0))

        handleEventLogDataMessage(messageTypes.message_EventLog_Read)

        If eventLog = eventLogPartNo Then
            eventLogPartNo = eventLogPartNo + 1
        End If

        If tmrReceiveAlarmModem.Enabled = False Then
            ' Completion waits while tmrReceiveAlarmModem runs. With eventLogEndPartNo = 5, parts
            ' 0 to 5 must arrive before formatting.
            If eventLogPartNo > eventLogEndPartNo Then
                downloadSta = 0
                downloaded = True
                message_sent = False
                FormatEventLogMsgAll()
            End If
        End If
        ' A request is sent after every event-log frame, even the one that completes the download.
        sendMessage51()
    End Sub

    ''' <summary>
    ''' Memory-read reply for the 307 family; mesbuf(0) is the part number.
    ''' </summary>
    Private Sub messageService2()

        ' Only frames with length byte 9 are accepted; others leave partNo untouched.
        If len <> &H9 Then
            Exit Sub
        End If

        handleMessage(messageTypes.message_307_memory_read)

        If mesbuf(0) = partNo Then
            partNo = partNo + 1
        End If

        If tmrReceiveAlarmModem.Enabled = False Then
            If partNo >= endPart Then
                If chooseDevice = "527" Or chooseDevice = "537" Then
                    If downloadSta = 2 Then
                        FormatEEPROMMessage527()
                    End If
                Else
                    If downloadSta = 2 Then
                        FormatEEPROMMessage()
                    End If
                End If

                If downloadSta = 4 Then
                    FormatCounters()
                End If

                If downloadSta = 5 Then
                    FormatServiceCounters()
                End If
                downloadSta = 0
                downloaded = True
                message_sent = False
            Else
                sendMessage51()
            End If
        Else
            sendMessage51()
        End If

    End Sub

    ''' <summary>
    ''' Handles 32-byte EEPROM blocks in three modes: calibration read, write verification when
    ''' downloadSta is 3, and ordinary memory read. mesbuf(0) is the block number and mesbuf(1 to
    ''' 32) its data.
    ''' </summary>
    Private Sub messageService18()

        If len <> &H21 Then
            Exit Sub
        End If

        Dim i As Integer

        ' Calibration copies block 0 except byte 24, then part of block 1, into eepromBuf527 at 32
        ' * block + i. Block 1 byte 5 lands at index 37. Block numbers other than 0 and 1 are
        ' dropped.
        If calibFlag Then

            If mesbuf(0) = 0 Then
                For i = 0 To 23
                    eepromBuf527(32 * mesbuf(0) + i) = mesbuf(i + 1)
                Next

                For i = 25 To 31
                    eepromBuf527(32 * mesbuf(0) + i) = mesbuf(i + 1)
                Next

                partNo = partNo + 1
                sendMessage51()
            ElseIf mesbuf(0) = 1 Then

                For i = 0 To 7
                    eepromBuf527(32 * mesbuf(0) + i) = mesbuf(i + 1)
                Next

                ' Bytes 8 to 12 of block 1 are kept from the device only when
                ' parameterHoursModified is False, so locally edited hours are not overwritten.
                If parameterHoursModified = False Then
                    For i = 8 To 12
                        eepromBuf527(32 * mesbuf(0) + i) = mesbuf(i + 1)
                    Next
                End If


                For i = 13 To 22
                    eepromBuf527(32 * mesbuf(0) + i) = mesbuf(i + 1)
                Next

                downloadSta = 0
                calibFlag = False
                message_sent = False
            End If

            Exit Sub

        End If

        ' In write mode each echoed block is compared with eepromBuf527 to confirm the write.
        If downloadSta = &H3 Then

            ' The echo is accepted only after a code 19 frame has set downloadFlag, only for block
            ' numbers below 0x80, and only for the block matching partNo.
            If downloadFlag = False Then
                Exit Sub
            End If

            If mesbuf(0) >= &H80 Then
                Exit Sub
            End If

            If mesbuf(0) <> partNo Then
                Exit Sub
            End If

            downloadFlag = True

            ' Runs before the comparison, so the compared buffer includes whatever this routine
            ' changes.
            overWriteJ1939Parameter()

            ' Any single byte mismatch in the 32-byte block marks the write as failed.
            For i = 0 To 31
                If eepromBuf527(&H20 * mesbuf(0) + i) <> mesbuf(i + 1) Then
                    downloadFlag = False
                End If
            Next

            If downloadFlag = False Then
                WriteFailCount = WriteFailCount + 1
                ' Gives up only when WriteFailCount exceeds MAX_FAIL. Until then the same partNo
                ' is requested again.
                If WriteFailCount > MAX_FAIL Then
                    ProgressBar1.Value = 0
                    downloadSta = 0
                    message_sent = False
                    Exit Sub
                End If
            Else
                WriteFailCount = 0
                partNo = partNo + 1
                If (partNo >= endPart) Then
                    downloadSta = 0
                    message_sent = False
                    Exit Sub
                End If
            End If

            ' Clearing downloadFlag means the next echo is ignored until another code 19 frame
            ' arrives.
            downloadFlag = False
            sendMessage51()

        Else

            ' Ordinary read path for the 547 family. partNo advances only on the expected block.
            handleMessage(messageTypes.message_547_memory_read)

            If mesbuf(0) = partNo Then
                partNo = partNo + 1
            End If

            If tmrReceiveAlarmModem.Enabled = False Then
                ' endPart is exclusive. downloadSta chooses the follow-up: 2 for parameter levels
                ' or EEPROM, 4 for counters, 5 for service counters, 8 for the event start
                ' pointer, 9 for input definitions.
                If partNo >= endPart Then
                    If downloadSta = 2 Then
                        If RequestForParametersLevel Then
                            FormatEEpromParameterLevels527()
                        Else
                            FormatEEPROMMessage527()
                        End If

                    End If

                    If downloadSta = 4 Then
                        FormatCounters()
                    End If

                    If downloadSta = 5 Then
                        FormatServiceCounters()
                    End If

                    If downloadSta = 8 Then
                        getEventStartPointer()
                    End If

                    If downloadSta = 9 Then
                        FormatInputDefinitons()
                    End If

                    downloadSta = 0
                    downloaded = True
                    message_sent = False
                Else
                    sendMessage51()
                End If
            Else
                sendMessage51()
            End If

        End If


    End Sub

    ''' <summary>
    ''' Advances partNo on the expected part, ends the transfer at endPart, and otherwise requests
    ''' the next part.
    ''' </summary>
    Private Sub messageService3()

        If mesbuf(0) = partNo Then
            partNo = partNo + 1
        End If

        If partNo >= endPart Then
            downloadSta = 0
            message_sent = False
        Else
            sendMessage51()
            ' From part 2 on, when save547as527 is set, the device type is switched once based on
            ' txtDevName.
            If mesbuf(0) >= 2 And save547as527 = True Then
                ' The first matching branch wins. A name containing both "319-J" and "319" is
                ' caught here, which gives "547" either way.
                If txtDevName.Text.Contains("547") Or txtDevName.Text.Contains("319") Or txtDevName.Text.Contains("309") Or txtDevName.Text.Contains("509") Or txtDevName.Text.Contains("307-II") Or txtDevName.Text.Contains("317-II") Then
                    chooseDevice = "547"

                ElseIf txtDevName.Text.Contains("319-J") Or txtDevName.Text.Contains("317-J-II") Then
                    chooseDevice = "547"

                ElseIf txtDevName.Text.Contains("557") Or txtDevName.Text.Contains("553") Then
                    chooseDevice = "557"

                ElseIf txtDevName.Text.Contains("519") Then
                    chooseDevice = "557"

                ElseIf txtDevName.Text.Contains("109") Then
                    chooseDevice = "547"

                ElseIf txtDevName.Text.Contains("119") Then
                    chooseDevice = "557"

                ElseIf txtDevName.Text.Contains("543k") Then
                    chooseDevice = "543k"
                ElseIf txtDevName.Text.Contains("329") Then
                    chooseDevice = "547"
                ElseIf txtDevName.Text.Contains("GPK-540") Then
                    chooseDevice = "547"
                End If


                ' partNo restarts at 1 when hours were modified, otherwise at 2. If no name
                ' matched, chooseDevice keeps its value but partNo is still reset.
                If parameterHoursModified Then
                    partNo = 1
                Else
                    partNo = 2
                End If
                save547as527 = False
            End If
        End If

    End Sub


    ''' <summary>
    ''' Arms messageService18 to accept the next write echo, then requests the next part.
    ''' </summary>
    Private Sub messageService19()
        downloadFlag = True
        sendMessage51()
    End Sub


#End Region

End Class
