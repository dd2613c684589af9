' Holds the application-wide state that the forms share, as one module: file-name constants,
' status flags, one instance of each settings and parameters form, Double fields named for mains,
' generator and engine readings, byte buffers with matching check arrays, and one field per device
' setting plus matching _lev integers. Because it is a module, every member is shared and is set
' up once by the module's initializer before first use. Any form therefore reads and writes the
' same values, and no call order is enforced beyond that initialization. A few helpers sit
' alongside the data. clearTabPage empties a tab page while keeping the shared progress controls
' alive. HexToDec and DecToHex reread digit strings between bases. loByte and hiByte split a word
' into bytes. Two RtlMoveMemory declarations copy raw memory into a Byte or an Integer.
Imports System.Threading.Thread
Imports System.Media.SoundPlayer
Imports System.Io.File
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Xml
Imports ADODB
Imports System.Net.NetworkInformation


Partial Module modFunctions

    ''' <summary>
    ''' Both flags start False as Boolean defaults until some caller sets them.
    ''' </summary>
    Public isContinue As Boolean
    Public issettingsChange As Boolean
    ''' <summary>
    ''' These names carry no drive, so if passed to file APIs they resolve against the process's
    ''' current directory; reportFile also includes a reports subfolder.
    ''' </summary>
    Public Const ggsFile As String = "J33Y01A.xml"

    Public Const parametersFile As String = "parameters.txt"
    Public Const reportFile As String = "reports\report.txt"
    ''' <summary>
    ''' Read from Application.ProductVersion once, during module initialization, and not refreshed
    ''' afterwards; as a plain field, any code can overwrite it.
    ''' </summary>
    Public softwareVersion As String = Application.ProductVersion

    ''' <summary>
    ''' clearTabPage spares exactly these two controls from disposal, so they survive a page being
    ''' emptied and can be placed on another page. picProgress starts as Nothing, while
    ''' lblPercentage is created with the module.
    ''' </summary>
    Public picProgress As pictureBox
    Public lblPercentage As New Label

    ''' <summary>Disposes the controls on a tab page, except the shared picProgress and lblPercentage, then empties it.</summary>
    Public Sub clearTabPage(ByVal page As TabPage)
        ' Walks from the last index down because disposing a child control also removes it from
        ' its parent's Controls, which would shift later indexes and skip items in a forward loop.
        For i As Integer = page.Controls.Count - 1 To 0 Step -1
            ' IsNot compares references, so only these exact shared instances are spared; while
            ' picProgress is still Nothing, no control matches it and every other control is
            ' disposed.
            If page.Controls(i) IsNot picProgress AndAlso page.Controls(i) IsNot lblPercentage Then page.Controls(i).Dispose()
        Next
        ' What remains here is at most the two shared controls; Clear detaches them from this page
        ' without disposing them, and on a page holding neither the collection is already empty.
        page.Controls.Clear()
    End Sub

    Public isSettingOK As Boolean
    Public GlbCOMPortSelected As Boolean = False
    ''' <summary>
    ''' Starts True, unlike the other status flags in this group, which all start False.
    ''' </summary>
    Public isMainsOK As Boolean = True
    Public threeButton As Boolean = False

    Public ComPortActivation As Boolean = False

    ''' <summary>
    ''' Keys 0 to 7 map to eight-character strings of '0' and '1'; keys 0 to 3 have a '1' in the
    ''' second position and keys 4 to 7 do not.
    ''' </summary>
    Private ReadOnly dictOf329Led As New Dictionary(Of Integer, String)() From {
                        {0, "01000010"}, {1, "01000100"}, {2, "01010000"}, {3, "01001000"}, {4, "00000010"}, {5, "00000100"}, {6, "00010000"}, {7, "00001000"}
                    }
    ''' <summary>
    ''' Holds the same eight strings as dictOf329Led under different keys, e.g. key 0 gives
    ''' "01010000" here but "01000010" there, so using the wrong table changes which string an index
    ''' yields.
    ''' </summary>
    Private ReadOnly dictOf3xxLed As New Dictionary(Of Integer, String)() From {
                        {0, "01010000"}, {1, "01001000"}, {2, "01000100"}, {3, "01000010"}, {4, "00010000"}, {5, "00001000"}, {6, "00000100"}, {7, "00000010"}
                    }

    ''' <summary>
    ''' Integer fields default to 0, so comparisons against PCFirmware545 see 0 until a version has
    ''' been stored; isFirmwareReaded starts False.
    ''' </summary>
    Public DeviceFirmwareVersion As Integer
    Public DeviceID As Integer
    Public Const PCFirmware545 As Integer = 7
    Public isFirmwareReaded As Boolean

    Public chkMuteChecked As Boolean
    ''' <summary>
    ''' A mutable Double rather than a Const, so its value is shared and can be changed at run time;
    ''' isPsi and isFahrenayt both start False.
    ''' </summary>
    Public psiToBar As Double = 1.4503861
    Public isPsi, isFahrenayt As Boolean

    Public OpenLog As Boolean
    Public LocRM As Resources.ResourceManager
    Public reg_language As String

    Public wakeUp As Boolean

    Public maxDataSize As Integer
    Public autoAdjust As Boolean
    Public audibleWarning As Boolean
    Public soundFile, language As String

    Public serialport As Integer
    Public updateTime As Integer
    Public networkEnable As Boolean
    Public webServer As String
    Public serverId As String

    Public swVersion As String
    Public internetUpdate As Boolean

    Public saveContinue As Boolean
    Public useSameGSM As Integer
    Public mainAcildi As Boolean
    Public showGaugesInDesignMode As Boolean
    Public saveParametersToDevice As Boolean
    Public saveParametersToFile As Boolean
    Public saveAsParametersToFile As Boolean

    Public chooseDevice As String
    Public OSChooseDevice As String

    Public journalCount As Integer

    Public devicePassword As String
    Public passwordForDevice As Boolean
    Public userPassword As String
    Public networkPassword As String
    Public remoteServerId As Integer
    Public company_id As String

    Public isGaugeFromOpen As Boolean
    Public isDeviceConnected As Boolean

    ''' <summary>
    ''' One As clause covers both names; each starts as Nothing.
    ''' </summary>
    Public gaugeForm, chartForm As Form

    ''' <summary>
    ''' Each form below is constructed when the module initializes, so every window exists as one
    ''' shared instance from start-up, and all their constructors run even if only one window is
    ''' ever shown.
    ''' </summary>
    Public mainForm As New frmMain
    Public mainSettings As New frmSettings
    Public paramWindow As New frmParameters
    Public paramWindow547 As New frmParameters547
    Public paramWindow2215 As New frmParameter215
    Public paramWindow319 As New frmParameters319
    Public paramWindow319J As New frmParameter319J
    Public paramWindow309 As New frmParameters309
    Public paramWindow527 As New frmParameter527
    Public paramWindow553 As New frmParameters553
    Public paramWindow119 As New frmParameters119
    Public paramWindow109 As New frmParameters109
    Public paramWindow557 As New frmParameters557
    Public paramWindow509 As New frmParameters509
    Public paramWindow519 As New frmParameters519
    Public paramwindow517 As New frmParameters517
    Public paramWindow517J As New frmParameters517J
    Public paramWindow327 As New frmParameters327
    Public paramWindow329 As New frmParameters329
    Public paramWindow227 As New frmParameters227
    Public paramWindow217 As New frmParameters217
    Public paramWindow543 As New frmParameters543
    Public paramWindow507J As New frmParameters507J

    Public isDownloadingParameters As Boolean = False

    Public saveOptions As Boolean

    ''' <summary>
    ''' These COM Scripting.Dictionary fields stay Nothing until assigned, so none of their members
    ''' may be called before that.
    ''' </summary>
    Public gaugeNames As Scripting.Dictionary
    Public gaugeVariables As Scripting.Dictionary
    Public gaugeControls As Scripting.Dictionary
    Public gaugeValues As Scripting.Dictionary
    Public gaugeUnits As Scripting.Dictionary

    Public lanComputerName As String
    Public internetComputerIP As String
    Public internetComputerName As String
    ''' <summary>
    ''' Dim at module level makes these Private; the three controls are created with the module and
    ''' cannot be reached from other modules.
    ''' </summary>
    Dim groupBox1 As New GroupBox
    Dim ctlTestGauge1 As New AGauge
    Dim picTest As New pictureBox

    Private tmpDaysToServices As Double

    Private ctl As Control
    Private ctl2 As Control

    Public isWritingToDevice As Boolean

    ''' <summary>
    ''' One StringBuilder shared by every caller, so text appended in one place accumulates after
    ''' earlier text until something clears it.
    ''' </summary>
    Public strReportBuilder As New StringBuilder
    ''' <summary>
    ''' Created empty with no columns; columns must be added before rows can hold values.
    ''' </summary>
    Public dtTableEventLog As New DataTable
    Public GaugeAcik As Boolean

    ''' <summary>
    ''' These Double readings start at 0.0; each phase is its own field rather than an array
    ''' element, so code working per phase must pick the field by name.
    ''' </summary>
    Public networkVoltagePhaseR As Double
    Public networkVoltagePhaseS As Double
    Public networkVoltagePhaseT As Double
    Public networkVoltagePhaseRS As Double
    Public networkVoltagePhaseST As Double
    Public networkVoltagePhaseTR As Double

    Public networkCurrentPhaseR As Double
    Public networkCurrentPhaseS As Double
    Public networkCurrentPhaseT As Double
    Public networkFrequency As Double

    Public networkKWPhaseR As Double
    Public networkKWPhaseS As Double
    Public networkKWPhaseT As Double
    Public networkKVAPhaseR As Double
    Public networkKVAPhaseS As Double
    Public networkKVAPhaseT As Double
    Public networkKVArPhaseR As Double
    Public networkKVArPhaseS As Double
    Public networkKVArPhaseT As Double
    Public networkCosPhiPhaseR As Double
    Public networkCosPhiPhaseS As Double
    Public networkCosPhiPhaseT As Double
    Public networkKW As Double
    Public networkKVA As Double
    Public networkKVAr As Double
    Public networkCosPhi As Double
    Public generatorVoltagePhaseU As Double
    Public generatorVoltagePhaseV As Double
    Public generatorVoltagePhaseW As Double
    Public generatorVoltagePhaseUV As Double
    Public generatorVoltagePhaseVW As Double
    Public generatorVoltagePhaseWU As Double
    Public generatorCurrentPhaseU As Double
    Public generatorCurrentPhaseV As Double
    Public generatorCurrentPhaseW As Double
    Public generatorFrequency As Double

    Public generatorKWPhaseU As Double
    Public generatorKWPhaseV As Double
    Public generatorKWPhaseW As Double
    Public generatorKVAPhaseU As Double
    Public generatorKVAPhaseV As Double
    Public generatorKVAPhaseW As Double
    Public generatorKVArPhaseU As Double
    Public generatorKVArPhaseV As Double
    Public generatorKVArPhaseW As Double
    Public generatorCosPhiPhaseU As Double
    Public generatorCosPhiPhaseV As Double
    Public generatorCosPhiPhaseW As Double
    Public generatorKW As Double
    Public generatorKVA As Double
    Public generatorKVAr As Double
    Public generatorCosPhi As Double
    Public ADC_OIL As Double
    Public ADC_TEMP As Double
    Public ADC_SPARE As Double
    Public ADC_BATT As Double
    Public oilPressure As Double
    Public oilTemperature As Double
    Public canOpyTemperature As Double
    Public waterTemperature As Double
    Public fuelLevel As Double
    Public batteryVoltage As Double
    Public earthCurrent As Double
    Public gaugeRPM As Double
    Public mainsFrequency As Double
    ''' <summary>
    ''' A single As clause at the end of a comma list gives every listed name that type, so all six
    ''' here are Double, as are the nine on the next line.
    ''' </summary>
    Public appPower1, appPower2, appPower3, reacPower1, reacPower2, reacPower3 As Double
    Public OIL, TEMP, LEVEL, RECTIFIER, EMERG_STOP, SPARE1, SPARE2, PGM, CHARGE As Double
    ''' <summary>
    ''' All eleven names are Byte and hold 0 to 255; assigning a larger or negative value raises an
    ''' OverflowException.
    ''' </summary>
    Public LED1, LED2, LED3, LED4, Blink1, Blink2, Steady1, Steady2, RELAY1, RELAY2, RELAY3 As Byte
    Public INPUT1, INPUT2, INPUT3 As Byte

    Public RTC As DateTime1
    Public REL01 As Double
    Public REL02 As Double

    Public EXT_WARN1 As Double
    Public EXT_WARN2 As Double

    Public ALARM1 As Double
    Public ALARM2 As Double
    Public ALARM3 As Double
    Public WARNING1 As Double
    Public WARNING2 As Double

    Public LOADDUMP1 As Double
    Public LOADDUMP2 As Double
    Public LOADDUMP3 As Double
    Public SHUTDOWN1 As Double
    Public SHUTDOWN2 As Double
    Public SHUTDOWN3 As Double

    Public alarmString As String
    Public alarmstrtoEvent As String

    Public downloadFlag As Boolean
    Public DownloadFail As Boolean
    Public calibFlag As Boolean
    Public frmMainModem As Boolean
    Public SIID As String
    Public ENGINE_SERIAL_NUMBERS As String
    ''' <summary>
    ''' VB array bounds are upper indexes, so this has 21 elements, 0 through 20.
    ''' </summary>
    Public SITE_IDefinitions(20) As Byte
    ''' <summary>
    ''' 256 bytes, indexes 0 to 255; eepromCheck and saveToFileCheck below have the same bounds, so
    ''' one index addresses the same position in all three.
    ''' </summary>
    Public eepromBuf(255) As Byte
    ''' <summary>
    ''' 6401 elements, indexes 0 to 6400.
    ''' </summary>
    Public EventLog527(6400) As Byte
    Public RequestForParametersLevel As Boolean
    Public RequesttoWriteToDevice As Boolean
    ''' <summary>
    ''' 4097 elements, indexes 0 to 4096, the same bounds as eepromCheck527 and saveToFileCheck527.
    ''' </summary>
    Public eepromBuf527(4096) As Byte
    ''' <summary>
    ''' 258 elements, indexes 0 to 257.
    ''' </summary>
    Public ServiceBuffer(257) As Byte
    Public eepromCheck(255) As Byte
    Public eepromCheck527(4096) As Byte
    Public saveToFileCheck(255) As Boolean
    Public saveToFileCheck527(4096) As Boolean
    Public parameterModified As Boolean
    Public parameterHoursModified As Boolean
    Public modemAcildi, isWriteOperation, comAcildi As Boolean
    Public GSMserialport As Integer
    Public ParametersSaved As Boolean
    Public save547as527 As Boolean
    Public insideVersionSelect As Integer

    Public activeChildForm As Form = New Form

    ''' <summary>
    ''' Each starts with "COM1" and 0 passed to the Mylist constructor; they are separate instances,
    ''' so changing one leaves the other as it was.
    ''' </summary>
    Public tempItemDataPort As Mylist = New Mylist("COM1", 0)
    Public tempGSMDataPort As Mylist = New Mylist("COM1", 0)
    Private PrgType As Integer = 5

    'WORD
    Public CALIB_R, CALIB_S, CALIB_T, CALIB_U, CALIB_V, CALIB_W, CALIB_A1, CALIB_A2, CALIB_A3, CALIB_KW, CALIB_KVA, CALIB_BAT As Double
    Public ENG_CRANK, CRANK_STOP_WITH_CHARGE, EVENT_PTR, GEN_RUN, GEN_LOAD, HOURS_RUN, SERV_ENG, SERV_TIME As Double
    Public CANSEL, GAS_TIM As Double

    Public IDLE_TIM As Byte

    Public MOD_ADDRESS As Double
    Public MTR_SPEED As Byte
    Public FUEL_TANK_CAPACITY As Double 'DEVICE SUPPORTED
    Public EARTH_LEAKAGE_CURRENT_TRANSFORMER As Double 'DEVICE SUPPORTED

    Public OIL_TEMP_SENDER_TYPE As Byte
    Public CANOPY_TEMP_SENDER_TYPE As Byte


    'Parameters only for PC
    Public TELNO1, TELNO2, TELNO3, TELNO4, TELNO5, TELNO6 As String
    Public TEMP_ENG_CRANK, TEMP_GEN_RUN, TEMP_GEN_LOAD, TEMP_HOURS_RUN, TEMP_SERV_ENG, TEMP_SERV_TIME As Double
    Public TEMP_SERV_HOURS, TEMP_SERV_PER, TEMP_CLK_ADJ, TEMP_MAX_RUNTIM As Double

    ' JOURNALS
    Public LAST_JR As Integer
    ''' <summary>
    ''' 33 entries, indexes 0 to 32.
    ''' </summary>
    Public JOURNALS(32) As Alarm
    ''' <summary>
    ''' Declared without bounds, these arrays are Nothing until assigned or ReDim'd, so reading
    ''' Length or an element before that throws NullReferenceException.
    ''' </summary>
    Public alarmTypes() As String
    Public indefDefinitions() As String ' 2124 Indefinite array
    Public internalAlarmDefinitions_WARN() As String
    Public internalAlarmDefinitions_STOP() As String

    Public AlarmTypestr() As String
    Public gaugeVars() As String
    Public realGaugeValues() As String

    Public programs() As String
    Public programTypes() As String
    Public programLimits() As String
    Public programLimits0() As String
    Public programLimits1() As String
    Public programLimits2() As String

    Public relayDefinitions() As String 'BYTEWORD
    Public programUnits() As String

    Public programUnits0() As String
    Public programUnits1() As String
    Public programUnits2() As String

    Public programsOnlyPC() As String
    Public programTypesOnlyPC() As String
    Public programLimitsOnlyPC() As String
    Public programUnitsOnlyPC() As String

    Public limitsByName As Scripting.Dictionary
    Public limitsByNameOnlyPC As Scripting.Dictionary

    Public generalCounters() As String

    'DECLARE BYTEWORD ARRAY
    Public WORKOUT(7) As byteType
    ''' <summary>
    ''' This table and the four below each have seven sensorType entries, indexes 0 to 6.
    ''' </summary>
    Public OIL_TBL(6) As sensorType

    Public TEMP_TBL(6) As sensorType
    Public OIL_TMP_TBL(6) As sensorType
    Public CANOPY_TMP_TBL(6) As sensorType
    Public FUEL_LEV_SND_TBL(6) As sensorType

    ''' <summary>
    ''' 16, 6, 8 and 16 elements respectively, since each bound is the last index.
    ''' </summary>
    Public INDEF(15) As Byte
    Public RELDEF_2(5) As Byte
    Public INDEF_547(7) As Byte
    Public INDEF_545_Ext16(15) As Byte

    ''' <summary>
    ''' 20 elements, indexes 0 to 19.
    ''' </summary>
    Public RELAY_CNF(19) As Byte
    Public RATIO As byteType
    ''' <summary>
    ''' The single As Byte at the end applies to every name in this continued list, so all of them
    ''' are Byte, not just SC_VOLT_FR_S.
    ''' </summary>
    Public HOURS_Byte40, HOURS_Byte41, HOURS_Byte42, HOURS_Byte43, HOURS_Byte44, _
    OIL_SENSOR, TEMP_SENSOR, HOLDOFF, OIL_STOP, _
           OIL_WARN, TEMP_STOP, TEMP_WARN, FR_H_STOP, FR_H_WARN, FR_L_STOP, _
           FR_L_WARN, Mains_Freq_Low, Mains_Freq_High, GEN_LOW, GEN_LOW_Warning, _
           GEN_HIGH, GEN_HIGH_Warning, MAINS_HIGH, MAINS_LOW, Multi_Genset_Fault, _
           sec_mains_low, sec_mains_high, sec_main_low_freq, sec_main_high_freq, _
           sec_genset_low_volt_shut, sec_gen_low_volt_warn, sec_gen_high_volt_warn, _
           sec_genset_high_volt_shut, sec_genset_low_freq_shut, sec_genset_low_freq_warn, _
           sec_genset_high_freq_warn, sec_genset_high_freq_shut, single_phase_enable, SC_VOLT_FR_S As Byte

    ''' <summary>
    ''' Only SC_OVERCURR is byteType; its own As clause ends there, and every name after it takes
    ''' Byte from the final clause.
    ''' </summary>
    Public SC_OVERCURR As byteType, MinReadyInput_Num_to_Transfer, NoBreak_Transfer_Enable, _
    Max_Voltage_Difference, Max_Freq_Difference, Max_Phase_Angle_Difference, _
    Sync_Fail_Timeout, contactor_timeout As Byte

    ' WORD
    Public SC_RPM_LOW_SHUT, SC_RPM_lOW_WARN, SC_RPM_HIGH_WARN, SC_RPM_HIGH_SHUT, _
            TANK_CAP As Integer

    ''' <summary>
    ''' ENG_CONTROL_ONLY alone is Double; the five names after it are Integer.
    ''' </summary>
    Public ENG_CONTROL_ONLY As Double, GUD_CNT, GUD_CNT_1, UD_PRO, Reverse_Power_Warning, _
    Reverse_Power_Loaddump As Integer

    ' BYTE

    Public VOLT_HYST, BAT_STOP, BAT_WARN, BAT_LOW As Byte
    Public OVERCURR As byteType
    Public THREE_PHASE_POWER As Byte 'BYTEWORD
    Public EXC_POWER As byteType
    ''' <summary>
    ''' All fourteen names across both lines are Byte.
    ''' </summary>
    Public OVL_TIMOUT, STARTS, HEAT_TEMP, STOP_TIM, START_TIM, PREH_TIM, ST_WT_TIM, FUEL_TIM_OR_OPMODE_5, COOL_TIM, LINE_TIM, GC_TIM, MC_TIM, _
           HEAT_TIM, HORN_TIM As Byte

    ' BYTEWORD
    Public OPMODE_1, OPMODE_2, opmode2_0, opmode2_1, opmode2_4, opmode2_5, opmode2_6, opmode2_7 As Byte
    ''' <summary>
    ''' These four are String and start as Nothing, unlike cevrilen2Opmode2_23 below.
    ''' </summary>
    Public opmode2_23, cevrilen1Opmode2_1, cevrilen2Opmode2_1, cevrilen1Opmode2_23 As String
    ''' <summary>
    ''' CInt(0) is converted implicitly to the String "0", so this field starts as the text "0"
    ''' rather than Nothing.
    ''' </summary>
    Public cevrilen2Opmode2_23 As String = CInt(0)

    ' BYTEWORD
    Public opmode3_2, opmode3_3, opmode3_4, opmode3_5, opmode3_6, opmode3_7 As Byte
    Public opmode3_01, cevrilen1Opmode3_01, cevrilen2Opmode3_01 As String

    Public opmode1_0, opmode1_1, opmode1_2, opmode1_3, opmode1_4, opmode1_5, opmode1_6, opmode1_7 As Byte
    ''' <summary>
    ''' Eleven Byte fields are declared across both lines.
    ''' </summary>
    Public SERV_HOURS, Busbar_low_voltage, Busbar_high_voltage, SERV_PER, disable_auto_power_off, CLK_ADJ, _
           MAX_RUNTIM, ExerStartDay, ExerDuration, OPMODE_3, SerialLetter As Byte

    'Access
    Public low_fuel_warning As Byte
    Public eventOrderPointer As Byte
    Public low_fuel_shutdown, lcd_contrast As Byte
    'Access
    Public earth_cur As Integer
    Public earth_ldd As Integer
    Public engineRunPassword As Integer
    Public OPMODE_4 As Byte

    'BYTEWORD
    Public opmode4_0, opmode4_1, opmode4_2, opmode4_3, opmode4_4 As Byte
    Public opmode4_5 As Byte
    Public opmode4_67 As String
    Public cevrilen1Opmode4_67 As String
    ''' <summary>
    ''' Starts as the text "0" through the same implicit conversion from CInt(0), while the two
    ''' fields above start as Nothing.
    ''' </summary>
    Public cevrilen2Opmode4_67 As String = CInt(0)
    'BYTEWORD
    Public opmode5_0, opmode5_1, opmode5_2 As Byte
    Public opmode5_3, opmode5_4, opmode5_5 As Byte
    Public opmode5_6 As Byte
    Public opmode5_7 As Byte
    Public secondaryLang As Byte
    Public shed_low As Integer
    Public shed_high As Integer
    Public crank_teeth_count As Byte
    Public crank_cut_freq As Byte
    Public engine_start_delay As Integer
    Public ReadyByPassTimeout As Byte
    Public CT_Location As Byte
    Public PreTransferDelay As Byte
    Public Genset1MaxRunTime As Integer
    Public Genset2MaxRunTime As Integer
    Public StartRequestTimer As Integer
    Public fuel_pump_low_lim, fuel_pump_high_lim As Byte
    Public choke_timer As Byte
    Public fuel_consumption As Byte

    'WORD
    Public Low_Rpm_Shutdown As Integer
    Public Low_Rpm_Warning As Integer
    Public High_Rpm_Shutdown As Integer

    Public High_Rpm_Warning, Fan_Temp_On, Fan_Temp_Off As Integer

    'WORD
    Public High_Oil_Temp_Warning As Integer
    Public High_Oil_Temp_Shutdown As Integer
    Public High_CanOpy_Warning As Integer
    Public High_CanOpy_Shutdown As Integer

    'BYTEWORD
    Public OilTempSndEnbl As Byte
    Public CanTempSndEnbl As Byte
    Public OilPressureSnderEnable As Byte
    Public engine_tempSender_enable As Byte '// BIT0-OIL BIT1-TEMP BIT2-LEVEL  BIT3-RECTIFIER BIT4--EMERG_STOP  BIT5-SPARE1  BIT6-SPARE2  BIT7-PGM 

    'BYTEWORD
    Public OilPressSndFault As Byte
    Public TempSndFault As Byte
    Public FuelLevSndFault As Byte
    Public OilTempSndFault As Byte
    Public CanTempSndFault As Byte
    Public Sender_Fail0 As Byte
    Public Sender_Fail1 As Byte


    Public gensetVoltFailTimer As Byte
    Public voltUnbalancedWarning As Byte
    Public currUnbalancedWarning As Byte
    Public START_VOLT As byteType
    Public MAX_CURRNT As byteType
    Public MAX_CHARGE_TIME As byteType
    Public CHARGE_VOLT As byteType
    Public CHARGE_TEMP_HI As Byte
    Public BOOST_ENABLE As Byte
    Public BOOST_STRT_CRNT As Byte
    Public BOOST_TIME As Byte
    Public BOOST_VOLT As byteType
    Public STOP_CURRNT As Byte
    Public PID_GAIN As Byte
    Public PID_STABILITY As Byte
    Public RPM_HIGH_LMT As byteType
    Public UNCTRL_CHRG As Byte
    Public BAT_CHRG_VOLT As Byte
    Public BAT_CHRG_TIME As Byte
    Public STRTING_FUEL As Byte
    Public IDLE_RPM As byteType
    Public CHRG_THRASHOLD As Byte
    Public MUST_STRT_VOLT As byteType
    ''' <summary>
    ''' Every field from here down to CALIBRATIONPARAM_lev is an Integer starting at 0, one per
    ''' named setting.
    ''' </summary>
    Public lcd_constrat_lev As Integer
    Public lang_selection_lev As Integer
    Public genset_def_display_lev As Integer
    Public faultHoldoffTimer_lev As Integer
    Public alarm_Relay_Timer_lev As Integer
    Public IntermittentAlmRly_lev As Integer
    Public chargeAltShutdown_lev As Integer
    Public emergencyBackup_lev As Integer
    Public exerciseDayTime_lev As Integer
    Public exerciseDuration_lev As Integer
    Public exerciseOffOnLoad_lev As Integer
    Public exercisePeriod_lev As Integer
    Public delayedSimulateMain_lev As Integer
    Public AMFRemoteStarDev_lev As Integer
    Public modemEnable_lev As Integer
    Public sMSEnable_lev As Integer
    Public GPRSCallEnable_lev As Integer
    Public RS485Enable_lev As Integer
    Public MODBUSAddress_lev As Integer
    Public OilPressinPSI_lev As Integer
    Public OilPressureSwPrio_lev As Integer
    Public FlashingRelayTimer_lev As Integer
    Public RTClockAdjust_lev As Integer
    Public HysteresisVoltage_lev As Integer
    Public RPMfromfrequency_lev As Integer
    Public CrankTeethCount_lev As Integer
    Public SMSonMainsChange_lev As Integer
    Public FuelPumpLowLimit_lev As Integer
    Public FuelPumpHighLimit_lev As Integer

    Public OilPressSndEnable_lev As Integer
    Public EngineTempSndEnable_lev As Integer
    Public FuelLevelSndEnable_lev As Integer
    Public OilTempSndEnable_lev As Integer
    Public CanTempSndEnable_lev As Integer
    Public OilPrSenderFault_lev As Integer
    Public tempSenderFault_lev As Integer
    Public FuelLevSenderFault_lev As Integer
    Public OilTempSenderFault_lev As Integer

    Public CanTempSenderFault_lev As Integer
    Public SpareSender1Fault_lev As Integer
    Public SpareSender2Fault_lev As Integer
    Public CurrentTansfRatio_lev As Integer
    Public EarthLeakCurrTrR_lev As Integer
    Public OvercurrentLimit_lev As Integer
    Public ExcessPowerLimit_lev As Integer
    Public OverloadTimeout_lev As Integer
    Public MainsVoltageLow_lev As Integer
    Public MainsVoltageHigh_lev As Integer
    Public MainsFrequencylow_lev As Integer
    Public MainsFrequencyHigh_lev As Integer
    Public GenLowVoltShutdown_lev As Integer
    Public GenLowVoltWarning_lev As Integer
    Public GenHighVoltWarning_lev As Integer
    Public GenHighVoltShutdwn_lev As Integer
    Public LowBatteryWarning_lev As Integer
    Public HighBatteryWarning_lev As Integer
    Public HighBatteryShutdown_lev As Integer
    Public MainsWaitingTimer_lev As Integer
    Public GensetContactorTim_lev As Integer
    Public MainsContactorTimer_lev As Integer
    Public MainsPhaseOrderEnabl_lev As Integer
    Public ReversePowerWarning_lev As Integer
    Public ReversePowLoaddump_lev As Integer
    Public LoadSheddingLowLimit_lev As Integer
    Public LoadSheddingHighLim_lev As Integer
    Public GenPhaseOrderLoaddmp_lev As Integer
    Public EarthLeakCurrWarn_lev As Integer
    Public EarthLeakCurrLdmp_lev As Integer
    Public LowFreqShutdown_lev As Integer
    Public LowFreqWarning_lev As Integer
    Public HighFreqWarning_lev As Integer
    Public HighFreqShutdown_lev As Integer
    Public LowOilPresWarning_lev As Integer
    Public LowOilPresShutdown_lev As Integer
    Public HighTempWarning_lev As Integer
    Public HighTempShutdown_lev As Integer
    Public OilPressSenderTyp_lev As Integer
    Public CoolTempSenderTyp_lev As Integer
    Public EngineHeatingTemp_lev As Integer
    Public EngineStartDelay_lev As Integer
    Public PreheatTimer_lev As Integer
    Public CrankTimer_lev As Integer
    Public WaitBetweenStarts_lev As Integer
    Public EngineHeatingTimer_lev As Integer
    Public CooldownTimer_lev As Integer
    Public StopSolenoidTimer_lev As Integer
    Public NumberofStarts_lev As Integer
    Public ChokeTimer_lev As Integer
    Public EngineHeatingMeth_lev As Integer
    Public ServiceEngineHours_lev As Integer
    Public ServicePeriod_lev As Integer
    Public IdleSpeedTimer_lev As Integer
    Public GasSolenoidDelay_lev As Integer
    Public LowFuelWarning_lev As Integer
    Public LowFuelShutdown_lev As Integer
    Public FuelConsumptionHr_lev As Integer
    Public FuelTankCapacity_lev As Integer
    Public CrankCutFrequency_lev As Integer
    Public CrankStopwithOilPr_lev As Integer
    Public CrankStopwithChar_lev As Integer
    Public ChargeInputConnected_lev As Integer
    Public LowRPMShutdown_lev As Integer
    Public LowRPMWarning_lev As Integer
    Public HighRPMWarning_lev As Integer
    Public HighRPMShutdown_lev As Integer
    Public FanTurnonTemp_lev As Integer
    Public FanTurnoffTemp_lev As Integer
    Public HighOilTempWarn_lev As Integer
    Public HighOilTempShutd_lev As Integer
    Public HighCanopyTmpWarn_lev As Integer
    Public HighCanopyTmpShutd_lev As Integer
    Public J1939Enable_lev As Integer
    Public J1939EngineType_lev As Integer
    Public J1939SpeedAdjust_lev As Integer
    Public oilTempSenderType_lev As Integer
    Public canopyTempSenderType_lev As Integer
    Public DISPLAYEVENTLOG_LEV As Integer
    Public CONTROLLERCONFIG_LEV As Integer
    Public ELECTRICALPARAM_lev As Integer
    Public ENGINEPARAMETERS_lev As Integer
    Public ADJUSTDATETIME_lev As Integer
    Public INPUTCONFIGURATION_lev As Integer
    Public RELAYDEFINITIONS_lev As Integer
    Public INPUTFUNCTSELECT_lev As Integer
    Public SITEIDSTRING_lev As Integer
    Public ENGINESERIALNUMBER_lev As Integer
    Public MODEM1SMS1TELNO_lev As Integer
    Public MODEM2SMS2TELNO_lev As Integer
    Public SMS3TELNUMBER_lev As Integer
    Public SMS4TELNUMBER_lev As Integer
    Public SMS5TELNUMBER_lev As Integer
    Public SMS6TELNUMBER_lev As Integer
    Public CALIBRATIONPARAM_lev As Integer
    Public PASS As byteType
    Private event_data_copy As Integer
    Public modemRutinAraSaat As String
    Public modemRutinAraDakika As String
    ''' <summary>
    ''' Given an explicit False start value; downloadFlag and DownloadFail above also begin False by
    ''' default.
    ''' </summary>
    Public downloaded As Boolean = False


    ''' <summary>
    ''' RtlMoveMemory copies Length bytes from Source to the address of Destination. Passing the
    ''' first element of a Byte array ByRef lets one call fill consecutive elements, e.g.
    ''' eepromBuf(0) with a length of 256 fills indexes 0 to 255. Length must not run past the end
    ''' of the array.
    ''' </summary>
    Public Declare Sub CopyMemoryByte Lib "kernel32" Alias "RtlMoveMemory" (ByRef Destination As Byte, ByVal Source As IntPtr, ByVal Length As IntPtr)
    ''' <summary>
    ''' Same copy into an Integer. Length counts bytes and an Integer holds four, so more than four
    ''' writes beyond it, and a length of 2 replaces only the low two bytes on little-endian
    ''' Windows.
    ''' </summary>
    Public Declare Sub CopyMemoryWord Lib "kernel32" Alias "RtlMoveMemory" (ByRef Destination As Integer, ByVal Source As IntPtr, ByVal Length As IntPtr)

    ''' <summary>
    ''' Reads the decimal text of hexVal as hexadecimal digits: 10 becomes "&amp;H10" and returns
    ''' 16, and 255 returns 597. A value whose text has a fraction or exponent, such as 1.5, does
    ''' not form a hex literal, and CLng throws InvalidCastException.
    ''' </summary>
    Public Function HexToDec(hexVal As Double) As Long
        Dim tmp As Long = CLng("&H" & CStr(hexVal))

        Return tmp
    End Function

    ''' <summary>
    ''' Reverses HexToDec: Hex writes decVal in base 16 and CDbl reads those characters as a decimal
    ''' number, so 16 gives "10" and returns 10. Values whose hex form contains A to F, such as 26
    ''' ("1A"), and negative values, whose hex form is all F digits, cannot parse, and CDbl throws
    ''' InvalidCastException.
    ''' </summary>
    Public Function DecToHex(decVal As Integer) As Double
        Dim tmp As Double = CDbl(Hex(CLng(decVal)))

        Return tmp
    End Function

    ''' <summary>
    ''' Masks off everything above bit 7, e.g. &amp;H1234 gives &amp;H34 (52); a negative input
    ''' still yields its low eight bits, so -1 gives 255.
    ''' </summary>
    Public Function loByte(data As Integer) As Byte
        ' Return the low byte of a word, after you made sure a word value was passed
        Return CByte(data And &HFF)
    End Function

    ''' <summary>
    ''' The \ operator binds tighter than And, so the word is divided by 256 first and then masked:
    ''' &amp;H1234 gives 4660 \ 256 = 18 (&amp;H12). Integer division truncates toward zero, so -1
    ''' gives 0.
    ''' </summary>
    Public Function hiByte(data As Integer) As Byte
        ' Return the high byte of a word, after you made sure a word value was passed
        Return CByte(data \ &H100 And &HFF)
    End Function

    ''' <summary>
    ''' Private wininet.dll call asking Windows to attempt an Internet connection; the Windows
    ''' function returns zero on success and an error code otherwise.
    ''' </summary>
    Private Declare Function InternetAttemptConnect Lib "wininet" (ByVal dwReserved As Long) As Long

End Module
