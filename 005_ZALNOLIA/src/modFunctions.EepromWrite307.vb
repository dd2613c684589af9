Imports System.IO.Ports
Imports System.Reflection
Imports System.Environment
Imports System.Security.Principal

Imports ADODB
Imports Microsoft.Office.Interop

Partial Module modFunctions


#Region "GLOBAL VARIABLES"

    ''' <summary>
    ''' Looks up which LED bit pattern matches binLedString and reports whether it belongs to
    ''' ledIndex. Device "329" uses dictOf329Led and every other device uses dictOf3xxLed. The whole
    ''' dictionary is scanned without an early exit, so if several entries share the same value, the
    ''' last match sets ledNo. When no entry matches, the result is False.
    ''' </summary>
    Private Function IsLedBtnPush(ByVal binLedString As String, ByVal deviceString As String, ByVal ledIndex As Integer) As Boolean

        Dim found As Boolean
        Dim pair As KeyValuePair(Of Integer, String)
        Dim result As Boolean = False
        found = False
        Dim ledNo As Integer

        If deviceString = "329" Then
            For Each pair In dictOf329Led
                If pair.Value = binLedString Then
                    ' Mod 4 folds the dictionary key into a position from 0 to 3 within a group of
                    ' four, so key 6 gives LED 2 and key 9 gives LED 1; ledIndex must use the same
                    ' 0 to 3 numbering.
                    ledNo = pair.Key Mod 4
                    found = True
                End If
            Next
        Else
            For Each pair In dictOf3xxLed
                If pair.Value = binLedString Then
                    ledNo = pair.Key Mod 4
                    found = True
                End If
            Next
        End If

        If found Then
            If ledNo = ledIndex Then
                result = True
            Else
                result = False
            End If
        Else
            result = False
        End If

        Return result

    End Function

    ''' <summary>
    ''' Builds a string from the characters of the input that IsNumeric accepts one at a time, such
    ''' as digits, and drops everything else. For example, "A1b2" returns "12". It works
    ''' recursively: each call looks at the first character and passes the rest of the string on, so
    ''' the recursion is as deep as the input is long. An empty input ends the recursion and returns
    ''' "".
    ''' </summary>
    Public Function ExtractNumbers(ByVal p_sNumericString As String) As String

        Dim sResult As String = ""

        If p_sNumericString <> "" Then
            Trim(p_sNumericString)
            If IsNumeric(Left(p_sNumericString, 1)) Then
                sResult = sResult & Left(p_sNumericString, 1) & ExtractNumbers(Right(p_sNumericString, Len(p_sNumericString) - 1))
            Else
                sResult &= ExtractNumbers(Right(p_sNumericString, Len(p_sNumericString) - 1))
            End If
        End If

        Return sResult

    End Function

    ''' <summary>
    ''' Sets mainForm.partNo to 129 before sending, then sends flashCommand to mainForm as a
    ''' message_307_memory_write message and writes a log line.
    ''' </summary>
    Public Sub updateStatus(ByVal flashCommand As String)
        mainForm.partNo = 129
        mainForm.SendMessage(frmMain.messageTypes.message_307_memory_write, flashCommand)
        mainForm.Log("update'ten geliyo")
    End Sub

#End Region


#Region "REPORT ACCESS DB"

    ''' <summary>
    ''' Returns the tbl_data rows whose data_name matches and whose first eight data_date characters
    ''' equal data_date, in ascending data_date order. The recordset is positioned count records
    ''' past the first row. The connection is closed before returning, so the caller gets a
    ''' recordset with no connection behind it.
    ''' </summary>
    Public Function getReport(ByVal data_name As String, ByVal data_date As String, ByVal count As Integer) As ADODB.Recordset

        Dim cmd As ADODB.Command
        Dim conn As New ADODB.Connection
        Dim rs As ADODB.Recordset

        Try
        With conn
            .Open("Driver={Microsoft Access Driver (*.mdb)};Dbq=reports\report.txt;")
            ' A client-side cursor is what lets the recordset stay readable after ActiveConnection
            ' is cleared and conn is closed in the Finally block.
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
        End With

        cmd = New ADODB.Command
        cmd.ActiveConnection = conn
        cmd.CommandText = "SELECT * FROM tbl_data WHERE data_name = ? AND LEFT(data_date,8) = ? ORDER BY data_date ASC"
        ' The parameter size is at least 1 so that an empty or Nothing name still gives a valid
        ' adVarChar parameter, and If(data_name, "") sends an empty string in place of Nothing.
        ' Parameters are bound in the order of the ? placeholders.
        cmd.Parameters.Append(cmd.CreateParameter("data_name", ADODB.DataTypeEnum.adVarChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, Len(data_name)), If(data_name, "")))
        cmd.Parameters.Append(cmd.CreateParameter("data_date", ADODB.DataTypeEnum.adVarChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, Len(data_date)), If(data_date, "")))
        cmd.CommandType = ADODB.CommandTypeEnum.adCmdText

        rs = New ADODB.Recordset
        rs = cmd.Execute()

        ' On an empty result, BOF and EOF are both true and no move is tried. Otherwise the cursor
        ' goes to row 0 and then moves count rows forward, so count = 0 leaves it on the first
        ' row.
        If Not (rs.EOF And rs.BOF) Then
            rs.MoveFirst()
            rs.Move(count)
        End If

        ' Detaches the recordset so it stays usable after the connection closes in the Finally
        ' block.
        rs.ActiveConnection = Nothing
        Finally
            conn.Close()
        End Try

        Return rs

    End Function

    ''' <summary>
    ''' Takes a timestamp laid out as YYYYMMDDhhmm and returns one part of it. dateStr gives
    ''' "DD.MM.YYYY", hourStr gives characters 8 and 9, and minStr gives characters 10 and 11. The
    ''' minutes substring is taken before the type is checked, so the input needs at least 12
    ''' characters for every type, and any other type value returns the minutes.
    ''' </summary>
    Function formatDateStr(ByVal dateStr As String, ByVal type As dateTypes) As String

        Dim returnStr As String = dateStr.Substring(10, 2)


        If type = dateTypes.dateStr Then
            returnStr = dateStr.Substring(6, 2) + "." + dateStr.Substring(4, 2) + "." + dateStr.Substring(0, 4)

        ElseIf type = dateTypes.hourStr Then
            returnStr = dateStr.Substring(8, 2)

        ElseIf type = dateTypes.minStr Then
            returnStr = dateStr.Substring(10, 2)

        End If

        Return returnStr

    End Function

    ''' <summary>
    ''' Runs the same name and date-prefix query as getReport, but against the file report.txt in
    ''' the reports folder through the text driver. Only three columns are selected, and the cursor
    ''' is not moved. The recordset is detached and the connection closed in the same way as in
    ''' getReport.
    ''' </summary>
    Public Function getReportTXT(ByVal data_name As String, ByVal data_date As String) As ADODB.Recordset

        Dim cmd As ADODB.Command
        Dim conn As New ADODB.Connection
        Dim rs As ADODB.Recordset

        Try
        With conn
            .Open("Driver={Microsoft Text Driver (*.txt; *.csv)};Dbq=reports; Extensions=asc,csv,tab,txt")
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
        End With

        cmd = New ADODB.Command
        cmd.ActiveConnection = conn
        cmd.CommandText = "SELECT data_name,data_date,data_value FROM report.txt WHERE data_name = ? AND LEFT(data_date,8) = ? ORDER BY data_date ASC"
        cmd.Parameters.Append(cmd.CreateParameter("data_name", ADODB.DataTypeEnum.adVarChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, Len(data_name)), If(data_name, "")))
        cmd.Parameters.Append(cmd.CreateParameter("data_date", ADODB.DataTypeEnum.adVarChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, Len(data_date)), If(data_date, "")))
        cmd.CommandType = ADODB.CommandTypeEnum.adCmdText

        rs = New ADODB.Recordset
        rs = cmd.Execute()

        rs.ActiveConnection = Nothing
        Finally
            conn.Close()
        End Try

        Return rs

    End Function

#End Region


#Region "ENCRYPTION"

    ''' <summary>
    ''' Uses the leading characters of the fixed key string, truncated to the length of Text, so
    ''' that EnCrypt receives one key character for each text character.
    ''' </summary>
    Public Function getEncrypted(ByVal Text As String) As String
        Dim key As String = Mid("ENCRYPTION_KEY_PLACEHOLDER", 1, Len(Text))
        Dim result As String = EnCrypt(Text, key)
        Return result
    End Function

    ''' <summary>
    ''' Uses the same truncated key as getEncrypted, so getDecrypted(getEncrypted(s)) returns s.
    ''' </summary>
    Public Function getDecrypted(ByVal Text As String) As String
        Dim key As String = Mid("ENCRYPTION_KEY_PLACEHOLDER", 1, Len(Text))
        Dim result As String = DeCrypt(Text, key)
        Return result
    End Function

    ''' <summary>
    ''' XORs the character code at each position of the input with the key character at the same
    ''' position. Because XOR undoes itself, DeCrypt runs the same steps. g_Key must be at least as
    ''' long as the input, because Mid returns "" past the end of the key and Asc("") raises an
    ''' error.
    ''' </summary>
    Public Function EnCrypt(ByVal strCryptThis As String, ByVal g_Key As String) As String

        Dim i As Integer
        Dim iCryptChar, iKeyChar, iStringChar As String
        Dim strEncrypted As String = ""

        For i = 1 To Len(strCryptThis)
            iKeyChar = Asc(Mid(g_Key, i, 1))
            iStringChar = Asc(Mid(strCryptThis, i, 1))
            ' The variables are declared As String, but Asc returns numbers; they are converted
            ' implicitly, so the Xor works on the character codes and Chr turns the result back
            ' into a character.
            iCryptChar = iKeyChar Xor iStringChar
            strEncrypted &= Chr(iCryptChar)
        Next i

        Return strEncrypted

    End Function

    ''' <summary>
    ''' Mirror of EnCrypt: XOR with the same key restores each original character code, and the same
    ''' key-length rule applies.
    ''' </summary>
    Public Function DeCrypt(ByVal strEncrypted As String, ByVal g_Key As String) As String

        Dim i As Integer
        Dim iDeCryptChar, iKeyChar, iStringChar As String
        Dim strDecrypted As String = ""

        For i = 1 To Len(strEncrypted)
            iKeyChar = Asc(Mid(g_Key, i, 1))
            iStringChar = Asc(Mid(strEncrypted, i, 1))
            iDeCryptChar = iKeyChar Xor iStringChar
            strDecrypted &= Chr(iDeCryptChar)
        Next i

        Return strDecrypted

    End Function

