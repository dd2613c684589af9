' Runs a round of modem calls to the sites listed in BASELIST.xml, writes a report for each call,
' and lets the operator hang up or stop the round. tmrCallModems_Tick works as a step counter: the
' first step opens the serial port, step 3 picks the next row marked for calling and dials it,
' step 12 writes that row's report and status, and step 14 hangs up and moves to the next row. The
' round has two passes. The first dials every row whose peryodikAra is true. The second, flagged
' by cokluAramaSayisi, dials only rows not yet marked "Normal" or "Alarm !", then saves the day's
' log and ends. Form fields carry the state between ticks and handlers: peryodikCount is the row
' cursor, callModemsTimeOut the step counter and modemAcildi the connection flag; closeNokta hangs
' up and clears most of this state.
Option Strict Off
Option Explicit On

Imports ADODB
Imports System.IO
Imports System.Runtime.InteropServices

Partial Public Class frmMain
	Inherits System.Windows.Forms.Form
    Private Sub tmrCallModems_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrCallModems.Tick
        ' The Catch ends the tick on any exception. At the dial step, before the call is placed,
        ' it logs the error and skips the row. Anything else changed before the
        ' throw, such as a counter or a rewritten file, stays as it is.
        Try
            Dim xPeryodikAra As String = ""

            ' The counter is set back to 2 when a row is skipped or fails, so the next tick
            ' reaches step 3 again with the following row. It returns to 0 after a hang-up or a
            ' no-carrier, so the next sequence starts again from step 1.
            callModemsTimeOut = callModemsTimeOut + 1

            ' The port is opened only on the first step of a sequence and only if it is closed.
            ' Buttons that would use the port are disabled meanwhile, and the two stop handlers
            ' re-enable btGaugePositioning.
            If callModemsTimeOut = 1 And SerialPortOne.IsOpen = False Then
                btGaugePositioning.Enabled = False
                btnStartSoftware.Enabled = False
                Call openPort()
            End If

            ' Day and month are padded to two digits to build yyyyMMdd file names; for example,
            ' day 7 becomes "07".
            Dim day As String = Now.Day.ToString
            Dim month As String = Now.Month.ToString
            Dim year As String = Now.Year.ToString

            If day.Length = 1 Then
                day = "0" + day
            End If
            If month.Length = 1 Then
                month = "0" + month
            End If
            If year.Length = 1 Then
                year = "0" + year
            End If

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            '''CALL THE MODEM!

            If callModemsTimeOut = 3 Then

                ' Readings are reset before each dial so a report never shows the previous site's
                ' values. If batteryVoltage is still "0" at the report step, the battery check
                ' picks the fault status.
                alarmString = ""
                fuelLevel = "0"
                oilPressure = "0"
                networkVoltagePhaseR = "0"
                networkVoltagePhaseS = "0"
                networkVoltagePhaseT = "0"
                batteryVoltage = "0"

' GoTo comes back here after a skipped row. The list is read again from disk each time, so the
' status saved at step 12 for earlier rows is seen.
DOAGAIN:
                message_sent = False
                Dim ds As New DataSet
                ds.ReadXml(Application.StartupPath + "\BASELIST.xml")

                ' This is the index of the last row; an empty list gives -1, so the pass ends at
                ' once for any cursor value.
                peryodikCountMax = ds.Tables(0).Rows.Count - 1
                ' cokluAramaSayisi marks the second pass; it is set when the first pass runs past
                ' the last row.
                If cokluAramaSayisi Then
                    'ARAMA BİTTİ ANLAMINA GELİYOR.
                    If peryodikCount > peryodikCountMax Then
                        ' The second pass has ended: the line is hung up, both call timers stop,
                        ' and the pass flag and step counter are cleared, so the next round starts
                        ' again with the first pass.
                        modemAcildi = False
                        Call closeNokta()
                        ds.Clear()
                        ds = Nothing
                        tmrReceiveSendModem.Stop()
                        tmrReceiveSendModem.Enabled = False
                        tmrCallModems.Stop()
                        tmrCallModems.Enabled = False
                        tmrCallModemShouldCont = False
                        cokluAramaSayisi = False
                        callModemsTimeOut = 0
                        chkMainPeryodik.Checked = True
                        If btnModem.Checked = True Or btnLandMod.Checked = True Then
                            grpModem.Enabled = True
                            txtMainTel.Enabled = True
                            btnCall.Enabled = True
                            btnDailyCall.Enabled = True
                            btnKaydet.Enabled = True
                            btnDailyStop.Enabled = False
                        End If
                        WriteMessage("&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&", True)
                        WriteMessage(LocRM.GetString("strModemEnd"), True)
                        WriteMessage("&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&", True)
                        sbpStatus.Text = LocRM.GetString("strModemEnd")
                        ProgressBar1.Value = 0

                        ' Every line of the status list is saved to LOG<yyyyMMdd>.txt.
                        ' StreamWriter(path) replaces an existing file, so a later round on the
                        ' same day overwrites that log.
                        Dim xFil As String = Application.StartupPath + "\reports\OUTGOING\LOG" + year + month + day + ".txt"
                        Dim SW As New StreamWriter(xFil)
                        Dim iCount As Integer
                        For iCount = 0 To txtStatus.Items.Count - 1
                            SW.WriteLine(txtStatus.Items(iCount))
                        Next
                        SW.Close()

                        peryodikCount = 0
                        peryodikCountMax = 0

                        ' When a pass ends, control goes back to tmrInternetModem.
                        tmrInternetModem.Enabled = True
                        tmrInternetModem.Start()
                        Exit Sub
                    Else
                        If peryodikCount <= peryodikCountMax Then
                            telModem = Convert.ToString(ds.Tables(0).Rows(peryodikCount)("tel"))
                            alanModem = Convert.ToString(ds.Tables(0).Rows(peryodikCount)("alan"))
                            sehirModem = Convert.ToString(ds.Tables(0).Rows(peryodikCount)("sehir"))
                            xPeryodikAra = Convert.ToString(ds.Tables(0).Rows(peryodikCount)("peryodikAra"))
                            status = Convert.ToString(ds.Tables(0).Rows(peryodikCount)("durum"))

                            'ZATEN BİR DURUMU VA İSE TEKRAR ARALARA BAKMMAMA GEREK YOK.
                            If status = "Normal" Or status = "Alarm !" Then
                                If IsNothing(gaugeForm) = False Then
                                    If gaugeForm.WindowState = FormWindowState.Normal Then
                                        gaugeForm.Close()
                                    End If
                                End If

                                ' In the second pass, rows already marked Normal or Alarm ! are
                                ' skipped: the cursor advances and DOAGAIN reads the list again
                                ' within this same tick.
                                peryodikCount = peryodikCount + 1
                                callModemsTimeOut = 2
                                ds.Clear()
                                ds = Nothing
                                GoTo DOAGAIN

                            End If
                        End If
                    End If
                Else
                    'GÜNLÜK ARAMA MI, SENİN ARAN VE BİTİR MANTA VAR
                    If peryodikCount > peryodikCountMax Then

                        ' The first pass has ended: cokluAramaSayisi is set, the cursor goes back
                        ' to 0, the line is hung up and control goes to tmrInternetModem. Unlike
                        ' the end of the second pass, tmrCallModemShouldCont is left True here.
                        If IsNothing(gaugeForm) = False Then
                            If gaugeForm.WindowState = FormWindowState.Normal Then
                                gaugeForm.Close()
                            End If
                        End If

                        callModemsTimeOut = 2
                        ds.Clear()
                        ds = Nothing
                        cokluAramaSayisi = True
                        peryodikCount = 0
                        peryodikCountMax = 0
                        modemAcildi = False
                        tmrCallModems.Enabled = False
                        tmrCallModems.Stop()
                        tmrCallModemShouldCont = True
                        tmrRS232.Stop()
                        tmrRS232.Enabled = False
                        closeNokta()

                        telModem = ""
                        alanModem = ""
                        sehirModem = ""
                        xPeryodikAra = ""
                        status = ""

                        'Modeme çalışması için tekrar dönüyoruz.
                        tmrInternetModem.Enabled = True
                        tmrInternetModem.Start()

                        Exit Sub
                    Else
                        ' The first pass reads the row without checking durum, so it dials every
                        ' row whose peryodikAra converts to True.
                        telModem = Convert.ToString(ds.Tables(0).Rows(peryodikCount)("tel"))
                        alanModem = Convert.ToString(ds.Tables(0).Rows(peryodikCount)("alan"))
                        sehirModem = Convert.ToString(ds.Tables(0).Rows(peryodikCount)("sehir"))
                        xPeryodikAra = Convert.ToString(ds.Tables(0).Rows(peryodikCount)("peryodikAra"))
                        status = Convert.ToString(ds.Tables(0).Rows(peryodikCount)("durum"))

                    End If

                End If

                ' Under Option Strict Off the peryodikAra text is converted to Boolean. "True",
                ' "False" or a number work, while other text throws and the Catch skips the
                ' row. False rows are skipped without dialling.
                If xPeryodikAra Then
                    modemSayaci = 0
                    tmrRS232.Stop()
                    tmrRS232.Enabled = False
                    tmrRS232.Close()

                    ' If the port was closed, the code waits one second after opening it before
                    ' writing the dial command.
                    If SerialPortOne.IsOpen = False Then
                        openPort()
                        System.Threading.Thread.Sleep(1000)
                    End If

                    ' ATDI is sent when chkGPRS is ticked and ATDT (tone dial) otherwise. The port
                    ' command ends with a carriage return, the log line with CR LF.
                    If chkGPRS.Checked = True Then
                        SerialPortOne.Write("ATDI" + telModem + vbCr)
                        Call Log("+ ATDI" + telModem + vbCrLf)
                    Else
                        SerialPortOne.Write("ATDT" + telModem + vbCr)
                        Call Log("+ ATDT" + telModem + vbCrLf)
                    End If


                    WriteMessage("********************************************************************", True)
                    ' This takes the last 8 characters of the general date text, which is the
                    ' hh:mm:ss time when the culture's format ends with the time.
                    WriteMessage(LocRM.GetString("strCalling") + " " + sehirModem + " -- " + alanModem + " -- " + telModem + " : " + FormatDateTime(Now, DateFormat.GeneralDate).Substring(FormatDateTime(Now, DateFormat.GeneralDate).Length - 8, 8), True)
                    WriteMessage("********************************************************************", True)
                    sbpStatus.Text = LangBufferHash("strCalling") + " " + sehirModem + " -- " + alanModem + " -- " + telModem
                    System.Threading.Thread.Sleep(500)

                    ' After dialing, the call timer stops and tmrCallModemShouldCont is set True;
                    ' tmrReceiveSendModem then starts with modemTimeout reset to 0.
                    tmrCallModems.Stop()
                    tmrCallModems.Enabled = False

                    tmrCallModemShouldCont = True

                    System.Threading.Thread.Sleep(500)
                    modemTimeout = 0
                    tmrReceiveSendModem.Start()


                    System.Threading.Thread.Sleep(1500)

                    If GaugeAcik = False Then
                        WriteMessage(LangBufferHash("strModemStarted"), True)
                        sbpStatus.Text = LangBufferHash("strModemStarted")
                    End If

                Else
                    ' In either pass, a row whose peryodikAra is False is skipped the same way:
                    ' the gauge window closes if open, the cursor advances and the list is read
                    ' again in this tick.
                    If IsNothing(gaugeForm) = False Then
                        If gaugeForm.WindowState = FormWindowState.Normal Then
                            gaugeForm.Close()
                        End If
                    End If

                    peryodikCount = peryodikCount + 1
                    callModemsTimeOut = 2

                    ds.Clear()
                    ds = Nothing
                    GoTo DOAGAIN

                End If

            End If

            Dim _Xkanal As String = ""

            ' Step 12 writes the call's result. It runs before the step-14 hang-up, so
            ' peryodikCount still points at the called row in BASELIST.xml.
            If callModemsTimeOut = 12 Then

                Dim ds2 As New DataSet

                If File.Exists(Application.StartupPath + "\J33Y01A.xml") Then
                    Dim iCount As Integer = 0
                    ' The file is read and the loop exits at once if the file still exists. The
                    ' 100 ms waits, up to six reads in all, happen only when the file is missing
                    ' after a read.
                    Do
                        ds2.ReadXml(Application.StartupPath + "\J33Y01A.xml")
                        If File.Exists(Application.StartupPath + "\J33Y01A.xml") Then
                            Exit Do
                        End If

                        System.Threading.Thread.Sleep(100)
                        iCount = iCount + 1
                        If iCount > 5 Then
                            Exit Do
                        End If
                    Loop

                    ' ds2 must contain a second table. The filter "1=1" selects every row, and
                    ' each loop pass overwrites _Xkanal, so it ends with the last row's language
                    ' value.
                    Dim oTable As DataTable = ds2.Tables(1)
                    Dim oRows() As DataRow
                    Dim oRow As DataRow
                    Dim StrExpr As String = "1=1"

                    oRows = oTable.Select(StrExpr)

                    If oRows.Length >= 1 Then
                        For Each oRow In oRows
                            _Xkanal = oRow("language")
                        Next
                    End If

                    ds2.Clear()
                    ds2 = Nothing

                End If

                ' dosya holds the 17 report lines, indexes 0 to 16. They are written in order to
                ' the per-site file and to the status list.
                Dim dosya(16) As String

                Dim xHour As String = Now.Hour.ToString
                Dim xMinute As String = Now.Minute.ToString

                If xHour.Length = 1 Then
                    xHour = "0" + xHour
                End If
                If xMinute.Length = 1 Then
                    xMinute = "0" + xMinute
                End If

                Dim dsBaseList As New DataSet
                dsBaseList.ReadXml(Application.StartupPath + "\BASELIST.xml")

                dosya(0) = sehirModem + " -- " + alanModem + " -- " + telModem
                dosya(1) = day & "." & month & "." & year & LangBufferHash("tmrCallModems_Tick_str1") & xHour & ":" & xMinute

                dosya(2) = "-------------------------------------"

                ' If alarmString was filled during the call, the status line is that alarm text
                ' and durum gets str2; otherwise they get str3 and str4.
                If alarmString <> "" Then
                    'DOSYA
                    dosya(3) = alarmString
                    'BASELIST.xml
                    dsBaseList.Tables(0).Rows(peryodikCount)("durum") = LangBufferHash("tmrCallModems_Tick_str2")
                Else
                    'DOSYA
                    dosya(3) = LangBufferHash("tmrCallModems_Tick_str3")
                    'BASELIST.xml
                    dsBaseList.Tables(0).Rows(peryodikCount)("durum") = LangBufferHash("tmrCallModems_Tick_str4")
                End If

                ' Under Option Strict Off the text is compared as a number, so "0" equals 0. When
                ' no reading replaced the reset value, this check overrides both the status line
                ' and durum with str5 and str6. Non-numeric text throws to the Catch.
                If batteryVoltage = 0 Then 'signal to noise bozuk TRX olduğunu varsayı yoruz
                    'DOSYA
                    dosya(3) = LangBufferHash("tmrCallModems_Tick_str5")
                    'BASELIST.xml
                    dsBaseList.Tables(0).Rows(peryodikCount)("durum") = LangBufferHash("tmrCallModems_Tick_str6")
                End If


                dosya(4) = "-------------------------------------"

                dosya(5) = LangBufferHash("tmrCallModems_Tick_str7") & fuelLevel & " %"
                dosya(6) = LangBufferHash("tmrCallModems_Tick_str8")
                dosya(7) = LangBufferHash("tmrCallModems_Tick_str9") & oilPressure

                dosya(8) = "-------------------------------------"

                dosya(9) = LangBufferHash("tmrCallModems_Tick_str10") & networkVoltagePhaseR & LangBufferHash("tmrCallModems_Tick_str11")
                dosya(10) = LangBufferHash("tmrCallModems_Tick_str12") & networkVoltagePhaseS & LangBufferHash("tmrCallModems_Tick_str11")
                dosya(11) = LangBufferHash("tmrCallModems_Tick_str13") & networkVoltagePhaseT & LangBufferHash("tmrCallModems_Tick_str11")

                dosya(12) = LangBufferHash("tmrCallModems_Tick_str14") & generatorVoltagePhaseU & LangBufferHash("tmrCallModems_Tick_str11")
                dosya(13) = LangBufferHash("tmrCallModems_Tick_str15") & generatorVoltagePhaseV & LangBufferHash("tmrCallModems_Tick_str11")
                dosya(14) = LangBufferHash("tmrCallModems_Tick_str16") & generatorVoltagePhaseW & LangBufferHash("tmrCallModems_Tick_str11")

                dosya(15) = LangBufferHash("tmrCallModems_Tick_str17")
                dosya(16) = LangBufferHash("tmrCallModems_Tick_str18") & batteryVoltage & LangBufferHash("tmrCallModems_Tick_str11")


                ' The whole list, including the new durum, is saved over BASELIST.xml and also
                ' copied to a dated OG<yyyyMMdd>.xml.
                dsBaseList.AcceptChanges()
                dsBaseList.WriteXml(Application.StartupPath + "\BASELIST.xml")

                dsBaseList.WriteXml(Application.StartupPath + "\reports\OUTGOING\OG" + year + month + day + ".xml")
                dsBaseList.Clear()
                dsBaseList = Nothing

                ' The name joins city, area, number and date with no separators; for example, "A",
                ' "1" and "22" give "A122" followed by yyyyMMdd.
                Dim dosyaIsmi As String = Application.StartupPath + "\reports\OUTGOING\" + sehirModem + alanModem + telModem + year + month + day + ".txt"

                ' An earlier report for the same site and day is deleted first, so a redial in the
                ' second pass replaces it.
                If File.Exists(dosyaIsmi) Then
                    File.Delete(dosyaIsmi)
                End If

                System.Threading.Thread.Sleep(100)

                Dim SW As New StreamWriter(dosyaIsmi)

                Dim index2 As Integer
                For index2 = 0 To 16
                    SW.WriteLine(dosya(index2))
                    WriteMessage(dosya(index2), True)
                Next

                SW.Close()
2:
            End If

            ' Step 14 ends the call: the counter returns to 0, the cursor moves to the next row
            ' and closeNokta sends the hang-up. closeNokta does not reset peryodikCount, so the
            ' advance made here survives.
            If callModemsTimeOut >= 14 Then

                If IsNothing(gaugeForm) = False Then
                    If gaugeForm.WindowState = FormWindowState.Normal Then
                        gaugeForm.Close()
                    End If
                End If

                callModemsTimeOut = 0
                peryodikCount = peryodikCount + 1
                modemAcildi = False
                tmrCallModems.Enabled = False
                tmrCallModems.Stop()
                tmrCallModemShouldCont = True
                tmrRS232.Stop()
                tmrRS232.Enabled = False
                closeNokta()

                'Modeme çalışması için tekrar dönüyoruz.
                tmrInternetModem.Enabled = True
                tmrInternetModem.Start()

            End If

            ' modemNoCarrier is set outside this method and is acted on at any step. The current
            ' row gets status str19, the list is saved, the cursor advances and the step counter
            ' restarts. The flag is then cleared so it acts only once.
            If modemNoCarrier = True Then
                Dim ds As New DataSet
                ds.ReadXml(Application.StartupPath + "\BASELIST.xml")

                ds.Tables(0).Rows(peryodikCount)("durum") = LangBufferHash("tmrCallModems_Tick_str19")

                ds.AcceptChanges()
                ds.WriteXml(Application.StartupPath + "\BASELIST.xml")

                callModemsTimeOut = 0
                peryodikCount = peryodikCount + 1

                WriteMessage(LangBufferHash("strModemFail"), True)
                sbpStatus.Text = LangBufferHash("strModemFail")
                Log("- " + LangBufferHash("strModemFail") + vbCrLf)

                modemNoCarrier = False
            End If



            Exit Sub

        Catch ex As Exception
            If callModemsTimeOut = 3 And tmrCallModems.Enabled = True Then
                Call Log("- " + ex.Message + vbCrLf)
                peryodikCount = peryodikCount + 1
                callModemsTimeOut = 2
            End If
        End Try

    End Sub
    ''' <summary>
    ''' If modemAcildi is False, only the connection is closed and the modem timer and counters are
    ''' reset. Otherwise the line is hung up first and the daily round is cancelled: cursor and step
    ''' counter go to 0 and tmrCallModemShouldCont goes to False. Any exception is swallowed, which
    ''' leaves the later resets undone.
    ''' </summary>
    Private Sub btnDisconnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDisconnect.Click
        Try
            If modemAcildi = False Then
                closeConnection()

                tmrReceiveSendModem.Stop()
                tmrReceiveSendModem.Enabled = False
                modemTimeout = 0
                modemSayaci = 0
                modemSayaciMantiksal = False
                modemAcildi = False
                comAcildi = False

                If btnModem.Checked = True Or btnLandMod.Checked = True Then
                    grpModem.Enabled = True
                    txtMainTel.Enabled = True
                    btnCall.Enabled = True
                End If
            Else
                modemAcildi = False
                closeNokta()
                closeConnection()

                tmrReceiveSendModem.Stop()
                tmrReceiveSendModem.Enabled = False
                modemTimeout = 0
                modemSayaci = 0
                modemSayaciMantiksal = False
                modemAcildi = False
                comAcildi = False

                tmrCallModems.Stop()
                tmrCallModems.Enabled = False
                tmrCallModemShouldCont = False
                peryodikCount = 0
                callModemsTimeOut = 0

                tmrInternetModem.Enabled = True
                tmrInternetModem.Start()

                If btnModem.Checked = True Or btnLandMod.Checked = True Then
                    grpModem.Enabled = True
                    txtMainTel.Enabled = True
                    btnCall.Enabled = True
                    btnKaydet.Enabled = True
                    btnDailyStop.Enabled = False
                End If
            End If


            btGaugePositioning.Enabled = True
            btnStartSoftware.Enabled = False

            Exit Sub
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Hangs up using the Hayes escape sequence: "+++" needs a silent guard time before and after
    ''' it, hence the 1.5 s and 1.2 s waits, and then ATH0 puts the line on hook. Next it closes the
    ''' gauge form, stops the receive timers, makes sure tmrInternetModem is running and clears the
    ''' call state, including callModemsTimeOut and peryodikCountMax but not peryodikCount. An
    ''' exception, such as a write to a closed port, ends the method silently and skips the
    ''' remaining resets.
    ''' </summary>
    Private Sub closeNokta()
        Try
            modemAcildi = False

            System.Threading.Thread.Sleep(1500)

            SerialPortOne.Write("+++")
            Call Log("+++" + vbCrLf)

            System.Threading.Thread.Sleep(1200)

            SerialPortOne.Write("ATH0" + vbCr)
            Call Log("ATH0" + vbCrLf)

            System.Threading.Thread.Sleep(500)

            If IsNothing(gaugeForm) = False Then
                gaugeForm.WindowState = FormWindowState.Normal
                gaugeForm.Close()
            End If

            btnStartSoftware.Enabled = False

            tmrRecieveData.Enabled = False
            tmrRS232.Stop()
            tmrRS232.Enabled = False

            System.Threading.Thread.Sleep(500)

            tmrReceiveSendModem.Stop()
            tmrReceiveSendModem.Enabled = False

            System.Threading.Thread.Sleep(100)

            ' tmrInternetModem is started only if it is not already enabled.
            If tmrInternetModem.Enabled = False Then
                tmrInternetModem.Enabled = True
                tmrInternetModem.Start()
            End If

            alarmString = ""
            modemTimeout = 0
            modemSayaci = 0
            modemSayaciMantiksal = False
            modemAcildi = False
            comAcildi = False

            callModemsTimeOut = 0
            peryodikCountMax = 0
            ringDetected = False

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Places a single manual call to the number typed in txtMainTel. It always tone dials with
    ''' ATDT, whatever chkGPRS says, and starts tmrReceiveSendModem before sending the dial command.
    ''' It does not touch the row cursor or BASELIST.xml.
    ''' </summary>
    Private Sub btnCall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCall.Click

        If SerialPortOne.IsOpen = True Then
            txtMainTel.Enabled = False
            telModem = txtMainTel.Text
            btnCall.Enabled = False
            tmrReceiveSendModem.Start()

            System.Threading.Thread.Sleep(200)

            WriteMessage("********************************************************************", True)

            SerialPortOne.Write("ATDT" + telModem + vbCr)
            Call Log("ATDT" + telModem + vbCrLf)

            WriteMessage(LangBufferHash("strCalling") + " " + txtMerkez.Text + " -- " + txtMainAlan.Text + " -- " + txtMainTel.Text & " : " & FormatDateTime(Now, DateFormat.GeneralDate).Substring(FormatDateTime(Now, DateFormat.GeneralDate).Length - 8, 8), True)
            WriteMessage("********************************************************************", True)

            System.Threading.Thread.Sleep(100)

            If GaugeAcik = False Then
                WriteMessage(LangBufferHash("strModemStarted"), True)
                sbpStatus.Text = LangBufferHash("strModemStarted")
                Call Log(LangBufferHash("strModemStarted") + vbCrLf)

            End If

        Else
            MsgBox(LangBufferHash("btnCall_Click_msgbox"))
        End If

    End Sub
    ''' <summary>
    ''' Uses the same two stop branches as btnDisconnect_Click. In both branches it also enables
    ''' btnKaydet and btnDailyCall and disables btnDailyStop, even when no call was open.
    ''' </summary>
    Private Sub btnDailyStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDailyStop.Click
        Try
            If modemAcildi = False Then
                closeConnection()

                tmrReceiveSendModem.Stop()
                tmrReceiveSendModem.Enabled = False
                modemTimeout = 0
                modemSayaci = 0
                modemSayaciMantiksal = False

                modemAcildi = False
                comAcildi = False


                If btnModem.Checked = True Or btnLandMod.Checked = True Then
                    grpModem.Enabled = True
                    txtMainTel.Enabled = True
                    btnCall.Enabled = True
                End If
            Else
                modemAcildi = False
                closeNokta()
                closeConnection()

                tmrReceiveSendModem.Stop()
                tmrReceiveSendModem.Enabled = False
                modemTimeout = 0
                modemSayaci = 0
                modemSayaciMantiksal = False

                modemAcildi = False
                comAcildi = False

                tmrCallModems.Stop()
                tmrCallModems.Enabled = False
                tmrCallModemShouldCont = False
                peryodikCount = 0
                callModemsTimeOut = 0

                tmrInternetModem.Enabled = True
                tmrInternetModem.Start()

                If btnModem.Checked = True Or btnLandMod.Checked = True Then
                    grpModem.Enabled = True
                    txtMainTel.Enabled = True
                    btnCall.Enabled = True
                    btnKaydet.Enabled = True
                    btnDailyStop.Enabled = False
                End If

            End If

            btGaugePositioning.Enabled = True
            btnStartSoftware.Enabled = False

            btnKaydet.Enabled = True
            btnDailyCall.Enabled = True
            btnDailyStop.Enabled = False

        Catch ex As Exception
        End Try
    End Sub
End Class
