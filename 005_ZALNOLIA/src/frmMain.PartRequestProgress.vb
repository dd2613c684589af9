' Runs the part-by-part memory transfer with the device. Each call to sendMessage51 sends the
' request for the current part according to downloadSta. It then works out progress in tenths of a
' percent from startPart, endPart and partNo (or from the event-log part counters) and measures
' elapsed time from startTim. Progress goes to the main form's ProgressBar1 and, depending on the
' mode, to parameter windows and to the WriteMessage log. When a transfer completes, SuccessText
' writes the success string to the status bars and the bars are zeroed for the next transfer.
' startPart, startTim and eventLogStartPartNo are the reference points every figure is measured
' from, so they must hold the current transfer's starting values whenever sendMessage51 runs.
Option Strict Off
Option Explicit On
Imports ADODB
Imports System.Resources
Imports TextBoxValidate

Partial Public Class frmMain
	Inherits System.Windows.Forms.Form
	
	Private Const MAX_FAIL As Integer = 10
	
	''' <summary>
	''' Lower bound of the event-log range; case 10 measures progress from here up to
	''' eventLogEndPartNo.
	''' </summary>
	Public eventLogStartPartNo As Integer
	
	''' <summary>
	''' First part of the current transfer; the percentage in cases 2 to 9 is measured from this
	''' part up to endPart.
	''' </summary>
	Private startPart As Integer
	''' <summary>
	''' instantTmr reading taken when the transfer began; elapsed time is instantTmr minus this
	''' value, in milliseconds according to the comments below.
	''' </summary>
	Private startTim As Long
	
	'Used to store bytes received from modem
	
	Private Sub sendMessage51()

		Dim lastTime As Integer
		' Holds progress in tenths of a percent, so whole percent is percentage \ 10. FormatNumber
		' returns a rounded string, which Option Strict Off converts to Short.
		Dim percentage As Short
		' downloadSta selects the transfer mode. Values 1 and 11 do nothing, and 8 and 9 only send
		' a read request and compute figures.
		Select Case downloadSta
			Case 1
            Case 2
				' The part number goes into the first element of obuf before the send, so the
				' request names the part being transferred.
				obuf(0) = partNo

                refTim = instantTmr()
                ' The 547, 557 and 543k devices get the 547 memory-read message; every other
                ' device gets the 307 form.
                If chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k" Then
					SendMessage(messageTypes.message_547_memory_read, "Ornek")
                Else
                    SendMessage(messageTypes.message_307_memory_read, "Ornek")
				End If
				
				
				' With startPart 0, endPart 400 and partNo 99: 100 / 400 * 1000 = 250, which shows
				' as 25%. Because of the +1, the last part yields slightly over 1000, hence the
				' clamp to 100 below. endPart must differ from startPart for the ratio to be
				' finite.
				percentage = FormatNumber((partNo + 1 - startPart) / (endPart - startPart) * 1000, 0)
				
				'Reset timer count
				refTim = instantTmr()
				
				'Current duration in ms
				lastTime = instantTmr - startTim
				
				' These two lines keep the elapsed value within one day (86,400,000 ms), so a
				' negative difference is turned into a positive one. For example, -5000 becomes
				' 86,395,000.
				If lastTime > 1000 * 60 * 60 * 24 Then lastTime = lastTime - (1000 * 60 * 60 * 24)
				If lastTime < 0 Then lastTime = lastTime + (1000 * 60 * 60 * 24)
                ' Only parts below 128 move the bar and the status text. The completion check that
                ' follows still runs for every part.
                If partNo < 128 Then
                    If percentage \ 10 > 100 Then
                        ProgressBar1.Value = 100
                    Else
                        ProgressBar1.Value = percentage \ 10
                    End If
					UpdateReadStatusBarText()
				End If
				' A read completes when the bar reaches 100 or when the current part is endPart.
				' The modem flag is set only if grpModem is enabled, and GaugeAcik suppresses the
				' success text but not the reset of the bars.
				If ProgressBar1.Value = 100 Or endPart = partNo Then
                    If (grpModem.Enabled) Then modFunctions.modemAcildi = True
                    If Not GaugeAcik Then
                        SuccessText()
                    End If
                    ResetProgressBars()
                End If

                'Display percentage of downloading
                If partNo <> 128 And partNo <> 129 Then
                    ' Parts 128 and 129 are left out of the log. Seconds are rounded by CInt,
                    ' which rounds halves to even, so 2500 ms shows as 2 s and 3500 ms as 4 s.
                    WriteMessage("PART:" & partNo & " LOADED:     " & percentage \ 10 & "%   TIME:" & CInt(lastTime / 1000) & " s" & "   MESFAIL:" & failCnt & "," & totalFail, True)
                End If

            Case 3
                obuf(0) = partNo

                ' For the 547 family, or when RequesttoWriteToDevice is set, downloadFlag False
                ' sends the write message and True sends a read instead. All other devices get the
                ' 307 write.
                If chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k" Or RequesttoWriteToDevice = True Then
                    If (downloadFlag = False) Then
                        SendMessage(messageTypes.message_547_memory_write, "Ornek")
                    Else
                        SendMessage(messageTypes.message_547_memory_read, "Ornek")
                    End If

                Else
                    SendMessage(messageTypes.message_307_memory_write, "Ornek")
                End If
                percentage = FormatNumber((partNo + 1 - startPart) / (endPart - startPart) * 1000, 0)
                refTim = instantTmr 'Reset timer count

                lastTime = instantTmr - startTim 'Current duration in ms
                If lastTime > 1000 * 60 * 60 * 24 Then lastTime = lastTime - (1000 * 60 * 60 * 24)
                If lastTime < 0 Then lastTime = lastTime + (1000 * 60 * 60 * 24)

                ' Unlike the read mode, the bar is updated for every part here, with no limit on
                ' partNo.
                If percentage \ 10 > 100 Then
                    ProgressBar1.Value = 100
                Else
                    ProgressBar1.Value = percentage \ 10
                End If

                If Not GaugeAcik Then
                    UpdateWriteStatusBarText()
                End If

                ' A write completes only when the bar reaches 100; partNo reaching endPart alone
                ' does not end it.
                If ProgressBar1.Value = 100 Then
                    If (grpModem.Enabled) Then modFunctions.modemAcildi = True
                    If Not GaugeAcik Then
                        SuccessText()

                    End If
                    ResetProgressBars()
                End If

                'Display percentage of downloading
                If partNo <> 128 And partNo <> 129 Then
                    WriteMessage("PART:" & partNo & " LOADED:     " & percentage \ 10 & "%   TIME:" & CInt(lastTime / 1000) & " s" & "   MESFAIL:" & failCnt & "," & totalFail, True)
                End If

            ' Modes 4 and 5 never advance the bar and write no log line.
            Case 4, 5
                obuf(0) = partNo
                refTim = instantTmr 'Reset timer count
                If chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k" Then
					SendMessage(messageTypes.message_547_memory_read, "Ornek")
                Else
                    SendMessage(messageTypes.message_307_memory_read, "Ornek")
				End If
				
				percentage = FormatNumber((partNo + 1 - startPart) / (endPart - startPart) * 1000, 0)
				
				'Reset timer count
				refTim = instantTmr
				
				'Current duration in ms
				lastTime = instantTmr - startTim
				If lastTime > 1000 * 60 * 60 * 24 Then lastTime = lastTime - (1000 * 60 * 60 * 24)
				If lastTime < 0 Then lastTime = lastTime + (1000 * 60 * 60 * 24)
				' The bar is only cleared, and only when whole percent is exactly 100, that is
				' when percentage is 1000 to 1009.
				If percentage \ 10 = 100 Then ProgressBar1.Value = 0

            Case 10
                SendMessageEventLog()

                ' Same tenths-of-a-percent formula, but over the event-log counters. For example,
                ' with a start of 0, an end of 400 and part 99, the bar shows 25.
                percentage = FormatNumber((eventLogPartNo + 1 - eventLogStartPartNo) / (eventLogEndPartNo - eventLogStartPartNo) * 1000, 0)

                'Reset timer count
                refTim = instantTmr

                'Current duration in ms
                lastTime = instantTmr - startTim
                If lastTime > 1000 * 60 * 60 * 24 Then lastTime = lastTime - (1000 * 60 * 60 * 24)
                If lastTime < 0 Then lastTime = lastTime + (1000 * 60 * 60 * 24)

                If percentage \ 10 > 100 Then
                    ProgressBar1.Value = 100
                Else
                    ProgressBar1.Value = percentage \ 10
                End If

                ' OSChooseDevice picks which parameter window mirrors the bar and shows the
                ' localized loaded text. Models not listed here update only the main form.
                Dim TempString As String = OSChooseDevice
                Select Case TempString
                    ' Modeller
                    Case "309", "309-MPU", "309-CAN", "307-MPU", "307-CAN", "209"
                        paramWindow309.ProgressBar1.Value = ProgressBar1.Value
                        paramWindow309.sbpStatus.Text = LocRM.GetString("strLoaded") & " : " & ProgressBar1.Value & " %"

                    Case "509", "509-MPU", "509-CAN", "509-J", "TJ-509", "507-MPU", "507-CAN"
                        paramWindow509.ProgressBar1.Value = ProgressBar1.Value
                        paramWindow509.sbpStatus.Text = LocRM.GetString("strLoaded") & " : " & ProgressBar1.Value & " %"

                    Case "519", "519-MPU", "519-J", "519-CAN"
                        paramWindow519.ProgressBar1.Value = ProgressBar1.Value
                        paramWindow519.sbpStatus.Text = LocRM.GetString("strLoaded") & " : " & ProgressBar1.Value & " %"
                    Case "319", "317-MPU", "319-MPU", "517-MPU"
                        paramWindow319.ProgressBar1.Value = ProgressBar1.Value
                        paramWindow319.sbpStatus.Text = LocRM.GetString("strLoaded") & " : " & ProgressBar1.Value & " %"

                    Case "319-CAN", "317-CAN", "517-CAN"
                        paramWindow319J.ProgressBar1.Value = ProgressBar1.Value
                        paramWindow319J.sbpStatus.Text = LocRM.GetString("strLoaded") & " : " & ProgressBar1.Value & " %"

                    Case "109", "109-J"
                        paramWindow109.ProgressBar1.Value = ProgressBar1.Value
                        paramWindow109.sbpStatus.Text = LocRM.GetString("strLoaded") & " : " & ProgressBar1.Value & " %"
                    Case "119", "119-J"
                        paramWindow119.ProgressBar1.Value = ProgressBar1.Value
                        paramWindow119.sbpStatus.Text = LocRM.GetString("strLoaded") & " : " & ProgressBar1.Value & " %"

                End Select
                ' GaugeAcik keeps the main status bar from being overwritten while it is set.
                If GaugeAcik = False Then
                    sbpStatus.Text = LocRM.GetString("strLoaded") & " : " & ProgressBar1.Value & " %"
                End If
                ' On completion this mode zeroes the main bar and the parameter-window bars listed
                ' here itself, rather than calling ResetProgressBars, so the windows it does not
                ' list keep their values.
                If ProgressBar1.Value = 100 Then
                    If (grpModem.Enabled) Then modFunctions.modemAcildi = True
                        If GaugeAcik = False Then
                            sbpStatus.Text = LocRM.GetString("strLoaded") & " : " & ProgressBar1.Value & " %"
                            SuccessText()
                        End If

                        ProgressBar1.Value = 0
                        paramWindow.ProgressBar1.Value = 0
                        paramwindow517.ProgressBar1.Value = 0
                    paramWindow547.ProgressBar1.Value = 0

                    paramWindow509.ProgressBar1.Value = 0
                    paramWindow309.ProgressBar1.Value = 0
                    paramWindow519.ProgressBar1.Value = 0
                    paramWindow319.ProgressBar1.Value = 0
                    paramWindow319J.ProgressBar1.Value = 0
                    paramWindow109.ProgressBar1.Value = 0
                        paramWindow119.ProgressBar1.Value = 0
                End If
                ' Log lines are written only for event-log parts 1848 to 2047 inclusive.
                If eventLogPartNo >= 1848 And eventLogPartNo <= 2047 Then
                    WriteMessage("PART:" & eventLogPartNo & " LOADED:     " & percentage \ 10 & "%   TIME:" & CInt(lastTime / 1000) & " s" & "   MESFAIL:" & failCnt & "," & totalFail, True)
                End If
            ' Modes 8 and 9 send the read request and compute percentage and lastTime, but they
            ' update no bar, status text or log here.
            Case 8

                obuf(0) = partNo
                refTim = instantTmr

                If chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k" Then
					SendMessage(messageTypes.message_547_memory_read, "Ornek")
                Else
					SendMessage(messageTypes.message_307_memory_read, "Ornek")
				End If
				
				
				percentage = FormatNumber((partNo + 1 - startPart) / (endPart - startPart) * 1000, 0)
				
				'Reset timer count
				refTim = instantTmr
				
				'Current duration in ms
				lastTime = instantTmr - startTim
				
            Case 9

                obuf(0) = partNo
                refTim = instantTmr
                ' Mode 9 also counts 545 among the devices that use the 547 read message.
                If chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k" Or chooseDevice = "545" Then
					SendMessage(messageTypes.message_547_memory_read, "Ornek")
                Else
                    SendMessage(messageTypes.message_307_memory_read, "Ornek")
				End If
				
				percentage = FormatNumber((partNo + 1 - startPart) / (endPart - startPart) * 1000, 0)
				
				'Reset timer count
				refTim = instantTmr
				
				'Current duration in ms
				lastTime = instantTmr - startTim
			Case 11
		End Select
	End Sub
	
	
	
	''' <summary>
	''' Zeroes the main bar and the listed parameter-window bars so the next transfer starts from 0;
	''' cases 2 and 3 call this once completion is reached. Some windows appear twice, and repeating
	''' a zero changes nothing.
	''' </summary>
	Private Sub ResetProgressBars()

        ProgressBar1.Value = 0
        paramWindow.ProgressBar1.Value = 0
        paramwindow517.ProgressBar1.Value = 0
        paramWindow547.ProgressBar1.Value = 0
        paramWindow319.ProgressBar1.Value = 0
        paramWindow553.ProgressBar1.Value = 0
        paramWindow319J.ProgressBar1.Value = 0
        paramWindow329.ProgressBar1.Value = 0
        paramWindow217.ProgressBar1.Value = 0
        paramWindow2215.ProgressBar1.Value = 0
        paramWindow327.ProgressBar1.Value = 0
        paramWindow227.ProgressBar1.Value = 0
        paramWindow509.ProgressBar1.Value = 0
        paramWindow519.ProgressBar1.Value = 0
        paramWindow109.ProgressBar1.Value = 0
        paramWindow119.ProgressBar1.Value = 0

        paramWindow543.ProgressBar1.Value = 0
        paramWindow553.ProgressBar1.Value = 0
        paramWindow557.ProgressBar1.Value = 0
        paramWindow507J.ProgressBar1.Value = 0
        paramWindow527.ProgressBar1.Value = 0
        paramWindow517J.ProgressBar1.Value = 0

        paramWindow227.ProgressBar1.Value = 0
        paramWindow309.ProgressBar1.Value = 0
    End Sub

    ''' <summary>
    ''' Sets the main status bar from the LocRM resources, then the parameter windows' status bars
    ''' from LangugaeManagment.LangBufferHash. Whether chooseDevice is 547, 557 or 543k decides
    ''' which group of windows is written.
    ''' </summary>
    Private Sub SuccessText()

        sbpStatus.Text = LocRM.GetString("strSuccess")

        If chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k" Then
            paramWindow547.sbpStatus.Text = LangugaeManagment.LangBufferHash.Item("strSuccess")
            paramWindow329.sbpStatus.Text = LangugaeManagment.LangBufferHash.Item("strSuccess")
            paramWindow519.sbpStatus.Text = LangugaeManagment.LangBufferHash.Item("strSuccess")
            paramWindow319.sbpStatus.Text = LangugaeManagment.LangBufferHash.Item("strSuccess")
            paramWindow319J.sbpStatus.Text = LangugaeManagment.LangBufferHash.Item("strSuccess")
            paramWindow119.sbpStatus.Text = LangugaeManagment.LangBufferHash.Item("strSuccess")
            paramWindow543.sbpStatus.Text = LangugaeManagment.LangBufferHash.Item("strSuccess")
            paramWindow109.sbpStatus.Text = LangugaeManagment.LangBufferHash.Item("strSuccess")
            paramWindow119.sbpStatus.Text = LangugaeManagment.LangBufferHash.Item("strSuccess")
            paramWindow509.sbpStatus.Text = LangugaeManagment.LangBufferHash.Item("strSuccess")
            paramWindow553.sbpStatus.Text = LangugaeManagment.LangBufferHash.Item("strSuccess")
            paramWindow557.sbpStatus.Text = LangugaeManagment.LangBufferHash.Item("strSuccess")
            paramWindow.sbpStatus.Text = LangugaeManagment.LangBufferHash.Item("strSuccess")
            paramWindow309.sbpStatus.Text = LangugaeManagment.LangBufferHash.Item("strSuccess")
        Else
            ' Devices outside the 547 family update a different set of windows, with only
            ' paramWindow appearing in both branches.
            paramWindow.sbpStatus.Text = LangugaeManagment.LangBufferHash.Item("strSuccess")
            paramwindow517.sbpStatus.Text = LangugaeManagment.LangBufferHash.Item("strSuccess")
            paramWindow217.sbpStatus.Text = LangugaeManagment.LangBufferHash.Item("strSuccess")
            paramWindow227.sbpStatus.Text = LangugaeManagment.LangBufferHash.Item("strSuccess")
            paramWindow2215.sbpStatus.Text = LangugaeManagment.LangBufferHash.Item("strSuccess")
            paramWindow327.sbpStatus.Text = LangugaeManagment.LangBufferHash.Item("strSuccess")
            paramWindow507J.sbpStatus.Text = LangugaeManagment.LangBufferHash.Item("strSuccess")
            paramWindow517J.sbpStatus.Text = LangugaeManagment.LangBufferHash.Item("strSuccess")
            paramWindow527.sbpStatus.Text = LangugaeManagment.LangBufferHash.Item("strSuccess")
        End If
    End Sub

    'Download status on separate window
    Private Sub ProgressBarValues()

        ' Nothing is computed here: the main bar must already hold the value, which is copied to
        ' these windows and shown as text in lblPercentage.
        paramWindow547.ProgressBar1.Value = ProgressBar1.Value
        paramWindow319.ProgressBar1.Value = ProgressBar1.Value
        paramWindow319J.ProgressBar1.Value = ProgressBar1.Value
        paramWindow119.ProgressBar1.Value = ProgressBar1.Value
        paramWindow543.ProgressBar1.Value = ProgressBar1.Value
        paramWindow557.ProgressBar1.Value = ProgressBar1.Value
        paramWindow309.ProgressBar1.Value = ProgressBar1.Value
        paramWindow329.ProgressBar1.Value = ProgressBar1.Value
        paramWindow553.ProgressBar1.Value = ProgressBar1.Value
        paramWindow509.ProgressBar1.Value = ProgressBar1.Value
        paramWindow519.ProgressBar1.Value = ProgressBar1.Value
        paramWindow109.ProgressBar1.Value = ProgressBar1.Value
        paramWindow119.ProgressBar1.Value = ProgressBar1.Value
        lblPercentage.Text = ProgressBar1.Value
    End Sub
End Class
