' Builds the parameter editor's seven tab pages at run time from parameter variables held outside
' this method. initComponents disables a menu item, passes every page to clearTabPage and calls
' getParameters before it reads any parameter variable, so each control gets a value fetched in
' that same call. Rows are added through createTabControl, createTabControlWorkout,
' createTabControlSensor, createTabControlInDef and createTabControlRelDef. Each call gets a page
' index, a left position and a running TabIndex counter, and the code's own "Change the line"
' comments tie that counter to the row. Column headers on the input and relay page come from
' comma-separated localized strings split at run time.
Option Explicit On

Imports System.Data.OleDb
Imports VB = Microsoft.VisualBasic
Imports System.IO.Ports
Imports TextBoxValidate
Imports ADODB

Partial Public Class frmParameters543
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Order matters here. The pages are cleared and getParameters runs before the first builder
    ''' call, and every call below reads a parameter variable at the moment it is made. If
    ''' getParameters moved further down, the rows built before it would carry whatever those
    ''' variables held before the call.
    ''' </summary>
    Private Sub initComponents()

        ' MenuItem10 is switched off at the start of the build, and nothing later in this method
        ' turns it back on.
        MenuItem10.Enabled = False


        ' All seven pages, indices 0 to 6, go through clearTabPage before anything is added. The
        ' builders below target the same indices, so a new page needs its own clear call here as
        ' well.
        clearTabPage(TabControl1.TabPages(0))
        clearTabPage(TabControl1.TabPages(1))
        clearTabPage(TabControl1.TabPages(2))
        clearTabPage(TabControl1.TabPages(3))
        clearTabPage(TabControl1.TabPages(4))
        clearTabPage(TabControl1.TabPages(5))
        clearTabPage(TabControl1.TabPages(6))

        ' Loads the parameter variables that are read below. It must stay after the clearing and
        ' before the first createTabControl call.
        getParameters()

        ' Used once, for the caption on the weekly exerciser page.
        Dim lbl As Label
        ' This local counter is passed to every builder as the row index. Because it is declared
        ' locally, it hides the form's own TabIndex property inside this method, so changing it
        ' here never alters the form's tab order.
        Dim TabIndex As Integer = 0

        ' Page 0 rows use the prefix pgm0, scale "1", a left position of 200 for the first column
        ' and 0, 0 as the last two arguments. Each call passes its current value as text through
        ' CStr. The trailing TabIndex += 1 moves on to the next row, so this page numbers its 34
        ' rows 0 to 33.
        Call createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_lcd_contrast"), "", "1", 0, 200, TabIndex, CStr(lcd_contrast), 0, 0) : TabIndex += 1
        Call createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_secondaryLang"), "", "1", 0, 200, TabIndex, CStr(secondaryLang), 0, 0) : TabIndex += 1
        ' Option flags are not held in variables of their own. They are taken from OPMODE words
        ' through getNthBit, here position 4 of OPMODE_1.
        Call createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_Line2lineVoltages"), "", "1", 0, 200, TabIndex, CStr(getNthBit(OPMODE_1, 4)), 0, 0) : TabIndex += 1
        ' Unlike the single-position calls around it, this one passes two positions, 6 and 7, to
        ' getNthBit.
        Call createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_GensetdefaultDisp"), "", "1", 0, 200, TabIndex, CStr(getNthBit(OPMODE_4, 6, 7)), 0, 0) : TabIndex += 1
        ' Time units come from the localized table, while voltage, percent and temperature units
        ' elsewhere are literal strings.
        Call createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_HOLDOFF"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 0, 200, TabIndex, CStr(HOLDOFF), 0, 0) : TabIndex += 1
        Call createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_HORN_TIM"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 0, 200, TabIndex, CStr(HORN_TIM), 0, 0) : TabIndex += 1
        Call createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_IntermittentAlmRly"), "", "1", 0, 200, TabIndex, CStr(getNthBit(OPMODE_1, 7)), 0, 0) : TabIndex += 1
        Call createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_ChargeAltShutdown"), "", "1", 0, 200, TabIndex, CStr(getNthBit(OPMODE_1, 2)), 0, 0) : TabIndex += 1
        Call createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_EmergencyBackupMode"), "", "1", 0, 200, TabIndex, CStr(getNthBit(OPMODE_1, 5)), 0, 0) : TabIndex += 1
        Call createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_ExerStartDay"), "", "1", 0, 200, TabIndex, CStr(ExerStartDay), 0, 0) : TabIndex += 1
        ' The scale argument is "x10" rather than "1". ExerDuration itself is passed unscaled, so
        ' the scale travels only as a string argument.
        Call createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_ExerDuration"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_min"), "x10", 0, 200, TabIndex, CStr(ExerDuration), 0, 0) : TabIndex += 1
        Call createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_ExerciseOffOnLoad"), "", "1", 0, 200, TabIndex, CStr(getNthBit(OPMODE_2, 1)), 0, 0) : TabIndex += 1
        Call createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_ExercisePeriod"), "", "1", 0, 200, TabIndex, CStr(getNthBit(OPMODE_3, 0, 1)), 0, 0) : TabIndex += 1
        Call createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_DelayedSimulateMains"), "", "1", 0, 200, TabIndex, CStr(getNthBit(OPMODE_4, 0)), 0, 0) : TabIndex += 1
        ' These four modem rows use the prefix modem0 but still target page 0. They sit between
        ' pgm0 rows and take indices 14 to 17 from the same counter.
        Call createTabControl("modem0", LangugaeManagment.LangBufferHash("Prm_ModemEnable"), "", "1", 0, 200, TabIndex, CStr(getNthBit(OPMODE_2, 0)), 0, 0) : TabIndex += 1
        Call createTabControl("modem0", LangugaeManagment.LangBufferHash("Prm_SMSEnable"), "", "1", 0, 200, TabIndex, CStr(getNthBit(OPMODE_2, 6)), 0, 0) : TabIndex += 1
        Call createTabControl("modem0", LangugaeManagment.LangBufferHash("Prm_GPRSCallEnable"), "", "1", 0, 200, TabIndex, CStr(getNthBit(OPMODE_2, 7)), 0, 0) : TabIndex += 1
        Call createTabControl("modem0", LangugaeManagment.LangBufferHash("Prm_MOD_ADDRESS"), "", "1", 0, 200, TabIndex, CStr(MOD_ADDRESS), 0, 0) : TabIndex += 1
        ' Back to the pgm0 prefix. OPMODE_4 positions 4 and 5 feed the two unit-choice rows.
        Call createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_OilPressinPSI"), "", "1", 0, 200, TabIndex, CStr(getNthBit(OPMODE_4, 4)), 0, 0) : TabIndex += 1
        Call createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_TemperatureinF"), "", "1", 0, 200, TabIndex, CStr(getNthBit(OPMODE_4, 5)), 0, 0) : TabIndex += 1
        Call createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_MAX_RUNTIM"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_hour"), "1", 0, 200, TabIndex, CStr(MAX_RUNTIM), 0, 0) : TabIndex += 1
        Call createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_CLK_ADJ"), "", "1", 0, 200, TabIndex, CStr(CLK_ADJ), 0, 0) : TabIndex += 1
        Call createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_VOLT_HYST"), "V", "1", 0, 200, TabIndex, CStr(VOLT_HYST), 0, 0) : TabIndex += 1
        Call createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_RPMfromfrequency"), "", "1", 0, 200, TabIndex, CStr(getNthBit(OPMODE_2, 5)), 0, 0) : TabIndex += 1
        Call createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_crank_teeth_count"), "", "1", 0, 200, TabIndex, CStr(crank_teeth_count), 0, 0) : TabIndex += 1
        ' The left position changes from 200 to 453 here, but the counter keeps counting from 25.
        ' The second-column rows therefore take indices 25 to 33 instead of starting again at 0.
        Call createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_SMSonMainsChange"), "", "1", 0, 453, TabIndex, CStr(getNthBit(OPMODE_4, 1)), 0, 0) : TabIndex += 1
        Call createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_fuel_pump_low_lim"), "%", "1", 0, 453, TabIndex, CStr(fuel_pump_low_lim), 0, 0) : TabIndex += 1
        Call createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_fuel_pump_high_lim"), "%", "1", 0, 453, TabIndex, CStr(fuel_pump_high_lim), 0, 0) : TabIndex += 1
        Call createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_OilTempSndFault"), "", "1", 0, 453, TabIndex, CStr(OilTempSndFault), 0, 0) : TabIndex += 1
        Call createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_TempSndFault"), "", "1", 0, 453, TabIndex, CStr(TempSndFault), 0, 0) : TabIndex += 1
        Call createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_FuelLevSndFault"), "", "1", 0, 453, TabIndex, CStr(FuelLevSndFault), 0, 0) : TabIndex += 1
        ' FUEL_TIM_OR_OPMODE_5 supplies position 5 here and position 4 on the last row of the
        ' page.
        Call createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_SecondaryVoltFreq"), "", "1", 0, 453, TabIndex, CStr(getNthBit(FUEL_TIM_OR_OPMODE_5, 5)), 0, 0) : TabIndex += 1
        Call createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_single_phase_enable"), "", "1", 0, 453, TabIndex, CStr(single_phase_enable), 0, 0) : TabIndex += 1
        ' The last row of the page has no increment, because the counter is reset to 0 for page 1
        ' straight after it.
        Call createTabControl("pgm0", LangugaeManagment.LangBufferHash("Prm_EngineControlonly"), "", "1", 0, 453, TabIndex, CStr(getNthBit(FUEL_TIM_OR_OPMODE_5, 4)), 0, 0)
        '
        '-- config save screen
        TabIndex = 0
        ' Page 1 rows use the prefix pgm1. RATIO, OVERCURR, EXC_POWER and SC_OVERCURR are passed
        ' through their Value members, unlike the plain variables around them.
        Call createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_CurrentTransfRatio"), "A", "1", 1, 200, TabIndex, CStr(RATIO.Value), 0, 0) : TabIndex += 1
        Call createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_OvercurrentLimit"), "A", "1", 1, 200, TabIndex, CStr(OVERCURR.Value), 0, 0) : TabIndex += 1
        Call createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_ExcessPowerLimit"), "KW", "1", 1, 200, TabIndex, CStr(EXC_POWER.Value), 0, 0) : TabIndex += 1
        Call createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_OVL_TIMOUT"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 1, 200, TabIndex, CStr(OVL_TIMOUT), 0, 0) : TabIndex += 1
        ' Voltage limits carry the scale "x2". The stored number is passed unchanged, so a
        ' MAINS_LOW of 100 goes in as "100" with "x2" alongside it as a separate argument.
        Call createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_MAINS_LOW"), "V", "x2", 1, 200, TabIndex, CStr(MAINS_LOW), 0, 0) : TabIndex += 1
        Call createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_MAINS_HIGH"), "V", "x2", 1, 200, TabIndex, CStr(MAINS_HIGH), 0, 0) : TabIndex += 1
        Call createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_Mains_Freq_Low"), "Hz", "1", 1, 200, TabIndex, CStr(Mains_Freq_Low), 0, 0) : TabIndex += 1
        Call createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_Mains_Freq_High"), "Hz", "1", 1, 200, TabIndex, CStr(Mains_Freq_High), 0, 0) : TabIndex += 1
        Call createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_GEN_LOW"), "V", "x2", 1, 200, TabIndex, CStr(GEN_LOW), 0, 0) : TabIndex += 1
        Call createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_GEN_LOW_Warning"), "V", "x2", 1, 200, TabIndex, CStr(GEN_LOW_Warning), 0, 0) : TabIndex += 1
        Call createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_GEN_HIGH_Warning"), "V", "x2", 1, 200, TabIndex, CStr(GEN_HIGH_Warning), 0, 0) : TabIndex += 1
        Call createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_GEN_HIGH"), "V", "x2", 1, 200, TabIndex, CStr(GEN_HIGH), 0, 0) : TabIndex += 1
        ' The three battery limits carry the scale "x0.2", again passed as a string next to the
        ' raw value.
        Call createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_BAT_LOW"), "V", "x0.2", 1, 200, TabIndex, CStr(BAT_LOW), 0, 0) : TabIndex += 1
        Call createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_BAT_WARN"), "V", "x0.2", 1, 200, TabIndex, CStr(BAT_WARN), 0, 0) : TabIndex += 1
        Call createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_BAT_STOP"), "V", "x0.2", 1, 200, TabIndex, CStr(BAT_STOP), 0, 0) : TabIndex += 1
        ' LINE_TIM is tagged in minutes with the scale "x0.5".
        Call createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_LINE_TIM"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_min"), "x0.5", 1, 200, TabIndex, CStr(LINE_TIM), 0, 0) : TabIndex += 1
        Call createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_GC_TIM"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 1, 200, TabIndex, CStr(GC_TIM), 0, 0) : TabIndex += 1
        Call createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_MC_TIM"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 1, 200, TabIndex, CStr(MC_TIM), 0, 0) : TabIndex += 1
        ' Position 2 of OPMODE_4 feeds this row, and position 3 feeds the genset phase-order row
        ' further down.
        Call createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_MainsPhaseOrderEnable"), "", "1", 1, 200, TabIndex, CStr(getNthBit(OPMODE_4, 2)), 0, 0) : TabIndex += 1
        Call createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_shed_low"), "KW", "1", 1, 200, TabIndex, CStr(shed_low), 0, 0) : TabIndex += 1
        Call createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_shed_high"), "KW", "1", 1, 200, TabIndex, CStr(shed_high), 0, 0) : TabIndex += 1
        Call createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_GensetPhaseOrderLoaddump"), "", "1", 1, 200, TabIndex, CStr(getNthBit(OPMODE_4, 3)), 0, 0) : TabIndex += 1
        '
        ' Secondary measurements
        Call createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_2ndOvercurrentLimit"), "A", "x1", 1, 200, TabIndex, CStr(SC_OVERCURR.Value), 0, 0) : TabIndex += 1
        ' The secondary-measurement rows keep counting on the same page. The first of them sits at
        ' index 22, so this row is 23.
        Call createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_sec_mains_low"), "V", "x2", 1, 200, TabIndex, CStr(sec_mains_low), 0, 0) : TabIndex += 1
        Call createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_sec_mains_high"), "V", "x2", 1, 200, TabIndex, CStr(sec_mains_high), 0, 0) : TabIndex += 1
        Call createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_sec_main_low_freq"), "Hz", "1", 1, 200, TabIndex, CStr(sec_main_low_freq), 0, 0) : TabIndex += 1
        ' The second column starts at left 453 from this row, at index 26, and runs to index 30.
        Call createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_sec_main_high_freq"), "Hz", "1", 1, 453, TabIndex, CStr(sec_main_high_freq), 0, 0) : TabIndex += 1
        Call createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_sec_genset_low_volt_shut"), "V", "x2", 1, 453, TabIndex, CStr(sec_genset_low_volt_shut), 0, 0) : TabIndex += 1
        Call createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_sec_gen_low_volt_warn"), "V", "x2", 1, 453, TabIndex, CStr(sec_gen_low_volt_warn), 0, 0) : TabIndex += 1
        Call createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_sec_gen_high_volt_warn"), "V", "x2", 1, 453, TabIndex, CStr(sec_gen_high_volt_warn), 0, 0) : TabIndex += 1
        ' No increment here, since the counter is reset to 0 for page 2 next.
        Call createTabControl("pgm1", LangugaeManagment.LangBufferHash("Prm_sec_genset_high_volt_shut"), "V", "x2", 1, 453, TabIndex, CStr(sec_genset_high_volt_shut), 0, 0)
        '
        '-- config save screen Tab: Engine misc
        TabIndex = 0
        ' Page 2 rows use the prefix pgm2. Its 47 rows take indices 0 to 46.
        Call createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_FR_L_STOP"), "Hz", "1", 2, 200, TabIndex, CStr(FR_L_STOP), 0, 0) : TabIndex += 1
        Call createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_FR_L_WARN"), "Hz", "1", 2, 200, TabIndex, CStr(FR_L_WARN), 0, 0) : TabIndex += 1
        Call createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_FR_H_WARN"), "Hz", "1", 2, 200, TabIndex, CStr(FR_H_WARN), 0, 0) : TabIndex += 1
        Call createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_FR_H_STOP"), "Hz", "1", 2, 200, TabIndex, CStr(FR_H_STOP), 0, 0) : TabIndex += 1
        ' Oil-pressure limits carry the scale "x0.1" and the unit bar.
        Call createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_OIL_WARN"), "bar", "x0.1", 2, 200, TabIndex, CStr(OIL_WARN), 0, 0) : TabIndex += 1
        Call createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_OIL_STOP"), "bar", "x0.1", 2, 200, TabIndex, CStr(OIL_STOP), 0, 0) : TabIndex += 1
        Call createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_TEMP_WARN"), "°C", "1", 2, 200, TabIndex, CStr(TEMP_WARN), 0, 0) : TabIndex += 1
        Call createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_TEMP_STOP"), "°C", "1", 2, 200, TabIndex, CStr(TEMP_STOP), 0, 0) : TabIndex += 1
        Call createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_OIL_SENSOR"), "", "1", 2, 200, TabIndex, CStr(OIL_SENSOR), 0, 0) : TabIndex += 1
        Call createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_TEMP_SENSOR"), "", "1", 2, 200, TabIndex, CStr(TEMP_SENSOR), 0, 0) : TabIndex += 1
        Call createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_HEAT_TEMP"), "°C", "1", 2, 200, TabIndex, CStr(HEAT_TEMP), 0, 0) : TabIndex += 1
        Call createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_engine_start_delay"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, TabIndex, CStr(engine_start_delay), 0, 0) : TabIndex += 1
        Call createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_PREH_TIM"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, TabIndex, CStr(PREH_TIM), 0, 0) : TabIndex += 1
        Call createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_START_TIM"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, TabIndex, CStr(START_TIM), 0, 0) : TabIndex += 1
        Call createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_ST_WT_TIM"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, TabIndex, CStr(ST_WT_TIM), 0, 0) : TabIndex += 1
        Call createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_HEAT_TIM"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, TabIndex, CStr(HEAT_TIM), 0, 0) : TabIndex += 1
        Call createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_ COOL_TIM"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_min"), "x0.5", 2, 200, TabIndex, CStr(COOL_TIM), 0, 0) : TabIndex += 1
        Call createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_STOP_TIM"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, TabIndex, CStr(STOP_TIM), 0, 0) : TabIndex += 1
        Call createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_STARTS"), "", "1", 2, 200, TabIndex, CStr(STARTS), 0, 0) : TabIndex += 1
        Call createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_choke_timer"), "", "1", 2, 200, TabIndex, CStr(choke_timer), 0, 0) : TabIndex += 1
        ' The heating-method choice is position 0 of OPMODE_1.
        Call createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_EngineHeatingMethod"), "", "1", 2, 200, TabIndex, CStr(getNthBit(OPMODE_1, 0)), 0, 0) : TabIndex += 1
        ' Service hours carry the scale "x50", and the value is passed unscaled.
        Call createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_SERV_HOURS"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_hour"), "x50", 2, 200, TabIndex, CStr(SERV_HOURS), 0, 0) : TabIndex += 1
        Call createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_SERV_PER"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_month"), "1", 2, 200, TabIndex, CStr(SERV_PER), 0, 0) : TabIndex += 1
        Call createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_IDLE_TIM"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, TabIndex, CStr(IDLE_TIM), 0, 0) : TabIndex += 1
        Call createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_GAS_TIM"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, TabIndex, CStr(GAS_TIM), 0, 0) : TabIndex += 1
        ' On this page the second column starts at left 459, not 453 as on pages 0 and 1. It
        ' starts at index 25.
        Call createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_low_fuel_warning"), "%", "1", 2, 459, TabIndex, CStr(low_fuel_warning), 0, 0) : TabIndex += 1
        Call createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_low_fuel_shutdown"), "%", "1", 2, 459, TabIndex, CStr(low_fuel_shutdown), 0, 0) : TabIndex += 1
        Call createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_fuel_consumption"), "%", "1", 2, 459, TabIndex, CStr(fuel_consumption), 0, 0) : TabIndex += 1
        ' The fuel sender resistance comes from PASS.Value.
        Call createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_FuelLevelSenderOhms"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_ohm"), "1", 2, 459, TabIndex, CStr(PASS.Value), 0, 0) : TabIndex += 1
        Call createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_FuelTankCapacity"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_liters"), "1", 2, 459, TabIndex, CStr(TANK_CAP), 0, 0) : TabIndex += 1
        ' Crank-cut frequency carries the scale "x0.1".
        Call createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_crank_cut_freq"), "Hz", "x0.1", 2, 459, TabIndex, CStr(crank_cut_freq), 0, 0) : TabIndex += 1
        ' Positions 1 and 0 of FUEL_TIM_OR_OPMODE_5 feed the two crank-stop rows.
        Call createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_CrankStopwithOilPr"), "", "1", 2, 459, TabIndex, CStr(getNthBit(FUEL_TIM_OR_OPMODE_5, 1)), 0, 0) : TabIndex += 1
        Call createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_CrankStopwithCharge"), "", "1", 2, 459, TabIndex, CStr(getNthBit(FUEL_TIM_OR_OPMODE_5, 0)), 0, 0) : TabIndex += 1
        Call createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_Low_Rpm_Shutdown"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_rpm"), "1", 2, 459, TabIndex, CStr(Low_Rpm_Shutdown), 0, 0) : TabIndex += 1
        Call createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_Low_Rpm_Warning"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_rpm"), "1", 2, 459, TabIndex, CStr(Low_Rpm_Warning), 0, 0) : TabIndex += 1
        Call createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_High_Rpm_Warning"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_rpm"), "1", 2, 459, TabIndex, CStr(High_Rpm_Warning), 0, 0) : TabIndex += 1
        Call createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_High_Rpm_Shutdown"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_rpm"), "1", 2, 459, TabIndex, CStr(High_Rpm_Shutdown), 0, 0) : TabIndex += 1
        Call createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_Fan_Temp_On"), "°C", "1", 2, 459, TabIndex, CStr(Fan_Temp_On), 0, 0) : TabIndex += 1
        Call createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_Fan_Temp_Off"), "°C", "1", 2, 459, TabIndex, CStr(Fan_Temp_Off), 0, 0) : TabIndex += 1
        Call createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_sec_genset_low_freq_shut"), "Hz", "1", 2, 459, TabIndex, CStr(sec_genset_low_freq_shut), 0, 0) : TabIndex += 1
        Call createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_sec_genset_low_freq_warn"), "Hz", "1", 2, 459, TabIndex, CStr(sec_genset_low_freq_warn), 0, 0) : TabIndex += 1
        Call createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_sec_genset_high_freq_warn"), "Hz", "1", 2, 459, TabIndex, CStr(sec_genset_high_freq_warn), 0, 0) : TabIndex += 1
        Call createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_sec_genset_high_freq_shut"), "Hz", "1", 2, 459, TabIndex, CStr(sec_genset_high_freq_shut), 0, 0) : TabIndex += 1

        ' The counter is not touched across the blank line, so these four RPM rows continue at
        ' indices 43 to 46.
        Call createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_SC_RPM_LOW_SHUT"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_rpm"), "1", 2, 459, TabIndex, CStr(SC_RPM_LOW_SHUT), 0, 0) : TabIndex += 1
        Call createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_SC_RPM_lOW_WARN"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_rpm"), "1", 2, 459, TabIndex, CStr(SC_RPM_lOW_WARN), 0, 0) : TabIndex += 1
        Call createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_SC_RPM_HIGH_WARN"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_rpm"), "1", 2, 459, TabIndex, CStr(SC_RPM_HIGH_WARN), 0, 0) : TabIndex += 1
        ' No increment after the last row of page 2.
        Call createTabControl("pgm2", LangugaeManagment.LangBufferHash("Prm_SC_RPM_HIGH_SHUT"), LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_rpm"), "1", 2, 459, TabIndex, CStr(SC_RPM_HIGH_SHUT), 0, 0)
        '
        '-- config save screen Tab: Weekly exerciser
        lbl = New Label
        ' The caption for page 3 is placed at Top 10, Left 180, and its text comes from the
        ' localized table.
        With lbl
            .AutoSize = True
            .Visible = True
            .Top = 10
            .Left = 180
            .BringToFront()
            .Text = LangugaeManagment.LangBufferHash("strGenWeeklySchedule")
        End With
        ' Page index 3 receives the caption before the day rows are built.
        TabControl1.TabPages(3).Controls.Add(lbl)
        TabIndex = 0
        Dim I As Integer
        For I = 0 To 6
            ' The caption is I + 1 joined to the localized word, so I = 2 gives "3 " followed by
            ' the On text. CByte(I) passes the zero-based day, 0 to 6.
            Call createTabControlWorkout("work", CStr((I + 1) & " " & LangugaeManagment.LangBufferHash("strGenOn")), 3, 50, TabIndex, WORKOUT(I).LowByte, CByte(I))
            ' The same day index and caption pattern are used, but the value is the high byte and
            ' the column is at 275.
            Call createTabControlWorkout("work", CStr((I + 1) & " " & LangugaeManagment.LangBufferHash("strGenOff")), 3, 275, TabIndex, WORKOUT(I).HighByte, CByte(I)) : TabIndex += 1
        Next I
        '
        Dim UOM_ohms As String = LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_ohms")
        '
        '-- config save screen Tab: Analog sensors
        '
        TabIndex = 131
        ' The sensor page starts its counter at 131, not 0. Each calibration point is a pair of
        ' calls sharing one index: a resistance field at left 110 with the prefix OIL_TBL_, and a
        ' value field at left 200 with the prefix OIL_TBL_1. Only the second call of each pair
        ' advances the counter, so the six oil points use indices 131 to 136.
        Call createTabControlSensor("OIL_TBL_", LangugaeManagment.LangBufferHash("strOilPress"), LangugaeManagment.LangBufferHash("lblResValue"), "0", UOM_ohms, 4, 110, TabIndex, CStr(OIL_TBL(0).Resistor), "")
        ' Only the first point of each table passes the caption and the column labels. Every later
        ' point passes empty strings for them.
        Call createTabControlSensor("OIL_TBL_1", "", LangugaeManagment.LangBufferHash("lblOilPress"), "0", "bar", 4, 200, TabIndex, CStr(OIL_TBL(0).Value / 10), "") : TabIndex += 1
        Call createTabControlSensor("OIL_TBL_", "", "", "0", UOM_ohms, 4, 110, TabIndex, CStr(OIL_TBL(1).Resistor), "")
        Call createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 4, 200, TabIndex, CStr(OIL_TBL(1).Value), "") : TabIndex += 1
        Call createTabControlSensor("OIL_TBL_", "", "", "0", UOM_ohms, 4, 110, TabIndex, CStr(OIL_TBL(2).Resistor), "")
        Call createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 4, 200, TabIndex, CStr(OIL_TBL(2).Value), "") : TabIndex += 1
        Call createTabControlSensor("OIL_TBL_", "", "", "0", UOM_ohms, 4, 110, TabIndex, CStr(OIL_TBL(3).Resistor), "")
        Call createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 4, 200, TabIndex, CStr(OIL_TBL(3).Value), "") : TabIndex += 1
        Call createTabControlSensor("OIL_TBL_", "", "", "0", UOM_ohms, 4, 110, TabIndex, CStr(OIL_TBL(4).Resistor), "")
        Call createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 4, 200, TabIndex, CStr(OIL_TBL(4).Value), "") : TabIndex += 1
        Call createTabControlSensor("OIL_TBL_", "", "", "0", UOM_ohms, 4, 110, TabIndex, CStr(OIL_TBL(5).Resistor), "")
        Call createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 4, 200, TabIndex, CStr(OIL_TBL(5).Value), "") : TabIndex += 1
        ' The coolant table goes to the right half, with resistance at 400 and value at 490. It
        ' continues the same counter, so its six points use indices 137 to 142, and every coolant
        ' value is passed with the scale "0".
        Call createTabControlSensor("TEMP_TBL_", LangugaeManagment.LangBufferHash("strCoolantTemp"), LangugaeManagment.LangBufferHash("lblResValue"), "0", UOM_ohms, 4, 400, TabIndex, CStr(TEMP_TBL(0).Resistor), "")
        Call createTabControlSensor("TEMP_TBL_2", "", LangugaeManagment.LangBufferHash("lblCoolantTemp"), "0", "°C", 4, 490, TabIndex, CStr(TEMP_TBL(0).Value), "") : TabIndex += 1
        Call createTabControlSensor("TEMP_TBL_", "", "", "0", UOM_ohms, 4, 400, TabIndex, CStr(TEMP_TBL(1).Resistor), "")
        Call createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 4, 490, TabIndex, CStr(TEMP_TBL(1).Value), "") : TabIndex += 1
        Call createTabControlSensor("TEMP_TBL_", "", "", "0", UOM_ohms, 4, 400, TabIndex, CStr(TEMP_TBL(2).Resistor), "")
        Call createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 4, 490, TabIndex, CStr(TEMP_TBL(2).Value), "") : TabIndex += 1
        Call createTabControlSensor("TEMP_TBL_", "", "", "0", UOM_ohms, 4, 400, TabIndex, CStr(TEMP_TBL(3).Resistor), "")
        Call createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 4, 490, TabIndex, CStr(TEMP_TBL(3).Value), "") : TabIndex += 1
        Call createTabControlSensor("TEMP_TBL_", "", "", "0", UOM_ohms, 4, 400, TabIndex, CStr(TEMP_TBL(4).Resistor), "")
        Call createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 4, 490, TabIndex, CStr(TEMP_TBL(4).Value), "") : TabIndex += 1
        Call createTabControlSensor("TEMP_TBL_", "", "", "0", UOM_ohms, 4, 400, TabIndex, CStr(TEMP_TBL(5).Resistor), "")
        Call createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 4, 490, TabIndex, CStr(TEMP_TBL(5).Value), "") : TabIndex += 1
        '
        ' Group box
        Dim box As GroupBox : box = New GroupBox
        ' Two frames of 290 by 180 sit side by side at left 30 and left 330. Their spans, 30 to
        ' 320 and 330 to 620, cover the oil columns at 110 and 200 and the coolant columns at 400
        ' and 490.
        With box
            .Top = 0
            .Left = 30
            .Width = 290
            .Height = 180
            .SendToBack()
        End With
        ' Both frames are added to page 4 after the sensor rows are already on that page.
        TabControl1.TabPages(4).Controls.Add(box)

        ' The box variable is reused for the second frame. The first frame stays in page 4's
        ' Controls collection, which keeps it alive.
        box = New GroupBox
        With box
            .Top = 0
            .Left = 330
            .Width = 290
            .Height = 180
            .SendToBack()
        End With
        TabControl1.TabPages(4).Controls.Add(box)

        '--------------------------------------------------------------------------
        '	manual input of factory settings 
        Dim industryPrmArray() As String = Split(LangugaeManagment.LangBufferHash("strParamIndef"), ",")
        ' The header list and this help list are both split on commas, so no entry may contain a
        ' comma. helpArray is indexed below by each stored input code, so it needs an entry for
        ' every code that INDEF_547 can hold, or the lookup throws IndexOutOfRangeException.
        Dim helpArray() As String = Split(LangugaeManagment.LangBufferHash("strParamIndefDesc547"), ",")
        ' Gives seven fixed left positions for the input-page headers. The header string must
        ' split into at most seven parts, or positionLabel(I) throws; with fewer parts the spare
        ' positions are simply not used.
        Dim positionLabel() As Integer = {110, 240, 340, 460, 540, 600, 675}
        Dim lbl_newLabel As Label
        ' Split returns a zero-based array, so the loop runs from 0 to the last header, and every
        ' header is placed at Top 15.
        For I = LBound(industryPrmArray) To UBound(industryPrmArray)
            lbl_newLabel = New Label
            With lbl_newLabel
                .AutoSize = True
                .Visible = True
                .Top = 15
                .BringToFront()
                .Text = industryPrmArray(I)
                .Left = positionLabel(I)
            End With
            ' The header labels go on page 5, which the input and relay rows below share.
            TabControl1.TabPages(5).Controls.Add(lbl_newLabel)
        Next I

        '
        TabIndex = 1
        ' Input rows start at counter 1 and stack at left 70. The eight inputs take indices 1 to
        ' 8, which leaves the counter at 9. Each row gets its code as a byte (CByte throws
        ' OverflowException above 255), the help text looked up with that same code, and INDEF(k)
        ' as text. For example, if INDEF_547(0) is 3, row 1 gets byte 3 and helpArray(3).
        Call createTabControlInDef("INDEF", LangugaeManagment.LangBufferHash("Prm_input_description_array_547_0"), 5, 70, TabIndex, CByte(INDEF_547(0)), helpArray(CInt(INDEF_547(0))), CStr(INDEF(0))) : TabIndex += 1
        Call createTabControlInDef("INDEF", LangugaeManagment.LangBufferHash("Prm_input_description_array_547_1"), 5, 70, TabIndex, CByte(INDEF_547(1)), helpArray(CInt(INDEF_547(1))), CStr(INDEF(1))) : TabIndex += 1
        Call createTabControlInDef("INDEF", LangugaeManagment.LangBufferHash("Prm_input_description_array_547_2"), 5, 70, TabIndex, CByte(INDEF_547(2)), helpArray(CInt(INDEF_547(2))), CStr(INDEF(2))) : TabIndex += 1
        Call createTabControlInDef("INDEF", LangugaeManagment.LangBufferHash("Prm_input_description_array_547_3"), 5, 70, TabIndex, CByte(INDEF_547(3)), helpArray(CInt(INDEF_547(3))), CStr(INDEF(3))) : TabIndex += 1
        Call createTabControlInDef("INDEF", LangugaeManagment.LangBufferHash("Prm_input_description_array_547_4"), 5, 70, TabIndex, CByte(INDEF_547(4)), helpArray(CInt(INDEF_547(4))), CStr(INDEF(4))) : TabIndex += 1
        Call createTabControlInDef("INDEF", LangugaeManagment.LangBufferHash("Prm_input_description_array_547_5"), 5, 70, TabIndex, CByte(INDEF_547(5)), helpArray(CInt(INDEF_547(5))), CStr(INDEF(5))) : TabIndex += 1
        Call createTabControlInDef("INDEF", LangugaeManagment.LangBufferHash("Prm_input_description_array_547_6"), 5, 70, TabIndex, CByte(INDEF_547(6)), helpArray(CInt(INDEF_547(6))), CStr(INDEF(6))) : TabIndex += 1
        ' The last input row still increments, so the counter is 9 before the relay section
        ' adjusts it.
        Call createTabControlInDef("INDEF", LangugaeManagment.LangBufferHash("Prm_input_description_array_547_7"), 5, 70, TabIndex, CByte(INDEF_547(7)), helpArray(CInt(INDEF_547(7))), CStr(INDEF(7))) : TabIndex += 1
        ''''''''''''''''''''''''' second tab
        Dim relayPrmArray() As String = Split(LangugaeManagment.LangBufferHash("strParamRelayDef"), ",")

        ' Three relay column headers at left 110, 360 and 610, all at Top 250. The relay header
        ' string must split into at most three parts.
        Dim positionLabelRel() As Integer = {110, 360, 610}
        Dim lbl_newLabelRel As Label
        For I = LBound(relayPrmArray) To UBound(relayPrmArray)
            lbl_newLabelRel = New Label
            With lbl_newLabelRel
                .AutoSize = True
                .Visible = True
                .Top = 250
                .BringToFront()
                .Text = relayPrmArray(I)
                .Left = positionLabelRel(I)
            End With
            ' The relay headers go on the same page 5 as the input rows, placed lower down.
            TabControl1.TabPages(5).Controls.Add(lbl_newLabelRel)
        Next I
        '
        ' First next line
        TabIndex += 3
        ' The counter moves from 9 to 12 on the line before, leaving a gap below the inputs.
        ' Column 1 at left 70 holds only RELDEF1 and RELDEF2, at indices 12 and 13.
        Call createTabControlRelDef("RELDEF1", LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_0"), 5, 70, TabIndex, CByte(RELAY_CNF(0))) : TabIndex += 1
        ' There is no increment here, and the step back by one then returns the counter to 12.
        ' Column 2 therefore starts level with column 1.
        Call createTabControlRelDef("RELDEF2", LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_1"), 5, 70, TabIndex, CByte(RELAY_CNF(1)))
        ' Change the line
        TabIndex -= 1
        ' Column 2 at left 325 holds RELDEF3 to RELDEF10, eight rows at indices 12 to 19. Each
        ' relay row gets RELAY_CNF(k) through CByte, so each stored value must lie between 0 and
        ' 255.
        Call createTabControlRelDef("RELDEF3", LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_2"), 5, 325, TabIndex, CByte(RELAY_CNF(2))) : TabIndex += 1
        Call createTabControlRelDef("RELDEF4", LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_3"), 5, 325, TabIndex, CByte(RELAY_CNF(3))) : TabIndex += 1
        Call createTabControlRelDef("RELDEF5", LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_4"), 5, 325, TabIndex, CByte(RELAY_CNF(4))) : TabIndex += 1
        Call createTabControlRelDef("RELDEF6", LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_5"), 5, 325, TabIndex, CByte(RELAY_CNF(5))) : TabIndex += 1
        Call createTabControlRelDef("RELDEF7", LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_6"), 5, 325, TabIndex, CByte(RELAY_CNF(6))) : TabIndex += 1
        Call createTabControlRelDef("RELDEF8", LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_7"), 5, 325, TabIndex, CByte(RELAY_CNF(7))) : TabIndex += 1
        Call createTabControlRelDef("RELDEF9", LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_8"), 5, 325, TabIndex, CByte(RELAY_CNF(8))) : TabIndex += 1
        ' The last row of column 2 has no increment, so the counter stays at 19 for the rewind
        ' that follows.
        Call createTabControlRelDef("RELDEF10", LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_9"), 5, 325, TabIndex, CByte(RELAY_CNF(9)))

        ' Change the line
        TabIndex -= 7
        ' Stepping back 7 from 19 gives 12 again, so column 3 at left 580 lines up with the other
        ' two. RELDEF11 to RELDEF18 take indices 12 to 19, for 18 relay rows in all.
        Call createTabControlRelDef("RELDEF11", LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_10"), 5, 580, TabIndex, CByte(RELAY_CNF(10))) : TabIndex += 1
        Call createTabControlRelDef("RELDEF12", LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_11"), 5, 580, TabIndex, CByte(RELAY_CNF(11))) : TabIndex += 1
        Call createTabControlRelDef("RELDEF13", LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_12"), 5, 580, TabIndex, CByte(RELAY_CNF(12))) : TabIndex += 1
        Call createTabControlRelDef("RELDEF14", LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_13"), 5, 580, TabIndex, CByte(RELAY_CNF(13))) : TabIndex += 1
        Call createTabControlRelDef("RELDEF15", LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_14"), 5, 580, TabIndex, CByte(RELAY_CNF(14))) : TabIndex += 1
        Call createTabControlRelDef("RELDEF16", LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_15"), 5, 580, TabIndex, CByte(RELAY_CNF(15))) : TabIndex += 1
        Call createTabControlRelDef("RELDEF17", LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_16"), 5, 580, TabIndex, CByte(RELAY_CNF(16))) : TabIndex += 1
        Call createTabControlRelDef("RELDEF18", LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_17"), 5, 580, TabIndex, CByte(RELAY_CNF(17)))
        ' The PC-only page, index 6, does not use the counter; its rows take fixed indices 1 to 8.
        ' The caption and the scale argument come from programsOnlyPC and programTypesOnlyPC at
        ' the same position, so both arrays need at least eight entries.
        Call createTabControl("pgm", programsOnlyPC(0), "", programTypesOnlyPC(0), 6, 200, 1, CStr(HOURS_RUN), 0, 0)
        ' The phone-number rows pass 21 and 16 as the last two arguments, where the other pages
        ' pass 0, 0. The SIID row passes 21 and 21 instead.
        Call createTabControl("pgm", programsOnlyPC(1), "", programTypesOnlyPC(1), 6, 200, 2, CStr(TELNO1), 21, 16)
        Call createTabControl("pgm", programsOnlyPC(2), "", programTypesOnlyPC(2), 6, 200, 3, CStr(TELNO2), 21, 16)
        Call createTabControl("pgm", programsOnlyPC(3), "", programTypesOnlyPC(3), 6, 200, 4, CStr(TELNO3), 21, 16)
        Call createTabControl("pgm", programsOnlyPC(4), "", programTypesOnlyPC(4), 6, 200, 5, CStr(TELNO4), 21, 16)
        Call createTabControl("pgm", programsOnlyPC(5), "", programTypesOnlyPC(5), 6, 200, 6, CStr(TELNO5), 21, 16)
        Call createTabControl("pgm", programsOnlyPC(6), "", programTypesOnlyPC(6), 6, 200, 7, CStr(TELNO6), 21, 16)
        Call createTabControl("pgm", programsOnlyPC(7), "", programTypesOnlyPC(7), 6, 200, 8, CStr(SIID), 21, 21)

    End Sub

End Class
