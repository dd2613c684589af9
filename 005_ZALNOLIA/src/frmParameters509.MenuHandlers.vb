' Handles the parameter form's menus: closing the form, reading parameters from the connected
' device, loading them from a .prm file, writing them to the device or a file, and fetching
' event-log data. The handlers share form-level flags (downloaded, parameterHoursModified,
' DownloadFail, downloadFlag) and the Enabled state of the menu items, and these decide what can
' run next. Writing to the device only proceeds once a device read or file load has set
' downloaded. restoreParameters runs before either kind of save. writeLng waits for
' mainForm.serialLocked to clear and holds it while it sends.
Imports System.Text
Imports System.Xml.XPath
Imports System.Threading
Partial Public Class frmParameters509
    Inherits System.Windows.Forms.Form

    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents dlgOpen As System.Windows.Forms.OpenFileDialog

    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Reads parameters from the device. It disables the read and save menus, clears tab pages 0 to
    ''' 6 and adds a progress picture to the first page before calling mainForm.downloadParam. If
    ''' the device is connected and downloadFlag is still False afterwards, read and save are
    ''' re-enabled and initComponents runs. If downloadFlag was set, the handler exits with read
    ''' still disabled. If the device is not connected, an error is shown and the form closes.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        DownloadFail = False
        ' Cleared before the read: the write's last read-back leaves it set.
        downloadFlag = False
        miSavingToDevice.Enabled = False
        TabControl1.SelectedTab = TabControl1.TabPages(0)
        MenuItem2.Enabled = False

        clearTabPage(TabControl1.TabPages(0))
        clearTabPage(TabControl1.TabPages(1))
        clearTabPage(TabControl1.TabPages(2))
        clearTabPage(TabControl1.TabPages(3))
        clearTabPage(TabControl1.TabPages(4))
        clearTabPage(TabControl1.TabPages(5))
        clearTabPage(TabControl1.TabPages(6))
        TabControl1.SelectedTab = TabControl1.TabPages(0)

        ' A new PictureBox is placed at a fixed position on the first tab page: left 221, top 319.
        picProgress = New PictureBox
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
        ' The button text is three language strings joined by Chr(13) & Chr(10), so it shows as
        ' three lines.
        frmMain.btnWritetoDevice.Text = LangBufferHash("MenuItem2_Click_W2D_0") & Chr(13) & Chr(10)
        frmMain.btnWritetoDevice.Text += LangBufferHash("MenuItem2_Click_W2D_1") & Chr(13) & Chr(10)
        frmMain.btnWritetoDevice.Text += LangBufferHash("MenuItem2_Click_W2D_2")

        If isDeviceConnected Then

            If downloadFlag Then Exit Sub

            MenuItem2.Enabled = True
            miSavingToDevice.Enabled = True
            initComponents()

        Else
            MenuItem2.Enabled = False
            MsgBox(LangBufferHash("errNotConnected"), MsgBoxStyle.Exclamation)
            Me.Close()
        End If


    End Sub


    ''' <summary>
    ''' Handles both MenuItem3 and MenuItem14. The save flags and downloaded are saved and then
    ''' cleared, so nothing can be written while the file is loading.
    ''' </summary>
    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click, MenuItem14.Click

        Try


            Dim prevSaving As Boolean = miSavingToDevice.Enabled, prev5 As Boolean = MenuItem5.Enabled, prevDownloaded As Boolean = downloaded
            miSavingToDevice.Enabled = False
            MenuItem5.Enabled = False
            parameterHoursModified = False
            downloaded = False

            Dim prmFileName As String = ""

            dlgOpen.Filter = "PRM " & LangBufferHash("strFiles") & "(*.prm)|*.prm"
            dlgOpen.FileName = ""
            dlgOpen.ShowDialog()

            prmFileName = dlgOpen.FileName

            ' A cancelled dialog leaves FileName empty. The handler then puts the flags above
            ' back and stops.
            If (prmFileName = "") Then
                miSavingToDevice.Enabled = prevSaving : MenuItem5.Enabled = prev5 : downloaded = prevDownloaded
                Exit Sub
            End If

            ' The whole file is read and copied byte by byte up to the buffer's upper bound. A
            ' file shorter than the buffer makes fileData(c) throw, and the Catch then shows
            ' paramReadFailFile.
            Dim fileData() As Byte = My.Computer.FileSystem.ReadAllBytes(prmFileName)

            ' Only the five codes 527, 537, 547, 557 and 543k use eepromBuf527 and
            ' formatEEPROMMessage527. Any other chooseDevice uses eepromBuf.
            If chooseDevice <> "527" And chooseDevice <> "537" And chooseDevice <> "547" _
            And chooseDevice <> "557" And chooseDevice <> "543k" Then


                Dim c As Int16

                For c = 0 To UBound(eepromBuf)
                    eepromBuf(c) = fileData(c)
                Next

                formatEEPROMMessage()

            Else
                Dim c As Int16

                For c = 0 To UBound(eepromBuf527)
                    eepromBuf527(c) = fileData(c)
                Next

                formatEEPROMMessage527()

            End If
            Dim strArray() As String


            ' Splitting on backslash leaves the bare file name as the last element. For example, a
            ' path ending in \cfg\a.prm puts 'a.prm' on the button's second line.
            strArray = prmFileName.Split("\")

            frmMain.btnWritetoDevice.Text = LangBufferHash("MenuItem3_Click_W2D_0") & Chr(13) & Chr(10)
            frmMain.btnWritetoDevice.Text += "'" & strArray(strArray.Length - 1) & "'" & Chr(13) & Chr(10)
            frmMain.btnWritetoDevice.Text += LangBufferHash("MenuItem3_Click_W2D_1")

            checkPassword()

            If isDeviceConnected = True Then
                MenuItem5.Enabled = True
                miSavingToDevice.Enabled = True
            Else
                MenuItem5.Enabled = False
                miSavingToDevice.Enabled = False
            End If


            MenuItem6.Enabled = True
            getParameters()
            initComponents()
            ' This is set again after initComponents, so saving to the device always ends up
            ' matching the connection state. Setting downloaded to True then permits
            ' MenuItem5_Click to write.
            miSavingToDevice.Enabled = isDeviceConnected
            downloaded = True


        Catch ex As Exception
            MsgBox(LangBufferHash("paramReadFailFile"))

            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Shared by MenuItem5 and miSavingToDevice. Nothing is sent unless downloaded is True.
    ''' restoreParameters runs first, then DownloadFail is cleared before
    ''' mainForm.saveParametersToController.
    ''' </summary>
    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click, miSavingToDevice.Click
        modemAcildi = True
        parameterHoursModified = True
        If downloaded = True Then
            restoreParameters()
            DownloadFail = False
            mainForm.saveParametersToController()
        Else
            MsgBox(LangBufferHash("nothingToDownload"))
        End If
    End Sub

    ''' <summary>
    ''' No file is written here. The three save flags are set so that only saveParametersToFile is
    ''' True, and then the form closes.
    ''' </summary>
    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        Try
            parameterHoursModified = True
            restoreParameters()

            saveParametersToDevice = False
            saveParametersToFile = True
            saveAsParametersToFile = False

            Me.Close()

        Catch ex As Exception
            MsgBox(LangBufferHash("paramWriteFailFile"))
            Me.Close()
            Exit Sub
        End Try

    End Sub

    Private Sub MenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem15.Click
        frmLogo.ShowDialog(Me)
    End Sub

    Private Sub MenuItem18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        writeLng()
    End Sub
    ''' <summary>
    ''' Sends one message: lngSta is 1 and the loop runs only for liJ = 1.
    ''' </summary>
    Sub writeLng()
        mainForm.lngSta = 1

        ' This busy-waits in 100 ms steps until the serial port is free, then claims it. The flag
        ' is cleared in the Finally block at the end of this method.
        Do While mainForm.serialLocked = True
            Thread.Sleep(100)
        Loop
        mainForm.serialLocked = True
        Try

        Dim liI As Integer
        Dim liJ As Integer

        For liJ = 1 To 1
            ' With liJ = 1 this gives 22*1*4 + 0 + 22 - 10 = 100.
            mainForm.lngPartNo = 22 * liJ * 4 + &H0 + 22 - 10
            Dim bdat() As Byte
            bdat = System.Text.Encoding.ASCII.GetBytes("test test test")
            ' Zeroing 32 bytes pads the text. The 14-byte ASCII string fills indices 0 to 13, so
            ' indices 14 to 31 go out as 0. tempLngBuff needs at least 32 elements.
            For liI = 0 To 31 Step 1
                mainForm.tempLngBuff(liI) = 0
            Next

            For liI = 0 To bdat.Length - 1
                mainForm.tempLngBuff(liI) = CByte(bdat(liI))
            Next

            mainForm.SendMessageLng(mainForm.lngSta)
        Next liJ
        Finally
            mainForm.serialLocked = False
        End Try
    End Sub

    ''' <summary>
    ''' The item is disabled while the event log downloads and is re-enabled at the end. downloaded
    ''' becomes True whether or not the device is connected.
    ''' </summary>
    Private Sub miEventLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miEventLog.Click
        miEventLog.Enabled = False
        createEventLogDataTable()
        mainForm.downloadParametersForEventLOG()

        MenuItem2.Enabled = False
        parameterHoursModified = False
        MenuItem5.Enabled = True
        MenuItem6.Enabled = True

        checkPassword()

        If isDeviceConnected Then
            MenuItem2.Enabled = True
        Else
            MenuItem2.Enabled = False
            MsgBox(LangBufferHash("errNotConnected"), MsgBoxStyle.Exclamation)
        End If
        downloaded = True
        miEventLog.Enabled = True
    End Sub

    Private Sub TabPage1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabPage1.Click


    End Sub

    ''' <summary>
    ''' Does the same download as miEventLog_Click but leaves MenuItem2 alone and shows no
    ''' connection error.
    ''' </summary>
    Private Sub mItemEventLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mItemEventLog.Click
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


End Class
