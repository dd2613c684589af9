Partial Class frmParameters553
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds every field of the parameter screen, tab by tab. The fifth argument of each helper
    ''' picks the tab, x picks the column, and y counts rows by ones within a tab.
    ''' </summary>
    Private Sub initComponents()
        ' All seven pages are emptied first so the method can run again without stacking a second
        ' set of fields, labels and group boxes over the first. TabControl1 must have at least
        ' seven pages, or TabPages(6) throws.
        clearTabPage(Me.TabControl1.TabPages(0))
        clearTabPage(Me.TabControl1.TabPages(1))
        clearTabPage(Me.TabControl1.TabPages(2))
        clearTabPage(Me.TabControl1.TabPages(3))
        clearTabPage(Me.TabControl1.TabPages(4))
        clearTabPage(Me.TabControl1.TabPages(5))
        ' Page 6 is the last page emptied and also the last page filled, by the PC-only section at
        ' the end of this method.
        clearTabPage(Me.TabControl1.TabPages(6))
        ' getParameters runs after the pages are emptied and before any field is created. Every
        ' field below takes its starting value from the parameter variables as they stand at that
        ' moment.
        getParameters()
        ' grpXXX is one variable reused for all three sensor frames on page 4. Each New replaces
        ' the reference only after the previous frame has been added to the page, so the page
        ' keeps all three frames.
        Dim grpXXX As GroupBox
        ' i drives the seven-pass schedule loop and both caption loops on page 5. Each For
        ' statement sets it afresh, so no value carries from one loop to the next.
        Dim i As Integer
        ' arrstrINDEF will hold the comma-split input column captions, and arrstrRELDEF the relay
        ' column captions. Both are filled only in the page 5 section near the end.
        Dim arrstrINDEF() As String
        Dim arrstrRELDEF() As String
        ' xLoc is reused: first for the seven input captions, then for the three relay captions.
        Dim xLoc As Integer()
        ' y is a row counter that each tab resets before its first field.
        Dim y As Integer = 0
        '******************************************************************************Program 0************************************************************************************
        createTabControl("pgm0",
                         LangugaeManagment.LangBufferHash("Prm_lcd_contrast"),
                         "",
                         "1",
                         0, 200, y,
                         lcd_contrast, 0, 0)
        ' The helpers receive a row count, not a pixel value. With y at 0, lcd_contrast takes the
        ' top row of the x 200 column, and this step moves the next field to row 1.
        y += 1

        ' Row 1 of tab 0. An empty unit string and the scale tag 1 pass secondaryLang whole, with
        ' no multiplier shown beside it.
        createTabControl("pgm0",
                         LangugaeManagment.LangBufferHash("Prm_secondaryLang"),
                         "",
                         "1",
                         0, 200, y,
                         secondaryLang, 0, 0)

        ' Row 2 follows. It is the first of the bit reads on this tab.
        y += 1
        ' Many fields on tabs 0 to 2 are getNthBit reads of a shared word rather than whole
        ' variables. The second arguments in use are: OPMODE_1 0, 2, 4, 5, 7; OPMODE_2 0, 1, 5, 6,
        ' 7; OPMODE_3 0; OPMODE_4 0, 3, 4, 5, 6; FUEL_TIM_OR_OPMODE_5 0, 1, 4, 5. Check this list
        ' before giving a new field a word and position that are already taken.
        createTabControl("pgm0",
                        LangugaeManagment.LangBufferHash("Prm_Line2lineVoltages"),
                        "",
                        "1",
                        0, 200, y,
                        getNthBit(OPMODE_1, 4, 0), 0, 0)

        ' Row 3 of tab 0 holds the read at position 6 of OPMODE_4.
        y += 1
        ' The third argument is 7 here, and 1 on the exercise-period row, where the other
        ' getNthBit calls pass 0. Keep it as it is when moving either row.
        createTabControl("pgm0",
                        LangugaeManagment.LangBufferHash("Prm_GensetdefaultDisp"),
                        "",
                        "1",
                        0, 200, y,
                        getNthBit(OPMODE_4, 6, 7), 0, 0)

        ' HOLDOFF on row 4 is passed as a whole variable. Its unit comes from the
        ' Prm_UnitOfMeasurment_sec key, so the unit text follows the current language rather than
        ' a fixed string.
        y += 1
        createTabControl("pgm0",
                LangugaeManagment.LangBufferHash("Prm_HOLDOFF"),
                LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_sec"),
                "1",
                0, 200, y,
                HOLDOFF, 0, 0)

        ' HORN_TIM on row 5 uses the same seconds key and the scale tag 1, so the stored number is
        ' the number shown.
        y += 1
        createTabControl("pgm0",
                        LangugaeManagment.LangBufferHash("Prm_HORN_TIM"),
                        LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_sec"),
                        "1",
                        0, 200, y,
                        HORN_TIM, 0, 0)

        ' Row 6 reads position 7 of OPMODE_1, the highest position this method reads from that
        ' word.
        y += 1
        createTabControl("pgm0",
                        LangugaeManagment.LangBufferHash("Prm_IntermittentAlmRly"),
                        "",
                        "1",
                        0, 200, y,
                        getNthBit(OPMODE_1, 7, 0), 0, 0)

        ' Row 7 reads position 2 of OPMODE_1.
        y += 1
        createTabControl("pgm0",
                        LangugaeManagment.LangBufferHash("Prm_ChargeAltShutdown"),
                        "",
                        "1",
                        0, 200, y,
                        getNthBit(OPMODE_1, 2, 0), 0, 0)

        ' Row 8 reads position 5 of OPMODE_1. Together with rows 2, 6 and 7 here and the
        ' heating-method row on tab 2, OPMODE_1 feeds five fields spread over two tabs.
        y += 1
        createTabControl("pgm0",
                      LangugaeManagment.LangBufferHash("Prm_EmergencyBackupMode"),
                      "",
                      "1",
                      0, 200, y,
                      getNthBit(OPMODE_1, 5, 0), 0, 0)

        ' ExerStartDay sits on row 9 as a whole variable with no unit text. It opens the run of
        ' four exercise fields on rows 9 to 12.
        y += 1
        createTabControl("pgm0",
                      LangugaeManagment.LangBufferHash("Prm_ExerStartDay"),
                      "",
                      "1",
                      0, 200, y,
                      ExerStartDay, 0, 0)

        ' Row 10 holds ExerDuration, between ExerStartDay and the two exercise bit reads.
        y += 1
        ' The x10 tag goes with the stored value: a stored 6 reads as 60 minutes.
        createTabControl("pgm0",
                      LangugaeManagment.LangBufferHash("Prm_ExerDuration"),
                      LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_min"),
                      "x10",
                      0, 200, y,
                      ExerDuration, 0, 0)

        ' Row 11 reads position 1 of OPMODE_2.
        y += 1
        createTabControl("pgm0",
                      LangugaeManagment.LangBufferHash("Prm_ExerciseOffOnLoad"),
                      "",
                      "1",
                      0, 200, y,
                      getNthBit(OPMODE_2, 1, 0), 0, 0)

        ' Row 12 reads position 0 of OPMODE_3. It is the only field in this method that draws on
        ' OPMODE_3.
        y += 1
        createTabControl("pgm0",
                      LangugaeManagment.LangBufferHash("Prm_ExercisePeriod"),
                      "",
                      "1",
                      0, 200, y,
                      getNthBit(OPMODE_3, 0, 1), 0, 0)

        ' Row 13 reads position 0 of OPMODE_4. It is the last pgm0 row before the modem block.
        y += 1
        createTabControl("pgm0",
                      LangugaeManagment.LangBufferHash("Prm_DelayedSimulateMains"),
                      "",
                      "1",
                      0, 200, y,
                      getNthBit(OPMODE_4, 0, 0), 0, 0)


        ' A single increment separates DelayedSimulateMains from ModemEnable, so the modem block
        ' begins at row 14 of the same x 200 column.
        y += 1
        ' The modem fields share tab 0 and its row counter with the pgm0 fields. Only the first
        ' argument changes, to modem0, so these rows sit between pgm0 rows 13 and 18.
        createTabControl("modem0",
                      LangugaeManagment.LangBufferHash("Prm_ModemEnable"),
                      "",
                      "1",
                      0, 200, y,
                      getNthBit(OPMODE_2, 0, 0), 0, 0)

        ' Row 15 reads position 6 of OPMODE_2.
        y += 1
        createTabControl("modem0",
                      LangugaeManagment.LangBufferHash("Prm_SMSEnable"),
                      "",
                      "1",
                      0, 200, y,
                      getNthBit(OPMODE_2, 6, 0), 0, 0)

        ' Row 16 reads position 7 of OPMODE_2. OPMODE_2 feeds five fields in all, at positions 0,
        ' 1, 5, 6 and 7, and three of them are in this modem block.
        y += 1
        createTabControl("modem0",
                     LangugaeManagment.LangBufferHash("Prm_GPRSCallEnable"),
                     "",
                     "1",
                     0, 200, y,
                     getNthBit(OPMODE_2, 7, 0), 0, 0)

        ' MOD_ADDRESS on row 17 is the only modem row passed as a whole variable rather than a bit
        ' read.
        y += 1
        createTabControl("modem0",
                      LangugaeManagment.LangBufferHash("Prm_MOD_ADDRESS"),
                      "",
                      "1",
                      0, 200, y,
                      MOD_ADDRESS, 0, 0)

        ' The first argument returns to pgm0 on row 18, right after the four modem rows.
        y += 1
        createTabControl("pgm0",
                      LangugaeManagment.LangBufferHash("Prm_OilPressinPSI"),
                      "",
                      "1",
                      0, 200, y,
                      getNthBit(OPMODE_4, 4, 0), 0, 0)

        ' Row 19 reads position 5 of OPMODE_4, the position next to the one read on row 18.
        y += 1
        createTabControl("pgm0",
                      LangugaeManagment.LangBufferHash("Prm_TemperatureinF"),
                      "",
                      "1",
                      0, 200, y,
                      getNthBit(OPMODE_4, 5, 0), 0, 0)

        ' MAX_RUNTIM on row 20 takes its unit from the hour key and is passed with scale 1.
        y += 1
        createTabControl("pgm0",
                      LangugaeManagment.LangBufferHash("Prm_MAX_RUNTIM"),
                      LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_hour"),
                      "1",
                      0, 200, y,
                      MAX_RUNTIM, 0, 0)

        ' Row 21 passes CLK_ADJ whole, with no unit.
        y += 1
        createTabControl("pgm0",
                        LangugaeManagment.LangBufferHash("Prm_CLK_ADJ"),
                        "",
                        "1",
                        0, 200, y,
                        CLK_ADJ, 0, 0)

        ' VOLT_HYST on row 22 passes the literal V as its unit. This unit text therefore stays the
        ' same in every language, unlike the keyed units above.
        y += 1
        createTabControl("pgm0",
                       LangugaeManagment.LangBufferHash("Prm_VOLT_HYST"),
                       "V",
                       "1",
                       0, 200, y,
                       VOLT_HYST, 0, 0)

        ' Row 23 reads position 5 of OPMODE_2.
        y += 1
        createTabControl("pgm0",
                        LangugaeManagment.LangBufferHash("Prm_RPMfromfrequency"),
                        "",
                        "1",
                        0, 200, y,
                        getNthBit(OPMODE_2, 5, 0), 0, 0)

        ' crank_teeth_count on row 24 is the last field of the first column at x 200.
        y += 1
        createTabControl("pgm0",
                       LangugaeManagment.LangBufferHash("Prm_crank_teeth_count"),
                       "",
                       "1",
                       0, 200, y,
                       crank_teeth_count, 0, 0)

        'program 0 for only program
        y += 1
        ' The second column of tab 0 starts here at x 453. y is not reset, so these rows carry on
        ' from the first column: crank_teeth_count is row 24 and fuel_pump_low_lim is row 25. Any
        ' field added above also shifts every row in this column.
        createTabControl("pgm0",
                LangugaeManagment.LangBufferHash("Prm_fuel_pump_low_lim"),
                "%",
                "1",
                0, 453, y,
                fuel_pump_low_lim, 0, 0)

        ' Row 26 of tab 0, at x 453. Both fuel pump limits pass the literal percent sign as their
        ' unit and use scale 1.
        y += 1
        createTabControl("pgm0",
                LangugaeManagment.LangBufferHash("Prm_fuel_pump_high_lim"),
                "%",
                "1",
                0, 453, y,
                fuel_pump_high_lim, 0, 0)

        ' Row 27 holds TempSndFault as a whole variable.
        y += 1
        createTabControl("pgm0",
                      LangugaeManagment.LangBufferHash("Prm_TempSndFault"),
                      "",
                      "1",
                      0, 453, y,
                      TempSndFault, 0, 0)

        ' Row 28 holds FuelLevSndFault as a whole variable.
        y += 1
        createTabControl("pgm0",
                LangugaeManagment.LangBufferHash("Prm_FuelLevSndFault"),
                "",
                "1",
                0, 453, y,
                FuelLevSndFault, 0, 0)


        ' Row 29 reads position 5 of FUEL_TIM_OR_OPMODE_5. The same word also feeds row 31 here
        ' and the two crank-stop rows on tab 2.
        y += 1
        createTabControl("pgm0",
                        LangugaeManagment.LangBufferHash("Prm_SecondaryVoltFreq"),
                        "",
                        "1",
                        0, 453, y,
                        getNthBit(FUEL_TIM_OR_OPMODE_5, 5, 0), 0, 0)

        ' Row 30 passes single_phase_enable as a whole variable, although the rows on either side
        ' are bit reads.
        y += 1
        createTabControl("pgm0",
                        LangugaeManagment.LangBufferHash("Prm_single_phase_enable"),
                        "",
                        "1",
                        0, 453, y,
                        single_phase_enable, 0, 0)

        ' Row 31, the read at position 4 of FUEL_TIM_OR_OPMODE_5, is the last field on tab 0. Tab
        ' 1 resets y, so nothing else lands in this column.
        y += 1
        createTabControl("pgm0",
                        LangugaeManagment.LangBufferHash("Prm_EngineControlonly"),
                        "",
                        "1",
                        0, 453, y,
                        getNthBit(FUEL_TIM_OR_OPMODE_5, 4, 0), 0, 0)

        '********************************************************************************Program1**********************************************************************************
        y = 0
        ' Tab 1 starts here with y back at 0. Several limits on this tab pass the .Value of RATIO,
        ' OVERCURR, EXC_POWER and SC_OVERCURR rather than the variable itself.
        createTabControl("pgm1",
                         LangugaeManagment.LangBufferHash("Prm_CurrentTransfRatio"),
                         "A",
                         "1",
                         1, 200, y,
                         RATIO.Value, 0, 0)
        ' Row 1 of tab 1 holds OVERCURR.Value with the literal unit A.
        y += 1
        createTabControl("pgm1",
                       LangugaeManagment.LangBufferHash("Prm_OvercurrentLimit"),
                       "A",
                       "1",
                       1, 200, y,
                       OVERCURR.Value, 0, 0)

        ' EXC_POWER.Value on row 2 uses the literal unit KW.
        y += 1
        createTabControl("pgm1",
                     LangugaeManagment.LangBufferHash("Prm_ExcessPowerLimit"),
                     "KW",
                     "1",
                     1, 200, y,
                     EXC_POWER.Value, 0, 0)

        ' OVL_TIMOUT on row 3 uses the seconds key and is passed as the variable itself, not a
        ' .Value.
        y += 1
        createTabControl("pgm1",
                       LangugaeManagment.LangBufferHash("Prm_OVL_TIMOUT"),
                       LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_sec"),
                       "1",
                       1, 200, y,
                       OVL_TIMOUT, 0, 0)

        y += 1
        ' The x2 tag applies to every generator and secondary generator voltage limit on this tab:
        ' a stored 115 reads as 230 V.
        createTabControl("pgm1",
                      LangugaeManagment.LangBufferHash("Prm_GEN_LOW"),
                      "V",
                      "x2",
                      1, 200, y,
                      GEN_LOW, 0, 0)

        ' Row 5. The four generator limits run low shutdown, low warning, high warning and high
        ' shutdown on rows 4 to 7, each with x2. A stored 120 reads as 240 V.
        y += 1
        createTabControl("pgm1",
                       LangugaeManagment.LangBufferHash("Prm_GEN_LOW_Warning"),
                       "V",
                       "x2",
                       1, 200, y,
                       GEN_LOW_Warning, 0, 0)

        ' Row 6 holds GEN_HIGH_Warning.
        y += 1
        createTabControl("pgm1",
                      LangugaeManagment.LangBufferHash("Prm_GEN_HIGH_Warning"),
                      "V",
                      "x2",
                      1, 200, y,
                      GEN_HIGH_Warning, 0, 0)

        ' Row 7 holds GEN_HIGH, the last of the four x2 generator rows.
        y += 1
        createTabControl("pgm1",
                      LangugaeManagment.LangBufferHash("Prm_GEN_HIGH"),
                      "V",
                      "x2",
                      1, 200, y,
                      GEN_HIGH, 0, 0)

        y += 1
        ' The x0.2 tag applies to all three battery limits: a stored 60 reads as 12.0 V, and 120
        ' reads as 24.0 V.
        createTabControl("pgm1",
                      LangugaeManagment.LangBufferHash("Prm_BAT_LOW"),
                      "V",
                      "x0.2",
                      1, 200, y,
                      BAT_LOW, 0, 0)
        ' Row 9 holds BAT_WARN, between BAT_LOW on row 8 and BAT_STOP on row 10. With x0.2, a
        ' stored 55 reads as 11.0 V.
        y += 1
        createTabControl("pgm1",
                         LangugaeManagment.LangBufferHash("Prm_BAT_WARN"),
                         "V",
                         "x0.2",
                         1, 200, y,
                         BAT_WARN, 0, 0)

        ' Row 10 holds BAT_STOP, the last of the three battery limits.
        y += 1
        createTabControl("pgm1",
                         LangugaeManagment.LangBufferHash("Prm_BAT_STOP"),
                         "V",
                         "x0.2",
                         1, 200, y,
                         BAT_STOP, 0, 0)

        ' GC_TIM on row 11 returns to the seconds key and scale 1.
        y += 1
        createTabControl("pgm1",
                       LangugaeManagment.LangBufferHash("Prm_GC_TIM"),
                       LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_sec"),
                       "1",
                       1, 200, y,
                       GC_TIM, 0, 0)

        ' Rows 12 and 13 hold the two reverse power limits in KW, passed as whole variables.
        y += 1
        createTabControl("pgm1",
                        LangugaeManagment.LangBufferHash("Prm_Reverse_Power_Warning"),
                        "KW",
                        "1",
                        1, 200, y,
                        Reverse_Power_Warning, 0, 0)

        ' Row 13 holds Reverse_Power_Loaddump.
        y += 1
        createTabControl("pgm1",
                        LangugaeManagment.LangBufferHash("Prm_Reverse_Power_Loaddump"),
                        "KW",
                        "1",
                        1, 200, y,
                        Reverse_Power_Loaddump, 0, 0)


        ' Rows 14 and 15 hold shed_low and shed_high in KW, with the low value placed above the
        ' high one.
        y += 1
        createTabControl("pgm1",
                        LangugaeManagment.LangBufferHash("Prm_shed_low"),
                        "KW",
                        "1",
                        1, 200, y,
                        shed_low, 0, 0)
        ' Row 15 holds shed_high.
        y += 1
        createTabControl("pgm1",
                        LangugaeManagment.LangBufferHash("Prm_shed_high"),
                        "KW",
                        "1",
                        1, 200, y,
                        shed_high, 0, 0)
        ' Row 16 reads position 3 of OPMODE_4. It is the only bit read on tab 1.
        y += 1
        createTabControl("pgm1",
                        LangugaeManagment.LangBufferHash("Prm_GensetPhaseOrderLoaddump"),
                        "",
                        "1",
                        1, 200, y,
                        getNthBit(OPMODE_4, 3, 0), 0, 0)


        ' Row 17 holds SC_OVERCURR.Value in A.
        y += 1
        createTabControl("pgm1",
                      LangugaeManagment.LangBufferHash("Prm_2ndOvercurrentLimit"),
                      "A",
                      "x1",
                      1, 200, y,
                      SC_OVERCURR.Value, 0, 0)
        ' Rows 18 to 21 hold the four secondary generator voltage limits, in the same low-to-high
        ' order as rows 4 to 7.
        y += 1
        createTabControl("pgm1",
                       LangugaeManagment.LangBufferHash("Prm_sec_genset_low_volt_shut"),
                       "V",
                       "x2",
                       1, 200, y,
                       sec_genset_low_volt_shut, 0, 0)

        ' Row 19 holds sec_gen_low_volt_warn.
        y += 1
        createTabControl("pgm1",
                       LangugaeManagment.LangBufferHash("Prm_sec_gen_low_volt_warn"),
                       "V",
                       "x2",
                       1, 200, y,
                       sec_gen_low_volt_warn, 0, 0)

        ' Row 20 holds sec_gen_high_volt_warn.
        y += 1
        createTabControl("pgm1",
                       LangugaeManagment.LangBufferHash("Prm_sec_gen_high_volt_warn"),
                       "V",
                       "x2",
                       1, 200, y,
                       sec_gen_high_volt_warn, 0, 0)

        ' Row 21 holds sec_genset_high_volt_shut, the last field on tab 1.
        y += 1
        createTabControl("pgm1",
                      LangugaeManagment.LangBufferHash("Prm_sec_genset_high_volt_shut"),
                      "V",
                      "x2",
                      1, 200, y,
                      sec_genset_high_volt_shut, 0, 0)

        '*****************************************************************************************Program 2*******************************************************************************************
        y = 0
        ' Tab 2 starts here with y back at 0. Its first column runs from FR_L_STOP on row 0 to
        ' GAS_TIM on row 24.
        createTabControl("pgm2",
                         LangugaeManagment.LangBufferHash("Prm_FR_L_STOP"),
                         "Hz",
                         "1",
                         2, 200, y,
                         FR_L_STOP, 0, 0)
        ' Row 1 of tab 2. The four frequency limits take rows 0 to 3 in Hz with scale 1, in the
        ' order low stop, low warn, high warn, high stop.
        y += 1
        createTabControl("pgm2",
                         LangugaeManagment.LangBufferHash("Prm_FR_L_WARN"),
                         "Hz",
                         "1",
                         2, 200, y,
                         FR_L_WARN, 0, 0)

        ' Row 2 holds FR_H_WARN.
        y += 1
        createTabControl("pgm2",
                         LangugaeManagment.LangBufferHash("Prm_FR_H_WARN"),
                         "Hz",
                         "1",
                         2, 200, y,
                         FR_H_WARN, 0, 0)
        ' Row 3 holds FR_H_STOP.
        y += 1
        createTabControl("pgm2",
                         LangugaeManagment.LangBufferHash("Prm_FR_H_STOP"),
                         "Hz",
                         "1",
                         2, 200, y,
                         FR_H_STOP, 0, 0)

        ' Row 4 holds OIL_WARN.
        y += 1
        ' The x0.1 tag: a stored 15 reads as 1.5 bar.
        createTabControl("pgm2",
                       LangugaeManagment.LangBufferHash("Prm_OIL_WARN"),
                       "bar",
                       "x0.1",
                       2, 200, y,
                       OIL_WARN, 0, 0)

        ' Row 5 holds OIL_STOP, with the same x0.1 bar scale as OIL_WARN. A stored 10 reads as 1.0
        ' bar.
        y += 1
        createTabControl("pgm2",
                       LangugaeManagment.LangBufferHash("Prm_OIL_STOP"),
                       "bar",
                       "x0.1",
                       2, 200, y,
                       OIL_STOP, 0, 0)

        ' Rows 6 and 7 hold the two temperature limits, each with the literal °C unit and scale 1.
        y += 1
        createTabControl("pgm2",
                        LangugaeManagment.LangBufferHash("Prm_TEMP_WARN"),
                        "°C",
                        "1",
                        2, 200, y,
                        TEMP_WARN, 0, 0)
        ' Row 7 holds TEMP_STOP.
        y += 1
        createTabControl("pgm2",
                       LangugaeManagment.LangBufferHash("Prm_TEMP_STOP"),
                       "°C",
                       "1",
                       2, 200, y,
                       TEMP_STOP, 0, 0)

        ' Rows 8 and 9 pass OIL_SENSOR and TEMP_SENSOR whole, with no unit.
        y += 1
        createTabControl("pgm2",
                       LangugaeManagment.LangBufferHash("Prm_OIL_SENSOR"),
                       "",
                       "1",
                       2, 200, y,
                       OIL_SENSOR, 0, 0)
        ' Row 9 holds TEMP_SENSOR.
        y += 1
        createTabControl("pgm2",
                       LangugaeManagment.LangBufferHash("Prm_TEMP_SENSOR"),
                       "",
                       "1",
                       2, 200, y,
                       TEMP_SENSOR, 0, 0)
        ' Row 10 holds HEAT_TEMP in °C.
        y += 1
        createTabControl("pgm2",
                      LangugaeManagment.LangBufferHash("Prm_HEAT_TEMP"),
                      "°C",
                      "1",
                      2, 200, y,
                      HEAT_TEMP, 0, 0)
        ' Rows 11 to 15 hold five timers: engine_start_delay, PREH_TIM, START_TIM, ST_WT_TIM and
        ' HEAT_TIM. All use the seconds key and scale 1.
        y += 1
        createTabControl("pgm2",
                       LangugaeManagment.LangBufferHash("Prm_engine_start_delay"),
                       LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_sec"),
                       "1",
                       2, 200, y,
                       engine_start_delay, 0, 0)
        ' Row 12 holds PREH_TIM.
        y += 1
        createTabControl("pgm2",
                       LangugaeManagment.LangBufferHash("Prm_PREH_TIM"),
                       LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_sec"),
                       "1",
                       2, 200, y,
                       PREH_TIM, 0, 0)
        ' Row 13 holds START_TIM.
        y += 1
        createTabControl("pgm2",
                        LangugaeManagment.LangBufferHash("Prm_START_TIM"),
                        LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_sec"),
                        "1",
                        2, 200, y,
                        START_TIM, 0, 0)
        ' Row 14 holds ST_WT_TIM.
        y += 1
        createTabControl("pgm2",
                       LangugaeManagment.LangBufferHash("Prm_ST_WT_TIM"),
                       LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_sec"),
                       "1",
                       2, 200, y,
                       ST_WT_TIM, 0, 0)

        ' Row 15 holds HEAT_TIM.
        y += 1
        createTabControl("pgm2",
                       LangugaeManagment.LangBufferHash("Prm_HEAT_TIM"),
                       LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_sec"),
                       "1",
                       2, 200, y,
                       HEAT_TIM, 0, 0)
        ' COOL_TIM on row 16 is in minutes, while the timers around it are in seconds.
        y += 1
        ' The x0.5 tag: a stored 4 reads as 2 minutes.
        createTabControl("pgm2",
                       LangugaeManagment.LangBufferHash("Prm_ COOL_TIM"),
                       LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_min"),
                       "x0.5",
                       2, 200, y,
                       COOL_TIM, 0, 0)

        ' Row 17 holds STOP_TIM, back in seconds.
        y += 1
        createTabControl("pgm2",
                       LangugaeManagment.LangBufferHash("Prm_STOP_TIM"),
                       LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_sec"),
                       "1",
                       2, 200, y,
                       STOP_TIM, 0, 0)

        ' Row 18 passes STARTS whole, with no unit.
        y += 1
        createTabControl("pgm2",
                       LangugaeManagment.LangBufferHash("Prm_STARTS"),
                       "",
                       "1",
                       2, 200, y,
                       STARTS, 0, 0)

        ' Row 19 holds choke_timer, with no unit text.
        y += 1
        createTabControl("pgm2",
                LangugaeManagment.LangBufferHash("Prm_choke_timer"),
                "",
                "1",
                2, 200, y,
                choke_timer, 0, 0)


        ' Row 20 reads position 0 of OPMODE_1. Every other read of that word is on tab 0.
        y += 1
        createTabControl("pgm2",
                         LangugaeManagment.LangBufferHash("Prm_EngineHeatingMethod"),
                         "",
                         "1",
                         2, 200, y,
                         getNthBit(OPMODE_1, 0, 0), 0, 0)


        ' Row 21 holds SERV_HOURS.
        y += 1
        ' The x50 tag: a stored 10 reads as 500 hours.
        createTabControl("pgm2",
                       LangugaeManagment.LangBufferHash("Prm_SERV_HOURS"),
                       LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_hour"),
                       "x50",
                       2, 200, y,
                       SERV_HOURS, 0, 0)
        ' Row 22 holds SERV_PER, which takes its unit from the month key.
        y += 1
        createTabControl("pgm2",
                       LangugaeManagment.LangBufferHash("Prm_SERV_PER"),
                       LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_month"),
                       "1",
                       2, 200, y,
                       SERV_PER, 0, 0)

        ' Row 23 holds IDLE_TIM in seconds.
        y += 1
        createTabControl("pgm2",
                      LangugaeManagment.LangBufferHash("Prm_IDLE_TIM"),
                      LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_sec"),
                      "1",
                      2, 200, y,
                      IDLE_TIM, 0, 0)

        ' Row 24 holds GAS_TIM, the last field of the first column.
        y += 1
        createTabControl("pgm2",
                       LangugaeManagment.LangBufferHash("Prm_GAS_TIM"),
                       LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_sec"),
                       "1",
                       2, 200, y,
                       GAS_TIM, 0, 0)

        y += 1
        ' The second column of tab 2 is at x 458. As on tab 0, y keeps counting from the first
        ' column. GAS_TIM is row 24, low_fuel_warning is row 25, and the column ends with
        ' SC_RPM_HIGH_SHUT on row 45.
        createTabControl("pgm2",
                        LangugaeManagment.LangBufferHash("Prm_low_fuel_warning"),
                        "%",
                        "1",
                        2, 458, y,
                        low_fuel_warning, 0, 0)

        ' Row 26 holds low_fuel_shutdown, in percent like the row above.
        y += 1
        createTabControl("pgm2",
                        LangugaeManagment.LangBufferHash("Prm_low_fuel_shutdown"),
                        "%",
                        "1",
                        2, 458, y,
                        low_fuel_shutdown, 0, 0)

        ' Row 27 holds fuel_consumption, also with the literal percent unit.
        y += 1
        createTabControl("pgm2",
                        LangugaeManagment.LangBufferHash("Prm_fuel_consumption"),
                        "%",
                        "1",
                        2, 458, y,
                        fuel_consumption, 0, 0)

        ' Row 28 passes PASS.Value with the ohm unit key. It is one of five .Value reads in this
        ' method; the other four are on tab 1.
        y += 1
        createTabControl("pgm2",
                       LangugaeManagment.LangBufferHash("Prm_FuelLevelSenderOhms"),
                       LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_ohm"),
                       "1",
                       2, 458, y,
                       PASS.Value, 0, 0)

        y += 1
        ' The x0.1 tag: a stored 200 reads as 20.0 Hz.
        createTabControl("pgm2",
                       LangugaeManagment.LangBufferHash("Prm_crank_cut_freq"),
                       "Hz",
                       "x0.1",
                       2, 458, y,
                       crank_cut_freq, 0, 0)

        'program 2 for only program
        y += 1
        ' Rows 30 and 31 read positions 1 and 0 of FUEL_TIM_OR_OPMODE_5.
        createTabControl("pgm2",
                        LangugaeManagment.LangBufferHash("Prm_CrankStopwithOilPr"),
                        "",
                        "1",
                        2, 458, y,
                        getNthBit(FUEL_TIM_OR_OPMODE_5, 1, 0), 0, 0)


        ' Row 31 reads position 0 of FUEL_TIM_OR_OPMODE_5.
        y += 1
        createTabControl("pgm2",
                       LangugaeManagment.LangBufferHash("Prm_CrankStopwithCharge"),
                       "",
                       "1",
                       2, 458, y,
                       getNthBit(FUEL_TIM_OR_OPMODE_5, 0, 0), 0, 0)

        ' Rows 32 to 35 hold the four engine speed limits with the rpm key, in the order low
        ' shutdown, low warning, high warning, high shutdown.
        y += 1
        createTabControl("pgm2",
                     LangugaeManagment.LangBufferHash("Prm_Low_Rpm_Shutdown"),
                     LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_rpm"),
                     "1",
                     2, 458, y,
                     Low_Rpm_Shutdown, 0, 0)
        ' Row 33 holds Low_Rpm_Warning.
        y += 1
        createTabControl("pgm2",
               LangugaeManagment.LangBufferHash("Prm_Low_Rpm_Warning"),
               LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_rpm"),
               "1",
               2, 458, y,
               Low_Rpm_Warning, 0, 0)

        ' Row 34 holds High_Rpm_Warning.
        y += 1
        createTabControl("pgm2",
                        LangugaeManagment.LangBufferHash("Prm_High_Rpm_Warning"),
                        LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_rpm"),
                        "1",
                        2, 458, y,
                        High_Rpm_Warning, 0, 0)
        ' Row 35 holds High_Rpm_Shutdown.
        y += 1
        createTabControl("pgm2",
                       LangugaeManagment.LangBufferHash("Prm_High_Rpm_Shutdown"),
                       LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_rpm"),
                       "1",
                       2, 458, y,
                       High_Rpm_Shutdown, 0, 0)

        ' Rows 36 and 37 hold Fan_Temp_On and Fan_Temp_Off in °C.
        y += 1
        createTabControl("pgm2",
                        LangugaeManagment.LangBufferHash("Prm_Fan_Temp_On"),
                        "°C",
                        "1",
                        2, 458, y,
                        Fan_Temp_On, 0, 0)
        ' Row 37 holds Fan_Temp_Off.
        y += 1
        createTabControl("pgm2",
                       LangugaeManagment.LangBufferHash("Prm_Fan_Temp_Off"),
                       "°C",
                       "1",
                       2, 458, y,
                       Fan_Temp_Off, 0, 0)
        ' Rows 38 to 41 hold the secondary genset frequency limits in Hz, in the same order as the
        ' FR rows 0 to 3.
        y += 1
        createTabControl("pgm2",
                        LangugaeManagment.LangBufferHash("Prm_sec_genset_low_freq_shut"),
                        "Hz",
                        "1",
                        2, 458, y,
                        sec_genset_low_freq_shut, 0, 0)
        ' Row 39 holds sec_genset_low_freq_warn.
        y += 1
        createTabControl("pgm2",
                       LangugaeManagment.LangBufferHash("Prm_sec_genset_low_freq_warn"),
                       "Hz",
                       "1",
                       2, 458, y,
                       sec_genset_low_freq_warn, 0, 0)
        ' Row 40 holds sec_genset_high_freq_warn.
        y += 1
        createTabControl("pgm2",
                      LangugaeManagment.LangBufferHash("Prm_sec_genset_high_freq_warn"),
                      "Hz",
                      "1",
                      2, 458, y,
                      sec_genset_high_freq_warn, 0, 0)
        ' Row 41 holds sec_genset_high_freq_shut.
        y += 1
        createTabControl("pgm2",
                        LangugaeManagment.LangBufferHash("Prm_sec_genset_high_freq_shut"),
                        "Hz",
                        "1",
                        2, 458, y,
                        sec_genset_high_freq_shut, 0, 0)


        ' Rows 42 to 45 hold the four SC_RPM limits with the rpm key, in the same order as rows 32
        ' to 35.
        y += 1
        createTabControl("pgm2",
                      LangugaeManagment.LangBufferHash("Prm_SC_RPM_LOW_SHUT"),
                      LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_rpm"),
                      "1",
                      2, 458, y,
                      SC_RPM_LOW_SHUT, 0, 0)
        ' Row 43 holds SC_RPM_lOW_WARN.
        y += 1
        createTabControl("pgm2",
                      LangugaeManagment.LangBufferHash("Prm_SC_RPM_lOW_WARN"),
                      LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_rpm"),
                      "1",
                      2, 458, y,
                      SC_RPM_lOW_WARN, 0, 0)
        ' Row 44 holds SC_RPM_HIGH_WARN.
        y += 1
        createTabControl("pgm2",
                      LangugaeManagment.LangBufferHash("Prm_SC_RPM_HIGH_WARN"),
                      LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_rpm"),
                      "1",
                      2, 458, y,
                      SC_RPM_HIGH_WARN, 0, 0)
        ' Row 45 holds SC_RPM_HIGH_SHUT, the last field on tab 2.
        y += 1
        createTabControl("pgm2",
                        LangugaeManagment.LangBufferHash("Prm_SC_RPM_HIGH_SHUT"),
                        LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_rpm"),
                        "1",
                        2, 458, y,
                        SC_RPM_HIGH_SHUT, 0, 0)

        '*****************************************************************************Program 3*******************************************************************************************

        Dim lblTitle As Label
        ' The schedule title is placed by pixel (Top 10, Left 180), not by row, so it does not
        ' move when the rows below change.
        lblTitle = New Label
        ' The title is built by hand rather than through a row helper. AutoSize sizes it to the
        ' text returned for strGenWeeklySchedule, so a longer translation widens it to the right
        ' of Left 180.
        With lblTitle
            .AutoSize = True
            .Visible = True
            .Top = 10
            .Left = 180
            .BringToFront()
            .Text = LangugaeManagment.LangBufferHash("strGenWeeklySchedule")
        End With
        ' The title goes straight into page 3, the same page that the schedule rows reach through
        ' their fifth argument 3.
        Me.TabControl1.TabPages(3).Controls.Add(lblTitle)
        ' y restarts at 0, so the seven schedule passes take rows 0 to 6 beneath the pixel-placed
        ' title.
        y = 0
        ' Builds seven schedule rows, one per pass. The strGenOn field at x 50 takes the low byte
        ' of WORKOUT(i), and the strGenOff field at x 275 takes the high byte. WORKOUT must hold
        ' at least seven entries. Row labels count from 1, so WORKOUT(0) is shown as 1.
        For i = 0 To 6
            ' The label is built as (i + 1), a space, then the strGenOn text, so pass 0 shows 1
            ' before the on caption. Both calls in a pass also receive i itself as their last
            ' argument.
            createTabControlWorkout("work",
                                    (i + 1) & " " & LangugaeManagment.LangBufferHash("strGenOn"),
                                    3, 50, y,
                                    WORKOUT(i).LowByte, i)
            ' This call shares the y and i of the on field and sits 225 pixels further right, so
            ' each pass fills one row with an on and off pair.
            createTabControlWorkout("work",
                                    (i + 1) & " " & LangugaeManagment.LangBufferHash("strGenOff"),
                                    3, 275, y,
                                    WORKOUT(i).HighByte, i)
            ' The single increment per pass comes after both fields, which keeps each pair on one
            ' row. The loop leaves y at 7.
            y += 1
        Next


        '                                GROUPBOX
        '*****************************************************************************Program 4*******************************************************************************************


        Dim ResistorUnit As String = LangugaeManagment.LangBufferHash("Prm_UnitOfMeasurment_ohms")
        ' The sensor tables count rows from 131 instead of 0, and y is never reset between them.
        ' Oil pressure takes rows 131 to 136, coolant temperature 137 to 142, and oil temperature
        ' 143 to 148. Adding a row to one table shifts the row numbers of every table after it.
        y = 131
        ' Each table row is a pair of calls that share one y: the resistance at the left x and the
        ' reading 90 to the right. Only the first row of a table passes the table title and the
        ' column captions; later rows pass empty strings for both.
        createTabControlSensor("OIL_TBL_",
                               LangugaeManagment.LangBufferHash("strOilPress"),
                               LangugaeManagment.LangBufferHash("lblResValue"),
                               "0",
                               ResistorUnit,
                               4, 110, y,
                               OIL_TBL(0).Resistor, "")
        ' This call shares y with the resistance field above, so resistance and pressure sit
        ' together on row 131. The columns differ in their first argument, OIL_TBL_ for resistance
        ' and OIL_TBL_1 for the reading, and lblOilPress is this column's caption.
        createTabControlSensor("OIL_TBL_1",
                               "",
                               LangugaeManagment.LangBufferHash("lblOilPress"),
                               "0",
                               "bar",
                               4, 200, y,
                               OIL_TBL(0).Value / 10, "")
        ' Row 132 begins. OIL_TBL indices 0 to 5 fill rows 131 to 136, so OIL_TBL must hold at
        ' least six entries.
        y += 1
        createTabControlSensor("OIL_TBL_",
                               "",
                               "",
                               "0",
                               ResistorUnit,
                               4, 110, y,
                               OIL_TBL(1).Resistor, "")
        ' From row 132 on, the stored Value is passed with the x0.1 tag and bar. A stored 35 reads
        ' as 3.5 bar.
        createTabControlSensor("OIL_TBL_1",
                               "",
                               "",
                               "x0.1",
                               "bar",
                               4, 200, y,
                               OIL_TBL(1).Value, "")

        ' Row 133 holds OIL_TBL(2).
        y += 1
        createTabControlSensor("OIL_TBL_",
                               "",
                               "",
                               "0",
                               ResistorUnit,
                               4, 110, y,
                               OIL_TBL(2).Resistor, "")
        createTabControlSensor("OIL_TBL_1",
                               "",
                               "",
                               "x0.1",
                               "bar",
                               4, 200, y,
                               OIL_TBL(2).Value, "")

        ' Row 134 holds OIL_TBL(3).
        y += 1
        createTabControlSensor("OIL_TBL_",
                               "",
                               "",
                               "0",
                               ResistorUnit,
                               4, 110, y,
                               OIL_TBL(3).Resistor, "")
        createTabControlSensor("OIL_TBL_1",
                               "",
                               "",
                               "x0.1",
                               "bar",
                               4, 200, y,
                               OIL_TBL(3).Value, "")

        ' Row 135 holds OIL_TBL(4).
        y += 1
        createTabControlSensor("OIL_TBL_",
                               "",
                               "",
                               "0",
                               ResistorUnit,
                               4, 110, y,
                               OIL_TBL(4).Resistor, "")
        createTabControlSensor("OIL_TBL_1",
                               "",
                               "",
                               "x0.1",
                               "bar",
                               4, 200, y,
                               OIL_TBL(4).Value, "")

        ' Row 136 holds OIL_TBL(5), the last oil pressure row.
        y += 1
        createTabControlSensor("OIL_TBL_",
                               "",
                               "",
                               "0",
                               ResistorUnit,
                               4, 110, y,
                               OIL_TBL(5).Resistor, "")
        createTabControlSensor("OIL_TBL_1",
                               "",
                               "",
                               "x0.1",
                               "bar",
                               4, 200, y,
                               OIL_TBL(5).Value, "")


        ' The coolant temperature table uses x 400 and 490, but its rows still follow straight on
        ' from the oil pressure rows, starting at 137.
        y += 1
        '****************************************************************Program 8*********************************************************************

        createTabControlSensor("TEMP_TBL_",
                               LangugaeManagment.LangBufferHash("strCoolantTemp"),
                               LangugaeManagment.LangBufferHash("lblResValue"),
                               "0",
                               ResistorUnit,
                               4, 400, y,
                               TEMP_TBL(0).Resistor, "")
        ' The reading column at x 490 is again 90 pixels right of the resistance column. Its
        ' caption is lblCoolantTemp and its unit the literal °C.
        createTabControlSensor("TEMP_TBL_2",
                               "",
                               LangugaeManagment.LangBufferHash("lblCoolantTemp"),
                               "0",
                               "°C",
                               4, 490, y,
                               TEMP_TBL(0).Value, "")

        ' Row 138 holds TEMP_TBL(1). TEMP_TBL indices 0 to 5 sit on rows 137 to 142, so TEMP_TBL
        ' needs at least six entries.
        y += 1
        createTabControlSensor("TEMP_TBL_",
                               "",
                               "",
                               "0",
                               ResistorUnit,
                               4, 400, y,
                               TEMP_TBL(1).Resistor, "")

        ' The coolant rows pass Value with tag 0 and °C, where the oil pressure rows after the
        ' first carry x0.1.
        createTabControlSensor("TEMP_TBL_2",
                               "",
                               "",
                               "0",
                               "°C",
                               4, 490, y,
                               TEMP_TBL(1).Value, "")


        ' Row 139 holds TEMP_TBL(2).
        y += 1
        createTabControlSensor("TEMP_TBL_",
                               "",
                               "",
                               "0",
                               ResistorUnit,
                               4, 400, y,
                               TEMP_TBL(2).Resistor, "")
        createTabControlSensor("TEMP_TBL_2",
                               "",
                               "",
                               "0",
                               "°C",
                               4, 490, y,
                               TEMP_TBL(2).Value, "")


        ' Row 140 holds TEMP_TBL(3).
        y += 1
        createTabControlSensor("TEMP_TBL_",
                               "",
                               "",
                               "0",
                               ResistorUnit,
                               4, 400, y,
                               TEMP_TBL(3).Resistor, "")
        createTabControlSensor("TEMP_TBL_2",
                               "",
                               "",
                               "0",
                               "°C",
                               4, 490, y,
                               TEMP_TBL(3).Value, "")

        ' Row 141 holds TEMP_TBL(4).
        y += 1
        createTabControlSensor("TEMP_TBL_",
                               "",
                               "",
                               "0",
                               ResistorUnit,
                               4, 400, y,
                               TEMP_TBL(4).Resistor, "")
        createTabControlSensor("TEMP_TBL_2",
                               "",
                               "",
                               "0",
                               "°C",
                               4, 490, y,
                               TEMP_TBL(4).Value, "")

        ' Row 142 holds TEMP_TBL(5), the last coolant row. The next increment moves on to the oil
        ' temperature table.
        y += 1
        createTabControlSensor("TEMP_TBL_",
                               "",
                               "",
                               "0",
                               ResistorUnit,
                               4, 400, y,
                               TEMP_TBL(5).Resistor, "")
        createTabControlSensor("TEMP_TBL_2",
                               "",
                               "",
                               "0",
                               "°C",
                               4, 490, y,
                               TEMP_TBL(5).Value, "")

        ' The oil temperature table goes through createTabControlSensor2 and returns to x 110 and
        ' 200, the same columns as the oil pressure table. Its rows continue at 143.
        y += 1
        '****************************************************************************program 32********************************************************************************************************

        createTabControlSensor2("OIL_TEMP_TBL_",
                                LangugaeManagment.LangBufferHash("strOilTempSender"),
                                LangugaeManagment.LangBufferHash("lblResValue"),
                                "0",
                                ResistorUnit,
                                4, 110, y,
                                OIL_TMP_TBL(0).Resistor, "")
        ' The reading column at x 200 carries the lblOilTempSender caption and the °C unit, and
        ' shares row 143 with the resistance beside it.
        createTabControlSensor2("OIL_TEMP_TBL_2",
                                "",
                                LangugaeManagment.LangBufferHash("lblOilTempSender"),
                                "0",
                                "°C",
                                4, 200, y,
                                OIL_TMP_TBL(0).Value, "")

        ' Row 144 holds OIL_TMP_TBL(1). The array is OIL_TMP_TBL while the first argument reads
        ' OIL_TEMP_TBL_. The array must hold six entries for rows 143 to 148.
        y += 1
        createTabControlSensor2("OIL_TEMP_TBL_",
                                "",
                                "",
                                "0",
                                ResistorUnit,
                                4, 110, y,
                                OIL_TMP_TBL(1).Resistor, "")
        createTabControlSensor2("OIL_TEMP_TBL_2",
                                "",
                                "",
                                "0",
                                "°C",
                                4, 200, y,
                                OIL_TMP_TBL(1).Value, "")


        ' Row 145 holds OIL_TMP_TBL(2).
        y += 1
        createTabControlSensor2("OIL_TEMP_TBL_",
                                "",
                                "",
                                "0",
                                ResistorUnit,
                                4, 110, y,
                                OIL_TMP_TBL(2).Resistor, "")
        createTabControlSensor2("OIL_TEMP_TBL_2",
                                "",
                                "",
                                "0",
                                "°C",
                                4, 200, y,
                                OIL_TMP_TBL(2).Value, "")


        ' Row 146 holds OIL_TMP_TBL(3).
        y += 1
        createTabControlSensor2("OIL_TEMP_TBL_",
                                "",
                                "",
                                "0",
                                ResistorUnit,
                                4, 110, y,
                                OIL_TMP_TBL(3).Resistor, "")
        createTabControlSensor2("OIL_TEMP_TBL_2",
                                "",
                                "",
                                "0",
                                "°C",
                                4, 200, y,
                                OIL_TMP_TBL(3).Value, "")

        ' Row 147 holds OIL_TMP_TBL(4).
        y += 1
        createTabControlSensor2("OIL_TEMP_TBL_",
                                "",
                                "",
                                "0",
                                ResistorUnit,
                                4, 110, y,
                                OIL_TMP_TBL(4).Resistor, "")
        createTabControlSensor2("OIL_TEMP_TBL_2",
                                "",
                                "",
                                "0",
                                "°C",
                                4, 200, y,
                                OIL_TMP_TBL(4).Value, "")

        ' Row 148 holds OIL_TMP_TBL(5), the last field on page 4 placed by the running y.
        y += 1
        createTabControlSensor2("OIL_TEMP_TBL_",
                                "",
                                "",
                                "0",
                                ResistorUnit,
                                4, 110, y,
                                OIL_TMP_TBL(5).Resistor, "")
        createTabControlSensor2("OIL_TEMP_TBL_2",
                                "",
                                "",
                                "0",
                                "°C",
                                4, 200, y,
                                OIL_TMP_TBL(5).Value, "")

        ' These three frames surround the sensor tables. The top left frame (x 30) holds oil
        ' pressure, the top right frame (x 330) holds coolant temperature, and the bottom left
        ' frame (top 180) holds oil temperature. Each is 290 wide, so the left frames span x 30 to
        ' 320 and the right one 330 to 620. WinForms stacks later-added controls behind earlier
        ' ones, so keep these frames after the table fields to leave the fields visible on top.
        grpXXX = New GroupBox
        ' The first frame spans Top 0 to 180, the same height as the frame below it, so the two
        ' left frames stack with no gap at Top 180.
        With grpXXX

            .Top = 0
            .Left = 30
            .Width = 290
            .Height = 180
            .SendToBack()
        End With
        ' No Text is set on any frame. The table titles are passed to the first row of each table
        ' instead.
        Me.TabControl1.TabPages(4).Controls.Add(grpXXX)

        ' The second frame keeps Top 0 and moves to Left 330, which leaves a 10 pixel gap after
        ' the first frame's right edge at 320.
        grpXXX = New GroupBox
        With grpXXX
            .Top = 0
            .Left = 330
            .Width = 290
            .Height = 180
            .SendToBack()
        End With
        Me.TabControl1.TabPages(4).Controls.Add(grpXXX)

        grpXXX = New GroupBox
        With grpXXX

            ' Top 180 equals the first frame's height, so this frame's top edge meets that frame's
            ' bottom edge.
            .Top = 180
            .Left = 30
            .Width = 290
            .Height = 180
            .SendToBack()
        End With
        ' No frame is placed at Left 330 and Top 180, so the lower right area of page 4 has no
        ' frame.
        Me.TabControl1.TabPages(4).Controls.Add(grpXXX)


        '*************************************************tabpage6********************************************
        Dim INDEFDesc As String()
        ' Splitting on commas gives one array entry per caption, in the order the captions appear
        ' in the strParamIndef text.
        arrstrINDEF = Split(LangugaeManagment.LangBufferHash("strParamIndef"), ",")
        ' INDEFDesc is indexed by the stored INDEF_547 values further down. The order of its
        ' comma-separated parts therefore decides which text each stored value shows.
        INDEFDesc = Split(LangugaeManagment.LangBufferHash("strParamIndefDesc547"), ",")

        ' Holds one x position per input caption. The parts of strParamIndef are matched to this
        ' array by position, so that string must have at most seven comma-separated parts, or
        ' xLoc(i) throws IndexOutOfRangeException. A comma inside a caption splits it into two
        ' columns.
        xLoc = New Integer() {110, 240, 340, 460, 540, 600, 675}
        ' lblRelayCnf is reused for every caption. Each pass makes a new Label and adds it to the
        ' page before the next pass replaces the reference.
        Dim lblRelayCnf As Label
        ' A Split result always starts at index 0, so the first caption is paired with the first
        ' xLoc entry.
        For i = LBound(arrstrINDEF) To UBound(arrstrINDEF)
            ' A fresh Label each pass gives every caption its own control. Setting Text on one
            ' shared Label would leave only the last caption showing.
            lblRelayCnf = New Label
            With lblRelayCnf
                .AutoSize = True
                .Visible = True
                ' Top 15 is a pixel value, so the captions stay put however y changes. The input
                ' rows start at row 1 beneath them.
                .Top = 15
                .BringToFront()
                .Text = arrstrINDEF(i)
                ' Left comes from xLoc at the same index. With seven parts, the captions land at
                ' 110, 240, 340, 460, 540, 600 and 675.
                .Left = xLoc(i)
            End With
            ' The input captions go on page 5, the same page as the relay fields below.
            Me.TabControl1.TabPages(5).Controls.Add(lblRelayCnf)

        Next i
        ' y starts at 1 rather than 0 for the input rows.
        y = 1
        ' The stored INDEF_547(k) is used directly as an index into INDEFDesc. Each stored value
        ' must lie between 0 and one less than the number of comma-separated parts in
        ' strParamIndefDesc547, or building the page throws IndexOutOfRangeException. Rows 1 to 8
        ' hold inputs 0 to 7, and the captions sit above them at Top 15.
        createTabControlInDef("INDEF",
                              LangugaeManagment.LangBufferHash("Prm_input_description_array_547_0"),
                              5, 70, y,
                              INDEF_547(0),
                              INDEFDesc(INDEF_547(0)),
                              INDEF(0))
        ' Each input row uses its index k three times: as the label key suffix, in INDEF_547(k)
        ' and in INDEF(k). The row for input 1 uses key _1, INDEF_547(1) and INDEF(1).
        y += 1
        createTabControlInDef("INDEF",
                              LangugaeManagment.LangBufferHash("Prm_input_description_array_547_1"),
                              5, 70, y,
                              INDEF_547(1),
                              INDEFDesc(INDEF_547(1)),
                              INDEF(1))
        ' Row 3 holds input 2. If INDEF_547(2) holds 4, this row shows the fifth part of
        ' strParamIndefDesc547.
        y += 1
        createTabControlInDef("INDEF",
                              LangugaeManagment.LangBufferHash("Prm_input_description_array_547_2"),
                              5, 70, y,
                              INDEF_547(2),
                              INDEFDesc(INDEF_547(2)),
                              INDEF(2))
        ' Row 4 holds input 3.
        y += 1
        createTabControlInDef("INDEF",
                              LangugaeManagment.LangBufferHash("Prm_input_description_array_547_3"),
                              5, 70, y,
                              INDEF_547(3),
                              INDEFDesc(INDEF_547(3)),
                              INDEF(3))
        ' Row 5 holds input 4.
        y += 1
        createTabControlInDef("INDEF",
                              LangugaeManagment.LangBufferHash("Prm_input_description_array_547_4"),
                              5, 70, y,
                              INDEF_547(4),
                              INDEFDesc(INDEF_547(4)),
                              INDEF(4))
        ' Row 6 holds input 5.
        y += 1
        createTabControlInDef("INDEF",
                              LangugaeManagment.LangBufferHash("Prm_input_description_array_547_5"),
                              5, 70, y,
                              INDEF_547(5),
                              INDEFDesc(INDEF_547(5)),
                              INDEF(5))
        ' Row 7 holds input 6.
        y += 1
        createTabControlInDef("INDEF",
                              LangugaeManagment.LangBufferHash("Prm_input_description_array_547_6"),
                              5, 70, y,
                              INDEF_547(6),
                              INDEFDesc(INDEF_547(6)),
                              INDEF(6))
        ' Row 8 holds input 7. INDEF_547 and INDEF must each hold at least eight entries, indices
        ' 0 to 7.
        y += 1
        createTabControlInDef("INDEF",
                              LangugaeManagment.LangBufferHash("Prm_input_description_array_547_7"),
                              5, 70, y,
                              INDEF_547(7),
                              INDEFDesc(INDEF_547(7)),
                              INDEF(7))

        ' This leaves y at 9 after the last input row.
        y += 1

        ' The relay column captions sit at a fixed Top of 250, independent of y.
        arrstrRELDEF = Split(LangugaeManagment.LangBufferHash("strParamRelayDef"), ",") 'Relay config COLUMN VALUES

        ' Holds three caption positions for the three relay columns. strParamRelayDef must split
        ' into at most three parts, because a fourth makes xLoc(i) throw IndexOutOfRangeException.
        xLoc = New Integer() {110, 360, 610}
        ' lblRelColName is reused the same way as lblRelayCnf, with one new Label per relay
        ' caption.
        Dim lblRelColName As Label
        ' The loop bounds come from the Split result, so a caption string with fewer parts places
        ' fewer labels, and the later xLoc positions go unused.
        For i = LBound(arrstrRELDEF) To UBound(arrstrRELDEF)
            lblRelColName = New Label
            With lblRelColName
                .AutoSize = True
                .Visible = True
                ' Top 250 is a pixel position, while the relay rows are passed as row counts
                ' through y. The captions and the rows are therefore placed in different units.
                .Top = 250
                .BringToFront()
                .Text = arrstrRELDEF(i)
                ' With three parts, the relay captions land at 110, 360 and 610. Each sits 30 to
                ' 40 pixels right of the x passed for its column's fields: 70, 325 and 580.
                .Left = xLoc(i)
            End With
            ' The relay captions go on page 5, together with the input captions and fields.
            Me.TabControl1.TabPages(5).Controls.Add(lblRelColName)

        Next i
        ' The inputs took rows 1 to 8, and the step above left y at 9, so this puts the first
        ' relay row at 12. The relay captions below use a fixed Top of 250 rather than y, so
        ' shifting these rows does not move the captions with them.
        y += 3
        ' RELDEFn carries RELAY_CNF(n-1). The key numbering starts at 1 while the array starts at
        ' 0.
        createTabControlRelDef("RELDEF1",
                               LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_0"),
                               5, 70, y,
                               RELAY_CNF(0))

        ' RELDEF2 on row 13 is the second and last field of the left relay column at x 70.
        y += 1

        createTabControlRelDef("RELDEF2",
                               LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_1"),
                               5, 70, y,
                               RELAY_CNF(1))

        ' Steps back one row so RELDEF3 lands on row 12 beside RELDEF1 and opens the middle
        ' column. The first column holds only RELDEF1 and RELDEF2 (rows 12 and 13). The middle
        ' column then runs RELDEF3 to RELDEF10 on rows 12 to 19.
        y -= 1

        ' RELDEF3 opens the middle column at x 325, which is 255 pixels right of the left column.
        createTabControlRelDef("RELDEF3",
                               LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_2"),
                               5, 325, y,
                               RELAY_CNF(2))

        ' Row 13 holds RELDEF4, which carries RELAY_CNF(3).
        y += 1
        createTabControlRelDef("RELDEF4",
                               LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_3"),
                               5, 325, y,
                               RELAY_CNF(3))
        ' Row 14 holds RELDEF5.
        y += 1
        createTabControlRelDef("RELDEF5",
                               LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_4"),
                               5, 325, y,
                               RELAY_CNF(4))

        ' Row 15 holds RELDEF6.
        y += 1
        createTabControlRelDef("RELDEF6",
                               LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_5"),
                               5, 325, y,
                               RELAY_CNF(5))

        ' Row 16 holds RELDEF7.
        y += 1
        createTabControlRelDef("RELDEF7",
                               LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_6"),
                               5, 325, y,
                               RELAY_CNF(6))
        ' Row 17 holds RELDEF8.
        y += 1
        createTabControlRelDef("RELDEF8",
                               LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_7"),
                               5, 325, y,
                               RELAY_CNF(7))

        ' Row 18 holds RELDEF9.
        y += 1
        createTabControlRelDef("RELDEF9",
                               LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_8"),
                               5, 325, y,
                               RELAY_CNF(8))
        ' RELDEF10 on row 19 closes the middle column and leaves y at 19 before the step back.
        y += 1
        createTabControlRelDef("RELDEF10",
                               LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_9"),
                               5, 325, y,
                               RELAY_CNF(9))

        ' Steps back seven rows so the third relay column starts on row 12, level with RELDEF1 and
        ' RELDEF3. From here RELDEF11 to RELDEF18 take rows 12 to 19 at x 580. Adding or removing
        ' a relay in the middle column changes how far back this line has to step.
        y -= 7
        ' RELDEF11 at x 580 on row 12 starts the right column. It carries RELAY_CNF(10).
        createTabControlRelDef("RELDEF11",
                               LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_10"),
                               5, 580, y,
                               RELAY_CNF(10))

        ' Row 13 holds RELDEF12.
        y += 1
        createTabControlRelDef("RELDEF12",
                               LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_11"),
                               5, 580, y,
                               RELAY_CNF(11))

        ' Row 14 holds RELDEF13.
        y += 1
        createTabControlRelDef("RELDEF13",
                               LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_12"),
                               5, 580, y,
                               RELAY_CNF(12))

        ' Row 15 holds RELDEF14.
        y += 1
        createTabControlRelDef("RELDEF14",
                               LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_13"),
                               5, 580, y,
                               RELAY_CNF(13))

        ' Row 16 holds RELDEF15.
        y += 1
        createTabControlRelDef("RELDEF15",
                               LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_14"),
                               5, 580, y,
                               RELAY_CNF(14))

        ' Row 17 holds RELDEF16.
        y += 1
        createTabControlRelDef("RELDEF16",
                               LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_15"),
                               5, 580, y,
                               RELAY_CNF(15))
        ' Row 18 holds RELDEF17.
        y += 1
        createTabControlRelDef("RELDEF17",
                               LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_16"),
                               5, 580, y,
                               RELAY_CNF(16))
        ' Row 19 holds RELDEF18, the last relay. RELAY_CNF must hold at least eighteen entries,
        ' indices 0 to 17.
        y += 1
        createTabControlRelDef("RELDEF18",
                               LangugaeManagment.LangBufferHash("Prm_RELAY_CNF_17"),
                               5, 580, y,
                               RELAY_CNF(17))

        ' ********************************************************Program 35*************************************************************
        createTabControl("pgm",
                        programsOnlyPC(0),
                        "",
                        programTypesOnlyPC(0),
                        6, 200, 1,
                        HOURS_RUN, 0, 0)
        ' On the PC-only tab, rows are passed as the literals 1 to 8 instead of through y, and row
        ' 0 is left empty. The label and the type come from programsOnlyPC and programTypesOnlyPC
        ' at the same index, so both must hold at least eight entries. The type sits where the
        ' other tabs pass their scale tag. The last two arguments are non-zero only on this tab:
        ' 21 and 16 for each phone number.
        createTabControl("pgm",
                        programsOnlyPC(1),
                        "",
                        programTypesOnlyPC(1),
                        6, 200, 2,
                        TELNO1, 21, 16)

        ' Row 3 holds TELNO2, read from programsOnlyPC(2) and programTypesOnlyPC(2), so each index
        ' is one less than its row. Every call on this tab passes pgm as the first argument and x
        ' 200.
        createTabControl("pgm",
                        programsOnlyPC(2),
                        "",
                        programTypesOnlyPC(2),
                        6, 200, 3,
                        TELNO2, 21, 16)
        ' Row 4 holds TELNO3, with index 3 in both arrays.
        createTabControl("pgm",
                        programsOnlyPC(3),
                        "",
                        programTypesOnlyPC(3),
                        6, 200, 4,
                        TELNO3, 21, 16)
        ' Row 5 holds TELNO4.
        createTabControl("pgm",
                        programsOnlyPC(4),
                        "",
                        programTypesOnlyPC(4),
                        6, 200, 5,
                        TELNO4, 21, 16)
        ' Row 6 holds TELNO5.
        createTabControl("pgm",
                        programsOnlyPC(5),
                        "",
                        programTypesOnlyPC(5),
                        6, 200, 6,
                        TELNO5, 21, 16)
        ' Row 7 holds TELNO6, the last of the six phone numbers on rows 2 to 7.
        createTabControl("pgm",
                        programsOnlyPC(6),
                        "",
                        programTypesOnlyPC(6),
                        6, 200, 7,
                        TELNO6, 21, 16)
        ' SIID passes 21 and 21 where the phone numbers pass 21 and 16.
        createTabControl("pgm",
                        programsOnlyPC(7),
                        "",
                        programTypesOnlyPC(7),
                        6, 200, 8,
                        SIID, 21, 21)


    End Sub

End Class
