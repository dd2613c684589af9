' Reads the parameter editor's on-screen values back into shared parameter variables, flags them
' for saving to the device, and maps a unit code to its label. MenuItem5_Click first calls
' restoreParameters307 while the tab pages still hold their controls. It then clears the pages,
' puts a progress picture and label on the first page, sets the save flags and closes the form.
' restoreParameters307 walks pages 0, 1, 2 and 4 in control order, using a running counter to
' decide which variable each TextBox or ComboBox feeds. It packs bit fields and a time counter
' into bytes and ends by calling overWriteProgramMessage307.
Imports System.Math
Imports System.Data.OleDb

Imports ZALNOLIA.LangugaeManagment
Imports ZALNOLIA.modFunctions

Partial Public Class frmParameter215
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so handlers can bind to it with Handles; MenuItem5_Click disables it
    ''' before tearing down the pages.
    ''' </summary>
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem

#Region "Methodlar"

    ''' <summary>
    ''' Only the code returned by hiByte(data) picks the unit. For example, a code of 3 gives "bar"
    ''' and 13 gives the localized ohms text. Codes 8 to 11 and 13 are looked up in LangBufferHash,
    ''' so they follow the current language. Codes 12 and 15, and any code outside 0 to 15, give an
    ''' empty string.
    ''' </summary>
    Private Function formatDataUnit(ByVal data As Integer) As String
        Dim temp As Integer
        temp = hiByte(data)
        formatDataUnit = ""
        Select Case temp
            Case 0
                formatDataUnit = "V"
            Case 1
                formatDataUnit = "A"
            Case 2
                formatDataUnit = "Hz"
            Case 3
                formatDataUnit = "bar"
            Case 4
                formatDataUnit = "°C"
            Case 5
                formatDataUnit = "%"
            Case 6
                formatDataUnit = "rpm"
            Case 7
                formatDataUnit = "KW"
            Case 8
                formatDataUnit = LangBufferHash("Prm_UnitOfMeasurment_sec")
            Case 9
                formatDataUnit = LangBufferHash("Prm_UnitOfMeasurment_min")
            Case 10
                formatDataUnit = LangBufferHash("Prm_UnitOfMeasurment_hour")
            Case 11
                formatDataUnit = LangBufferHash("Prm_UnitOfMeasurment_day")
            Case 12
                formatDataUnit = ""
            Case 13
                formatDataUnit = LangBufferHash("Prm_UnitOfMeasurment_ohms")
            Case 14
                formatDataUnit = "°"
            Case 15
                formatDataUnit = ""
        End Select
    End Function
