' Sets up and tears down the parameters window. On load, it fixes the window's style, enables
' MenuItem2 only when a device is connected, sets the status text, places the progress bar inside
' the status bar, and empties five tab pages. On closing, it clears every show flag and resets the
' main form's download counters and progress bar. Two menu handlers forward to the print-to-file
' and printer routines. The padding helpers return labels of a fixed width.
Partial Public Class frmParameters517J
    Inherits System.Windows.Forms.Form

    Friend WithEvents sbpStatus As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sbr As System.Windows.Forms.StatusBar
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem

    'show/hide string parameters Tab
    'show/hide operating parameters Tab
    'show/hide input pins Tab
    'show/hide weekly schedule Tab

    Public Sub AddControlToStatusBar(ByVal sbar As StatusBar, ByVal panelIndex As Integer, ByVal childCtl As Control)
        'add the control to the statusbar
        sbar.Controls.Add(childCtl)
        'initialize 
        Dim childX As Integer = 0
        Dim borderWidth As Integer = 0
        ' The child's x position is the sum of the widths of all preceding panels, plus one pixel
        ' per preceding panel for its border. For example, with panelIndex 2 and earlier widths
        ' 100 and 150, childX is 250 and borderWidth is 2, so the control sits at (252, 2).
        If panelIndex > 0 Then
            'get the borderwidth and child x location
            For I As Integer = 0 To panelIndex - 1
                childX += sbar.Panels(I).Width
                borderWidth += 1
            Next
        End If
        'set the child location and size
        childCtl.Location = New Point(childX + borderWidth, 2)
        ' The width loses the same border pixels that were added to the x position. The height is
        ' reduced by 2 to match the y offset of 2.
        childCtl.Size = New Size((sbar.Panels(panelIndex).Width - borderWidth), sbar.Height - 2)
    End Sub

    Private Sub MenuItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem12.Click
        printToFile()
    End Sub

    Private Sub MenuItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem13.Click
        sendToPrinter()
    End Sub

    ''' <summary>
    ''' The label is padded with strLength dots and then cut to strLength, so the result always has
    ''' exactly strLength characters. For example, "Speed" with length 8 gives "Speed...". A
    ''' negative length makes Substring throw.
    ''' </summary>
    Private Function formatParameterLabel(ByVal paramaterLabel As String, ByVal strLength As Integer) As String
        For i As Integer = 1 To strLength
            paramaterLabel &= "."
        Next
        Return paramaterLabel.Substring(0, strLength)
    End Function

    ''' <summary>
    ''' Works the same way, but pads with fillWith instead of dots.
    ''' </summary>
    Private Function formatParameterLabel(ByVal paramaterLabel As String, ByVal strLength As Integer, ByVal fillWith As Char) As String
        For i As Integer = 1 To strLength
            paramaterLabel &= fillWith
        Next
        Return paramaterLabel.Substring(0, strLength)
    End Function

    Private Sub frmParameters517J_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        MenuItem5.Enabled = False
        showPGMParam = False
        showFactoryParam = False
        showStringParam = False
        showSensorParam = False
        showOperatingParam = False
        showInputRelayParam = False
        showWeeklySchedule = False

        ' Resets the main form's download state so that a later download starts from zero.
        mainForm.downloadSta = 0
        downloaded = True
        mainForm.message_sent = False
        mainForm.ProgressBar1.Value = 0
        mainForm.cntSerialportwarn = 0
    End Sub

    Private Sub frmParameters517J_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The Icon constructor throws if this file is missing from the startup folder.
        Me.Icon = New System.Drawing.Icon(Application.StartupPath & "\genseticonNNnn.ico")
        Me.MenuItem10.Visible = False
        Me.MenuItem9.Visible = False
        Me.MaximizeBox = False
        Me.FormBorderStyle = FormBorderStyle.FixedSingle

        If isDeviceConnected Then
            MenuItem2.Enabled = True
        Else
            MenuItem2.Enabled = False
        End If
        'TabControl1
        With TabControl1
            .Font = New Font("Arial", 8, FontStyle.Bold, GraphicsUnit.Point)
        End With
        If isDeviceConnected Then
            MenuItem2.Enabled = True
        Else
            MenuItem2.Enabled = False
        End If

        'initialize the progress bar
        Me.AddControlToStatusBar(sbr, 2, ProgressBar1)

        'manage the status
        sbpStatus.Text = CStr(LangugaeManagment.LangBufferHash("strParametreClick"))

        ' TabControl1 must have at least five pages, or this indexing throws.
        Me.TabControl1.TabPages(0).Controls.Clear()
        Me.TabControl1.TabPages(1).Controls.Clear()
        Me.TabControl1.TabPages(2).Controls.Clear()
        Me.TabControl1.TabPages(3).Controls.Clear()
        Me.TabControl1.TabPages(4).Controls.Clear()
        ProgressBar1.Value = 0

    End Sub

    Private Sub TabPage1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabPage1.Click

    End Sub

End Class
