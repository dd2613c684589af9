Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Threading.Thread


Partial Module modFunctions

    ''' <summary>
    ''' Only the low byte counts, because the text is padded and cut to its last 8 digits. Returns
    ''' bits 0-3, e.g. &amp;HA5 gives 5.
    ''' </summary>
    Public Function loNibble(ByVal data As Integer) As Integer
        Dim temp As String = "00000000" & cBIN(data)
        temp = temp.Substring(temp.Length - 8, 8)

        loNibble = Convert.ToInt16(temp.Substring(4, 4), 2)
    End Function

    ''' <summary>
    ''' Returns bits 4-7 of the low byte, e.g. &amp;HA5 gives 10 (&amp;HA).
    ''' </summary>
    Public Function hiNibble(ByVal data As Integer) As Integer
        Dim temp As String = "00000000" & cBIN(data)
        temp = temp.Substring(temp.Length - 8, 8)
        hiNibble = Convert.ToInt16(temp.Substring(0, 4), 2)
    End Function

    Public Function CWord(ByVal lowByte As Byte, ByVal highByte As Byte) As Integer
        ' Multiplication binds tighter than Or, so this gives an unsigned word from 0 to 65535,
        ' e.g. low &H34 and high &H12 give &H1234 = 4660.
        CWord = 256 * highByte Or lowByte
    End Function

    ''' <summary>
    ''' Reads the two bytes as a little-endian Int16, giving -32768 to 32767, e.g. low &amp;HFF and
    ''' high &amp;HFF give -1.
    ''' </summary>
    Public Function CWord(ByVal lowByte As Byte, ByVal highByte As Byte, ByVal signed As Boolean) As Integer
        Dim temp(1) As Byte
        temp(0) = lowByte
        temp(1) = highByte
        CWord = BitConverter.ToInt16(temp, 0)
    End Function

    Public Function CWordSync(ByVal lowByte As Byte, ByVal highByte As Byte) As Integer
        CWordSync = lowByte
        If highByte = 128 Then CWordSync *= -1
    End Function

    Public Function cBIN(ByVal data As Integer) As String
        cBIN = Convert.ToString(data, 2)
    End Function

    ''' <summary>
    ''' Each word is padded to 4 hex digits and only its last 4 are kept. The "&amp;H" text then
    ''' converts implicitly to Long under Option Strict Off, e.g. hi 1 and lo 2 give
    ''' "&amp;H00010002" = 65538.
    ''' </summary>
    Public Function CDouble(ByVal loWord As Integer, ByVal hiWord As Integer) As Long
        Dim hiText As String = ("0000" & Hex(hiWord)).Substring(("0000" & Hex(hiWord)).Length - 4, 4)
        Dim loText As String = ("0000" & Hex(loWord)).Substring(("0000" & Hex(loWord)).Length - 4, 4)
        CDouble = "&H" & hiText & loText
    End Function

    ''' <summary>
    ''' Pads the binary text to 8 digits and keeps the last 8, e.g. 5 gives "00000101".
    ''' </summary>
    Public Function make8BitString(ByVal data As Integer) As String
        make8BitString = "00000000" & cBIN(data)
        make8BitString = make8BitString.Substring(make8BitString.Length - 8, 8)
    End Function



    ''' <summary>
    ''' A left shift multiplies by 2^n and a right shift integer-divides by 2^n.
    ''' </summary>
    Function Shift(ByVal lValue As Byte, ByVal lNumberOfBitsToShift As Byte, ByVal lDirectionToShift As dcShiftDirection) As Byte
        Dim dcSolution As Long 'This is what is returned, must be larger than 255


        On Error GoTo Err_Handle 'In case the user enters invalid strings


        'If they want to shift to the left, then perform that shift
        If lDirectionToShift Then
            dcSolution = loByte(lValue * (2 ^ lNumberOfBitsToShift))

            'Otherwise they want to shift right, which can only be shown in the equation as dividing by 2
        Else
            dcSolution = loByte(lValue \ (2 ^ lNumberOfBitsToShift))
        End If


Err_Hand:
        Shift = dcSolution 'Return solution
        Exit Function
