' Sets the coloured bands on the monitor form's gauges from alarm thresholds held on the form, so
' that each dial shows where a reading moves from normal to warning to shutdown. The one method
' reads those thresholds and scales some of them: mains and generator voltages by 2 and then by
' 1.73, battery by 0.2, oil pressure by 0.1 and earth current by RATIO.Value / 100. It then writes
' the results into each gauge one band at a time. A band is picked by assigning Range_Idx, and the
' RangeStartValue, RangeEndValue and RangeEnabled writes that follow apply to that band, so the
' index must be set before its values.
Partial Public Class frmMonitor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes no arguments and returns nothing. All input comes from form-level threshold values and
    ''' the OVERCURR, EXC_POWER and RATIO controls, and all output goes into gauge scale and band
    ''' properties. A band whose guard test fails is disabled, and any band edge this method does
    ''' not write keeps whatever value the gauge already had.
    ''' </summary>
    Private Sub updateGaugesRange()
        'Volt gauge ranges
        Dim V_Low, V_high, W_Low, W_High, avg_low, avg_high, avgW_Low, avgW_High As Single
        ' Mains thresholds are doubled for the dial scale. For example, MAINS_LOW 110 and
        ' MAINS_HIGH 125 give avg_low 220 and avg_high 250.
        avg_low = MAINS_LOW * 2
        avg_high = MAINS_HIGH * 2
        ' The second pair multiplies the doubled values by 1.73, so 220 and 250 become about 380.6
        ' and 432.5. This pair feeds the NWVPRS, NWVPST and NWVPTR gauges.
        avgW_Low = avg_low * 1.73
        avgW_High = avg_high * 1.73

        'Generator Volts
        V_Low = GEN_LOW * 2
        V_high = GEN_HIGH * 2

        ' Generator thresholds are scaled the same way. With GEN_LOW 90, GEN_HIGH 130,
        ' GEN_LOW_Warning 100 and GEN_HIGH_Warning 120, the doubled values are V_Low 180, V_high
        ' 260, GenWarnV_Low 200 and GenWarnV_high 240, and the 1.73 set is 311.4, 449.8, 346 and
        ' 415.2.
        Dim GenWarnV_Low, GenWarnV_high, GenWarnW_Low, GenWarnW_High As Single
        GenWarnV_Low = GEN_LOW_Warning * 2
        GenWarnV_high = GEN_HIGH_Warning * 2
        W_Low = V_Low * 1.73
        W_High = V_high * 1.73
        GenWarnW_Low = GenWarnV_Low * 1.73
        GenWarnW_High = GenWarnV_high * 1.73


        Dim BatV_Low, BatV_Warn, BatV_high As Single
        ' Battery thresholds are scaled by 0.2, so raw values of 100, 120 and 150 become 20, 24
        ' and 30 on the AV gauge.
        BatV_Low = BAT_LOW * 0.2
        BatV_Warn = BAT_WARN * 0.2
        BatV_high = BAT_STOP * 0.2

        ' NWVPR gets three bands. Band 1 is the low zone from 0 to avg_low, band 2 the high zone
        ' from avg_high to the gauge maximum, and band 0 the normal zone between them. With the
        ' example values that is 0–220, 250–max and 220–250.
        NWVPR.Range_Idx = 1
        ' The start is zeroed before the zero test, so a disabled band is left starting at 0 and
        ' an enabled one spans 0 to avg_low.
        NWVPR.RangeStartValue = 0
        If avg_low = 0 Then
            NWVPR.RangeEnabled = False
        Else
            NWVPR.RangeEndValue = avg_low
            NWVPR.RangeEnabled = True
        End If

        NWVPR.Range_Idx = 2
        ' Band 2 is first stretched to 0..MaxValue and only then given its real start, so it ends
        ' at the gauge's own maximum rather than at a threshold.
        NWVPR.RangeStartValue = 0
        NWVPR.RangeEndValue = NWVPR.MaxValue
        If avg_high = 0 Then
            NWVPR.RangeEnabled = False
        Else
            NWVPR.RangeStartValue = avg_high
            NWVPR.RangeEnabled = True
        End If

        NWVPR.Range_Idx = 0
        NWVPR.RangeStartValue = 0
        ' The normal band depends only on avg_high being nonzero, and its end is written before
        ' its start.
        If avg_high = 0 Then
            NWVPR.RangeEnabled = False
        Else
            NWVPR.RangeEndValue = avg_high
            NWVPR.RangeStartValue = avg_low
            NWVPR.RangeEnabled = True
        End If

        ' NWVPS repeats NWVPR's low and high bands with the same guards.
        NWVPS.Range_Idx = 1
        NWVPS.RangeStartValue = 0
        If avg_low = 0 Then
            NWVPS.RangeEnabled = False
        Else
            NWVPS.RangeEndValue = avg_low
            NWVPS.RangeEnabled = True
        End If

        NWVPS.Range_Idx = 2
        NWVPS.RangeStartValue = 0
        NWVPS.RangeEndValue = NWVPS.MaxValue
        If avg_high = 0 Then
            NWVPS.RangeEnabled = False
        Else
            NWVPS.RangeStartValue = avg_high
            NWVPS.RangeEnabled = True
        End If
        ' Unlike NWVPR, the normal band here is enabled with no zero test, so with avg_low and
        ' avg_high both 0 it spans 0 to 0.
        NWVPS.Range_Idx = 0
        NWVPS.RangeStartValue = 0
        NWVPS.RangeEnabled = True
        NWVPS.RangeStartValue = avg_low
        NWVPS.RangeEndValue = avg_high

        ' NWVPT and the three 1.73-scaled gauges below set all three bands with no zero tests.
        ' Band 1 gets only an end and band 2 only a start, so their other edge is whatever the
        ' gauge already holds.
        NWVPT.Range_Idx = 1
        NWVPT.RangeEnabled = True
        NWVPT.RangeEndValue = avg_low
        NWVPT.Range_Idx = 2
        NWVPT.RangeEnabled = True
        NWVPT.RangeStartValue = avg_high
        NWVPT.Range_Idx = 0
        NWVPT.RangeEnabled = True
        NWVPT.RangeStartValue = avg_low
        NWVPT.RangeEndValue = avg_high

        ' Same three-band layout as NWVPT but driven by avgW_Low and avgW_High, for example 380.6
        ' and 432.5. NWVPST and NWVPTR below repeat it exactly.
        NWVPRS.Range_Idx = 1
        NWVPRS.RangeEnabled = True
        NWVPRS.RangeEndValue = avgW_Low
        NWVPRS.Range_Idx = 2
        NWVPRS.RangeEnabled = True
        NWVPRS.RangeStartValue = avgW_High
        NWVPRS.Range_Idx = 0
        NWVPRS.RangeEnabled = True
        NWVPRS.RangeStartValue = avgW_Low
        NWVPRS.RangeEndValue = avgW_High

        NWVPST.Range_Idx = 1
        NWVPST.RangeEnabled = True
        NWVPST.RangeEndValue = avgW_Low
        NWVPST.Range_Idx = 2
        NWVPST.RangeEnabled = True
        NWVPST.RangeStartValue = avgW_High
        NWVPST.Range_Idx = 0
        NWVPST.RangeEnabled = True
        NWVPST.RangeStartValue = avgW_Low
        NWVPST.RangeEndValue = avgW_High

        NWVPTR.Range_Idx = 1
        NWVPTR.RangeEnabled = True
        NWVPTR.RangeEndValue = avgW_Low
        NWVPTR.Range_Idx = 2
        NWVPTR.RangeEnabled = True
        NWVPTR.RangeStartValue = avgW_High
        NWVPTR.Range_Idx = 0
        NWVPTR.RangeEnabled = True
        NWVPTR.RangeStartValue = avgW_Low
        NWVPTR.RangeEndValue = avgW_High

        ' Frequency bands use a fixed 30 to 70 span. Band 2 runs from 30 up to Mains_Freq_Low,
        ' band 3 from Mains_Freq_High up to 70, and band 0 between the two, so limits of 45 and 55
        ' give 30–45, 55–70 and 45–55.
        mainsFrequency.Range_Idx = 2
        mainsFrequency.RangeStartValue = 0
        ' A low limit of 30 or less would leave band 2 with no width or reversed, so the band is
        ' disabled instead. A zero limit falls into the same test.
        If Mains_Freq_Low = 0 Or Mains_Freq_Low <= 30 Then
            mainsFrequency.RangeEnabled = False
        Else
            mainsFrequency.RangeEndValue = Mains_Freq_Low
            mainsFrequency.RangeStartValue = 30
            mainsFrequency.RangeEnabled = True
        End If

        mainsFrequency.Range_Idx = 3
        mainsFrequency.RangeStartValue = 0
        ' Band 3 is likewise disabled when the high limit is zero or at least 70, the top of its
        ' fixed span.
        If Mains_Freq_High = 0 Or Mains_Freq_High >= 70 Then
            mainsFrequency.RangeEnabled = False
        Else
            mainsFrequency.RangeEndValue = 70
            mainsFrequency.RangeStartValue = Mains_Freq_High
            mainsFrequency.RangeEnabled = True
        End If

        mainsFrequency.Range_Idx = 0
        mainsFrequency.RangeStartValue = 0
        ' The normal band is dropped when the high limit is zero or the low limit reaches 70.
        ' Otherwise it is written end first, from Mains_Freq_Low to Mains_Freq_High.
        If Mains_Freq_High = 0 Or Mains_Freq_Low >= 70 Then
            mainsFrequency.RangeEnabled = False
        Else
            mainsFrequency.RangeEndValue = Mains_Freq_High
            mainsFrequency.RangeStartValue = Mains_Freq_Low
            mainsFrequency.RangeEnabled = True
        End If


        ' GVPU, GVPV and GVPW share one five-band layout on a 0–300 scale. Band 3 is the low
        ' shutdown zone, 4 the high shutdown zone, 1 the low warning zone, 2 the high warning zone
        ' and 0 the normal zone. With V_Low 180, GenWarnV_Low 200, GenWarnV_high 240 and V_high
        ' 260, the bands are 0–180, 260–300, 180–200, 240–260 and 200–240.
        With GVPU
            .Range_Idx = 3
            .RangeStartValue = 0
            If V_Low = 0 Then
                .RangeEnabled = False
            Else
                .RangeEndValue = V_Low
                .RangeEnabled = True
            End If
            ' Band 4's start is not zeroed first and is written only when the band is enabled. The
            ' band is disabled once V_high reaches 300, where it would have no width left on the
            ' scale.
            .Range_Idx = 4
            If V_high = 0 Or V_high >= 300 Then
                .RangeEnabled = False
            Else
                .RangeEndValue = 300
                .RangeStartValue = V_high
                .RangeEnabled = True
            End If

            .Range_Idx = 1
            .RangeStartValue = 0
            ' The low warning band needs a warning limit above the shutdown limit. If GenWarnV_Low
            ' is 0 or not above V_Low, there is no gap to shade.
            If GenWarnV_Low = 0 Or GenWarnV_Low <= V_Low Then
                .RangeEnabled = False
            Else
                .RangeEndValue = GenWarnV_Low
                .RangeStartValue = V_Low
                .RangeEnabled = True
            End If

            .Range_Idx = 2
            .RangeStartValue = 0
            ' The high warning band needs GenWarnV_high below V_high. Its end is held at 300 when
            ' V_high runs past the scale, and its start is raised to V_Low when the warning limit
            ' sits below the low shutdown.
            If GenWarnV_high = 0 Or GenWarnV_high >= V_high Then
                .RangeEnabled = False
            Else
                If V_high > 300 Then
                    .RangeEndValue = 300
                Else
                    .RangeEndValue = V_high
                End If
                If GenWarnV_high < V_Low Then
                    .RangeStartValue = V_Low
                Else
                    .RangeStartValue = GenWarnV_high
                End If
                .RangeEnabled = True
            End If

            .Range_Idx = 0
            .RangeStartValue = 0

            ' The normal band is disabled when the high warning is not above the low warning, or
            ' not above the low shutdown. Each comparison counts only when both values in it are
            ' nonzero: warnings of 240 and 200 pass, while 190 against 200 disables the band.
            If (GenWarnV_high <= GenWarnV_Low And GenWarnV_high <> 0 And GenWarnV_Low <> 0) Or (GenWarnV_high <= V_Low And GenWarnV_high <> 0 And V_Low <> 0) Then
                .RangeEnabled = False
            Else
                ' The end is the high warning when that is nonzero, no more than V_high and under
                ' 300. A warning above V_high but under 300 falls back to V_high, and a zero
                ' warning or one of 300 or more ends the band at 300. So GenWarnV_high 0 gives an
                ' end of 300, and 280 with V_high 260 gives 260.
                If GenWarnV_high <= V_high And GenWarnV_high < 300 And GenWarnV_high <> 0 Then
                    .RangeEndValue = GenWarnV_high
                ElseIf GenWarnV_high > V_high And GenWarnV_high < 300 Then
                    .RangeEndValue = V_high
                Else
                    .RangeEndValue = 300
                End If
                ' The start is the larger of GenWarnV_Low and V_Low, so an unset low warning of 0
                ' makes the band start at the low shutdown.
                If GenWarnV_Low >= V_Low Then
                    .RangeStartValue = GenWarnV_Low
                Else
                    .RangeStartValue = V_Low
                End If
                .RangeEnabled = True
            End If
        End With

        ' Same logic and values as GVPU. A rule change there needs the same change here and in
        ' GVPW to keep the three gauges alike.
        With GVPV
            .Range_Idx = 3
            .RangeStartValue = 0
            If V_Low = 0 Then
                .RangeEnabled = False
            Else
                .RangeEndValue = V_Low
                .RangeEnabled = True
            End If
            .Range_Idx = 4
            If V_high = 0 Or V_high >= 300 Then
                .RangeEnabled = False
            Else
                .RangeEndValue = 300
                .RangeStartValue = V_high
                .RangeEnabled = True
            End If

            .Range_Idx = 1
            .RangeStartValue = 0
            If GenWarnV_Low = 0 Or GenWarnV_Low <= V_Low Then
                .RangeEnabled = False
            Else
                .RangeEndValue = GenWarnV_Low
                .RangeStartValue = V_Low
                .RangeEnabled = True
            End If

            .Range_Idx = 2
            .RangeStartValue = 0
            If GenWarnV_high = 0 Or GenWarnV_high >= V_high Then
                .RangeEnabled = False
            Else
                If V_high > 300 Then
                    .RangeEndValue = 300
                Else
                    .RangeEndValue = V_high
                End If
                If GenWarnV_high < V_Low Then
                    .RangeStartValue = V_Low
                Else
                    .RangeStartValue = GenWarnV_high
                End If
                .RangeEnabled = True
            End If

            .Range_Idx = 0
            .RangeStartValue = 0

            If (GenWarnV_high <= GenWarnV_Low And GenWarnV_high <> 0 And GenWarnV_Low <> 0) Or (GenWarnV_high <= V_Low And GenWarnV_high <> 0 And V_Low <> 0) Then
                .RangeEnabled = False
            Else
                If GenWarnV_high <= V_high And GenWarnV_high < 300 And GenWarnV_high <> 0 Then
                    .RangeEndValue = GenWarnV_high
                ElseIf GenWarnV_high > V_high And GenWarnV_high < 300 Then
                    .RangeEndValue = V_high
                Else
                    .RangeEndValue = 300
                End If
                If GenWarnV_Low >= V_Low Then
                    .RangeStartValue = GenWarnV_Low
                Else
                    .RangeStartValue = V_Low
                End If
                .RangeEnabled = True
            End If
        End With

        With GVPW
            .Range_Idx = 3
            .RangeStartValue = 0
            If V_Low = 0 Then
                .RangeEnabled = False
            Else
                .RangeEndValue = V_Low
                .RangeEnabled = True
            End If
            .Range_Idx = 4
            If V_high = 0 Or V_high >= 300 Then
                .RangeEnabled = False
            Else
                .RangeEndValue = 300
                .RangeStartValue = V_high
                .RangeEnabled = True
            End If

            .Range_Idx = 1
            .RangeStartValue = 0
            If GenWarnV_Low = 0 Or GenWarnV_Low <= V_Low Then
                .RangeEnabled = False
            Else
                .RangeEndValue = GenWarnV_Low
                .RangeStartValue = V_Low
                .RangeEnabled = True
            End If

            .Range_Idx = 2
            .RangeStartValue = 0
            If GenWarnV_high = 0 Or GenWarnV_high >= V_high Then
                .RangeEnabled = False
            Else
                If V_high > 300 Then
                    .RangeEndValue = 300
                Else
                    .RangeEndValue = V_high
                End If
                If GenWarnV_high < V_Low Then
                    .RangeStartValue = V_Low
                Else
                    .RangeStartValue = GenWarnV_high
                End If
                .RangeEnabled = True
            End If

            .Range_Idx = 0
            .RangeStartValue = 0

            If (GenWarnV_high <= GenWarnV_Low And GenWarnV_high <> 0 And GenWarnV_Low <> 0) Or (GenWarnV_high <= V_Low And GenWarnV_high <> 0 And V_Low <> 0) Then
                .RangeEnabled = False
            Else
                If GenWarnV_high <= V_high And GenWarnV_high < 300 And GenWarnV_high <> 0 Then
                    .RangeEndValue = GenWarnV_high
                ElseIf GenWarnV_high > V_high And GenWarnV_high < 300 Then
                    .RangeEndValue = V_high
                Else
                    .RangeEndValue = 300
                End If
                If GenWarnV_Low >= V_Low Then
                    .RangeStartValue = GenWarnV_Low
                Else
                    .RangeStartValue = V_Low
                End If
                .RangeEnabled = True
            End If
        End With

        ' The 1.73-scaled gauges GVPUV, GVPVW and GVPWU use the same five-band rules with the W
        ' values on a 0–500 scale. With W_Low 311.4, GenWarnW_Low 346, GenWarnW_High 415.2 and
        ' W_High 449.8, the bands come out as 0–311.4, 449.8–500, 311.4–346, 415.2–449.8 and
        ' 346–415.2.
        With GVPUV

            .Range_Idx = 3
            .RangeStartValue = 0
            If W_Low = 0 Then
                .RangeEnabled = False
            Else
                .RangeEndValue = W_Low
                .RangeEnabled = True
            End If
            .Range_Idx = 4
            ' Here the high shutdown band is dropped once W_High reaches 500, the top of this
            ' scale.
            If W_High = 0 Or W_High >= 500 Then
                .RangeEnabled = False
            Else
                .RangeEndValue = 500
                .RangeStartValue = W_High
                .RangeEnabled = True
            End If

            .Range_Idx = 1
            .RangeStartValue = 0
            If GenWarnW_Low = 0 Or GenWarnW_Low <= W_Low Then
                .RangeEnabled = False
            Else
                .RangeEndValue = GenWarnW_Low
                .RangeStartValue = W_Low
                .RangeEnabled = True
            End If

            .Range_Idx = 2
            .RangeStartValue = 0
            If GenWarnW_High = 0 Or GenWarnW_High >= W_High Then
                .RangeEnabled = False
            Else
                ' The high warning band's end is held at 500 in the same way the voltage gauges
                ' hold it at 300.
                If W_High > 500 Then
                    .RangeEndValue = 500
                Else
                    .RangeEndValue = W_High
                End If
                If GenWarnW_High < W_Low Then
                    .RangeStartValue = W_Low
                Else
                    .RangeStartValue = GenWarnW_High
                End If
                .RangeEnabled = True
            End If

            .Range_Idx = 0
            .RangeStartValue = 0

            If (GenWarnW_High <= GenWarnW_Low And GenWarnW_High <> 0 And GenWarnW_Low <> 0) Or (GenWarnW_High <= W_Low And GenWarnW_High <> 0 And W_Low <> 0) Then
                .RangeEnabled = False
            Else
                If GenWarnW_High <= W_High And GenWarnW_High < 500 And GenWarnW_High <> 0 Then
                    .RangeEndValue = GenWarnW_High
                ElseIf GenWarnW_High > W_High And GenWarnW_High < 500 Then
                    .RangeEndValue = W_High
                Else
                    .RangeEndValue = 500
                End If
                If GenWarnW_Low >= W_Low Then
                    .RangeStartValue = GenWarnW_Low
                Else
                    .RangeStartValue = W_Low
                End If
                .RangeEnabled = True
            End If
        End With

        ' Identical to GVPUV, and GVPWU below repeats it again.
        With GVPVW
            .Range_Idx = 3
            .RangeStartValue = 0
            If W_Low = 0 Then
                .RangeEnabled = False
            Else
                .RangeEndValue = W_Low
                .RangeEnabled = True
            End If
            .Range_Idx = 4
            If W_High = 0 Or W_High >= 500 Then
                .RangeEnabled = False
            Else
                .RangeEndValue = 500
                .RangeStartValue = W_High
                .RangeEnabled = True
            End If

            .Range_Idx = 1
            .RangeStartValue = 0
            If GenWarnW_Low = 0 Or GenWarnW_Low <= W_Low Then
                .RangeEnabled = False
            Else
                .RangeEndValue = GenWarnW_Low
                .RangeStartValue = W_Low
                .RangeEnabled = True
            End If

            .Range_Idx = 2
            .RangeStartValue = 0
            If GenWarnW_High = 0 Or GenWarnW_High >= W_High Then
                .RangeEnabled = False
            Else
                If W_High > 500 Then
                    .RangeEndValue = 500
                Else
                    .RangeEndValue = W_High
                End If
                If GenWarnW_High < W_Low Then
                    .RangeStartValue = W_Low
                Else
                    .RangeStartValue = GenWarnW_High
                End If
                .RangeEnabled = True
            End If

            .Range_Idx = 0
            .RangeStartValue = 0

            If (GenWarnW_High <= GenWarnW_Low And GenWarnW_High <> 0 And GenWarnW_Low <> 0) Or (GenWarnW_High <= W_Low And GenWarnW_High <> 0 And W_Low <> 0) Then
                .RangeEnabled = False
            Else
                If GenWarnW_High <= W_High And GenWarnW_High < 500 And GenWarnW_High <> 0 Then
                    .RangeEndValue = GenWarnW_High
                ElseIf GenWarnW_High > W_High And GenWarnW_High < 500 Then
                    .RangeEndValue = W_High
                Else
                    .RangeEndValue = 500
                End If
                If GenWarnW_Low >= W_Low Then
                    .RangeStartValue = GenWarnW_Low
                Else
                    .RangeStartValue = W_Low
                End If
                .RangeEnabled = True
            End If
        End With

        With GVPWU
            .Range_Idx = 3
            .RangeStartValue = 0
            If W_Low = 0 Then
                .RangeEnabled = False
            Else
                .RangeEndValue = W_Low
                .RangeEnabled = True
            End If
            .Range_Idx = 4
            If W_High = 0 Or W_High >= 500 Then
                .RangeEnabled = False
            Else
                .RangeEndValue = 500
                .RangeStartValue = W_High
                .RangeEnabled = True
            End If

            .Range_Idx = 1
            .RangeStartValue = 0
            If GenWarnW_Low = 0 Or GenWarnW_Low <= W_Low Then
                .RangeEnabled = False
            Else
                .RangeEndValue = GenWarnW_Low
                .RangeStartValue = W_Low
                .RangeEnabled = True
            End If

            .Range_Idx = 2
            .RangeStartValue = 0
            If GenWarnW_High = 0 Or GenWarnW_High >= W_High Then
                .RangeEnabled = False
            Else
                If W_High > 500 Then
                    .RangeEndValue = 500
                Else
                    .RangeEndValue = W_High
                End If
                If GenWarnW_High < W_Low Then
                    .RangeStartValue = W_Low
                Else
                    .RangeStartValue = GenWarnW_High
                End If
                .RangeEnabled = True
            End If

            .Range_Idx = 0
            .RangeStartValue = 0

            If (GenWarnW_High <= GenWarnW_Low And GenWarnW_High <> 0 And GenWarnW_Low <> 0) Or (GenWarnW_High <= W_Low And GenWarnW_High <> 0 And W_Low <> 0) Then
                .RangeEnabled = False
            Else
                If GenWarnW_High <= W_High And GenWarnW_High < 500 And GenWarnW_High <> 0 Then
                    .RangeEndValue = GenWarnW_High
                ElseIf GenWarnW_High > W_High And GenWarnW_High < 500 Then
                    .RangeEndValue = W_High
                Else
                    .RangeEndValue = 500
                End If
                If GenWarnW_Low >= W_Low Then
                    .RangeStartValue = GenWarnW_Low
                Else
                    .RangeStartValue = W_Low
                End If
                .RangeEnabled = True
            End If
        End With

        ' Battery bands: band 2 is the low zone up to BatV_Low, band 3 runs from BatV_Warn to
        ' BatV_high, band 4 runs from BatV_high upward, and band 0 runs from BatV_Low to
        ' BatV_Warn. With 20, 24 and 30 that is up to 20, 24–30, from 30, and 20–24. None of these
        ' has a zero test, and bands 2 and 4 each get only one edge here.
        With AV
            .Range_Idx = 2
            .RangeEnabled = True
            .RangeEndValue = BatV_Low
            .Range_Idx = 3
            .RangeEndValue = BatV_high
            .RangeStartValue = BatV_Warn
            .RangeEnabled = True

            .Range_Idx = 4
            .RangeEnabled = True
            .RangeStartValue = BatV_high
            .Range_Idx = 0
            .RangeEnabled = True
            .RangeEndValue = BatV_Warn
            .RangeStartValue = BatV_Low
        End With

        ' RPM uses the five-band layout on a 0–3000 scale. For example, Low_Rpm_Shutdown 1200,
        ' Low_Rpm_Warning 1350, High_Rpm_Warning 1650 and High_Rpm_Shutdown 1800 give band 3
        ' 0–1200, band 4 1800–3000, band 1 1200–1350, band 2 1650–1800 and band 0 1350–1650.
        With RPM

            .Range_Idx = 3
            .RangeStartValue = 0
            If Low_Rpm_Shutdown = 0 Then
                .RangeEnabled = False
            Else
                .RangeEndValue = Low_Rpm_Shutdown
                .RangeEnabled = True
            End If
            .Range_Idx = 4
            If High_Rpm_Shutdown = 0 Or High_Rpm_Shutdown >= 3000 Then
                .RangeEnabled = False
            Else
                .RangeEndValue = 3000
                .RangeStartValue = High_Rpm_Shutdown
                .RangeEnabled = True
            End If

            .Range_Idx = 1
            .RangeStartValue = 0
            ' Band 1 needs a low warning above the low shutdown, such as 1350 over 1200; otherwise
            ' it is disabled.
            If Low_Rpm_Warning = 0 Or Low_Rpm_Warning <= Low_Rpm_Shutdown Then
                .RangeEnabled = False
            Else
                .RangeEndValue = Low_Rpm_Warning
                .RangeStartValue = Low_Rpm_Shutdown
                .RangeEnabled = True
            End If

            .Range_Idx = 2
            .RangeStartValue = 0
            ' The high warning band's end is held at 3000, and its start is not allowed below
            ' Low_Rpm_Shutdown.
            If High_Rpm_Warning = 0 Or High_Rpm_Warning >= High_Rpm_Shutdown Then
                .RangeEnabled = False
            Else
                If High_Rpm_Shutdown > 3000 Then
                    .RangeEndValue = 3000
                Else
                    .RangeEndValue = High_Rpm_Shutdown
                End If
                If High_Rpm_Warning < Low_Rpm_Shutdown Then
                    .RangeStartValue = Low_Rpm_Shutdown
                Else
                    .RangeStartValue = High_Rpm_Warning
                End If
                .RangeEnabled = True
            End If

            .Range_Idx = 0
            .RangeStartValue = 0
            ' Unlike the voltage gauges, a zero High_Rpm_Warning disables the normal band
            ' outright. The 3000 fallback below is therefore reached only for a warning of 3000 or
            ' more.
            If High_Rpm_Warning = 0 Or (High_Rpm_Warning <= Low_Rpm_Warning And High_Rpm_Warning <> 0 And Low_Rpm_Warning <> 0) Or (High_Rpm_Warning <= Low_Rpm_Shutdown And High_Rpm_Warning <> 0 And Low_Rpm_Shutdown <> 0) Then
                .RangeEnabled = False
            Else
                If High_Rpm_Warning <= High_Rpm_Shutdown And High_Rpm_Warning < 3000 And High_Rpm_Warning <> 0 Then
                    .RangeEndValue = High_Rpm_Warning
                ElseIf High_Rpm_Warning > High_Rpm_Shutdown And High_Rpm_Warning < 3000 Then
                    .RangeEndValue = High_Rpm_Shutdown
                Else
                    .RangeEndValue = 3000
                End If
                If Low_Rpm_Warning >= Low_Rpm_Shutdown Then
                    .RangeStartValue = Low_Rpm_Warning
                Else
                    .RangeStartValue = Low_Rpm_Shutdown
                End If
                .RangeEnabled = True
            End If
        End With

        ' Fuel level bands: band 0 starts at low_fuel_warning and its end is left as the gauge has
        ' it, band 2 ends at low_fuel_shutdown, and band 3 spans shutdown to warning. With 25 and
        ' 10 that is from 25, up to 10, and 10–25.
        With FL
            .Range_Idx = 0
            If low_fuel_warning = 0 Then
                .RangeEnabled = False
            Else
                .RangeStartValue = low_fuel_warning
                .RangeEnabled = True
            End If
            .Range_Idx = 2
            If low_fuel_shutdown = 0 Then
                .RangeEnabled = False
            Else
                .RangeEndValue = low_fuel_shutdown
                .RangeEnabled = True
            End If
            .Range_Idx = 3
            ' Band 3 is gated on the warning limit only, so a zero shutdown still enables it,
            ' starting from 0.
            If low_fuel_warning = 0 Then
                .RangeEnabled = False
            Else
                .RangeEndValue = low_fuel_warning
                .RangeStartValue = low_fuel_shutdown
                .RangeEnabled = True
            End If
        End With

        ' GF repeats the five-band layout on a scale capped at 70. For example, FR_L_STOP 45,
        ' FR_L_WARN 47, FR_H_WARN 53 and FR_H_STOP 55 give band 3 0–45, band 4 55–70, band 1
        ' 45–47, band 2 53–55 and band 0 47–53.
        With GF
            .Range_Idx = 3
            .RangeStartValue = 0
            ' Band 3 is disabled only when the low stop limit is 0 or exactly 30. Any other value
            ' enables it from 0 to FR_L_STOP.
            If FR_L_STOP = 30 Or FR_L_STOP = 0 Then
                .RangeEnabled = False
            Else
                .RangeEndValue = FR_L_STOP
                .RangeEnabled = True
            End If
            .Range_Idx = 4
            If FR_H_STOP = 0 Or FR_H_STOP >= 70 Then
                .RangeEnabled = False
            Else
                .RangeEndValue = 70
                .RangeStartValue = FR_H_STOP
                .RangeEnabled = True
            End If

            .Range_Idx = 1
            .RangeStartValue = 0
            If FR_L_WARN = 0 Or FR_L_WARN <= FR_L_STOP Then
                .RangeEnabled = False
            Else
                .RangeEndValue = FR_L_WARN
                .RangeStartValue = FR_L_STOP
                .RangeEnabled = True
            End If

            .Range_Idx = 2
            .RangeStartValue = 0
            If FR_H_WARN = 0 Or FR_H_WARN >= FR_H_STOP Then
                .RangeEnabled = False
            Else
                If FR_H_STOP > 70 Then
                    .RangeEndValue = 70
                Else
                    .RangeEndValue = FR_H_STOP
                End If
                If FR_H_WARN < FR_L_STOP Then
                    .RangeStartValue = FR_L_STOP
                Else
                    .RangeStartValue = FR_H_WARN
                End If
                .RangeEnabled = True
            End If

            .Range_Idx = 0
            .RangeStartValue = 0
            ' The normal band rules match the voltage gauges: the end falls back to FR_H_STOP or
            ' 70, and the start is the larger of FR_L_WARN and FR_L_STOP.
            If (FR_H_WARN <= FR_L_WARN And FR_H_WARN <> 0 And FR_L_WARN <> 0) Or (FR_H_WARN <= FR_L_STOP And FR_H_WARN <> 0 And FR_L_STOP <> 0) Then
                .RangeEnabled = False
            Else
                If FR_H_WARN <= FR_H_STOP And FR_H_WARN < 70 And FR_H_WARN <> 0 Then
                    .RangeEndValue = FR_H_WARN
                ElseIf FR_H_WARN > FR_H_STOP And FR_H_WARN < 70 Then
                    .RangeEndValue = FR_H_STOP
                Else
                    .RangeEndValue = 70
                End If
                If FR_L_WARN >= FR_L_STOP Then
                    .RangeStartValue = FR_L_WARN
                Else
                    .RangeStartValue = FR_L_STOP
                End If
                .RangeEnabled = True
            End If
        End With

        ' Oil pressure limits are scaled by 0.1. OIL_WARN 15 and OIL_STOP 10 become 1.5 and 1.0,
        ' giving band 0 1.5–10, band 2 1.0–1.5 and band 3 0–1.0.
        With OP
            .Range_Idx = 0
            If OIL_WARN = 0 Then
                .RangeEnabled = False
            Else
                .RangeEndValue = 10
                .RangeStartValue = OIL_WARN * 0.1
                .RangeEnabled = True
            End If

            ' Band 2 is gated on OIL_WARN alone, so with OIL_STOP 0 it starts at 0.
            .Range_Idx = 2
            If OIL_WARN = 0 Then
                .RangeEnabled = False
            Else
                .RangeEndValue = OIL_WARN * 0.1
                .RangeStartValue = OIL_STOP * 0.1
                .RangeEnabled = True
            End If

            .Range_Idx = 3
            If OIL_STOP = 0 Then
                .RangeEnabled = False
            Else
                .RangeEndValue = OIL_STOP * 0.1
                .RangeStartValue = 0
                .RangeEnabled = True
            End If
        End With

        ' Oil temperature bands: band 0 ends at the warning limit, band 2 spans warning to
        ' shutdown, and band 3 starts at shutdown. Band 0's start and band 3's end are not
        ' written. With a warning of 95 and a shutdown of 105 that is up to 95, 95–105 and from
        ' 105.
        With OT
            .Range_Idx = 0
            If High_Oil_Temp_Warning = 0 Then
                .RangeEnabled = False
            Else
                .RangeEndValue = High_Oil_Temp_Warning
                .RangeEnabled = True
            End If

            .Range_Idx = 2
            ' Band 2 is gated on the shutdown limit only, so a zero warning makes it start at 0.
            If High_Oil_Temp_Shutdown = 0 Then
                .RangeEnabled = False
            Else
                .RangeEndValue = High_Oil_Temp_Shutdown
                .RangeStartValue = High_Oil_Temp_Warning
                .RangeEnabled = True
            End If
            .Range_Idx = 3
            If High_Oil_Temp_Shutdown = 0 Then
                .RangeEnabled = False
            Else
                .RangeStartValue = High_Oil_Temp_Shutdown
                .RangeEnabled = True
            End If
        End With

        ' Same three-band pattern as OT, using the canopy limits. Here band 2's start is written
        ' before its end.
        With CanOpyTemp
            .Range_Idx = 0
            If High_CanOpy_Warning = 0 Then
                .RangeEnabled = False
            Else
                .RangeEndValue = High_CanOpy_Warning
                .RangeEnabled = True
            End If

            .Range_Idx = 2
            If High_CanOpy_Shutdown = 0 Then
                .RangeEnabled = False
            Else
                .RangeStartValue = High_CanOpy_Warning
                .RangeEndValue = High_CanOpy_Shutdown
                .RangeEnabled = True
            End If
            .Range_Idx = 3
            If High_CanOpy_Shutdown = 0 Then
                .RangeEnabled = False
            Else
                .RangeStartValue = High_CanOpy_Shutdown
                .RangeEnabled = True
            End If
        End With

        ' Same pattern again, using TEMP_WARN and TEMP_STOP.
        With WT
            .Range_Idx = 0
            If TEMP_WARN = 0 Then
                .RangeEnabled = False
            Else
                .RangeEndValue = TEMP_WARN
                .RangeEnabled = True
            End If

            .Range_Idx = 2
            If TEMP_STOP = 0 Then
                .RangeEnabled = False
            Else
                .RangeEndValue = TEMP_STOP
                .RangeStartValue = TEMP_WARN
                .RangeEnabled = True
            End If
            .Range_Idx = 3
            If TEMP_STOP = 0 Then
                .RangeEnabled = False
            Else
                .RangeStartValue = TEMP_STOP
                .RangeEnabled = True
            End If
        End With

        ' Current gauges take their full scale from maxCurrentGauge with five major divisions, so
        ' 500 gives a step of 100. When OVERCURR.Value is nonzero, band 1 runs from that value to
        ' the maximum and band 0 from 0 up to it. When it is 0, neither band is written.
        With GCPU
            .MaxValue = maxCurrentGauge
            .ScaleLinesMajorStepValue = maxCurrentGauge / 5
            If OVERCURR.Value <> 0 Then
                .Range_Idx = 1
                ' Band 1 is first widened to 0..max and then its start is moved to the trip value,
                ' the same end-then-start order used elsewhere in this method.
                .RangeStartValue = 0
                .RangeEndValue = maxCurrentGauge
                .RangeStartValue = CSng(OVERCURR.Value)
                .RangeEnabled = True

                .Range_Idx = 0
                .RangeStartValue = 0
                .RangeEndValue = CSng(OVERCURR.Value)
                .RangeEnabled = True
            End If
        End With

        ' GCPV and GCPW below repeat GCPU exactly.
        With GCPV
            .MaxValue = maxCurrentGauge
            .ScaleLinesMajorStepValue = maxCurrentGauge / 5
            If OVERCURR.Value <> 0 Then
                .Range_Idx = 1
                .RangeStartValue = 0
                .RangeEndValue = maxCurrentGauge
                .RangeStartValue = CSng(OVERCURR.Value)
                .RangeEnabled = True

                .Range_Idx = 0
                .RangeStartValue = 0
                .RangeEndValue = CSng(OVERCURR.Value)
                .RangeEnabled = True
            End If
        End With

        With GCPW
            .MaxValue = maxCurrentGauge
            .ScaleLinesMajorStepValue = maxCurrentGauge / 5
            If OVERCURR.Value <> 0 Then
                .Range_Idx = 1
                .RangeStartValue = 0
                .RangeEndValue = maxCurrentGauge
                .RangeStartValue = CSng(OVERCURR.Value)
                .RangeEnabled = True

                .Range_Idx = 0
                .RangeStartValue = 0
                .RangeEndValue = CSng(OVERCURR.Value)
                .RangeEnabled = True
            End If
        End With

        ' The power gauges follow the same two-band scheme, using maxPowerGauge for the scale and
        ' EXC_POWER.Value as the point where the upper band begins. appPower2, appPower3 and GKW
        ' repeat it.
        With appPower1
            .MaxValue = maxPowerGauge
            .ScaleLinesMajorStepValue = maxPowerGauge / 5
            If EXC_POWER.Value <> 0 Then
                .Range_Idx = 1
                .RangeStartValue = 0
                .RangeEndValue = maxPowerGauge
                .RangeStartValue = CSng(EXC_POWER.Value)
                .RangeEnabled = True

                .Range_Idx = 0
                .RangeStartValue = 0
                .RangeEndValue = CSng(EXC_POWER.Value)
                .RangeEnabled = True
            End If
        End With

        With appPower2
            .MaxValue = maxPowerGauge
            .ScaleLinesMajorStepValue = maxPowerGauge / 5
            If EXC_POWER.Value <> 0 Then
                .Range_Idx = 1
                .RangeStartValue = 0
                .RangeEndValue = maxPowerGauge
                .RangeStartValue = CSng(EXC_POWER.Value)
                .RangeEnabled = True

                .Range_Idx = 0
                .RangeStartValue = 0
                .RangeEndValue = CSng(EXC_POWER.Value)
                .RangeEnabled = True
            End If
        End With

        With appPower3
            .MaxValue = maxPowerGauge
            .ScaleLinesMajorStepValue = maxPowerGauge / 5
            If EXC_POWER.Value <> 0 Then
                .Range_Idx = 1
                .RangeStartValue = 0
                .RangeEndValue = maxPowerGauge
                .RangeStartValue = CSng(EXC_POWER.Value)
                .RangeEnabled = True

                .Range_Idx = 0
                .RangeStartValue = 0
                .RangeEndValue = CSng(EXC_POWER.Value)
                .RangeEnabled = True
            End If
        End With

        With GKW
            .MaxValue = maxPowerGauge
            .ScaleLinesMajorStepValue = maxPowerGauge / 5
            If EXC_POWER.Value <> 0 Then
                .Range_Idx = 1
                .RangeStartValue = 0
                .RangeEndValue = maxPowerGauge
                .RangeStartValue = CSng(EXC_POWER.Value)
                .RangeEnabled = True

                .Range_Idx = 0
                .RangeStartValue = 0
                .RangeEndValue = CSng(EXC_POWER.Value)
                .RangeEnabled = True
            End If
        End With


        ' reacPower1 to reacPower3 get only their scale; none of their bands is written here.
        With reacPower1
            .MaxValue = maxPowerGauge
            .ScaleLinesMajorStepValue = maxPowerGauge / 5
        End With

        With reacPower2
            .MaxValue = maxPowerGauge
            .ScaleLinesMajorStepValue = maxPowerGauge / 5
        End With

        With reacPower3
            .MaxValue = maxPowerGauge
            .ScaleLinesMajorStepValue = maxPowerGauge / 5
        End With

        ' Earth current limits are scaled by RATIO.Value / 100, so earth_cur 20 and earth_ldd 50
        ' with RATIO.Value 100 become 20 and 50. The block runs only if at least one of the scaled
        ' products is nonzero.
        With EartCurrent
            .MaxValue = maxEarthCurrentGauge
            .ScaleLinesMajorStepValue = maxEarthCurrentGauge / 5
            If earth_cur * RATIO.Value <> 0 Or earth_ldd * RATIO.Value <> 0 Then
                .Range_Idx = 0
                .RangeStartValue = 0

                ' Band 0 runs from 0 to the earth_cur limit, or to the earth_ldd limit when
                ' earth_cur is 0.
                If earth_cur = 0 Then
                    .RangeEndValue = earth_ldd * RATIO.Value / 100
                Else
                    .RangeEndValue = earth_cur * RATIO.Value / 100
                End If
                .RangeEnabled = True

                ' With two distinct positive limits there are three bands: 0–20, 20–50 and 50–max
                ' in the example. Band 1 is written only in this branch.
                If earth_cur > 0 And earth_ldd > 0 And earth_cur <> earth_ldd Then
                    .Range_Idx = 1
                    .RangeStartValue = 0
                    .RangeEndValue = earth_ldd * RATIO.Value / 100
                    .RangeStartValue = earth_cur * RATIO.Value / 100
                    .RangeEnabled = True

                    .Range_Idx = 2
                    .RangeStartValue = 0
                    .RangeEndValue = .MaxValue
                    .RangeStartValue = earth_ldd * RATIO.Value / 100
                    .RangeEnabled = True

                ElseIf earth_ldd = 0 Then
                    ' When only one limit is set, band 2 alone starts at that limit and runs to
                    ' MaxValue, so 20 with earth_ldd 0 gives 20–max.
                    .Range_Idx = 2
                    .RangeStartValue = 0
                    .RangeEndValue = .MaxValue
                    .RangeStartValue = earth_cur * RATIO.Value / 100
                    .RangeEnabled = True
                ElseIf earth_cur = 0 Then
                    .Range_Idx = 2
                    .RangeStartValue = 0
                    .RangeEndValue = .MaxValue
                    .RangeStartValue = earth_ldd * RATIO.Value / 100
                    .RangeEnabled = True
                ElseIf earth_cur = earth_ldd Then
                    ' Equal limits collapse to the same single upper band, starting at the shared
                    ' value.
                    .Range_Idx = 2
                    .RangeStartValue = 0
                    .RangeEndValue = .MaxValue
                    .RangeStartValue = earth_ldd * RATIO.Value / 100
                    .RangeEnabled = True
                End If
            End If
        End With

    End Sub

End Class
