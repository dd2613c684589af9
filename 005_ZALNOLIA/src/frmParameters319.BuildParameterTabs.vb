' Builds the controls of a seven-page parameter form from values held in fields of the form.
' initComponents first passes every page to clearTabPage, then calls getParameters, and only after
' that reads the fields, so each control gets whatever that call left in them. It then works
' through the pages in order, giving a running row counter, Index, to the createTabControl family
' of builders. Pages 0 to 2 hold general, electrical and engine settings, page 3 a weekly
' schedule, page 4 four sensor tables, page 5 input and relay definitions, and page 6 PC-only
' values. Heading labels and group boxes are created inline and added straight to the pages.
Imports System.Math
Partial Public Class frmParameters319
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Index is increased between calls rather than given as a literal. Inserting or removing a
    ''' builder call therefore changes the number passed to every later call on that page unless the
    ''' counter adjustments below are changed to match.
    ''' </summary>
    Private Sub initComponents()
        ' Pages 0 to 6 are each passed to clearTabPage before anything is built, and later code
        ' adds controls directly to TabPages(3), (4) and (5). TabControl1 therefore needs at least
        ' seven pages, or the first missing index throws ArgumentOutOfRangeException.
        clearTabPage(TabControl1.TabPages(0))
        clearTabPage(TabControl1.TabPages(1))
        clearTabPage(TabControl1.TabPages(2))
        clearTabPage(TabControl1.TabPages(3))
        clearTabPage(TabControl1.TabPages(4))
        clearTabPage(TabControl1.TabPages(5))
        clearTabPage(TabControl1.TabPages(6))

        Dim lBox As GroupBox
        Dim x As Integer
        Dim lblWDayDelim As Label
        Dim I As Integer
        Dim Index As Integer
        Dim strIndef() As String
        Dim strIndef_descr() As String
        Dim objlbl As Label
        Dim arr1() As Integer
        Dim strRelay() As String
        Dim objlblDef As Label

        ' Holds eight heading texts for the input definition table. Slots 0 to 6 come from a
        ' language string and slot 7 is set to a literal further down.
        Dim str1(0 To 7) As String
        ' Holds the left positions for the eight input headings, paired one-to-one with str1 by
        ' index.
        Dim temp_str1() As Integer

        ' Must run before the first builder call, because every value passed below, from
        ' lcd_contrast and OPMODE_1 onward, is read only after it returns.
        getParameters()
        ' Index restarts at 0 at the top of each page's block. On page 0 it reaches 33 at the last
        ' unconditional row, or 34 when the device-specific row is added.
        Index = 0

        ' The arguments are, in order: a tag string, a caption from LangBufferHash, a unit, a
        ' scale text, the tab page number, a number that is either 200 or 463, the row Index, the
        ' current value, and two trailing numbers. The trailing numbers stay 0 everywhere except
        ' on page 6.
        createTabControl("pgm0", LangBufferHash("Prm_lcd_contrast"), "", "1", 0, 200, Index, lcd_contrast, 0, 0)
        Index = Index + 1
        createTabControl("pgm0", LangBufferHash("Prm_secondaryLang"), "", "1", 0, 200, Index, secondaryLang, 0, 0)
        Index = Index + 1
        ' Several rows take their value from OPMODE_1 to OPMODE_4 through getNthBit, with a
        ' different second argument per row (4 here, 7 and 2 further down). The default-display
        ' and exercise-period rows pass non-zero third arguments, 7 and 1.
        createTabControl("pgm0", LangBufferHash("Prm_Line2lineVoltages"), "", "1", 0, 200, Index, getNthBit(OPMODE_1, 4, 0), 0, 0)
        Index = Index + 1
        createTabControl("pgm0", LangBufferHash("Prm_GensetdefaultDisp"), "", "1", 0, 200, Index, getNthBit(OPMODE_4, 6, 7), 0, 0)
        Index = Index + 1
        createTabControl("pgm0", LangBufferHash("Prm_HOLDOFF"), LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 0, 200, Index, HOLDOFF, 0, 0)
        Index = Index + 1
        createTabControl("pgm0", LangBufferHash("Prm_HORN_TIM"), LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 0, 200, Index, HORN_TIM, 0, 0)
        Index = Index + 1
        createTabControl("pgm0", LangBufferHash("Prm_IntermittentAlmRly"), "", "1", 0, 200, Index, getNthBit(OPMODE_1, 7, 0), 0, 0)
        Index = Index + 1
        createTabControl("pgm0", LangBufferHash("Prm_ChargeAltShutdown"), "", "1", 0, 200, Index, getNthBit(OPMODE_1, 2, 0), 0, 0)
        Index = Index + 1
        createTabControl("pgm0", LangBufferHash("Prm_EmergencyBackupMode"), "", "1", 0, 200, Index, getNthBit(OPMODE_1, 5, 0), 0, 0)
        Index = Index + 1
        createTabControl("pgm0", LangBufferHash("Prm_ExerStartDay"), "", "1", 0, 200, Index, ExerStartDay, 0, 0)
        Index = Index + 1
        ' The scale text varies by row: "x10" here, "x2" for the genset voltage limits, "x0.2" for
        ' battery, "x0.1" for oil pressure and crank cut frequency, "x0.5" for cooling time and
        ' "x50" for service hours. Most rows pass "1".
        createTabControl("pgm0", LangBufferHash("Prm_ExerDuration"), LangBufferHash("Prm_UnitOfMeasurment_min"), "x10", 0, 200, Index, ExerDuration, 0, 0)
        Index = Index + 1
        createTabControl("pgm0", LangBufferHash("Prm_ExerciseOffOnLoad"), "", "1", 0, 200, Index, getNthBit(OPMODE_2, 1, 0), 0, 0)
        Index = Index + 1
        createTabControl("pgm0", LangBufferHash("Prm_ExercisePeriod"), "", "1", 0, 200, Index, getNthBit(OPMODE_3, 0, 1), 0, 0)
        Index = Index + 1
        createTabControl("pgm0", LangBufferHash("Prm_DelayedSimulateMains"), "", "1", 0, 200, Index, getNthBit(OPMODE_4, 0, 0), 0, 0)
        Index = Index + 1
        ' These three rows use the tag "modem0" but still pass page 0 and share the page counter.
        ' They therefore take rows 14, 15 and 16 among the general settings.
        createTabControl("modem0", LangBufferHash("Prm_ModemEnable"), "", "1", 0, 200, Index, getNthBit(OPMODE_2, 0, 0), 0, 0)
        Index = Index + 1
        createTabControl("modem0", LangBufferHash("Prm_SMSEnable"), "", "1", 0, 200, Index, getNthBit(OPMODE_2, 6, 0), 0, 0)
        Index = Index + 1
        createTabControl("modem0", LangBufferHash("Prm_MOD_ADDRESS"), "", "1", 0, 200, Index, MOD_ADDRESS, 0, 0)
        Index = Index + 1

        ' The tag returns to "pgm0" here and the count carries on at 17.
        createTabControl("pgm0", LangBufferHash("Prm_OilPressinPSI"), "", "1", 0, 200, Index, getNthBit(OPMODE_4, 4, 0), 0, 0)
        Index = Index + 1

        createTabControl("pgm0", LangBufferHash("Prm_TemperatureinF"), "", "1", 0, 200, Index, getNthBit(OPMODE_4, 5, 0), 0, 0)
        Index = Index + 1

        createTabControl("pgm0", LangBufferHash("Prm_MAX_RUNTIM"), LangBufferHash("Prm_UnitOfMeasurment_hour"), "1", 0, 200, Index, MAX_RUNTIM, 0, 0)
        Index = Index + 1

        createTabControl("pgm0", LangBufferHash("Prm_CLK_ADJ"), "", "1", 0, 200, Index, CLK_ADJ, 0, 0)
        Index = Index + 1

        createTabControl("pgm0", LangBufferHash("Prm_VOLT_HYST"), "V", "1", 0, 200, Index, VOLT_HYST, 0, 0)
        Index = Index + 1

        createTabControl("pgm0", LangBufferHash("Prm_RPMfromfrequency"), "", "1", 0, 200, Index, getNthBit(OPMODE_2, 5, 0), 0, 0)
        Index = Index + 1

        createTabControl("pgm0", LangBufferHash("Prm_crank_teeth_count"), "", "1", 0, 200, Index, crank_teeth_count, 0, 0)
        Index = Index + 1

        createTabControl("pgm0", LangBufferHash("Prm_fuel_pump_low_lim"), "%", "1", 0, 200, Index, fuel_pump_low_lim, 0, 0)
        Index = Index + 1
        ' From here on, page 0 passes 463 instead of 200 as the sixth argument, while Index keeps
        ' counting without a reset. fuel_pump_high_lim is row 25 with the new number.
        createTabControl("pgm0", LangBufferHash("Prm_fuel_pump_high_lim"), "%", "1", 0, 463, Index, fuel_pump_high_lim, 0, 0)
        Index = Index + 1
        createTabControl("pgm0", LangBufferHash("Prm_OilPressSndFault"), "", "1", 0, 463, Index, OilPressSndFault, 0, 0)
        Index = Index + 1

        createTabControl("pgm0", LangBufferHash("Prm_TempSndFault"), "", "1", 0, 463, Index, TempSndFault, 0, 0)
        Index = Index + 1

        createTabControl("pgm0", LangBufferHash("Prm_FuelLevSndFault"), "", "1", 0, 463, Index, FuelLevSndFault, 0, 0)
        Index = Index + 1

        createTabControl("pgm0", LangBufferHash("Prm_OilTempSndFault"), "", "1", 0, 463, Index, OilTempSndFault, 0, 0)
        Index = Index + 1

        ' FUEL_TIM_OR_OPMODE_5 supplies values here, in the engine-control-only row, and in the
        ' two crank-stop rows on page 2, through the same getNthBit call used for the OPMODE
        ' words.
        createTabControl("pgm0", LangBufferHash("Prm_SecondaryVoltFreq"), "", "1", 0, 463, Index, getNthBit(FUEL_TIM_OR_OPMODE_5, 5, 0), 0, 0)
        Index = Index + 1

        createTabControl("pgm0", LangBufferHash("Prm_single_phase_enable"), "", "1", 0, 463, Index, single_phase_enable, 0, 0)
        Index = Index + 1


        createTabControl("pgm0", LangBufferHash("Prm_EngineControlonly"), "", "1", 0, 463, Index, getNthBit(FUEL_TIM_OR_OPMODE_5, 4, 0), 0, 0)
        Index = Index + 1

        ' This is the last unconditional row on page 0, at Index 33. Unlike the other getNthBit
        ' rows, its result is passed through ToString. No increment follows here, so whether the
        ' next row exists is decided by the If below.
        createTabControl("pgm0", LangBufferHash("Prm_CTLocation"), "", "1", 0, 463, Index, getNthBit(OPMODE_3, 6, 0).ToString(), 0, 0)

        '*************  For 317-MPU and 517-MPU Devices ******************
        If OSChooseDevice = "517-MPU" Or OSChooseDevice = "317-MPU" Then
            ' Index is advanced inside the If. On the two listed devices the password row lands at
            ' 34, right after the CT location row; on any other device no row number is left
            ' unused.
            Index = Index + 1
            createTabControl("pgm0", LangBufferHash("Prm_EngineRunPassword"), "", "1", 0, 463, Index, engineRunPassword, 0, 0)

        End If

        ' Page 1 starts a fresh count at 0 and runs to 23, and every row passes 200. All primary
        ' and secondary genset voltage limits pass the unit "V" with scale text "x2".
        Index = 0
        ' RATIO, OVERCURR, EXC_POWER and SC_OVERCURR are passed through their Value member, while
        ' the other fields on this page are passed as they are.
        createTabControl("pgm1", LangBufferHash("Prm_CurrentTransfRatio"), "A", "1", 1, 200, Index, RATIO.Value, 0, 0)
        Index = Index + 1
        createTabControl("pgm1", LangBufferHash("Prm_OvercurrentLimit"), "A", "1", 1, 200, Index, OVERCURR.Value, 0, 0)
        Index = Index + 1
        createTabControl("pgm1", LangBufferHash("Prm_ExcessPowerLimit"), "KW", "1", 1, 200, Index, EXC_POWER.Value, 0, 0)
        Index = Index + 1
        createTabControl("pgm1", LangBufferHash("Prm_OVL_TIMOUT"), LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 1, 200, Index, OVL_TIMOUT, 0, 0)
        Index = Index + 1
        createTabControl("pgm1", LangBufferHash("Prm_GEN_LOW"), "V", "x2", 1, 200, Index, GEN_LOW, 0, 0)
        Index = Index + 1

        createTabControl("pgm1", LangBufferHash("Prm_GEN_LOW_Warning"), "V", "x2", 1, 200, Index, GEN_LOW_Warning, 0, 0)
        Index = Index + 1

        createTabControl("pgm1", LangBufferHash("Prm_GEN_HIGH_Warning"), "V", "x2", 1, 200, Index, GEN_HIGH_Warning, 0, 0)
        Index = Index + 1

        createTabControl("pgm1", LangBufferHash("Prm_GEN_HIGH"), "V", "x2", 1, 200, Index, GEN_HIGH, 0, 0)
        Index = Index + 1

        ' The three battery thresholds share the unit "V" and the scale text "x0.2".
        createTabControl("pgm1", LangBufferHash("Prm_BAT_LOW"), "V", "x0.2", 1, 200, Index, BAT_LOW, 0, 0)
        Index = Index + 1
        createTabControl("pgm1", LangBufferHash("Prm_BAT_WARN"), "V", "x0.2", 1, 200, Index, BAT_WARN, 0, 0)
        Index = Index + 1
        createTabControl("pgm1", LangBufferHash("Prm_BAT_STOP"), "V", "x0.2", 1, 200, Index, BAT_STOP, 0, 0)
        Index = Index + 1

        createTabControl("pgm1", LangBufferHash("Prm_GC_TIM"), LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 1, 200, Index, GC_TIM, 0, 0)
        Index = Index + 1

        createTabControl("pgm1", LangBufferHash("Prm_Reverse_Power_Warning"), "KW", "1", 1, 200, Index, Reverse_Power_Warning, 0, 0)
        Index = Index + 1

        createTabControl("pgm1", LangBufferHash("Prm_Reverse_Power_Loaddump"), "KW", "1", 1, 200, Index, Reverse_Power_Loaddump, 0, 0)
        Index = Index + 1

        createTabControl("pgm1", LangBufferHash("Prm_shed_low"), "KW", "1", 1, 200, Index, shed_low, 0, 0)
        Index = Index + 1
        createTabControl("pgm1", LangBufferHash("Prm_shed_high"), "KW", "1", 1, 200, Index, shed_high, 0, 0)
        Index = Index + 1

        ' This is the only flag row on page 1; it comes from OPMODE_4 through getNthBit, like the
        ' flags on page 0.
        createTabControl("pgm1", LangBufferHash("Prm_GensetPhaseOrderLoaddump"), "", "1", 1, 200, Index, getNthBit(OPMODE_4, 3, 0), 0, 0)
        Index = Index + 1

        createTabControl("pgm1", LangBufferHash("Prm_2ndOvercurrentLimit"), "A", "x1", 1, 200, Index, SC_OVERCURR.Value, 0, 0)
        Index = Index + 1

        createTabControl("pgm1", LangBufferHash("Prm_sec_genset_low_volt_shut"), "V", "x2", 1, 200, Index, sec_genset_low_volt_shut, 0, 0)
        Index = Index + 1
        createTabControl("pgm1", LangBufferHash("Prm_sec_gen_low_volt_warn"), "V", "x2", 1, 200, Index, sec_gen_low_volt_warn, 0, 0)
        Index = Index + 1
        createTabControl("pgm1", LangBufferHash("Prm_sec_gen_high_volt_warn"), "V", "x2", 1, 200, Index, sec_gen_high_volt_warn, 0, 0)
        Index = Index + 1
        createTabControl("pgm1", LangBufferHash("Prm_sec_genset_high_volt_shut"), "V", "x2", 1, 200, Index, sec_genset_high_volt_shut, 0, 0)
        Index = Index + 1

        createTabControl("pgm1", LangBufferHash("Prm_VoltUnbalanceWarning"), "%", "1", 1, 200, Index, voltUnbalancedWarning, 0, 0)
        Index = Index + 1
        createTabControl("pgm1", LangBufferHash("Prm_CurrUnbalanceWarning"), "%", "1", 1, 200, Index, currUnbalancedWarning, 0, 0)

        ' Page 2 counts from 0 to 47. Rows 0 to 24 pass 200, and rows 25 to 47, starting with
        ' low_fuel_warning, pass 463.
        Index = 0
        createTabControl("pgm2", LangBufferHash("Prm_FR_L_STOP"), "Hz", "1", 2, 200, Index, FR_L_STOP, 0, 0)
        Index = Index + 1
        createTabControl("pgm2", LangBufferHash("Prm_FR_L_WARN"), "Hz", "1", 2, 200, Index, FR_L_WARN, 0, 0)
        Index = Index + 1
        createTabControl("pgm2", LangBufferHash("Prm_FR_H_WARN"), "Hz", "1", 2, 200, Index, FR_H_WARN, 0, 0)
        Index = Index + 1
        createTabControl("pgm2", LangBufferHash("Prm_FR_H_STOP"), "Hz", "1", 2, 200, Index, FR_H_STOP, 0, 0)
        Index = Index + 1

        ' Oil pressure thresholds use the unit "bar" with scale text "x0.1". The temperature
        ' thresholds after them use "°C" with "1".
        createTabControl("pgm2", LangBufferHash("Prm_OIL_WARN"), "bar", "x0.1", 2, 200, Index, OIL_WARN, 0, 0)
        Index = Index + 1
        createTabControl("pgm2", LangBufferHash("Prm_OIL_STOP"), "bar", "x0.1", 2, 200, Index, OIL_STOP, 0, 0)
        Index = Index + 1
        createTabControl("pgm2", LangBufferHash("Prm_TEMP_WARN"), "°C", "1", 2, 200, Index, TEMP_WARN, 0, 0)
        Index = Index + 1
        createTabControl("pgm2", LangBufferHash("Prm_TEMP_STOP"), "°C", "1", 2, 200, Index, TEMP_STOP, 0, 0)
        Index = Index + 1
        createTabControl("pgm2", LangBufferHash("Prm_OIL_SENSOR"), "", "1", 2, 200, Index, OIL_SENSOR, 0, 0)
        Index = Index + 1
        createTabControl("pgm2", LangBufferHash("Prm_TEMP_SENSOR"), "", "1", 2, 200, Index, TEMP_SENSOR, 0, 0)
        Index = Index + 1

        createTabControl("pgm2", LangBufferHash("Prm_HEAT_TEMP"), "°C", "1", 2, 200, Index, HEAT_TEMP, 0, 0)
        Index = Index + 1
        createTabControl("pgm2", LangBufferHash("Prm_engine_start_delay"), LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, Index, engine_start_delay, 0, 0)
        Index = Index + 1

        createTabControl("pgm2", LangBufferHash("Prm_PREH_TIM"), LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, Index, PREH_TIM, 0, 0)
        Index = Index + 1
        createTabControl("pgm2", LangBufferHash("Prm_START_TIM"), LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, Index, START_TIM, 0, 0)
        Index = Index + 1
        createTabControl("pgm2", LangBufferHash("Prm_ST_WT_TIM"), LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, Index, ST_WT_TIM, 0, 0)
        Index = Index + 1
        createTabControl("pgm2", LangBufferHash("Prm_HEAT_TIM"), LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, Index, HEAT_TIM, 0, 0)
        Index = Index + 1
        ' Cooling time is the only row on page 2 given in minutes, and the only one with scale
        ' text "x0.5".
        createTabControl("pgm2", LangBufferHash("Prm_ COOL_TIM"), LangBufferHash("Prm_UnitOfMeasurment_min"), "x0.5", 2, 200, Index, COOL_TIM, 0, 0)
        Index = Index + 1
        createTabControl("pgm2", LangBufferHash("Prm_STOP_TIM"), LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, Index, STOP_TIM, 0, 0)
        Index = Index + 1

        createTabControl("pgm2", LangBufferHash("Prm_STARTS"), "", "1", 2, 200, Index, STARTS, 0, 0)
        Index = Index + 1

        createTabControl("pgm2", LangBufferHash("Prm_choke_timer"), "", "1", 2, 200, Index, choke_timer, 0, 0)
        Index = Index + 1

        createTabControl("pgm2", LangBufferHash("Prm_EngineHeatingMethod"), "", "1", 2, 200, Index, getNthBit(OPMODE_1, 0, 0), 0, 0)
        Index = Index + 1
        ' Service hours use the hour unit with scale text "x50". The service period after it uses
        ' months with "1".
        createTabControl("pgm2", LangBufferHash("Prm_SERV_HOURS"), LangBufferHash("Prm_UnitOfMeasurment_hour"), "x50", 2, 200, Index, SERV_HOURS, 0, 0)
        Index = Index + 1
        createTabControl("pgm2", LangBufferHash("Prm_SERV_PER"), LangBufferHash("Prm_UnitOfMeasurment_month"), "1", 2, 200, Index, SERV_PER, 0, 0)
        Index = Index + 1
        createTabControl("pgm2", LangBufferHash("Prm_IDLE_TIM"), LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, Index, IDLE_TIM, 0, 0)
        Index = Index + 1
        createTabControl("pgm2", LangBufferHash("Prm_GAS_TIM"), LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, Index, GAS_TIM, 0, 0)
        Index = Index + 1

        createTabControl("pgm2", LangBufferHash("Prm_low_fuel_warning"), "%", "1", 2, 463, Index, low_fuel_warning, 0, 0)
        Index = Index + 1

        createTabControl("pgm2", LangBufferHash("Prm_low_fuel_shutdown"), "%", "1", 2, 463, Index, low_fuel_shutdown, 0, 0)
        Index = Index + 1

        createTabControl("pgm2", LangBufferHash("Prm_fuel_consumption"), "%", "1", 2, 463, Index, fuel_consumption, 0, 0)
        Index = Index + 1

        createTabControl("pgm2", LangBufferHash("Prm_crank_cut_freq"), "Hz", "x0.1", 2, 463, Index, crank_cut_freq, 0, 0)
        Index = Index + 1

        ' Both crank-stop rows read FUEL_TIM_OR_OPMODE_5 through getNthBit, with second arguments
        ' 1 and 0.
        createTabControl("pgm2", LangBufferHash("Prm_CrankStopwithOilPr"), "", "1", 2, 463, Index, getNthBit(FUEL_TIM_OR_OPMODE_5, 1, 0), 0, 0)
        Index = Index + 1

        createTabControl("pgm2", LangBufferHash("Prm_CrankStopwithCharge"), "", "1", 2, 463, Index, getNthBit(FUEL_TIM_OR_OPMODE_5, 0, 0), 0, 0)
        Index = Index + 1

        createTabControl("pgm2", LangBufferHash("Prm_Low_Rpm_Shutdown"), "rpm", "1", 2, 463, Index, Low_Rpm_Shutdown, 0, 0)
        Index = Index + 1

        createTabControl("pgm2", LangBufferHash("Prm_Low_Rpm_Warning"), "rpm", "1", 2, 463, Index, Low_Rpm_Warning, 0, 0)
        Index = Index + 1

        createTabControl("pgm2", LangBufferHash("Prm_High_Rpm_Warning"), "rpm", "1", 2, 463, Index, High_Rpm_Warning, 0, 0)
        Index = Index + 1

        createTabControl("pgm2", LangBufferHash("Prm_High_Rpm_Shutdown"), "rpm", "1", 2, 463, Index, High_Rpm_Shutdown, 0, 0)
        Index = Index + 1

        createTabControl("pgm2", LangBufferHash("Prm_Fan_Temp_On"), "°C", "1", 2, 463, Index, Fan_Temp_On, 0, 0)
        Index = Index + 1

        createTabControl("pgm2", LangBufferHash("Prm_Fan_Temp_Off"), "°C", "1", 2, 463, Index, Fan_Temp_Off, 0, 0)
        Index = Index + 1

        createTabControl("pgm2", LangBufferHash("Prm_High_Oil_Temp_Warning"), "°C", "1", 2, 463, Index, High_Oil_Temp_Warning, 0, 0)
        Index = Index + 1

        createTabControl("pgm2", LangBufferHash("Prm_High_Oil_Temp_Shutdown"), "°C", "1", 2, 463, Index, High_Oil_Temp_Shutdown, 0, 0)
        Index = Index + 1

        createTabControl("pgm2", LangBufferHash("Prm_OIL_TEMP_SENDER_TYPE"), "", "1", 2, 463, Index, OIL_TEMP_SENDER_TYPE, 0, 0)
        Index = Index + 1

        ' The secondary frequency and SC_RPM speed limits follow the same order as the primary
        ' ones above: low shutdown, low warning, high warning, high shutdown.
        createTabControl("pgm2", LangBufferHash("Prm_sec_genset_low_freq_shut"), "Hz", "1", 2, 463, Index, sec_genset_low_freq_shut, 0, 0)
        Index = Index + 1
        createTabControl("pgm2", LangBufferHash("Prm_sec_genset_low_freq_warn"), "Hz", "1", 2, 463, Index, sec_genset_low_freq_warn, 0, 0)
        Index = Index + 1
        createTabControl("pgm2", LangBufferHash("Prm_sec_genset_high_freq_warn"), "Hz", "1", 2, 463, Index, sec_genset_high_freq_warn, 0, 0)
        Index = Index + 1
        createTabControl("pgm2", LangBufferHash("Prm_sec_genset_high_freq_shut"), "Hz", "1", 2, 463, Index, sec_genset_high_freq_shut, 0, 0)
        Index = Index + 1

        createTabControl("pgm2", LangBufferHash("Prm_SC_RPM_LOW_SHUT"), "rpm", "1", 2, 463, Index, SC_RPM_LOW_SHUT, 0, 0)
        Index = Index + 1

        createTabControl("pgm2", LangBufferHash("Prm_SC_RPM_lOW_WARN"), "rpm", "1", 2, 463, Index, SC_RPM_lOW_WARN, 0, 0)
        Index = Index + 1

        createTabControl("pgm2", LangBufferHash("Prm_SC_RPM_HIGH_WARN"), "rpm", "1", 2, 463, Index, SC_RPM_HIGH_WARN, 0, 0)
        Index = Index + 1

        ' This is the last row of page 2, at Index 47. No increment follows because page 3 resets
        ' the counter.
        createTabControl("pgm2", LangBufferHash("Prm_SC_RPM_HIGH_SHUT"), "rpm", "1", 2, 463, Index, SC_RPM_HIGH_SHUT, 0, 0)

        'Writing the weekly schedule heading
        lblWDayDelim = New Label
        ' The schedule heading is placed at fixed coordinates (top 10, left 180) and added
        ' directly to page 3, so its position does not depend on Index.
        With lblWDayDelim
            .AutoSize = True
            .Visible = True
            .Top = 10
            .Left = 180
            .BringToFront()
            .Text = LangBufferHash("strGenWeeklySchedule")
        End With
        TabControl1.TabPages(3).Controls.Add(lblWDayDelim)

        ' Page 3 gets seven rows, one per pass of I_Wo from 0 to 6, which leaves Index at 7.
        Index = 0
        Dim I_Wo As Integer
        For I_Wo = 0 To 6
            ' Each WORKOUT entry gets two calls on the same row. One passes 50 with the entry's
            ' LowByte, and the other passes 275 with its HighByte. The caption is I_Wo + 1
            ' followed by a space and the localized on or off word, so for I_Wo = 0 both captions
            ' start with "1 ". The final argument passes the zero-based I_Wo itself.
            createTabControlWorkout("work", CStr(I_Wo + 1) & " " & LangBufferHash("strGenOn"), 3, 50, Index, WORKOUT(I_Wo).LowByte, I_Wo)
            createTabControlWorkout("work", CStr(I_Wo + 1) & " " & LangBufferHash("strGenOff"), 3, 275, Index, WORKOUT(I_Wo).HighByte, I_Wo)
            ' Index is increased once per entry, after both calls, so an entry's two values share
            ' one row.
            Index = Index + 1
        Next

        Dim unit_of_measurment As String

        ' The ohms unit is looked up once and reused for the resistance rows of all four tables.
        unit_of_measurment = LangBufferHash("Prm_UnitOfMeasurment_ohms")
        ' Index restarts at 131 for the sensor tables and is not reset between them. Oil pressure
        ' takes rows 131 to 136, coolant temperature 137 to 142, oil temperature 143 to 148 and
        ' fuel level 149 to 154.
        Index = 131
        ' Each table row is a pair of calls on the same Index: a resistance control tagged
        ' "OIL_TBL_" and a value control tagged "OIL_TBL_1". Only the first row of a table passes
        ' a title and column captions; later rows pass empty strings.
        createTabControlSensor("OIL_TBL_", LangBufferHash("strOilPress"), LangBufferHash("lblResValue"), "0", unit_of_measurment, 4, 110, Index, OIL_TBL(0).Resistor, "")
        ' The first oil pressure value is passed as OIL_TBL(0).Value / 10 with scale text "0",
        ' while rows 1 to 5 pass the raw Value with "x0.1". The / operator gives a Double, so a
        ' stored 35 arrives here as 3.5.
        createTabControlSensor("OIL_TBL_1", "", LangBufferHash("lblOilPress"), "0", "bar", 4, 200, Index, OIL_TBL(0).Value / 10, "")
        Index = Index + 1

        createTabControlSensor("OIL_TBL_", "", "", "0", unit_of_measurment, 4, 110, Index, OIL_TBL(1).Resistor, "")
        createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 4, 200, Index, OIL_TBL(1).Value, "")
        Index = Index + 1

        createTabControlSensor("OIL_TBL_", "", "", "0", unit_of_measurment, 4, 110, Index, OIL_TBL(2).Resistor, "")
        createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 4, 200, Index, OIL_TBL(2).Value, "")
        Index = Index + 1

        createTabControlSensor("OIL_TBL_", "", "", "0", unit_of_measurment, 4, 110, Index, OIL_TBL(3).Resistor, "")
        createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 4, 200, Index, OIL_TBL(3).Value, "")

        Index = Index + 1

        createTabControlSensor("OIL_TBL_", "", "", "0", unit_of_measurment, 4, 110, Index, OIL_TBL(4).Resistor, "")
        createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 4, 200, Index, OIL_TBL(4).Value, "")

        Index = Index + 1

        createTabControlSensor("OIL_TBL_", "", "", "0", unit_of_measurment, 4, 110, Index, OIL_TBL(5).Resistor, "")
        createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 4, 200, Index, OIL_TBL(5).Value, "")

        Index = Index + 1

        ' Coolant temperature uses the same two builders as oil pressure, but passes 400 and 490
        ' where oil pressure passes 110 and 200. Its values are passed without division, in °C.
        createTabControlSensor("TEMP_TBL_", LangBufferHash("strCoolantTemp"), LangBufferHash("lblResValue"), "0", unit_of_measurment, 4, 400, Index, TEMP_TBL(0).Resistor, "")
        createTabControlSensor("TEMP_TBL_2", "", LangBufferHash("lblCoolantTemp"), "0", "°C", 4, 490, Index, TEMP_TBL(0).Value, "")
        Index = Index + 1

        createTabControlSensor("TEMP_TBL_", "", "", "0", unit_of_measurment, 4, 400, Index, TEMP_TBL(1).Resistor, "")
        createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 4, 490, Index, TEMP_TBL(1).Value, "")
        Index = Index + 1

        createTabControlSensor("TEMP_TBL_", "", "", "0", unit_of_measurment, 4, 400, Index, TEMP_TBL(2).Resistor, "")
        createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 4, 490, Index, TEMP_TBL(2).Value, "")
        Index = Index + 1

        createTabControlSensor("TEMP_TBL_", "", "", "0", unit_of_measurment, 4, 400, Index, TEMP_TBL(3).Resistor, "")
        createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 4, 490, Index, TEMP_TBL(3).Value, "")
        Index = Index + 1

        createTabControlSensor("TEMP_TBL_", "", "", "0", unit_of_measurment, 4, 400, Index, TEMP_TBL(4).Resistor, "")
        createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 4, 490, Index, TEMP_TBL(4).Value, "")
        Index = Index + 1

        createTabControlSensor("TEMP_TBL_", "", "", "0", unit_of_measurment, 4, 400, Index, TEMP_TBL(5).Resistor, "")
        createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 4, 490, Index, TEMP_TBL(5).Value, "")
        Index = Index + 1

        ' The oil temperature and fuel level tables use createTabControlSensor2 instead of
        ' createTabControlSensor. Oil temperature reuses the 110 and 200 pair, and fuel level
        ' reuses 400 and 490.
        createTabControlSensor2("OIL_TEMP_TBL_", LangBufferHash("strOilTempSender"), LangBufferHash("lblResValue"), "0", unit_of_measurment, 4, 110, Index, OIL_TMP_TBL(0).Resistor, "")
        createTabControlSensor2("OIL_TEMP_TBL_2", "", LangBufferHash("lblOilTempSender"), "0", "°C", 4, 200, Index, OIL_TMP_TBL(0).Value, "")
        Index = Index + 1

        createTabControlSensor2("OIL_TEMP_TBL_", "", "", "0", unit_of_measurment, 4, 110, Index, OIL_TMP_TBL(1).Resistor, "")
        createTabControlSensor2("OIL_TEMP_TBL_2", "", "", "0", "°C", 4, 200, Index, OIL_TMP_TBL(1).Value, "")
        Index = Index + 1

        createTabControlSensor2("OIL_TEMP_TBL_", "", "", "0", unit_of_measurment, 4, 110, Index, OIL_TMP_TBL(2).Resistor, "")
        createTabControlSensor2("OIL_TEMP_TBL_2", "", "", "0", "°C", 4, 200, Index, OIL_TMP_TBL(2).Value, "")
        Index = Index + 1

        createTabControlSensor2("OIL_TEMP_TBL_", "", "", "0", unit_of_measurment, 4, 110, Index, OIL_TMP_TBL(3).Resistor, "")
        createTabControlSensor2("OIL_TEMP_TBL_2", "", "", "0", "°C", 4, 200, Index, OIL_TMP_TBL(3).Value, "")
        Index = Index + 1

        createTabControlSensor2("OIL_TEMP_TBL_", "", "", "0", unit_of_measurment, 4, 110, Index, OIL_TMP_TBL(4).Resistor, "")
        createTabControlSensor2("OIL_TEMP_TBL_2", "", "", "0", "°C", 4, 200, Index, OIL_TMP_TBL(4).Value, "")
        Index = Index + 1

        createTabControlSensor2("OIL_TEMP_TBL_", "", "", "0", unit_of_measurment, 4, 110, Index, OIL_TMP_TBL(5).Resistor, "")
        createTabControlSensor2("OIL_TEMP_TBL_2", "", "", "0", "°C", 4, 200, Index, OIL_TMP_TBL(5).Value, "")
        Index = Index + 1

        ' Fuel level values are passed without division, with the unit "%".
        createTabControlSensor2("FUEL_LEV_TBL_", LangBufferHash("strFuelLevel"), LangBufferHash("lblResValue"), "0", unit_of_measurment, 4, 400, Index, FUEL_LEV_SND_TBL(0).Resistor, "")
        createTabControlSensor2("FUEL_LEV_TBL_2", "", LangBufferHash("lblFuelLevel"), "0", "%", 4, 490, Index, FUEL_LEV_SND_TBL(0).Value, "")
        Index = Index + 1

        createTabControlSensor2("FUEL_LEV_TBL_", "", "", "0", unit_of_measurment, 4, 400, Index, FUEL_LEV_SND_TBL(1).Resistor, "")
        createTabControlSensor2("FUEL_LEV_TBL_2", "", "", "0", "%", 4, 490, Index, FUEL_LEV_SND_TBL(1).Value, "")
        Index = Index + 1

        createTabControlSensor2("FUEL_LEV_TBL_", "", "", "0", unit_of_measurment, 4, 400, Index, FUEL_LEV_SND_TBL(2).Resistor, "")
        createTabControlSensor2("FUEL_LEV_TBL_2", "", "", "0", "%", 4, 490, Index, FUEL_LEV_SND_TBL(2).Value, "")
        Index = Index + 1

        createTabControlSensor2("FUEL_LEV_TBL_", "", "", "0", unit_of_measurment, 4, 400, Index, FUEL_LEV_SND_TBL(3).Resistor, "")
        createTabControlSensor2("FUEL_LEV_TBL_2", "", "", "0", "%", 4, 490, Index, FUEL_LEV_SND_TBL(3).Value, "")
        Index = Index + 1

        createTabControlSensor2("FUEL_LEV_TBL_", "", "", "0", unit_of_measurment, 4, 400, Index, FUEL_LEV_SND_TBL(4).Resistor, "")
        createTabControlSensor2("FUEL_LEV_TBL_2", "", "", "0", "%", 4, 490, Index, FUEL_LEV_SND_TBL(4).Value, "")
        Index = Index + 1

        createTabControlSensor2("FUEL_LEV_TBL_", "", "", "0", unit_of_measurment, 4, 400, Index, FUEL_LEV_SND_TBL(5).Resistor, "")
        createTabControlSensor2("FUEL_LEV_TBL_2", "", "", "0", "%", 4, 490, Index, FUEL_LEV_SND_TBL(5).Value, "")
        ' Index is 155 after this line and is not read again before the input definitions set it
        ' to 1.
        Index = Index + 1

        '-------------------

        lBox = New GroupBox
        ' The four group boxes form a two-by-two grid on page 4. Their left edges are 30 and 330
        ' (30 + 230 + 70) and their tops 0 and 180. Each is 180 high, with the top pair 293 wide
        ' and the bottom pair 290 wide.
        With lBox
            .Top = 0
            .Left = 30
            .Width = 293
            .Height = 180
            .SendToBack()
        End With
        TabControl1.TabPages(4).Controls.Add(lBox)

        lBox = New GroupBox
        With lBox
            .Top = 0
            .Left = 30 + 230 + 70
            .Width = 293
            .Height = 180
            .SendToBack()
        End With
        TabControl1.TabPages(4).Controls.Add(lBox)

        lBox = New GroupBox
        With lBox
            .Top = 180
            .Left = 30
            .Width = 290
            .Height = 180
            .SendToBack()
        End With
        TabControl1.TabPages(4).Controls.Add(lBox)

        lBox = New GroupBox
        With lBox
            .Top = 180
            .Left = 30 + 230 + 70
            .Width = 290
            .Height = 180
            .SendToBack()
        End With
        TabControl1.TabPages(4).Controls.Add(lBox)

        '-------------------
        'Input definitions
        strIndef = Split(LangBufferHash("StrParamIndef"), ",")
        ' Both arrays come from comma-separated language strings, so a comma inside one item would
        ' split it into two. strIndef gives the headings and strIndef_descr the per-input
        ' description texts.
        strIndef_descr = Split(LangBufferHash("strParamIndefDesc547"), ",")

        ' strIndef must have at least seven items, or strIndef(I) throws IndexOutOfRangeException.
        ' Any items past the seventh are ignored.
        For I = 0 To 6
            str1(I) = strIndef(I)
        Next I
        ' The eighth heading is a fixed literal rather than a language string.
        str1(7) = "Terminal"

        ' Each heading is placed at the position with the same index, from str1(0) at 110 to
        ' str1(7) at 735, all at top 15.
        temp_str1 = New Integer() {110, 240, 340, 460, 540, 600, 675, 735}
        ' str1 is declared 0 To 7, so LBound and UBound are 0 and 7, matching the eight entries of
        ' temp_str1.
        For I = LBound(str1) To UBound(str1)
            objlbl = New Label
            With objlbl
                .AutoSize = True
                .Visible = True
                .Top = 15
                .BringToFront()
                .Text = str1(I)
                .Left = temp_str1(I)
            End With
            TabControl1.TabPages(5).Controls.Add(objlbl)
        Next I

        ' Input rows start at 1 rather than 0, so the seven inputs take rows 1 to 7 and Index ends
        ' at 8.
        Index = 1

        ' Each input row uses INDEF_547(n) twice: as its own argument, and as the index into
        ' strIndef_descr that picks the description text. Every INDEF_547 value must therefore be
        ' within the bounds of that split array. INDEF(n) is passed last, and for n from 0 to 6
        ' the caption key ends in the same n.
        createTabControlInDef("INDEF", LangBufferHash("Prm_input_description_array_547_0"), 5, 70, Index, INDEF_547(0), strIndef_descr(INDEF_547(0)), INDEF(0))
        Index = Index + 1
        createTabControlInDef("INDEF", LangBufferHash("Prm_input_description_array_547_1"), 5, 70, Index, INDEF_547(1), strIndef_descr(INDEF_547(1)), INDEF(1))
        Index = Index + 1
        createTabControlInDef("INDEF", LangBufferHash("Prm_input_description_array_547_2"), 5, 70, Index, INDEF_547(2), strIndef_descr(INDEF_547(2)), INDEF(2))
        Index = Index + 1
        createTabControlInDef("INDEF", LangBufferHash("Prm_input_description_array_547_3"), 5, 70, Index, INDEF_547(3), strIndef_descr(INDEF_547(3)), INDEF(3))
        Index = Index + 1
        createTabControlInDef("INDEF", LangBufferHash("Prm_input_description_array_547_4"), 5, 70, Index, INDEF_547(4), strIndef_descr(INDEF_547(4)), INDEF(4))
        Index = Index + 1
        createTabControlInDef("INDEF", LangBufferHash("Prm_input_description_array_547_5"), 5, 70, Index, INDEF_547(5), strIndef_descr(INDEF_547(5)), INDEF(5))
        Index = Index + 1
        createTabControlInDef("INDEF", LangBufferHash("Prm_input_description_array_547_6"), 5, 70, Index, INDEF_547(6), strIndef_descr(INDEF_547(6)), INDEF(6))
        Index = Index + 1

        ' arr1 holds three left positions. More than three relay headings would make arr1(x)
        ' throw, while fewer just leaves positions unused.
        strRelay = Split(LangBufferHash("strParamRelayDef"), ",")
        arr1 = New Integer() {110, 360, 610}
        For x = LBound(strRelay) To UBound(strRelay)
            objlblDef = New Label
            With objlblDef
                .AutoSize = True
                .Visible = True
                ' All relay headings share top 230, below the input headings at top 15.
                .Top = 230
                .BringToFront()
                .Text = strRelay(x)
                .Left = arr1(x)
            End With
            TabControl1.TabPages(5).Controls.Add(objlblDef)
        Next x
        ' Index moves from 8 to 11, so rows 8 to 10 are not given to any builder between the last
        ' input and the first relay.
        Index = Index + 3

        ' The eighteen entries RELAY_CNF(0) to RELAY_CNF(17) are split into three columns, passing
        ' 70, 325 and 580. The first column has two entries and the other two have eight each, and
        ' all three start at row 11.
        createTabControlRelDef("RELDEF1", LangBufferHash("Prm_RELAY_CNF_0"), 5, 70, Index, RELAY_CNF(0))
        Index = Index + 1
        createTabControlRelDef("RELDEF2", LangBufferHash("Prm_RELAY_CNF_1"), 5, 70, Index, RELAY_CNF(1))
        ' Goes back to 11 so the second column starts on the same row as the first.
        Index = Index - 1

        createTabControlRelDef("RELDEF3", LangBufferHash("Prm_RELAY_CNF_2"), 5, 325, Index, RELAY_CNF(2))
        Index = Index + 1
        createTabControlRelDef("RELDEF4", LangBufferHash("Prm_RELAY_CNF_3"), 5, 325, Index, RELAY_CNF(3))
        Index = Index + 1
        createTabControlRelDef("RELDEF5", LangBufferHash("Prm_RELAY_CNF_4"), 5, 325, Index, RELAY_CNF(4))
        Index = Index + 1
        createTabControlRelDef("RELDEF6", LangBufferHash("Prm_RELAY_CNF_5"), 5, 325, Index, RELAY_CNF(5))
        Index = Index + 1
        createTabControlRelDef("RELDEF7", LangBufferHash("Prm_RELAY_CNF_6"), 5, 325, Index, RELAY_CNF(6))
        Index = Index + 1
        createTabControlRelDef("RELDEF8", LangBufferHash("Prm_RELAY_CNF_7"), 5, 325, Index, RELAY_CNF(7))
        Index = Index + 1
        createTabControlRelDef("RELDEF9", LangBufferHash("Prm_RELAY_CNF_8"), 5, 325, Index, RELAY_CNF(8))
        Index = Index + 1
        createTabControlRelDef("RELDEF10", LangBufferHash("Prm_RELAY_CNF_9"), 5, 325, Index, RELAY_CNF(9))
        ' After RELAY_CNF(9), Index is 18. Subtracting 7 returns it to 11, and the third column
        ' then runs from row 11 to row 18. If the second column's entry count changes, this offset
        ' must change with it.
        Index = Index - 7

        createTabControlRelDef("RELDEF11", LangBufferHash("Prm_RELAY_CNF_10"), 5, 580, Index, RELAY_CNF(10))
        Index = Index + 1
        createTabControlRelDef("RELDEF12", LangBufferHash("Prm_RELAY_CNF_11"), 5, 580, Index, RELAY_CNF(11))
        Index = Index + 1
        createTabControlRelDef("RELDEF13", LangBufferHash("Prm_RELAY_CNF_12"), 5, 580, Index, RELAY_CNF(12))
        Index = Index + 1
        createTabControlRelDef("RELDEF14", LangBufferHash("Prm_RELAY_CNF_13"), 5, 580, Index, RELAY_CNF(13))
        Index = Index + 1
        createTabControlRelDef("RELDEF15", LangBufferHash("Prm_RELAY_CNF_14"), 5, 580, Index, RELAY_CNF(14))
        Index = Index + 1
        createTabControlRelDef("RELDEF16", LangBufferHash("Prm_RELAY_CNF_15"), 5, 580, Index, RELAY_CNF(15))
        Index = Index + 1

        createTabControlRelDef("RELDEF17", LangBufferHash("Prm_RELAY_CNF_16"), 5, 580, Index, RELAY_CNF(16))
        Index = Index + 1

        ' The last relay leaves Index at 18. Page 6 passes literal row numbers and does not use
        ' it.
        createTabControlRelDef("RELDEF18", LangBufferHash("Prm_RELAY_CNF_17"), 5, 580, Index, RELAY_CNF(17))

        ' Page 6 is built inside Try with an empty Catch. Any exception from these calls is
        ' discarded, for example when programsOnlyPC or programTypesOnlyPC has fewer than eight
        ' entries. Rows already added stay on the page, the remaining rows are skipped, and
        ' nothing is reported.
        Try
            'Only PC Start

            createTabControl("pgm", programsOnlyPC(0), "", programTypesOnlyPC(0), 6, 200, 1, HOURS_RUN, 0, 0)

            ' Rows are given as literals from 1 to 8, each with tag "pgm" and the caption and
            ' scale text found at the same position in programsOnlyPC and programTypesOnlyPC. The
            ' six TELNO rows pass 21 and 16 as the trailing numbers and SIID passes 21 and 21;
            ' every other call in this method passes 0 and 0.
            createTabControl("pgm", programsOnlyPC(1), "", programTypesOnlyPC(1), 6, 200, 2, TELNO1, 21, 16)
            createTabControl("pgm", programsOnlyPC(2), "", programTypesOnlyPC(2), 6, 200, 3, TELNO2, 21, 16)
            createTabControl("pgm", programsOnlyPC(3), "", programTypesOnlyPC(3), 6, 200, 4, TELNO3, 21, 16)
            createTabControl("pgm", programsOnlyPC(4), "", programTypesOnlyPC(4), 6, 200, 5, TELNO4, 21, 16)
            createTabControl("pgm", programsOnlyPC(5), "", programTypesOnlyPC(5), 6, 200, 6, TELNO5, 21, 16)
            createTabControl("pgm", programsOnlyPC(6), "", programTypesOnlyPC(6), 6, 200, 7, TELNO6, 21, 16)

            createTabControl("pgm", programsOnlyPC(7), "", programTypesOnlyPC(7), 6, 200, 8, SIID, 21, 21)

        Catch
        End Try


    End Sub

End Class
