' Shows a form of gauges placed from an XML layout file, and lets the user move and resize them in
' a design mode that writes each new position back to that file. On load, positionAlarms and
' positionControls read the layout, build name, variable and unit lookups, add captions and place
' fixed boxes. In design mode a click calls settleGauge or settleControl, which hides the control
' and frames it with picHandler. Dragging picHandler moves the frame on a 5-pixel grid, and
' dragging picCorner resizes it within per-type minimums. releaseGauge then fits the control into
' the frame, shows its caption and border again and calls saveGaugePosition, so the select,
' adjust, release order must hold; activeGauge, hasActiveGauge and activeGaugeName carry the
' selection between handlers. A report button writes the current readings to a tab-separated file.
Imports System.IO
Imports System.Drawing
Imports System.Text
Imports System.Data
Imports System.Data.OleDb
Imports System.Math
Public Class frmShowGauges
    Inherits System.Windows.Forms.Form


    Private objComponents As String
    ''' <summary>
    ''' True while design mode is on; settleGauge and settleControl do nothing while it is False.
    ''' </summary>
    Private isDesign As Boolean
    ''' <summary>
    ''' True between a left press on picHandler and its release; picHandler_MouseMove moves the
    ''' frame only while it is set.
    ''' </summary>
    Private m_Dragging As Boolean
    ''' <summary>
    ''' Set by a press on picCorner and cleared on its release; dragCorner resizes only while it is
    ''' set.
    ''' </summary>
    Private c_Dragging As Boolean
    ''' <summary>
    ''' Press position inside picHandler or picCorner, in that control's own coordinates; both the
    ''' move and the corner resize read these, so each new press overwrites them.
    ''' </summary>
    Private m_StartX As Integer
    Private m_StartY As Integer
    Private c_StartX As Integer
    Private c_StartY As Integer
    ''' <summary>
    ''' Control being edited, or Nothing when there is no selection. releaseGauge, saveGaugePosition
    ''' and the context menu items use it without a check, so they need a selection to exist when
    ''' they run.
    ''' </summary>
    Private activeGauge As Windows.Forms.Control
    ''' <summary>
    ''' Name of the selected control, empty when there is none; the form click, the design-mode
    ''' switch and positionCorners test it, and deleteGauge looks up the layout row with it.
    ''' </summary>
    Private activeGaugeName As String
    ''' <summary>
    ''' Set when a control is selected; settleGauge and settleControl release the previous control
    ''' first when it is set.
    ''' </summary>
    Private hasActiveGauge As Boolean
    ''' <summary>
    ''' Holds the caption label made most recently by positionControls; each caption is also added
    ''' to the form's Controls and is later found by its lbl-prefixed name.
    ''' </summary>
    Private WithEvents ctlLabel As Label
    Private WithEvents picBorder As PictureBox
    ''' <summary>
    ''' firstCollision becomes True when detectCollision counts its first overlap; collisionCount is
    ''' reset on each left press on picHandler.
    ''' </summary>
    Private firstCollision As Boolean
    Private collisionCount As Integer
    ''' <summary>
    ''' Snap step in pixels for moving the frame; Load sets both to 5.
    ''' </summary>
    Private gridWidth As Integer
    Private gridHeight As Integer
    Private gridDrawn As Boolean
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Clears the shared GaugeAcik flag once the form has closed.
    ''' </summary>
    Private Sub frmShowGauges_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        GaugeAcik = False
    End Sub
    ''' <summary>
    ''' English names of the 30 reported readings, in the same order as the first lines of the
    ''' report. ReportGaugeValues splits this on commas, so no name may contain a comma.
    ''' </summary>
    Public Const GaugeVariables_En As String = "Mains voltage R-N,Mains voltage Y-N,Mains voltage B-N,Mains voltage R-Y,Mains voltage Y-B,Mains voltage B-R,Genset voltage R-N,Genset voltage Y-N,Genset voltage B-N,Genset voltage R-Y,Genset voltage Y-B,Genset voltage B-R,Load Current R,Load Current Y,Load Current B,Genset frequency,Genset KW,Genset total CosPhi,Battery voltage,Coolant temperature,Oil pressure,Fuel level,Oil Temperature,Canopy Temprature,Earth Fault Current,RPM,Mains Frequency,Apperant Power-1,Apperant Power-2,Apperant Power-3"
    Private Sub frmShowGauges_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Copies the shared mute flag into this form's checkbox; when the value changes, the
        ' CheckStateChanged handler writes it back to the main form.
        If chkMuteChecked = True Then
            chkgaugealarmmute.Checked = True
        Else
            chkgaugealarmmute.Checked = False
        End If
        lblDevice.Text = "DKG" + OSChooseDevice
        lblPortName.Text = "Port: " + tempItemDataPort.Name
        boxStatus.Visible = False
        Me.AutoScroll = False
        ' The wait cursor, and the curtain brought to the front below, cover the form while layout
        ' runs; DoEvents lets the cursor change paint before the work starts.
        Me.Cursor = Cursors.WaitCursor
        gridWidth = 5
        gridHeight = 5
        Application.DoEvents()
        ' Puts the progress bar inside panel 2 of the status bar; positionControls advances it as
        ' it reads rows.
        AddControlToStatusBar(sbShowGauges, 2, ProgressBar1)
        ' Starts outside design mode with no selection and no collisions.
        isDesign = False
        hasActiveGauge = False
        firstCollision = False
        collisionCount = 0
        activeGaugeName = ""
        ' The curtain hides the gauges while they are placed and is sent back after the timer
        ' starts.
        picCurtain.BringToFront()
        boxStatus.Visible = False
        boxDigitalClock.Visible = False
        boxDigitalDate.Visible = False
        boxStatus.Visible = False
        ' The alarm box is placed first, then the gauges; both read the same layout file.
        positionAlarms()
        positionControls()
        ProgressBar1.Value = 0
        sbpText.Text = LocRM.GetString("strGaugesLoaded")
        sbpStatus.Text = ""
        ' Checking chkSwitch here runs its CheckedChanged handler, which enters design mode.
        If showGaugesInDesignMode = True Then
            chkSwitch.Checked = True
        End If
        Me.Cursor = Cursors.Arrow
        isGaugeFromOpen = True
        tmrUpdateGaugeValues.Enabled = True
        picCurtain.SendToBack()
        Me.AutoScroll = True
        ' The report button is shown only for version selections 3 and 4.
        If (insideVersionSelect = 4) Or (insideVersionSelect = 3) Then
            btnGaugeReport.Visible = True
        Else
            btnGaugeReport.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Resizes the curtain on each paint to 20 pixels narrower and 46 pixels shorter than the
    ''' form's outer size.
    ''' </summary>
    Private Sub frmShowGauges_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        picCurtain.SetBounds(0, 0, Me.Width - 20, Me.Height - 46)
    End Sub

    ''' <summary>
    ''' Clicking the bare form ends editing of the selected control and saves its position; the
    ''' selection fields stay set.
    ''' </summary>
    Private Sub frmShowGauges_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
        If Not (activeGaugeName = "") Then
            releaseGauge()
        End If
    End Sub

    ''' <summary>
    ''' Clears the open flag, forces a collection and disposes the form from inside its own Closing
    ''' handler.
    ''' </summary>
    Private Sub frmShowGauges_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        isGaugeFromOpen = False
        GC.Collect()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Applies the layout rows named boxAlarms to the alarm box: text from the current language's
    ''' column plus bounds. When several rows match, the last one wins. Without a file it waits 100
    ''' ms and keeps the designed placement, and any read or conversion error shows a message.
    ''' </summary>
    Private Sub positionAlarms()
        Dim alarmSet As DataSet
        Dim foundRows() As DataRow
        Dim objRow As DataRow
        Dim i As Integer
        Dim table As DataTable
        Dim queryString As String
        Try
            alarmSet = New DataSet
            queryString = "name='boxAlarms'"
            If File.Exists(Application.StartupPath + "\J33Y01A.xml") Then
                i = 0
                alarmSet.ReadXml(Application.StartupPath + "\J33Y01A.xml")
                table = alarmSet.Tables(0)
                foundRows = table.Select(queryString)
                If foundRows.Length >= 1 Then

                    ProgressBar1.Maximum = foundRows.Length
                    sbpText.Text = foundRows.Length & LocRM.GetString("strGaugesLoading")

                    For Each objRow In foundRows
                        ' The text column is picked by appending reg_language to text, so the file
                        ' needs one text column per language.
                        boxAlarms.Text = objRow("text" & reg_language)
                        boxAlarms.Left = objRow("left")
                        boxAlarms.Top = objRow("top")
                        boxAlarms.Width = objRow("width")
                        boxAlarms.Height = objRow("height")
                    Next
                End If
            Else : System.Threading.Thread.Sleep(100) : End If

        Catch ex As Exception
            MsgBox("XML Error")
        End Try
    End Sub

    ''' <summary>
    ''' Places every layout row that is marked visible and has a nonzero type. Each row also fills
    ''' gaugeVariables (name to variable), gaugeControls (variable to name) and gaugeUnits (name to
    ''' unit), so a repeated name or variable overwrites the earlier entry. Types 1 to 3 get a
    ''' caption label, 4, 8 and 9 place the status, date and clock boxes, and 6 does nothing. A
    ''' missing file waits 100 ms and places nothing.
    ''' </summary>
    Private Sub positionControls()
        Dim x As Integer
        Dim y As Integer
        Dim iFound As Integer
        Dim ws As DataSet
        Dim foundRows() As DataRow
        Dim objRow As DataRow
        Dim i As Integer
        Dim table As DataTable
        Dim queryString As String
        Try
            ws = New DataSet
            queryString = "visible=True AND type<>0"
            If File.Exists(Application.StartupPath & "\J33Y01A.xml") Then
                ' The file is read again until a read finds matching rows, at most 11 times; the
                ' Exit For after placement ends the retries. The same counter is advanced once per
                ' row for the progress bar.
                For i = 0 To 10
                    ws.ReadXml(Application.StartupPath & "\J33Y01A.xml")
                    table = ws.Tables(0)
                    foundRows = table.Select(queryString)
                    If foundRows.Length >= 1 Then

                        ProgressBar1.Maximum = foundRows.Length
                        sbpText.Text = foundRows.Length & LocRM.GetString("strGaugesLoading")

                        For Each objRow In foundRows
                            gaugeVariables(objRow("name")) = objRow("variable")
                            gaugeControls(objRow("variable")) = objRow("name")
                            i = i + 1
                            ProgressBar1.Value = i
                            ' x and y track a wrapped grid: x advances 152 per row, plus 78 for
                            ' type 3. Once the next 152 would reach the form width, x goes back to
                            ' 30 and y grows by 160.
                            If (x + 152) >= Me.Width Then
                                iFound = 0
                                x = 30
                                y = y + 160
                            End If
                            sbpStatus.Text = objRow("text" & reg_language)
                            gaugeUnits(objRow("name")) = objRow("unitofmeasure")
                            ' Type 1 adds both a border picture and a caption to the form; types 2
                            ' and 3 create a border picture but do not add it.
                            If objRow("type") = 1 Then
                                picBorder = New PictureBox
                                Me.Controls.Add(picBorder)
                                ctlLabel = New Label
                                With ctlLabel
                                    ' The caption is named lbl plus the row name so that
                                    ' releaseGauge and settleGauge can find it again.
                                    .Name = "lbl" & objRow("name")
                                    .BringToFront()
                                    .BorderStyle = BorderStyle.Fixed3D
                                    .AutoSize = True
                                    ctlLabel.Font = New Font("Arial", 8, FontStyle.Regular)
                                    ' The centering below reads the label's auto-sized width, so
                                    ' the text and font are set before it.
                                    .Text = objRow("text" & reg_language)
                                    .TextAlign = ContentAlignment.MiddleCenter
                                    .Visible = False
                                    Me.Controls.Add(ctlLabel)
                                    If objRow("left") <> "" Then
                                        ' Centers the caption under the gauge: left 100, width 200
                                        ' and a 60-pixel label give 100 + (200 - 60) / 2 = 170. An
                                        ' empty left or top leaves that coordinate at its default.
                                        .Left = CInt(CInt(objRow("left")) + CInt(objRow("width") - .Width) / 2)
                                    End If
                                    If objRow("top") <> "" Then
                                        ' Puts the caption 10 pixels below the gauge's bottom
                                        ' edge: top 50 and height 120 give 180.
                                        .Top = CInt(objRow("top")) + CInt(objRow("height")) + 10
                                    End If
                                    .Visible = True
                                End With
                            ElseIf objRow("type") = 2 Then
                                picBorder = New PictureBox
                                ctlLabel = New Label
                                With ctlLabel
                                    .Name = "lbl" & objRow("name")
                                    .BringToFront()
                                    .BorderStyle = BorderStyle.Fixed3D
                                    .AutoSize = True
                                    .Font = New Font("Arial", 8, FontStyle.Regular)
                                    .Text = objRow("text" & reg_language)
                                    .TextAlign = ContentAlignment.MiddleCenter
                                    .Visible = False
                                    Me.Controls.Add(ctlLabel)
                                    If objRow("left") <> "" Then
                                        .Left = CInt(CInt(objRow("left")) + CInt(objRow("width") - .Width) / 2)
                                    End If
                                    If objRow("top") <> "" Then
                                        .Top = CInt(objRow("top")) + CInt(objRow("height")) + 10
                                    End If
                                    .Visible = True
                                End With
                            ElseIf objRow("type") = 3 Then
                                picBorder = New PictureBox
                                ctlLabel = New Label
                                With ctlLabel
                                    .Name = "lbl" & objRow("name")
                                    .BringToFront()
                                    .BorderStyle = BorderStyle.Fixed3D
                                    .AutoSize = True
                                    .Font = New Font("Arial", 8, FontStyle.Regular)
                                    .Text = objRow("text" & reg_language)
                                    .TextAlign = ContentAlignment.MiddleCenter
                                    .Visible = False
                                    Me.Controls.Add(ctlLabel)
                                    If objRow("left") <> "" Then
                                        .Left = CInt(CInt(objRow("left")) + CInt(objRow("width") - .Width) / 2)
                                    End If
                                    If objRow("top") <> "" Then
                                        .Top = CInt(objRow("top")) + CInt(objRow("height")) + 10
                                    End If
                                    .Visible = True
                                End With
                                x = x + 78
                            ElseIf objRow("type") = 4 Then
                                ' Type 4 rows set the status box's bounds and visibility straight
                                ' from the row.
                                boxStatus.Left = objRow("left")
                                boxStatus.Top = objRow("top")
                                boxStatus.Width = objRow("width")
                                boxStatus.Height = objRow("height")
                                boxStatus.Visible = objRow("visible")
                                If chooseDevice = "207" Then

                                ElseIf chooseDevice = "217" Or chooseDevice = "215" Then

                                ElseIf chooseDevice = "307" Or chooseDevice = "307m" Then

                                ElseIf chooseDevice = "317" Then

                                ElseIf chooseDevice = "507" Or chooseDevice = "527" Then

                                ElseIf chooseDevice = "547" Or chooseDevice = "543k" Then
                                    If OSChooseDevice = "119" Or OSChooseDevice = "109" Or OSChooseDevice = "119-J" Or OSChooseDevice = "109-J" Then

                                    ElseIf OSChooseDevice = "308" Or OSChooseDevice = "119" Or OSChooseDevice = "119" Then

                                    End If
                                ElseIf chooseDevice = "517" Or chooseDevice = "537" Or chooseDevice = "557" Then

                                    If OSChooseDevice = "517" Or OSChooseDevice = "537" Then

                                    ElseIf OSChooseDevice = "319-J" Or OSChooseDevice = "319" Then

                                    End If


                                End If
                                ' Version selection 3 disables the status box.
                                If insideVersionSelect = 3 Then
                                    boxStatus.Enabled = False
                                End If
                            ElseIf objRow("type") = 6 Then
                            ElseIf objRow("type") = 8 Then
                                boxDigitalDate.Left = objRow("left")
                                boxDigitalDate.Top = objRow("top")

                                ' The date and clock boxes take their position from the row but
                                ' always get a fixed size of 240 by 96.
                                boxDigitalDate.Width = 240
                                boxDigitalDate.Height = 96
                                boxDigitalDate.Visible = objRow("visible")
                            ElseIf objRow("type") = 9 Then
                                boxDigitalClock.Left = objRow("left")
                                boxDigitalClock.Top = objRow("top")
                                boxDigitalClock.Width = 240
                                boxDigitalClock.Height = 96
                                boxDigitalClock.Visible = objRow("visible")
                            End If
                            iFound = iFound + 1
                            x = x + 152
                        Next
                        Exit For
                    End If
                Next
            Else : System.Threading.Thread.Sleep(100) : End If
            ' Errors end placement with a message; controls placed so far stay on the form.
            ws.Clear()
            ws = Nothing
        Catch ex As Exception
            MsgBox("XML Error")
        End Try
    End Sub

    ''' <summary>
    ''' Loads a delimited text file into a table whose columns are Field0 to FieldN-1, where N is
    ''' the number of fields on the first line. The first line is data, not a header, and becomes
    ''' the first row. Later lines fill at most 24 fields. A shorter line leaves the remaining
    ''' columns empty, and a line with more fields than there are columns raises an error. Any
    ''' error, including an empty file whose first read returns Nothing, shows a message and returns
    ''' an empty table named Empty.
    ''' </summary>
    Private Function BuildDataTable(ByVal fileFullPath As String, ByVal seperator As Char) As System.Data.DataTable

        ' create the data table object
        Dim dataTable As New DataTable("MyTable")
        ' declare variables
        Dim reader As StreamReader = Nothing
        Dim fields() As String
        Dim objRow As DataRow
        Dim i As Integer
        Try
            ' open text file for reading
            reader = File.OpenText(fileFullPath)
            ' read first line and put field names into array
            fields = reader.ReadLine.Split(seperator)
            ' loop through array creating data field definitions
            For i = 0 To fields.Length - 1
                dataTable.Columns.Add(New DataColumn("Field" & i))
            Next
            ' add first row of actual data to data table
            objRow = dataTable.NewRow
            For i = 0 To fields.Length - 1
                objRow(i) = fields(i).ToString
            Next
            dataTable.Rows.Add(objRow)
            ' loop through rest of lines adding them to data table
            Do While reader.Peek <> -1

                fields = reader.ReadLine.Split(seperator)

                objRow = dataTable.NewRow

                For i = 0 To fields.Length - 1
                    ' Caps each later line at indexes 0 to 23; fields past that are dropped.
                    If i = 24 Then
                        Exit For
                    End If
                    objRow(i) = fields(i).ToString

                Next
                dataTable.Rows.Add(objRow)
            Loop

        Catch ex As Exception
            MsgBox("Error building datatable: " & ex.Message)
            ' Returned from the Catch; the Finally still closes the reader before the method
            ' returns.
            Return New DataTable("Empty")

        Finally
            ' make sure file gets closed
            If reader IsNot Nothing Then
                reader.Close()
            End If
        End Try

        Return dataTable

    End Function

    ''' <summary>
    ''' Writes the selected control's current bounds into its row of the layout and saves the file.
    ''' The default file is read only when no saved layout exists, so the first save creates the
    ''' saved layout from the default. Rows are matched by control name; when nothing matches,
    ''' nothing is written.
    ''' </summary>
    Private Sub saveGaugePosition()
        Dim gauges As New DataSet
        ' This first check uses the saved layout under the startup path.
        If File.Exists(Application.StartupPath + "\J33Y01A.xml") Then
            gauges.ReadXml(Application.StartupPath + "\J33Y01A.xml")
        ElseIf File.Exists(Application.StartupPath + "\J12Y01A.xml") Then
            Dim i As Integer
            For i = 0 To 5
                gauges.ReadXml(Application.StartupPath + "\J12Y01A.xml")
                If File.Exists(Application.StartupPath + "\J12Y01A.xml") Then
                    Exit For
                Else
                    System.Threading.Thread.Sleep(100)
                End If
            Next
        End If
        Dim table As DataTable = gauges.Tables(0)

        Dim queryString = "name='" & activeGauge.Name & "'"

        Dim foundRows() As DataRow = table.Select(queryString)

        If (foundRows.Length >= 1) Then
            For Each objRow In foundRows
                ' AutoScrollPosition is negative once the form is scrolled, so subtracting it
                ' stores scroll-independent coordinates: a gauge shown at top 50 with the form
                ' scrolled down 200 (Y = -200) is saved at 250.
                objRow("left") = activeGauge.Left - Me.AutoScrollPosition.X
                objRow("top") = activeGauge.Top - Me.AutoScrollPosition.Y
                objRow("width") = activeGauge.Width
                objRow("height") = activeGauge.Height
            Next
            gauges.AcceptChanges()
            gauges.WriteXml(Application.StartupPath + "/J33Y01A.xml")
        End If
        gauges.Clear()
        gauges = Nothing

    End Sub

    ''' <summary>
    ''' Stretches picHandler so its right and bottom edges sit 7 pixels past the given point, and
    ''' keeps its left and top fixed. dragCorner passes the grip's new spot: a frame left of 100 and
    ''' a grip at 340 give a width of 340 + 7 - 100 = 247.
    ''' </summary>
    Private Sub positionPicture(ByVal ctl As Windows.Forms.Control, ByVal xCoord As Integer, ByVal yCoord As Integer)
        xCoord = xCoord + 7
        yCoord = yCoord + 7
        Dim width As Integer = xCoord - picHandler.Left
        Dim height As Integer = yCoord - picHandler.Top
        picHandler.SetBounds(picHandler.Left, picHandler.Top, width, height)
    End Sub

    ''' <summary>
    ''' Ends editing. It hides the frame and the corner grip, fits the selected control into the
    ''' frame according to its type, shows it again with its caption and border, and saves the new
    ''' bounds. The frame keeps a 7-pixel margin on each side, so the control gets the frame's
    ''' bounds shrunk by 7 all round. Clearing the selection fields is left to the caller.
    ''' </summary>
    Private Sub releaseGauge()
        picHandler.Visible = False
        picCorner.Visible = False
        If m_Dragging = True Then
            m_Dragging = False
        End If
        ' For the three-to-one gauge types, the inner area is pushed toward a width three times
        ' its height, then the frame is kept at no less than 201 by 67. A frame of 164 by 74 has
        ' an inner area of 150 by 60: it fails the first test, passes the second and gets width
        ' 180, which the minimum raises to 201.
        If activeGauge.GetType().ToString() = "AxdtkmGauge3.AxctlGauge" Or activeGauge.GetType().ToString() = "AxdtkmGauge6.AxctlGauge" Then
            If (picHandler.Width - 14) > (picHandler.Height - 14) * 3 Then
                picHandler.Height = CInt((picHandler.Width - 14) / 3)
            End If
            If (picHandler.Width - 14) <= 3 * (picHandler.Height - 14) Then
                picHandler.Width = (picHandler.Height - 14) * 3
            End If

            If picHandler.Width < 201 Then
                picHandler.Width = 201
            End If
            If picHandler.Height < 67 Then
                picHandler.Height = 67
            End If

            activeGauge.SetBounds(picHandler.Left + 7, picHandler.Top + 7, picHandler.Width - 14, picHandler.Height - 14)
        ElseIf activeGauge.GetType().ToString() = "AxdtkmGauge5.AxctlGauge" Then
            If (picHandler.Width - 14) > 5 * (picHandler.Height - 14) Then
                picHandler.Height = CInt((picHandler.Width - 14) / 5)
            End If
            If (picHandler.Width - 14) <= 5 * (picHandler.Height - 14) Then
                picHandler.Width = (picHandler.Height - 14) * 5
            End If

            If picHandler.Width < 130 Then
                picHandler.Width = 130
            End If

            If picHandler.Height < 26 Then
                picHandler.Height = 26
            End If
            activeGauge.SetBounds(picHandler.Left + 7, picHandler.Top + 7, picHandler.Width - 14, picHandler.Height - 14)

        ElseIf activeGauge.GetType().ToString() = "System.Windows.Forms.GroupBox" Then
            activeGauge.SetBounds(picHandler.Left, picHandler.Top, picHandler.Width, picHandler.Height)
        ElseIf activeGauge.GetType().ToString() = "dalteroDigitalClock.ctlDigitalClock" Then

        ElseIf activeGauge.GetType().ToString() = "dalteroDigitalDate.ctlDigitalDate" Then

        Else
            ' Other gauges are made square from the larger side: a frame of 150 by 120 becomes 150
            ' by 150.
            If picHandler.Width > picHandler.Height Then
                picHandler.Height = picHandler.Width
            End If
            If picHandler.Width <= picHandler.Height Then
                picHandler.Width = picHandler.Height
            End If
            activeGauge.SetBounds(picHandler.Left + 7, picHandler.Top + 7, picHandler.Width - 14, picHandler.Height - 14)
        End If
        activeGauge.Visible = True
        ' Only gauges that have a caption and a border get them moved: the caption is centered
        ' again 10 pixels below the gauge, and the border wraps it with the same 7-pixel margin.
        If Not (activeGauge.GetType().ToString() = "System.Windows.Forms.GroupBox") And Not (activeGauge.GetType().ToString() = "daltero705Gauge8.ctl705Status") And Not (activeGauge.GetType().ToString() = "dalteroDigitalClock.ctlDigitalClock") And Not (activeGauge.GetType().ToString() = "dalteroDigitalDate.ctlDigitalDate") Then
            Dim capL As Windows.Forms.Control = GetControl(Me, "lbl" & activeGauge.Name)
            capL.Left = activeGauge.Left + (activeGauge.Width - capL.Width) / 2
            capL.Top = activeGauge.Top + activeGauge.Height + 10
            capL.Visible = True
            Dim picB As Windows.Forms.Control = GetControl(Me, "pic" & activeGauge.Name)
            picB.Left = CInt(activeGauge.Left - 7)
            picB.Top = CInt(activeGauge.Top - 7)
            picB.Width = CInt(activeGauge.Width + 14)
            picB.Height = CInt(activeGauge.Height + 14)
            ' These two gauge types keep their border hidden.
            If Not activeGauge.GetType().ToString() = "AxdtkmGauge2.AxctlGauge" And Not activeGauge.GetType().ToString() = "AxdtkmGauge7.AxctlGauge" Then
                picB.Visible = True
            End If
        End If
        picFocus.Focus()
        ' Every release saves to the layout file, so each move or resize is kept at once.
        saveGaugePosition()

    End Sub

    ''' <summary>
    ''' In design mode, selects the gauge that raised the event. It releases and saves any previous
    ''' selection, hides the gauge with its caption and border, and shows the caption text in the
    ''' status bar. It then frames the gauge's old bounds with picHandler, 7 pixels out on each
    ''' side. The caption and border found by lbl and pic plus the name must exist. Outside design
    ''' mode it does nothing.
    ''' </summary>
    Private Sub settleGauge(ByVal sender As Object)
        If isDesign = True Then
            If hasActiveGauge Then
                releaseGauge()
            End If
            activeGauge = sender
            hasActiveGauge = True
            activeGauge.Visible = False
            Dim picB As Windows.Forms.Control = GetControl(Me, "lbl" & activeGauge.Name)
            picB.Visible = False
            sbpStatus.Text = picB.Text
            Dim capP As Windows.Forms.Control = GetControl(Me, "pic" & activeGauge.Name)
            capP.Visible = False
            activeGaugeName = activeGauge.Name
            picHandler.Left = activeGauge.Left - 7
            picHandler.Top = activeGauge.Top - 7
            picHandler.Width = activeGauge.Width + 14
            picHandler.Height = activeGauge.Height + 14
            picFocus.Left = picHandler.Left
            picFocus.Top = picHandler.Top
            ' picFocus is parked at the frame's corner and sent behind the other controls.
            picFocus.SendToBack()
            picHandler.Visible = True
            positionCorners()
            Me.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Hiding is done by setting visible to False rather than removing the row, so positionControls
    ''' skips the gauge on the next load. Reads the saved layout, or the default file when none is
    ''' saved, and writes the saved layout; nothing happens when neither file exists.
    ''' </summary>
    Private Sub deleteGauge()
        Dim gauges As New DataSet
        Dim sourceFile As String = Application.StartupPath + "\J33Y01A.xml"
        If Not File.Exists(sourceFile) Then
            sourceFile = Application.StartupPath + "\J12Y01A.xml"
        End If
        If File.Exists(sourceFile) Then
            Dim i As Integer
            For i = 0 To 5
                gauges.ReadXml(sourceFile)
                If File.Exists(sourceFile) Then
                    Exit For
                Else
                    System.Threading.Thread.Sleep(100)
                End If
            Next
            Dim table As DataTable = gauges.Tables(0)

            ' Rows are matched on the name that was captured before the caller clears it.
            Dim queryString = "name='" & activeGaugeName & "'"

            Dim foundRows() As DataRow = table.Select(queryString)

            If (foundRows.Length >= 1) Then
                For Each objRow In foundRows
                    objRow("visible") = False
                Next
                gauges.AcceptChanges()

                gauges.WriteXml(Application.StartupPath + "/J33Y01A.xml")
            End If
            gauges.Clear()
            gauges = Nothing
        End If
    End Sub

    ''' <summary>
    ''' A left press starts a move and records the grab point inside the frame; a right press opens
    ''' the frame's context menu at the pointer, except for group boxes.
    ''' </summary>
    Private Sub picHandler_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picHandler.MouseDown

        If e.Button = MouseButtons.Left Then
            ' Each new move starts the collision count again.
            collisionCount = 0
            m_Dragging = True
            m_StartX = e.X
            m_StartY = e.Y
            positionCorners()
        ElseIf e.Button = MouseButtons.Right Then
            If Not (activeGauge.GetType().ToString() = "System.Windows.Forms.GroupBox") Then
                picHandler.ContextMenu.Show(picHandler, New Point(e.X, e.Y))
            End If
        End If
    End Sub

    ''' <summary>
    ''' A left release ends the move, fits and saves the control and clears the whole selection;
    ''' releaseCount is static and only counts releases.
    ''' </summary>
    Private Sub picHandler_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picHandler.MouseUp
        Static releaseCount As Integer
        If e.Button = MouseButtons.Left Then
            releaseCount = releaseCount + 1
            m_Dragging = False
            releaseGauge()
            hasActiveGauge = False
            activeGauge = Nothing
            activeGaugeName = ""
        End If
    End Sub

    ''' <summary>
    ''' While a move is on, the frame follows the pointer. e.X and e.Y are relative to the frame,
    ''' which itself moves, so adding their change from the grab point to the frame's position keeps
    ''' the grab point under the pointer.
    ''' </summary>
    Private Sub picHandler_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picHandler.MouseMove
        picHandler.Cursor = Cursors.SizeAll
        Dim newLeft As Single
        Dim newTop As Single
        If m_Dragging = True Then

            newLeft = (picHandler.Left + (e.X - m_StartX))
            ' Clamps the position so the frame stays within the form's outer size.
            If newLeft < 0 Then
                newLeft = 0
            ElseIf newLeft > Me.Width - picHandler.Width Then
                newLeft = Me.Width - (picHandler.Width)
            End If

            newTop = (picHandler.Top + (e.Y - m_StartY))
            If newTop < 0 Then
                newTop = 0
            ElseIf newTop > Me.Height - picHandler.Height Then
                newTop = Me.Height - (picHandler.Height)
            End If

            ' Snaps down to the grid by integer division: with the 5-pixel grid, a left of 123
            ' becomes 120.
            If newLeft Mod gridWidth <> 0 Then
                newLeft = (CType(newLeft, Long) \ gridWidth) * gridWidth
            End If



            If newTop Mod gridHeight <> 0 Then
                newTop = (CType(newTop, Long) \ gridHeight) * gridHeight
            End If



            ' A left of 0 or less keeps the old left, and a top of 35 or less keeps the old top;
            ' when both fail, the frame stays where it is. Each accepted move also moves the
            ' corner grip.
            If newLeft > 0 And newTop > 35 Then
                firstCollision = False
                picHandler.Cursor = Cursors.SizeAll
                picHandler.Left = newLeft
                picHandler.Top = newTop
                positionCorners()

            ElseIf newLeft > 0 And newTop <= 35 Then
                firstCollision = False
                picHandler.Cursor = Cursors.SizeAll
                picHandler.Left = newLeft
                positionCorners()
            ElseIf newLeft <= 0 And newTop > 35 Then
                firstCollision = False
                picHandler.Cursor = Cursors.SizeAll
                picHandler.Top = newTop
                positionCorners()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Places the resize grip 5 pixels inside the frame's bottom-right corner, with picFocus on it;
    ''' the grip is not made visible for the clock and date boxes.
    ''' </summary>
    Private Sub positionCorners()
        If Not (activeGaugeName = "boxDigitalClock") And Not (activeGaugeName = "boxDigitalDate") Then
            picCorner.Visible = True
        End If
        picCorner.Left = picHandler.Left + picHandler.Width - 5
        picCorner.Top = picHandler.Top + picHandler.Height - 5
        picFocus.Left = picCorner.Left
        picFocus.Top = picCorner.Top
    End Sub

    ''' <summary>
    ''' Starts a resize and stores the press point inside the grip; it shares m_StartX and m_StartY
    ''' with the frame move.
    ''' </summary>
    Private Sub startDraggingCorner(ByVal e As System.Windows.Forms.MouseEventArgs)
        c_Dragging = True
        m_StartX = e.X
        m_StartY = e.Y
    End Sub

    Private Sub stopDraggingCorner()
        c_Dragging = False
    End Sub

    ''' <summary>
    ''' Moves the grip with the pointer and resizes the frame to follow it. An axis changes only
    ''' when the grip stays at least a minimum distance from the frame's left or top: 216 by 77 for
    ''' the three-to-one types, 130 by 26 for the five-to-one type, 320 by 80 for the clock and date
    ''' boxes, and 120 by 120 otherwise. An axis below its minimum keeps the grip's old position;
    ''' with both below, nothing changes.
    ''' </summary>
    Private Sub dragCorner(ByVal ctl As Windows.Forms.Control, ByVal e As System.Windows.Forms.MouseEventArgs)
        If c_Dragging = True Then
            Dim newLeft As Single
            Dim newTop As Single
            newLeft = (ctl.Left + (e.X - m_StartX))
            newTop = (ctl.Top + (e.Y - m_StartY))
            ' Distances from the frame's left and top to the grip's new spot: for a frame at left
            ' 100, a grip moved to 330 gives deltaX 230, which meets the three-to-one minimum of
            ' 216.
            Dim deltaX As Integer = CInt(newLeft - picHandler.Left)
            Dim deltaY As Integer = CInt(newTop - picHandler.Top)

            If activeGauge.GetType().ToString() = "AxdtkmGauge3.AxctlGauge" Or activeGauge.GetType().ToString() = "AxdtkmGauge6.AxctlGauge" Then
                If (deltaY >= 77) And (deltaX >= 216) Then
                    ctl.Left = newLeft
                    ctl.Top = newTop
                    positionPicture(ctl, newLeft, newTop)
                ElseIf (deltaY >= 77) And (deltaX < 216) Then
                    ctl.Top = newTop
                    positionPicture(ctl, ctl.Left, newTop)
                ElseIf (deltaY < 77) And (deltaX >= 216) Then
                    ctl.Left = newLeft
                    positionPicture(ctl, newLeft, ctl.Top)
                End If
            ElseIf activeGauge.GetType().ToString() = "AxdtkmGauge5.AxctlGauge" Then
                If (deltaY >= 26) And (deltaX >= 130) Then
                    ctl.Left = newLeft
                    ctl.Top = newTop
                    positionPicture(ctl, newLeft, newTop)
                ElseIf (deltaY >= 26) And (deltaX < 130) Then
                    ctl.Top = newTop
                    positionPicture(ctl, ctl.Left, newTop)
                ElseIf (deltaY < 26) And (deltaX >= 130) Then
                    ctl.Left = newLeft
                    positionPicture(ctl, newLeft, ctl.Top)
                End If
            ElseIf activeGaugeName = "boxDigitalClock" Or activeGaugeName = "boxDigitalDate" Then
                If (deltaY >= 80) And (deltaX >= 320) Then
                    ctl.Left = newLeft
                    ctl.Top = newTop
                    positionPicture(ctl, newLeft, newTop)
                ElseIf (deltaY >= 80) And (deltaX < 320) Then
                    ctl.Top = newTop
                    positionPicture(ctl, ctl.Left, newTop)
                ElseIf (deltaY < 80) And (deltaX >= 320) Then
                    ctl.Left = newLeft
                    positionPicture(ctl, newLeft, ctl.Top)
                End If
            Else
                If (deltaY >= 120) And (deltaX >= 120) Then
                    ctl.Left = newLeft
                    ctl.Top = newTop
                    positionPicture(ctl, newLeft, newTop)
                ElseIf (deltaY >= 120) And (deltaX < 120) Then
                    ctl.Top = newTop
                    positionPicture(ctl, ctl.Left, newTop)
                ElseIf (deltaY < 120) And (deltaX >= 120) Then
                    ctl.Left = newLeft
                    positionPicture(ctl, newLeft, ctl.Top)
                End If

            End If
        End If
    End Sub

    Private Sub picCorner_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picCorner.MouseDown
        startDraggingCorner(e)

    End Sub

    Private Sub picCorner_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picCorner.MouseMove
        dragCorner(picCorner, e)

    End Sub

    ''' <summary>
    ''' Ends a resize the same way a frame release does: fits, saves and clears the selection.
    ''' </summary>
    Private Sub picCorner_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picCorner.MouseUp
        stopDraggingCorner()
        m_Dragging = False
        releaseGauge()
        hasActiveGauge = False
        activeGauge = Nothing
        activeGaugeName = ""
    End Sub

    ''' <summary>
    ''' Context menu item that disposes the selected gauge and marks it hidden in the layout; its
    ''' caption and border stay on the form. deleteGauge reads activeGaugeName, so it must run
    ''' before the name is cleared.
    ''' </summary>
    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        picHandler.Visible = False
        picCorner.Visible = False
        hasActiveGauge = False
        activeGauge.Dispose()
        deleteGauge()
        activeGauge = Nothing
        activeGaugeName = ""
    End Sub

    ''' <summary>
    ''' Reports whether ctlObj comes within 10 pixels of any other visible picture box except the
    ''' corner grip. Two boxes are apart only when one lies wholly to the left, right, above or
    ''' below the other with that gap between them. The first overlap found ends the scan and adds
    ''' one to collisionCount; when the count is exactly 1, firstCollision is set.
    ''' </summary>
    Private Function detectCollision(ByVal ctlObj As Windows.Forms.Control) As Boolean
        Dim isCollision As Boolean
        Dim obj As Windows.Forms.Control
        For Each obj In Me.Controls
            If obj.Visible = True And Not obj.Name = "picCorner" And Not obj.Name = ctlObj.Name And obj.GetType().ToString() = "System.Windows.Forms.PictureBox" Then
                ' An object spanning 0 to 100 touches a box that starts at 105 but not one that
                ' starts at 111, since 100 + 10 must be below that box's left.
                If (obj.Left + obj.Width + 10) < ctlObj.Left Or (obj.Left) >= (ctlObj.Left + ctlObj.Width + 10) Or ((obj.Top + obj.Height + 10) < (ctlObj.Top)) Or ((obj.Top > (ctlObj.Top + ctlObj.Height + 10))) Then
                    'No Collision
                    isCollision = False
                Else
                    'Collision
                    collisionCount = collisionCount + 1
                    isCollision = True
                    Exit For
                End If
            End If
        Next
        If collisionCount = 1 Then
            firstCollision = True
        End If
        If Not isCollision Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Turning design mode on stops the value timer. Turning it off first releases and saves any
    ''' selected control, then starts the timer again.
    ''' </summary>
    Private Sub chkSwitch_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSwitch.CheckedChanged
        If chkSwitch.Checked = True Then
            isDesign = True
            sbDesignMode.Text = "Tasarým Modu"
            tmrUpdateGaugeValues.Enabled = False
        Else
            isDesign = False
            sbDesignMode.Text = ""
            If Not (activeGaugeName = "") Then
                m_Dragging = False
                releaseGauge()
                hasActiveGauge = False
                activeGauge = Nothing
                activeGaugeName = ""
            End If
            tmrUpdateGaugeValues.Enabled = True
        End If
        chkSwitch.Focus()
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub ctlTestGauge_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        settleGauge(sender)
    End Sub

    ''' <summary>
    ''' Lays childCtl over one status bar panel. Its left is the sum of the widths of the panels
    ''' before it, plus one pixel for each gap. With panels of 200 and 150 before index 2, it starts
    ''' at 352 and two pixels from the top. It is two pixels narrower than panel 2 and two pixels
    ''' shorter than the bar.
    ''' </summary>
    Private Sub AddControlToStatusBar(ByVal sbar As StatusBar, ByVal panelIndex As Integer, ByVal childCtl As Windows.Forms.Control)
        'Add control to statusbar
        sbar.Controls.Add(childCtl)

        Dim pLeft As Integer = 0
        Dim pPadding As Integer = 0

        If panelIndex > 0 Then
            'add pixels for panels to left of specified panel index 
            Dim i As Integer

            For i = 0 To panelIndex - 1
                pLeft += sbar.Panels(i).Width
                pPadding += 1 'padding adds a pixel between the panels on the status bar
            Next
        End If

        'reposition the control
        childCtl.Location = New Point(pLeft + pPadding, 2)

        'resize the control
        childCtl.Size = New System.Drawing.Size(sbar.Panels(panelIndex).Width - pPadding, sbar.Height - 2)
    End Sub

    ''' <summary>
    ''' On each tick the curtain is hidden while no device is connected; with a device connected,
    ''' nothing happens here.
    ''' </summary>
    Private Sub tmrUpdateGaugeValues_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles tmrUpdateGaugeValues.Elapsed
        If isDeviceConnected Then
        Else
            picCurtain.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Clicking the alarm text selects the alarm group box rather than the text.
    ''' </summary>
    Private Sub txtStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAlarms.Click
        settleControl(boxAlarms)
    End Sub

    ''' <summary>
    ''' Selection for the alarm, status, clock and date boxes, like settleGauge but without caption
    ''' or border. Group boxes are framed exactly on their bounds and other controls 7 pixels out on
    ''' each side. A control named ctlStatus stays visible while selected, and any other is hidden
    ''' until release. Outside design mode it does nothing.
    ''' </summary>
    Private Sub settleControl(ByVal sender)
        If isDesign = True Then
            If hasActiveGauge Then
                releaseGauge()
            End If
            activeGauge = sender
            hasActiveGauge = True
            If activeGauge.Name = "ctlStatus" Then

            Else
                activeGauge.Visible = False
            End If
            activeGaugeName = sender.Name
            If activeGauge.GetType().ToString() = "System.Windows.Forms.GroupBox" Then
                picHandler.Left = activeGauge.Left
                picHandler.Top = activeGauge.Top
                picHandler.Width = activeGauge.Width
                picHandler.Height = activeGauge.Height
            Else
                picHandler.Left = activeGauge.Left - 7
                picHandler.Top = activeGauge.Top - 7
                picHandler.Width = activeGauge.Width + 14
                picHandler.Height = activeGauge.Height + 14
            End If
            picFocus.Left = picHandler.Left
            picFocus.Top = picHandler.Top
            picFocus.SendToBack()
            picHandler.Visible = True
            positionCorners()
            Me.Focus()
        End If
    End Sub

    Private Sub GroupBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles boxAlarms.Click
        settleControl(sender)
    End Sub

    Private Sub boxDigitalClock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles boxDigitalClock.Click
        settleControl(sender)
    End Sub

    Private Sub boxDigitalDate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles boxDigitalDate.Click
        settleControl(sender)
    End Sub

    Private Sub boxStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles boxStatus.Click
        settleControl(sender)
        AddHandler boxStatus.DoubleClick, AddressOf MyDoubleClickHandlerMethod
    End Sub

    Private Sub MyDoubleClickHandlerMethod(ByVal source As Object, ByVal e As EventArgs)

    End Sub

    ''' <summary>
    ''' Brings the border to the front first and the gauge after it, so the gauge ends above its own
    ''' border, then releases and saves.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        Dim temp As Windows.Forms.Control = GetControl(Me, "pic" & activeGauge.Name)
        temp.BringToFront()
        activeGauge.BringToFront()
        releaseGauge()
    End Sub

    ''' <summary>
    ''' Sends to the back in the opposite order, gauge first and border last, so the border ends
    ''' behind the gauge, then releases and saves.
    ''' </summary>
    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        Dim temp As Windows.Forms.Control = GetControl(Me, "pic" & activeGauge.Name)
        activeGauge.SendToBack()
        temp.SendToBack()
        releaseGauge()
    End Sub

    Private Sub AxctlGauge1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub frmShowGauges_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
    End Sub

    ''' <summary>
    ''' The report needs a connected device. Otherwise a warning appears in English or Turkish, and
    ''' for any other language nothing is shown.
    ''' </summary>
    Private Sub btnGaugeReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGaugeReport.Click
        If isDeviceConnected = True Then
            ReportGaugeValues()
        Else
            If language = "en" Then
                MessageBox.Show("Device is Not connected,Connect Device Than Try Again.", "RAINBOW", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            ElseIf language = "tr" Then
                MessageBox.Show("Cihaz Baðlý Deðil Lütfen Cihaza Baðlanýp Tekrar Deneyiniz.", "RAINBOW", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Asks for a file name and writes the current readings as tab-separated lines of name, value
    ''' and unit, which spreadsheet programs open even under an .xls name. A cancelled dialog leaves
    ''' an empty name, and nothing is written. An existing file is replaced. The streams are closed
    ''' in the Finally; with no Catch, a write error leaves the method after they close, and no
    ''' message is shown.
    ''' </summary>
    Private Sub ReportGaugeValues()

        Dim saveFD As New SaveFileDialog
        Dim Path As String = ""
        saveFD.Filter = "Excel FILE(*.xls)|*.xls"
        saveFD.ShowDialog()
        Dim GaugeValueitems() As String
        Dim GaugeVariableNames() As String
        Dim stringEncoder As System.Text.StringBuilder = New StringBuilder
        Path = saveFD.FileName
        If Path = "" Then
        Else
            If IO.File.Exists(Path) Then
                IO.File.Delete(Path)
            End If
            Dim myFile As FileStream = File.Create(Path)
            Dim writeValues As New StreamWriter(myFile)
            Try
            'write values to excel file....

            ReDim GaugeValueitems(200)
            ReDim GaugeVariableNames(200)
            ' Only device 545 sizes gaugeVars and realGaugeValues here, to 37 entries each (0 to
            ' 36).
            If chooseDevice = "545" Then
                ReDim gaugeVars(36)
                ReDim realGaugeValues(36)
            End If
            If language = "en" Then
                GaugeValueitems = Split(GaugeVariables_En, ",")
            End If
            Dim x As Integer
            ' No more names are copied than gaugeVars has slots (none while it is unallocated,
            ' as only 545 allocates it); GaugeValueitems has 30 with en,
            ' otherwise it keeps the 201 empty slots from the ReDim above.
            If Not gaugeVars Is Nothing Then
                For x = 0 To Min(UBound(GaugeValueitems), UBound(gaugeVars))
                    gaugeVars(x) = GaugeValueitems(x)
                Next
            End If
            ' Values come from the shared reading fields, not from gaugeVars; the header's
            ' trailing tab adds an empty second cell.
            writeValues.WriteLine("--GAUGE VALUES REPORT--" & vbTab)
            writeValues.WriteLine("Gauge Name" & vbTab & "Gauge Value" & vbTab & "Unit")
            writeValues.WriteLine("Mains voltage R-N" & vbTab & networkVoltagePhaseR.ToString() & vbTab & "V")
            writeValues.WriteLine("Mains voltage Y-N" & vbTab & networkVoltagePhaseS.ToString() & vbTab & "V")
            writeValues.WriteLine("Mains voltage B-N" & vbTab & networkVoltagePhaseT.ToString() & vbTab & "V")
            writeValues.WriteLine("Mains voltage R-Y" & vbTab & networkVoltagePhaseRS.ToString() & vbTab & "V")
            writeValues.WriteLine("Mains voltage Y-B" & vbTab & networkVoltagePhaseST.ToString() & vbTab & "V")
            writeValues.WriteLine("Mains voltage B-R" & vbTab & networkVoltagePhaseTR.ToString() & vbTab & "V")
            writeValues.WriteLine("Genset voltage R-N" & vbTab & generatorVoltagePhaseU.ToString() & vbTab & "V")
            writeValues.WriteLine("Genset voltage Y-N" & vbTab & generatorVoltagePhaseV.ToString() & vbTab & "V")
            writeValues.WriteLine("Genset voltage B-N" & vbTab & generatorVoltagePhaseW.ToString() & vbTab & "V")
            writeValues.WriteLine("Genset voltage R-Y" & vbTab & generatorVoltagePhaseUV.ToString() & vbTab & "V")
            writeValues.WriteLine("Genset voltage Y-B" & vbTab & generatorVoltagePhaseVW.ToString() & vbTab & "V")
            writeValues.WriteLine("Genset voltage B-R" & vbTab & generatorVoltagePhaseWU.ToString() & vbTab & "V")
            writeValues.WriteLine("Load Current R" & vbTab & generatorCurrentPhaseU.ToString() & vbTab & "A")
            writeValues.WriteLine("Load Current Y" & vbTab & generatorCurrentPhaseV.ToString() & vbTab & "A")
            writeValues.WriteLine("Load Current B" & vbTab & generatorCurrentPhaseW.ToString() & vbTab & "A")
            writeValues.WriteLine("Genset frequency" & vbTab & generatorFrequency.ToString() & vbTab & "Hz")
            ' Keeps the first four characters of the text, or the whole integer part when longer.
            ' Example: 123.456 becomes 123. and 12.3456 becomes 12.3.
            If generatorKW.ToString().Length >= 4 Then
                writeValues.WriteLine("Genset KW" & vbTab & generatorKW.ToString().Substring(0, Max(4, Fix(generatorKW).ToString().Length)) & vbTab & "kW")
            Else
                writeValues.WriteLine("Genset KW" & vbTab & generatorKW.ToString() & vbTab & "kW")
            End If
            ' CosPhi has no unit, so its line ends with a tab and an empty unit cell.
            writeValues.WriteLine("Genset total CosPhi" & vbTab & generatorCosPhi.ToString() & vbTab)
            writeValues.WriteLine("Battery voltage" & vbTab & batteryVoltage.ToString() & vbTab & "Vdc")
            writeValues.WriteLine("Coolant temperature" & vbTab & waterTemperature.ToString() & vbTab & "C")
            writeValues.WriteLine("Oil pressure" & vbTab & oilPressure.ToString() & vbTab & "Bar")
            writeValues.WriteLine("Fuel level" & vbTab & fuelLevel.ToString() & vbTab & "%")
            writeValues.WriteLine("Oil Temperature" & vbTab & oilTemperature.ToString() & vbTab & "C")
            writeValues.WriteLine("Canopy Temprature" & vbTab & canOpyTemperature.ToString() & vbTab & "C")
            writeValues.WriteLine("Earth Fault Current" & vbTab & earthCurrent.ToString() & vbTab & "A")
            writeValues.WriteLine("RPM" & vbTab & gaugeRPM.ToString() & vbTab & "RPM")
            writeValues.WriteLine("Mains Frequency" & vbTab & mainsFrequency.ToString() & vbTab & "Hz")
            writeValues.WriteLine("Generator App.Power-R" & vbTab & appPower1.ToString() & vbTab & "KVA")
            writeValues.WriteLine("Generator App.Power-Y" & vbTab & appPower2.ToString() & vbTab & "KVA")
            writeValues.WriteLine("Generator App.Power-B" & vbTab & appPower3.ToString() & vbTab & "KVA")
            writeValues.WriteLine("Generator Reac.Power-R" & vbTab & reacPower1.ToString() & vbTab & "KVAr")
            writeValues.WriteLine("Generator Reac.Power-Y" & vbTab & reacPower2.ToString() & vbTab & "KVAr")
            writeValues.WriteLine("Generator Reac.Power-B" & vbTab & reacPower3.ToString() & vbTab & "KVAr")
            x = 0
            ' Flushes the writer into the file stream and the stream to the file before the
            ' Finally closes both.
            writeValues.Flush()
            myFile.Flush()
            Finally
            writeValues.Close()
            myFile.Close()
            End Try
            If Path <> "" Then
                MessageBox.Show("Reported To:" & Path, "RAINBOW", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Else
                MessageBox.Show("Not Saved an error Has occured during generating report", "RAINOW", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End If
    End Sub

    Private Sub frmShowGauges_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    End Sub

    Private Sub chkgaugealarmmute_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If chkgaugealarmmute.Checked = True Then
            mainForm.chkMute.Checked = True
            chkMuteChecked = True
        Else
            mainForm.chkMute.Checked = False
            chkMuteChecked = False
        End If
    End Sub

    ''' <summary>
    ''' Mirrors this checkbox into the main form's mute box and the shared chkMuteChecked flag,
    ''' which Load reads, so the choice carries over the next time this form opens.
    ''' </summary>
    Private Sub chkgaugealarmmute_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkgaugealarmmute.CheckStateChanged
        If chkgaugealarmmute.Checked = True Then
            mainForm.chkMute.Checked = True
            chkMuteChecked = True
        Else
            mainForm.chkMute.Checked = False
            chkMuteChecked = False
        End If
    End Sub

    Private Sub chkgaugealarmmute_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkgaugealarmmute.CheckedChanged

    End Sub
End Class
