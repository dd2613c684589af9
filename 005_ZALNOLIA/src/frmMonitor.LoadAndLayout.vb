' Sets up the monitor window when it first loads and handles its refresh timer and report button.
' The Load handler builds the title and localized captions, and lays out the mode buttons and the
' genset/mains/load diagram for the selected model. It applies gauge-group bounds from the
' J33Y01A.xml layout file through checkGaugeProperties, which saveGaugePosition can write back.
' Outside design mode it fills the gauges once, can download parameters and counters to size the
' current, power and earth-leakage scales, and then starts the timer. The timer and the report
' button only act while isDeviceConnected is true.
Imports System.Math


Partial Public Class frmMonitor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Carga el formulario
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmMonitor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The title joins the model string with the port name, so both globals must be set before
        ' the form is shown.
        Me.Text = "Model " + OSChooseDevice + "     "

        Me.Text += "Port:" + CStr(tempItemDataPort.Name)


        ' Captions come from the language table by key, so a renamed control needs its key kept in
        ' the language data.
        btnGaugeReport.Text = LangBufferHash.Item("frmMonitor_btnGaugeReport_Text")
        boxAlarms.Text = LangBufferHash.Item("frmMonitor_boxAlarms_Text")
        boxDigitalDate.Text = LangBufferHash.Item("frmMonitor_boxDigitalDate_Text")
        boxDigitalClock.Text = LangBufferHash.Item("frmMonitor_boxDigitalClock_Text")
        GTEH.Text = LangBufferHash.Item("frmMonitor_GTEH_Text")
        GTTSEH.Text = LangBufferHash.Item("frmMonitor_GTTSEH_Text")
        GTTSD.Text = LangBufferHash.Item("frmMonitor_GTTSD_Text")

        'Establece el icono para esta ventana
        Me.Icon = New Icon(Application.StartupPath & "\genseticonNNnn.ico")
        'Establecemos los fondos de las imágenes de los componentes
        picBox_Gen.BackgroundImage = New Bitmap(Application.StartupPath & "/genset.png")
        ' Stretch scales each bitmap to its picture box, so the diagram images need no fixed pixel
        ' size.
        picBox_Gen.BackgroundImageLayout = ImageLayout.Stretch
        picBox_Load.BackgroundImage = New Bitmap(Application.StartupPath & "/load.png")
        picBox_Load.BackgroundImageLayout = ImageLayout.Stretch
        picBox_Mains.BackgroundImage = New Bitmap(Application.StartupPath & "/mains.png")
        picBox_Mains.BackgroundImageLayout = ImageLayout.Stretch

        ' Models 109 and 119 hide Test and order the buttons Run, Stop, Auto at x = 420, 500 and
        ' 580. The 317/517 family below uses Run, Auto, Stop instead. Any other model keeps the
        ' designer positions.
        If OSChooseDevice = "109" Or OSChooseDevice = "109-J" Or OSChooseDevice = "119" Or OSChooseDevice = "119-J" Then
            picTest.Enabled = False
            picTest.Visible = False
            picRun.Location = New Point(420, picRun.Location.Y)
            picStop.Location = New Point(500, picStop.Location.Y)
            picAuto.Location = New Point(580, picAuto.Location.Y)
        ElseIf OSChooseDevice = "317" Or OSChooseDevice = "317-II" Or OSChooseDevice = "317-J-II" Or OSChooseDevice = "317-CAN" Or OSChooseDevice = "317-MPU" Or OSChooseDevice = "517-MPU" Or OSChooseDevice = "517-CAN" Then
            picTest.Enabled = False
            picTest.Visible = False
            picRun.Location = New Point(420, picRun.Location.Y)
            picAuto.Location = New Point(500, picAuto.Location.Y)
            picStop.Location = New Point(580, picStop.Location.Y)
        End If

        'Establecemos la visualizacion del grupo con las imagenes
        'dependiendo si está presente o no la red:
        If isMainsOK = False Then
            ' Without mains, the mains side of the diagram is hidden and the generator and load
            ' pictures are moved under the buttons. Each lamp (OvalShape5, OvalShape4) sits 18 px
            ' right of its picture.
            MainsVisible()
            'Cambiamos la posicion de los indicadores dentro del panel.
            picBox_Gen.Location = New Point(picRun.Location.X + 15, picBox_Gen.Location.Y)
            picBox_Load.Location = New Point(picAuto.Location.X + 15, picBox_Load.Location.Y)
            OvalShape5.Location = New Point(picBox_Gen.Location.X + 18, OvalShape5.Location.Y)
            OvalShape4.Location = New Point(picBox_Load.Location.X + 18, OvalShape4.Location.Y)

            ' With three buttons the offset grows to 53 px. For 119 and 119-J, Stop is the load
            ' anchor, because Stop sits where Auto is on other models.
            If threeButton Then
                Select Case OSChooseDevice
                    Case "119", "119-J"
                        picBox_Gen.Location = New Point(picRun.Location.X + 53, picBox_Gen.Location.Y)
                        picBox_Load.Location = New Point(picStop.Location.X + 53, picBox_Load.Location.Y)
                        OvalShape5.Location = New Point(picBox_Gen.Location.X + 18, OvalShape5.Location.Y)
                        OvalShape4.Location = New Point(picBox_Load.Location.X + 18, OvalShape4.Location.Y)
                    Case Else
                        picBox_Gen.Location = New Point(picRun.Location.X + 53, picBox_Gen.Location.Y)
                        picBox_Load.Location = New Point(picAuto.Location.X + 53, picBox_Load.Location.Y)
                        OvalShape5.Location = New Point(picBox_Gen.Location.X + 18, OvalShape5.Location.Y)
                        OvalShape4.Location = New Point(picBox_Load.Location.X + 18, OvalShape4.Location.Y)
                End Select
            End If

            ' The connecting lines are rebuilt from the moved lamps. Example: OvalShape5 at 453
            ' gives LineShape2 from 465 to 484 and OvalShape8 at 484. LineShape4 then runs from
            ' 488 to 506. LineShape7 spans the 18 px ending at OvalShape4, and OvalShape6 sits 4
            ' px left of it.
            LineShape2.X1 = OvalShape5.Location.X + 12
            LineShape2.X2 = LineShape2.X1 + 19
            OvalShape8.Location = New Point(LineShape2.X2, OvalShape8.Location.Y)
            LineShape4.X1 = OvalShape8.Location.X + 4
            LineShape4.X2 = LineShape4.X1 + 18
            LineShape7.X1 = OvalShape4.Location.X - 18
            LineShape7.X2 = OvalShape4.Location.X
            OvalShape6.Location = New Point(LineShape7.X1 - 4, OvalShape6.Location.Y)
        End If

        ' The button images are assigned after the layout step and for every model, including the
        ' hidden Test button.
        picTest.BackgroundImage = New Bitmap(Application.StartupPath & "/test-Y2.png")
        picTest.BackgroundImageLayout = ImageLayout.Stretch
        picStop.BackgroundImage = New Bitmap(Application.StartupPath & "/stop-Y2.png")
        picStop.BackgroundImageLayout = ImageLayout.Stretch
        picAuto.BackgroundImage = New Bitmap(Application.StartupPath & "/auto-Y2.png")
        picAuto.BackgroundImageLayout = ImageLayout.Stretch
        picRun.BackgroundImage = New Bitmap(Application.StartupPath & "/run-Y2.png")
        picRun.BackgroundImageLayout = ImageLayout.Stretch

        'mean time:
        isDesign = False
        ' isDesign simply mirrors showGaugesInDesignMode for the rest of this handler.
        If showGaugesInDesignMode Then
            isDesign = True
        End If

        ' MISMO PROCESO PARA TODOS

        If isDesign = False Then
            ' Black backgrounds are applied only outside design mode. In design mode the buttons
            ' keep their designer colours.
            picTest.BackColor = Color.Black

            picRun.BackColor = Color.Black
            picAuto.BackColor = Color.Black
            picStop.BackColor = Color.Black

        End If

        'EL SIGUIENTE PROCESO ES IGUAL PARA TODAS LAS ORIGINALES

        checkGaugeProperties()

        'Si es J109Y01A desactivamos los pulsadores de Run,Stop,Auto,Tets
        'y los deshabilitamos porque este mecanismo ya se ha implementado en
        'el firmware del equipo.
        If insideVersionSelect = 3 Then

            ' This runs after the layout file is applied, so the disable takes effect whatever the
            ' XML says about visibility.
            picRun.Enabled = False
            picTest.Enabled = False
            picStop.Enabled = False
            picAuto.Enabled = False

        End If

        ' Live mode fills the gauges and labels once before any download. After that the timer
        ' keeps them current. Design mode skips all device reads.
        If showGaugesInDesignMode = False Then

            'Carga valores iniciales.
            updateGaugeValues(Me)
            updateLabels()

            'funciones añadidas
            'solo si el checkbox de  la pantalla inicial esta marcada se llevarán a cabo dichas funciones
            If mainForm.CheckBox1.Checked = True Then

                'descargamos los parametros
                mainForm.downloadParameters()

                ' For every model except 547, 557 and 543k, RATIO is multiplied by ten after the
                ' counters are downloaded. Those three use their own counter download and keep
                ' RATIO as read.
                If Not chooseDevice = "547" And Not chooseDevice = "557" And Not chooseDevice = "543k" Then
                    'descargamos los contadores
                    mainForm.downloadCounters()
                    RATIO.Value = RATIO.Value * 10
                Else
                    mainForm.downloadCounters547()
                End If

                ' The current scale is RATIO plus a tenth, the power scale is 80 % of RATIO, and
                ' the earth scale is the transformer value plus a tenth. CInt rounds half to even.
                ' Example: RATIO 30 gives 33 for current and 24 for power.
                maxCurrentGauge = CInt(RATIO.Value + (RATIO.Value / 10))
                maxPowerGauge = CInt(RATIO.Value * 0.8)
                maxEarthCurrentGauge = CInt(EARTH_LEAKAGE_CURRENT_TRANSFORMER + (EARTH_LEAKAGE_CURRENT_TRANSFORMER / 10))
                'Establecemos la máxima corriente para que pueda estar en rango de
                'uno de los posibles valores de un amperimetro:
                If maxCurrentGauge > 10 And maxCurrentGauge <= 20 Then
                    maxCurrentGauge = 20
                ElseIf maxCurrentGauge > 20 And maxCurrentGauge <= 25 Then
                    maxCurrentGauge = 25
                ElseIf maxCurrentGauge > 25 And maxCurrentGauge <= 50 Then
                    maxCurrentGauge = 50
                ElseIf maxCurrentGauge > 50 And maxCurrentGauge <= 75 Then
                    maxCurrentGauge = 75
                ElseIf maxCurrentGauge > 75 And maxCurrentGauge <= 100 Then
                    maxCurrentGauge = 100
                ElseIf maxCurrentGauge > 100 And maxCurrentGauge <= 125 Then
                    maxCurrentGauge = 125
                ElseIf maxCurrentGauge > 125 And maxCurrentGauge <= 150 Then
                    maxCurrentGauge = 150
                ElseIf maxCurrentGauge > 150 And maxCurrentGauge <= 200 Then
                    maxCurrentGauge = 200
                ElseIf maxCurrentGauge > 200 And maxCurrentGauge <= 250 Then
                    maxCurrentGauge = 250
                ElseIf maxCurrentGauge > 250 And maxCurrentGauge <= 300 Then
                    maxCurrentGauge = 300
                ElseIf maxCurrentGauge > 300 And maxCurrentGauge <= 400 Then
                    maxCurrentGauge = 400
                ElseIf maxCurrentGauge > 400 And maxCurrentGauge <= 500 Then
                    maxCurrentGauge = 500
                ElseIf maxCurrentGauge > 500 And maxCurrentGauge <= 600 Then
                    maxCurrentGauge = 600
                ElseIf maxCurrentGauge > 600 And maxCurrentGauge <= 750 Then
                    maxCurrentGauge = 750
                ElseIf maxCurrentGauge > 750 And maxCurrentGauge <= 1000 Then
                    maxCurrentGauge = 1000
                ElseIf maxCurrentGauge > 1000 And maxCurrentGauge <= 1250 Then
                    maxCurrentGauge = 1250
                ElseIf maxCurrentGauge > 1250 And maxCurrentGauge <= 1500 Then
                    maxCurrentGauge = 1500
                ElseIf maxCurrentGauge > 1500 And maxCurrentGauge <= 2000 Then
                    maxCurrentGauge = 2000
                ElseIf maxCurrentGauge > 2000 And maxCurrentGauge <= 2500 Then
                    maxCurrentGauge = 2500
                ElseIf maxCurrentGauge > 2500 And maxCurrentGauge <= 3000 Then
                    maxCurrentGauge = 3000
                ElseIf maxCurrentGauge > 3000 And maxCurrentGauge <= 4000 Then
                    maxCurrentGauge = 4000
                ElseIf maxCurrentGauge > 4000 And maxCurrentGauge <= 5000 Then
                    maxCurrentGauge = 5000
                ElseIf maxCurrentGauge > 5000 Then
                    maxCurrentGauge = 10000
                End If

                'potencia
                If maxPowerGauge > 10 And maxPowerGauge <= 20 Then
                    maxPowerGauge = 20
                ElseIf maxPowerGauge > 20 And maxPowerGauge <= 25 Then
                    maxPowerGauge = 25
                ElseIf maxPowerGauge > 25 And maxPowerGauge <= 50 Then
                    maxPowerGauge = 50
                ElseIf maxPowerGauge > 50 And maxPowerGauge <= 75 Then
                    maxPowerGauge = 75
                ElseIf maxPowerGauge > 75 And maxPowerGauge <= 100 Then
                    maxPowerGauge = 100
                ElseIf maxPowerGauge > 100 And maxPowerGauge <= 125 Then
                    maxPowerGauge = 125
                ElseIf maxPowerGauge > 125 And maxPowerGauge <= 150 Then
                    maxPowerGauge = 150
                ElseIf maxPowerGauge > 150 And maxPowerGauge <= 200 Then
                    maxPowerGauge = 200
                ElseIf maxPowerGauge > 200 And maxPowerGauge <= 250 Then
                    maxPowerGauge = 250
                ElseIf maxPowerGauge > 250 And maxPowerGauge <= 300 Then
                    maxPowerGauge = 300
                ElseIf maxPowerGauge > 300 And maxPowerGauge <= 400 Then
                    maxPowerGauge = 400
                ElseIf maxPowerGauge > 400 And maxPowerGauge <= 500 Then
                    maxPowerGauge = 500
                ElseIf maxPowerGauge > 500 And maxPowerGauge <= 600 Then
                    maxPowerGauge = 600
                ElseIf maxPowerGauge > 600 And maxPowerGauge <= 750 Then
                    maxPowerGauge = 750
                ElseIf maxPowerGauge > 750 And maxPowerGauge <= 1000 Then
                    maxPowerGauge = 1000
                ElseIf maxPowerGauge > 1000 And maxPowerGauge <= 1250 Then
                    maxPowerGauge = 1250
                ElseIf maxPowerGauge > 1250 And maxPowerGauge <= 1500 Then
                    maxPowerGauge = 1500
                ElseIf maxPowerGauge > 1500 And maxPowerGauge <= 2000 Then
                    maxPowerGauge = 2000
                ElseIf maxPowerGauge > 2000 And maxPowerGauge <= 2500 Then
                    maxPowerGauge = 2500
                ElseIf maxPowerGauge > 2500 And maxPowerGauge <= 3000 Then
                    maxPowerGauge = 3000
                ElseIf maxPowerGauge > 3000 And maxPowerGauge <= 4000 Then
                    maxPowerGauge = 4000
                ElseIf maxPowerGauge > 4000 And maxPowerGauge <= 5000 Then
                    maxPowerGauge = 5000
                ElseIf maxPowerGauge > 5000 Then
                    maxPowerGauge = 10000

                End If

                'corriente de fugas

                If maxEarthCurrentGauge > 10 And maxEarthCurrentGauge <= 20 Then
                    maxEarthCurrentGauge = 20
                ElseIf maxEarthCurrentGauge > 20 And maxEarthCurrentGauge <= 25 Then
                    maxEarthCurrentGauge = 25
                ElseIf maxEarthCurrentGauge > 25 And maxEarthCurrentGauge <= 50 Then
                    maxEarthCurrentGauge = 50
                ElseIf maxEarthCurrentGauge > 50 And maxEarthCurrentGauge <= 75 Then
                    maxEarthCurrentGauge = 75
                ElseIf maxEarthCurrentGauge > 75 And maxEarthCurrentGauge <= 100 Then
                    maxEarthCurrentGauge = 100
                ElseIf maxEarthCurrentGauge > 100 And maxEarthCurrentGauge <= 125 Then
                    maxEarthCurrentGauge = 125
                ElseIf maxEarthCurrentGauge > 125 And maxEarthCurrentGauge <= 150 Then
                    maxEarthCurrentGauge = 150
                ElseIf maxEarthCurrentGauge > 150 And maxEarthCurrentGauge <= 200 Then
                    maxEarthCurrentGauge = 200
                ElseIf maxEarthCurrentGauge > 200 And maxEarthCurrentGauge <= 250 Then
                    maxEarthCurrentGauge = 250
                ElseIf maxEarthCurrentGauge > 250 And maxEarthCurrentGauge <= 300 Then
                    maxEarthCurrentGauge = 300
                ElseIf maxEarthCurrentGauge > 300 And maxEarthCurrentGauge <= 400 Then
                    maxEarthCurrentGauge = 400
                ElseIf maxEarthCurrentGauge > 400 And maxEarthCurrentGauge <= 500 Then
                    maxEarthCurrentGauge = 500
                ElseIf maxEarthCurrentGauge > 500 And maxEarthCurrentGauge <= 600 Then
                    maxEarthCurrentGauge = 600
                ElseIf maxEarthCurrentGauge > 600 And maxEarthCurrentGauge <= 750 Then
                    maxEarthCurrentGauge = 750
                ElseIf maxEarthCurrentGauge > 750 And maxEarthCurrentGauge <= 1000 Then
                    maxEarthCurrentGauge = 1000
                ElseIf maxEarthCurrentGauge > 1000 And maxEarthCurrentGauge <= 1250 Then
                    maxEarthCurrentGauge = 1250
                ElseIf maxEarthCurrentGauge > 1250 And maxEarthCurrentGauge <= 1500 Then
                    maxEarthCurrentGauge = 1500
                ElseIf maxEarthCurrentGauge > 1500 And maxEarthCurrentGauge <= 2000 Then
                    maxEarthCurrentGauge = 2000
                ElseIf maxEarthCurrentGauge > 2000 And maxEarthCurrentGauge <= 2500 Then
                    maxEarthCurrentGauge = 2500
                ElseIf maxEarthCurrentGauge > 2500 And maxEarthCurrentGauge <= 3000 Then
                    maxEarthCurrentGauge = 3000
                ElseIf maxEarthCurrentGauge > 3000 And maxEarthCurrentGauge <= 4000 Then
                    maxEarthCurrentGauge = 4000
                ElseIf maxEarthCurrentGauge > 4000 And maxEarthCurrentGauge <= 5000 Then
                    maxEarthCurrentGauge = 5000
                ElseIf maxEarthCurrentGauge > 5000 Then
                    maxEarthCurrentGauge = 10000
                End If

                ' The gauge ranges are updated only after all three maxima have been snapped, and
                ' only on the download path.
                updateGaugesRange()

            End If

            'Este timer renueve valores desde el panel de control.
            tmrUpdateGaugeValues.Enabled = True

        Else
            ' In design mode the timer is never started and the report button is disabled.
            btnGaugeReport.Enabled = False

        End If

    End Sub

    ''' <summary>
    ''' Comprueba las propiedades de los controles
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub checkGaugeProperties()

        ' Any exception ends the method silently. That includes a missing file column, a
        ' non-numeric size, or a gbx_ control that is not a GroupBox (DirectCast throws). Groups
        ' not yet processed keep their designer bounds.
        Try

            Dim ds As New DataSet
            Dim filas() As DataRow
            Dim afila As DataRow
            Dim campos As DataTable

            'debemos indicar la dirección del fichero
            Dim filename As String = ""

            ' When the file is absent, the layout stays as designed.
            If (System.IO.File.Exists(Application.StartupPath & "\J33Y01A.xml")) Then
                ds.ReadXml(Application.StartupPath & "\J33Y01A.xml")

                ' Only the first table of the file is read, and Select() with no filter returns
                ' all of its rows.
                campos = ds.Tables.Item(0)
                filas = campos.Select()

                'buscamos las lineas en la tabla
                For Each afila In filas

                    'creamos los componentes del formulario
                    Dim nombre As String = afila("name").ToString()
                    ' Controls.Find searches nested containers too and the first match is used.
                    ' Rows whose name has no gbx_ control are skipped.
                    Dim cs() = Me.Controls.Find("gbx_" & nombre & "", True)
                    If cs.Length = 0 Then Continue For

                    Dim mi_grupo As GroupBox = DirectCast(cs(0), GroupBox)

                    ' Bounds are taken as stored and are not adjusted for scrolling. That matches
                    ' saveGaugePosition, which removes the scroll offset before writing.
                    mi_grupo.Top = CInt(afila("top"))
                    mi_grupo.Left = CInt(afila("left"))
                    mi_grupo.Width = CInt(afila("width"))
                    mi_grupo.Height = CInt(afila("height"))

                    ' The visible value must be exactly the string True. Any other value, such as
                    ' lowercase true or an empty cell, hides the group.
                    If afila("visible").ToString().Equals("True") Then
                        mi_grupo.Visible = True

                        ' Only for language tr is the group caption replaced by the file's text.
                        ' Other languages keep the captions set earlier.
                        If (language = "tr") Then
                            mi_grupo.Text = afila("text")
                        End If


                    Else
                        mi_grupo.Visible = False
                    End If

                Next
            End If

        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Writes the bounds of every gauge group back into its row of the layout file.
    ''' </summary>
    Private Sub saveGaugePosition()
        ' Only position and size are written. The name, visible and text columns keep their loaded
        ' values, and rows without a matching control are written back unchanged.
        Dim gauges As New DataSet
        ' With no layout file there is nothing to update, so no file is created.
        If Not System.IO.File.Exists(Application.StartupPath & "\J33Y01A.xml") Then Exit Sub
        gauges.ReadXml(Application.StartupPath & "\J33Y01A.xml")
        For Each objRow As DataRow In gauges.Tables(0).Rows
            Dim cs() As Control = Me.Controls.Find("gbx_" & objRow("name").ToString(), True)
            If cs.Length = 0 Then Continue For
            ' AutoScrollPosition is zero or negative, so subtracting it stores unscrolled
            ' coordinates. Example: scrolled down 120 px gives Y = -120, so a group at Top 30 is
            ' saved as 150.
            objRow("left") = cs(0).Left - Me.AutoScrollPosition.X
            objRow("top") = cs(0).Top - Me.AutoScrollPosition.Y
            objRow("width") = cs(0).Width
            objRow("height") = cs(0).Height
        Next
        ' The edits are committed before the DataSet overwrites the same file, so the next
        ' checkGaugeProperties read sees these bounds.
        gauges.AcceptChanges()
        gauges.WriteXml(Application.StartupPath & "\J33Y01A.xml")
    End Sub

    ''' <summary>
    ''' Hides the mains picture, its lamps and its breaker, leaving generator and load.
    ''' </summary>
    Private Sub MainsVisible()
        ' The Load handler calls this only when isMainsOK is false, just before it moves the
        ' generator and load shapes into the freed space.
        picBox_Mains.Visible = False
        OvalShape1.Visible = False
        OvalShape2.Visible = False
        OvalShape3.Visible = False
        OvalShape7.Visible = False
        OvalShape9.Visible = False
        LineShape1.Visible = False
        LineShape3.Visible = False
        LineShape5.Visible = False
        LineShape6.Visible = False
        LineShape8.Visible = False
    End Sub

    ''' <summary>
    ''' Each tick reads values only while a device is connected. Otherwise the last values stay on
    ''' screen.
    ''' </summary>
    Private Sub tmrUpdateGaugeValues_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrUpdateGaugeValues.Tick

        If isDeviceConnected Then
            updateGaugeValues(Me)
            updateLabels()
        End If

    End Sub

    ''' <summary>
    ''' A report is produced only while connected. Otherwise a localized warning is shown and
    ''' nothing else happens.
    ''' </summary>
    Private Sub btnGaugeReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGaugeReport.Click

        If isDeviceConnected Then
            ReportGaugeValues()
        Else
            MessageBox.Show(LangBufferHash.Item("frmMonitor_btnGaugeReport_Click_Try_Text"), LangBufferHash.Item("strWarning"), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        End If

    End Sub

End Class
