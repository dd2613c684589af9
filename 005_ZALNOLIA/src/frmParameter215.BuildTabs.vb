' Rebuilds all editor controls on the form's tab pages from the device parameter fields. It
' empties five pages, calls getParameters, then builds the general parameter rows, the input and
' relay definition rows, the oil pressure and coolant temperature sensor tables with two frames,
' and the counters followed by the event journal. Each group comes from its own createTabControl*
' helper. A running row counter (n or j) places entries one after another, so the order of calls
' fixes both the screen order and the index each helper receives. MenuItem10 stays disabled for
' the whole rebuild.
Partial Class frmParameter215
    Inherits System.Windows.Forms.Form

    Private Sub initComponents()

        'функция кот. очищает все элементы на вкладках для предотвращения дублирования элементов при нажатии кнопокi savein/saveout
        MenuItem10.Enabled = False

        ' Emptying the pages first is what lets this routine run again without stacking a second
        ' copy of every control. MenuItem10, disabled just above, is only re-enabled after the
        ' last journal row is built.
        clearTabPage(TabControl1.TabPages(0))
        clearTabPage(TabControl1.TabPages(1))
        clearTabPage(TabControl1.TabPages(2))
        clearTabPage(TabControl1.TabPages(3))
        clearTabPage(TabControl1.TabPages(4))

        ' This runs after the pages are emptied and before any control reads RATIO, OPMODE_*,
        ' INDEF, RELAY_CNF, OIL_TBL, TEMP_TBL, JOURNALS and the other fields used below.
        getParameters()

        Dim gBox As GroupBox

        'PARAMETERS
        Dim n As Integer = 0

        ' n is both the row number and the index into programs and programTypes, so those arrays
        ' need an entry for every step up to 42. The 25 rows n = 0..24 pass 200, and the 18 rows
        ' from PREH_TIM (n = 25) to the last OPMODE_3 bit (n = 42) pass 453. Inserting a row here
        ' shifts the index of every row after it.
        createTabControl("pgm", programs(n), programTypes(n), 0, 200, n, RATIO.Value, 0, 0)
        n += 1
        ' Single mode flags come from OPMODE_* words through getNthBit, so one mode word can feed
        ' several rows.
        createTabControl("pgm", programs(n), programTypes(n), 0, 200, n, getNthBit(OPMODE_2, 2, 3), 0, 0)

        n += 1
        createTabControl("pgm", programs(n), programTypes(n), 0, 200, n, OVERCURR.Value, 0, 0)

        n += 1
        createTabControl("pgm", programs(n), programTypes(n), 0, 200, n, EXC_POWER.Value, 0, 0)
        n += 1

        createTabControl("pgm", programs(n), programTypes(n), 0, 200, n, GEN_LOW, 0, 0)

        n += 1
        createTabControl("pgm", programs(n), programTypes(n), 0, 200, n, GEN_HIGH, 0, 0)

        n += 1
        createTabControl("pgm", programs(n), programTypes(n), 0, 200, n, FR_L_STOP, 0, 0)

        n += 1
        createTabControl("pgm", programs(n), programTypes(n), 0, 200, n, FR_L_WARN, 0, 0)

        n += 1
        createTabControl("pgm", programs(n), programTypes(n), 0, 200, n, FR_H_WARN, 0, 0)

        n += 1
        createTabControl("pgm", programs(n), programTypes(n), 0, 200, n, FR_H_STOP, 0, 0)

        n += 1
        createTabControl("pgm", programs(n), programTypes(n), 0, 200, n, BAT_LOW, 0, 0)

        n += 1
        createTabControl("pgm", programs(n), programTypes(n), 0, 200, n, BAT_WARN, 0, 0)

        n += 1
        createTabControl("pgm", programs(n), programTypes(n), 0, 200, n, BAT_STOP, 0, 0)

        n += 1
        createTabControl("pgm", programs(n), programTypes(n), 0, 200, n, OIL_WARN, 0, 0)

        n += 1
        createTabControl("pgm", programs(n), programTypes(n), 0, 200, n, OIL_STOP, 0, 0)

        n += 1
        createTabControl("pgm", programs(n), programTypes(n), 0, 200, n, TEMP_WARN, 0, 0)

        n += 1
        createTabControl("pgm", programs(n), programTypes(n), 0, 200, n, TEMP_STOP, 0, 0)

        n += 1
        createTabControl("pgm", programs(n), programTypes(n), 0, 200, n, CLK_ADJ, 0, 0)

        n += 1
        createTabControl("pgm", programs(n), programTypes(n), 0, 200, n, ExerStartDay, 0, 0)

        n += 1
        createTabControl("pgm", programs(n), programTypes(n), 0, 200, n, OIL_SENSOR, 0, 0)

        n += 1
        createTabControl("pgm", programs(n), programTypes(n), 0, 200, n, TEMP_SENSOR, 0, 0)

        n += 1
        createTabControl("pgm", programs(n), programTypes(n), 0, 200, n, VOLT_HYST, 0, 0)

        n += 1
        createTabControl("pgm", programs(n), programTypes(n), 0, 200, n, HEAT_TEMP, 0, 0)

        n += 1
        createTabControl("pgm", programs(n), programTypes(n), 0, 200, n, HOLDOFF, 0, 0)

        n += 1
        createTabControl("pgm", programs(n), programTypes(n), 0, 200, n, OVL_TIMOUT, 0, 0)

        n += 1
        createTabControl("pgm", programs(n), programTypes(n), 0, 453, n, PREH_TIM, 0, 0)

        n += 1
        createTabControl("pgm", programs(n), programTypes(n), 0, 453, n, START_TIM, 0, 0)

        n += 1
        createTabControl("pgm", programs(n), programTypes(n), 0, 453, n, ST_WT_TIM, 0, 0)

        n += 1
        createTabControl("pgm", programs(n), programTypes(n), 0, 453, n, HEAT_TIM, 0, 0)

        n += 1
        createTabControl("pgm", programs(n), programTypes(n), 0, 453, n, COOL_TIM, 0, 0)

        n += 1
        createTabControl("pgm", programs(n), programTypes(n), 0, 453, n, STOP_TIM, 0, 0)

        n += 1
        createTabControl("pgm", programs(n), programTypes(n), 0, 453, n, STARTS, 0, 0)

        n += 1
        createTabControl("pgm", programs(n), programTypes(n), 0, 453, n, HORN_TIM, 0, 0)

        n += 1
        createTabControl("pgm", programs(n), programTypes(n), 0, 453, n, getNthBit(OPMODE_1, 0, 0), 0, 0)

        n += 1
        createTabControl("pgm", programs(n), programTypes(n), 0, 453, n, getNthBit(OPMODE_1, 2, 0), 0, 0)

        n += 1
        createTabControl("pgm", programs(n), programTypes(n), 0, 453, n, SERV_HOURS, 0, 0)

        n += 1
        createTabControl("pgm", programs(n), programTypes(n), 0, 453, n, SERV_PER, 0, 0)

        n += 1
        createTabControl("pgm", programs(n), programTypes(n), 0, 453, n, getNthBit(OPMODE_1, 1, 0), 0, 0)

        n += 1
        createTabControl("pgm", programs(n), programTypes(n), 0, 453, n, PASS.Value, 0, 0)

        n += 1
        createTabControl("pgm", programs(n), programTypes(n), 0, 453, n, FUEL_TIM_OR_OPMODE_5, 0, 0)

        n += 1
        createTabControl("pgm", programs(n), programTypes(n), 0, 453, n, getNthBit(OPMODE_3, 3, 0), 0, 0)

        n += 1
        createTabControl("pgm", programs(n), programTypes(n), 0, 453, n, getNthBit(OPMODE_3, 4, 0), 0, 0)

        n += 1
        createTabControl("pgm", programs(n), programTypes(n), 0, 453, n, getNthBit(OPMODE_3, 5, 0), 0, 0)

        'only terminal (hours to get)
        createTabControl("pgm", programsOnlyPC(0), programTypesOnlyPC(0), 4, 200, 0, HOURS_RUN, 0, 0)

        '******************************************************************************************************

        ''***** DEFINE TAB PAGES AND ELEMNTS ON THAT TABS *****
        Dim validator1 As New TextBoxValidate.TextBoxValidator
        ' INDEF_DescValueConatiner must hold at least 7 comma-separated entries, because the
        ' header loop reads indexes 0..6. INDEF_typesContainer must hold at least 5, one per input
        ' row.
        Dim validator2 As New TextBoxValidate.TextBoxValidator

        Dim INDEF_DescValueConatiner As String() = Split(LangBufferHash("StrParamIndef"), ",")

        Dim INDEF_typesContainer As String() = Split(LangBufferHash("strParamIndefDesc"), ",")
        Dim checkboxesDesc As String() = Split(LangBufferHash("strParamIndefDesc527"), ",")

        Dim tmpText As String
        Dim strArrVal As String()
        Dim i As Integer
        Dim j As Integer

        '******************************************
        '****** Create list of labels for array grid
        strArrVal = New String(7) {}


        ' An 8-element header array (String(7) gives indexes 0..7) takes the first seven
        ' translated captions, then the fixed "Terminal" caption in slot 7. Each slot lines up
        ' with the x position of the same index in labArrX.
        For i = 0 To 6
            strArrVal(i) = INDEF_DescValueConatiner(i)
        Next i

        strArrVal(7) = "Terminal"

        '***************************************
        Dim labArrX As Integer() = New Integer(7) {110, 240, 340, 460, 540, 600, 675, 735}

        ' This loop reuses n, which the parameter rows no longer need. It runs from 0 to 7 and
        ' puts each header label at Top 15 on page 1, with the left edge taken from labArrX, for
        ' example header 3 at x 460.
        For n = LBound(strArrVal) To UBound(strArrVal)
            Dim lbl As New Label()
            With lbl
                .AutoSize = True
                .Visible = True

                .Top = 15
                .BringToFront()
                .Text = strArrVal(n)
                .Left = labArrX(n)

            End With
            TabControl1.TabPages(1).Controls.Add(lbl)

        Next n


        '******************************************
        j = 1
        createTabControlInDef("INDEF", LangBufferHash("Prm_input_description_array_547_0"), 1, 70, j, INDEF(0), INDEF_typesContainer(0))
        j = j + 1

        createTabControlInDef("INDEF", LangBufferHash("Prm_input_description_array_547_1"), 1, 70, j, INDEF(1), INDEF_typesContainer(1))
        j = j + 1

        createTabControlInDef("INDEF", LangBufferHash("Prm_input_description_array_547_2"), 1, 70, j, INDEF(2), INDEF_typesContainer(2))
        j = j + 1

        createTabControlInDef("INDEF", LangBufferHash("Prm_input_description_array_547_3"), 1, 70, j, INDEF(3), INDEF_typesContainer(3))
        j = j + 1

        createTabControlInDef("INDEF", LangBufferHash("Prm_input_description_array_547_4"), 1, 70, j, INDEF(4), INDEF_typesContainer(4))

        j = j + 1

        j = j + 3
        createTabControlRelDef("RELDEF1", LangBufferHash("Prm_RELAY_CNF_0"), 1, 70, j, RELAY_CNF(0))
        j = j + 1
        createTabControlRelDef("RELDEF2", LangBufferHash("Prm_RELAY_CNF_1"), 1, 70, j, RELAY_CNF(1))
        j = j + 1
        createTabControlRelDef("RELDEF3", LangBufferHash("Prm_RELAY_CNF_2"), 1, 70, j, RELAY_CNF(2))

        Dim measUnit1 As String = LangBufferHash("Prm_UnitOfMeasurment_ohms")

        ' The sensor tables start at row 131. Each table row makes two calls sharing the same j: a
        ' resistance field and a converted-value field.
        j = 131
        createTabControlSensor("OIL_TBL_", LangBufferHash("strOilPress"), LangBufferHash("lblResValue"), "0", measUnit1, 2, 110, j, OIL_TBL(0).Resistor, "")
        ' Only row 0 divides the stored value by 10 here, so a stored 35 shows as 3.5. Rows 1 to 5
        ' pass the raw value with the "x0.1" caption.
        createTabControlSensor("OIL_TBL_1", "", LangBufferHash("lblOilPress"), "0", "bar", 2, 200, j, CStr(OIL_TBL(0).Value / 10), "")
        j = j + 1
        createTabControlSensor("OIL_TBL_", "", "", "0", measUnit1, 2, 110, j, OIL_TBL(1).Resistor, "")
        createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 2, 200, j, CStr(OIL_TBL(1).Value), "")
        j = j + 1
        createTabControlSensor("OIL_TBL_", "", "", "0", measUnit1, 2, 110, j, OIL_TBL(2).Resistor, "")
        createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 2, 200, j, CStr(OIL_TBL(2).Value), "")
        j = j + 1
        createTabControlSensor("OIL_TBL_", "", "", "0", measUnit1, 2, 110, j, OIL_TBL(3).Resistor, "")
        createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 2, 200, j, CStr(OIL_TBL(3).Value), "")
        j = j + 1
        createTabControlSensor("OIL_TBL_", "", "", "0", measUnit1, 2, 110, j, OIL_TBL(4).Resistor, "")
        createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 2, 200, j, CStr(OIL_TBL(4).Value), "")
        j = j + 1
        createTabControlSensor("OIL_TBL_", "", "", "0", measUnit1, 2, 110, j, OIL_TBL(5).Resistor, "")
        createTabControlSensor("OIL_TBL_1", "", "", "x0.1", "bar", 2, 200, j, CStr(OIL_TBL(5).Value), "")

        j = j + 1

        ' j is 137 after the six oil rows (131 to 136), so the temperature rows take 137 to 142 in
        ' the columns passed as 400 and 490.
        createTabControlSensor("TEMP_TBL_", LangBufferHash("strCoolantTemp"), LangBufferHash("lblResValue"), "0", measUnit1, 2, 400, j, TEMP_TBL(0).Resistor, "")
        createTabControlSensor("TEMP_TBL_2", "", LocRM.GetString("lblCoolantTemp"), "0", "°C", 2, 490, j, CStr(TEMP_TBL(0).Value), "")
        j = j + 1
        createTabControlSensor("TEMP_TBL_", "", "", "0", measUnit1, 2, 400, j, TEMP_TBL(1).Resistor, "")
        createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 2, 490, j, CStr(TEMP_TBL(1).Value), "")

        j = j + 1
        createTabControlSensor("TEMP_TBL_", "", "", "0", measUnit1, 2, 400, j, TEMP_TBL(2).Resistor, "")
        createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 2, 490, j, CStr(TEMP_TBL(2).Value), "")

        j = j + 1
        createTabControlSensor("TEMP_TBL_", "", "", "0", measUnit1, 2, 400, j, TEMP_TBL(3).Resistor, "")
        createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 2, 490, j, CStr(TEMP_TBL(3).Value), "")

        j = j + 1
        createTabControlSensor("TEMP_TBL_", "", "", "0", measUnit1, 2, 400, j, TEMP_TBL(4).Resistor, "")
        createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 2, 490, j, CStr(TEMP_TBL(4).Value), "")

        j = j + 1
        createTabControlSensor("TEMP_TBL_", "", "", "0", measUnit1, 2, 400, j, TEMP_TBL(5).Resistor, "")
        createTabControlSensor("TEMP_TBL_2", "", "", "0", "°C", 2, 490, j, CStr(TEMP_TBL(5).Value), "")

        j = j + 1

        ' Two 290×180 frames go on page 2, the page the sensor calls are given as 2. They span x
        ' 30 to 320 and 330 to 620, which covers the 110/200 positions of the oil fields and the
        ' 400/490 positions of the temperature fields.
        gBox = New GroupBox()

        gBox.Top = 0
        gBox.Left = 30
        gBox.Width = 290
        gBox.Height = 180

        gBox.SendToBack()
        TabControl1.TabPages(2).Controls.Add(gBox)
        gBox = New GroupBox()

        gBox.Top = 0
        gBox.Left = 330
        gBox.Width = 290
        gBox.Height = 180
        gBox.SendToBack()
        TabControl1.TabPages(2).Controls.Add(gBox)


        ' Counter rows restart at 0. Each caption is the translated text with j appended, so row 2
        ' gets the "Prm_Initialize_Counter" text followed by "2".
        j = 0
        'General counters  
        'Serviceable hour run
        createTabControlCounters(3, LangBufferHash("Prm_Initialize_Counter") & j, generalCounters(j), SERV_ENG, j, 155, LangBufferHash("Prm_UnitOfMeasurment_Hours"))
        j = j + 1
        'Serviceable days
        createTabControlCounters(3, LangBufferHash("Prm_Initialize_Counter") & j, generalCounters(j), FormatNumber(SERV_TIME, 2), j, 155, LangBufferHash("Prm_UnitOfMeasurment_day"))
        j = j + 1
        'Engine cranking statistics
        createTabControlCounters(3, LangBufferHash("Prm_Initialize_Counter") & j, generalCounters(j), ENG_CRANK, j, 155, "")
        j = j + 1
        'Engine running statistics
        createTabControlCounters(3, LangBufferHash("Prm_Initialize_Counter") & j, generalCounters(j), GEN_RUN, j, 155, "")
        j = j + 1
        'Number of times load was put
        createTabControlCounters(3, LangBufferHash("Prm_Initialize_Counter") & j, generalCounters(j), GEN_LOAD, j, 155, "")
        j = j + 1

        ' journalCount is the highest journal index shown: 11 for any device other than the five
        ' listed, and 31 for those five. JOURNALS must therefore have at least journalCount + 1
        ' entries.
        If chooseDevice <> "527" And chooseDevice <> "537" And chooseDevice <> "547" And chooseDevice <> "557" And chooseDevice <> "543k" Then
            journalCount = 11
        Else
            journalCount = 31
        End If


        ' iStep numbers the journal captions from 1 and j keeps counting after the five counters.
        ' With LAST_JR = 3 and journalCount = 11, the rows read k = 3, 2, 1, 0, 11, 10, …, 4:
        ' twelve entries numbered 1 to 12 on rows 5 to 16.
        Dim iStep As Integer = 1

        ' The walk goes from LAST_JR down to 0 first, then wraps round from journalCount down to
        ' LAST_JR + 1. If LAST_JR already equals journalCount, the second loop runs no times.
        For k = LAST_JR To 0 Step -1
            ' In VB the <> comparison treats Nothing the same as an empty string, so both take the
            ' Else branch, and Trim is only called on a string with content.
            If JOURNALS(k).Definition <> vbNullString Then
                createTabControlCounters(3, LangBufferHash("Prm_Initialize_Counter") & j, LangBufferHash("Prm_UnitOfMeasurment_Journal") & iStep, JOURNALS(k).Day & "." & JOURNALS(k).Month & "." & JOURNALS(k).Year & "           " & JOURNALS(k).Hour & ":" & JOURNALS(k).Minute & "." & JOURNALS(k).Second & "          " & JOURNALS(k).Type & " " & JOURNALS(k).Definition.Trim, j, 155, "")
            Else
                createTabControlCounters(3, LangBufferHash("Prm_Initialize_Counter") & j, LangBufferHash("Prm_UnitOfMeasurment_Journal") & iStep, JOURNALS(k).Day & "." & JOURNALS(k).Month & "." & JOURNALS(k).Year & "           " & JOURNALS(k).Hour & ":" & JOURNALS(k).Minute & "." & JOURNALS(k).Second & "          " & JOURNALS(k).Type, j, 155, "")
            End If
            j = j + 1
            iStep = iStep + 1
        Next

        ' This second loop finishes the wrap-around. It stops just above LAST_JR, so no entry is
        ' listed twice.
        For k = journalCount To LAST_JR + 1 Step -1
            If JOURNALS(k).Definition <> vbNullString Then
                createTabControlCounters(3, LangBufferHash("Prm_Initialize_Counter") & j, LangBufferHash("Prm_UnitOfMeasurment_Journal") & iStep, JOURNALS(k).Day & "." & JOURNALS(k).Month & "." & JOURNALS(k).Year & "           " & JOURNALS(k).Hour & ":" & JOURNALS(k).Minute & "." & JOURNALS(k).Second & "          " & JOURNALS(k).Type & " " & JOURNALS(k).Definition.Trim, j, 155, "")
            Else
                createTabControlCounters(3, LangBufferHash("Prm_Initialize_Counter") & j, LangBufferHash("Prm_UnitOfMeasurment_Journal") & iStep, JOURNALS(k).Day & "." & JOURNALS(k).Month & "." & JOURNALS(k).Year & "           " & JOURNALS(k).Hour & ":" & JOURNALS(k).Minute & "." & JOURNALS(k).Second & "          " & JOURNALS(k).Type, j, 155, "")
            End If
            j = j + 1
            iStep = iStep + 1
        Next

        ' The menu item is enabled again only after every journal row exists.
        MenuItem10.Enabled = True

    End Sub

End Class
