' Lets the user choose which gauges are visible, using an XML file in the application startup
' folder whose rows hold a name, a visible flag and per-language text columns. On load,
' setToDefault reads that file and sets every checkbox inside a group box from the row whose name
' matches the checkbox name minus its first three characters. OK rebuilds that name-to-checked map
' from the same checkboxes, writes it into the visible column and saves the file. Select all,
' clear, default and group box double-clicks only change checkboxes on screen until OK is pressed.
Imports System.Threading
Imports System.CodeDom
Imports Microsoft.VisualBasic
Imports System
Imports System.IO
Imports System.Data.OleDb
Imports System.Data

Public Class frmGaugeSelect
    ''' <summary>
    ''' Form-level loop variables shared by cmdOK_Click, makeSelection and setToDefault; because
    ''' ctl2 is typed CheckBox, every control inside a group box must be a CheckBox or those loops
    ''' throw an InvalidCastException.
    ''' </summary>
    Private ctl As Control
    Private ctl2 As CheckBox
    ''' <summary>
    ''' Keys are checkbox names without their three-character prefix, so chkRPM becomes RPM; values
    ''' are checked states, and gaugeNames maps the same keys to localized captions.
    ''' </summary>
    Private chkNames As Scripting.Dictionary
    Private gaugeNames As Scripting.Dictionary

#Region "GaugeRoutines"
    Private Sub frmGaugeSelect_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' setToDefault runs first so the captions it derives are then replaced by the language
        ' table, but only for the controls listed below.
        setToDefault()
        disableGauge()
        GroupBox1.Text = LangBufferHash.Item("frmGaugeSelect_GroupBox1")
        GroupBox2.Text = LangBufferHash.Item("frmGaugeSelect_GroupBox2")

        chkmainsFrequency.Text = LangBufferHash.Item("frmGaugeSelect_chkmainsFrequency")

        chkNWVPRS.Text = LangBufferHash.Item("frmGaugeSelect_chkNWVPRS")
        chkNWVPST.Text = LangBufferHash.Item("frmGaugeSelect_chkNWVPST")
        chkNWVPTR.Text = LangBufferHash.Item("frmGaugeSelect_chkNWVPTR")
        chkNWVPR.Text = LangBufferHash.Item("frmGaugeSelect_chkNWVPR")
        chkNWVPS.Text = LangBufferHash.Item("frmGaugeSelect_chkNWVPS")
        chkNWVPT.Text = LangBufferHash.Item("frmGaugeSelect_chkNWVPT")
        chkGCPW.Text = LangBufferHash.Item("frmGaugeSelect_chkGCPW")
        chkGVPUV.Text = LangBufferHash.Item("frmGaugeSelect_chkGVPUV")
        chkGCPU.Text = LangBufferHash.Item("frmGaugeSelect_chkGCPU")
        chkGCPV.Text = LangBufferHash.Item("frmGaugeSelect_chkGCPV")
        chkGVPVW.Text = LangBufferHash.Item("frmGaugeSelect_chkGVPVW")
        chkGVPWU.Text = LangBufferHash.Item("frmGaugeSelect_chkGVPWU")
        chkGF.Text = LangBufferHash.Item("frmGaugeSelect_chkGF")
        chkGKW.Text = LangBufferHash.Item("frmGaugeSelect_chkGKW")
        chkGTCP.Text = LangBufferHash.Item("frmGaugeSelect_chkGTCP")
        chkGVPU.Text = LangBufferHash.Item("frmGaugeSelect_chkGVPU")
        chkGVPV.Text = LangBufferHash.Item("frmGaugeSelect_chkGVPV")
        chkGVPW.Text = LangBufferHash.Item("frmGaugeSelect_chkGVPW")
        GroupBox3.Text = LangBufferHash.Item("frmGaugeSelect_GroupBox3")
        chkRPM.Text = LangBufferHash.Item("frmGaugeSelect_chkRPM")
        chkEartCurrent.Text = LangBufferHash.Item("frmGaugeSelect_chkEartCurrent")
        chkCanOpyTemp.Text = LangBufferHash.Item("frmGaugeSelect_chkCanOpyTemp")
        chkOT.Text = LangBufferHash.Item("frmGaugeSelect_chkOT")
        chkFL.Text = LangBufferHash.Item("frmGaugeSelect_chkFL")
        chkOP.Text = LangBufferHash.Item("frmGaugeSelect_chkOP")
        chkAV.Text = LangBufferHash.Item("frmGaugeSelect_chkAV")
        chkWT.Text = LangBufferHash.Item("frmGaugeSelect_chkWT")
        cmdOK.Text = LangBufferHash.Item("frmGaugeSelect_cmdOK")
        cmdCancel.Text = LangBufferHash.Item("frmGaugeSelect_cmdCancel")
        cmdClear.Text = LangBufferHash.Item("frmGaugeSelect_cmdClear")
        cmdSelectAll.Text = LangBufferHash.Item("frmGaugeSelect_cmdSelectAll")
        cmdDefault.Text = LangBufferHash.Item("frmGaugeSelect_cmdDefault")
        
        Me.Text = LangBufferHash.Item("frmGaugeSelect_frmGaugeSelect")

End Sub


    Private Sub disableGauge()
        ' Hiding only sets Visible, so these checkboxes are still read and saved by OK and still
        ' changed by select all and clear.
        If chooseDevice <> "545" Then
            chkappPower1.Visible = False
            chkappPower2.Visible = False
            chkappPower3.Visible = False
            chkreacPower1.Visible = False
            chkreacPower2.Visible = False
            chkreacPower3.Visible = False
            chkCanOpyTemp.Visible = False
        End If
    End Sub


    Private Sub enableButtons()
        cmdCancel.Enabled = True
        cmdClear.Enabled = True
        cmdDefault.Enabled = True
        cmdOK.Enabled = True
        cmdSelectAll.Enabled = True
    End Sub

    ''' <summary>
    ''' Keeps the buttons off while cmdOK_Click reads and writes the file; enableButtons turns them
    ''' back on after the write.
    ''' </summary>
    Private Sub disableButtons()
        cmdCancel.Enabled = False
        cmdClear.Enabled = False
        cmdDefault.Enabled = False
        cmdOK.Enabled = False
        cmdSelectAll.Enabled = False
    End Sub


    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim readingDataSet As New DataSet()
        Dim chkName As Object
        chkNames = New Scripting.Dictionary
        Dim retryCount As Integer
        ' With no file present, OK does nothing and shows no message.
        If File.Exists(Application.StartupPath & Chr(92) & "J33Y01A.xml") Then
            retryCount = 0
doItAgain:
            disableButtons()
            ' If the file is gone after the read, the code waits 100 ms and jumps back, at most
            ' five more times: retryCount 1 to 5 loops, 6 falls through.
            readingDataSet.ReadXml(Application.StartupPath & Chr(92) & "J33Y01A.xml")
            '//check if file exists
            If (File.Exists(Application.StartupPath & Chr(92) & "J33Y01A.xml")) Then

            Else
                System.Threading.Thread.Sleep(100)
                retryCount = retryCount + 1
                If retryCount <= 5 Then GoTo doItAgain
            End If

            ' Only the first table is used, and the filter 1=1 matches every row.
            Dim DT = readingDataSet.Tables(0)
            Dim sql as string = "1=1"
            Dim DR = DT.Select(sql)
            If DR.Length >= 1 Then
                Dim dbRow As DataRow
                '//assign selection to hash
                For Each ctl In Me.Controls
                    chkName = ctl.Name
                    If ctl.GetType.ToString = "System.Windows.Forms.GroupBox" Then
                        For Each ctl2 In ctl.Controls
                            chkName = ctl2.Name
                            chkName = chkName.Substring(3)
                            ' Scripting.Dictionary.Add throws if two checkboxes share the same
                            ' key.
                            chkNames.Add(chkName, ctl2.Checked)
                        Next
                    End If
                Next

                '//assign selection to XML
                For Each dbRow In DR
                    ' Each row takes the checked state of the checkbox whose key equals its name.
                    dbRow("visible") = chkNames.Item(dbRow("name"))
                Next
                readingDataSet.AcceptChanges()
                ' The file is overwritten in place with the updated visible column.
                readingDataSet.WriteXml(Application.StartupPath & Chr(92) & "J33Y01A.xml")
            End If
            readingDataSet.Clear()
            readingDataSet = Nothing
            enableButtons()
            ' The confirmation is shown even when the file had no rows to update.
            MsgBox(LocRM.GetString("strListUpdated"), MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub cmdSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectAll.Click
        makeSelection(True)
    End Sub

    Private Sub cmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear.Click
        makeSelection(False)
    End Sub

    Private Sub cmdDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDefault.Click
        setToDefault()
    End Sub


    Private Sub cmdSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Applies one state to every checkbox in every group box, hidden ones included.
    ''' </summary>
    Private Sub makeSelection(ByVal stateChecked As Boolean)

        For Each ctl In Me.Controls
            If ctl.GetType.ToString = "System.Windows.Forms.GroupBox" Then
                For Each ctl2 In ctl.Controls
                    ctl2.Checked = stateChecked
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Restores the checkboxes to the states last saved in the file, discarding unsaved changes,
    ''' and recomputes captions from the language column.
    ''' </summary>
    Private Sub setToDefault()
        Dim j As String
        Dim readingDataSet As New DataSet()
        Dim retryCount As Integer
        Dim sqlString As String = ""

        If File.Exists(Application.StartupPath & Chr(92) & "J33Y01A.xml") Then
            chkNames = New Scripting.Dictionary
            gaugeNames = New Scripting.Dictionary
            retryCount = 0
