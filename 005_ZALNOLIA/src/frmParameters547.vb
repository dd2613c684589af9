' Rebuilds every tab page of the parameter form from scratch. Each of the first seven pages is
' emptied, getParameters is called, and then one row of controls is added per setting through
' createTabControl and its Workout, Sensor, InDef and RelDef variants. Most calls receive a
' caption looked up through LangugaeManagment.LangBufferHash, a tab index, a column x position, a
' row number and the setting's current value, and several options are taken from the OPMODE words
' through getNthBit. A single counter, i, carries the row number through the sections and is reset
' at each tab, so adding or removing a row shifts every later row of that page. The order clear,
' load, build must be kept, because every row passes the field values as they are at the moment it
' is created.
Imports System.Windows.Forms

Partial Public Class frmParameters547
    Inherits Form

    ''' <summary>
    ''' Builds the whole editor in one pass. Every value shown comes from the form's fields as they
    ''' stand after getParameters, so calling this again redraws the pages with whatever those
    ''' fields hold at that time.
    ''' </summary>
    Private Sub initComponents()

        ' Nothing later in this method re-enables MenuItem10, so it stays off while and after the
        ' pages are built.
        MenuItem10.Enabled = False

        ' Row counter passed to most create calls. Each tab section resets it before its first
        ' row, and the relay section also steps it backwards so that new columns start at the same
        ' height.
        Dim i As Integer
        Dim l As Label
        ' Reused for the two group boxes on the sensor page; each New replaces the reference after
        ' the previous box has already been added.
        Dim G As GroupBox

        ' Clearing first stops repeated calls from stacking a second set of controls on each page.
        ' The controls removed from each page are disposed as well. TabControl1
        ' needs at least seven pages, or Item(6) throws.
        clearTabPage(TabControl1.TabPages.Item(0))
        clearTabPage(TabControl1.TabPages.Item(1))
        clearTabPage(TabControl1.TabPages.Item(2))
        clearTabPage(TabControl1.TabPages.Item(3))
        clearTabPage(TabControl1.TabPages.Item(4))
        clearTabPage(TabControl1.TabPages.Item(5))
        ' Item(6) is the page that receives the tab-index-6 rows at the end of this method.
        clearTabPage(TabControl1.TabPages.Item(6))


        ' Must run after the clearing and before the first create call. The rows below pass the
        ' fields' values at call time, so anything getParameters sets has to be in place first.
        getParameters()

        ' Tab index 0 starts at row 0.
        i = 0

        '***************************** TAB 1 **************************************

        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_lcd_contrast"), "", "1", 0, 200, i, lcd_contrast)
        i += 1

        ' Every createTabControl row passes, in order: a prefix string, the caption text for a
        ' language key, a unit text (empty when the setting has none), a scale text such as "1" or
        ' "x10", the tab index, the column x position, the row counter and the current value.
        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_secondaryLang"), "", "1", 0, 200, i, secondaryLang)
        i += 1

        ' Options held inside a mode word have no field of their own. They pass getNthBit with
        ' that word and a position instead; this row uses OPMODE_1 with position 4.
        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_Line2lineVoltages"), "", "1", 0, 200, i, getNthBit(OPMODE_1, 4))
        i += 1

        ' Unlike the single-position calls, getNthBit gets two positions here, 6 and 7 of
        ' OPMODE_4. The exercise period row further down does the same with positions 0 and 1 of
        ' OPMODE_3.
        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_GensetdefaultDisp"), "", "1", 0, 200, i, getNthBit(OPMODE_4, 6, 7))
        i += 1

        ' Time settings take their unit from a language key (here the seconds text), so the unit
        ' follows the chosen language. Units such as "V", "%" or "Hz" are passed as fixed text.
        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_HOLDOFF"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 0, 200, i, HOLDOFF)
        i += 1

        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_HORN_TIM"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 0, 200, i, HORN_TIM)
        i += 1

        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_IntermittentAlmRly"), "", "1", 0, 200, i, getNthBit(OPMODE_1, 7))
        i += 1

        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_ChargeAltShutdown"), "", "1", 0, 200, i, getNthBit(OPMODE_1, 2))
        i += 1

        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_EmergencyBackupMode"), "", "1", 0, 200, i, getNthBit(OPMODE_1, 5))
        i += 1

        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_ExerStartDay"), "", "1", 0, 200, i, ExerStartDay)
        i += 1

        ' ExerDuration is the only row on this page with the "x10" scale text, paired with the
        ' minutes unit text.
        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_ExerDuration"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_min"), "x10", 0, 200, i, ExerDuration)
        i += 1

        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_ExerciseOffOnLoad"), "", "1", 0, 200, i, getNthBit(OPMODE_2, 1))
        i += 1

        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_ExercisePeriod"), "", "1", 0, 200, i, getNthBit(OPMODE_3, 0, 1))
        i += 1

        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_DelayedSimulateMains"), "", "1", 0, 200, i, getNthBit(OPMODE_4, 0))
        i += 1

        '***************************** MODEM AND SMS PROGRAMS ************************************************************************************************

        createTabControl("modem0", LangugaeManagment.LangBufferHash("Prm_ModemEnable"), "", "1", 0, 200, i, getNthBit(OPMODE_2, 0))
        i += 1

        ' This row and its neighbours with the prefix "modem0" keep tab index 0 and the same
        ' counter, so they sit directly after the exercise rows, at rows 14 to 17.
        createTabControl("modem0", LangugaeManagment.LangBufferHash("Prm_SMSEnable"), "", "1", 0, 200, i, getNthBit(OPMODE_2, 6))
        i += 1

        createTabControl("modem0", LangugaeManagment.LangBufferHash("Prm_GPRSCallEnable"), "", "1", 0, 200, i, getNthBit(OPMODE_2, 7))
        i += 1

        createTabControl("modem0", LangugaeManagment.LangBufferHash("Prm_MOD_ADDRESS"), "", "1", 0, 200, i, MOD_ADDRESS)
        i += 1

        ' The prefix returns to "pgm0" here, and the counter simply continues at row 18.
        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_OilPressinPSI"), "", "1", 0, 200, i, getNthBit(OPMODE_4, 4))
        i += 1

        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_TemperatureinF"), "", "1", 0, 200, i, getNthBit(OPMODE_4, 5))
        i += 1

        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_MAX_RUNTIM"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_hour"), "1", 0, 200, i, MAX_RUNTIM)
        i += 1

        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_CLK_ADJ"), "", "1", 0, 200, i, CLK_ADJ)
        i += 1

        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_VOLT_HYST"), "V", "1", 0, 200, i, VOLT_HYST)
        i += 1

        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_RPMfromfrequency"), "", "1", 0, 200, i, getNthBit(OPMODE_2, 5))
        i += 1

        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_crank_teeth_count"), "", "1", 0, 200, i, crank_teeth_count)
        i += 1

        ' The x position changes from 200 to 453 but i is not reset. This second column therefore
        ' carries on from row 25 (this row) up to EngineControlonly at row 33.
        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_SMSonMainsChange"), "", "1", 0, 453, i, getNthBit(OPMODE_4, 1))
        i += 1

        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_fuel_pump_low_lim"), "%", "1", 0, 453, i, fuel_pump_low_lim)
        i += 1

        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_fuel_pump_high_lim"), "%", "1", 0, 453, i, fuel_pump_high_lim)
        i += 1

        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_OilTempSndFault"), "", "1", 0, 453, i, OilTempSndFault)
        i += 1

        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_TempSndFault"), "", "1", 0, 453, i, TempSndFault)
        i += 1

        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_FuelLevSndFault"), "", "1", 0, 453, i, FuelLevSndFault)
        i += 1

        ' FUEL_TIM_OR_OPMODE_5 is read position by position like the OPMODE words: positions 5 and
        ' 4 on this page, and 1 and 0 on the engine page.
        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_SecondaryVoltFreq"), "", "1", 0, 453, i, getNthBit(FUEL_TIM_OR_OPMODE_5, 5))
        i += 1

        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_single_phase_enable"), "", "1", 0, 453, i, single_phase_enable)
        i += 1

        ' No increment follows this last row, which has no effect because the next section sets i
        ' back to 0.
        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_EngineControlonly"), "", "1", 0, 453, i, getNthBit(FUEL_TIM_OR_OPMODE_5, 4))


        '***************************** TAB 2 **************************************
        i = 0

        ' Tab index 1 restarts at row 0. The ratio, overcurrent and excess-power rows pass the
        ' Value member of their fields rather than the field itself, as do SC_OVERCURR and PASS
        ' later on.
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_CurrentTransfRatio"), "A", "1", 1, 200, i, RATIO.Value)
        i += 1

        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_OvercurrentLimit"), "A", "1", 1, 200, i, OVERCURR.Value)

        i += 1

        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_ExcessPowerLimit"), "KW", "1", 1, 200, i, EXC_POWER.Value)
        i += 1

        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_OVL_TIMOUT"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 1, 200, i, OVL_TIMOUT)
        i += 1

        ' Mains and generator voltage limits pair the "V" unit with the scale text "x2", whereas
        ' the frequency rows use "1".
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_MAINS_LOW"), "V", "x2", 1, 200, i, MAINS_LOW)

        i += 1

        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_MAINS_HIGH"), "V", "x2", 1, 200, i, MAINS_HIGH)
        i += 1

        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_Mains_Freq_Low"), "Hz", "1", 1, 200, i, Mains_Freq_Low)
        i += 1
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_Mains_Freq_High"), "Hz", "1", 1, 200, i, Mains_Freq_High)
        i += 1

        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_GEN_LOW"), "V", "x2", 1, 200, i, GEN_LOW)

        i += 1

        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_GEN_LOW_Warning"), "V", "x2", 1, 200, i, GEN_LOW_Warning)
        i += 1

        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_GEN_HIGH_Warning"), "V", "x2", 1, 200, i, GEN_HIGH_Warning)

        i += 1

        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_GEN_HIGH"), "V", "x2", 1, 200, i, GEN_HIGH)
        i += 1

        ' The three battery thresholds use "x0.2" as their scale text.
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_BAT_LOW"), "V", "x0.2", 1, 200, i, BAT_LOW)
        i += 1

        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_BAT_WARN"), "V", "x0.2", 1, 200, i, BAT_WARN)
        i += 1

        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_BAT_STOP"), "V", "x0.2", 1, 200, i, BAT_STOP)
        i += 1

        ' LINE_TIM pairs the minutes text with "x0.5", which is the same pairing COOL_TIM uses on
        ' the engine page.
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_LINE_TIM"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_min"), "x0.5", 1, 200, i, LINE_TIM)

        i += 1

        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_GC_TIM"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 1, 200, i, GC_TIM)
        i += 1

        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_MC_TIM"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 1, 200, i, MC_TIM)
        i += 1

        ' Positions 2 and 3 of OPMODE_4 are shown on this page. Positions 0, 1 and 4 to 7 of the
        ' same word appear on the first page.
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_MainsPhaseOrderEnable"), "", "1", 1, 200, i, getNthBit(OPMODE_4, 2))
        i += 1


        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_shed_low"), "KW", "1", 1, 200, i, shed_low)
        i += 1

        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_shed_high"), "KW", "1", 1, 200, i, shed_high)
        i += 1

        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_GensetPhaseOrderLoaddump"), "", "1", 1, 200, i, getNthBit(OPMODE_4, 3))
        i += 1

        'secondary generator
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_2ndOvercurrentLimit"), "A", "x1", 1, 200, i, SC_OVERCURR.Value)
        i += 1

        ' The secondary rows follow SC_OVERCURR (row 22) from row 23 on and reuse the primary
        ' rows' units and scale texts.
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_sec_mains_low"), "V", "x2", 1, 200, i, sec_mains_low)
        i += 1

        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_sec_mains_high"), "V", "x2", 1, 200, i, sec_mains_high)
        i += 1

        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_sec_main_low_freq"), "Hz", "1", 1, 200, i, sec_main_low_freq)
        i += 1

        ' From this row on, the x position is 453. Because i is not reset, the second column
        ' starts at row 26 here, one row lower than on the first page.
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_sec_main_high_freq"), "Hz", "1", 1, 453, i, sec_main_high_freq)
        i += 1

        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_sec_genset_low_volt_shut"), "V", "x2", 1, 453, i, sec_genset_low_volt_shut)
        i += 1

        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_sec_gen_low_volt_warn"), "V", "x2", 1, 453, i, sec_gen_low_volt_warn)
        i += 1

        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_sec_gen_high_volt_warn"), "V", "x2", 1, 453, i, sec_gen_high_volt_warn)
        i += 1

        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_sec_genset_high_volt_shut"), "V", "x2", 1, 453, i, sec_genset_high_volt_shut)

        '***************************** TAB 3 **************************************
        i = 0

        ' Tab index 2 restarts at row 0. It runs to row 43, or to row 47 when the J1939 block
        ' below is added.
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_FR_L_STOP"), "Hz", "1", 2, 200, i, FR_L_STOP)

        i += 1

        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_FR_L_WARN"), "Hz", "1", 2, 200, i, FR_L_WARN)

        i += 1

        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_FR_H_WARN"), "Hz", "1", 2, 200, i, FR_H_WARN)

        i += 1

        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_FR_H_STOP"), "Hz", "1", 2, 200, i, FR_H_STOP)

        i += 1

        ' The oil pressure thresholds pair the "bar" unit with the scale text "x0.1", the same
        ' pairing the oil table rows use on the sensor page.
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_OIL_WARN"), "bar", "x0.1", 2, 200, i, OIL_WARN)

        i += 1

        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_OIL_STOP"), "bar", "x0.1", 2, 200, i, OIL_STOP)

        i += 1

        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_TEMP_WARN"), "°C", "1", 2, 200, i, TEMP_WARN)

        i += 1

        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_TEMP_STOP"), "°C", "1", 2, 200, i, TEMP_STOP)

        i += 1

        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_OIL_SENSOR"), "", "1", 2, 200, i, OIL_SENSOR)

        i += 1

        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_TEMP_SENSOR"), "", "1", 2, 200, i, TEMP_SENSOR)

        i += 1

        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_HEAT_TEMP"), "°C", "1", 2, 200, i, HEAT_TEMP)

        i += 1

        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_engine_start_delay"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, i, engine_start_delay)

        i += 1

        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_PREH_TIM"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, i, PREH_TIM)

        i += 1

        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_START_TIM"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, i, START_TIM)

        i += 1

        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_ST_WT_TIM"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, i, ST_WT_TIM)

        i += 1

        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_HEAT_TIM"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, i, HEAT_TIM)

        i += 1

        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_ COOL_TIM"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_min"), "x0.5", 2, 200, i, COOL_TIM)

        i += 1

        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_STOP_TIM"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, i, STOP_TIM)

        i += 1

        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_STARTS"), "", "1", 2, 200, i, STARTS)

        i += 1

        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_choke_timer"), "", "1", 2, 200, i, choke_timer)

        i += 1

        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_EngineHeatingMethod"), "", "1", 2, 200, i, getNthBit(OPMODE_1, 0))

        i += 1

        ' SERV_HOURS is the only row that has "x50" as its scale text.
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_SERV_HOURS"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_hour"), "x50", 2, 200, i, SERV_HOURS)

        i += 1

        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_SERV_PER"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_month"), "1", 2, 200, i, SERV_PER)

        i += 1

        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_IDLE_TIM"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, i, IDLE_TIM)

        i += 1

        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_GAS_TIM"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, i, GAS_TIM)

        i += 1

        ' The column at x 459 begins at row 25 with the three fuel rows. From PASS at row 28
        ' onward, the rows move to x 456.
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_low_fuel_warning"), "%", "1", 2, 459, i, low_fuel_warning)

        i += 1

        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_low_fuel_shutdown"), "%", "1", 2, 459, i, low_fuel_shutdown)

        i += 1

        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_fuel_consumption"), "%", "1", 2, 459, i, fuel_consumption)

        i += 1

        ' PASS passes its Value member, as the current and power rows on the previous page do.
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_FuelLevelSenderOhms"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_ohm"), "1", 2, 456, i, PASS.Value)

        i += 1

        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_crank_cut_freq"), "Hz", "x0.1", 2, 456, i, crank_cut_freq)

        i += 1

        ' Positions 1 and 0 of FUEL_TIM_OR_OPMODE_5 feed the two crank-stop rows.
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_CrankStopwithOilPr"), "", "1", 2, 456, i, getNthBit(FUEL_TIM_OR_OPMODE_5, 1))

        i += 1

        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_CrankStopwithCharge"), "", "1", 2, 456, i, getNthBit(FUEL_TIM_OR_OPMODE_5, 0))

        i += 1

        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_Low_Rpm_Shutdown"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_rpm"), "1", 2, 456, i, Low_Rpm_Shutdown)

        i += 1

        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_Low_Rpm_Warning"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_rpm"), "1", 2, 456, i, Low_Rpm_Warning)

        i += 1

        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_High_Rpm_Warning"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_rpm"), "1", 2, 456, i, High_Rpm_Warning)

        i += 1

        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_High_Rpm_Shutdown"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_rpm"), "1", 2, 456, i, High_Rpm_Shutdown)

        i += 1

        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_sec_genset_low_freq_shut"), "Hz", "1", 2, 456, i, sec_genset_low_freq_shut)

        i += 1

        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_sec_genset_low_freq_warn"), "Hz", "1", 2, 456, i, sec_genset_low_freq_warn)

        i += 1

        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_sec_genset_high_freq_warn"), "Hz", "1", 2, 456, i, sec_genset_high_freq_warn)

        i += 1

        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_sec_genset_high_freq_shut"), "Hz", "1", 2, 456, i, sec_genset_high_freq_shut)

        '***************************** SECONDARY LOW AND HIGH WARNING AND SHUTDOWN RPM *************************************************************************
        i += 1
        ' The secondary speed rows take rows 40 to 43. Here the increment sits before each call
        ' instead of after it.
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_SC_RPM_LOW_SHUT"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_rpm"), "1", 2, 456, i, SC_RPM_LOW_SHUT)

        i += 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_SC_RPM_lOW_WARN"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_rpm"), "1", 2, 456, i, SC_RPM_lOW_WARN)

        i += 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_SC_RPM_HIGH_WARN"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_rpm"), "1", 2, 456, i, SC_RPM_HIGH_WARN)

        i += 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_SC_RPM_HIGH_SHUT"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_rpm"), "1", 2, 456, i, SC_RPM_HIGH_SHUT)


        '***************************** J1939 ************************************************************************************************
        If OSChooseDevice = "547" Or OSChooseDevice = "GPK-540" Or OSChooseDevice = "GPK-510" Or OSChooseDevice = "GPK-500" Then
            ' These four rows are added only when OSChooseDevice exactly equals one of the four
            ' listed strings; otherwise the page ends at row 43. Each step adds 1 before its call,
            ' so the rows land on rows 44 to 47.
            i = i + 1
            createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_J1939Enable"), "", "1", 2, 456, i, getNthBit(OPMODE_3, 2))

            i = i + 1
            createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_J1939EngineType"), "", "1", 2, 456, i, CANSEL)

            i = i + 1
            createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_J1939SpeedAdjust"), "%", "1", 2, 456, i, MTR_SPEED)

            i = i + 1
            createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_VOLVOSpeedToggle"), "", "1", 2, 456, i, getNthBit(OPMODE_3, 7))
        End If

        '***************************** TAB 4 **************************************
        l = New Label

        ' Heading for the schedule page, placed at x 180 and y 10 before any workout row is added.
        With l
            .AutoSize = True
            .Visible = True
            .Top = 10
            .Left = 180
            .BringToFront()
            .Text = LangugaeManagment.LangBufferHash("strGenWeeklySchedule")
        End With

        ' Added directly to page index 3, which is the same page the workout rows address with tab
        ' index 3.
        TabControl1.TabPages.Item(3).Controls.Add(l)

        i = 0

        ' Seven entries on rows 0 to 6. For each j, the LowByte of WORKOUT(j) goes at x 50 with
        ' the on caption, and the HighByte goes at x 275 with the off caption on the same row.
        ' Captions are prefixed by j+1, so j = 0 gives "1 " followed by the text, and j itself is
        ' passed as the last argument.
        For j = 0 To 6
            createTabControlWorkout("work", (j + 1) & " " & LangugaeManagment.LangBufferHash("strGenOn"), 3, 50, i, WORKOUT(j).LowByte, j)
            createTabControlWorkout("work", (j + 1) & " " & LangugaeManagment.LangBufferHash("strGenOff"), 3, 275, i, WORKOUT(j).HighByte, j)
            i += 1
        Next

        ' The ohm unit text is fetched once and shared by all twelve resistance rows on the sensor
        ' page.
        Dim UM_OHM As String = LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_ohms")

        '***************************** TAB 5 **************************************

        'OIL PRESSURE

        i = 131

        ' Each table entry is a pair of calls on the same i: its resistance at one x position and
        ' its value beside it. The counter starts at 131 here, so the oil entries use rows 131 to
        ' 136.
        createTabControlSensor("OIL_TBL_", LangugaeManagment.LangBufferHash("strOilPress"), LangugaeManagment.LangBufferHash("lblResValue"), "0", UM_OHM, 4, 110, i, OIL_TBL(0).Resistor)
        ' Only the first pair carries captions, namely the table title and the two column labels.
        ' The later pairs pass empty strings, so only the numbers repeat.
        createTabControlSensor("OIL_TBL_1", "", LangugaeManagment.LangBufferHash("lblOilPress"), "0", "bar", 4, 200, i, OIL_TBL(0).Value / 10)
        i += 1

        createTabControlSensor("OIL_TBL_", "", "", "0", UM_OHM, 4, 110, i, OIL_TBL(1).Resistor)
        ' Oil entries 1 to 5 pass the raw Value together with the scale text "x0.1" and the "bar"
        ' unit.
        createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 4, 200, i, OIL_TBL(1).Value)
        i += 1

        createTabControlSensor("OIL_TBL_", "", "", "0", UM_OHM, 4, 110, i, OIL_TBL(2).Resistor)
        createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 4, 200, i, OIL_TBL(2).Value)
        i += 1

        createTabControlSensor("OIL_TBL_", "", "", "0", UM_OHM, 4, 110, i, OIL_TBL(3).Resistor)
        createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 4, 200, i, OIL_TBL(3).Value)
        i += 1

        createTabControlSensor("OIL_TBL_", "", "", "0", UM_OHM, 4, 110, i, OIL_TBL(4).Resistor)
        createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 4, 200, i, OIL_TBL(4).Value)
        i += 1

        createTabControlSensor("OIL_TBL_", "", "", "0", UM_OHM, 4, 110, i, OIL_TBL(5).Resistor)
        createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 4, 200, i, OIL_TBL(5).Value)
        i += 1

        '**************************** TEMPERATURE 

        createTabControlSensor("TEMP_TBL_", LangugaeManagment.LangBufferHash("strCoolantTemp"), LangugaeManagment.LangBufferHash("lblResValue"), "0", UM_OHM, 4, 400, i, TEMP_TBL(0).Resistor)
        ' Temperature pairs sit at x 400 and 490. Because i is not reset after the oil table, they
        ' take rows 137 to 142.
        createTabControlSensor("TEMP_TBL_2", "", LangugaeManagment.LangBufferHash("lblCoolantTemp"), "0", "°C", 4, 490, i, TEMP_TBL(0).Value)
        i += 1

        createTabControlSensor("TEMP_TBL_", "", "", "0", UM_OHM, 4, 400, i, TEMP_TBL(1).Resistor)
        createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 4, 490, i, TEMP_TBL(1).Value)
        i += 1

        createTabControlSensor("TEMP_TBL_", "", "", "0", UM_OHM, 4, 400, i, TEMP_TBL(2).Resistor)
        createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 4, 490, i, TEMP_TBL(2).Value)
        i += 1

        createTabControlSensor("TEMP_TBL_", "", "", "0", UM_OHM, 4, 400, i, TEMP_TBL(3).Resistor)
        createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 4, 490, i, TEMP_TBL(3).Value)
        i += 1

        createTabControlSensor("TEMP_TBL_", "", "", "0", UM_OHM, 4, 400, i, TEMP_TBL(4).Resistor)
        createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 4, 490, i, TEMP_TBL(4).Value)
        i += 1

        createTabControlSensor("TEMP_TBL_", "", "", "0", UM_OHM, 4, 400, i, TEMP_TBL(5).Resistor)
        createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 4, 490, i, TEMP_TBL(5).Value)
        i += 1

        ' Two boxes of 290 by 180 are added to page index 4 at x 30 and x 330. The first spans
        ' from 30 to 320, which covers the oil columns at 110 and 200. The second spans from 330
        ' to 620, which covers the temperature columns at 400 and 490.
        G = New GroupBox
        G.Top = 0
        G.Left = 30
        G.Width = 290
        G.Height = 180
        G.SendToBack()
        TabControl1.TabPages(4).Controls.Add(G)

        G = New GroupBox
        G.Top = 0
        G.Left = 330
        G.Width = 290
        G.Height = 180
        G.SendToBack()
        TabControl1.TabPages(4).Controls.Add(G)


        '***************************** TAB 6 **************************************

        Dim arrParamIndef_1() As String = Split(LangugaeManagment.LangBufferHash("strParamIndef"), ",")
        ' The first string supplies the column headings for this page. The second supplies the
        ' descriptions that the input rows below pick by index.
        Dim arrParamIndefDesc() As String = Split(LangugaeManagment.LangBufferHash("strParamIndefDesc547"), ",")

        ' Seven x positions, one per heading; part j of the split heading string is placed at
        ' xPosParamIndef(j).
        Dim xPosParamIndef(6) As Integer
        xPosParamIndef(0) = 110
        xPosParamIndef(1) = 240
        xPosParamIndef(2) = 340
        xPosParamIndef(3) = 460
        xPosParamIndef(4) = 540
        xPosParamIndef(5) = 600
        xPosParamIndef(6) = 675

        ' The heading string must split into at most seven comma-separated parts, because a part
        ' at j = 7 or beyond would index past the end of xPosParamIndef and throw.
        For j = LBound(arrParamIndef_1) To UBound(arrParamIndef_1)
            l = New Label
            With l
                .AutoSize = True
                .Visible = True
                .Top = 15
                .BringToFront()
                .Text = arrParamIndef_1(j)
                .Left = xPosParamIndef(j)
            End With
            TabControl1.TabPages.Item(5).Controls.Add(l)
        Next


        ' The input rows run from row 1 to row 7 at x 70 on page index 5.
        i = 1

        ' Each input row uses INDEF_547(k) twice: as a value, and as the index of its description
        ' in arrParamIndefDesc, so the value must lie within the split parts. With descriptions
        ' "a,b,c", INDEF_547(0) = 2 passes "c", and a value of 3 or more throws. INDEF(k) is
        ' passed as the last argument.
        createTabControlInDef("INDEF", LangugaeManagment.LangBufferHash("Prm_input_description_array_547_0"), 5, 70, i, INDEF_547(0), arrParamIndefDesc(INDEF_547(0)), INDEF(0))
        i += 1

        createTabControlInDef("INDEF", LangugaeManagment.LangBufferHash("Prm_input_description_array_547_1"), 5, 70, i, INDEF_547(1), arrParamIndefDesc(INDEF_547(1)), INDEF(1))
        i += 1

        createTabControlInDef("INDEF", LangugaeManagment.LangBufferHash("Prm_input_description_array_547_2"), 5, 70, i, INDEF_547(2), arrParamIndefDesc(INDEF_547(2)), INDEF(2))
        i += 1

        createTabControlInDef("INDEF", LangugaeManagment.LangBufferHash("Prm_input_description_array_547_3"), 5, 70, i, INDEF_547(3), arrParamIndefDesc(INDEF_547(3)), INDEF(3))
        i += 1

        createTabControlInDef("INDEF", LangugaeManagment.LangBufferHash("Prm_input_description_array_547_4"), 5, 70, i, INDEF_547(4), arrParamIndefDesc(INDEF_547(4)), INDEF(4))
        i += 1

        createTabControlInDef("INDEF", LangugaeManagment.LangBufferHash("Prm_input_description_array_547_5"), 5, 70, i, INDEF_547(5), arrParamIndefDesc(INDEF_547(5)), INDEF(5))
        i += 1

        createTabControlInDef("INDEF", LangugaeManagment.LangBufferHash("Prm_input_description_array_547_6"), 5, 70, i, INDEF_547(6), arrParamIndefDesc(INDEF_547(6)), INDEF(6))
        i += 1

        '***************************** RELAY DEFINITIONS ************************************************************************************************
        Dim arrRD() As String = Split(LangugaeManagment.LangBufferHash("strParamRelayDef"), ",")

        ' There are three heading positions, 110, 360 and 610, so strParamRelayDef must split into
        ' no more than three parts.
        Dim xPosRelDef(2) As Integer
        xPosRelDef(0) = 110
        xPosRelDef(1) = 360
        xPosRelDef(2) = 610

        For j = LBound(arrRD) To UBound(arrRD)
            l = New Label
            With l
                .AutoSize = True
                .Visible = True
                ' Relay headings sit at y 250, lower on the page than the input headings at y 15.
                .Top = 250
                .BringToFront()
                .Text = arrRD(j)
                .Left = xPosRelDef(j)
            End With
            TabControl1.TabPages.Item(5).Controls.Add(l)
        Next

        ' After the seven input rows, i is 8. Adding 3 starts the relay block at row 11.
        i = i + 3

        createTabControlRelDef("RELDEF1", LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_0"), 5, 70, i, RELAY_CNF(0))
        i += 1

        createTabControlRelDef("RELDEF2", LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_1"), 5, 70, i, RELAY_CNF(1))
        ' Stepping back by 1 returns i to 11. The second column at x 325 therefore starts level
        ' with the first, which holds only RELAY_CNF(0) and RELAY_CNF(1) on rows 11 and 12.
        i += -1

        createTabControlRelDef("RELDEF3", LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_2"), 5, 325, i, RELAY_CNF(2))
        i += 1

        createTabControlRelDef("RELDEF4", LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_3"), 5, 325, i, RELAY_CNF(3))
        i += 1

        createTabControlRelDef("RELDEF5", LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_4"), 5, 325, i, RELAY_CNF(4))
        i += 1

        createTabControlRelDef("RELDEF6", LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_5"), 5, 325, i, RELAY_CNF(5))
        i += 1

        createTabControlRelDef("RELDEF7", LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_6"), 5, 325, i, RELAY_CNF(6))
        i += 1

        createTabControlRelDef("RELDEF8", LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_7"), 5, 325, i, RELAY_CNF(7))
        i += 1

        createTabControlRelDef("RELDEF9", LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_8"), 5, 325, i, RELAY_CNF(8))
        i += 1

        createTabControlRelDef("RELDEF10", LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_9"), 5, 325, i, RELAY_CNF(9))
        ' RELAY_CNF(2) to RELAY_CNF(9) filled rows 11 to 18. Subtracting 7 from 18 gives 11 again,
        ' so the third column at x 580 also starts level.
        i += -7

        createTabControlRelDef("RELDEF11", LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_10"), 5, 580, i, RELAY_CNF(10))
        i += 1

        createTabControlRelDef("RELDEF12", LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_11"), 5, 580, i, RELAY_CNF(11))
        i += 1

        createTabControlRelDef("RELDEF13", LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_12"), 5, 580, i, RELAY_CNF(12))
        i += 1

        createTabControlRelDef("RELDEF14", LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_13"), 5, 580, i, RELAY_CNF(13))
        i += 1

        createTabControlRelDef("RELDEF15", LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_14"), 5, 580, i, RELAY_CNF(14))

        i += 1

        createTabControlRelDef("RELDEF16", LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_15"), 5, 580, i, RELAY_CNF(15))
        i += 1

        createTabControlRelDef("RELDEF17", LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_16"), 5, 580, i, RELAY_CNF(16))
        i += 1

        ' The last entry, RELAY_CNF(17), lands on row 18, level with RELAY_CNF(9) in the middle
        ' column.
        createTabControlRelDef("RELDEF18", LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_17"), 5, 580, i, RELAY_CNF(17))

        '***************************** PARAMETERS WHICH ARE NOT IN THE BOARD ************************************************************************************************
        createTabControl("pgm", programsOnlyPC(0),
                         "",
                         programTypesOnlyPC(0),
                         6,
                         200,
                         1,
                         HOURS_RUN)

        ' On page index 6 the rows are given as the literal numbers 1 to 8 instead of through i.
        ' The caption and the scale text come from programsOnlyPC(k) and programTypesOnlyPC(k)
        ' with the same k, so both arrays need at least eight entries.
        createTabControl("pgm", programsOnlyPC(1),
                        "",
                        programTypesOnlyPC(1),
                        6,
                        200,
                        2,
                        TELNO1, 21, 16)

        ' The telephone rows add two more arguments after the value, 21 and 16, while HOURS_RUN
        ' passes none.
        createTabControl("pgm", programsOnlyPC(2),
                        "",
                        programTypesOnlyPC(2),
                        6,
                        200,
                        3,
                        TELNO2, 21, 16)

        createTabControl("pgm", programsOnlyPC(3),
                        "",
                        programTypesOnlyPC(3),
                        6,
                        200,
                        4,
                        TELNO3, 21, 16)
        createTabControl("pgm", programsOnlyPC(4),
                       "",
                       programTypesOnlyPC(4),
                       6,
                       200,
                       5,
                       TELNO4, 21, 16)

        createTabControl("pgm", programsOnlyPC(5),
                       "",
                       programTypesOnlyPC(5),
                       6,
                       200,
                       6,
                       TELNO5, 21, 16)

        createTabControl("pgm", programsOnlyPC(6),
                       "",
                       programTypesOnlyPC(6),
                       6,
                       200,
                       7,
                       TELNO6, 21, 16)

        ' SIID passes 21 and 21 in the places where the telephone rows pass 21 and 16.
        createTabControl("pgm", programsOnlyPC(7),
                       "",
                       programTypesOnlyPC(7),
                       6,
                       200,
                       8,
                       SIID, 21, 21)

    End Sub

End Class
