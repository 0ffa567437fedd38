' Computes probability values for each tower record in NOD_Final and appends them as new rows of
' NOD_Probabilities. For each record it looks up the Climate row for the same hour and the
' aircraft type in the Aircraft table. It turns aircraft, flight, weather and airport data into
' 0/1 indicators and letter codes, then feeds the indicators to logistic formulas chosen by the
' record's BOUND value. Records lacking climate or aircraft data, or raising an error while being
' scored, get CTRL flags set so a rerun retries only those. Finally the runway characteristic rows
' in scope are marked with CTRL_IncProb.
Option Strict Off
Option Explicit On

Partial Module General

    'Adds incursion probabilities to table "NOD_Probabilities"
    Public Sub IncProb()

        Dim logflt, logptest, logrerun As Boolean
        Dim logit, rwyhdg, xwind As Double
        ' Each of these integers is a 0/1 indicator that is multiplied by a coefficient in the
        ' logit sums further down, so a value of 0 drops that term from the formula.
        Dim intYear, intMonth, intDay, intHour, k, AB, DCLASS, ECLASS, FCLASS, TURBO, FOREIGN, LOWCIG, MEDCIG, _
            VL, LL, ML, HL, MW, HW, VHW, STORM, ICING, SNOW, FOG, RAIN, COLD, COOL, HOT, _
            NONHUB, TERRAIN, CAR, GAV As Integer
        Dim strSQL As String
        Dim dtRain As Date
        ' DBmain supplies Project_Characteristics, Aircraft and RWY_Characteristics, while
        ' DBproject supplies NOD_Final, Climate and NOD_Probabilities; each query below must use
        ' the matching connection.
        Dim DBmain As ADODB.Connection
        Dim DBproject As ADODB.Connection
        Dim rst_NOD As ADODB.Recordset
        Dim rst_MidNOD As ADODB.Recordset
        Dim rst_CLIMATE As ADODB.Recordset
        Dim rst_AIRCRAFT As ADODB.Recordset
        Dim rst_Runway_characteristic As ADODB.Recordset
        Dim rst_AirportData As ADODB.Recordset

        DBmain = New ADODB.Connection
        DBmain.Provider = "Microsoft.Jet.OLEDB.4.0"
        DBmain.Open(gdbmainname)
        DBproject = New ADODB.Connection
        DBproject.Provider = "Microsoft.Jet.OLEDB.4.0"
        DBproject.Open(gdbproject)

        rst_NOD = CreateObject("ADODB.Recordset")
        rst_MidNOD = CreateObject("ADODB.Recordset")
        rst_CLIMATE = CreateObject("ADODB.Recordset")
        rst_AIRCRAFT = CreateObject("ADODB.Recordset")
        rst_AirportData = CreateObject("ADODB.Recordset")

        ' These globals are reset on every call, so after the run they describe only the records
        ' handled here.
        gbolMissingData = False
        gnumbMissingNOD = 0

        ' On a rerun, records whose two CTRL flags are both False were already scored and are
        ' skipped in the main loop.
        If gbolRerun = True Then logrerun = True Else logrerun = False


        If gbolAllRWYIncProb = True Then
            strSQL = "SELECT * FROM [NOD_Final]"
        Else
            ' Doubling each quote keeps the runway id inside the SQL string literal, e.g. a value
            ' A"B becomes "A""B".
            strSQL = "SELECT * FROM [NOD_Final] WHERE [RUNWAY_ID] = """ & Replace(gstrRWYCalcIncProb, """", """""") & """"
        End If
        rst_NOD.Open(strSQL, DBproject, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockOptimistic)


        'Error if NOD (TABLE: NOD_Final) is empty
        If rst_NOD.EOF Then
            MessageBox.Show("NOD table has no tower records.", "Data required", _
                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' Both early exits jump to END_Renamed so the two connections are still closed.
            GoTo END_Renamed
        End If

        strSQL = "SELECT * FROM [Project_Characteristics] WHERE [Project ID] = " & gnumprojectID
        rst_AirportData.Open(strSQL, DBmain, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        'Error if Project_Charcteristics (TABLE: Project_Characteristics) is empty
        If rst_AirportData.EOF Then
            MessageBox.Show("Project_Characteristics table has no records.", "Data required", _
                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            GoTo END_Renamed
        End If
        rst_AirportData.MoveFirst()


        ' Opening the table by name gives a recordset that AddNew can append scored rows to.
        rst_MidNOD.Open("[NOD_Probabilities]", DBproject, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockOptimistic)

        Dim frm As ProgressBar = New ProgressBar

        ' The first pass only counts records to size the progress bar; the second pass does the
        ' work.
        rst_NOD.MoveFirst()
        k = 0
        Do While Not rst_NOD.EOF
            k = k + 1
            rst_NOD.MoveNext()
        Loop
        frm.ProgressBar1.Maximum = k
        frm.ProgressBar1.Step = 100
        k = 0
        frm.Visible = True

        rst_NOD.MoveFirst()
        Do While Not rst_NOD.EOF
            ' The empty Then branch skips already-scored records on a rerun; every other record
            ' falls into the Else branch.
            If logrerun = True AndAlso (rst_NOD.Fields("CTRL_Climate").Value = False And rst_NOD.Fields("CTRL_Aircraft").Value = False) Then
            Else
                ' The first two characters of RUNWAY_ID are later multiplied by 10 to get the
                ' runway heading, so a record without a numeric prefix cannot be scored and only
                ' gets a Comment.
                If IsNumeric(Left(rst_NOD.Fields("RUNWAY_ID").Value, 2)) = False Then
                    rst_NOD.Fields("Comment").Value = "Missing RUNWAY_ID."
                    rst_NOD.Update()
                Else
                    ' logptest tracks whether climate data was found and logflt whether the
                    ' aircraft was found; both must stay True for the record to be scored.
                    logptest = True
                    logflt = True

                    'Determine if event shows up in Climate and Aircraft tables
                    intYear = Year(rst_NOD.Fields("ACTUAL_DATE").Value)
                    intMonth = Month(rst_NOD.Fields("ACTUAL_DATE").Value)
                    intDay = Microsoft.VisualBasic.DateAndTime.Day(rst_NOD.Fields("ACTUAL_DATE").Value)
                    intHour = Hour(rst_NOD.Fields("ACTUAL_DATE").Value)
                    ' The climate row is matched on year, month, day and hour of ACTUAL_DATE, so
                    ' minutes are ignored and the first row for that hour is the one read.
                    strSQL = "SELECT * FROM [Climate] WHERE YEAR([DateTime]) = " & intYear & " AND MONTH([DateTime]) = " & intMonth & " AND DAY([DateTime]) = " & intDay & " AND HOUR([DateTime]) = " & intHour
                    rst_CLIMATE.Open(strSQL, DBproject)

                    If rst_CLIMATE.EOF Then
                        rst_NOD.Fields("CTRL_Climate").Value = True
                        logptest = False
                        gbolMissingData = True
                    End If

                    ' The aircraft type is tried as an ICAO code first and then as an IATA code;
                    ' appending "" turns a Null type into an empty string so Replace does not
                    ' fail.
                    strSQL = "SELECT * FROM [Aircraft] WHERE [ICAO_Code] = """ & Replace(rst_NOD.Fields("AIRCRAFT_TYPE").Value & "", """", """""") & """"
                    rst_AIRCRAFT.Open(strSQL, DBmain)
                    If rst_AIRCRAFT.EOF Then
                        rst_AIRCRAFT.Close()
                        strSQL = "SELECT * FROM [Aircraft] WHERE [IATA_Code] = """ & Replace(rst_NOD.Fields("AIRCRAFT_TYPE").Value & "", """", """""") & """"
                        rst_AIRCRAFT.Open(strSQL, DBmain)
                        If rst_AIRCRAFT.EOF Then
                            rst_NOD.Fields("CTRL_Aircraft").Value = True
                            logflt = False
                            gbolMissingData = True
                        End If
                    End If

                    ' A record missing both climate and aircraft data still adds only 1 to the
                    ' counter.
                    If logptest = False Or logflt = False Then gnumbMissingNOD = gnumbMissingNOD + 1
                    If logptest = True And logflt = True Then
                        ' Clearing the flags marks the record as scored, so a rerun will skip it.
                        rst_NOD.Fields("CTRL_Climate").Value = False
                        rst_NOD.Fields("CTRL_Aircraft").Value = False
                        ' The new row stays pending until Update further down; the error handler
                        ' at L0 discards it with CancelUpdate.
                        rst_MidNOD.AddNew()
                        rst_MidNOD.Fields("NOD_ID").Value = rst_NOD.Fields("NOD_ID").Value
                        ' Every indicator is reset for each record because the variables carry
                        ' over between loop iterations; otherwise a previous record's weather or
                        ' class would leak into this one.
                        AB = 0
                        DCLASS = 0
                        ECLASS = 0
                        FCLASS = 0
                        rst_MidNOD.Fields("EquipClass").Value = "C"
                        TURBO = 0
                        FOREIGN = 0
                        LOWCIG = 0
                        MEDCIG = 0
                        VL = 0
                        LL = 0
                        ML = 0
                        HL = 0
                        MW = 0
                        HW = 0
                        VHW = 0
                        STORM = 0
                        ICING = 0
                        SNOW = 0
                        FOG = 0
                        RAIN = 0
                        COLD = 0
                        COOL = 0
                        HOT = 0
                        NONHUB = 0
                        TERRAIN = 0
                        CAR = 0
                        GAV = 0
                        rst_MidNOD.Fields("EquipClass").Value = "C"
                        ' These defaults are the baseline categories, kept when none of the tests
                        ' below match.
                        rst_MidNOD.Fields("UserClass").Value = "Com"
                        rst_MidNOD.Fields("Foreign").Value = False
                        rst_MidNOD.Fields("CeilingHeight").Value = "H"
                        rst_MidNOD.Fields("Visibility").Value = "VH"
                        rst_MidNOD.Fields("XWind").Value = "L"
                        rst_MidNOD.Fields("ElectStorm").Value = False
                        rst_MidNOD.Fields("Icing").Value = False
                        rst_MidNOD.Fields("Snow").Value = False
                        rst_MidNOD.Fields("Fog").Value = False
                        rst_MidNOD.Fields("Wet").Value = False
                        ' From here until On Error GoTo 0, any runtime error, such as a Null field
                        ' or a non-numeric ceiling, jumps to L0 instead of stopping the run.
                        On Error GoTo L0
                        ' MTOW picks exactly one class. Above 115666.062 gives AB, and above
                        ' 5669.905 up to 18597.2884 gives E. The band in between gives D only
                        ' under the commuter test; otherwise it stays C with all class indicators
                        ' 0.
                        If rst_AIRCRAFT.Fields("MTOW").Value > 115666.062 Then
                            AB = 1
                            rst_MidNOD.Fields("EquipClass").Value = "AB"
                        ElseIf rst_AIRCRAFT.Fields("MTOW").Value > 18597.2884 Then
                            ' If the airport has commuter operations, the flight's own category
                            ' decides class D; otherwise the aircraft table's Commuter flag
                            ' decides.
                            If rst_AirportData.Fields("Airport_Commuter_OP").Value = True Then
                                If rst_NOD.Fields("FLIGHT_Category").Value = "COM" Then
                                    DCLASS = 1
                                    rst_MidNOD.Fields("EquipClass").Value = "D"
                                End If
                            Else
                                If rst_AIRCRAFT.Fields("Commuter").Value = True Then
                                    DCLASS = 1
                                    rst_MidNOD.Fields("EquipClass").Value = "D"
                                End If
                            End If
                        ElseIf rst_AIRCRAFT.Fields("MTOW").Value > 5669.905 Then
                            ECLASS = 1
                            rst_MidNOD.Fields("EquipClass").Value = "E"
                        Else
                            FCLASS = 1
                            rst_MidNOD.Fields("EquipClass").Value = "F"
                        End If
                        ' A Type_code whose last character is "T" sets the TURBO indicator.
                        If Right(rst_AIRCRAFT.Fields("Type_code").Value, 1) = "T" Then
                            TURBO = 1
                        End If
                        ' Flight categories other than CAR and GA keep UserClass "Com" with both
                        ' CAR and GAV at 0.
                        Select Case rst_NOD.Fields("FLIGHT_Category").Value
                            Case "CAR"
                                CAR = 1
                                GAV = 0
                                rst_MidNOD.Fields("UserClass").Value = "Car"
                            Case "GA"
                                CAR = 0
                                GAV = 1
                                rst_MidNOD.Fields("UserClass").Value = "Gav"
                        End Select
                        If rst_NOD.Fields("FLIGHT_Type").Value <> "D" Then
                            FOREIGN = 1
                            rst_MidNOD.Fields("Foreign").Value = True
                        End If
                        ' The "UNL" text is tested before CDbl, which could not convert it. For
                        ' example, 200 scales to about 656 and gives L, 500 gives about 1640 and
                        ' M, and 1000 gives about 3281, which keeps the default H.
                        If CStr(rst_CLIMATE.Fields("Ceiling_m").Value) = "UNL" Then
                            LOWCIG = 0
                            MEDCIG = 0
                            rst_MidNOD.Fields("CeilingHeight").Value = "H"
                        ElseIf CDbl(rst_CLIMATE.Fields("Ceiling_m").Value) * 3.28083 < 1000 Then
                            LOWCIG = 1
                            rst_MidNOD.Fields("CeilingHeight").Value = "L"
                        ElseIf CDbl(rst_CLIMATE.Fields("Ceiling_m").Value) * 3.28083 <= 2500 Then
                            MEDCIG = 1
                            rst_MidNOD.Fields("CeilingHeight").Value = "M"
                        End If
                        ' Each branch only runs if the earlier thresholds failed, so 5 km gives
                        ' "L"; 12.874752 km or more keeps the default "VH" with all four
                        ' indicators at 0.
                        If rst_CLIMATE.Fields("Visibility_km").Value < 3.218688 Then
                            VL = 1
                            rst_MidNOD.Fields("Visibility").Value = "VL"
                        ElseIf rst_CLIMATE.Fields("Visibility_km").Value < 6.437376 Then
                            LL = 1
                            rst_MidNOD.Fields("Visibility").Value = "L"
                        ElseIf rst_CLIMATE.Fields("Visibility_km").Value < 9.656064 Then
                            ML = 1
                            rst_MidNOD.Fields("Visibility").Value = "M"
                        ElseIf rst_CLIMATE.Fields("Visibility_km").Value < 12.874752 Then
                            HL = 1
                            rst_MidNOD.Fields("Visibility").Value = "H"
                        End If
                        ' Option Strict Off lets the two-character text be multiplied directly,
                        ' e.g. RUNWAY_ID "09L" gives "09" and a heading of 90.
                        rwyhdg = Left(rst_NOD.Fields("RUNWAY_ID").Value, 2) * 10
                        ' For a heading of 90, a wind from 180 gives a cosine argument of 0, so
                        ' xwind = speed × 0.5399568; 20 kph then yields about 10.8, which falls in
                        ' the "H" band. A wind from 90 gives an argument of 90 × 0.01745329, a
                        ' cosine near 0, and so the default "L".
                        xwind = rst_CLIMATE.Fields("Wind Speed_kph").Value * 0.5399568 * Math.Abs(Math.Cos((90 - (rst_CLIMATE.Fields("Wind Direction_deg").Value - rwyhdg)) * 0.01745329))
                        If xwind > 12 Then
                            VHW = 1
                            rst_MidNOD.Fields("XWind").Value = "VH"
                        ElseIf xwind > 5 Then
                            HW = 1
                            rst_MidNOD.Fields("XWind").Value = "H"
                        ElseIf xwind > 2 Then
                            MW = 1
                            rst_MidNOD.Fields("XWind").Value = "M"
                        End If
                        If rst_CLIMATE.Fields("Thunderstorms").Value = True Then
                            STORM = 1
                            rst_MidNOD.Fields("ElectStorm").Value = True
                        End If
                        If rst_CLIMATE.Fields("Freezing Rain").Value = True Or rst_CLIMATE.Fields("Freezing Drizzle").Value = True Or _
                            rst_CLIMATE.Fields("Ice Crystals").Value = True Or rst_CLIMATE.Fields("Ice Pellets").Value = True Or _
                            rst_CLIMATE.Fields("Ice Pellet Showers").Value = True Then
                            ICING = 1
                            rst_MidNOD.Fields("Icing").Value = True
                        End If
                        If rst_CLIMATE.Fields("Snow").Value = True Or rst_CLIMATE.Fields("Snow Showers").Value = True Or _
                            rst_CLIMATE.Fields("Snow Pellets").Value = True Then
                            SNOW = 1
                            rst_MidNOD.Fields("Snow").Value = True
                        End If
                        If rst_CLIMATE.Fields("Fog").Value = True Then
                            FOG = 1
                            rst_MidNOD.Fields("Fog").Value = True
                        End If
                        ' Either reading below 5 counts as cold, e.g. dry 10 and wet 4 gives COLD;
                        ' HOT is reached only when neither reading is below 15.
                        If rst_CLIMATE.Fields("Dry Temp_C").Value < 5 Or rst_CLIMATE.Fields("Wet Temp_C").Value < 5 Then
                            COLD = 1
                        ElseIf rst_CLIMATE.Fields("Dry Temp_C").Value < 15 Or rst_CLIMATE.Fields("Wet Temp_C").Value < 15 Then
                            COOL = 1
                        ElseIf rst_CLIMATE.Fields("Dry Temp_C").Value > 25 Or rst_CLIMATE.Fields("Wet Temp_C").Value > 25 Then
                            HOT = 1
                        End If
                        ' The temperature is copied before the climate recordset is closed and
                        ' reused for the earlier hour.
                        rst_MidNOD.Fields("Temperature").Value = rst_CLIMATE.Fields("Dry Temp_C").Value
                        rst_CLIMATE.Close()
                        ' Surface wetness comes from the Climate row three hours before the event;
                        ' if that row is absent the record is still scored, with Wet left False
                        ' and a Comment added.
                        dtRain = DateAdd(DateInterval.Hour, -3, rst_NOD.Fields("ACTUAL_DATE").Value)
                        strSQL = "SELECT * FROM [Climate] WHERE YEAR([DateTime]) = " & Year(dtRain) & " AND MONTH([DateTime]) = " & Month(dtRain) & " AND DAY([DateTime]) = " & Microsoft.VisualBasic.DateAndTime.Day(dtRain) & " AND HOUR([DateTime]) = " & Hour(dtRain)
                        rst_CLIMATE.Open(strSQL, DBproject)
                        If rst_CLIMATE.EOF Then
                            rst_NOD.Fields("Comment").Value = "No rain info for wet/dry surface."
                        Else
                            If rst_CLIMATE.Fields("Rain").Value = True Or rst_CLIMATE.Fields("Rain Showers").Value = True Then
                                rst_MidNOD.Fields("Wet").Value = True
                                RAIN = 1
                            End If
                        End If
                        ' Error trapping ends here, so errors in the airport and probability steps
                        ' below are not routed to L0.
                        On Error GoTo 0
                        ' Hub and terrain indicators come from the single project row read
                        ' earlier, so every record in the run gets the same two values.
                        If rst_AirportData.Fields("Airport_HUB").Value = True Then
                            NONHUB = 0
                        Else
                            NONHUB = 1
                        End If
                        If rst_AirportData.Fields("Airport_SignificantTerrain").Value = False Then
                            TERRAIN = 0
                        Else
                            TERRAIN = 1
                        End If
                        ' Arrivals ("A") get P_LDOR and P_LDUS; departures ("D") get P_TOOR. Any
                        ' other BOUND value still adds a row with its categories but no
                        ' probability. Each value is the logistic 1/(1+e^-logit), which lies
                        ' between 0 and 1. For example, an arrival with all indicators 0 gets
                        ' P_LDOR of about 1.9e-7.
                        If rst_NOD.Fields("BOUND").Value = "A" Then
                            logit = -15.456 + 0.551 * AB - 2.113 * DCLASS - 1.064 * ECLASS - 0.876 * FCLASS + 0.445 * TURBO - 0.857 * FOREIGN + 1.832 * LOWCIG + 1.639 * MEDCIG + 2.428 * VL + 1.186 * LL + 1.741 * ML + 0.322 * HL - 0.532 * MW + 1.556 * HW + 1.518 * VHW + 0.986 * STORM + 1.926 * ICING + 1.499 * SNOW - 1.009 * COLD - 0.631 * COOL + 0.265 * HOT + 1.006 * NONHUB + 0.924 * TERRAIN
                            rst_MidNOD.Fields("P_LDOR").Value = 1 / (1 + Math.Exp(-logit))
                            logit = -14.9642 + 0.036 * AB - 1.699 * DCLASS - 0.427 * ECLASS + 1.76 * FCLASS + 0.288 * CAR + 0.908 * GAV - 1.042 * FOREIGN + 0.199 * LOWCIG + 1.463 * MEDCIG + 2.074 * VL + 0.069 * LL - 0.185 * ML - 0.295 * HL + 1.83 * FOG - 1.705 * RAIN - 0.505 * COLD - 0.874 * COOL - 0.446 * HOT + 2.815 * ICING + 2.412 * SNOW
                            rst_MidNOD.Fields("P_LDUS").Value = 1 / (1 + Math.Exp(-logit))
                        ElseIf rst_NOD.Fields("BOUND").Value = "D" Then
                            logit = -16.6515 + 0.721 * AB - 0.619 * DCLASS - 0.009 * ECLASS + 1.669 * FCLASS + 1.336 * CAR + 1.052 * GAV + 1.225 * LOWCIG + 1.497 * MEDCIG + 0.201 * VL - 1.941 * LL - 0.366 * ML + 0.317 * HL + 1.66 * FOG - 0.292 * MW + 1.598 * HW + 1.781 * VHW - 0.536 * COLD - 0.507 * COOL + 0.502 * HOT + 1.805 * ICING + 2.567 * SNOW
                            rst_MidNOD.Fields("P_TOOR").Value = 1 / (1 + Math.Exp(-logit))
                        End If
                        ' The completed row is saved to NOD_Probabilities only here.
                        rst_MidNOD.Update()
                    End If
                    ' Successful records jump past the error handler straight to the shared
                    ' cleanup at L1.
                    GoTo L1
L0:
                    ' Ends the trapped error, drops the half-filled row and flags the record for a
                    ' rerun.
                    On Error GoTo -1
                    ' After an error, the half-filled probability row is discarded. Both flags are
                    ' set so that a rerun retries this record.
                    rst_MidNOD.CancelUpdate()
                    rst_NOD.Fields("CTRL_Climate").Value = True
                    rst_NOD.Fields("CTRL_Aircraft").Value = True
                    rst_NOD.Fields("Comment").Value = "Missing partial Aircraft/Climate data."
L1:
                    ' Saves the CTRL flags and Comment on the NOD record, whichever path reached
                    ' here.
                    rst_NOD.Update()
                    ' Both lookup recordsets are closed each time so they can be reopened with the
                    ' next record's query.
                    rst_CLIMATE.Close()
                    rst_AIRCRAFT.Close()
                End If
            End If
            rst_NOD.MoveNext()
            k = k + 1
            frm.ProgressBar1.Value = k
        Loop

        frm.ProgressBar1.Value = 0
        frm.Visible = False


        ' Close Mid NOD table
        rst_MidNOD.Close()

        ' After scoring, the runway rows in the same scope as the NOD query are flagged with
        ' CTRL_IncProb: the whole project, or only the selected runway.
        rst_Runway_characteristic = CreateObject("ADODB.Recordset")
        If gbolAllRWYIncProb = True Then
            strSQL = "SELECT * FROM [RWY_Characteristics] WHERE [Project ID] = " & gnumprojectID
        Else
            strSQL = "SELECT * FROM [RWY_Characteristics] WHERE [Project ID] = " & gnumprojectID & " AND [RWY_ID] = """ & Replace(gstrRWYCalcIncProb, """", """""") & """"
        End If
        rst_Runway_characteristic.Open(strSQL, DBmain, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        rst_Runway_characteristic.MoveFirst()
        Do While Not rst_Runway_characteristic.EOF

            rst_Runway_characteristic.Fields("CTRL_IncProb").Value = True
            rst_Runway_characteristic.Update()
            rst_Runway_characteristic.MoveNext()
        Loop
        rst_Runway_characteristic.Close()
' Both the early exits and the normal path finish here, where the two database connections are
' closed.
END_Renamed:

        DBproject.Close()
        DBmain.Close()
    End Sub
End Module
