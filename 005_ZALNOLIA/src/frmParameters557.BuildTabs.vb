' Builds the parameter editor by emptying the seven pages of TabControl1, calling getParameters,
' and then filling each page with rows of controls. Row labels come from LangBufferHash, and
' starting values are read from modFunctions fields, from getNthBit applied to the OPMODE values,
' and from the WORKOUT, OIL_TBL, TEMP_TBL, INDEF_547, INDEF and RELAY_CNF arrays. Every row goes
' through one of the createTabControl helpers, which each take a page index, an x position and a
' row counter k. k is reset for each page and advanced after each row, so adding or removing a row
' moves every later row on that page. Some rows are added only for certain OSChooseDevice values,
' and plain labels and group boxes are added to the pages directly.
Imports System.IO.Ports
Imports Microsoft.VisualBasic.PowerPacks
Imports Microsoft.Win32
Partial Public Class frmParameters557
    Inherits Form

    ''' <summary>
    ''' Fills all seven pages in one pass, starting from empty pages. The sequence of k values and x
    ''' positions below is the only thing that decides where each control ends up, so any edit has
    ''' to keep that counting consistent.
    ''' </summary>
    Private Sub initComponents()

        ' One variable is reused for both group boxes on the sensor page. The first box is already
        ' in the page's Controls collection when the variable is reassigned, so reassigning it
        ' does not remove that box.
        Dim grpBoxSensor As GroupBox


        ' Pages 0 to 6 are cleared here, which is exactly the range of page indexes that the
        ' create calls and direct Controls.Add calls use further down.
        clearTabPage(TabControl1.TabPages(0))
        clearTabPage(TabControl1.TabPages(1))
        clearTabPage(TabControl1.TabPages(2))
        clearTabPage(TabControl1.TabPages(3))
        clearTabPage(TabControl1.TabPages(4))
        clearTabPage(TabControl1.TabPages(5))
        clearTabPage(TabControl1.TabPages(6))


        ' Called before any row is built, because each create call reads its modFunctions value or
        ' table entry at the moment of the call. Any row built earlier would get whatever those
        ' fields held before getParameters ran.
        getParameters()

        ''''' Page 0 - Tab 1 ''''''
        Dim k As Integer = 0

        ' The createTabControl arguments follow one pattern: a name prefix, a translated label, a
        ' unit text, a scale text such as "1", "x2" or "x0.1", the page index, an x position, the
        ' row counter k, the current value, and two trailing numbers. The trailing numbers are 0,
        ' 0 everywhere except the phone and SIID rows at the end.
        createTabControl("pgm0", LangBufferHash("Prm_lcd_contrast"), "", "1", 0, 200, k, modFunctions.lcd_contrast, 0, 0)
        k += 1
        createTabControl("pgm0", LangBufferHash("Prm_secondaryLang"), "", "1", 0, 200, k, modFunctions.secondaryLang, 0, 0)
        k += 1
        ' This setting is not a field of its own: its value comes from getNthBit on OPMODE_1 with
        ' 4 and 0. Other flags below read other bit arguments from OPMODE_1 to OPMODE_4 or
        ' FUEL_TIM_OR_OPMODE_5 in the same way.
        createTabControl("pgm0", LangBufferHash("Prm_Line2lineVoltages"), "", "1", 0, 200, k, modFunctions.getNthBit(modFunctions.OPMODE_1, 4, 0), 0, 0)
        k += 1
        createTabControl("pgm0", LangBufferHash("Prm_GensetdefaultDisp"), "", "1", 0, 200, k, modFunctions.getNthBit(modFunctions.OPMODE_4, 6, 7), 0, 0)
        k += 1
        createTabControl("pgm0", LangBufferHash("Prm_HOLDOFF"), LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 0, 200, k, modFunctions.HOLDOFF, 0, 0)
        k += 1
        createTabControl("pgm0", LangBufferHash("Prm_HORN_TIM"), LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 0, 200, k, modFunctions.HORN_TIM, 0, 0)
        k += 1
        createTabControl("pgm0", LangBufferHash("Prm_IntermittentAlmRly"), "", "1", 0, 200, k, modFunctions.getNthBit(modFunctions.OPMODE_1, 7, 0), 0, 0)
        k += 1
        createTabControl("pgm0", LangBufferHash("Prm_ChargeAltShutdown"), "", "1", 0, 200, k, modFunctions.getNthBit(modFunctions.OPMODE_1, 2, 0), 0, 0)
        k += 1
        createTabControl("pgm0", LangBufferHash("Prm_EmergencyBackupMode"), "", "1", 0, 200, k, modFunctions.getNthBit(modFunctions.OPMODE_1, 5, 0), 0, 0)
        k += 1
        createTabControl("pgm0", LangBufferHash("Prm_ExerStartDay"), "", "1", 0, 200, k, modFunctions.ExerStartDay, 0, 0)
        k += 1
        ' The unit is minutes and the scale text is "x10", so the stored ExerDuration is passed as
        ' it is and the factor travels only as text to createTabControl.
        createTabControl("pgm0", LangBufferHash("Prm_ExerDuration"), LangBufferHash("Prm_UnitOfMeasurment_min"), "x10", 0, 200, k, modFunctions.ExerDuration, 0, 0)
        k += 1
        createTabControl("pgm0", LangBufferHash("Prm_ExerciseOffOnLoad"), "", "1", 0, 200, k, modFunctions.getNthBit(modFunctions.OPMODE_2, 1, 0), 0, 0)
        k += 1
        createTabControl("pgm0", LangBufferHash("Prm_ExercisePeriod"), "", "1", 0, 200, k, modFunctions.getNthBit(modFunctions.OPMODE_3, 0, 1), 0, 0)
        k += 1
        createTabControl("pgm0", LangBufferHash("Prm_DelayedSimulateMains"), "", "1", 0, 200, k, modFunctions.getNthBit(modFunctions.OPMODE_4, 0, 0), 0, 0)
        k += 1
        ' These four rows use the prefix "modem0" but stay on page 0 at x 200, and k keeps
        ' counting straight through them. They sit between the pgm0 rows in the same row sequence.
        createTabControl("modem0", LangBufferHash("Prm_ModemEnable"), "", "1", 0, 200, k, modFunctions.getNthBit(modFunctions.OPMODE_2, 0, 0), 0, 0)
        k += 1
        createTabControl("modem0", LangBufferHash("Prm_SMSEnable"), "", "1", 0, 200, k, modFunctions.getNthBit(modFunctions.OPMODE_2, 6, 0), 0, 0)
        k += 1
        createTabControl("modem0", LangBufferHash("Prm_GPRSCallEnable"), "", "1", 0, 200, k, modFunctions.getNthBit(modFunctions.OPMODE_2, 7, 0), 0, 0)
        k += 1
        createTabControl("modem0", LangBufferHash("Prm_MOD_ADDRESS"), "", "1", 0, 200, k, modFunctions.MOD_ADDRESS, 0, 0)
        k += 1
        createTabControl("pgm0", LangBufferHash("Prm_OilPressinPSI"), "", "1", 0, 200, k, modFunctions.getNthBit(modFunctions.OPMODE_4, 4, 0), 0, 0)
        k += 1
        createTabControl("pgm0", LangBufferHash("Prm_TemperatureinF"), "", "1", 0, 200, k, modFunctions.getNthBit(modFunctions.OPMODE_4, 5, 0), 0, 0)
        k += 1
        createTabControl("pgm0", LangBufferHash("Prm_MAX_RUNTIM"), LangBufferHash("Prm_UnitOfMeasurment_hour"), "1", 0, 200, k, modFunctions.MAX_RUNTIM, 0, 0)
        k += 1
        createTabControl("pgm0", LangBufferHash("Prm_CLK_ADJ"), "", "1", 0, 200, k, modFunctions.CLK_ADJ, 0, 0)

        k += 1
        createTabControl("pgm0", LangBufferHash("Prm_VOLT_HYST"), "V", "1", 0, 200, k, modFunctions.VOLT_HYST, 0, 0)
        k += 1
        createTabControl("pgm0", LangBufferHash("Prm_RPMfromfrequency"), "", "1", 0, 200, k, modFunctions.getNthBit(modFunctions.OPMODE_2, 5, 0), 0, 0)
        k += 1
        createTabControl("pgm0", LangBufferHash("Prm_crank_teeth_count"), "", "1", 0, 200, k, modFunctions.crank_teeth_count, 0, 0)
        k += 1
        ' From here the x position changes from 200 to 453, but k is not reset. These rows
        ' therefore carry on the same row numbering, from 25 up to 33, rather than starting a new
        ' count.
        createTabControl("pgm0", LangBufferHash("Prm_SMSonMainsChange"), "", "1", 0, 453, k, modFunctions.getNthBit(modFunctions.OPMODE_4, 1, 0), 0, 0)
        k += 1
        createTabControl("pgm0", LangBufferHash("Prm_fuel_pump_low_lim"), "%", "1", 0, 453, k, modFunctions.fuel_pump_low_lim, 0, 0)
        k += 1
        createTabControl("pgm0", LangBufferHash("Prm_fuel_pump_high_lim"), "%", "1", 0, 453, k, modFunctions.fuel_pump_high_lim, 0, 0)
        k += 1
        createTabControl("pgm0", LangBufferHash("Prm_OilTempSndFault"), "", "1", 0, 453, k, modFunctions.OilTempSndFault, 0, 0)
        k += 1
        createTabControl("pgm0", LangBufferHash("Prm_TempSndFault"), "", "1", 0, 453, k, modFunctions.TempSndFault, 0, 0)
        k += 1
        createTabControl("pgm0", LangBufferHash("Prm_FuelLevSndFault"), "", "1", 0, 453, k, modFunctions.FuelLevSndFault, 0, 0)
        k += 1
        createTabControl("pgm0", LangBufferHash("Prm_SecondaryVoltFreq"), "", "1", 0, 453, k, modFunctions.getNthBit(modFunctions.FUEL_TIM_OR_OPMODE_5, 5, 0), 0, 0)
        k += 1
        createTabControl("pgm0", LangBufferHash("Prm_single_phase_enable"), "", "1", 0, 453, k, modFunctions.single_phase_enable, 0, 0)
        k += 1
        createTabControl("pgm0", LangBufferHash("Prm_EngineControlonly"), "", "1", 0, 453, k, modFunctions.getNthBit(modFunctions.FUEL_TIM_OR_OPMODE_5, 4, 0), 0, 0)


        ''''' Page 0 - Tab 2 ''''''
        k = 0
        ' RATIO, OVERCURR, EXC_POWER and later SC_OVERCURR and PASS are passed through their
        ' .Value member. The other settings are passed directly.
        createTabControl("pgm1", LangBufferHash("Prm_CurrentTransfRatio"), "A", "1", 1, 200, k, modFunctions.RATIO.Value, 0, 0)
        k += 1
        createTabControl("pgm1", LangBufferHash("Prm_OvercurrentLimit"), "A", "1", 1, 200, k, modFunctions.OVERCURR.Value, 0, 0)
        k += 1
        createTabControl("pgm1", LangBufferHash("Prm_ExcessPowerLimit"), "KW", "1", 1, 200, k, modFunctions.EXC_POWER.Value, 0, 0)
        k += 1
        createTabControl("pgm1", LangBufferHash("Prm_OVL_TIMOUT"), LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 1, 200, k, modFunctions.OVL_TIMOUT, 0, 0)
        k += 1
        ' The mains and genset voltage limits on this page all use the scale text "x2" with unit
        ' "V", while the battery limits below use "x0.2".
        createTabControl("pgm1", LangBufferHash("Prm_MAINS_LOW"), "V", "x2", 1, 200, k, modFunctions.MAINS_LOW, 0, 0)
        k += 1
        createTabControl("pgm1", LangBufferHash("Prm_MAINS_HIGH"), "V", "x2", 1, 200, k, modFunctions.MAINS_HIGH, 0, 0)
        k += 1
        createTabControl("pgm1", LangBufferHash("Prm_Mains_Freq_Low"), "Hz", "1", 1, 200, k, modFunctions.Mains_Freq_Low, 0, 0)
        k += 1
        createTabControl("pgm1", LangBufferHash("Prm_Mains_Freq_High"), "Hz", "1", 1, 200, k, modFunctions.Mains_Freq_High, 0, 0)
        k += 1
        createTabControl("pgm1", LangBufferHash("Prm_GEN_LOW"), "V", "x2", 1, 200, k, modFunctions.GEN_LOW, 0, 0)
        k += 1
        createTabControl("pgm1", LangBufferHash("Prm_GEN_LOW_Warning"), "V", "x2", 1, 200, k, modFunctions.GEN_LOW_Warning, 0, 0)
        k += 1
        createTabControl("pgm1", LangBufferHash("Prm_GEN_HIGH_Warning"), "V", "x2", 1, 200, k, modFunctions.GEN_HIGH_Warning, 0, 0)
        k += 1
        createTabControl("pgm1", LangBufferHash("Prm_GEN_HIGH"), "V", "x2", 1, 200, k, modFunctions.GEN_HIGH, 0, 0)
        k += 1
        createTabControl("pgm1", LangBufferHash("Prm_BAT_LOW"), "V", "x0.2", 1, 200, k, modFunctions.BAT_LOW, 0, 0)
        k += 1
        createTabControl("pgm1", LangBufferHash("Prm_BAT_WARN"), "V", "x0.2", 1, 200, k, modFunctions.BAT_WARN, 0, 0)
        k += 1
        createTabControl("pgm1", LangBufferHash("Prm_BAT_STOP"), "V", "x0.2", 1, 200, k, modFunctions.BAT_STOP, 0, 0)
        k += 1
        createTabControl("pgm1", LangBufferHash("Prm_LINE_TIM"), LangBufferHash("Prm_UnitOfMeasurment_min"), "x0.5", 1, 200, k, modFunctions.LINE_TIM, 0, 0)
        k += 1
        createTabControl("pgm1", LangBufferHash("Prm_GC_TIM"), LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 1, 200, k, modFunctions.GC_TIM, 0, 0)
        k += 1
        createTabControl("pgm1", LangBufferHash("Prm_MC_TIM"), LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 1, 200, k, modFunctions.MC_TIM, 0, 0)
        k += 1
        createTabControl("pgm1", LangBufferHash("Prm_MainsPhaseOrderEnable"), "", "1", 1, 200, k, modFunctions.getNthBit(modFunctions.OPMODE_4, 2, 0), 0, 0)
        k += 1
        createTabControl("pgm1", LangBufferHash("Prm_Reverse_Power_Warning"), "KW", "1", 1, 200, k, modFunctions.Reverse_Power_Warning, 0, 0)
        k += 1
        createTabControl("pgm1", LangBufferHash("Prm_Reverse_Power_Loaddump"), "KW", "1", 1, 200, k, modFunctions.Reverse_Power_Loaddump, 0, 0)
        k += 1
        createTabControl("pgm1", LangBufferHash("Prm_shed_low"), "KW", "1", 1, 200, k, modFunctions.shed_low, 0, 0)
        k += 1
        createTabControl("pgm1", LangBufferHash("Prm_shed_high"), "KW", "1", 1, 200, k, modFunctions.shed_high, 0, 0)
        k += 1
        createTabControl("pgm1", LangBufferHash("Prm_GensetPhaseOrderLoaddump"), "", "1", 1, 200, k, modFunctions.getNthBit(modFunctions.OPMODE_4, 3, 0), 0, 0)
        k += 1
        createTabControl("pgm1", LangBufferHash("Prm_2ndOvercurrentLimit"), "A", "x1", 1, 200, k, modFunctions.SC_OVERCURR.Value, 0, 0)
        k += 1

        ' As on page 0, the x position moves to 453 for the second group of voltage limits while k
        ' keeps counting up from 25.
        createTabControl("pgm1", LangBufferHash("Prm_sec_mains_low"), "V", "x2", 1, 453, k, modFunctions.sec_mains_low, 0, 0)
        k += 1
        createTabControl("pgm1", LangBufferHash("Prm_sec_mains_high"), "V", "x2", 1, 453, k, modFunctions.sec_mains_high, 0, 0)
        k += 1
        createTabControl("pgm1", LangBufferHash("Prm_sec_main_low_freq"), "Hz", "1", 1, 453, k, modFunctions.sec_main_low_freq, 0, 0)
        k += 1
        createTabControl("pgm1", LangBufferHash("Prm_sec_main_high_freq"), "Hz", "1", 1, 453, k, modFunctions.sec_main_high_freq, 0, 0)
        k += 1
        createTabControl("pgm1", LangBufferHash("Prm_sec_genset_low_volt_shut"), "V", "x2", 1, 453, k, modFunctions.sec_genset_low_volt_shut, 0, 0)
        k += 1
        createTabControl("pgm1", LangBufferHash("Prm_sec_gen_low_volt_warn"), "V", "x2", 1, 453, k, modFunctions.sec_gen_low_volt_warn, 0, 0)
        k += 1
        createTabControl("pgm1", LangBufferHash("Prm_sec_gen_high_volt_warn"), "V", "x2", 1, 453, k, modFunctions.sec_gen_high_volt_warn, 0, 0)
        k += 1
        createTabControl("pgm1", LangBufferHash("Prm_sec_genset_high_volt_shut"), "V", "x2", 1, 453, k, modFunctions.sec_genset_high_volt_shut, 0, 0)

        ''''' Page 0 - Tab 3 ''''''
        k = 0

        ' Page 2 restarts k at 0. Its rows use several x positions (200, 458, 456, 459), and k
        ' still runs continuously across all of them.
        createTabControl("pgm2", LangBufferHash("Prm_FR_L_STOP"), "Hz", "1", 2, 200, k, modFunctions.FR_L_STOP, 0, 0)
        k += 1
        createTabControl("pgm2", LangBufferHash("Prm_FR_L_WARN"), "Hz", "1", 2, 200, k, modFunctions.FR_L_WARN, 0, 0)
        k += 1
        createTabControl("pgm2", LangBufferHash("Prm_FR_H_WARN"), "Hz", "1", 2, 200, k, modFunctions.FR_H_WARN, 0, 0)
        k += 1
        createTabControl("pgm2", LangBufferHash("Prm_FR_H_STOP"), "Hz", "1", 2, 200, k, modFunctions.FR_H_STOP, 0, 0)
        k += 1
        createTabControl("pgm2", LangBufferHash("Prm_OIL_WARN"), "bar", "x0.1", 2, 200, k, modFunctions.OIL_WARN, 0, 0)
        k += 1
        createTabControl("pgm2", LangBufferHash("Prm_OIL_STOP"), "bar", "x0.1", 2, 200, k, modFunctions.OIL_STOP, 0, 0)
        k += 1
        createTabControl("pgm2", LangBufferHash("Prm_TEMP_WARN"), "°C", "1", 2, 200, k, modFunctions.TEMP_WARN, 0, 0)
        k += 1
        createTabControl("pgm2", LangBufferHash("Prm_TEMP_STOP"), "°C", "1", 2, 200, k, modFunctions.TEMP_STOP, 0, 0)
        k += 1
        createTabControl("pgm2", LangBufferHash("Prm_OIL_SENSOR"), "", "1", 2, 200, k, modFunctions.OIL_SENSOR, 0, 0)
        k += 1
        createTabControl("pgm2", LangBufferHash("Prm_TEMP_SENSOR"), "", "1", 2, 200, k, modFunctions.TEMP_SENSOR, 0, 0)
        k += 1
        createTabControl("pgm2", LangBufferHash("Prm_HEAT_TEMP"), "°C", "1", 2, 200, k, modFunctions.HEAT_TEMP, 0, 0)
        k += 1
        createTabControl("pgm2", LangBufferHash("Prm_engine_start_delay"), LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, k, modFunctions.engine_start_delay, 0, 0)
        k += 1
        createTabControl("pgm2", LangBufferHash("Prm_PREH_TIM"), LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, k, modFunctions.PREH_TIM, 0, 0)
        k += 1
        createTabControl("pgm2", LangBufferHash("Prm_START_TIM"), LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, k, modFunctions.START_TIM, 0, 0)
        k += 1
        createTabControl("pgm2", LangBufferHash("Prm_ST_WT_TIM"), LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, k, modFunctions.ST_WT_TIM, 0, 0)
        k += 1
        createTabControl("pgm2", LangBufferHash("Prm_HEAT_TIM"), LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, k, modFunctions.HEAT_TIM, 0, 0)
        k += 1
        ' The cooling time is given in minutes with scale text "x0.5", the same pairing used for
        ' LINE_TIM on page 1.
        createTabControl("pgm2", LangBufferHash("Prm_ COOL_TIM"), LangBufferHash("Prm_UnitOfMeasurment_min"), "x0.5", 2, 200, k, modFunctions.COOL_TIM, 0, 0)
        k += 1
        createTabControl("pgm2", LangBufferHash("Prm_STOP_TIM"), LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, k, modFunctions.STOP_TIM, 0, 0)
        k += 1
        createTabControl("pgm2", LangBufferHash("Prm_STARTS"), "", "1", 2, 200, k, modFunctions.STARTS, 0, 0)
        k += 1
        createTabControl("pgm2", LangBufferHash("Prm_choke_timer"), "", "1", 2, 200, k, modFunctions.choke_timer, 0, 0)
        k += 1
        createTabControl("pgm2", LangBufferHash("Prm_EngineHeatingMethod"), "", "1", 2, 200, k, modFunctions.getNthBit(modFunctions.OPMODE_1, 0, 0), 0, 0)
        k += 1
        createTabControl("pgm2", LangBufferHash("Prm_SERV_HOURS"), LangBufferHash("Prm_UnitOfMeasurment_hour"), "x50", 2, 200, k, modFunctions.SERV_HOURS, 0, 0)
        k += 1
        createTabControl("pgm2", LangBufferHash("Prm_SERV_PER"), LangBufferHash("Prm_UnitOfMeasurment_month"), "1", 2, 200, k, modFunctions.SERV_PER, 0, 0)
        k += 1
        createTabControl("pgm2", LangBufferHash("Prm_IDLE_TIM"), LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, k, modFunctions.IDLE_TIM, 0, 0)
        k += 1
        createTabControl("pgm2", LangBufferHash("Prm_GAS_TIM"), LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, k, modFunctions.GAS_TIM, 0, 0)
        k += 1
        createTabControl("pgm2", LangBufferHash("Prm_low_fuel_warning"), "%", "1", 2, 458, k, modFunctions.low_fuel_warning, 0, 0)
        k += 1
        createTabControl("pgm2", LangBufferHash("Prm_low_fuel_shutdown"), "%", "1", 2, 458, k, modFunctions.low_fuel_shutdown, 0, 0)
        k += 1
        createTabControl("pgm2", LangBufferHash("Prm_fuel_consumption"), "%", "1", 2, 458, k, modFunctions.fuel_consumption, 0, 0)
        k += 1
        createTabControl("pgm2", LangBufferHash("Prm_FuelLevelSenderOhms"), LangBufferHash("Prm_UnitOfMeasurment_ohm"), "1", 2, 456, k, modFunctions.PASS.Value, 0, 0)
        k += 1

        createTabControl("pgm2", LangBufferHash("Prm_crank_cut_freq"), "Hz", "x0.1", 2, 456, k, modFunctions.crank_cut_freq, 0, 0)
        k += 1
        createTabControl("pgm2", LangBufferHash("Prm_CrankStopwithOilPr"), "", "1", 2, 456, k, modFunctions.getNthBit(modFunctions.FUEL_TIM_OR_OPMODE_5, 1, 0), 0, 0)
        k += 1
        createTabControl("pgm2", LangBufferHash("Prm_CrankStopwithCharge"), "", "1", 2, 456, k, modFunctions.getNthBit(modFunctions.FUEL_TIM_OR_OPMODE_5, 0, 0), 0, 0)
        k += 1
        createTabControl("pgm2", LangBufferHash("Prm_Low_Rpm_Shutdown"), LangBufferHash("Prm_UnitOfMeasurment_rpm"), "1", 2, 456, k, modFunctions.Low_Rpm_Shutdown, 0, 0)
        k += 1
        createTabControl("pgm2", LangBufferHash("Prm_Low_Rpm_Warning"), LangBufferHash("Prm_UnitOfMeasurment_rpm"), "1", 2, 456, k, modFunctions.Low_Rpm_Warning, 0, 0)
        k += 1
        createTabControl("pgm2", LangBufferHash("Prm_High_Rpm_Warning"), LangBufferHash("Prm_UnitOfMeasurment_rpm"), "1", 2, 456, k, modFunctions.High_Rpm_Warning, 0, 0)
        k += 1
        createTabControl("pgm2", LangBufferHash("Prm_High_Rpm_Shutdown"), LangBufferHash("Prm_UnitOfMeasurment_rpm"), "1", 2, 456, k, modFunctions.High_Rpm_Shutdown, 0, 0)
        ' The two fan temperature rows exist only when OSChooseDevice is "309", "309-J" or "553".
        ' Because the k increments are inside this If, every row after it lands two rows lower on
        ' those devices than on others.
        If (OSChooseDevice = "309" Or OSChooseDevice = "309-J" Or OSChooseDevice = "553") Then
            k += 1
            createTabControl("pgm2", LangBufferHash("Prm_Fan_Temp_On"), "°C", "1", 2, 456, k, modFunctions.Fan_Temp_On, 0, 0)
            k += 1
            createTabControl("pgm2", LangBufferHash("Prm_Fan_Temp_Off"), "°C", "1", 2, 456, k, modFunctions.Fan_Temp_Off, 0, 0)
        End If
        k += 1
        ' This k increment is outside the If, so the secondary frequency rows follow on directly
        ' from High_Rpm_Shutdown or from Fan_Temp_Off, depending on which rows were added.
        createTabControl("pgm2", LangBufferHash("Prm_sec_genset_low_freq_shut"), "Hz", "1", 2, 459, k, modFunctions.sec_genset_low_freq_shut, 0, 0)
        k += 1
        createTabControl("pgm2", LangBufferHash("Prm_sec_genset_low_freq_warn"), "Hz", "1", 2, 459, k, modFunctions.sec_genset_low_freq_warn, 0, 0)
        k += 1
        createTabControl("pgm2", LangBufferHash("Prm_sec_genset_high_freq_warn"), "Hz", "1", 2, 459, k, modFunctions.sec_genset_high_freq_warn, 0, 0)
        k += 1
        createTabControl("pgm2", LangBufferHash("Prm_sec_genset_high_freq_shut"), "Hz", "1", 2, 459, k, modFunctions.sec_genset_high_freq_shut, 0, 0)
        k += 1
        createTabControl("pgm2", LangBufferHash("Prm_SC_RPM_LOW_SHUT"), LangBufferHash("Prm_UnitOfMeasurment_rpm"), "1", 2, 459, k, modFunctions.SC_RPM_LOW_SHUT, 0, 0)
        k += 1
        createTabControl("pgm2", LangBufferHash("Prm_SC_RPM_lOW_WARN"), LangBufferHash("Prm_UnitOfMeasurment_rpm"), "1", 2, 459, k, modFunctions.SC_RPM_lOW_WARN, 0, 0)
        k += 1
        createTabControl("pgm2", LangBufferHash("Prm_SC_RPM_HIGH_WARN"), LangBufferHash("Prm_UnitOfMeasurment_rpm"), "1", 2, 459, k, modFunctions.SC_RPM_HIGH_WARN, 0, 0)
        k += 1
        createTabControl("pgm2", LangBufferHash("Prm_SC_RPM_HIGH_SHUT"), LangBufferHash("Prm_UnitOfMeasurment_rpm"), "1", 2, 459, k, modFunctions.SC_RPM_HIGH_SHUT, 0, 0)

        ' The J1939-related rows are added only for "309-J" and come last on page 2, so leaving
        ' them out does not move any earlier row.
        If (OSChooseDevice = "309-J") Then
            k += 1
            createTabControl("pgm2", LangBufferHash("Prm_J1939Enable"), "", "1", 2, 456, k, modFunctions.getNthBit(modFunctions.OPMODE_3, 2, 0), 0, 0)
            k += 1
            createTabControl("pgm2", LangBufferHash("Prm_J1939EngineType"), "", "1", 2, 456, k, modFunctions.CANSEL, 0, 0)
            k += 1
            createTabControl("pgm2", LangBufferHash("Prm_J1939SpeedAdjust"), "%", "1", 2, 456, k, modFunctions.MTR_SPEED, 0, 0)
            k += 1
            createTabControl("pgm2", LangBufferHash("Prm_VOLVOSpeedToggle"), "", "1", 2, 456, k, modFunctions.getNthBit(modFunctions.OPMODE_3, 7, 0), 0, 0)
        End If

        ' Workout Schedule
        Dim titleWeekSchedule As New Label
        ' The heading is added with Controls.Add straight onto page 3, the same page index that
        ' the weekly-schedule rows below pass as their third argument.
        With titleWeekSchedule
            .AutoSize = True
            .Visible = True
            .Top = 10
            .Left = 180
            .BringToFront()
            .Text = LangBufferHash("strGenWeeklySchedule") 'Genset Weekly Schedule
        End With
        TabControl1.TabPages(3).Controls.Add(titleWeekSchedule)

        k = 0
        Dim j As Integer
        ' Each of the seven WORKOUT entries gives one row: an On control at x 50 fed from LowByte
        ' and an Off control at x 275 fed from HighByte, both on the same k. The label number is j
        ' + 1, so entry 0 is shown as 1 and entry 6 as 7, and j itself is passed as the last
        ' argument.
        For j = 0 To 6 ' Weekly schedule
            createTabControlWorkout("work", j + 1 & " " & LangBufferHash("strGenOn"), 3, 50, k, WORKOUT(j).LowByte, j)
            createTabControlWorkout("work", j + 1 & " " & LangBufferHash("strGenOff"), 3, 275, k, WORKOUT(j).HighByte, j)
            k += 1
        Next j

        ' This one translated unit text is used for every resistor column on the sensor page.
        Dim oresistor As String = LangBufferHash("Prm_UnitOfMeasurment_ohms")
        ''''' Page 0 - Tab 4 ''''''
        k = 131
        ' k starts at 131 on page 4, and each table entry takes one row with two calls: a resistor
        ' column and a value column. The oil rows use x 110 and 200, and the coolant rows use x
        ' 400 and 490. Because k is not reset between the two tables, the oil rows use 131 to 136
        ' and the coolant rows use 137 to 142.
        createTabControlSensor("OIL_TBL_", LangBufferHash("strOilPress"), LangBufferHash("lblResValue"), "0", oresistor, 4, 110, k, OIL_TBL(0).Resistor, "")
        ' Only this first oil row divides the value by 10 here and passes scale text "0", while
        ' entries 1 to 5 pass the raw value with "x0.1". For example, a stored Value of 35 reaches
        ' the first control as 3.5.
        createTabControlSensor("OIL_TBL_1", "", LangBufferHash("lblOilPress"), "0", "bar", 4, 200, k, OIL_TBL(0).Value / 10, "")
        k += 1
        createTabControlSensor("OIL_TBL_", "", "", "0", oresistor, 4, 110, k, OIL_TBL(1).Resistor, "")
        createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 4, 200, k, OIL_TBL(1).Value, "")
        k += 1
        createTabControlSensor("OIL_TBL_", "", "", "0", oresistor, 4, 110, k, OIL_TBL(2).Resistor, "")
        createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 4, 200, k, OIL_TBL(2).Value, "")
        k += 1
        createTabControlSensor("OIL_TBL_", "", "", "0", oresistor, 4, 110, k, OIL_TBL(3).Resistor, "")
        createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 4, 200, k, OIL_TBL(3).Value, "")
        k += 1
        createTabControlSensor("OIL_TBL_", "", "", "0", oresistor, 4, 110, k, OIL_TBL(4).Resistor, "")
        createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 4, 200, k, OIL_TBL(4).Value, "")
        k += 1
        createTabControlSensor("OIL_TBL_", "", "", "0", oresistor, 4, 110, k, OIL_TBL(5).Resistor, "")
        createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 4, 200, k, OIL_TBL(5).Value, "")
        k += 1
        ' The coolant table repeats the oil pattern with six entries, but every row passes its
        ' value unscaled with scale text "0".
        createTabControlSensor("TEMP_TBL_", LangBufferHash("strCoolantTemp"), LangBufferHash("lblResValue"), "0", oresistor, 4, 400, k, TEMP_TBL(0).Resistor, "")
        createTabControlSensor("TEMP_TBL_2", "", LangBufferHash("lblCoolantTemp"), "0", "°C", 4, 490, k, TEMP_TBL(0).Value, "")
        k += 1
        createTabControlSensor("TEMP_TBL_", "", "", "0", oresistor, 4, 400, k, TEMP_TBL(1).Resistor, "")
        createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 4, 490, k, TEMP_TBL(1).Value, "")
        k += 1
        createTabControlSensor("TEMP_TBL_", "", "", "0", oresistor, 4, 400, k, TEMP_TBL(2).Resistor, "")
        createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 4, 490, k, TEMP_TBL(2).Value, "")
        k += 1
        createTabControlSensor("TEMP_TBL_", "", "", "0", oresistor, 4, 400, k, TEMP_TBL(3).Resistor, "")
        createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 4, 490, k, TEMP_TBL(3).Value, "")
        k += 1
        createTabControlSensor("TEMP_TBL_", "", "", "0", oresistor, 4, 400, k, TEMP_TBL(4).Resistor, "")
        createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 4, 490, k, TEMP_TBL(4).Value, "")
        k += 1
        createTabControlSensor("TEMP_TBL_", "", "", "0", oresistor, 4, 400, k, TEMP_TBL(5).Resistor, "")
        createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 4, 490, k, TEMP_TBL(5).Value, "")
        k += 1

        ' The two frames are 290 wide, at x 30 and x 330, so they cover 30 to 320 and 330 to 620
        ' on page 4. That roughly brackets the oil columns and the coolant columns.
        grpBoxSensor = New GroupBox
        With grpBoxSensor
            .Top = 0
            .Left = 30
            .Width = 290
            .Height = 180
            .SendToBack()
        End With
        TabControl1.TabPages(4).Controls.Add(grpBoxSensor)

        grpBoxSensor = New GroupBox
        With grpBoxSensor
            .Top = 0
            .Left = 330
            .Width = 290
            .Height = 180
            .SendToBack()
        End With
        TabControl1.TabPages(4).Controls.Add(grpBoxSensor)

        ''''' Page 0 - Tab 6 ''''''
        Dim input() As String
        Dim titles() As String

        ' The comma-separated heading text is split into column titles. There must be no more than
        ' seven parts, because each part is placed at the matching entry of the seven-item
        ' coordinates array, and an eighth part would index past its end.
        input = Split(LangBufferHash("strParamIndef"), ",")

        ' The description list is indexed by the stored INDEF_547 values below, so every stored
        ' value has to fall within the number of comma-separated parts.
        titles = Split(LangBufferHash("strParamIndefDesc547"), ",")

        Dim coordinates() As Integer = {110, 240, 340, 460, 540, 600, 675}

        ' Create input def titles
        For j = LBound(input) To UBound(input)  ' Fill label controls
            Dim lblTitlle As New Label
            With lblTitlle
                .AutoSize = True
                .Visible = True
                .Top = 15
                .BringToFront()
                .Text = input(j)
                .Left = coordinates(j)
            End With
            TabControl1.TabPages(5).Controls.Add(lblTitlle)

        Next j

        ' Input rows start at k = 1, so the seven calls use rows 1 to 7 and k ends at 8.
        k = 1

        ' INDEF_547(0) is passed both as it is and as an index into titles, so a stored value of 3
        ' picks the fourth description. INDEF(0) is passed alongside as a separate value.
        createTabControlInDef("INDEF", LangBufferHash("Prm_input_description_array_547_0"), 5, 70, k, INDEF_547(0), titles(INDEF_547(0)), INDEF(0))
        k += 1
        createTabControlInDef("INDEF", LangBufferHash("Prm_input_description_array_547_1"), 5, 70, k, INDEF_547(1), titles(INDEF_547(1)), INDEF(1))
        k += 1
        createTabControlInDef("INDEF", LangBufferHash("Prm_input_description_array_547_2"), 5, 70, k, INDEF_547(2), titles(INDEF_547(2)), INDEF(2))
        k += 1
        createTabControlInDef("INDEF", LangBufferHash("Prm_input_description_array_547_3"), 5, 70, k, INDEF_547(3), titles(INDEF_547(3)), INDEF(3))
        k += 1
        createTabControlInDef("INDEF", LangBufferHash("Prm_input_description_array_547_4"), 5, 70, k, INDEF_547(4), titles(INDEF_547(4)), INDEF(4))
        k += 1
        createTabControlInDef("INDEF", LangBufferHash("Prm_input_description_array_547_5"), 5, 70, k, INDEF_547(5), titles(INDEF_547(5)), INDEF(5))
        k += 1
        createTabControlInDef("INDEF", LangBufferHash("Prm_input_description_array_547_6"), 5, 70, k, INDEF_547(6), titles(INDEF_547(6)), INDEF(6))
        k += 1

        'Create Relay titles
        Dim relcoordinates() As Integer = {110, 360, 610}
        ' The relay headings are placed using a three-item coordinates array, so the split text
        ' must give at most three parts. They sit at y 250 on page 5.
        Dim relDefTitle() As String = Split(LangBufferHash("strParamRelayDef"), ",")

        ' Create Relay def titles
        For j = LBound(relDefTitle) To UBound(relDefTitle)  ' Fill label controls
            Dim lblTitlle As New Label
            With lblTitlle
                .AutoSize = True
                .Visible = True
                .Top = 250
                .BringToFront()
                .Text = relDefTitle(j)
                .Left = relcoordinates(j)
            End With
            TabControl1.TabPages(5).Controls.Add(lblTitlle)
        Next j

        'Create relay def control
        k = k + 3
        ' The relays fill three columns that all start on row 11. RELDEF1 and RELDEF2 go at x 70
        ' on rows 11 and 12, the k -= 1 step sends RELDEF3 back to row 11 at x 325, and RELDEF3 to
        ' RELDEF10 then fill rows 11 to 18.
        createTabControlRelDef("RELDEF1", LangBufferHash("Prm_RELAY_CNF_0"), 5, 70, k, RELAY_CNF(0))
        k += 1
        createTabControlRelDef("RELDEF2", LangBufferHash("Prm_RELAY_CNF_1"), 5, 70, k, RELAY_CNF(1))
        k -= 1
        createTabControlRelDef("RELDEF3", LangBufferHash("Prm_RELAY_CNF_2"), 5, 325, k, RELAY_CNF(2))
        k += 1
        createTabControlRelDef("RELDEF4", LangBufferHash("Prm_RELAY_CNF_3"), 5, 325, k, RELAY_CNF(3))
        k += 1
        createTabControlRelDef("RELDEF5", LangBufferHash("Prm_RELAY_CNF_4"), 5, 325, k, RELAY_CNF(4))
        k += 1
        createTabControlRelDef("RELDEF6", LangBufferHash("Prm_RELAY_CNF_5"), 5, 325, k, RELAY_CNF(5))
        k += 1
        createTabControlRelDef("RELDEF7", LangBufferHash("Prm_RELAY_CNF_6"), 5, 325, k, RELAY_CNF(6))
        k += 1
        createTabControlRelDef("RELDEF8", LangBufferHash("Prm_RELAY_CNF_7"), 5, 325, k, RELAY_CNF(7))
        k += 1
        createTabControlRelDef("RELDEF9", LangBufferHash("Prm_RELAY_CNF_8"), 5, 325, k, RELAY_CNF(8))
        k += 1
        createTabControlRelDef("RELDEF10", LangBufferHash("Prm_RELAY_CNF_9"), 5, 325, k, RELAY_CNF(9))
        ' After RELDEF10 k is 18, and subtracting 7 returns it to 11. RELDEF11 to RELDEF18
        ' therefore fill rows 11 to 18 at x 580, level with the middle column. Changing the number
        ' of relays in a column means changing this step as well.
        k -= 7
        createTabControlRelDef("RELDEF11", LangBufferHash("Prm_RELAY_CNF_10"), 5, 580, k, RELAY_CNF(10))
        k += 1
        createTabControlRelDef("RELDEF12", LangBufferHash("Prm_RELAY_CNF_11"), 5, 580, k, RELAY_CNF(11))
        k += 1
        createTabControlRelDef("RELDEF13", LangBufferHash("Prm_RELAY_CNF_12"), 5, 580, k, RELAY_CNF(12))
        k += 1
        createTabControlRelDef("RELDEF14", LangBufferHash("Prm_RELAY_CNF_13"), 5, 580, k, RELAY_CNF(13))
        k += 1
        createTabControlRelDef("RELDEF15", LangBufferHash("Prm_RELAY_CNF_14"), 5, 580, k, RELAY_CNF(14))
        k += 1
        createTabControlRelDef("RELDEF16", LangBufferHash("Prm_RELAY_CNF_15"), 5, 580, k, RELAY_CNF(15))
        k += 1
        createTabControlRelDef("RELDEF17", LangBufferHash("Prm_RELAY_CNF_16"), 5, 580, k, RELAY_CNF(16))
        k += 1
        createTabControlRelDef("RELDEF18", LangBufferHash("Prm_RELAY_CNF_17"), 5, 580, k, RELAY_CNF(17))

        ' Page 6 uses fixed row numbers 1 to 8 instead of k. The label and the scale text both
        ' come from the programsOnlyPC and programTypesOnlyPC arrays at the same index, so those
        ' two arrays have to stay in step and hold at least eight entries.
        createTabControl("pgm", programsOnlyPC(0), "", programTypesOnlyPC(0), 6, 200, 1, modFunctions.HOURS_RUN, 0, 0)
        ' The six phone-number rows pass 21 and 16 as the last two arguments, and SIID passes 21
        ' and 21. Every other row in this method passes 0 and 0.
        createTabControl("pgm", programsOnlyPC(1), "", programTypesOnlyPC(1), 6, 200, 2, modFunctions.TELNO1, 21, 16)
        createTabControl("pgm", programsOnlyPC(2), "", programTypesOnlyPC(2), 6, 200, 3, modFunctions.TELNO2, 21, 16)
        createTabControl("pgm", programsOnlyPC(3), "", programTypesOnlyPC(3), 6, 200, 4, modFunctions.TELNO3, 21, 16)
        createTabControl("pgm", programsOnlyPC(4), "", programTypesOnlyPC(4), 6, 200, 5, modFunctions.TELNO4, 21, 16)
        createTabControl("pgm", programsOnlyPC(5), "", programTypesOnlyPC(5), 6, 200, 6, modFunctions.TELNO5, 21, 16)
        createTabControl("pgm", programsOnlyPC(6), "", programTypesOnlyPC(6), 6, 200, 7, modFunctions.TELNO6, 21, 16)
        createTabControl("pgm", programsOnlyPC(7), "", programTypesOnlyPC(7), 6, 200, 8, modFunctions.SIID, 21, 21)


    End Sub

End Class
