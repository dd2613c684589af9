''' <summary>
''' Builds the comma-separated alarm name table for the selected device and language, then turns it
''' into the indexed alarm-type array. SetEventLogData picks the text from the global device and
''' language settings and stores it in the shared mAlarmStrins. SetEventLogAlarms then splits that
''' shared text into AlarmTypestr, so the first must run before the second. Instances only hold the
''' English and Turkish text for a moment, through two property wrappers.
''' </summary>
Public Class EventsData

    Public mEventAlarms As String
    Public mEventAlarmsTr As String
    ''' <summary>
    ''' Shared so the text chosen by SetEventLogData outlives its local EventsData instance; only
    ''' the English branches write it.
    ''' </summary>
    Public Shared mAlarmStrins As String
    ''' <summary>
    ''' Reads and writes mEventAlarms directly, so the public field and this property share one
    ''' value.
    ''' </summary>
    Public Property EventAlarmDefEN() As String
        Get
            Return mEventAlarms
        End Get
        Set(ByVal Value As String)
            mEventAlarms = Value
        End Set
    End Property
    Public Property EventAlarmDefTR() As String
        Get
            Return mEventAlarmsTr
        End Get
        Set(ByVal Value As String)
            mEventAlarmsTr = Value
        End Set
    End Property

    Public Shared Sub SetEventLogData()
        Dim oEventsData As New EventsData
        ' Devices "545" and "547" get identical text; "543" and any other device leave
        ' mAlarmStrins as it was.
        If chooseDevice = "545" Then
            If language = "en" Then
                ' Position in the list is the alarm index: each comma starts a new slot, and the
                ' runs of empty slots keep each group of names at its fixed offset.
                oEventsData.EventAlarmDefEN = ",,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,High Temp. Switch,Low Oil Press. Switch,Emergency Stop,Battery Charger Fail,Low Coolant Level,Spare-1 Input,Spare-2 Input,Low Fuel Level Switch,Low Oil Press. Sender,High Temp. Sender,Genset Low Frequency,Genset High Frequency, Genset Low Voltage, Genset High Voltage, Fail to Start, Low Fuel Level Sender,High Oil Temperature,High Canopy Temp.,Undefined Shutdown-18,High Battery Voltage,Charge Altern. Fail,J1939 ECU Alarm,Low Coolant Level AC,Undefined Shutdown-23,,,,,,,,,High Temp. Switch,Low Oil Press. Switch,Emergency Stop,Battery Charger Fail,Low Coolant Level,Spare-1 Input,Spare-2 Input,Low Fuel Level Switch,Oil Pr. Sender Open,Temp Sender Open,Fuel Sender Open,Oil Temp Sender Open,Canopy Temp Snd Open,Undefined Loaddump-13,Undefined Loaddump-14,Undefined Loaddump-15,Overload,Excess Power,Reverse Power,High Earth Fault Curr.,Undefined Loaddump-20,Undefined Loaddump-21,Undefined Loaddump-22,Gen Phase Order Fail,,,,,,,,,High Temp. Switch,Low Oil Press. Switch,Emergency Stop,Battery Charger Fail,Low Coolant Level,Spare-1 Input,Spare-2 Input,Low Fuel Level Switch,Low Oil Press. Sender,High Temp. Sender,Genset Low Speed,Genset High Speed,Undefined Warning-12,Low Engine Temp.,Fail to Stop,Low Fuel Sender,Service Request,Mains Phase Order Fail,Low Battery Voltage,High Battery Voltage,Charge Altern. Fail,J1939 ECU Warning,Undefined Warning-22,High Earth Fault Curr.,,,,,,,,,Genset Low Voltage,Genset High Voltage,Reverse Power,High Oil Temperature,High Canopy Temp.,Undefined Warning-29,Low Coolant Level AC,Undefined Warning-31,Oil Pr. Sender Open,Temp Sender Open,Fuel Sender Open,Oil Temp Sender Open,Canopy Temp Snd.Open,Extra Sender 1 Open,Extra Sender 2 Open,Undefined Warning-39"
                mAlarmStrins = oEventsData.EventAlarmDefEN
            ElseIf language = "tr" Then
                ' Sets the Turkish text only on this local instance and leaves mAlarmStrins
                ' unchanged.
                oEventsData.EventAlarmDefTR = ""
            End If
        ElseIf chooseDevice = "547" Then
            If language = "en" Then
                oEventsData.EventAlarmDefEN = ",,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,High Temp. Switch,Low Oil Press. Switch,Emergency Stop,Battery Charger Fail,Low Coolant Level,Spare-1 Input,Spare-2 Input,Low Fuel Level Switch,Low Oil Press. Sender,High Temp. Sender,Genset Low Frequency,Genset High Frequency, Genset Low Voltage, Genset High Voltage, Fail to Start, Low Fuel Level Sender,High Oil Temperature,High Canopy Temp.,Undefined Shutdown-18,High Battery Voltage,Charge Altern. Fail,J1939 ECU Alarm,Low Coolant Level AC,Undefined Shutdown-23,,,,,,,,,High Temp. Switch,Low Oil Press. Switch,Emergency Stop,Battery Charger Fail,Low Coolant Level,Spare-1 Input,Spare-2 Input,Low Fuel Level Switch,Oil Pr. Sender Open,Temp Sender Open,Fuel Sender Open,Oil Temp Sender Open,Canopy Temp Snd Open,Undefined Loaddump-13,Undefined Loaddump-14,Undefined Loaddump-15,Overload,Excess Power,Reverse Power,High Earth Fault Curr.,Undefined Loaddump-20,Undefined Loaddump-21,Undefined Loaddump-22,Gen Phase Order Fail,,,,,,,,,High Temp. Switch,Low Oil Press. Switch,Emergency Stop,Battery Charger Fail,Low Coolant Level,Spare-1 Input,Spare-2 Input,Low Fuel Level Switch,Low Oil Press. Sender,High Temp. Sender,Genset Low Speed,Genset High Speed,Undefined Warning-12,Low Engine Temp.,Fail to Stop,Low Fuel Sender,Service Request,Mains Phase Order Fail,Low Battery Voltage,High Battery Voltage,Charge Altern. Fail,J1939 ECU Warning,Undefined Warning-22,High Earth Fault Curr.,,,,,,,,,Genset Low Voltage,Genset High Voltage,Reverse Power,High Oil Temperature,High Canopy Temp.,Undefined Warning-29,Low Coolant Level AC,Undefined Warning-31,Oil Pr. Sender Open,Temp Sender Open,Fuel Sender Open,Oil Temp Sender Open,Canopy Temp Snd.Open,Extra Sender 1 Open,Extra Sender 2 Open,Undefined Warning-39"
                mAlarmStrins = oEventsData.EventAlarmDefEN
            ElseIf language = "tr" Then
                oEventsData.EventAlarmDefTR = ""
            End If

        ElseIf chooseDevice = "543" Then


        End If
    End Sub
    Public Shared Sub SetEventLogAlarms()
        Dim str As String = ""
        Dim i As Integer
        Dim strArr(200) As String
        Dim oEventsData As New EventsData
        ' For the two listed devices both arrays are resized to 144 slots, indices 0 to 143; for
        ' other devices AlarmTypestr keeps whatever size it already had, and strArr keeps its 201
        ' slots.
        If chooseDevice = "545" Or chooseDevice = "547" Then
            AlarmTypestr = New String(143) {}
            strArr = New String(143) {}
        End If
        ' Only English splits the shared text; for other languages strArr stays the blank array
        ' allocated above, and its empty slots are what gets copied.
        If language = "en" Then
            ' Split keeps empty entries, so "a,,b" gives three slots "a", "", "b", and every empty
            ' position in the table still takes up its index.
            strArr = Split(mAlarmStrins, ",")
        End If
        ' Copies index by index up to the upper bound of strArr, so AlarmTypestr(i) receives the
        ' name at position i of the comma-separated text.
        For i = 0 To UBound(strArr)
            AlarmTypestr(i) = strArr(i)
        Next
    End Sub

End Class
