' Handles the main form's settings save, the edit of a modem entry in BASELIST.xml, and an
' incoming alarm call driven by a timer. ReceiveAlarm is a tick-counted step machine: it logs the
' alarm to a daily RECEIVE file, sends a framed command through sendData, stops the serial timers,
' looks up the site in BASELIST.xml and texts up to three GSM numbers with AT commands, then
' resets and hands control back to tmrInternetModem. The steps share receiveModemTimeOut,
' ilerlePointer, stepstate, SIID and alarmString with the rest of the form. A separate timer trims
' and appends the text report.
Imports System.IO.Ports
Imports System.Text
Imports System.Data.OleDb
Imports System.Threading
Imports System.Globalization
Imports System.Data.SqlClient
Imports System.Xml
Imports System.IO
Imports System.Net.Sockets
Imports System.Drawing
Imports System.Drawing.Point
Imports TextBoxValidate.TextBoxValidate
Imports System.Timers
Imports Microsoft.VisualBasic.PowerPacks
Imports System.Drawing.Imaging
Imports System.Data

Imports Word = Microsoft.Office.Interop.Word

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


    Private Sub btnKaydet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKaydet.Click
        updateProgramParametersSaat()


    End Sub
    ''' <summary>
    ''' Writes the time and two flags to settings.ini under the "Settings" section. The time is the
    ''' two combo texts joined by a colon, so "08" and "30" are stored as "08:30". Each flag is
    ''' stored as the text "True" or "False".
    ''' </summary>
    Private Sub updateProgramParametersSaat()
        Dim Settings As New IniFile(Application.StartupPath & "\settings.ini")
        Settings.WriteString("Settings", "saat", cmbSaat.Text & ":" & cmbDakika.Text)

        If chkMainPeryodik.Checked = True Then
            Settings.WriteString("Settings", "peryodikAra", "True")
        Else
            Settings.WriteString("Settings", "peryodikAra", "False")
        End If



        If chkGPRS.Checked = True Then
            Settings.WriteString("Settings", "GPRS", "True")
        Else
            Settings.WriteString("Settings", "GPRS", "False")


        End If

    End Sub

    ''' <summary>
    ''' Opens the modem-add dialog modally and keeps it in activeChildForm, so this handler waits
    ''' until the dialog closes.
    ''' </summary>
    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAdd.Click


        activeChildForm = New frmModemEkle
        activeChildForm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Only hides the lists and the edit group; nothing is cleared or saved.
    ''' </summary>
    Private Sub btnKapat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKapat.Click


        lstNoktalar.Visible = False
        lstGelenAramalar.Visible = False
        grpChanges.Visible = False

    End Sub


    ''' <summary>
    ''' Saves the edit group back into BASELIST.xml for the modem whose "No" equals the Tag of
    ''' lstNoktalar item secilen. Every text box checked below must be non-empty, GSM3 included, or
    ''' nothing is written and a fill-all message is shown. txtSiteID and txtDurum are written but
    ''' not checked, so they may be saved empty. Any exception, such as a missing BASELIST.xml, is
    ''' swallowed with no message.
    ''' </summary>
    Private Sub btnTamam_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTamam.Click

        Try
            Dim BASELISTds As New DataSet
            ' Each flag starts False and is set only when its box holds text. Whitespace counts as
            ' filled.
            Dim degistiDescription As Boolean
            Dim degistiGSM1 As Boolean
            Dim degistiGSM2 As Boolean
            Dim degistiGSM3 As Boolean
            Dim parametreDegisti As Boolean
            Dim degistiSeri As Boolean
            Dim degistiAlan As Boolean
            Dim i As Integer
            Dim degistiSehir As Boolean
            Dim degistiSantral As Boolean
            Dim degistiKurulus As Boolean
            Dim degistiModel As Boolean
            Dim degistiTel As Boolean


            ' load File Data
            BASELISTds.ReadXml(Application.StartupPath & "\BASELIST.xml")


            ' now check which textbox data has changed
            If Not txtSehir.Text = "" Then
                degistiSehir = True
            End If
            If Not txtAlan.Text = "" Then
                degistiAlan = True
            End If
            If Not txtSeri.Text = "" Then
                degistiSeri = True
            End If


            If Not txtTel.Text = "" Then
                degistiTel = True
            End If

            If Not txtModel.Text = "" Then
                degistiModel = True
            End If
            If Not txtKurulus.Text = "" Then
                degistiKurulus = True
            End If
            If Not txtSantral.Text = "" Then
                degistiSantral = True
            End If

            If Not txtAciklama.Text = "" Then
                degistiDescription = True
            End If
            If Not txtGSM1.Text = "" Then
                degistiGSM1 = True
            End If
            If Not txtGSM2.Text = "" Then
                degistiGSM2 = True
            End If
            If Not txtGSM3.Text = "" Then
                degistiGSM3 = True
            End If

            ' decide whether Modem Data should be updated (all fields must be Filled)
            If degistiSehir And degistiAlan And degistiSeri And degistiTel And degistiModel And degistiKurulus And degistiSantral And degistiDescription And degistiGSM1 And degistiGSM2 Then

                ' GSM3 is tested separately, but the effect is the same as including it in the
                ' condition above: all eleven boxes must be filled.
                If degistiGSM3 Then
                    parametreDegisti = True

                End If
            End If

            ' now update if parameter change is enabled
            If parametreDegisti Then

                'update BASELIST xml file
                If BASELISTds.Tables(0).Rows.Count > 0 Then

                    ' Every row with a matching "No" is overwritten, not just the first. If no row
                    ' matches, the file is still rewritten unchanged and the success message still
                    ' appears.
                    For i = 0 To BASELISTds.Tables(0).Rows.Count - 1
                        If BASELISTds.Tables(0).Rows(i).Item("No") = lstNoktalar.Items.Item(secilen).Tag Then
                            BASELISTds.Tables(0).Rows(i).Item("sehir") = txtSehir.Text
                            BASELISTds.Tables(0).Rows(i).Item("alan") = txtAlan.Text
                            BASELISTds.Tables(0).Rows(i).Item("seri") = txtSeri.Text
                            BASELISTds.Tables(0).Rows(i).Item("SiteID") = txtSiteID.Text
                            BASELISTds.Tables(0).Rows(i).Item("tel") = txtTel.Text
                            BASELISTds.Tables(0).Rows(i).Item("model") = txtModel.Text
                            BASELISTds.Tables(0).Rows(i).Item("kurulus") = txtKurulus.Text
                            BASELISTds.Tables(0).Rows(i).Item("santral") = txtSantral.Text
                            BASELISTds.Tables(0).Rows(i).Item("aciklama") = txtAciklama.Text
                            'EXtra
                            BASELISTds.Tables(0).Rows(i).Item("durum") = txtDurum.Text

                            ' Check boxes are stored as the strings "True"/"False". ReceiveAlarm
                            ' compares GSM1Ara to GSM3Ara against the literal "True", so this form
                            ' must be kept.
                            If chkPeryodik.Checked = True Then
                                BASELISTds.Tables(0).Rows(i).Item("peryodikAra") = "True"
                            Else
                                BASELISTds.Tables(0).Rows(i).Item("peryodikAra") = "False"

                            End If
                            'EXtra
                            BASELISTds.Tables(0).Rows(i).Item("GSM1no") = txtGSM1.Text
                            If chkGSM1.Checked = True Then
                                BASELISTds.Tables(0).Rows(i).Item("GSM1Ara") = "True"
                            Else
                                BASELISTds.Tables(0).Rows(i).Item("GSM1Ara") = "False"
                            End If
                            BASELISTds.Tables(0).Rows(i).Item("GSM2no") = txtGSM2.Text

                            If chkGSM2.Checked = True Then
                                BASELISTds.Tables(0).Rows(i).Item("GSM2Ara") = "True"
                            Else
                                BASELISTds.Tables(0).Rows(i).Item("GSM2Ara") = "False"
                            End If
                            BASELISTds.Tables(0).Rows(i).Item("GSM3no") = txtGSM3.Text

                            If chkGSM3.Checked = True Then
                                BASELISTds.Tables(0).Rows(i).Item("GSM3Ara") = "True"
                            Else
                                BASELISTds.Tables(0).Rows(i).Item("GSM3Ara") = "False"
                            End If


                        End If
                    Next

                End If


                ' The whole dataset is written back, replacing the file. The list is then cleared
                ' and rebuilt by listele so it shows the new values.
                BASELISTds.WriteXml(Application.StartupPath & "\BASELIST.xml")
                grpChanges.Visible = False
                lstNoktalar.Items.Clear()
                listele()
                MsgBox(LocRM.GetString("strModemUpdated"))

                BASELISTds.Clear()
                BASELISTds = Nothing

            Else
                MsgBox(LocRM.GetString("strModemFillAll"))
            End If
        Catch ex As Exception
        End Try


    End Sub

    Private Sub btnIptal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIptal.Click

        grpChanges.Visible = False

    End Sub

    ''' <summary>
    ''' Each tick advances receiveModemTimeOut by one. ReceiveAlarm uses that counter both as its
    ''' clock and to alternate the status colour.
    ''' </summary>
    Private Sub tmrReceiveAlarmModem_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrReceiveAlarmModem.Tick

        receiveModemTimeOut = receiveModemTimeOut + 1

        ReceiveAlarm()
    End Sub


    ''' <summary>
    ''' Each step runs only when stepstate matches and the counter is a set number of ticks past
    ''' ilerlePointer. Every step sets ilerlePointer to the current counter, so the difference drops
    ''' to 0 and no later step can fire in the same tick. Step 1 fires 9 ticks after ilerlePointer,
    ''' steps 2, 3 and 5 fire 1 tick after the previous step, and step 4 fires 2 ticks after. Any
    ''' exception ends the tick silently and the next tick re-tests the same step.
    ''' </summary>
    Public Sub ReceiveAlarm()
        Dim Month As String = ""
        Dim Day As String = ""
        Dim Year As String = ""
        Dim Minute As String = ""
        Dim Hour As String = ""
        Dim i As Integer
        Dim charIndex As Integer
        Dim xdoc As XmlDocument
        Dim ds As DataSet
        Dim kayit As XmlElement
        Dim konum As XmlNode
        Dim zaman As XmlNode
        Dim Tansiyon As XmlNode
        Dim sira_no As Integer
        Dim sourceSlaveId As Byte
        Dim destinationSlaveId As Byte
        Dim functionCode As Byte
        Dim StartAddress As Byte
        Dim bit As Byte
        Dim ADUData() As Byte
        Dim qu_byte As Byte
        Dim tempcrc As Integer
        Dim i_current As Integer

        Dim fetch_site As DataSet
        Dim reading_relateClass As String = ""
        Dim fetchSiteString As String

        ' Even counts paint the status box red and odd counts white, so it flashes once per two
        ' ticks while the audible warning option is on.
        If My.Forms.frmSettings.chkAudibleWarning.Checked Then
            Select Case receiveModemTimeOut Mod 2
                Case 0
                    txtStatus.BackColor = Color.Red
                Case 1
                    txtStatus.BackColor = Color.White
            End Select
        End If

        Try

            Dim list_of_char() As Char

            ' While stepstate is 0, downloadSITE_ID is called on every tick.
            If stepstate = 0 Then
                downloadSITE_ID()


            End If

            ' For these device codes the site ID is the 20 bytes at offsets 289 to 308 of
            ' eepromBuf527. They are converted to text and stripped of NUL padding and spaces at
            ' both ends.
            If chooseDevice = "527" Or chooseDevice = "537" Or chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k" Then
                For charIndex = 0 To 19
                    SITE_IDefinitions(charIndex) = eepromBuf527(289 + charIndex)

                Next
                SIID = ConvertUnicodeBytesToString(SITE_IDefinitions)

                SIID = SIID.Trim(ChrW(0), " "c)

            End If


            ' Builds zero-padded date and time parts, so day 5 becomes "05" and minute 7 becomes
            ' "07". The date parts name the day's file RECEIVE yyyyMMdd.xml under
            ' Reports\INCOMING.
            If receiveModemTimeOut - ilerlePointer = 9 And stepstate = 1 Then
                Day = Now.Day.ToString
                Month = Now.Month.ToString
                Year = Now.Year.ToString
                If Day.Length = 1 Then
                    Day = "0" & Day
                End If
                If Month.Length = 1 Then
                    Month = "0" & Month
                End If
                If Year.Length = 1 Then
                    Year = "0" & Year
                End If

                Hour = Now.Hour.ToString
                Minute = Now.Minute.ToString

                If Hour.Length = 1 Then
                    Hour = "0" & Hour

                End If
                If Minute.Length = 1 Then
                    Minute = "0" & Minute

                End If

                ds = New DataSet
                xdoc = New XmlDocument()

                ' RECEIVE.xml is the template used when the day's file does not exist yet. If the
                ' day's file exists, xdoc is reloaded from it at Ekle.
                xdoc.Load(Application.StartupPath & "\RECEIVE.xml")

                If SIID <> "" Then
                    SIID = SIID.Trim

                End If


                ' An existing day file goes to Ekle first, which finds the highest id and then
                ' comes back to Kaydet to append.
                If File.Exists(Application.StartupPath & "\Reports\INCOMING\RECEIVE" & Year & Month & Day & ".xml") Then
                    'xml dosya varsa append et yeni kayìt
                    GoTo Ekle
                End If

