' Part of a parameters form that places a progress bar inside a status bar panel, pads labels to a
' fixed width, resets shared state on close and flags edits. On load it enables a menu item by
' connection state, docks the progress bar into the third panel and empties five tab pages.
' Closing clears the form's flags and zeroes the download counters and progress on mainForm.
Partial Public Class frmParameters517
    Inherits System.Windows.Forms.Form

    Friend WithEvents sbpStatus As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sbr As System.Windows.Forms.StatusBar

    Dim showPGMParam, showFactoryParam, showStringParam, showSensorParam, _
    showOperatingParam, showInputRelayParam, showWeeklySchedule As Boolean

    ' add a control to a sibling statusbar
    Public Sub AddControlToStatusBar(ByVal sbar As StatusBar, ByVal panelIndex As Integer, ByVal childCtl As Control)
        sbar.Controls.Add(childCtl)
        Dim pixels As Integer = 0
        Dim lead As Integer = 0
        Dim i As Integer

        ' find left hand edge of panel with specified index
        If panelIndex > 0 Then
            ' Sums the widths of every panel left of panelIndex; lead adds one pixel per preceding
            ' panel. Example: panels of 100 and 150 with panelIndex 2 give x = 252 and width =
            ' panel 2 width minus 2.
            For i = 0 To panelIndex - 1
                pixels += sbar.Panels(i).Width
                lead += 1
            Next
        End If

        ' so, now we know how far to the right to set the location
        childCtl.Location = New Point(pixels + lead, 2)

        ' now, create a new size for the child
        childCtl.Size = New Size(sbar.Panels(panelIndex).Width - lead, sbar.Height - 2)
    End Sub

    ''' <summary>
    ''' Appends strLength dots, then cuts to strLength, so short labels are padded and long ones
    ''' truncated: ("Speed", 8) gives "Speed..." and ("Frequency", 4) gives "Freq".
    ''' </summary>
    Private Function formatParameterLabel(paramaterLabel As String, strLength As Integer) As String
        For i = 1 To strLength
            paramaterLabel &= "."
        Next
        formatParameterLabel = paramaterLabel.Substring(0, strLength)
    End Function
    ''' <summary>
    ''' Same padding and truncation, using fillWith instead of dots.
    ''' </summary>
    Private Function formatParameterLabel(paramaterLabel As String, strLength As Integer, fillWith As Char) As String
        For i = 1 To strLength
            paramaterLabel &= fillWith
        Next
        formatParameterLabel = paramaterLabel.Substring(0, strLength)
    End Function

    Private Sub frmParameters517_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        MenuItem5.Enabled = False
        showPGMParam = False
        showFactoryParam = False
        showStringParam = False
        showSensorParam = False
        showOperatingParam = False
        showInputRelayParam = False
        showWeeklySchedule = False
        ' Zeroes mainForm's download status, message counter, progress and serial-port warning
        ' count.
        mainForm.downloadSta = 0
        downloaded = True
        mainForm.message_sent = 0
        mainForm.ProgressBar1.Value = 0
        mainForm.cntSerialportwarn = 0

    End Sub

    Private Sub frmParameters517_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Icon = New Icon(Application.StartupPath & "\genseticonNNnn.ico")
        With TabControl1
            .Font = New Font("Arial", 8, FontStyle.Bold, GraphicsUnit.Point)
        End With
        If isDeviceConnected = True Then
            MenuItem2.Enabled = True
        Else
            MenuItem2.Enabled = False
        End If
        ' Index 2 puts the bar after the first two panels; sbr needs at least three panels.
        AddControlToStatusBar(sbr, 2, ProgressBar1)
        sbpStatus.Text = LangugaeManagment.LangBufferHash.Item("strParametreClick")
        ' TabControl1 must have at least five pages, or these indexes throw.
        TabControl1.TabPages(0).Controls.Clear()
        TabControl1.TabPages(1).Controls.Clear()
        TabControl1.TabPages(2).Controls.Clear()
        TabControl1.TabPages(3).Controls.Clear()
        TabControl1.TabPages(4).Controls.Clear()
        ProgressBar1.Value = 0
    End Sub

    ''' <summary>
    ''' Late-bound on sender, so any control with Text and Name works; blank text becomes 0, then
    ''' the edit flags are set, with the hours flag only for "calsaat" names or "nbrUpDownpgm4".
    ''' </summary>
    Private Sub valueChanged(sender As Object, e As EventArgs)

        Dim c As New NumericUpDown
        If sender.Text = "" Then
            sender.Text = 0
        End If
        Try
            parameterModified = True
            If sender.Name.ToString.Contains("calsaat") Then
                parameterHoursModified = True
            End If
            If sender.Name = "nbrUpDownpgm4" Then
                parameterHoursModified = True
            End If
        Catch ex As Exception
        End Try

    End Sub

End Class
