' Menu handlers for the parameter form. They load parameters from the connected device or from a
' .prm file, send them back to the controller, mark them for saving to a file, and fetch event-log
' data. The shared flag downloaded is set only after a successful device read, file load or
' event-log fetch, and MenuItem5_Click refuses to send without it. Each action first calls one of
' the restoreParameters routines, chosen by OSChooseDevice, and then hands off to mainForm.
' valueChanged clamps edited values to their named limits and reformats the txtpgm fields to the
' decimal position chosen in txtpgm1.
Imports System.Math
Imports ADODB.Recordset
Imports System.Text
Imports Microsoft.VisualBasic.FileIO
Imports Scripting

Partial Public Class frmParameters309
    Inherits System.Windows.Forms.Form

    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem

    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Reads parameters from the device. It clears the tab pages, shows a progress picture box and
    ''' calls mainForm.downloadParam. It then sets the menus from isDeviceConnected and
    ''' downloadFlag, and downloaded ends as the inverse of downloadFlag.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        DownloadFail = False
        parameterHoursModified = True
        miSavingToDevice.Enabled = False
        TabControl1.SelectedTab = TabControl1.TabPages(0)
        MenuItem2.Enabled = False

        clearTabPage(TabControl1.TabPages(0))
        clearTabPage(TabControl1.TabPages(1))
        clearTabPage(TabControl1.TabPages(2))
        clearTabPage(TabControl1.TabPages(3))
        clearTabPage(TabControl1.TabPages(4))
        clearTabPage(TabControl1.TabPages(5))
        TabControl1.SelectedTab = TabControl1.TabPages(0)


        ' The seventh tab page is left uncleared when OSChooseDevice is "209".
        If OSChooseDevice <> "209" Then
            clearTabPage(TabControl1.TabPages(6))
        End If

        ' The picture box is placed on the first page before the download call so it is on screen
        ' while downloadParam runs.
        picProgress = New System.Windows.Forms.PictureBox
        picProgress.Top = 319
        picProgress.Left = 221

        TabControl1.TabPages(0).Controls.Add(picProgress)
        picProgress.Visible = True
        mainForm.downloadParam()
        MenuItem2.Enabled = False
        MenuItem5.Enabled = True
        MenuItem6.Enabled = True
        MenuItem2.Enabled = False
        checkPassword()
        frmMain.btnWritetoDevice.Text = LangugaeManagment.LangBufferHash("MenuItem2_Click_W2D_0") & vbCrLf
        frmMain.btnWritetoDevice.Text &= LangugaeManagment.LangBufferHash("MenuItem2_Click_W2D_1") & vbCrLf
        frmMain.btnWritetoDevice.Text &= LangugaeManagment.LangBufferHash("MenuItem2_Click_W2D_2")
        ' initComponents runs only when the device is connected and downloadFlag stayed False;
        ' writing is enabled only on that path.
        If isDeviceConnected = True Then
            If downloadFlag = False Then
                miSavingToDevice.Enabled = True
                MenuItem2.Enabled = True
                initComponents()

            Else
                MenuItem2.Enabled = True
                MenuItem5.Enabled = False
            End If
        Else
            ' With no device connected the form reports the error and closes.
            MenuItem2.Enabled = False
            MsgBox(LocRM.GetString("errNotConnected"), MsgBoxStyle.Exclamation)
            Me.Close()
        End If
        downloaded = Not downloadFlag
    End Sub

    ''' <summary>
    ''' Loads a .prm file picked by the user into the EEPROM buffer that matches chooseDevice,
    ''' formats it, then enables writing and calls getParameters and initComponents.
    ''' </summary>
    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click, MenuItem14.Click
        Try
            parameterHoursModified = True
            miSavingToDevice.Enabled = False
            MenuItem5.Enabled = False
            downloaded = False
            Dim PrmFile As String
            PrmFile = ""
            MenuItem5.Enabled = False
            dlgOpen.Filter = "PRM " & LocRM.GetString("strFiles") & "(*.prm)|*.prm"
            dlgOpen.FileName = ""
            dlgOpen.ShowDialog()
            PrmFile = dlgOpen.FileName
            ' Cancelling leaves FileName empty. The write flags were already cleared above, so a
            ' cancelled open still blocks writing until the next load.
            If PrmFile = "" Then
                Exit Sub
            End If

            Dim numTemp As Byte() = My.Computer.FileSystem.ReadAllBytes((PrmFile))
            Dim i As Short
            ' The codes "527", "537", "547", "557" and "543k" use eepromBuf527 and
            ' formatEEPROMMessage527. Every other code uses eepromBuf.
            If chooseDevice <> "527" And chooseDevice <> "537" And chooseDevice <> "547" And chooseDevice <> "557" And chooseDevice <> "543k" Then
                ' Exactly UBound + 1 bytes are copied. A file shorter than the buffer throws here
                ' and ends in the paramReadFailFile message.
                For i = 0 To UBound(eepromBuf) Step 1
                    eepromBuf(i) = numTemp(i)
                Next i
                formatEEPROMMessage()

            Else
                For i = 0 To UBound(eepromBuf527) Step 1
                    eepromBuf527(i) = numTemp(i)
                Next i
                formatEEPROMMessage527()
            End If
            ' The last backslash segment is the file name, so "C:\p\a.prm" is shown as 'a.prm'.
            Dim pathSplit() As String = PrmFile.Split("\"c)
            frmMain.btnWritetoDevice.Text = LangugaeManagment.LangBufferHash("MenuItem3_Click_W2D_0") & vbCrLf
            frmMain.btnWritetoDevice.Text &= "'" & pathSplit(pathSplit.Length - 1) & "'" & vbCrLf
            frmMain.btnWritetoDevice.Text &= LangugaeManagment.LangBufferHash("MenuItem3_Click_W2D_1")

            checkPassword()
            ' MenuItem5 depends on the connection, but miSavingToDevice is enabled regardless;
            ' both run MenuItem5_Click, which checks downloaded.
            If isDeviceConnected = True Then
                MenuItem5.Enabled = True
            Else
                MenuItem5.Enabled = False
            End If
            MenuItem6.Enabled = True
            miSavingToDevice.Enabled = True
            getParameters()
            initComponents()
            ' downloaded is set last, so any exception above leaves it False.
            downloaded = True

        Catch ex As Exception
            MenuItem5.Enabled = False
            MsgBox(LangugaeManagment.LangBufferHash("paramReadFailFile"))
        End Try
    End Sub

    ''' <summary>
    ''' Sends parameters to the controller. It restores the form values through the routine matching
    ''' OSChooseDevice, then calls mainForm.saveParametersToController, but only if downloaded is
    ''' True.
    ''' </summary>
    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click, miSavingToDevice.Click
        parameterHoursModified = True
        modemAcildi = True
        If downloaded = True Then
            If OSChooseDevice = "209" Then
                restoreParameters209()
            ElseIf OSChooseDevice = "379" Then
                restoreParameters379()
            Else
                restoreParameters()
            End If
            DownloadFail = False
            mainForm.saveParametersToController()

        Else
            MsgBox(LangugaeManagment.LangBufferHash("nothingToDownload"))
        End If
    End Sub

    ''' <summary>
    ''' Restores parameters, then sets saveParametersToFile and clears the other two save flags
    ''' before closing. This handler itself writes no file, and it closes the form even after a
    ''' failure.
    ''' </summary>
    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        parameterHoursModified = True
        Try
            If OSChooseDevice = "209" Then
                restoreParameters209()
            ElseIf OSChooseDevice = "379" Then
                restoreParameters379()
            Else
                restoreParameters()
            End If

            saveParametersToDevice = False
            saveParametersToFile = True
            saveAsParametersToFile = False
            Me.Close()
        Catch ex As Exception
            MsgBox(LangugaeManagment.LangBufferHash("paramWriteFailFile"))
            Me.Close()
        End Try
    End Sub

    Private Sub MenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem15.Click
        frmLogo.ShowDialog(Me)
    End Sub

    Private Sub TabPage1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabPage1.Click

    End Sub

    ''' <summary>
    ''' The item stays disabled while the event-log download runs so it cannot be started twice.
    ''' Unlike the other actions, it clears parameterHoursModified.
    ''' </summary>
    Private Sub mItemEventLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mItemEventLog.Click
        mItemEventLog.Enabled = False
        mainForm.downloadParametersForEventLOG()
        parameterHoursModified = False
        MenuItem5.Enabled = True
        MenuItem6.Enabled = True
        checkPassword()
        downloaded = True
        mItemEventLog.Enabled = True

    End Sub

    ''' <summary>
    ''' Edit handler with no Handles clause. It uses sender late-bound, so sender must expose Text
    ''' and Name. An empty entry becomes 0 before clamping.
    ''' </summary>
    Private Sub valueChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim tempNumeric As New NumericUpDown
        If sender.Text = "" Then sender.Text = 0
        Try
            ' Names containing "TEL" skip clamping. "PC" names use limitsByNameOnlyPC and all
            ' others use limitsByName. A name missing from the table throws, and the catch below
            ' then skips every later step, including parameterModified.
            If Not sender.Name.ToString.Contains("TEL") Then
                If sender.Name.ToString.Contains("PC") Then
                    sender.Text = assignLimits(limitsByNameOnlyPC.Item(sender.Name), sender.Text)
                Else
                    sender.Text = assignLimits(limitsByName.Item(sender.Name), sender.Text)
                End If
            End If

            parameterModified = True
            ' Only fields whose name contains "calsaat" mark the hours as modified.
            If sender.Name.ToString.Contains("calsaat") Then
                parameterHoursModified = True
            End If


            ' txtpgm1 chooses the decimal position for txtpgm0, txtpgm2 and txtpgm3. Each field is
            ' first stripped of commas and formatted with no decimals. Case 1 then puts a comma
            ' after the first digit with two decimals, and case 2 after the second digit with one
            ' decimal. Where comma is the decimal separator, "123" becomes "1,23" in case 1 and
            ' "12,3" in case 2.
            If sender.name = "txtpgm1" Then
                Select Case CInt(sender.text)
                    Case 0
                        tempNumeric = GetControl(Me, "txtpgm0")
                        tempNumeric.Text = FormatNumber(tempNumeric.Text.Replace(",", ""), 0)
                        tempNumeric = GetControl(Me, "txtpgm2")
                        tempNumeric.Text = FormatNumber(tempNumeric.Text.Replace(",", ""), 0)
                        tempNumeric = GetControl(Me, "txtpgm3")
                        tempNumeric.Text = FormatNumber(tempNumeric.Text.Replace(",", ""), 0)

                    Case 1
                        tempNumeric = GetControl(Me, "txtpgm0")
                        tempNumeric.Text = FormatNumber(tempNumeric.Text.Replace(",", ""), 0)
                        tempNumeric.Text = FormatNumber(tempNumeric.Text.Insert(1, ","), 2)
                        tempNumeric = GetControl(Me, "txtpgm2")
                        tempNumeric.Text = FormatNumber(tempNumeric.Text.Replace(",", ""), 0)
                        tempNumeric.Text = FormatNumber(tempNumeric.Text.Insert(1, ","), 2)

                        tempNumeric = GetControl(Me, "txtpgm3")
                        tempNumeric.Text = FormatNumber(tempNumeric.Text.Replace(",", ""), 0)
                        tempNumeric.Text = FormatNumber(tempNumeric.Text.Insert(1, ","), 2)

                    Case 2
                        tempNumeric = GetControl(Me, "txtpgm0")
                        tempNumeric.Text = FormatNumber(tempNumeric.Text.Replace(",", ""), 0)
                        tempNumeric.Text = FormatNumber(tempNumeric.Text.Insert(2, ","), 1)
                        tempNumeric = GetControl(Me, "txtpgm2")
                        tempNumeric.Text = FormatNumber(tempNumeric.Text.Replace(",", ""), 0)
                        tempNumeric.Text = FormatNumber(tempNumeric.Text.Insert(2, ","), 1)
                        tempNumeric = GetControl(Me, "txtpgm3")
                        tempNumeric.Text = FormatNumber(tempNumeric.Text.Replace(",", ""), 0)
                        tempNumeric.Text = FormatNumber(tempNumeric.Text.Insert(2, ","), 1)
                End Select

            ElseIf sender.name = "txtpgm53" Then
                tempNumeric = GetControl(Me, "txtpgm53")
                tempNumeric.Text = FormatNumber(tempNumeric.Text.Replace(",", ""), 0)
                ' Removing "." as well drops any group separator the previous FormatNumber added.
                tempNumeric.Text = FormatNumber(tempNumeric.Text.Replace(".", ""), 0)
            End If
        Catch ex As Exception

        End Try

    End Sub


End Class
