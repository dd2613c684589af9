' Runs the modem side of a serial link, fills two list views from daily XML reports, and starts
' the batch-call loop. The receive timer polls the serial port each tick for a modem reply. On
' CONNECT it counts ticks and sends a fixed frame until the link is declared up and the RS232 and
' receive timers take over. On failure or timeout it hands control back to tmrCallModems or
' tmrInternetModem. btnKaydet being disabled, together with tmrCallModemShouldCont, is the shared
' signal that a batch call started by btnDailyCall is running.
Imports System.Xml
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Drives the connect state machine in tmrReceiveSendModem_Tick; the handler stops this timer
    ''' itself on every exit path (success, failure, timeout).
    ''' </summary>
    Friend WithEvents tmrReceiveSendModem As System.Windows.Forms.Timer

    ''' <summary>
    ''' Decodes the bytes as UTF-16 little-endian, so two bytes make one character.
    ''' </summary>
    Private Function ConvertByteArrayToString(ByVal bt() As Byte) As String
        Dim e As New System.Text.UnicodeEncoding
        Dim strResult As String = e.GetString(bt)
        Return strResult
    End Function

    ''' <summary>
    ''' Same as ConvertByteArrayToString, but decodes the bytes as UTF-8.
    ''' </summary>
    Private Function ConvertByteArrayToStringUTF8(ByVal bt() As Byte) As String
        Dim e As New System.Text.UTF8Encoding
        Dim strResult As String = e.GetString(bt)
        Return strResult
    End Function

    ''' <summary>
    ''' Shared, so it is callable without a form instance; it gives two bytes per character in
    ''' UTF-16 little-endian, for example "AB" gives 41 00 42 00.
    ''' </summary>
    Public Shared Function ConvertStringToByteArray(ByVal stringToConvert As String) As Byte()

        Dim converter As System.Text.UnicodeEncoding = New System.Text.UnicodeEncoding
        Dim byteArray() As Byte = converter.GetBytes(stringToConvert)
        ConvertStringToByteArray = byteArray

    End Function

    ''' <summary>
    ''' Counts receive-timer ticks since dialing; 100 ticks means the modem is treated as failed.
    ''' </summary>
    Dim modemTimeout As Integer
    ''' <summary>
    ''' Set once a CONNECT reply is seen; from then on the tick counts toward declaring the link up
    ''' instead of reading replies.
    ''' </summary>
    Private modemSayaciMantiksal As Boolean
    Private modemNoCarrier As Boolean
    ''' <summary>
    ''' Ticks since CONNECT; frames go out from 5, and at 8 the link is declared connected.
    ''' </summary>
    Private modemSayaci As Integer
    ''' <summary>
    ''' While set, btnDailyCall refuses to start a batch call.
    ''' </summary>
    Private ringDetected As Boolean
    ''' <summary>
    ''' Reset to 0 after a failed call and set to 4 after a connected one, just before tmrCallModems
    ''' restarts.
    ''' </summary>
    Private callModemsTimeOut As Integer
    Private cokluAramaSayisi As Boolean

    ''' <summary>
    ''' Each tick either times out, parses a modem reply, or, after CONNECT, advances modemSayaci
    ''' toward the connected state.
    ''' </summary>
    Private Sub tmrReceiveSendModem_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrReceiveSendModem.Tick

        ' Skips the whole tick while serialLocked is set, so neither the timeout counter nor the
        ' progress bar advances.
        If serialLocked = True Then
            Exit Sub
        End If

        Try
            modemTimeout += 1
            ' Mod 15 keeps the bar cycling through 0 to 14 instead of growing with the count.
            ProgressBar1.Value = modemTimeout Mod 15

            If modemTimeout >= 100 Then
                modemNoCarrier = True
                modemSayaci = 0
                WriteMessage(CStr(LangugaeManagment.LangBufferHash("strModemFail")), True)
                sbpStatus.Text = CStr(LangugaeManagment.LangBufferHash("strModemFail"))
                tmrReceiveSendModem.Stop()
                tmrReceiveSendModem.Enabled = False
                closeNokta()
                ' A disabled btnKaydet means a batch call is in progress, so the next modem in the
                ' batch is tried; otherwise the manual-call controls are re-enabled.
                If btnKaydet.Enabled = False And tmrCallModemShouldCont = True Then
                    tmrCallModems.Start()
                    Threading.Thread.Sleep(500)
                ElseIf btnKaydet.Enabled = True Then
                    modemTimeout = 0
                    modemSayaci = 0
                    modemSayaciMantiksal = False
                    modemAcildi = False
                    comAcildi = False
                    If btnModem.Checked = True Or btnLandMod.Checked = True Then
                        grpModem.Enabled = True
                        txtMainTel.Enabled = True
                        btnCall.Enabled = True
                        btnKaydet.Enabled = True
                        btnDailyCall.Enabled = True
                        btnDailyStop.Enabled = False
                    End If
                End If
                ' Runs on timeout whichever branch above was taken.
                tmrInternetModem.Enabled = True
                tmrInternetModem.Start()
                Exit Sub
            Else
                If modemSayaciMantiksal = False Then

                    ' The buffer is sized one byte larger than BytesToRead, and any bytes that
                    ' arrive during the sleep below stay in the port buffer for the next tick.
                    Dim bytesToRead As Integer = SerialPortOne.BytesToRead
                    Dim recData(bytesToRead) As Byte
                    If bytesToRead > 0 Then
                        SerialPortOne.Read(recData, 0, recData.Length)
                        Threading.Thread.Sleep(1200)

                        Dim Mesgg As String
                        Mesgg = ConvertUnicodeBytesToASCIIString(recData)
                        Mesgg = Mesgg.TrimStart

                        ' The connect test comes first, so a reply matching both lists takes the
                        ' connect path.
                        If Mesgg.Contains("CON") Or Mesgg.Contains("CONNECT") Then
                            modemSayaciMantiksal = True

                            WriteMessage(CStr(LangugaeManagment.LangBufferHash("strModemConnecting")), True)
                            sbpStatus.Text = CStr(LangugaeManagment.LangBufferHash("strModemConnecting"))
                        ElseIf Mesgg.Contains("CARRIER") Or Mesgg.Contains("BUSY") Or Mesgg.Contains("ERROR") Or Mesgg.Contains("NO") Then
                            modemSayaci = 0
                            tmrReceiveSendModem.Stop()
                            tmrReceiveSendModem.Enabled = False
                            modemSayaciMantiksal = False
                            ProgressBar1.Value = 0
                            WriteMessage(Mesgg, True)
                            WriteMessage(CStr(LangugaeManagment.LangBufferHash("strDisconnected")), True)
                            sbpStatus.Text = ""
                            ' Like the timeout path, it resumes the batch when one is running;
                            ' otherwise it restarts tmrInternetModem if that timer is stopped.
                            If btnKaydet.Enabled = False And tmrCallModemShouldCont = True Then
                                modemNoCarrier = True
                                callModemsTimeOut = 0
                                Threading.Thread.Sleep(100)
                                tmrCallModems.Start()
                                Threading.Thread.Sleep(200)
                            ElseIf tmrInternetModem.Enabled = False Then
                                tmrInternetModem.Enabled = True
                                tmrInternetModem.Start()
                            End If

                            closeNokta()
                        End If
                    End If
                End If
                ' Also runs on the tick that saw CONNECT, so that tick already counts as 1.
                If modemSayaciMantiksal Then
                    modemSayaci += 1
                End If
                ' The frame goes out on each tick with counter 5, 6, 7 and 8 (four times) unless
                ' chooseDevice is one of the five excluded values.
                If modemSayaci >= 5 Then
                    If SerialPortOne.IsOpen Then
                        Application.DoEvents()
                        If chooseDevice <> "527" And chooseDevice <> "537" And chooseDevice <> "547" And chooseDevice <> "557" And chooseDevice <> "543k" Then
                            Dim gauge() As Byte
                            ReDim gauge(8)
                            Dim gaugeCheck, gaugeLength, gaugeType As Byte
                            Dim gaugeSum As Integer
                            ' The three header bytes are sent first and seed the running sum used
                            ' for the trailing check byte.
                            gaugeCheck = &HAA
                            gaugeLength = 9
                            gaugeType = 2
                            sendData(gaugeCheck)
                            sendData(gaugeLength)
                            sendData(gaugeType)
                            ' The check byte is the low byte of the sum of all twelve bytes. For
                            ' example, AA + 09 + 02 + 81 = 0x136, which exceeds 255, so Hex gives
                            ' "136" and its last two digits give 0x36.
                            gaugeSum = gaugeCheck + gaugeLength + gaugeType


                            gauge(0) = &H81
                            gauge(1) = &H0
                            gauge(2) = &H0
                            gauge(3) = &H0
                            gauge(4) = &H0
                            gauge(5) = &H0
                            gauge(6) = &H0
                            gauge(7) = &H0
                            gauge(8) = &H0

                            For i = 0 To 8
                                sendData(gauge(i))
                                gaugeSum += gauge(i)
                            Next
                            Dim gaugeVorCheck As Byte
                            ' A sum up to 255 fits a byte directly; anything larger keeps only its
                            ' last two hex digits.
                            If gaugeSum > 255 Then
                                gaugeVorCheck = CLng("&H" & Hex(gaugeSum).Substring(Hex(gaugeSum).Length - 2, 2))
                            Else
                                gaugeVorCheck = CByte(gaugeSum)
                            End If
                            sendData(gaugeVorCheck)
                        End If
                        ' At 8 the link is handed over to the RS232 and receive-data timers, and
                        ' this timer and tmrInternetModem stop.
                        If modemSayaci = 8 Then
                            Application.DoEvents()
                            modemAcildi = True
                            comAcildi = True
                            tmrInternetModem.Stop()
                            tmrInternetModem.Enabled = False
                            tmrRS232.Enabled = True
                            tmrRS232.Start()
                            tmrRecieveData.Enabled = True
                            tmrRecieveData.Start()
                            ProgressBar1.Value = 0
                            ' Appends the last eight characters of the current general-date string
                            ' to the connected message.
                            WriteMessage(LangugaeManagment.LangBufferHash("strModemConnected") & " : " & FormatDateTime(Now, DateFormat.GeneralDate).Substring(FormatDateTime(Now, DateFormat.GeneralDate).Length - 8, 8), True)
                            sbpStatus.Text = CStr(LangugaeManagment.LangBufferHash("strModemConnected"))
                            isDeviceConnected = True
                            modemSayaci = 0
                            tmrReceiveSendModem.Stop()
                            tmrReceiveSendModem.Enabled = False
                            modemSayaciMantiksal = False
                            btnStartSoftware.Enabled = True
                            ' In a batch, tmrCallModems restarts with callModemsTimeOut at 4
                            ' instead of the 0 used after a failure.
                            If btnKaydet.Enabled = False And tmrCallModemShouldCont = True Then
                                callModemsTimeOut = 4
                                Threading.Thread.Sleep(100)
                                tmrCallModems.Start()
                                Threading.Thread.Sleep(200)
                            End If
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            ' Exceptions from the port or the controls are shown in txtStatus unless GaugeAcik is
            ' set.
            If GaugeAcik = False Then
                txtStatus.Text = LangugaeManagment.LangBufferHash("strComPortisclosed") + ex.Message
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Shows the outgoing-points list in front of the incoming list and refills it from scratch.
    ''' </summary>
    Private Sub btnChange_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnChange.Click

        lstNoktalar.Items.Clear()
        lstNoktalar.Visible = True
        lstGelenAramalar.Visible = False
        lstNoktalar.BringToFront()
        listele()

    End Sub

    ''' <summary>
    ''' Each child of the XML root becomes one row: the first |-separated field is the row text and
    ''' the others become subitems. A missing archive file shows FileNotFound and leaves the list
    ''' empty.
    ''' </summary>
    Sub listele()

        Try
            Dim xmlDOc As New XmlDocument
            Dim xmlRoot As XmlElement
            Dim xmlNod As XmlNode

            Dim items() As String

            ' Without archive mode the base list is read; with it, the file is OG followed by
            ' yyyyMMdd for the picked date.
            If ChkBoxArsiv.Checked = False Then

                xmlDOc.Load(Application.StartupPath & "\" & "BASELIST.xml")
            Else
                ' Day and month are zero-padded to two digits, so day 5 becomes "05" in the file
                ' name.
                Dim gun As String = CDate(DateTimePicker1.Value).Day.ToString
                Dim ay As String = CDate(DateTimePicker1.Value).Month.ToString
                Dim yil As String = CDate(DateTimePicker1.Value).Year.ToString

                If gun.Length = 1 Then
                    gun = "0" & gun
                End If
                If ay.Length = 1 Then
                    ay = "0" & ay
                End If
                If yil.Length = 1 Then
                    yil = "0" & yil
                End If
                If IO.File.Exists(Application.StartupPath & "\reports\OUTGOING" & "\OG" & yil & ay & gun & ".xml") = True Then
                    xmlDOc.Load(Application.StartupPath & "\reports\OUTGOING" & "\OG" & yil & ay & gun & ".xml")
                Else
                    MsgBox(LangugaeManagment.LangBufferHash("FileNotFound"))

                    Exit Sub
                End If
            End If

            xmlRoot = xmlDOc.DocumentElement
            xmlNod = xmlRoot.FirstChild
            ' These header names are parsed but never used, because items is overwritten for each
            ' record below.
            Dim names As String = GetAttributesAndNames(xmlNod)
            items = names.Split(CType("|", Char))

            ' The first child, already read as the header above, is also listed as a row.
            For Each xmlNod In xmlRoot.ChildNodes
                Dim values As String = GetAttributeAndNameValues(xmlNod)   ' her kayit
                items = values.Split(CType("|", Char))
                If items.Length > 0 Then
                    Dim myItem As New ListViewItem(items(0))

                    Dim i As Integer
                    For i = 1 To items.Length - 1
                        Dim mySubItem As New ListViewItem.ListViewSubItem(myItem, items(i))
                        myItem.SubItems.Add(mySubItem)
                        ' Tag takes the second field; a record with only one field adds no
                        ' subitems and leaves Tag unset.
                        myItem.Tag = items(1)
                        ' The row color follows the last matching status text among the subitems;
                        ' other values keep the default color.
                        If items(i) = "Alarm !" Then
                            myItem.ForeColor = Color.Red
                        ElseIf items(i) = "Normal" Then
                            myItem.ForeColor = Color.Green
                        ElseIf items(i) = "Modem Error" Then
                            myItem.ForeColor = Color.DarkGoldenrod
                        ElseIf items(i) = "Device Error" Then
                            myItem.ForeColor = Color.OrangeRed
                        End If
                    Next
                    lstNoktalar.Items.Add(myItem)
                End If
            Next
            ' Width -2 sizes each column to fit the larger of its header and its contents.
            For Each ch As ColumnHeader In lstNoktalar.Columns
                ch.Width = -2
            Next

        Catch ex As Exception
            ' Any failure, including malformed XML, is reported as FileNotFound, and the rows
            ' added so far stay in the list.
            MsgBox(LangugaeManagment.LangBufferHash("FileNotFound"))

        End Try


    End Sub

    ''' <summary>
    ''' Mirrors btnChange_Click for the incoming-calls list.
    ''' </summary>
    Private Sub btnIncoming_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnIncoming.Click

        lstGelenAramalar.Items.Clear()
        lstGelenAramalar.Visible = True
        lstNoktalar.Visible = False
        lstGelenAramalar.BringToFront()
        listeleGelenler()

    End Sub

    ''' <summary>
    ''' Fills lstGelenAramalar from RECEIVE&lt;yyyyMMdd&gt;.xml, for today or for the picked archive
    ''' date. A missing file or any other exception shows FileNotFound, and the list keeps the
    ''' items added so far.
    ''' </summary>
    Private Sub listeleGelenler()

        Dim gun As String
        Dim ay As String
        Dim yil As String
        Try
            Dim xmlDOc As New XmlDocument
            Dim xmlRoot As XmlElement
            Dim xmlNod As XmlNode


            Dim items() As String

            ' Both branches build the same RECEIVE file name and differ only in taking the date
            ' from Now or from DateTimePicker1.
            If ChkBoxArsiv.Checked = False Then
                gun = Now.Day.ToString
                ay = Now.Month.ToString
                yil = Now.Year.ToString
                If gun.Length = 1 Then
                    gun = "0" & gun
                End If
                If ay.Length = 1 Then
                    ay = "0" & ay
                End If
                If yil.Length = 1 Then
                    yil = "0" & yil
                End If
                If IO.File.Exists(Application.StartupPath & "\Reports\INCOMING" & "\RECEIVE" & yil & ay & gun & ".xml") = True Then
                    xmlDOc.Load(Application.StartupPath + "\Reports\INCOMING" & "\RECEIVE" & yil & ay & gun & ".xml")
                Else
                    MsgBox(LangugaeManagment.LangBufferHash("FileNotFound"))
                    Exit Sub
                End If
            Else
                gun = CDate(DateTimePicker1.Value).Day.ToString
                ay = CDate(DateTimePicker1.Value).Month.ToString
                yil = CDate(DateTimePicker1.Value).Year.ToString

                If gun.Length = 1 Then
                    gun = "0" & gun
                End If
                If ay.Length = 1 Then
                    ay = "0" & ay
                End If
                If yil.Length = 1 Then
                    yil = "0" & yil
                End If
                If IO.File.Exists(Application.StartupPath & "\Reports\INCOMING" & "\RECEIVE" & yil & ay & gun & ".xml") = True Then
                    xmlDOc.Load(Application.StartupPath & "\Reports\INCOMING" & "\RECEIVE" & yil & ay & gun & ".xml")
                Else
                    MsgBox(LangugaeManagment.LangBufferHash("FileNotFound"))

                    Exit Sub
                End If
            End If

            xmlRoot = xmlDOc.DocumentElement
            xmlNod = xmlRoot.FirstChild
            Dim names As String = GetAttributesAndNames(xmlNod)
            items = names.Split(CType("|", Char))

            ' As in listele, the header node is also listed, but no status coloring is applied.
            For Each xmlNod In xmlRoot.ChildNodes
                Dim values As String = GetAttributeAndNameValues(xmlNod) ' her kayit
                items = values.Split(CType("|", Char))
                If items.Length > 0 Then
                    Dim myItem As New ListViewItem(items(0))
                    Dim i As Integer
                    For i = 1 To items.Length - 1
                        Dim mySubItem As New ListViewItem.ListViewSubItem(myItem, items(i))
                        myItem.SubItems.Add(mySubItem)
                        myItem.Tag = items(1)
                    Next
                    lstGelenAramalar.Items.Add(myItem)
                End If
            Next
            For Each ch As ColumnHeader In lstGelenAramalar.Columns
                ch.Width = -2
            Next

        Catch ex As Exception
            MsgBox(LangugaeManagment.LangBufferHash("FileNotFound"))
        End Try

    End Sub

    ''' <summary>
    ''' Enables tmrCallModems only; disabling btnKaydet is what the receive tick reads as "batch
    ''' running".
    ''' </summary>
    Private Sub btnDailyCall_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDailyCall.Click


        ' Refuses to start while an incoming ring has been detected.
        If ringDetected = False Then
            cokluAramaSayisi = False
            tmrCallModems.Enabled = True
            ' Starts the call timer's count from zero.
            callModemsTimeOut = 0
            btnKaydet.Enabled = False
            btnDailyCall.Enabled = False
            btnDailyStop.Enabled = True
        Else
            MsgBox(LangugaeManagment.LangBufferHash("strGelenAramaVar"))
        End If


    End Sub
End Class
