Partial Public Class frmParameters119
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds all six tabs from scratch. Every page is emptied first so that calling this again
    ''' does not stack a second set of rows over the old ones. The values shown are the ones
    ''' getParameters leaves in the fields at the time of the call.
    ''' </summary>
    Private Sub initComponents()
        ' Nothing in this method turns this menu item back on, so it stays disabled after every
        ' rebuild until other code enables it.
        MenuItem10.Enabled = False

        'init componnets
        clearTabPage(TabControl1.TabPages(0))
        ' From here on each page index has a fixed role: pages 0 to 2 hold the parameter rows,
        ' page 3 holds the sensor tables and their frames, page 4 holds the input and relay rows,
        ' and page 5 holds the PC-only rows built at the end of this method.
        clearTabPage(TabControl1.TabPages(1))
        clearTabPage(TabControl1.TabPages(2))

        clearTabPage(TabControl1.TabPages(3)) '3 - sensor/indef tabs
        clearTabPage(TabControl1.TabPages(4)) '4 - relay Programming tab

        clearTabPage(TabControl1.TabPages(5))

        ' Must run before any row is created, because each create call below is handed the field's
        ' current value (lcd_contrast, OPMODE_1 and so on). Moving it later would build the rows
        ' from whatever the fields held before.
        getParameters()

        'line position
        Dim k As Integer = 0 'Values 0,1,2,3,4,...
        Dim j As Integer  'indefinit array

        ' Row pattern used throughout: prefix, translated label, unit, scale text, tab page index,
        ' a number, row index k, value. The tab index must match the TabPages index cleared above,
        ' and k must grow by one per row or two rows land on the same line.
        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_lcd_contrast"), "", "1", 0, 200, k, lcd_contrast)
        ' For text-box rows on tabs 0 to 2, createTabControl hands k to getLimits. getLimits then
        ' reads programLimits0, programLimits1 or programLimits2 at that same index. So k is also
        ' the position of the row's limit entry, and the rows must keep the order of those lists.
        k = k + 1
        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_secondaryLang"), "", "1", 0, 200, k, secondaryLang)
        k += 1

        ' Several option flags share one OPMODE byte, so each such row shows a single bit through
        ' getNthBit rather than the whole field.
        createTabControlNumeric("pgm0", LangugaeManagment.LangBufferHash("Prm_Line2lineVoltages"), "", "1", 0, 200, k, getNthBit(OPMODE_1, 4, 0))
        ' createTabControlNumeric caps its spinner at Maximum 1, which fits a single bit. These
        ' spinner rows get no Leave handler and no limit entry, so only the 0-to-1 range bounds
        ' them.
        k += 1

        ' This bit is shown in a text box, not a spinner. It therefore takes the text-box path:
        ' scaling through formatDataValue, a limit stored at index k, and textChanges when focus
        ' leaves the box.
        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_GensetdefaultDisp"), "", "1", 0, 200, k, getNthBit(OPMODE_4, 6, 7))
        k += 1

        ' A translated unit key supplies the unit label. createTabControl writes the unit only for
        ' rows on tabs 0 to 2, so the same call aimed at another page would show no unit.
        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_HOLDOFF"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 0, 200, k, HOLDOFF)
        k += 1
        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_HORN_TIM"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 0, 200, k, HORN_TIM)
        k += 1

        createTabControlNumeric("pgm0", LangugaeManagment.LangBufferHash("Prm_IntermittentAlmRly"), "", "1", 0, 200, k, getNthBit(OPMODE_1, 7, 0))
        k += 1
        createTabControlNumeric("pgm0", LangugaeManagment.LangBufferHash("Prm_ChargeAltShutdown"), "", "1", 0, 200, k, getNthBit(OPMODE_1, 2, 0))
        k += 1

        createTabControlNumeric("pgm0", LangugaeManagment.LangBufferHash("Prm_EmergencyBackupMode"), "", "1", 0, 200, k, getNthBit(OPMODE_1, 5, 0))
        k += 1

        createTabControlNumeric("pgm0", LangugaeManagment.LangBufferHash("Prm_DelayedSimulateMains"), "", "1", 0, 200, k, getNthBit(OPMODE_4, 0, 0))
        k += 1

        ' The modem rows use the prefix "modem0" but still sit on tab 0 and take the next k, so
        ' they appear in order among the general rows.
        createTabControlNumeric("modem0", LangugaeManagment.LangBufferHash("Prm_SMSEnable"), "", "1", 0, 200, k, getNthBit(OPMODE_2, 6, 0))
        ' Because the prefix contains "modem", the create helpers leave these controls disabled
        ' whatever the show flags say. getLimits also has no branch for "modem0", so MOD_ADDRESS
        ' gets no limit entry.
        k += 1

        createTabControl("modem0", LangugaeManagment.LangBufferHash("Prm_MOD_ADDRESS"), "", "1", 0, 200, k, MOD_ADDRESS)
        k += 1


        createTabControlNumeric("pgm0", LangugaeManagment.LangBufferHash("Prm_OilPressinPSI"), "", "1", 0, 200, k, getNthBit(OPMODE_4, 4, 0))
        k += 1

        createTabControlNumeric("pgm0", LangugaeManagment.LangBufferHash("Prm_TemperatureinF"), "", "1", 0, 200, k, getNthBit(OPMODE_4, 5, 0))
        k += 1

        ' A text-box top is (k Mod 25) * 22 + 10, so this row at k 14 sits at 14 * 22 + 10 = 318
        ' pixels.
        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_MAX_RUNTIM"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_hour"), "1", 0, 200, k, MAX_RUNTIM)
        k += 1

        ' The "V" unit makes createTabControl rewrite the scaled text with one decimal, so a
        ' stored 5 shows as 5.0.
        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_VOLT_HYST"), "V", "1", 0, 200, k, VOLT_HYST)
        k += 1
        createTabControlNumeric("pgm0", LangugaeManagment.LangBufferHash("Prm_RPMfromfrequency"), "", "1", 0, 200, k, getNthBit(OPMODE_2, 5, 0))
        k += 1

        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_crank_teeth_count"), "", "1", 0, 200, k, crank_teeth_count)
        k += 1

        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_fuel_pump_low_lim"), "%", "1", 0, 200, k, fuel_pump_low_lim)
        k += 1

        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_fuel_pump_high_lim"), "%", "1", 0, 200, k, fuel_pump_high_lim)
        k += 1

        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_OilPressSndFault"), "", "1", 0, 200, k, OilPressSndFault)
        k += 1
        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_TempSndFault"), "", "1", 0, 200, k, TempSndFault)
        k += 1
        createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_FuelLevSndFault"), "", "1", 0, 200, k, FuelLevSndFault)
        k += 1

        ' FUEL_TIM_OR_OPMODE_5 feeds four rows. Bit 5 goes here, bit 4 goes to the
        ' engine-control-only row below, and bits 1 and 0 go to the two crank-stop rows on tab 2.
        createTabControlNumeric("pgm0", LangugaeManagment.LangBufferHash("Prm_SecondaryVoltFreq"), "", "1", 0, 200, k, getNthBit(FUEL_TIM_OR_OPMODE_5, 5, 0))
        k += 1

        createTabControlNumeric("pgm0", LangugaeManagment.LangBufferHash("Prm_single_phase_enable"), "", "1", 0, 200, k, single_phase_enable)
        k += 1

        ' At k 25 the row wraps. (25 Mod 25) * 22 + 15 puts the spinner back at the top, and x 450
        ' moves it into a second column with its title at 450 - 175 = 275.
        createTabControlNumeric("pgm0", LangugaeManagment.LangBufferHash("Prm_EngineControlonly"), "", "1", 0, 450, k, getNthBit(FUEL_TIM_OR_OPMODE_5, 4, 0))
        ' The last row of tab 0 resets k to 0 instead of advancing it, so tab 1 starts at its own
        ' first line.
        k = 0

        '---------------------------------------------------------------
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_CurrentTransfRatio"), "A", "1", 1, 200, k, RATIO.Value)
        ' Tab 1 holds 22 rows, k 0 to 21, all at x 200. The lowest text box sits at 21 * 22 + 10 =
        ' 472, so no row on this tab reaches the k 25 wrap.
        k = k + 1
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_OvercurrentLimit"), "A", "1", 1, 200, k, OVERCURR.Value)
        k = k + 1
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_3PhasePower"), "KW", "1", 1, 200, k, THREE_PHASE_POWER)
        k = k + 1
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_ExcessPowerLimit"), "KW", "1", 1, 200, k, EXC_POWER.Value)
        k = k + 1
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_OVL_TIMOUT"), "sec", "1", 1, 200, k, OVL_TIMOUT)
        k = k + 1

        ' Generator voltage limits use scale "x2", so a stored 110 corresponds to 220 V.
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_GEN_LOW"), "V", "x2", 1, 200, k, GEN_LOW)
        k = k + 1
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_GEN_LOW_Warning"), "V", "x2", 1, 200, k, GEN_LOW_Warning)
        k = k + 1
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_GEN_HIGH_Warning"), "V", "x2", 1, 200, k, GEN_HIGH_Warning)
        k = k + 1

        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_GEN_HIGH"), "V", "x2", 1, 200, k, GEN_HIGH)
        k = k + 1

        ' Battery limits use scale "x0.2", so a stored 60 corresponds to 12.0 V.
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_BAT_LOW"), "V", "x0.2", 1, 200, k, BAT_LOW)
        ' The scale x0.2 combines with one-decimal rounding. A stored 61 gives 0.2 * 61 =
        ' 12.200000000000001, formatDataValue rounds that to 12.2, and the "V" unit keeps the
        ' decimal, so the box shows 12.2.
        k = k + 1
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_BAT_WARN"), "V", "x0.2", 1, 200, k, BAT_WARN)
        k = k + 1
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_BAT_STOP"), "V", "x0.2", 1, 200, k, BAT_STOP)
        k = k + 1

        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_GC_TIM"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 1, 200, k, GC_TIM)
        k = k + 1

        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_Reverse_Power_Warning"), "KW", "1", 1, 200, k, Reverse_Power_Warning)
        k = k + 1
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_Reverse_Power_Loaddump"), "KW", "1", 1, 200, k, Reverse_Power_Loaddump)
        k = k + 1

        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_shed_low"), "KW", "1", 1, 200, k, shed_low)
        k = k + 1
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_shed_high"), "KW", "1", 1, 200, k, shed_high)
        k = k + 1
        ' "x1" is not a case in formatDataValue, so it falls to Case Else and uses a factor of 1,
        ' exactly like "1".
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_2ndOvercurrentLimit"), "A", "x1", 1, 200, k, SC_OVERCURR.Value)
        k = k + 1
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_sec_genset_low_volt_shut"), "V", "x2", 1, 200, k, sec_genset_low_volt_shut)
        k = k + 1
        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_sec_gen_low_volt_warn"), "V", "x2", 1, 200, k, sec_gen_low_volt_warn)
        k = k + 1

        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_sec_gen_high_volt_warn"), "V", "x2", 1, 200, k, sec_gen_high_volt_warn)
        k = k + 1

        createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_sec_genset_high_volt_shut"), "V", "x2", 1, 200, k, sec_genset_high_volt_shut)

        '---------------------------------------------------------------


        k = 0
        '-----------------------------------------------------------------
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_FR_L_STOP"), "Hz", "1", 2, 200, k, FR_L_STOP)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_FR_L_WARN"), "Hz", "1", 2, 200, k, FR_L_WARN)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_FR_H_WARN"), "Hz", "1", 2, 200, k, FR_H_WARN)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_FR_H_STOP"), "Hz", "1", 2, 200, k, FR_H_STOP)
        k = k + 1
        ' Oil limits are stored in tenths. With "x0.1" a stored 20 shows as 2.0, and the "bar"
        ' unit keeps the one decimal in the text.
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_OIL_WARN"), "bar", "x0.1", 2, 200, k, OIL_WARN)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_OIL_STOP"), "bar", "x0.1", 2, 200, k, OIL_STOP)
        k = k + 1

        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_TEMP_WARN"), "°C", "1", 2, 200, k, TEMP_WARN)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_TEMP_STOP"), "°C", "1", 2, 200, k, TEMP_STOP)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_OIL_SENSOR"), "", "1", 2, 200, k, OIL_SENSOR)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_TEMP_SENSOR"), "", "1", 2, 200, k, TEMP_SENSOR)
        k = k + 1

        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_HEAT_TEMP"), "°C", "1", 2, 200, k, HEAT_TEMP)
        k = k + 1

        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_engine_start_delay"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, k, engine_start_delay)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_PREH_TIM"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, k, PREH_TIM)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_START_TIM"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, k, START_TIM)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_ST_WT_TIM"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, k, ST_WT_TIM)
        k = k + 1


        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_HEAT_TIM"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, k, HEAT_TIM)
        k = k + 1

        ' x0.5 halves the stored value, so a stored 5 shows as 2.5 minutes. formatDataValueReverse
        ' doubles it back.
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_ COOL_TIM"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_min"), "x0.5", 2, 200, k, COOL_TIM)
        k = k + 1


        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_STOP_TIM"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, k, STOP_TIM)
        k = k + 1

        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_STARTS"), "", "1", 2, 200, k, STARTS)
        k = k + 1

        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_choke_timer"), "", "1", 2, 200, k, choke_timer)
        k = k + 1

        ' OPMODE_1 also feeds four rows on tab 0, through bits 4, 7, 2 and 5. This row shows bit
        ' 0.
        createTabControlNumeric("pgm2", LangugaeManagment.LangBufferHash("Prm_EngineHeatingMethod"), "", "1", 2, 200, k, getNthBit(OPMODE_1, 0, 0))
        k = k + 1

        ' The service interval uses scale "x50" hours, so a stored 10 corresponds to 500 hours.
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_SERV_HOURS"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_hour"), "x50", 2, 200, k, SERV_HOURS)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_SERV_PER"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_month"), "1", 2, 200, k, SERV_PER)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_IDLE_TIM"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, k, IDLE_TIM)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_GAS_TIM"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, k, GAS_TIM)
        k = k + 1


        ' This is the first row at x 456, and it has k 25. (25 Mod 25) * 22 + 10 = 10 puts it at
        ' the top of the second column, with its title at 456 - 175 = 281. Adding or removing a
        ' row above it shifts this column break.
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_low_fuel_warning"), "%", "1", 2, 456, k, low_fuel_warning)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_low_fuel_shutdown"), "%", "1", 2, 456, k, low_fuel_shutdown)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_fuel_consumption"), "%", "1", 2, 456, k, fuel_consumption)
        k = k + 1

        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_FuelLevelSenderOhms"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_ohms"), "1", 2, 456, k, PASS.Value)
        k = k + 1

        ' With "x0.1" a stored 255 shows as 25.5. A stored 250 shows as 25, because this row has
        ' no "bar" or "V" unit to force a decimal.
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_crank_cut_freq"), "Hz", "x0.1", 2, 456, k, crank_cut_freq)
        k = k + 1


        createTabControlNumeric("pgm2", "Crank Stop with Oil Pr", "", "1", 2, 456, k, getNthBit(FUEL_TIM_OR_OPMODE_5, 1, 0))
        k = k + 1

        createTabControlNumeric("pgm2", LangugaeManagment.LangBufferHash("Prm_CrankStopwithCharge"), "", "1", 2, 456, k, getNthBit(FUEL_TIM_OR_OPMODE_5, 0, 0))
        k = k + 1

        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_Low_Rpm_Shutdown"), "rpm", "1", 2, 456, k, Low_Rpm_Shutdown)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_Low_Rpm_Warning"), "rpm", "1", 2, 456, k, Low_Rpm_Warning)
        k = k + 1

        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_High_Rpm_Warning"), "rpm", "1", 2, 456, k, High_Rpm_Warning)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_High_Rpm_Shutdown"), "rpm", "1", 2, 456, k, High_Rpm_Shutdown)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_Fan_Temp_On"), "°C", "1", 2, 456, k, Fan_Temp_On)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_Fan_Temp_Off"), "°C", "1", 2, 456, k, Fan_Temp_Off)
        k = k + 1

        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_sec_genset_low_freq_shut"), "Hz", "1", 2, 456, k, sec_genset_low_freq_shut)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_sec_genset_low_freq_warn"), "Hz", "1", 2, 456, k, sec_genset_low_freq_warn)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_sec_genset_high_freq_warn"), "Hz", "1", 2, 456, k, sec_genset_high_freq_warn)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_sec_genset_high_freq_shut"), "Hz", "1", 2, 456, k, sec_genset_high_freq_shut)

        ' This increment comes after the secondary-frequency rows, so the four SC_RPM rows take k
        ' 42 to 45.
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_SC_RPM_LOW_SHUT"), "rpm", "1", 2, 456, k, SC_RPM_LOW_SHUT)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_SC_RPM_lOW_WARN"), "rpm", "1", 2, 456, k, SC_RPM_lOW_WARN)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_SC_RPM_HIGH_WARN"), "rpm", "1", 2, 456, k, SC_RPM_HIGH_WARN)
        k = k + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_SC_RPM_HIGH_SHUT"), "rpm", "1", 2, 456, k, SC_RPM_HIGH_SHUT)
        ' Engine-bus rows exist only when the device string equals "119-J" exactly. For any other
        ' device the tab ends at the SC_RPM_HIGH_SHUT row and these four fields get no control.
        If (OSChooseDevice = "119-J") Then
            ' With these extra rows k reaches 49. (49 Mod 25) * 22 + 15 = 543 is the spinner top
            ' of the last row.
            k = k + 1
            createTabControlNumeric("pgm2", LangugaeManagment.LangBufferHash("Prm_J1939Enable"), "", "1", 2, 456, k, getNthBit(OPMODE_3, 2, 0))
            k = k + 1
            ' CANSEL and MTR_SPEED are text-box rows, so their limits come from programLimits2 at
            ' k 47 and 48.
            createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_J1939EngineType"), "", "1", 2, 456, k, CANSEL)
            k = k + 1
            createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_J1939SpeedAdjust"), "%", "1", 2, 456, k, MTR_SPEED)
            k = k + 1
            createTabControlNumeric("pgm2", LangugaeManagment.LangBufferHash("Prm_VOLVOSpeedToggle"), "", "1", 2, 456, k, getNthBit(OPMODE_3, 7, 0))
        End If


        '----------------------------------------------------------------------
        'SENSORS
        '----------------------------------------------------------------------

        Dim strRes As String = LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_ohms")
        '----------------------------------------------
        k = 131
        ' Sensor rows start at k 131 because createTabControlSensor computes its top as ((Index -
        ' 131) Mod 6) * 22 + 32. So k 131 lands at 32 and each table holds six lines. The resistor
        ' box and the value box of a pair share k, so they sit on the same line.
        createTabControlSensor("OIL_TBL_", LangugaeManagment.LangBufferHash("strOilPress"), LangugaeManagment.LangBufferHash("lblResValue"), "0", strRes, 3, 110, k, OIL_TBL(0).Resistor, "")
        ' Only this first oil point converts tenths to bar here, with "/" (floating division in
        ' VB, so 35 gives 3.5) and scale "0". Points 1 to 5 pass the raw value with scale "x0.1".
        createTabControlSensor("OIL_TBL_1", "", LangugaeManagment.LangBufferHash("lblOilPress"), "0", "bar", 3, 200, k, OIL_TBL(0).Value / 10, "")
        k = k + 1
        ' Rows after the first pass an empty title and header. The helper then places the empty
        ' label at the box's x instead of 108 pixels to its left.
        createTabControlSensor("OIL_TBL_", "", "", "0", strRes, 3, 110, k, OIL_TBL(1).Resistor, "")
        createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 3, 200, k, OIL_TBL(1).Value, "")
        k = k + 1
        createTabControlSensor("OIL_TBL_", "", "", "0", strRes, 3, 110, k, OIL_TBL(2).Resistor, "")
        createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 3, 200, k, OIL_TBL(2).Value, "")
        k = k + 1
        createTabControlSensor("OIL_TBL_", "", "", "0", strRes, 3, 110, k, OIL_TBL(3).Resistor, "")
        createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 3, 200, k, OIL_TBL(3).Value, "")
        k = k + 1
        createTabControlSensor("OIL_TBL_", "", "", "0", strRes, 3, 110, k, OIL_TBL(4).Resistor, "")
        createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 3, 200, k, OIL_TBL(4).Value, "")
        k = k + 1
        createTabControlSensor("OIL_TBL_", "", "", "0", strRes, 3, 110, k, OIL_TBL(5).Resistor, "")
        createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 3, 200, k, OIL_TBL(5).Value, "")
        k = k + 1
        '----------------------------------------------
        createTabControlSensor("TEMP_TBL_", LangugaeManagment.LangBufferHash("strCoolantTemp"), LangugaeManagment.LangBufferHash("lblResValue"), "0", strRes, 3, 400, k, TEMP_TBL(0).Resistor, "")
        ' The temperature table continues from k 137, and (137 - 131) Mod 6 = 0 puts its first
        ' line back at top 32, beside the oil table. The helper adds 40 to each x, so the resistor
        ' box sits at 440 and the value box at 530.
        createTabControlSensor("TEMP_TBL_2", "", LangugaeManagment.LangBufferHash("lblCoolantTemp"), "0", "°C", 3, 490, k, TEMP_TBL(0).Value, "")
        k = k + 1
        createTabControlSensor("TEMP_TBL_", "", "", "0", strRes, 3, 400, k, TEMP_TBL(1).Resistor, "")
        createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 3, 490, k, TEMP_TBL(1).Value, "")
        k = k + 1
        createTabControlSensor("TEMP_TBL_", "", "", "0", strRes, 3, 400, k, TEMP_TBL(2).Resistor, "")
        createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 3, 490, k, TEMP_TBL(2).Value, "")
        k = k + 1
        createTabControlSensor("TEMP_TBL_", "", "", "0", strRes, 3, 400, k, TEMP_TBL(3).Resistor, "")
        createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 3, 490, k, TEMP_TBL(3).Value, "")
        k = k + 1
        createTabControlSensor("TEMP_TBL_", "", "", "0", strRes, 3, 400, k, TEMP_TBL(4).Resistor, "")
        createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 3, 490, k, TEMP_TBL(4).Value, "")
        k = k + 1
        createTabControlSensor("TEMP_TBL_", "", "", "0", strRes, 3, 400, k, TEMP_TBL(5).Resistor, "")
        createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 3, 490, k, TEMP_TBL(5).Value, "")
        '----------------------------------------------
        '----------------------------------------------------------------------
        'INDifInED PARAMETRS
        '----------------------------------------------------------------------
        k = k + 1

        '-- groups ---
        Dim g1 As Windows.Forms.GroupBox = New GroupBox
        ' With the sensor helper's +40, the oil boxes sit at x 150 and 240 and the lines run from
        ' top 32 to 142. This frame, spanning x 30 to 320 and y 0 to 180, encloses them.
        ' SendToBack keeps it behind the boxes.
        g1.Top = 0
        g1.Left = 30
        g1.Width = 290
        g1.Height = 180
        g1.SendToBack()
        TabControl1.TabPages(3).Controls.Add(g1)

        ' The same variable is reused for the second frame. The first frame stays on the page
        ' because the page's control collection holds it. The two 290-wide frames at 30 and 330
        ' leave a 10-pixel gap (30 + 290 = 320).
        g1 = New GroupBox 'SECOND COL
        g1.Top = 0
        g1.Left = 330
        g1.Width = 290
        g1.Height = 180
        g1.SendToBack()
        TabControl1.TabPages(3).Controls.Add(g1)
        '-------------------------------------------------------------------------------------------------


        Dim idef() As String = Split(LangugaeManagment.LangBufferHash("StrParamIndef"), ",", -1, CompareMethod.Binary)
        Dim idef2() As String = Split(LangugaeManagment.LangBufferHash("strParamIndefDesc547"), ",", -1, CompareMethod.Binary)
        ' Eight slots, 0 to 7: seven translated names plus the fixed "Terminal" column. This count
        ' must match the eight x positions in mColl, one per header.
        Dim myIndeinedNames(7) As String
        Dim i As Integer

        For i = 0 To 6
            myIndeinedNames(i) = idef(i)
        Next
        'print lbls
        myIndeinedNames(7) = "Terminal"
        ' Left edge of each input header, in the same order as myIndeinedNames. Adding a column
        ' means adding a name and a position together.
        Dim mColl() As Integer = {110, 240, 340, 460, 540, 600, 675, 730}

        Dim j1, j2 As Integer
        Dim mLab As Windows.Forms.Label
        ' The headers go on tab 4 at top 15. The first input row lands below them at 1 * 22 + 10 =
        ' 32, because k is set to 1 next.
        For j1 = LBound(myIndeinedNames) To UBound(myIndeinedNames)
            mLab = New Windows.Forms.Label
            With mLab
                .AutoSize = True
                .Visible = True
                .Top = 15
                .BringToFront()
                .Text = myIndeinedNames(j1)
                .Left = mColl(j1)
            End With
            TabControl1.TabPages(4).Controls.Add(mLab)
        Next
        k = 1

        ' The middle argument indexes idef2 with the input's stored setting, so every INDEF_547
        ' value must be a valid position in the translated description list. A value past its end
        ' throws here and stops the whole tab build.
        createTabControlInDef("INDEF", LangugaeManagment.LangBufferHash("Prm_input_description_array_547_0"), 4, 70, k, INDEF_547(0), idef2(INDEF_547(0)), INDEF(0))
        k = k + 1
        createTabControlInDef("INDEF", LangugaeManagment.LangBufferHash("Prm_input_description_array_547_1"), 4, 70, k, INDEF_547(1), idef2(INDEF_547(1)), INDEF(1))
        k = k + 1
        createTabControlInDef("INDEF", LangugaeManagment.LangBufferHash("Prm_input_description_array_547_2"), 4, 70, k, INDEF_547(2), idef2(INDEF_547(2)), INDEF(2))
        k = k + 1
        createTabControlInDef("INDEF", LangugaeManagment.LangBufferHash("Prm_input_description_array_547_3"), 4, 70, k, INDEF_547(3), idef2(INDEF_547(3)), INDEF(3))
        k = k + 1
        createTabControlInDef("INDEF", LangugaeManagment.LangBufferHash("Prm_input_description_array_547_4"), 4, 70, k, INDEF_547(4), idef2(INDEF_547(4)), INDEF(4))
        k = k + 1
        '----------------------------------------------------------------------
        'RELAY PROGRAMIg+


        'lbls
        Dim idef10() As String = Split(LocRM.GetString("strParamRelayDef"), ",", -1, CompareMethod.Binary)
        Dim mColl1() As Integer = {110, 360, 610}

        Dim yy1 As Windows.Forms.Label
        ' The last two items of the relay list get no header here. mColl1 holds three positions,
        ' so the list may have at most five items or mColl1(j1) throws; with fewer than three
        ' items no header is drawn.
        For j1 = LBound(idef10) To UBound(idef10) - 2
            yy1 = New Windows.Forms.Label
            With yy1
                .AutoSize = True
                .Visible = True
                .Top = 190
                .BringToFront()
                .Text = idef10(j1)
                .Left = mColl1(j1)
            End With
            TabControl1.TabPages(4).Controls.Add(yy1)
        Next
        ' After the five input rows k is 6, and adding 3 gives 9. The first relay row therefore
        ' sits at 9 * 22 + 10 = 208, just below the relay headers at top 190.
        k = k + 3

        createTabControlRelDef("RELDEF1", LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_0"), 4, 70, k, RELAY_CNF(0))
        k = k + 1

        createTabControlRelDef("RELDEF2", LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_1"), 4, 70, k, RELAY_CNF(1))

        k = k - 1
        '---------------------------------------------------------------
        createTabControl("pgm", programsOnlyPC(0), "", programTypesOnlyPC(0), 5, 200, 1, HOURS_RUN)
        ' The trailing 21 and 16 widen the box to 80 + 21 = 101 pixels and cap typing at 16
        ' characters. The SIID row below allows 21 characters.
        createTabControl("pgm", programsOnlyPC(1), "", programTypesOnlyPC(1), 5, 200, 2, TELNO1, 21, 16)
        createTabControl("pgm", programsOnlyPC(2), "", programTypesOnlyPC(2), 5, 200, 3, TELNO2, 21, 16)
        createTabControl("pgm", programsOnlyPC(3), "", programTypesOnlyPC(3), 5, 200, 4, TELNO3, 21, 16)
        createTabControl("pgm", programsOnlyPC(4), "", programTypesOnlyPC(4), 5, 200, 5, TELNO4, 21, 16)
        createTabControl("pgm", programsOnlyPC(5), "", programTypesOnlyPC(5), 5, 200, 6, TELNO5, 21, 16)
        createTabControl("pgm", programsOnlyPC(6), "", programTypesOnlyPC(6), 5, 200, 7, TELNO6, 21, 16)
        createTabControl("pgm", programsOnlyPC(7), "", programTypesOnlyPC(7), 5, 200, 8, SIID, 21, 21)
        '---------------------------------------------------------------
    End Sub

    ''' <summary>
    ''' Rebuilds every lookup list from comma-separated translated text. Each loop fills slot i and
    ''' then grows the array by one, so "a,b,c" ends as {a, b, c, ""} with UBound 3. That trailing
    ''' empty slot is why readers such as createTabControlRelDef stop at UBound - 1.
    ''' </summary>
    Private Sub getParameters()
        Dim i As Integer
        ' The 201-slot size is dropped at the first Split, which assigns a new array to arrValue.
        Dim arrValue(200) As String
        ' Any failure inside is swallowed. The lists are then filled up to the failing step, and
        ' the rest keep their single empty slot.
        Try
            ' Resetting each list to one slot without Preserve means a repeated call does not
            ' append a second copy of every entry.
            ReDim programs(0) : ReDim programTypes(0) : ReDim programLimits(0) : ReDim programLimits0(0) : ReDim programLimits1(0) : ReDim programLimits2(0) : ReDim programUnits(0)
            ReDim programUnits0(0) : ReDim programUnits1(0) : ReDim programUnits2(0) : ReDim generalCounters(0) : ReDim relayDefinitions(0) : ReDim programsOnlyPC(0) : ReDim programTypesOnlyPC(0)
            ReDim programLimitsOnlyPC(0) : ReDim programUnitsOnlyPC(0)
            arrValue = Split(LangBufferHash("programs_119"), ",") : For i = 0 To UBound(arrValue) : programs(i) = arrValue(i) : ReDim Preserve programs(UBound(programs) + 1) : Next
            arrValue = Split(LangBufferHash("programtypesStr_119"), ",") : For i = 0 To UBound(arrValue) : programTypes(i) = arrValue(i) : ReDim Preserve programTypes(UBound(programTypes) + 1) : Next
            arrValue = Split(LangBufferHash("programlimitsStr_119"), ",") : For i = 0 To UBound(arrValue) : programLimits(i) = arrValue(i) : ReDim Preserve programLimits(UBound(programLimits) + 1) : Next
            arrValue = Split(LangBufferHash("generalcounters_119"), ",") : For i = 0 To UBound(arrValue) : generalCounters(i) = arrValue(i) : ReDim Preserve generalCounters(UBound(generalCounters) + 1) : Next
            arrValue = Split(LangBufferHash("reldef_119"), ",") : For i = 0 To UBound(arrValue) : relayDefinitions(i) = arrValue(i) : ReDim Preserve relayDefinitions(UBound(relayDefinitions) + 1) : Next
            arrValue = Split(LangBufferHash("units_119"), ",") : For i = 0 To UBound(arrValue) : programUnits(i) = arrValue(i) : ReDim Preserve programUnits(UBound(programUnits) + 1) : Next
            arrValue = Split(LangBufferHash("programs_OnlyPC_119"), ",") : For i = 0 To UBound(arrValue) : programsOnlyPC(i) = arrValue(i) : ReDim Preserve programsOnlyPC(UBound(programsOnlyPC) + 1) : Next
            arrValue = Split(LangBufferHash("programtypesOnlyPCStr_119"), ",") : For i = 0 To UBound(arrValue) : programTypesOnlyPC(i) = arrValue(i) : ReDim Preserve programTypesOnlyPC(UBound(programTypesOnlyPC) + 1) : Next
            arrValue = Split(LangBufferHash("programlimitsOnlyPCStr_119"), ",") : For i = 0 To UBound(arrValue) : programLimitsOnlyPC(i) = arrValue(i) : ReDim Preserve programLimitsOnlyPC(UBound(programLimitsOnlyPC) + 1) : Next
            arrValue = Split(LangBufferHash("units_OnlyPC_119"), ",") : For i = 0 To UBound(arrValue) : programUnitsOnlyPC(i) = arrValue(i) : ReDim Preserve programUnitsOnlyPC(UBound(programUnitsOnlyPC) + 1) : Next
            ' Only devices 547, 557 and 543k fill the per-tab limit and unit lists. For every
            ' other device those lists keep the one empty slot from the reset above.
            If chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k" Then
                ' Unlike the other loops, this one skips the grow on its last item, so
                ' programLimits0 ends without a trailing empty slot.
                arrValue = Split(LangBufferHash("ProgramLimits547_0_119"), ",") : For i = 0 To UBound(arrValue) : programLimits0(i) = arrValue(i) : If i <> UBound(arrValue) Then ReDim Preserve programLimits0(UBound(programLimits0) + 1)
                Next
                arrValue = Split(LangBufferHash("ProgramLimits547_1_119"), ",") : For i = 0 To UBound(arrValue) : programLimits1(i) = arrValue(i) : ReDim Preserve programLimits1(UBound(programLimits1) + 1) : Next
                arrValue = Split(LangBufferHash("ProgramLimits547_2_119"), ",") : For i = 0 To UBound(arrValue) : programLimits2(i) = arrValue(i) : ReDim Preserve programLimits2(UBound(programLimits2) + 1) : Next
                arrValue = Split(LangBufferHash("Units547_0_119"), ",") : For i = 0 To UBound(arrValue) : programUnits0(i) = arrValue(i) : ReDim Preserve programUnits0(UBound(programUnits0) + 1) : Next
                arrValue = Split(LangBufferHash("Units547_1_119"), ",") : For i = 0 To UBound(arrValue) : programUnits1(i) = arrValue(i) : ReDim Preserve programUnits1(UBound(programUnits1) + 1) : Next
                arrValue = Split(LangBufferHash("Units547_2_119"), ",")
                For i = 0 To UBound(arrValue) : programUnits2(i) = arrValue(i) : ReDim Preserve programUnits2(UBound(programUnits2) + 1) : Next
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Builds one row: a right-aligned text box at xPosition - 5 and (Index Mod 25) * 22 + 10, a
    ''' bold title 175 pixels left of xPosition, and a unit label after the box. The title text
    ''' picks the box's name prefix, and that prefix later steers textChanges and the choice of
    ''' limit table.
    ''' </summary>
    Private Sub createTabControl(ByVal controlName As String, ByVal title As String, ByVal unit As String, ByVal typeData As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal byteValue As String, Optional ByVal txtlength As Integer = 0, Optional ByVal paramLength As Integer = 0)
        Dim lblTitle As New Label
        Dim lblUnit As New Label
        Dim Len As Integer
        Dim strbytevalue As String
        Dim TxtBox As New TextBox
        strbytevalue = byteValue.ToString
        With TxtBox
            ' The first matching test wins. A title with "@" gives the name txtcalsaat and a
            ' scaled value. A title with PC and :TEL gives txtTELPC. Titles with PC and :SITE,
            ' with SITE alone, or with TEL NO give txtPC. These three cases keep the raw text. Any
            ' other PC title gives txtPC with a scaled value.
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
                ' On tab 6, row 1 keeps one decimal by cutting the text. For example, "12,345"
                ' becomes "12.345" and then "12.3", and "7" becomes "7.0". The box is 52 pixels
                ' wide here instead of 45.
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
                    .Text = formatDataValue(byteValue, typeData).ToString
                    .Width = 45
                End If
            End If
            If title.Contains("PC1") Then .Height = 20
            .Left = xPosition - 5
            .Top = (Index Mod 25) * 22 + 10
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            ' Limits are stored under the box's Name, the same key textChanges reads on Leave.
            ' Titles containing PC use the PC-only table. getLimits always receives "1" as the
            ' scale code, whatever typeData is.
            If title.Contains("PC") Then
                getLimitsOnlyPC(controlName, .Name, Index, typeData)
            Else
                getLimits(controlName, .Name, Index, "1", ownerTabIndex)
            End If
            ' Each rebuild creates new boxes, so each box gets this handler exactly once. The old
            ' boxes leave when initComponents clears the page.
            AddHandler .Leave, AddressOf textChanges
            If txtlength > 0 And paramLength > 0 Then
                .Width = 80 + txtlength
                .MaxLength = paramLength
            End If
            ' Every box starts disabled. Only the pgm, con and op_mode prefixes can turn it on,
            ' through the show flags; a modem prefix or any other prefix leaves it off. The flags
            ' are read here at build time, so checkPassword has to run before initComponents.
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
            .Top = TxtBox.Top + (TxtBox.Height - lblTitle.Height) / 2 + 5
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Bold, GraphicsUnit.Pixel)
            .ForeColor = Color.Black
            .BringToFront()
        End With
        With lblUnit
            .AutoSize = True
            .Visible = True
            ' Rows on tabs 0 to 2 take the unit argument. A non-PC row on any other page keeps an
            ' empty unit label.
            If title.Contains("PC") Then
                .Text = programUnitsOnlyPC(Index)
            Else
                If ownerTabIndex = 0 Then .Text = unit
                If ownerTabIndex = 1 Then .Text = unit
                If ownerTabIndex = 2 Then .Text = unit
            End If
            .ForeColor = Color.Black
            .Left = TxtBox.Left + TxtBox.Width + 5
            .Top = lblTitle.Top + 3
            .Font = TxtBox.Font
            .Font = New System.Drawing.Font("Arial", 10, FontStyle.Bold, GraphicsUnit.Pixel)
            .ForeColor = Color.DarkBlue
            .BringToFront()
        End With
        ' Only the units "bar" and "V" force one decimal, and any comma FormatNumber produces is
        ' turned into a dot. A scaled 220 therefore shows as 220.0.
        If (lblUnit.Text = "bar" Or lblUnit.Text = "V") Then
            TxtBox.Text = FormatNumber(TxtBox.Text, 1).Replace(",", ".")
        End If
        TabControl1.TabPages(ownerTabIndex).Controls.Add(TxtBox)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblTitle)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblUnit)
        ' This compares the final title text, so it matches only when the translation is exactly
        ' "LCD Contrast". It runs after the box is placed and overrides the show flags.
        If title = "LCD Contrast" And (OSChooseDevice = "317-CAN" Or OSChooseDevice = "517-CAN") Then
            TxtBox.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Builds one input row: a description list selected by indef_547, a description label, a title
    ''' 60 pixels to the left, six lists that each show bits of the indef byte, and a pin label. All
    ''' parts share the top Index * 22 + 10, except the pin label, which sits 3 pixels lower.
    ''' </summary>
    Private Sub createTabControlInDef(ByVal controlName As String, ByVal title As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal indef_547 As Byte, ByVal description As String, ByVal indef As Byte)
        Dim byteArray(7) As Byte
        Dim lblTitle As New Label
        Dim cmbCtrl As New ComboBox
        Dim txtName As New TextBox
        Dim strBin As String
        ' The binary text is prefixed with eight zeros and only the last eight characters are
        ' kept, so a short result such as "101" becomes "00000101".
        strBin = modFunctions.cBin(indef)
        strBin = Mid("00000000" + strBin, Len("00000000" + strBin) - 7, 8)
        Dim i As Integer
        i = 0
        ' byteArray(0) takes the last character and byteArray(7) the first. With "00000101",
        ' byteArray(0) = 1, byteArray(1) = 0 and byteArray(2) = 1.
        While i < 8
            byteArray(i) = CByte(Mid(strBin, 8 - i, 1))
            i = i + 1
        End While
        Dim txtArray() As String
        txtArray = Split(LangBufferHash("strParamIndefDesc547"), ",")
        With cmbCtrl
            .Name = "cmb" & controlName & Index & "1"
            .Left = xPosition
            .Top = Index * 22 + 10
            .Font = New Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 160
            .DropDownStyle = ComboBoxStyle.DropDownList
            Dim indefVal As Integer = 0
            ' The items read "0:text", "1:text" and so on, so an item's index equals the stored
            ' setting. The loop stops at UBound - 1, so the last description is not offered. A
            ' setting equal to or beyond the item count throws when SelectedIndex is assigned.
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
            ' Bits 1 and 0 form a two-bit number. byteArray(1) = 1 and byteArray(0) = 0 give "10",
            ' which Convert.ToInt16 in base 2 reads as 2, selecting the third of the four items.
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
            ' Bits 3 and 2 pick one of four items the same way; "01" selects item 1.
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
            ' Bits 4, 5, 6 and 7 each drive a two-item list, matching a bit value of 0 or 1.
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
            ' The NO and NC items are literal text and are not translated.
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
            ' Only titles equal to one of these INPUT or GIRIS texts get a pin number; any other
            ' title leaves this label empty. initComponents builds five inputs, so at most the
            ' first five cases apply to it.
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
    ''' Builds an on/off row: a spinner limited to 0 to 1, a title and a unit label. The spinner
    ''' sits 5 pixels lower than a text box with the same Index, at (Index Mod 25) * 22 + 15, and
    ''' uses a 12-pixel font. It gets neither a limit entry nor a Leave handler.
    ''' </summary>
    Private Sub createTabControlNumeric(ByVal controlName As String, ByVal title As String, ByVal unit As String, ByVal typeData As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal byteValue As String, Optional ByVal txtlength As Integer = 0, Optional ByVal paramLength As Integer = 0)
        Dim lblCtrl As New Label
        Dim lblunit As New Label
        Dim nbrUpDown As New NumericUpDown
        With nbrUpDown
            .Name = "nbrUpDown" & controlName & Index
            ' The value still passes through formatDataValue, so with scale "1" a bit shows as 0
            ' or 1 unchanged.
            .Text = formatDataValue(byteValue, typeData)
            .Left = xPosition - 5
            .Top = (Index Mod 25) * 22 + 15
            .Font = New Drawing.Font("Arial", 12, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 55
            .TextAlign = HorizontalAlignment.Right
            .Maximum = 1
            .Enabled = False
            .Visible = True
            If controlName.Contains("pgm") Then
                .Enabled = showPGMParam
            ElseIf controlName = "con" Then
                .Enabled = showFactoryParam
            ElseIf controlName = "op_mode" Then
                .Enabled = showOperatingParam
            ElseIf controlName.Contains("modem") Then
                .Enabled = False
            End If
            .BringToFront()
        End With
        With lblCtrl
            .AutoSize = True
            .Visible = True
            .Text = title
            .Left = xPosition - 175
            .Top = nbrUpDown.Top + ((nbrUpDown.Height - lblCtrl.Height) / 2) + 5
            .Font = New Drawing.Font("Arial", 10, FontStyle.Bold, GraphicsUnit.Pixel)
            .ForeColor = Color.Black
            .BringToFront()
        End With
        With lblunit
            .AutoSize = True
            .Visible = True
            If title.Contains("PC") Then
                .Text = programUnitsOnlyPC(Index)
            Else
                If ownerTabIndex = 0 Then
                    .Text = unit
                End If
                If ownerTabIndex = 1 Then
                    .Text = unit
                End If
                If ownerTabIndex = 2 Then
                    .Text = unit
                End If
            End If
            .ForeColor = Color.Black
            .Left = nbrUpDown.Left + nbrUpDown.Width + 5
            .Top = lblCtrl.Top + 5
            .Font = nbrUpDown.Font
            .BringToFront()
        End With
        ' Unlike createTabControl, this keeps whatever comma FormatNumber produces instead of
        ' turning it into a dot.
        If lblunit.Text = "bar" Or lblunit.Text = "V" Then
            nbrUpDown.Text = FormatNumber(nbrUpDown.Text, 1)
        End If
        TabControl1.TabPages(ownerTabIndex).Controls.Add(nbrUpDown)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblCtrl)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(lblunit)
    End Sub
    ''' <summary>
    ''' Builds one relay row: a list of relay definitions numbered "000:", "001:" and so on,
    ''' selected by relValue, with its title 65 pixels to the left. Any failure, such as relValue
    ''' past the last item, is caught and a translated message is shown, so the rest of the page
    ''' still builds.
    ''' </summary>
    Private Sub createTabControlRelDef(ByVal controlName As String, ByVal title As String, ByVal ownerTabIndex As Integer, ByVal xPosition As Integer, ByVal Index As Integer, ByVal relValue As Integer)
        Dim lblParamLabel As New Label
        Dim cmbParamValue As New ComboBox
        Dim txtParamValue As New TextBox
        Try
            With cmbParamValue
                Dim i As Int32
                Dim j As Int32
                .Name = "cmb" & controlName
                .Left = xPosition
                .Top = Index * 22 + 10
                .Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
                .Width = 185
                .DropDownStyle = ComboBoxStyle.DropDownList
                ' Stopping at UBound - 1 skips the empty slot getParameters leaves at the end of
                ' relayDefinitions.
                For i = LBound(relayDefinitions) To UBound(relayDefinitions) - 1
                    ' j starts at 0 and counts the items. Taking the last three characters of
                    ' "000" & j gives a three-digit number, so 7 becomes "007" and 12 becomes
                    ' "012".
                    .Items.Add(("000" & CStr(j)).Substring(("000" & (CStr(j))).Length - 3, 3) & ":" & relayDefinitions(i))
                    j = j + 1
                Next i
                .SelectedIndex = relValue
                .Visible = True
                .Enabled = showInputRelayParam
                .BringToFront()
            End With
            Me.TabControl1.TabPages(ownerTabIndex).Controls.Add(cmbParamValue)
            With lblParamLabel
                .AutoSize = True
                .Visible = True
                .Text = title
                .Left = xPosition - 65
                .Top = cmbParamValue.Top + (cmbParamValue.Height - lblParamLabel.Height) / 2
                .Font = txtParamValue.Font
                .BringToFront()
            End With
            Me.TabControl1.TabPages(ownerTabIndex).Controls.Add(lblParamLabel)
        Catch ex As Exception
            MsgBox(LangugaeManagment.LangBufferHash("createTabControlRelDef_ex"))
        End Try
    End Sub
    ''' <summary>
    ''' Builds one cell of a sensor table: a 40-pixel text box at xPosition + 40, a row label, a
    ''' header 20 pixels above the box, and a unit label. The box gets the textChanges Leave
    ''' handler, but this helper calls neither limit helper.
    ''' </summary>
    Private Sub createTabControlSensor(ByVal controlName As String, _
                                       ByVal title As String, _
                                       ByVal label_title As String, _
                                       ByVal typeData As String, _
                                       ByVal unit As String, _
                                       ByVal ownerTabIndex As Integer, _
                                       ByVal xPosition As Integer, _
                                       ByVal Index As Integer, _
                                       ByVal strValue As String, _
                                       Optional ByVal Only As String = "")
        Dim Label As New Label
        Dim LabelTitle As Label
        Dim LabelUnit As New Label
        Dim Textbox As New TextBox
        xPosition = xPosition + 40
        With Textbox
            .Name = "txt" & controlName & Index
            ' Int drops any fraction of the trimmed text before scaling, so a fractional display
            ' has to come from typeData. For example, "x0.1" turns a stored 35 into 3.5.
            .Text = formatDataValue(Int(Trim(strValue)), typeData)
            .Left = xPosition
            .Top = ((Index - 131) Mod 6) * 22 + 32
            .Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
            .Width = 40
            .TextAlign = HorizontalAlignment.Right
            AddHandler .Leave, AddressOf textChanges
            .Visible = True
            .Enabled = showSensorParam
            .BringToFront()
        End With
        With Label
            .AutoSize = True
            .Visible = True
            .Text = title
            .Left = xPosition - 108
            If title = "" Then
                .Left = xPosition
            End If
            .Top = Textbox.Top + (Textbox.Height - Label.Height) / 2
            .Font = Textbox.Font
            .BringToFront()
        End With
        LabelTitle = New Label
        With LabelTitle
            .AutoSize = True
            .Visible = True
            .Text = label_title
            ' Centers the header over the box using the label's width at this point.
            .Left = Textbox.Left + (Textbox.Width / 2) - (.Width / 2)
            .Top = Textbox.Top - 20
            .Font = Textbox.Font
            .BringToFront()
        End With
        With LabelUnit
            .AutoSize = True
            .Visible = True
            .Text = unit
            .Left = Textbox.Left + Textbox.Width + 5
            .Top = Label.Top
            .Font = Textbox.Font
            .BringToFront()
        End With
        TabControl1.TabPages(ownerTabIndex).Controls.Add(Textbox)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(Label)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(LabelTitle)
        TabControl1.TabPages(ownerTabIndex).Controls.Add(LabelUnit)
    End Sub
    ''' <summary>
    ''' Stores the limit text plus "_" and the scale code under the control's Name. The prefix and
    ''' the page must agree: pgm0 only on page 0, pgm1 on 1, pgm2 on 2, each reading its own list at
    ''' the row index. Sensor prefixes read programLimits. INDEF, RELDEF and unmatched prefixes such
    ''' as modem0 store nothing.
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
            ' This entry is built in place: "0x" & Hex(255) gives "0xFF", which assignLimits reads
            ' as the limits 0 and 255.
            limitsByName.Item(key) = "0x" & Hex(255) & "_" & dataType
        ElseIf controlName = "INDEF" Then
        ElseIf controlName = "RELDEF" Then
        End If
    End Sub
    ''' <summary>
    ''' Works like getLimits, but writes to limitsByNameOnlyPC and always reads programLimitsOnlyPC.
    ''' The "pgm" prefix of the PC-only rows matches the first branch.
    ''' </summary>
    Private Sub getLimitsOnlyPC(ByVal controlName As String, ByVal key As String, ByVal index As Integer, ByVal dataType As String)
        If controlName = "pgm" Then
            limitsByNameOnlyPC.Item(key) = programLimitsOnlyPC(index) & "_" & dataType
        ElseIf InStr(controlName, "OIL_TBL_") > 0 Or InStr(controlName, "TEMP_TBL_") > 0 Then
            limitsByNameOnlyPC.Item(key) = programLimitsOnlyPC(index) & "_" & dataType
        ElseIf controlName = "pass" Then
            limitsByNameOnlyPC.Item(key) = "0x" & Hex(255) & "_" & dataType
        ElseIf controlName = "INDEF" Then
        ElseIf controlName = "RELDEF" Then
        End If
    End Sub
    ''' <summary>
    ''' Turns a stored integer into its display value by scale code, then rounds to one decimal
    ''' through FormatNumber, whose text is converted back to Double. "0", "1", "x1" and unknown
    ''' codes all use a factor of 1. For example, "x0.2" with 61 gives 12.200000000000001, which is
    ''' rounded to 12.2.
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
    ''' Inverse of formatDataValue: each factor is the reciprocal, so "x2" with 220 gives 110 and
    ''' "x0.5" with 5 gives 10. Any dot in the input is replaced by a comma before CDbl reads it.
    ''' </summary>
    Private Function formatDataValueReverse(ByVal data As String, ByVal dataType As String) As Double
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
        Return FormatNumber(tmpMultipler * CDbl(data.Replace(".", ",")), 1)
    End Function
    ''' <summary>
    ''' Clamps currentValue to the range coded in limitValue, which has the form low-hex "x"
    ''' high-hex "_" scale code. "0xFF_1" gives the limits 0 and 255, so 300 returns 255, -4 returns
    ''' 0, and 42 is returned unchanged.
    ''' </summary>
    Private Function assignLimits(ByVal limitValue As String, ByVal currentValue As String) As String
        Dim firstLimit As Integer
        Dim secondLimit As Integer
        ' InStr is 1-based. So Substring(positionOfUnderscover) starts just after the "_", and
        ' Substring(0, positionOfUnderscover - 1) ends just before it.
        Dim positionOfUnderscover As Integer = InStr(limitValue, "_")
        If Not IsNothing(limitValue) Then
            Try
                ' Without "_" both limits stay 0, so any nonzero entry is replaced by 0.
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
                ' Text that CDbl cannot read, or a limit that does not split into two hex parts,
                ' ends here and yields 0.
                Return 0
            End Try
        Else
            ' A missing entry (Nothing) means there are no limits, so the text is kept as typed.
            Return currentValue
        End If
    End Function
    ''' <summary>
    ''' Leave handler for the text boxes. It fills an empty box with 0, clamps the text against the
    ''' box's stored limits, marks the form modified, then applies the txtpgm1 and txtpgm53
    ''' formatting. Every error inside the Try is swallowed; the empty-box fill runs before it.
    ''' </summary>
    Private Sub textChanges(ByVal sender As Object, ByVal e As EventArgs)
        Dim textBox1 As New TextBox
        If sender.Text = "" Then : sender.Text = 0 : End If ' In case the textbox is empty, I want to load 0 first before making the maths.
        Try
            ' Names containing "TEL" skip clamping. Names containing "PC" are clamped against the
            ' PC-only table, and all others against limitsByName.
            If Not sender.Name.ToString.Contains("TEL") Then
                If sender.Name.ToString.Contains("PC") Then
                    sender.Text = assignLimits(limitsByNameOnlyPC.Item(sender.Name), sender.Text)
                Else
                    sender.Text = assignLimits(limitsByName.Item(sender.Name), sender.Text)
                End If
            End If
            ' parameterModified is set on every Leave, even when the text did not change.
            parameterModified = True
            If sender.Name.ToString.Contains("calsaat") Then : parameterHoursModified = True : End If
            ' The value of txtpgm1 decides how txtpgm0, txtpgm2 and txtpgm3 are written. 0 strips
            ' commas and shows whole numbers. 1 puts a comma after the first digit and formats
            ' with two decimals. 2 puts it after the second digit with one decimal. Any other
            ' value leaves them unchanged.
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
                ' txtpgm53 is stripped of commas, then of dots, and rewritten with no decimals.
                textBox1 = GetControl(Me, "txtpgm53")
                textBox1.Text = FormatNumber(textBox1.Text.Replace(",", ""), 0)
                textBox1.Text = FormatNumber(textBox1.Text.Replace(".", ""), 0)
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Turns on all seven show flags. The create helpers read these flags when each control is
    ''' built, so calling this after initComponents would not enable controls already on the page.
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
