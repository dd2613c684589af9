' Exports the device event log to a tab-separated file and provides helpers that read packed
' fields from the eepromBuf and eepromBuf527 byte buffers, flatten XML nodes and pick single-bit
' masks. FormatEventLogMsgAll first calls getEventDataStrings and asks for a file name. It then
' walks 100 fixed-size records in ring order, starting from eventOrderPointer, which
' getEventStartPointer sets. Each record is formatted by FormatEventLogMsg, split into a row of
' dtTableEventLog, and DataTable2CSV writes the table out.
Imports System.Xml

Partial Friend Module modFunctions

    Public Structure DateTime1
        Public Year As String
        Public Month As String
        Public Day As String
        Public Hour As String
        Public Minute As String
        Public Second As String
        Public DayOfWeek As String
    End Structure
    Public Structure Alarm
        Public Year As String
        Public Month As String
        Public Day As String
        Public Hour As String
        Public Minute As String
        Public Second As String
        Public Type As String
        Public Definition As String
    End Structure

    Public Enum UserRollLevel As Integer
        SuperVisor = 1
        Technician = 2
        EndUser = 3
    End Enum

    Public Structure byteType
        Public LowByte As Byte
        Public HighByte As Byte
        Public BytesLength As Double
        Public Value As Double
    End Structure

    Public Enum dateTypes As Integer
        dateStr = 0
        hourStr = 1
        minStr = 2
    End Enum

    Public Enum dcShiftDirection As Integer
        Left = -1
        Right = 0
    End Enum

    Public Enum insideVersion As Integer
        rainbowPlus = 1
        rainbowMonitoring = 3
        rainbowRennera = 4
        rainbowMaster = 5
    End Enum

    Public Structure sensorType
        Public Resistor As Double
        Public Value As Double
    End Structure

    ''' <summary>
    ''' Maps a bit index to its single-bit mask, so x=5 gives 32. Any index outside 0 to 7,
    ''' including negatives, falls back to 1 because setByte stays 0.
    ''' </summary>
    Public Function setEventInputAlarmByte(ByVal x As Integer) As Integer
        Dim setByte As Integer = 0
        Select Case x
            Case 0
                setByte = 1
            Case 1
                setByte = 2
            Case 2
                setByte = 4
            Case 3
                setByte = 8
            Case 4
                setByte = 16
            Case 5
                setByte = 32
            Case 6
                setByte = 64
            Case 7
                setByte = 128
        End Select
        If (setByte = 0) Then
            setByte = 1
        End If
        setEventInputAlarmByte = setByte
    End Function


    Public Sub FormatEventLogMsgAll()

        ' This runs before the dialog, so it still runs when the user cancels.
        getEventDataStrings()

        Dim SA As New SaveFileDialog
        SA.Filter = "Excel " & LocRM.GetString("strFiles") & "(*.xls)|*.xls"
        SA.Title = "Choose A File"
        SA.ShowDialog()
        Dim fileName As String = SA.FileName
        ' A cancelled dialog leaves FileName empty, and nothing is written.
        If (fileName = "") Then
            Exit Sub
        End If
        If (System.IO.File.Exists(fileName)) Then
            System.IO.File.Delete(fileName)

        End If

        Dim dv As DataView
        ' Rows from an earlier export are cleared; the columns stay, and split fields are placed
        ' into them by position.
        dtTableEventLog.Clear()
        Dim msgCount As Integer = 0
        Dim itemCount As Integer
        Dim s(200) As String
        Dim dr As DataRow
        Dim eventPointer As Integer
        Dim j As Integer = 0
        Dim i As Integer = 0

        Dim eventStr As String


        ' The slots are visited newest-first in ring order: with eventOrderPointer=30, i=99 gives
        ' 129, wraps to 29 and byte offset 1856; i=70 gives 100, wraps to 0 and offset 0. The
        ' single subtraction only wraps sums below 200.
        For i = 99 To 0 Step -1
            eventPointer = i + eventOrderPointer
            If eventPointer >= 100 Then eventPointer -= 100
            eventPointer = eventPointer * 64
            FormatEventLogMsg(eventPointer)
            eventStr = strReportBuilder.ToString
            ' An empty report string for a slot adds no row.
            If eventStr = "" Then
            Else
                ' Field j goes to column j, so the table needs at least as many columns as the
                ' record has fields.
                s = Split(eventStr, ";")
                dr = dtTableEventLog.NewRow
                For j = 0 To s.Length - 1
                    dr.Item(j) = s(j).Trim
                Next
                dtTableEventLog.Rows.Add(dr)
            End If
        Next

        ' The DataView has no filter or sort, so ToTable returns a copy with the same rows in the
        ' same order.
        dv = New DataView(dtTableEventLog)
        dtTableEventLog = dv.ToTable
        DataTable2CSV(dtTableEventLog, fileName, ControlChars.Tab)

        If Not fileName = "" Then
            MessageBox.Show("Event Log Reported To :" & fileName, "RAINBOW", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        Else
            MessageBox.Show("Not Saved an error Has occured during generating report", "RAINBOW", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

    End Sub


    ''' <summary>
    ''' Byte 56 of eepromBuf527 becomes the ring start used by FormatEventLogMsgAll, which reads
    ''' eventOrderPointer but does not set it.
    ''' </summary>
    Public Sub getEventStartPointer()
        eventOrderPointer = eepromBuf527(56)
    End Sub

    ''' <summary>
    ''' Writes one header line of column names, then one line per row, with every field joined by
    ''' sepChar. Values are written as they are, without quoting.
    ''' </summary>
    Public Sub DataTable2CSV(ByVal table As DataTable, _
                         ByVal filename As String, ByVal sepChar As String)


        Dim writer As System.IO.StreamWriter


        Try
            ' write a line of text to the file
            writer = New System.IO.StreamWriter(filename, False, System.Text.Encoding.Default)


            Dim sourceLine As String = ""

            ' first write a line with the columns name


            Dim sb As New System.Text.StringBuilder
            For Each col As DataColumn In table.Columns
                sb.Append(sourceLine).Append(col.ColumnName)
                sourceLine = sepChar
            Next
            writer.WriteLine(sb.ToString)

            For Each drow As DataRow In table.Rows
                sourceLine = ""

                sb = New System.Text.StringBuilder

                For Each col As DataColumn In table.Columns
                    sb.Append(sourceLine).Append(drow(col.ColumnName))
                    sourceLine = sepChar
                Next
                writer.WriteLine(sb.ToString)
            Next


        Finally
        End Try
        ' close the stream
        If Not writer Is Nothing Then
            writer.Close()
        End If

    End Sub

    ''' <summary>
    ''' Reads a little-endian 16-bit word at E, shifts it right by N, masks it, scales it by K and
    ''' keeps the last two decimal digits. Example: bytes 0x34, 0x12 give 4660; with N=4 this is
    ''' 291; with MASK 63 it is 35; with K=1 the result is "35".
    ''' </summary>
    Private Function Extract(ByVal E As Integer, ByVal N As Integer, ByVal MASK As Byte, ByVal K As Integer) As String
        Dim value As Integer
        ' Only the device codes 527, 537, 547, 557 and 543k read eepromBuf527; every other code
        ' reads eepromBuf.
        If Not chooseDevice = "527" And Not chooseDevice = "537" And Not chooseDevice = "547" And Not chooseDevice = "557" And Not chooseDevice = "543k" Then
            value = CInt(eepromBuf(E)) + (CInt(eepromBuf(E + 1)) << 8)
        Else
            value = CInt(eepromBuf527(E)) + (CInt(eepromBuf527(E + 1)) << 8)
        End If
        If N <> 0 Then
            value = value >> N
        End If
        value = (value And MASK) * K
        ' Prefixing "00" and taking the last two characters pads 5 to "05" and cuts 123 to "23".
        Extract = ("00" & value).Substring(Len("00" & value) - 2, 2)
    End Function

    ''' <summary>
    ''' Masks and scales the word before shifting it, unlike Extract, so MASK must select bits in
    ''' their unshifted positions.
    ''' </summary>
    Private Function ExtractDate(ByVal E As Integer, ByVal N As Integer, ByVal MASK As Double, ByVal K As Integer) As String
        Dim value As Double
        If Not chooseDevice = "527" And Not chooseDevice = "537" And Not chooseDevice = "547" And Not chooseDevice = "557" And Not chooseDevice = "543k" Then
            value = CWord(eepromBuf(E), eepromBuf(E + 1))
        Else
            value = CWord(eepromBuf527(E), eepromBuf527(E + 1))
        End If
        value = (CLng(value) And CLng(MASK)) * K
        If N <> 0 Then
            value = RShiftWord(value, N)
        End If
        ' A zero value returns "00" directly.
        If value = 0 Then
            ExtractDate = "00"
        Else
            ExtractDate = ("00" & value).Substring(Len("00" & value) - 2, 2)
        End If
    End Function

    ''' <summary>
    ''' Builds a pipe-separated list in document order. Each attribute adds "node attribute". A node
    ''' holding only text adds its own name, and any other node recurses into its element children.
    ''' For example, &lt;a x="1"&gt;&lt;b&gt;t&lt;/b&gt;&lt;/a&gt; gives "a x|b".
    ''' </summary>
    Public Function GetAttributesAndNames(ByVal xml_node As XmlNode) As String
        Dim result As String = ""
        For Each attr As XmlAttribute In xml_node.Attributes
            result = result & "|" & xml_node.Name & " " & attr.Name
        Next
        If xml_node.ChildNodes.Count = 1 AndAlso xml_node.FirstChild.NodeType = XmlNodeType.Text Then
            result = result & "|" & xml_node.Name
        Else
            For Each child As XmlNode In xml_node.ChildNodes
                If child.NodeType = XmlNodeType.Element Then
                    result = result & "|" & GetAttributesAndNames(child)
                End If
            Next
        End If
        ' Drops the leading pipe. An element with no attributes and no children still adds an
        ' empty segment to its parent, which keeps positions aligned with
        ' GetAttributeAndNameValues.
        If Len(result) > 0 Then
            result = result.Substring(1)
        End If
        GetAttributesAndNames = result
    End Function

    ''' <summary>
    ''' Walks the tree in the same order as GetAttributesAndNames, but emits attribute values and
    ''' text content, so the n-th value matches the n-th name. The earlier example gives "1|t".
    ''' </summary>
    Public Function GetAttributeAndNameValues(ByVal xml_node As XmlNode) As String
        Dim result As String = ""
        For Each attr As XmlAttribute In xml_node.Attributes
            result = result & "|" & attr.Value
        Next
        If xml_node.ChildNodes.Count = 1 AndAlso xml_node.FirstChild.NodeType = XmlNodeType.Text Then
            result = result & "|" & xml_node.FirstChild.InnerText
        Else
            For Each child As XmlNode In xml_node.ChildNodes
                If child.NodeType = XmlNodeType.Element Then
                    result = result & "|" & GetAttributeAndNameValues(child)
                End If
            Next
        End If
        If Len(result) > 0 Then
            result = result.Substring(1)
        End If
        GetAttributeAndNameValues = result
    End Function

    ''' <summary>
    ''' Replaces six capital and six lowercase accented characters with plain ASCII letters and
    ''' leaves everything else unchanged.
    ''' </summary>
    Public Function ReplaceTR(ByVal strText As String) As String
        Dim result As String = Replace(strText, "Ý", "I")
        result = Replace(result, "Ö", "O")
        result = Replace(result, "Ü", "U")
        result = Replace(result, "Þ", "S")
        result = Replace(result, "Ð", "G")
        result = Replace(result, "Ç", "C")
        result = Replace(result, "ý", "i")
        result = Replace(result, "ö", "o")
        result = Replace(result, "ü", "u")
        result = Replace(result, "þ", "s")
        result = Replace(result, "ð", "g")
        result = Replace(result, "ç", "c")
        Return result
    End Function
End Module