tryAgain:
            readingDataSet.ReadXml(Application.StartupPath & Chr(92) & "J33Y01A.xml")
            '//check if file exists
            If (File.Exists(Application.StartupPath & Chr(92) & "J33Y01A.xml")) Then

            Else
                System.Threading.Thread.Sleep(100)
                retryCount = retryCount + 1
                If retryCount <= 5 Then GoTo tryAgain
            End If
            Dim DT = readingDataSet.Tables(0)
            Dim sql as string = "1=1"
            Dim DR = DT.Select(sql)
            '//check if data exists
            Try
                ' With no rows, the sub leaves before touching any checkbox, so no state or
                ' caption changes.
                If DR.Length < 1 Then Exit Sub
                For Each dbRow In DR
                    chkNames.Add(dbRow("name"), dbRow("visible"))
                    ' The caption column is picked by appending reg_language to "text", so each
                    ' language needs its own column.
                    gaugeNames.Add(dbRow("name"), dbRow("text" & reg_language))
                Next
                sqlString = "2222"

            Catch ex As Exception
                ' Any failure here, such as a duplicate row name rejected by Add or a missing
                ' column, is rethrown as a plain Exception carrying the original's full text.
                Throw New Exception(ex.ToString)
            End Try
            Dim i As String = ""
            j = ""

            For Each ctl In Me.Controls
                If ctl.GetType.ToString = "System.Windows.Forms.GroupBox" Then
                    For Each ctl2 In ctl.Controls
                        i = ctl2.Name.ToString
                        i = i.Substring(3)
                        ' Every checkbox needs a matching row; its visible value becomes the
                        ' checked state.
                        ctl2.Checked = chkNames.Item(i)
                        ' Source words are removed wherever they appear, then the text is trimmed
                        ' and its first letter uppercased: "Genset frequency" becomes "frequency",
                        ' then "Frequency". A caption left empty makes Substring(0, 1) throw.
                        j = Replace(gaugeNames.Item(i), "Mains", "")
                        j = Replace(j, "Genset", "")
                        j = Replace(j, "Sebeke", "")
                        j = Replace(j, "Jen.", "").Trim
                        j = UCase(j.Substring(0, 1)) & j.Substring(1)
                        ctl2.Text = j

                    Next
                End If
            Next
            ' Both maps are dropped here; cmdOK_Click builds its own fresh map.
            chkNames = Nothing
            gaugeNames = Nothing
            readingDataSet.Clear()
            readingDataSet = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Double-clicking a group box inverts each checkbox in it.
    ''' </summary>
    Private Sub GroupBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupBox1.DoubleClick
        For Each rdoButton As CheckBox In GroupBox1.Controls
            rdoButton.Checked = Not rdoButton.Checked
        Next
    End Sub

    ''' <summary>
    ''' Same inversion for the third group box.
    ''' </summary>
    Private Sub GroupBox3_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupBox3.DoubleClick
        For Each rdoButton As CheckBox In GroupBox3.Controls
            rdoButton.Checked = Not rdoButton.Checked
        Next
    End Sub

    ''' <summary>
    ''' Same inversion for the second group box.
    ''' </summary>
    Private Sub GroupBox2_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupBox2.DoubleClick
        For Each rdoButton As CheckBox In GroupBox2.Controls
            rdoButton.Checked = Not rdoButton.Checked
        Next
    End Sub
#End Region
End Class
