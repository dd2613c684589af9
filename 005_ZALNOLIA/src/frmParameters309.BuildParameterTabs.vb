Partial Class frmParameters309
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds every parameter page for the model in OSChooseDevice. It clears the pages, calls
    ''' getParameters, then adds one control per setting sheet by sheet. Which entries appear, their
    ''' scale strings and the page each group lands on all depend on the model.
    ''' </summary>
    Private Sub initComponents()

        ' Clearing first keeps a repeated call from stacking a second set of controls on each
        ' page.
        clearTabPage(TabControl1.TabPages.Item(0))
        clearTabPage(TabControl1.TabPages.Item(1))
        clearTabPage(TabControl1.TabPages.Item(2))
        clearTabPage(TabControl1.TabPages.Item(3))
        clearTabPage(TabControl1.TabPages.Item(4))
        clearTabPage(TabControl1.TabPages.Item(5))
        ' The 209 layout fills tabs 0 to 5 only. Every other model also puts the phone numbers on
        ' tab 6, so that page is cleared only for them.
        If OSChooseDevice <> "209" Then
            clearTabPage(TabControl1.TabPages.Item(6))
        End If
        ' The field values handed to the create calls below are read after this call. It must stay
        ' after the clears and before the first control is built.
        getParameters()

        ' pos numbers the rows of the three parameter sheets and restarts at 0 for each. i numbers
        ' the rows of the weekly schedule, sensor tables, inputs and relays, and is set explicitly
        ' before each of those blocks. count drives the fixed-length loops.
        Dim count, i, pos As Integer
        ' tab holds the header texts of the input-definition grid. Each model branch below ReDims
        ' it to eight slots, 0 to 7, before filling it, so the header loop there always sees
        ' exactly eight entries.
        Dim tab() As String

        'General parameters first sheet
        pos = 0
        ' pos is the row within the current sheet. Each entry advances it by one, and it restarts
        ' at 0 for every sheet. Rows are counted rather than fixed, so adding or removing an entry
        ' inside a model check shifts every later entry of that sheet.
        createTabControl("pgm0", LangugaeManagment.LangBufferHash.Item("Prm_lcd_contrast"), "", "1", 0, 200, pos, lcd_contrast, 0, 0)
        ' Every entry on this sheet advances pos before it is built, except in the fuel-pump block
        ' further down. Each skipped model check therefore removes exactly one row from everything
        ' below it.
        pos = pos + 1
        createTabControl("pgm0", LangugaeManagment.LangBufferHash.Item("Prm_secondaryLang"), "", "1", 0, 200, pos, secondaryLang, 0, 0)
        ' The 379 has no line-to-line voltage option, so every later first-sheet row moves up by
        ' one for it.
        If OSChooseDevice <> "379" Then

            pos = pos + 1
            ' Throughout this method, each getNthBit call whose third argument is 0 feeds
            ' createTabControlNumeric. Only the two calls with a nonzero third argument, the
            ' genset display (7) and the exercise period (1), go to createTabControl. A new flag
            ' entry that keeps this pairing matches its neighbours.
            createTabControlNumeric("pgm0", LangugaeManagment.LangBufferHash.Item("Prm_Line2lineVoltages"), "", "1", 0, 200, pos, getNthBit(OPMODE_1, 4, 0), 0, 0)
        End If

        pos = pos + 1
        ' Across the method, OPMODE_4 is read at bits 0 to 5 with third argument 0 and at bit 6
        ' here with 7. A new OPMODE_4 entry has no unused bit below 6 to take without colliding
        ' with an existing entry.
        createTabControl("pgm0", LangugaeManagment.LangBufferHash.Item("Prm_GensetdefaultDisp"), "", "1", 0, 200, pos, getNthBit(OPMODE_4, 6, 7), 0, 0)

        pos = pos + 1
        ' Time units come from LangBufferHash and so follow the loaded language. Electrical and
        ' physical units such as V, Hz, A, KW, bar and °C are literal strings and are shown as
        ' written whatever the language.
        createTabControl("pgm0", LangugaeManagment.LangBufferHash.Item("Prm_HOLDOFF"), LangugaeManagment.LangBufferHash.Item("Prm_UnitOfMeasurment_sec"), "1", 0, 200, pos, HOLDOFF, 0, 0)

        pos = pos + 1
        createTabControl("pgm0", LangugaeManagment.LangBufferHash.Item("Prm_HORN_TIM"), LangugaeManagment.LangBufferHash.Item("Prm_UnitOfMeasurment_sec"), "1", 0, 200, pos, HORN_TIM, 0, 0)

        pos = pos + 1
        ' OPMODE_1 is read at bits 4, 7, 2 and 5 on this sheet and at bit 0 for the engine heating
        ' method on sheet 3. A further OPMODE_1 flag needs a bit outside that set, or two entries
        ' would show the same bit.
        createTabControlNumeric("pgm0", LangugaeManagment.LangBufferHash.Item("Prm_IntermittentAlmRly"), "", "1", 0, 200, pos, getNthBit(OPMODE_1, 7, 0), 0, 0)

        pos = pos + 1
        createTabControlNumeric("pgm0", LangugaeManagment.LangBufferHash.Item("Prm_ChargeAltShutdown"), "", "1", 0, 200, pos, getNthBit(OPMODE_1, 2, 0), 0, 0)

        pos = pos + 1
        createTabControlNumeric("pgm0", LangugaeManagment.LangBufferHash.Item("Prm_EmergencyBackupMode"), "", "1", 0, 200, pos, getNthBit(OPMODE_1, 5, 0), 0, 0)

        ' The 209 gets no exercise settings, consistent with its missing weekly schedule further
        ' down.
        If OSChooseDevice <> "209" Then
            pos = pos + 1
            ' For most models the exercise start day takes row 9. The 209 skips this whole block,
            ' so its delayed simulate-mains flag lands on row 9 instead and every later 209 row
            ' sits four lower than for the 309.
            createTabControl("pgm0", LangugaeManagment.LangBufferHash.Item("Prm_ExerStartDay"), "", "1", 0, 200, pos, ExerStartDay, 0, 0)

            ' pos is advanced once, outside the inner If, so exactly one ExerDuration control is
            ' built and both variants occupy the same row: 10 for the 309, 9 for the 379.
            pos = pos + 1
            If OSChooseDevice <> "379" Then
                createTabControl("pgm0", LangugaeManagment.LangBufferHash.Item("Prm_ExerDuration"), LangugaeManagment.LangBufferHash.Item(" Prm_UnitOfMeasurment_min"), "x10", 0, 200, pos, ExerDuration, 0, 0)
            Else
                ' The 379 builds this entry with the dynamic-increment control. The value and the
                ' "x10" scale string are the same as for the other models.
                createTabControlNumericDynIncrement("pgm0", LangugaeManagment.LangBufferHash.Item("Prm_ExerDuration"), LangugaeManagment.LangBufferHash.Item(" Prm_UnitOfMeasurment_min"), "x10", 0, 200, pos, ExerDuration, 0, 0)
            End If
            pos = pos + 1
            ' OPMODE_2 is read at bits 1 here, 0 and 6 for the modem entries and 5 for RPM from
            ' frequency. No other OPMODE_2 bit appears in this method.
            createTabControlNumeric("pgm0", LangugaeManagment.LangBufferHash.Item("Prm_ExerciseOffOnLoad"), "", "1", 0, 200, pos, getNthBit(OPMODE_2, 1, 0), 0, 0)

            pos = pos + 1
            ' The exercise period is row 12 for models other than the 209 and 379. For the 379 it
            ' is row 11, one less, because the line-to-line entry was skipped at the top of the
            ' sheet.
            createTabControl("pgm0", LangugaeManagment.LangBufferHash.Item("Prm_ExercisePeriod"), "", "1", 0, 200, pos, getNthBit(OPMODE_3, 0, 1), 0, 0)

        End If
        ' The advance sits before the If rather than inside each branch, so both labels share one
        ' row: 13 for the 309, 12 for the 379 and 9 for the 209.
        pos = pos + 1
        ' Both labels edit bit 0 of OPMODE_4; only the wording differs between the 379 and the
        ' other models.
        If OSChooseDevice = "379" Then

            createTabControlNumeric("pgm0", LangugaeManagment.LangBufferHash.Item("Prm_DelayedDisableStart"), "", "1", 0, 200, pos, getNthBit(OPMODE_4, 0, 0), 0, 0)

        Else
            createTabControlNumeric("pgm0", LangugaeManagment.LangBufferHash.Item("Prm_DelayedSimulateMains"), "", "1", 0, 200, pos, getNthBit(OPMODE_4, 0, 0), 0, 0)
        End If
        ' This advance follows the If, so the modem enable below lands one row after the
        ' delayed-start entry: 14 for the 309, 13 for the 379, 10 for the 209.
        pos = pos + 1

        ' The modem entries carry tab index 0 and keep counting pos. They sit among the
        ' first-sheet rows rather than starting a row count of their own.
        createTabControlNumeric("modem0", LangugaeManagment.LangBufferHash.Item("Prm_ModemEnable"), "", "1", 0, 200, pos, getNthBit(OPMODE_2, 0, 0), 0, 0)

        pos = pos + 1
        createTabControlNumeric("modem0", LangugaeManagment.LangBufferHash.Item("Prm_SMSEnable"), "", "1", 0, 200, pos, getNthBit(OPMODE_2, 6, 0), 0, 0)

        pos = pos + 1
        ' MOD_ADDRESS is passed as a whole field, not a bit, and so goes to createTabControl like
        ' the other multi-valued settings.
        createTabControl("modem0", LangugaeManagment.LangBufferHash.Item("Prm_MOD_ADDRESS"), "", "1", 0, 200, pos, MOD_ADDRESS, 0, 0)

        pos = pos + 1
        ' These two flags read OPMODE_4 bits 4 and 5. The unit strings on sheet 3 remain the
        ' literal "bar" and "°C" whatever these bits hold, because nothing in this method consults
        ' them when building those labels.
        createTabControlNumeric("pgm0", LangugaeManagment.LangBufferHash.Item("Prm_OilPressinPSI"), "", "1", 0, 200, pos, getNthBit(OPMODE_4, 4, 0), 0, 0)

        pos = pos + 1
        createTabControlNumeric("pgm0", LangugaeManagment.LangBufferHash.Item("Prm_TemperatureinF"), "", "1", 0, 200, pos, getNthBit(OPMODE_4, 5, 0), 0, 0)

        pos = pos + 1
        createTabControl("pgm0", LangugaeManagment.LangBufferHash.Item("Prm_MAX_RUNTIM"), LangugaeManagment.LangBufferHash.Item("Prm_UnitOfMeasurment_hour"), "1", 0, 200, pos, MAX_RUNTIM, 0, 0)

        ' Clock adjustment is not offered on the 209.
        If OSChooseDevice <> "209" Then
            pos = pos + 1
            ' The 309 puts the clock adjustment on row 20. The 209 skips it, so its VOLT_HYST
            ' takes row 16.
            createTabControl("pgm0", LangugaeManagment.LangBufferHash.Item("Prm_CLK_ADJ"), "", "1", 0, 200, pos, CLK_ADJ, 0, 0)

        End If
        If OSChooseDevice <> "379" Then
            pos = pos + 1
            ' VOLT_HYST here and LINE_TIM on sheet 2 are the only entries built with
            ' createTabControlNumUpDown. Both sit in blocks the 379 skips.
            createTabControlNumUpDown("pgm0", LangugaeManagment.LangBufferHash.Item("Prm_VOLT_HYST"), "V", "1", 0, 200, pos, VOLT_HYST, 0, 0)

        End If
        If OSChooseDevice <> "209" And OSChooseDevice <> "379" Then
            pos = pos + 1
            ' Both comparisons must hold, so only models other than the 209 and 379 get this flag,
            ' on row 22. It reads OPMODE_2 bit 5.
            createTabControlNumeric("pgm0", LangugaeManagment.LangBufferHash.Item("Prm_RPMfromfrequency"), "", "1", 0, 200, pos, getNthBit(OPMODE_2, 5, 0), 0, 0)

        End If

        pos = pos + 1
        ' The crank teeth count is row 23 for the 309 family, 20 for the 379 and 17 for the 209.
        ' It is the last first-sheet entry common to every model before the SMS branch.
        createTabControl("pgm0", LangugaeManagment.LangBufferHash.Item("Prm_crank_teeth_count"), "", "1", 0, 200, pos, crank_teeth_count, 0, 0)

        ' pos is advanced before the branch, and each branch advances it again after its entry. A
        ' model string in neither condition builds nothing here but keeps the first advance, so
        ' its next entry takes the row the SMS entry would have had, one row earlier than for the
        ' listed models.
        pos = pos + 1
        ' Both branches edit bit 1 of OPMODE_4 under a model-specific label.
        If (OSChooseDevice = "309" Or OSChooseDevice = "309-CAN" Or OSChooseDevice = "307-MPU" Or OSChooseDevice = "307-CAN" _
             Or OSChooseDevice = "309-MPU" Or OSChooseDevice = "209") Then
            ' Row 24 for the 309 family and row 18 for the 209. The advance that follows leaves
            ' pos pointing at the first free row for the fuel-pump block.
            createTabControlNumeric("pgm0", LangugaeManagment.LangBufferHash.Item("Prm_SMSonMainsChange"), "", "1", 0, 200, pos, getNthBit(OPMODE_4, 1, 0), 0, 0)

            pos = pos + 1
        ElseIf OSChooseDevice = "379" Then
            ' For the 379 this is row 21, so its fuel-pump block begins on row 22.
            createTabControlNumeric("pgm0", LangugaeManagment.LangBufferHash.Item("Prm_SMSLoadStatusChange"), "", "1", 0, 200, pos, getNthBit(OPMODE_4, 1, 0), 0, 0)

            pos = pos + 1
        End If

        ' In this block pos is advanced after each entry instead of before it. Moving an entry
        ' across the block boundary therefore changes which row it and its neighbours take.
        If OSChooseDevice = "209" Then

            ' For the 209 the fuel pump limits take rows 19 and 20 in the first column, and its
            ' three sender-fault entries follow on rows 21 to 23.
            createTabControl("pgm0", LangugaeManagment.LangBufferHash.Item("Prm_fuel_pump_low_lim"), "%", "1", 0, 200, pos, fuel_pump_low_lim, 0, 0)

            pos = pos + 1
            createTabControl("pgm0", LangugaeManagment.LangBufferHash.Item("Prm_fuel_pump_high_lim"), "%", "1", 0, 200, pos, fuel_pump_high_lim, 0, 0)

            pos = pos + 1

            createTabControl("pgm0", LangugaeManagment.LangBufferHash.Item("Prm_OilPressSndFault"), "", "1", 0, 200, pos, OilPressSndFault, 0, 0)

            pos = pos + 1
            createTabControl("pgm0", LangugaeManagment.LangBufferHash.Item("Prm_TempSndFault"), "", "1", 0, 200, pos, TempSndFault, 0, 0)

            pos = pos + 1
            createTabControl("pgm0", LangugaeManagment.LangBufferHash.Item("Prm_FuelLevSndFault"), "", "1", 0, 200, pos, FuelLevSndFault, 0, 0)

            pos = pos + 1
            ' The 209 reads bit 5 of FUEL_TIM_OR_OPMODE_5 on row 24. Unlike the other two branches
            ' it has no OilTempSndFault entry, matching the missing oil temperature limits on
            ' sheet 3.
            createTabControlNumeric("pgm0", LangugaeManagment.LangBufferHash.Item("Prm_SecondaryVoltFreq"), "", "1", 0, 200, pos, getNthBit(FUEL_TIM_OR_OPMODE_5, 5, 0), 0, 0)

            pos = pos + 1

            ' single_phase_enable is passed as a whole field, not through getNthBit, but is still
            ' built with createTabControlNumeric. For the 209 it is row 25 and its first entry at
            ' left 475 on this sheet.
            createTabControlNumeric("pgm0", LangugaeManagment.LangBufferHash.Item("Prm_single_phase_enable"), "", "1", 0, 475, pos, single_phase_enable, 0, 0)

        ElseIf OSChooseDevice = "379" Then

            ' For the 379, fuel pump low and high take rows 22 and 23, and the oil pressure sender
            ' fault takes row 24, all in the first column.
            createTabControl("pgm0", LangugaeManagment.LangBufferHash.Item("Prm_fuel_pump_low_lim"), "%", "1", 0, 200, pos, fuel_pump_low_lim, 0, 0)

            pos = pos + 1
            createTabControl("pgm0", LangugaeManagment.LangBufferHash.Item("Prm_fuel_pump_high_lim"), "%", "1", 0, 200, pos, fuel_pump_high_lim, 0, 0)

            pos = pos + 1
            createTabControl("pgm0", LangugaeManagment.LangBufferHash.Item("Prm_OilPressSndFault"), "", "1", 0, 200, pos, OilPressSndFault, 0, 0)

            pos = pos + 1
            ' Here the 379 moves to the second column at left 475, while pos keeps counting. The
            ' 209 switches only at single_phase_enable, and the other models already at
            ' fuel_pump_low_lim.
            createTabControl("pgm0", LangugaeManagment.LangBufferHash.Item("Prm_TempSndFault"), "", "1", 0, 475, pos, TempSndFault, 0, 0)

            ' TempSndFault above took row 25 for the 379, so its second column starts on the same
            ' row number as for the 209 and the 309 family.
            pos = pos + 1
            createTabControl("pgm0", LangugaeManagment.LangBufferHash.Item("Prm_FuelLevSndFault"), "", "1", 0, 475, pos, FuelLevSndFault, 0, 0)

            pos = pos + 1
            createTabControl("pgm0", LangugaeManagment.LangBufferHash.Item("Prm_OilTempSndFault"), "", "1", 0, 475, pos, OilTempSndFault, 0, 0)

            ' After this the 379 builds nothing more on this sheet, since both checks below
            ' exclude it. The extra advance here therefore has no effect on its layout.
            pos = pos + 1

        Else
            ' For the 309 family the fuel pump low limit is row 25. For the 209, the 379 and every
            ' model in the SMS list, the first left-475 entry of this sheet lands on row 25.
            ' Sheets 2 and 3 also open their second column on row 25 for these models. Adding or
            ' removing a first-column entry in any branch moves that boundary for the affected
            ' models only.
            createTabControl("pgm0", LangugaeManagment.LangBufferHash.Item("Prm_fuel_pump_low_lim"), "%", "1", 0, 475, pos, fuel_pump_low_lim, 0, 0)

            pos = pos + 1
            createTabControl("pgm0", LangugaeManagment.LangBufferHash.Item("Prm_fuel_pump_high_lim"), "%", "1", 0, 475, pos, fuel_pump_high_lim, 0, 0)

            pos = pos + 1

            createTabControl("pgm0", LangugaeManagment.LangBufferHash.Item("Prm_OilPressSndFault"), "", "1", 0, 475, pos, OilPressSndFault, 0, 0)

            pos = pos + 1
            createTabControl("pgm0", LangugaeManagment.LangBufferHash.Item("Prm_TempSndFault"), "", "1", 0, 475, pos, TempSndFault, 0, 0)

            pos = pos + 1
            createTabControl("pgm0", LangugaeManagment.LangBufferHash.Item("Prm_FuelLevSndFault"), "", "1", 0, 475, pos, FuelLevSndFault, 0, 0)

            pos = pos + 1
            createTabControl("pgm0", LangugaeManagment.LangBufferHash.Item("Prm_OilTempSndFault"), "", "1", 0, 475, pos, OilTempSndFault, 0, 0)

            pos = pos + 1

            ' This reads the same bit 5 of FUEL_TIM_OR_OPMODE_5 as the 209 branch, here at left
            ' 475 on row 31 for the 309 family.
            createTabControlNumeric("pgm0", LangugaeManagment.LangBufferHash.Item("Prm_SecondaryVoltFreq"), "", "1", 0, 475, pos, getNthBit(FUEL_TIM_OR_OPMODE_5, 5, 0), 0, 0)

            pos = pos + 1
            ' Row 32 for the 309 family. Neither this branch nor the 209 branch advances pos after
            ' its last entry, because the code below advances before building.
            createTabControlNumeric("pgm0", LangugaeManagment.LangBufferHash.Item("Prm_single_phase_enable"), "", "1", 0, 475, pos, single_phase_enable, 0, 0)

        End If
        ' From here pos is advanced before each entry again. Engine-control-only is offered to
        ' every model except the 209 and the 379.
        If OSChooseDevice <> "209" And OSChooseDevice <> "379" Then

            pos = pos + 1

            ' Engine-control-only reads bit 4 of FUEL_TIM_OR_OPMODE_5 and takes row 33 for the 309
            ' family. Across the method that word is read at bits 0, 1, 4 and 5.
            createTabControlNumeric("pgm0", LangugaeManagment.LangBufferHash.Item("Prm_EngineControlonly"), "", "1", 0, 475, pos, getNthBit(FUEL_TIM_OR_OPMODE_5, 4, 0), 0, 0)

        End If
        If OSChooseDevice <> "379" Then
            pos = pos + 1

            ' The CT location reads OPMODE_3 bit 6. It is row 34 for the 309 family and row 26 for
            ' the 209, whose layout skipped the engine-control entry.
            createTabControlNumeric("pgm0", LangugaeManagment.LangBufferHash.Item("Prm_CTLocation"), "", "1", 0, 475, pos, getNthBit(OPMODE_3, 6, 0).ToString(), 0, 0)

        End If

        'Sheet 2
        pos = 0
        ' The 379 reuses RATIO for a current-shunt rating and shows OVERCURR with scale "x0.1"
        ' instead of "1". The same fields therefore carry different units per model.
        If OSChooseDevice <> "379" Then
            ' Sheet 2 uses prefix "pgm1" and tab index 1 throughout. RATIO, OVERCURR and EXC_POWER
            ' are passed through their Value member, while most other settings on this sheet are
            ' passed as they are. Both branches hand over RATIO.Value; only the label key differs.
            createTabControl("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_CurrentTransfRatio"), "A", "1", 1, 200, pos, RATIO.Value, 0, 0)

            pos = pos + 1

            createTabControl("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_OvercurrentLimit"), "A", "1", 1, 200, pos, OVERCURR.Value, 0, 0)

            pos = pos + 1
        Else
            createTabControl("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_CurrentShuntRating"), "A", "1", 1, 200, pos, RATIO.Value, 0, 0)

            pos = pos + 1

            createTabControl("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_OvercurrentLimit"), "A", "x0.1", 1, 200, pos, OVERCURR.Value, 0, 0)

            pos = pos + 1
        End If

        ' Each branch above advances pos exactly twice, so from here the rows agree for every
        ' model: the excess power limit on row 2 and the overload timeout on row 3.
        createTabControl("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_ExcessPowerLimit"), "KW", "1", 1, 200, pos, EXC_POWER.Value, 0, 0)

        pos = pos + 1
        createTabControl("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_OVL_TIMOUT"), LangugaeManagment.LangBufferHash.Item(" Prm_UnitOfMeasurment_sec"), "1", 1, 200, pos, OVL_TIMOUT, 0, 0)

        ' pos is advanced before the If. The 379 skips the whole mains block, so its generator low
        ' warning takes row 4, while other models reach row 9 before that entry.
        pos = pos + 1
        If OSChooseDevice <> "379" Then

            ' For models other than the 379, mains low and high use scale "x2" on rows 4 and 5,
            ' and the mains frequency limits follow on rows 6 and 7 with scale "1".
            createTabControl("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_MAINS_LOW"), "V", "x2", 1, 200, pos, MAINS_LOW, 0, 0)

            pos = pos + 1
            createTabControl("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_MAINS_HIGH"), "V", "x2", 1, 200, pos, MAINS_HIGH, 0, 0)

            pos = pos + 1

            createTabControl("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_Mains_Freq_Low"), "Hz", "1", 1, 200, pos, Mains_Freq_Low, 0, 0)

            pos = pos + 1
            createTabControl("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_Mains_Freq_High"), "Hz", "1", 1, 200, pos, Mains_Freq_High, 0, 0)

            pos = pos + 1
            ' GEN_LOW is built only inside this non-379 block on row 8. The 379 gets the generator
            ' warnings, GEN_HIGH and the battery limits, but no GEN_LOW entry on this sheet.
            createTabControl("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_GEN_LOW"), "V", "x2", 1, 200, pos, GEN_LOW, 0, 0)

            pos = pos + 1

        End If
        If OSChooseDevice <> "379" Then
            ' This check repeats the one above, so for non-379 models the generator warnings
            ' follow straight on: the low warning on row 9 through BAT_STOP on row 14.
            createTabControl("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_GEN_LOW_Warning"), "V", "x2", 1, 200, pos, GEN_LOW_Warning, 0, 0)

            pos = pos + 1
            createTabControl("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_GEN_HIGH_Warning"), "V", "x2", 1, 200, pos, GEN_HIGH_Warning, 0, 0)

            pos = pos + 1
            createTabControl("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_GEN_HIGH"), "V", "x2", 1, 200, pos, GEN_HIGH, 0, 0)

            pos = pos + 1
            ' Battery limits use scale "x0.2" here, while the generator limits just above use
            ' "x2". The scale string is set per entry, not per unit.
            createTabControl("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_BAT_LOW"), "V", "x0.2", 1, 200, pos, BAT_LOW, 0, 0)

            pos = pos + 1
            createTabControl("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_BAT_WARN"), "V", "x0.2", 1, 200, pos, BAT_WARN, 0, 0)

            pos = pos + 1
            createTabControl("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_BAT_STOP"), "V", "x0.2", 1, 200, pos, BAT_STOP, 0, 0)

            pos = pos + 1
        Else
            ' For the 379, the generator and battery voltage limits all use scale "x0.5". Other
            ' models use "x2" for generator voltages and "x0.2" for battery voltages. Each scale
            ' string must stay with its model branch.
            createTabControlNumericDynIncrement("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_GEN_LOW_Warning"), "V", "x0.5", 1, 200, pos, GEN_LOW_Warning, 0, 0)

            ' For the 379 these six limits take rows 4 to 9. Every
            ' createTabControlNumericDynIncrement call in this method sits in a 379-only branch,
            ' so no other model ever gets that control type.
            pos = pos + 1
            createTabControlNumericDynIncrement("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_GEN_HIGH_Warning"), "V", "x0.5", 1, 200, pos, GEN_HIGH_Warning, 0, 0)

            pos = pos + 1
            createTabControlNumericDynIncrement("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_GEN_HIGH"), "V", "x0.5", 1, 200, pos, GEN_HIGH, 0, 0)

            pos = pos + 1
            createTabControlNumericDynIncrement("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_BAT_LOW"), "V", "x0.5", 1, 200, pos, BAT_LOW, 0, 0)

            pos = pos + 1
            createTabControlNumericDynIncrement("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_BAT_WARN"), "V", "x0.5", 1, 200, pos, BAT_WARN, 0, 0)

            pos = pos + 1
            createTabControlNumericDynIncrement("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_BAT_STOP"), "V", "x0.5", 1, 200, pos, BAT_STOP, 0, 0)

            pos = pos + 1
        End If
        ' Mains return time is left out for the 379, which also has no mains limits on this sheet.
        If OSChooseDevice <> "379" Then

            ' The mains return time is row 15 for non-379 models and carries scale "x0.5" with a
            ' unit from LangBufferHash.
            createTabControlNumUpDown("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_LINE_TIM"), LangugaeManagment.LangBufferHash.Item("Prm_UnitOfMeasurment_min"), "x0.5", 1, 200, pos, LINE_TIM, 0, 0)

            pos = pos + 1
        End If
        ' The generator contactor time is built for every model: row 16 for non-379 models and row
        ' 10 for the 379, whose sheet is six rows shorter by this point.
        createTabControl("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_GC_TIM"), LangugaeManagment.LangBufferHash.Item("Prm_UnitOfMeasurment_sec"), "1", 1, 200, pos, GC_TIM, 0, 0)

        pos = pos + 1

        If OSChooseDevice <> "379" Then
            ' For non-379 models the mains contactor time takes row 17. The phase-order and
            ' load-management entries that follow run down the first column to row 24.
            createTabControl("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_MC_TIM"), LangugaeManagment.LangBufferHash.Item("Prm_UnitOfMeasurment_sec"), "1", 1, 200, pos, MC_TIM, 0, 0)

            pos = pos + 1
            ' OPMODE_4 bits 2 and 3 are read on this sheet, for the mains phase order here and the
            ' genset phase-order load dump below.
            createTabControlNumeric("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_MainsPhaseOrderEnable"), "", "1", 1, 200, pos, getNthBit(OPMODE_4, 2, 0), 0, 0)

            pos = pos + 1
            createTabControl("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_Reverse_Power_Warning"), "KW", "1", 1, 200, pos, Reverse_Power_Warning, 0, 0)

            pos = pos + 1

            createTabControl("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_Reverse_Power_Loaddump"), "KW", "1", 1, 200, pos, Reverse_Power_Loaddump, 0, 0)

            pos = pos + 1
            createTabControl("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_shed_low"), "KW", "1", 1, 200, pos, shed_low, 0, 0)

            pos = pos + 1
            createTabControl("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_shed_high"), "KW", "1", 1, 200, pos, shed_high, 0, 0)

            pos = pos + 1

            createTabControlNumeric("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_GensetPhaseOrderLoaddump"), "", "1", 1, 200, pos, getNthBit(OPMODE_4, 3, 0), 0, 0)

            pos = pos + 1
            createTabControl("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_2ndOvercurrentLimit"), "A", "x1", 1, 200, pos, SC_OVERCURR.Value, 0, 0)

            pos = pos + 1
            ' For non-379 models the second column starts here on row 25, right after the second
            ' overcurrent limit on row 24, and continues to the current unbalance warning on row
            ' 34.
            createTabControl("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_sec_mains_low"), "V", "x2", 1, 475, pos, sec_mains_low, 0, 0)

            pos = pos + 1
            createTabControl("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_sec_mains_high"), "V", "x2", 1, 475, pos, sec_mains_high, 0, 0)

            pos = pos + 1
            createTabControl("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_sec_main_low_freq"), "Hz", "1", 1, 475, pos, sec_main_low_freq, 0, 0)

            pos = pos + 1
            createTabControl("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_sec_main_high_freq"), "Hz", "1", 1, 475, pos, sec_main_high_freq, 0, 0)

            pos = pos + 1
            createTabControl("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_sec_genset_low_volt_shut"), "V", "x2", 1, 475, pos, sec_genset_low_volt_shut, 0, 0)

            pos = pos + 1
            createTabControl("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_sec_gen_low_volt_warn"), "V", "x2", 1, 475, pos, sec_gen_low_volt_warn, 0, 0)

            pos = pos + 1

            createTabControl("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_sec_gen_high_volt_warn"), "V", "x2", 1, 475, pos, sec_gen_high_volt_warn, 0, 0)

            pos = pos + 1
            createTabControl("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_sec_genset_high_volt_shut"), "V", "x2", 1, 475, pos, sec_genset_high_volt_shut, 0, 0)

            pos = pos + 1
            ' The two unbalance warnings take rows 33 and 34 with unit "%". They are the last
            ' non-379 entries on this sheet.
            createTabControl("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_VoltUnbalanceWarning"), "%", "1", 1, 475, pos, voltUnbalancedWarning, 0, 0)

            pos = pos + 1

            createTabControl("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_CurrUnbalanceWarning"), "%", "1", 1, 475, pos, currUnbalancedWarning, 0, 0)

        Else
            ' Only the 379 shows charger, boost, PID and speed settings. These take the place of
            ' the phase-order, reverse-power, load-shed and secondary-set limits shown for other
            ' models.
            createTabControl("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_StartToChargeVolt"), "V", "x0.1", 1, 200, pos, START_VOLT.Value, 0, 0)

            ' For the 379 the charger block starts on row 11, right after the generator contactor
            ' time on row 10. It runs in the first column to UNCTRL_CHRG on row 24.
            pos = pos + 1
            createTabControl("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_Max.ChargeCurrent"), "A", "1", 1, 200, pos, MAX_CURRNT.Value, 0, 0)

            pos = pos + 1
            ' Of the 379 charger settings, START_VOLT, MAX_CURRNT, MAX_CHARGE_TIME, CHARGE_VOLT,
            ' BOOST_VOLT, RPM_HIGH_LMT, IDLE_RPM and MUST_STRT_VOLT are passed through Value. The
            ' rest are passed as they are.
            createTabControl("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_Max.ChargeTime"), "Min", "1", 1, 200, pos, MAX_CHARGE_TIME.Value, 0, 0)

            pos = pos + 1
            createTabControl("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_NominalChargeVolt"), "V", "x0.1", 1, 200, pos, CHARGE_VOLT.Value, 0, 0)

            pos = pos + 1
            createTabControl("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_MaximumBatteryTemp."), "C", "1", 1, 200, pos, CHARGE_TEMP_HI, 0, 0)

            pos = pos + 1
            ' BOOST_ENABLE is a whole field, not a getNthBit result, yet is built with
            ' createTabControlNumeric, like single_phase_enable and UNCTRL_CHRG.
            createTabControlNumeric("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_BoostEnable"), "", "1", 1, 200, pos, BOOST_ENABLE, 0, 0)

            pos = pos + 1
            createTabControl("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_BoostStartCurrent"), "%", "1", 1, 200, pos, BOOST_STRT_CRNT, 0, 0)

            pos = pos + 1
            createTabControl("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_BoostExecutionTime"), "Min", "1", 1, 200, pos, BOOST_TIME, 0, 0)

            pos = pos + 1
            createTabControl("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_NominalBoostVoltage"), "V", "x0.1", 1, 200, pos, BOOST_VOLT.Value, 0, 0)

            pos = pos + 1

            createTabControl("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_StopCurrentPercent"), "%", "1", 1, 200, pos, STOP_CURRNT, 0, 0)

            pos = pos + 1
            createTabControl("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_PIDGainValue"), "", "1", 1, 200, pos, PID_GAIN, 0, 0)

            pos = pos + 1
            createTabControl("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_PIDStabilityPercent"), "%", "1", 1, 200, pos, PID_STABILITY, 0, 0)

            pos = pos + 1
            createTabControl("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_RPMHighLimit"), "Rpm", "1", 1, 200, pos, RPM_HIGH_LMT.Value, 0, 0)

            pos = pos + 1
            createTabControlNumeric("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_UncntrlChargeActive"), "", "1", 1, 200, pos, UNCTRL_CHRG, 0, 0)

            pos = pos + 1
            ' BAT_CHRG_VOLT is row 25, so the 379 also opens this sheet's second column on row 25.
            ' The remaining five entries fill rows 26 to 30.
            createTabControl("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_BatteryStartToChrg"), "V", "x0.5", 1, 475, pos, BAT_CHRG_VOLT, 0, 0)

            pos = pos + 1
            createTabControl("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_BatteryChargeTime"), "", "1", 1, 475, pos, BAT_CHRG_TIME, 0, 0)

            pos = pos + 1
            createTabControl("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_StartingFuel"), "%", "1", 1, 475, pos, STRTING_FUEL, 0, 0)

            pos = pos + 1
            createTabControl("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_IDLESpeedRPM"), "Rpm", "1", 1, 475, pos, IDLE_RPM.Value, 0, 0)

            pos = pos + 1
            createTabControl("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_ChargeVoltThreshold"), "Sec", "1", 1, 475, pos, CHRG_THRASHOLD, 0, 0)

            pos = pos + 1
            createTabControl("pgm1", LangugaeManagment.LangBufferHash.Item("Prm_MustStartVoltage"), "V", "x0.1", 1, 475, pos, MUST_STRT_VOLT.Value, 0, 0)

        End If

        'Sheet 3
        pos = 0
        ' The 379 has no generator frequency limits, so its oil warning entry takes row 0 of this
        ' sheet.
        If OSChooseDevice <> "379" Then
            ' Sheet 3 uses prefix "pgm2" and tab index 2 throughout. For non-379 models the four
            ' generator frequency limits take rows 0 to 3, which pushes every later first-column
            ' entry four rows down compared with the 379.
            createTabControl("pgm2", LangugaeManagment.LangBufferHash.Item("Prm_FR_L_STOP"), "Hz", "1", 2, 200, pos, FR_L_STOP, 0, 0)

            pos = pos + 1
            createTabControl("pgm2", LangugaeManagment.LangBufferHash.Item("Prm_FR_L_WARN"), "Hz", "1", 2, 200, pos, FR_L_WARN, 0, 0)

            pos = pos + 1
            createTabControl("pgm2", LangugaeManagment.LangBufferHash.Item("Prm_FR_H_WARN"), "Hz", "1", 2, 200, pos, FR_H_WARN, 0, 0)

            pos = pos + 1
            createTabControl("pgm2", LangugaeManagment.LangBufferHash.Item("Prm_FR_H_STOP"), "Hz", "1", 2, 200, pos, FR_H_STOP, 0, 0)

            pos = pos + 1
        End If
        ' Both oil pressure limits carry unit "bar" with scale "x0.1", the same scale string used
        ' for rows 1 to 5 of the oil pressure table further down.
        createTabControl("pgm2", LangugaeManagment.LangBufferHash.Item("Prm_OIL_WARN"), "bar", "x0.1", 2, 200, pos, OIL_WARN, 0, 0)

        pos = pos + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash.Item("Prm_OIL_STOP"), "bar", "x0.1", 2, 200, pos, OIL_STOP, 0, 0)

        pos = pos + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash.Item("Prm_TEMP_WARN"), "°C", "1", 2, 200, pos, TEMP_WARN, 0, 0)

        pos = pos + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash.Item("Prm_TEMP_STOP"), "°C", "1", 2, 200, pos, TEMP_STOP, 0, 0)

        pos = pos + 1
        ' The oil and temperature sensor selections are passed as whole values with scale "1" and
        ' no unit, like the other selector fields on this sheet.
        createTabControl("pgm2", LangugaeManagment.LangBufferHash.Item("Prm_OIL_SENSOR"), "", "1", 2, 200, pos, OIL_SENSOR, 0, 0)

        pos = pos + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash.Item("Prm_TEMP_SENSOR"), "", "1", 2, 200, pos, TEMP_SENSOR, 0, 0)

        pos = pos + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash.Item("Prm_HEAT_TEMP"), "°C", "1", 2, 200, pos, HEAT_TEMP, 0, 0)

        pos = pos + 1
        ' From the engine start delay to the heating time, every entry takes its seconds unit from
        ' LangBufferHash. For non-379 models these are rows 11 to 15, and for the 379 rows 7 to
        ' 11.
        createTabControl("pgm2", LangugaeManagment.LangBufferHash.Item("Prm_engine_start_delay"), LangugaeManagment.LangBufferHash.Item("Prm_UnitOfMeasurment_sec"), "1", 2, 200, pos, engine_start_delay, 0, 0)

        pos = pos + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash.Item("Prm_PREH_TIM"), LangugaeManagment.LangBufferHash.Item("Prm_UnitOfMeasurment_sec"), "1", 2, 200, pos, PREH_TIM, 0, 0)

        pos = pos + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash.Item("Prm_START_TIM"), LangugaeManagment.LangBufferHash.Item("Prm_UnitOfMeasurment_sec"), "1", 2, 200, pos, START_TIM, 0, 0)

        pos = pos + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash.Item("Prm_ST_WT_TIM"), LangugaeManagment.LangBufferHash.Item("Prm_UnitOfMeasurment_sec"), "1", 2, 200, pos, ST_WT_TIM, 0, 0)

        pos = pos + 1

        createTabControl("pgm2", LangugaeManagment.LangBufferHash.Item("Prm_HEAT_TIM"), LangugaeManagment.LangBufferHash.Item("Prm_UnitOfMeasurment_sec"), "1", 2, 200, pos, HEAT_TIM, 0, 0)

        pos = pos + 1

        ' For the 379 the cool-down time uses the dynamic-increment control with the same "x0.5"
        ' scale.
        If OSChooseDevice <> "379" Then
            ' The cool-down time is row 16 for non-379 models and row 12 for the 379. The single
            ' advance after the If serves both branches.
            createTabControl("pgm2", LangugaeManagment.LangBufferHash.Item("Prm_ COOL_TIM"), LangugaeManagment.LangBufferHash.Item("Prm_UnitOfMeasurment_min"), "x0.5", 2, 200, pos, COOL_TIM, 0, 0)
        Else
            createTabControlNumericDynIncrement("pgm2", LangugaeManagment.LangBufferHash.Item("Prm_ COOL_TIM"), LangugaeManagment.LangBufferHash.Item("Prm_UnitOfMeasurment_min"), "x0.5", 2, 200, pos, COOL_TIM, 0, 0)
        End If
        pos = pos + 1

        createTabControl("pgm2", LangugaeManagment.LangBufferHash.Item("Prm_STOP_TIM"), LangugaeManagment.LangBufferHash.Item("Prm_UnitOfMeasurment_sec"), "1", 2, 200, pos, STOP_TIM, 0, 0)

        pos = pos + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash.Item("Prm_STARTS"), "", "1", 2, 200, pos, STARTS, 0, 0)

        pos = pos + 1

        createTabControl("pgm2", LangugaeManagment.LangBufferHash.Item("Prm_choke_timer"), "", "1", 2, 200, pos, choke_timer, 0, 0)

        pos = pos + 1
        ' The engine heating method reads OPMODE_1 bit 0, the only OPMODE_1 bit read outside the
        ' first sheet.
        createTabControlNumeric("pgm2", LangugaeManagment.LangBufferHash.Item("Prm_EngineHeatingMethod"), "", "1", 2, 200, pos, getNthBit(OPMODE_1, 0, 0), 0, 0)

        pos = pos + 1
        ' Service hours follow the same rule: the 379 uses the dynamic-increment control, and all
        ' models keep scale "x50".
        If OSChooseDevice <> "379" Then
            ' The service hours are row 21 for non-379 models and row 17 for the 379.
            createTabControl("pgm2", LangugaeManagment.LangBufferHash.Item("Prm_SERV_HOURS"), LangugaeManagment.LangBufferHash.Item("Prm_UnitOfMeasurment_hour"), "x50", 2, 200, pos, SERV_HOURS, 0, 0)

        Else
            createTabControlNumericDynIncrement("pgm2", LangugaeManagment.LangBufferHash.Item("Prm_SERV_HOURS"), LangugaeManagment.LangBufferHash.Item("Prm_UnitOfMeasurment_hour"), "x50", 2, 200, pos, SERV_HOURS, 0, 0)

        End If
        pos = pos + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash.Item("Prm_SERV_PER"), LangugaeManagment.LangBufferHash.Item("Prm_UnitOfMeasurment_month"), "1", 2, 200, pos, SERV_PER, 0, 0)

        pos = pos + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash.Item("Prm_IDLE_TIM"), LangugaeManagment.LangBufferHash.Item("Prm_UnitOfMeasurment_sec"), "1", 2, 200, pos, IDLE_TIM, 0, 0)

        pos = pos + 1
        ' The gas timer is the last entry common to every model in the first column: row 24 for
        ' non-379 models and row 20 for the 379.
        createTabControl("pgm2", LangugaeManagment.LangBufferHash.Item("Prm_GAS_TIM"), LangugaeManagment.LangBufferHash.Item("Prm_UnitOfMeasurment_sec"), "1", 2, 200, pos, GAS_TIM, 0, 0)

        ' After this advance pos is 25 for non-379 models, so their left-475 block starts on row
        ' 25 as on the first two sheets. The 379 is at 21 and places four more entries at left 200
        ' before it reaches that column.
        pos = pos + 1

        ' The 379 keeps the fuel and crank-stop entries in the first column at left 200 and has no
        ' crank cut frequency. Other models place these at left 475.
        If OSChooseDevice <> "379" Then
            createTabControl("pgm2", LangugaeManagment.LangBufferHash.Item("Prm_low_fuel_warning"), "%", "1", 2, 475, pos, low_fuel_warning, 0, 0)

            pos = pos + 1
            createTabControl("pgm2", LangugaeManagment.LangBufferHash.Item("Prm_low_fuel_shutdown"), "%", "1", 2, 475, pos, low_fuel_shutdown, 0, 0)

            pos = pos + 1
            createTabControl("pgm2", LangugaeManagment.LangBufferHash.Item("Prm_fuel_consumption"), "%", "1", 2, 475, pos, fuel_consumption, 0, 0)

            pos = pos + 1

            ' The crank cut frequency appears only for non-379 models, on row 28 with scale
            ' "x0.1". The crank-stop-with-oil-pressure flag follows on row 29 and reads
            ' FUEL_TIM_OR_OPMODE_5 bit 1.
            createTabControl("pgm2", LangugaeManagment.LangBufferHash.Item("Prm_crank_cut_freq"), "Hz", "x0.1", 2, 475, pos, crank_cut_freq, 0, 0)

            pos = pos + 1
            createTabControlNumeric("pgm2", LangugaeManagment.LangBufferHash.Item("Prm_CrankStopwithOilPr"), "", "1", 2, 475, pos, getNthBit(FUEL_TIM_OR_OPMODE_5, 1, 0), 0, 0)

            pos = pos + 1
        Else
            createTabControl("pgm2", LangugaeManagment.LangBufferHash.Item("Prm_low_fuel_warning"), "%", "1", 2, 200, pos, low_fuel_warning, 0, 0)

            pos = pos + 1
            createTabControl("pgm2", LangugaeManagment.LangBufferHash.Item("Prm_low_fuel_shutdown"), "%", "1", 2, 200, pos, low_fuel_shutdown, 0, 0)

            pos = pos + 1
            createTabControl("pgm2", LangugaeManagment.LangBufferHash.Item("Prm_fuel_consumption"), "%", "1", 2, 200, pos, fuel_consumption, 0, 0)

            pos = pos + 1

            createTabControlNumeric("pgm2", LangugaeManagment.LangBufferHash.Item("Prm_CrankStopwithOilPr"), "", "1", 2, 200, pos, getNthBit(FUEL_TIM_OR_OPMODE_5, 1, 0), 0, 0)

            pos = pos + 1
        End If
        ' From this entry on, all models use the second column at left 475.
        createTabControlNumeric("pgm2", LangugaeManagment.LangBufferHash.Item("Prm_CrankStopwithCharge"), "", "1", 2, 475, pos, getNthBit(FUEL_TIM_OR_OPMODE_5, 0, 0), 0, 0)

        ' CrankStopwithCharge took row 30 for non-379 models and row 25 for the 379, the row where
        ' the 379 first reaches left 475 on this sheet.
        pos = pos + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash.Item("Prm_Low_Rpm_Shutdown"), "rpm", "1", 2, 475, pos, Low_Rpm_Shutdown, 0, 0)

        pos = pos + 1

        createTabControl("pgm2", LangugaeManagment.LangBufferHash.Item("Prm_Low_Rpm_Warning"), "rpm", "1", 2, 475, pos, Low_Rpm_Warning, 0, 0)

        pos = pos + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash.Item("Prm_High_Rpm_Warning"), "rpm", "1", 2, 475, pos, High_Rpm_Warning, 0, 0)

        pos = pos + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash.Item("Prm_High_Rpm_Shutdown"), "rpm", "1", 2, 475, pos, High_Rpm_Shutdown, 0, 0)

        pos = pos + 1
        ' The fan on and off temperatures take rows 35 and 36 for non-379 models and rows 30 and
        ' 31 for the 379.
        createTabControl("pgm2", LangugaeManagment.LangBufferHash.Item("Prm_Fan_Temp_On"), "°C", "1", 2, 475, pos, Fan_Temp_On, 0, 0)

        pos = pos + 1
        createTabControl("pgm2", LangugaeManagment.LangBufferHash.Item("Prm_Fan_Temp_Off"), "°C", "1", 2, 475, pos, Fan_Temp_Off, 0, 0)

        ' Oil temperature limits and sender type are not offered on the 209.
        If OSChooseDevice <> "209" Then
            pos = pos + 1
            ' The oil temperature entries take rows 37 to 39 for the 309 family and rows 32 to 34
            ' for the 379. The 209, which skips them, continues at row 37 with the next block.
            createTabControl("pgm2", LangugaeManagment.LangBufferHash.Item("Prm_High_Oil_Temp_Warning"), "°C", "1", 2, 475, pos, High_Oil_Temp_Warning, 0, 0)

            pos = pos + 1

            createTabControl("pgm2", LangugaeManagment.LangBufferHash.Item("Prm_High_Oil_Temp_Shutdown"), "°C", "1", 2, 475, pos, High_Oil_Temp_Shutdown, 0, 0)

            pos = pos + 1
            createTabControl("pgm2", LangugaeManagment.LangBufferHash.Item("Prm_OIL_TEMP_SENDER_TYPE"), "", "1", 2, 475, pos, OIL_TEMP_SENDER_TYPE, 0, 0)

        End If

        If OSChooseDevice <> "379" Then
            pos = pos + 1
            ' The eight secondary-set limits take rows 40 to 47 for the 309 family and rows 37 to
            ' 44 for the 209.
            createTabControl("pgm2", LangugaeManagment.LangBufferHash.Item("Prm_sec_genset_low_freq_shut"), "Hz", "1", 2, 475, pos, sec_genset_low_freq_shut, 0, 0)

            pos = pos + 1
            createTabControl("pgm2", LangugaeManagment.LangBufferHash.Item("Prm_sec_genset_low_freq_warn"), "Hz", "1", 2, 475, pos, sec_genset_low_freq_warn, 0, 0)

            pos = pos + 1
            createTabControl("pgm2", LangugaeManagment.LangBufferHash.Item("Prm_sec_genset_high_freq_warn"), "Hz", "1", 2, 475, pos, sec_genset_high_freq_warn, 0, 0)

            pos = pos + 1

            createTabControl("pgm2", LangugaeManagment.LangBufferHash.Item("Prm_sec_genset_high_freq_shut"), "Hz", "1", 2, 475, pos, sec_genset_high_freq_shut, 0, 0)

            pos = pos + 1
            createTabControl("pgm2", LangugaeManagment.LangBufferHash.Item("Prm_SC_RPM_LOW_SHUT"), "rpm", "1", 2, 475, pos, SC_RPM_LOW_SHUT, 0, 0)

            pos = pos + 1
            createTabControl("pgm2", LangugaeManagment.LangBufferHash.Item("Prm_SC_RPM_lOW_WARN"), "rpm", "1", 2, 475, pos, SC_RPM_lOW_WARN, 0, 0)

            pos = pos + 1
            createTabControl("pgm2", LangugaeManagment.LangBufferHash.Item("Prm_SC_RPM_HIGH_WARN"), "rpm", "1", 2, 475, pos, SC_RPM_HIGH_WARN, 0, 0)

            pos = pos + 1
            createTabControl("pgm2", LangugaeManagment.LangBufferHash.Item("Prm_SC_RPM_HIGH_SHUT"), "rpm", "1", 2, 475, pos, SC_RPM_HIGH_SHUT, 0, 0)

        Else
            ' The 379 gets speed up/down pulse settings in place of the secondary-set frequency
            ' and rpm limits.
            pos = pos + 1
            ' The 379 pulse settings take rows 35 to 37 with scale "x10" and no unit, all at left
            ' 475.
            createTabControlNumericDynIncrement("pgm2", LangugaeManagment.LangBufferHash.Item("Prm_SpeedUp/DownPulseMin"), "", "x10", 2, 475, pos, GUD_CNT, 0, 0)
            pos = pos + 1
            createTabControlNumericDynIncrement("pgm2", LangugaeManagment.LangBufferHash.Item("Prm_SpeedUp/DownPulseMax"), "", "x10", 2, 475, pos, GUD_CNT_1, 0, 0)
            pos = pos + 1
            createTabControlNumericDynIncrement("pgm2", LangugaeManagment.LangBufferHash.Item("Prm_SpeedUp/DownPulseDelay"), "", "x10", 2, 475, pos, UD_PRO, 0, 0)

        End If

        ' Only the CAN variants get the J1939 entries. Left 750 opens a third column on this
        ' sheet.
        If OSChooseDevice = "309-CAN" Or OSChooseDevice = "307-CAN" Then
            ' Both CAN model strings are also in the SMS list on the first sheet, so they share
            ' the 309 layout here. J1939 enable takes row 48 and the engine type row 49 at left
            ' 475, and the speed adjust and toggle take rows 50 and 51 at left 750.
            pos = pos + 1

            createTabControlNumeric("pgm2", LangugaeManagment.LangBufferHash.Item("Prm_J1939Enable"), "", "1", 2, 475, pos, getNthBit(OPMODE_3, 2, 0), 0, 0)

            pos = pos + 1
            ' CANSEL is a whole field and goes to createTabControl, while the enable just above is
            ' OPMODE_3 bit 2 through createTabControlNumeric.
            createTabControl("pgm2", LangugaeManagment.LangBufferHash.Item("Prm_J1939EngineType"), "", "1", 2, 475, pos, CANSEL, 0, 0)

            'production boards will use values CAN_J1939 (busfunc.bas) which has a special location in MODBUS remap file
            'do not export these values as standard, they are written by RAINBOW as specific commands

            pos = pos + 1
            createTabControl("pgm2", LangugaeManagment.LangBufferHash.Item("Prm_J1939SpeedAdjust"), "%", "1", 2, 750, pos, MTR_SPEED, 0, 0)

            pos = pos + 1
            ' Across the method OPMODE_3 is read at bits 0, 2, 6 and 7. This toggle uses bit 7.
            createTabControlNumeric("pgm2", LangugaeManagment.LangBufferHash.Item("Prm_VOLVOSpeedToggle"), "", "1", 2, 750, pos, getNthBit(OPMODE_3, 7, 0), 0, 0)

        End If

        ' The weekly schedule is built on tab 3 for every model except the 209.
        If OSChooseDevice <> "209" Then
            ' The heading sits at top 10, left 180, above the two schedule columns at left 50 and
            ' 275 that the loop below fills.
            Dim Label0 As New Label
            With Label0
                .AutoSize = True
                .Visible = True
                .Top = 10
                .Left = 180
                .BringToFront()
                .Text = LangugaeManagment.LangBufferHash.Item("strGenWeeklySchedule")
            End With
            TabControl1.TabPages.Item(3).Controls.Add(Label0)

            ' i starts at 0 and rises with count, so schedule row n holds day n + 1. For example,
            ' count 0 gives row 0 labelled "1 " followed by the strGenOn text. count is also
            ' passed as the last argument so each control knows its day.
            i = 0

            For count = 0 To 6
                ' Each WORKOUT word holds one day. The low byte is the on time, shown at left 50,
                ' and the high byte the off time, shown at left 275. The label numbers the days 1
                ' to 7.
                createTabControlWorkout("work", CStr(count + 1) & " " & LangugaeManagment.LangBufferHash.Item("strGenOn"), 3, 50, i, WORKOUT(count).LowByte, count)
                createTabControlWorkout("work", CStr(count + 1) & " " & LangugaeManagment.LangBufferHash.Item("strGenOff"), 3, 275, i, WORKOUT(count).HighByte, count)

                i = i + 1
            Next
        End If

        ' Page use differs by model. The 209 has no weekly schedule, so its sensor tables go on
        ' tab 3, inputs and relays on tab 4, and phone numbers on tab 5. The else branch shifts
        ' each of these one tab to the right.
        If OSChooseDevice = "209" Then
            Dim unit As String

            ' The resistor columns of all three tables share this ohms unit. The value columns use
            ' literal units: "bar", "°C" and "%".
            unit = LangugaeManagment.LangBufferHash.Item("Prm_UnitOfMeasurment_ohms")
            ' All three tables share one row counter: oil on rows 131–136, coolant on 137–142,
            ' fuel level on 143–148. The left position (110/200 or 400/490) decides which column a
            ' table occupies.
            i = 131
            createTabControlSensor("OIL_TBL_", LangugaeManagment.LangBufferHash.Item("strOilPress"), LangugaeManagment.LangBufferHash.Item("lblResValue"), "0", unit, 3, 110, i, OIL_TBL(0).Resistor, "")
            ' Only the first oil row scales here. It divides the raw value by 10 and passes scale
            ' "0" (a raw 35 is passed as 3.5), while rows 1 to 5 pass the raw value with scale
            ' "x0.1".
            createTabControlSensor("OIL_TBL_1", "", LangugaeManagment.LangBufferHash.Item("lblOilPress"), "0", "bar", 3, 200, i, OIL_TBL(0).Value / 10, "")
            ' VB's / operator returns a Double, so the first oil row keeps its fraction. Integer
            ' division with \ would turn a raw 35 into 3 and lose the tenth.
            i = i + 1
            ' Each i step pairs one resistor entry at left 110 with its value at left 200. Only
            ' the first row of each table passes the table title and column header; later rows
            ' pass empty strings.
            createTabControlSensor("OIL_TBL_", "", "", "0", unit, 3, 110, i, OIL_TBL(1).Resistor, "")
            createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 3, 200, i, OIL_TBL(1).Value, "")
            i = i + 1
            createTabControlSensor("OIL_TBL_", "", "", "0", unit, 3, 110, i, OIL_TBL(2).Resistor, "")
            createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 3, 200, i, OIL_TBL(2).Value, "")
            i = i + 1
            createTabControlSensor("OIL_TBL_", "", "", "0", unit, 3, 110, i, OIL_TBL(3).Resistor, "")
            createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 3, 200, i, OIL_TBL(3).Value, "")
            i = i + 1
            createTabControlSensor("OIL_TBL_", "", "", "0", unit, 3, 110, i, OIL_TBL(4).Resistor, "")
            createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 3, 200, i, OIL_TBL(4).Value, "")
            i = i + 1
            createTabControlSensor("OIL_TBL_", "", "", "0", unit, 3, 110, i, OIL_TBL(5).Resistor, "")
            createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 3, 200, i, OIL_TBL(5).Value, "")

            i = i + 1
            ' The coolant table takes rows 137 to 142 at left 400 and 490, the right-hand column.
            ' Both its columns use scale "0".
            createTabControlSensor("TEMP_TBL_", LangugaeManagment.LangBufferHash.Item("strCoolantTemp"), LangugaeManagment.LangBufferHash.Item("lblResValue"), "0", unit, 3, 400, i, TEMP_TBL(0).Resistor, "")
            createTabControlSensor("TEMP_TBL_2", "", LangugaeManagment.LangBufferHash.Item("lblCoolantTemp"), "0", "°C", 3, 490, i, TEMP_TBL(0).Value, "")
            i = i + 1
            createTabControlSensor("TEMP_TBL_", "", "", "0", unit, 3, 400, i, TEMP_TBL(1).Resistor, "")
            createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 3, 490, i, TEMP_TBL(1).Value, "")
            i = i + 1
            createTabControlSensor("TEMP_TBL_", "", "", "0", unit, 3, 400, i, TEMP_TBL(2).Resistor, "")
            createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 3, 490, i, TEMP_TBL(2).Value, "")
            i = i + 1
            createTabControlSensor("TEMP_TBL_", "", "", "0", unit, 3, 400, i, TEMP_TBL(3).Resistor, "")
            createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 3, 490, i, TEMP_TBL(3).Value, "")
            i = i + 1
            createTabControlSensor("TEMP_TBL_", "", "", "0", unit, 3, 400, i, TEMP_TBL(4).Resistor, "")
            createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 3, 490, i, TEMP_TBL(4).Value, "")
            i = i + 1
            createTabControlSensor("TEMP_TBL_", "", "", "0", unit, 3, 400, i, TEMP_TBL(5).Resistor, "")
            createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 3, 490, i, TEMP_TBL(5).Value, "")

            i = i + 1
            ' The fuel level table uses createTabControlSensor2 rather than
            ' createTabControlSensor. It takes rows 143 to 148 back at left 110 and 200, below the
            ' oil table.
            createTabControlSensor2("FUEL_LEV_TBL_", LangugaeManagment.LangBufferHash.Item("strFuelLevel"), LangugaeManagment.LangBufferHash.Item("lblResValue"), "0", unit, 3, 110, i, FUEL_LEV_SND_TBL(0).Resistor, "")
            createTabControlSensor2("FUEL_LEV_TBL_2", "", LangugaeManagment.LangBufferHash.Item("lblFuelLevel"), "0", "%", 3, 200, i, FUEL_LEV_SND_TBL(0).Value, "")
            i = i + 1
            createTabControlSensor2("FUEL_LEV_TBL_", "", "", "0", unit, 3, 110, i, FUEL_LEV_SND_TBL(1).Resistor, "")
            createTabControlSensor2("FUEL_LEV_TBL_2", "", "", "0", "%", 3, 200, i, FUEL_LEV_SND_TBL(1).Value, "")
            i = i + 1
            createTabControlSensor2("FUEL_LEV_TBL_", "", "", "0", unit, 3, 110, i, FUEL_LEV_SND_TBL(2).Resistor, "")
            createTabControlSensor2("FUEL_LEV_TBL_2", "", "", "0", "%", 3, 200, i, FUEL_LEV_SND_TBL(2).Value, "")
            i = i + 1
            createTabControlSensor2("FUEL_LEV_TBL_", "", "", "0", unit, 3, 110, i, FUEL_LEV_SND_TBL(3).Resistor, "")
            createTabControlSensor2("FUEL_LEV_TBL_2", "", "", "0", "%", 3, 200, i, FUEL_LEV_SND_TBL(3).Value, "")
            i = i + 1
            createTabControlSensor2("FUEL_LEV_TBL_", "", "", "0", unit, 3, 110, i, FUEL_LEV_SND_TBL(4).Resistor, "")
            createTabControlSensor2("FUEL_LEV_TBL_2", "", "", "0", "%", 3, 200, i, FUEL_LEV_SND_TBL(4).Value, "")
            i = i + 1
            createTabControlSensor2("FUEL_LEV_TBL_", "", "", "0", unit, 3, 110, i, FUEL_LEV_SND_TBL(5).Resistor, "")
            createTabControlSensor2("FUEL_LEV_TBL_2", "", "", "0", "%", 3, 200, i, FUEL_LEV_SND_TBL(5).Value, "")

            ' i is 149 after this step and is not read again before the input block resets it to
            ' 1.
            i = i + 1
            ' One frame per table, each 290 by 180: oil at top left, coolant at top right, fuel
            ' level at bottom left.
            Dim grbx As GroupBox
            ' The frames at left 30 and 330, each 290 wide, span 30 to 320 and 330 to 620, so they
            ' bracket the 110/200 and 400/490 sensor columns. Their position is fixed and does not
            ' depend on the sensor rows.
            grbx = New GroupBox
            grbx.Top = 0
            grbx.Left = 30
            grbx.Width = 290
            grbx.Height = 180
            grbx.SendToBack()
            TabControl1.TabPages.Item(3).Controls.Add(grbx)

            grbx = New GroupBox
            grbx.Top = 0
            grbx.Left = 330
            grbx.Width = 290
            grbx.Height = 180
            grbx.SendToBack()
            TabControl1.TabPages.Item(3).Controls.Add(grbx)

            ' This third frame sits at top 180, directly under the first frame (0 + 180). In the
            ' 209 layout it frames the fuel level table.
            grbx = New GroupBox
            grbx.Top = 180
            grbx.Left = 30
            grbx.Width = 290
            grbx.Height = 180
            grbx.SendToBack()
            TabControl1.TabPages.Item(3).Controls.Add(grbx)

            'Page 4  Input Definitions"
            Dim indefTitles() As String = Split(LangugaeManagment.LangBufferHash.Item("StrParamIndef"), ",")
            ' indefDesc is indexed by the stored input codes below, not by position. Its order
            ' must follow the numbering of the codes held in INDEF_547.
            Dim indefDesc() As String = Split(LangugaeManagment.LangBufferHash.Item("strParamIndefDesc547"), ",")

            ' Header row: the first seven entries of StrParamIndef plus a fixed "Terminal" column.
            ' StrParamIndef needs at least seven comma-separated entries, and leftPosIND must keep
            ' one position per header, eight in all.
            ReDim tab(7)
            For count = 0 To 6
                tab(count) = indefTitles(count)
            Next
            tab(7) = "Terminal"

            Dim label3 As Label
            ' Header n is placed at leftPosIND(n). The header loop runs over all eight slots of
            ' tab, so both arrays must keep eight entries.
            Dim leftPosIND() As Integer = New Integer() {110, 240, 340, 460, 540, 600, 675, 735}
            For count = LBound(tab) To UBound(tab)

                label3 = New Label
                With label3
                    .AutoSize = True
                    .Visible = True
                    .Top = 15
                    .BringToFront()
                    .Text = tab(count)
                    .Left = leftPosIND(count)
                End With
                TabControl1.TabPages.Item(4).Controls.Add(label3)
            Next

            ' The 209 shows five inputs, INDEF_547(0) to INDEF_547(4); the other models show
            ' seven.
            i = 1
            ' The stored input code INDEF_547(n) selects its description from
            ' strParamIndefDesc547. Every stored code must be below the number of comma-separated
            ' entries in that text, or the lookup throws.
            createTabControlInDef("INDEF", LangugaeManagment.LangBufferHash.Item("Prm_input_description_array_547_0"), 4, 70, i, INDEF_547(0), indefDesc(INDEF_547(0)), INDEF(0))
            ' The 209 inputs take rows 1 to 5 on tab 4 at left 70. Each call passes the stored
            ' code, its looked-up description and the matching INDEF entry.
            i = i + 1
            createTabControlInDef("INDEF", LangugaeManagment.LangBufferHash.Item("Prm_input_description_array_547_1"), 4, 70, i, INDEF_547(1), indefDesc(INDEF_547(1)), INDEF(1))
            i = i + 1
            createTabControlInDef("INDEF", LangugaeManagment.LangBufferHash.Item("Prm_input_description_array_547_2"), 4, 70, i, INDEF_547(2), indefDesc(INDEF_547(2)), INDEF(2))
            i = i + 1
            createTabControlInDef("INDEF", LangugaeManagment.LangBufferHash.Item("Prm_input_description_array_547_3"), 4, 70, i, INDEF_547(3), indefDesc(INDEF_547(3)), INDEF(3))
            i = i + 1
            createTabControlInDef("INDEF", LangugaeManagment.LangBufferHash.Item("Prm_input_description_array_547_4"), 4, 70, i, INDEF_547(4), indefDesc(INDEF_547(4)), INDEF(4))
            ' With five inputs i stands at 5 here. This jump and the one below bring it to 11, so
            ' the single relay sits on the same row as the first relay of the larger layout.
            i = i + 3

            ' Only relay(0) is used in this branch, so only the first comma-separated entry of
            ' strParamRelayDef appears on the 209 page.
            Dim relay() As String = Split(LangugaeManagment.LangBufferHash.Item("strParamRelayDef"), ",")

            Dim leftPosREL() As Integer = New Integer() {110, 360, 610}
            Dim label4 As Label

            ' The 209 shows only the first relay header and a single relay.
            label4 = New Label
            With label4
                .AutoSize = True
                .Visible = True
                .Top = 230
                .BringToFront()
                .Text = relay(0)
                .Left = leftPosREL(0)
            End With
            TabControl1.TabPages.Item(4).Controls.Add(label4)

            i = i + 3
            ' The single 209 relay takes row 11 on tab 4 at left 70 and edits RELAY_CNF(0). The
            ' later increment leaves i at 12, and i is not read again in this branch.
            createTabControlRelDef("RELDEF1", LangugaeManagment.LangBufferHash.Item("Prm_RELAY_CNF_0"), 4, 70, i, RELAY_CNF(0))
            i = i + 1

            ' This page uses fixed rows 1 to 8 instead of pos. Labels and scale strings come from
            ' programsOnlyPC and programTypesOnlyPC, indexed 0 to 7 in step with the rows. Only
            ' the phone numbers and SIID pass nonzero values in the last two arguments.
            createTabControl("pgm", programsOnlyPC(0), "", programTypesOnlyPC(0), 5, 200, 1, HOURS_RUN, 0, 0)

            ' TELNO1 to TELNO6 all pass 21 and 16 as the last two arguments. SIID passes 21 twice,
            ' the only difference among the phone-page entries besides label, scale string and
            ' row.
            createTabControl("pgm", programsOnlyPC(1), "", programTypesOnlyPC(1), 5, 200, 2, TELNO1, 21, 16)

            createTabControl("pgm", programsOnlyPC(2), "", programTypesOnlyPC(2), 5, 200, 3, TELNO2, 21, 16)

            createTabControl("pgm", programsOnlyPC(3), "", programTypesOnlyPC(3), 5, 200, 4, TELNO3, 21, 16)

            createTabControl("pgm", programsOnlyPC(4), "", programTypesOnlyPC(4), 5, 200, 5, TELNO4, 21, 16)

            createTabControl("pgm", programsOnlyPC(5), "", programTypesOnlyPC(5), 5, 200, 6, TELNO5, 21, 16)

            createTabControl("pgm", programsOnlyPC(6), "", programTypesOnlyPC(6), 5, 200, 7, TELNO6, 21, 16)

            createTabControl("pgm", programsOnlyPC(7), "", programTypesOnlyPC(7), 5, 200, 8, SIID, 21, 21)

        Else
            Dim unit As String

            ' The unit is looked up again here because each branch declares its own local, and
            ' this branch fills tab 4 rather than tab 3.
            unit = LangugaeManagment.LangBufferHash.Item("Prm_UnitOfMeasurment_ohms")
            ' One row counter runs across four tables: oil on rows 131–136, coolant on 137–142,
            ' oil temperature on 143–148, fuel level on 149–154.
            i = 131
            createTabControlSensor("OIL_TBL_", LangugaeManagment.LangBufferHash.Item("strOilPress"), LangugaeManagment.LangBufferHash.Item("lblResValue"), "0", unit, 4, 110, i, OIL_TBL(0).Resistor, "")
            createTabControlSensor("OIL_TBL_1", "", LangugaeManagment.LangBufferHash.Item("lblOilPress"), "0", "bar", 4, 200, i, OIL_TBL(0).Value / 10, "")
            i = i + 1
            createTabControlSensor("OIL_TBL_", "", "", "0", unit, 4, 110, i, OIL_TBL(1).Resistor, "")
            createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 4, 200, i, OIL_TBL(1).Value, "")
            i = i + 1
            createTabControlSensor("OIL_TBL_", "", "", "0", unit, 4, 110, i, OIL_TBL(2).Resistor, "")
            createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 4, 200, i, OIL_TBL(2).Value, "")
            i = i + 1
            createTabControlSensor("OIL_TBL_", "", "", "0", unit, 4, 110, i, OIL_TBL(3).Resistor, "")
            createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 4, 200, i, OIL_TBL(3).Value, "")
            i = i + 1
            createTabControlSensor("OIL_TBL_", "", "", "0", unit, 4, 110, i, OIL_TBL(4).Resistor, "")
            createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 4, 200, i, OIL_TBL(4).Value, "")
            i = i + 1
            createTabControlSensor("OIL_TBL_", "", "", "0", unit, 4, 110, i, OIL_TBL(5).Resistor, "")
            createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 4, 200, i, OIL_TBL(5).Value, "")

            i = i + 1
            ' The coolant table takes rows 137 to 142 on tab 4 at left 400 and 490, the same slot
            ' as in the 209 layout.
            createTabControlSensor("TEMP_TBL_", LangugaeManagment.LangBufferHash.Item("strCoolantTemp"), LangugaeManagment.LangBufferHash.Item("lblResValue"), "0", unit, 4, 400, i, TEMP_TBL(0).Resistor, "")
            createTabControlSensor("TEMP_TBL_2", "", LangugaeManagment.LangBufferHash.Item("lblCoolantTemp"), "0", "°C", 4, 490, i, TEMP_TBL(0).Value, "")
            i = i + 1
            createTabControlSensor("TEMP_TBL_", "", "", "0", unit, 4, 400, i, TEMP_TBL(1).Resistor, "")
            createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 4, 490, i, TEMP_TBL(1).Value, "")
            i = i + 1
            createTabControlSensor("TEMP_TBL_", "", "", "0", unit, 4, 400, i, TEMP_TBL(2).Resistor, "")
            createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 4, 490, i, TEMP_TBL(2).Value, "")
            i = i + 1
            createTabControlSensor("TEMP_TBL_", "", "", "0", unit, 4, 400, i, TEMP_TBL(3).Resistor, "")
            createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 4, 490, i, TEMP_TBL(3).Value, "")
            i = i + 1
            createTabControlSensor("TEMP_TBL_", "", "", "0", unit, 4, 400, i, TEMP_TBL(4).Resistor, "")
            createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 4, 490, i, TEMP_TBL(4).Value, "")
            i = i + 1
            createTabControlSensor("TEMP_TBL_", "", "", "0", unit, 4, 400, i, TEMP_TBL(5).Resistor, "")
            createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 4, 490, i, TEMP_TBL(5).Value, "")

            i = i + 1
            ' The oil temperature table exists only in this branch. It takes rows 143 to 148 at
            ' left 110 and 200, the slot the 209 layout gives to fuel level, and uses
            ' createTabControlSensor2 with unit "°C".
            createTabControlSensor2("OIL_TEMP_TBL_", LangugaeManagment.LangBufferHash.Item("strOilTempSender"), LangugaeManagment.LangBufferHash.Item("lblResValue"), "0", unit, 4, 110, i, OIL_TMP_TBL(0).Resistor, "")
            createTabControlSensor2("OIL_TEMP_TBL_2", "", LangugaeManagment.LangBufferHash.Item("lblOilTempSender"), "0", "°C", 4, 200, i, OIL_TMP_TBL(0).Value, "")
            i = i + 1
            createTabControlSensor2("OIL_TEMP_TBL_", "", "", "0", unit, 4, 110, i, OIL_TMP_TBL(1).Resistor, "")
            createTabControlSensor2("OIL_TEMP_TBL_2", "", "", "0", "°C", 4, 200, i, OIL_TMP_TBL(1).Value, "")
            i = i + 1
            createTabControlSensor2("OIL_TEMP_TBL_", "", "", "0", unit, 4, 110, i, OIL_TMP_TBL(2).Resistor, "")
            createTabControlSensor2("OIL_TEMP_TBL_2", "", "", "0", "°C", 4, 200, i, OIL_TMP_TBL(2).Value, "")
            i = i + 1
            createTabControlSensor2("OIL_TEMP_TBL_", "", "", "0", unit, 4, 110, i, OIL_TMP_TBL(3).Resistor, "")
            createTabControlSensor2("OIL_TEMP_TBL_2", "", "", "0", "°C", 4, 200, i, OIL_TMP_TBL(3).Value, "")
            i = i + 1
            createTabControlSensor2("OIL_TEMP_TBL_", "", "", "0", unit, 4, 110, i, OIL_TMP_TBL(4).Resistor, "")
            createTabControlSensor2("OIL_TEMP_TBL_2", "", "", "0", "°C", 4, 200, i, OIL_TMP_TBL(4).Value, "")
            i = i + 1
            createTabControlSensor2("OIL_TEMP_TBL_", "", "", "0", unit, 4, 110, i, OIL_TMP_TBL(5).Resistor, "")
            createTabControlSensor2("OIL_TEMP_TBL_2", "", "", "0", "°C", 4, 200, i, OIL_TMP_TBL(5).Value, "")

            i = i + 1
            ' Fuel level moves to rows 149 to 154 at left 400 and 490, the lower right slot that
            ' the fourth frame below encloses.
            createTabControlSensor2("FUEL_LEV_TBL_", LangugaeManagment.LangBufferHash.Item("strFuelLevel"), LangugaeManagment.LangBufferHash.Item("lblResValue"), "0", unit, 4, 400, i, FUEL_LEV_SND_TBL(0).Resistor, "")
            createTabControlSensor2("FUEL_LEV_TBL_2", "", LangugaeManagment.LangBufferHash.Item("lblFuelLevel"), "0", "%", 4, 490, i, FUEL_LEV_SND_TBL(0).Value, "")
            i = i + 1
            createTabControlSensor2("FUEL_LEV_TBL_", "", "", "0", unit, 4, 400, i, FUEL_LEV_SND_TBL(1).Resistor, "")
            createTabControlSensor2("FUEL_LEV_TBL_2", "", "", "0", "%", 4, 490, i, FUEL_LEV_SND_TBL(1).Value, "")
            i = i + 1
            createTabControlSensor2("FUEL_LEV_TBL_", "", "", "0", unit, 4, 400, i, FUEL_LEV_SND_TBL(2).Resistor, "")
            createTabControlSensor2("FUEL_LEV_TBL_2", "", "", "0", "%", 4, 490, i, FUEL_LEV_SND_TBL(2).Value, "")
            i = i + 1
            createTabControlSensor2("FUEL_LEV_TBL_", "", "", "0", unit, 4, 400, i, FUEL_LEV_SND_TBL(3).Resistor, "")
            createTabControlSensor2("FUEL_LEV_TBL_2", "", "", "0", "%", 4, 490, i, FUEL_LEV_SND_TBL(3).Value, "")
            i = i + 1
            createTabControlSensor2("FUEL_LEV_TBL_", "", "", "0", unit, 4, 400, i, FUEL_LEV_SND_TBL(4).Resistor, "")
            createTabControlSensor2("FUEL_LEV_TBL_2", "", "", "0", "%", 4, 490, i, FUEL_LEV_SND_TBL(4).Value, "")
            i = i + 1
            createTabControlSensor2("FUEL_LEV_TBL_", "", "", "0", unit, 4, 400, i, FUEL_LEV_SND_TBL(5).Resistor, "")
            createTabControlSensor2("FUEL_LEV_TBL_2", "", "", "0", "%", 4, 490, i, FUEL_LEV_SND_TBL(5).Value, "")
            i = i + 1
            ' Four frames of 290 by 180: oil and coolant on top, oil temperature and fuel level
            ' below, matching the left 110 and 400 table columns.
            Dim grbx As GroupBox
            grbx = New GroupBox
            grbx.Top = 0
            grbx.Left = 30
            grbx.Width = 290
            grbx.Height = 180
            grbx.SendToBack()
            TabControl1.TabPages.Item(4).Controls.Add(grbx)

            grbx = New GroupBox
            grbx.Top = 0
            grbx.Left = 330
            grbx.Width = 290
            grbx.Height = 180
            grbx.SendToBack()
            TabControl1.TabPages.Item(4).Controls.Add(grbx)

            grbx = New GroupBox
            grbx.Top = 180
            grbx.Left = 30
            grbx.Width = 290
            grbx.Height = 180
            grbx.SendToBack()
            TabControl1.TabPages.Item(4).Controls.Add(grbx)

            ' Only this branch builds the fourth frame, at top 180 and left 330, for the fuel
            ' level table on the lower right.
            grbx = New GroupBox
            grbx.Top = 180
            grbx.Left = 330
            grbx.Width = 290
            grbx.Height = 180
            grbx.SendToBack()
            TabControl1.TabPages.Item(4).Controls.Add(grbx)

            'Page 5  Input Definitions"
            Dim indefTitles() As String = Split(LangugaeManagment.LangBufferHash.Item("StrParamIndef"), ",")
            ' As in the 209 branch, the descriptions are split once and then indexed by each
            ' stored input code.
            Dim indefDesc() As String = Split(LangugaeManagment.LangBufferHash.Item("strParamIndefDesc547"), ",")

            ' Same header rule as the 209 branch: seven entries from StrParamIndef plus
            ' "Terminal", placed at the eight positions of leftPos.
            ReDim tab(7)
            For count = 0 To 6
                tab(count) = indefTitles(count)
            Next
            tab(7) = "Terminal"

            Dim label3 As Label
            ' leftPos holds the same eight positions as leftPosIND in the 209 branch, so the input
            ' headers line up identically on both layouts.
            Dim leftPos() As Integer = New Integer() {110, 240, 340, 460, 540, 600, 675, 735}

            For count = LBound(tab) To UBound(tab)

                label3 = New Label
                With label3
                    .AutoSize = True
                    .Visible = True
                    .Top = 15
                    .BringToFront()
                    .Text = tab(count)
                    .Left = leftPos(count)
                End With
                TabControl1.TabPages.Item(5).Controls.Add(label3)
            Next

            ' The seven inputs take rows 1 to 7 on tab 5 at left 70.
            i = 1
            ' As in the 209 branch, each INDEF_547(n) must be a valid index into the split
            ' strParamIndefDesc547 list.
            createTabControlInDef("INDEF", LangugaeManagment.LangBufferHash.Item("Prm_input_description_array_547_0"), 5, 70, i, INDEF_547(0), indefDesc(INDEF_547(0)), INDEF(0))
            i = i + 1
            createTabControlInDef("INDEF", LangugaeManagment.LangBufferHash.Item("Prm_input_description_array_547_1"), 5, 70, i, INDEF_547(1), indefDesc(INDEF_547(1)), INDEF(1))
            i = i + 1
            createTabControlInDef("INDEF", LangugaeManagment.LangBufferHash.Item("Prm_input_description_array_547_2"), 5, 70, i, INDEF_547(2), indefDesc(INDEF_547(2)), INDEF(2))
            i = i + 1
            createTabControlInDef("INDEF", LangugaeManagment.LangBufferHash.Item("Prm_input_description_array_547_3"), 5, 70, i, INDEF_547(3), indefDesc(INDEF_547(3)), INDEF(3))
            i = i + 1
            createTabControlInDef("INDEF", LangugaeManagment.LangBufferHash.Item("Prm_input_description_array_547_4"), 5, 70, i, INDEF_547(4), indefDesc(INDEF_547(4)), INDEF(4))
            i = i + 1
            ' INDEF_547(5) and INDEF_547(6), with INDEF(5) and INDEF(6), are read only in this
            ' branch. The 209 layout never touches them.
            createTabControlInDef("INDEF", LangugaeManagment.LangBufferHash.Item("Prm_input_description_array_547_5"), 5, 70, i, INDEF_547(5), indefDesc(INDEF_547(5)), INDEF(5))
            i = i + 1
            createTabControlInDef("INDEF", LangugaeManagment.LangBufferHash.Item("Prm_input_description_array_547_6"), 5, 70, i, INDEF_547(6), indefDesc(INDEF_547(6)), INDEF(6))
            i = i + 1

            Dim relay() As String = Split(LangugaeManagment.LangBufferHash.Item("strParamRelayDef"), ",")

            ' Relay header n is placed at leftPosREL(n). Each header sits to the right of its
            ' relay column at left 70, 325 and 580, by 40, 35 and 30 respectively.
            Dim leftPosREL() As Integer = New Integer() {110, 360, 610}
            Dim label4 As Label

            ' leftPosREL has three entries, so strParamRelayDef must split into at most three
            ' headers or this loop indexes past the array.
            For count = LBound(relay) To UBound(relay)

                label4 = New Label
                With label4
                    .AutoSize = True
                    .Visible = True
                    .Top = 230
                    .BringToFront()
                    .Text = relay(count)
                    .Left = leftPosREL(count)
                End With
                TabControl1.TabPages.Item(5).Controls.Add(label4)
            Next

            ' After seven inputs and the increment above, i is 8, so this puts the first relay on
            ' row 11. That is the same row the 209 layout reaches with its two jumps of 3.
            i = i + 3
            ' The first column holds two relays; the rest of the grid is filled by stepping i back
            ' below.
            createTabControlRelDef("RELDEF1", LangugaeManagment.LangBufferHash.Item("Prm_RELAY_CNF_0"), 5, 70, i, RELAY_CNF(0))
            i = i + 1
            ' The second relay takes row 12 at left 70, completing the first column. The step back
            ' below reuses row 11 for the next column.
            createTabControlRelDef("RELDEF2", LangugaeManagment.LangBufferHash.Item("Prm_RELAY_CNF_1"), 5, 70, i, RELAY_CNF(1))
            ' Steps back one row so the third relay starts the second column (left 325) on the
            ' same row as the first relay. The full grid is: relays 1 and 2 on rows 11–12 at left
            ' 70, relays 3 to 10 on rows 11–18 at left 325, and relays 11 to 18 on rows 11–18 at
            ' left 580.
            i = i - 1
            createTabControlRelDef("RELDEF3", LangugaeManagment.LangBufferHash.Item("Prm_RELAY_CNF_2"), 5, 325, i, RELAY_CNF(2))
            i = i + 1
            ' Relays 3 to 10 advance one row each from 11, so RELAY_CNF(2) to RELAY_CNF(9) fill
            ' rows 11 to 18 at left 325.
            createTabControlRelDef("RELDEF4", LangugaeManagment.LangBufferHash.Item("Prm_RELAY_CNF_3"), 5, 325, i, RELAY_CNF(3))
            i = i + 1
            createTabControlRelDef("RELDEF5", LangugaeManagment.LangBufferHash.Item("Prm_RELAY_CNF_4"), 5, 325, i, RELAY_CNF(4))
            i = i + 1
            createTabControlRelDef("RELDEF6", LangugaeManagment.LangBufferHash.Item("Prm_RELAY_CNF_5"), 5, 325, i, RELAY_CNF(5))
            i = i + 1
            createTabControlRelDef("RELDEF7", LangugaeManagment.LangBufferHash.Item("Prm_RELAY_CNF_6"), 5, 325, i, RELAY_CNF(6))
            i = i + 1
            createTabControlRelDef("RELDEF8", LangugaeManagment.LangBufferHash.Item("Prm_RELAY_CNF_7"), 5, 325, i, RELAY_CNF(7))
            i = i + 1
            createTabControlRelDef("RELDEF9", LangugaeManagment.LangBufferHash.Item("Prm_RELAY_CNF_8"), 5, 325, i, RELAY_CNF(8))
            i = i + 1
            createTabControlRelDef("RELDEF10", LangugaeManagment.LangBufferHash.Item("Prm_RELAY_CNF_9"), 5, 325, i, RELAY_CNF(9))
            ' Goes back from row 18 to row 11, so relays 11 to 18 line up beside relays 3 to 10 in
            ' the third column.
            i = i - 7
            createTabControlRelDef("RELDEF11", LangugaeManagment.LangBufferHash.Item("Prm_RELAY_CNF_10"), 5, 580, i, RELAY_CNF(10))
            i = i + 1
            ' Relays 11 to 18 advance one row each from 11, so RELAY_CNF(10) to RELAY_CNF(17) fill
            ' rows 11 to 18 at left 580. The last relay leaves i at 18.
            createTabControlRelDef("RELDEF12", LangugaeManagment.LangBufferHash.Item("Prm_RELAY_CNF_11"), 5, 580, i, RELAY_CNF(11))
            i = i + 1
            createTabControlRelDef("RELDEF13", LangugaeManagment.LangBufferHash.Item("Prm_RELAY_CNF_12"), 5, 580, i, RELAY_CNF(12))
            i = i + 1
            createTabControlRelDef("RELDEF14", LangugaeManagment.LangBufferHash.Item("Prm_RELAY_CNF_13"), 5, 580, i, RELAY_CNF(13))
            i = i + 1
            createTabControlRelDef("RELDEF15", LangugaeManagment.LangBufferHash.Item("Prm_RELAY_CNF_14"), 5, 580, i, RELAY_CNF(14))
            i = i + 1
            createTabControlRelDef("RELDEF16", LangugaeManagment.LangBufferHash.Item("Prm_RELAY_CNF_15"), 5, 580, i, RELAY_CNF(15))
            i = i + 1
            createTabControlRelDef("RELDEF17", LangugaeManagment.LangBufferHash.Item("Prm_RELAY_CNF_16"), 5, 580, i, RELAY_CNF(16))
            i = i + 1
            createTabControlRelDef("RELDEF18", LangugaeManagment.LangBufferHash.Item("Prm_RELAY_CNF_17"), 5, 580, i, RELAY_CNF(17))

            ' Phone numbers for models other than the 209 go on tab 6, the page cleared
            ' conditionally at the top.
            createTabControl("pgm", programsOnlyPC(0), "", programTypesOnlyPC(0), 6, 200, 1, HOURS_RUN, 0, 0)

            ' The phone page here repeats the 209 page entry for entry, with the same rows 1 to 8
            ' and the same trailing numbers, but on tab 6.
            createTabControl("pgm", programsOnlyPC(1), "", programTypesOnlyPC(1), 6, 200, 2, TELNO1, 21, 16)

            createTabControl("pgm", programsOnlyPC(2), "", programTypesOnlyPC(2), 6, 200, 3, TELNO2, 21, 16)

            createTabControl("pgm", programsOnlyPC(3), "", programTypesOnlyPC(3), 6, 200, 4, TELNO3, 21, 16)

            createTabControl("pgm", programsOnlyPC(4), "", programTypesOnlyPC(4), 6, 200, 5, TELNO4, 21, 16)

            createTabControl("pgm", programsOnlyPC(5), "", programTypesOnlyPC(5), 6, 200, 6, TELNO5, 21, 16)

            createTabControl("pgm", programsOnlyPC(6), "", programTypesOnlyPC(6), 6, 200, 7, TELNO6, 21, 16)

            createTabControl("pgm", programsOnlyPC(7), "", programTypesOnlyPC(7), 6, 200, 8, SIID, 21, 21)

        End If
    End Sub

End Class