#End Region


#Region "INTERNET CONNECTION"

    Public Function InternetConnectionExists() As Boolean
        ' InternetAttemptConnect is the WinINet call, and a return of 0 (ERROR_SUCCESS) is treated
        ' as a connection being available.
        Dim result As Boolean = (InternetAttemptConnect(0) = 0)
        Return result
    End Function

#End Region


#Region "EVENTLOG TABLE"

    ''' <summary>
    ''' Replaces dtTableEventLog with a new, empty table that has 25 string columns. Any rows
    ''' already held are dropped. Code that fills the rows must use these exact column names,
    ''' including their spelling and case.
    ''' </summary>
    Public Sub createEventLogDataTable()

        dtTableEventLog = New DataTable()

        dtTableEventLog.Columns.Add("EVENT TYPE", Type.GetType("System.String"))
        dtTableEventLog.Columns.Add("DATE", Type.GetType("System.String"))
        dtTableEventLog.Columns.Add("TIME", Type.GetType("System.String"))
        dtTableEventLog.Columns.Add("MODE", Type.GetType("System.String"))
        dtTableEventLog.Columns.Add("DEVICE STATUS", Type.GetType("System.String"))
        dtTableEventLog.Columns.Add("RPM", Type.GetType("System.String"))
        dtTableEventLog.Columns.Add("GEN-FREQ.", Type.GetType("System.String"))
        dtTableEventLog.Columns.Add("MAINS FREQ.", Type.GetType("System.String"))
        dtTableEventLog.Columns.Add("Cosphi", Type.GetType("System.String"))
        dtTableEventLog.Columns.Add("Active Power", Type.GetType("System.String"))
        dtTableEventLog.Columns.Add("GR", Type.GetType("System.String"))
        dtTableEventLog.Columns.Add("GY", Type.GetType("System.String"))
        dtTableEventLog.Columns.Add("GB", Type.GetType("System.String"))
        dtTableEventLog.Columns.Add("MR", Type.GetType("System.String"))
        dtTableEventLog.Columns.Add("MY", Type.GetType("System.String"))
        dtTableEventLog.Columns.Add("MB", Type.GetType("System.String"))
        dtTableEventLog.Columns.Add("I1", Type.GetType("System.String"))
        dtTableEventLog.Columns.Add("I2", Type.GetType("System.String"))
        dtTableEventLog.Columns.Add("I3", Type.GetType("System.String"))
        dtTableEventLog.Columns.Add("Oil Presure", Type.GetType("System.String"))
        dtTableEventLog.Columns.Add("Engine Temp.", Type.GetType("System.String"))
        dtTableEventLog.Columns.Add("Fuel Level", Type.GetType("System.String"))
        dtTableEventLog.Columns.Add("Charge Input", Type.GetType("System.String"))
        dtTableEventLog.Columns.Add("Batery Voltage", Type.GetType("System.String"))
        dtTableEventLog.Columns.Add("Digital Inputs", Type.GetType("System.String"))

    End Sub

#End Region


#Region "SAVE DEVICE PARAMETERS ON THE FILES FOR USER"

#End Region


#Region "PARAMETERS FOR DEVICES READ"



    ''' <summary>
    ''' Loads length + 1 words (i runs from 0 to length inclusive) from the device image into
    ''' arrName. Each word is stored low byte first at startIndex + 2 * i; for example, startIndex
    ''' 116 and i = 3 read bytes 122 and 123. Devices 527, 537, 547, 557 and 543k read from
    ''' eepromBuf527, and all other devices read from eepromBuf. Arrays are reference types, so the
    ''' caller's elements are filled in.
    ''' </summary>
    Sub getProgramParamArray(ByVal arrName() As byteType, ByVal startIndex As Integer, ByVal length As Integer, ByVal bytesLength As Integer)
        For i As Integer = 0 To length Step 1
            If ((chooseDevice <> "527") And (chooseDevice <> "537") And (chooseDevice <> "547") And (chooseDevice <> "557") And (chooseDevice <> "543k")) Then
                arrName(i).LowByte = eepromBuf(startIndex + (i * 2))
                arrName(i).HighByte = eepromBuf(startIndex + 1 + (i * 2))
            Else
                arrName(i).LowByte = eepromBuf527(startIndex + (i * 2))
                arrName(i).HighByte = eepromBuf527(startIndex + 1 + (i * 2))
            End If
            ' Value is built from the two bytes just read, and BytesLength records the width
            ' passed in by the caller.
            arrName(i).Value = CWord(arrName(i).LowByte, arrName(i).HighByte)
            arrName(i).BytesLength = bytesLength
        Next
    End Sub

    ''' <summary>
    ''' Reverse of getProgramParamArray, using the same buffer choice and layout. It writes the
    ''' stored LowByte and HighByte rather than splitting Value, so an edited Value only reaches the
    ''' buffer if the byte fields were updated as well.
    ''' </summary>
    Sub splitProgramParamArray(ByVal arrName() As byteType, ByVal startIndex As Integer, ByVal length As Integer, ByVal bytesLength As Integer)
        For i As Integer = 0 To length Step 1
            If ((chooseDevice <> "527") And (chooseDevice <> "537") And (chooseDevice <> "547") And (chooseDevice <> "557") And (chooseDevice <> "543k")) Then
                eepromBuf(startIndex + (i * 2)) = arrName(i).LowByte
                eepromBuf(startIndex + 1 + (i * 2)) = arrName(i).HighByte
            Else
                eepromBuf527(startIndex + (i * 2)) = arrName(i).LowByte
                eepromBuf527(startIndex + 1 + (i * 2)) = arrName(i).HighByte
            End If
        Next
    End Sub


    ''' <summary>
    ''' Reads length + 1 sensor table points, each 4 bytes long: the resistor word (low byte, then
    ''' high byte) followed by the value word.
    ''' </summary>
    Sub getProgramSensorArray(ByVal arrName() As sensorType, ByVal startIndex As Integer, ByVal length As Integer)
        For i As Integer = 0 To length Step 1
            If ((chooseDevice <> "527") And (chooseDevice <> "537") And (chooseDevice <> "547") And (chooseDevice <> "557") And (chooseDevice <> "543k")) Then
                arrName(i).Resistor = CWord(eepromBuf(startIndex + i * 4), eepromBuf(startIndex + i * 4 + 1))
                arrName(i).Value = CWord(eepromBuf(startIndex + i * 4 + 2), eepromBuf(startIndex + i * 4 + 3))
            Else
                arrName(i).Resistor = CWord(eepromBuf527(startIndex + i * 4), eepromBuf527(startIndex + i * 4 + 1))
                arrName(i).Value = CWord(eepromBuf527(startIndex + i * 4 + 2), eepromBuf527(startIndex + i * 4 + 3))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes sensor points back in the same 4-byte layout, splitting each word with loByte and
    ''' hiByte. For example, startIndex 130 with length 5 fills bytes 130 to 153. That is why
    ''' TEMP_TBL can start at 154 directly afterwards.
    ''' </summary>
    Sub splitProgramSensorArray(ByVal arrName() As sensorType, ByVal startIndex As Integer, ByVal length As Integer)
        For i As Integer = 0 To length

            If ((chooseDevice <> "527") And (chooseDevice <> "537") And (chooseDevice <> "547") And (chooseDevice <> "557") And (chooseDevice <> "543k")) Then

                eepromBuf(startIndex + i * 4) = loByte(arrName(i).Resistor)
                eepromBuf(startIndex + i * 4 + 1) = hiByte(arrName(i).Resistor)
                eepromBuf(startIndex + i * 4 + 2) = loByte(arrName(i).Value)
                eepromBuf(startIndex + i * 4 + 3) = hiByte(arrName(i).Value)

            Else

                eepromBuf527(startIndex + i * 4) = loByte(arrName(i).Resistor)
                eepromBuf527(startIndex + i * 4 + 1) = hiByte(arrName(i).Resistor)
                eepromBuf527(startIndex + i * 4 + 2) = loByte(arrName(i).Value)
                eepromBuf527(startIndex + i * 4 + 3) = hiByte(arrName(i).Value)

            End If


        Next
    End Sub

    ''' <summary>
    ''' Sorts the elements from first to last, both inclusive, into ascending Resistor order in
    ''' place, moving each Value together with its Resistor. For each i, the inner pass swaps any
    ''' element whose Resistor is larger than element i's. This gives ascending order in about n
    ''' squared comparisons.
    ''' </summary>
    Private Sub sortMyArray(ByVal sortarray() As sensorType, ByVal first As Integer, ByVal last As Integer)
        Dim i As Integer
        Dim x As Integer
        Dim flip As sensorType
        For i = first To last
            For x = first To last
                If sortarray(x).Resistor > sortarray(i).Resistor Then
                    flip.Resistor = sortarray(x).Resistor
                    flip.Value = sortarray(x).Value
                    sortarray(x).Resistor = sortarray(i).Resistor
                    sortarray(x).Value = sortarray(i).Value
                    sortarray(i).Resistor = flip.Resistor
                    sortarray(i).Value = flip.Value
                End If
            Next x
        Next i
    End Sub

    ''' <summary>
    ''' Copies the edited parameter globals into their fixed byte offsets in eepromBuf, ready for a
    ''' 307 memory write. It always returns "" because Msg is never changed. Apart from the WORKOUT
    ''' and sensor-table helpers, which pick their buffer by chooseDevice, all writes go to
    ''' eepromBuf.
    ''' </summary>
    Function overWriteProgramMessage307() As String

        Dim ii As Integer

        Dim Msg As String

        Msg = ""

        ' WORKOUT takes 7 words (indices 0 to 6), which is bytes 116 to 129. These are skipped for
        ' OS devices 109, 109-J and 119, so those bytes keep what was read from the device.
        If ((OSChooseDevice <> "109") And (OSChooseDevice <> "109-J") And (OSChooseDevice <> "119")) Then
            splitProgramParamArray(WORKOUT, 116, 6, 2)
        End If

        ' The tables are sorted before they are split, so both are stored in ascending resistor
        ' order. Each table has 6 points, indices 0 to 5.
        sortMyArray(OIL_TBL, 0, 5)
        sortMyArray(TEMP_TBL, 0, 5)

        splitProgramSensorArray(OIL_TBL, 130, 5)
        splitProgramSensorArray(TEMP_TBL, 154, 5)

        eepromBuf(22) = MTR_SPEED
        eepromBuf(23) = MOD_ADDRESS
        eepromBuf(24) = IDLE_TIM

        ' The five hour-counter bytes 40 to 44 are only overwritten when parameterHoursModified is
        ' set. Otherwise the values read from the device are written back unchanged.
        If parameterHoursModified Then
            eepromBuf(40) = HOURS_Byte40
            eepromBuf(41) = HOURS_Byte41
            eepromBuf(42) = HOURS_Byte42
            eepromBuf(43) = HOURS_Byte43
            eepromBuf(44) = HOURS_Byte44
        End If

        ' INDEF takes 8 bytes at 178 to 185, directly after TEMP_TBL ends at 177. RELAY_CNF takes
        ' 18 bytes at 186 to 203 directly after that.
        For ii = 0 To 7
            eepromBuf(178 + ii) = INDEF(ii)
        Next ii

        For ii = 0 To 17
            eepromBuf(186 + ii) = RELAY_CNF(ii)
        Next ii

        eepromBuf(204) = RATIO.LowByte
        eepromBuf(205) = RATIO.HighByte

        eepromBuf(206) = OIL_SENSOR
        eepromBuf(207) = TEMP_SENSOR
        eepromBuf(208) = HOLDOFF
        eepromBuf(209) = OIL_STOP
        eepromBuf(210) = OIL_WARN
        eepromBuf(211) = TEMP_STOP
        eepromBuf(212) = TEMP_WARN
        eepromBuf(213) = FR_H_STOP
        eepromBuf(214) = FR_H_WARN
        eepromBuf(215) = FR_L_STOP
        eepromBuf(216) = FR_L_WARN
        eepromBuf(217) = GEN_HIGH

        eepromBuf(218) = GEN_LOW

        ' Device 217 stores its busbar high and low limits in bytes 219 and 220, where other
        ' devices keep MAINS_HIGH and MAINS_LOW.
        If chooseDevice = "217" Then

            eepromBuf(220) = Busbar_low_voltage
            eepromBuf(219) = Busbar_high_voltage

        Else

            eepromBuf(219) = MAINS_HIGH
            eepromBuf(220) = MAINS_LOW

        End If
        eepromBuf(221) = VOLT_HYST
        eepromBuf(222) = BAT_STOP
        eepromBuf(223) = BAT_WARN
        eepromBuf(224) = BAT_LOW

        ' Word-sized settings are stored low byte first, as in the rest of the image.
        eepromBuf(225) = OVERCURR.LowByte
        eepromBuf(226) = OVERCURR.HighByte
        eepromBuf(227) = EXC_POWER.LowByte
        eepromBuf(228) = EXC_POWER.HighByte

        eepromBuf(229) = OVL_TIMOUT
        eepromBuf(230) = STARTS
        eepromBuf(231) = HEAT_TEMP
        eepromBuf(232) = STOP_TIM
        eepromBuf(233) = START_TIM
        eepromBuf(234) = PREH_TIM
        eepromBuf(235) = ST_WT_TIM
        eepromBuf(236) = FUEL_TIM_OR_OPMODE_5
        eepromBuf(237) = COOL_TIM
        eepromBuf(238) = LINE_TIM
        eepromBuf(239) = GC_TIM
        eepromBuf(240) = MC_TIM
        eepromBuf(241) = HEAT_TIM
        eepromBuf(242) = HORN_TIM
        eepromBuf(243) = OPMODE_1
        eepromBuf(244) = OPMODE_2
        eepromBuf(245) = SERV_HOURS
        eepromBuf(246) = SERV_PER
        eepromBuf(247) = CLK_ADJ
        eepromBuf(248) = MAX_RUNTIM
        eepromBuf(249) = PASS.LowByte
        eepromBuf(250) = PASS.HighByte
        eepromBuf(251) = ExerStartDay
        eepromBuf(252) = ExerDuration
        eepromBuf(244) = OPMODE_2
        eepromBuf(253) = OPMODE_3

        eepromBuf(255) = SerialLetter

        overWriteProgramMessage307 = Msg

    End Function


    ''' <summary>
    ''' For the listed J1939-capable OS devices, writes MTR_SPEED to byte 22 of eepromBuf527. This
    ''' is the same offset that overWriteProgramMessage307 uses in eepromBuf.
    ''' </summary>
    Sub overWriteJ1939Parameter()

        If OSChooseDevice = "109" Or OSChooseDevice = "109-J" Or OSChooseDevice = "119" Or OSChooseDevice = "119-J" Or OSChooseDevice = "509-J" Or OSChooseDevice = "519-J" Or OSChooseDevice = "319-J" Or OSChooseDevice = "317-J-II" Then
            eepromBuf527(22) = MTR_SPEED
        End If

    End Sub

#End Region

End Module
