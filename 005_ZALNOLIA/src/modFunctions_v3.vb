' Copies configuration bytes between the shared EEPROM image eepromBuf527 and module-level
' variables, and turns raw event-log records into semicolon-separated report lines. The
' parameter-level loader and writer share one fixed offset map in four blocks starting at &HC00,
' &HC40, &HC80 and &HCC0, so a field added to one has to be added to the other at the same offset.
' The event formatter reads one record at a given offset in EventLog527 and picks a label from its
' code byte. That label comes either from mainForm.FormatAlarm547 for input alarms or from
' AlarmTypestr, which getEventDataStrings fills from the language table. The finished line is left
' in the shared strReportBuilder, so AlarmTypestr has to be filled before records whose codes
' index it are formatted.
Option Strict Off
Option Explicit On

Imports ADODB
Imports Microsoft.Win32
Partial Module modFunctions

    ''' <summary>
    ''' Copies the eight bytes at EEPROM image offsets &amp;H234 to &amp;H23B into INDEF_547(0) to
    ''' INDEF_547(7) in the same order, one byte per slot, so INDEF_547 needs at least eight slots.
    ''' </summary>
    Public Sub formatInputDefinitons()
        Dim i As Integer

        For i = 0 To 7
            INDEF_547(i) = eepromBuf527(&H234 + i)
        Next i

        i = 0

    End Sub

    ''' <summary>
    ''' Loads each parameter's level byte from the EEPROM image into its own module variable. The
    ''' offsets form four blocks with gaps between them: &amp;HC00 to &amp;HC28, &amp;HC40 to
    ''' &amp;HC5A, &amp;HC80 to &amp;HCAF and &amp;HCC0 to &amp;HCD0. Bytes in the gaps are not
    ''' read. OverWriteEEpromParameterLevels527 writes the same variables back to the same offsets,
    ''' so any change to this mapping must be mirrored there.
    ''' </summary>
    Public Sub formatEEpromParameterLevels527()

        Dim i As Integer

        lcd_constrat_lev = eepromBuf527(&HC00)
        lang_selection_lev = eepromBuf527(&HC01)
        genset_def_display_lev = eepromBuf527(&HC02)
        faultHoldoffTimer_lev = eepromBuf527(&HC03)
        alarm_Relay_Timer_lev = eepromBuf527(&HC04)
        IntermittentAlmRly_lev = eepromBuf527(&HC05)
        chargeAltShutdown_lev = eepromBuf527(&HC06)
        emergencyBackup_lev = eepromBuf527(&HC07)
        exerciseDayTime_lev = eepromBuf527(&HC08)
        exerciseDuration_lev = eepromBuf527(&HC09)
        exerciseOffOnLoad_lev = eepromBuf527(&HC0A)
        exercisePeriod_lev = eepromBuf527(&HC0B)
        delayedSimulateMain_lev = eepromBuf527(&HC0C)
        AMFRemoteStarDev_lev = eepromBuf527(&HC0D)
        modemEnable_lev = eepromBuf527(&HC0E)
        sMSEnable_lev = eepromBuf527(&HC0F)
        GPRSCallEnable_lev = eepromBuf527(&HC10)
        RS485Enable_lev = eepromBuf527(&HC11)
        MODBUSAddress_lev = eepromBuf527(&HC12)
        OilPressinPSI_lev = eepromBuf527(&HC13)
        OilPressureSwPrio_lev = eepromBuf527(&HC14)
        FlashingRelayTimer_lev = eepromBuf527(&HC15)
        RTClockAdjust_lev = eepromBuf527(&HC16)
        HysteresisVoltage_lev = eepromBuf527(&HC17)
        RPMfromfrequency_lev = eepromBuf527(&HC18)
        CrankTeethCount_lev = eepromBuf527(&HC19)
        SMSonMainsChange_lev = eepromBuf527(&HC1A)
        FuelPumpLowLimit_lev = eepromBuf527(&HC1B)
        FuelPumpHighLimit_lev = eepromBuf527(&HC1C)
        OilPressSndEnable_lev = eepromBuf527(&HC1D)
        EngineTempSndEnable_lev = eepromBuf527(&HC1E)
        FuelLevelSndEnable_lev = eepromBuf527(&HC1F)
        OilTempSndEnable_lev = eepromBuf527(&HC20)
        CanTempSndEnable_lev = eepromBuf527(&HC21)
        OilPrSenderFault_lev = eepromBuf527(&HC22)
        tempSenderFault_lev = eepromBuf527(&HC23)
        FuelLevSenderFault_lev = eepromBuf527(&HC24)
        OilTempSenderFault_lev = eepromBuf527(&HC25)
        CanTempSenderFault_lev = eepromBuf527(&HC26)
        SpareSender1Fault_lev = eepromBuf527(&HC27)
        SpareSender2Fault_lev = eepromBuf527(&HC28)
        ' Second block starts at &HC40; offsets &HC29 to &HC3F are skipped.
        CurrentTansfRatio_lev = eepromBuf527(&HC40)
        EarthLeakCurrTrR_lev = eepromBuf527(&HC41)
        OvercurrentLimit_lev = eepromBuf527(&HC42)
        ExcessPowerLimit_lev = eepromBuf527(&HC43)
        OverloadTimeout_lev = eepromBuf527(&HC44)
        MainsVoltageLow_lev = eepromBuf527(&HC45)
        MainsVoltageHigh_lev = eepromBuf527(&HC46)
        MainsFrequencylow_lev = eepromBuf527(&HC47)
        MainsFrequencyHigh_lev = eepromBuf527(&HC48)
        GenLowVoltShutdown_lev = eepromBuf527(&HC49)
        GenLowVoltWarning_lev = eepromBuf527(&HC4A)
        GenHighVoltWarning_lev = eepromBuf527(&HC4B)
        GenHighVoltShutdwn_lev = eepromBuf527(&HC4C)
        LowBatteryWarning_lev = eepromBuf527(&HC4D)
        HighBatteryWarning_lev = eepromBuf527(&HC4E)
        HighBatteryShutdown_lev = eepromBuf527(&HC4F)
        MainsWaitingTimer_lev = eepromBuf527(&HC50)
        GensetContactorTim_lev = eepromBuf527(&HC51)
        MainsContactorTimer_lev = eepromBuf527(&HC52)
        MainsPhaseOrderEnabl_lev = eepromBuf527(&HC53)
        ReversePowerWarning_lev = eepromBuf527(&HC54)
        ReversePowLoaddump_lev = eepromBuf527(&HC55)
        LoadSheddingLowLimit_lev = eepromBuf527(&HC56)
        LoadSheddingHighLim_lev = eepromBuf527(&HC57)
        GenPhaseOrderLoaddmp_lev = eepromBuf527(&HC58)
        EarthLeakCurrWarn_lev = eepromBuf527(&HC59)
        EarthLeakCurrLdmp_lev = eepromBuf527(&HC5A)
        ' Third block starts at &HC80; offsets &HC5B to &HC7F are skipped.
        LowFreqShutdown_lev = eepromBuf527(&HC80)
        LowFreqWarning_lev = eepromBuf527(&HC81)
        HighFreqWarning_lev = eepromBuf527(&HC82)
        HighFreqShutdown_lev = eepromBuf527(&HC83)
        LowOilPresWarning_lev = eepromBuf527(&HC84)
        LowOilPresShutdown_lev = eepromBuf527(&HC85)
        HighTempWarning_lev = eepromBuf527(&HC86)
        HighTempShutdown_lev = eepromBuf527(&HC87)
        OilPressSenderTyp_lev = eepromBuf527(&HC88)
        CoolTempSenderTyp_lev = eepromBuf527(&HC89)
        EngineHeatingTemp_lev = eepromBuf527(&HC8A)
        EngineStartDelay_lev = eepromBuf527(&HC8B)
        PreheatTimer_lev = eepromBuf527(&HC8C)
        CrankTimer_lev = eepromBuf527(&HC8D)
        WaitBetweenStarts_lev = eepromBuf527(&HC8E)
        EngineHeatingTimer_lev = eepromBuf527(&HC8F)
        CooldownTimer_lev = eepromBuf527(&HC90)
        StopSolenoidTimer_lev = eepromBuf527(&HC91)
        NumberofStarts_lev = eepromBuf527(&HC92)
        ChokeTimer_lev = eepromBuf527(&HC93)
        EngineHeatingMeth_lev = eepromBuf527(&HC94)
        ServiceEngineHours_lev = eepromBuf527(&HC95)
        ServicePeriod_lev = eepromBuf527(&HC96)
        IdleSpeedTimer_lev = eepromBuf527(&HC97)
        GasSolenoidDelay_lev = eepromBuf527(&HC98)
        LowFuelWarning_lev = eepromBuf527(&HC99)
        LowFuelShutdown_lev = eepromBuf527(&HC9A)
        FuelConsumptionHr_lev = eepromBuf527(&HC9B)
        FuelTankCapacity_lev = eepromBuf527(&HC9C)
        CrankCutFrequency_lev = eepromBuf527(&HC9D)
        CrankStopwithOilPr_lev = eepromBuf527(&HC9E)
        CrankStopwithChar_lev = eepromBuf527(&HC9F)
        ChargeInputConnected_lev = eepromBuf527(&HCA0)
        LowRPMShutdown_lev = eepromBuf527(&HCA1)
        LowRPMWarning_lev = eepromBuf527(&HCA2)
        HighRPMWarning_lev = eepromBuf527(&HCA3)
        HighRPMShutdown_lev = eepromBuf527(&HCA4)
        FanTurnonTemp_lev = eepromBuf527(&HCA5)
        FanTurnoffTemp_lev = eepromBuf527(&HCA6)
        HighOilTempWarn_lev = eepromBuf527(&HCA7)
        HighOilTempShutd_lev = eepromBuf527(&HCA8)
        HighCanopyTmpWarn_lev = eepromBuf527(&HCA9)
        HighCanopyTmpShutd_lev = eepromBuf527(&HCAA)
        J1939Enable_lev = eepromBuf527(&HCAB)
        J1939EngineType_lev = eepromBuf527(&HCAC)
        J1939SpeedAdjust_lev = eepromBuf527(&HCAD)
        oilTempSenderType_lev = eepromBuf527(&HCAE)
        canopyTempSenderType_lev = eepromBuf527(&HCAF)
        ' Fourth block starts at &HCC0; offsets &HCB0 to &HCBF are skipped.
        DISPLAYEVENTLOG_LEV = eepromBuf527(&HCC0)
        CONTROLLERCONFIG_LEV = eepromBuf527(&HCC1)
        ELECTRICALPARAM_lev = eepromBuf527(&HCC2)
        ENGINEPARAMETERS_lev = eepromBuf527(&HCC3)
        ADJUSTDATETIME_lev = eepromBuf527(&HCC4)
        INPUTCONFIGURATION_lev = eepromBuf527(&HCC5)
        RELAYDEFINITIONS_lev = eepromBuf527(&HCC6)
        INPUTFUNCTSELECT_lev = eepromBuf527(&HCC7)
        SITEIDSTRING_lev = eepromBuf527(&HCC8)
        ENGINESERIALNUMBER_lev = eepromBuf527(&HCC9)
        MODEM1SMS1TELNO_lev = eepromBuf527(&HCCA)
        MODEM2SMS2TELNO_lev = eepromBuf527(&HCCB)
        SMS3TELNUMBER_lev = eepromBuf527(&HCCC)
        SMS4TELNUMBER_lev = eepromBuf527(&HCCD)
        SMS5TELNUMBER_lev = eepromBuf527(&HCCE)
        SMS6TELNUMBER_lev = eepromBuf527(&HCCF)
        CALIBRATIONPARAM_lev = eepromBuf527(&HCD0)

        ' The request flag is cleared only after every level byte has been copied, so code that
        ' checks it sees False only once the whole map is loaded.
        RequestForParametersLevel = Not True

        i = 0

    End Sub
    ''' <summary>
    ''' Reverse of formatEEpromParameterLevels527: writes each level variable into its byte of the
    ''' EEPROM image at the same offset the loader reads it from. The return value is assigned only
    ''' once, to an empty string, so a call that completes returns "".
    ''' </summary>
    Public Function OverWriteEEpromParameterLevels527() As String


        Dim i As Integer

        OverWriteEEpromParameterLevels527 = ""
        'PARAM_WR_CONTROL_start    
        eepromBuf527(&HC00) = CByte(lcd_constrat_lev)
        ' CByte raises OverflowException for a value below 0 or above 255, with non-integral
        ' values rounded first. Such a value stops the copy partway, and the offsets before it
        ' have already been overwritten in the buffer.
        eepromBuf527(&HC01) = CByte(lang_selection_lev)
        eepromBuf527(&HC02) = CByte(genset_def_display_lev)
        eepromBuf527(&HC03) = CByte(faultHoldoffTimer_lev)
        eepromBuf527(&HC04) = CByte(alarm_Relay_Timer_lev)
        eepromBuf527(&HC05) = CByte(IntermittentAlmRly_lev)
        eepromBuf527(&HC06) = CByte(chargeAltShutdown_lev)
        eepromBuf527(&HC07) = CByte(emergencyBackup_lev)
        eepromBuf527(&HC08) = CByte(exerciseDayTime_lev)
        eepromBuf527(&HC09) = CByte(exerciseDuration_lev)
        eepromBuf527(&HC0A) = CByte(exerciseOffOnLoad_lev)
        eepromBuf527(&HC0B) = CByte(exercisePeriod_lev)
        eepromBuf527(&HC0C) = CByte(delayedSimulateMain_lev)
        eepromBuf527(&HC0D) = CByte(AMFRemoteStarDev_lev)
        eepromBuf527(&HC0E) = CByte(modemEnable_lev)
        eepromBuf527(&HC0F) = CByte(sMSEnable_lev)
        eepromBuf527(&HC10) = CByte(GPRSCallEnable_lev)
        eepromBuf527(&HC11) = CByte(RS485Enable_lev)
        eepromBuf527(&HC12) = CByte(MODBUSAddress_lev)
        eepromBuf527(&HC13) = CByte(OilPressinPSI_lev)
        eepromBuf527(&HC14) = CByte(OilPressureSwPrio_lev)
        eepromBuf527(&HC15) = CByte(FlashingRelayTimer_lev)
        eepromBuf527(&HC16) = CByte(RTClockAdjust_lev)
        eepromBuf527(&HC17) = CByte(HysteresisVoltage_lev)
        eepromBuf527(&HC18) = CByte(RPMfromfrequency_lev)
        eepromBuf527(&HC19) = CByte(CrankTeethCount_lev)
        eepromBuf527(&HC1A) = CByte(SMSonMainsChange_lev)
        eepromBuf527(&HC1B) = CByte(FuelPumpLowLimit_lev)
        eepromBuf527(&HC1C) = CByte(FuelPumpHighLimit_lev)
        eepromBuf527(&HC1D) = CByte(OilPressSndEnable_lev)
        eepromBuf527(&HC1E) = CByte(EngineTempSndEnable_lev)
        eepromBuf527(&HC1F) = CByte(FuelLevelSndEnable_lev)
        eepromBuf527(&HC20) = CByte(OilTempSndEnable_lev)
        eepromBuf527(&HC21) = CByte(CanTempSndEnable_lev)
        eepromBuf527(&HC22) = CByte(OilPrSenderFault_lev)
        eepromBuf527(&HC23) = CByte(tempSenderFault_lev)
        eepromBuf527(&HC24) = CByte(FuelLevSenderFault_lev)
        eepromBuf527(&HC25) = CByte(OilTempSenderFault_lev)
        eepromBuf527(&HC26) = CByte(CanTempSenderFault_lev)
        eepromBuf527(&HC27) = CByte(SpareSender1Fault_lev)
        eepromBuf527(&HC28) = CByte(SpareSender2Fault_lev)
        ' Second block at &HC40, matching the loader's layout byte for byte.
        eepromBuf527(&HC40) = CByte(CurrentTansfRatio_lev)
        eepromBuf527(&HC41) = CByte(EarthLeakCurrTrR_lev)
        eepromBuf527(&HC42) = CByte(OvercurrentLimit_lev)
        eepromBuf527(&HC43) = CByte(ExcessPowerLimit_lev)
        eepromBuf527(&HC44) = CByte(OverloadTimeout_lev)
        eepromBuf527(&HC45) = CByte(MainsVoltageLow_lev)
        eepromBuf527(&HC46) = CByte(MainsVoltageHigh_lev)
        eepromBuf527(&HC47) = CByte(MainsFrequencylow_lev)
        eepromBuf527(&HC48) = CByte(MainsFrequencyHigh_lev)
        eepromBuf527(&HC49) = CByte(GenLowVoltShutdown_lev)
        eepromBuf527(&HC4A) = CByte(GenLowVoltWarning_lev)
        eepromBuf527(&HC4B) = CByte(GenHighVoltWarning_lev)
        eepromBuf527(&HC4C) = CByte(GenHighVoltShutdwn_lev)
        eepromBuf527(&HC4D) = CByte(LowBatteryWarning_lev)
        eepromBuf527(&HC4E) = CByte(HighBatteryWarning_lev)
        eepromBuf527(&HC4F) = CByte(HighBatteryShutdown_lev)
        eepromBuf527(&HC50) = CByte(MainsWaitingTimer_lev)
        eepromBuf527(&HC51) = CByte(GensetContactorTim_lev)
        eepromBuf527(&HC52) = CByte(MainsContactorTimer_lev)
        eepromBuf527(&HC53) = CByte(MainsPhaseOrderEnabl_lev)
        eepromBuf527(&HC54) = CByte(ReversePowerWarning_lev)
        eepromBuf527(&HC55) = CByte(ReversePowLoaddump_lev)
        eepromBuf527(&HC56) = CByte(LoadSheddingLowLimit_lev)
        eepromBuf527(&HC57) = CByte(LoadSheddingHighLim_lev)
        eepromBuf527(&HC58) = CByte(GenPhaseOrderLoaddmp_lev)
        eepromBuf527(&HC59) = CByte(EarthLeakCurrWarn_lev)
        eepromBuf527(&HC5A) = CByte(EarthLeakCurrLdmp_lev)
        ' Third block at &HC80, matching the loader.
        eepromBuf527(&HC80) = CByte(LowFreqShutdown_lev)
        eepromBuf527(&HC81) = CByte(LowFreqWarning_lev)
        eepromBuf527(&HC82) = CByte(HighFreqWarning_lev)
        eepromBuf527(&HC83) = CByte(HighFreqShutdown_lev)
        eepromBuf527(&HC84) = CByte(LowOilPresWarning_lev)
        eepromBuf527(&HC85) = CByte(LowOilPresShutdown_lev)
        eepromBuf527(&HC86) = CByte(HighTempWarning_lev)
        eepromBuf527(&HC87) = CByte(HighTempShutdown_lev)
        eepromBuf527(&HC88) = CByte(OilPressSenderTyp_lev)
        eepromBuf527(&HC89) = CByte(CoolTempSenderTyp_lev)
        eepromBuf527(&HC8A) = CByte(EngineHeatingTemp_lev)
        eepromBuf527(&HC8B) = CByte(EngineStartDelay_lev)
        eepromBuf527(&HC8C) = CByte(PreheatTimer_lev)
        eepromBuf527(&HC8D) = CByte(CrankTimer_lev)
        eepromBuf527(&HC8E) = CByte(WaitBetweenStarts_lev)
        eepromBuf527(&HC8F) = CByte(EngineHeatingTimer_lev)
        eepromBuf527(&HC90) = CByte(CooldownTimer_lev)
        eepromBuf527(&HC91) = CByte(StopSolenoidTimer_lev)
        eepromBuf527(&HC92) = CByte(NumberofStarts_lev)
        eepromBuf527(&HC93) = CByte(ChokeTimer_lev)
        eepromBuf527(&HC94) = CByte(EngineHeatingMeth_lev)
        eepromBuf527(&HC95) = CByte(ServiceEngineHours_lev)
        eepromBuf527(&HC96) = CByte(ServicePeriod_lev)
        eepromBuf527(&HC97) = CByte(IdleSpeedTimer_lev)
        eepromBuf527(&HC98) = CByte(GasSolenoidDelay_lev)
        eepromBuf527(&HC99) = CByte(LowFuelWarning_lev)
        eepromBuf527(&HC9A) = CByte(LowFuelShutdown_lev)
        eepromBuf527(&HC9B) = CByte(FuelConsumptionHr_lev)
        eepromBuf527(&HC9C) = CByte(FuelTankCapacity_lev)
        eepromBuf527(&HC9D) = CByte(CrankCutFrequency_lev)
        eepromBuf527(&HC9E) = CByte(CrankStopwithOilPr_lev)
        eepromBuf527(&HC9F) = CByte(CrankStopwithChar_lev)
        eepromBuf527(&HCA0) = CByte(ChargeInputConnected_lev)
        eepromBuf527(&HCA1) = CByte(LowRPMShutdown_lev)
        eepromBuf527(&HCA2) = CByte(LowRPMWarning_lev)
        eepromBuf527(&HCA3) = CByte(HighRPMWarning_lev)
        eepromBuf527(&HCA4) = CByte(HighRPMShutdown_lev)
        eepromBuf527(&HCA5) = CByte(FanTurnonTemp_lev)
        eepromBuf527(&HCA6) = CByte(FanTurnoffTemp_lev)
        eepromBuf527(&HCA7) = CByte(HighOilTempWarn_lev)
        eepromBuf527(&HCA8) = CByte(HighOilTempShutd_lev)
        eepromBuf527(&HCA9) = CByte(HighCanopyTmpWarn_lev)
        eepromBuf527(&HCAA) = CByte(HighCanopyTmpShutd_lev)
        eepromBuf527(&HCAB) = CByte(J1939Enable_lev)
        eepromBuf527(&HCAC) = CByte(J1939EngineType_lev)
        eepromBuf527(&HCAD) = CByte(J1939SpeedAdjust_lev)
        eepromBuf527(&HCAE) = CByte(oilTempSenderType_lev)
        eepromBuf527(&HCAF) = CByte(canopyTempSenderType_lev)
        ' Fourth block at &HCC0, matching the loader.
        eepromBuf527(&HCC0) = CByte(DISPLAYEVENTLOG_LEV)
        eepromBuf527(&HCC1) = CByte(CONTROLLERCONFIG_LEV)
        eepromBuf527(&HCC2) = CByte(ELECTRICALPARAM_lev)
        eepromBuf527(&HCC3) = CByte(ENGINEPARAMETERS_lev)
        eepromBuf527(&HCC4) = CByte(ADJUSTDATETIME_lev)
        eepromBuf527(&HCC5) = CByte(INPUTCONFIGURATION_lev)
        eepromBuf527(&HCC6) = CByte(RELAYDEFINITIONS_lev)
        eepromBuf527(&HCC7) = CByte(INPUTFUNCTSELECT_lev)
        eepromBuf527(&HCC8) = CByte(SITEIDSTRING_lev)
        eepromBuf527(&HCC9) = CByte(ENGINESERIALNUMBER_lev)
        eepromBuf527(&HCCA) = CByte(MODEM1SMS1TELNO_lev)
        eepromBuf527(&HCCB) = CByte(MODEM2SMS2TELNO_lev)
        eepromBuf527(&HCCC) = CByte(SMS3TELNUMBER_lev)
        eepromBuf527(&HCCD) = CByte(SMS4TELNUMBER_lev)
        eepromBuf527(&HCCE) = CByte(SMS5TELNUMBER_lev)
        eepromBuf527(&HCCF) = CByte(SMS6TELNUMBER_lev)
        eepromBuf527(&HCD0) = CByte(CALIBRATIONPARAM_lev)

        'PARAM_WR_CONTROL_end  

        i = 0


    End Function

    ''' <summary>
    ''' Fills AlarmTypestr with alarm texts split from the "AlarmsDef_en" language entry. Text n of
    ''' the entry becomes AlarmTypestr(n), so the order of texts in the entry decides which event
    ''' code gets which label in FormatEventLogMsg.
    ''' </summary>
    Private Sub getEventDataStrings()
        Dim i As Integer
        Dim TempStr(200) As String


        ' For 547 and 543k the array is resized to 144 slots (0 to 143), which reaches &H8F, the
        ' highest index FormatEventLogMsg uses. ReDim without Preserve discards any texts already
        ' stored. For 545 the array keeps whatever size it already had.
        If chooseDevice = "547" Or chooseDevice = "543k" Then
            ReDim AlarmTypestr(143)
        End If

        If chooseDevice = "545" Or chooseDevice = "547" Or chooseDevice = "543k" Then
            ' Split replaces TempStr with one element per comma-separated text. Every element must
            ' fit in AlarmTypestr, or the copy loop indexes past its end. For any other device
            ' string, TempStr keeps its 201 Nothing entries, and the loop copies those instead.
            TempStr = Split(LangugaeManagment.LangBufferHash("AlarmsDef_en"), ",")
        End If

        For i = 0 To UBound(TempStr)
            AlarmTypestr(i) = TempStr(i)
        Next i

        i = 0

    End Sub

    ''' <summary>
    ''' Decodes one event record starting at EventLog527(ptr) into a single report line in
    ''' strReportBuilder. Byte 0 is the event code, bytes 1 to 4 a packed time stamp, byte 5 the
    ''' mode bits, byte 6 the run state and byte 7 a value shown divided by 100. Bytes &amp;H08 to
    ''' &amp;H32 hold measurements, so indices ptr through ptr + &amp;H32 must all exist.
    ''' </summary>
    Public Sub FormatEventLogMsg(ByVal ptr As Integer)

        Dim i As Integer
        Dim speed As Integer
        Dim temp As Double
        ' In VB.NET an As clause covers every name before it in the list, so all six of these are
        ' Double; the same holds for the other multi-name lines here.
        Dim AmBCtx, AmCAtx, AmABtx, AvBCtx, AvCAtx, AvABtx As Double
        Dim Iatx, Ibtx, Ictx As Double
        Dim PO As Double
        Dim freq, freqMax As Double
        Dim CurOilPres As Double
        Dim BfFl As Double
        Dim Battery As Double
        Dim CEmptctr, bfFuVoltx As Integer
        Dim VbfFlSng As String
        Dim DateString As String
        Dim TimeString As String
        Dim ChildAlarmtxt As String
        Dim stMon, stDay, stYear, stHour, stMin, stSec As Integer


        Dim EL_CHARGEFAILTEXT As String = "--"
        Dim EL_LOWOILPRTEXT As String = "--"
        Dim lblChildAlarmtxt As String = "--"
        Dim lblEvtCode As String

        ' A fresh empty builder is made up front, so code 255 leaves strReportBuilder empty
        ' instead of holding the previous record's line.
        strReportBuilder = New System.Text.StringBuilder

        Dim str123 As String

        str123 = ""
        lblEvtCode = "--"

        DateString = ""
        TimeString = ""
        ChildAlarmtxt = ""

        Dim tempData(8) As Double
        Dim AlarmBin As Integer = 255

        For i = 0 To 8
            tempData(i) = 0
        Next


        ' The raw code byte is also kept in event_data_copy for use outside this method.
        AlarmBin = EventLog527(ptr + 0)
        event_data_copy = AlarmBin


        ' Only the top five bits of byte 5 select the mode; the low three are masked off, so &H13
        ' reads as &H10 and shows as AUTO.
        Dim GenState As Integer = EventLog527(ptr + 5) And &HF8
        Dim RunState As Integer = EventLog527(ptr + 6)


        Dim chldalm As Integer = 0

        ' chldalm is the code plus &H20. It selects the range below and is also the AlarmTypestr
        ' index: code &H0A gives &H2A, so its text is AlarmTypestr(42).
        chldalm = AlarmBin + &H20

        Dim stAddr As Integer = 0

        ' Code 255 marks an empty slot. No label, time stamp or measurement is decoded, and the
        ' report stays empty.
        If AlarmBin > 254 Then
            ChildAlarmtxt = "NOT RECORDED"
        Else

            ' Codes &H00 to &H1F are shutdowns. The first eight (&H00 to &H07) are input alarms
            ' whose text comes from mainForm.FormatAlarm547, and the label is read from
            ' alarmstrtoEvent right after that call.
            If chldalm >= &H20 And chldalm <= &H3F Then

                If chldalm >= &H20 And chldalm <= &H27 Then
                    mainForm.FormatAlarm547(setEventInputAlarmByte(AlarmBin), 1, "Shutdown")

                    lblEvtCode = alarmstrtoEvent
                Else
                    ' Codes &H08 to &H1F map to AlarmTypestr(&H28) through AlarmTypestr(&H3F).
                    chldalm = AlarmBin + &H20
                    lblEvtCode = "Shutdown:" & AlarmTypestr.GetValue(chldalm)
                End If

            ElseIf chldalm >= &H40 And chldalm <= &H5F Then

                ' Codes &H20 to &H3F are load dumps. For &H20 to &H27, &H20 is subtracted so
                ' setEventInputAlarmByte again gets an input number 0 to 7; code &H23 passes 3.
                If chldalm >= &H40 And chldalm <= &H47 Then
                    mainForm.FormatAlarm547(setEventInputAlarmByte(AlarmBin - &H20), 1, "Loaddump")
                    lblEvtCode = alarmstrtoEvent
                Else
                    ' Codes &H28 to &H3F use AlarmTypestr(&H48) through AlarmTypestr(&H5F).
                    chldalm = AlarmBin + &H20
                    lblEvtCode = "Loaddump:" & AlarmTypestr.GetValue(chldalm)
                End If

            ElseIf chldalm >= &H60 And chldalm <= &H7F Then

                ' Codes &H40 to &H5F: &H40 to &H47 go to FormatAlarm547 as "Alarm" after
                ' subtracting &H40. The rest are labelled Warning from AlarmTypestr(&H68) through
                ' AlarmTypestr(&H7F).
                If chldalm >= &H60 And chldalm <= &H67 Then
                    mainForm.FormatAlarm547(setEventInputAlarmByte(AlarmBin - &H40), 1, "Alarm")
                    lblEvtCode = alarmstrtoEvent
                Else
                    chldalm = AlarmBin + &H20
                    lblEvtCode = "Warning:" & AlarmTypestr.GetValue(chldalm)
                End If

            ElseIf chldalm >= &H80 And chldalm <= &H8F Then
                ' Codes &H60 to &H6F are further warnings at AlarmTypestr(&H80) through
                ' AlarmTypestr(&H8F), the top of the 144-slot table. Codes &H70 to &H7F match no
                ' branch, so their label stays "--".
                chldalm = AlarmBin + &H20
                lblEvtCode = "Warning:" & AlarmTypestr.GetValue(chldalm)

            ElseIf AlarmBin >= &H80 And AlarmBin <= &HBF Then
                ' Codes &H80 to &HBF are mode changes, recognised by the code byte alone; the mode
                ' text itself comes from byte 5.
                lblEvtCode = "Mode Change"

                If (GenState = &H8) Then
                    EL_CHARGEFAILTEXT = "MANUAL"
                ElseIf (GenState = &H10) Then
                    EL_CHARGEFAILTEXT = "AUTO"
                ElseIf (GenState = &H20) Then
                    EL_CHARGEFAILTEXT = "OFF"
                ElseIf (GenState = &H40) Then
                    EL_CHARGEFAILTEXT = "TEST"
                ElseIf (GenState = &H80) Then
                    EL_CHARGEFAILTEXT = "LOAD TEST"
                End If

            ElseIf AlarmBin = &HFE Then

                ' Code &HFE is a periodic snapshot and still gets the full time stamp and
                ' measurements below.
                lblEvtCode = "Periodic Record"
                lblChildAlarmtxt = "Periodic Record"

            ElseIf AlarmBin >= &HC0 And AlarmBin <= &HFD Then

                ' Codes &HC0 to &HFD are state changes; run-state values above 9 show as "--".
                lblEvtCode = "State Change"

                If (RunState = &H0) Then
                    EL_LOWOILPRTEXT = "Load On Mains"
                ElseIf (RunState = &H1) Then
                    EL_LOWOILPRTEXT = "Wait Before Fuel"
                ElseIf (RunState = &H2) Then
                    EL_LOWOILPRTEXT = "Wait Before/Between Starts"
                ElseIf (RunState = &H3) Then
                    EL_LOWOILPRTEXT = "Start Timer"
                ElseIf (RunState = &H4) Then
                    EL_LOWOILPRTEXT = "Engine Heating"
                ElseIf (RunState = &H5) Then
                    EL_LOWOILPRTEXT = "Genset Contactor Timer"
                ElseIf (RunState = &H6) Then
                    EL_LOWOILPRTEXT = "Load On Genset"
                ElseIf (RunState = &H7) Then
                    EL_LOWOILPRTEXT = "Mains Contactor Timer"
                ElseIf (RunState = &H8) Then
                    EL_LOWOILPRTEXT = "Cooldown Timer"
                ElseIf (RunState = &H9) Then
                    EL_LOWOILPRTEXT = "Stop Timer"
                Else
                    EL_LOWOILPRTEXT = "--"
                End If

            End If

            stMon = 0
            stDay = 0
            stYear = 0

            ' The four stamp bytes are packed bit fields. Byte ptr+1 holds seconds/2 in bits 0 to
            ' 4 and the low three minute bits in bits 5 to 7. Byte ptr+2 holds the high three
            ' minute bits in bits 0 to 2 and the hour in bits 3 to 7. Byte ptr+3 holds the month
            ' in bits 0 to 4 and the low three day bits in bits 5 to 7. Byte ptr+4 holds the top
            ' day bit in bit 0 and the year offset in bits 1 to 7.
            stMon = (EventLog527(ptr + 1 + 2) >> 0) And &H1F
            stDay = (EventLog527(ptr + 1 + 2) >> 5) And &H7
            stDay = stDay + ((EventLog527(ptr + 1 + 3) >> 0) And &H1) * 8

            ' The seven-bit field is an offset added to 2000, so raw values 0 to 127 cover 128
            ' years.
            stYear = ((EventLog527(ptr + 1 + 3) >> 1) And &H7F) + 2000
            stHour = (EventLog527(ptr + 1 + 1) >> 3) And &H1F

            ' Example: ptr+1 = &H6A and ptr+2 = &H61 give minutes 3 + 1*8 = 11 and hour &H61 >> 3
            ' = 12.
            stMin = (EventLog527(ptr + 1 + 0) >> 5) And &H7
            stMin = stMin + ((EventLog527(ptr + 1 + 1) >> 0) And &H7) * 8

            ' Seconds are stored halved, so only even values 0 to 62 appear; &H6A has low bits
            ' &H0A, giving 20.
            stSec = ((EventLog527(ptr + 1 + 0) >> 0) And &H1F) * 2

            DateString = ""
            TimeString = ""

            ' The date is written year.day.month, and no part is zero-padded; the time is likewise
            ' unpadded, for example 12:5:0.
            DateString = stYear.ToString & "." & stDay.ToString & "." & stMon.ToString
            TimeString = stHour.ToString & ":" & stMin.ToString & ":" & stSec.ToString

            GenState = EventLog527(ptr + 5) And &HF8
            RunState = EventLog527(ptr + 6)
            ' Byte 7 is shown divided by 100, so 250 appears as 2.5.
            BfFl = EventLog527(ptr + 7) / 100

            ' Both texts are decoded here for every recorded code, each with an Else giving "--",
            ' so the mode and run-state fields in the report always come from this block.
            If (RunState = &H0) Then
                EL_LOWOILPRTEXT = "Load On Mains"
            ElseIf (RunState = &H1) Then
                EL_LOWOILPRTEXT = "Wait Before Fuel"
            ElseIf (RunState = &H2) Then
                EL_LOWOILPRTEXT = "Wait Before/Between Starts"
            ElseIf (RunState = &H3) Then
                EL_LOWOILPRTEXT = "Start Timer"
            ElseIf (RunState = &H4) Then
                EL_LOWOILPRTEXT = "Engine Heating"
            ElseIf (RunState = &H5) Then
                EL_LOWOILPRTEXT = "Genset Contactor Timer"
            ElseIf (RunState = &H6) Then
                EL_LOWOILPRTEXT = "Load On Genset"
            ElseIf (RunState = &H7) Then
                EL_LOWOILPRTEXT = "Mains Contactor Timer"
            ElseIf (RunState = &H8) Then
                EL_LOWOILPRTEXT = "Cooldown Timer"
            ElseIf (RunState = &H9) Then
                EL_LOWOILPRTEXT = "Stop Timer"
            Else
                EL_LOWOILPRTEXT = "--"
            End If

            If (GenState = &H8) Then
                EL_CHARGEFAILTEXT = "MANUAL"
            ElseIf (GenState = &H10) Then
                EL_CHARGEFAILTEXT = "AUTO"
            ElseIf (GenState = &H20) Then
                EL_CHARGEFAILTEXT = "OFF"
            ElseIf (GenState = &H40) Then
                EL_CHARGEFAILTEXT = "TEST"
            ElseIf (GenState = &H80) Then
                EL_CHARGEFAILTEXT = "LOAD TEST"
            Else
                EL_CHARGEFAILTEXT = "--"
            End If

            ' CWord combines the two bytes of each pair. The Am values come from &H0A to &H0F and
            ' the Av values from &H10 to &H15, but the report lists Av before Am.
            AmABtx = CWord(EventLog527(ptr + &HA), EventLog527(ptr + &HB))
            AmBCtx = CWord(EventLog527(ptr + &HC), EventLog527(ptr + &HD))
            AmCAtx = CWord(EventLog527(ptr + &HE), EventLog527(ptr + &HF))
            AvABtx = CWord(EventLog527(ptr + &H10), EventLog527(ptr + &H11))
            AvBCtx = CWord(EventLog527(ptr + &H12), EventLog527(ptr + &H13))
            AvCAtx = CWord(EventLog527(ptr + &H14), EventLog527(ptr + &H15))
            Iatx = CWord(EventLog527(ptr + &H16), EventLog527(ptr + &H17))
            Ibtx = CWord(EventLog527(ptr + &H18), EventLog527(ptr + &H19))
            Ictx = CWord(EventLog527(ptr + &H1A), EventLog527(ptr + &H1B))
            ' CEmptctr is an Integer; this is the field printed with the kW suffix.
            CEmptctr = CWord(EventLog527(ptr + &H8), EventLog527(ptr + &H9))
            ' Frequency, maximum frequency, oil pressure and battery are built inline with the low
            ' byte first and divided by 10: bytes &HF4 and &H01 give (244 + 256) / 10 = 50.
            freq = (EventLog527(ptr + &H1C) + 256 * EventLog527(ptr + &H1D)) / 10
            speed = CWord(EventLog527(ptr + &H1E), EventLog527(ptr + &H1F))
            freqMax = (EventLog527(ptr + &H20) + 256 * EventLog527(ptr + &H21)) / 10
            CurOilPres = (EventLog527(ptr + &H22) + 256 * EventLog527(ptr + &H23)) / 10
            temp = CWord(EventLog527(ptr + &H24), EventLog527(ptr + &H25))
            PO = CWord(EventLog527(ptr + &H26), EventLog527(ptr + &H27))
            Battery = (EventLog527(ptr + &H28) + 256 * EventLog527(ptr + &H29)) / 10

            ' Eight single bytes at &H2A to &H31, each divided by 8 as a Double, so 100 gives
            ' 12.5.
            For i = 0 To 7
                tempData(i) = CDbl(EventLog527(ptr + &H2A + i) / 8)
            Next
            ' CInt rounds halves to the even neighbour, so 100 / 8 = 12.5 becomes 12 and 108 / 8 =
            ' 13.5 becomes 14.
            bfFuVoltx = CInt(EventLog527(ptr + &H32) / 8)
            VbfFlSng = ""
            For i = 0 To 7
                ' Each value's full text is followed by "V-". For
                ' example, 12.5 becomes "12.5V-" and 0 becomes "0V-".
                VbfFlSng = VbfFlSng & tempData(i).ToString & "V-"
            Next
            ' Only the last character is removed, so the field ends in "V", as in
            ' "12.5V-0V-...-0V". Eight values are always appended first, so the string is never
            ' empty here.
            VbfFlSng = VbfFlSng.Substring(0, VbfFlSng.Length - 1)

            ' The builder is replaced again so the line starts empty, and the single Append writes
            ' the whole record.
            strReportBuilder = Nothing
            strReportBuilder = New System.Text.StringBuilder

            ' Writes 25 fields separated by ";" in this fixed order: label, date, time, mode, run
            ' state, rpm, frequency, maximum frequency, byte 7 value, kW, three Av, three Am,
            ' three currents, oil pressure, temperature, percent, single voltage, battery and the
            ' eight-voltage list. ToString follows the current culture, so the decimal mark may be
            ' a comma.
            strReportBuilder.Append(lblEvtCode & ";" & DateString & ";" & TimeString & ";" & EL_CHARGEFAILTEXT.ToString & ";" & EL_LOWOILPRTEXT & ";" _
                                        & speed.ToString & "rpm;" & freq.ToString & "Hz;" & freqMax.ToString & "Hz;" & BfFl.ToString & ";" _
                                        & CEmptctr.ToString & "kW;" & AvABtx.ToString & ";" & AvBCtx.ToString & ";" & AvCAtx.ToString & ";" _
                                        & AmABtx.ToString & ";" & AmBCtx.ToString & ";" & AmCAtx.ToString & ";" _
                                        & Iatx.ToString & "A;" & Ibtx.ToString & "A;" & Ictx.ToString & "A;" _
                                         & CurOilPres.ToString & "bar;" & temp.ToString & "°C;" & PO.ToString & "%;" & bfFuVoltx.ToString & "V;" & Battery.ToString & "V;" & VbfFlSng)

        End If

    End Sub

End Module
