' Refreshes the monitor form's display in one pass from shared module state: gauges from the
' gaugeValues collection, the alarm list from alarmString, status ovals, connecting lines and four
' mode pictures from bit strings, the date and time from RTC, and the hour counters.
' updateGaugeValues walks the form's top-level controls once and compares each control's name
' against a fixed set of group-box names. On a match it scans that box for the inner control by
' name and writes the value. The bit strings come from make8BitString and are read by character
' position, with the words and positions chosen by chooseDevice. All inputs are read at call time,
' so callers must fill gaugeValues, the LED words and RTC before calling.
Imports System.Threading.Thread
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices
Imports System.Data.OleDb
Imports System.Math
Imports System.ArrayTypeMismatchException

Imports System.Net.Mail
Imports ADODB

Imports Word = Microsoft.Office.Interop.Word

Partial Module modFunctions




    ''' <summary>
    ''' Gauge lookups follow a two-level naming rule: a top-level group box named gbx_ plus a suffix
    ''' holds a gauge named by the suffix alone, and the value comes from the gaugeValues key paired
    ''' with that suffix here, for example gbx_GCPU, GCPU and generatorCurrentPhaseU. A gauge placed
    ''' elsewhere or renamed on only one side matches no branch and is left unchanged.
    ''' </summary>
    Public Sub updateGaugeValues(ByRef frmCtl As frmMonitor)
        Dim ledSteady2 As String
        Dim LedSteady As String
        Dim LedBlink As String
        Dim LedBlink2 As String
        ' The whole pass sits in one Try, so the first exception (a missing image file, a failed
        ' cast or a failed lookup) ends it there. Controls already written keep their new values,
        ' and the rest keep their old ones until the next call.
        Try

            ' Only the form's direct children are visited. The If blocks are independent rather
            ' than ElseIf, so each child is tested against every name. The device-dependent LED
            ' block further down sits outside any name test, so it runs once per child.
            For Each ctl In frmCtl.Controls
                If ctl.Name.ToString = "gbx_NWVPR" Then
                    ' GroupBox1 and ctlTestGauge1 are not declared in this method, so every gauge
                    ' block in turn reuses and overwrites the same shared variables.
                    GroupBox1 = GetControl(frmCtl, ctl.Name)
                    For Each ctlTG As Control In GroupBox1.Controls
                        If ctlTG.Name.ToString = "NWVPR" Then
                            ctlTestGauge1 = GetControl(GroupBox1, ctlTG.Name)
                            ' Assigning Value pushes the reading into the gauge. Because the box's
                            ' children are scanned rather than addressed directly, a box with no
                            ' child of the matching name is simply passed over.
                            ctlTestGauge1.Value = gaugeValues.Item("networkVoltagePhaseR")
                            ' The shared reference is cleared after each write so it does not keep
                            ' holding this gauge until another block reassigns it.
                            ctlTestGauge1 = Nothing
                        End If

                    Next
                End If


                ' The network voltage gauges pair single phases R, S and T with the phase pairs
                ' RS, ST and TR, and each has its own box and key.
                If ctl.Name.ToString = "gbx_NWVPRS" Then
                    GroupBox1 = GetControl(frmCtl, ctl.Name)
                    For Each ctlTG As Control In GroupBox1.Controls
                        If ctlTG.Name.ToString = "NWVPRS" Then
                            ctlTestGauge1 = GetControl(GroupBox1, ctlTG.Name)
                            ctlTestGauge1.Value = gaugeValues.Item("networkVoltagePhaseRS")
                            ctlTestGauge1 = Nothing
                        End If
                    Next

                End If

                If ctl.Name.ToString = "gbx_NWVPS" Then
                    GroupBox1 = GetControl(frmCtl, ctl.Name)
                    For Each ctlTG As Control In GroupBox1.Controls
                        If ctlTG.Name.ToString = "NWVPS" Then
                            ctlTestGauge1 = GetControl(GroupBox1, ctlTG.Name)
                            ctlTestGauge1.Value = gaugeValues.Item("networkVoltagePhaseS")
                            ctlTestGauge1 = Nothing
                        End If
                    Next
                End If

                If ctl.Name.ToString = "gbx_NWVPST" Then
                    GroupBox1 = GetControl(frmCtl, ctl.Name)
                    For Each ctlTG As Control In GroupBox1.Controls
                        If ctlTG.Name.ToString = "NWVPST" Then
                            ctlTestGauge1 = GetControl(GroupBox1, ctlTG.Name)
                            ctlTestGauge1.Value = gaugeValues.Item("networkVoltagePhaseST")
                            ctlTestGauge1 = Nothing
                        End If
                    Next
                End If

                If ctl.Name.ToString = "gbx_NWVPT" Then
                    GroupBox1 = GetControl(frmCtl, ctl.Name)
                    For Each ctlTG As Control In GroupBox1.Controls
                        If ctlTG.Name.ToString = "NWVPT" Then
                            ctlTestGauge1 = GetControl(GroupBox1, ctlTG.Name)
                            ctlTestGauge1.Value = gaugeValues.Item("networkVoltagePhaseT")
                            ctlTestGauge1 = Nothing
                        End If
                    Next
                End If


                If ctl.Name.ToString = "gbx_NWVPTR" Then
                    GroupBox1 = GetControl(frmCtl, ctl.Name)
                    For Each ctlTG As Control In GroupBox1.Controls
                        If ctlTG.Name.ToString = "NWVPTR" Then
                            ctlTestGauge1 = GetControl(GroupBox1, ctlTG.Name)
                            ctlTestGauge1.Value = gaugeValues.Item("networkVoltagePhaseTR")
                            ctlTestGauge1 = Nothing
                        End If
                    Next
                End If

                ' Generator voltage follows the same pattern with phases U, V and W and the pairs
                ' UV, VW and WU.
                If ctl.Name.ToString = "gbx_GVPU" Then
                    GroupBox1 = GetControl(frmCtl, ctl.Name)
                    For Each ctlTG As Control In GroupBox1.Controls

                        If ctlTG.Name.ToString = "GVPU" Then
                            ctlTestGauge1 = GetControl(GroupBox1, ctlTG.Name)
                            ctlTestGauge1.Value = gaugeValues.Item("generatorVoltagePhaseU")
                            ctlTestGauge1 = Nothing
                        End If

                    Next

                End If


                If ctl.Name.ToString = "gbx_GVPUV" Then
                    GroupBox1 = GetControl(frmCtl, ctl.Name)
                    For Each ctlTG As Control In GroupBox1.Controls
                        If ctlTG.Name.ToString = "GVPUV" Then
                            ctlTestGauge1 = GetControl(GroupBox1, ctlTG.Name)
                            ctlTestGauge1.Value = gaugeValues.Item("generatorVoltagePhaseUV")
                            ctlTestGauge1 = Nothing
                        End If
                    Next
                End If


                If ctl.Name.ToString = "gbx_GVPV" Then
                    GroupBox1 = GetControl(frmCtl, ctl.Name)
                    For Each ctlTG As Control In GroupBox1.Controls
                        If ctlTG.Name.ToString = "GVPV" Then
                            ctlTestGauge1 = GetControl(GroupBox1, ctlTG.Name)
                            ctlTestGauge1.Value = gaugeValues.Item("generatorVoltagePhaseV")
                            ctlTestGauge1 = Nothing
                        End If
                    Next

                End If

                If ctl.Name.ToString = "gbx_GVPVW" Then
                    GroupBox1 = GetControl(frmCtl, ctl.Name)
                    For Each ctlTG As Control In GroupBox1.Controls
                        If ctlTG.Name.ToString = "GVPVW" Then
                            ctlTestGauge1 = GetControl(GroupBox1, ctlTG.Name)
                            ctlTestGauge1.Value = gaugeValues.Item("generatorVoltagePhaseVW")
                            ctlTestGauge1 = Nothing
                        End If
                    Next

                End If

                If ctl.Name.ToString = "gbx_GVPW" Then
                    GroupBox1 = GetControl(frmCtl, ctl.Name)
                    For Each ctlTG As Control In GroupBox1.Controls
                        If ctlTG.Name.ToString = "GVPW" Then
                            ctlTestGauge1 = GetControl(GroupBox1, ctlTG.Name)
                            ctlTestGauge1.Value = gaugeValues.Item("generatorVoltagePhaseW")
                            ctlTestGauge1 = Nothing
                        End If
                    Next
                End If

                If ctl.Name.ToString = "gbx_GVPWU" Then
                    GroupBox1 = GetControl(frmCtl, ctl.Name)
                    For Each ctlTG As Control In GroupBox1.Controls
                        If ctlTG.Name.ToString = "GVPWU" Then
                            ctlTestGauge1 = GetControl(GroupBox1, ctlTG.Name)
                            ctlTestGauge1.Value = gaugeValues.Item("generatorVoltagePhaseWU")
                            ctlTestGauge1 = Nothing
                        End If
                    Next
                End If

                ' Generator current has one gauge per phase and no pair gauges.
                If ctl.Name.ToString = "gbx_GCPU" Then
                    GroupBox1 = GetControl(frmCtl, ctl.Name)
                    For Each ctlTG As Control In GroupBox1.Controls
                        If ctlTG.Name.ToString = "GCPU" Then
                            ctlTestGauge1 = GetControl(GroupBox1, ctlTG.Name)
                            ctlTestGauge1.Value = gaugeValues.Item("generatorCurrentPhaseU")
                            ctlTestGauge1 = Nothing
                        End If
                    Next
                End If

                If ctl.Name.ToString = "gbx_GCPV" Then
                    GroupBox1 = GetControl(frmCtl, ctl.Name)
                    For Each ctlTG As Control In GroupBox1.Controls
                        If ctlTG.Name.ToString = "GCPV" Then
                            ctlTestGauge1 = GetControl(GroupBox1, ctlTG.Name)
                            ctlTestGauge1.Value = gaugeValues.Item("generatorCurrentPhaseV")
                            ctlTestGauge1 = Nothing
                        End If
                    Next
                End If

                If ctl.Name.ToString = "gbx_GCPW" Then
                    GroupBox1 = GetControl(frmCtl, ctl.Name)
                    For Each ctlTG As Control In GroupBox1.Controls
                        If ctlTG.Name.ToString = "GCPW" Then
                            ctlTestGauge1 = GetControl(GroupBox1, ctlTG.Name)
                            ctlTestGauge1.Value = gaugeValues.Item("generatorCurrentPhaseW")
                            ctlTestGauge1 = Nothing
                        End If
                    Next
                End If

                ' The appPower and reacPower gauges numbered 1 to 3 use one string for suffix,
                ' gauge name and key, for example gbx_appPower2, appPower2 and appPower2.
                If ctl.Name.ToString = "gbx_appPower1" Then
                    GroupBox1 = GetControl(frmCtl, ctl.Name)
                    For Each ctlTG As Control In GroupBox1.Controls
                        If ctlTG.Name.ToString = "appPower1" Then
                            ctlTestGauge1 = GetControl(GroupBox1, ctlTG.Name)
                            ctlTestGauge1.Value = gaugeValues.Item("appPower1")
                            ctlTestGauge1 = Nothing
                        End If
                    Next
                End If

                If ctl.Name.ToString = "gbx_reacPower1" Then
                    GroupBox1 = GetControl(frmCtl, ctl.Name)
                    For Each ctlTG As Control In GroupBox1.Controls
                        If ctlTG.Name.ToString = "reacPower1" Then
                            ctlTestGauge1 = GetControl(GroupBox1, ctlTG.Name)
                            ctlTestGauge1.Value = gaugeValues.Item("reacPower1")
                            ctlTestGauge1 = Nothing
                        End If
                    Next
                End If


                If ctl.Name.ToString = "gbx_appPower2" Then
                    GroupBox1 = GetControl(frmCtl, ctl.Name)
                    For Each ctlTG As Control In GroupBox1.Controls
                        If ctlTG.Name.ToString = "appPower2" Then
                            ctlTestGauge1 = GetControl(GroupBox1, ctlTG.Name)
                            ctlTestGauge1.Value = gaugeValues.Item("appPower2")
                            ctlTestGauge1 = Nothing
                        End If
                    Next
                End If

                If ctl.Name.ToString = "gbx_reacPower2" Then
                    GroupBox1 = GetControl(frmCtl, ctl.Name)
                    For Each ctlTG As Control In GroupBox1.Controls
                        If ctlTG.Name.ToString = "reacPower2" Then
                            ctlTestGauge1 = GetControl(GroupBox1, ctlTG.Name)
                            ctlTestGauge1.Value = gaugeValues.Item("reacPower2")
                            ctlTestGauge1 = Nothing
                        End If
                    Next
                End If


                If ctl.Name.ToString = "gbx_appPower3" Then
                    GroupBox1 = GetControl(frmCtl, ctl.Name)
                    For Each ctlTG As Control In GroupBox1.Controls
                        If ctlTG.Name.ToString = "appPower3" Then
                            ctlTestGauge1 = GetControl(GroupBox1, ctlTG.Name)
                            ctlTestGauge1.Value = gaugeValues.Item("appPower3")
                            ctlTestGauge1 = Nothing
                        End If
                    Next
                End If

                If ctl.Name.ToString = "gbx_reacPower3" Then
                    GroupBox1 = GetControl(frmCtl, ctl.Name)
                    For Each ctlTG As Control In GroupBox1.Controls
                        If ctlTG.Name.ToString = "reacPower3" Then
                            ctlTestGauge1 = GetControl(GroupBox1, ctlTG.Name)
                            ctlTestGauge1.Value = gaugeValues.Item("reacPower3")
                            ctlTestGauge1 = Nothing
                        End If
                    Next
                End If

                ' The gauge named AV does not share its key: it shows batteryVoltage.
                If ctl.Name.ToString = "gbx_AV" Then
                    GroupBox1 = GetControl(frmCtl, ctl.Name)
                    For Each ctlTG As Control In GroupBox1.Controls
                        If ctlTG.Name.ToString = "AV" Then
                            ctlTestGauge1 = GetControl(GroupBox1, ctlTG.Name)
                            ctlTestGauge1.Value = gaugeValues.Item("batteryVoltage")
                            ctlTestGauge1 = Nothing
                        End If
                    Next
                End If

                If ctl.Name.ToString = "gbx_FL" Then
                    GroupBox1 = GetControl(frmCtl, ctl.Name)
                    For Each ctlTG As Control In GroupBox1.Controls
                        If ctlTG.Name.ToString = "FL" Then
                            ctlTestGauge1 = GetControl(GroupBox1, ctlTG.Name)
                            ' Readings above 200 are replaced by 0 in gaugeValues itself, not just
                            ' on the gauge, so later reads of fuelLevel also see 0 until the value
                            ' is refilled. For example, 250 becomes 0, while exactly 200 is shown
                            ' unchanged.
                            If gaugeValues.Item("fuelLevel") > 200 Then
                                gaugeValues.Item("fuelLevel") = 0
                            End If
                            ctlTestGauge1.Value = gaugeValues.Item("fuelLevel")
                            ctlTestGauge1 = Nothing
                        End If
                    Next

                End If

                ' Box, gauge and key all keep the mixed-case spelling CanOpy or canOpy, so a
                ' rename must change all three together.
                If ctl.Name.ToString = "gbx_CanOpyTemp" Then
                    GroupBox1 = GetControl(frmCtl, ctl.Name)
                    For Each ctlTG As Control In GroupBox1.Controls
                        If ctlTG.Name.ToString = "CanOpyTemp" Then
                            ctlTestGauge1 = GetControl(GroupBox1, ctlTG.Name)
                            ctlTestGauge1.Value = gaugeValues.Item("canOpyTemperature")
                            ctlTestGauge1 = Nothing
                        End If
                    Next

                End If

                If ctl.Name.ToString = "gbx_WT" Then
                    GroupBox1 = GetControl(frmCtl, ctl.Name)
                    For Each ctlTG As Control In GroupBox1.Controls
                        If ctlTG.Name.ToString = "WT" Then
                            ctlTestGauge1 = GetControl(GroupBox1, ctlTG.Name)
                            ctlTestGauge1.Value = gaugeValues.Item("waterTemperature")
                            ctlTestGauge1 = Nothing
                        End If
                    Next

                End If

                If ctl.Name.ToString = "gbx_OP" Then
                    GroupBox1 = GetControl(frmCtl, ctl.Name)
                    For Each ctlTG As Control In GroupBox1.Controls
                        If ctlTG.Name.ToString = "OP" Then
                            ctlTestGauge1 = GetControl(GroupBox1, ctlTG.Name)
                            ' This uses the same write-back as the fuel gauge with a limit of 100:
                            ' 130 is stored and shown as 0, while 100 stays 100.
                            If gaugeValues.Item("oilPressure") > 100 Then
                                gaugeValues.Item("oilPressure") = 0
                            End If
                            ctlTestGauge1.Value = gaugeValues.Item("oilPressure")
                            ctlTestGauge1 = Nothing
                        End If
                    Next
                End If

                If ctl.Name.ToString = "gbx_OT" Then
                    GroupBox1 = GetControl(frmCtl, ctl.Name)
                    For Each ctlTG As Control In GroupBox1.Controls
                        If ctlTG.Name.ToString = "OT" Then
                            ctlTestGauge1 = GetControl(GroupBox1, ctlTG.Name)
                            ctlTestGauge1.Value = gaugeValues.Item("oilTemperature")
                            ctlTestGauge1 = Nothing
                        End If
                    Next
                End If

                ' The RPM gauge reads the key gaugeRPM, not RPM.
                If ctl.Name.ToString = "gbx_RPM" Then
                    GroupBox1 = GetControl(frmCtl, ctl.Name)
                    For Each ctlTG As Control In GroupBox1.Controls
                        If ctlTG.Name.ToString = "RPM" Then
                            ctlTestGauge1 = GetControl(GroupBox1, ctlTG.Name)
                            ctlTestGauge1.Value = gaugeValues.Item("gaugeRPM")
                            ctlTestGauge1 = Nothing
                        End If
                    Next
                End If

                If ctl.Name.ToString = "gbx_mainsFrequency" Then
                    GroupBox1 = GetControl(frmCtl, ctl.Name)
                    For Each ctlTG As Control In GroupBox1.Controls
                        If ctlTG.Name.ToString = "mainsFrequency" Then
                            ctlTestGauge1 = GetControl(GroupBox1, ctlTG.Name)
                            ctlTestGauge1.Value = gaugeValues.Item("mainsFrequency")
                            ctlTestGauge1 = Nothing
                        End If
                    Next
                End If

                ' GKW shows generatorKW and GF below shows generatorFrequency; these abbreviations
                ' are linked to their keys only by the strings written here.
                If ctl.Name.ToString = "gbx_GKW" Then
                    GroupBox1 = GetControl(frmCtl, ctl.Name)
                    For Each ctlTG As Control In GroupBox1.Controls
                        If ctlTG.Name.ToString = "GKW" Then
                            ctlTestGauge1 = GetControl(GroupBox1, ctlTG.Name)
                            ctlTestGauge1.Value = gaugeValues.Item("generatorKW")
                            ctlTestGauge1 = Nothing
                        End If
                    Next
                End If

                If ctl.Name.ToString = "gbx_GF" Then
                    GroupBox1 = GetControl(frmCtl, ctl.Name)
                    For Each ctlTG As Control In GroupBox1.Controls
                        If ctlTG.Name.ToString = "GF" Then
                            ctlTestGauge1 = GetControl(GroupBox1, ctlTG.Name)
                            ctlTestGauge1.Value = gaugeValues.Item("generatorFrequency")
                            ctlTestGauge1 = Nothing
                        End If
                    Next
                End If


                ' GTCP shows generatorCosPhi.
                If ctl.Name.ToString = "gbx_GTCP" Then
                    GroupBox1 = GetControl(frmCtl, ctl.Name)
                    For Each ctlTG As Control In GroupBox1.Controls
                        If ctlTG.Name.ToString = "GTCP" Then
                            ctlTestGauge1 = GetControl(GroupBox1, ctlTG.Name)
                            ctlTestGauge1.Value = gaugeValues.Item("generatorCosPhi")
                            ctlTestGauge1 = Nothing
                        End If
                    Next
                End If

                ' The box and gauge use the spelling EartCurrent, while the key is earthCurrent.
                If ctl.Name.ToString = "gbx_EartCurrent" Then
                    GroupBox1 = GetControl(frmCtl, ctl.Name)
                    For Each ctlTG As Control In GroupBox1.Controls
                        If ctlTG.Name.ToString = "EartCurrent" Then
                            ctlTestGauge1 = GetControl(GroupBox1, ctlTG.Name)
                            ctlTestGauge1.Value = gaugeValues.Item("earthCurrent")
                            ctlTestGauge1 = Nothing
                        End If
                    Next
                End If


                ' The alarm box is matched without the gbx_ prefix, and every child inside it, of
                ' any type, receives the same text.
                If ctl.Name = "boxAlarms" Then
                    For Each ctl2 In ctl.Controls
                        Dim words() As String
                        Dim i As Integer


                        ' alarmString is a comma-separated list, and it is split afresh for each
                        ' child of the box.
                        words = Split(alarmString, ",")
                        words = Split(alarmString, ",")
                        ' The text is cleared first because the loop below only appends.
                        ctl2.Text = ""
                        ' The loop stops one short of the upper bound, so the final element is
                        ' never shown. "A,B," splits into A, B and an empty entry, and the box
                        ' lists A and B, each followed by a line break. "A,B" without a trailing
                        ' comma shows only A.
                        For i = LBound(words) To (UBound(words) - 1)
                            ctl2.Text &= words(i) & vbCrLf
                        Next
                        Erase words
                        i = 0
                    Next
                End If

                ' Devices 547, 557 and 543k use a different bit layout from every other value of
                ' chooseDevice. Within this block, only the picture-box updates depend on which
                ' control the loop is currently visiting.
                If chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k" Then
                    Dim tmpString As String
                    ' make8BitString results are indexed from 0 at the left. Each result must be
                    ' longer than the highest index read from it, because Substring past the end
                    ' throws into the outer handler.
                    tmpString = make8BitString(LED1)

                    ' In this branch Steady1 drives ovals 3 and 4, and Steady2 is passed to
                    ' IsLedBtnPush for the four mode pictures.
                    Dim steadyString1 As String = make8BitString(Steady1)
                    Dim steadyString2 As String = make8BitString(Steady2)


                    ' FillColor is only painted when the fill style is Solid, so the style is set
                    ' on all five ovals before any colour is assigned.
                    frmCtl.OvalShape1.FillStyle = PowerPacks.FillStyle.Solid
                    frmCtl.OvalShape2.FillStyle = PowerPacks.FillStyle.Solid
                    frmCtl.OvalShape3.FillStyle = PowerPacks.FillStyle.Solid
                    frmCtl.OvalShape4.FillStyle = PowerPacks.FillStyle.Solid
                    frmCtl.OvalShape5.FillStyle = PowerPacks.FillStyle.Solid


                    ' Character 6 of the LED1 string chooses which of ovals 1 and 2 is coloured. 1
                    ' makes oval 2 green and oval 1 black; anything else makes oval 1 red and oval
                    ' 2 black, so exactly one of the pair is lit.
                    If tmpString.Substring(6, 1) = "1" Then
                        frmCtl.OvalShape1.FillColor = Color.Black
                        frmCtl.OvalShape2.FillColor = Color.Green
                    Else
                        frmCtl.OvalShape2.FillColor = Color.Black
                        frmCtl.OvalShape1.FillColor = Color.Red
                    End If


                    ' Character 3 of the LED1 string turns oval 5 yellow when it is 1 and black
                    ' otherwise.
                    If tmpString.Substring(3, 1) = "1" Then
                        frmCtl.OvalShape5.FillColor = Color.Yellow
                    Else
                        frmCtl.OvalShape5.FillColor = Color.Black

                    End If


                    ' Character 4 of Steady1 lights oval 4 and moves the far end of LineShape4. Y2
                    ' is 79 when lit and 65 when not. X2 is 505 whenever isMainsOK is True;
                    ' otherwise it is OvalShape6's left edge when lit and 550 when not.
                    If steadyString1.Substring(4, 1) = "1" Then

                        frmCtl.OvalShape4.FillColor = Color.Yellow
                        frmCtl.LineShape4.Y2 = 79

                        If isMainsOK = False Then

                            ' Because X2 follows OvalShape6's current position, moving that oval
                            ' on the form also moves this endpoint.
                            frmCtl.LineShape4.X2 = frmCtl.OvalShape6.Location.X

                        Else

                            frmCtl.LineShape4.X2 = 505

                        End If


                    Else

                        frmCtl.OvalShape4.FillColor = Color.Black
                        frmCtl.LineShape4.Y2 = 65

                        If isMainsOK = False Then

                            frmCtl.LineShape4.X2 = 550

                        Else

                            frmCtl.LineShape4.X2 = 505

                        End If

                    End If

                    ' Character 5 of Steady1 lights oval 3 green and sets the start of LineShape6
                    ' to 568,79. When that character is not 1, the start goes to 569,65 and the
                    ' oval turns black.
                    If steadyString1.Substring(5, 1) = "1" Then

                        frmCtl.OvalShape3.FillColor = Color.Green
                        frmCtl.LineShape6.Y1 = 79
                        frmCtl.LineShape6.X1 = 568


                    Else

                        frmCtl.OvalShape3.FillColor = Color.Black

                        frmCtl.LineShape6.Y1 = 65
                        frmCtl.LineShape6.X1 = 569

                    End If


                    ' Each picture is updated only when the loop reaches the control of that name.
                    ' picTest is a shared variable reused for all four pictures, not just the test
                    ' one.
                    If ctl.Name = "picTest" Then
                        picTest = GetControl(frmCtl, ctl.Name)
                        ' IsLedBtnPush receives the Steady2 string, OSChooseDevice and a button
                        ' index: 0 test, 1 run, 2 auto, 3 stop. True loads the -Y image and False
                        ' loads the -Y2 image.
                        If IsLedBtnPush(steadyString2, OSChooseDevice, 0) Then
                            ' Images are loaded from files next to the executable on every pass.
                            ' All eight png files must exist in Application.StartupPath, or the
                            ' Bitmap constructor throws and the rest of the update is abandoned.
                            picTest.BackgroundImage = New Bitmap(Application.StartupPath & "/test-Y.png")
                            picTest.BackgroundImageLayout = ImageLayout.Stretch

                        Else
                            picTest.BackgroundImage = New Bitmap(Application.StartupPath & "/test-Y2.png")
                            picTest.BackgroundImageLayout = ImageLayout.Stretch
                        End If


                    End If

                    If ctl.Name = "picRun" Then
                        picTest = GetControl(frmCtl, ctl.Name)
                        If IsLedBtnPush(steadyString2, OSChooseDevice, 1) Then
                            picTest.BackgroundImage = New Bitmap(Application.StartupPath & "/run-Y.png")
                            picTest.BackgroundImageLayout = ImageLayout.Stretch

                        Else
                            picTest.BackgroundImage = New Bitmap(Application.StartupPath & "/run-Y2.png")
                            picTest.BackgroundImageLayout = ImageLayout.Stretch
                        End If

                    End If

                    If ctl.Name = "picAuto" Then
                        picTest = GetControl(frmCtl, ctl.Name)
                        If IsLedBtnPush(steadyString2, OSChooseDevice, 2) Then
                            picTest.BackgroundImage = New Bitmap(Application.StartupPath & "/auto-Y.png")
                            picTest.BackgroundImageLayout = ImageLayout.Stretch

                        Else
                            picTest.BackgroundImage = New Bitmap(Application.StartupPath & "/auto-Y2.png")
                            picTest.BackgroundImageLayout = ImageLayout.Stretch
                        End If

                    End If


                    If ctl.Name = "picStop" Then
                        picTest = GetControl(frmCtl, ctl.Name)
                        If IsLedBtnPush(steadyString2, OSChooseDevice, 3) Then
                            picTest.BackgroundImage = New Bitmap(Application.StartupPath & "/stop-Y.png")
                            picTest.BackgroundImageLayout = ImageLayout.Stretch

                        Else
                            picTest.BackgroundImage = New Bitmap(Application.StartupPath & "/stop-Y2.png")
                            picTest.BackgroundImageLayout = ImageLayout.Stretch
                        End If


                    End If

                Else

                    ' Every other device reads LED1 as the steady string and LED2 as the blink
                    ' string. It takes all oval and button states from fixed character positions
                    ' instead of calling IsLedBtnPush.
                    LedSteady = make8BitString(LED1)
                    LedBlink = make8BitString(LED2)


                    Dim ledAuto As String
                    Dim ledStop As String
                    Dim ledRun As String
                    Dim ledTest As String
                    Dim ledOval5 As String
                    Dim ledOval4 As String
                    Dim ledOval3 As String
                    Dim ledOval1 As String

                    ' Blink positions 7 down to 4 map to auto, stop, run and test. If the last
                    ' four characters are 0101, test gets 0, run 1, stop 0 and auto 1, so the run
                    ' and auto pictures show their -Y images.
                    ledAuto = LedBlink.Substring(7, 1)
                    ledStop = LedBlink.Substring(6, 1)
                    ledRun = LedBlink.Substring(5, 1)
                    ledTest = LedBlink.Substring(4, 1)

                    ' Oval 5 is the only state taken from the steady string, at position 1. Ovals
                    ' 1, 3 and 4 read blink positions 1, 2 and 3, and position 0 of either string
                    ' is never read.
                    ledOval5 = LedSteady.Substring(1, 1)
                    ledOval4 = LedBlink.Substring(3, 1)
                    ledOval3 = LedBlink.Substring(2, 1)
                    ledOval1 = LedBlink.Substring(1, 1)

                    frmCtl.OvalShape1.FillStyle = PowerPacks.FillStyle.Solid
                    frmCtl.OvalShape2.FillStyle = PowerPacks.FillStyle.Solid
                    frmCtl.OvalShape3.FillStyle = PowerPacks.FillStyle.Solid
                    frmCtl.OvalShape4.FillStyle = PowerPacks.FillStyle.Solid
                    frmCtl.OvalShape5.FillStyle = PowerPacks.FillStyle.Solid


                    ' As in the first branch, exactly one of ovals 1 and 2 is coloured. Any
                    ' character other than 1 counts as off here and in the oval tests below.
                    If ledOval1 = "1" Then
                        frmCtl.OvalShape1.FillColor = Color.Black
                        frmCtl.OvalShape2.FillColor = Color.Green
                    Else
                        frmCtl.OvalShape2.FillColor = Color.Black
                        frmCtl.OvalShape1.FillColor = Color.Red
                    End If

                    ' The line coordinates for ovals 3 and 4 repeat those of the first branch, so
                    ' a layout change has to be made in both places.
                    If ledOval3 = "1" Then
                        frmCtl.OvalShape3.FillColor = Color.Green
                        frmCtl.LineShape6.Y1 = 79
                        frmCtl.LineShape6.X1 = 568

                    Else
                        frmCtl.OvalShape3.FillColor = Color.Black
                        frmCtl.LineShape6.Y1 = 65
                        frmCtl.LineShape6.X1 = 569

                    End If

                    If ledOval4 = "1" Then
                        frmCtl.OvalShape4.FillColor = Color.Yellow
                        frmCtl.LineShape4.Y2 = 79


                        ' The X2 choice is the same as in the first branch: 505 whenever mains is
                        ' OK, otherwise OvalShape6's left edge when lit and 550 when not.
                        If isMainsOK = False Then

                            frmCtl.LineShape4.X2 = frmCtl.OvalShape6.Location.X

                        Else


                            frmCtl.LineShape4.X2 = 505

                        End If


                    Else
                        frmCtl.OvalShape4.FillColor = Color.Black
                        frmCtl.LineShape4.Y2 = 65

                        If isMainsOK = False Then

                            frmCtl.LineShape4.X2 = 550

                        Else

                            frmCtl.LineShape4.X2 = 505

                        End If


                    End If


                    If ledOval5 = "1" Then
                        frmCtl.OvalShape5.FillColor = Color.Yellow
                    Else
                        frmCtl.OvalShape5.FillColor = Color.Black
                    End If


                    If ctl.Name = "picTest" Then
                        picTest = GetControl(frmCtl, ctl.Name)
                        ' Select Case handles only 0 and 1, so any other character leaves the
                        ' picture's current image in place. The ovals differ here, because they
                        ' fall to their off colour.
                        Select Case ledTest

                            Case "1"

                                picTest.BackgroundImage = New Bitmap(Application.StartupPath & "/test-Y.png")
                                picTest.BackgroundImageLayout = ImageLayout.Stretch
                            Case "0"
                                picTest.BackgroundImage = New Bitmap(Application.StartupPath & "/test-Y2.png")
                                picTest.BackgroundImageLayout = ImageLayout.Stretch


                        End Select

                    End If

                    ' The run, auto and stop pictures below follow the same pattern with their own
                    ' blink positions and image names.
                    If ctl.Name = "picRun" Then
                        picTest = GetControl(frmCtl, ctl.Name)
                        Select Case ledRun
                            Case "1"

                                picTest.BackgroundImage = New Bitmap(Application.StartupPath & "/run-Y.png")
                                picTest.BackgroundImageLayout = ImageLayout.Stretch
                            Case "0"
                                picTest.BackgroundImage = New Bitmap(Application.StartupPath & "/run-Y2.png")
                                picTest.BackgroundImageLayout = ImageLayout.Stretch

                        End Select
                    End If

                    If ctl.Name = "picAuto" Then
                        picTest = GetControl(frmCtl, ctl.Name)
                        Select Case ledAuto
                            Case "1"

                                picTest.BackgroundImage = New Bitmap(Application.StartupPath & "/auto-Y.png")
                                picTest.BackgroundImageLayout = ImageLayout.Stretch
                            Case "0"

                                picTest.BackgroundImage = New Bitmap(Application.StartupPath & "/auto-Y2.png")
                                picTest.BackgroundImageLayout = ImageLayout.Stretch

                        End Select

                    End If


                    If ctl.Name = "picStop" Then
                        picTest = GetControl(frmCtl, ctl.Name)
                        Select Case ledStop
                            Case "1"

                                picTest.BackgroundImage = New Bitmap(Application.StartupPath & "/stop-Y.png")
                                picTest.BackgroundImageLayout = ImageLayout.Stretch
                            Case "0"

                                picTest.BackgroundImage = New Bitmap(Application.StartupPath & "/stop-Y2.png")
                                picTest.BackgroundImageLayout = ImageLayout.Stretch

                        End Select
                    End If
                End If

                ' The loop casts every child of boxDigitalDate to TextBox, so the box must contain
                ' only text boxes, or the cast throws into the outer handler.
                If ctl.Name = "boxDigitalDate" Then

                    GroupBox1 = GetControl(frmCtl, ctl.Name)

                    For Each ctlTG As TextBox In GroupBox1.Controls

                        If ctlTG.Name.ToString = "txt_Date" Then
                            ctlTG = GetControl(GroupBox1, ctlTG.Name)

                            Dim DayStr As String
                            Dim MonthStr As String
                            Dim YearStr As String

                            ' Out-of-range fields become ?? instead of a number. The year must be
                            ' two digits, so any value above 99 also shows ??.
                            If RTC.Day > 31 Then DayStr = "??" Else DayStr = RTC.Day
                            If RTC.Month > 12 Then MonthStr = "??" Else MonthStr = RTC.Month
                            If RTC.Year > 99 Then YearStr = "??" Else YearStr = RTC.Year

                            ' Right("00" & s, 2) zero-pads each field to two characters: a day of
                            ' 5 gives "005" and then "05", and "??" stays "??". The text is
                            ' therefore always dd.mm.yy.
                            ctlTG.Text = Right("00" & DayStr, 2) & "." & Right("00" & MonthStr, 2) & "." & Right("00" & YearStr, 2)
                            ctlTG = Nothing


                        End If
                    Next

                End If

                If ctl.Name = "boxDigitalClock" Then

                    GroupBox1 = GetControl(frmCtl, ctl.Name)

                    For Each ctlTG As TextBox In GroupBox1.Controls

                        If ctlTG.Name.ToString = "txt_time" Then
                            ctlTG = GetControl(GroupBox1, ctlTG.Name)

                            Dim hourStr As String
                            Dim minStr As String
                            Dim sekStr As String

                            ' The tests are strictly greater-than, so an hour of 24 or a minute or
                            ' second of 60 still prints as a number; only larger values show ??.
                            If RTC.Hour > 24 Then hourStr = "??" Else hourStr = RTC.Hour
                            If RTC.Minute > 60 Then minStr = "??" Else minStr = RTC.Minute
                            If RTC.Second > 60 Then sekStr = "??" Else sekStr = RTC.Second

                            ' The time reads hh:mm.ss, with a colon between hours and minutes and
                            ' a dot between minutes and seconds, each field zero-padded as in the
                            ' date.
                            ctlTG.Text = Right("00" & hourStr, 2) & ":" & Right("00" & minStr, 2) & "." & Right("00" & sekStr, 2)
                            ctlTG = Nothing
                        End If
                    Next

                End If


                ' The three counter boxes below match the group-box name without a gbx_ prefix.
                ' Like the date box, they require every child to be a TextBox.
                If ctl.Name = "GTEH" Then

                    GroupBox1 = GetControl(frmCtl, ctl.Name)

                    For Each ctlTextB As TextBox In GroupBox1.Controls
                        If ctlTextB.Name.ToString = "TextBox1" Then
                            ctlTextB = GetControl(GroupBox1, ctlTextB.Name)
                            ' Format with "0.0" always yields one decimal, and replacing the comma
                            ' keeps a dot separator under cultures that write decimals with a
                            ' comma. For example, 1234.56 displays as 1234.6.
                            ctlTextB.Text = Replace(Format(gaugeValues.Item("totalEngineHours"), "0.0"), ",", ".")

                        End If

                    Next
                End If

                If ctl.Name = "GTTSEH" Then

                    GroupBox1 = GetControl(frmCtl, ctl.Name)

                    For Each ctlTextB As TextBox In GroupBox1.Controls
                        If ctlTextB.Name.ToString = "TextBox2" Then
                            ctlTextB = GetControl(GroupBox1, ctlTextB.Name)
                            ctlTextB.Text = Replace(Format(gaugeValues.Item("timeToServiceEngineHours"), "0.0"), ",", ".")

                        End If

                    Next
                End If

                If ctl.Name = "GTTSD" Then

                    GroupBox1 = GetControl(frmCtl, ctl.Name)

                    For Each ctlTextB As TextBox In GroupBox1.Controls
                        If ctlTextB.Name.ToString = "TextBox3" Then
                            ctlTextB = GetControl(GroupBox1, ctlTextB.Name)

                            ' The days-to-service figure comes from tmpDaysToServices rather than
                            ' gaugeValues, and gets the same one-decimal, dot-separated
                            ' formatting.
                            ctlTextB.Text = Replace(Format(tmpDaysToServices, "0.0"), ",", ".")

                        End If

                    Next
                End If


                ' This runs on every iteration, once per top-level control visited, rather than
                ' once after the loop.
                frmCtl.Visible = True
            Next

            ' Both loop references are declared outside this method, so they are cleared here
            ' rather than simply going out of scope.
            ctl2 = Nothing
            ctl = Nothing


            LedSteady = make8BitString(LED3)
            ledSteady2 = make8BitString(LED4)
            LedBlink = make8BitString(Blink1)
            LedBlink2 = make8BitString(Blink2)

            ' A full garbage collection is forced after every pass, which also reclaims any Bitmap
            ' replaced above that nothing else still references.
            GC.Collect()

        Catch ex As Exception
            ' The full exception text, including its stack trace, is shown in a modal box. The
            ' method then returns normally, so callers get no signal that the update stopped
            ' early.
            MessageBox.Show("Update GaugeValues : --->" & ex.ToString)
        End Try



    End Sub

End Module