#End Region

    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click

        Dim selectedSteadyLed As String

        ' Device codes "547", "557" and "543k" take their bit string from Steady2; every other
        ' device takes it from LED2.
        If chooseDevice = "547" Or chooseDevice = "557" Or chooseDevice = "543k" Then
            selectedSteadyLed = make8BitString(Steady2)
        Else
            selectedSteadyLed = make8BitString(LED2)
        End If
        ' The boxes are read back before the pages are cleared.
        If downloaded = True Then restoreParameters307()

        ' Page 0 is selected both before and after the clear, so the progress controls added below
        ' appear on the visible page.
        TabControl1.SelectedTab = TabControl1.TabPages(0)
        MenuItem2.Enabled = False

        TabControl1.TabPages(0).Controls.Clear()
        TabControl1.TabPages(1).Controls.Clear()
        TabControl1.TabPages(2).Controls.Clear()
        TabControl1.TabPages(3).Controls.Clear()
        TabControl1.TabPages(4).Controls.Clear()

        TabControl1.SelectedTab = TabControl1.TabPages(0)

        ' The progress picture box is placed at a fixed position of left 221, top 319 on the now
        ' empty first page.
        picProgress = New PictureBox
        picProgress.Top = 319
        picProgress.Left = 221
        TabControl1.TabPages(0).Controls.Add(picProgress)
        picProgress.Visible = True

        lblPercentage = New Label
        TabControl1.TabPages(0).Controls.Add(lblPercentage)
        lblPercentage.Visible = True

        ' modemAcildi is set whether or not anything was downloaded; only the save flags depend on
        ' downloaded.
        modemAcildi = True

        ' With nothing downloaded, the save flags are left unchanged and the user only gets the
        ' localized message before the form closes.
        If downloaded = True Then
            saveParametersToDevice = True
            saveParametersToFile = False
        Else
            MsgBox(LangBufferHash("nothingToDownload"))
        End If

        Me.Close()
    End Sub

    ''' <summary>
    ''' Fills the parameter variables from the editor's controls. On each page a control's position
    ''' in the page's Controls collection, counted over the matching type only, decides which
    ''' parameter it feeds. Adding, removing or reordering controls on these pages therefore shifts
    ''' every later mapping.
    ''' </summary>
    Private Sub restoreParameters307()

        'ekranlardaki tüm değerleri paremetre dosyasına at
        Dim dataPartMonth As String
        Dim dataPartDay As String
        Dim dataPartHour As String
        Dim dataPartMin As String
        Dim dataPartSec As String
        Dim dataPartMS As String

        Dim index As Integer = 0
        Dim j As Integer = 0
        Dim ctl As Control
        Dim chcb As ComboBox
        'TextBox ların ekrandan okunması
        For Each ctl In TabControl1.TabPages(0).Controls
            ' The type name is compared as an exact string, so a control of a class derived from
            ' TextBox is skipped and does not advance index.
            If ctl.GetType.ToString = "System.Windows.Forms.TextBox" Then
                If index = 0 Then
                    ' CDbl throws InvalidCastException on empty or non-numeric text, which aborts
                    ' the whole read-back. programTypes(index) supplies the format of the
                    ' parameter at this position, and formatDataValueReverse uses it to turn the
                    ' shown value back into its stored form. 16-bit parameters such as RATIO also
                    ' keep the value split into low and high bytes.
                    RATIO.Value = formatDataValueReverse(CDbl(ctl.Text), programTypes(index))
                    RATIO.LowByte = loByte(RATIO.Value)
                    RATIO.HighByte = hiByte(RATIO.Value)
                    index += 1
                ElseIf index = 1 Then
                    ' Only the last two characters of the binary string from LongToBinary are
                    ' kept. They fill the two middle bit positions of OPMODE_2.
                    opmode2_23 = formatDataValueReverse(CDbl(ctl.Text), programTypes(index))
                    cevrilen1Opmode2_23 = modFunctions.LongToBinary(opmode2_23, True)
                    cevrilen2Opmode2_23 = cevrilen1Opmode2_23.Substring(cevrilen1Opmode2_23.Length - 2, 2)
                    index += 1
                ElseIf index = 2 Then
                    OVERCURR.Value = formatDataValueReverse(CDbl(ctl.Text), programTypes(index))
                    OVERCURR.LowByte = loByte(OVERCURR.Value)
                    OVERCURR.HighByte = hiByte(OVERCURR.Value)
                    index += 1
                ElseIf index = 3 Then
                    EXC_POWER.Value = formatDataValueReverse(CDbl(ctl.Text), programTypes(index))
                    EXC_POWER.LowByte = loByte(EXC_POWER.Value)
                    EXC_POWER.HighByte = hiByte(EXC_POWER.Value)
                    index += 1
                ElseIf index = 4 Then
                    ' Single-value parameters such as this one store the converted number whole,
                    ' with no byte split.
                    GEN_LOW = formatDataValueReverse(CDbl(ctl.Text), programTypes(index))
                    index += 1
                ElseIf index = 5 Then
                    GEN_HIGH = formatDataValueReverse(CDbl(ctl.Text), programTypes(index))
                    index += 1
                ElseIf index = 6 Then
                    FR_L_STOP = formatDataValueReverse(CDbl(ctl.Text), programTypes(index))
                    index += 1
                ElseIf index = 7 Then
                    FR_L_WARN = formatDataValueReverse(CDbl(ctl.Text), programTypes(index))
                    index += 1
                ElseIf index = 8 Then
                    FR_H_WARN = formatDataValueReverse(CDbl(ctl.Text), programTypes(index))
                    index += 1
                ElseIf index = 9 Then
                    FR_H_STOP = formatDataValueReverse(CDbl(ctl.Text), programTypes(index))
                    index += 1
                ElseIf index = 10 Then
                    BAT_LOW = formatDataValueReverse(CDbl(ctl.Text), programTypes(index))
                    index += 1
                ElseIf index = 11 Then
                    BAT_WARN = formatDataValueReverse(CDbl(ctl.Text), programTypes(index))
                    index += 1
                ElseIf index = 12 Then
                    BAT_STOP = formatDataValueReverse(CDbl(ctl.Text), programTypes(index))
                    index += 1
                ElseIf index = 13 Then
                    OIL_WARN = formatDataValueReverse(CDbl(ctl.Text), programTypes(index))
                    index += 1
                ElseIf index = 14 Then
                    OIL_STOP = formatDataValueReverse(CDbl(ctl.Text), programTypes(index))
                    index += 1
                ElseIf index = 15 Then
                    TEMP_WARN = formatDataValueReverse(CDbl(ctl.Text), programTypes(index))
                    index += 1
                ElseIf index = 16 Then
                    TEMP_STOP = formatDataValueReverse(CDbl(ctl.Text), programTypes(index))
                    index += 1
                ElseIf index = 17 Then
                    CLK_ADJ = formatDataValueReverse(CDbl(ctl.Text), programTypes(index))
                    index += 1
                ElseIf index = 18 Then
                    ExerStartDay = formatDataValueReverse(CDbl(ctl.Text), programTypes(index))
                    index += 1
                ElseIf index = 19 Then
                    OIL_SENSOR = formatDataValueReverse(CDbl(ctl.Text), programTypes(index))
                    index += 1
                ElseIf index = 20 Then
                    TEMP_SENSOR = formatDataValueReverse(CDbl(ctl.Text), programTypes(index))
                    index += 1
                ElseIf index = 21 Then
                    VOLT_HYST = formatDataValueReverse(CDbl(ctl.Text), programTypes(index))
                    index += 1
                ElseIf index = 22 Then
                    HEAT_TEMP = formatDataValueReverse(CDbl(ctl.Text), programTypes(index))
                    index += 1
                ElseIf index = 23 Then
                    HOLDOFF = formatDataValueReverse(CDbl(ctl.Text), programTypes(index))
                    index += 1
                ElseIf index = 24 Then
                    OVL_TIMOUT = formatDataValueReverse(CDbl(ctl.Text), programTypes(index))
                    index += 1
                ElseIf index = 25 Then
                    PREH_TIM = formatDataValueReverse(CDbl(ctl.Text), programTypes(index))
                    index += 1
                ElseIf index = 26 Then
                    START_TIM = formatDataValueReverse(CDbl(ctl.Text), programTypes(index))
                    index += 1
                ElseIf index = 27 Then
                    ST_WT_TIM = formatDataValueReverse(CDbl(ctl.Text), programTypes(index))
                    index += 1
                ElseIf index = 28 Then
                    HEAT_TIM = formatDataValueReverse(CDbl(ctl.Text), programTypes(index))
                    index += 1
                ElseIf index = 29 Then
                    COOL_TIM = formatDataValueReverse(CDbl(ctl.Text), programTypes(index))
                    index += 1
                ElseIf index = 30 Then
                    STOP_TIM = formatDataValueReverse(CDbl(ctl.Text), programTypes(index))
                    index += 1
                ElseIf index = 31 Then
                    STARTS = formatDataValueReverse(CDbl(ctl.Text), programTypes(index))
                    index += 1
                ElseIf index = 32 Then
                    HORN_TIM = formatDataValueReverse(CDbl(ctl.Text), programTypes(index))
                    index += 1
                ElseIf index = 33 Then
                    opmode1_0 = formatDataValueReverse(CDbl(ctl.Text), programTypes(index))
                    index += 1
                ElseIf index = 34 Then
                    opmode1_2 = formatDataValueReverse(CDbl(ctl.Text), programTypes(index))
                    index += 1
                ElseIf index = 35 Then
                    SERV_HOURS = formatDataValueReverse(CDbl(ctl.Text), programTypes(index))
                    index += 1
                ElseIf index = 36 Then
                    SERV_PER = formatDataValueReverse(CDbl(ctl.Text), programTypes(index))
                    index += 1
                ElseIf index = 37 Then
                    opmode1_1 = formatDataValueReverse(CDbl(ctl.Text), programTypes(index))
                    ' This is the last opmode1 bit on this page, so both mode bytes are assembled
                    ' here. Each bit variable is concatenated as text and parsed in base 2, so
                    ' each must print as a single 0 or 1. A value such as 2 makes Convert.ToInt16
                    ' throw FormatException, and a two-digit value shifts every higher bit.
                    ' OPMODE_2 gets 8 characters from four single bits, the two-character
                    ' cevrilen2Opmode2_23 and two more bits.
                    OPMODE_1 = Convert.ToInt16(opmode1_7.ToString + opmode1_6.ToString + opmode1_5.ToString + opmode1_4.ToString + opmode1_3.ToString + opmode1_2.ToString + opmode1_1.ToString + opmode1_0.ToString, 2)
                    OPMODE_2 = Convert.ToInt16(opmode2_7.ToString + opmode2_6.ToString + opmode2_5.ToString + opmode2_4.ToString + cevrilen2Opmode2_23.ToString + opmode2_1.ToString + opmode2_0.ToString, 2)
                    index += 1
                ElseIf index = 38 Then
                    ' PASS is kept both as a whole value and as low and high bytes, like RATIO,
                    ' OVERCURR and EXC_POWER.
                    PASS.Value = formatDataValueReverse(CDbl(ctl.Text), programTypes(index))
                    PASS.LowByte = loByte(PASS.Value)
                    PASS.HighByte = hiByte(PASS.Value)
                    index += 1
                ElseIf index = 39 Then
                    FUEL_TIM_OR_OPMODE_5 = formatDataValueReverse(CDbl(ctl.Text), programTypes(index))
                    index += 1
                ElseIf index = 40 Then
                    opmode3_3 = formatDataValueReverse(CDbl(ctl.Text), programTypes(index))
                    index += 1
                ElseIf index = 41 Then
                    opmode3_4 = formatDataValueReverse(CDbl(ctl.Text), programTypes(index))
                    index += 1
                ElseIf index = 42 Then
                    opmode3_5 = formatDataValueReverse(CDbl(ctl.Text), programTypes(index))
                    ' The two lowest bits of OPMODE_3 are forced to 00 here, whatever they held
                    ' before.
                    cevrilen2Opmode3_01 = "00"
                    index += 1
                    ' opmode3_2, 3_6 and 3_7 are not read from this page, so their current values
                    ' are used as they stand.
                    OPMODE_3 = Convert.ToInt16(opmode3_7.ToString + opmode3_6.ToString + opmode3_5.ToString + opmode3_4.ToString + opmode3_3.ToString + opmode3_2.ToString + cevrilen2Opmode3_01.ToString, 2)
                End If
            End If
        Next

        ' The date parts are reset so that no text from an earlier call is carried into the first
        ' group.
        dataPartMonth = ""
        dataPartDay = ""
        dataPartHour = ""
        dataPartMin = ""
        dataPartSec = ""
        dataPartMS = ""
        index = 0
        For Each ctl In TabControl1.TabPages(1).Controls
            If ctl.GetType().ToString = "System.Windows.Forms.ComboBox" Then
                chcb = CType(ctl, ComboBox)
                ' The first 30 ComboBoxes form five groups of six: month, day, hour, minute,
                ' second and millisecond. Each group is packed into one INDEF entry. Any further
                ' ComboBoxes are relay settings.
                If index < 30 Then
                    If index Mod 6 = 0 Then
                        ' "000" is prefixed and the last two characters are kept, so month and day
                        ' always take exactly two bits. Hour, minute, second and millisecond take
                        ' whatever width cBIN returns, so the packed layout depends on those
                        ' widths.
                        dataPartMonth = "000" & cBIN(chcb.SelectedIndex)
                        dataPartMonth = dataPartMonth.Substring(dataPartMonth.Length - 2, 2)
                    ElseIf index Mod 6 = 1 Then
                        dataPartDay = "000" & cBIN(chcb.SelectedIndex)
                        dataPartDay = dataPartDay.Substring(dataPartDay.Length - 2, 2)
                    ElseIf index Mod 6 = 2 Then
                        dataPartHour = cBIN(chcb.SelectedIndex)
                    ElseIf index Mod 6 = 3 Then
                        dataPartMin = cBIN(chcb.SelectedIndex)
                    ElseIf index Mod 6 = 4 Then
                        dataPartSec = cBIN(chcb.SelectedIndex)
                    ElseIf index Mod 6 = 5 Then
                        dataPartMS = cBIN(chcb.SelectedIndex)
                        ' The sixth box of a group completes it. The string runs from millisecond
                        ' down to month, so month lands in the lowest bits. index \ 6 maps indexes
                        ' 5, 11, 17, 23 and 29 to INDEF(0) through INDEF(4). More than 16 binary
                        ' digits make Convert.ToInt16 throw.
                        INDEF(index \ 6) = Convert.ToInt16(dataPartMS + dataPartSec + dataPartMin + dataPartHour + dataPartDay + dataPartMonth, 2)
                    End If
                Else
                    ' The raw SelectedIndex is stored, which is -1 when nothing is selected. For
                    ' example, the 31st ComboBox goes to RELAY_CNF(0).
                    RELAY_CNF(index - 30) = chcb.SelectedIndex
                End If
                index += 1
            End If
        Next

        'oil curv combo'larının ekrandan okunması
        index = 125
        Dim indexTBL As Integer

        ' Counting starts at 125 so that indexes 125 to 136 are the twelve oil table boxes and
        ' indexes from 137 on belong to the temperature table.
        For Each ctl In TabControl1.TabPages(2).Controls
            If ctl.GetType().ToString = "System.Windows.Forms.TextBox" Then
                ' Text longer than five characters keeps only its last five, then the value is
                ' clamped to 0..65535. For example, "99999" becomes "65535" and "-5" becomes "0".
                ' CInt still throws on non-numeric text.
                If ctl.Text.Length > 5 Then
                    ctl.Text = ctl.Text.Substring(ctl.Text.Length - 5, 5)
                End If
                If Convert.ToInt64(CInt(ctl.Text)) > 65535 Then
                    ctl.Text = "65535"
                End If
                If Convert.ToInt64(CInt(ctl.Text)) < 0 Then
                    ctl.Text = "0"
                End If

                If index >= 125 And index <= 136 Then
                    ' Boxes come in pairs of resistance then value. For example, index 128 has
                    ' offset 3, so it is OIL_TBL(1).Value. Oil values use the "x0.1" format, and
                    ' resistances use format 0.
                    indexTBL = (index - 125) \ 2 'her bir değer degeri basma sırasında otomatik artıyor
                    If (index - 125) Mod 2 = 0 Then
                        OIL_TBL(indexTBL).Resistor = formatDataValueReverse(CDbl(ctl.Text), CStr(0))
                    Else
                        OIL_TBL(indexTBL).Value = formatDataValueReverse(CDbl(ctl.Text), "x0.1")
                    End If
                ElseIf index > 136 Then
                    ' The same pairing applies from 137 on. For example, index 140 gives
                    ' TEMP_TBL(1).Value, and both fields of the temperature table use format 0.
                    indexTBL = (index - 137) \ 2 'her bir değer degeri basma sırasında otomatik artıyor
                    If (index - 137) Mod 2 = 0 Then
                        TEMP_TBL(indexTBL).Resistor = formatDataValueReverse(CDbl(ctl.Text), CStr(0))
                    Else
                        TEMP_TBL(indexTBL).Value = formatDataValueReverse(CDbl(ctl.Text), CStr(0))
                    End If
                End If
                index += 1
            End If
        Next

        'hour göstergesini tabcontrol 4te olan lable a göre belirleme 
        index = 0
        Dim hours As Long
        Dim Lablezamanı As String
        Dim HourslbTemp As Double
        Dim Dayslt As Integer
        Dim Hourslk As Integer
        Dim MinslbTemp As Double
        Dim Minslk As Integer
        Dim Secslk As Double

        ' Page 3 is not read. Only the first control that matches on page 4 is used, because only
        ' index 0 is handled and index is then advanced.
        For Each ctl In TabControl1.TabPages(4).Controls
            If ctl.GetType.ToString = "System.Windows.Forms.TextBox" Or ctl.Text.Contains("{TextBoxValidate.TextBoxValidator}") Then
                If index = 0 Then
                    ' The entry is scaled by 100 before being split into the counters below.
                    ' Convert.ToInt64 throws on non-integer text.
                    hours = System.Convert.ToInt64(ctl.Text) * 100

                    ' The counter is split by powers of two: 1048576 units per Dayslt, 4096 per
                    ' Hourslk, 16 per Minslk, and the remainder 0 to 15 goes to Secslk. Integer
                    ' division truncates. Example: 41 entered gives 4100, so Hourslk 1,
                    ' Minslk 4 \ 16 = 0 and Secslk 4.
                    If (hours >= 1048576) Then
                        ' Example: 20000 entered gives 2000000, which is Dayslt 1 with 951424 left
                        ' over. 951424 \ 4096 gives Hourslk 232 with 1152 left over, then Minslk
                        ' 72 and Secslk 0.
                        Dayslt = CInt(hours \ (1024 * 1024))
                        HourslbTemp = (hours Mod (1024 * 1024))

                        Hourslk = CInt((hours - (Dayslt * (1024 * 1024))) \ (1024 * 4)) 'bu kod toplam gün sayısından arkasından geriye ne kadar saat kaldığını bulmak için
                        MinslbTemp = (hours - (Dayslt * (1024 * 1024))) Mod (1024 * 4)
                        Minslk = CInt((hours - (Dayslt * (1024 * 1024)) - (Hourslk * (1024 * 4))) \ 16)
                        Secslk = (hours - (Dayslt * (1024 * 1024)) - (Hourslk * (1024 * 4))) Mod 16
                    ElseIf (hours >= (1024 * 4) And hours < (1024 * 1024)) Then

                        ' Dayslt keeps its initial 0 on this path, and both Dayslt and Hourslk
                        ' stay 0 on the last path.
                        Hourslk = CInt(hours \ (1024 * 4)) 'bu kod toplam sayı sayısından arkasından geriye ne kadar saat kaldığını bulmak için
                        MinslbTemp = (hours Mod (1024 * 4))
                        Minslk = CInt((hours - (Hourslk * (1024 * 4))) \ 16)
                        Secslk = (hours - (Hourslk * (1024 * 4))) Mod 16
                    ElseIf (hours < 1024 * 4) Then
                        ' A negative entry falls through to this branch and yields negative
                        ' counts, which Convert.ToByte also rejects.
                        Minslk = CInt(hours \ 16)
                        Secslk = (hours Mod 16)
                    End If
                    ' The remainder is stored as a run of 16 ones with Secslk zeros filled in from
                    ' the right. Mod 16 of a non-negative counter gives 0 to 15, so the 16 case is
                    ' not reached from these branches.
                    Lablezamanı = ""
                    If Secslk = 0 Then Lablezamanı = "1111111111111111"
                    If Secslk = 1 Then Lablezamanı = "1111111111111110"
                    If Secslk = 2 Then Lablezamanı = "1111111111111100"
                    If Secslk = 3 Then Lablezamanı = "1111111111111000"
                    If Secslk = 4 Then Lablezamanı = "1111111111110000"
                    If Secslk = 5 Then Lablezamanı = "1111111111100000"
                    If Secslk = 6 Then Lablezamanı = "1111111111000000"
                    If Secslk = 7 Then Lablezamanı = "1111111110000000"
                    If Secslk = 8 Then Lablezamanı = "1111111100000000"
                    If Secslk = 9 Then Lablezamanı = "1111111000000000"
                    If Secslk = 10 Then Lablezamanı = "1111110000000000"
                    If Secslk = 11 Then Lablezamanı = "1111100000000000"
                    If Secslk = 12 Then Lablezamanı = "1111000000000000"
                    If Secslk = 13 Then Lablezamanı = "1110000000000000"
                    If Secslk = 14 Then Lablezamanı = "1100000000000000"
                    If Secslk = 15 Then Lablezamanı = "1000000000000000"
                    If Secslk = 16 Then Lablezamanı = "0000000000000000"
                    ' The first eight characters become byte 40 and the last eight become byte 41.
                    ' For example, Secslk 4 gives "11111111" and "11110000", so 255 and 240.
                    HOURS_Byte40 = CShort(Convert.ToInt16(Lablezamanı.Substring(0, 8), 2))
                    HOURS_Byte41 = CShort(Convert.ToInt16(Lablezamanı.Substring(8, 8), 2))

                    ' Every byte is written, including a zero count. Convert.ToByte throws
                    ' OverflowException for counts above 255.
                    HOURS_Byte42 = Convert.ToByte(Minslk)
                    HOURS_Byte43 = Convert.ToByte(Hourslk)
                    HOURS_Byte44 = Convert.ToByte(Dayslt)

                    index += 1

                    ' The three mode bytes are rebuilt after the time counter, from the same bit
                    ' variables used on page 0, so their values are current when the message below
                    ' is built.
                    OPMODE_1 = Convert.ToInt16(opmode1_7.ToString + opmode1_6.ToString + opmode1_5.ToString + opmode1_4.ToString + opmode1_3.ToString + opmode1_2.ToString + opmode1_1.ToString + opmode1_0.ToString, 2)
                    OPMODE_2 = Convert.ToInt16(opmode2_7.ToString + opmode2_6.ToString + opmode2_5.ToString + opmode2_4.ToString + cevrilen2Opmode2_23.ToString + opmode2_1.ToString + opmode2_0.ToString, 2)
                    OPMODE_3 = Convert.ToInt16(opmode3_7.ToString + opmode3_6.ToString + opmode3_5.ToString + opmode3_4.ToString + opmode3_3.ToString + opmode3_2.ToString + cevrilen2Opmode3_01.ToString, 2)
                End If
            End If
        Next
        ' Runs only after every page has been read, so it sees all of the updated parameter
        ' variables.
        overWriteProgramMessage307()
    End Sub


End Class
