' Builds the editable parameter pages of this form at run time. initComponents empties the seven
' pages of TabControl1, calls getParameters, and then fills each page from the form's parameter
' fields through the createTabControl family of helpers. A row counter j goes to every helper
' call, and it is reset, stepped or wound back between sections, so j and the page index together
' decide where each entry lands. Captions and framing group boxes are added straight onto pages 3,
' 4 and 5. The 519-J device gets four extra rows on page 2, and the last page is filled inside a
' Try that discards any exception.
Partial Public Class frmParameters519
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' This method takes no arguments and returns nothing. All of its input comes from form fields
    ''' and LangBufferHash lookups, and all of its output is controls added to
    ''' TabControl1.TabPages(0) through (6). Every helper call passes a page number that matches the
    ''' TabPages index used directly nearby, such as 3 for the workout rows and the label on
    ''' TabPages(3), and 4 for the sensor tables and the group boxes on TabPages(4).
    ''' </summary>
    Private Sub initComponents()

        ' lb, gb and the later lbText are reused for every new label or box. Each New makes a
        ' fresh control, and the variable keeps only the latest one after its control has been
        ' added to a page.
        Dim lb As System.Windows.Forms.Label
        Dim j As Integer
        Dim myText() As String
        Dim myDefText() As String
        Dim gb As System.Windows.Forms.GroupBox
        Dim i As Integer

        ' Each page index is passed to clearTabPage before anything is added. Pages 0 to 6 are
        ' indexed directly, so if TabControl1 had fewer than seven pages, TabPages(n) would throw
        ' ArgumentOutOfRangeException here, before any control is created.
        clearTabPage(TabControl1.TabPages(0))
        clearTabPage(TabControl1.TabPages(1))
        clearTabPage(TabControl1.TabPages(2))
        clearTabPage(TabControl1.TabPages(3))
        clearTabPage(TabControl1.TabPages(4))
        clearTabPage(TabControl1.TabPages(5))
        clearTabPage(TabControl1.TabPages(6))

        ' Every field read below, from lcd_contrast to SIID, is read only after getParameters
        ' returns, so the entries show whatever state that call leaves. If this call were moved
        ' lower, the rows built before it would read the fields as they stood earlier.
        getParameters()

        'first tab on pgm0, 519
        j = 0
        'LCD Contrast
        Me.createTabControl("pgm0", LangBufferHash("Prm_lcd_contrast"), "", "1", 0, 200, j, CStr(lcd_contrast))
        ' The row just added takes row 0, and each step of j moves the next row down one place.
        ' The arguments are, in order: a name prefix, a caption from LangBufferHash, a unit text,
        ' a scale string, the page index (0), a position value, the row j and the value as text.
        ' Values go through CStr unscaled, so a scale string such as "x10" for exercise duration
        ' travels beside the raw field. For example, an ExerDuration of 6 is handed over as "6".
        j = j + 1

        'Secondary language
        Me.createTabControl("pgm0", LangBufferHash("Prm_secondaryLang"), "", "1", 0, 200, j, CStr(secondaryLang))
        j = j + 1

        'LINE-2LINE voltages
        Me.createTabControl("pgm0", LangBufferHash("Prm_Line2lineVoltages"), "", "1", 0, 200, j, CStr(getNthBit(OPMODE_1, 4, 0)))
        ' Flag-style rows pass CStr of getNthBit over an OPMODE field instead of a field of their
        ' own, and the two numbers after the field go in exactly as written. OPMODE_1 feeds five
        ' rows in this method, with first numbers 4, 7, 2 and 5 on page 0 and 0 for engine heating
        ' on page 2.
        j = j + 1

        'GENSET default disp
        Me.createTabControl("pgm0", LangBufferHash("Prm_GensetdefaultDisp"), "", "1", 0, 200, j, CStr(getNthBit(OPMODE_4, 6, 7)))
        ' GENSET default display (6, 7 on OPMODE_4) and exercise period (0, 1 on OPMODE_3) are the
        ' only getNthBit calls here whose last number is not 0. Every other flag row passes 0
        ' last.
        j = j + 1

        'HOLDOFF
        Me.createTabControl("pgm0", LangBufferHash("Prm_HOLDOFF"), LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 0, 200, j, CStr(HOLDOFF))
        j = j + 1

        'HORN TIMER
        Me.createTabControl("pgm0", LangBufferHash("Prm_HORN_TIM"), LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 0, 200, j, CStr(HORN_TIM))
        j = j + 1

        'Intermittent alarm relay
        Me.createTabControl("pgm0", LangBufferHash("Prm_IntermittentAlmRly"), "", "1", 0, 200, j, CStr(getNthBit(OPMODE_1, 7, 0)))
        j = j + 1

        'Charge alternator shutdown
        Me.createTabControl("pgm0", LangBufferHash("Prm_ChargeAltShutdown"), "", "1", 0, 200, j, CStr(getNthBit(OPMODE_1, 2, 0)))
        j = j + 1

        'emergency backup mode
        Me.createTabControl("pgm0", LangBufferHash("Prm_EmergencyBackupMode"), "", "1", 0, 200, j, CStr(getNthBit(OPMODE_1, 5, 0)))
        j = j + 1

        'exercise start day
        Me.createTabControl("pgm0", LangBufferHash("Prm_ExerStartDay"), "", "1", 0, 200, j, CStr(ExerStartDay))
        j = j + 1

        'exercise duration
        Me.createTabControl("pgm0", LangBufferHash("Prm_ExerDuration"), LangBufferHash("Prm_UnitOfMeasurment_min"), "x10", 0, 200, j, CStr(ExerDuration))
        j = j + 1

        'exercise ON load
        Me.createTabControl("pgm0", LangBufferHash("Prm_ExerciseOffOnLoad"), "", "1", 0, 200, j, CStr(getNthBit(OPMODE_2, 1, 0)))
        j = j + 1

        'exercise period
        Me.createTabControl("pgm0", LangBufferHash("Prm_ExercisePeriod"), "", "1", 0, 200, j, CStr(getNthBit(OPMODE_3, 0, 1)))
        j = j + 1

        'delayed simulate mains
        Me.createTabControl("pgm0", LangBufferHash("Prm_DelayedSimulateMains"), "", "1", 0, 200, j, CStr(getNthBit(OPMODE_4, 0, 0)))
        j = j + 1

        'modem enable
        Me.createTabControl("modem0", LangBufferHash("Prm_ModemEnable"), "", "1", 0, 200, j, CStr(getNthBit(OPMODE_2, 0, 0)))
        ' The modem rows use the "modem0" prefix but stay on page 0 and keep counting the same j.
        ' Modem enable, SMS enable and modem address therefore sit on rows 14 to 16, between the
        ' exercise settings and the pressure unit row.
        j = j + 1

        'SMS enable
        Me.createTabControl("modem0", LangBufferHash("Prm_SMSEnable"), "", "1", 0, 200, j, CStr(getNthBit(OPMODE_2, 6, 0)))
        j = j + 1

        'modem address
        Me.createTabControl("modem0", LangBufferHash("Prm_MOD_ADDRESS"), "", "1", 0, 200, j, CStr(MOD_ADDRESS))
        j = j + 1

        'Pressure
        Me.createTabControl("pgm0", LangBufferHash("Prm_OilPressinPSI"), "", "1", 0, 200, j, CStr(getNthBit(OPMODE_4, 4, 0)))
        j = j + 1

        'Temperature
        Me.createTabControl("pgm0", LangBufferHash("Prm_TemperatureinF"), "", "1", 0, 200, j, CStr(getNthBit(OPMODE_4, 5, 0)))
        j = j + 1

        'max runtime
        Me.createTabControl("pgm0", LangBufferHash("Prm_MAX_RUNTIM"), LangBufferHash("Prm_UnitOfMeasurment_hour"), "1", 0, 200, j, CStr(MAX_RUNTIM))
        j = j + 1

        'clock adjust
        Me.createTabControl("pgm0", LangBufferHash("Prm_CLK_ADJ"), "", "1", 0, 200, j, CStr(CLK_ADJ))
        j = j + 1

        'volt hyst
        Me.createTabControl("pgm0", LangBufferHash("Prm_VOLT_HYST"), "V", "1", 0, 200, j, CStr(VOLT_HYST))
        ' Some units are looked up through LangBufferHash (seconds, minutes, hours), while others
        ' are literal strings, such as "V" for VOLT_HYST and "%" for the fuel pump limits. Only
        ' the looked-up units change with the language text.
        j = j + 1

        'Rpm from frequency
        Me.createTabControl("pgm0", LangBufferHash("Prm_RPMfromfrequency"), "", "1", 0, 200, j, CStr(getNthBit(OPMODE_2, 5, 0)))
        j = j + 1

        'crank teeth count
        Me.createTabControl("pgm0", LangBufferHash("Prm_crank_teeth_count"), "", "1", 0, 200, j, CStr(crank_teeth_count))
        j = j + 1

        'fuel pump low limit
        Me.createTabControl("pgm0", LangBufferHash("Prm_fuel_pump_low_lim"), "%", "1", 0, 200, j, CStr(fuel_pump_low_lim))
        j = j + 1

        'fuel pump high limit input
        Me.createTabControl("pgm0", LangBufferHash("Prm_fuel_pump_high_lim"), "%", "1", 0, 453, j, CStr(fuel_pump_high_lim))
        ' From fuel pump high limit onward, the position value changes from 200 to 453 while j
        ' keeps rising. Fuel pump high limit sits on row 25, and the remaining page 0 rows follow
        ' it through row 33.
        j = j + 1

        'Oil Pressure Sender
        Me.createTabControl("pgm0", LangBufferHash("Prm_OilPressSndFault"), "", "1", 0, 453, j, CStr(OilPressSndFault))
        j = j + 1

        'Temperature Sender
        Me.createTabControl("pgm0", LangBufferHash("Prm_TempSndFault"), "", "1", 0, 453, j, CStr(TempSndFault))
        j = j + 1

        'Fuel Level Sender
        Me.createTabControl("pgm0", LangBufferHash("Prm_FuelLevSndFault"), "", "1", 0, 453, j, CStr(FuelLevSndFault))
        j = j + 1

        'Oil Temperature Sender
        Me.createTabControl("pgm0", LangBufferHash("Prm_OilTempSndFault"), "", "1", 0, 453, j, CStr(OilTempSndFault))
        j = j + 1

        'secondary genset voltage frequency
        Me.createTabControl("pgm0", LangBufferHash("Prm_SecondaryVoltFreq"), "", "1", 0, 453, j, CStr(getNthBit(FUEL_TIM_OR_OPMODE_5, 5, 0)))
        ' FUEL_TIM_OR_OPMODE_5 feeds three rows here through getNthBit, with first numbers 5, 6
        ' and 4. It feeds two more on page 2, with 1 and 0 for the crank cut rows.
        j = j + 1

        'single phase enable
        Me.createTabControl("pgm0", LangBufferHash("Prm_single_phase_enable"), "", "1", 0, 453, j, CStr(getNthBit(FUEL_TIM_OR_OPMODE_5, 6, 0)))
        j = j + 1

        'engine control
        Me.createTabControl("pgm0", LangBufferHash("Prm_EngineControlonly"), "", "1", 0, 453, j, CStr(getNthBit(FUEL_TIM_OR_OPMODE_5, 4, 0)))
        ' This is the last step on page 0. The CT location row that follows takes row 33 with no
        ' step after it, which leaves no gap because the next section sets j back to 0 for page 1.
        j = j + 1

        'CT Location
        Me.createTabControl("pgm0", LangBufferHash("Prm_CTLocation"), "", "1", 0, 453, j, CStr(getNthBit(OPMODE_3, 6, 0)))

        'pgm1
        j = 0
        'CT ratio
        Me.createTabControl("pgm1", LangBufferHash("Prm_CurrentTransfRatio"), "A", "1", 1, 200, j, CStr(RATIO.Value))
        j = j + 1

        'Over current Alarm
        Me.createTabControl("pgm1", LangBufferHash("Prm_OvercurrentLimit"), "A", "1", 1, 200, j, CStr(OVERCURR.Value))
        ' CT ratio, over current, excess power and, further down, the second genset over current
        ' read a Value member of RATIO, OVERCURR, EXC_POWER and SC_OVERCURR. Every other row on
        ' page 1 passes a plain field. All 24 rows on this page use position 200, so j runs from 0
        ' to 23.
        j = j + 1

        'Excess power limit
        Me.createTabControl("pgm1", LangBufferHash("Prm_ExcessPowerLimit"), "KW", "1", 1, 200, j, CStr(EXC_POWER.Value))
        j = j + 1

        'time to run protection Gen
        Me.createTabControl("pgm1", LangBufferHash("Prm_OVL_TIMOUT"), LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 1, 200, j, CStr(OVL_TIMOUT))
        j = j + 1

        'LOW VOLTAGE ALARM
        Me.createTabControl("pgm1", LangBufferHash("Prm_GEN_LOW"), "V", "x2", 1, 200, j, CStr(GEN_LOW))
        ' The voltage limits on this page carry the scale string "x2" and the battery limits carry
        ' "x0.2", but the fields are still passed unscaled. A GEN_LOW of 100 is handed over as
        ' "100", and a BAT_LOW of 60 as "60".
        j = j + 1

        'low voltage warning
        Me.createTabControl("pgm1", LangBufferHash("Prm_GEN_LOW_Warning"), "V", "x2", 1, 200, j, CStr(GEN_LOW_Warning))
        j = j + 1

        'high voltage warning
        Me.createTabControl("pgm1", LangBufferHash("Prm_GEN_HIGH_Warning"), "V", "x2", 1, 200, j, CStr(GEN_HIGH_Warning))
        j = j + 1

        'HIGH VOLTAGE ALARM
        Me.createTabControl("pgm1", LangBufferHash("Prm_GEN_HIGH"), "V", "x2", 1, 200, j, CStr(GEN_HIGH))
        j = j + 1

        'Battery charging alternator
        Me.createTabControl("pgm1", LangBufferHash("Prm_BAT_LOW"), "V", "x0.2", 1, 200, j, CStr(BAT_LOW))
        j = j + 1

        'Battery charging warning
        Me.createTabControl("pgm1", LangBufferHash("Prm_BAT_WARN"), "V", "x0.2", 1, 200, j, CStr(BAT_WARN))
        j = j + 1

        'max batery charging
        Me.createTabControl("pgm1", LangBufferHash("Prm_BAT_STOP"), "V", "x0.2", 1, 200, j, CStr(BAT_STOP))
        j = j + 1

        'GC_TIM
        Me.createTabControl("pgm1", LangBufferHash("Prm_GC_TIM"), LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 1, 200, j, CStr(GC_TIM))
        j = j + 1

        'Reverse power warning
        Me.createTabControl("pgm1", LangBufferHash("Prm_Reverse_Power_Warning"), "KW", "1", 1, 200, j, CStr(Reverse_Power_Warning))
        j = j + 1

        'Reverse power loaddump
        Me.createTabControl("pgm1", LangBufferHash("Prm_Reverse_Power_Loaddump"), "KW", "1", 1, 200, j, CStr(Reverse_Power_Loaddump))
        j = j + 1

        'shed relay low
        Me.createTabControl("pgm1", LangBufferHash("Prm_shed_low"), "KW", "1", 1, 200, j, CStr(shed_low))
        j = j + 1

        'shed relay high
        Me.createTabControl("pgm1", LangBufferHash("Prm_shed_high"), "KW", "1", 1, 200, j, CStr(shed_high))
        j = j + 1

        'genset phase order
        Me.createTabControl("pgm1", LangBufferHash("Prm_GensetPhaseOrderLoaddump"), "", "1", 1, 200, j, CStr(getNthBit(OPMODE_4, 3, 0)))
        ' The genset phase order row is the only flag row on page 1, and it reads OPMODE_4 with 3,
        ' 0. OPMODE_4 also feeds page 0 rows with first numbers 6, 0, 4 and 5.
        j = j + 1

        'Second genset over current limit
        Me.createTabControl("pgm1", LangBufferHash("Prm_2ndOvercurrentLimit"), "A", "x1", 1, 200, j, CStr(SC_OVERCURR.Value))
        j = j + 1

        'Second genset low voltage shutdown
        Me.createTabControl("pgm1", LangBufferHash("Prm_sec_genset_low_volt_shut"), "V", "x2", 1, 200, j, CStr(sec_genset_low_volt_shut))
        j = j + 1

        'Second genset low voltage warning
        Me.createTabControl("pgm1", LangBufferHash("Prm_sec_gen_low_volt_warn"), "V", "x2", 1, 200, j, CStr(sec_gen_low_volt_warn))
        j = j + 1

        'Second genset high voltage warning
        Me.createTabControl("pgm1", LangBufferHash("Prm_sec_gen_high_volt_warn"), "V", "x2", 1, 200, j, CStr(sec_gen_high_volt_warn))
        j = j + 1

        'Second genset high voltage shutdown
        Me.createTabControl("pgm1", LangBufferHash("Prm_sec_genset_high_volt_shut"), "V", "x2", 1, 200, j, CStr(sec_genset_high_volt_shut))
        j = j + 1

        'voltage unbalanced warning
        Me.createTabControl("pgm1", LangBufferHash("Prm_VoltUnbalanceWarning"), "%", "1", 1, 200, j, CStr(voltUnbalancedWarning))
        ' The current unbalance row that follows takes row 23 with no step after it. Page 2 then
        ' restarts j at 0.
        j = j + 1

        'current unbalanced warning
        Me.createTabControl("pgm1", LangBufferHash("Prm_CurrUnbalanceWarning"), "%", "1", 1, 200, j, CStr(currUnbalancedWarning))

        'pgm2
        j = 0
        'LOW FREQUENCY ALARM
        Me.createTabControl("pgm2", LangBufferHash("Prm_FR_L_STOP"), "Hz", "1", 2, 200, j, CStr(FR_L_STOP))
        ' Page 2 restarts at row 0. Its first 25 rows, from the frequency limits through GAS_TIM
        ' (rows 0 to 24), all use position 200.
        j = j + 1

        'LOW FREQUENCY WARNING
        Me.createTabControl("pgm2", LangBufferHash("Prm_FR_L_WARN"), "Hz", "1", 2, 200, j, CStr(FR_L_WARN))
        j = j + 1

        'High frequency warning
        Me.createTabControl("pgm2", LangBufferHash("Prm_FR_H_WARN"), "Hz", "1", 2, 200, j, CStr(FR_H_WARN))
        j = j + 1

        'high frequency alarm
        Me.createTabControl("pgm2", LangBufferHash("Prm_FR_H_STOP"), "Hz", "1", 2, 200, j, CStr(FR_H_STOP))
        j = j + 1

        'Oil pressure warning
        Me.createTabControl("pgm2", LangBufferHash("Prm_OIL_WARN"), "bar", "x0.1", 2, 200, j, CStr(OIL_WARN))
        j = j + 1

        'oil shutdown
        Me.createTabControl("pgm2", LangBufferHash("Prm_OIL_STOP"), "bar", "x0.1", 2, 200, j, CStr(OIL_STOP))
        j = j + 1

        'Temp warning
        Me.createTabControl("pgm2", LangBufferHash("Prm_TEMP_WARN"), "°C", "1", 2, 200, j, CStr(TEMP_WARN))
        j = j + 1

        'temp shutdown
        Me.createTabControl("pgm2", LangBufferHash("Prm_TEMP_STOP"), "°C", "1", 2, 200, j, CStr(TEMP_STOP))
        j = j + 1

        'OIL SENSOR selection
        Me.createTabControl("pgm2", LangBufferHash("Prm_OIL_SENSOR"), "", "1", 2, 200, j, CStr(OIL_SENSOR))
        j = j + 1

        'TEMP SENSOR selection
        Me.createTabControl("pgm2", LangBufferHash("Prm_TEMP_SENSOR"), "", "1", 2, 200, j, CStr(TEMP_SENSOR))
        j = j + 1

        'Heater temp output
        Me.createTabControl("pgm2", LangBufferHash("Prm_HEAT_TEMP"), "°C", "1", 2, 200, j, CStr(HEAT_TEMP))
        j = j + 1

        'engine start delay
        Me.createTabControl("pgm2", LangBufferHash("Prm_engine_start_delay"), LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, j, CStr(engine_start_delay))
        j = j + 1

        'preheat relay on time
        Me.createTabControl("pgm2", LangBufferHash("Prm_PREH_TIM"), LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, j, CStr(PREH_TIM))
        j = j + 1

        'CONTINUOUS START ON TIME
        Me.createTabControl("pgm2", LangBufferHash("Prm_START_TIM"), LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, j, CStr(START_TIM))
        j = j + 1

        'start wait timer
        Me.createTabControl("pgm2", LangBufferHash("Prm_ST_WT_TIM"), LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, j, CStr(ST_WT_TIM))
        j = j + 1

        'preheat relay toggle time
        Me.createTabControl("pgm2", LangBufferHash("Prm_HEAT_TIM"), LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, j, CStr(HEAT_TIM))
        j = j + 1

        'COOL_TIM TIME
        Me.createTabControl("pgm2", LangBufferHash("Prm_ COOL_TIM"), LangBufferHash("Prm_UnitOfMeasurment_min"), "x0.5", 2, 200, j, CStr(COOL_TIM))
        j = j + 1

        'STOP_TIM TIME
        Me.createTabControl("pgm2", LangBufferHash("Prm_STOP_TIM"), LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, j, CStr(STOP_TIM))
        j = j + 1

        'missed attempts for warning
        Me.createTabControl("pgm2", LangBufferHash("Prm_STARTS"), "", "1", 2, 200, j, CStr(STARTS))
        j = j + 1

        'choke timer
        Me.createTabControl("pgm2", LangBufferHash("Prm_choke_timer"), "", "1", 2, 200, j, CStr(choke_timer))
        j = j + 1

        'engine heating
        Me.createTabControl("pgm2", LangBufferHash("Prm_EngineHeatingMethod"), "", "1", 2, 200, j, CStr(getNthBit(OPMODE_1, 0, 0)))
        j = j + 1

        'service hours
        Me.createTabControl("pgm2", LangBufferHash("Prm_SERV_HOURS"), "hour", "x50", 2, 200, j, CStr(SERV_HOURS))
        ' SERV_HOURS carries the scale string "x50" and a literal "hour" unit, and SERV_PER uses a
        ' literal "month". Unlike the LangBufferHash seconds and minutes units used nearby, these
        ' two units are not looked up.
        j = j + 1

        'SERV_PER
        Me.createTabControl("pgm2", LangBufferHash("Prm_SERV_PER"), "month", "1", 2, 200, j, CStr(SERV_PER))
        j = j + 1

        'IDLE_TIM
        Me.createTabControl("pgm2", LangBufferHash("Prm_IDLE_TIM"), LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, j, CStr(IDLE_TIM))
        j = j + 1

        'GAS_TIM is gas shutdown 
        Me.createTabControl("pgm2", LangBufferHash("Prm_GAS_TIM"), LangBufferHash("Prm_UnitOfMeasurment_sec"), "1", 2, 200, j, CStr(GAS_TIM))
        j = j + 1

        'Low fuel warning
        Me.createTabControl("pgm2", LangBufferHash("Prm_low_fuel_warning"), "%", "1", 2, 456, j, CStr(low_fuel_warning))
        ' From low fuel warning on, the position value is 456, starting at row 25. The rows
        ' continue through the second genset RPM limits, which end at row 47.
        j = j + 1

        'Low fuel shutdown
        Me.createTabControl("pgm2", LangBufferHash("Prm_low_fuel_shutdown"), "%", "1", 2, 456, j, CStr(low_fuel_shutdown))
        j = j + 1

        'Fuel consumption
        Me.createTabControl("pgm2", LangBufferHash("Prm_fuel_consumption"), "%", "1", 2, 456, j, CStr(fuel_consumption))
        j = j + 1

        'crank cutoff frequency
        Me.createTabControl("pgm2", LangBufferHash("Prm_crank_cut_freq"), "Hz", "x0.1", 2, 456, j, CStr(crank_cut_freq))
        j = j + 1

        'CRANKER CUT BY OIL PRESSURE
        Me.createTabControl("pgm2", LangBufferHash("Prm_CrankStopwithOilPr"), "", "1", 2, 456, j, CStr(getNthBit(FUEL_TIM_OR_OPMODE_5, 1, 0)))
        j = j + 1

        'CRANKER CUT BY CHARGE
        Me.createTabControl("pgm2", LangBufferHash("Prm_CrankStopwithCharge"), "", "1", 2, 456, j, CStr(getNthBit(FUEL_TIM_OR_OPMODE_5, 0, 0)))
        j = j + 1

        'LOW RPM SHUTDOWN
        Me.createTabControl("pgm2", LangBufferHash("Prm_Low_Rpm_Shutdown"), "rpm", "1", 2, 456, j, CStr(Low_Rpm_Shutdown))
        j = j + 1

        'LOW RPM WARNING
        Me.createTabControl("pgm2", LangBufferHash("Prm_Low_Rpm_Warning"), "rpm", "1", 2, 456, j, CStr(Low_Rpm_Warning))
        j = j + 1

        'HIGH RPM WARNING
        Me.createTabControl("pgm2", LangBufferHash("Prm_High_Rpm_Warning"), "rpm", "1", 2, 456, j, CStr(High_Rpm_Warning))
        j = j + 1

        'HIGH RPM SHUTDOWN
        Me.createTabControl("pgm2", LangBufferHash("Prm_High_Rpm_Shutdown"), "rpm", "1", 2, 456, j, CStr(High_Rpm_Shutdown))
        j = j + 1

        'FAN ON temp
        Me.createTabControl("pgm2", LangBufferHash("Prm_Fan_Temp_On"), "°C", "1", 2, 456, j, CStr(Fan_Temp_On))
        j = j + 1

        'FAN OFF temp
        Me.createTabControl("pgm2", LangBufferHash("Prm_Fan_Temp_Off"), "°C", "1", 2, 456, j, CStr(Fan_Temp_Off))
        j = j + 1

        'high oil temp warning
        Me.createTabControl("pgm2", LangBufferHash("Prm_High_Oil_Temp_Warning"), "°C", "1", 2, 456, j, CStr(High_Oil_Temp_Warning))
        j = j + 1

        'high oil temp shutdown
        Me.createTabControl("pgm2", LangBufferHash("Prm_High_Oil_Temp_Shutdown"), "°C", "1", 2, 456, j, CStr(High_Oil_Temp_Shutdown))
        j = j + 1

        'oil temp sensor type
        Me.createTabControl("pgm2", LangBufferHash("Prm_OIL_TEMP_SENDER_TYPE"), "", "1", 2, 456, j, CStr(OIL_TEMP_SENDER_TYPE))
        j = j + 1

        'Second genset low frequency shutdown
        Me.createTabControl("pgm2", LangBufferHash("Prm_sec_genset_low_freq_shut"), "Hz", "1", 2, 456, j, CStr(sec_genset_low_freq_shut))
        ' The four second genset frequency limits take rows 40 to 43, and the four secondary RPM
        ' limits after them take rows 44 to 47.
        j = j + 1

        'Second genset low frequency warning
        Me.createTabControl("pgm2", LangBufferHash("Prm_sec_genset_low_freq_warn"), "Hz", "1", 2, 456, j, CStr(sec_genset_low_freq_warn))
        j = j + 1

        'Second genset high frequency warning
        Me.createTabControl("pgm2", LangBufferHash("Prm_sec_genset_high_freq_warn"), "Hz", "1", 2, 456, j, CStr(sec_genset_high_freq_warn))
        j = j + 1

        'Second genset high frequency shutdown
        Me.createTabControl("pgm2", LangBufferHash("Prm_sec_genset_high_freq_shut"), "Hz", "1", 2, 456, j, CStr(sec_genset_high_freq_shut))
        j = j + 1

        'LOW SECONDARY GENSET RPM SHUTDOWN
        Me.createTabControl("pgm2", LangBufferHash("Prm_SC_RPM_LOW_SHUT"), "rpm", "1", 2, 456, j, CStr(SC_RPM_LOW_SHUT))
        j = j + 1

        'LOW SECONDARY GENSET RPM WARNING
        Me.createTabControl("pgm2", LangBufferHash("Prm_SC_RPM_lOW_WARN"), "rpm", "1", 2, 456, j, CStr(SC_RPM_lOW_WARN))
        j = j + 1

        'HIGH SECONDARY GENSET RPM WARNING
        Me.createTabControl("pgm2", LangBufferHash("Prm_SC_RPM_HIGH_WARN"), "rpm", "1", 2, 456, j, CStr(SC_RPM_HIGH_WARN))
        j = j + 1

        'HIGH SECONDARY GENSET RPM SHUTDOWN
        Me.createTabControl("pgm2", LangBufferHash("Prm_SC_RPM_HIGH_SHUT"), "rpm", "1", 2, 456, j, CStr(SC_RPM_HIGH_SHUT))

        ' Only when OSChooseDevice equals "519-J" are the four J1939 rows added. For any other
        ' value, page 2 ends with SC_RPM_HIGH_SHUT on row 47.
        If (OSChooseDevice = "519-J") Then
            ' Stepping j first keeps J1939 enable off row 47, which the SC_RPM_HIGH_SHUT row took
            ' without a step after it. The four device rows then use rows 48 to 51.
            j = j + 1
            'J1939 enable
            Me.createTabControl("pgm2", LangBufferHash("Prm_J1939Enable"), "", "1", 2, 456, j, CStr(getNthBit(OPMODE_3, 2, 0)))
            j = j + 1

            'J1939 engine controller
            Me.createTabControl("pgm2", LangBufferHash("Prm_J1939EngineType"), "", "1", 2, 456, j, CStr(CANSEL))
            j = j + 1

            'J1939 SPEED ADJUST
            Me.createTabControl("pgm2", LangBufferHash("Prm_J1939SpeedAdjust"), "%", "1", 2, 700, j, CStr(MTR_SPEED))
            ' J1939 speed adjust and the Volvo toggle change the position value from 456 to 700
            ' while the row keeps counting. The Volvo row, which reads OPMODE_3 with 7, 0, lands
            ' on row 51 with no step after it.
            j = j + 1

            'volvo toggle speed increase
            Me.createTabControl("pgm2", LangBufferHash("Prm_VOLVOSpeedToggle"), "", "1", 2, 700, j, CStr(getNthBit(OPMODE_3, 7, 0)))
        End If

        'create a label for columns
        lb = New Label
        ' This caption is added straight to TabPages(3) at left 180, top 10, instead of through a
        ' helper. It is created and added before the workout rows that share the page.
        With lb
            .AutoSize = True
            .Visible = True
            .Top = 10
            .Left = 180
            .BringToFront()
            .Text = LangBufferHash("strGenWeeklySchedule")
        End With
        Me.TabControl1.TabPages(3).Controls.Add(lb)

        'pgm3
        j = 0
        ' Each of seven days, i from 0 to 6, gets one row holding two entries. The on entry sits
        ' at position 50 and is fed WORKOUT(i).LowByte, and the off entry sits at 275 and is fed
        ' WORKOUT(i).HighByte. Both are captioned with the day number i + 1, so day 1 reads "1 "
        ' followed by the strGenOn text. The index i is also passed, so the helper receives it
        ' alongside the byte.
        For i = 0 To 6
            'start
            Me.createTabControlWorkout("work", CStr(i + 1) & " " & LangBufferHash("strGenOn"), 3, 50, j, WORKOUT(i).LowByte, i)
            Me.createTabControlWorkout("work", CStr(i + 1) & " " & LangBufferHash("strGenOff"), 3, 275, j, WORKOUT(i).HighByte, i)
            ' Here j tracks i exactly, because both start at 0 and step once per day. The final
            ' value of 7 is discarded when the sensor tables set j to 131.
            j = j + 1
        Next

        'OIL_TBL, OIL_TBL_1
        Dim lblTemp As String
        ' The ohms unit is looked up once and then reused as the unit text of every resistor entry
        ' in all four sensor tables.
        lblTemp = LangBufferHash("Prm_UnitOfMeasurment_ohms")
        ' The sensor tables start at row 131, and j is never reset between them. Oil pressure uses
        ' rows 131 to 136, coolant temperature 137 to 142, oil temperature 143 to 148 and fuel
        ' level 149 to 154.
        j = 131
        ' Each table row is a pair of page 4 entries on the same j: the resistor at the first
        ' position and its matching value at the second. Only row 0 of a table passes the table
        ' title and the column captions. The next five rows pass empty strings, so each heading
        ' appears once per table, and each table reads indexes 0 to 5.
        Me.createTabControlSensor("OIL_TBL_", LangBufferHash("strOilPress"), LangBufferHash("lblResValue"), "0", lblTemp, 4, 110, j, CStr(OIL_TBL(0).Resistor))
        Me.createTabControlSensor("OIL_TBL_1", "", LangBufferHash("lblOilPress"), "0", "bar", 4, 200, j, CStr(OIL_TBL(0).Value / 10))
        j = j + 1
        Me.createTabControlSensor("OIL_TBL_", "", "", "0", lblTemp, 4, 110, j, CStr(OIL_TBL(1).Resistor))
        Me.createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 4, 200, j, CStr(OIL_TBL(1).Value))
        j = j + 1
        Me.createTabControlSensor("OIL_TBL_", "", "", "0", lblTemp, 4, 110, j, CStr(OIL_TBL(2).Resistor))
        Me.createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 4, 200, j, CStr(OIL_TBL(2).Value))
        j = j + 1
        Me.createTabControlSensor("OIL_TBL_", "", "", "0", lblTemp, 4, 110, j, CStr(OIL_TBL(3).Resistor))
        Me.createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 4, 200, j, CStr(OIL_TBL(3).Value))
        j = j + 1
        Me.createTabControlSensor("OIL_TBL_", "", "", "0", lblTemp, 4, 110, j, CStr(OIL_TBL(4).Resistor))
        Me.createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 4, 200, j, CStr(OIL_TBL(4).Value))
        j = j + 1
        Me.createTabControlSensor("OIL_TBL_", "", "", "0", lblTemp, 4, 110, j, CStr(OIL_TBL(5).Resistor))
        Me.createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 4, 200, j, CStr(OIL_TBL(5).Value))
        j = j + 1

        'TEMP_TBL,TEMP_TBL_2
        Me.createTabControlSensor("TEMP_TBL_", LangBufferHash("strCoolantTemp"), LangBufferHash("lblResValue"), "0", lblTemp, 4, 400, j, CStr(TEMP_TBL(0).Resistor))
        Me.createTabControlSensor("TEMP_TBL_2", "", LangBufferHash("lblCoolantTemp"), "0", "°C", 4, 490, j, CStr(TEMP_TBL(0).Value))
        j = j + 1
        Me.createTabControlSensor("TEMP_TBL_", "", "", "0", lblTemp, 4, 400, j, CStr(TEMP_TBL(1).Resistor))
        Me.createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 4, 490, j, CStr(TEMP_TBL(1).Value))
        j = j + 1
        Me.createTabControlSensor("TEMP_TBL_", "", "", "0", lblTemp, 4, 400, j, CStr(TEMP_TBL(2).Resistor))
        Me.createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 4, 490, j, CStr(TEMP_TBL(2).Value))
        j = j + 1
        Me.createTabControlSensor("TEMP_TBL_", "", "", "0", lblTemp, 4, 400, j, CStr(TEMP_TBL(3).Resistor))
        Me.createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 4, 490, j, CStr(TEMP_TBL(3).Value))
        j = j + 1
        Me.createTabControlSensor("TEMP_TBL_", "", "", "0", lblTemp, 4, 400, j, CStr(TEMP_TBL(4).Resistor))
        Me.createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 4, 490, j, CStr(TEMP_TBL(4).Value))
        j = j + 1
        Me.createTabControlSensor("TEMP_TBL_", "", "", "0", lblTemp, 4, 400, j, CStr(TEMP_TBL(5).Resistor))
        Me.createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 4, 490, j, CStr(TEMP_TBL(5).Value))
        j = j + 1

        'OIL_TEMP_TBL,OIL_TEMP_TBL_2
        Me.createTabControlSensor2("OIL_TEMP_TBL_", LangBufferHash("strOilTempSender"), LangBufferHash("lblResValue"), "0", lblTemp, 4, 110, j, CStr(OIL_TMP_TBL(0).Resistor))
        Me.createTabControlSensor2("OIL_TEMP_TBL_2", "", LangBufferHash("lblOilTempSender"), "0", "°C", 4, 200, j, CStr(OIL_TMP_TBL(0).Value))
        j = j + 1
        Me.createTabControlSensor2("OIL_TEMP_TBL_", "", "", "0", lblTemp, 4, 110, j, CStr(OIL_TMP_TBL(1).Resistor))
        Me.createTabControlSensor2("OIL_TEMP_TBL_2", "", "", "0", "°C", 4, 200, j, CStr(OIL_TMP_TBL(1).Value))
        j = j + 1
        Me.createTabControlSensor2("OIL_TEMP_TBL_", "", "", "0", lblTemp, 4, 110, j, CStr(OIL_TMP_TBL(2).Resistor))
        Me.createTabControlSensor2("OIL_TEMP_TBL_2", "", "", "0", "°C", 4, 200, j, CStr(OIL_TMP_TBL(2).Value))
        j = j + 1
        Me.createTabControlSensor2("OIL_TEMP_TBL_", "", "", "0", lblTemp, 4, 110, j, CStr(OIL_TMP_TBL(3).Resistor))
        Me.createTabControlSensor2("OIL_TEMP_TBL_2", "", "", "0", "°C", 4, 200, j, CStr(OIL_TMP_TBL(3).Value))
        j = j + 1
        Me.createTabControlSensor2("OIL_TEMP_TBL_", "", "", "0", lblTemp, 4, 110, j, CStr(OIL_TMP_TBL(4).Resistor))
        Me.createTabControlSensor2("OIL_TEMP_TBL_2", "", "", "0", "°C", 4, 200, j, CStr(OIL_TMP_TBL(4).Value))
        j = j + 1
        Me.createTabControlSensor2("OIL_TEMP_TBL_", "", "", "0", lblTemp, 4, 110, j, CStr(OIL_TMP_TBL(5).Resistor))
        Me.createTabControlSensor2("OIL_TEMP_TBL_2", "", "", "0", "°C", 4, 200, j, CStr(OIL_TMP_TBL(5).Value))
        j = j + 1

        'FUEL_LEV_SND_TBL,FUEL_LEV_SND_TBL_2
        Me.createTabControlSensor2("FUEL_LEV_TBL_", LangBufferHash("strFuelLevel"), LangBufferHash("lblResValue"), "0", lblTemp, 4, 400, j, CStr(FUEL_LEV_SND_TBL(0).Resistor))
        Me.createTabControlSensor2("FUEL_LEV_TBL_2", "", LangBufferHash("lblFuelLevel"), "0", "%", 4, 490, j, CStr(FUEL_LEV_SND_TBL(0).Value))
        j = j + 1
        Me.createTabControlSensor2("FUEL_LEV_TBL_", "", "", "0", lblTemp, 4, 400, j, CStr(FUEL_LEV_SND_TBL(1).Resistor))
        Me.createTabControlSensor2("FUEL_LEV_TBL_2", "", "", "0", "%", 4, 490, j, CStr(FUEL_LEV_SND_TBL(1).Value))
        j = j + 1
        Me.createTabControlSensor2("FUEL_LEV_TBL_", "", "", "0", lblTemp, 4, 400, j, CStr(FUEL_LEV_SND_TBL(2).Resistor))
        Me.createTabControlSensor2("FUEL_LEV_TBL_2", "", "", "0", "%", 4, 490, j, CStr(FUEL_LEV_SND_TBL(2).Value))
        j = j + 1
        Me.createTabControlSensor2("FUEL_LEV_TBL_", "", "", "0", lblTemp, 4, 400, j, CStr(FUEL_LEV_SND_TBL(3).Resistor))
        Me.createTabControlSensor2("FUEL_LEV_TBL_2", "", "", "0", "%", 4, 490, j, CStr(FUEL_LEV_SND_TBL(3).Value))
        j = j + 1
        Me.createTabControlSensor2("FUEL_LEV_TBL_", "", "", "0", lblTemp, 4, 400, j, CStr(FUEL_LEV_SND_TBL(4).Resistor))
        Me.createTabControlSensor2("FUEL_LEV_TBL_2", "", "", "0", "%", 4, 490, j, CStr(FUEL_LEV_SND_TBL(4).Value))
        j = j + 1
        Me.createTabControlSensor2("FUEL_LEV_TBL_", "", "", "0", lblTemp, 4, 400, j, CStr(FUEL_LEV_SND_TBL(5).Resistor))
        Me.createTabControlSensor2("FUEL_LEV_TBL_2", "", "", "0", "%", 4, 490, j, CStr(FUEL_LEV_SND_TBL(5).Value))
        j = j + 1

        'create 4 group boxes
        gb = New GroupBox
        ' Four 290 by 180 group boxes tile page 4 in two columns (left 30 and 330) and two bands
        ' (top 0 and 180). The left column spans x 30 to 320 and covers positions 110 and 200, and
        ' the right column spans 330 to 620 and covers 400 and 490. The boxes are added after the
        ' sensor entries.
        gb.Top = 0
        gb.Left = 30
        gb.Width = 290
        gb.Height = 180
        gb.SendToBack()
        Me.TabControl1.TabPages(4).Controls.Add(gb)

        gb = New GroupBox
        gb.Top = 0
        gb.Left = 330
        gb.Width = 290
        gb.Height = 180
        gb.SendToBack()
        Me.TabControl1.TabPages(4).Controls.Add(gb)

        gb = New GroupBox
        gb.Top = 180
        gb.Left = 30
        gb.Width = 290
        gb.Height = 180
        gb.SendToBack()
        Me.TabControl1.TabPages(4).Controls.Add(gb)

        gb = New GroupBox
        gb.Top = 180
        gb.Left = 330
        gb.Width = 290
        gb.Height = 180
        gb.SendToBack()
        Me.TabControl1.TabPages(4).Controls.Add(gb)
        '-----------------------------------------------------------------------PAGE5
        myText = Split(LangBufferHash("strParamIndef"), ",")
        ' myDefText is later indexed by the INDEF_547 values, so the order of its pieces decides
        ' which description each input row shows.
        myDefText = Split(LangBufferHash("strParamIndefDesc547"), ",")
        'column headers in one line
        Dim myTextImproved(7) As String
        For i = 0 To 6
            myTextImproved(i) = myText(i)
        Next
        myTextImproved(7) = "Terminal"
        ' create a label
        Dim lbText As System.Windows.Forms.Label
        ' xPos gives a fixed left edge, from 110 to 735, for each of the eight headers, one per
        ' entry of myTextImproved. Both arrays have bounds 0 to 7, so the loop below stays in
        ' range.
        Dim xPos(7) As Integer
        xPos(0) = 110
        xPos(1) = 240
        xPos(2) = 340
        xPos(3) = 460
        xPos(4) = 540
        xPos(5) = 600
        xPos(6) = 675
        xPos(7) = 735
        For i = LBound(myTextImproved) To UBound(myTextImproved)
            lbText = New Label
            With lbText
                .AutoSize = True
                .Visible = True
                .Top = 15
                .BringToFront()
                .Text = myTextImproved(i)
                .Left = xPos(i)
            End With
            Me.TabControl1.TabPages(5).Controls.Add(lbText)
        Next

        '-----------------------------------------------------------------------PAGE5 INT INDEF
        'LET THE USER KNOW WHICH INPUT IS WHICH.
        j = 1
        ' The seven input rows take rows 1 to 7 at position 70 on page 5. Each row passes
        ' INDEF_547(k) both as a value and as an index into myDefText, so every INDEF_547 entry
        ' must lie within the pieces of strParamIndefDesc547. For example, INDEF_547(0) = 2 shows
        ' the third description. INDEF(k) goes in as the last argument. These calls are outside
        ' the Try, so an out-of-range index ends the whole build.
        Me.createTabControlInDef("INDEF", LangBufferHash("Prm_input_description_array_547_0"), 5, 70, j, INDEF_547(0), myDefText(INDEF_547(0)), INDEF(0))
        j = j + 1
        Me.createTabControlInDef("INDEF", LangBufferHash("Prm_input_description_array_547_1"), 5, 70, j, INDEF_547(1), myDefText(INDEF_547(1)), INDEF(1))
        j = j + 1
        Me.createTabControlInDef("INDEF", LangBufferHash("Prm_input_description_array_547_2"), 5, 70, j, INDEF_547(2), myDefText(INDEF_547(2)), INDEF(2))
        j = j + 1
        Me.createTabControlInDef("INDEF", LangBufferHash("Prm_input_description_array_547_3"), 5, 70, j, INDEF_547(3), myDefText(INDEF_547(3)), INDEF(3))
        j = j + 1
        Me.createTabControlInDef("INDEF", LangBufferHash("Prm_input_description_array_547_4"), 5, 70, j, INDEF_547(4), myDefText(INDEF_547(4)), INDEF(4))
        j = j + 1
        Me.createTabControlInDef("INDEF", LangBufferHash("Prm_input_description_array_547_5"), 5, 70, j, INDEF_547(5), myDefText(INDEF_547(5)), INDEF(5))
        j = j + 1
        Me.createTabControlInDef("INDEF", LangBufferHash("Prm_input_description_array_547_6"), 5, 70, j, INDEF_547(6), myDefText(INDEF_547(6)), INDEF(6))
        j = j + 1
        ' create a label
        myText = Split(LangBufferHash("strParamRelayDef"), ",")
        Dim xPosRel(2) As Integer
        xPosRel(0) = 110
        xPosRel(1) = 360
        xPosRel(2) = 610
        For i = LBound(myText) To UBound(myText)
            lbText = New Label
            With lbText
                .AutoSize = True
                .Visible = True
                .Top = 230
                .BringToFront()
                .Text = myText(i)
                .Left = xPosRel(i)
            End With
            Me.TabControl1.TabPages(5).Controls.Add(lbText)
        Next
        'relay options
        j = j + 3
        ' After the seven input rows j is 8, and adding 3 puts the first relay row on row 11,
        ' leaving rows 8 to 10 unused after the inputs. Each RELDEF number is one above the
        ' RELAY_CNF index it shows; for example, RELDEF1 shows RELAY_CNF(0).
        Me.createTabControlRelDef("RELDEF1", LangBufferHash("Prm_RELAY_CNF_0"), 5, 70, j, RELAY_CNF(0))
        j = j + 1
        Me.createTabControlRelDef("RELDEF2", LangBufferHash("Prm_RELAY_CNF_1"), 5, 70, j, RELAY_CNF(1))
        'decrease j, to start second column
        j = j - 1
        ' Stepping back one row after RELDEF2 puts RELDEF3 on row 11, the same row as RELDEF1, at
        ' position 325. The first column therefore holds only relays 1 and 2 (rows 11 and 12), and
        ' the second column holds RELDEF3 to RELDEF10 on rows 11 to 18.
        Me.createTabControlRelDef("RELDEF3", LangBufferHash("Prm_RELAY_CNF_2"), 5, 325, j, RELAY_CNF(2))
        j = j + 1
        Me.createTabControlRelDef("RELDEF4", LangBufferHash("Prm_RELAY_CNF_3"), 5, 325, j, RELAY_CNF(3))
        j = j + 1
        Me.createTabControlRelDef("RELDEF5", LangBufferHash("Prm_RELAY_CNF_4"), 5, 325, j, RELAY_CNF(4))
        j = j + 1
        Me.createTabControlRelDef("RELDEF6", LangBufferHash("Prm_RELAY_CNF_5"), 5, 325, j, RELAY_CNF(5))
        j = j + 1
        Me.createTabControlRelDef("RELDEF7", LangBufferHash("Prm_RELAY_CNF_6"), 5, 325, j, RELAY_CNF(6))
        j = j + 1
        Me.createTabControlRelDef("RELDEF8", LangBufferHash("Prm_RELAY_CNF_7"), 5, 325, j, RELAY_CNF(7))
        j = j + 1
        Me.createTabControlRelDef("RELDEF9", LangBufferHash("Prm_RELAY_CNF_8"), 5, 325, j, RELAY_CNF(8))
        j = j + 1
        Me.createTabControlRelDef("RELDEF10", LangBufferHash("Prm_RELAY_CNF_9"), 5, 325, j, RELAY_CNF(9))
        j = j - 7
        ' Subtracting 7 brings j from 18 back to 11. RELDEF11 to RELDEF18 then fill rows 11 to 18
        ' at position 580, beside the second column, with RELDEF11 showing RELAY_CNF(10).
        Me.createTabControlRelDef("RELDEF11", LangBufferHash("Prm_RELAY_CNF_10"), 5, 580, j, RELAY_CNF(10))
        j = j + 1
        Me.createTabControlRelDef("RELDEF12", LangBufferHash("Prm_RELAY_CNF_11"), 5, 580, j, RELAY_CNF(11))
        j = j + 1
        Me.createTabControlRelDef("RELDEF13", LangBufferHash("Prm_RELAY_CNF_12"), 5, 580, j, RELAY_CNF(12))
        j = j + 1
        Me.createTabControlRelDef("RELDEF14", LangBufferHash("Prm_RELAY_CNF_13"), 5, 580, j, RELAY_CNF(13))
        j = j + 1
        Me.createTabControlRelDef("RELDEF15", LangBufferHash("Prm_RELAY_CNF_14"), 5, 580, j, RELAY_CNF(14))
        j = j + 1
        Me.createTabControlRelDef("RELDEF16", LangBufferHash("Prm_RELAY_CNF_15"), 5, 580, j, RELAY_CNF(15))
        j = j + 1
        Me.createTabControlRelDef("RELDEF17", LangBufferHash("Prm_RELAY_CNF_16"), 5, 580, j, RELAY_CNF(16))
        j = j + 1
        Me.createTabControlRelDef("RELDEF18", LangBufferHash("Prm_RELAY_CNF_17"), 5, 580, j, RELAY_CNF(17))

        'last tab
        Try
            'hours run
            Me.createTabControl("pgm", programsOnlyPC(0), "", programTypesOnlyPC(0), 6, _
                                200, 1, CStr(HOURS_RUN))
            ' Rows on page 6 use fixed numbers 1 to 8 instead of j. programsOnlyPC supplies each
            ' caption, and programTypesOnlyPC fills the scale-string slot, both indexed 0 to 7 in
            ' step. HOURS_RUN goes through CStr. TELNO1 to TELNO6 and SIID are passed directly
            ' with two extra numbers: 21 and 16 for each TELNO row, and 21 and 21 for SIID.
            Me.createTabControl("pgm", programsOnlyPC(1), "", programTypesOnlyPC(1), 6, _
                                200, 2, TELNO1, 21, 16)
            Me.createTabControl("pgm", programsOnlyPC(2), "", programTypesOnlyPC(2), 6, _
                                200, 3, TELNO2, 21, 16)
            Me.createTabControl("pgm", programsOnlyPC(3), "", programTypesOnlyPC(3), 6, _
                                200, 4, TELNO3, 21, 16)
            Me.createTabControl("pgm", programsOnlyPC(4), "", programTypesOnlyPC(4), 6, _
                               200, 5, TELNO4, 21, 16)
            Me.createTabControl("pgm", programsOnlyPC(5), "", programTypesOnlyPC(5), 6, _
                               200, 6, TELNO5, 21, 16)
            Me.createTabControl("pgm", programsOnlyPC(6), "", programTypesOnlyPC(6), 6, _
                               200, 7, TELNO6, 21, 16)
            ' Because the Catch is empty, an exception from any row here silently skips the rest
            ' of page 6, and initComponents still returns normally. Rows already added stay on the
            ' page.
            Me.createTabControl("pgm", programsOnlyPC(7), "", programTypesOnlyPC(7), 6, _
                               200, 8, SIID, 21, 21)

        Catch
        End Try
    End Sub

End Class