' The new cdata element gets id i + 1. On a new day file i is still 0, so the first record has id
' 1. After Ekle, i holds the highest existing id, so ids 1, 2, 3 lead to id 4.
Kaydet:
                'Header EkleRECEIVExml
                kayit = xdoc.CreateElement("cdata")
                kayit.SetAttribute("id", i + 1)

                konum = xdoc.CreateNode("element", "siteId", "")
                ' An empty site ID or alarm text is replaced by the localized empty-data string,
                ' so the log never has blank fields. The replacement also stays in SIID and
                ' alarmString for the later steps.
                If SIID = "" Then
                    SIID = LocRM.GetString("strEmptyData")

                End If
                konum.InnerText = SIID
                kayit.AppendChild(konum)


                zaman = xdoc.CreateNode("element", "time", "")
                zaman.InnerText = Hour & ":" & Minute

                kayit.AppendChild(zaman)

                Tansiyon = xdoc.CreateNode("element", "alarmData", "")
                If alarmString = "" Then
                    alarmString = LocRM.GetString("strEmptyData")

                End If
                Tansiyon.InnerText = alarmString
                kayit.AppendChild(Tansiyon)

                xdoc.DocumentElement.AppendChild(kayit)
                ' The record is always saved under the day file name, even when xdoc came from the
                ' template. That is how the day file is first created.
                xdoc.Save(Application.StartupPath & "\Reports\INCOMING\RECEIVE" & Year & Month & Day & ".xml")
                WriteMessage("_____________________________________________", True)
                WriteMessage("SITE ID :" & SIID.ToString, True)

                WriteMessage("Time :" & Hour & ":" & Minute & "    " & alarmString, True)
                WriteMessage("_____________________________________________", True)
                GoTo Degis

