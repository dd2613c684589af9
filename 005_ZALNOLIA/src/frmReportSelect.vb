' Lets the user pick which charts to show, with option captions read from a localized XML table.
' On load, rows of J33Y01A.xml map each name to its text for reg_language, and each control inside
' a GroupBox takes the entry keyed by its own name. OK opens frmChart only when at least one
' option is checked.
Imports TextBoxValidate.TextBoxValidation
Imports Microsoft.VisualBasic
Imports System.IO
Imports System.Data
Imports System.Collections.Generic
Imports [lib] = Microsoft.Office.Interop

Public Class frmReportSelect
  Dim gaugeNames As Scripting.Dictionary
  Dim ctl As Control
  Dim ctl2 As RadioButton
  Private Sub frmReportSelect_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
    Dim strPrompt As String = ""
    Dim drX As DataRow
    Dim ds As New DataSet

    gaugeNames = New Scripting.Dictionary

    If File.Exists("J33Y01A.xml") Then
      ds.ReadXml("J33Y01A.xml")
  
      Dim dt As DataTable = ds.Tables(0)
      Dim strFilter As String = "1=1"
      Dim drSel As DataRow() = dt.Select(strFilter)
      If drSel.Length >= 1 Then
        For Each drX In drSel
          ' The key is the row's name, and the value comes from the column "text" plus
          ' reg_language, so one file holds every language.
          gaugeNames.Add(drX("name"), drX("text" & reg_language))
        Next
      End If

      Dim cName As String
      Dim sText As String
      With Me
        For Each ctl In .Controls
          If ctl.GetType.ToString = "System.Windows.Forms.GroupBox" Then
            For Each ctl2 In ctl.Controls
              cName = ctl2.Name.ToString
              ' Drops the first three characters of the control name to get the key, so "rdbX"
              ' looks up "X".
              cName = cName.Substring(3)
              ' Removes the source words, in English and Turkish, so only the measurement remains.
              ' It is then trimmed and its first letter capitalized.
              sText = Replace(gaugeNames.Item(cName), "Mains", "")
              sText = Replace(sText, "Genset", "")
              sText = Replace(sText, "Şebeke", "")
              sText = Replace(sText, "Jeneratör", "").Trim
              'Tek harfli kısımları büyük yazmak için
              sText = UCase(sText.Substring(0, 1)) & sText.Substring(1)
              ctl2.Text = sText
            Next
          End If
        Next
      End With
    End If

    ' The dictionary is needed only for captions, so it is released once Load finishes.
    gaugeNames = Nothing
    ds.Clear()
    ds = Nothing
  End Sub
  Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
    Dim counter As Integer
    With Me
      For Each ctl In .Controls
        If ctl.GetType.ToString = "System.Windows.Forms.GroupBox" Then
          For Each ctl2 In ctl.Controls
            If ctl2.Checked Then counter += 1
          Next
        End If
      Next
    End With

    ' The count is used as a condition, so any nonzero value such as 2 is True. A count of 0 shows
    ' the localized "errGraphSelect" message.
    If counter Then
      Dim frmC As New frmChart
      frmC.Visible = True
    Else
      MsgBox(LocRM.GetString("errGraphSelect"))
    End If
  End Sub
  Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
    Me.Close()
  End Sub

  Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

  End Sub
End Class
