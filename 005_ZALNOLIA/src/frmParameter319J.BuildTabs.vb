' Builds the controls on all seven pages of the parameter editor at run time, and seeds each
' control from one of the form's parameter fields. initComponents clears pages 0 to 6 and calls
' getParameters. It then fills the pages in order, calling one createTabControl* builder per
' setting. Most builders get a name prefix, a localized caption from
' LangugaeManagment.LangBufferHash, a unit, a scale string, the page index, an x column, a row
' index and the value. A local rowTop counter supplies the row index and is reset or moved back
' per page, so the order of the calls is the order on screen. Flag settings are read from the
' OPMODE words through getNthBit. The weekly schedule and the sensor tables split paired fields
' (low/high byte, resistor/value) into separate controls.
Partial Public Class frmParameter319J
    Inherits Form

    ''' <summary>
    ''' Pages 0 through 6 of TabControl1 are indexed directly, so the form must already have at
    ''' least seven pages; a missing page makes TabPages(index) throw ArgumentOutOfRangeException.
    ''' All pages are built in this one pass; there is no separate entry point per page.
    ''' </summary>
    Private Sub initComponents()
        ' Each of the seven pages that the rest of this method fills is handed to clearTabPage
        ' before anything is added to it.
        clearTabPage(TabControl1.TabPages(0))
        clearTabPage(TabControl1.TabPages(1))
        clearTabPage(TabControl1.TabPages(2))
        clearTabPage(TabControl1.TabPages(3))
        clearTabPage(TabControl1.TabPages(4))
        clearTabPage(TabControl1.TabPages(5))
        clearTabPage(TabControl1.TabPages(6))
        ' getParameters runs after the clearing and before the first field is read below, so
        ' whatever it sets is what the controls are seeded with.
        getParameters()

        '-----------------------------Basic 0-----------------------------------------
        Dim rowTop As Integer = 0

        ' rowTop is a row index, not a pixel offset: each builder gets it together with a page
        ' index (0 here) and an x column (200). The caller adds one after every row. The fourth
        ' argument is a scale string such as "1", "x10" or "x0.2" that travels with the value. The
        ' two trailing zeros stay the same on every row until the PC-settings page.
        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_lcd_contrast"), "", "1", 0, 200, rowTop, lcd_contrast, 0, 0)
        rowTop += 1
        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_secondaryLang"), "", "1", 0, 200, rowTop, secondaryLang, 0, 0)
        rowTop += 1
        ' Single flags use createTabControlNumeric with getNthBit(word, position, 0). The
        ' positions shown in this method are: OPMODE_1 0, 2, 4, 5, 7; OPMODE_2 0, 1, 5, 6;
        ' OPMODE_3 0, 2, 6, 7; OPMODE_4 0, 3, 4, 5, 6; FUEL_TIM_OR_OPMODE_5 0, 1, 4, 5.
        createTabControlNumeric("pgm0", LangugaeManagment.LangBufferHash("Prm_Line2lineVoltages"), "", "1", 0, 200, rowTop, getNthBit(OPMODE_1, 4, 0), 0, 0)
        rowTop += 1
        ' This OPMODE_4 read is one of two that go through createTabControl instead of the Numeric
        ' builder, and it passes &H7 as the third argument where the flag reads pass 0.
        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_GensetdefaultDisp"), "", "1", 0, 200, rowTop, getNthBit(OPMODE_4, 6, &H7), 0, 0)
        rowTop += 1
        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_HOLDOFF"), LangugaeManagment.LangBufferHash.Item("Prm_UnitOfMeasurment_sec"), "1", 0, 200, rowTop, HOLDOFF, 0, 0)
        rowTop += 1
        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_HORN_TIM"), LangugaeManagment.LangBufferHash.Item("Prm_UnitOfMeasurment_sec"), "1", 0, 200, rowTop, HORN_TIM, 0, 0)
        rowTop += 1
        createTabControlNumeric("pgm0", LangugaeManagment.LangBufferHash("Prm_IntermittentAlmRly"), "", "1", 0, 200, rowTop, getNthBit(OPMODE_1, 7, 0), 0, 0)
        rowTop += 1
        createTabControlNumeric("pgm0", LangugaeManagment.LangBufferHash("Prm_ChargeAltShutdown"), "", "1", 0, 200, rowTop, getNthBit(OPMODE_1, 2, 0), 0, 0)
        rowTop += 1
        createTabControlNumeric("pgm0", LangugaeManagment.LangBufferHash("Prm_EmergencyBackupMode"), "", "1", 0, 200, rowTop, getNthBit(OPMODE_1, 5, 0), 0, 0)
        rowTop += 1
        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_ExerStartDay"), "", "1", 0, 200, rowTop, ExerStartDay, 0, 0)
        rowTop += 1
        ' This row is given the scale "x10", not "1", so its value is shown with a multiplier of
        ' ten beside it.
        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_ExerDuration"), LangugaeManagment.LangBufferHash.Item(" Prm_UnitOfMeasurment_min"), "x10", 0, 200, rowTop, ExerDuration, 0, 0)
        rowTop += 1
        createTabControlNumeric("pgm0", LangugaeManagment.LangBufferHash("Prm_ExerciseOffOnLoad"), "", "1", 0, 200, rowTop, getNthBit(OPMODE_2, 1, 0), 0, 0)
        rowTop += 1
        ' The other createTabControl read of an OPMODE word, this time with 1 as the third
        ' argument to getNthBit.
        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_ExercisePeriod"), "", "1", 0, 200, rowTop, getNthBit(OPMODE_3, 0, 1), 0, 0)
        rowTop += 1
        createTabControlNumeric("pgm0", LangugaeManagment.LangBufferHash("Prm_DelayedSimulateMains"), "", "1", 0, 200, rowTop, getNthBit(OPMODE_4, 0, 0), 0, 0)
        rowTop += 1
        ' The two modem flags and MOD_ADDRESS use the prefix "modem0" but still go to page 0 and
        ' carry on the same rowTop count. They therefore sit among the page-0 rows, not in a block
        ' of their own.
        createTabControlNumeric("modem0", LangugaeManagment.LangBufferHash("Prm_ModemEnable"), "", "1", 0, 200, rowTop, getNthBit(OPMODE_2, 0, 0), 0, 0)
        rowTop += 1
        createTabControlNumeric("modem0", LangugaeManagment.LangBufferHash("Prm_SMSEnable"), "", "1", 0, 200, rowTop, getNthBit(OPMODE_2, 6, 0), 0, 0)
        rowTop += 1
        createTabControl("modem0", LangugaeManagment.LangBufferHash("Prm_MOD_ADDRESS"), "", "1", 0, 200, rowTop, MOD_ADDRESS, 0, 0)
        rowTop += 1
        createTabControlNumeric("pgm0", LangugaeManagment.LangBufferHash("Prm_OilPressinPSI"), "", "1", 0, 200, rowTop, getNthBit(OPMODE_4, 4, 0), 0, 0)
        rowTop += 1
        createTabControlNumeric("pgm0", LangugaeManagment.LangBufferHash("Prm_TemperatureinF"), "", "1", 0, 200, rowTop, getNthBit(OPMODE_4, 5, 0), 0, 0)
        rowTop += 1
        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_MAX_RUNTIM"), "", "1", 0, 200, rowTop, MAX_RUNTIM, 0, 0)
        rowTop += 1
        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_CLK_ADJ"), "", "1", 0, 200, rowTop, CLK_ADJ, 0, 0)
        rowTop += 1
        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_VOLT_HYST"), "V", "1", 0, 200, rowTop, VOLT_HYST, 0, 0)
        rowTop += 1
        createTabControlNumeric("pgm0", LangugaeManagment.LangBufferHash("Prm_RPMfromfrequency"), "", "1", 0, 200, rowTop, getNthBit(OPMODE_2, 5, 0), 0, 0)
        rowTop += 1
        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_crank_teeth_count"), "", "1", 0, 200, rowTop, crank_teeth_count, 0, 0)
        rowTop += 1
        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_fuel_pump_low_lim"), "%", "1", 0, 200, rowTop, fuel_pump_low_lim, 0, 0)
        rowTop += 1
        ' From here the column moves to x 453, but rowTop is not reset. The right-hand rows keep
        ' climbing from row 25 instead of starting again at 0.
        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_fuel_pump_high_lim"), "%", "1", 0, 453, rowTop, fuel_pump_high_lim, 0, 0)
        rowTop += 1
        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_OilPressSndFault"), "", "1", 0, 453, rowTop, OilPressSndFault, 0, 0)
        rowTop += 1
        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_TempSndFault"), "", "1", 0, 453, rowTop, TempSndFault, 0, 0)
        rowTop += 1
        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_FuelLevSndFault"), "", "1", 0, 453, rowTop, FuelLevSndFault, 0, 0)
        rowTop += 1
        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_OilTempSndFault"), "", "1", 0, 453, rowTop, OilTempSndFault, 0, 0)
        rowTop += 1
        createTabControlNumeric("pgm0", LangugaeManagment.LangBufferHash("Prm_SecondaryVoltFreq"), "", "1", 0, 453, rowTop, getNthBit(FUEL_TIM_OR_OPMODE_5, 5, 0), 0, 0)
        rowTop += 1
        createTabControlNumeric("pgm0", LangugaeManagment.LangBufferHash("Prm_single_phase_enable"), "", "1", 0, 453, rowTop, single_phase_enable, 0, 0)
        rowTop += 1
        createTabControlNumeric("pgm0", LangugaeManagment.LangBufferHash("Prm_EngineControlonly").ToString, "", "1", 0, 453, rowTop, getNthBit(FUEL_TIM_OR_OPMODE_5, 4, 0), 0, 0)
        rowTop += 1
        ' Unlike the other Numeric rows, the getNthBit result here is passed as a string, and the
        ' caption is also converted with ToString.
        createTabControlNumeric("pgm0", LangugaeManagment.LangBufferHash("Prm_CTLocation").ToString, "", "1", 0, 453, rowTop, getNthBit(OPMODE_3, 6, &H0).ToString, 0, 0)


        ' The password row is added only when OSChooseDevice equals one of these two strings. Or
        ' evaluates both comparisons, which does no harm here because neither has side effects.
        If OSChooseDevice = "517-CAN" Or OSChooseDevice = "317-CAN" Then

            ' The increment sits inside the If, so rowTop only advances when the extra row is
            ' actually added.
            rowTop += 1
            createTabControlNumeric("pgm0", LangugaeManagment.LangBufferHash("Prm_EngineRunPassword").ToString, "", "1", 0, 453, rowTop, engineRunPassword, 0, 0)

        End If

        '-----------------------------Basic 1-----------------------------------------
        rowTop = 0
        ' Page 1 starts again at row 0 and uses a single column at x 200. RATIO, OVERCURR,
        ' EXC_POWER and later SC_OVERCURR are passed through their .Value member, while every
        ' other field on this page is passed as it is.
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_CurrentTransfRatio"), "A", "1", 1, 200, rowTop, RATIO.Value, 0, 0)
        rowTop += 1
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_OvercurrentLimit"), "A", "1", 1, 200, rowTop, OVERCURR.Value, 0, 0)
        rowTop += 1
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_ExcessPowerLimit"), "KW", "1", 1, 200, rowTop, EXC_POWER.Value, 0, 0)
        rowTop += 1
        ' The unit "sec" is a literal here, whereas neighbouring time rows take it from
        ' LangBufferHash.Item("Prm_UnitOfMeasurment_sec").
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_OVL_TIMOUT"), "sec", "1", 1, 200, rowTop, OVL_TIMOUT, 0, 0)
        rowTop += 1
        ' The four primary voltage limits and the four secondary ones below use the scale "x2", so
        ' each is shown with a doubling factor beside the unit V.
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_GEN_LOW"), "V", "x2", 1, 200, rowTop, GEN_LOW, 0, 0)
        rowTop += 1
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_GEN_LOW_Warning"), "V", "x2", 1, 200, rowTop, GEN_LOW_Warning, 0, 0)
        rowTop += 1
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_GEN_HIGH_Warning"), "V", "x2", 1, 200, rowTop, GEN_HIGH_Warning, 0, 0)
        rowTop += 1
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_GEN_HIGH"), "V", "x2", 1, 200, rowTop, GEN_HIGH, 0, 0)
        rowTop += 1
        ' The three battery thresholds use the scale "x0.2" with V.
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_BAT_LOW"), "V", "x0.2", 1, 200, rowTop, BAT_LOW, 0, 0)
        rowTop += 1
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_BAT_WARN"), "V", "x0.2", 1, 200, rowTop, BAT_WARN, 0, 0)
        rowTop += 1
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_BAT_STOP"), "V", "x0.2", 1, 200, rowTop, BAT_STOP, 0, 0)
        rowTop += 1
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_GC_TIM"), LangugaeManagment.LangBufferHash.Item("Prm_UnitOfMeasurment_sec"), "1", 1, 200, rowTop, GC_TIM, 0, 0)
        rowTop += 1
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_Reverse_Power_Warning"), "KW", "1", 1, 200, rowTop, Reverse_Power_Warning, 0, 0)
        rowTop += 1
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_Reverse_Power_Loaddump"), "KW", "1", 1, 200, rowTop, Reverse_Power_Loaddump, 0, 0)
        rowTop += 1
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_shed_low"), "KW", "1", 1, 200, rowTop, shed_low, 0, 0)
        rowTop += 1
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_shed_high"), "KW", "1", 1, 200, rowTop, shed_high, 0, 0)
        rowTop += 1
        createTabControlNumeric("pgm1", LangugaeManagment.LangBufferHash("Prm_GensetPhaseOrderLoaddump"), "", "1", 1, 200, rowTop, getNthBit(OPMODE_4, 3, 0), 0, 0)
        rowTop += 1
        ' This row uses "x1" as its scale string, where every other unscaled row passes "1"; the
        ' builder receives the string exactly as written.
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_2ndOvercurrentLimit"), "A", "x1", 1, 200, rowTop, SC_OVERCURR.Value, 0, 0)
        rowTop += 1
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_sec_genset_low_volt_shut"), "V", "x2", 1, 200, rowTop, sec_genset_low_volt_shut, 0, 0)
        rowTop += 1
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_sec_gen_low_volt_warn"), "V", "x2", 1, 200, rowTop, sec_gen_low_volt_warn, 0, 0)
        rowTop += 1
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_sec_gen_high_volt_warn"), "V", "x2", 1, 200, rowTop, sec_gen_high_volt_warn, 0, 0)
        rowTop += 1
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_sec_genset_high_volt_shut"), "V", "x2", 1, 200, rowTop, sec_genset_high_volt_shut, 0, 0)
        rowTop += 1
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_VoltUnbalanceWarning"), "%", "1", 1, 200, rowTop, voltUnbalancedWarning, 0, 0)
        rowTop += 1
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_CurrUnbalanceWarning"), "%", "1", 1, 200, rowTop, currUnbalancedWarning, 0, 0)

        '-----------------------------Basic 2-----------------------------------------
        rowTop = 0

        ' Page 2 starts again at row 0. The rows fill x 200 up to GAS_TIM, switch to x 458 at
        ' low_fuel_warning without resetting rowTop, and switch to x 705 for the last two rows.
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_FR_L_STOP"), "Hz", "1", 2, 200, rowTop, FR_L_STOP, 0, 0)
        rowTop += 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_FR_L_WARN"), "Hz", "1", 2, 200, rowTop, FR_L_WARN, 0, 0)
        rowTop += 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_FR_H_WARN"), "Hz", "1", 2, 200, rowTop, FR_H_WARN, 0, 0)
        rowTop += 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_FR_H_STOP"), "Hz", "1", 2, 200, rowTop, FR_H_STOP, 0, 0)
        rowTop += 1
        ' Both oil-pressure thresholds use the scale "x0.1" with bar as the unit.
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_OIL_WARN"), "bar", "x0.1", 2, 200, rowTop, OIL_WARN, 0, 0)
        rowTop += 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_OIL_STOP"), "bar", "x0.1", 2, 200, rowTop, OIL_STOP, 0, 0)
        rowTop += 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_TEMP_WARN"), "°C", "1", 2, 200, rowTop, TEMP_WARN, 0, 0)
        rowTop += 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_TEMP_STOP"), "°C", "1", 2, 200, rowTop, TEMP_STOP, 0, 0)
        rowTop += 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_OIL_SENSOR"), "", "1", 2, 200, rowTop, OIL_SENSOR, 0, 0)
        rowTop += 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_TEMP_SENSOR"), "", "1", 2, 200, rowTop, TEMP_SENSOR, 0, 0)
        rowTop += 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_HEAT_TEMP"), "°C", "1", 2, 200, rowTop, HEAT_TEMP, 0, 0)
        rowTop += 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_engine_start_delay"), LangugaeManagment.LangBufferHash.Item("Prm_UnitOfMeasurment_sec"), "1", 2, 200, rowTop, engine_start_delay, 0, 0)
        rowTop += 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_PREH_TIM"), LangugaeManagment.LangBufferHash.Item("Prm_UnitOfMeasurment_sec"), "1", 2, 200, rowTop, PREH_TIM, 0, 0)
        rowTop += 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_START_TIM"), LangugaeManagment.LangBufferHash.Item("Prm_UnitOfMeasurment_sec"), "1", 2, 200, rowTop, START_TIM, 0, 0)
        rowTop += 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_ST_WT_TIM"), LangugaeManagment.LangBufferHash.Item("Prm_UnitOfMeasurment_sec"), "1", 2, 200, rowTop, ST_WT_TIM, 0, 0)
        rowTop += 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_HEAT_TIM"), LangugaeManagment.LangBufferHash.Item("Prm_UnitOfMeasurment_sec"), "1", 2, 200, rowTop, HEAT_TIM, 0, 0)
        rowTop += 1
        ' The cool-down time is shown in minutes with the scale "x0.5", and the service interval
        ' below it in hours with "x50".
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_ COOL_TIM"), LangugaeManagment.LangBufferHash.Item("Prm_UnitOfMeasurment_min"), "x0.5", 2, 200, rowTop, COOL_TIM, 0, 0)
        rowTop += 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_STOP_TIM"), LangugaeManagment.LangBufferHash.Item("Prm_UnitOfMeasurment_sec"), "1", 2, 200, rowTop, STOP_TIM, 0, 0)
        rowTop += 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_STARTS"), "", "1", 2, 200, rowTop, STARTS, 0, 0)
        rowTop += 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_choke_timer"), "", "1", 2, 200, rowTop, choke_timer, 0, 0)
        rowTop += 1
        createTabControlNumeric("pgm2", LangugaeManagment.LangBufferHash("Prm_EngineHeatingMethod"), "", "1", 2, 200, rowTop, getNthBit(OPMODE_1, 0, 0), 0, 0)
        rowTop += 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_SERV_HOURS"), LangugaeManagment.LangBufferHash.Item("Prm_UnitOfMeasurment_hour"), "x50", 2, 200, rowTop, SERV_HOURS, 0, 0)
        rowTop += 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_SERV_PER"), LangugaeManagment.LangBufferHash.Item("Prm_UnitOfMeasurment_month"), "1", 2, 200, rowTop, SERV_PER, 0, 0)
        rowTop += 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_IDLE_TIM"), LangugaeManagment.LangBufferHash.Item("Prm_UnitOfMeasurment_sec"), "1", 2, 200, rowTop, IDLE_TIM, 0, 0)
        rowTop += 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_GAS_TIM"), LangugaeManagment.LangBufferHash.Item("Prm_UnitOfMeasurment_sec"), "1", 2, 200, rowTop, GAS_TIM, 0, 0)
        rowTop += 1
        ' The column moves to x 458 here while rowTop keeps counting from the rows above.
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_low_fuel_warning"), "%", "1", 2, 458, rowTop, low_fuel_warning, 0, 0)
        rowTop += 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_low_fuel_shutdown"), "%", "1", 2, 458, rowTop, low_fuel_shutdown, 0, 0)
        rowTop += 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_fuel_consumption"), "%", "1", 2, 458, rowTop, fuel_consumption, 0, 0)
        rowTop += 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_crank_cut_freq"), "Hz", "x0.1", 2, 458, rowTop, crank_cut_freq, 0, 0)
        rowTop += 1
        ' The two crank-stop conditions are positions 1 and 0 of FUEL_TIM_OR_OPMODE_5, the same
        ' word that supplies positions 4 and 5 on page 0.
        createTabControlNumeric("pgm2", LangugaeManagment.LangBufferHash("Prm_CrankStopwithOilPr"), "", "1", 2, 458, rowTop, getNthBit(FUEL_TIM_OR_OPMODE_5, 1, 0), 0, 0)
        rowTop += 1
        createTabControlNumeric("pgm2", LangugaeManagment.LangBufferHash("Prm_CrankStopwithCharge"), "", "1", 2, 458, rowTop, getNthBit(FUEL_TIM_OR_OPMODE_5, 0, 0), 0, 0)
        rowTop += 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_Low_Rpm_Shutdown"), "rpm", "1", 2, 458, rowTop, Low_Rpm_Shutdown, 0, 0)
        rowTop += 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_Low_Rpm_Warning"), "rpm", "1", 2, 458, rowTop, Low_Rpm_Warning, 0, 0)
        rowTop += 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_High_Rpm_Warning"), "rpm", "1", 2, 458, rowTop, High_Rpm_Warning, 0, 0)
        rowTop += 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_High_Rpm_Shutdown"), "rpm", "1", 2, 458, rowTop, High_Rpm_Shutdown, 0, 0)
        rowTop += 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_Fan_Temp_On"), "°C", "1", 2, 458, rowTop, Fan_Temp_On, 0, 0)
        rowTop += 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_Fan_Temp_Off"), "°C", "1", 2, 458, rowTop, Fan_Temp_Off, 0, 0)
        rowTop += 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_High_Oil_Temp_Warning"), "°C", "1", 2, 458, rowTop, High_Oil_Temp_Warning, 0, 0)
        rowTop += 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_High_Oil_Temp_Shutdown"), "°C", "1", 2, 458, rowTop, High_Oil_Temp_Shutdown, 0, 0)
        rowTop += 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_OIL_TEMP_SENDER_TYPE"), "", "1", 2, 458, rowTop, OIL_TEMP_SENDER_TYPE, 0, 0)
        rowTop += 1

        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_sec_genset_low_freq_shut"), "Hz", "1", 2, 458, rowTop, sec_genset_low_freq_shut, 0, 0)
        rowTop += 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_sec_genset_low_freq_warn"), "Hz", "1", 2, 458, rowTop, sec_genset_low_freq_warn, 0, 0)
        rowTop += 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_sec_genset_high_freq_warn"), "Hz", "1", 2, 458, rowTop, sec_genset_high_freq_warn, 0, 0)
        rowTop += 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_sec_genset_high_freq_shut"), "Hz", "1", 2, 458, rowTop, sec_genset_high_freq_shut, 0, 0)
        rowTop += 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_SC_RPM_LOW_SHUT"), "rpm", "1", 2, 458, rowTop, SC_RPM_LOW_SHUT, 0, 0)
        rowTop += 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_SC_RPM_lOW_WARN"), "rpm", "1", 2, 458, rowTop, SC_RPM_lOW_WARN, 0, 0)
        rowTop += 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_SC_RPM_HIGH_WARN"), "rpm", "1", 2, 458, rowTop, SC_RPM_HIGH_WARN, 0, 0)
        rowTop += 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_SC_RPM_HIGH_SHUT"), "rpm", "1", 2, 458, rowTop, SC_RPM_HIGH_SHUT, 0, 0)
        rowTop += 1
        createTabControlNumeric("pgm2", LangugaeManagment.LangBufferHash("Prm_J1939Enable"), "", "1", 2, 458, rowTop, getNthBit(OPMODE_3, 2, 0), 0, 0)
        rowTop += 1
        ' The engine-type row reads the whole CANSEL field, not a bit. It sits next to the J1939
        ' enable flag, which is OPMODE_3 position 2.
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_J1939EngineType"), "", "1", 2, 458, rowTop, CANSEL, 0, 0)
        rowTop += 1
        ' Only these last two rows of page 2 use x 705.
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_J1939SpeedAdjust"), "%", "1", 2, 705, rowTop, MTR_SPEED, 0, 0)
        rowTop += 1
        createTabControlNumeric("pgm2", LangugaeManagment.LangBufferHash("Prm_VOLVOSpeedToggle"), "", "1", 2, 705, rowTop, getNthBit(OPMODE_3, 7, 0), 0, 0)

        '------------------Basic Work out------------------
        Dim label1 As New Label()
        ' The schedule title on page 3 is a plain Label at a fixed pixel position (top 10, left
        ' 180). It is added outside the builders, so it takes no row index.
        With label1
            .AutoSize = True
            .Visible = True
            .Top = 10
            .Left = 180
            .BringToFront()
            .Text = LangugaeManagment.LangBufferHash.Item("strGenWeeklySchedule")
        End With
        TabControl1.TabPages(3).Controls.Add(label1)

        rowTop = 0
        Dim day As Integer
        ' Seven iterations, one per day, each producing an on and an off control in the same row:
        ' on at x 50, off at x 275.
        For day = 0 To 6
            ' day + 1 is evaluated as an integer before &, so day 0 gives the caption "1 "
            ' followed by the localized on text. Each WORKOUT entry is split: LowByte feeds the on
            ' control and HighByte the off control. day is passed as the last argument.
            createTabControlWorkout("work", day + 1 & " " & LangugaeManagment.LangBufferHash.Item("strGenOn"), 3, 50, rowTop, WORKOUT(day).LowByte, day)
            createTabControlWorkout("work", day + 1 & " " & LangugaeManagment.LangBufferHash.Item("strGenOff"), 3, 275, rowTop, WORKOUT(day).HighByte, day)
            rowTop += 1
        Next

        '----------------------1-PRM5-Engine Template-----------------
        Dim StrSipunitOhm As String = LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_ohms")
        ' The sensor tables on page 4 start at row 131 and never reset rowTop. The trace is: oil
        ' pressure 131 to 136, coolant 137 to 142, oil temperature 143 to 148, fuel level 149 to
        ' 154.
        rowTop = 131

        ' Each table has six points (index 0 to 5). Every point is a pair of controls in one row:
        ' the resistance at x 110 with the ohm unit, and the measured value at x 200. Only the
        ' first pair passes a table title and column captions.
        createTabControlSensor("OIL_TBL_", LangugaeManagment.LangBufferHash("strOilPress"), LangugaeManagment.LangBufferHash("lblResValue"), "0", StrSipunitOhm, 4, 110, rowTop, OIL_TBL(0).Resistor, "")
        ' Row 0 divides the raw value by ten in this method and passes the scale "0". Rows 1 to 5
        ' pass the raw value with "x0.1". For example, a raw 35 arrives here as 3.5 but would
        ' arrive as 35 in the other rows.
        createTabControlSensor("OIL_TBL_1", "", LangugaeManagment.LangBufferHash("lblOilPress"), "0", "bar", 4, 200, rowTop, OIL_TBL(0).Value / 10, "")
        rowTop += 1
        ' Later rows pass empty title and caption strings. The prefixes stay "OIL_TBL_" for
        ' resistances and "OIL_TBL_1" for values across all six rows.
        createTabControlSensor("OIL_TBL_", "", "", "0", StrSipunitOhm, 4, 110, rowTop, OIL_TBL(1).Resistor, "")
        createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 4, 200, rowTop, OIL_TBL(1).Value, "")
        rowTop += 1
        createTabControlSensor("OIL_TBL_", "", "", "0", StrSipunitOhm, 4, 110, rowTop, OIL_TBL(2).Resistor, "")
        createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 4, 200, rowTop, OIL_TBL(2).Value, "")
        rowTop += 1
        createTabControlSensor("OIL_TBL_", "", "", "0", StrSipunitOhm, 4, 110, rowTop, OIL_TBL(3).Resistor, "")
        createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 4, 200, rowTop, OIL_TBL(3).Value, "")
        rowTop += 1
        createTabControlSensor("OIL_TBL_", "", "", "0", StrSipunitOhm, 4, 110, rowTop, OIL_TBL(4).Resistor, "")
        createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 4, 200, rowTop, OIL_TBL(4).Value, "")
        rowTop += 1
        createTabControlSensor("OIL_TBL_", "", "", "0", StrSipunitOhm, 4, 110, rowTop, OIL_TBL(5).Resistor, "")
        createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 4, 200, rowTop, OIL_TBL(5).Value, "")
        rowTop += 1

        ' The coolant table uses the right-hand columns (x 400 and 490), but its rows continue at
        ' 137 rather than lining up with the oil-pressure rows.
        createTabControlSensor("TEMP_TBL_", LangugaeManagment.LangBufferHash("strCoolantTemp"), LangugaeManagment.LangBufferHash("lblResValue"), "0", StrSipunitOhm, 4, 400, rowTop, TEMP_TBL(0).Resistor, "")
        createTabControlSensor("TEMP_TBL_2", "", LangugaeManagment.LangBufferHash("lblCoolantTemp"), "0", "°C", 4, 490, rowTop, TEMP_TBL(0).Value, "")
        rowTop += 1
        createTabControlSensor("TEMP_TBL_", "", "", "0", StrSipunitOhm, 4, 400, rowTop, TEMP_TBL(1).Resistor, "")
        createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 4, 490, rowTop, TEMP_TBL(1).Value, "")
        rowTop += 1
        createTabControlSensor("TEMP_TBL_", "", "", "0", StrSipunitOhm, 4, 400, rowTop, TEMP_TBL(2).Resistor, "")
        createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 4, 490, rowTop, TEMP_TBL(2).Value, "")
        rowTop += 1
        createTabControlSensor("TEMP_TBL_", "", "", "0", StrSipunitOhm, 4, 400, rowTop, TEMP_TBL(3).Resistor, "")
        createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 4, 490, rowTop, TEMP_TBL(3).Value, "")
        rowTop += 1
        createTabControlSensor("TEMP_TBL_", "", "", "0", StrSipunitOhm, 4, 400, rowTop, TEMP_TBL(4).Resistor, "")
        createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 4, 490, rowTop, TEMP_TBL(4).Value, "")
        rowTop += 1
        createTabControlSensor("TEMP_TBL_", "", "", "0", StrSipunitOhm, 4, 400, rowTop, TEMP_TBL(5).Resistor, "")
        createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 4, 490, rowTop, TEMP_TBL(5).Value, "")
        rowTop += 1


        ' The oil-temperature and fuel-level tables go through createTabControlSensor2 instead of
        ' createTabControlSensor. They keep the same pattern: six pairs, with captions only on row
        ' 0.
        createTabControlSensor2("OIL_TEMP_TBL_", LangugaeManagment.LangBufferHash("strOilTempSender"), LangugaeManagment.LangBufferHash("lblResValue"), "0", StrSipunitOhm, 4, 110, rowTop, OIL_TMP_TBL(0).Resistor, "")
        createTabControlSensor2("OIL_TEMP_TBL_2", "", LangugaeManagment.LangBufferHash("lblOilTempSender"), "0", "°C", 4, 200, rowTop, OIL_TMP_TBL(0).Value, "")
        rowTop += 1
        createTabControlSensor2("OIL_TEMP_TBL_", "", "", "0", StrSipunitOhm, 4, 110, rowTop, OIL_TMP_TBL(1).Resistor, "")
        createTabControlSensor2("OIL_TEMP_TBL_2", "", "", "0", "°C", 4, 200, rowTop, OIL_TMP_TBL(1).Value, "")
        rowTop += 1
        createTabControlSensor2("OIL_TEMP_TBL_", "", "", "0", StrSipunitOhm, 4, 110, rowTop, OIL_TMP_TBL(2).Resistor, "")
        createTabControlSensor2("OIL_TEMP_TBL_2", "", "", "0", "°C", 4, 200, rowTop, OIL_TMP_TBL(2).Value, "")
        rowTop += 1
        createTabControlSensor2("OIL_TEMP_TBL_", "", "", "0", StrSipunitOhm, 4, 110, rowTop, OIL_TMP_TBL(3).Resistor, "")
        createTabControlSensor2("OIL_TEMP_TBL_2", "", "", "0", "°C", 4, 200, rowTop, OIL_TMP_TBL(3).Value, "")
        rowTop += 1
        createTabControlSensor2("OIL_TEMP_TBL_", "", "", "0", StrSipunitOhm, 4, 110, rowTop, OIL_TMP_TBL(4).Resistor, "")
        createTabControlSensor2("OIL_TEMP_TBL_2", "", "", "0", "°C", 4, 200, rowTop, OIL_TMP_TBL(4).Value, "")
        rowTop += 1
        createTabControlSensor2("OIL_TEMP_TBL_", "", "", "0", StrSipunitOhm, 4, 110, rowTop, OIL_TMP_TBL(5).Resistor, "")
        createTabControlSensor2("OIL_TEMP_TBL_2", "", "", "0", "°C", 4, 200, rowTop, OIL_TMP_TBL(5).Value, "")
        rowTop += 1

        ' The fuel table is back in the right-hand columns, on rows 149 to 154. Its values use %
        ' instead of a temperature unit.
        createTabControlSensor2("FUEL_LEV_TBL_", LangugaeManagment.LangBufferHash("strFuelLevel"), LangugaeManagment.LangBufferHash("lblResValue"), "0", StrSipunitOhm, 4, 400, rowTop, FUEL_LEV_SND_TBL(0).Resistor, "")
        createTabControlSensor2("FUEL_LEV_TBL_2", "", LangugaeManagment.LangBufferHash("lblFuelLevel"), "0", "%", 4, 490, rowTop, FUEL_LEV_SND_TBL(0).Value, "")
        rowTop += 1
        createTabControlSensor2("FUEL_LEV_TBL_", "", "", "0", StrSipunitOhm, 4, 400, rowTop, FUEL_LEV_SND_TBL(1).Resistor, "")
        createTabControlSensor2("FUEL_LEV_TBL_2", "", "", "0", "%", 4, 490, rowTop, FUEL_LEV_SND_TBL(1).Value, "")
        rowTop += 1
        createTabControlSensor2("FUEL_LEV_TBL_", "", "", "0", StrSipunitOhm, 4, 400, rowTop, FUEL_LEV_SND_TBL(2).Resistor, "")
        createTabControlSensor2("FUEL_LEV_TBL_2", "", "", "0", "%", 4, 490, rowTop, FUEL_LEV_SND_TBL(2).Value, "")
        rowTop += 1
        createTabControlSensor2("FUEL_LEV_TBL_", "", "", "0", StrSipunitOhm, 4, 400, rowTop, FUEL_LEV_SND_TBL(3).Resistor, "")
        createTabControlSensor2("FUEL_LEV_TBL_2", "", "", "0", "%", 4, 490, rowTop, FUEL_LEV_SND_TBL(3).Value, "")
        rowTop += 1
        createTabControlSensor2("FUEL_LEV_TBL_", "", "", "0", StrSipunitOhm, 4, 400, rowTop, FUEL_LEV_SND_TBL(4).Resistor, "")
        createTabControlSensor2("FUEL_LEV_TBL_2", "", "", "0", "%", 4, 490, rowTop, FUEL_LEV_SND_TBL(4).Value, "")
        rowTop += 1
        createTabControlSensor2("FUEL_LEV_TBL_", "", "", "0", StrSipunitOhm, 4, 400, rowTop, FUEL_LEV_SND_TBL(5).Resistor, "")
        createTabControlSensor2("FUEL_LEV_TBL_2", "", "", "0", "%", 4, 490, rowTop, FUEL_LEV_SND_TBL(5).Value, "")
        rowTop += 1

        '-----------------------------Outputs 5 Definitions-----------------------------------------

        Dim frameBox As New GroupBox()
        ' Four GroupBoxes split page 4 into a two-by-two grid: left at 30 or 330, top at 0 or 180,
        ' each 180 high. The upper pair is 293 wide and the lower pair 290.
        frameBox.Top = 0
        frameBox.Left = 30
        frameBox.Width = 293
        frameBox.Height = 180
        frameBox.SendToBack()
        TabControl1.TabPages(4).Controls.Add(frameBox)

        ' The frameBox variable is reused, but each frame is a new GroupBox, so all four stay on
        ' the page.
        frameBox = New GroupBox()
        frameBox.Top = 0
        frameBox.Left = 330
        frameBox.Width = 293
        frameBox.Height = 180
        frameBox.SendToBack()
        TabControl1.TabPages(4).Controls.Add(frameBox)

        frameBox = New GroupBox()
        frameBox.Top = 180
        frameBox.Left = 30
        frameBox.Width = 290
        frameBox.Height = 180
        frameBox.SendToBack()
        TabControl1.TabPages(4).Controls.Add(frameBox)

        frameBox = New GroupBox()
        frameBox.Top = 180
        frameBox.Left = 330
        frameBox.Width = 290
        frameBox.Height = 180
        frameBox.SendToBack()
        TabControl1.TabPages(4).Controls.Add(frameBox)

        ' Both localized strings are split on commas. The loop below copies entries 0 to 6 of the
        ' first list, so it needs at least seven entries or the index throws.
        Dim INDEFArr() As String = Split(LangugaeManagment.LangBufferHash.Item("StrParamIndef"), ",")
        Dim INDEFArrDesc() As String = Split(LangugaeManagment.LangBufferHash.Item("strParamIndefDesc547"), ",")
        Dim StrInDef(7) As String
        For day = 0 To 6
            StrInDef(day) = INDEFArr(day)
        Next
        ' An eighth fixed header completes the row of column titles, giving eight labels to match
        ' the eight x positions in loc.
        StrInDef(7) = "Terminal"
        Dim loc() As Integer = {110, 240, 340, 460, 540, 600, 675, 735}


        ' StrInDef has bounds 0 to 7, so loc(day) stays within the eight positions. Every header
        ' is placed at pixel top 15 on page 5.
        For day = LBound(StrInDef) To UBound(StrInDef)
            Dim Lables As New Label()
            With Lables
                .AutoSize = True
                .Visible = True
                .Top = 15
                .BringToFront()
                .Text = StrInDef(day)
                .Left = loc(day)
            End With
            TabControl1.TabPages(5).Controls.Add(Lables)


        Next

        ' The seven input rows use rows 1 to 7, so after the last one rowTop is 8.
        rowTop = 1

        ' The description text is looked up by the input's own value: if INDEF_547(0) is 3, the
        ' fourth comma-separated entry of the description list is used. A value at or beyond that
        ' list's length throws. INDEF(0) is passed alongside.
        createTabControlInDef("INDEF", LangugaeManagment.LangBufferHash("Prm_input_description_array_547_0"), 5, 70, rowTop, INDEF_547(0), INDEFArrDesc(INDEF_547(0)), INDEF(0))
        rowTop += 1
        createTabControlInDef("INDEF", LangugaeManagment.LangBufferHash("Prm_input_description_array_547_1"), 5, 70, rowTop, INDEF_547(1), INDEFArrDesc(INDEF_547(1)), INDEF(1))
        rowTop += 1
        createTabControlInDef("INDEF", LangugaeManagment.LangBufferHash("Prm_input_description_array_547_2"), 5, 70, rowTop, INDEF_547(2), INDEFArrDesc(INDEF_547(2)), INDEF(2))
        rowTop += 1
        createTabControlInDef("INDEF", LangugaeManagment.LangBufferHash("Prm_input_description_array_547_3"), 5, 70, rowTop, INDEF_547(3), INDEFArrDesc(INDEF_547(3)), INDEF(3))
        rowTop += 1
        createTabControlInDef("INDEF", LangugaeManagment.LangBufferHash("Prm_input_description_array_547_4"), 5, 70, rowTop, INDEF_547(4), INDEFArrDesc(INDEF_547(4)), INDEF(4))
        rowTop += 1
        createTabControlInDef("INDEF", LangugaeManagment.LangBufferHash("Prm_input_description_array_547_5"), 5, 70, rowTop, INDEF_547(5), INDEFArrDesc(INDEF_547(5)), INDEF(5))
        rowTop += 1
        createTabControlInDef("INDEF", LangugaeManagment.LangBufferHash("Prm_input_description_array_547_6"), 5, 70, rowTop, INDEF_547(6), INDEFArrDesc(INDEF_547(6)), INDEF(6))
        rowTop += 1

        Dim relayLabel As Label
        ' The relay headers come from LocRM.GetString, not from LangBufferHash. locArr holds only
        ' three x positions, so the string must split into at most three entries or locArr(day)
        ' goes out of range.
        Dim StrOutDef() As String = Split(LocRM.GetString("strParamRelayDef"), ",")
        Dim locArr() As Integer = {110, 360, 610}
        For day = LBound(StrOutDef) To UBound(StrOutDef)
            relayLabel = New Label()
            With relayLabel
                .AutoSize = True
                .Visible = True
                ' Relay headers sit at pixel top 230, independent of rowTop.
                .Top = 230
                .BringToFront()
                .Text = StrOutDef(day)
                .Left = locArr(day)
            End With
            TabControl1.TabPages(5).Controls.Add(relayLabel)
        Next

        ' rowTop goes from 8 to 11, so the relay rows start below the input rows and the gap
        ' leaves room for the headers.
        rowTop += 3
        createTabControlRelDef("RELDEF1", LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_0"), 5, 70, rowTop, RELAY_CNF(0))
        rowTop += 1
        createTabControlRelDef("RELDEF2", LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_1"), 5, 70, rowTop, RELAY_CNF(1))
        ' The relays form three columns that all start at row 11: RELDEF1 and 2 at x 70 on rows 11
        ' and 12, then this step moves back to 11 for the second column.
        rowTop -= 1

        ' RELDEF3 to RELDEF10 fill x 325 on rows 11 to 18.
        createTabControlRelDef("RELDEF3", LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_2"), 5, 325, rowTop, RELAY_CNF(2))
        rowTop += 1
        createTabControlRelDef("RELDEF4", LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_3"), 5, 325, rowTop, RELAY_CNF(3))
        rowTop += 1
        createTabControlRelDef("RELDEF5", LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_4"), 5, 325, rowTop, RELAY_CNF(4))
        rowTop += 1
        createTabControlRelDef("RELDEF6", LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_5"), 5, 325, rowTop, RELAY_CNF(5))
        rowTop += 1
        createTabControlRelDef("RELDEF7", LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_6"), 5, 325, rowTop, RELAY_CNF(6))
        rowTop += 1
        createTabControlRelDef("RELDEF8", LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_7"), 5, 325, rowTop, RELAY_CNF(7))
        rowTop += 1
        createTabControlRelDef("RELDEF9", LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_8"), 5, 325, rowTop, RELAY_CNF(8))
        rowTop += 1
        createTabControlRelDef("RELDEF10", LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_9"), 5, 325, rowTop, RELAY_CNF(9))
        ' Moving back by seven from 18 returns to row 11 for the third column.
        rowTop -= 7

        ' RELDEF11 to RELDEF18 fill x 580 on rows 11 to 18. The three column starts (70, 325, 580)
        ' sit just left of the header positions 110, 360 and 610.
        createTabControlRelDef("RELDEF11", LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_10"), 5, 580, rowTop, RELAY_CNF(10))
        rowTop += 1
        createTabControlRelDef("RELDEF12", LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_11"), 5, 580, rowTop, RELAY_CNF(11))
        rowTop += 1
        createTabControlRelDef("RELDEF13", LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_12"), 5, 580, rowTop, RELAY_CNF(12))
        rowTop += 1
        createTabControlRelDef("RELDEF14", LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_13"), 5, 580, rowTop, RELAY_CNF(13))
        rowTop += 1
        createTabControlRelDef("RELDEF15", LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_14"), 5, 580, rowTop, RELAY_CNF(14))
        rowTop += 1
        createTabControlRelDef("RELDEF16", LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_15"), 5, 580, rowTop, RELAY_CNF(15))
        rowTop += 1
        createTabControlRelDef("RELDEF17", LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_16"), 5, 580, rowTop, RELAY_CNF(16))
        rowTop += 1
        createTabControlRelDef("RELDEF18", LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_17"), 5, 580, rowTop, RELAY_CNF(17))

        '-----------------------------PC settings-----------------------------------------

        createTabControl("pgm", programsOnlyPC(0), "", programTypesOnlyPC(0), 6, 200, 1, HOURS_RUN, 0, 0)
        ' The six telephone-number rows pass 21 and 16 as the trailing arguments, where the other
        ' pages pass 0 and 0.
        createTabControl("pgm", programsOnlyPC(1), "", programTypesOnlyPC(1), 6, 200, 2, TELNO1, 21, 16)
        createTabControl("pgm", programsOnlyPC(2), "", programTypesOnlyPC(2), 6, 200, 3, TELNO2, 21, 16)
        createTabControl("pgm", programsOnlyPC(3), "", programTypesOnlyPC(3), 6, 200, 4, TELNO3, 21, 16)
        createTabControl("pgm", programsOnlyPC(4), "", programTypesOnlyPC(4), 6, 200, 5, TELNO4, 21, 16)
        createTabControl("pgm", programsOnlyPC(5), "", programTypesOnlyPC(5), 6, 200, 6, TELNO5, 21, 16)
        createTabControl("pgm", programsOnlyPC(6), "", programTypesOnlyPC(6), 6, 200, 7, TELNO6, 21, 16)
        ' The last row passes 21 and 21, differing from the telephone rows in the final argument.
        createTabControl("pgm", programsOnlyPC(7), "", programTypesOnlyPC(7), 6, 200, 8, SIID, 21, 21)


    End Sub

End Class