' Scans every row to keep the largest id in i, then reloads the day file into xdoc so Kaydet
' appends to it. If the file has no rows, this branch is skipped and control reaches Degis with no
' record written.
Ekle:
                ds.ReadXml(Application.StartupPath & "\Reports\INCOMING\RECEIVE" & Year & Month & Day & ".xml")
                If ds.Tables(0).Rows.Count > 0 Then
                    For sira_no = 0 To ds.Tables(0).Rows.Count - 1
                        If ds.Tables(0).Rows(sira_no).Item("id") >= i Then
                            i = ds.Tables(0).Rows(sira_no).Item("id")
                        End If
                    Next
                    xdoc.Load(Application.StartupPath & "\Reports\INCOMING\RECEIVE" & Year & Month & Day & ".xml")
                    ds.Clear()
                    ds = Nothing
                    GoTo Kaydet
                End If


' Reached after the record is saved, or when the day file has no rows. Either way the machine
' moves on to step 2.
Degis:
                ilerlePointer = receiveModemTimeOut
                stepstate = 2
            End If

            If receiveModemTimeOut - ilerlePointer = 1 And stepstate = 2 Then

                ' Builds a seven-byte frame from fixed values: destination, source, function,
                ' address, bit count and one data byte. The frame ends with a one-byte sum.
                ReDim ADUData(8)

                'verify siteID and read data

                'DestinationSlaveId
                destinationSlaveId = 170
                'SourceSlaveID
                sourceSlaveId = 1
                'function Code
                functionCode = 255
                StartAddress = 253
                bit = 3

                ADUData(0) = &H82

                'check sum
                tempcrc = CLng(destinationSlaveId) + CLng(sourceSlaveId) + CLng(functionCode) + CLng(StartAddress) + CLng(bit)
                ' The sum of the six bytes is 170 + 1 + 255 + 253 + 3 + 130 = 812. That is hex
                ' "32C".
                tempcrc = tempcrc + ADUData(0)
                ' Above 255, the hex text loses its first digit and the last two are kept, so
                ' "32C" becomes "2C", or 44. This holds while the sum has three hex digits. The
                ' Else branch reads the decimal text of the sum as hex.
                If tempcrc > 255 Then
                    qu_byte = CLng("&H" & (Hex$(tempcrc).Substring(1, 2)))
                Else
                    qu_byte = Long.Parse(CStr(tempcrc), NumberStyles.HexNumber)
                End If

                ' Bytes go out one call at a time in frame order, with the sum last.
                sendData(destinationSlaveId)
                sendData(sourceSlaveId)
                sendData(functionCode)
                sendData(StartAddress)
                sendData(bit)
                sendData(ADUData(0))


                sendData(qu_byte)
                ' message_sent is cleared after sending; other code may read it.
                message_sent = False

                ilerlePointer = receiveModemTimeOut
                stepstate = 3
            End If


            If receiveModemTimeOut - ilerlePointer = 1 And stepstate = 3 Then

                ' Stops the RS232 and receive-data timers so they do not use the line while the
                ' SMS step runs.
                tmrRS232.Stop()
                tmrRecieveData.Stop()


                tmrRS232.Enabled = False
                tmrRecieveData.Enabled = False

                ilerlePointer = receiveModemTimeOut
                stepstate = 4

            End If

            ' Finds the BASELIST row whose siteID equals SIID once double quotes are trimmed from
            ' both ends. i_current becomes that row's index, or -50 when the list is empty or
            ' nothing matches.
            If receiveModemTimeOut - ilerlePointer = 2 And stepstate = 4 Then


                fetch_site = New DataSet
                fetch_site.ReadXml(Application.StartupPath & "\BASELIST.xml")

                If fetch_site.Tables(0).Rows.Count > 0 Then

                    If fetch_site.Tables(0).Rows.Count = 1 Then

                        fetchSiteString = fetch_site.Tables(0).Rows(0).Item("siteID").ToString
                        SIID = SIID.Trim(ChrW(34))

                        fetchSiteString = fetchSiteString.Trim(ChrW(34))

                        If fetchSiteString = SIID Then
                            i_current = 0

                        Else
                            i_current = -50
                        End If
                    ElseIf fetch_site.Tables(0).Rows.Count > 1 Then

                        ' The loop stops at the first match. A row with no match writes -50, which
                        ' a later match overwrites before Exit For.
                        For sira_no = 0 To fetch_site.Tables(0).Rows.Count - 1

                            fetchSiteString = fetch_site.Tables(0).Rows(sira_no).Item("siteID").ToString
                            SIID = SIID.Trim(ChrW(34))

                            fetchSiteString = fetchSiteString.Trim(ChrW(34))

                            If fetchSiteString = SIID Then
                                i_current = sira_no
                                Exit For
                            Else
                                i_current = -50


                            End If

                        Next


                    End If
                Else
                    i_current = -50

                End If

                ' These characters are trimmed only from the ends of the site ID placed in the SMS
                ' body; SIID itself keeps them.
                list_of_char = New Char() {" "c, ","c, "@"c, "."c, "^"c}
                ' With no matching site, no SMS is sent and the machine still advances to step 5.
                If i_current <> -50 Then

                    ' useSameGSM 1 sends the SMS through SerialPortOne, the same port as the call.
                    ' Any other value besides 1 and 2 sends nothing.
                    If useSameGSM = 1 Then
                        'modem 1 GSM kanal
                        SerialPortOne.Write("+++")
                        ' "+++" followed by a pause returns the modem to command mode, and ATH0
                        ' hangs up the call. This is needed before AT text-mode commands on the
                        ' same port.
                        System.Threading.Thread.Sleep(3500)
                        SerialPortOne.Write("ATH0" & vbCr)
                        System.Threading.Thread.Sleep(1500)

                        ' Each enabled number gets text mode (AT+CMGF=1), AT+CMGS with the number,
                        ' then the body ended by Chr(26), which submits the message. The Sleep
                        ' calls wait for the modem between stages and block this thread, about 6.4
                        ' seconds per message.
                        If fetch_site.Tables(0).Rows(i_current).Item("GSM1Ara") = "True" Then

                            SerialPortOne.Write("AT+CMGF=1" & vbCr)
                            System.Threading.Thread.Sleep(500)
                            SerialPortOne.Write("AT+CMGS=" + fetch_site.Tables(0).Rows(i_current).Item("GSM1no") + Chr(13))
                            System.Threading.Thread.Sleep(1300)
                            ' The body is the localized heading, the site ID and the alarm text
                            ' with a carriage return after each comma, so each item goes on its
                            ' own line, then the localized end text. ReplaceTR is applied to the
                            ' site ID and the alarm text.
                            SerialPortOne.Write(LocRM.GetString("strGeneratorAlarm") & vbCr & ReplaceTR(SIID.Trim(list_of_char)) & vbCr & Replace(ReplaceTR(alarmString), ",", "," & vbCr) & LocRM.GetString("strAlarmEnd") & Chr(26))

                            System.Threading.Thread.Sleep(4600)

                        End If

                        If fetch_site.Tables(0).Rows(i_current).Item("GSM2Ara") = "True" Then

                            SerialPortOne.Write("AT+CMGF=1" & vbCr)
                            System.Threading.Thread.Sleep(500)
                            SerialPortOne.Write("AT+CMGS=" + fetch_site.Tables(0).Rows(i_current).Item("GSM2no") + Chr(13))
                            System.Threading.Thread.Sleep(1300)
                            SerialPortOne.Write(LocRM.GetString("strGeneratorAlarm") & vbCr & ReplaceTR(SIID.Trim(list_of_char)) & vbCr & Replace(ReplaceTR(alarmString), ",", "," & vbCr) & LocRM.GetString("strAlarmEnd") & Chr(26))

                            System.Threading.Thread.Sleep(4600)

                        End If


                        If fetch_site.Tables(0).Rows(i_current).Item("GSM3Ara") = "True" Then

                            SerialPortOne.Write("AT+CMGF=1" & vbCr)
                            System.Threading.Thread.Sleep(500)
                            SerialPortOne.Write("AT+CMGS=" + fetch_site.Tables(0).Rows(i_current).Item("GSM3no") + Chr(13))
                            System.Threading.Thread.Sleep(1300)
                            SerialPortOne.Write(LocRM.GetString("strGeneratorAlarm") & vbCr & ReplaceTR(SIID.Trim(list_of_char)) & vbCr & Replace(ReplaceTR(alarmString), ",", "," & vbCr) & LocRM.GetString("strAlarmEnd") & Chr(26))

                            System.Threading.Thread.Sleep(2600)

                        End If

                    ElseIf useSameGSM = 2 Then
                        'modem 2 GSM kanal
                        SerialPortOne.Write("+++")
                        ' The call on SerialPortOne is still hung up first. The messages then go
                        ' through SerialPortTwo, which is opened with openGSMPort if it is closed.
                        System.Threading.Thread.Sleep(3500)
                        SerialPortOne.Write("ATH0" & vbCr)
                        System.Threading.Thread.Sleep(1500)
                        If Not SerialPortTwo.IsOpen Then openGSMPort()
                        If fetch_site.Tables(0).Rows(i_current).Item("GSM1Ara") = "True" And Not i_current = -50 Then

                            SerialPortTwo.Write("AT+CMGF=1" & vbCr)
                            System.Threading.Thread.Sleep(500)
                            SerialPortTwo.Write("AT+CMGS=" + fetch_site.Tables(0).Rows(i_current).Item("GSM1no") + Chr(13))
                            System.Threading.Thread.Sleep(1300)
                            SerialPortTwo.Write(LocRM.GetString("strGeneratorAlarm") & vbCr & ReplaceTR(SIID.Trim(list_of_char)) & vbCr & Replace(ReplaceTR(alarmString), ",", "," & vbCr) & LocRM.GetString("strAlarmEnd") & Chr(26))

                            System.Threading.Thread.Sleep(4600)

                        End If

                        If fetch_site.Tables(0).Rows(i_current).Item("GSM2Ara") = "True" And Not i_current = -50 Then

                            SerialPortTwo.Write("AT+CMGF=1" & vbCr)
                            System.Threading.Thread.Sleep(500)
                            SerialPortTwo.Write("AT+CMGS=" + fetch_site.Tables(0).Rows(i_current).Item("GSM2no") + Chr(13))
                            System.Threading.Thread.Sleep(1300)
                            SerialPortTwo.Write(LocRM.GetString("strGeneratorAlarm") & vbCr & ReplaceTR(SIID.Trim(list_of_char)) & vbCr & Replace(ReplaceTR(alarmString), ",", "," & vbCr) & LocRM.GetString("strAlarmEnd") & Chr(26))

                            System.Threading.Thread.Sleep(4600)

                        End If

                        If fetch_site.Tables(0).Rows(i_current).Item("GSM3Ara") = "True" And Not i_current = -50 Then

                            SerialPortTwo.Write("AT+CMGF=1" & vbCr)
                            System.Threading.Thread.Sleep(500)
                            SerialPortTwo.Write("AT+CMGS=" + fetch_site.Tables(0).Rows(i_current).Item("GSM3no") + Chr(13))
                            System.Threading.Thread.Sleep(1300)
                            SerialPortTwo.Write(LocRM.GetString("strGeneratorAlarm") & vbCr & ReplaceTR(SIID.Trim(list_of_char)) & vbCr & Replace(ReplaceTR(alarmString), ",", "," & vbCr) & LocRM.GetString("strAlarmEnd") & Chr(26))

                            System.Threading.Thread.Sleep(2600)

                        End If

                    End If


                End If
                ' The lookup dataset is released whether or not a site matched.
                fetch_site.Clear()
                fetch_site = Nothing

                ilerlePointer = receiveModemTimeOut
                stepstate = 5
            End If

            ' Final step: clears the call flags and alarm text, sets the counter to 0, stops this
            ' timer and calls closeNokta. It then restarts tmrInternetModem and returns the step
            ' machine to stepstate 0 with ilerlePointer 0.
            If receiveModemTimeOut - ilerlePointer = 1 And stepstate = 5 Then
                modemAcildi = False
                comAcildi = False
                alarmString = ""
                ringDetected = False

                receiveModemTimeOut = 0
                tmrReceiveAlarmModem.Stop()
                tmrReceiveAlarmModem.Enabled = False

                closeNokta()
                tmrInternetModem.Enabled = True
                tmrInternetModem.Start()


                txtStatus.BackColor = Color.Black
                ilerlePointer = 0
                stepstate = 0

            End If

            ' Checked on every tick, whatever the step. NO CARRIER closes the gauge form, logs and
            ' shows the modem failure text, sets the counter to 0 and clears the flag and
            ' ringDetected. stepstate and ilerlePointer are left as they are.
            If modemNoCarrier = True Then
                gaugeForm.WindowState = FormWindowState.Normal
                gaugeForm.Close()

                receiveModemTimeOut = 0

                WriteMessage("NO CARRIER", True)
                WriteMessage(LangugaeManagment.LangBufferHash("strModemFail"), True)
                sbpStatus.Text = LangugaeManagment.LangBufferHash("strModemFail")
                modemNoCarrier = False
                ringDetected = False
                txtStatus.BackColor = Color.Black

            End If
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Uses a path relative to the current directory, not Application.StartupPath. If the file does
    ''' not exist, nothing is logged on this tick.
    ''' </summary>
    Private Sub tmrLogXML_Elapsed1(ByVal sender As Object, ByVal e As Timers.ElapsedEventArgs) Handles tmrLogXML.Elapsed
        If File.Exists("reports/report.txt") Then
            Dim di As IO.FileInfo
            ' FileInfo is created again on each pass so the length is current after each
            ' reduceReportFileSize call. Trimming repeats until the file is at most maxDataSize,
            ' and then logData runs once.
            While True
                di = New IO.FileInfo("reports/report.txt")
                If di.Length > maxDataSize Then
                    reduceReportFileSize()
                Else
                    logData()
                    Exit While
                End If
            End While

            di = Nothing
        End If
    End Sub

End Class
