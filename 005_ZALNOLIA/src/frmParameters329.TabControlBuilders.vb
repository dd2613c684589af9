Imports Microsoft.VisualBasic.PowerPacks
Partial Public Class frmParameters329
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds every parameter page from the form's fields. Numeric rows go on pages 0 to 2 through
    ''' createTabControl, the weekly schedule on page 3, input and relay rows on page 4, and the
    ''' PC-only rows on page 5. Each row's value is copied into its control here, and each text box
    ''' gets its limit entry and the textChanges Leave handler as it is made, so this method must
    ''' run before the user edits anything.
    ''' </summary>
    Private Sub initComponents()
        ' Six pages are cleared and rebuilt on every call, so calling this again does not stack a
        ' second set of controls. TabControl1 must have at least six pages, or TabPages(n) throws.
        clearTabPage(TabControl1.TabPages(0))
        clearTabPage(TabControl1.TabPages(1))
        clearTabPage(TabControl1.TabPages(2))
        clearTabPage(TabControl1.TabPages(3))
        clearTabPage(TabControl1.TabPages(4))
        clearTabPage(TabControl1.TabPages(5))
        ' The clear above also takes picProgress off the first page, so it is added back before
        ' the parameter rows are built.
        TabControl1.TabPages(0).Controls.Add(picProgress)
        ' i drives the weekly loop, ind counts rows on pages 0 to 3, and ind1 counts rows on page
        ' 4, where it restarts and jumps on its own schedule, separate from ind.
        Dim i, ind, ind1 As Integer
        ' This runs before any control is built. Each call below reads the parameter fields at the
        ' moment it is made, so later changes to those fields do not reach the controls.
        getParameters()

        ' --PROGRAM 0------------------------------------------'
        ind = 0
        ' ind is the row position within the page. It restarts at 0 for each tab, and every row
        ' must keep its increment, or two entries get the same row index.
        createTabControl("pgm0", LangbufferHash("Prm_lcd_contrast"), "", "1", 0, 200, ind, lcd_contrast)
        ' For a pgm0 row whose title has neither PC nor @, createTabControl uses this same row
        ' index to name the box (row 1 becomes txtpgm01) and to pick programLimits0(1) in
        ' getLimits. Moving a row therefore changes both its control name and the limit it is
        ' checked against.
        ind = ind + 1
        createTabControl("pgm0", LangbufferHash("Prm_secondaryLang"), "", "1", 0, 200, ind, secondaryLang)
        ind = ind + 1
        ' Flag rows pass the result of getNthBit rather than a field of their own, so several rows
        ' read from the same OPMODE field.
        createTabControl("pgm0", LangbufferHash("Prm_Line2lineVoltages"), "", "1", 0, 200, ind, getNthBit(OPMODE_1, 4))
        ind = ind + 1
        createTabControl("pgm0", LangbufferHash("Prm_GensetdefaultDisp"), "", "1", 0, 200, ind, getNthBit(OPMODE_4, 6, 7))
        ind = ind + 1
        createTabControl("pgm0", LangbufferHash("Prm_HOLDOFF"), LangbufferHash("Prm_UnitOfMeasurment_sec"), "1", 0, 200, ind, HOLDOFF)
        ind = ind + 1
        createTabControl("pgm0", LangbufferHash("Prm_HORN_TIM"), LangbufferHash("Prm_UnitOfMeasurment_sec"), "1", 0, 200, ind, HORN_TIM)
        ind = ind + 1
        createTabControl("pgm0", LangbufferHash("Prm_IntermittentAlmRly"), "", "1", 0, 200, ind, getNthBit(OPMODE_1, 7))
        ind = ind + 1
        createTabControl("pgm0", LangbufferHash("Prm_EmergencyBackupMode"), "", "1", 0, 200, ind, getNthBit(OPMODE_1, 5))
        ind = ind + 1
        createTabControl("pgm0", LangbufferHash("Prm_ExerStartDay"), "", "1", 0, 200, ind, ExerStartDay)
        ind = ind + 1
        ' The x10 type makes formatDataValue show the stored value times ten, so a stored 3
        ' appears as 30. The range check on leave still uses type 1, because createTabControl
        ' hands getLimits the fixed type 1.
        createTabControl("pgm0", LangbufferHash("Prm_ExerDuration"), LangbufferHash("Prm_UnitOfMeasurment_min"), "x10", 0, 200, ind, ExerDuration)
        ind = ind + 1
        createTabControl("pgm0", LangbufferHash("Prm_ExerciseOffOnLoad"), "", "1", 0, 200, ind, getNthBit(OPMODE_2, 1))
        ind = ind + 1
        createTabControl("pgm0", LangbufferHash("Prm_ExercisePeriod"), "", "1", 0, 200, ind, getNthBit(OPMODE_3, 0, 1))
        ind = ind + 1
        createTabControl("pgm0", LangbufferHash("Prm_DelayedSimulateMains"), "", "1", 0, 200, ind, getNthBit(OPMODE_4, 0))
        ind = ind + 1
        ' The modem rows go on the same page (tab 0) and continue the same row count, so they sit
        ' between the pgm0 rows in the order written here.
        createTabControl("modem0", LangbufferHash("Prm_ModemEnable"), "", "1", 0, 200, ind, getNthBit(OPMODE_2, 0))
        ind = ind + 1
        createTabControl("modem0", LangbufferHash("Prm_SMSEnable"), "", "1", 0, 200, ind, getNthBit(OPMODE_2, 6))
        ind = ind + 1
        createTabControl("modem0", LangbufferHash("Prm_GPRSCallEnable"), "", "1", 0, 200, ind, getNthBit(OPMODE_2, 7))
        ind = ind + 1
        ' As a modem0 row, this box gets no entry from getLimits, which only fills pgm names. It
        ' also stays disabled whatever showPGMParam holds, because createTabControl's modem branch
        ' sets Enabled to False.
        createTabControl("modem0", LangbufferHash("Prm_MOD_ADDRESS"), "", "1", 0, 200, ind, MOD_ADDRESS)
        ind = ind + 1
        createTabControl("pgm0", LangbufferHash("Prm_CLK_ADJ"), "", "1", 0, 200, ind, CLK_ADJ)
        ind = ind + 1
        ' The V unit makes createTabControl re-format the text with one decimal, so a stored 5
        ' shows as 5.0 rather than 5.
        createTabControl("pgm0", LangbufferHash("Prm_VOLT_HYST"), "V", "1", 0, 200, ind, VOLT_HYST)
        ind = ind + 1
        createTabControl("pgm0", LangbufferHash("Prm_SMSonMainsChange"), "", "1", 0, 200, ind, getNthBit(OPMODE_4, 1))
        ind = ind + 1
        createTabControl("pgm0", LangbufferHash("Prm_MinReadyInput_Num_to_Transfer"), "", "1", 0, 200, ind, MinReadyInput_Num_to_Transfer)
        ind = ind + 1
        createTabControl("pgm0", LangbufferHash("Prm_NoBreak_Transfer_Enable"), "", "1", 0, 200, ind, NoBreak_Transfer_Enable)
        ind = ind + 1
        createTabControl("pgm0", LangbufferHash("Prm_Max_Voltage_Difference"), "V", "1", 0, 200, ind, Max_Voltage_Difference)
        ind = ind + 1
        ' x0.1 scales the stored value down by ten, so a stored 5 shows as 0.5 Hz.
        createTabControl("pgm0", LangbufferHash("Prm_Max_Freq_Difference"), "Hz", "x0.1", 0, 200, ind, Max_Freq_Difference)
        ind = ind + 1
        createTabControl("pgm0", LangbufferHash("Prm_Max_Phase_Angle_Difference"), "°", "1", 0, 200, ind, Max_Phase_Angle_Difference)
        ind = ind + 1
        ' Row 25 is the first at x 453. createTabControl places a box at (Index Mod 25) * 22 + 10,
        ' so index 25 lands back at Top 10, and this row starts a second column beside rows 0 to
        ' 24. The switch only lines up while exactly 25 rows come before it, counting the four
        ' modem rows.
        createTabControl("pgm0", LangbufferHash("Prm_Sync_Fail_Timeout"), LangbufferHash("Prm_UnitOfMeasurment_sec"), "1", 0, 453, ind, Sync_Fail_Timeout)
        ind = ind + 1
        createTabControl("pgm0", LangbufferHash("Prm_contactor_timeout"), "", "1", 0, 453, ind, contactor_timeout)
        ind = ind + 1
        createTabControl("pgm0", LangbufferHash("Prm_SecondaryVoltFreq"), "", "1", 0, 453, ind, getNthBit(FUEL_TIM_OR_OPMODE_5, 5))
        ind = ind + 1
        ' These labels are literal text and do not go through LangbufferHash, so they stay the
        ' same whatever language is selected.
        createTabControl("pgm0", "Ready By-Pass Timeout", LangbufferHash("Prm_UnitOfMeasurment_sec"), "1", 0, 453, ind, ReadyByPassTimeout)
        ind = ind + 1
        createTabControl("pgm0", "CT Location", "", "1", 0, 453, ind, CT_Location)
        ind = ind + 1
        createTabControl("pgm0", "Pre transfer Delay", LangbufferHash("Prm_UnitOfMeasurment_sec"), "1", 0, 453, ind, PreTransferDelay)
        ind = ind + 1
        createTabControl("pgm0", "Genset 1 Max Run Time", LangbufferHash("Prm_UnitOfMeasurment_min"), "1", 0, 453, ind, Genset1MaxRunTime)
        ind = ind + 1
        createTabControl("pgm0", "Genset 2 Max Run Time", LangbufferHash("Prm_UnitOfMeasurment_min"), "1", 0, 453, ind, Genset2MaxRunTime)
        ' --PROGRAM 1------------------------------------------'
        ind = 0
        ' Page 1 follows the same layout. Indexes 0 to 24 fill the first column at x 200, and from
        ' index 25 the x 453 rows wrap back to the top as a second column.
        createTabControl("pgm1", LangbufferHash("Prm_CurrentTransfRatio"), "A", "1", 1, 200, ind, RATIO.Value)
        ind = ind + 1
        createTabControl("pgm1", LangbufferHash("Prm_OvercurrentLimit"), "A", "1", 1, 200, ind, OVERCURR.Value)
        ind = ind + 1
        createTabControl("pgm1", LangbufferHash("Prm_ExcessPowerLimit"), "KW", "1", 1, 200, ind, EXC_POWER.Value)
        ind = ind + 1
        createTabControl("pgm1", LangbufferHash("Prm_OVL_TIMOUT"), LangbufferHash("Prm_UnitOfMeasurment_sec"), "1", 1, 200, ind, OVL_TIMOUT)
        ind = ind + 1
        createTabControl("pgm1", LangbufferHash("Prm_Multi_Genset_Fault"), LangbufferHash("Prm_UnitOfMeasurment_sec"), "1", 1, 200, ind, Multi_Genset_Fault)
        ind = ind + 1
        ' x2 doubles the stored value for display, so a stored 110 shows as 220.0 once the V unit
        ' formatting has added its decimal.
        createTabControl("pgm1", LangbufferHash("Prm_MAINS_LOW"), "V", "x2", 1, 200, ind, MAINS_LOW)
        ind = ind + 1
        createTabControl("pgm1", LangbufferHash("Prm_MAINS_HIGH"), "V", "x2", 1, 200, ind, MAINS_HIGH)
        ind = ind + 1
        createTabControl("pgm1", LangbufferHash("Prm_Mains_Freq_Low"), "Hz", "1", 1, 200, ind, Mains_Freq_Low)
        ind = ind + 1
        createTabControl("pgm1", LangbufferHash("Prm_Mains_Freq_High"), "Hz", "1", 1, 200, ind, Mains_Freq_High)
        ind = ind + 1
        createTabControl("pgm1", LangbufferHash("Prm_GEN_LOW"), "V", "x2", 1, 200, ind, GEN_LOW)
        ind = ind + 1
        createTabControl("pgm1", LangbufferHash("Prm_GEN_LOW_Warning"), "V", "x2", 1, 200, ind, GEN_LOW_Warning)
        ind = ind + 1
        createTabControl("pgm1", LangbufferHash("Prm_GEN_HIGH_Warning"), "V", "x2", 1, 200, ind, GEN_HIGH_Warning)
        ind = ind + 1
        createTabControl("pgm1", LangbufferHash("Prm_GEN_HIGH"), "V", "x2", 1, 200, ind, GEN_HIGH)
        ind = ind + 1
        ' BAT_LOW has no unit text, so it skips the one-decimal re-format that createTabControl
        ' applies to V rows. A stored 12 shows as 2.4 on every battery row, but a stored 10 shows
        ' as 2 here and as 2.0 on BAT_WARN and BAT_STOP.
        createTabControl("pgm1", LangbufferHash("Prm_BAT_LOW"), "", "x0.2", 1, 200, ind, BAT_LOW)
        ind = ind + 1
        createTabControl("pgm1", LangbufferHash("Prm_BAT_WARN"), "V", "x0.2", 1, 200, ind, BAT_WARN)
        ind = ind + 1
        createTabControl("pgm1", LangbufferHash("Prm_BAT_STOP"), "V", "x0.2", 1, 200, ind, BAT_STOP)
        ind = ind + 1
        ' x0.5 halves the stored value, so a stored 3 shows as 1.5 minutes.
        createTabControl("pgm1", LangbufferHash("Prm_LINE_TIM"), LangbufferHash("Prm_UnitOfMeasurment_min"), "x0.5", 1, 200, ind, LINE_TIM)
        ind = ind + 1
        createTabControl("pgm1", LangbufferHash("Prm_GC_TIM"), LangbufferHash("Prm_UnitOfMeasurment_sec"), "1", 1, 200, ind, GC_TIM)
        ind = ind + 1
        createTabControl("pgm1", LangbufferHash("Prm_MC_TIM"), LangbufferHash("Prm_UnitOfMeasurment_sec"), "1", 1, 200, ind, MC_TIM)
        ind = ind + 1
        createTabControl("pgm1", LangbufferHash("Prm_MainsPhaseOrderEnable"), "", "1", 1, 200, ind, getNthBit(OPMODE_4, 2))
        ind = ind + 1
        createTabControl("pgm1", LangbufferHash("Prm_Reverse_Power_Warning"), "KW", "1", 1, 200, ind, Reverse_Power_Warning)
        ind = ind + 1
        createTabControl("pgm1", LangbufferHash("Prm_Reverse_Power_Loaddump"), "KW", "1", 1, 200, ind, Reverse_Power_Loaddump)
        ind = ind + 1
        createTabControl("pgm1", LangbufferHash("Prm_shed_low"), "KW", "1", 1, 200, ind, shed_low)
        ind = ind + 1
        createTabControl("pgm1", LangbufferHash("Prm_shed_high"), "KW", "1", 1, 200, ind, shed_high)
        ind = ind + 1
        createTabControl("pgm1", LangbufferHash("Prm_GensetPhaseOrderLoaddump"), "", "1", 1, 200, ind, getNthBit(OPMODE_4, 3))
        ind = ind + 1
        ' x1 is not one of formatDataValue's cases, so it falls to Case Else and scales by 1, the
        ' same as type 1.
        createTabControl("pgm1", LangbufferHash("Prm_2ndOvercurrentLimit"), "A", "x1", 1, 453, ind, SC_OVERCURR.Value)
        ind = ind + 1
        createTabControl("pgm1", LangbufferHash("Prm_sec_mains_low"), "V", "x2", 1, 453, ind, sec_mains_low)
        ind = ind + 1
        createTabControl("pgm1", LangbufferHash("Prm_sec_mains_high"), "V", "x2", 1, 453, ind, sec_mains_high)
        ind = ind + 1
        createTabControl("pgm1", LangbufferHash("Prm_sec_main_low_freq"), "Hz", "1", 1, 453, ind, sec_main_low_freq)
        ind = ind + 1
        createTabControl("pgm1", LangbufferHash("Prm_sec_main_high_freq"), "Hz", "1", 1, 453, ind, sec_main_high_freq)
        ind = ind + 1
        createTabControl("pgm1", LangbufferHash("Prm_sec_genset_low_volt_shut"), "V", "x2", 1, 453, ind, sec_genset_low_volt_shut)
        ind = ind + 1
        createTabControl("pgm1", LangbufferHash("Prm_sec_gen_low_volt_warn"), "V", "x2", 1, 453, ind, sec_gen_low_volt_warn)
        ind = ind + 1
        createTabControl("pgm1", LangbufferHash("Prm_sec_gen_high_volt_warn"), "V", "x2", 1, 453, ind, sec_gen_high_volt_warn)
        ind = ind + 1
        createTabControl("pgm1", LangbufferHash("Prm_sec_genset_high_volt_shut"), "V", "x2", 1, 453, ind, sec_genset_high_volt_shut)

        ' --PROGRAM 2------------------------------------------'
        ind = 0
        ' Page 2 has 19 rows, indexes 0 to 18. All of them are below 25, so every row here stays
        ' in the single x 200 column.
        createTabControl("pgm2", LangbufferHash("Prm_FR_L_STOP"), "Hz", "1", 2, 200, ind, FR_L_STOP)
        ind = ind + 1
        createTabControl("pgm2", LangbufferHash("Prm_FR_L_WARN"), "Hz", "1", 2, 200, ind, FR_L_WARN)
        ind = ind + 1
        createTabControl("pgm2", LangbufferHash("Prm_FR_H_WARN"), "Hz", "1", 2, 200, ind, FR_H_WARN)
        ind = ind + 1
        createTabControl("pgm2", LangbufferHash("Prm_FR_H_STOP"), "Hz", "1", 2, 200, ind, FR_H_STOP)
        ind = ind + 1
        createTabControl("pgm2", LangbufferHash("Prm_engine_start_delay"), LangbufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, ind, engine_start_delay)
        ind = ind + 1
        createTabControl("pgm2", LangbufferHash("Prm_HEAT_TIM"), LangbufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, ind, HEAT_TIM)
        ind = ind + 1
        createTabControl("pgm2", LangbufferHash("Prm_ COOL_TIM"), LangbufferHash("Prm_UnitOfMeasurment_min"), "x0.5", 2, 200, ind, COOL_TIM)
        ind = ind + 1
        createTabControl("pgm2", LangbufferHash("Prm_STOP_TIM"), LangbufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, ind, STOP_TIM)
        ind = ind + 1
        ' x50 multiplies by 50, so a stored 4 shows as 200 hours.
        createTabControl("pgm2", LangbufferHash("Prm_SERV_HOURS"), LangbufferHash("Prm_UnitOfMeasurment_hour"), "x50", 2, 200, ind, SERV_HOURS)
        ind = ind + 1
        createTabControl("pgm2", LangbufferHash("Prm_SERV_PER"), LangbufferHash("Prm_UnitOfMeasurment_month"), "1", 2, 200, ind, SERV_PER)
        ind = ind + 1
        createTabControl("pgm2", LangbufferHash("Prm_sec_genset_low_freq_shut"), "Hz", "1", 2, 200, ind, sec_genset_low_freq_shut)
        ind = ind + 1
        createTabControl("pgm2", LangbufferHash("Prm_sec_genset_low_freq_warn"), "Hz", "1", 2, 200, ind, sec_genset_low_freq_warn)
        ind = ind + 1
        createTabControl("pgm2", LangbufferHash("Prm_sec_genset_high_freq_warn"), "Hz", "1", 2, 200, ind, sec_genset_high_freq_warn)
        ind = ind + 1
        createTabControl("pgm2", LangbufferHash("Prm_sec_genset_high_freq_shut"), "Hz", "1", 2, 200, ind, sec_genset_high_freq_shut)
        ind = ind + 1
        createTabControl("pgm2", LangbufferHash("Prm_SC_RPM_LOW_SHUT"), "rpm", "1", 2, 200, ind, SC_RPM_LOW_SHUT)
        ind = ind + 1
        createTabControl("pgm2", LangbufferHash("Prm_SC_RPM_lOW_WARN"), "rpm", "1", 2, 200, ind, SC_RPM_lOW_WARN)
        ind = ind + 1
        createTabControl("pgm2", LangbufferHash("Prm_SC_RPM_HIGH_WARN"), "rpm", "1", 2, 200, ind, SC_RPM_HIGH_WARN)
        ind = ind + 1
        createTabControl("pgm2", LangbufferHash("Prm_SC_RPM_HIGH_SHUT"), "rpm", "1", 2, 200, ind, SC_RPM_HIGH_SHUT)
        ind = ind + 1
        createTabControl("pgm2", "Start Request Timer", LangbufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, ind, StartRequestTimer)

        ' A single header label for the weekly schedule page, placed at a fixed position above the
        ' day rows.
        Dim setlabel As New Label
        With setlabel
            .AutoSize = True
            .Visible = True
            .Top = 10
            .Left = 180
            .BringToFront()
            .Text = LangbufferHash("strGenWeeklySchedule")
        End With
        ' Page 3 was emptied by the clear at the start of this method, so this header appears once
        ' per build.
        TabControl1.TabPages(3).Controls.Add(setlabel)

        ' createTabControlWorkout places a row at (Index + 1) * 22 + 10. Day index 0 therefore
        ' sits at Top 32, below the header label at Top 10.
        ind = 0
        ' Seven days, with index 0 to 6 shown as day 1 to 7. Each day's WORKOUT entry feeds two
        ' controls on the same row: the low byte goes in the On column at x 50 and the high byte
        ' in the Off column at x 275.
        For i = 0 To 6 Step 1
            ' The title is the day number plus the On or Off text. The day-name label is drawn
            ' separately inside createTabControlWorkout from the last argument i, so both labels
            ' follow the same 0 to 6 order.
            createTabControlWorkout("work", (i + 1).ToString & " " & LangbufferHash("strGenOn"), 3, 50, ind, WORKOUT(i).LowByte, i)
            createTabControlWorkout("work", (i + 1).ToString & " " & LangbufferHash("strGenOff"), 3, 275, ind, WORKOUT(i).HighByte, i)
            ' The On and Off calls share the same ind, so they sit on one row, and ind steps once
            ' per day.
            ind = ind + 1
        Next

        Dim Array() As String, arrayDesc() As String, i1 As Integer
        ' These header texts become the column titles of the input table on page 4, laid out left
        ' to right at the labelOffset positions.
        Array = Split(LangbufferHash("StrParamIndef"), ",")
        ' The description list is indexed by the stored input code below
        ' (arrayDesc(INDEF_547(n))). Every INDEF_547 value must be between 0 and the number of
        ' comma-separated parts minus one, or building the tab throws.
        arrayDesc = Split(LangbufferHash("strParamIndefDesc329"), ",")

        Dim setlabel1 As Label
        ' labelOffset has seven entries, one per header, so StrParamIndef must split into at most
        ' seven comma-separated parts. An eighth part makes labelOffset(i1) throw
        ' IndexOutOfRangeException, and a comma inside a translated header splits it into two
        ' columns.
        Dim labelOffset() As Integer = {110, 240, 340, 460, 540, 600, 675}

        ' Header i1 goes to labelOffset(i1) at Top 15, so the first header sits at x 110 and the
        ' seventh at x 675.
        For i1 = LBound(Array) To UBound(Array) Step 1
            setlabel1 = New Label
            With setlabel1
                .AutoSize = True
                .Visible = True
                .Top = 15
                .BringToFront()
                .Text = Array(i1)
                .Left = labelOffset(i1)
            End With
            TabControl1.TabPages(4).Controls.Add(setlabel1)
        Next
        ' Input rows start at 1 rather than 0, so the header labels at Top 15 sit above the first
        ' row. The eight calls below take rows 1 to 8, and each call pairs INDEF_547(n) and
        ' INDEF(n) for the same input n.
        ind1 = 1
        ' Row 1 sits at Top 1 * 22 + 10 = 32 in createTabControlInDef, just under the headers at
        ' Top 15. The description label takes arrayDesc at the stored code, while the first combo
        ' is filled from a different list keyed strParamIndefDesc547.
        createTabControlInDef("INDEF", LangbufferHash("Prm_input_description_array_547_0"), 4, 70, ind1, INDEF_547(0), arrayDesc(INDEF_547(0)), INDEF(0))

        ind1 = ind1 + 1
        createTabControlInDef("INDEF", LangbufferHash("Prm_input_description_array_547_1"), 4, 70, ind1, INDEF_547(1), arrayDesc(INDEF_547(1)), INDEF(1))

        ind1 = ind1 + 1
        createTabControlInDef("INDEF", LangbufferHash("Prm_input_description_array_547_2"), 4, 70, ind1, INDEF_547(2), arrayDesc(INDEF_547(2)), INDEF(2))

        ind1 = ind1 + 1
        createTabControlInDef("INDEF", LangbufferHash("Prm_input_description_array_547_3"), 4, 70, ind1, INDEF_547(3), arrayDesc(INDEF_547(3)), INDEF(3))

        ind1 = ind1 + 1
        createTabControlInDef("INDEF", LangbufferHash("Prm_input_description_array_547_4"), 4, 70, ind1, INDEF_547(4), arrayDesc(INDEF_547(4)), INDEF(4))

        ind1 = ind1 + 1
        createTabControlInDef("INDEF", LangbufferHash("Prm_input_description_array_547_5"), 4, 70, ind1, INDEF_547(5), arrayDesc(INDEF_547(5)), INDEF(5))

        ind1 = ind1 + 1
        createTabControlInDef("INDEF", LangbufferHash("Prm_input_description_array_547_6"), 4, 70, ind1, INDEF_547(6), arrayDesc(INDEF_547(6)), INDEF(6))

        ind1 = ind1 + 1
        createTabControlInDef("INDEF", LangbufferHash("Prm_input_description_array_547_7"), 4, 70, ind1, INDEF_547(7), arrayDesc(INDEF_547(7)), INDEF(7))

        ind1 = ind1 + 1
        ' The same Array variable is reused for the relay headers. From here on the input header
        ' texts are no longer held.
        Array = Split(LangbufferHash("strParamRelayDef"), ",")
        Dim setlabel2 As Label
        ' Only three relay header positions exist, so strParamRelayDef must split into at most
        ' three comma-separated parts, or labelOffset1(i1) goes out of range.
        Dim labelOffset1() As Integer = {110, 360, 610}

        ' The relay headers go at Top 250. That is between the last input row (row 8, Top 186) and
        ' the first relay row (row 12, Top 274).
        For i1 = LBound(Array) To UBound(Array) Step 1
            setlabel2 = New Label
            With setlabel2
                .AutoSize = True
                .Visible = True
                .Top = 250
                .BringToFront()
                .Text = Array(i1)
                .Left = labelOffset1(i1)
            End With
            TabControl1.TabPages(4).Controls.Add(setlabel2)
        Next
        ' After the eight input rows, ind1 is 9. Adding 3 moves it to row 12, which leaves a gap
        ' for the relay header labels drawn at Top 250.
        ind1 = ind1 + 3
        ' RELDEF1 and RELDEF2 take rows 12 and 13, at Top 274 and 296, at x 70.
        ' createTabControlRelDef names each combo cmb plus this control name, so the combos are
        ' cmbRELDEF1, cmbRELDEF2 and so on, whatever row they sit on.
        createTabControlRelDef("RELDEF1", LangbufferHash("Prm_RELAY_CNF_0"), 4, 70, ind1, RELAY_CNF(0))
        ind1 = ind1 + 1
        createTabControlRelDef("RELDEF2", LangbufferHash("Prm_RELAY_CNF_1"), 4, 70, ind1, RELAY_CNF(1))

        ' Stepping back one row starts the second column on the same row as RELDEF1. Relays 2 to 9
        ' then fill rows 12 to 19 at x 325, while the first column holds only rows 12 and 13 at x
        ' 70.
        ind1 = ind1 - 1
        createTabControlRelDef("RELDEF3", LangbufferHash("Prm_RELAY_CNF_2"), 4, 325, ind1, RELAY_CNF(2))
        ind1 = ind1 + 1
        createTabControlRelDef("RELDEF4", LangbufferHash("Prm_RELAY_CNF_3"), 4, 325, ind1, RELAY_CNF(3))
        ind1 = ind1 + 1
        createTabControlRelDef("RELDEF5", LangbufferHash("Prm_RELAY_CNF_4"), 4, 325, ind1, RELAY_CNF(4))
        ind1 = ind1 + 1
        createTabControlRelDef("RELDEF6", LangbufferHash("Prm_RELAY_CNF_5"), 4, 325, ind1, RELAY_CNF(5))
        ind1 = ind1 + 1
        createTabControlRelDef("RELDEF7", LangbufferHash("Prm_RELAY_CNF_6"), 4, 325, ind1, RELAY_CNF(6))
        ind1 = ind1 + 1
        createTabControlRelDef("RELDEF8", LangbufferHash("Prm_RELAY_CNF_7"), 4, 325, ind1, RELAY_CNF(7))
        ind1 = ind1 + 1
        createTabControlRelDef("RELDEF9", LangbufferHash("Prm_RELAY_CNF_8"), 4, 325, ind1, RELAY_CNF(8))
        ind1 = ind1 + 1
        createTabControlRelDef("RELDEF10", LangbufferHash("Prm_RELAY_CNF_9"), 4, 325, ind1, RELAY_CNF(9))

        ' ind1 is 19 after RELDEF10, so subtracting 7 returns to row 12. Relays 10 to 17 then fill
        ' rows 12 to 19 at x 580. Adding or removing a relay in the middle column means changing
        ' this step to keep the columns aligned.
        ind1 = ind1 - 7
        createTabControlRelDef("RELDEF11", LangbufferHash("Prm_RELAY_CNF_10"), 4, 580, ind1, RELAY_CNF(10))
        ind1 = ind1 + 1
        createTabControlRelDef("RELDEF12", LangbufferHash("Prm_RELAY_CNF_11"), 4, 580, ind1, RELAY_CNF(11))
        ind1 = ind1 + 1
        createTabControlRelDef("RELDEF13", LangbufferHash("Prm_RELAY_CNF_12"), 4, 580, ind1, RELAY_CNF(12))
        ind1 = ind1 + 1
        createTabControlRelDef("RELDEF14", LangbufferHash("Prm_RELAY_CNF_13"), 4, 580, ind1, RELAY_CNF(13))
        ind1 = ind1 + 1
        createTabControlRelDef("RELDEF15", LangbufferHash("Prm_RELAY_CNF_14"), 4, 580, ind1, RELAY_CNF(14))
        ind1 = ind1 + 1
        createTabControlRelDef("RELDEF16", LangbufferHash("Prm_RELAY_CNF_15"), 4, 580, ind1, RELAY_CNF(15))
        ind1 = ind1 + 1
        createTabControlRelDef("RELDEF17", LangbufferHash("Prm_RELAY_CNF_16"), 4, 580, ind1, RELAY_CNF(16))
        ind1 = ind1 + 1
        createTabControlRelDef("RELDEF18", LangbufferHash("Prm_RELAY_CNF_17"), 4, 580, ind1, RELAY_CNF(17))

        ' These rows use literal row numbers 1 to 8 instead of a running index, so inserting a row
        ' means renumbering the ones after it. programsOnlyPC and programTypesOnlyPC are read in
        ' parallel, and both need at least eight entries.
        createTabControl("pgm", programsOnlyPC(0), "", programTypesOnlyPC(0), 5, 200, 1, HOURS_RUN)
        ' txtlength 21 and paramLength 16 widen the box to 80 + 21 = 101 pixels and cap typing at
        ' 16 characters. Unless both values are above 0, the box keeps its normal width and no cap
        ' is set.
        createTabControl("pgm", programsOnlyPC(1), "", programTypesOnlyPC(1), 5, 200, 2, TELNO1, 21, 16)
        createTabControl("pgm", programsOnlyPC(2), "", programTypesOnlyPC(2), 5, 200, 3, TELNO2, 21, 16)
        createTabControl("pgm", programsOnlyPC(3), "", programTypesOnlyPC(3), 5, 200, 4, TELNO3, 21, 16)
        createTabControl("pgm", programsOnlyPC(4), "", programTypesOnlyPC(4), 5, 200, 5, TELNO4, 21, 16)
        createTabControl("pgm", programsOnlyPC(5), "", programTypesOnlyPC(5), 5, 200, 6, TELNO5, 21, 16)
        createTabControl("pgm", programsOnlyPC(6), "", programTypesOnlyPC(6), 5, 200, 7, TELNO6, 21, 16)
        ' SIID gets the same 101-pixel width as the phone rows but a 21-character cap.
        createTabControl("pgm", programsOnlyPC(7), "", programTypesOnlyPC(7), 5, 200, 8, SIID, 21, 21)
    End Sub

    ''' <summary>
    ''' Reloads the form's lookup arrays from comma-separated texts in the language buffer. Each
    ''' array is first cut back to one slot; the loop then writes part i and grows the array by one.
    ''' After a b c, the array holds a, b, c and one empty trailing slot. The limit and unit lists
    ''' for pages 0 to 2 are loaded only when chooseDevice is 547, 557 or 543k; otherwise they keep
    ''' the single slot from the reset.
    ''' </summary>
    Private Sub getParameters()
        Dim i As Integer
        ' Split returns a new array each time, so this declared size does not cap how many parts a
        ' list can have.
        Dim arrValue(200) As String
        Try
            ' Each loop below writes from index 0 and only grows its array. Cutting every array
            ' back to one slot first keeps a second call from leaving parts of an earlier load
            ' behind.
            ReDim programs(0) : ReDim programTypes(0) : ReDim programLimits(0) : ReDim programLimits0(0) : ReDim programLimits1(0) : ReDim programLimits2(0) : ReDim programUnits(0)
            ReDim programUnits0(0) : ReDim programUnits1(0) : ReDim programUnits2(0) : ReDim generalCounters(0) : ReDim relayDefinitions(0) : ReDim programsOnlyPC(0) : ReDim programTypesOnlyPC(0)
            ReDim programLimitsOnlyPC(0) : ReDim programUnitsOnlyPC(0)
            arrValue = Split(LangBufferHash("programs_329"), ",") : For i = 0 To UBound(arrValue) : programs(i) = arrValue(i) : ReDim Preserve programs(UBound(programs) + 1) : Next
            arrValue = Split(LangBufferHash("programtypesStr_329"), ",") : For i = 0 To UBound(arrValue) : programTypes(i) = arrValue(i) : ReDim Preserve programTypes(UBound(programTypes) + 1) : Next
            arrValue = Split(LangBufferHash("programlimitsStr_329"), ",") : For i = 0 To UBound(arrValue) : programLimits(i) = arrValue(i) : ReDim Preserve programLimits(UBound(programLimits) + 1) : Next
            arrValue = Split(LangBufferHash("generalcounters_329"), ",") : For i = 0 To UBound(arrValue) : generalCounters(i) = arrValue(i) : ReDim Preserve generalCounters(UBound(generalCounters) + 1) : Next
            arrValue = Split(LangBufferHash("reldef_329"), ",") : For i = 0 To UBound(arrValue) : relayDefinitions(i) = arrValue(i) : ReDim Preserve relayDefinitions(UBound(relayDefinitions) + 1) : Next
            arrValue = Split(LangBufferHash("units_329"), ",") : For i = 0 To UBound(arrValue) : programUnits(i) = arrValue(i) : ReDim Preserve programUnits(UBound(programUnits) + 1) : Next
            arrValue = Split(LangBufferHash("programs_OnlyPC_329"), ",") : For i = 0 To UBound(arrValue) : programsOnlyPC(i) = arrValue(i) : ReDim Preserve programsOnlyPC(UBound(programsOnlyPC) + 1) : Next
            arrValue = Split(LangBufferHash("programtypesOnlyPCStr_329"), ",") : For i = 0 To UBound(arrValue) : programTypesOnlyPC(i) = arrValue(i) : ReDim Preserve programTypesOnlyPC(UBound(programTypesOnlyPC) + 1) : Next
            arrValue = Split(LangBufferHash("programlimitsOnlyPCStr_329"), ",") : For i = 0 To UBound(arrValue) : programLimitsOnlyPC(i) = arrValue(i) : ReDim Preserve programLimitsOnlyPC(UBound(programLimitsOnlyPC) + 1) : Next
            arrValue = Split(LangBufferHash("units_OnlyPC_329"), ",") : For i = 0 To UBound(arrValue) : programUnitsOnlyPC(i) = arrValue(i) : ReDim Preserve programUnitsOnlyPC(UBound(programUnitsOnlyPC) + 1) : Next
            If chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k" Then
                ' Unlike its neighbours, this loop grows programLimits0 only between parts, so it
                ' ends with exactly as many slots as parts and no trailing empty slot. pgm0 rows
                ' read it by their row index, which reaches 32 on page 0.
                arrValue = Split(LangBufferHash("ProgramLimits547_0_329"), ",") : For i = 0 To UBound(arrValue) : programLimits0(i) = arrValue(i) : If i <> UBound(arrValue) Then ReDim Preserve programLimits0(UBound(programLimits0) + 1)
                Next
                arrValue = Split(LangBufferHash("ProgramLimits547_1_329"), ",") : For i = 0 To UBound(arrValue) : programLimits1(i) = arrValue(i) : ReDim Preserve programLimits1(UBound(programLimits1) + 1) : Next
                arrValue = Split(LangBufferHash("ProgramLimits547_2_329"), ",") : For i = 0 To UBound(arrValue) : programLimits2(i) = arrValue(i) : ReDim Preserve programLimits2(UBound(programLimits2) + 1) : Next
                arrValue = Split(LangBufferHash("Units547_0_329"), ",") : For i = 0 To UBound(arrValue) : programUnits0(i) = arrValue(i) : ReDim Preserve programUnits0(UBound(programUnits0) + 1) : Next
                arrValue = Split(LangBufferHash("Units547_1_329"), ",") : For i = 0 To UBound(arrValue) : programUnits1(i) = arrValue(i) : ReDim Preserve programUnits1(UBound(programUnits1) + 1) : Next
                arrValue = Split(LangBufferHash("Units547_2_329"), ",")
                For i = 0 To UBound(arrValue) : programUnits2(i) = arrValue(i) : ReDim Preserve programUnits2(UBound(programUnits2) + 1) : Next
            End If
        Catch ex As Exception
            ' A failure part-way leaves the arrays already loaded in place and the rest at their
            ' one-slot reset. After the message, initComponents goes on to build controls from
            ' whatever was loaded.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Adds one row to page ownerTabIndex: a right-aligned text box, a bold title label 175 pixels
    ''' to its left, and a unit label just after it. The title text picks the box's name prefix, and
    ''' that prefix steers textChanges later. Names with TEL skip the range clamp, names with PC are
    ''' clamped from limitsByNameOnlyPC, and names with calsaat also set parameterHoursModified.
    ''' </summary>
    Private Sub createTabControl(ByVal controlName As String, ByVal title As String, ByVal unit As String, ByVal typeData As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal byteValue As String, Optional ByVal txtlength As Integer = 0, Optional ByVal paramLength As Integer = 0)
        Dim lblTitle As New Label
        Dim lblUnit As New Label
        Dim Len As Integer
        Dim strbytevalue As String
        Dim TxtBox As New TextBox
        ' strbytevalue is only used by the page 6 first-row branch below; every other branch works
        ' from byteValue.
        strbytevalue = byteValue.ToString
        With TxtBox
            ' The branches are tested in order, so a title containing @ is named txtcalsaat even
            ' if it also contains PC or TEL.
            If title.Contains("@") Then
                .Name = "txtcalsaat" & controlName & Index
                .Text = formatDataValue(byteValue, typeData)
            ElseIf title.Contains("PC") And title.Contains(":TEL") Then
                .Name = "txtTELPC" & controlName & Index
                .Text = byteValue
            ElseIf title.Contains("PC") And title.Contains(":SITE") Then
                .Name = "txtPC" & controlName & Index
                .Text = byteValue
            ElseIf title.Contains("SITE") Then
                .Name = "txtPC" & controlName & Index
                .Text = byteValue
            ElseIf title.Contains("PC") And Not title.Contains("TEL") Then
                .Name = "txtPC" & controlName & Index
                .Text = formatDataValue(byteValue, typeData)
            ElseIf title.Contains("TEL NO") Then
                .Name = "txtPC" & controlName & Index
                .Text = byteValue
            Else
                .Name = "txt" & controlName & Index
                ' The first row of page 6 shows the number cut to one decimal. 12,345 becomes
                ' 12.345 and then 12.3, and 7 becomes 7.0. Substring keeps only two characters
                ' from the dot and drops the rest without rounding, so 12.39 also gives 12.3.
                If ownerTabIndex = 6 And Index = 1 Then
                    If strbytevalue.Contains(",") Then
                        strbytevalue = strbytevalue.Replace(",", ".")
                    ElseIf Not strbytevalue.Contains(",") And Not strbytevalue.Contains(".") Then
                        strbytevalue = strbytevalue + ".0"
                    End If
                    Len = strbytevalue.IndexOf(".")
                    strbytevalue = strbytevalue.Substring(0, Len + 2)
                    .Text = strbytevalue
                    .Width = 52
                Else
                    ' byteValue is converted to Integer for formatDataValue, so these boxes expect
                    ' a whole-number string.
                    .Text = formatDataValue(byteValue, typeData).ToString
                    .Width = 45
                End If
            End If
            If title.Contains("PC1") Then .Height = 20
            .Left = xPosition - 5
            ' Index 3 gives Top 76. Index 27 gives (27 Mod 25) * 22 + 10 = 54, the same Top as
            ' index 2 in the first column.
            .Top = (Index Mod 25) * 22 + 10
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            If title.Contains("PC") Then
                getLimitsOnlyPC(controlName, .Name, Index, typeData)
            Else
                ' getLimits is given type 1 rather than typeData. The stored limit text therefore
                ' carries type 1, and assignLimits compares the shown, scaled value against
                ' unscaled limits.
                getLimits(controlName, .Name, Index, "1", ownerTabIndex)
            End If
            ' textChanges runs when focus leaves the box, not on each keystroke, so clamping and
            ' re-formatting happen once per edit.
            AddHandler .Leave, AddressOf textChanges
            If txtlength > 0 And paramLength > 0 Then
                .Width = 80 + txtlength
                .MaxLength = paramLength
            End If
            ' Each box starts disabled, and only the matching group flag can enable it; a name
            ' matching none of the branches stays disabled. The flags are read now, so changing
            ' them after this call does not affect boxes already built.
            .Enabled = False
            .Visible = True
            If controlName.Contains("pgm") Then
                .Enabled = showPGMParam
            ElseIf controlName = "con" Then
                .Enabled = showFactoryParam
            ElseIf controlName = "op_mode" Then
                .Enabled = showOperatingParam
            ElseIf (controlName.Contains("modem")) Then
                .Enabled = False
            End If
            .BringToFront()
        End With
        With lblTitle
            .AutoSize = True
            .Visible = True
            .Text = title
            .Left = xPosition - 175
            ' The title is centred on the box: the height difference is halved and 5 pixels added.
            ' The Double result is rounded when it is stored in Top.
            .Top = TxtBox.Top + (TxtBox.Height - lblTitle.Height) / 2 + 5
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Bold, GraphicsUnit.Pixel)
            .ForeColor = Color.Black
            .BringToFront()
        End With
        With lblUnit
            .AutoSize = True
            .Visible = True
            ' PC rows take their unit from programUnitsOnlyPC at the row number and ignore the
            ' unit argument. Non-PC rows on pages other than 0 to 2 get no unit text.
            If title.Contains("PC") Then
                .Text = programUnitsOnlyPC(Index)
            Else
                If ownerTabIndex = 0 Then .Text = unit
                If ownerTabIndex = 1 Then .Text = unit
                If ownerTabIndex = 2 Then .Text = unit
            End If
            .ForeColor = Color.Black
            ' The unit label starts 5 pixels after the box's right edge, so it follows whatever
            ' width was set above, including the widened 101-pixel boxes.
            .Left = TxtBox.Left + TxtBox.Width + 5
            .Top = lblTitle.Top + 3
            .Font = TxtBox.Font
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Bold, GraphicsUnit.Pixel)
            .ForeColor = Color.DarkBlue
            .BringToFront()
        End With
        ' formatDataValue returns a Double, so 220.0 arrives in the box as 220. For V and bar rows
        ' this turns it back into 220.0.
        If (lblUnit.Text = "bar" Or lblUnit.Text = "V") Then
            TxtBox.Text = FormatNumber(TxtBox.Text, 1)
        End If
        TabControl1.TabPages(ownerTabIndex).Controls.Add(TxtBox)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblTitle)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblUnit)
        ' This check runs after the Enabled flags above, so it can only disable the box. It
        ' compares the translated title, so it matches only when the selected language renders
        ' that title exactly as LCD Contrast.
        If title = "LCD Contrast" And (OSChooseDevice = "317-CAN" Or OSChooseDevice = "517-CAN") Then
            TxtBox.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Builds one input row on page 4: a description combo and label, the input title, five option
    ''' combos decoded from the bits of indef, and a pin label chosen by title. Every control sits
    ''' at Top Index * 22 + 10, with the title 5 pixels lower and the pin label 3 pixels lower. All
    ''' combos take their Enabled state from showInputRelayParam at build time.
    ''' </summary>
    Private Sub createTabControlInDef(ByVal controlName As String, ByVal title As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal indef_547 As Byte, ByVal description As String, ByVal indef As Byte)
        Dim byteArray(7) As Byte
        Dim lblTitle As New Label
        Dim cmbCtrl As New ComboBox
        Dim txtName As New TextBox
        Dim strBin As String
        ' The padding and the base-2 parse below treat cBin's result as a string of 0 and 1
        ' digits.
        strBin = modFunctions.cBin(indef)
        ' Prepending eight zeros and taking the last eight characters gives exactly eight digits,
        ' so 101101 becomes 00101101.
        strBin = Mid("00000000" + strBin, Len("00000000" + strBin) - 7, 8)
        Dim i As Integer
        i = 0
        While i < 8
            ' byteArray(i) gets bit i, counting from the right end of the string. For 00101101,
            ' byteArray(0) is 1, byteArray(1) is 0, byteArray(2) and byteArray(3) are 1, and
            ' byteArray(5) is 1.
            byteArray(i) = CByte(Mid(strBin, 8 - i, 1))
            i = i + 1
        End While
        Dim txtArray() As String
        ' This list differs from the strParamIndefDesc329 list that initComponents uses for the
        ' description label, so the combo's items and the label can come from different texts.
        txtArray = Split(LangBufferHash("strParamIndefDesc547"), ",")
        With cmbCtrl
            .Name = "cmb" & controlName & Index & "1"
            .Left = xPosition
            .Top = Index * 22 + 10
            .Font = New Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 160
            .DropDownStyle = ComboBoxStyle.DropDownList
            Dim indefVal As Integer = 0
            ' The loop stops at UBound - 1, so the last comma-separated part is never listed. With
            ' five parts the combo holds items 0 to 3, and indef_547 must be 3 or less or setting
            ' SelectedIndex throws.
            For i = indefVal To UBound(txtArray) - 1
                cmbCtrl.Items.Add(CStr(i) & ":" & txtArray(i))
            Next
            .SelectedIndex = indef_547
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
            .Font = New Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmbCtrl)
        With lblTitle
            .AutoSize = True
            .Visible = True
            .Text = description
            .Left = xPosition
            .Top = Index * 22 + 10
            ' txtName is never placed on the page; it only lends its default font to the labels.
            .Font = txtName.Font
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblTitle)
        lblTitle = Nothing
        lblTitle = New Label
        With lblTitle
            .AutoSize = True
            .Visible = True
            .Text = title
            ' The input title sits 60 pixels left of the description combo and 5 pixels lower.
            .Left = xPosition - 60
            .Top = Index * 22 + 10 + 5
            .Font = txtName.Font
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblTitle)
        cmbCtrl = Nothing
        cmbCtrl = New ComboBox
        With cmbCtrl
            .Name = "cmb" & controlName & Index & "1"
            .Left = xPosition + 165
            .Top = Index * 22 + 10
            .Font = New Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 75
            cmbCtrl.Items.Add(LangBufferHash("createTabControlInDef_cmb0"))
            cmbCtrl.Items.Add(LangBufferHash("createTabControlInDef_cmb1"))
            cmbCtrl.Items.Add(LangBufferHash("createTabControlInDef_cmb2"))
            cmbCtrl.Items.Add(LangBufferHash("createTabControlInDef_cmb3"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            ' Bits 1 and 0 form a two-digit binary number from 0 to 3, matching the four items.
            ' With the example above, bit 1 is 0 and bit 0 is 1, giving 01, so item 1 is selected.
            Dim idx As Byte = Convert.ToInt16(CStr(byteArray(1)) & CStr(byteArray(0)), 2)
            .SelectedIndex = idx
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
            .Font = New Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmbCtrl)
        cmbCtrl = New ComboBox
        With cmbCtrl
            .Name = "cmb" & controlName & Index & "2"
            .Left = xPosition + 245
            .Top = Index * 22 + 10
            .Font = New Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 115
            cmbCtrl.Items.Add(LangBufferHash("createTabControlInDef_cmb1_0"))
            cmbCtrl.Items.Add(LangBufferHash("createTabControlInDef_cmb1_1"))
            cmbCtrl.Items.Add(LangBufferHash("createTabControlInDef_cmb1_2"))
            cmbCtrl.Items.Add(LangBufferHash("createTabControlInDef_cmb1_3"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            ' Bits 3 and 2 choose among four items the same way. In the example both are 1, so
            ' item 3 is selected.
            .SelectedIndex = Convert.ToInt16(CStr(byteArray(3)) & CStr(byteArray(2)), 2)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
            .Font = New Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmbCtrl)
        cmbCtrl = New ComboBox
        With cmbCtrl
            .Name = "cmb" & controlName & Index & "3"
            .Left = xPosition + 365
            .Top = Index * 22 + 10
            .Font = New Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 100
            cmbCtrl.Items.Add(LangBufferHash("createTabControlInDef_cmb2_0"))
            cmbCtrl.Items.Add(LangBufferHash("createTabControlInDef_cmb2_1"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            ' Bits 4, 5, 6 and 7 each select one of two items in the next four combos, so their
            ' values of 0 or 1 always fit.
            .SelectedIndex = byteArray(4)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
            .Font = New Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmbCtrl)
        cmbCtrl = New ComboBox
        With cmbCtrl
            .Name = "cmb" & controlName & Index & "4"
            .Left = xPosition + 470
            .Top = Index * 22 + 10
            .Font = New Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 50
            ' These two items are literal text, unlike the translated items of the other combos in
            ' the row.
            .Items.Add("0:NO")
            .Items.Add("1:NC")
            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = byteArray(5)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
            .Font = New Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmbCtrl)
        cmbCtrl = New ComboBox
        With cmbCtrl
            .Name = "cmb" & controlName & Index & "5"
            .Left = xPosition + 525
            .Top = Index * 22 + 10
            .Font = New Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 70
            cmbCtrl.Items.Add(LangBufferHash("createTabControlInDef_cmb3_0"))
            cmbCtrl.Items.Add(LangBufferHash("createTabControlInDef_cmb3_1"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = byteArray(6)
            .Visible = True
            .Enabled = showInputRelayParam
            .Font = New Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmbCtrl)
        cmbCtrl = Nothing
        cmbCtrl = New ComboBox
        With cmbCtrl
            .Name = "cmb" & controlName & Index & "6"
            .Left = xPosition + 600
            .Top = Index * 22 + 10
            .Font = New Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 60
            cmbCtrl.Items.Add(LangBufferHash("createTabControlInDef_cmb4_0"))
            cmbCtrl.Items.Add(LangBufferHash("createTabControlInDef_cmb4_1"))
            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = byteArray(7)
            .Visible = True
            .Enabled = showInputRelayParam
            .BringToFront()
            .Font = New Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmbCtrl)
        lblTitle = Nothing
        lblTitle = New Label
        With lblTitle
            .Name = "lbl" & controlName & Index & "7"
            .Left = xPosition + 670
            .Top = Index * 22 + 13
            .Font = txtName.Font
            ' The pin text is chosen by the literal title, in either of two spellings. A title
            ' outside these seven pairs leaves the label without text.
            Select Case title
                Case "INPUT 01", "GIRIS 01"
                    .Text = "PIN 27"
                Case "INPUT 02", "GIRIS 02"
                    .Text = "PIN 26"
                Case "INPUT 03", "GIRIS 03"
                    .Text = "PIN 25"
                Case "INPUT 04", "GIRIS 04"
                    .Text = "PIN 28"
                Case "INPUT 05", "GIRIS 05"
                    .Text = "PIN 21"
                Case "INPUT 06", "GIRIS 06"
                    .Text = "PIN 24"
                Case "INPUT 07", "GIRIS 07"
                    .Text = "PIN 22"
            End Select
            .Visible = True
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblTitle)
    End Sub
    ''' <summary>
    ''' Adds one relay row: a drop-down of every relay definition at x and a title label 65 pixels
    ''' to its left. relValue must be below the item count. If setting SelectedIndex throws, the
    ''' Catch shows a message and neither control of this row is added, since both are added only
    ''' after it.
    ''' </summary>
    Private Sub createTabControlRelDef(controlName As String, title As String, ownerTabIndex As Integer, xPosition As Integer, Index As Integer, relValue As Integer)
        Dim newLabel As New Label
        Dim newTextInDef As New ComboBox
        Dim newText As New TextBox
        Try
            With newTextInDef
                .Name = "cmb" & controlName
                .Left = xPosition
                .Top = Index * 22 + 10
                .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
                .Width = 185
                .DropDownStyle = ComboBoxStyle.DropDownList
                Dim i As Integer
                Dim iters As Integer
                ' Items are numbered with three digits taken from the end of 000 plus iters, so 7
                ' gives 007 and 12 gives 012. getParameters leaves one empty slot at the end of
                ' relayDefinitions, so the list ends with an item that is only its number and a
                ' colon, such as 003: after three definitions.
                For i = LBound(relayDefinitions) To UBound(relayDefinitions)
                    .Items.Add(("000" & iters).Substring(("000" & iters).Length - 3, 3) & ":" & relayDefinitions(i))
                    iters += 1
                Next
                .SelectedIndex = relValue
                .Visible = True
                .Enabled = showInputRelayParam
                .BringToFront()
            End With
            TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(newTextInDef)
            With newLabel
                .AutoSize = True
                .Visible = True
                .Text = title
                .Left = xPosition - 65
                ' The label is centred vertically on the combo, using half the height difference.
                .Top = newTextInDef.Top + ((newTextInDef.Height - newLabel.Height) / 2)
                .Font = newText.Font
                .BringToFront()
            End With
            TabControl1.TabPages.Item(ownerTabIndex).Controls.Add(newLabel)
        Catch ex As Exception
            MsgBox(LangBufferHash("createTabControlRelDef_ex"), MsgBoxStyle.Critical)
        End Try
    End Sub
    ''' <summary>
    ''' Adds one schedule entry: an hour combo, a ten-minute combo, a day-name label and the title
    ''' label. value packs both parts: value \ 6 - 1 is the hour item and value Mod 6 the minute
    ''' item. For example 75 gives hour item 11, shown as 12, and minute item 3, shown as 30.
    ''' </summary>
    Private Sub createTabControlWorkout(ByVal controlName As String, ByVal title As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal value As Integer, ByVal day_of_week As Byte)
        Dim lblCtrl As New Label
        Dim cmbCtrl As New ComboBox
        Dim txtName As New TextBox
        ' cmbCtrl is replaced by a fresh ComboBox before use, so the one made at its declaration
        ' is never placed.
        cmbCtrl = New ComboBox
        Dim strHour As String
        Dim strMin As String
        Dim strDayOfWeek As String()
        Dim k As Integer
        With cmbCtrl
            .Name = "cmb" & controlName & Index & "2"
            .Left = xPosition + 85
            .Top = (Index + 1) * 22 + 10
            .Font = New Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 45
            .Enabled = showWeeklySchedule
            .Font = New Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            ' Hours are listed 01 to 24, so item n shows hour n + 1.
            For k = 1 To 24
                strHour = "00" & k
                cmbCtrl.Items.Add(strHour.Substring(strHour.Length - 2))
            Next
            .DropDownStyle = ComboBoxStyle.DropDownList
            ' A value of 150 or more gives an index above 23 and leaves no hour selected. A value
            ' below 6 gives index -1, which also leaves the hour combo with no selection.
            If ((value \ 6) - 1) <= 23 Then
                .SelectedIndex = (value \ 6) - 1
            End If
            .Visible = True
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmbCtrl)
        cmbCtrl = New ComboBox
        With cmbCtrl
            .Name = "cmb" & controlName & Index & "2"
            .Left = xPosition + 130
            .Top = (Index + 1) * 22 + 10
            .Font = New Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 45
            .Enabled = showWeeklySchedule
            ' Six minute items, 00 to 50 in steps of ten, match the six remainders of value Mod 6.
            For k = 0 To 50 Step 10
                strMin = "00" & k
                cmbCtrl.Items.Add(strMin.Substring(strMin.Length - 2))
            Next
            .Font = New Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = value Mod 6
            .Visible = True
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(cmbCtrl)
        ' The day list must split into at least seven parts, since day_of_week runs from 0 to 6.
        ' It is read through LocRM rather than LangbufferHash.
        strDayOfWeek = Split(LocRM.GetString("strParamDaysArray"), ",")
        With lblCtrl
            .AutoSize = True
            .Visible = True
            .Text = strDayOfWeek(day_of_week)
            .Left = xPosition
            ' Both labels are centred on the minute combo, which shares its Top with the hour
            ' combo.
            .Top = cmbCtrl.Top + ((cmbCtrl.Height - lblCtrl.Height) / 2)
            .Font = New Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblCtrl)
        lblCtrl = Nothing
        lblCtrl = New Label
        With lblCtrl
            .AutoSize = True
            .Visible = True
            .Text = title
            .Left = xPosition - 45
            .Top = cmbCtrl.Top + ((cmbCtrl.Height - lblCtrl.Height) / 2)
            .Font = New Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblCtrl)
    End Sub
    ''' <summary>
    ''' Stores the limit text for one box in limitsByName under the box name, as the list entry, an
    ''' underscore and dataType. A pgm1 row at index 6 gets programLimits1(6) followed by _1. Page
    ''' rows match only when controlName and ownerIndex agree. INDEF, RELDEF and any other name
    ''' store nothing, which leaves any earlier entry for that key as it was.
    ''' </summary>
    Private Sub getLimits(ByVal controlName As String, ByVal key As String, ByVal index As Integer, ByVal dataType As String, ByVal ownerIndex As Integer)
        If controlName = "pgm0" And ownerIndex = 0 Then
            limitsByName.Item(key) = programLimits0(index) & "_" & dataType
        ElseIf controlName = "pgm1" And ownerIndex = 1 Then
            limitsByName.Item(key) = programLimits1(index) & "_" & dataType
        ElseIf controlName = "pgm2" And ownerIndex = 2 Then
            limitsByName.Item(key) = programLimits2(index) & "_" & dataType
        ElseIf InStr(controlName, "OIL_TBL_") > 0 Or InStr(controlName, "TEMP_TBL_") > 0 Then
            limitsByName.Item(key) = programLimits(index) & "_" & dataType
        ElseIf controlName = "pass" Then
            limitsByName.Item(key) = 255 & "_" & dataType
        ElseIf controlName = "INDEF" Then
        ElseIf controlName = "RELDEF" Then
        End If
    End Sub
    ''' <summary>
    ''' Follows the same pattern for the PC-only dictionary, reading programLimitsOnlyPC both for
    ''' pgm rows and for the table names.
    ''' </summary>
    Private Sub getLimitsOnlyPC(ByVal controlName As String, ByVal key As String, ByVal index As Integer, ByVal dataType As String)
        If controlName = "pgm" Then
            limitsByNameOnlyPC.Item(key) = programLimitsOnlyPC(index) & "_" & dataType
        ElseIf InStr(controlName, "OIL_TBL_") > 0 Or InStr(controlName, "TEMP_TBL_") > 0 Then
            limitsByNameOnlyPC.Item(key) = programLimitsOnlyPC(index) & "_" & dataType
        ElseIf controlName = "pass" Then
            limitsByNameOnlyPC.Item(key) = 255 & "_" & dataType
        ElseIf controlName = "INDEF" Then
        ElseIf controlName = "RELDEF" Then
        End If
    End Sub
    ''' <summary>
    ''' Turns a stored value into its shown value by the multiplier named in dataType, rounded to
    ''' one decimal by FormatNumber. The string result is converted back to a Double, so a whole
    ''' result loses its .0. Types 0, 1 and x1, and any unknown text, all scale by 1. For example
    ''' 110 with x2 gives 220, and 11 with x0.2 gives 2.2.
    ''' </summary>
    Private Function formatDataValue(ByVal data As Integer, ByVal dataType As String) As Double
        Dim tmpMultipler As Double = 1
        Select Case dataType
            Case "0"
                tmpMultipler = 1
            Case "x2"
                tmpMultipler = 2
            Case "x10"
                tmpMultipler = 10
            Case "x50"
                tmpMultipler = 50
            Case "x0.1"
                tmpMultipler = 0.1
            Case "x0.2"
                tmpMultipler = 0.2
            Case "x0.5"
                tmpMultipler = 0.5
            Case Else
                tmpMultipler = 1
        End Select
        Return FormatNumber(tmpMultipler * data, 1)
    End Function
    ''' <summary>
    ''' Applies the reciprocal multiplier, so it undoes formatDataValue for the same type: 220 with
    ''' x2 gives 110, and 2.2 with x0.2 gives 11. The result is again rounded to one decimal.
    ''' </summary>
    Private Function formatDataValueReverse(ByVal data As Double, ByVal dataType As String) As Double
        Dim tmpMultipler As Double = 1
        Select Case dataType
            Case "0"
                tmpMultipler = 1
            Case "x2"
                tmpMultipler = 0.5
            Case "x10"
                tmpMultipler = 0.1
            Case "x50"
                tmpMultipler = 0.02
            Case "x0.1"
                tmpMultipler = 10
            Case "x0.2"
                tmpMultipler = 5
            Case "x0.5"
                tmpMultipler = 2
            Case Else
                tmpMultipler = 1
        End Select
        Return FormatNumber(tmpMultipler * data, 1)
    End Function
    ''' <summary>
    ''' Clamps currentValue to the range in limitValue. The part before the underscore holds two hex
    ''' numbers separated by x, and the part after it is the type used to scale them through
    ''' formatDataValue. For 0Ax64_1 the range is 10 to 100, so 150 returns 100 and 5 returns 10;
    ''' values in range come back as the same text.
    ''' </summary>
    Private Function assignLimits(ByVal limitValue As String, ByVal currentValue As String) As String
        ' The limits are Integers, so a scaled limit is rounded: 5 with x0.1 gives 0.5, which is
        ' stored as 0.
        Dim firstLimit As Integer
        Dim secondLimit As Integer
        ' InStr is 1-based, so the same number used as a 0-based Substring start begins just after
        ' the underscore, and that number minus one is the length of the part before it.
        Dim positionOfUnderscover As Integer = InStr(limitValue, "_")
        If Not IsNothing(limitValue) Then
            Try
                ' Without an underscore both limits stay 0, so every number is pulled to 0.
                If positionOfUnderscover > 0 Then
                    Dim typeOfData As String = limitValue.Substring(positionOfUnderscover, limitValue.Length - positionOfUnderscover)
                    Dim valuesFromLimit() As String = Split(limitValue.Substring(0, positionOfUnderscover - 1), "x")
                    firstLimit = formatDataValue(CDbl("&H" & valuesFromLimit(0)), typeOfData)
                    secondLimit = formatDataValue(CDbl("&H" & valuesFromLimit(1)), typeOfData)
                End If
                If CDbl(currentValue) < firstLimit Then
                    Return firstLimit
                ElseIf CDbl(currentValue) > secondLimit Then
                    Return secondLimit
                Else
                    Return currentValue
                End If
            Catch
                ' A non-numeric current value, or a range with no x part, ends here and returns 0.
                Return 0
            End Try
        Else
            ' When limitValue is Nothing, the text is returned unchanged.
            Return currentValue
        End If
    End Function
    ''' <summary>
    ''' Leave handler for every box built by createTabControl. It fills an empty box with 0, clamps
    ''' the text to the box's stored range unless the name contains TEL, and marks the parameters as
    ''' modified. Any exception inside the Try is dropped without a message and skips the steps
    ''' after it, so an exception in the clamp step leaves parameterModified unchanged.
    ''' </summary>
    Private Sub textChanges(ByVal sender As Object, ByVal e As EventArgs)
        Dim textBox1 As New TextBox
        If sender.Text = "" Then : sender.Text = 0 : End If ' In case the textbox is empty, I want to load 0 first before making the maths.
        Try
            If Not sender.Name.ToString.Contains("TEL") Then
                ' The PC test matches the name prefixes createTabControl gives to PC titles, so
                ' such a box reads the dictionary its limits were written to.
                If sender.Name.ToString.Contains("PC") Then
                    sender.Text = assignLimits(limitsByNameOnlyPC.Item(sender.Name), sender.Text)
                Else
                    sender.Text = assignLimits(limitsByName.Item(sender.Name), sender.Text)
                End If
            End If
            parameterModified = True
            ' Only boxes named txtcalsaat, built from titles containing @, set the hours flag.
            If sender.Name.ToString.Contains("calsaat") Then : parameterHoursModified = True : End If
            ' The value in txtpgm1 selects how txtpgm0, txtpgm2 and txtpgm3 are shown. Each has
            ' its commas removed and is formatted with no decimals. For 1 or 2, a comma is then
            ' inserted after the first or second character and the text is formatted with 2 or 1
            ' decimals. Other values leave the three boxes as they are.
            If sender.name = "txtpgm1" Then
                Select Case CInt(sender.text)
                    Case 0
                        textBox1 = GetControl(Me, "txtpgm0")
                        textBox1.Text = FormatNumber(textBox1.Text.Replace(",", ""), 0)
                        textBox1 = GetControl(Me, "txtpgm2")
                        textBox1.Text = FormatNumber(textBox1.Text.Replace(",", ""), 0)
                        textBox1 = GetControl(Me, "txtpgm3")
                        textBox1.Text = FormatNumber(textBox1.Text.Replace(",", ""), 0)
                    Case 1
                        textBox1 = GetControl(Me, "txtpgm0")
                        textBox1.Text = FormatNumber(textBox1.Text.Replace(",", ""), 0)
                        textBox1.Text = FormatNumber(textBox1.Text.Insert(1, ","), 2)
                        textBox1 = GetControl(Me, "txtpgm2")
                        textBox1.Text = FormatNumber(textBox1.Text.Replace(",", ""), 0)
                        textBox1.Text = FormatNumber(textBox1.Text.Insert(1, ","), 2)
                        textBox1 = GetControl(Me, "txtpgm3")
                        textBox1.Text = FormatNumber(textBox1.Text.Replace(",", ""), 0)
                        textBox1.Text = FormatNumber(textBox1.Text.Insert(1, ","), 2)
                    Case 2
                        textBox1 = GetControl(Me, "txtpgm0")
                        textBox1.Text = FormatNumber(textBox1.Text.Replace(",", ""), 0)
                        textBox1.Text = FormatNumber(textBox1.Text.Insert(2, ","), 1)
                        textBox1 = GetControl(Me, "txtpgm2")
                        textBox1.Text = FormatNumber(textBox1.Text.Replace(",", ""), 0)
                        textBox1.Text = FormatNumber(textBox1.Text.Insert(2, ","), 1)
                        textBox1 = GetControl(Me, "txtpgm3")
                        textBox1.Text = FormatNumber(textBox1.Text.Replace(",", ""), 0)
                        textBox1.Text = FormatNumber(textBox1.Text.Insert(2, ","), 1)
                End Select
            ElseIf sender.name = "txtpgm53" Then
                textBox1 = GetControl(Me, "txtpgm53")
                textBox1.Text = FormatNumber(textBox1.Text.Replace(",", ""), 0)
                textBox1.Text = FormatNumber(textBox1.Text.Replace(".", ""), 0)
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Sets all seven show flags to True. The builders read these flags when they create controls,
    ''' so this must run before initComponents for the change to show.
    ''' </summary>
    Private Sub checkPassword()
        showPGMParam = True
        showFactoryParam = True
        showStringParam = True
        showSensorParam = True
        showOperatingParam = True
        showInputRelayParam = True
        showWeeklySchedule = True
    End Sub
End Class
