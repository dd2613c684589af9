' Mirrors the main form's progress and localized status text onto a family of device parameter
' windows, and builds the framed messages that ask a device for its event log or write one logo
' part to it. The device code in chooseDevice decides which window set is updated and whether a
' frame is sent at all. The main form reads its text through LocRM, while the parameter windows
' read it through LangugaeManagment.LangBufferHash. Each frame starts with the byte 170, then a
' size byte, a message number and a payload, and ends with the low byte of the sum of what came
' before. The three state dispatchers record refTim before or after sending and fold the elapsed
' time since startTim into one 86400000 span.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

#Region "Update status bar text"

    ''' <summary>
    ''' Called while saving, so every text shows the main form's ProgressBar1 value as a percentage,
    ''' e.g. "… : 40 %". For "547", "557" and "543k" both the text and the progress bars of that
    ''' window group are updated. For any other code only the status text of the second group
    ''' changes.
    ''' </summary>
    Private Sub UpdateWriteStatusBarText()
        Me.sbpStatus.Text = LocRM.GetString("strSaveToDevice") & " : " & Me.ProgressBar1.Value & " %"
        If chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k" Then
            paramWindow547.sbpStatus.Text = LangugaeManagment.LangBufferHash("strSaveToDevice") & " : " & Me.ProgressBar1.Value & " %"
            paramWindow319.sbpStatus.Text = LangugaeManagment.LangBufferHash("strSaveToDevice") & " : " & Me.ProgressBar1.Value & " %"
            paramWindow329.sbpStatus.Text = LangugaeManagment.LangBufferHash("strSaveToDevice") & " : " & Me.ProgressBar1.Value & " %"
            paramWindow519.sbpStatus.Text = LangugaeManagment.LangBufferHash("strSaveToDevice") & " : " & Me.ProgressBar1.Value & " %"
            paramWindow319J.sbpStatus.Text = LangugaeManagment.LangBufferHash("strSaveToDevice") & " : " & Me.ProgressBar1.Value & " %"

            paramWindow553.sbpStatus.Text = LangugaeManagment.LangBufferHash("strSaveToDevice") & " : " & Me.ProgressBar1.Value & " %"
            paramWindow557.sbpStatus.Text = LangugaeManagment.LangBufferHash("strSaveToDevice") & " : " & Me.ProgressBar1.Value & " %"
            paramWindow543.sbpStatus.Text = LangugaeManagment.LangBufferHash("strSaveToDevice") & " : " & Me.ProgressBar1.Value & " %"
            paramWindow509.sbpStatus.Text = LangugaeManagment.LangBufferHash("strSaveToDevice") & " : " & Me.ProgressBar1.Value & " %"
            paramWindow109.sbpStatus.Text = LangugaeManagment.LangBufferHash("strSaveToDevice") & " : " & Me.ProgressBar1.Value & " %"
            paramWindow119.sbpStatus.Text = LangugaeManagment.LangBufferHash("strSaveToDevice") & " : " & Me.ProgressBar1.Value & " %"
            paramWindow309.sbpStatus.Text = LangugaeManagment.LangBufferHash("strSaveToDevice") & " : " & Me.ProgressBar1.Value & " %"

            paramWindow109.ProgressBar1.Value = Me.ProgressBar1.Value
            paramWindow119.ProgressBar1.Value = Me.ProgressBar1.Value
            paramWindow547.ProgressBar1.Value = Me.ProgressBar1.Value
            paramWindow319.ProgressBar1.Value = Me.ProgressBar1.Value
            paramWindow329.ProgressBar1.Value = Me.ProgressBar1.Value
            paramWindow519.ProgressBar1.Value = Me.ProgressBar1.Value
            paramWindow319J.ProgressBar1.Value = Me.ProgressBar1.Value
            paramWindow553.ProgressBar1.Value = Me.ProgressBar1.Value
            paramWindow557.ProgressBar1.Value = Me.ProgressBar1.Value
            paramWindow543.ProgressBar1.Value = Me.ProgressBar1.Value
            paramWindow509.ProgressBar1.Value = Me.ProgressBar1.Value
            paramWindow309.ProgressBar1.Value = Me.ProgressBar1.Value
        Else
            paramWindow.sbpStatus.Text = LangugaeManagment.LangBufferHash("strSaveToDevice") & " : " & Me.ProgressBar1.Value & " %"
            paramwindow517.sbpStatus.Text = LangugaeManagment.LangBufferHash("strSaveToDevice") & " : " & Me.ProgressBar1.Value & " %"
            paramWindow217.sbpStatus.Text = LangugaeManagment.LangBufferHash("strSaveToDevice") & " : " & Me.ProgressBar1.Value & " %"
            paramWindow227.sbpStatus.Text = LangugaeManagment.LangBufferHash("strSaveToDevice") & " : " & Me.ProgressBar1.Value & " %"
            paramWindow2215.sbpStatus.Text = LangugaeManagment.LangBufferHash("strSaveToDevice") & " : " & Me.ProgressBar1.Value & " %"
            paramWindow327.sbpStatus.Text = LangugaeManagment.LangBufferHash("strSaveToDevice") & " : " & Me.ProgressBar1.Value & " %"
            paramWindow507J.sbpStatus.Text = LangugaeManagment.LangBufferHash("strSaveToDevice") & " : " & Me.ProgressBar1.Value & " %"
            paramWindow517J.sbpStatus.Text = LangugaeManagment.LangBufferHash("strSaveToDevice") & " : " & Me.ProgressBar1.Value & " %"
            paramWindow527.sbpStatus.Text = LangugaeManagment.LangBufferHash("strSaveToDevice") & " : " & Me.ProgressBar1.Value & " %"
        End If
    End Sub

    ''' <summary>
    ''' Read-side counterpart of UpdateWriteStatusBarText with the same device split. Here the
    ''' progress bars are updated first on both branches, and the status text is written only while
    ''' GaugeAcik is False.
    ''' </summary>
    Private Sub UpdateReadStatusBarText()
        If chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k" Then
            ' Progress values for the "547" group are set by ProgressBarValues rather than line by
            ' line as in the else branch.
            ProgressBarValues()
        Else
            paramWindow.ProgressBar1.Value = Me.ProgressBar1.Value
            paramwindow517.ProgressBar1.Value = Me.ProgressBar1.Value
            paramWindow329.ProgressBar1.Value = Me.ProgressBar1.Value
            paramWindow217.ProgressBar1.Value = Me.ProgressBar1.Value
            paramWindow227.ProgressBar1.Value = Me.ProgressBar1.Value
            paramWindow517J.ProgressBar1.Value = Me.ProgressBar1.Value
            paramWindow507J.ProgressBar1.Value = Me.ProgressBar1.Value
            paramWindow527.ProgressBar1.Value = Me.ProgressBar1.Value
            paramWindow327.ProgressBar1.Value = Me.ProgressBar1.Value
            paramWindow2215.ProgressBar1.Value = Me.ProgressBar1.Value
        End If
        Me.sbr.CausesValidation = False
        If GaugeAcik = False Then
            Me.sbpStatus.Text = LocRM.GetString("strLoaded") & " : " & Me.ProgressBar1.Value & " %"
            If chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k" Then
                paramWindow547.sbpStatus.Text = LangugaeManagment.LangBufferHash("strLoaded") & " : " & Me.ProgressBar1.Value & " %"
                paramWindow319.sbpStatus.Text = LangugaeManagment.LangBufferHash("strLoaded") & " : " & Me.ProgressBar1.Value & " %"
                paramWindow319J.sbpStatus.Text = LangugaeManagment.LangBufferHash("strLoaded") & " : " & Me.ProgressBar1.Value & " %"
                paramWindow329.sbpStatus.Text = LangugaeManagment.LangBufferHash("strLoaded") & " : " & Me.ProgressBar1.Value & " %"

                paramWindow553.sbpStatus.Text = LangugaeManagment.LangBufferHash("strLoaded") & " : " & Me.ProgressBar1.Value & " %"
                paramWindow309.sbpStatus.Text = LangugaeManagment.LangBufferHash("strLoaded") & " : " & Me.ProgressBar1.Value & " %"
                paramWindow509.sbpStatus.Text = LangugaeManagment.LangBufferHash("strLoaded") & " : " & Me.ProgressBar1.Value & " %"
                paramWindow519.sbpStatus.Text = LangugaeManagment.LangBufferHash("strLoaded") & " : " & Me.ProgressBar1.Value & " %"

                paramWindow109.sbpStatus.Text = LangugaeManagment.LangBufferHash("strLoaded") & " : " & Me.ProgressBar1.Value & " %"
                paramWindow119.sbpStatus.Text = LangugaeManagment.LangBufferHash("strLoaded") & " : " & Me.ProgressBar1.Value & " %"
                paramWindow557.sbpStatus.Text = LangugaeManagment.LangBufferHash("strLoaded") & " : " & Me.ProgressBar1.Value & " %"
                paramWindow543.sbpStatus.Text = LangugaeManagment.LangBufferHash("strLoaded") & " : " & Me.ProgressBar1.Value & " %"
            Else
                paramWindow.sbpStatus.Text = LangugaeManagment.LangBufferHash("strLoaded") & " : " & Me.ProgressBar1.Value & " %"
                paramwindow517.sbpStatus.Text = LangugaeManagment.LangBufferHash("strLoaded") & " : " & Me.ProgressBar1.Value & " %"
                paramWindow217.sbpStatus.Text = LangugaeManagment.LangBufferHash("strLoaded") & " : " & Me.ProgressBar1.Value & " %"
                paramWindow227.sbpStatus.Text = LangugaeManagment.LangBufferHash("strLoaded") & " : " & Me.ProgressBar1.Value & " %"
                paramWindow2215.sbpStatus.Text = LangugaeManagment.LangBufferHash("strLoaded") & " : " & Me.ProgressBar1.Value & " %"
                paramWindow327.sbpStatus.Text = LangugaeManagment.LangBufferHash("strLoaded") & " : " & Me.ProgressBar1.Value & " %"
                paramWindow507J.sbpStatus.Text = LangugaeManagment.LangBufferHash("strLoaded") & " : " & Me.ProgressBar1.Value & " %"
                paramWindow517J.sbpStatus.Text = LangugaeManagment.LangBufferHash("strLoaded") & " : " & Me.ProgressBar1.Value & " %"
                paramWindow527.sbpStatus.Text = LangugaeManagment.LangBufferHash("strLoaded") & " : " & Me.ProgressBar1.Value & " %"
            End If
        End If
    End Sub

#End Region

#Region "Define messageTypes for RAINBOW"

    ''' <summary>
    ''' Message kinds a caller can pass to SendMessageEventLogRead, whose Select acts only on
    ''' message_EventLog_Read. The other values send nothing there.
    ''' </summary>
    Public Enum messageTypes
        message_307_read_measurement_values
        message_307_memory_read
        message_307_memory_write
        message_547_memory_read
        message_547_memory_write
        message_EventLog_Read
    End Enum

    ''' <summary>
    ''' Part number that SendMessageLogoWrite splits into a low and a high byte at packet positions
    ''' 3 and 4.
    ''' </summary>
    Public logoPartNo As Integer
    ''' <summary>
    ''' SendMessageLogo takes a parameter with this same name, so its Select reads the argument and
    ''' not this field.
    ''' </summary>
    Public logoSta As Integer
    ''' <summary>
    ''' SendMessageLng also takes a parameter with this name, so the argument, not this field, picks
    ''' its case.
    ''' </summary>
    Public lngSta As Integer

    ''' <summary>
    ''' Acts only when downloadSta equals MAX_FAIL. In that case it requests the event log for "547"
    ''' and "543k" (not "557"), then resets refTim and computes the elapsed time.
    ''' </summary>
    Private Sub SendMessageEventLog()
        Dim time As Integer

        Select Case (downloadSta)
            Case MAX_FAIL
                If chooseDevice = "547" Or chooseDevice = "543k" Then
                    SendMessageEventLogRead(frmMain.messageTypes.message_EventLog_Read)
                End If

                refTim = instantTmr()
                ' Folds the difference into one 86400000 span; e.g. startTim 86399000 and a timer
                ' reading of 1000 give -86398000, which becomes 2000.
                time = instantTmr() - startTim
                If time > 86400000 Then
                    time -= 86400000
                End If
                If time < 0 Then
                    time += 86400000
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Sends the frame byte by byte through sendData: 170, size 33, number 53, the 33 bytes obuf(0)
    ''' to obuf(32), then the checksum. The caller must have filled obuf(2) onward, because only the
    ''' two part-number bytes are written here.
    ''' </summary>
    Public Sub SendMessageEventLogRead(ByVal messageType As messageTypes)
        Dim i, j, chk_sum As Integer
        Dim msgSize As Byte
        Dim obufNumber As Byte
        Dim send_sum As Byte

        Try
            Select Case (messageType)

                Case messageTypes.message_EventLog_Read

                    ' The size byte counts payload bytes only: obuf(0) to obuf(32) is 33 bytes,
                    ' and the header and checksum are not included.
                    msgSize = 33
                    obufNumber = 53
                    i = Convert.ToInt32(CByte(170))
                    ' The three header bytes already total 170 + 33 + 53 = 256, so with byte
                    ' payloads the sum always exceeds 255.
                    chk_sum = i + msgSize + obufNumber

                    ' Part number goes out little-endian; e.g. eventLogPartNo 300 gives 44 then 1.
                    obuf(0) = CByte(eventLogPartNo Mod 256) 'PART_NO
                    obuf(1) = CByte(eventLogPartNo \ 256) 'PART_NO
                    sendData(170)
                    sendData(msgSize)
                    sendData(obufNumber)

                    For j = 0 To 32	'EventLog Read data
                        sendData(obuf(j))
                        chk_sum += obuf(j)
                    Next

                    ' Keeps the last two hex digits of the sum, i.e. its low byte; e.g. 256 is
                    ' "100", which gives "00", so 0 is sent, and 0x1A7 gives 0xA7.
                    If chk_sum > 255 Then 'CHK_SUM
                        send_sum = CLng("&H" & Hex(chk_sum).Substring(CStr(Hex(chk_sum).Length - 2), 2))
                    Else
                        send_sum = CByte(chk_sum)
                    End If

                    sendData(send_sum)

            End Select
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Case 0 only resets refTim and computes the elapsed time. Case 1 first sends the current logo
    ''' part for "547", "543k" and "557". Any other value does nothing.
    ''' </summary>
    Public Sub SendMessageLogo(ByVal logoSta As Integer)
        Dim time As Integer

        Select Case (logoSta)
            Case 0
                refTim = instantTmr()
                time = instantTmr() - startTim
                If time > 86400000 Then
                    time -= 86400000
                End If
                If time < 0 Then
                    time += 86400000
                End If

            Case 1
                If chooseDevice = "547" Or chooseDevice = "543k" Or chooseDevice = "557" Then
                    SendMessageLogoWrite()
                End If
                refTim = instantTmr()
                time = instantTmr() - startTim
                If time > 86400000 Then
                    time -= 86400000
                End If
                If time < 0 Then
                    time += 86400000
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Builds the whole 38-byte frame in memory and hands it to sendDataWithoutLockCheck in one
    ''' call, unlike the byte-wise sendData path. The frame holds the header at 0–2, the part number
    ''' at 3–4, 32 bytes of frmLogo.tempLcdBuff at 5–36, and the checksum at 37.
    ''' </summary>
    Public Sub SendMessageLogoWrite()
        Dim msgSize As Byte
        Dim obufNumber As Byte
        Dim chk_sum, send_sum, header_val As Integer
        Dim start_pointer, part_high As Byte
        Dim packet(37) As Byte

        For i As Integer = 0 To packet.Length - 1
            packet(i) = 0
        Next

        Try
            ' 34 payload bytes: the two part-number bytes plus 32 image bytes.
            msgSize = 34
            obufNumber = 54
            header_val = Convert.ToInt32(CByte(170))
            chk_sum = header_val + msgSize + obufNumber

            'Message tag adresi gonderiliyor

            start_pointer = logoPartNo Mod 256
            ' The Byte conversions throw for logoPartNo below 0 or above 65535. The catch below
            ' then ends the method with nothing sent.
            part_high = logoPartNo \ 256

            packet(0) = 170
            packet(1) = msgSize
            packet(2) = obufNumber
            packet(3) = start_pointer
            packet(4) = part_high

            For i As Integer = 0 To 31	'LogoWrite data
                packet(i + 5) = frmLogo.tempLcdBuff(i)
            Next

            send_sum = 0 'CHK_SUM

            ' The checksum here is summed over the packet itself, including the 170 header. The
            ' header bytes alone give 258, so a part 0 with all-zero image data gets checksum 258
            ' And 255 = 2.
            For i As Integer = 0 To 36
                send_sum = CInt(send_sum) + packet(i)
            Next

            packet(37) = CByte(CInt(send_sum) And 255)

            ' Pumps pending UI messages and then pauses 100 ms, both before and after the send, so
            ' consecutive logo frames leave the UI thread spaced apart. The UI stays frozen during
            ' each sleep.
            Application.DoEvents()

            Threading.Thread.Sleep(100)

            sendDataWithoutLockCheck(packet)

            Application.DoEvents()

            Threading.Thread.Sleep(100)

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same state shape as SendMessageLogo: case 0 only resets timing, and case 1 calls
    ''' SendMessageLngWrite for "547", "543k" and "557" before resetting it.
    ''' </summary>
    Public Sub SendMessageLng(ByVal lngSta As Integer)
        Dim time As Integer

        Select Case (lngSta)
            Case 0
                refTim = instantTmr()
                time = instantTmr() - startTim
                ' Same folding as in SendMessageEventLog; e.g. an elapsed value of 86400500
                ' becomes 500.
                If time > 86400000 Then
                    time -= 86400000
                End If
                If time < 0 Then
                    time += 86400000
                End If

            Case 1
                If chooseDevice = "547" Or chooseDevice = "543k" Or chooseDevice = "557" Then
                    SendMessageLngWrite()
                End If
                refTim = instantTmr()
                time = instantTmr() - startTim
                If time > 86400000 Then
                    time -= 86400000
                End If
                If time < 0 Then
                    time += 86400000
                End If
        End Select
    End Sub

#End Region

End Class
