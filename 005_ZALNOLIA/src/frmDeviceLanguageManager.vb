' Moves a 32768-byte language table between a connected device and .lng files, always as 512
' packets of 64 bytes. A download requests each packet by byte address through
' mainForm.SendDeviceLang and polls the isPackageRecieved flag of the shared
' LangugaeManagment.DeviceLangBuffer, retrying on timeout. An upload reads the device's last
' packet, loads a file into tmpDeviceLangBuffer, checks that both last packets match, copies the
' file packets into the shared buffer and sends them one by one. File loading also cuts the raw
' bytes into four column blocks. All transfers run on the UI thread, and the waits pump window
' messages so the stop button can set OperationCancel between attempts.
Imports Microsoft.Office.Interop
Imports System.IO
Imports TextBoxValidate


Public Class frmDeviceLanguageManager
    ''' <summary>
    ''' Set True only when DownloadFullData gets through all 512 packets, and set back to False by
    ''' failed transfers. btnSaveToFile_Click requires it, so a file can be saved only after a
    ''' complete download in this form.
    ''' </summary>
    Private DeviceLangPackDownloadState As Boolean = False
    ''' <summary>
    ''' Raised by the stop button and cleared at the start of each download or upload.
    ''' DownloadFullData and WriteLangDataToDevice test it before each send attempt, so a cancel
    ''' takes effect after the current wait of up to one second.
    ''' </summary>
    Public OperationCancel As Boolean = False
    ''' <summary>
    ''' Holds the packets loaded from a .lng file. They stay apart from the shared device buffer
    ''' until the upload has checked the file against the device's last packet.
    ''' </summary>
    Public tmpDeviceLangBuffer As New LangugaeManagment.DeviceLangDataConfiguration
    ''' <summary>
    ''' Busy-waits up to TimeOut milliseconds for the receive flag in the shared buffer. It returns
    ''' 1 as soon as the flag is set and -1 at the deadline. Callers clear the flag before sending;
    ''' without that, a stale True from an earlier reply would return 1 at once.
    ''' </summary>
    Private Function WaitWhileRecive(ByVal TimeOut As Short)
        Dim StartTime As DateTime = DateTime.Now
        Dim EndTime As DateTime = DateTime.Now.AddMilliseconds(TimeOut)
        Dim i As TimeSpan = (EndTime - StartTime).Duration()
        While DateTime.Now < EndTime
            If LangugaeManagment.DeviceLangBuffer.isPackageRecieved = True Then
                Return 1
            Else
                ' DoEvents lets queued window messages run during the wait, including a
                ' stop-button click that sets OperationCancel, and keeps the form repainting.
                System.Windows.Forms.Application.DoEvents()
            End If
        End While
        Return -1
    End Function
    ''' <summary>
    ''' With no connected device, every button is disabled and the form closes after the message.
    ''' With one, all buttons start enabled, including the stop button.
    ''' </summary>
    Private Sub frmDeviceLanguageManager_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoadFormStrings()
        If isDeviceConnected = True Then
            AllButtonsEnabled()
        Else
            AllButtonsDisabled()
            MessageBox.Show(LangugaeManagment.LangBufferHash.Item("frm_LangEdit_Connect"), LangugaeManagment.LangBufferHash.Item("frm_LangEdit_Rainbow"), MessageBoxButtons.OK)
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' The whole download runs synchronously, so the buttons are restored only after
    ''' DownloadFullData returns, whether it finished, failed or was cancelled. The download button
    ''' stays disabled meanwhile, so a click pumped during a wait cannot start a second run.
    ''' </summary>
    Private Sub btnDownloadAll_Click(sender As Object, e As EventArgs) Handles btnDownloadAll.Click
        UpdateStatusStripToRun()
        OperationCancel = False
        btnEmergencyStop.Enabled = True
        btnDownloadAll.Enabled = False
        DownloadFullData()
        btnEmergencyStop.Enabled = False
        btnDownloadAll.Enabled = True
    End Sub

    ''' <summary>
    ''' Procedure to write Device language data to file.
    ''' </summary>
    ''' <remarks>Start with dialog to save file...</remarks>
    Public Sub WriteDeviceLang2File()
        Try
            SaveFileDialog1.Filter = "Language Files(*.lng)|*.lng|All Files(*.*)|*.*"
            ' Cancelling the dialog leaves without creating or touching any file.
            If SaveFileDialog1.ShowDialog() <> DialogResult.OK Then
                Exit Sub
            End If

            Dim strFileName As String = SaveFileDialog1.FileName
            Dim fs As FileStream = New FileStream(strFileName, FileMode.Create)
            Dim _tmpReader As BinaryWriter = New BinaryWriter(fs)

            ' Write language data...
            For Each dataItem As LangugaeManagment.DeviceLangDataItem In LangugaeManagment.DeviceLangBuffer.DataPack
                ' Bodies are written in DataPack order, the same order in which OpenLngFile cuts a
                ' file back into 64-byte packets. So packet n lands at byte n*64 when each body is
                ' written as its 64 raw bytes.
                _tmpReader.Write(dataItem.Messagebody)
            Next
            Dim fInfo As New FileInfo(strFileName)
            _tmpReader.Close()


            ' fInfo.Length is first read here, after Close has flushed the writer, so it reports
            ' the size on disk.
            DebugScreen(LangugaeManagment.LangBufferHash.Item("frm_LangEdit_filelength") & fInfo.Length.ToString(), 15)
            DebugScreen(LangugaeManagment.LangBufferHash.Item("frm_LangEdit_SaveFileCompleted"), 15)

        Catch ex As Exception
            ' Any I/O failure, such as a locked or read-only target, lands here and is shown with
            ' the full exception text.
            MessageBox.Show(LangugaeManagment.LangBufferHash.Item("frm_LangEdit_SaveExc") & ex.ToString(), LangugaeManagment.LangBufferHash.Item("frm_LangEdit_Rainbow"), MessageBoxButtons.OK)
        End Try
    End Sub

    Private Sub btnOpenFromFile_Click(sender As Object, e As EventArgs) Handles btnOpenFromFile.Click
        OpenLngFile()
    End Sub
    ''' <summary>
    ''' Loads a .lng file into the shared RawData. When the file is exactly 32768 bytes long, it
    ''' also splits the data into packets in tmpDeviceLangBuffer, then rebuilds the column blocks
    ''' from RawData. It reports no result to the caller, which is what OpenLngFileF adds.
    ''' </summary>
    Public Sub OpenLngFile()
        Dim buff(32767) As Byte  ' The buffer to store the binary data of the file.
        Try
            OpenFileDialog1.Filter = "Language Files(*.lng)|*.lng|All Files(*.*)|*.*"
            If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then
                Exit Sub
            End If

            Dim strFileName As String = OpenFileDialog1.FileName
            Dim fs As FileStream = New FileStream(strFileName, FileMode.Open, FileAccess.Read)
            Dim _tmpReader As BinaryReader = New BinaryReader(fs)
            Dim fInfo As New FileInfo(strFileName)
            ' Read all the data into an array of bytes and save it in class object.
            If tmpDeviceLangBuffer.DataPack.Count <> 1 Then
                tmpDeviceLangBuffer.DataPack.Clear()
            End If

            ' ReadBytes returns fewer bytes for a shorter file, so RawData can be shorter than
            ' 32768. No more than 32768 bytes are ever read, so a longer file is cut off there.
            LangugaeManagment.DeviceLangBuffer.RawData = _tmpReader.ReadBytes(32768)
            _tmpReader.Close()

            ' Devide to data packet.
            If fInfo.Length = 32768 Then
                ' Packet i takes bytes i*64 to i*64+63. Packet 3, for example, gets bytes 192 to
                ' 255, and packet 511 ends on byte 32767, the last byte of the file.
                For i As Short = 0 To 511
                    Dim tmpLangItem As LangugaeManagment.DeviceLangDataItem = New LangugaeManagment.DeviceLangDataItem

                    For j As Short = 0 To 63
                        tmpLangItem.Messagebody(j) = LangugaeManagment.DeviceLangBuffer.RawData(i * 64 + j)
                    Next
                    tmpDeviceLangBuffer.DataPack.Add(tmpLangItem)
                Next

            End If

            ' The state is recorded on tmpDeviceLangBuffer only. The shared buffer's PackageState,
            ' which btnSaveToFile_Click checks, keeps its earlier value.
            tmpDeviceLangBuffer.PackageState = LangugaeManagment.DeviceLangRWState.FullRead

            ' The column blocks come from the shared RawData just read, not from the packets built
            ' above.
            DividelangColumnDatas()

            DebugScreen(LangugaeManagment.LangBufferHash.Item("frm_LangEdit_FileOpen") & fInfo.Length & LangugaeManagment.LangBufferHash.Item("frm_LangEdit_Bytes"), 15)

        Catch ex As Exception
            MessageBox.Show(LangugaeManagment.LangBufferHash.Item("frm_LangEdit_OpenFileExc") & ex.ToString())
        End Try

    End Sub
    ''' <summary>
    ''' Same steps as OpenLngFile, but returns 1 on success and -1 when the dialog is cancelled, the
    ''' file is not 32768 bytes long, or an error occurs. A change to one belongs in both.
    ''' </summary>
    Public Function OpenLngFileF()


        Dim buff(32767) As Byte  ' The buffer to store the binary data of the file.
        Try
            OpenFileDialog1.Filter = "Language Files(*.lng)|*.lng|All Files(*.*)|*.*"
            If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then
                Return -1
            End If

            Dim strFileName As String = OpenFileDialog1.FileName
            Dim fs As FileStream = New FileStream(strFileName, FileMode.Open, FileAccess.Read)
            Dim _tmpReader As BinaryReader = New BinaryReader(fs)
            Dim fInfo As New FileInfo(strFileName)
            ' Read all the data into an array of bytes and save it in class object.
            If tmpDeviceLangBuffer.DataPack.Count <> 1 Then
                tmpDeviceLangBuffer.DataPack.Clear()
            End If

            LangugaeManagment.DeviceLangBuffer.RawData = _tmpReader.ReadBytes(32768)
            _tmpReader.Close()

            ' Devide to data packet.
            If fInfo.Length = 32768 Then
                For i As Short = 0 To 511
                    Dim tmpLangItem As LangugaeManagment.DeviceLangDataItem = New LangugaeManagment.DeviceLangDataItem

                    For j As Short = 0 To 63
                        tmpLangItem.Messagebody(j) = LangugaeManagment.DeviceLangBuffer.RawData(i * 64 + j)
                    Next
                    tmpDeviceLangBuffer.DataPack.Add(tmpLangItem)
                Next


            Else
                ' Returning here leaves RawData already holding the new file's bytes. The column
                ' blocks and tmpDeviceLangBuffer.PackageState keep their earlier values.
                Return -1
            End If

            tmpDeviceLangBuffer.PackageState = LangugaeManagment.DeviceLangRWState.FullRead
            DividelangColumnDatas()
            DebugScreen(LangugaeManagment.LangBufferHash.Item("frm_LangEdit_FileOpen") & fInfo.Length & LangugaeManagment.LangBufferHash.Item("frm_LangEdit_Bytes"), 15)
            ' A result of 1 means the file's packets now sit in tmpDeviceLangBuffer, which
            ' btnSaveToDevice_Click relies on before comparing and uploading.
            Return 1

        Catch ex As Exception
            MessageBox.Show(LangugaeManagment.LangBufferHash.Item("frm_LangEdit_OpenFileExc") & ex.ToString())
            Return -1
        End Try

    End Function
    ''' <summary>
    ''' RawData is read as records of 88 bytes, each holding four 22-byte strings side by side. The
    ''' four calls take the strings at offsets 0, 22, 44 and 66 within every record, one block per
    ''' column.
    ''' </summary>
    Public Sub DividelangColumnDatas()
        LangugaeManagment.DeviceLangBuffer.FirstLangBlock = DivideRawColumndDataWithParameters(LangugaeManagment.DeviceLangBuffer, 0, 22, 371, 4)
        LangugaeManagment.DeviceLangBuffer.SecondLangBlock = DivideRawColumndDataWithParameters(LangugaeManagment.DeviceLangBuffer, 22, 22, 371, 4)
        LangugaeManagment.DeviceLangBuffer.ThirdLangBlock = DivideRawColumndDataWithParameters(LangugaeManagment.DeviceLangBuffer, 44, 22, 371, 4)
        LangugaeManagment.DeviceLangBuffer.FourthLangBlock = DivideRawColumndDataWithParameters(LangugaeManagment.DeviceLangBuffer, 66, 22, 371, 4)
    End Sub
    ''' <summary>
    ''' Builds MaxRawCount + 1 items because the loop bound is inclusive; with 371 that is 372
    ''' records covering bytes 0 to 32735. Each item's index is the start of its string, i *
    ''' StrCount * LangCount + Ofset. For example, record 3 of the second block starts at 3*22*4 +
    ''' 22 = 286. On any error, such as RawData being shorter than the last index, it shows a
    ''' message and returns -1 instead of a list.
    ''' </summary>
    Public Function DivideRawColumndDataWithParameters(ByVal objRawData As LangugaeManagment.DeviceLangDataConfiguration, ByVal Ofset As Short, ByVal StrCount As Short, ByVal MaxRawCount As Short, ByVal LangCount As Short)
        Try


            Dim tmpCollection As IList(Of LangugaeManagment.DeviceLangBlockDataItem) = New List(Of LangugaeManagment.DeviceLangBlockDataItem)
            For i As Integer = 0 To MaxRawCount

                Dim tmpDataItem As New LangugaeManagment.DeviceLangBlockDataItem
                tmpDataItem.index = (i * StrCount * LangCount) + Ofset

                ' Integer division and Mod split the index into high and low bytes, so 286 becomes
                ' 1 and 30. CByte would overflow above 65535, but the largest index here is 371*88
                ' + 66 = 32714, giving 127 and 202.
                tmpDataItem.index_HByte = CByte(tmpDataItem.index \ 256)
                tmpDataItem.index_LByte = CByte(tmpDataItem.index Mod 256)

                For j As Integer = 0 To StrCount - 1
                    tmpDataItem.LangBlockData(j) = objRawData.RawData(tmpDataItem.index + j)
                Next
                tmpCollection.Add(tmpDataItem)
            Next
            Return tmpCollection

        Catch ex As Exception
            MessageBox.Show(LangugaeManagment.LangBufferHash.Item("frm_LangEdit_SplintExc") & ex.ToString(), LangugaeManagment.LangBufferHash.Item("frm_LangEdit_Rainbow"), MessageBoxButtons.OK)
            Return -1
        End Try

    End Function

    ''' <summary>
    ''' Saving needs two things: a completed download in this form, and the shared buffer marked
    ''' FullRead. Opening a file sets only tmpDeviceLangBuffer's state, so it never enables saving
    ''' on its own.
    ''' </summary>
    Private Sub btnSaveToFile_Click(sender As Object, e As EventArgs) Handles btnSaveToFile.Click
        If DeviceLangPackDownloadState = True And LangugaeManagment.DeviceLangBuffer.PackageState = LangugaeManagment.DeviceLangRWState.FullRead Then
            WriteDeviceLang2File()
        Else
            MsgBox(LangugaeManagment.LangBufferHash.Item("frm_LangEdit_FirstDonwload"))
        End If
    End Sub


    ''' <summary>
    ''' Reads the device's table packet by packet, after emptying the shared DataPack. This method
    ''' itself only sends requests and counts answered waits.
    ''' </summary>
    Public Sub DownloadFullData()
        Dim StartTime As DateTime = DateTime.Now
        ' EndTime only feeds the remaining-time label and does not limit the loop. Once three
        ' minutes pass, Duration makes the label count upward instead.
        Dim EndTime As DateTime = DateTime.Now.AddMinutes(3)
        Dim isRecived As Integer
        ProgressBar.Visible = True
        DownloadFail = False
        mainForm.failCnt = 0
        mainForm.totalFail = 0
        LangugaeManagment.DeviceLangBuffer.DataPack.Clear()
        ' Packet i is requested at its byte address i*64. Packet 10 is asked for at 640, and the
        ' last packet, 511, at 32704.
        For i = 0 To 511
            ' The try count starts over for each packet, so failures do not add up across the
            ' table.
            Dim ttlErr As Integer = 0
            Do
                'Have to abort by User...
                If OperationCancel = True Then
                    DebugScreen(LangugaeManagment.LangBufferHash.Item("frm_LangEdit_OperationCancel"), 15)
                    UpdateStatusStripAfterCancel()
                    Exit Sub
                End If

                LangugaeManagment.DeviceLangBuffer.isPackageRecieved = False  'Reset Rx flag
                mainForm.SendDeviceLang(i * 64, LangugaeManagment.DeviceLangMessageType.read, 0)

                'Wait for Device serial...
                isRecived = WaitWhileRecive(1000)

                ' The count rises after every attempt, answered or not, and is tested before the
                ' loop condition. So each packet gets six tries, and a seventh attempt aborts the
                ' download even if it was answered.
                ttlErr = ttlErr + 1
                DebugScreen(" Snt Indx: " & (i * 64).ToString() & "  ttlErr : " & ttlErr.ToString(), 15)
                If ttlErr > 6 Then
                    MsgBox(LangugaeManagment.LangBufferHash.Item("frm_LangEdit_TimeOut"))
                    btnDownloadAll.Enabled = True
                    ProgressBar.Value = 0
                    lblProgress.Text = " Download Failed"
                    DebugScreen(LangugaeManagment.LangBufferHash.Item("frm_LangEdit_DownloadFailed"), 15)
                    btnDownloadAll.Enabled = True
                    ProgressBar.Visible = False
                    mainForm.failCnt = 0
                    mainForm.totalFail = 0
                    ' A failed download clears the download flag and marks the shared buffer
                    ' ReadFail. Saving to file then stays blocked until a later full download.
                    DeviceLangPackDownloadState = False
                    LangugaeManagment.DeviceLangBuffer.PackageState = LangugaeManagment.DeviceLangRWState.ReadFail
                    Exit Sub
                End If

            Loop While isRecived < 0

            'Package is recieved so show on process window...
            ProgressBar.Value = Convert.ToInt16(i / 511 * 100)
            ' The bar value set just before is i/511*100 rounded by Convert.ToInt16. Packet 255
            ' gives 49.9, shown as 50, and packet 511 gives 100.
            lblPercentage.Text = " % " + ProgressBar.Value.ToString()
            lblProgress.Text = LangugaeManagment.LangBufferHash.Item("frm_LangEdit_Progress") & (i * 64).ToString() & LangugaeManagment.LangBufferHash.Item("frm_LangEdit_Bytes")
            lblTimeRemaining.Text = LangugaeManagment.LangBufferHash.Item("frm_LangEdit_TiemRemain") & (EndTime - DateTime.Now).Duration().ToString()
        Next

        lblProgress.Text = LangugaeManagment.LangBufferHash.Item("frm_LangEdit_FileSaved")
        ' StartTime minus Now is negative; Duration turns it into the elapsed time.
        DebugScreen(LangugaeManagment.LangBufferHash.Item("frm_LangEdit_SaveDuration") & (StartTime - DateTime.Now).Duration().ToString() & ")", 15)
        DeviceLangPackDownloadState = True  'Update the Flag for language package is ready...
        btnDownloadAll.Enabled = True
        ProgressBar.Visible = False
        ' btnSaveToFile_Click tests FullRead together with DeviceLangPackDownloadState.
        LangugaeManagment.DeviceLangBuffer.PackageState = LangugaeManagment.DeviceLangRWState.FullRead
    End Sub
    ''' <summary>
    ''' Compares only the last packet of each pack and returns 1 when all 64 bytes match, -1
    ''' otherwise. btnSaveToDevice_Click uses it after requesting address 32704, which is packet
    ''' 511, the last of a file's 512. Both packs must hold at least one packet.
    ''' </summary>
    Public Function CompareIDOfLangFiles(ByVal DLB1 As LangugaeManagment.DeviceLangDataConfiguration, ByVal DLB2 As LangugaeManagment.DeviceLangDataConfiguration)
        'Here we use only last item for compare...
        For i As Short = 0 To 63
            If DLB1.DataPack(DLB1.DataPack.Count - 1).Messagebody(i) <> DLB2.DataPack(DLB2.DataPack.Count - 1).Messagebody(i) Then
                Return -1
            End If
        Next
        Return 1
    End Function
    ''' <summary>
    ''' Compares two 64-byte bodies byte by byte, returning 1 when all match and -1 at the first
    ''' difference. WriteToDeviceWithCheck repeats a packet while this result is negative.
    ''' </summary>
    Public Function CompareILangDataObj(ByVal do1 As LangugaeManagment.DeviceLangDataItem, ByVal do2 As LangugaeManagment.DeviceLangDataItem)
        For i As Short = 0 To 63
            If do1.Messagebody(i) <> do2.Messagebody(i) Then
                Return -1
            End If
        Next

        Return 1
    End Function

    ''' <summary>
    ''' The upload runs in this order: read the device's last packet as an identity check, let the
    ''' user pick a file, then compare the two last packets. Only on a match are the shared packets
    ''' replaced with the file's and all of them written. Every refusal ends with a message and
    ''' sends no write to the device.
    ''' </summary>
    Private Sub btnSaveToDevice_Click(sender As Object, e As EventArgs) Handles btnSaveToDevice.Click
        OperationCancel = False
        UpdateStatusStripToRun()
        btnEmergencyStop.Enabled = True

        Dim StartTime As DateTime = DateTime.Now
        btnSaveToDevice.Enabled = False
        ProgressBar.Visible = True
        DownloadFail = False
        mainForm.failCnt = 0
        mainForm.totalFail = 0
        Dim isRecived As Integer
        LangugaeManagment.DeviceLangBuffer.DataPack.Clear()

        Dim ttlErr As Integer = 0
        Do

            DebugScreen(LangugaeManagment.LangBufferHash.Item("frm_LangEdit_ReadingID"), 15)

            LangugaeManagment.DeviceLangBuffer.isPackageRecieved = False  'Reset Rx flag
            ' 32704 is 511*64, the address of the last packet, which serves as the identity the
            ' device and the file must share.
            mainForm.SendDeviceLang(32704, LangugaeManagment.DeviceLangMessageType.read, 0)


            'Wait for Device serial...
            isRecived = WaitWhileRecive(1000)

            ttlErr = ttlErr + 1
            ' Same six-try rule as in DownloadFullData, with the same ReadFail marking of the
            ' shared buffer.
            If ttlErr > 6 Then
                MsgBox(LangugaeManagment.LangBufferHash.Item("frm_LangEdit_TimeOut"))
                btnSaveToDevice.Enabled = True
                ProgressBar.Value = 0
                lblProgress.Text = LangugaeManagment.LangBufferHash.Item("frm_LangEdit_SaveFailed")
                DebugScreen(LangugaeManagment.LangBufferHash.Item("frm_LangEdit_SaveFailed"), 15)
                ProgressBar.Visible = False
                mainForm.failCnt = 0
                mainForm.totalFail = 0
                DeviceLangPackDownloadState = False
                LangugaeManagment.DeviceLangBuffer.PackageState = LangugaeManagment.DeviceLangRWState.ReadFail
                Exit Sub
            End If

        Loop While isRecived < 0

        ' DataPack was emptied before the request, so a non-empty pack is taken as proof that the
        ' identity packet arrived.
        If LangugaeManagment.DeviceLangBuffer.DataPack.Count > 0 Then

            ' Load the users data
            If OpenLngFileF() > 0 Then
                If CompareIDOfLangFiles(LangugaeManagment.DeviceLangBuffer, Me.tmpDeviceLangBuffer) > 0 Then
                    DebugScreen(LangugaeManagment.LangBufferHash.Item("frm_LangEdit_IDMatch"), 15)
                    ' The file's packets replace the shared ones before writing, because
                    ' WriteLangDataToDevice passes only packet numbers, never the data itself.
                    MoveLangPackageToGlobal()
                    ' 511 is the last packet number, taken inclusively, so all 512 packets are
                    ' written.
                    If WriteLangDataToDevice(511) < 0 Then
                        DebugScreen(LangugaeManagment.LangBufferHash.Item("frm_LangEdit_WriteToDeviceFailed"), 15)
                    Else
                        DebugScreen(LangugaeManagment.LangBufferHash.Item("frm_LangEdit_WriteToDeviceFinished"), 15)
                    End If
                Else
                    MsgBox(LangugaeManagment.LangBufferHash.Item("frm_LangEdit_packageNotSame"))
                    DebugScreen(LangugaeManagment.LangBufferHash.Item("frm_LangEdit_IDsNotMatch"), 15)
                End If
            Else
                MsgBox(LangugaeManagment.LangBufferHash.Item("frm_LangEdit_OpenfileFCancel"))
                DebugScreen(LangugaeManagment.LangBufferHash.Item("frm_LangEdit_OpenfileFCancel"), 15)
            End If
        Else
            MsgBox(LangugaeManagment.LangBufferHash.Item("frm_LangEdit_PackageNotRead"))
            DebugScreen(LangugaeManagment.LangBufferHash.Item("frm_LangEdit_PackageNotRead"), 15)
        End If

        ProgressBar.Visible = False
        btnSaveToDevice.Enabled = True
        btnEmergencyStop.Enabled = False
    End Sub
    ''' <summary>
    ''' Writes packets 0 to length inclusive, passing the packet number i rather than the address
    ''' i*64 used by reads. WriteTmpIndex is set to i*64, and an answer counts only when
    ''' WriteResponceIndex equals it, so packet 5 needs a reply of 320. A mismatch forces a retry
    ''' even if a reply arrived. Returns -1 on cancel or after a packet's seventh attempt.
    ''' </summary>
    Public Function WriteLangDataToDevice(ByVal length As Short)
        Dim StartTime As DateTime = DateTime.Now
        ' EndTime only drives the remaining-time label.
        Dim EndTime As DateTime = DateTime.Now.AddMinutes(2.8)
        Dim isRecived As Integer
        ProgressBar.Visible = True
        DownloadFail = False
        mainForm.failCnt = 0
        mainForm.totalFail = 0
        For i As Integer = 0 To length
            Dim ttlErr As Integer = 0
            Do
                'Have to abort by User...
                If OperationCancel = True Then
                    DebugScreen(LangugaeManagment.LangBufferHash.Item("frm_LangEdit_OperationCancel"), 15)
                    UpdateStatusStripAfterCancel()
                    Return -1
                End If

                LangugaeManagment.DeviceLangBuffer.isPackageRecieved = False  'Reset Rx flag
                LangugaeManagment.DeviceLangBuffer.WriteTmpIndex = i * 64
                mainForm.SendDeviceLang(i, LangugaeManagment.DeviceLangMessageType.write, 0)

                'Wait for Device serial...
                isRecived = WaitWhileRecive(1000)

                If LangugaeManagment.DeviceLangBuffer.WriteTmpIndex <> LangugaeManagment.DeviceLangBuffer.WriteResponceIndex Then
                    isRecived = -1
                    lstDebug.Items.Add("Sent indx: " & LangugaeManagment.DeviceLangBuffer.WriteTmpIndex & " Recieved indx: " & LangugaeManagment.DeviceLangBuffer.WriteResponceIndex.ToString() & "Ttl_Err: (" & ttlErr.ToString() & " )  --- Addr : (" & i.ToString() & ") ")
                Else
                    lstDebug.Items.Add("Sent indx: " & LangugaeManagment.DeviceLangBuffer.WriteTmpIndex & " Recieved indx: " & LangugaeManagment.DeviceLangBuffer.WriteResponceIndex.ToString())
                End If
                ' As in DownloadFullData, each packet gets six tries, and the count is reset for
                ' every packet.
                ttlErr = ttlErr + 1
                If ttlErr > 6 Then
                    MsgBox(LangugaeManagment.LangBufferHash.Item("frm_LangEdit_TimeOut"))
                    ProgressBar.Value = 0
                    lblProgress.Text = LangugaeManagment.LangBufferHash.Item("frm_LangEdit_UploadFailed")
                    DebugScreen(" -------------------- " & LangugaeManagment.LangBufferHash.Item("frm_LangEdit_UploadFailed") & "  --------------------", 15)
                    ProgressBar.Visible = False
                    mainForm.failCnt = 0
                    mainForm.totalFail = 0
                    DeviceLangPackDownloadState = False
                    LangugaeManagment.DeviceLangBuffer.PackageState = LangugaeManagment.DeviceLangRWState.WriteFail
                    Return -1
                End If

            Loop While isRecived < 0

            'Package is recieved so show on process window...
            ProgressBar.Value = Convert.ToInt16(i / 511 * 100)
            lblPercentage.Text = " % " + ProgressBar.Value.ToString()
            lblProgress.Text = LangugaeManagment.LangBufferHash.Item("frm_LangEdit_Progress") & (i * 64).ToString() & " Bytes)  "
            lblTimeRemaining.Text = LangugaeManagment.LangBufferHash.Item("frm_LangEdit_TiemRemain") & (EndTime - DateTime.Now).Duration().ToString()

        Next

        lblProgress.Text = LangugaeManagment.LangBufferHash.Item("frm_LangEdit_SaveDuration") & (StartTime - DateTime.Now).Duration().ToString() & ")"
        lblTimeRemaining.Text = LangugaeManagment.LangBufferHash.Item("frm_LangEdit_TiemRemain")
        ProgressBar.Visible = False
        ' FullWrite marks a complete upload. Unlike the download path, DeviceLangPackDownloadState
        ' is left unchanged here.
        LangugaeManagment.DeviceLangBuffer.PackageState = LangugaeManagment.DeviceLangRWState.FullWrite

    End Function
    ''' <summary>
    ''' Empties the shared pack and adds the file's packets in order, so index n of the shared pack
    ''' is packet n of the file.
    ''' </summary>
    Public Sub MoveLangPackageToGlobal()
        LangugaeManagment.DeviceLangBuffer.DataPack.Clear()
        For Each tmpDataItem As LangugaeManagment.DeviceLangDataItem In tmpDeviceLangBuffer.DataPack
            LangugaeManagment.DeviceLangBuffer.DataPack.Add(tmpDataItem)
        Next
    End Sub
    ''' <summary>
    ''' For each packet, writes until answered (more than 12 sends returns -1), then reads it back
    ''' (more than 6 sends returns -1), and repeats while the read-back differs. After five
    ''' rounds it returns -1.
    ''' </summary>
    Public Function WriteToDeviceWithCheck()
        Dim StartTime As DateTime = DateTime.Now
        Dim isRecived As Integer
        ProgressBar.Visible = True
        DownloadFail = False
        mainForm.failCnt = 0
        mainForm.totalFail = 0
        For i As Integer = 0 To 511
            Dim totalFailCount As Short = 0
            Dim ttlErr As Integer

            'Write Data on Device...
            Do
                totalFailCount = totalFailCount + 1
                If totalFailCount > 5 Then
                    Return -1
                End If
                'Write single Item untill response is ok(with time out)
                ttlErr = 0
                Do
                    LangugaeManagment.DeviceLangBuffer.isPackageRecieved = False  'Reset Rx flag
                    ' Unlike WriteLangDataToDevice, WriteTmpIndex here is the packet number i, not
                    ' i*64, and no reply index is compared. This method never tests
                    ' OperationCancel.
                    LangugaeManagment.DeviceLangBuffer.WriteTmpIndex = i
                    mainForm.SendDeviceLang(i, LangugaeManagment.DeviceLangMessageType.write, 0)

                    'Wait for Device serial...
                    isRecived = WaitWhileRecive(1000)
                    lstDebug.Items.Add("Indx: " & i.ToString & "-Rslt: " & isRecived.ToString & " ttlErr: " & ttlErr.ToString & "TtlMissMatch : " & totalFailCount.ToString & " Rspnc: " & LangugaeManagment.DeviceLangBuffer.isPackageRecieved.ToString)

                    ttlErr = ttlErr + 1
                    If ttlErr > 12 Then
                        MsgBox(LangugaeManagment.LangBufferHash.Item("frm_LangEdit_TimeOut"))
                        ProgressBar.Value = 0
                        lblProgress.Text = LangugaeManagment.LangBufferHash.Item("frm_LangEdit_UploadFailed")
                        DebugScreen(" -------------------- " & LangugaeManagment.LangBufferHash.Item("frm_LangEdit_UploadFailed") & "  --------------------", 15)
                        ProgressBar.Visible = False
                        mainForm.failCnt = 0
                        mainForm.totalFail = 0
                        DeviceLangPackDownloadState = False
                        LangugaeManagment.DeviceLangBuffer.PackageState = LangugaeManagment.DeviceLangRWState.WriteFail
                        Return -1
                    End If

                Loop While isRecived < 0

                'check the package...
                ttlErr = 0
                Do
                    LangugaeManagment.DeviceLangBuffer.isPackageRecieved = False
                    ' This read is flagged as a check. The loop below then compares DataPack(i)
                    ' with DataWriteResponce(i), so the read-back is expected to land in
                    ' DataWriteResponce.
                    LangugaeManagment.DeviceLangBuffer.ReadLangDataForCheck = True
                    mainForm.SendDeviceLang(i * 64, LangugaeManagment.DeviceLangMessageType.read, 0)

                    'Wait for Device serial...
                    isRecived = WaitWhileRecive(1000)
                    ttlErr = ttlErr + 1
                    lstDebug.Items.Add("Indx: " & i.ToString & "-Rslt: " & isRecived.ToString & " ttlErr: " & ttlErr.ToString & "TtlMissMatch : " & totalFailCount.ToString & " Rspnc: " & LangugaeManagment.DeviceLangBuffer.isPackageRecieved.ToString)
                    If ttlErr > 6 Then
                        MsgBox(LangugaeManagment.LangBufferHash.Item("frm_LangEdit_TimeOut"))
                        btnDownloadAll.Enabled = True
                        ProgressBar.Value = 0
                        lblProgress.Text = " Download Failed"
                        DebugScreen(LangugaeManagment.LangBufferHash.Item("frm_LangEdit_DownloadFailed"), 15)
                        btnDownloadAll.Enabled = True
                        ProgressBar.Visible = False
                        mainForm.failCnt = 0
                        mainForm.totalFail = 0
                        DeviceLangPackDownloadState = False
                        LangugaeManagment.DeviceLangBuffer.PackageState = LangugaeManagment.DeviceLangRWState.ReadFail
                        Return -1
                    End If
                Loop While isRecived < 0


            Loop While CompareILangDataObj(LangugaeManagment.DeviceLangBuffer.DataPack(i), LangugaeManagment.DeviceLangBuffer.DataWriteResponce(i)) < 0

            'Package is recieved so show on process window...
            ProgressBar.Value = Convert.ToInt16(i / 511 * 100)
            lblPercentage.Text = " % " + ProgressBar.Value.ToString()
            lblProgress.Text = LangugaeManagment.LangBufferHash.Item("frm_LangEdit_Progress") & (i * 64).ToString() & " Byte)  "

        Next

        lblProgress.Text = LangugaeManagment.LangBufferHash.Item("frm_LangEdit_SaveDuration") & (StartTime - DateTime.Now).Duration().ToString() & ")"
        lblTimeRemaining.Text = LangugaeManagment.LangBufferHash.Item("frm_LangEdit_TiemRemain")
        ProgressBar.Visible = False
        LangugaeManagment.DeviceLangBuffer.PackageState = LangugaeManagment.DeviceLangRWState.FullWrite
        Return 1
    End Function
    ''' <summary>
    ''' Keeps the list short by dropping the oldest entry once the count exceeds MaxItemCount. With
    ''' the default 15, the list grows to 16 and then stays at 16. Direct lstDebug.Items.Add calls
    ''' elsewhere bypass this, and since each call removes only one entry, the list does not shrink
    ''' back after them.
    ''' </summary>
    Public Sub DebugScreen(ByVal tmpItem As String, Optional ByVal MaxItemCount As Short = 15)
        If lstDebug.Items.Count > MaxItemCount Then
            lstDebug.Items.RemoveAt(0)
            lstDebug.Items.Add(tmpItem)
        Else
            lstDebug.Items.Add(tmpItem)
        End If
    End Sub
    ''' <summary>
    ''' Only raises the flag. A running transfer sees it at its next attempt, because
    ''' WaitWhileRecive pumps messages while it waits.
    ''' </summary>
    Private Sub btnEmergencyStop_Click(sender As Object, e As EventArgs) Handles btnEmergencyStop.Click
        OperationCancel = True
    End Sub
    Private Sub UpdateStatusStripAfterCancel()
        lblPercentage.Visible = False
        lblProgress.Text = LangugaeManagment.LangBufferHash.Item("frm_LangEdit_OperationCancel")
        lblTimeRemaining.Visible = False
        ProgressBar.Visible = False
    End Sub
    ''' <summary>
    ''' Called before each transfer to show the status strip from zero. UpdateStatusStripAfterCancel
    ''' hides the same items again.
    ''' </summary>
    Private Sub UpdateStatusStripToRun()
        lblPercentage.Visible = True
        lblPercentage.Text = " % "
        lblProgress.Text = LangugaeManagment.LangBufferHash.Item("frm_LangEdit_OperationStart")
        lblTimeRemaining.Visible = True
        lblTimeRemaining.Text = LangugaeManagment.LangBufferHash.Item("frm_LangEdit_TiemRemain")
        ProgressBar.Visible = True
        ProgressBar.Value = 0
    End Sub
    ''' <summary>
    ''' Used on load when a device is connected; the transfer handlers then toggle individual
    ''' buttons themselves.
    ''' </summary>
    Private Sub AllButtonsEnabled()
        btnDownloadAll.Enabled = True
        btnEmergencyStop.Enabled = True
        btnOpenFromFile.Enabled = True
        btnSaveToDevice.Enabled = True
        btnSaveToFile.Enabled = True
    End Sub
    Private Sub AllButtonsDisabled()
        btnDownloadAll.Enabled = False
        btnEmergencyStop.Enabled = False
        btnOpenFromFile.Enabled = False
        btnSaveToDevice.Enabled = False
        btnSaveToFile.Enabled = False

    End Sub
    ''' <summary>
    ''' Captions are taken from LangBufferHash under frm_LangEdit_ keys, as are all messages shown
    ''' by this form.
    ''' </summary>
    Private Sub LoadFormStrings()
        btnDownloadAll.Text = LangugaeManagment.LangBufferHash.Item("frm_LangEdit_btnDownloadAll")
        btnSaveToDevice.Text = LangugaeManagment.LangBufferHash.Item("frm_LangEdit_btnSaveToDevice")
        btnSaveToFile.Text = LangugaeManagment.LangBufferHash.Item("frm_LangEdit_btnSaveToFile")
        btnOpenFromFile.Text = LangugaeManagment.LangBufferHash.Item("frm_LangEdit_btnOpenFromFile")
        btnEmergencyStop.Text = LangugaeManagment.LangBufferHash.Item("frm_LangEdit_btnEmergencyStop")
        Me.Text = LangugaeManagment.LangBufferHash.Item("frm_LangEdit_frmHeader")
    End Sub

    Private Sub StatusStrip1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles StatusStrip1.ItemClicked

    End Sub
End Class
