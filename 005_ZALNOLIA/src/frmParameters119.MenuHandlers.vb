' Handles the parameter form's menu commands: reading parameters from the connected device,
' loading them from a .prm file, sending them to the controller, flagging them for saving to a
' file, and reading the event log. The handlers share form-level flags (downloaded, downloadFlag,
' DownloadFail, parameterHoursModified, parameterModified and the save flags) with the main form's
' download and save routines, and enable or disable menu items to match. Sending to the device
' needs downloaded to be True first. valueChanged records user edits in the same flags.
Imports System.Data
Imports Microsoft.Office.Interop
Imports ADODB
Imports VB = Microsoft.VisualBasic
Imports TextBoxValidate


Partial Public Class frmParameters119
    Inherits System.Windows.Forms.Form

    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents dlgOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl

    ''' <summary>
    ''' Clears all six tab pages, shows a progress picture and has the main form download
    ''' parameters. Controls are rebuilt and saving re-enabled only when the device is connected and
    ''' downloadFlag is still False after downloadParam. Without a connection the form reports it
    ''' and closes.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem2.Click
        DownloadFail = False
        downloadFlag = False
        miSavingToDevice.Enabled = False
        TabControl1.SelectedTab = TabControl1.TabPages(0)
        MenuItem2.Enabled = False
        ' TabControl1 must have at least six pages, or TabPages(5) throws.
        clearTabPage(TabControl1.TabPages(0))
        clearTabPage(TabControl1.TabPages(1))
        clearTabPage(TabControl1.TabPages(2))
        clearTabPage(TabControl1.TabPages(3))
        clearTabPage(TabControl1.TabPages(4))
        clearTabPage(TabControl1.TabPages(5))
        TabControl1.SelectedTab = TabControl1.TabPages(0)
        ' A new PictureBox is placed on the first page at fixed coordinates (Left 221, Top 319) on
        ' each click.
        picProgress = New PictureBox()
        picProgress.Top = 319
        picProgress.Left = 221
        TabControl1.TabPages(0).Controls.Add(picProgress)
        picProgress.Visible = True
        mainForm.downloadParam()
        MenuItem2.Enabled = False
        parameterHoursModified = False
        MenuItem5.Enabled = True
        MenuItem6.Enabled = True
        MenuItem2.Enabled = False
        checkPassword()
        frmMain.btnWritetoDevice.Text = LangugaeManagment.LangBufferHash("MenuItem2_Click_W2D_0") & vbNewLine
        frmMain.btnWritetoDevice.Text &= LangugaeManagment.LangBufferHash("MenuItem2_Click_W2D_1") & vbNewLine
        frmMain.btnWritetoDevice.Text &= LangugaeManagment.LangBufferHash("MenuItem2_Click_W2D_2")

        If isDeviceConnected Then
            If downloadFlag = False Then
                MenuItem2.Enabled = True
                initComponents()
                miSavingToDevice.Enabled = True
            End If
        Else
            MenuItem2.Enabled = False
            MsgBox(LocRM.GetString("errNotConnected"), MsgBoxStyle.Exclamation)
            Me.Close()
        End If

    End Sub
    ''' <summary>
    ''' Serves both MenuItem3 and miLoadingFromDevice. If the dialog is cancelled, FileName stays
    ''' empty and the handler exits with sending disabled and downloaded False.
    ''' </summary>
    Private Sub MenuItem3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem3.Click, miLoadingFromDevice.Click
        Try
            parameterHoursModified = False
            MenuItem5.Enabled = False
            downloaded = False
            Dim parameterFileTOUploadName As String = ""
            Dim paramSplit() As String
            miSavingToDevice.Enabled = False
            dlgOpen.Filter = "PRM " + LocRM.GetString("strFiles") + "(*.prm)|*.prm"
            dlgOpen.FileName = ""
            dlgOpen.ShowDialog()
            parameterFileTOUploadName = dlgOpen.FileName
            If parameterFileTOUploadName = "" Then Exit Sub
            Dim buf As Byte() = My.Computer.FileSystem.ReadAllBytes(parameterFileTOUploadName)
            Dim ctr As Short
            ' Models 527, 537, 547, 557 and 543k use eepromBuf527 and its formatter; every other
            ' model uses eepromBuf.
            If chooseDevice <> "527" And chooseDevice <> "537" And chooseDevice <> "547" And chooseDevice <> "557" And chooseDevice <> "543k" Then
                ' Copies UBound+1 bytes. A file shorter than the buffer throws, and the Catch
                ' reports it as a file read failure.
                For ctr = 0 To UBound(eepromBuf)
                    eepromBuf(ctr) = buf(ctr)
                Next
                formatEEPROMMessage()
            Else
                For ctr = 0 To UBound(eepromBuf527)
                    eepromBuf527(ctr) = buf(ctr)
                Next
                formatEEPROMMessage527()
            End If


            ' Keeps the text after the last backslash. For example, "C:\p\a.prm" gives "a.prm",
            ' which is shown in quotes on the main form's button.
            paramSplit = parameterFileTOUploadName.Split("\")
            frmMain.btnWritetoDevice.Text = LangugaeManagment.LangBufferHash("MenuItem3_Click_W2D_0") & vbNewLine
            frmMain.btnWritetoDevice.Text += "'" & paramSplit(paramSplit.Length - 1) & "'" & vbNewLine
            frmMain.btnWritetoDevice.Text &= LangugaeManagment.LangBufferHash("MenuItem3_Click_W2D_1")
            checkPassword()
            If isDeviceConnected Then
                MenuItem5.Enabled = True
            Else
                MenuItem5.Enabled = False
            End If
            miSavingToDevice.Enabled = True
            MenuItem6.Enabled = True
            getParameters()
            initComponents()
            ' Set last, so downloaded becomes True only if every earlier step succeeded.
            downloaded = True

        Catch ex As Exception
            MsgBox(LangugaeManagment.LangBufferHash("paramReadFailFile"))
        End Try
    End Sub

    ''' <summary>
    ''' Sends to the controller only when downloaded is True, which the file load and event-log read
    ''' in this file set. Otherwise it only shows a message.
    ''' </summary>
    Private Sub MenuItem5_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem5.Click, miSavingToDevice.Click
        parameterHoursModified = True
        modemAcildi = True
        If downloaded = True Then
            restoreParameters()
            DownloadFail = False
            mainForm.saveParametersToController()
        Else
            MsgBox(LangugaeManagment.LangBufferHash("nothingToDownload"))
        End If
    End Sub
    ''' <summary>
    ''' Writes nothing itself. It sets saveParametersToFile and clears the other two save flags
    ''' before closing. The form closes even if restoreParameters throws.
    ''' </summary>
    Private Sub MenuItem6_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem6.Click
        Try
            parameterHoursModified = True
            restoreParameters()
            saveParametersToDevice = False
            saveParametersToFile = True
            saveAsParametersToFile = False
            Me.Close()
        Catch ex As Exception
            MsgBox(LangugaeManagment.LangBufferHash("paramWriteFailFile"))
            Me.Close()
        End Try
    End Sub

    Private Sub MenuItem8_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem8.Click
        Me.Close()
    End Sub

    Private Sub MenuItem17_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem17.Click
        frmLogo.ShowDialog(Me)
    End Sub
    Private Sub TabPage1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TabPage1.Click

    End Sub

    Private Sub mItemEventLog_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mItemEventLog.Click
        ' Disabled while the event log is created and downloaded, then enabled again.
        mItemEventLog.Enabled = False
        createEventLogDataTable()
        mainForm.downloadParametersForEventLOG()
        parameterHoursModified = False
        MenuItem5.Enabled = True
        MenuItem6.Enabled = True
        checkPassword()
        downloaded = True
        mItemEventLog.Enabled = True
    End Sub
    ''' <summary>
    ''' Used as a change handler. Blank text becomes 0. Any edit sets parameterModified, and only
    ''' the control named nbrUpDownpgm1 also sets parameterHoursModified.
    ''' </summary>
    Private Sub valueChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim tst As New NumericUpDown
        If sender.Text = "" Then
            sender.Text = 0
        End If
        Try
            parameterModified = True
            If sender.Name = "nbrUpDownpgm1" Then
                parameterHoursModified = True
            End If
        Catch ex As Exception
        End Try
    End Sub

End Class