Err_Handle:
        ' Errors are raised again with "Shift" as the source, keeping the first error number.
        Err.Raise(Err.Number, "Shift", Err.Description, Err.HelpFile, Err.HelpContext)
        Resume Err_Hand
    End Function

    ''' <summary>
    ''' Errors from this function also report "Shift" as their source.
    ''' </summary>
    Function ShiftWord(ByVal lValue As Double, ByVal lNumberOfBitsToShift As Double, ByVal lDirectionToShift As dcShiftDirection) As Double
        Dim dcSolution As Long 'This is what is returned, must be larger than 255


        On Error GoTo Err_Handle 'In case the user enters invalid strings


        'If they want to shift to the left, then perform that shift
        If lDirectionToShift Then
            dcSolution = CLng(lValue * (2 ^ lNumberOfBitsToShift)) And &HFFFF

            'Otherwise they want to shift right, which can only be shown in the equation as dividing by 2
        Else
            dcSolution = (CLng(lValue) \ (2 ^ lNumberOfBitsToShift)) And &HFFFF
        End If


Err_Hand:
        ShiftWord = dcSolution 'Return solution
        Exit Function
Err_Handle:
        Err.Raise(Err.Number, "Shift", Err.Description, Err.HelpFile, Err.HelpContext)
        Resume Err_Hand
    End Function


    'This function shifts a value to the left a number of bits
    Function LShift(ByVal lValue As Byte, ByVal lNumberOfBitsToShift As Byte) As Byte


        On Error GoTo Err_Handle 'In case the user enters invalid strings

        LShift = Shift(lValue, lNumberOfBitsToShift, dcShiftDirection.Left)

Err_Hand:
        Exit Function
Err_Handle:
        Err.Raise(Err.Number, "LShift", Err.Description, Err.HelpFile, Err.HelpContext)
        Resume Err_Hand
    End Function

    'This function shifts a value to the right a number of bits
    Function RShift(ByVal lValue As Byte, ByVal lNumberOfBitsToShift As Byte) As Byte


        On Error GoTo Err_Handle 'In case the user enters invalid strings

        RShift = Shift(lValue, lNumberOfBitsToShift, dcShiftDirection.Right)

Err_Hand:
        Exit Function
Err_Handle:
        Err.Raise(Err.Number, "RShift", Err.Description, Err.HelpFile, Err.HelpContext)
        Resume Err_Hand
    End Function

    'This function shifts a value to the right a number of bits
    Function RShiftWord(ByVal lValue As Double, ByVal lNumberOfBitsToShift As Double) As Double


        On Error GoTo Err_Handle 'In case the user enters invalid strings

        RShiftWord = ShiftWord(lValue, lNumberOfBitsToShift, dcShiftDirection.Right)

Err_Hand:
        Exit Function
Err_Handle:
        Err.Raise(Err.Number, "RShift", Err.Description, Err.HelpFile, Err.HelpContext)
        Resume Err_Hand
    End Function

    ''' <summary>
    ''' Packed BCD to binary: each nibble becomes an ASCII digit and the two-digit text converts
    ''' implicitly to Byte, e.g. &amp;H42 gives 42. Results never exceed 99, so &amp;HFF can only
    ''' mean an error.
    ''' </summary>
    Public Function convBCD(ByVal B As Byte) As Byte
        Try

            If B > &H99 Then
                convBCD = &HFF
                Exit Function
            End If

            Dim HB As Byte
            Dim LB As Byte

            ' A nibble above 9 is clamped to the digit '9' (57), e.g. &H1A gives 19.
            HB = ((B \ &H10) Or &H30) : If HB > 57 Then HB = 57
            LB = ((B Mod &H10) Or &H30) : If LB > 57 Then LB = 57

            convBCD = Chr(HB) & Chr(LB)

        Catch ex As Exception
            convBCD = &HFF
        End Try
    End Function

    ''' <summary>
    ''' Bit 0 is the least significant bit, found at string index 7. With stopBit 0 only startBit is
    ''' read. Otherwise bits startBit..stopBit are read as one number, e.g. &amp;HB4 with bits 2 to
    ''' 4 gives "101" = 5.
    ''' </summary>
    Public Function getNthBit(ByVal value As Byte, ByVal startBit As Byte, Optional ByVal stopBit As Byte = 0) As Byte

        Dim s As String = make8BitString(value)

        If stopBit = 0 Then
            Return Convert.ToInt16(s.Substring(7 - startBit, 1), 2)
        Else
            Return Convert.ToInt16(s.Substring(7 - stopBit, stopBit - startBit + 1), 2)
        End If

    End Function

    ''' <summary>
    ''' Returns 64 bits, most significant first, after "&amp;B". Negative values show their two's
    ''' complement, because "X" formats them that way.
    ''' </summary>
    Public Function LongToBinary(ByVal long_value As Long, Optional ByVal separate_bytes As Boolean = True) As String
        ' Get the long's value as hexadecimal text.
        Dim result As String = long_value.ToString("X")

        result = New String("0"c, 16 - result.Length) & result

        Dim txt As String = ""
        For i As Integer = 0 To 15
            Dim nibble_value As Integer =
                Integer.Parse(result.Substring(i, 1),
                    Globalization.NumberStyles.HexNumber)
            Dim bit As Integer = 8
            Dim nibble_txt As String = ""
            For j As Integer = 0 To 3
                If (nibble_value And bit) <> 0 Then
                    nibble_txt &= "1"
                Else
                    nibble_txt &= "0"
                End If
                bit \= 2
            Next j
            txt &= nibble_txt
        Next i

        If separate_bytes Then
            Dim new_txt As String = ""
            ' Splits the text into groups of 8 bits and removes the trailing space.
            For i As Integer = 0 To txt.Length - 8 Step 8
                new_txt &= txt.Substring(i, 8) & " "
            Next i
            txt = new_txt.Substring(0, new_txt.Length - 1)
        End If

        LongToBinary = "&B" & txt
    End Function

    ''' <summary>
    ''' Accepts the output of LongToBinary. Input is left-padded to 64 digits, and any character
    ''' other than '1' counts as 0. Sixteen hex digits with the top bit set parse as a negative
    ''' Long.
    ''' </summary>
    Public Function BinaryToLong(ByVal binary_value As String) As Long
        binary_value = binary_value.Trim.ToUpper
        If binary_value.StartsWith("&B") Then binary_value = binary_value.Substring(2)
        binary_value = binary_value.Replace(" ", "")
        binary_value = New String("0"c, 64 - binary_value.Length) & binary_value

        Dim hex_string As String = ""
        For i As Integer = 0 To 15
            Dim bit As Integer = 1
            Dim nibble_value As Integer = 0
            For j As Integer = 3 To 0 Step -1
                If binary_value.Substring(i * 4 + j, 1).Equals("1") Then
                    nibble_value += bit
                End If
                bit *= 2
            Next j

            hex_string &= nibble_value.ToString("X")
        Next i

        Return Long.Parse(hex_string, Globalization.NumberStyles.HexNumber)
    End Function

    Public Function formatHexData(ByVal value As String) As String
        ' Pads to two characters and keeps the last two, e.g. "A" gives "0A".
        formatHexData = (("00" & value).Substring(Len("00" & value) - 2, 2))
    End Function

    ''' <summary>
    ''' Codes below 128 and codes above 128 map onto each other, so a second pass restores such
    ''' characters.
    ''' </summary>
    Public Function EnCrypt(ByVal Text As String) As String
        'Simple encoding of strings: each character is moved by 128 in the character table,
        'YIELDING a string of the same length
        Dim myChar As Integer
        Dim i As Integer
        Dim c As String = ""

        For i = 1 To Len(Text)
            'If Asc is less than 128 then add 128 else if it's bigger than 128 then subtract 128.
            If Asc(Mid(Text, i, 1)) < 128 Then
                c = CStr(Asc(Mid(Text, i, 1)) + 128)
            ElseIf Asc(Mid(Text, i, 1)) > 128 Then
                c = CStr(Asc(Mid(Text, i, 1)) - 128)
            End If
            Mid(Text, i, 1) = Chr(CInt(c))
        Next i
        EnCrypt = Text
    End Function

    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment.
    ''' </summary>
    <STAThread()>
    Public Sub main()
        insideVersionSelect = PrgType
        SplashScreen1.Show()
        ' Blocks for 2 seconds while the splash screen is shown.
        Threading.Thread.Sleep(2000)
        SplashScreen1.Close()
        paramWindow = New frmParameters()
        ' Runs until the settings window closes. The main window opens only if saveOptions is True
        ' by then.
        Application.Run(mainSettings)
        If saveOptions = True Then
            mainForm = New frmMain()
            paramWindow = New frmParameters()
            saveOptions = False
            ' Blocks until the main window closes, then the program exits.
            mainForm.ShowDialog()
            Application.Exit()
        Else
            Application.Exit()
        End If
    End Sub

    'This function retrieves a control if a control in a nested tab control exists, otherwise it is retrieved just as if this were the normal GetControl method
    Public Function GetControl(ByVal objForm As Object, ByVal name As String) As Control

        Dim ctl As Control
        Dim tempCtrl As Control
        Dim tempTab As TabPage
        GetControl = Nothing

        If (objForm.name = "frmParameters") Then
            For Each ctl In objForm.controls
                If ctl.Name = "TabControl1" Then
                    With CType(ctl, TabControl)
                        For Each tempTab In .TabPages
                            If tempTab.Name = "TabPage1" Then
                                With CType(ctl, TabControl)
                                    For Each tempCtrl In tempTab.Controls
                                        If tempCtrl.Name = name Then
                                            GetControl = tempCtrl
                                            Exit For
                                        End If
                                    Next
                                End With
                            End If
                        Next
                    End With
                End If
            Next

        Else
            For Each ctl In objForm.Controls
                If ctl.Name = name Then
                    GetControl = ctl
                    Exit For
                End If
            Next
        End If
        GetControl = GetControl
    End Function

End Module
