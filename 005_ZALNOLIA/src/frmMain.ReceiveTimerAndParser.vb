' Builds and sends a fixed-length language-text frame to the device. On each receive-timer tick it
' also runs scheduled polling and clock checks, then decodes incoming bytes into messages.
' Outgoing and incoming frames share one layout: an 0xAA header, a length byte, a command byte,
' the payload and a one-byte additive checksum. Parser state, checksum and write position persist
' in fields between ticks, so a frame split across ticks is completed on a later tick, and frames
' whose checksum matches are handed to messageService.
Imports TextBoxValidate.Forms
Imports System.Data.OleDb


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Running checksum of the frame being parsed, kept within 0..255 so it can be compared
    ''' directly with the trailing checksum byte.
    ''' </summary>
    Dim cs As Long
    ''' <summary>
    ''' Tick counter for the receive timer; scheduled steps fire at counts 1, 20 and 300, and the
    ''' counter wraps once it exceeds 1000.
    ''' </summary>
    Public timeCounter As Integer
    Public lngPartNo As Integer
    ''' <summary>
    ''' Write position in mesbuf for the current payload; lengths above 150 are rejected, so it
    ''' stays inside Byte range.
    ''' </summary>
    Dim ptr As Byte
    Private registiringNetworkOnce As Boolean

    ''' <summary>
    ''' Sends part lngPartNo of the language text as a 38-byte frame: header, length 34, command 79,
    ''' little-endian part number, 32 bytes from tempLngBuff, then the checksum.
    ''' </summary>
    Public Sub SendMessageLngWrite()
        Dim i As Integer
        Dim last As Integer
        Dim j As Integer
        Dim sendBuff(37) As Byte
        Dim tmpVar As Integer
        Dim L As Byte
        Dim H As Byte
        Dim len As Byte
        Dim cmd As Byte
        Dim app As Integer

        For j = 0 To sendBuff.Length - 1
            sendBuff(j) = &H0
        Next
        Try
            len = 34
            cmd = 79
            app = Convert.ToInt32(CByte(&HAA))

            tmpVar = app + len + cmd
            ' Splits the part number little-endian, e.g. 300 gives L = 44 and H = 1; a negative
            ' value or one of 65536 or more overflows the Byte conversion, the exception is caught
            ' and nothing is sent.
            L = lngPartNo Mod 256
            H = lngPartNo \ 256

            sendBuff(0) = &HAA     'header
            sendBuff(1) = len    'msg len
            sendBuff(2) = cmd     'cmd
            sendBuff(3) = L
            sendBuff(4) = H
            'text
            For i = 0 To 31
                sendBuff(i + 5) = tempLngBuff(i)
            Next i

            ' The checksum is the sum of bytes 0..36 truncated to its low byte, the same rule the
            ' receive parser checks.
            last = 0
            For i = 0 To 36
                last = last + sendBuff(i)
            Next i

            sendBuff(37) = last And &HFF    'cs
            ' Pauses 100 ms with message pumping before and after the send, spacing consecutive
            ' frames apart.
            Application.DoEvents()
            System.Threading.Thread.Sleep(100)
            sendDataWithoutLockCheck(sendBuff)
            Application.DoEvents()
            System.Threading.Thread.Sleep(100)

        Catch ex As Exception

        End Try
    End Sub


    Public Sub SendMessageLngRead()

    End Sub

    Public Sub Parameters_Tetikle()
        ParametersSaved = True
    End Sub

    Public Sub ReadDeviceLangMessage(ByVal index As Integer)

    End Sub

    Private Sub tmrRecieveData_Elapsed(ByVal sender As System.Object, ByVal e As System.Timers.ElapsedEventArgs) Handles tmrRecieveData.Elapsed
        Log("/")

        Dim tempChar As Integer
        Dim tempVal As Integer
        Dim b3 As Long
        Dim b4 As Long
        Dim tempStr As String

        Try
            'connect device
            If timeCounter > 1000 Then
                timeCounter = 0
            End If


            If timeCounter = 1 Then

                If isDeviceConnected And downloadSta = 0 And GaugeAcik Then

                    If Not registiringNetworkOnce Then
                        If Not GaugeAcik Then
                            txtStatus.Text = LangugaeManagment.LangBufferHash("strNetwork")
                        ElseIf registiringNetworkOnce Then
                            txtStatus.Text = LangugaeManagment.LangBufferHash("strNetworkInfExchange")
                        End If
                    End If

                    ' These device models fetch counters through downloadCounters547 at tick 1;
                    ' other models use downloadCounters2 here and downloadCounters at tick 20.
                    If chooseDevice = "547" Or chooseDevice = "543k" Or chooseDevice = "557" Then
                        downloadCounters547()
                    Else
                        If downloadSta <> 2 And downloadSta <> 3 Then
                            downloadCounters2()
                        End If
                    End If

                End If
            End If

            If timeCounter = 20 Then

                If isDeviceConnected And (downloadSta <> 2) Then

                    If Not registiringNetworkOnce Then
                        If Not GaugeAcik Then
                            txtStatus.Text = LangugaeManagment.LangBufferHash("strNetwork")
                        ElseIf registiringNetworkOnce Then
                            txtStatus.Text = LangugaeManagment.LangBufferHash("strNetworkInfExchange")
                        End If
                    End If
                    If isDeviceConnected And downloadSta = 0 And GaugeAcik Then
                        If chooseDevice <> "547" And chooseDevice <> "557" And chooseDevice <> "543k" Then
                            downloadCounters()
                        End If
                    End If

                End If
            End If

            If timeCounter = 300 Then
                If autoAdjust Then
                    If isDeviceConnected Then
                        If downloadSta = 0 And GaugeAcik Then
                            getRTC()
                            ' Both clocks are flattened into one number by concatenating their
                            ' fields as digit strings (systemRTC as hex, RTC as decimal) and
                            ' parsing the result as Long; a difference over 30 triggers a memory
                            ' write with partNo 0x80.
                            b4 = CLng(Hex(systemRTC.Year) & Hex(systemRTC.Month) & Hex(systemRTC.Day) & Hex(systemRTC.Hour) & Hex(systemRTC.Minute) & Hex(systemRTC.Second)) 'RTC
                            b3 = CLng(RTC.Year & RTC.Month & RTC.Day & RTC.Hour & RTC.Minute & RTC.Second)
                            If Math.Abs(b4 - b3) > 30 Then
                                partNo = CInt(&H80)
                                SendMessage(frmMain.messageTypes.message_547_memory_write, "Ornek")

                            End If
                        End If
                    End If
                End If
            End If


            timeCounter = timeCounter + 1
            timeOutCheck()
            Log("*")
            ' State 0 hunts for 0xAA, 1 reads the length, 4 the command, 5 the payload and 6 the
            ' checksum; any other state resets to 0.
            While (ibufLen() >= 1)
                tempChar = readIbuf()
                Select Case state
                    Case 0
                        If (tempChar = &HAA) Then
                            cs = tempChar
                            state = 1
                        End If
                    Case 1
                        ' A length over 150 is treated as corruption, and the parser
                        ' resynchronises on the next 0xAA.
                        If (tempChar <= 150) Then
                            state = 4
                            tempVal = cs + tempChar
                            ' Keeps cs modulo 256 by taking the last two hex digits of the sum:
                            ' 170 + 34 + 79 = 283 = &H11B, which becomes &H1B = 27.
                            If (tempVal > 255) Then cs = "&H" & (Hex(tempVal).Substring(CInt(Hex(tempVal).Length - 2), 2))
                            If (tempVal <= 255) Then cs = tempVal
                            len = CByte(tempChar)
                        Else
                            state = 0
                            Log("length error!", True)
                        End If
                    Case 4
                        state = 5
                        tempVal = cs + tempChar
                        If (tempVal > 255) Then cs = "&H" & (Hex(tempVal).Substring(CInt(Hex(tempVal).Length - 2), 2))
                        If (tempVal <= 255) Then cs = tempVal
                        code = CByte(tempChar)
                        If (code = &H4E) Then
                            tempStr = ""

                        End If
                        ptr = 0
                        ' A zero-length frame has no payload, so the parser goes straight to
                        ' checksum comparison.
                        If (len = 0) Then
                            state = 6
                        End If
                    Case 5
                        mesbuf(ptr) = CByte(tempChar)
                        tempVal = cs + tempChar
                        If (tempVal > 255) Then cs = "&H" & (Hex(tempVal).Substring(CInt(Hex(tempVal).Length - 2), 2))
                        If (tempVal <= 255) Then cs = tempVal
                        ptr = CByte(ptr + 1)
                        If (ptr >= len) Then state = 6
                    Case 6
                        ' Only frames whose checksum matches reach messageService; on a mismatch
                        ' the frame is dropped, and parsing restarts at state 0 either way.
                        If (cs = tempChar) Then
                            Log("-<CS OK>- " & vbNewLine)
                            messageService()

                        Else
                            Log("-<CS_ERROR>=" & CStr(cs) & vbNewLine)
                        End If
                        state = 0
                    Case Else
                        state = 0
                End Select

            End While

        Catch ex As Exception
            ' Any exception stops processing for this tick and is shown to the user; unread bytes
            ' and the parser state remain for the next tick.
            MsgBox("Error in circular buffer : " & ex.ToString)
        End Try

        TEMP = 0

    End Sub


End Class
