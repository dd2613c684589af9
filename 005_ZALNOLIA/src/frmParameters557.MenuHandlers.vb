' Menu handlers for the parameter form that read parameters from the connected controller, load
' them from a .prm file, write them back to the controller, or mark them for saving to a file. The
' shared flags downloaded, downloadFlag, isDeviceConnected, parameterHoursModified and
' DownloadFail decide which menu items are enabled after each action. Loading from a file fills an
' EEPROM buffer, formats it, then runs getParameters before initComponents. Both save paths call
' restoreParameters first, then either hand off to mainForm.saveParametersToController or set the
' file-save flags and close the form.
Imports System.IO
Partial Public Class frmParameters557
    Inherits System.Windows.Forms.Form

    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem

    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        ' ===========================================================
        ' close mnuReport set -> (index=9)
        ' ===========================================================
        Me.Close()
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        ' ===========================================================
        ' Input Params -> (index=2)
        ' ===========================================================
        DownloadFail = False
        miSavingToDevice.Enabled = False ' 03.11.2011

        TabControl1.SelectedTab = TabControl1.TabPages.Item(0)

        ' controller ile haberleşmeyi sağla
        MenuItem2.Enabled = False
        ' All seven tab pages (0 to 6) are cleared before the download, so no values from an
        ' earlier read stay on screen.
        clearTabPage(TabControl1.TabPages(0))
        clearTabPage(TabControl1.TabPages(1))
        clearTabPage(TabControl1.TabPages(2))
        clearTabPage(TabControl1.TabPages(3))
        clearTabPage(TabControl1.TabPages(4))
        clearTabPage(TabControl1.TabPages(5))

        TabControl1.SelectedTab = TabControl1.TabPages.Item(0)
        clearTabPage(TabControl1.TabPages(6))
        ' A new progress picture and percentage label are placed on page 0 at a fixed position
        ' before mainForm.downloadParam runs.
        picProgress = New PictureBox()
        picProgress.Top = 319
        picProgress.Left = 221

        TabControl1.TabPages.Item(0).Controls.Add(picProgress)
        picProgress.Visible = True

        lblPercentage = New Label()
        TabControl1.TabPages.Item(0).Controls.Add(lblPercentage)
        lblPercentage.Visible = True

        mainForm.downloadParam()
        MenuItem2.Enabled = False
        parameterHoursModified = False
        MenuItem5.Enabled = True
        MenuItem6.Enabled = True
        MenuItem2.Enabled = False
        checkPassword()
        ' The button caption is built from three language-table entries joined by line breaks.
        frmMain.btnWritetoDevice.Text = LangugaeManagment.LangBufferHash.Item("MenuItem2_Click_W2D_0") & vbCrLf '11-03-2015

        frmMain.btnWritetoDevice.Text = frmMain.btnWritetoDevice.Text & LangugaeManagment.LangBufferHash.Item("MenuItem2_Click_W2D_1") & vbCrLf '11-03-2015
        frmMain.btnWritetoDevice.Text = frmMain.btnWritetoDevice.Text & LangugaeManagment.LangBufferHash.Item("MenuItem2_Click_W2D_2")
        ' Saving and reading are enabled again only if the device is still connected and
        ' downloadFlag is False; a lost connection shows the not-connected message and closes the
        ' form.
        If isDeviceConnected Then
            If Not downloadFlag Then
                miSavingToDevice.Enabled = True ' 03.11.2011
                MenuItem2.Enabled = True ' 03.11.2011

                initComponents()

            End If
        Else
            MsgBox(LangugaeManagment.LangBufferHash.Item("errNotConnected"), MsgBoxStyle.Exclamation)
            Me.Close()

        End If
    End Sub

    ''' <summary>
    ''' Serves both MenuItem3 and MenuItem17.
    ''' </summary>
    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click, MenuItem17.Click
        ' ===========================================================
        ' PRM Files -> (index=3)
        ' ===========================================================
        Dim j As Short
        Dim fn As String
        Dim x() As String
        Dim data() As Byte
        Try
            parameterHoursModified = False

            downloaded = False
            fn = ""
            miSavingToDevice.Enabled = False
            MenuItem5.Enabled = False
            dlgOpen.Filter = "PRM " & LangugaeManagment.LangBufferHash.Item("strFiles") & "(*.prm)|*.prm" '11-03-2015
            dlgOpen.FileName = ""
            dlgOpen.ShowDialog()
            fn = dlgOpen.FileName
            ' A cancelled dialog leaves FileName empty, so the handler exits with downloaded False
            ' and saving disabled.
            If fn = "" Then Exit Sub
            data = My.Computer.FileSystem.ReadAllBytes(fn)
            ' Device types 527, 537, 547, 557 and 543k use eepromBuf527 and its formatter; all
            ' others use eepromBuf. Bytes are copied from the start of the file up to the buffer's
            ' upper bound; a shorter file throws inside the loop, and the catch shows
            ' paramReadFailFile with downloaded still False.
            If chooseDevice <> "527" And chooseDevice <> "537" And chooseDevice <> "547" And chooseDevice <> "557" And chooseDevice <> "543k" Then
                For j = 0 To UBound(eepromBuf)
                    eepromBuf(j) = data(j)
                Next
                formatEEPROMMessage()
                '041211
            Else
                For j = 0 To UBound(eepromBuf527)
                    eepromBuf527(j) = data(j)
                Next
                formatEEPROMMessage527()
            End If
            ' The last part after splitting on backslash is the file name, e.g. "C:\data\gen.prm"
            ' gives "gen.prm", which is shown in quotes on the button.
            x = fn.Split("\")
            frmMain.btnWritetoDevice.Text = LangugaeManagment.LangBufferHash.Item("MenuItem3_Click_W2D_0") & vbCrLf '11-03-2015
            frmMain.btnWritetoDevice.Text = frmMain.btnWritetoDevice.Text & "'" & x(x.Length - 1) & "'" & vbCrLf
            frmMain.btnWritetoDevice.Text = frmMain.btnWritetoDevice.Text & LangugaeManagment.LangBufferHash.Item("MenuItem3_Click_W2D_1") '11-03-2015
            checkPassword()
            If isDeviceConnected Then
                MenuItem5.Enabled = True
            Else
                MenuItem5.Enabled = False
            End If
            MenuItem6.Enabled = True
            If Not downloadFlag Then
                miSavingToDevice.Enabled = True ' 03.11.2011
            End If
            getParameters() ' must be before intComponents
            initComponents()
            ' downloaded is set only after every step above succeeds, so MenuItem5 writes to the
            ' controller only after a complete file load.
            downloaded = True
        Catch ex As Exception
            MsgBox(LangugaeManagment.LangBufferHash.Item("paramReadFailFile")) '11-03-2015
        End Try
    End Sub

    ''' <summary>
    ''' Serves both MenuItem5 and miSavingToDevice; when downloaded is False, only the
    ''' nothingToDownload message is shown.
    ''' </summary>
    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click, miSavingToDevice.Click
        ' ===========================================================
        ' Saving Parameters -> (index=5)
        ' ===========================================================
        modemAcildi = True
        parameterHoursModified = True

        If downloaded Then
            ' restoreParameters runs before the controller save, so the values sent include the
            ' form's current edits.
            restoreParameters()
            DownloadFail = False '06-06-2013
            mainForm.saveParametersToController()
        Else
            MsgBox(LangugaeManagment.LangBufferHash.Item("nothingToDownload"))
        End If

    End Sub

    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        ' ===========================================================
        ' Saving Parameters to file -> (index=6)
        ' ===========================================================

        Try
            ' No file is written here; the handler only sets the flags to file save, not device or
            ' save-as, and closes. An error from restoreParameters shows paramWriteFailFile and
            ' still closes the form.
            parameterHoursModified = True
            restoreParameters()

            saveParametersToDevice = False
            saveParametersToFile = True
            saveAsParametersToFile = False
            Me.Close()

        Catch ex As Exception
            MsgBox(LangugaeManagment.LangBufferHash.Item("paramWriteFailFile"))
            Me.Close()
        End Try
    End Sub

    Private Sub MenuItem18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem18.Click
        ' ===========================================================
        ' About -> (index=15)
        ' ===========================================================

        frmLogo.ShowDialog(Me)
    End Sub

    Private Sub TabPage1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabPage1.Click

    End Sub


End Class
