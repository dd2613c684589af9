' Sets up the parameters window when it opens and resets shared state when it closes. On load it
' sets the icon and tab font, hides two menu items, enables MenuItem2 only while a device is
' connected, places the progress bar over the third status bar panel and empties the first five
' tab pages. On closing it clears the show flags and zeroes the download, progress and warning
' values on mainForm. Two menu handlers pass straight to printToFile and sendToPrinter.
Imports ADODB
Imports TextBoxValidate
Imports System.Windows.Forms.Control


Partial Public Class frmParameters217
    Inherits System.Windows.Forms.Form

    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents sbr As System.Windows.Forms.StatusBar
    Friend WithEvents sbpStatus As System.Windows.Forms.StatusBarPanel

    ''' <summary>
    ''' Sums the widths of all panels before panelIndex and adds one pixel per panel as a separator.
    ''' For example, with panel widths 100 and 80 and panelIndex 2, the control goes to x = 180 + 2
    ''' = 182 and is 2 pixels narrower than panel 2. panelIndex must be a valid panel index.
    ''' </summary>
    Public Sub AddControlToStatusBar(ByVal sbar As StatusBar, ByVal panelIndex As Integer, ByVal childCtl As Control)
        'Add childCtl as a child control of the StatusBar.
        sbar.Controls.Add(childCtl)
        Dim panelEdgeLocationPixels As Integer = 0
        Dim spaceBetweenPanels As Integer = 0
        If panelIndex > 0 Then
            For idx As Integer = 0 To panelIndex - 1
                panelEdgeLocationPixels += sbar.Panels(idx).Width
                spaceBetweenPanels += 1
            Next
        End If
        'Place the Control at the left edge of its panel.
        childCtl.Location = New Point(panelEdgeLocationPixels + spaceBetweenPanels, 2)

        'Make the control a little smaller than the StatusBar.
        childCtl.Size = New Size(sbar.Panels(panelIndex).Width - spaceBetweenPanels, sbar.Height - 2)
    End Sub
    Private Sub MenuItem12_Click(sender As Object, e As EventArgs) Handles MenuItem12.Click
        printToFile()
    End Sub

    Private Sub MenuItem13_Click(sender As Object, e As EventArgs) Handles MenuItem13.Click
        sendToPrinter()
    End Sub

    ''' <summary>
    ''' Pads with strLength dots and then cuts to strLength, so short labels are padded and long
    ''' ones truncated. For example, "Volt" with 8 gives "Volt....".
    ''' </summary>
    Private Function formatParameterLabel(ByVal paramaterLabel As String, ByVal strLength As Integer) As String
        Dim operationString As String = paramaterLabel
        For i As Integer = 1 To strLength
            operationString &= "."
        Next
        formatParameterLabel = operationString.Substring(0, strLength)
    End Function

    ''' <summary>
    ''' Works the same way but pads with fillWith, so "Volt" with 6 and '-' gives "Volt--".
    ''' </summary>
    Private Function formatParameterLabel(ByVal paramaterLabel As String, ByVal strLength As Integer, ByVal fillWith As Char) As String
        Dim operationString As String = paramaterLabel
        For i As Integer = 1 To strLength
            operationString &= fillWith
        Next
        formatParameterLabel = operationString.Substring(0, strLength)
    End Function

    Private Sub frmParameters217_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        MenuItem5.Enabled = False
        showPGMParam = False
        showFactoryParam = False
        showStringParam = False
        showSensorParam = False
        showOperatingParam = False
        showInputRelayParam = False
        showWeeklySchedule = False
        ' Returns mainForm's download status, progress bar and serial-port warning count to zero.
        mainForm.downloadSta = 0
        downloaded = True
        mainForm.message_sent = False
        mainForm.ProgressBar1.Value = 0
        mainForm.cntSerialportwarn = 0

    End Sub

    Private Sub frmParameters217_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        Icon = New Icon(Application.StartupPath & "\genseticonNNnn.ico")
        MenuItem10.Visible = False

        MenuItem9.Visible = False
        TabControl1.Font = New Font("Arial", 8, FontStyle.Bold, GraphicsUnit.Point)
        MenuItem10.Visible = False
        If isDeviceConnected Then
            MenuItem2.Enabled = True
        Else
            MenuItem2.Enabled = False
        End If
        ' ------- ProgressBar1
        AddControlToStatusBar(sbr, 2, ProgressBar1)

        ' -------- Set labels
        sbpStatus.Text = CStr(LangBufferHash("strParametreClick"))
        ' Reset tabel
        TabControl1.TabPages(0).Controls.Clear()
        ' Together with the first page above, pages 1 to 4 are emptied, so TabControl1 needs at
        ' least five pages or these indexes throw.
        TabControl1.TabPages(1).Controls.Clear()
        TabControl1.TabPages(2).Controls.Clear()
        TabControl1.TabPages(3).Controls.Clear()
        TabControl1.TabPages(4).Controls.Clear()

        ProgressBar1.Value = 0
    End Sub


    Private Sub TabPage1_Click(sender As Object, e As EventArgs) Handles TabPage1.Click

    End Sub


End Class
