Imports System.Xml
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>The selected row is the one that btnTamam_Click saves.</summary>
    Private Sub lstNoktalar_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstNoktalar.SelectedIndexChanged
        If lstNoktalar.SelectedIndices.Count > 0 Then secilen = lstNoktalar.SelectedIndices(0)
    End Sub

    ''' <summary>
    ''' Opens the edit group filled from the selected row; its sub-items follow the element order of
    ''' BASELIST.xml (no, id, sehir, alan, seri, siteID, tel, model, kurulus, santral, aciklama, durum,
    ''' peryodikAra, GSM1no, GSM1Ara, GSM2no, GSM2Ara, GSM3no, GSM3Ara).
    ''' </summary>
    Private Sub DeðiþtirToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeðiþtirToolStripMenuItem.Click
        If lstNoktalar.SelectedItems.Count = 0 Then Exit Sub
        secilen = lstNoktalar.SelectedIndices(0)
        Dim s = lstNoktalar.SelectedItems(0).SubItems
        txtSehir.Text = s(2).Text : txtAlan.Text = s(3).Text : txtSeri.Text = s(4).Text : txtSiteID.Text = s(5).Text
        txtTel.Text = s(6).Text : txtModel.Text = s(7).Text : txtKurulus.Text = s(8).Text : txtSantral.Text = s(9).Text
        txtAciklama.Text = s(10).Text : txtDurum.Text = s(11).Text : chkPeryodik.Checked = (s(12).Text = "True")
        txtGSM1.Text = s(13).Text : chkGSM1.Checked = (s(14).Text = "True")
        txtGSM2.Text = s(15).Text : chkGSM2.Checked = (s(16).Text = "True")
        txtGSM3.Text = s(17).Text : chkGSM3.Checked = (s(18).Text = "True")
        grpChanges.Visible = True
        grpChanges.BringToFront()
    End Sub

    ''' <summary>Deletes the selected site from BASELIST.xml (matched by No as btnTamam_Click does) and relists.</summary>
    Private Sub SilToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SilToolStripMenuItem.Click
        If lstNoktalar.SelectedItems.Count = 0 Then Exit Sub
        If MsgBox(lstNoktalar.SelectedItems(0).SubItems(2).Text & " -- " & lstNoktalar.SelectedItems(0).SubItems(3).Text, MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub
        Dim xmlDoc As New XmlDocument
        xmlDoc.Load(Application.StartupPath & "\BASELIST.xml")
        For Each n As XmlElement In xmlDoc.DocumentElement.SelectNodes("cdata")
            If n.GetAttribute("no") = lstNoktalar.SelectedItems(0).Tag Then xmlDoc.DocumentElement.RemoveChild(n)
        Next
        xmlDoc.Save(Application.StartupPath & "\BASELIST.xml")
        lstNoktalar.Items.Clear()
        listele()
    End Sub

    ''' <summary>Shows the selected site's call report of the day (today, or the archive day) in Notepad.</summary>
    Private Sub DetailsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DetailsToolStripMenuItem.Click
        If lstNoktalar.SelectedItems.Count = 0 Then Exit Sub
        Dim s = lstNoktalar.SelectedItems(0).SubItems
        Dim gun As Date = If(ChkBoxArsiv.Checked, DateTimePicker1.Value, Now)
        Dim dosya As String = Application.StartupPath & "\reports\OUTGOING\" & s(2).Text & s(3).Text & s(6).Text & gun.ToString("yyyyMMdd") & ".txt"
        If IO.File.Exists(dosya) Then
            Shell("notepad.exe " & dosya, AppWinStyle.NormalFocus)
        Else
            MsgBox(LangugaeManagment.LangBufferHash("FileNotFound"))
        End If
    End Sub

    ''' <summary>The double-clicked site goes into the call-by-hand fields.</summary>
    Private Sub lstNoktalar_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstNoktalar.DoubleClick
        If lstNoktalar.SelectedItems.Count = 0 Then Exit Sub
        Dim s = lstNoktalar.SelectedItems(0).SubItems
        txtMerkez.Text = s(2).Text : txtMainAlan.Text = s(3).Text : txtMainTel.Text = s(6).Text
    End Sub

    ''' <summary>Switches the open list between today and the day in DateTimePicker1.</summary>
    Private Sub ChkBoxArsiv_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkBoxArsiv.CheckedChanged
        DateTimePicker1.Enabled = ChkBoxArsiv.Checked
        If lstNoktalar.Visible Then
            lstNoktalar.Items.Clear() : listele()
        ElseIf lstGelenAramalar.Visible Then
            lstGelenAramalar.Items.Clear() : listeleGelenler()
        End If
    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter
    End Sub

    ''' <summary>
    ''' The idle modem watcher (1 s) that the modem code hands control back to: it continues a daily
    ''' round, starts one at the scheduled hour and minute, and answers a ringing modem (ATA after
    ''' the second RING); on CONNECT the live values flow and tmrReceiveAlarmModem runs ReceiveAlarm.
    ''' </summary>
    Private Sub tmrInternetModem_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrInternetModem.Tick
        Static gunlukBasladi As String
        If Not (btnModem.Checked Or btnLandMod.Checked) Or tmrReceiveSendModem.Enabled Or tmrReceiveAlarmModem.Enabled Or modemAcildi Then Exit Sub
        If tmrCallModemShouldCont And Not tmrCallModems.Enabled Then
            callModemsTimeOut = 0
            tmrCallModems.Start()
            tmrInternetModem.Stop()
            Exit Sub
        End If
        If chkMainPeryodik.Checked And btnDailyCall.Enabled And Not ringDetected And Now.ToString("HH:mm") = cmbSaat.Text & ":" & cmbDakika.Text And gunlukBasladi <> Now.ToString("yyyyMMddHHmm") Then
            gunlukBasladi = Now.ToString("yyyyMMddHHmm")
            btnDailyCall_Click(btnDailyCall, EventArgs.Empty)
            Exit Sub
        End If
        If SerialPortOne.IsOpen AndAlso SerialPortOne.BytesToRead > 0 Then
            Dim gelen As String = SerialPortOne.ReadExisting()
            If gelen.Contains("RING") Then
                ringDetected = True
                ringsayac += 1
                If ringsayac >= 2 Then SerialPortOne.Write("ATA" & vbCr)
            End If
            If gelen.Contains("CONNECT") Then
                ringsayac = 0
                modemAcildi = True
                comAcildi = True
                stepstate = 0
                ilerlePointer = 0
                receiveModemTimeOut = 0
                tmrRS232.Start()
                tmrRecieveData.Start()
                tmrReceiveAlarmModem.Start()
                tmrInternetModem.Stop()
            End If
        End If
    End Sub
End Class
