' Estimates runway incident probabilities for each tower movement record in NOD_Final using a set
' of logistic models. It writes one NOD_Probabilities row for each record that has both weather
' and aircraft data. Each record is matched to the Climate row for its date and hour, and to an
' Aircraft row by ICAO code and then by IATA code. Their values become zero-or-one indicators and
' magnitudes, which are also stored as category codes. The corrected required distance divided by
' the runway's declared distance gives a criticality value, which enters every model as a base-10
' logarithm. Records lacking data are flagged and commented for a rerun, and the selected runways
' are finally marked in RWY_Characteristics.
Partial Module General

    ''' <summary>
    ''' Reads its inputs from module-level globals: the two database paths, the project ID, the
    ''' rerun switch and the runway selection (all runways, or only the one in gstrRWYCalcIncProb).
    ''' It reports back through gbolMissingData and gnumbMissingNOD, which it resets first, so
    ''' callers read them after it returns. Missing lookups do not stop the run; they are recorded
    ''' per record in the NOD_Final Comment and CTRL_ fields.
    ''' </summary>
    Sub IncProbNew2()

        Dim strName As String

        ' This connection holds the project, aircraft, runway and model-parameter tables. It is
        ' opened through the Jet OLE DB provider, so the SQL below uses Jet syntax such as
        ' double-quoted string literals and the YEAR, MONTH, DAY and HOUR functions.
        Dim dbZENVIREL As New ADODB.Connection
        dbZENVIREL.Provider = "Microsoft.Jet.OLEDB.4.0"
        dbZENVIREL.Open(gdbmainname)

        ' The project database holds the tower records, the hourly Climate table and the
        ' NOD_Probabilities output table.
        Dim db As New ADODB.Connection
        db.Provider = "Microsoft.Jet.OLEDB.4.0"
        db.Open(gdbproject)

        ' The lookup recordsets are reused for every tower record. rsWeather, rsAircraft and
        ' rsCalc are opened and closed again for each record or lookup, so each one must be closed
        ' before its next Open.
        Dim rsTower As ADODB.Recordset = CreateObject("ADODB.Recordset")
        Dim rsWeather As ADODB.Recordset = CreateObject("ADODB.Recordset")
        Dim rsAircraft As ADODB.Recordset = CreateObject("ADODB.Recordset")
        Dim rsProject As ADODB.Recordset = CreateObject("ADODB.Recordset")
        Dim rsIncProb As ADODB.Recordset = CreateObject("ADODB.Recordset")
        Dim rsCalc As ADODB.Recordset = CreateObject("ADODB.Recordset")

        Dim strSQL As String
        Dim curXWind As Double
        Dim bolContinue1 As Boolean
        Dim bolContinue2 As Boolean

        ' Indicator variables are each 0 or 1 and are multiplied by the matching coefficient in
        ' the model sums, so a 0 drops that term from Y. The class indicators overlap on purpose:
        ' class D also sets DE and DEF, and class E sets DE and DEF.
        Dim intAircraftClass_AB As Integer
        Dim intAircraftClass_D As Integer
        Dim intAircraftClass_DE As Integer
        Dim intAircraftClass_F As Integer
        Dim intAircraftClass_DEF As Integer
        Dim intTP As Integer

        Dim intUserClass_G As Integer
        Dim intUserClass_F As Integer
        Dim intUserClass_TC As Integer

        ' The ceiling bands are exclusive, and at most one of them is 1. An unlimited ceiling or
        ' one above 2500 leaves all three at 0.
        Dim intCeil_less_200 As Integer
        Dim intCeil_200_1000 As Integer
        Dim intCeil_1000_2500 As Integer

        Dim intForeign As Integer

        Dim intVis_Less_2 As Integer
        Dim intVis_2_4 As Integer
        Dim intVis_4_8 As Integer

        ' Crosswind and head/tail bands work the same way: at most one per group is 1. The signed
        ' magnitudes curXWind and curHeadWindspeed also enter the models as continuous terms.
        Dim intXwind_5_12 As Integer
        Dim intXwind_2_5 As Integer
        Dim intXwind_More_12 As Integer
        Dim intTailHead_2_5 As Integer
        Dim intTailHead_5_12 As Integer
        Dim intTailHead_More_12 As Integer
        Dim intGusts As Integer
        Dim intThunderstorm As Integer
        Dim intFrozen_Precipitation As Integer
        Dim intIcing As Integer
        Dim intSnow As Integer
        Dim intSlush As Integer
        Dim intFog As Integer
        Dim intWetDry As Integer
        Dim intTemperature_less_5 As Integer
        Dim intTemperature_5_15 As Integer
        Dim intTemperature_more_25 As Integer
        Dim intHubNoHub As Integer
        Dim intNight As Integer


        ' These magnitudes feed both the band tests and the continuous model terms. curTemperature
        ' also drives the slush test and the distance correction.
        Dim curHeadWindspeed As Double
        Dim curTemperature As Double
        Dim curVisibility_mag As Double

        ' The correction terms are multipliers near 1 that scale the aircraft's required distance
        ' into curRDR. curRDR is then divided by the runway's declared distance.
        Dim curRDR As Double
        Dim curDistAlt_Temp_Corr As Double
        Dim curAltitude_Corr As Double
        Dim curSlope_Corr As Double
        Dim curTypeSurface_Corr As Double
        Dim curWetDrySurface_Corr As Double
        Dim curSnowSurface_Corr As Double
        Dim curICYSurface_Corr As Double
        Dim curPrecipSurface_Corr As Double

        Dim bolReRun As Boolean

        ' The criticality is the corrected required distance divided by LDA or ASDA. A fixed value
        ' is used instead when the aircraft distance is not positive.
        Dim curCriticality As Double

        ' This variable first holds the aircraft's landing or take-off distance. It is then
        ' overwritten with the runway's LDA or ASDA to serve as the divisor.
        Dim curLDASDA As Double

        ' Holds the linear predictor of one incident model. It is recomputed from scratch for each
        ' incident before the logistic transform.
        Dim curY As Double
        Dim curRunway_Lighting_Factor As Double

        ' The count is used twice: first to count the tower records for the progress bar's
        ' maximum, then to count the records visited.
        Dim intCNT As Integer


        ' These are reset so the caller sees only this run. gbolMissingData turns True when any
        ' record lacks its climate or aircraft row. gnumbMissingNOD counts the records with
        ' missing or partial data, one per record.
        gbolMissingData = False
        gnumbMissingNOD = 0
        If gbolRerun = True Then
            bolReRun = True
        Else
            bolReRun = False
        End If

        ' With all runways selected, every tower record is processed; otherwise only records with
        ' the chosen RUNWAY_ID are. Doubling each double quote keeps the runway text inside the
        ' Jet string literal, so a value 09"L becomes "09""L".
        strSQL = "SELECT * FROM [NOD_Final]"

        If gbolAllRWYIncProb = False Then
            strSQL = strSQL & " WHERE [RUNWAY_ID] = """ & Replace(gstrRWYCalcIncProb, """", """""") & """"
        End If

        ' Each row is read once, and flag and comment changes are written back with Update. The
        ' counting pass below returns to the first row with MoveFirst before the main pass.
        rsTower.Open(strSQL, db, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockOptimistic)
        ' With no tower records, or no project row, the procedure only shows a warning and then
        ' closes both connections.
        If rsTower.EOF Then
            MessageBox.Show("NOD table has no tower records.", "Data required", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
            strSQL = "SELECT * FROM [Project_Characteristics] WHERE [Project ID] = " & gnumprojectID
            rsProject.Open(strSQL, dbZENVIREL, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            If rsProject.EOF Then
                MessageBox.Show("Project_Characteristics table has no records.", "Data required", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                ' Only the first project row is used. Its commuter, hub and elevation fields apply
                ' to every tower record.
                rsProject.MoveFirst()
                ' The table is opened by name and used only for AddNew. Each successful record
                ' therefore appends one row that carries its NOD_ID.
                rsIncProb.Open("[NOD_Probabilities]", db, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockOptimistic)
                Dim frmProgress2 As New ProgressBar
                rsTower.MoveFirst()
                intCNT = 0
                ' A full pass counts the records for the progress maximum; for example, 250
                ' records give a maximum of 250. The value then tracks how many records have been
                ' visited.
                Do Until rsTower.EOF
                    intCNT = intCNT + 1
                    rsTower.MoveNext()
                Loop
                frmProgress2.ProgressBar1.Maximum = intCNT
                frmProgress2.ProgressBar1.Step = 100
                intCNT = 0
                frmProgress2.Visible = True
                frmProgress2.ProgressBar1.Value = 1
                frmProgress2.ProgressBar1.Value = 0

                rsTower.MoveFirst()
                Do Until rsTower.EOF
                    strName = rsTower.Fields("USER_ID").Value

                    ' On a rerun, only records flagged by an earlier run as missing climate or
                    ' aircraft data are processed. The rest go straight to Skip2, which moves on
                    ' without updating the row or closing any recordset, since none was opened for
                    ' it.
                    If bolReRun = True Then
                        If rsTower.Fields("CTRL_Climate").Value = False And rsTower.Fields("CTRL_Aircraft").Value = False Then GoTo Skip2
                    End If

                    ' Clearing the comment first means a processed record keeps only the message
                    ' from this run.
                    rsTower.Fields("Comment").Value = ""

                    ' The first two characters of RUNWAY_ID must be numeric because they are later
                    ' multiplied by 10 to give a direction in degrees; "27R" gives 270. A failing
                    ' record is saved with its comment before any lookup is opened. That is why it
                    ' jumps to Skip2 rather than Skip.
                    If IsNumeric(Left(rsTower.Fields("RUNWAY_ID").Value, 2)) = False Then
                        rsTower.Fields("Comment").Value = "Missing RUNWAY_ID."
                        rsTower.Update()
                        GoTo Skip2
                    End If
                    ' Both flags start True. bolContinue1 turns False when no Climate row exists
                    ' for the hour, and bolContinue2 when no Aircraft row matches.
                    bolContinue1 = True
                    bolContinue2 = True

                    Dim dtCurrent As DateTime
                    Dim intYear As Integer
                    Dim intMonth As Integer
                    Dim intDay As Integer
                    Dim intHour As Integer
                    ' The year, month, day and hour of ACTUAL_DATE select the Climate rows, so
                    ' weather is matched to the hour of the movement. Minutes are ignored: 14:55
                    ' matches the 14:00 hour.
                    dtCurrent = rsTower.Fields("ACTUAL_DATE").Value
                    intYear = Year(rsTower.Fields("ACTUAL_DATE").Value)
                    intMonth = Month(rsTower.Fields("ACTUAL_DATE").Value)
                    intDay = dtCurrent.Day
                    intHour = Hour(rsTower.Fields("ACTUAL_DATE").Value)

                    strSQL = "SELECT * FROM [Climate] WHERE YEAR([DateTime]) = " & intYear _
                        & " AND MONTH([DateTime]) = " & intMonth _
                        & " AND DAY([DateTime]) = " & intDay _
                        & " AND HOUR([DateTime]) = " & intHour

                    ' The aircraft lookup runs even when this one fails. A record can therefore be
                    ' flagged for both missing climate and missing aircraft data, yet it is
                    ' counted once below.
                    rsWeather.Open(strSQL, db)
                    If rsWeather.EOF Then
                        ' A True CTRL_Climate makes a later rerun pick this record up again.
                        rsTower.Fields("CTRL_Climate").Value = True
                        bolContinue1 = False
                        gbolMissingData = True
                    End If

                    ' The aircraft type is tried as an ICAO code first, and only then as an IATA
                    ' code. Appending an empty string turns a Null type into text before the
                    ' quotes are doubled.
                    strSQL = "SELECT * FROM [Aircraft] WHERE [ICAO_Code] = """ & Replace(rsTower.Fields("AIRCRAFT_TYPE").Value & "", """", """""") & """"
                    rsAircraft.Open(strSQL, dbZENVIREL)
                    If rsAircraft.EOF Then
                        ' The recordset is closed before it is reopened, since ADO will not open a
                        ' recordset that is already open.
                        rsAircraft.Close()
                        strSQL = "SELECT * FROM [Aircraft] WHERE [IATA_Code] = """ & Replace(rsTower.Fields("AIRCRAFT_TYPE").Value & "", """", """""") & """"
                        rsAircraft.Open(strSQL, dbZENVIREL)
                        If rsAircraft.EOF Then
                            ' A True CTRL_Aircraft makes a later rerun pick this record up again.
                            rsTower.Fields("CTRL_Aircraft").Value = True
                            bolContinue2 = False
                            gbolMissingData = True
                        End If
                    End If
                    ' Each record with either lookup missing adds exactly one to the count. Its
                    ' probabilities row is never started, and the flow continues to Skip.
                    If (bolContinue1 = False) Or (bolContinue2 = False) Then
                        gnumbMissingNOD = gnumbMissingNOD + 1
                    End If

                    ' A probabilities row is started only when both lookups succeed. Clearing both
                    ' flags here means a later rerun skips this record, unless a handler below
                    ' sets a flag again.
                    If bolContinue1 = True And bolContinue2 = True Then
                        rsTower.Fields("CTRL_Climate").Value = False
                        rsTower.Fields("CTRL_Aircraft").Value = False

                        ' AddNew leaves a pending row. Every path from here to Skip either saves
                        ' it with Update or discards it with CancelUpdate.
                        rsIncProb.AddNew()
                        rsIncProb.Fields("NOD_ID").Value = rsTower.Fields("NOD_ID").Value

                        ' Every indicator is reset for each record, because most branches below
                        ' only ever set indicators to 1.
                        intAircraftClass_AB = 0
                        intAircraftClass_D = 0
                        intAircraftClass_DE = 0
                        intAircraftClass_F = 0
                        intAircraftClass_DEF = 0
                        intUserClass_G = 0
                        intUserClass_F = 0
                        intUserClass_TC = 0
                        intForeign = 0
                        intCeil_less_200 = 0
                        intCeil_200_1000 = 0
                        intCeil_1000_2500 = 0
                        intVis_2_4 = 0
                        intVis_Less_2 = 0
                        intVis_4_8 = 0
                        intXwind_2_5 = 0
                        intXwind_5_12 = 0
                        intXwind_More_12 = 0
                        intTailHead_2_5 = 0
                        intTailHead_5_12 = 0
                        intTailHead_More_12 = 0
                        intGusts = 0
                        intThunderstorm = 0
                        intIcing = 0
                        intSnow = 0
                        intSlush = 0
                        intFrozen_Precipitation = 0
                        intWetDry = 0
                        intFog = 0
                        intTemperature_less_5 = 0
                        intTemperature_5_15 = 0
                        intTemperature_more_25 = 0
                        intTP = 0
                        intHubNoHub = 0
                        intNight = 0

                        ' These defaults stand when no branch below matches: class C, commercial
                        ' user, high ceiling, very high visibility, low winds and no weather
                        ' flags. Their indicators stay 0, so they act as the base case of the
                        ' models.
                        rsIncProb.Fields("EquipClass").Value = "C"
                        rsIncProb.Fields("UserClass").Value = "Com"
                        rsIncProb.Fields("Turboprop").Value = False
                        rsIncProb.Fields("Foreign").Value = False
                        rsIncProb.Fields("CeilingHeight").Value = "H"
                        rsIncProb.Fields("Visibility").Value = "VH"
                        rsIncProb.Fields("XWind").Value = "L"
                        rsIncProb.Fields("TailHeadWind").Value = "L"
                        rsIncProb.Fields("ElectStorm").Value = False
                        rsIncProb.Fields("FrozenPrecip").Value = False
                        rsIncProb.Fields("Icing").Value = False
                        rsIncProb.Fields("Snow").Value = False
                        rsIncProb.Fields("Slush").Value = False
                        rsIncProb.Fields("Fog").Value = False
                        rsIncProb.Fields("Wet").Value = False
                        rsIncProb.Fields("Gusts").Value = False
                        rsIncProb.Fields("Night").Value = False

                        ' An error while reading these aircraft fields jumps to ErrorNoData, which
                        ' marks the aircraft data as incomplete. Trapping ends again once Wingspan
                        ' has been copied.
                        On Error GoTo ErrorNoData

                        ' MTOW selects one class, tested from the heaviest down. Above 41000, the
                        ' class is D only when a commuter test passes. If the airport has commuter
                        ' operations, the flight must be in category COM; otherwise the aircraft's
                        ' own Commuter flag decides. If the test fails, the class stays C with no
                        ' class indicator. For example, 60000 failing the test gives C; 20000
                        ' gives E with DE and DEF set; 9000 gives F with F and DEF set.
                        If rsAircraft.Fields("MTOW").Value > 255000 Then
                            intAircraftClass_AB = 1
                            rsIncProb.Fields("EquipClass").Value = "AB"
                        ElseIf rsAircraft.Fields("MTOW").Value > 41000 Then
                            If rsProject.Fields("Airport_Commuter_OP").Value = True Then
                                If rsTower.Fields("FLIGHT_Category").Value = "COM" Then
                                    intAircraftClass_D = 1
                                    intAircraftClass_DE = 1
                                    intAircraftClass_DEF = 1
                                    rsIncProb.Fields("EquipClass").Value = "D"
                                End If
                            Else
                                If rsAircraft.Fields("Commuter").Value = True Then
                                    intAircraftClass_D = 1
                                    intAircraftClass_DE = 1
                                    intAircraftClass_DEF = 1
                                    rsIncProb.Fields("EquipClass").Value = "D"
                                End If
                            End If
                        ElseIf rsAircraft.Fields("MTOW").Value > 12500 Then
                            intAircraftClass_DE = 1
                            intAircraftClass_DEF = 1
                            rsIncProb.Fields("EquipClass").Value = "E"
                        Else
                            intAircraftClass_F = 1
                            intAircraftClass_DEF = 1
                            rsIncProb.Fields("EquipClass").Value = "F"
                        End If

                        ' A Type_code ending in T or P marks a turboprop. This sets the Turboprop
                        ' model term and selects the larger head/tail factor in the distance
                        ' correction.
                        If Right(rsAircraft.Fields("Type_code").Value, 1) = "T" Or _
                            Right(rsAircraft.Fields("Type_code").Value, 1) = "P" Then
                            rsIncProb.Fields("Turboprop").Value = True
                            intTP = 1
                        End If
                        rsIncProb.Fields("Wingspan").Value = rsAircraft.Fields("Wingspan").Value

                        On Error GoTo 0

                        ' CAR, GA and T/C each set one user-class indicator. Any other category
                        ' keeps the Com default with all three indicators at 0.
                        Select Case rsTower.Fields("FLIGHT_Category").Value
                            Case "CAR"
                                intUserClass_F = 1
                                intUserClass_G = 0
                                intUserClass_TC = 0
                                rsIncProb.Fields("UserClass").Value = "Car"
                            Case "GA"
                                intUserClass_F = 0
                                intUserClass_G = 1
                                intUserClass_TC = 0
                                rsIncProb.Fields("UserClass").Value = "Gav"
                            Case "T/C"
                                intUserClass_F = 0
                                intUserClass_G = 0
                                intUserClass_TC = 1
                                rsIncProb.Fields("UserClass").Value = "TC"
                        End Select

                        ' Any FLIGHT_Type other than D counts as foreign.
                        If rsTower.Fields("FLIGHT_Type").Value <> "D" Then
                            intForeign = 1
                            rsIncProb.Fields("Foreign").Value = True
                        End If

                        ' UNL keeps the high default. Numeric ceilings fall into under 200, 200 to
                        ' 1000 inclusive, or above 1000 to 2500 inclusive. Anything above 2500
                        ' also keeps H with no indicator. For example, 800 gives L and sets
                        ' intCeil_200_1000.
                        If CStr(rsWeather.Fields("Ceiling_m").Value) = "UNL" Then
                            intCeil_less_200 = 0
                            intCeil_200_1000 = 0
                            intCeil_1000_2500 = 0
                            rsIncProb.Fields("CeilingHeight").Value = "H"
                        ElseIf CDbl(rsWeather.Fields("Ceiling_m").Value) < 200 Then
                            intCeil_less_200 = 1
                            rsIncProb.Fields("CeilingHeight").Value = "VL"
                        ElseIf CDbl(rsWeather.Fields("Ceiling_m").Value) <= 1000 Then
                            intCeil_200_1000 = 1
                            rsIncProb.Fields("CeilingHeight").Value = "L"
                        ElseIf CDbl(rsWeather.Fields("Ceiling_m").Value) <= 2500 Then
                            intCeil_1000_2500 = 1
                            rsIncProb.Fields("CeilingHeight").Value = "M"
                        End If

                        ' A blank visibility, wind speed or temperature sends the record to
                        ' Error1. Error1 flags missing climate data and discards the pending row.
                        If rsWeather.Fields("Visibility_km").Value.ToString() = "" Then GoTo Error1
                        ' Visibility is capped at 10 before both the continuous term and the band
                        ' tests. For example, 15 becomes 10 and stays VH, 6.5 gives H, and 1.2
                        ' gives L.
                        curVisibility_mag = Math.Min(rsWeather.Fields("Visibility_km").Value, 10)
                        rsIncProb.Fields("Visibilitymag").Value = curVisibility_mag
                        If curVisibility_mag < 2 Then
                            intVis_Less_2 = 1
                            rsIncProb.Fields("Visibility").Value = "L"
                        ElseIf curVisibility_mag < 4 Then
                            intVis_2_4 = 1
                            rsIncProb.Fields("Visibility").Value = "M"
                        ElseIf curVisibility_mag < 8 Then
                            intVis_4_8 = 1
                            rsIncProb.Fields("Visibility").Value = "H"
                        End If

                        ' This is the runway number times 10, in degrees; 09 gives 90. The wind
                        ' below is resolved against it into crosswind and head/tail parts.
                        curRunway_Lighting_Factor = Left(rsTower.Fields("RUNWAY_ID").Value, 2) * 10
                        If rsWeather.Fields("Wind Speed_kph").Value.ToString() = "" Then GoTo Error1

                        ' 0.01745329 converts degrees to radians, and cos(90 - a) equals sin a.
                        ' The crosswind is therefore the wind speed times the absolute sine of the
                        ' angle between wind direction and runway. For example, 20 at 120 degrees
                        ' on runway 09 gives an angle of 30, a sine of 0.5, a crosswind of 10 and
                        ' band H.
                        curXWind = rsWeather.Fields("Wind Speed_kph").Value * Math.Abs(Math.Cos((90 - (rsWeather.Fields("Wind Direction_deg").Value - curRunway_Lighting_Factor)) * 0.01745329))
                        rsIncProb.Fields("XWindmag").Value = curXWind
                        ' The bands are exclusive, with the largest tested first: above 12 is VH,
                        ' above 5 is H, above 2 is M. A value of 2 or less keeps L with no
                        ' indicator.
                        If curXWind > 12 Then
                            intXwind_More_12 = 1
                            rsIncProb.Fields("XWind").Value = "VH"
                        ElseIf curXWind > 5 Then
                            intXwind_5_12 = 1
                            rsIncProb.Fields("XWind").Value = "H"
                        ElseIf curXWind > 2 Then
                            intXwind_2_5 = 1
                            rsIncProb.Fields("XWind").Value = "M"
                        End If


                        ' The negated cosine is positive when the wind direction differs from the
                        ' runway by more than 90 degrees, and negative within 90. For example, 20
                        ' at 270 degrees on runway 09 gives cos 180 = -1, a value of +20 and band
                        ' VH. At 120 degrees the value is -17.3, and the band stays L.
                        curHeadWindspeed = -rsWeather.Fields("Wind Speed_kph").Value * Math.Cos((rsWeather.Fields("Wind Direction_deg").Value - curRunway_Lighting_Factor) * 0.01745329)
                        ' The signed value, not a band, also drives the wind part of the distance
                        ' correction and the continuous model term.
                        rsIncProb.Fields("TailHeadWindmag").Value = curHeadWindspeed
                        If curHeadWindspeed > 12 Then
                            intTailHead_More_12 = 1
                            rsIncProb.Fields("TailHeadWind").Value = "VH"
                        ElseIf curHeadWindspeed > 5 Then
                            intTailHead_5_12 = 1
                            rsIncProb.Fields("TailHeadWind").Value = "H"
                        ElseIf curHeadWindspeed > 2 Then
                            intTailHead_2_5 = 1
                            rsIncProb.Fields("TailHeadWind").Value = "M"
                        End If

                        ' Each weather flag sets both an indicator and the matching stored flag.
                        ' Freezing rain or freezing drizzle count as frozen precipitation, and any
                        ' of the three ice types counts as icing.
                        If rsWeather.Fields("Gusts").Value = True Then
                            intGusts = 1
                            rsIncProb.Fields("Gusts").Value = True
                        End If
                        If rsWeather.Fields("Thunderstorms").Value = True Then
                            intThunderstorm = 1
                            rsIncProb.Fields("ElectStorm").Value = True
                        End If
                        If rsWeather.Fields("Freezing Rain").Value = True Or rsWeather.Fields("Freezing Drizzle").Value = True Then
                            intFrozen_Precipitation = 1
                            rsIncProb.Fields("FrozenPrecip").Value = True
                        End If
                        If rsWeather.Fields("Ice Crystals").Value = True Or rsWeather.Fields("Ice Pellets").Value = True Or rsWeather.Fields("Ice Pellet Showers").Value = True Then
                            intIcing = 1
                            rsIncProb.Fields("Icing").Value = True
                        End If

                        If rsWeather.Fields("Dry Temp_C").Value.ToString() = "" Then GoTo Error1
                        ' The stored value is in degrees Celsius. The bands, slush test,
                        ' corrections and model use it, and the Temperature field stores it.
                        curTemperature = rsWeather.Fields("Dry Temp_C").Value
                        rsIncProb.Fields("Temperature").Value = rsWeather.Fields("Dry Temp_C").Value
                        ' The bands are under 5, 5 to under 15, and above 25. A temperature from
                        ' 15 to 25 inclusive sets no band; 20 leaves all three at 0.
                        If curTemperature < 5 Then
                            intTemperature_less_5 = 1
                        ElseIf curTemperature < 15 Then
                            intTemperature_5_15 = 1
                        ElseIf curTemperature > 25 Then
                            intTemperature_more_25 = 1
                        End If


                        ' Any of the three snow types sets the snow indicator, which gives a
                        ' surface factor of 1.6 unless slush raises it.
                        If rsWeather.Fields("Snow").Value = True Or rsWeather.Fields("Snow Showers").Value = True Or rsWeather.Fields("Snow Pellets").Value = True Then
                            intSnow = 1
                            rsIncProb.Fields("Snow").Value = True
                            ' Slush needs snow and a temperature from 0 to 3 inclusive;
                            ' it raises the surface factor to 2.0.
                            If curTemperature <= 3 And curTemperature >= 0 Then
                                intSlush = 1
                                rsIncProb.Fields("Slush").Value = True
                            End If
                        End If
                        If rsWeather.Fields("Fog").Value = True Then
                            intFog = 1
                            rsIncProb.Fields("Fog").Value = True
                        End If

                        ' Night is decided by the hour alone: hours 0 to 6 and 18 to 23 count as
                        ' night. Hours 6 and 18 are both night; hour 7 is not.
                        If intHour <= 6 Or intHour >= 18 Then
                            intNight = 1
                            rsIncProb.Fields("Night").Value = True
                        End If

                        ' The rain flags come from a fresh Climate query for the same date and
                        ' hour. If that query returns nothing, the record is still saved, with the
                        ' surface taken as dry and a comment on the tower row.
                        rsWeather.Close()
                        intHour = intHour - 0
                        strSQL = "SELECT * FROM [Climate] WHERE YEAR([DateTime]) = " & intYear _
                            & " AND MONTH([DateTime]) = " & intMonth _
                            & " AND DAY([DateTime]) = " & intDay _
                            & " AND HOUR([DateTime]) = " & intHour

                        rsWeather.Open(strSQL, db)
                        If rsWeather.EOF Then
                            rsTower.Fields("Comment").Value = "No rain info for wet/dry surface."
                        Else
                            'wet/dry surface
                            If rsWeather.Fields("Rain").Value = True Or rsWeather.Fields("Rain Showers").Value = True Then
                                rsIncProb.Fields("Wet").Value = True
                                intWetDry = 1
                            End If
                        End If

                        On Error GoTo 0

                        ' HubNoHub is 1 when the project's Airport_HUB is not True, so its
                        ' coefficient applies to airports that are not hubs.
                        If rsProject.Fields("Airport_HUB").Value = True Then
                            intHubNoHub = 0
                        Else
                            intHubNoHub = 1
                        End If

                        ' Arrivals use the aircraft's landing distance, and every other BOUND
                        ' value uses its take-off distance. A blank distance goes to ErrorNoData.
                        ' RDR stores this uncorrected distance; the corrected value is used only
                        ' for the criticality.
                        If rsTower.Fields("BOUND").Value = "A" Then
                            If rsAircraft.Fields("Landing_Dist").Value.ToString() = "" Then GoTo ErrorNoData
                            curLDASDA = rsAircraft.Fields("Landing_Dist").Value

                            rsIncProb.Fields("RDR").Value = curLDASDA

                        Else
                            If rsAircraft.Fields("Take_Off_Dist").Value.ToString() = "" Then GoTo ErrorNoData
                            curLDASDA = rsAircraft.Fields("Take_Off_Dist").Value

                            rsIncProb.Fields("RDR").Value = curLDASDA
                        End If

                        ' With a positive distance, the criticality is computed from the corrected
                        ' distance and the runway data. Otherwise a fixed value is used, and no
                        ' runway lookup happens.
                        If curLDASDA > 0 Then

                            ' The elevation factor adds 7 percent per 1000 of elevation; an
                            ' elevation of 1000 gives 1.07.
                            curAltitude_Corr = 0.07 * rsProject.Fields("Airport_Elevation").Value / 1000 + 1

                            ' The temperature factor adds 1 percent per degree above 15 minus
                            ' 1.981 per 1000 of elevation. At elevation 1000 and 20 degrees, it is
                            ' 1 + 0.01 * (20 - 13.019) = 1.0698. A distance of 1500 then becomes
                            ' 1500 * 1.07 * 1.0698, about 1717.
                            curTypeSurface_Corr = 0.01 * ((curTemperature) - (15 - (1.981 * rsProject.Fields("Airport_Elevation").Value) / 1000)) + 1
                            curDistAlt_Temp_Corr = curLDASDA * (curAltitude_Corr * curTypeSurface_Corr)

                            ' A positive head/tail value lengthens the distance by 30 per unit for
                            ' turboprops and 22 per unit otherwise. Zero or negative values change
                            ' it by 6 per unit. For example, 1717 with +10 for a non-turboprop
                            ' gives (1717 + 220) / 1717 = 1.128. Because the factor is a ratio,
                            ' multiplying by it simply adds the wind term.
                            If intTP = 1 Then
                                If curHeadWindspeed > 0 Then
                                    curSlope_Corr = (curDistAlt_Temp_Corr + (30 * curHeadWindspeed)) / curDistAlt_Temp_Corr
                                Else
                                    curSlope_Corr = (curDistAlt_Temp_Corr + (6 * curHeadWindspeed)) / curDistAlt_Temp_Corr
                                End If
                            Else
                                If curHeadWindspeed > 0 Then
                                    curSlope_Corr = (curDistAlt_Temp_Corr + (22 * curHeadWindspeed)) / curDistAlt_Temp_Corr
                                Else
                                    curSlope_Corr = (curDistAlt_Temp_Corr + (6 * curHeadWindspeed)) / curDistAlt_Temp_Corr
                                End If
                            End If


                            ' The surface factors are wet 1.4, snow 1.6 and slush 2.0. Only the
                            ' largest applies, so wet snow with slush gives 2.0, not a product.
                            If intWetDry = 1 Then
                                curWetDrySurface_Corr = 1.4
                            Else
                                curWetDrySurface_Corr = 1.0
                            End If

                            If intSnow = 1 Then
                                curSnowSurface_Corr = 1.6
                            Else
                                curSnowSurface_Corr = 1.0
                            End If

                            If intSlush = 1 Then
                                curICYSurface_Corr = 2.0
                            Else
                                curICYSurface_Corr = 1.0
                            End If


                            curPrecipSurface_Corr = Math.Max(Math.Max(curWetDrySurface_Corr, curSnowSurface_Corr), curICYSurface_Corr)

                            ' Continuing the example, 1717 * 1.128 * 1.4 for a wet surface gives
                            ' about 2712.
                            curRDR = curDistAlt_Temp_Corr * curSlope_Corr * curPrecipSurface_Corr

                            ' The runway is looked up by project and RUNWAY_ID, with quotes
                            ' doubled as in the tower query.
                            strSQL = "SELECT * FROM [RWY_Characteristics] WHERE [Project ID] = " & gnumprojectID & " AND [RWY_ID] = " & """" & Replace(rsTower.Fields("RUNWAY_ID").Value & "", """", """""") & """"
                            rsCalc.Open(strSQL, dbZENVIREL, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                            ' A runway the project does not define has no declared distance, so
                            ' the record only gets a comment.
                            If rsCalc.EOF Then
                                rsCalc.Close()
                                rsTower.Fields("Comment").Value = "Missing RWY characteristics."
                                ' The pending probabilities row is discarded. Skip then saves the
                                ' comment and closes the weather and aircraft recordsets.
                                rsIncProb.CancelUpdate()
                                GoTo Skip
                            End If
                            rsCalc.MoveFirst()

                            ' Arrivals divide by LDA and all other movements by ASDA. A required
                            ' distance of 2712 over an LDA of 3000 gives a criticality of 0.904.
                            If rsTower.Fields("BOUND").Value = "A" Then
                                curLDASDA = rsCalc.Fields("LDA").Value
                            Else
                                curLDASDA = rsCalc.Fields("ASDA").Value
                            End If
                            rsCalc.Close()

                            curCriticality = curRDR / curLDASDA

                        Else
                            ' Without a positive aircraft distance, arrivals take 0.54 and all
                            ' other movements 0.65 as a fixed criticality.
                            If rsTower.Fields("BOUND").Value = "A" Then
                                curCriticality = 0.54
                            Else
                                curCriticality = 0.65
                            End If
                        End If

                        ' The criticality is stored before the models run, so it is kept even for
                        ' BOUND values that get no model.
                        rsIncProb.Fields("CriticalityFactor").Value = curCriticality

                        ' Arrivals get three models and D departures get two. Any other BOUND
                        ' value saves the row with only its categories and criticality.
                        If rsTower.Fields("BOUND").Value = "A" Then
                            '******* LDOR/LDUS/LDVO Calculations

                            'LDOR Calculations
                            strSQL = "SELECT * FROM [Frequency_Model_Parameters] WHERE [Incident] = " & Chr(34) & "LDOR" & Chr(34)
                            ' The first parameter row for the incident supplies the coefficients.
                            ' Each coefficient multiplies an indicator or a magnitude. The
                            ' criticality enters as its base-10 logarithm; 0.904 gives -0.044.
                            rsCalc.Open(strSQL, dbZENVIREL)
                            rsCalc.MoveFirst()

                            ' This linear sum is repeated with the same terms for each of the five
                            ' incidents. A new term must therefore be added to all five sums, and
                            ' as a column of Frequency_Model_Parameters.
                            curY = rsCalc.Fields("Adjusted_Constant").Value _
                                + (rsCalc.Fields("User_Class_F").Value * intUserClass_F) _
                                + (rsCalc.Fields("User_Class_G").Value * intUserClass_G) _
                                + (rsCalc.Fields("User_Class_TC").Value * intUserClass_TC) _
                                + (rsCalc.Fields("Aircraft_Class_AB").Value * intAircraftClass_AB) _
                                + (rsCalc.Fields("Aircraft_Class_D").Value * intAircraftClass_D) _
                                + (rsCalc.Fields("Aircraft_Class_DE").Value * intAircraftClass_DE) _
                                + (rsCalc.Fields("Aircraft_Class_F").Value * intAircraftClass_F) _
                                + (rsCalc.Fields("Aircraft_Class_DEF").Value * intAircraftClass_DEF) _
                                + (rsCalc.Fields("Ceiling_Less_200").Value * intCeil_less_200) _
                                + (rsCalc.Fields("Ceiling_200_1000").Value * intCeil_200_1000) _
                                + (rsCalc.Fields("Ceiling_1000_2500").Value * intCeil_1000_2500) _
                                + (rsCalc.Fields("Visibility").Value * curVisibility_mag) _
                                + (rsCalc.Fields("Visibility_Less_2").Value * intVis_Less_2) _
                                + (rsCalc.Fields("Visibility_2_4").Value * intVis_2_4) _
                                + (rsCalc.Fields("Visibility_4_8").Value * intVis_4_8) _
                                + (rsCalc.Fields("Fog").Value * intFog) _
                                + (rsCalc.Fields("Xwind").Value * curXWind) _
                                + (rsCalc.Fields("Xwind_5_12").Value * intXwind_5_12) _
                                + (rsCalc.Fields("Xwind_2_5").Value * intXwind_2_5) _
                                + (rsCalc.Fields("Xwind_More_12").Value * intXwind_More_12) _
                                + (rsCalc.Fields("Gusts").Value * intGusts) _
                                + (rsCalc.Fields("TailHeadWind").Value * curHeadWindspeed) _
                                + (rsCalc.Fields("TailHeadWind_2_5").Value * intTailHead_2_5) _
                                + (rsCalc.Fields("TailHeadWind_5_12").Value * intTailHead_5_12) _
                                + (rsCalc.Fields("TailHeadWind_More_12").Value * intTailHead_More_12) _
                                + (rsCalc.Fields("Icing").Value * intIcing) _
                                + (rsCalc.Fields("Slush").Value * intSlush) _
                                + (rsCalc.Fields("Snow").Value * intSnow) _
                                + (rsCalc.Fields("Frozen_Precipitation").Value * intFrozen_Precipitation) _
                                + (rsCalc.Fields("Rain").Value * intWetDry) _
                                + (rsCalc.Fields("Temperature").Value * curTemperature) _
                                + (rsCalc.Fields("Temperature_Less_5").Value * intTemperature_less_5) _
                                + (rsCalc.Fields("Temperature_5_15").Value * intTemperature_5_15) _
                                + (rsCalc.Fields("Temperature_More_25").Value * intTemperature_more_25) _
                                + (rsCalc.Fields("Thunderstorm").Value * intThunderstorm) _
                                + (rsCalc.Fields("Turboprop").Value * intTP) _
                                + (rsCalc.Fields("ForeignDomestic").Value * intForeign) _
                                + (rsCalc.Fields("HubNoHub").Value * intHubNoHub) _
                                + (rsCalc.Fields("Criticality_Factor").Value * Math.Log(curCriticality, 10)) _
                                + (rsCalc.Fields("Night").Value * intNight)
                            rsCalc.Close()
                            ' The logistic function maps Y to a probability between 0 and 1. Y = 0
                            ' gives 0.5, and Y = -5 gives 1 / (1 + 148.4) = 0.0067.
                            rsIncProb.Fields("P_LDOR").Value = (1 / (1 + Math.Exp(-(curY))))

                            'LDUS Calculations
                            strSQL = "SELECT * FROM [Frequency_Model_Parameters] WHERE [Incident] = " & Chr(34) & "LDUS" & Chr(34)
                            ' The same terms are used with the LDUS coefficients.
                            rsCalc.Open(strSQL, dbZENVIREL)
                            rsCalc.MoveFirst()

                            curY = rsCalc.Fields("Adjusted_Constant").Value _
                                + (rsCalc.Fields("User_Class_F").Value * intUserClass_F) _
                                + (rsCalc.Fields("User_Class_G").Value * intUserClass_G) _
                                + (rsCalc.Fields("User_Class_TC").Value * intUserClass_TC) _
                                + (rsCalc.Fields("Aircraft_Class_AB").Value * intAircraftClass_AB) _
                                + (rsCalc.Fields("Aircraft_Class_D").Value * intAircraftClass_D) _
                                + (rsCalc.Fields("Aircraft_Class_DE").Value * intAircraftClass_DE) _
                                + (rsCalc.Fields("Aircraft_Class_F").Value * intAircraftClass_F) _
                                + (rsCalc.Fields("Aircraft_Class_DEF").Value * intAircraftClass_DEF) _
                                + (rsCalc.Fields("Ceiling_Less_200").Value * intCeil_less_200) _
                                + (rsCalc.Fields("Ceiling_200_1000").Value * intCeil_200_1000) _
                                + (rsCalc.Fields("Ceiling_1000_2500").Value * intCeil_1000_2500) _
                                + (rsCalc.Fields("Visibility").Value * curVisibility_mag) _
                                + (rsCalc.Fields("Visibility_Less_2").Value * intVis_Less_2) _
                                + (rsCalc.Fields("Visibility_2_4").Value * intVis_2_4) _
                                + (rsCalc.Fields("Visibility_4_8").Value * intVis_4_8) _
                                + (rsCalc.Fields("Fog").Value * intFog) _
                                + (rsCalc.Fields("Xwind").Value * curXWind) _
                                + (rsCalc.Fields("Xwind_5_12").Value * intXwind_5_12) _
                                + (rsCalc.Fields("Xwind_2_5").Value * intXwind_2_5) _
                                + (rsCalc.Fields("Xwind_More_12").Value * intXwind_More_12) _
                                + (rsCalc.Fields("Gusts").Value * intGusts) _
                                + (rsCalc.Fields("TailHeadWind").Value * curHeadWindspeed) _
                                + (rsCalc.Fields("TailHeadWind_2_5").Value * intTailHead_2_5) _
                                + (rsCalc.Fields("TailHeadWind_5_12").Value * intTailHead_5_12) _
                                + (rsCalc.Fields("TailHeadWind_More_12").Value * intTailHead_More_12) _
                                + (rsCalc.Fields("Icing").Value * intIcing) _
                                + (rsCalc.Fields("Slush").Value * intSlush) _
                                + (rsCalc.Fields("Snow").Value * intSnow) _
                                + (rsCalc.Fields("Frozen_Precipitation").Value * intFrozen_Precipitation) _
                                + (rsCalc.Fields("Rain").Value * intWetDry) _
                                + (rsCalc.Fields("Temperature").Value * curTemperature) _
                                + (rsCalc.Fields("Temperature_Less_5").Value * intTemperature_less_5) _
                                + (rsCalc.Fields("Temperature_5_15").Value * intTemperature_5_15) _
                                + (rsCalc.Fields("Temperature_More_25").Value * intTemperature_more_25) _
                                + (rsCalc.Fields("Thunderstorm").Value * intThunderstorm) _
                                + (rsCalc.Fields("Turboprop").Value * intTP) _
                                + (rsCalc.Fields("ForeignDomestic").Value * intForeign) _
                                + (rsCalc.Fields("HubNoHub").Value * intHubNoHub) _
                                + (rsCalc.Fields("Criticality_Factor").Value * Math.Log(curCriticality, 10)) _
                                + (rsCalc.Fields("Night").Value * intNight)
                            rsCalc.Close()
                            ' The same logistic transform gives the LDUS probability.
                            rsIncProb.Fields("P_LDUS").Value = (1 / (1 + Math.Exp(-(curY))))

                            'LDVO Calculations
                            strSQL = "SELECT * FROM [Frequency_Model_Parameters] WHERE [Incident] = " & Chr(34) & "LDVO" & Chr(34)
                            ' The same terms are used with the LDVO coefficients.
                            rsCalc.Open(strSQL, dbZENVIREL)
                            rsCalc.MoveFirst()

                            curY = rsCalc.Fields("Adjusted_Constant").Value _
                                + (rsCalc.Fields("User_Class_F").Value * intUserClass_F) _
                                + (rsCalc.Fields("User_Class_G").Value * intUserClass_G) _
                                + (rsCalc.Fields("User_Class_TC").Value * intUserClass_TC) _
                                + (rsCalc.Fields("Aircraft_Class_AB").Value * intAircraftClass_AB) _
                                + (rsCalc.Fields("Aircraft_Class_D").Value * intAircraftClass_D) _
                                + (rsCalc.Fields("Aircraft_Class_DE").Value * intAircraftClass_DE) _
                                + (rsCalc.Fields("Aircraft_Class_F").Value * intAircraftClass_F) _
                                + (rsCalc.Fields("Aircraft_Class_DEF").Value * intAircraftClass_DEF) _
                                + (rsCalc.Fields("Ceiling_Less_200").Value * intCeil_less_200) _
                                + (rsCalc.Fields("Ceiling_200_1000").Value * intCeil_200_1000) _
                                + (rsCalc.Fields("Ceiling_1000_2500").Value * intCeil_1000_2500) _
                                + (rsCalc.Fields("Visibility").Value * curVisibility_mag) _
                                + (rsCalc.Fields("Visibility_Less_2").Value * intVis_Less_2) _
                                + (rsCalc.Fields("Visibility_2_4").Value * intVis_2_4) _
                                + (rsCalc.Fields("Visibility_4_8").Value * intVis_4_8) _
                                + (rsCalc.Fields("Fog").Value * intFog) _
                                + (rsCalc.Fields("Xwind").Value * curXWind) _
                                + (rsCalc.Fields("Xwind_5_12").Value * intXwind_5_12) _
                                + (rsCalc.Fields("Xwind_2_5").Value * intXwind_2_5) _
                                + (rsCalc.Fields("Xwind_More_12").Value * intXwind_More_12) _
                                + (rsCalc.Fields("Gusts").Value * intGusts) _
                                + (rsCalc.Fields("TailHeadWind").Value * curHeadWindspeed) _
                                + (rsCalc.Fields("TailHeadWind_2_5").Value * intTailHead_2_5) _
                                + (rsCalc.Fields("TailHeadWind_5_12").Value * intTailHead_5_12) _
                                + (rsCalc.Fields("TailHeadWind_More_12").Value * intTailHead_More_12) _
                                + (rsCalc.Fields("Icing").Value * intIcing) _
                                + (rsCalc.Fields("Slush").Value * intSlush) _
                                + (rsCalc.Fields("Snow").Value * intSnow) _
                                + (rsCalc.Fields("Frozen_Precipitation").Value * intFrozen_Precipitation) _
                                + (rsCalc.Fields("Rain").Value * intWetDry) _
                                + (rsCalc.Fields("Temperature").Value * curTemperature) _
                                + (rsCalc.Fields("Temperature_Less_5").Value * intTemperature_less_5) _
                                + (rsCalc.Fields("Temperature_5_15").Value * intTemperature_5_15) _
                                + (rsCalc.Fields("Temperature_More_25").Value * intTemperature_more_25) _
                                + (rsCalc.Fields("Thunderstorm").Value * intThunderstorm) _
                                + (rsCalc.Fields("Turboprop").Value * intTP) _
                                + (rsCalc.Fields("ForeignDomestic").Value * intForeign) _
                                + (rsCalc.Fields("HubNoHub").Value * intHubNoHub) _
                                + (rsCalc.Fields("Criticality_Factor").Value * Math.Log(curCriticality, 10)) _
                                + (rsCalc.Fields("Night").Value * intNight)
                            rsCalc.Close()
                            ' This is the last arrival model; departures skip this branch.
                            rsIncProb.Fields("P_LDVO").Value = (1 / (1 + Math.Exp(-(curY))))

                        ElseIf rsTower.Fields("BOUND").Value = "D" Then
                            '******* TOOR/TOVO Calculations

                            'TOOR Calculations
                            strSQL = "SELECT * FROM [Frequency_Model_Parameters] WHERE [Incident] = " & Chr(34) & "TOOR" & Chr(34)
                            ' The same terms are used with the TOOR coefficients, and this
                            ' criticality was divided by ASDA.
                            rsCalc.Open(strSQL, dbZENVIREL)
                            rsCalc.MoveFirst()

                            curY = rsCalc.Fields("Adjusted_Constant").Value _
                                + (rsCalc.Fields("User_Class_F").Value * intUserClass_F) _
                                + (rsCalc.Fields("User_Class_G").Value * intUserClass_G) _
                                + (rsCalc.Fields("User_Class_TC").Value * intUserClass_TC) _
                                + (rsCalc.Fields("Aircraft_Class_AB").Value * intAircraftClass_AB) _
                                + (rsCalc.Fields("Aircraft_Class_D").Value * intAircraftClass_D) _
                                + (rsCalc.Fields("Aircraft_Class_DE").Value * intAircraftClass_DE) _
                                + (rsCalc.Fields("Aircraft_Class_F").Value * intAircraftClass_F) _
                                + (rsCalc.Fields("Aircraft_Class_DEF").Value * intAircraftClass_DEF) _
                                + (rsCalc.Fields("Ceiling_Less_200").Value * intCeil_less_200) _
                                + (rsCalc.Fields("Ceiling_200_1000").Value * intCeil_200_1000) _
                                + (rsCalc.Fields("Ceiling_1000_2500").Value * intCeil_1000_2500) _
                                + (rsCalc.Fields("Visibility").Value * curVisibility_mag) _
                                + (rsCalc.Fields("Visibility_Less_2").Value * intVis_Less_2) _
                                + (rsCalc.Fields("Visibility_2_4").Value * intVis_2_4) _
                                + (rsCalc.Fields("Visibility_4_8").Value * intVis_4_8) _
                                + (rsCalc.Fields("Fog").Value * intFog) _
                                + (rsCalc.Fields("Xwind").Value * curXWind) _
                                + (rsCalc.Fields("Xwind_5_12").Value * intXwind_5_12) _
                                + (rsCalc.Fields("Xwind_2_5").Value * intXwind_2_5) _
                                + (rsCalc.Fields("Xwind_More_12").Value * intXwind_More_12) _
                                + (rsCalc.Fields("Gusts").Value * intGusts) _
                                + (rsCalc.Fields("TailHeadWind").Value * curHeadWindspeed) _
                                + (rsCalc.Fields("TailHeadWind_2_5").Value * intTailHead_2_5) _
                                + (rsCalc.Fields("TailHeadWind_5_12").Value * intTailHead_5_12) _
                                + (rsCalc.Fields("TailHeadWind_More_12").Value * intTailHead_More_12) _
                                + (rsCalc.Fields("Icing").Value * intIcing) _
                                + (rsCalc.Fields("Slush").Value * intSlush) _
                                + (rsCalc.Fields("Snow").Value * intSnow) _
                                + (rsCalc.Fields("Frozen_Precipitation").Value * intFrozen_Precipitation) _
                                + (rsCalc.Fields("Rain").Value * intWetDry) _
                                + (rsCalc.Fields("Temperature").Value * curTemperature) _
                                + (rsCalc.Fields("Temperature_Less_5").Value * intTemperature_less_5) _
                                + (rsCalc.Fields("Temperature_5_15").Value * intTemperature_5_15) _
                                + (rsCalc.Fields("Temperature_More_25").Value * intTemperature_more_25) _
                                + (rsCalc.Fields("Thunderstorm").Value * intThunderstorm) _
                                + (rsCalc.Fields("Turboprop").Value * intTP) _
                                + (rsCalc.Fields("ForeignDomestic").Value * intForeign) _
                                + (rsCalc.Fields("HubNoHub").Value * intHubNoHub) _
                                + (rsCalc.Fields("Criticality_Factor").Value * Math.Log(curCriticality, 10)) _
                                + (rsCalc.Fields("Night").Value * intNight)
                            rsCalc.Close()
                            rsIncProb.Fields("P_TOOR").Value = (1 / (1 + Math.Exp(-(curY))))

                            'TOVO Calculations
                            strSQL = "SELECT * FROM [Frequency_Model_Parameters] WHERE [Incident] = " & Chr(34) & "TOVO" & Chr(34)
                            ' The same terms are used with the TOVO coefficients.
                            rsCalc.Open(strSQL, dbZENVIREL)
                            rsCalc.MoveFirst()

                            curY = rsCalc.Fields("Adjusted_Constant").Value _
                                + (rsCalc.Fields("User_Class_F").Value * intUserClass_F) _
                                + (rsCalc.Fields("User_Class_G").Value * intUserClass_G) _
                                + (rsCalc.Fields("User_Class_TC").Value * intUserClass_TC) _
                                + (rsCalc.Fields("Aircraft_Class_AB").Value * intAircraftClass_AB) _
                                + (rsCalc.Fields("Aircraft_Class_D").Value * intAircraftClass_D) _
                                + (rsCalc.Fields("Aircraft_Class_DE").Value * intAircraftClass_DE) _
                                + (rsCalc.Fields("Aircraft_Class_F").Value * intAircraftClass_F) _
                                + (rsCalc.Fields("Aircraft_Class_DEF").Value * intAircraftClass_DEF) _
                                + (rsCalc.Fields("Ceiling_Less_200").Value * intCeil_less_200) _
                                + (rsCalc.Fields("Ceiling_200_1000").Value * intCeil_200_1000) _
                                + (rsCalc.Fields("Ceiling_1000_2500").Value * intCeil_1000_2500) _
                                + (rsCalc.Fields("Visibility").Value * curVisibility_mag) _
                                + (rsCalc.Fields("Visibility_Less_2").Value * intVis_Less_2) _
                                + (rsCalc.Fields("Visibility_2_4").Value * intVis_2_4) _
                                + (rsCalc.Fields("Visibility_4_8").Value * intVis_4_8) _
                                + (rsCalc.Fields("Fog").Value * intFog) _
                                + (rsCalc.Fields("Xwind").Value * curXWind) _
                                + (rsCalc.Fields("Xwind_5_12").Value * intXwind_5_12) _
                                + (rsCalc.Fields("Xwind_2_5").Value * intXwind_2_5) _
                                + (rsCalc.Fields("Xwind_More_12").Value * intXwind_More_12) _
                                + (rsCalc.Fields("Gusts").Value * intGusts) _
                                + (rsCalc.Fields("TailHeadWind").Value * curHeadWindspeed) _
                                + (rsCalc.Fields("TailHeadWind_2_5").Value * intTailHead_2_5) _
                                + (rsCalc.Fields("TailHeadWind_5_12").Value * intTailHead_5_12) _
                                + (rsCalc.Fields("TailHeadWind_More_12").Value * intTailHead_More_12) _
                                + (rsCalc.Fields("Icing").Value * intIcing) _
                                + (rsCalc.Fields("Slush").Value * intSlush) _
                                + (rsCalc.Fields("Snow").Value * intSnow) _
                                + (rsCalc.Fields("Frozen_Precipitation").Value * intFrozen_Precipitation) _
                                + (rsCalc.Fields("Rain").Value * intWetDry) _
                                + (rsCalc.Fields("Temperature").Value * curTemperature) _
                                + (rsCalc.Fields("Temperature_Less_5").Value * intTemperature_less_5) _
                                + (rsCalc.Fields("Temperature_5_15").Value * intTemperature_5_15) _
                                + (rsCalc.Fields("Temperature_More_25").Value * intTemperature_more_25) _
                                + (rsCalc.Fields("Thunderstorm").Value * intThunderstorm) _
                                + (rsCalc.Fields("Turboprop").Value * intTP) _
                                + (rsCalc.Fields("ForeignDomestic").Value * intForeign) _
                                + (rsCalc.Fields("HubNoHub").Value * intHubNoHub) _
                                + (rsCalc.Fields("Criticality_Factor").Value * Math.Log(curCriticality, 10)) _
                                + (rsCalc.Fields("Night").Value * intNight)
                            rsCalc.Close()
                            rsIncProb.Fields("P_TOVO").Value = (1 / (1 + Math.Exp(-(curY))))
                        End If

                        ' This saves the probabilities row. The tower row's cleared flags and
                        ' comment are saved at Skip.
                        rsIncProb.Update()

                        If rsTower.Fields("NOD_ID").Value = 17 Then
                            strSQL = "stop"
                        End If

                    End If

                    ' The handlers are jumped over. Records with a missing lookup also arrive
                    ' here, so Skip saves their flags and closes their lookup recordsets.
                    GoTo Skip

ErrorNoData:        'must be here to not fill out lookup characteristics
                    ' Ends a trapped error, so that the next operation's error is trapped too.
                    On Error GoTo -1
                    ' Reached from an aircraft-field error or a blank landing or take-off
                    ' distance. The aircraft flag makes a rerun pick the record up again, and the
                    ' record is counted once.
                    rsTower.Fields("CTRL_Aircraft").Value = True
                    rsTower.Fields("Comment").Value = "Missing partial aircraft data."
                    gnumbMissingNOD = gnumbMissingNOD + 1

                    ' Discards the pending row so that no partial probabilities are written.
                    rsIncProb.CancelUpdate()
                    GoTo Skip

Error1:

                    ' Reached from a blank visibility, wind speed or temperature. Like
                    ' ErrorNoData, it flags the record for a rerun, counts it once and falls
                    ' through to Skip.
                    rsTower.Fields("CTRL_Climate").Value = True
                    rsTower.Fields("Comment").Value = "Missing partial climate data."
                    gnumbMissingNOD = gnumbMissingNOD + 1

                    rsIncProb.CancelUpdate()

Skip:

                    ' Saves the tower row, then closes the two lookup recordsets opened for this
                    ' record so they can be opened again for the next one.
                    rsTower.Update()
                    rsWeather.Close()
                    rsAircraft.Close()

Skip2:
                    ' Every record passes here, including skipped ones, so the progress value ends
                    ' equal to the record count.
                    rsTower.MoveNext()
                    intCNT = intCNT + 1
                    frmProgress2.ProgressBar1.Value = intCNT
                Loop
                ' The progress form is reset and hidden once the loop ends.
                frmProgress2.ProgressBar1.Value = 0
                frmProgress2.Visible = False
                ' NOD_Probabilities is closed once, after all rows have been added.
                rsIncProb.Close()

                ' The same runway selection as the tower query decides which runways are marked as
                ' processed, whether or not each of their records succeeded.
                If gbolAllRWYIncProb = True Then
                    strSQL = "SELECT * FROM [RWY_Characteristics] WHERE [Project ID] = " & gnumprojectID
                Else
                    strSQL = "SELECT * FROM [RWY_Characteristics] WHERE [Project ID] = " & gnumprojectID & " AND [RWY_ID] = """ & Replace(gstrRWYCalcIncProb, """", """""") & """"
                End If

                rsCalc.Open(strSQL, dbZENVIREL, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                rsCalc.MoveFirst()
                Do Until rsCalc.EOF
                    rsCalc.Fields("CTRL_IncProb").Value = True
                    rsCalc.Update()
                    rsCalc.MoveNext()
                Loop
                rsCalc.Close()
            End If
        End If

        ' Both connections are closed on every path that reaches here, including the two early
        ' warnings.
        db.Close()
        dbZENVIREL.Close()

    End Sub


End Module
