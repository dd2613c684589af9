' Turns raw controller data into readable alarm text for the main form. Event log blocks from the
' serial link are copied into EventLog527 at an offset set by their part number. Alarm bytes are
' turned into comma-ended text entries that are added to alarmString. FormatAlarm uses the fixed
' definition arrays, while FormatAlarm547 uses per-device text tables that SplitAlarms loads from
' LangBufferHash. SplitAlarms must therefore run before FormatAlarm547.
Imports System.IO.Ports
Imports System.Text
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' SplitAlarms fills these from comma-separated language texts, picking the set for the
    ''' selected device. FormatAlarm547 reads splitter1 to splitter9 by bit position, so each one
    ''' needs at least eight entries.
    ''' </summary>
    Private splitter1 As String()
    Private splitter2 As String()
    Private splitter3 As String()
    Private splitter4 As String()
    Private splitter5 As String()
    Private splitter6 As String()
    Private splitter7 As String()
    Private splitter8 As String()
    Private splitter9 As String()
    Private splitter19 As String()
    Private splitter20 As String()
    ''' <summary>
    ''' createDynamicAlarmList fills these three. Each holds eight "Input[i]:description" entries
    ''' and then one empty element, which comes from the trailing comma.
    ''' </summary>
    Private splitterAlarmsEN545_0 As String()
    Private splitterLoadDumpEN545_0 As String()
    Private splitterShutDownEN545_0 As String()

    '******************************************************************************
    '-----------------------------------------------------------------------------
    ' Wird aufgerufen um neu empfangene Eevent Log Nachrichten zu bearbeiten
    '-----------------------------------------------------------------------------
    '******************************************************************************
    Private Sub handleEventLogDataMessage(ByVal messageType As messageTypes)
        ' Only message_EventLog_Read is handled; any other message type returns without doing
        ' anything. Any exception is swallowed by the empty Catch.
        Try

            ' The part number is read little-endian from the first two bytes. For example,
            ' mesbuf(0)=5 and mesbuf(1)=2 give 2*256+5 = 517.
            Dim eventLogPartNumber As Integer
            Dim result As Integer
            Dim ndx As Integer

            Select Case messageType
                Case messageTypes.message_EventLog_Read
                    'High Byte an der zweiten Stelle
                    eventLogPartNumber = mesbuf(1) * 256

                    'Dann die Deteil low Byte 
                    eventLogPartNumber += mesbuf(0)

                    'Teilnummer raus vorgeben
                    If (eventLogPartNumber < eventLogStartPartNo) Then
                        ' Result 1 means the part is below the requested range, 2 means it is
                        ' above it, and 0 means it was stored. Parts outside the range are not
                        ' copied.
                        result = 1
                    ElseIf (eventLogPartNumber > eventLogEndPartNo) Then
                        result = 2
                    Else
                        result = 0
                        For ndx = 0 To 31
                            ' Part N lands at offset 32 * (N - eventLogStartPartNo), so the start
                            ' part fills EventLog527 from index 0. mesbuf must hold at least 34
                            ' bytes, because indexes 2 to 33 are read. An out-of-range index ends
                            ' up in the empty Catch and the block is dropped without notice.
                            EventLog527(32 * (eventLogPartNumber - eventLogStartPartNo) + ndx) = mesbuf(2 + ndx)
                        Next
                    End If
            End Select
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Despite its name, the bytes are decoded as ASCII. Any byte above 127 becomes the encoder's
    ''' replacement character.
    ''' </summary>
    Private Function ConvertUnicodeBytesToString(ByVal bt() As Byte) As String
        Dim enc As New ASCIIEncoding
        ConvertUnicodeBytesToString = enc.GetString(bt)
    End Function
    ''' <summary>
    ''' Filters the bytes to printable tokens. Digits and uppercase letters are kept, a carriage
    ''' return (13) becomes a space, and everything else is dropped, including lowercase letters and
    ''' spaces. For example, the bytes for "Ab1" followed by CR give "A1 ".
    ''' </summary>
    Private Function ConvertUnicodeBytesToASCIIString(ByVal bt() As Byte) As String
        Dim n As Integer
        Dim ne As Integer
        ' This buffer has the full input length because at most one byte is written per input
        ' byte. ne counts how many bytes were kept.
        Dim b(bt.Length - 1) As Byte

        For n = 0 To bt.Length - 1
            If bt(n) >= 48 And bt(n) <= 57 Then '0...9
                b(ne) = bt(n)
                ne += 1
            ElseIf bt(n) >= 65 And bt(n) <= 90 Then 'A...Z
                b(ne) = bt(n)
                ne += 1
            ElseIf bt(n) = 13 Then

                b(ne) = 32
                ne += 1
            End If
        Next n

        ' The kept bytes are copied into an array of the exact length, so no trailing zero bytes
        ' reach the decoder. When nothing is kept, ne is 0, the bounds 0 To -1 give an empty
        ' array, and the result is an empty string.
        Dim bn(0 To ne - 1) As Byte

        For n = 0 To ne - 1
            bn(n) = b(n)
        Next

        ConvertUnicodeBytesToASCIIString = New System.Text.ASCIIEncoding().GetString(bn)

    End Function
    ''' <summary>
    ''' Adds one "Type: text," entry to alarmString for every set bit, not just the first. Index
    ''' picks the table: 1 and 3 use indefDefinitions, 2 uses internalAlarmDefinitions_STOP, and 4
    ''' uses internalAlarmDefinitions_WARN. Any other index adds nothing.
    ''' </summary>
    Private Sub FormatAlarm(ByVal alarm As Integer, ByVal index As Integer, ByVal Type As String)

        Dim n As Integer
        Dim string_alarm As String

        string_alarm = modFunctions.make8BitString(alarm)

        Select Case index

            Case 1
                For n = 0 To 7
                    ' The character at position 7 - n is compared with the number 1, so VB
                    ' converts it to a number first. As n goes from 0 to 7, the loop walks the
                    ' 8-character string from its right end to its left. Each table entry n
                    ' therefore matches one character position.
                    If string_alarm.Substring(7 - n, 1) = 1 Then
                        alarmString = alarmString & "" & Type & ": " & indefDefinitions(n) & ","

                    End If
                Next
            Case 2
                For n = 0 To 7
                    If string_alarm.Substring(7 - n, 1) = 1 Then
                        alarmString = alarmString & "" & Type & ": " & internalAlarmDefinitions_STOP(n) & ","
                    End If
                Next
            Case 3
                For n = 0 To 7
                    If string_alarm.Substring(7 - n, 1) = 1 Then
                        alarmString = alarmString & "" & Type & ": " & indefDefinitions(n) & ","
                    End If
                Next
            Case 4
                For n = 0 To 7
                    If string_alarm.Substring(7 - n, 1) = 1 Then
                        alarmString = alarmString & "" & Type & ": " & internalAlarmDefinitions_WARN(n) & ","
                    End If
                Next

        End Select

    End Sub
    ''' <summary>
    ''' A stored OSChooseDevice of "329" overrides the argument. Otherwise "545" and "329" pick
    ''' their own language keys, and any other value falls through to the 547 keys.
    ''' </summary>
    Private Sub SplitAlarms(ByVal choosenDevice As String)
        If OSChooseDevice = "329" Then
            choosenDevice = "329"
        End If

        If choosenDevice = "545" Then
            splitter1 = Split(LangBufferHash("AlarmsMLT545_0"), ",")
            splitter2 = Split(LangBufferHash("AlarmsMLT545_1"), ",")
            splitter3 = Split(LangBufferHash("AlarmsMLT545_2"), ",")
            splitter4 = Split(LangBufferHash("LoadDumpMLT545_0"), ",")
            splitter5 = Split(LangBufferHash("LoadDumpMLT545_1"), ",")
            splitter6 = Split(LangBufferHash("LoadDumpMLT545_2"), ",")
            splitter7 = Split(LangBufferHash("ShutDownMLT545_0"), ",")
            splitter8 = Split(LangBufferHash("ShutDownMLT545_1"), ",")
            splitter9 = Split(LangBufferHash("ShutDownMLT545_2"), ",")
            ' For 545 and 329, the splitter19 and splitter20 keys combine 543 with the device. In
            ' the default branch they use the plain 543 keys.
            splitter19 = Split(LangBufferHash("AlarmsMLT543_545_0"), ",")
            splitter20 = Split(LangBufferHash("AlarmsMLT543_545_1"), ",")

        ElseIf choosenDevice = "329" Then
            splitter1 = Split(LangBufferHash("AlarmsMLT329_0"), ",")
            splitter2 = Split(LangBufferHash("AlarmsMLT329_1"), ",")
            splitter3 = Split(LangBufferHash("AlarmsMLT329_2"), ",")
            splitter4 = Split(LangBufferHash("LoadDumpMLT329_0"), ",")
            splitter5 = Split(LangBufferHash("LoadDumpMLT329_1"), ",")
            splitter6 = Split(LangBufferHash("LoadDumpMLT329_2"), ",")
            splitter7 = Split(LangBufferHash("ShutDownMLT329_0"), ",")
            splitter8 = Split(LangBufferHash("ShutDownMLT329_1"), ",")
            splitter9 = Split(LangBufferHash("ShutDownMLT329_2"), ",")
            splitter19 = Split(LangBufferHash("AlarmsMLT_543_329_0"), ",")
            splitter20 = Split(LangBufferHash("AlarmsMLT_543_329_1"), ",")

        Else


            splitter1 = Split(LangBufferHash("AlarmsMLT547_0"), ",")
            splitter2 = Split(LangBufferHash("AlarmsMLT547_1"), ",")
            splitter3 = Split(LangBufferHash("AlarmsMLT547_2"), ",")
            splitter4 = Split(LangBufferHash("LoadDumpMLT547_0"), ",")
            splitter5 = Split(LangBufferHash("LoadDumpMLT547_1"), ",")
            splitter6 = Split(LangBufferHash("LoadDumpMLT547_2"), ",")
            splitter7 = Split(LangBufferHash("ShutDownMLT547_0"), ",")
            splitter8 = Split(LangBufferHash("ShutDownMLT547_1"), ",")
            splitter9 = Split(LangBufferHash("ShutDownMLT547_2"), ",")
            splitter19 = Split(LangBufferHash("AlarmsMLT543_0"), ",")
            splitter20 = Split(LangBufferHash("AlarmsMLT543_1"), ",")
        End If

    End Sub
    ''' <summary>
    ''' Builds the three input-description tables from the 545 or 547 description list. The position
    ''' of each description comes from INDEF_547, and the label Input[i] is added in front. A comma
    ''' inside a description would split that entry and shift the later ones.
    ''' </summary>
    Private Sub createDynamicAlarmList()

        Dim i As Integer
        Dim indefs() As String

        ' This tests chooseDevice, a different variable from OSChooseDevice and from the
        ' choosenDevice argument that SplitAlarms checks.
        If chooseDevice = "545" Then
            indefs = Split(LangBufferHash("strParamIndefDesc545"), ",")
        Else
            indefs = Split(LangBufferHash("strParamIndefDesc547"), ",")
        End If


        i = 0

        Dim stringBuilderIndef As New StringBuilder


        ' INDEF_547(i) must be a valid index into indefs; if it is not, an exception is thrown
        ' here, because this method has no Try block.
        For i = 0 To 7
            stringBuilderIndef.Append(("Input[" & i.ToString & "]:" & indefs(INDEF_547(i))) & ",")
        Next i

        Dim stringBuilderIndefStop As New StringBuilder
        For i = 0 To 7
            stringBuilderIndefStop.Append(("Input[" & i.ToString & "]:" & indefs(INDEF_547(i))) & ",")
        Next i
        Dim stringBuilderIndefWarn As New StringBuilder
        For i = 0 To 7
            stringBuilderIndefWarn.Append(("Input[" & i.ToString & "]:" & indefs(INDEF_547(i))) & ",")
        Next i

        ' The trailing comma leaves a ninth, empty element, so entries 0 to 7 line up with the
        ' input numbers.
        splitterAlarmsEN545_0 = Split(stringBuilderIndef.ToString, ",")
        splitterLoadDumpEN545_0 = Split(stringBuilderIndefWarn.ToString, ",")
        splitterShutDownEN545_0 = Split(stringBuilderIndefStop.ToString, ",")

    End Sub
    ''' <summary>
    ''' Unlike FormatAlarm, only the first set bit is reported, because each branch ends with Exit
    ''' For. The entry text goes into alarmstrtoEvent without a comma and is also added to
    ''' alarmString with one. Type must exactly match "Alarm", "Loaddump" or "Shutdown" (case
    ''' counts), and index must be 1 to 3; any other combination leaves both strings unchanged.
    ''' </summary>
    Public Sub FormatAlarm547(ByVal alarm As Integer, ByVal index As Integer, ByVal Type As String)

        Dim n As Integer
        Dim string_alarm As String
        Dim backString As String

        string_alarm = modFunctions.make8BitString(alarm)
        backString = ""
        ' This reverses the bit string, so backString(n) equals string_alarm(7 - n). The position
        ' n then indexes the splitter tables directly.
        For n = 0 To 7
            backString = backString & "" & string_alarm.Substring(7 - n, 1)
        Next
        If index = 1 And Type = "Alarm" Then
            For n = 0 To 7
                If backString.Substring(n, 1) = 1 Then
                    ' If SplitAlarms has not run, splitter1 is Nothing and this line throws,
                    ' because there is no local handler. For example, if backString is "00100000",
                    ' n = 2 and the text comes from splitter1(2).
                    alarmstrtoEvent = LangBufferHash("FormatAlarm547_Warning") & splitter1(n)
                    alarmString = alarmString & "" & LangBufferHash("FormatAlarm547_Warning") & splitter1(n) & ","
                    Exit For
                End If
            Next
        ElseIf index = 2 And Type = "Alarm" Then
            For n = 0 To 7
                If backString.Substring(n, 1) = 1 Then
                    alarmstrtoEvent = LangBufferHash("FormatAlarm547_Warning") & splitter2(n)
                    alarmString = alarmString & "" & LangBufferHash("FormatAlarm547_Warning") & splitter2(n) & ","
                    Exit For
                End If
            Next
        ElseIf index = 3 And Type = "Alarm" Then
            For n = 0 To 7
                If backString.Substring(n, 1) = 1 Then
                    alarmstrtoEvent = LangBufferHash("FormatAlarm547_Warning") & splitter3(n)
                    alarmString = alarmString & "" & LangBufferHash("FormatAlarm547_Warning") & splitter3(n) & ","
                    Exit For
                End If
            Next
        ElseIf index = 1 And Type = "Loaddump" Then
            For n = 0 To 7
                If backString.Substring(n, 1) = 1 Then
                    ' Load dump entries start with the LoadDumpAlarm prefix instead of the Warning
                    ' prefix used for the alarm tables.
                    alarmstrtoEvent = LangBufferHash("FormatAlarm547_LoadDumpAlarm") & splitter4(n)
                    alarmString = alarmString & "" & LangBufferHash("FormatAlarm547_LoadDumpAlarm") & splitter4(n) & ","
                    Exit For
                End If
            Next
        ElseIf index = 2 And Type = "Loaddump" Then
            For n = 0 To 7
                If backString.Substring(n, 1) = 1 Then
                    alarmstrtoEvent = LangBufferHash("FormatAlarm547_LoadDumpAlarm") & splitter5(n)
                    alarmString = alarmString & "" & LangBufferHash("FormatAlarm547_LoadDumpAlarm") & splitter5(n) & ","
                    Exit For
                End If
            Next
        ElseIf index = 3 And Type = "Loaddump" Then
            For n = 0 To 7
                If backString.Substring(n, 1) = 1 Then
                    alarmstrtoEvent = LangBufferHash("FormatAlarm547_LoadDumpAlarm") & splitter6(n)
                    alarmString = alarmString & "" & LangBufferHash("FormatAlarm547_LoadDumpAlarm") & splitter6(n) & ","
                    Exit For
                End If
            Next
        ElseIf index = 1 And Type = "Shutdown" Then
            For n = 0 To 7
                If backString.Substring(n, 1) = 1 Then
                    ' Shutdown entries take splitter7 to splitter9 for index 1 to 3. They use the
                    ' ShutDownAlarm prefix, and each event string again holds only the
                    ' lowest-numbered active bit.
                    alarmstrtoEvent = LangBufferHash("FormatAlarm547_ShutDownAlarm") & splitter7(n)
                    alarmString = alarmString & "" & LangBufferHash("FormatAlarm547_ShutDownAlarm") & splitter7(n) & ","
                    Exit For
                End If
            Next
        ElseIf index = 2 And Type = "Shutdown" Then
            For n = 0 To 7
                If backString.Substring(n, 1) = 1 Then
                    ' Like the branches above, this one sets alarmstrtoEvent.
                    alarmstrtoEvent = LangBufferHash("FormatAlarm547_ShutDownAlarm") & splitter8(n)
                    alarmString = alarmString & "" & LangBufferHash("FormatAlarm547_ShutDownAlarm") & splitter8(n) & ","
                    Exit For
                End If
            Next
        ElseIf index = 3 And Type = "Shutdown" Then
            For n = 0 To 7
                If backString.Substring(n, 1) = 1 Then
                    alarmstrtoEvent = LangBufferHash("FormatAlarm547_ShutDownAlarm") & splitter9(n)
                    alarmString = alarmString & "" & LangBufferHash("FormatAlarm547_ShutDownAlarm") & splitter9(n) & ","
                    Exit For
                End If
            Next
        End If

    End Sub
End Class
