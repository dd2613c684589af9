' Exports the monitor's gauge readings to a user-chosen file and refreshes the on-screen gauge
' labels. ReportGaugeValues writes plain tab-separated text under an .xls filter: a localized
' title line, a column header, then one row per gauge made of its group box caption, its value and
' its unit. Its values come from the form's typed fields. updateLabels instead reads the
' gaugeValues collection by string key and formats each value with its unit. The two methods share
' no state here, and neither calls the other.
Imports System.IO

Partial Public Class frmMonitor
    Inherits System.Windows.Forms.Form

    Private Sub ReportGaugeValues()
        ' The result of ShowDialog is not checked; a cancelled dialog leaves FileName empty, and
        ' the test below ends the method in that case.
        Dim uiOpen As New SaveFileDialog
        Dim myStream As FileStream
        Dim myWriter As StreamWriter
        Dim Report_SheetName As String = ""

        uiOpen.Filter = "Excel FILE(*.xls)|*.xls"
        uiOpen.ShowDialog()
        Report_SheetName = uiOpen.FileName

        If Report_SheetName = "" Then
            Exit Sub
        End If

        ' Any earlier report at the chosen path is removed before the new file is created.
        If File.Exists(Report_SheetName) Then
            File.Delete(Report_SheetName)
        End If

        myStream = File.Create(Report_SheetName)
        myWriter = New StreamWriter(myStream)

        ' The first row is the localized text that LangugaeManagment returns for this key, set
        ' between dashes and followed by a tab.
        myWriter.WriteLine("--" & LangugaeManagment.LangBufferHash("frmMonitor_ReportGaugeValues_WriteLine") & "--" & vbTab & "")
        ' Every later row has the same three tab-separated columns: caption, value and unit.
        myWriter.WriteLine("Gauge Name" & vbTab & "Gauge Value" & vbTab & "Unit")
        ' Each caption is read from the matching group box at the time of the call, so the report
        ' uses whatever the screen currently shows as the gauge name.
        myWriter.WriteLine(gbx_NWVPR.Text & vbTab & networkVoltagePhaseR.ToString & vbTab & "V")
        myWriter.WriteLine(gbx_NWVPS.Text & vbTab & networkVoltagePhaseS.ToString & vbTab & "V")
        myWriter.WriteLine(gbx_NWVPT.Text & vbTab & networkVoltagePhaseT.ToString & vbTab & "V")
        myWriter.WriteLine(gbx_NWVPRS.Text & vbTab & networkVoltagePhaseRS.ToString & vbTab & "V")
        myWriter.WriteLine(gbx_NWVPST.Text & vbTab & networkVoltagePhaseST.ToString & vbTab & "V")
        myWriter.WriteLine(gbx_NWVPTR.Text & vbTab & networkVoltagePhaseTR.ToString & vbTab & "V")
        myWriter.WriteLine(gbx_GVPU.Text & vbTab & generatorVoltagePhaseU.ToString & vbTab & "V")
        myWriter.WriteLine(gbx_GVPV.Text & vbTab & generatorVoltagePhaseV.ToString & vbTab & "V")
        myWriter.WriteLine(gbx_GVPW.Text & vbTab & generatorVoltagePhaseW.ToString & vbTab & "V")
        myWriter.WriteLine(gbx_GVPUV.Text & vbTab & generatorVoltagePhaseUV.ToString & vbTab & "V")
        myWriter.WriteLine(gbx_GVPVW.Text & vbTab & generatorVoltagePhaseVW.ToString & vbTab & "V")
        myWriter.WriteLine(gbx_GVPWU.Text & vbTab & generatorVoltagePhaseWU.ToString & vbTab & "V")
        myWriter.WriteLine(gbx_GCPU.Text & vbTab & generatorCurrentPhaseU.ToString & vbTab & "A")
        myWriter.WriteLine(gbx_GCPV.Text & vbTab & generatorCurrentPhaseV.ToString & vbTab & "A")
        myWriter.WriteLine(gbx_GCPW.Text & vbTab & generatorCurrentPhaseW.ToString & vbTab & "A")
        myWriter.WriteLine(gbx_GF.Text & vbTab & generatorFrequency.ToString & vbTab & "Hz")
        ' Truncates rather than rounds: any text of four or more characters keeps its first four,
        ' or its whole integer part if that is longer, so 123.456 is written as "123." and 12.3456
        ' as "12.3". The label shows 12.3456 as "12.35 kW", so the report and the screen can differ.
        If Not generatorKW.ToString.Length < 4 Then
            myWriter.WriteLine(gbx_GKW.Text & vbTab & generatorKW.ToString.Substring(0, Math.Max(4, Fix(generatorKW).ToString.Length)) & vbTab & "kW")
        Else
            myWriter.WriteLine(gbx_GKW.Text & vbTab & generatorKW.ToString & vbTab & "kW")
        End If
        ' Cos phi has no unit, so its third column is empty.
        myWriter.WriteLine(gbx_GTCP.Text & vbTab & generatorCosPhi.ToString & vbTab & "")
        myWriter.WriteLine(gbx_AV.Text & vbTab & batteryVoltage.ToString & vbTab & "Vdc")
        myWriter.WriteLine(gbx_WT.Text & vbTab & waterTemperature.ToString & vbTab & "C")
        ' A pressure above 100 is written as "0", while exactly 100 is written as it is. The label
        ' in updateLabels shows the value without this substitution.
        If Not oilPressure > 100 Then
            myWriter.WriteLine(gbx_OP.Text & vbTab & oilPressure.ToString & vbTab & "Bar")
        Else
            myWriter.WriteLine(gbx_OP.Text & vbTab & "0" & vbTab & "Bar")
        End If
        myWriter.WriteLine(gbx_FL.Text & vbTab & fuelLevel.ToString & vbTab & "%")
        myWriter.WriteLine(gbx_OT.Text & vbTab & oilTemperature.ToString & vbTab & "C")
        myWriter.WriteLine(gbx_CanOpyTemp.Text & vbTab & canOpyTemperature.ToString & vbTab & "C")
        ' These gauges are read through .Value, unlike the plain fields above.
        myWriter.WriteLine(gbx_EartCurrent.Text & vbTab & EartCurrent.Value.ToString & vbTab & "A")
        myWriter.WriteLine(gbx_RPM.Text & vbTab & gaugeRPM.ToString & vbTab & "RPM")
        myWriter.WriteLine(gbx_mainsFrequency.Text & vbTab & mainsFrequency.Value.ToString & vbTab & "Hz")
        myWriter.WriteLine(gbx_appPower1.Text & vbTab & appPower1.Value.ToString & vbTab & "kVA")
        myWriter.WriteLine(gbx_appPower2.Text & vbTab & appPower2.Value.ToString & vbTab & "kVA")
        myWriter.WriteLine(gbx_appPower3.Text & vbTab & appPower3.Value.ToString & vbTab & "kVA")
        myWriter.WriteLine(gbx_reacPower1.Text & vbTab & reacPower1.Value.ToString & vbTab & "kVAr")
        myWriter.WriteLine(gbx_reacPower2.Text & vbTab & reacPower2.Value.ToString & vbTab & "kVAr")
        myWriter.WriteLine(gbx_reacPower3.Text & vbTab & reacPower3.Value.ToString & vbTab & "kVAr")

        ' The writer is flushed first so that its buffered text reaches the stream. Closing the
        ' writer also closes the stream beneath it.
        myWriter.Flush()
        myStream.Flush()
        myWriter.Close()
        myStream.Close()

        If Report_SheetName <> "" Then
            ' Shows the full path of the file that was written.
            MessageBox.Show("Reported To: " & Report_SheetName, "RAINBOW", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        Else
            MessageBox.Show("Not Saved an error Has occured during generating report", "RAINOW", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    Private Sub updateLabels()
        ' `.ToString` applies only to the unit literal. The looked-up value becomes text through
        ' the & operator, so it follows the current culture's number format.
        lbl_AV.Text = gaugeValues("batteryVoltage") & " V".ToString
        lbl_NWVPR.Text = gaugeValues("networkVoltagePhaseR") & " V".ToString
        lbl_NWVPS.Text = gaugeValues("networkVoltagePhaseS") & " V".ToString
        lbl_NWVPT.Text = gaugeValues("networkVoltagePhaseT") & " V".ToString
        lbl_NWVPRS.Text = gaugeValues("networkVoltagePhaseRS") & " V".ToString
        lbl_NWVPST.Text = gaugeValues("networkVoltagePhaseST") & " V".ToString
        lbl_NWVPTR.Text = gaugeValues("networkVoltagePhaseTR") & " V".ToString
        lbl_GVPU.Text = gaugeValues("generatorVoltagePhaseU") & " V".ToString
        lbl_GVPV.Text = gaugeValues("generatorVoltagePhaseV") & " V".ToString
        lbl_GVPW.Text = gaugeValues("generatorVoltagePhaseW") & " V".ToString
        lbl_GVPUV.Text = gaugeValues("generatorVoltagePhaseUV") & " V".ToString
        lbl_GVPVW.Text = gaugeValues("generatorVoltagePhaseVW") & " V".ToString
        lbl_GVPWU.Text = gaugeValues("generatorVoltagePhaseWU") & " V".ToString
        ' The "0.0" pattern rounds to one decimal, so 49.96 is shown as "50.0 Hz".
        lbl_GF.Text = Format(gaugeValues("generatorFrequency"), "0.0") & " Hz"
        lbl_mainsFrequency.Text = Format(gaugeValues("mainsFrequency"), "0.0") & " Hz"
        lbl_GCPU.Text = gaugeValues("generatorCurrentPhaseU") & " A".ToString
        lbl_GCPV.Text = gaugeValues("generatorCurrentPhaseV") & " A".ToString
        ' The label is formatted first and its unit is appended on the next line. For example,
        ' 12.3456 becomes "12.35" and then "12.35 kW".
        lbl_GKW.Text = Format(gaugeValues("generatorKW"), "0.00")
        lbl_GKW.Text = lbl_GKW.Text & " kW"
        lbl_GCPW.Text = gaugeValues("generatorCurrentPhaseW") & " A".ToString
        ' Cos phi is shown with two decimals and no unit, so 0.876 appears as "0.88".
        lbl_GTCP.Text = Format(gaugeValues("generatorCosPhi"), "0.00")
        ' ChrW(176) is the degree sign, so the label reads like "85 °C".
        lbl_WT.Text = gaugeValues("waterTemperature") & " " & ChrW(176) & "C".ToString
        ' The pressure is always formatted to one decimal here, even above 100, where the report
        ' writes "0" instead.
        lbl_OP.Text = Format(gaugeValues("oilPressure"), "0.0") & " " & "bar"
        lbl_OT.Text = gaugeValues("oilTemperature") & " " & ChrW(176) & "C".ToString
        lbl_RPM.Text = gaugeValues("gaugeRPM") & " rpm".ToString
        lbl_FL.Text = gaugeValues("fuelLevel") & " %".ToString
        lbl_appPower1.Text = gaugeValues("appPower1") & " kVA".ToString
        lbl_reacPower1.Text = gaugeValues("reacPower1") & " kVAr".ToString
        lbl_appPower2.Text = gaugeValues("appPower2") & " kVA".ToString
        lbl_reacPower2.Text = gaugeValues("reacPower2") & " kVAr".ToString
        lbl_appPower3.Text = gaugeValues("appPower3") & " kVA".ToString
        lbl_reacPower3.Text = gaugeValues("reacPower3") & " kVAr".ToString
        lbl_CanopyTemp.Text = gaugeValues("canOpyTemperature") & " " & ChrW(176) & "C".ToString
        ' This lookup uses the key "earthCurrent", whereas the report reads the EartCurrent field.
        lbl_EartCurrent.Text = gaugeValues("earthCurrent") & " A".ToString
    End Sub
End Class
