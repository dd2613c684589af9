Option Strict Off
Option Explicit On

Imports System.IO

Partial Public Class frmParameters109
    Inherits System.Windows.Forms.Form

    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents dlgOpen As System.Windows.Forms.OpenFileDialog

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        DownloadFail = False

        miSavingToDevice.Enabled = False
        TabControl1.SelectedTab = TabControl1.TabPages(0)
        MenuItem2.Enabled = False

        ' Display Tab
        clearTabPage(TabControl1.TabPages(0))
        ' Send Code
        clearTabPage(TabControl1.TabPages(1))
        ' Log Levels
        clearTabPage(TabControl1.TabPages(2))
        ' What Faults To Log
        clearTabPage(TabControl1.TabPages(3))
        ' Dialout Area
        clearTabPage(TabControl1.TabPages(4))
        ' This assumes the tab control has at least six pages; a missing page makes TabPages(5)
        ' throw.
        clearTabPage(TabControl1.TabPages(5))

        ' Clear The Screen
        TabControl1.SelectedTab = TabControl1.TabPages(0)

        ' Add the progress bar to show how we are doing
        picProgress = New PictureBox
        picProgress.Top = 319
        picProgress.Left = 221
        TabControl1.TabPages(0).Controls.Add(picProgress)
        picProgress.Visible = True

        ' Get the parameters from the controller
        mainForm.downloadParam()

        ' Disable the parameter read
        MenuItem2.Enabled = False

        ' There are no changes to be saved to the code
        parameterHoursModified = False

        ' Enable the write to device and save parameters menu options
        MenuItem5.Enabled = True
        MenuItem6.Enabled = True

        ' Disable the parameter read
        MenuItem2.Enabled = False

        ' Take care of password if needed for this customer application
        checkPassword()

        ' Refresh what will also be done when Write To Device is pushed
        frmMain.btnWritetoDevice.Text = LangBufferHash.Item("MenuItem2_Click_W2D_0") & ControlChars.NewLine
        frmMain.btnWritetoDevice.Text &= LangBufferHash.Item("MenuItem2_Click_W2D_1") & ControlChars.NewLine
        frmMain.btnWritetoDevice.Text &= LangBufferHash.Item("MenuItem2_Click_W2D_2")

        If isDeviceConnected Then
            ' DownloadFail was reset at the start of this handler, so a failure left over from an
            ' earlier read does not block this one.
            If Not DownloadFail Then
                MenuItem2.Enabled = True
                initComponents()
                ' Enable saving
                miSavingToDevice.Enabled = True
            End If
        Else
            MenuItem2.Enabled = False
            MsgBox(LangBufferHash.Item("errNotConnected"), MsgBoxStyle.Exclamation)
            ' The code after the If still runs after Close, so the progress picture is hidden
            ' either way.
            Me.Close()
        End If

        ' Take the progress bar off the screen
        picProgress.Visible = False

    End Sub

    'Displays a file dialog box, then loads the
    'contents of the *.prm file
    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click, miLoadFromFile.Click
        Try

            ' Prepare the GUI
            parameterHoursModified = False
            miSavingToDevice.Enabled = False

            ' Prepare for the loading of a .prm file
            MenuItem5.Enabled = False
            ' This stays False unless the whole load succeeds. After a failed or cancelled load,
            ' MenuItem5_Click shows nothingToDownload instead of writing.
            downloaded = False
            Dim inFileName As String = ""

            ' Setup an open file box and open it
            dlgOpen.Filter = "PRM " & LangBufferHash.Item("strFiles") & "(*.prm)|*.prm"
            dlgOpen.FileName = ""
            dlgOpen.ShowDialog()

            ' Open the file on success
            inFileName = dlgOpen.FileName
            ' An empty name means the dialog was cancelled. Writing to the device stays disabled
            ' and the buffers are left untouched.
            If inFileName = "" Then
                Exit Sub
            End If

            ' Take the selected file and put into the correct EEProm
            Dim meters() As Byte = My.Computer.FileSystem.ReadAllBytes(inFileName)

            ' Setup the EEProm Based on Controller Selection
            Dim yy As Short
            ' The 527, 537, 547, 557 and 543k controllers use the separate eepromBuf527 layout and
            ' formatter; every other selection uses eepromBuf.
            If Not chooseDevice = "527" And Not chooseDevice = "537" And Not chooseDevice = "547" And Not chooseDevice = "557" And Not chooseDevice = "543k" Then

                ' Exactly as many bytes are copied as the buffer holds, and any extra bytes in the
                ' file are ignored. A file shorter than the buffer makes meters(yy) throw, which
                ' goes to the Catch below.
                For yy = 0 To UBound(eepromBuf)
                    eepromBuf(yy) = meters(yy)
                Next

                ' Format the New Code Into The EEProm Message
                formatEEPROMMessage()

            Else
                For yy = 0 To UBound(eepromBuf527)
                    eepromBuf527(yy) = meters(yy)
                Next

                ' Format the New Code Into The EEProm Message
                formatEEPROMMessage527()
            End If


            Dim sFirstCode As String = inFileName

            Dim separator(0) As Char

            separator(0) = "\"c ' add to initialize an array

            Dim inFileNameArray() As String

            inFileNameArray = sFirstCode.Split(separator)

            ' Refresh what will also be done when Write To Device is pushed
            frmMain.btnWritetoDevice.Text = LangBufferHash.Item("MenuItem3_Click_W2D_0") & ControlChars.NewLine
            ' Only the last part after splitting on the backslash is shown, so "C:\data\a.prm"
            ' appears as 'a.prm'.
            frmMain.btnWritetoDevice.Text += "'" & inFileNameArray(inFileNameArray.Length - 1) & "'" & ControlChars.NewLine
            frmMain.btnWritetoDevice.Text &= LangBufferHash.Item("MenuItem3_Click_W2D_1")

            ' Take care of password if needed for this customer application
            checkPassword()

            ' Enable the write to device and save parameters menu options
            If isDeviceConnected Then
                MenuItem5.Enabled = True
                MenuItem2.Enabled = True
            Else
                MenuItem5.Enabled = False
                MenuItem2.Enabled = False
            End If
            MenuItem6.Enabled = True
            ' Take the hex converted eeprom values and put them into the controller's parameters
            getParameters()


            ' refresh and redraw
            initComponents()
            downloaded = True


            miSavingToDevice.Enabled = True
        Catch ex As Exception
            MsgBox(LangBufferHash.Item("paramReadFailFile"))
            miSavingToDevice.Enabled = False
            MenuItem5.Enabled = False
            Return
        End Try


    End Sub


    ' Saving to device
    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click, miSavingToDevice.Click

        ' Force a code write to controller no matter what
        parameterHoursModified = True
        modemAcildi = True

        ' Check if enabled
        If downloaded Then

            'Calculating the EEprom buffer.
            restoreParameters()
            'Prevent the write with error if there is a Download fail.
            DownloadFail = False
            ' Send the code to the controller
            mainForm.saveParametersToController()
        Else
            MsgBox(LangBufferHash.Item("nothingToDownload"))
        End If


    End Sub


    ' Saving to a file
    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click

        ' Force a code write to a file no matter what
        parameterHoursModified = True

        ' Call the save routine to save the parameters to the chosen file
        Try
            restoreParameters()
            ' These flags are only set when restoreParameters succeeds. Both paths close the form,
            ' but after an error the flags keep their earlier values.
            saveParametersToDevice = False
            saveParametersToFile = True
            saveAsParametersToFile = False
            Me.Close()
        Catch ex As Exception
            MsgBox(LangBufferHash.Item("paramWriteFailFile"))
            Me.Close()
            Return
        End Try

    End Sub

    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        Me.Close()
    End Sub

    'Show the Logo Form
    Private Sub MenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem14.Click
        frmLogo.ShowDialog(Me)
    End Sub

    Private Sub TabPage1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabPage1.Click


    End Sub


    Private Sub mItemEventLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mItemEventLog.Click

        ' Disable the parameter event log download itself
        mItemEventLog.Enabled = False

        createEventLogDataTable()

        ' Get the parameters from the controller EEProm
        mainForm.downloadParametersForEventLOG()

        ' There are no changes to be saved to the code
        parameterHoursModified = False

        MenuItem5.Enabled = True
        MenuItem6.Enabled = True

        ' Take care of password if needed for this customer application
        checkPassword()

        ' Indicate that the file has been downloaded showing the controller's eeprom
        downloaded = True

        ' Enable the parameter event log download again
        mItemEventLog.Enabled = True
    End Sub

    Private Sub valueChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim x As New System.Windows.Forms.NumericUpDown

        'Changes by reflecting the component numbers(Around PGM.)
        If sender.Text = "" Then

            sender.Text = 0
        End If

        ' Name is read late-bound, so a sender without a Name member throws here, and that is
        ' ignored. Only nbrUpDownpgm1 marks the parameters as modified.
        Try
            If sender.Name = "nbrUpDownpgm1" Then
                parameterHoursModified = True
            End If
        Catch ex As Exception
        End Try

    End Sub
End Class
