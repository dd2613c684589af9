Imports Microsoft.VisualBasic.PowerPacks
Partial Public Class frmParameters329
    Inherits System.Windows.Forms.Form

    Private Sub initComponents()
        ' Six pages are cleared and rebuilt on every call, so calling this again does not stack a
        ' second set of controls. TabControl1 must have at least six pages, or TabPages(n) throws.
        TabControl1.TabPages(0).Controls.Clear()
        TabControl1.TabPages(1).Controls.Clear()
        TabControl1.TabPages(2).Controls.Clear()
        TabControl1.TabPages(3).Controls.Clear()
        TabControl1.TabPages(4).Controls.Clear()
        TabControl1.TabPages(5).Controls.Clear()
        ' The clear above also takes picProgress off the first page, so it is added back before
        ' the parameter rows are built.
        TabControl1.TabPages(0).Controls.Add(picProgress)
        Dim i, ind, ind1 As Integer
        ' This runs before any control is built. Each call below reads the parameter fields at the
        ' moment it is made, so later changes to those fields do not reach the controls.
        getParameters()

        ' --PROGRAM 0------------------------------------------'
        ind = 0
        ' ind is the row position within the page. It restarts at 0 for each tab, and every row
        ' must keep its increment, or two entries get the same row index.
        createTabControl("pgm0", LangbufferHash("Prm_lcd_contrast"), "", "1", 0, 200, ind, lcd_contrast)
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
        createTabControl("modem0", LangbufferHash("Prm_MOD_ADDRESS"), "", "1", 0, 200, ind, MOD_ADDRESS)
        ind = ind + 1
        createTabControl("pgm0", LangbufferHash("Prm_CLK_ADJ"), "", "1", 0, 200, ind, CLK_ADJ)
        ind = ind + 1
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
        createTabControl("pgm0", LangbufferHash("Prm_Max_Freq_Difference"), "Hz", "x0.1", 0, 200, ind, Max_Freq_Difference)
        ind = ind + 1
        createTabControl("pgm0", LangbufferHash("Prm_Max_Phase_Angle_Difference"), "°", "1", 0, 200, ind, Max_Phase_Angle_Difference)
        ind = ind + 1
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
        createTabControl("pgm1", LangbufferHash("Prm_BAT_LOW"), "", "x0.2", 1, 200, ind, BAT_LOW)
        ind = ind + 1
        createTabControl("pgm1", LangbufferHash("Prm_BAT_WARN"), "V", "x0.2", 1, 200, ind, BAT_WARN)
        ind = ind + 1
        createTabControl("pgm1", LangbufferHash("Prm_BAT_STOP"), "V", "x0.2", 1, 200, ind, BAT_STOP)
        ind = ind + 1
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
        TabControl1.TabPages(3).Controls.Add(setlabel)

        ind = 0
        ' Seven days, with index 0 to 6 shown as day 1 to 7. Each day's WORKOUT entry feeds two
        ' controls on the same row: the low byte goes in the On column at x 50 and the high byte
        ' in the Off column at x 275.
        For i = 0 To 6 Step 1
            createTabControlWorkout("work", (i + 1).ToString & " " & LangbufferHash("strGenOn"), 3, 50, ind, WORKOUT(i).LowByte, i)
            createTabControlWorkout("work", (i + 1).ToString & " " & LangbufferHash("strGenOff"), 3, 275, ind, WORKOUT(i).HighByte, i)
            ind = ind + 1
        Next

        Dim Array() As String, arrayDesc() As String, i1 As Integer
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
        createTabControl("pgm", programsOnlyPC(1), "", programTypesOnlyPC(1), 5, 200, 2, TELNO1, 21, 16)
        createTabControl("pgm", programsOnlyPC(2), "", programTypesOnlyPC(2), 5, 200, 3, TELNO2, 21, 16)
        createTabControl("pgm", programsOnlyPC(3), "", programTypesOnlyPC(3), 5, 200, 4, TELNO3, 21, 16)
        createTabControl("pgm", programsOnlyPC(4), "", programTypesOnlyPC(4), 5, 200, 5, TELNO4, 21, 16)
        createTabControl("pgm", programsOnlyPC(5), "", programTypesOnlyPC(5), 5, 200, 6, TELNO5, 21, 16)
        createTabControl("pgm", programsOnlyPC(6), "", programTypesOnlyPC(6), 5, 200, 7, TELNO6, 21, 16)
        createTabControl("pgm", programsOnlyPC(7), "", programTypesOnlyPC(7), 5, 200, 8, SIID, 21, 21)
    End Sub

End Class
