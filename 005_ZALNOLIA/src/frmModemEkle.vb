''' <summary>
''' Adds a modem record to BASELIST.xml in the application's startup folder, using the values typed
''' into this form. The OK handler reads the file twice. One copy is an XmlDocument, which is edited
''' and saved back; the other is a DataSet, used only to find the highest existing id. When every
''' required box is filled, it builds a cdata element numbered one above that id, appends it under
''' the root, saves the file and clears most inputs. Otherwise it shows a localized fill-all message
''' and writes nothing. Cancel just closes the form, and Load sets the icon from a file beside the
''' executable.
''' </summary>
Public Class frmModemEkle

    Private Sub btnTamam_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTamam.Click

        ' The XmlDocument is the copy that receives the new element and is saved over the file;
        ' the DataSet read below is used only for its ids and is then discarded.
        Dim xmlDoc As New Xml.XmlDocument
        xmlDoc.Load(Application.StartupPath & "\BASELIST.xml")
        Dim newDataSet As New DataSet
        newDataSet.ReadXml(Application.StartupPath & "\BASELIST.xml")

        Dim Sehirx As Boolean
        Dim Alanx As Boolean
        Dim Seril As Boolean
        Dim Telx As Boolean
        Dim Modelx As Boolean
        Dim Kurulusx As Boolean
        Dim Santralx As Boolean

        Dim Aciklamax As Boolean
        Dim GSM1x As Boolean
        Dim GSM2x As Boolean
        Dim GSM3x As Boolean
        Dim kontrol As Boolean

        Dim i As Integer
        Dim topno As Integer


        ' Each flag is set only for a non-empty box, so a box holding just spaces still counts as
        ' filled. txtSiteID gets no flag, so it may be left empty.
        If txtSehir.Text <> "" Then
            Sehirx = True
        End If
        If txtAlan.Text <> "" Then
            Alanx = True
        End If
        If txtSeri.Text <> "" Then
            Seril = True
        End If
        If txtTel.Text <> "" Then
            Telx = True
        End If
        If txtModel.Text <> "" Then
            Modelx = True
        End If
        If txtKurulus.Text <> "" Then
            Kurulusx = True
        End If

        If txtSantral.Text <> "" Then
            Santralx = True
        End If

        If txtAciklama.Text <> "" Then
            Aciklamax = True
        End If
        If txtGSM1.Text <> "" Then
            GSM1x = True
        End If

        If txtGSM2.Text <> "" Then
            GSM2x = True
        End If

        If txtGSM3.Text <> "" Then
            GSM3x = True
        End If


        ' kontrol becomes True only when all eleven flags are set. The GSM3 check sits in a nested
        ' If but is simply one more required field.
        If Sehirx = True And Alanx = True And Seril = True And Telx = True And Modelx = True And Kurulusx = True And Santralx = True And Aciklamax = True And GSM1x = True And GSM2x = True Then
            If GSM3x = True Then
                kontrol = True
            End If
        End If


        If kontrol = True Then


            ' When ReadXml produced no table, topno stays 0 and the new record gets id 1. If there
            ' is a table with zero rows, neither branch below runs, so topno also stays 0.
            If newDataSet.Tables.Count = 0 Then
                topno = 0
            Else
                ' With a single row, topno is that row's id.
                If newDataSet.Tables(0).Rows.Count = 1 Then
                    topno = CInt(newDataSet.Tables(0).Rows(0)("id"))
                ElseIf newDataSet.Tables(0).Rows.Count > 1 Then
                    ' Scans every row and keeps the largest id, starting from 0. For example, ids
                    ' 3, 7, 5 leave topno at 7, so the new record becomes 8. The ids need not be
                    ' in order or contiguous.
                    For i = 0 To newDataSet.Tables(0).Rows.Count - 1
                        If newDataSet.Tables(0).Rows(i)("id") >= topno Then
                            topno = CInt(newDataSet.Tables(0).Rows(i)("id"))
                        End If
                    Next
                End If
            End If

            ' The DataSet is needed only for that id, so it is emptied and released before the XML
            ' is edited.
            newDataSet.Clear()
            newDataSet = Nothing


            Dim ElementCDATA As System.Xml.XmlElement
            Dim NodeSiteID As System.Xml.XmlNode
            Dim NodeAciklama As System.Xml.XmlNode
            Dim NodeDurum As System.Xml.XmlNode
            Dim NodeGSM1 As System.Xml.XmlNode
            Dim NodeGSM1Ara As System.Xml.XmlNode
            Dim NodeGSM2 As System.Xml.XmlNode
            Dim NodeGSM2Ara As System.Xml.XmlNode
            Dim NodeGSM3 As System.Xml.XmlNode

            Dim NodeID As System.Xml.XmlNode
            Dim NodeSehir As System.Xml.XmlNode
            Dim NodeAlan As System.Xml.XmlNode
            Dim NodeSeri As System.Xml.XmlNode
            Dim NodeTel As System.Xml.XmlNode
            Dim NodeAra As System.Xml.XmlNode
            Dim NodeModel As System.Xml.XmlNode
            Dim NodeKurulus As System.Xml.XmlNode

            Dim NodeSantral As System.Xml.XmlNode


            ' The new record is a cdata element whose no attribute and id child both hold topno +
            ' 1. Its children are appended in this fixed order, which is the order they appear in
            ' the saved file.
            ElementCDATA = xmlDoc.CreateElement("cdata")
            Dim toplam As Integer = topno + 1


            ElementCDATA.SetAttribute("no", toplam)

            NodeID = xmlDoc.CreateNode("element", "id", "")
            NodeID.InnerText = CType(topno + 1, String)
            ElementCDATA.AppendChild(NodeID)

            NodeSehir = xmlDoc.CreateNode("element", "sehir", "")
            NodeSehir.InnerText = txtSehir.Text
            ElementCDATA.AppendChild(NodeSehir)


            NodeAlan = xmlDoc.CreateNode("element", "alan", "")
            NodeAlan.InnerText = txtAlan.Text
            ElementCDATA.AppendChild(NodeAlan)


            NodeSeri = xmlDoc.CreateNode("element", "seri", "")
            NodeSeri.InnerText = txtSeri.Text
            ElementCDATA.AppendChild(NodeSeri)


            ' SiteID is written even when empty, since it is the one box the check above skips.
            NodeSiteID = xmlDoc.CreateNode("element", "siteID", "")
            NodeSiteID.InnerText = txtSiteID.Text
            ElementCDATA.AppendChild(NodeSiteID)


            NodeTel = xmlDoc.CreateNode("element", "tel", "")
            NodeTel.InnerText = txtTel.Text
            ElementCDATA.AppendChild(NodeTel)


            NodeModel = xmlDoc.CreateNode("element", "model", "")
            NodeModel.InnerText = txtModel.Text
            ElementCDATA.AppendChild(NodeModel)

            NodeKurulus = xmlDoc.CreateNode("element", "kurulus", "")
            NodeKurulus.InnerText = txtKurulus.Text
            ElementCDATA.AppendChild(NodeKurulus)

            NodeSantral = xmlDoc.CreateNode("element", "santral", "")
            NodeSantral.InnerText = txtSantral.Text
            ElementCDATA.AppendChild(NodeSantral)

            NodeAciklama = xmlDoc.CreateNode("element", "aciklama", "")
            NodeAciklama.InnerText = txtAciklama.Text
            ElementCDATA.AppendChild(NodeAciklama)
            ' Every new record starts with durum set to the fixed text Modem Error; nothing on
            ' this form sets another state.
            NodeDurum = xmlDoc.CreateNode("element", "durum", "")
            NodeDurum.InnerText = "Modem Error"
            ElementCDATA.AppendChild(NodeDurum)

            ' Check boxes are stored as the literal strings True or False, the same form used for
            ' the three GSM Ara flags below.
            NodeAra = xmlDoc.CreateNode("element", "peryodikAra", "")
            If chkPeryodik.Checked = True Then
                NodeAra.InnerText = "True"
            Else
                NodeAra.InnerText = "False"
            End If
            ElementCDATA.AppendChild(NodeAra)

            NodeGSM1 = xmlDoc.CreateNode("element", "GSM1no", "")
            NodeGSM1.InnerText = txtGSM1.Text
            ElementCDATA.AppendChild(NodeGSM1)

            NodeGSM1Ara = xmlDoc.CreateNode("element", "GSM1Ara", "")
            If chkGSM1.Checked = True Then
                NodeGSM1Ara.InnerText = "True"
            Else
                NodeGSM1Ara.InnerText = "False"
            End If
            ElementCDATA.AppendChild(NodeGSM1Ara)


            NodeGSM2 = xmlDoc.CreateNode("element", "GSM2no", "")
            NodeGSM2.InnerText = txtGSM2.Text
            ElementCDATA.AppendChild(NodeGSM2)

            NodeGSM2Ara = xmlDoc.CreateNode("element", "GSM2Ara", "")
            If chkGSM2.Checked = True Then
                NodeGSM2Ara.InnerText = "True"
            Else
                NodeGSM2Ara.InnerText = "False"
            End If
            ElementCDATA.AppendChild(NodeGSM2Ara)
            Dim NodeGSM3Ara1 As Xml.XmlNode


            NodeGSM3 = xmlDoc.CreateNode("element", "GSM3no", "")
            NodeGSM3.InnerText = txtGSM3.Text
            ElementCDATA.AppendChild(NodeGSM3)

            NodeGSM3Ara1 = xmlDoc.CreateNode("element", "GSM3Ara", "")
            If chkGSM3.Checked = True Then
                NodeGSM3Ara1.InnerText = "True"
            Else
                NodeGSM3Ara1.InnerText = "False"
            End If
            ElementCDATA.AppendChild(NodeGSM3Ara1)

            ' The record goes under the document's root element, after any existing children. Save
            ' then rewrites BASELIST.xml with the whole document.
            xmlDoc.DocumentElement.AppendChild(ElementCDATA)
            xmlDoc.Save(Application.StartupPath & "\BASELIST.xml")

            ' Only these boxes and chkPeryodik are reset; the three GSM numbers and their check
            ' boxes keep their values after a successful add.
            txtSehir.Text = ""
            txtAlan.Text = ""
            txtSeri.Text = ""
            txtSiteID.Text = ""
            txtTel.Text = ""
            txtModel.Text = ""
            txtKurulus.Text = ""
            txtSantral.Text = ""
            txtAciklama.Text = ""
            chkPeryodik.Checked = False

            ' The message text is looked up by key through LocRM.
            MsgBox(LocRM.GetString("strModemAdded"))
        Else
            ' Nothing is written on this path; the file was read but not changed.
            MsgBox(LocRM.GetString("strModemFillAll"))
        End If


    End Sub

    Private Sub btnIptal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnIptal.Click
        ' Closes without saving, so any typed values are dropped.
        Me.Close()
    End Sub

    Private Sub frmModemEkle_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Loads the icon from a file next to the executable; if that file is missing, the Icon
        ' constructor throws during Load.
        Me.Icon = New Icon(Application.StartupPath & "\genseticonNNnn.ico")
    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub
End Class
