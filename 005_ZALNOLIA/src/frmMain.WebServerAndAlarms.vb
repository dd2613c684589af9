Imports System.Threading
Imports Microsoft.VisualBasic.PowerPacks
Imports System.Text
Imports System.IO.Ports
Imports System.Security.Permissions
Imports TVB.DataGridViewHelpers
Imports TVB
Imports System.Net
Imports TextBoxValidate.TextBoxValidate
Imports System.IO
Imports System.Linq
Imports System.Xml

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Download RTC"

    ''' <summary>
    ''' Shared with tmrInternetModem_Tick, which restarts tmrCallModems and stops itself while this
    ''' is True. While it is True, saveRTC and every download method here do nothing, so no new
    ''' request starts in the middle of a call round.
    ''' </summary>
    Private tmrCallModemShouldCont As Boolean
    ''' <summary>
    ''' Reports one bit of the alarm byte as text. It appends the prefix and the table entry, plus a
    ''' comma, to alarmString, and sets alarmstrtoEvent to the same text without the comma. The
    ''' table is picked by index (1 to 3) and Type ("Alarm", "Loaddump" or "Shutdown"). Any other
    ''' index or Type leaves both strings as they were.
    ''' </summary>
    Public Sub FormatAlarmEvents(ByVal alarm As Integer, ByVal index As Integer, ByVal Type As String)
        Dim j As Integer
        Dim mystr, mystr1 As String

        'Convert to 8-bit and reverse string
        mystr = make8BitString(alarm)
        ' Builds mystr1 as mystr reversed, so position j of mystr1 is character 7 - j of mystr.
        ' For example, "00000100" becomes "00100000", and the loops below then stop at j = 2.
        mystr1 = ""
        For j = 0 To 7
            mystr1 = mystr1 & mystr.Substring(7 - j, 1)
        Next

        ' The And here is not short-circuit, but both sides are plain comparisons, so evaluating
        ' both has no side effect. Only one branch can match a given index and Type pair.
        If index = 1 And Type = "Alarm" Then

            ' Low Level Alarms
            For j = 0 To 7
                ' The character is compared with the number 1, so VB converts the one-character
                ' string to a number first. Exit For means only the first set position, from j = 0
                ' upward, is reported. Later set bits in the same byte are ignored.
                If (mystr1.Substring(j, 1) = 1) Then
                    alarmstrtoEvent = LangBufferHash.Item("FormatAlarm547_Warning") & splitterAlarmsEN545_0(j)
                    alarmString = alarmString & LangBufferHash.Item("FormatAlarm547_Warning") & splitterAlarmsEN545_0(j) & ","
                    ' Leaving the loop here is what limits each call to at most one entry in
                    ' alarmString and alarmstrtoEvent. Callers that need every bit reported would
                    ' see only the lowest j.
                    Exit For
                End If
            Next
        ElseIf index = 2 And Type = "Alarm" Then
            For j = 0 To 7
                If (mystr1.Substring(j, 1) = 1) Then
                    alarmstrtoEvent = LangBufferHash.Item("FormatAlarm547_Warning") & splitter2(j)
                    alarmString = alarmString & LangBufferHash.Item("FormatAlarm547_Warning") & splitter2(j) & ","

                    Exit For
                End If
            Next
        ElseIf index = 3 And Type = "Alarm" Then
            ' Warning Alarms 
            For j = 0 To 7
                If (mystr1.Substring(j, 1) = 1) Then
                    alarmstrtoEvent = LangBufferHash.Item("FormatAlarm547_Warning") & splitter3(j)
                    alarmString = alarmString & LangBufferHash.Item("FormatAlarm547_Warning") & splitter3(j) & ","
                    Exit For
                End If
            Next
        ElseIf index = 1 And Type = "Loaddump" Then
            'Low Level Alarms
            For j = 0 To 7
                If (mystr1.Substring(j, 1) = 1) Then
                    alarmstrtoEvent = LangBufferHash.Item("FormatAlarm547_LoadDumpAlarm") & splitterLoadDumpEN545_0(j)
                    alarmString = alarmString & LangBufferHash.Item("FormatAlarm547_LoadDumpAlarm") & splitterLoadDumpEN545_0(j) & ","
                    Exit For
                End If
            Next
        ElseIf index = 2 And Type = "Loaddump" Then

            For j = 0 To 7
                If (mystr1.Substring(j, 1) = 1) Then
                    alarmstrtoEvent = LangBufferHash.Item("FormatAlarm547_LoadDumpAlarm") & splitter5(j)
                    alarmString = alarmString & LangBufferHash.Item("FormatAlarm547_LoadDumpAlarm") & splitter5(j) & ","
                    Exit For
                End If
            Next
        ElseIf index = 3 And Type = "Loaddump" Then
            For j = 0 To 7
                If (mystr1.Substring(j, 1) = 1) Then
                    alarmstrtoEvent = LangBufferHash.Item("FormatAlarm547_LoadDumpAlarm") & splitter6(j)
                    alarmString = alarmString & LangBufferHash.Item("FormatAlarm547_LoadDumpAlarm") & splitter6(j) & ","
                    Exit For
                End If
            Next
        ElseIf index = 1 And Type = "Shutdown" Then

            For j = 0 To 7
                If (mystr1.Substring(j, 1) = 1) Then
                    alarmstrtoEvent = LangBufferHash.Item("FormatAlarm547_ShutDownAlarm") & splitterShutDownEN545_0(j)
                    alarmString = alarmString & LangBufferHash.Item("FormatAlarm547_ShutDownAlarm") & splitterShutDownEN545_0(j) & ","
                    Exit For
                End If
            Next
        ElseIf index = 2 And Type = "Shutdown" Then
            For j = 0 To 7
                If (mystr1.Substring(j, 1) = 1) Then
                    alarmstrtoEvent = LangBufferHash.Item("FormatAlarm547_ShutDownAlarm") & splitter8(j)
                    alarmString = alarmString & LangBufferHash.Item("FormatAlarm547_ShutDownAlarm") & splitter8(j) & ","
                    Exit For
                End If
            Next
        ElseIf index = 3 And Type = "Shutdown" Then
            For j = 0 To 7
                If (mystr1.Substring(j, 1) = 1) Then
                    alarmstrtoEvent = LangBufferHash.Item("FormatAlarm547_ShutDownAlarm") & splitter9(j)
                    alarmString = alarmString & LangBufferHash.Item("FormatAlarm547_ShutDownAlarm") & splitter9(j) & ","
                    Exit For
                End If
            Next

        End If
    End Sub
    ''' <summary>
    ''' Same bit reversal and first-set-bit rule as FormatAlarmEvents, but with only two tables and
    ''' only for Type "Alarm". It appends to alarmString and never touches alarmstrtoEvent.
    ''' </summary>
    Private Sub FormatAlarm543(ByVal alarm As Integer, ByVal index As Integer, ByVal Type As String)
        Dim j As Integer

        Dim mystr, mystr1 As String
        'Convert to 8-bit and reverse string
        mystr = make8BitString(alarm)
        mystr1 = ""
        For j = 0 To 7
            mystr1 = mystr1 & mystr.Substring(7 - j, 1)
        Next


        If index = 1 And Type = "Alarm" Then

            'Low Level Alarms
            For j = 0 To 7
                If (mystr1.Substring(j, 1) = 1) Then
                    alarmString = alarmString & LangBufferHash.Item("FormatAlarm547_Warning") & splitter19(j) & ","
                    Exit For
                End If
            Next
        ElseIf index = 2 And Type = "Alarm" Then
            For j = 0 To 7
                If (mystr1.Substring(j, 1) = 1) Then
                    alarmString = alarmString & LangBufferHash.Item("FormatAlarm547_Warning") & splitter20(j) & ","
                    Exit For
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Fills the gauge lookups from J33Y01A.xml, and does so only when settings.ini exists. Rows
    ''' with type &lt;&gt; 0 give three entries. gaugeControls maps variable to name. gaugeNames
    ''' maps name to the column "text" &amp; reg_language. gaugeUnits maps name to unitofmeasure.
    ''' </summary>
    Private Sub getGaugeControls()
        Dim gaugeDS As New DataSet()

        If IO.File.Exists(Application.StartupPath & "\settings.ini") = True Then
            Dim ini As New IniFile(Application.StartupPath & "\settings.ini")
            Dim try_cnt As Integer
            ' Waits for the XML file with up to six checks, 100 ms apart, so the thread can block
            ' for about 600 ms. If the file never appears, the DataSet stays empty and the
            ' Tables.Count check ends the method.
            For try_cnt = 0 To 5
                If IO.File.Exists(Application.StartupPath & "\J33Y01A.xml") = True Then
                    gaugeDS.ReadXml(Application.StartupPath & "\J33Y01A.xml")
                    Exit For

                Else
                    Thread.Sleep(100)
                End If
            Next try_cnt

            'depending on the file the necessary devices will be selected to gauge form.
            If gaugeDS.Tables.Count = 0 Then Exit Sub
            Dim gaugeTable As DataTable = gaugeDS.Tables(0)

            Dim gaugesql As String = "type<>0"
            Dim gaugeDRRr As DataRow() = gaugeTable.Select(gaugesql)



            ' Display values Using a for each Loop
            If gaugeDRRr.Length >= 1 Then
                For Each gaugeDRR As DataRow In gaugeDRRr
                    ' Assigning through Item overwrites existing keys. When two rows share a
                    ' variable or a name, the later row in the table wins.
                    gaugeControls.Item(gaugeDRR.Item("variable")) = gaugeDRR.Item("name")
                    ' The column name depends on reg_language. For example, a value of "EN" would
                    ' read column textEN. If that column does not exist, DataRow.Item throws.
                    gaugeNames.Item(gaugeDRR.Item("name")) = gaugeDRR.Item("text" & reg_language)
                    gaugeUnits.Item(gaugeDRR.Item("name")) = gaugeDRR.Item("unitofmeasure")
                Next
            End If
        End If
        gaugeDS.Clear()
        gaugeDS = Nothing
    End Sub
    ''' <summary>
    ''' Logs this computer in to webServer and stores the id it returns in serverId. Every failure
    ''' ends in the Catch, which only sets the error status text. That includes a host with no
    ''' addresses, where ipAdd(0) throws.
    ''' </summary>
    Private Sub connectToWebServer()
        Try
            Dim ipEntry As System.Net.IPHostEntry = System.Net.Dns.GetHostEntry(System.Net.Dns.GetHostName)
            Dim ipAdd() As System.Net.IPAddress = ipEntry.AddressList
            If ipAdd(0).ToString <> "" Then
                Dim proxy As WebProxy
                Dim objStream As IO.Stream
                Dim objReader As IO.StreamReader
                Dim objReq As System.Net.WebRequest
                Dim sLine As String = ""

                ' The query string is built by plain concatenation, and
                ' getDecrypted(networkPassword) is sent as the password value.
                objReq = System.Net.WebRequest.Create("http://" & webServer & "?operation=loginServer" & _
                                                        "&company_id=" & company_id & _
                                                        "&computer_name=" & System.Net.Dns.GetHostName & _
                                                        "&computer_ip=" & ipAdd(0).ToString & _
                                                        "&password=" & getDecrypted(networkPassword))
                proxy = New WebProxy("myproxy", 80)
                proxy.BypassProxyOnLocal = True
                objReq.Proxy = proxy
                ' This assignment replaces the WebProxy set just above, so the request goes
                ' through WebRequest.DefaultWebProxy.
                objReq.Proxy = System.Net.WebRequest.DefaultWebProxy

                objStream = objReq.GetResponse.GetResponseStream()
                objReader = New IO.StreamReader(objStream)

                ' Reads reply lines until a non-zero id appears. At the end of the stream,
                ' ReadLine returns Nothing, which VB treats as unequal to "0".
                ' Convert.ToInt16(Nothing) gives 0, and the loop then ends with serverId = 0. A
                ' reply of "17" sets serverId to 17 and stops. A non-numeric line throws into the
                ' Catch.
                Do While (sLine IsNot Nothing)
                    sLine = objReader.ReadLine()
                    If sLine <> "0" Then
                        serverId = Convert.ToInt16(sLine)
                        If serverId <> 0 Then
                            ' The status bar text is left alone while the gauge view is open, here
                            ' and in the other web calls.
                            If GaugeAcik = False Then
                                sbpStatus.Text = LangBufferHash.Item("strWebServerCon")
                            End If

                            Exit Do
                        End If
                    End If


                Loop
                objReader.Close()

            Else
                MsgBox(LangBufferHash.Item("errWebIpError"))
                sbr.CausesValidation = False
                If GaugeAcik = False Then
                    sbpStatus.Text = LangBufferHash.Item("errWebServerConErr")
                End If

            End If
        Catch ex As Exception
            If GaugeAcik = False Then
                sbpStatus.Text = LangBufferHash.Item("errWebServerConErr")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Logs out only when connectToWebServer has left a non-zero serverId. A reply line of "1"
    ''' clears it. Any other reply, or any exception, keeps serverId unchanged, and the exception is
    ''' swallowed without a status message.
    ''' </summary>
    Private Sub disconnectFromWebServer()
        Try

            If serverId <> 0 Then
                Dim objReq As System.Net.WebRequest
                objReq = System.Net.WebRequest.Create("http://" & webServer & "?operation=logoutServer&id=" & serverId)
                Dim proxy As New WebProxy("myproxy", 80)
                proxy.BypassProxyOnLocal = True
                objReq.Proxy = proxy
                objReq.Proxy = System.Net.WebRequest.DefaultWebProxy
                Dim objStream As IO.Stream
                objStream = objReq.GetResponse.GetResponseStream()
                Dim objReader As New IO.StreamReader(objStream)
                Dim sLine As String = ""
                Do While (sLine IsNot Nothing)
                    sLine = objReader.ReadLine()
                    If sLine = "1" Then
                        serverId = 0
                        If GaugeAcik = False Then
                            sbpStatus.Text = LangBufferHash.Item("strDisconnectedServer")
                        End If
                        Exit Do
                    End If
                Loop
                objReader.Close()
            End If


        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns the part of the first reply line before "|" and stores the part after it in
    ''' remoteServerId. If the host lookup throws, the result is Nothing. If a later step throws,
    ''' the result is "", or the first part if it was already taken.
    ''' </summary>
    Private Function askForPassword(company_id As String, computer_name As String) As String
        Dim return_value As String = Nothing
        Try
            Dim ipEntry As System.Net.IPHostEntry = System.Net.Dns.GetHostEntry(System.Net.Dns.GetHostName)
            Dim ipAdd() As System.Net.IPAddress = ipEntry.AddressList
            return_value = ""
            If ipAdd(0).ToString <> "" Then
                Dim proxy As WebProxy
                Dim objStream As IO.Stream
                Dim objReader As IO.StreamReader
                Dim objReq As System.Net.WebRequest

                objReq = System.Net.WebRequest.Create("http://" & webServer & "?operation=askForPassword" & _
                                                        "&company_id=" & company_id & _
                                                        "&computer_name=" & computer_name)
                proxy = New WebProxy("myproxy", 80)
                proxy.BypassProxyOnLocal = True
                objReq.Proxy = proxy
                objReq.Proxy = System.Net.WebRequest.DefaultWebProxy

                objStream = objReq.GetResponse.GetResponseStream()
                objReader = New IO.StreamReader(objStream)
                Dim line As String = ""
                line = objReader.ReadLine
                objReader.Close()
                ' With a reply such as "abc|5", the function returns "abc" and remoteServerId gets
                ' the value 5. A reply without "|" makes index 1 throw after return_value is set,
                ' so the first part is still returned and remoteServerId is unchanged.
                Dim splitted_line() As String = Split(line, "|")
                return_value = splitted_line(0)
                remoteServerId = splitted_line(1)




            Else
                sbr.CausesValidation = False
                MsgBox(LangBufferHash.Item("errWebIpError"))
                If GaugeAcik = False Then
                    sbpStatus.Text = LangBufferHash.Item("errWebServerConErr")
                End If

            End If
        Catch ex As Exception
        End Try
        Return return_value
    End Function
    ''' <summary>
    ''' Sends data with its last character cut off, so callers are expected to end data with one
    ''' extra character, such as a trailing separator. Empty data makes Substring throw, and the
    ''' Catch only sets the error status.
    ''' </summary>
    Private Sub writeServerData(server_id As Integer, data As String, Optional ByVal clear_table As Boolean = False)
        Try
            Dim ipEntry As System.Net.IPHostEntry = System.Net.Dns.GetHostEntry(System.Net.Dns.GetHostName)
            Dim ipAdd() As System.Net.IPAddress = ipEntry.AddressList
            If ipAdd(0).ToString <> "" Then
                Dim proxy As WebProxy
                Dim objStream As IO.Stream
                Dim objReq As System.Net.WebRequest

                ' clear_table is a Boolean, so it is sent as the text True or False. type is
                ' always 2. The reply body is never read; the stream is only closed.
                objReq = System.Net.WebRequest.Create("http://" & webServer & "?operation=writeData" & _
                                                            "&server_id=" & server_id & _
                                                            "&data=" & data.Substring(0, data.Length - 1) & _
                                                            "&clear_table=" & clear_table & _
                                                            "&type=2")
                proxy = New WebProxy("myproxy", 80)
                proxy.BypassProxyOnLocal = True
                objReq.Proxy = proxy
                objReq.Proxy = System.Net.WebRequest.DefaultWebProxy

                objStream = objReq.GetResponse.GetResponseStream()
                objStream.Close()
            Else
                sbr.CausesValidation = False
                MsgBox(LangBufferHash.Item("errWebIpError"))
                If GaugeAcik = False Then
                    sbpStatus.Text = LangBufferHash.Item("errWebServerConErr")
                End If

            End If
        Catch ex As Exception
            If GaugeAcik = False Then
                sbpStatus.Text = LangBufferHash.Item("errWebServerConErr")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns all reply lines joined with no separator, skipping any line that is exactly "0". The
    ''' final Nothing from ReadLine adds nothing. If the request fails partway, whatever was already
    ''' collected is returned. If the host lookup throws, the result is Nothing.
    ''' </summary>
    Private Function askForData(server_id As Integer) As String
        Dim data As String = Nothing
        Try
            Dim ipEntry As System.Net.IPHostEntry = System.Net.Dns.GetHostEntry(System.Net.Dns.GetHostName)
            Dim ipAdd() As System.Net.IPAddress = ipEntry.AddressList
            data = ""
            If ipAdd(0).ToString <> "" Then
                Dim proxy As WebProxy
                Dim objStream As IO.Stream
                Dim objReader As IO.StreamReader
                Dim objReq As System.Net.WebRequest
                Dim sLine As String = ""

                objReq = System.Net.WebRequest.Create("http://" & webServer & "?operation=askForData" & _
                                                        "&server_id=" & server_id & _
                                                        "&type=2")
                proxy = New WebProxy("myproxy", 80)
                proxy.BypassProxyOnLocal = True
                objReq.Proxy = proxy
                objReq.Proxy = System.Net.WebRequest.DefaultWebProxy

                objStream = objReq.GetResponse.GetResponseStream()
                objReader = New IO.StreamReader(objStream)
                Do While (sLine IsNot Nothing)
                    sLine = objReader.ReadLine()
                    If sLine <> "0" Then
                        data = data & sLine
                    End If
                Loop
                objReader.Close()

            Else
                sbr.CausesValidation = False
                MsgBox(LangBufferHash.Item("errWebIpError"))
                If GaugeAcik = False Then
                    sbpStatus.Text = LangBufferHash.Item("errWebServerConErr")
                End If

            End If
        Catch ex As Exception
        End Try
        Return data
    End Function


    ''' <summary>
    ''' Starts sending the PC clock, but only when no call round is pending and downloadSta is
    ''' neither 2 nor 3. It sets downloadSta to 3, which blocks a second saveRTC, downloadCounters
    ''' and downloadCounters2 until another part of the code changes downloadSta.
    ''' </summary>
    Public Sub saveRTC()
        Try


            If tmrCallModemShouldCont = False And downloadSta <> 2 And downloadSta <> 3 Then

                startTim = instantTmr()
                partNo = 128
                endPart = 129
                downloadSta = 3
                failCnt = 0
                totalFail = 0
                ' systemRTC must be filled before sendMessage51 runs, because the same call that
                ' starts the transfer uses the partNo 128 and endPart 129 set above.
                getRTC()
                downloadFlag = False
                WriteFailCount = 0
                sendMessage51()
                message_sent = True
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Converts each part of the current time to packed BCD. Adding 6 for each ten turns tens*10 +
    ''' units into tens*16 + units. For example, minute 47 gives 47 + 6*4 = 71, which is &amp;H47.
    ''' The year uses only its last two digits, so 24 becomes 36, which is &amp;H24. DayOfWeek is
    ''' stored unchanged as 0 (Sunday) to 6.
    ''' </summary>
    Public Sub getRTC()
        Try
            systemRTC.Year = CInt(Now.Year Mod 100 + 6 * ((Now.Year Mod 100) \ 10))
            systemRTC.Month = CInt(Now.Month + 6 * (Now.Month \ 10))
            systemRTC.Day = CInt(Now.Day + 6 * (Now.Day \ 10))
            systemRTC.DayOfWeek = CInt(Now.DayOfWeek)
            systemRTC.Hour = CInt(Now.Hour + 6 * (Now.Hour \ 10))
            systemRTC.Minute = CInt(Now.Minute + 6 * (Now.Minute \ 10))
            systemRTC.Second = CInt(Now.Second + 6 * (Now.Second \ 10))

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' First counter block: partNo 3 to endPart 7, with downloadSta 4. Timers are reset first. Like
    ''' saveRTC, it does nothing while downloadSta is 2 or 3.
    ''' </summary>
    Public Sub downloadCounters()
        'Download counter's first part
        If tmrCallModemShouldCont = False And downloadSta <> 2 And downloadSta <> 3 Then
            resetReadTimers()
            startTim = instantTmr()
            partNo = 3
            endPart = 7
            downloadSta = 4
            failCnt = 0
            totalFail = 0
            sendMessage51()
        End If
    End Sub

    ''' <summary>
    ''' Second counter block: partNo 30 to endPart 32, with downloadSta 5. The start is logged with
    ''' chooseDevice.
    ''' </summary>
    Public Sub downloadCounters2()
        'Download counter's second part
        If tmrCallModemShouldCont = False And downloadSta <> 2 And downloadSta <> 3 Then
            resetReadTimers()
            startTim = instantTmr()
            partNo = 30
            endPart = 32
            downloadSta = 5
            failCnt = 0
            totalFail = 0

            Log("DOWNLOAD COUNTERS2 FOR " + chooseDevice)
            sendMessage51()
        End If

    End Sub
    ''' <summary>
    ''' Covers parts 0 to 8 and reuses downloadSta 5. Unlike downloadCounters, it checks only
    ''' tmrCallModemShouldCont, so it starts even while downloadSta is 2 or 3.
    ''' </summary>
    Public Sub downloadCounters547()
        If tmrCallModemShouldCont = False Then
            resetReadTimers()
            startTim = instantTmr()
            partNo = 0
            endPart = 8
            downloadSta = 5
            failCnt = 0
            totalFail = 0
            sendMessage51()
        End If
    End Sub
    ''' <summary>
    ''' Requests parts 0 to 2 with downloadSta 8. Like downloadCounters547, it skips the downloadSta
    ''' guard and checks only tmrCallModemShouldCont.
    ''' </summary>
    Public Sub downloadEventLogPointer()
        If tmrCallModemShouldCont = False Then
            resetReadTimers()
            startTim = instantTmr()
            partNo = 0
            endPart = 2
            downloadSta = 8
            failCnt = 0
            totalFail = 0
            sendMessage51()
        End If
    End Sub

#End Region

End Class
