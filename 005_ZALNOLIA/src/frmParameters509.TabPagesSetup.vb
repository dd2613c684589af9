' Builds the parameter editor on the form's seven tab pages at run time, using the values that
' getParameters loads into the form's fields. initComponents first runs clearTabPage on every
' page, then calls getParameters, and only then creates controls, because each create call
' receives a field's current value. Pages 0 to 2 get one row per setting through createTabControl
' and createTabControlNumeric. Page 3 gets the schedule entries, page 4 the four sensor tables
' inside a grid of group boxes, page 5 the input and relay definitions under their header labels,
' and page 6 a fixed set of eight rows. A shared counter, num, places the controls within each
' page; it is reset, jumped ahead or rewound where a page or column starts.
Partial Public Class frmParameters509
    Inherits Form

    ''' <summary>
    ''' Every dynamic control is built in code on each run, so the method can be called again to
    ''' rebuild the form from fresh values. Keep the steps in this order: clearTabPage runs on every
    ''' page before anything is added, and getParameters runs before the create calls because each
    ''' call reads its field's value at that moment.
    ''' </summary>
    Private Sub initComponents()

        'I decided to add the components here
        'In this way they remain "protected" from 
        'the VS designer

        'To reload all the controls everytime
        clearTabPage(TabControl1.TabPages(0))
        ' Pages are addressed by fixed index 0 to 6 throughout this method, so the TabControl must
        ' have at least seven pages. If a page is missing, the TabPages indexer throws
        ' ArgumentOutOfRangeException here, before any control is built.
        clearTabPage(TabControl1.TabPages(1))
        clearTabPage(TabControl1.TabPages(2))
        clearTabPage(TabControl1.TabPages(3))
        clearTabPage(TabControl1.TabPages(4))
        clearTabPage(TabControl1.TabPages(5))
        clearTabPage(TabControl1.TabPages(6))

        'Get the parameters from th device
        getParameters()

        ' num is the position given to each create call. Within one page it rises by one per row,
        ' and it is set back to 0 when the next page starts, so each page numbers its own rows
        ' from 0.
        Dim num As Integer = 0
        'pgm parameters
        createTabControl("pgm0", LangBufferHash("Prm_lcd_contrast"), "", "1", 0, 200, num, lcd_contrast, 0, 0)
        num = num + 1
        createTabControl("pgm0", LangBufferHash("Prm_secondaryLang"), "", "1", 0, 200, num, secondaryLang, 0, 0)
        num = num + 1
        ' Single flags are taken out of the packed OPMODE bytes with getNthBit. This row reads bit
        ' 4 of OPMODE_1.
        createTabControlNumeric("pgm0", LangBufferHash("Prm_Line2lineVoltages"), "", "1", 0, 200, num, getNthBit(OPMODE_1, 4, 0), 0, 0)
        num = num + 1
        ' This call and the exercise-period row are the only getNthBit calls with a non-zero third
        ' argument, and both go through createTabControl. Every getNthBit call with 0 as the third
        ' argument goes through createTabControlNumeric instead.
        createTabControl("pgm0", LangBufferHash("Prm_GensetdefaultDisp"), "", "1", 0, 200, num, getNthBit(OPMODE_4, 6, 7), 0, 0)
        num = num + 1
        createTabControl("pgm0", LangBufferHash("Prm_HOLDOFF"), LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 0, 200, num, HOLDOFF, 0, 0)
        num = num + 1
        createTabControl("pgm0", LangBufferHash("Prm_HORN_TIM"), LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 0, 200, num, HORN_TIM, 0, 0)
        num = num + 1
        createTabControlNumeric("pgm0", LangBufferHash("Prm_IntermittentAlmRly"), "", "1", 0, 200, num, getNthBit(OPMODE_1, 7, 0), 0, 0)
        num = num + 1
        createTabControlNumeric("pgm0", LangBufferHash("Prm_ChargeAltShutdown"), "", "1", 0, 200, num, getNthBit(OPMODE_1, 2, 0), 0, 0)
        num = num + 1
        createTabControlNumeric("pgm0", LangBufferHash("Prm_EmergencyBackupMode"), "", "1", 0, 200, num, getNthBit(OPMODE_1, 5, 0), 0, 0)
        num = num + 1
        createTabControl("pgm0", LangBufferHash("Prm_ExerStartDay"), "", "1", 0, 200, num, ExerStartDay, 0, 0)
        num = num + 1
        ' ExerDuration is passed exactly as stored. Only the text "x10" travels with it; no
        ' scaling happens in this method.
        createTabControl("pgm0", LangBufferHash("Prm_ExerDuration"), LangBufferHash(" Prm_UnitOfMeasurment_min"), "x10", 0, 200, num, ExerDuration, 0, 0)
        num = num + 1
        createTabControlNumeric("pgm0", LangBufferHash("Prm_ExerciseOffOnLoad"), "", "1", 0, 200, num, getNthBit(OPMODE_2, 1, 0), 0, 0)
        num = num + 1
        createTabControl("pgm0", LangBufferHash("Prm_ExercisePeriod"), "", "1", 0, 200, num, getNthBit(OPMODE_3, 0, 1), 0, 0)
        num = num + 1
        createTabControlNumeric("pgm0", LangBufferHash("Prm_DelayedSimulateMains"), "", "1", 0, 200, num, getNthBit(OPMODE_4, 0, 0), 0, 0)
        num = num + 1

        '''''''''modem parameters
        createTabControlNumeric("modem0", LangBufferHash("Prm_ModemEnable"), "", "1", 0, 200, num, getNthBit(OPMODE_2, 0, 0), 0, 0)
        num = num + 1
        createTabControlNumeric("modem0", LangBufferHash("Prm_SMSEnable"), "", "1", 0, 200, num, getNthBit(OPMODE_2, 6, 0), 0, 0)
        num = num + 1
        createTabControl("modem0", LangBufferHash("Prm_MOD_ADDRESS"), "", "1", 0, 200, num, MOD_ADDRESS, 0, 0)
        num = num + 1

        'back to pgm parameters
        createTabControlNumeric("pgm0", LangBufferHash("Prm_OilPressinPSI"), "", "1", 0, 200, num, getNthBit(OPMODE_4, 4, 0), 0, 0)
        num = num + 1
        createTabControlNumeric("pgm0", LangBufferHash("Prm_TemperatureinF"), "", "1", 0, 200, num, getNthBit(OPMODE_4, 5, 0), 0, 0)
        num = num + 1


        createTabControl("pgm0", LangBufferHash("Prm_MAX_RUNTIM"), "", "1", 0, 200, num, MAX_RUNTIM, 0, 0)
        num = num + 1
        createTabControl("pgm0", LangBufferHash("Prm_CLK_ADJ"), "", "1", 0, 200, num, CLK_ADJ, 0, 0)
        num = num + 1
        createTabControl("pgm0", LangBufferHash("Prm_VOLT_HYST"), "V", "1", 0, 200, num, VOLT_HYST, 0, 0)
        num = num + 1
        createTabControlNumeric("pgm0", LangBufferHash("Prm_RPMfromfrequency"), "", "1", 0, 200, num, getNthBit(OPMODE_2, 5, 0), 0, 0)
        num = num + 1
        createTabControl("pgm0", LangBufferHash("Prm_crank_teeth_count"), "", "1", 0, 200, num, crank_teeth_count, 0, 0)
        num = num + 1
        createTabControlNumeric("pgm0", LangBufferHash("Prm_SMSonMainsChange"), "", "1", 0, 200, num, getNthBit(OPMODE_4, 1, 0), 0, 0)
        num = num + 1

        '0/12 parameters
        createTabControl("pgm0", LangBufferHash("Prm_fuel_pump_low_lim"), "%", "1", 0, 453, num, fuel_pump_low_lim, 0, 0)
        num = num + 1
        createTabControl("pgm0", LangBufferHash("Prm_fuel_pump_high_lim"), "%", "1", 0, 453, num, fuel_pump_high_lim, 0, 0)
        num = num + 1
        createTabControl("pgm0", LangBufferHash("Prm_OilPressSndFault"), "", "1", 0, 453, num, OilPressSndFault, 0, 0)
        num = num + 1
        createTabControl("pgm0", LangBufferHash("Prm_TempSndFault"), "", "1", 0, 453, num, TempSndFault, 0, 0)
        num = num + 1
        createTabControl("pgm0", LangBufferHash("Prm_FuelLevSndFault"), "", "1", 0, 453, num, FuelLevSndFault, 0, 0)
        num = num + 1
        createTabControl("pgm0", LangBufferHash("Prm_OilTempSndFault"), "", "1", 0, 453, num, OilTempSndFault, 0, 0)
        num = num + 1

        ' Bits 5 and 4 of FUEL_TIM_OR_OPMODE_5 feed the two flags here. Bits 1 and 0 of the same
        ' field feed the two crank-stop flags on page 2.
        createTabControlNumeric("pgm0", LangBufferHash("Prm_SecondaryVoltFreq"), "", "1", 0, 453, num, getNthBit(FUEL_TIM_OR_OPMODE_5, 5, 0), 0, 0)
        num = num + 1
        ' single_phase_enable is passed as its own field rather than as a bit pulled from an
        ' OPMODE byte, yet it goes through the numeric variant like the bit flags.
        createTabControlNumeric("pgm0", LangBufferHash("Prm_single_phase_enable"), "", "1", 0, 453, num, single_phase_enable, 0, 0)
        num = num + 1
        createTabControlNumeric("pgm0", LangBufferHash("Prm_EngineControlonly"), "", "1", 0, 453, num, getNthBit(FUEL_TIM_OR_OPMODE_5, 4, 0), 0, 0)
        num = num + 1

        ' This is the last page-0 row, at position 34, which gives 35 rows on page 0. There is no
        ' increment after it because num is set straight to 0 for page 1.
        createTabControlNumeric("pgm0", LangBufferHash("Prm_CTLocation"), "", "1", 0, 453, num, getNthBit(OPMODE_3, 6, 0), 0, 0)
        num = 0

        'pgm1 parameters
        createTabControl("pgm1", LangBufferHash("Prm_CurrentTransfRatio"), "A", "1", 1, 200, num, RATIO.Value, 0, 0)
        num = num + 1
        createTabControl("pgm1", LangBufferHash("Prm_OvercurrentLimit"), "A", "1", 1, 200, num, OVERCURR.Value, 0, 0)
        num = num + 1
        createTabControl("pgm1", LangBufferHash("Prm_ExcessPowerLimit"), "KW", "1", 1, 200, num, EXC_POWER.Value, 0, 0)
        num = num + 1
        createTabControl("pgm1", LangBufferHash("Prm_OVL_TIMOUT"), "sec", "1", 1, 200, num, OVL_TIMOUT, 0, 0)
        num = num + 1
        ' Voltage limits carry the scale text "x2" and battery limits carry "x0.2". These strings
        ' accompany the raw stored value, which is not converted anywhere in this method.
        createTabControl("pgm1", LangBufferHash("Prm_MAINS_LOW"), "V", "x2", 1, 200, num, MAINS_LOW, 0, 0)
        num = num + 1
        createTabControl("pgm1", LangBufferHash("Prm_MAINS_HIGH"), "V", "x2", 1, 200, num, MAINS_HIGH, 0, 0)
        num = num + 1
        createTabControl("pgm1", LangBufferHash("Prm_Mains_Freq_Low"), "Hz", "1", 1, 200, num, Mains_Freq_Low, 0, 0)
        num = num + 1
        createTabControl("pgm1", LangBufferHash("Prm_Mains_Freq_High"), "Hz", "1", 1, 200, num, Mains_Freq_High, 0, 0)
        num = num + 1
        createTabControl("pgm1", LangBufferHash("Prm_GEN_LOW"), "V", "x2", 1, 200, num, GEN_LOW, 0, 0)
        num = num + 1
        createTabControl("pgm1", LangBufferHash("Prm_GEN_LOW_Warning"), "V", "x2", 1, 200, num, GEN_LOW_Warning, 0, 0)
        num = num + 1
        createTabControl("pgm1", LangBufferHash("Prm_GEN_HIGH_Warning"), "V", "x2", 1, 200, num, GEN_HIGH_Warning, 0, 0)
        num = num + 1
        createTabControl("pgm1", LangBufferHash("Prm_GEN_HIGH"), "V", "x2", 1, 200, num, GEN_HIGH, 0, 0)
        num = num + 1
        createTabControl("pgm1", LangBufferHash("Prm_BAT_LOW"), "V", "x0.2", 1, 200, num, BAT_LOW, 0, 0)
        num = num + 1
        createTabControl("pgm1", LangBufferHash("Prm_BAT_WARN"), "V", "x0.2", 1, 200, num, BAT_WARN, 0, 0)
        num = num + 1
        createTabControl("pgm1", LangBufferHash("Prm_BAT_STOP"), "V", "x0.2", 1, 200, num, BAT_STOP, 0, 0)
        num = num + 1
        createTabControl("pgm1", LangBufferHash("Prm_LINE_TIM"), LangBufferHash("Prm_UnitOfMeasurment_min"), "x0.5", 1, 200, num, LINE_TIM, 0, 0)
        num = num + 1
        createTabControl("pgm1", LangBufferHash("Prm_GC_TIM"), LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 1, 200, num, GC_TIM, 0, 0)
        num = num + 1
        createTabControl("pgm1", LangBufferHash("Prm_MC_TIM"), LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 1, 200, num, MC_TIM, 0, 0)
        num = num + 1
        ' Bits 2 and 3 of OPMODE_4 appear on page 1. Bits 0, 1, 4 and 5 of the same byte, and its
        ' 6/7 call, appear on page 0, so a new OPMODE_4 flag must avoid all of these.
        createTabControlNumeric("pgm1", LangBufferHash("Prm_MainsPhaseOrderEnable"), "", "1", 1, 200, num, getNthBit(OPMODE_4, 2, 0), 0, 0)
        num = num + 1
        createTabControl("pgm1", LangBufferHash("Prm_Reverse_Power_Warning"), "KW", "1", 1, 200, num, Reverse_Power_Warning, 0, 0)
        num = num + 1
        createTabControl("pgm1", LangBufferHash("Prm_Reverse_Power_Loaddump"), "KW", "1", 1, 200, num, Reverse_Power_Loaddump, 0, 0)
        num = num + 1
        createTabControl("pgm1", LangBufferHash("Prm_shed_low"), "KW", "1", 1, 200, num, shed_low, 0, 0)
        num = num + 1
        createTabControl("pgm1", LangBufferHash("Prm_shed_high"), "KW", "1", 1, 200, num, shed_high, 0, 0)
        num = num + 1
        createTabControlNumeric("pgm1", LangBufferHash("Prm_GensetPhaseOrderLoaddump"), "", "1", 1, 200, num, getNthBit(OPMODE_4, 3, 0), 0, 0)
        num = num + 1


        createTabControl("pgm1", LangBufferHash("Prm_2ndOvercurrentLimit"), "A", "x1", 1, 200, num, SC_OVERCURR.Value, 0, 0)
        num = num + 1

        createTabControl("pgm1", LangBufferHash("Prm_sec_mains_low"), "V", "x2", 1, 453, num, sec_mains_low, 0, 0)
        num = num + 1
        createTabControl("pgm1", LangBufferHash("Prm_sec_mains_high"), "V", "x2", 1, 453, num, sec_mains_high, 0, 0)
        num = num + 1
        createTabControl("pgm1", LangBufferHash("Prm_sec_main_low_freq"), "Hz", "1", 1, 453, num, sec_main_low_freq, 0, 0)
        num = num + 1
        createTabControl("pgm1", LangBufferHash("Prm_sec_main_high_freq"), "Hz", "1", 1, 453, num, sec_main_high_freq, 0, 0)
        num = num + 1
        createTabControl("pgm1", LangBufferHash("Prm_sec_genset_low_volt_shut"), "V", "x2", 1, 453, num, sec_genset_low_volt_shut, 0, 0)
        num = num + 1
        createTabControl("pgm1", LangBufferHash("Prm_sec_gen_low_volt_warn"), "V", "x2", 1, 453, num, sec_gen_low_volt_warn, 0, 0)
        num = num + 1
        createTabControl("pgm1", LangBufferHash("Prm_sec_gen_high_volt_warn"), "V", "x2", 1, 453, num, sec_gen_high_volt_warn, 0, 0)
        num = num + 1
        createTabControl("pgm1", LangBufferHash("Prm_sec_genset_high_volt_shut"), "V", "x2", 1, 453, num, sec_genset_high_volt_shut, 0, 0)
        num = num + 1

        createTabControl("pgm1", LangBufferHash("Prm_VoltUnbalanceWarning"), "%", "1", 1, 453, num, voltUnbalancedWarning, 0, 0)
        num = num + 1
        ' This is the last page-1 row, at position 34, giving 35 rows on page 1 as well. As on
        ' page 0, num goes straight to 0 instead of past this position.
        createTabControl("pgm1", LangBufferHash("Prm_CurrUnbalanceWarning"), "%", "1", 1, 453, num, currUnbalancedWarning, 0, 0)
        num = 0

        'pgm2 parameters
        createTabControl("pgm2", LangBufferHash("Prm_FR_L_STOP"), "Hz", "1", 2, 200, num, FR_L_STOP, 0, 0)
        num = num + 1
        createTabControl("pgm2", LangBufferHash("Prm_FR_L_WARN"), "Hz", "1", 2, 200, num, FR_L_WARN, 0, 0)
        num = num + 1
        createTabControl("pgm2", LangBufferHash("Prm_FR_H_WARN"), "Hz", "1", 2, 200, num, FR_H_WARN, 0, 0)
        num = num + 1
        createTabControl("pgm2", LangBufferHash("Prm_FR_H_STOP"), "Hz", "1", 2, 200, num, FR_H_STOP, 0, 0)
        num = num + 1
        createTabControl("pgm2", LangBufferHash("Prm_OIL_WARN"), "bar", "x0.1", 2, 200, num, OIL_WARN, 0, 0)
        num = num + 1
        createTabControl("pgm2", LangBufferHash("Prm_OIL_STOP"), "bar", "x0.1", 2, 200, num, OIL_STOP, 0, 0)
        num = num + 1
        createTabControl("pgm2", LangBufferHash("Prm_TEMP_WARN"), "°C", "1", 2, 200, num, TEMP_WARN, 0, 0)
        num = num + 1
        createTabControl("pgm2", LangBufferHash("Prm_TEMP_STOP"), "°C", "1", 2, 200, num, TEMP_STOP, 0, 0)
        num = num + 1
        createTabControl("pgm2", LangBufferHash("Prm_OIL_SENSOR"), "", "1", 2, 200, num, OIL_SENSOR, 0, 0)
        num = num + 1
        createTabControl("pgm2", LangBufferHash("Prm_TEMP_SENSOR"), "", "1", 2, 200, num, TEMP_SENSOR, 0, 0)
        num = num + 1
        createTabControl("pgm2", LangBufferHash("Prm_HEAT_TEMP"), "°C", "1", 2, 200, num, HEAT_TEMP, 0, 0)
        num = num + 1
        createTabControl("pgm2", LangBufferHash("Prm_engine_start_delay"), LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, num, engine_start_delay, 0, 0)
        num = num + 1
        createTabControl("pgm2", LangBufferHash("Prm_PREH_TIM"), LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, num, PREH_TIM, 0, 0)
        num = num + 1
        createTabControl("pgm2", LangBufferHash("Prm_START_TIM"), LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, num, START_TIM, 0, 0)
        num = num + 1
        createTabControl("pgm2", LangBufferHash("Prm_ST_WT_TIM"), LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, num, ST_WT_TIM, 0, 0)
        num = num + 1
        createTabControl("pgm2", LangBufferHash("Prm_HEAT_TIM"), LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, num, HEAT_TIM, 0, 0)
        num = num + 1
        createTabControl("pgm2", LangBufferHash("Prm_ COOL_TIM"), LangBufferHash("Prm_UnitOfMeasurment_min"), "x0.5", 2, 200, num, COOL_TIM, 0, 0)
        num = num + 1
        createTabControl("pgm2", LangBufferHash("Prm_STOP_TIM"), LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, num, STOP_TIM, 0, 0)
        num = num + 1
        createTabControl("pgm2", LangBufferHash("Prm_STARTS"), "", "1", 2, 200, num, STARTS, 0, 0)
        num = num + 1
        createTabControl("pgm2", LangBufferHash("Prm_choke_timer"), "", "1", 2, 200, num, choke_timer, 0, 0)
        num = num + 1
        ' Bit 0 is the only OPMODE_1 bit placed on page 2. Bits 2, 4, 5 and 7 of OPMODE_1 are
        ' shown on page 0.
        createTabControlNumeric("pgm2", LangBufferHash("Prm_EngineHeatingMethod"), "", "1", 2, 200, num, getNthBit(OPMODE_1, 0, 0), 0, 0)
        num = num + 1
        createTabControl("pgm2", LangBufferHash("Prm_SERV_HOURS"), LangBufferHash("Prm_UnitOfMeasurment_hour"), "x50", 2, 200, num, SERV_HOURS, 0, 0)
        num = num + 1
        createTabControl("pgm2", LangBufferHash("Prm_SERV_PER"), LangBufferHash("Prm_UnitOfMeasurment_month"), "1", 2, 200, num, SERV_PER, 0, 0)
        num = num + 1

        createTabControl("pgm2", LangBufferHash("Prm_IDLE_TIM"), LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, num, IDLE_TIM, 0, 0)
        num = num + 1
        createTabControl("pgm2", LangBufferHash("Prm_GAS_TIM"), LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, num, GAS_TIM, 0, 0)
        num = num + 1


        'power12 params

        createTabControl("pgm2", LangBufferHash("Prm_low_fuel_warning"), "%", "1", 2, 458, num, low_fuel_warning, 0, 0)
        num = num + 1
        createTabControl("pgm2", LangBufferHash("Prm_low_fuel_shutdown"), "%", "1", 2, 458, num, low_fuel_shutdown, 0, 0)
        num = num + 1
        createTabControl("pgm2", LangBufferHash("Prm_fuel_consumption"), "%", "1", 2, 458, num, fuel_consumption, 0, 0)
        num = num + 1
        createTabControl("pgm2", LangBufferHash("Prm_crank_cut_freq"), "Hz", "x0.1", 2, 458, num, crank_cut_freq, 0, 0)
        num = num + 1
        createTabControlNumeric("pgm2", LangBufferHash("Prm_CrankStopwithOilPr"), "", "1", 2, 458, num, getNthBit(FUEL_TIM_OR_OPMODE_5, 1, 0), 0, 0)
        num = num + 1
        createTabControlNumeric("pgm2", LangBufferHash("Prm_CrankStopwithCharge"), "", "1", 2, 458, num, getNthBit(FUEL_TIM_OR_OPMODE_5, 0, 0), 0, 0)
        num = num + 1
        createTabControl("pgm2", LangBufferHash("Prm_Low_Rpm_Shutdown"), "rpm", "1", 2, 458, num, Low_Rpm_Shutdown, 0, 0)
        num = num + 1
        createTabControl("pgm2", LangBufferHash("Prm_Low_Rpm_Warning"), "rpm", "1", 2, 458, num, Low_Rpm_Warning, 0, 0)
        num = num + 1
        createTabControl("pgm2", LangBufferHash("Prm_High_Rpm_Warning"), "rpm", "1", 2, 458, num, High_Rpm_Warning, 0, 0)
        num = num + 1
        createTabControl("pgm2", LangBufferHash("Prm_High_Rpm_Shutdown"), "rpm", "1", 2, 458, num, High_Rpm_Shutdown, 0, 0)
        num = num + 1
        createTabControl("pgm2", LangBufferHash("Prm_Fan_Temp_On"), "°C", "1", 2, 458, num, Fan_Temp_On, 0, 0)
        num = num + 1
        createTabControl("pgm2", LangBufferHash("Prm_Fan_Temp_Off"), "°C", "1", 2, 458, num, Fan_Temp_Off, 0, 0)
        num = num + 1
        createTabControl("pgm2", LangBufferHash("Prm_High_Oil_Temp_Warning"), "°C", "1", 2, 458, num, High_Oil_Temp_Warning, 0, 0)
        num = num + 1
        createTabControl("pgm2", LangBufferHash("Prm_High_Oil_Temp_Shutdown"), "°C", "1", 2, 458, num, High_Oil_Temp_Shutdown, 0, 0)
        num = num + 1
        createTabControl("pgm2", LangBufferHash("Prm_OIL_TEMP_SENDER_TYPE"), "", "1", 2, 458, num, OIL_TEMP_SENDER_TYPE, 0, 0)
        num = num + 1
        createTabControl("pgm2", LangBufferHash("Prm_sec_genset_low_freq_shut"), "Hz", "1", 2, 458, num, sec_genset_low_freq_shut, 0, 0)
        num = num + 1
        createTabControl("pgm2", LangBufferHash("Prm_sec_genset_low_freq_warn"), "Hz", "1", 2, 458, num, sec_genset_low_freq_warn, 0, 0)
        num = num + 1
        createTabControl("pgm2", LangBufferHash("Prm_sec_genset_high_freq_warn"), "Hz", "1", 2, 458, num, sec_genset_high_freq_warn, 0, 0)
        num = num + 1
        createTabControl("pgm2", LangBufferHash("Prm_sec_genset_high_freq_shut"), "Hz", "1", 2, 458, num, sec_genset_high_freq_shut, 0, 0)
        num = num + 1

        createTabControl("pgm2", LangBufferHash("Prm_SC_RPM_LOW_SHUT"), "rpm", "1", 2, 458, num, SC_RPM_LOW_SHUT, 0, 0)
        num = num + 1
        createTabControl("pgm2", LangBufferHash("Prm_SC_RPM_lOW_WARN"), "rpm", "1", 2, 458, num, SC_RPM_lOW_WARN, 0, 0)
        num = num + 1
        createTabControl("pgm2", LangBufferHash("Prm_SC_RPM_HIGH_WARN"), "rpm", "1", 2, 458, num, SC_RPM_HIGH_WARN, 0, 0)
        num = num + 1
        ' No increment follows this row, which sits at position 47. The device-specific block
        ' increments before each of its rows, so when it runs, its rows take 48 to 51. When it
        ' does not run, num is left at 47 and is not read again before it is reset for page 3.
        createTabControl("pgm2", LangBufferHash("Prm_SC_RPM_HIGH_SHUT"), "rpm", "1", 2, 458, num, SC_RPM_HIGH_SHUT, 0, 0)

        ' The four extra page-2 rows are created only when OSChooseDevice matches one of these
        ' four model strings. Any other value leaves them out.
        If OSChooseDevice = "509-J" Or OSChooseDevice = "TJ-509" Or OSChooseDevice = "509-CAN" Or OSChooseDevice = "507-CAN" Then
            num = num + 1
            createTabControlNumeric("pgm2", LangBufferHash("Prm_J1939Enable"), "", "1", 2, 458, num, getNthBit(OPMODE_3, 2, 0), 0, 0)
            num = num + 1
            ' CANSEL is a plain field shown through createTabControl. It sits between the two
            ' OPMODE_3 bit flags, bits 2 and 7, which use the numeric variant.
            createTabControl("pgm2", LangBufferHash("Prm_J1939EngineType"), "", "1", 2, 458, num, CANSEL, 0, 0)
            num = num + 1
            createTabControl("pgm2", LangBufferHash("Prm_J1939SpeedAdjust"), "%", "1", 2, 705, num, MTR_SPEED, 0, 0)
            num = num + 1
            createTabControlNumeric("pgm2", LangBufferHash("Prm_VOLVOSpeedToggle"), "", "1", 2, 705, num, getNthBit(OPMODE_3, 7, 0), 0, 0)
        End If

        ' A single heading label is placed on page 3, above the schedule rows built in the loop
        ' below.
        Dim CTLabel As New Label
        With CTLabel
            .AutoSize = True           'Size by Contents
            .Visible = True
            .Top = 10
            .Left = 180
            .BringToFront()
            .Text = LangBufferHash("strGenWeeklySchedule")
        End With
        Me.TabControl1.TabPages(3).Controls.Add(CTLabel)

        num = 0
        ' The loop builds seven schedule entries, indices 0 to 6, captioned 1 to 7, so WORKOUT
        ' needs at least seven elements. Both calls in one pass share the same num, putting an
        ' entry's On and Off controls side by side. The On control gets WORKOUT(ii).LowByte, the
        ' Off control gets WORKOUT(ii).HighByte, and CByte(ii) passes the entry index along.
        For ii As Integer = 0 To 6
            createTabControlWorkout("work", (ii + 1) & " " & LangBufferHash("strGenOn"), 3, 50, num, WORKOUT(ii).LowByte, CByte(ii))
            createTabControlWorkout("work", (ii + 1) & " " & LangBufferHash("strGenOff"), 3, 275, num, WORKOUT(ii).HighByte, CByte(ii))
            num = num + 1
        Next

        ' The ohms caption is fetched once and reused for the resistance column of all four
        ' tables.
        Dim str_ohms As String = LangBufferHash("Prm_UnitOfMeasurment_ohms")

        ' The sensor tables start counting at 131 rather than 0 and never reset, so the four
        ' tables occupy one continuous run. Oil pressure takes 131 to 136, coolant temperature 137
        ' to 142, oil temperature 143 to 148, and fuel level 149 to 154.
        num = 131

        'new sensor TBLs
        createTabControlSensor("OIL_TBL_", LangBufferHash("strOilPress"), LangBufferHash("lblResValue"), "0", str_ohms, 4, 110, num, OIL_TBL(0).Resistor, "")
        ' Oil pressure values carry the scale text "x0.1" with unit bar. The coolant, oil
        ' temperature and fuel value columns, and every resistance column, pass "0".
        createTabControlSensor("OIL_TBL_1", "", LangBufferHash("lblOilPress"), "x0.1", "bar", 4, 200, num, OIL_TBL(0).Value, "")
        num = num + 1

        createTabControlSensor("OIL_TBL_", "", "", "0", str_ohms, 4, 110, num, OIL_TBL(1).Resistor, "")
        createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 4, 200, num, OIL_TBL(1).Value, "")
        num = num + 1

        createTabControlSensor("OIL_TBL_", "", "", "0", str_ohms, 4, 110, num, OIL_TBL(2).Resistor, "")
        createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 4, 200, num, OIL_TBL(2).Value, "")
        num = num + 1

        createTabControlSensor("OIL_TBL_", "", "", "0", str_ohms, 4, 110, num, OIL_TBL(3).Resistor, "")
        createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 4, 200, num, OIL_TBL(3).Value, "")
        num = num + 1

        createTabControlSensor("OIL_TBL_", "", "", "0", str_ohms, 4, 110, num, OIL_TBL(4).Resistor, "")
        createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 4, 200, num, OIL_TBL(4).Value, "")
        num = num + 1

        createTabControlSensor("OIL_TBL_", "", "", "0", str_ohms, 4, 110, num, OIL_TBL(5).Resistor, "")
        createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 4, 200, num, OIL_TBL(5).Value, "")
        num = num + 1


        'temp sensor table
        createTabControlSensor("TEMP_TBL_", LangBufferHash("strCoolantTemp"), LangBufferHash("lblResValue"), "0", str_ohms, 4, 400, num, TEMP_TBL(0).Resistor, "")
        createTabControlSensor("TEMP_TBL_2", "", LangBufferHash("lblCoolantTemp"), "0", "°C", 4, 490, num, TEMP_TBL(0).Value, "")
        num = num + 1

        createTabControlSensor("TEMP_TBL_", "", "", "0", str_ohms, 4, 400, num, TEMP_TBL(1).Resistor, "")
        createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 4, 490, num, TEMP_TBL(1).Value, "")
        num = num + 1

        createTabControlSensor("TEMP_TBL_", "", "", "0", str_ohms, 4, 400, num, TEMP_TBL(2).Resistor, "")
        createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 4, 490, num, TEMP_TBL(2).Value, "")
        num = num + 1

        createTabControlSensor("TEMP_TBL_", "", "", "0", str_ohms, 4, 400, num, TEMP_TBL(3).Resistor, "")
        createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 4, 490, num, TEMP_TBL(3).Value, "")
        num = num + 1

        createTabControlSensor("TEMP_TBL_", "", "", "0", str_ohms, 4, 400, num, TEMP_TBL(4).Resistor, "")
        createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 4, 490, num, TEMP_TBL(4).Value, "")
        num = num + 1

        createTabControlSensor("TEMP_TBL_", "", "", "0", str_ohms, 4, 400, num, TEMP_TBL(5).Resistor, "")
        createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 4, 490, num, TEMP_TBL(5).Value, "")
        num = num + 1


        'oil temp sensor table
        createTabControlSensor2("OIL_TEMP_TBL_", LangBufferHash("strOilTempSender"), LangBufferHash("lblResValue"), "0", str_ohms, 4, 110, num, OIL_TMP_TBL(0).Resistor, "")
        createTabControlSensor2("OIL_TEMP_TBL_2", "", LangBufferHash("lblOilTempSender"), "0", "°C", 4, 200, num, OIL_TMP_TBL(0).Value, "")
        num = num + 1

        createTabControlSensor2("OIL_TEMP_TBL_", "", "", "0", str_ohms, 4, 110, num, OIL_TMP_TBL(1).Resistor, "")
        createTabControlSensor2("OIL_TEMP_TBL_2", "", "", "0", "°C", 4, 200, num, OIL_TMP_TBL(1).Value, "")
        num = num + 1

        createTabControlSensor2("OIL_TEMP_TBL_", "", "", "0", str_ohms, 4, 110, num, OIL_TMP_TBL(2).Resistor, "")
        createTabControlSensor2("OIL_TEMP_TBL_2", "", "", "0", "°C", 4, 200, num, OIL_TMP_TBL(2).Value, "")
        num = num + 1

        createTabControlSensor2("OIL_TEMP_TBL_", "", "", "0", str_ohms, 4, 110, num, OIL_TMP_TBL(3).Resistor, "")
        createTabControlSensor2("OIL_TEMP_TBL_2", "", "", "0", "°C", 4, 200, num, OIL_TMP_TBL(3).Value, "")
        num = num + 1

        createTabControlSensor2("OIL_TEMP_TBL_", "", "", "0", str_ohms, 4, 110, num, OIL_TMP_TBL(4).Resistor, "")
        createTabControlSensor2("OIL_TEMP_TBL_2", "", "", "0", "°C", 4, 200, num, OIL_TMP_TBL(4).Value, "")
        num = num + 1

        createTabControlSensor2("OIL_TEMP_TBL_", "", "", "0", str_ohms, 4, 110, num, OIL_TMP_TBL(5).Resistor, "")
        createTabControlSensor2("OIL_TEMP_TBL_2", "", "", "0", "°C", 4, 200, num, OIL_TMP_TBL(5).Value, "")
        num = num + 1

        'fuel level sensor table
        createTabControlSensor2("FUEL_LEV_TBL_", LangBufferHash("strFuelLevel"), LangBufferHash("lblResValue"), "0", str_ohms, 4, 400, num, FUEL_LEV_SND_TBL(0).Resistor, "")
        createTabControlSensor2("FUEL_LEV_TBL_2", "", LangBufferHash("lblFuelLevel"), "0", "%", 4, 490, num, FUEL_LEV_SND_TBL(0).Value, "")
        num = num + 1

        createTabControlSensor2("FUEL_LEV_TBL_", "", "", "0", str_ohms, 4, 400, num, FUEL_LEV_SND_TBL(1).Resistor, "")
        createTabControlSensor2("FUEL_LEV_TBL_2", "", "", "0", "%", 4, 490, num, FUEL_LEV_SND_TBL(1).Value, "")
        num = num + 1

        createTabControlSensor2("FUEL_LEV_TBL_", "", "", "0", str_ohms, 4, 400, num, FUEL_LEV_SND_TBL(2).Resistor, "")
        createTabControlSensor2("FUEL_LEV_TBL_2", "", "", "0", "%", 4, 490, num, FUEL_LEV_SND_TBL(2).Value, "")
        num = num + 1

        createTabControlSensor2("FUEL_LEV_TBL_", "", "", "0", str_ohms, 4, 400, num, FUEL_LEV_SND_TBL(3).Resistor, "")
        createTabControlSensor2("FUEL_LEV_TBL_2", "", "", "0", "%", 4, 490, num, FUEL_LEV_SND_TBL(3).Value, "")
        num = num + 1

        createTabControlSensor2("FUEL_LEV_TBL_", "", "", "0", str_ohms, 4, 400, num, FUEL_LEV_SND_TBL(4).Resistor, "")
        createTabControlSensor2("FUEL_LEV_TBL_2", "", "", "0", "%", 4, 490, num, FUEL_LEV_SND_TBL(4).Value, "")
        num = num + 1

        createTabControlSensor2("FUEL_LEV_TBL_", "", "", "0", str_ohms, 4, 400, num, FUEL_LEV_SND_TBL(5).Resistor, "")
        createTabControlSensor2("FUEL_LEV_TBL_2", "", "", "0", "%", 4, 490, num, FUEL_LEV_SND_TBL(5).Value, "")
        num = num + 1


        'create a group-box
        Dim grpBox1 = New GroupBox()
        grpBox1.Top = 0
        grpBox1.Left = 30
        grpBox1.Width = 290
        grpBox1.Height = 180
        grpBox1.SendToBack()

        TabControl1.TabPages(4).Controls.Add(grpBox1)

        '2 nd
        grpBox1 = New GroupBox()
        grpBox1.Top = 0
        grpBox1.Left = 330
        grpBox1.Width = 290
        grpBox1.Height = 180
        grpBox1.SendToBack()

        TabControl1.TabPages(4).Controls.Add(grpBox1)

        '3 nd
        grpBox1 = New GroupBox()
        ' Top is 180, the height of the first row of boxes, so the second row of boxes starts
        ' exactly where the first ends.
        grpBox1.Top = 180
        grpBox1.Left = 30
        grpBox1.Width = 290
        grpBox1.Height = 180
        grpBox1.SendToBack()

        TabControl1.TabPages(4).Controls.Add(grpBox1)

        '4 nd
        grpBox1 = New GroupBox()
        grpBox1.Top = 180
        grpBox1.Left = 330
        grpBox1.Width = 290
        grpBox1.Height = 180
        grpBox1.SendToBack()

        TabControl1.TabPages(4).Controls.Add(grpBox1)

        ' Both captions are comma-separated lists that are split into arrays. ParamIndefLstr needs
        ' at least seven items for the copy loop below, or IndexOutOfRangeException is raised.
        ' listofdescriptions is indexed by stored device values further down.
        Dim ParamIndefLstr() As String = Split(LangBufferHash("StrParamIndef"), ",")
        Dim listofdescriptions() As String = Split(LangBufferHash("strParamIndefDesc547"), ",")

        ' A Dim bound of 7 declares eight slots, 0 to 7: seven headers copied from the list and a
        ' final "Terminal" header in slot 7. The eight entries of IndefCoulumnNumber give each
        ' header its own Left position.
        Dim ParamIndefParameters(7) As String

        'these come from the controller
        For ii As Integer = 0 To 6
            ParamIndefParameters(ii) = ParamIndefLstr(ii)
        Next
        ParamIndefParameters(7) = "Terminal"

        'INPUT DEFINITION
        Dim tmp_label As Label
        Dim IndefCoulumnNumber As Integer() = {110, 240, 340, 460, 540, 600, 675, 735}
        ' The loop runs from 0 to 7 and reads IndefCoulumnNumber(ii), so the header array and the
        ' position array must stay the same length. Adding a header without adding a position
        ' raises IndexOutOfRangeException.
        For ii As Integer = LBound(ParamIndefParameters) To UBound(ParamIndefParameters)
            tmp_label = New Label()
            With tmp_label
                .AutoSize = True           'Size by Contents
                .Visible = True
                .Top = 15
                .BringToFront()
                .Text = ParamIndefParameters(ii)
                .Left = IndefCoulumnNumber(ii)
            End With
            Me.TabControl1.TabPages(5).Controls.Add(tmp_label)
        Next



        ' Input rows start at 1 rather than 0 and take positions 1 to 7, leaving num at 8 when
        ' they are done.
        num = 1
        'INPUT DEFINITION
        createTabControlInDef("INDEF", LangBufferHash("Prm_input_description_array_547_0"), 5, 70, num, INDEF_547(0), listofdescriptions(INDEF_547(0)), INDEF(0))
        num = num + 1
        createTabControlInDef("INDEF", LangBufferHash("Prm_input_description_array_547_1"), 5, 70, num, INDEF_547(1), listofdescriptions(INDEF_547(1)), INDEF(1))
        num = num + 1
        createTabControlInDef("INDEF", LangBufferHash("Prm_input_description_array_547_2"), 5, 70, num, INDEF_547(2), listofdescriptions(INDEF_547(2)), INDEF(2))
        num = num + 1
        createTabControlInDef("INDEF", LangBufferHash("Prm_input_description_array_547_3"), 5, 70, num, INDEF_547(3), listofdescriptions(INDEF_547(3)), INDEF(3))
        num = num + 1
        createTabControlInDef("INDEF", LangBufferHash("Prm_input_description_array_547_4"), 5, 70, num, INDEF_547(4), listofdescriptions(INDEF_547(4)), INDEF(4))
        num = num + 1
        createTabControlInDef("INDEF", LangBufferHash("Prm_input_description_array_547_5"), 5, 70, num, INDEF_547(5), listofdescriptions(INDEF_547(5)), INDEF(5))
        num = num + 1
        createTabControlInDef("INDEF", LangBufferHash("Prm_input_description_array_547_6"), 5, 70, num, INDEF_547(6), listofdescriptions(INDEF_547(6)), INDEF(6))
        num = num + 1

        ' Each part of this split caption is positioned with RelayCoulumn, which has three
        ' entries. The caption must therefore split into at most three parts, or the loop below
        ' indexes past the array.
        Dim RelayDeflStr() As String = Split(LangBufferHash("strParamRelayDef"), ",")

        Dim RelayCoulumn As Integer() = {110, 360, 610}
        For ii As Integer = LBound(RelayDeflStr) To UBound(RelayDeflStr)
            tmp_label = New Label()
            With tmp_label
                .AutoSize = True           'Size by Contents
                .Visible = True
                ' The relay headers sit at Top 230, lower on page 5 than the input headers at Top
                ' 15.
                .Top = 230
                .BringToFront()
                .Text = RelayDeflStr(ii)
                .Left = RelayCoulumn(ii)
            End With
            Me.TabControl1.TabPages(5).Controls.Add(tmp_label)
        Next

        ' Relay rows jump three positions past the input rows: num is 8 here, so the first relay
        ' row is at 11.
        num = num + 3
        'RELAY DEFINITION
        createTabControlRelDef("RELDEF1", LangBufferHash("Prm_RELAY_CNF_0"), 5, 70, num, RELAY_CNF(0))
        num = num + 1
        createTabControlRelDef("RELDEF2", LangBufferHash("Prm_RELAY_CNF_1"), 5, 70, num, RELAY_CNF(1))
        ' This moves back to the first relay row so the second column starts level with the first.
        ' The amount depends on how many rows the first column holds.
        num = num - 1
        createTabControlRelDef("RELDEF3", LangBufferHash("Prm_RELAY_CNF_2"), 5, 325, num, RELAY_CNF(2))
        num = num + 1
        createTabControlRelDef("RELDEF4", LangBufferHash("Prm_RELAY_CNF_3"), 5, 325, num, RELAY_CNF(3))
        num = num + 1
        createTabControlRelDef("RELDEF5", LangBufferHash("Prm_RELAY_CNF_4"), 5, 325, num, RELAY_CNF(4))
        num = num + 1
        createTabControlRelDef("RELDEF6", LangBufferHash("Prm_RELAY_CNF_5"), 5, 325, num, RELAY_CNF(5))
        num = num + 1
        createTabControlRelDef("RELDEF7", LangBufferHash("Prm_RELAY_CNF_6"), 5, 325, num, RELAY_CNF(6))
        num = num + 1
        createTabControlRelDef("RELDEF8", LangBufferHash("Prm_RELAY_CNF_7"), 5, 325, num, RELAY_CNF(7))
        num = num + 1
        createTabControlRelDef("RELDEF9", LangBufferHash("Prm_RELAY_CNF_8"), 5, 325, num, RELAY_CNF(8))
        num = num + 1
        createTabControlRelDef("RELDEF10", LangBufferHash("Prm_RELAY_CNF_9"), 5, 325, num, RELAY_CNF(9))
        ' num is 18 here, so subtracting 7 gives 11, the same first row as the other two columns.
        ' The amount must match the eight rows just placed in the middle column.
        num = num - 7

        createTabControlRelDef("RELDEF11", LangBufferHash("Prm_RELAY_CNF_10"), 5, 580, num, RELAY_CNF(10))
        num = num + 1
        createTabControlRelDef("RELDEF12", LangBufferHash("Prm_RELAY_CNF_11"), 5, 580, num, RELAY_CNF(11))
        num = num + 1
        createTabControlRelDef("RELDEF13", LangBufferHash("Prm_RELAY_CNF_12"), 5, 580, num, RELAY_CNF(12))
        num = num + 1
        createTabControlRelDef("RELDEF14", LangBufferHash("Prm_RELAY_CNF_13"), 5, 580, num, RELAY_CNF(13))
        num = num + 1
        createTabControlRelDef("RELDEF15", LangBufferHash("Prm_RELAY_CNF_14"), 5, 580, num, RELAY_CNF(14))
        num = num + 1
        createTabControlRelDef("RELDEF16", LangBufferHash("Prm_RELAY_CNF_15"), 5, 580, num, RELAY_CNF(15))
        num = num + 1
        createTabControlRelDef("RELDEF17", LangBufferHash("Prm_RELAY_CNF_16"), 5, 580, num, RELAY_CNF(16))
        num = num + 1
        createTabControlRelDef("RELDEF18", LangBufferHash("Prm_RELAY_CNF_17"), 5, 580, num, RELAY_CNF(17))

        ' Page 6 passes literal positions 1 to 8 instead of the counter. Its captions and scale
        ' texts come from programsOnlyPC and programTypesOnlyPC, which must hold at least eight
        ' items each. HOURS_RUN passes 0, 0 as the last two arguments, like the rows on the other
        ' pages.
        createTabControl("pgm", programsOnlyPC(0), "", programTypesOnlyPC(0), 6, 200, 1, HOURS_RUN, 0, 0)
        ' The six TELNO rows pass 21 and 16 as the last two arguments, and SIID passes 21 and 21.
        ' Every other createTabControl call in the method passes 0, 0.
        createTabControl("pgm", programsOnlyPC(1), "", programTypesOnlyPC(1), 6, 200, 2, TELNO1, 21, 16)
        createTabControl("pgm", programsOnlyPC(2), "", programTypesOnlyPC(2), 6, 200, 3, TELNO2, 21, 16)
        createTabControl("pgm", programsOnlyPC(3), "", programTypesOnlyPC(3), 6, 200, 4, TELNO3, 21, 16)
        createTabControl("pgm", programsOnlyPC(4), "", programTypesOnlyPC(4), 6, 200, 5, TELNO4, 21, 16)
        createTabControl("pgm", programsOnlyPC(5), "", programTypesOnlyPC(5), 6, 200, 6, TELNO5, 21, 16)
        createTabControl("pgm", programsOnlyPC(6), "", programTypesOnlyPC(6), 6, 200, 7, TELNO6, 21, 16)
        createTabControl("pgm", programsOnlyPC(7), "", programTypesOnlyPC(7), 6, 200, 8, SIID, 21, 21)

    End Sub


End Class
