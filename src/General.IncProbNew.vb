' Scores recorded runway operations with a logistic incident model and writes one probability row
' per scored operation. The main loop reads each NOD_Final record, finds that hour's Climate row
' and the matching Aircraft row, and turns them into category flags and magnitudes. It then
' corrects the aircraft's required distance for elevation, temperature, wind and surface, and
' divides by the runway's declared distance to get a criticality factor. For each incident it sums
' that incident's coefficients from Frequency_Model_Parameters against these inputs and applies
' 1/(1+e^-x). Records lacking data are flagged, commented and counted in globals, and the
' processed runways are marked afterwards.
Partial Module General

    ''' <summary>
    ''' Has no parameters; it is driven by module globals (gdbmainname, gdbproject, gnumprojectID,
    ''' gbolAllRWYIncProb, gstrRWYCalcIncProb, gbolRerun), which must be set before the call. It
    ''' reports through gbolMissingData, gnumbMissingNOD, the Comment and CTRL_ fields of NOD_Final,
    ''' and the rows it adds to NOD_Probabilities.
    ''' </summary>
    Public Sub IncProbNew()
        ' Date Created: 06/20/2014
        ' Date Modified: 09/16/2014

        Dim strUserID As String
        ' Holds the linear predictor of whichever incident is being scored; the same variable is
        ' reused for all five incidents, each overwriting the last.
        Dim dblLDOR As Double

        ' Connection to the main database, which serves Project_Characteristics, Aircraft,
        ' RWY_Characteristics and Frequency_Model_Parameters.
        Dim TOMAC As ADODB.Connection
        TOMAC = New ADODB.Connection
        TOMAC.Provider = "Microsoft.Jet.OLEDB.4.0"
        TOMAC.Open(gdbmainname)
        ' Connection to the project database, which serves NOD_Final, NOD_Probabilities and
        ' Climate.
        Dim TOMACtemp As ADODB.Connection
        TOMACtemp = New ADODB.Connection
        TOMACtemp.Provider = "Microsoft.Jet.OLEDB.4.0"
        TOMACtemp.Open(gdbproject)

        Dim rstNODF As ADODB.Recordset         'incident occurrence data
        rstNODF = New ADODB.Recordset
        Dim rstNODP As ADODB.Recordset         'incident probability data
        rstNODP = New ADODB.Recordset
        ' Read once for the project and reused for every record: commuter operations, hub status
        ' and elevation.
        Dim rstAirfield As ADODB.Recordset
        rstAirfield = New ADODB.Recordset
        ' rstClimate, rstRWY, rstAC and rstConstant are opened and closed again inside the loop,
        ' so each must be closed before its next Open.
        Dim rstClimate As ADODB.Recordset
        rstClimate = New ADODB.Recordset
        Dim rstRWY As ADODB.Recordset
        rstRWY = New ADODB.Recordset
        Dim rstAC As ADODB.Recordset
        rstAC = New ADODB.Recordset
        Dim rstConstant As ADODB.Recordset
        rstConstant = New ADODB.Recordset

        Dim strMsg As String
        ' The dblCon values carry one record's inputs into the distance correction and the model
        ' sums.
        Dim dblConTHXWind As Double
        Dim dblConVis As Double
        Dim dblConRDR As Double
        Dim dblConTemp As Double
        Dim dblConCritF As Double
        ' bolValidData turns False when no climate row exists; bolMissingData turns False when no
        ' aircraft row exists, so True means the aircraft was found.
        Dim bolMissingData As Boolean
        Dim bolValidData As Boolean
        Dim bolNOD As Boolean

        ' Resetting both globals means the caller reads counts from this run only.
        gbolMissingData = False
        gnumbMissingNOD = 0

        ' On a rerun only records flagged earlier as lacking climate or aircraft data are
        ' processed again.
        If gbolRerun = True Then
            bolNOD = True
        Else
            bolNOD = False
        End If

        ' Either every runway's records are scored or only those of the runway in
        ' gstrRWYCalcIncProb.
        If (gbolAllRWYIncProb) Then
            strMsg = "SELECT * FROM [NOD_Final]"
        Else
            ' Doubling each quote keeps the runway ID inside the quoted SQL literal.
            strMsg = "SELECT * FROM [NOD_Final] WHERE [RUNWAY_ID] = """ & Replace(gstrRWYCalcIncProb, """", """""") & """"
        End If
        ' Fields of this recordset are written in place and saved with Update, which the
        ' optimistic lock allows.
        rstNODF.Open(strMsg, TOMACtemp, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockOptimistic)

        ' With no records there is nothing to score; the jump closes only the two connections.
        If rstNODF.EOF() = True Then
            MessageBox.Show("NOD table has no tower records.", "Data required", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            GoTo CloseTable
        End If
        ' The project ID is joined into the SQL as a bare number.
        strMsg = "SELECT * FROM [Project_Characteristics] WHERE [Project ID] = " & gnumprojectID
        rstAirfield.Open(strMsg, TOMAC, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If rstAirfield.EOF() = True Then
            MessageBox.Show("Project_Characteristics table has no records.", "Data required", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            GoTo CloseTable
        End If
        ' Only the first project row is used.
        rstAirfield.MoveFirst()

        ' Opened by table name so AddNew can append one row per scored record.
        rstNODP.Open("[NOD_Probabilities]", TOMACtemp, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockOptimistic)
        ' The progress form's bar runs from zero to the number of NOD records.
        Dim frmprogress As ProgressBar
        frmprogress = New ProgressBar

        rstNODF.MoveFirst()
        Dim intTotalRec As Integer
        intTotalRec = 0
        ' Counts the records by walking them once, then rewinds for the real pass.
        Do While rstNODF.EOF = False
            intTotalRec = intTotalRec + 1
            rstNODF.MoveNext()
        Loop
        frmprogress.ProgressBar1.Maximum = intTotalRec
        ' The bar is set directly from the running count below, so this step size has no effect.
        frmprogress.ProgressBar1.Step = 100

        intTotalRec = 0
        frmprogress.Visible = True
        frmprogress.ProgressBar1.Value = 1
        frmprogress.ProgressBar1.Value = 0

        ' Rewinds to the first record for the scoring pass.
        rstNODF.MoveFirst()
        Do While rstNODF.EOF = False
            Dim mydate As Date
            Dim myYear, myMonth As Integer
            Dim myDay, myHour As Integer

            strUserID = rstNODF.Fields("USER_ID").Value

            ' A rerun skips records whose climate and aircraft flags are both False, that is,
            ' records that were complete last time.
            If bolNOD = True And rstNODF.Fields("CTRL_Climate").Value = False And rstNODF.Fields("CTRL_Aircraft").Value = False Then
                GoTo skipit
            End If

            ' Clears the previous run's comment so only this run's message remains.
            rstNODF.Fields("Comment").Value = ""
            'updating control parameters; changing data to 1 when parameter is not available
            'run way ID
            If IsNumeric(Left(rstNODF.Fields("RUNWAY_ID").Value, 2)) = False Then
                ' The first two characters must be numeric because they become the runway heading
                ' below; "09L" passes, "H1" does not.
                rstNODF.Fields("Comment").Value = "Missing RUNWAY_ID."
                rstNODF.Update()
                GoTo skipit
            End If

            ' Both flags start True and only the lookups below can clear them.
            bolValidData = True
            bolMissingData = True
            'check the existence of climate data for corresponding month, day and hour
            mydate = rstNODF.Fields("ACTUAL_DATE").Value
            ' Year, month, day and hour form the key for the climate lookup, so minutes and
            ' seconds are ignored.
            myYear = Year(rstNODF.Fields("ACTUAL_DATE").Value)
            myMonth = Month(rstNODF.Fields("ACTUAL_DATE").Value)
            myDay = mydate.Day

            myHour = Hour(rstNODF.Fields("ACTUAL_DATE").Value)

            ' Any climate row in the same clock hour matches; if several do, the first one read is
            ' used.
            strMsg = "SELECT * FROM [Climate] WHERE YEAR([DateTime]) = " & myYear _
                & " AND MONTH([DateTime]) = " & myMonth _
                & " AND DAY([DateTime]) = " & myDay _
                & " AND HOUR([DateTime]) = " & myHour
            rstClimate.Open(strMsg, TOMACtemp, ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified)
            ' Missing weather marks the record but the aircraft lookup still runs, so one pass
            ' records both problems.
            If rstClimate.EOF() = True Then
                rstNODF.Fields("CTRL_Climate").Value = True
                bolValidData = False
                gbolMissingData = True
            End If
            ' The aircraft type is first looked up as an ICAO code; joining "" turns a null type
            ' into an empty string before Replace.
            strMsg = "SELECT * FROM [Aircraft] WHERE [ICAO_Code] = """ & Replace(rstNODF.Fields("AIRCRAFT_TYPE").Value & "", """", """""") & """"
            rstAC.Open(strMsg, TOMAC, ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified)
            If rstAC.EOF() = True Then
                rstAC.Close()
                ' If no ICAO match exists, the same text is tried as an IATA code.
                strMsg = "SELECT * FROM [Aircraft] WHERE [IATA_Code] = """ & Replace(rstNODF.Fields("AIRCRAFT_TYPE").Value & "", """", """""") & """"
                rstAC.Open(strMsg, TOMAC, ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified)
                If rstAC.EOF() = True Then
                    rstNODF.Fields("CTRL_Aircraft").Value = True
                    bolMissingData = False
                    gbolMissingData = True
                End If
            End If

            ' The count rises once per record, even when both the climate row and the aircraft row
            ' are missing.
            If bolValidData = False Or bolMissingData = False Then
                gnumbMissingNOD = gnumbMissingNOD + 1
            End If

            ' Only records with both lookups found reach the model; the rest go straight to
            ' updaterecord without a probability row.
            If bolValidData = True And bolMissingData = True Then
                'valid data is available for each NOD record
                rstNODF.Fields("CTRL_Climate").Value = False
                rstNODF.Fields("CTRL_Aircraft").Value = False
                ' AddNew starts a pending row. Every GoTo path out of this block either saves it
                ' with Update or discards it with CancelUpdate.
                rstNODP.AddNew()
                rstNODP.Fields("NOD_ID").Value = rstNODF.Fields("NOD_ID").Value
                Dim int_EquipClass_AB As Integer
                Dim int_EquipClass_D As Integer
                Dim int_EquipClass_DE As Integer
                Dim int_EquipClass_E As Integer
                Dim int_turboprop As Integer
                Dim int_foreign_domestic As Integer
                Dim int_ceiling_less_200 As Integer
                Dim int_ceiling_200_1000 As Integer
                Dim int_visibility_less_2 As Integer
                Dim int_visibility_2_4 As Integer
                Dim int_visib_4_8 As Integer
                Dim int_xwind_less_5 As Integer
                Dim int_xwind_5_12 As Integer
                Dim int_xwind_more_12 As Integer
                Dim int_gusts As Integer
                Dim int_thunderstorm As Integer
                Dim int_frozenp As Integer
                Dim int_fogflag As Integer
                Dim int_XWindFlag As Integer
                Dim int_VisFlag As Integer
                Dim int_TempDivFlag As Integer
                Dim int_IcingFlag As Integer
                Dim int_WetFlag As Integer
                Dim int_SlushFlag As Integer
                Dim int_SnowFlag As Integer
                Dim int_NightFlag As Integer
                Dim int_CarFlag As Integer
                Dim int_GAVFlag As Integer
                Dim int_TCFlag As Integer
                Dim int_TempLFlag As Integer
                Dim int_TempMFlag As Integer
                Dim int_HubFlag As Integer
                Dim int_THXWind_MFlag As Integer
                Dim int_THXWind_HFlag As Integer
                ' A Dim with no initializer inside a loop keeps its value from the previous
                ' iteration, so every flag is zeroed here explicitly.
                int_EquipClass_AB = 0
                int_EquipClass_D = 0
                int_EquipClass_E = 0
                int_XWindFlag = 0
                int_EquipClass_DE = 0
                int_turboprop = 0
                int_foreign_domestic = 0
                int_ceiling_less_200 = 0
                int_ceiling_200_1000 = 0
                int_SlushFlag = 0
                int_visibility_less_2 = 0
                int_visibility_2_4 = 0
                int_visib_4_8 = 0
                int_IcingFlag = 0
                int_WetFlag = 0
                int_xwind_less_5 = 0
                int_xwind_5_12 = 0
                int_xwind_more_12 = 0
                int_THXWind_HFlag = 0
                int_THXWind_MFlag = 0
                int_gusts = 0
                int_thunderstorm = 0
                int_frozenp = 0
                int_SnowFlag = 0
                int_fogflag = 0
                int_HubFlag = 0
                int_VisFlag = 0
                int_NightFlag = 0
                int_TempDivFlag = 0
                int_TempLFlag = 0
                int_TempMFlag = 0
                int_CarFlag = 0
                int_GAVFlag = 0
                int_TCFlag = 0
                ' Baseline categories: class C, commercial user, domestic, high ceiling, very high
                ' visibility, low winds, no weather. The tests below change only the ones that
                ' apply.
                rstNODP.Fields("EquipClass").Value = "C"
                rstNODP.Fields("UserClass").Value = "Com"
                rstNODP.Fields("Turboprop").Value = False
                rstNODP.Fields("Foreign").Value = False
                rstNODP.Fields("CeilingHeight").Value = "H"
                rstNODP.Fields("Visibility").Value = "VH"
                rstNODP.Fields("XWind").Value = "L"
                rstNODP.Fields("TailHeadWind").Value = "L"
                rstNODP.Fields("ElectStorm").Value = False
                rstNODP.Fields("FrozenPrecip").Value = False
                rstNODP.Fields("Icing").Value = False
                rstNODP.Fields("Snow").Value = False
                rstNODP.Fields("Slush").Value = False
                rstNODP.Fields("Fog").Value = False
                rstNODP.Fields("Wet").Value = False
                rstNODP.Fields("Gusts").Value = False
                rstNODP.Fields("Night").Value = False

                ' Any error raised while reading the aircraft fields below, such as an unusable
                ' MTOW or Type_code, jumps to skiprdr.
                On Error GoTo skiprdr
                'fill out EquipmentClass column in NOD_Probabilities table
                If rstAC.Fields("MTOW").Value > 255000 Then
                    int_EquipClass_AB = 1
                    rstNODP.Fields("EquipClass").Value = "AB" 'AB= A300B4/B600 (B742, A300B4H, L1011, DC8-7F, A300B..)EquipClass A-F will be stored in EquipClass
                Else
                    ' Between 41000 and 255000 the class becomes D only under the commuter tests
                    ' below. Otherwise it stays C and all class flags stay 0.
                    If rstAC.Fields("MTOW").Value > 41000 Then
                        ' At an airport with commuter operations the flight's own category
                        ' decides; elsewhere the aircraft's Commuter field decides.
                        If rstAirfield.Fields("Airport_Commuter_OP").Value = True Then
                            If rstNODF.Fields("FLIGHT_Category").Value = "COM" Then
                                int_EquipClass_D = 1
                                ' Class D also sets the shared D/E flag, so its model carries both
                                ' the D and DE coefficients.
                                int_EquipClass_DE = 1
                                rstNODP.Fields("EquipClass").Value = "D" 'D= B757/B767(B763, B752..)
                            End If
                        Else
                            If rstAC.Fields("Commuter").Value = True Then
                                int_EquipClass_D = 1
                                int_EquipClass_DE = 1
                                rstNODP.Fields("EquipClass").Value = "D" 'D= B757/B767(B763, B752..)
                            End If
                        End If
                    Else
                        If rstAC.Fields("MTOW").Value > 12500 Then
                            int_EquipClass_E = 1
                            ' Class E sets only the shared D/E flag among the class terms.
                            int_EquipClass_DE = 1
                            rstNODP.Fields("EquipClass").Value = "E"
                        Else
                            ' The lightest class feeds the Aircraft_Class_F coefficient through
                            ' int_XWindFlag.
                            int_XWindFlag = 1
                            rstNODP.Fields("EquipClass").Value = "F"
                        End If
                    End If
                End If
                ' A Type_code ending in "T" or "P" marks the aircraft as a turboprop, which
                ' changes the tailwind correction and adds the Turboprop term.
                If Right(rstAC.Fields("Type_code").Value, 1) = "T" Or Right(rstAC.Fields("Type_code").Value, 1) = "P" Then
                    rstNODP.Fields("Turboprop").Value = True
                    int_turboprop = 1
                End If
                ' Wingspan is copied unchanged for the stored record.
                rstNODP.Fields("Wingspan").Value = rstAC.Fields("Wingspan").Value
                ' Turns off the aircraft error trap, so later failures are no longer sent to
                ' skiprdr.
                On Error GoTo 0
                ' Any category other than these three, such as "COM", keeps UserClass "Com" with
                ' all three user flags 0.
                Select Case rstNODF.Fields("FLIGHT_Category").Value
                    Case "CAR"
                        int_CarFlag = 1
                        int_GAVFlag = 0
                        int_TCFlag = 0
                        rstNODP.Fields("UserClass").Value = "Car"
                    Case "GA"
                        int_CarFlag = 0
                        int_GAVFlag = 1
                        int_TCFlag = 0
                        rstNODP.Fields("UserClass").Value = "Gav"
                    Case "T/C"
                        int_CarFlag = 0
                        int_GAVFlag = 0
                        int_TCFlag = 1
                        rstNODP.Fields("UserClass").Value = "TC"
                End Select
                ' Any flight type other than "D" counts as foreign.
                If rstNODF.Fields("FLIGHT_Type").Value <> "D" Then
                    int_foreign_domestic = 1
                    rstNODP.Fields("Foreign").Value = True
                End If
                ' "UNL" means unlimited and keeps the high band. Otherwise 150 gives L, 800 gives
                ' M, and 1500 keeps H.
                If rstClimate.Fields("Ceiling_m").Value = "UNL" Then
                    int_ceiling_less_200 = 0
                    int_ceiling_200_1000 = 0
                    rstNODP.Fields("CeilingHeight").Value = "H"
                Else
                    If rstClimate.Fields("Ceiling_m").Value < 200 Then
                        int_ceiling_less_200 = 1
                        rstNODP.Fields("CeilingHeight").Value = "L"
                    Else
                        If rstClimate.Fields("Ceiling_m").Value <= 1000 Then
                            int_ceiling_200_1000 = 1
                            rstNODP.Fields("CeilingHeight").Value = "M"
                        End If
                    End If
                End If
                ' A null field's ToString is empty, so null and blank visibility both send the
                ' record to clearrecordset.
                If rstClimate.Fields("Visibility_km").Value.ToString = "" Then
                    GoTo clearrecordset
                End If
                ' Visibility is capped at 10 km, so 12 km is stored and modelled as 10.
                rstNODP.Fields("Visibilitymag").Value = Math.Min(rstClimate.Fields("Visibility_km").Value, 10)
                dblConVis = Math.Min(rstClimate.Fields("Visibility_km").Value, 10)

                ' Bands: under 2 is L, 2 up to 4 is M, 4 up to 8 is H, and 8 or more stays VH; 3
                ' km gives M.
                If dblConVis < 2 Then
                    int_visibility_less_2 = 1
                    rstNODP.Fields("Visibility").Value = "L"
                Else
                    If dblConVis < 4 Then
                        int_visibility_2_4 = 1
                        rstNODP.Fields("Visibility").Value = "M"
                    Else
                        If dblConVis < 8 Then
                            int_visib_4_8 = 1
                            rstNODP.Fields("Visibility").Value = "H"
                        End If
                    End If
                End If

                Dim dblWindSpeed_kph As Double
                Dim dblCosotheta As Double
                Dim myRunwayHeading As Double

                ' The first two characters times ten give the heading in degrees: "27R" gives 270.
                myRunwayHeading = Left(rstNODF.Fields("RUNWAY_ID").Value, 2) * 10

                ' Blank or null wind speed sends the record to clearrecordset.
                If rstClimate.Fields("Wind Speed_kph").Value.ToString = "" Then
                    GoTo clearrecordset
                End If
                ' Crosswind is speed times the absolute sine of the wind-to-runway angle, written
                ' as cos(90 minus the angle); 0.01745329 converts degrees to radians. For heading
                ' 90 and wind 120 degrees at 20 kph: cos(60) = 0.5, giving 10 kph.
                dblWindSpeed_kph = rstClimate.Fields("Wind Speed_kph").Value * Math.Abs(Math.Cos((90 - (rstClimate.Fields("Wind Direction_deg").Value - myRunwayHeading)) * 0.01745329))
                rstNODP.Fields("XWindmag").Value = dblWindSpeed_kph
                ' Bands: above 12 is VH, above 5 is H, above 2 is M, else L; the 10 kph example
                ' gives H and sets int_xwind_5_12.
                If dblWindSpeed_kph > 12 Then
                    int_xwind_more_12 = 1
                    rstNODP.Fields("XWind").Value = "VH"
                Else
                    If dblWindSpeed_kph > 5 Then
                        int_xwind_5_12 = 1
                        rstNODP.Fields("XWind").Value = "H"
                    Else
                        If dblWindSpeed_kph > 2 Then
                            int_xwind_less_5 = 1
                            rstNODP.Fields("XWind").Value = "M"
                        End If
                    End If
                End If
                ' The along-runway component is positive when the wind is 90 to 270 degrees off
                ' the heading, i.e. from behind. Heading 90 with wind 270 at 10 kph gives +10;
                ' wind 120 at 20 kph gives -17.32.
                dblCosotheta = -rstClimate.Fields("Wind Speed_kph").Value _
                    * Math.Cos((rstClimate.Fields("Wind Direction_deg").Value - myRunwayHeading) * 0.01745329)
                rstNODP.Fields("TailHeadWindmag").Value = dblCosotheta
                ' Only positive values above 2 set a band: +10 gives H, +3 gives M, and -17.32
                ' stays L.
                If dblCosotheta > 5 Then
                    int_THXWind_HFlag = 1
                    rstNODP.Fields("TailHeadWind").Value = "H"
                Else
                    If dblCosotheta > 2 Then
                        int_THXWind_MFlag = 1
                        rstNODP.Fields("TailHeadWind").Value = "M"
                    End If
                End If
                ' Each weather flag sets a 0/1 model term and the matching True field in the
                ' output row.
                If rstClimate.Fields("Gusts").Value = True Then
                    int_gusts = 1
                    rstNODP.Fields("Gusts").Value = True
                End If
                If rstClimate.Fields("Thunderstorms").Value = True Then
                    int_thunderstorm = 1
                    rstNODP.Fields("ElectStorm").Value = True
                End If
                ' Freezing rain or freezing drizzle counts as frozen precipitation.
                If rstClimate.Fields("Freezing Rain").Value = True Or rstClimate.Fields("Freezing Drizzle").Value = True Then
                    int_frozenp = 1
                    rstNODP.Fields("FrozenPrecip").Value = True
                End If
                ' Any of the three ice types counts as icing.
                If rstClimate.Fields("Ice Crystals").Value = True Or rstClimate.Fields("Ice Pellets").Value = True Or rstClimate.Fields("Ice Pellet Showers").Value = True Then
                    int_IcingFlag = 1
                    rstNODP.Fields("Icing").Value = True
                End If

                ' Blank or null temperature sends the record to clearrecordset.
                If rstClimate.Fields("Dry Temp_C").Value.ToString = "" Then
                    GoTo clearrecordset
                End If
                ' The field value is in degrees Celsius. It drives the temperature bands, the slush
                ' test and dblsigma, and is stored as Temperature.
                dblConTemp = rstClimate.Fields("Dry Temp_C").Value
                rstNODP.Fields("Temperature").Value = rstClimate.Fields("Dry Temp_C").Value
                ' Below 5 sets the low-temperature flag, 5 up to 15 sets the middle flag, and 15
                ' or more sets neither.
                If dblConTemp < 5 Then
                    int_TempLFlag = 1
                Else
                    If dblConTemp < 15 Then
                        int_TempMFlag = 1
                    End If
                End If
                ' Any of the three snow types sets the snow flag; 2 degrees with snow also sets
                ' slush, while 4 degrees gives snow only.
                If rstClimate.Fields("Snow").Value = True Or rstClimate.Fields("Snow Showers").Value = True Or rstClimate.Fields("Snow Pellets").Value = True Then
                    int_SnowFlag = 1
                    rstNODP.Fields("Snow").Value = True
                    ' Slush needs snow and a temperature from 0 to 3 inclusive. It also
                    ' brings the largest surface factor, 2.
                    If dblConTemp <= 3 And dblConTemp >= 0 Then
                        int_SlushFlag = 1
                        rstNODP.Fields("Slush").Value = True
                    End If
                End If

                ' Fog adds its own model term on top of the visibility terms.
                If rstClimate.Fields("Fog").Value = True Then
                    int_fogflag = 1
                    rstNODP.Fields("Fog").Value = True
                End If
                ' Hours 0 to 6 and 18 to 23 count as night: 06:30 is night, 07:00 is not.
                If myHour <= 6 Or myHour >= 18 Then
                    int_NightFlag = 1
                    rstNODP.Fields("Night").Value = True
                End If
                ' The climate row is read again with the same year, month, day and hour for the
                ' rain test.
                rstClimate.Close()
                myHour = myHour - 0
                strMsg = "SELECT * FROM [Climate] WHERE YEAR([DateTime]) = " & myYear _
                    & " AND MONTH([DateTime]) = " & myMonth _
                    & " AND DAY([DateTime]) = " & myDay _
                    & " AND HOUR([DateTime]) = " & myHour
                rstClimate.Open(strMsg, TOMACtemp, ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified)
                ' Without a row the surface stays dry and only a comment is left; the record is
                ' still scored.
                If rstClimate.EOF() = True Then
                    rstNODF.Fields("Comment").Value = "No rain info for wet/dry surface."
                Else
                    ' Rain or rain showers make the surface wet, which selects the 1.4 factor
                    ' below.
                    If rstClimate.Fields("Rain").Value = True Or rstClimate.Fields("Rain Showers").Value = True Then
                        rstNODP.Fields("Wet").Value = True
                        int_WetFlag = 1
                    End If
                End If
                On Error GoTo 0
                'assigning hub-number flag
                If rstAirfield.Fields("Airport_HUB").Value = True Then
                    int_HubFlag = 0
                Else
                    int_HubFlag = 1
                End If

                ' Arrivals ("A") use the landing distance; every other BOUND value uses the
                ' take-off distance.
                If rstNODF.Fields("BOUND").Value = "A" Then
                    ' A blank or null distance sends the record to skiprdr as missing aircraft
                    ' data.
                    If rstAC.Fields("Landing_Dist").Value.ToString = "" Then
                        GoTo skiprdr
                    Else
                        dblConRDR = rstAC.Fields("Landing_Dist").Value
                        rstNODP.Fields("RDR").Value = dblConRDR
                    End If
                Else
                    If rstAC.Fields("Take_Off_Dist").Value.ToString = "" Then
                        GoTo skiprdr
                    Else
                        dblConRDR = rstAC.Fields("Take_Off_Dist").Value
                        rstNODP.Fields("RDR").Value = dblConRDR
                    End If
                End If

                ' Only a positive distance is corrected and compared with the runway; zero or less
                ' takes the fixed factors below.
                If dblConRDR > 0 Then

                    Dim dblrho As Double

                    ' Elevation factor: 1 + 0.07 per thousand of elevation, so elevation 2000
                    ' gives 1.14.
                    dblrho = 0.07 * rstAirfield.Fields("Airport_Elevation").Value / 1000 + 1
                    Dim dblsigma As Double

                    ' Temperature factor: 1 + 0.01 per degree above 15 minus 1.981 per thousand of
                    ' elevation. At elevation 2000 and 25 degrees, 0.01*(25-11.038)+1 = 1.1396.
                    dblsigma = 0.01 * (dblConTemp - (15 - 1.981 * rstAirfield.Fields("Airport_Elevation").Value / 1000)) + 1

                    ' With the two factors above, a 1500 distance becomes 1500*1.14*1.1396 =
                    ' 1948.75.
                    dblConRDR = dblConRDR * dblrho * dblsigma

                    ' Tailwind lengthens the distance by 22 per kph, or 30 for turboprops;
                    ' headwind shortens it by 6 per kph. Multiplied back in below, a +10 tailwind
                    ' takes 1948.75 to 2168.75.
                    If int_turboprop = 1 Then 'factor for turboprops
                        If dblCosotheta > 0 Then
                            dblConTHXWind = (dblConRDR + 30 * dblCosotheta) / dblConRDR
                        Else
                            dblConTHXWind = (dblConRDR + 6 * dblCosotheta) / dblConRDR
                        End If
                    Else
                        If dblCosotheta > 0 Then
                            dblConTHXWind = (dblConRDR + 22 * dblCosotheta) / dblConRDR
                        Else
                            dblConTHXWind = (dblConRDR + 6 * dblCosotheta) / dblConRDR
                        End If
                    End If
                    'factor for rain
                    Dim dblFactorRain As Double
                    If int_WetFlag = 1 Then
                        dblFactorRain = 1.4
                    Else
                        dblFactorRain = 1
                    End If

                    'factor for snow
                    Dim dblFactorSnow As Double
                    If int_SnowFlag = 1 Then
                        dblFactorSnow = 1.6
                    Else
                        dblFactorSnow = 1
                    End If

                    'factor for slush
                    Dim dblFactorSlush As Double
                    If int_SlushFlag = 1 Then
                        dblFactorSlush = 2
                    Else
                        dblFactorSlush = 1
                    End If

                    ' Only the largest surface factor applies: wet and snowy gives 1.6, not
                    ' 1.4*1.6. The wet example gives 2168.75*1.4 = 3036.25.
                    dblConRDR = dblConRDR * dblConTHXWind * Math.Max(Math.Max(dblFactorRain, dblFactorSnow), dblFactorSlush)

                    Dim dblRunwayLn As Double

                    ' The runway is looked up by the record's own RUNWAY_ID, with quotes doubled
                    ' as in the other lookups.
                    strMsg = "SELECT * FROM [RWY_Characteristics] WHERE [Project ID] = " & gnumprojectID & " AND [RWY_ID] = """ & Replace(rstNODF.Fields("RUNWAY_ID").Value & "", """", """""") & """"
                    rstRWY.Open(strMsg, TOMAC, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    ' A runway the project does not define has no declared distance, so the record
                    ' only gets a comment.
                    If rstRWY.EOF Then
                        rstRWY.Close()
                        rstNODF.Fields("Comment").Value = "Missing RWY characteristics."
                        ' Discards the pending probability row and saves only the comment on the
                        ' NOD record.
                        rstNODP.CancelUpdate()
                        GoTo updaterecord
                    End If
                    rstRWY.MoveFirst()
                    ' Arrivals compare against LDA and all other records against ASDA.
                    If rstNODF.Fields("BOUND").Value = "A" Then
                        dblRunwayLn = rstRWY.Fields("LDA").Value
                    Else
                        dblRunwayLn = rstRWY.Fields("ASDA").Value
                    End If
                    rstRWY.Close()
                    ' The criticality factor is required distance over available distance: 3036.25
                    ' over an LDA of 3000 gives 1.012.
                    dblConCritF = dblConRDR / dblRunwayLn
                Else
                    ' Without a usable distance, arrivals take a fixed 0.54 and all other records
                    ' 0.65.
                    If rstNODF.Fields("BOUND").Value = "A" Then
                        dblConCritF = 0.54
                    Else
                        dblConCritF = 0.65
                    End If
                End If
                ' The factor is stored whichever way it was found, and it also enters every model
                ' sum below.
                rstNODP.Fields("CriticalityFactor").Value = dblConCritF

                'setting constant adder/subtractor of the logistic function based on ITDCLV2.xlsx, Sheet C420 (seperate for each direction and incident)
                If rstNODF.Fields("BOUND").Value = "A" Then 'Incident LDOR

                    ' Only the first parameter row for each incident is used.
                    strMsg = "SELECT * FROM [Frequency_Model_Parameters] WHERE [Incident] = ""LDOR"""
                    rstConstant.Open(strMsg, TOMAC, ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified)
                    rstConstant.MoveFirst()

                    ' Linear predictor: the constant plus each coefficient times a 0/1 flag or a
                    ' magnitude (visibility, crosswind, along-runway wind, temperature,
                    ' criticality factor). A class C, commercial, domestic record in calm, clear
                    ' weather keeps only the constant and the magnitude terms.
                    dblLDOR = rstConstant.Fields("Adjusted_Constant").Value _
                            + rstConstant.Fields("User_Class_F").Value * int_CarFlag _
                            + rstConstant.Fields("User_Class_G").Value * int_GAVFlag _
                            + rstConstant.Fields("User_Class_TC").Value * int_TCFlag _
                            + rstConstant.Fields("Aircraft_Class_AB").Value * int_EquipClass_AB _
                            + rstConstant.Fields("Aircraft_Class_D").Value * int_EquipClass_D _
                            + rstConstant.Fields("Aircraft_Class_DE").Value * int_EquipClass_DE _
                            + rstConstant.Fields("Aircraft_Class_F").Value * int_XWindFlag _
                            + rstConstant.Fields("Ceiling_Less_200").Value * int_ceiling_less_200 _
                            + rstConstant.Fields("Ceiling_200_1000").Value * int_ceiling_200_1000 _
                            + rstConstant.Fields("Visibility").Value * dblConVis _
                            + rstConstant.Fields("Visibility_Less_2").Value * int_visibility_less_2 _
                            + rstConstant.Fields("Visibility_2_4").Value * int_visibility_2_4 _
                            + rstConstant.Fields("Visibility_4_8").Value * int_visib_4_8 _
                            + rstConstant.Fields("Fog").Value * int_fogflag _
                            + rstConstant.Fields("Xwind").Value * dblWindSpeed_kph _
                            + rstConstant.Fields("Xwind_5_12").Value * int_xwind_5_12 _
                            + rstConstant.Fields("Xwind_2_5").Value * int_xwind_less_5 _
                            + rstConstant.Fields("Xwind_More_12").Value * int_xwind_more_12 _
                            + rstConstant.Fields("Gusts").Value * int_gusts _
                            + rstConstant.Fields("TailHeadWind").Value * dblCosotheta _
                            + rstConstant.Fields("TailHeadWind_2_5").Value * int_THXWind_MFlag _
                            + rstConstant.Fields("TailHeadWind_5_12").Value * int_THXWind_HFlag _
                            + rstConstant.Fields("Icing").Value * int_IcingFlag _
                            + rstConstant.Fields("Slush").Value * int_SlushFlag _
                            + rstConstant.Fields("Snow").Value * int_SnowFlag _
                            + rstConstant.Fields("Frozen_Precipitation").Value * int_frozenp _
                            + rstConstant.Fields("Rain").Value * int_WetFlag _
                            + rstConstant.Fields("Temperature").Value * dblConTemp _
                            + rstConstant.Fields("Temperature_Less_5").Value * int_TempLFlag _
                            + rstConstant.Fields("Temperature_5_15").Value * int_TempMFlag _
                            + rstConstant.Fields("Thunderstorm").Value * int_thunderstorm _
                            + rstConstant.Fields("Turboprop").Value * int_turboprop _
                            + rstConstant.Fields("ForeignDomestic").Value * int_foreign_domestic _
                            + rstConstant.Fields("HubNoHub").Value * int_HubFlag _
                            + rstConstant.Fields("Criticality_Factor").Value * dblConCritF _
                            + rstConstant.Fields("Night").Value * int_NightFlag

                    ' Closed so the same recordset can be reopened for the next incident.
                    rstConstant.Close()

                    ' The logistic turns the sum into a probability between 0 and 1: a sum of 0
                    ' gives 0.5 and a sum of -4 gives about 0.018.
                    rstNODP.Fields("P_LDOR").Value = 1 / (1 + Math.Exp(-(dblLDOR)))

                    ' Same inputs with the LDUS coefficients; arrivals get three probabilities in
                    ' all.
                    strMsg = "SELECT * FROM [Frequency_Model_Parameters] WHERE [Incident] = ""LDUS"""
                    rstConstant.Open(strMsg, TOMAC, ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified)
                    rstConstant.MoveFirst()

                    dblLDOR = rstConstant.Fields("Adjusted_Constant").Value _
                            + rstConstant.Fields("User_Class_F").Value * int_CarFlag _
                            + rstConstant.Fields("User_Class_G").Value * int_GAVFlag _
                            + rstConstant.Fields("User_Class_TC").Value * int_TCFlag _
                            + rstConstant.Fields("Aircraft_Class_AB").Value * int_EquipClass_AB _
                            + rstConstant.Fields("Aircraft_Class_D").Value * int_EquipClass_D _
                            + rstConstant.Fields("Aircraft_Class_DE").Value * int_EquipClass_DE _
                            + rstConstant.Fields("Aircraft_Class_F").Value * int_XWindFlag _
                            + rstConstant.Fields("Ceiling_Less_200").Value * int_ceiling_less_200 _
                            + rstConstant.Fields("Ceiling_200_1000").Value * int_ceiling_200_1000 _
                            + rstConstant.Fields("Visibility").Value * dblConVis _
                            + rstConstant.Fields("Visibility_Less_2").Value * int_visibility_less_2 _
                            + rstConstant.Fields("Visibility_2_4").Value * int_visibility_2_4 _
                            + rstConstant.Fields("Visibility_4_8").Value * int_visib_4_8 _
                            + rstConstant.Fields("Fog").Value * int_fogflag _
                            + rstConstant.Fields("Xwind").Value * dblWindSpeed_kph _
                            + rstConstant.Fields("Xwind_5_12").Value * int_xwind_5_12 _
                            + rstConstant.Fields("Xwind_2_5").Value * int_xwind_less_5 _
                            + rstConstant.Fields("Xwind_More_12").Value * int_xwind_more_12 _
                            + rstConstant.Fields("Gusts").Value * int_gusts _
                            + rstConstant.Fields("TailHeadWind").Value * dblCosotheta _
                            + rstConstant.Fields("TailHeadWind_2_5").Value * int_THXWind_MFlag _
                            + rstConstant.Fields("TailHeadWind_5_12").Value * int_THXWind_HFlag _
                            + rstConstant.Fields("Icing").Value * int_IcingFlag _
                            + rstConstant.Fields("Slush").Value * int_SlushFlag _
                            + rstConstant.Fields("Snow").Value * int_SnowFlag _
                            + rstConstant.Fields("Frozen_Precipitation").Value * int_frozenp _
                            + rstConstant.Fields("Rain").Value * int_WetFlag _
                            + rstConstant.Fields("Temperature").Value * dblConTemp _
                            + rstConstant.Fields("Temperature_Less_5").Value * int_TempLFlag _
                            + rstConstant.Fields("Temperature_5_15").Value * int_TempMFlag _
                            + rstConstant.Fields("Thunderstorm").Value * int_thunderstorm _
                            + rstConstant.Fields("Turboprop").Value * int_turboprop _
                            + rstConstant.Fields("ForeignDomestic").Value * int_foreign_domestic _
                            + rstConstant.Fields("HubNoHub").Value * int_HubFlag _
                            + rstConstant.Fields("Criticality_Factor").Value * dblConCritF _
                            + rstConstant.Fields("Night").Value * int_NightFlag

                    rstConstant.Close()

                    rstNODP.Fields("P_LDUS").Value = 1 / (1 + Math.Exp(-(dblLDOR)))

                    ' Third arrival incident, LDVO, scored the same way.
                    strMsg = "SELECT * FROM [Frequency_Model_Parameters] WHERE [Incident] = ""LDVO"""
                    rstConstant.Open(strMsg, TOMAC, ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified)
                    rstConstant.MoveFirst()

                    dblLDOR = rstConstant.Fields("Adjusted_Constant").Value _
                            + rstConstant.Fields("User_Class_F").Value * int_CarFlag _
                            + rstConstant.Fields("User_Class_G").Value * int_GAVFlag _
                            + rstConstant.Fields("User_Class_TC").Value * int_TCFlag _
                            + rstConstant.Fields("Aircraft_Class_AB").Value * int_EquipClass_AB _
                            + rstConstant.Fields("Aircraft_Class_D").Value * int_EquipClass_D _
                            + rstConstant.Fields("Aircraft_Class_DE").Value * int_EquipClass_DE _
                            + rstConstant.Fields("Aircraft_Class_F").Value * int_XWindFlag _
                            + rstConstant.Fields("Ceiling_Less_200").Value * int_ceiling_less_200 _
                            + rstConstant.Fields("Ceiling_200_1000").Value * int_ceiling_200_1000 _
                            + rstConstant.Fields("Visibility").Value * dblConVis _
                            + rstConstant.Fields("Visibility_Less_2").Value * int_visibility_less_2 _
                            + rstConstant.Fields("Visibility_2_4").Value * int_visibility_2_4 _
                            + rstConstant.Fields("Visibility_4_8").Value * int_visib_4_8 _
                            + rstConstant.Fields("Fog").Value * int_fogflag _
                            + rstConstant.Fields("Xwind").Value * dblWindSpeed_kph _
                            + rstConstant.Fields("Xwind_5_12").Value * int_xwind_5_12 _
                            + rstConstant.Fields("Xwind_2_5").Value * int_xwind_less_5 _
                            + rstConstant.Fields("Xwind_More_12").Value * int_xwind_more_12 _
                            + rstConstant.Fields("Gusts").Value * int_gusts _
                            + rstConstant.Fields("TailHeadWind").Value * dblCosotheta _
                            + rstConstant.Fields("TailHeadWind_2_5").Value * int_THXWind_MFlag _
                            + rstConstant.Fields("TailHeadWind_5_12").Value * int_THXWind_HFlag _
                            + rstConstant.Fields("Icing").Value * int_IcingFlag _
                            + rstConstant.Fields("Slush").Value * int_SlushFlag _
                            + rstConstant.Fields("Snow").Value * int_SnowFlag _
                            + rstConstant.Fields("Frozen_Precipitation").Value * int_frozenp _
                            + rstConstant.Fields("Rain").Value * int_WetFlag _
                            + rstConstant.Fields("Temperature").Value * dblConTemp _
                            + rstConstant.Fields("Temperature_Less_5").Value * int_TempLFlag _
                            + rstConstant.Fields("Temperature_5_15").Value * int_TempMFlag _
                            + rstConstant.Fields("Thunderstorm").Value * int_thunderstorm _
                            + rstConstant.Fields("Turboprop").Value * int_turboprop _
                            + rstConstant.Fields("ForeignDomestic").Value * int_foreign_domestic _
                            + rstConstant.Fields("HubNoHub").Value * int_HubFlag _
                            + rstConstant.Fields("Criticality_Factor").Value * dblConCritF _
                            + rstConstant.Fields("Night").Value * int_NightFlag

                    rstConstant.Close()

                    rstNODP.Fields("P_LDVO").Value = 1 / (1 + Math.Exp(-(dblLDOR)))

                ElseIf rstNODF.Fields("BOUND").Value = "D" Then
                    'setting constant adder/subtractor of the logistic function based on ITDCLV2.xlsx, Sheet C420 (seperate for each direction and incident)
                    'Incident TOOR

                    strMsg = "SELECT * FROM [Frequency_Model_Parameters] WHERE [Incident] = ""TOOR"""
                    ' Departures ("D") get two probabilities; any other BOUND value gets none, but
                    ' its row is still saved with the criticality factor.
                    rstConstant.Open(strMsg, TOMAC, ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified)
                    rstConstant.MoveFirst()

                    dblLDOR = rstConstant.Fields("Adjusted_Constant").Value _
                            + rstConstant.Fields("User_Class_F").Value * int_CarFlag _
                            + rstConstant.Fields("User_Class_G").Value * int_GAVFlag _
                            + rstConstant.Fields("User_Class_TC").Value * int_TCFlag _
                            + rstConstant.Fields("Aircraft_Class_AB").Value * int_EquipClass_AB _
                            + rstConstant.Fields("Aircraft_Class_D").Value * int_EquipClass_D _
                            + rstConstant.Fields("Aircraft_Class_DE").Value * int_EquipClass_DE _
                            + rstConstant.Fields("Aircraft_Class_F").Value * int_XWindFlag _
                            + rstConstant.Fields("Ceiling_Less_200").Value * int_ceiling_less_200 _
                            + rstConstant.Fields("Ceiling_200_1000").Value * int_ceiling_200_1000 _
                            + rstConstant.Fields("Visibility").Value * dblConVis _
                            + rstConstant.Fields("Visibility_Less_2").Value * int_visibility_less_2 _
                            + rstConstant.Fields("Visibility_2_4").Value * int_visibility_2_4 _
                            + rstConstant.Fields("Visibility_4_8").Value * int_visib_4_8 _
                            + rstConstant.Fields("Fog").Value * int_fogflag _
                            + rstConstant.Fields("Xwind").Value * dblWindSpeed_kph _
                            + rstConstant.Fields("Xwind_5_12").Value * int_xwind_5_12 _
                            + rstConstant.Fields("Xwind_2_5").Value * int_xwind_less_5 _
                            + rstConstant.Fields("Xwind_More_12").Value * int_xwind_more_12 _
                            + rstConstant.Fields("Gusts").Value * int_gusts _
                            + rstConstant.Fields("TailHeadWind").Value * dblCosotheta _
                            + rstConstant.Fields("TailHeadWind_2_5").Value * int_THXWind_MFlag _
                            + rstConstant.Fields("TailHeadWind_5_12").Value * int_THXWind_HFlag _
                            + rstConstant.Fields("Icing").Value * int_IcingFlag _
                            + rstConstant.Fields("Slush").Value * int_SlushFlag _
                            + rstConstant.Fields("Snow").Value * int_SnowFlag _
                            + rstConstant.Fields("Frozen_Precipitation").Value * int_frozenp _
                            + rstConstant.Fields("Rain").Value * int_WetFlag _
                            + rstConstant.Fields("Temperature").Value * dblConTemp _
                            + rstConstant.Fields("Temperature_Less_5").Value * int_TempLFlag _
                            + rstConstant.Fields("Temperature_5_15").Value * int_TempMFlag _
                            + rstConstant.Fields("Thunderstorm").Value * int_thunderstorm _
                            + rstConstant.Fields("Turboprop").Value * int_turboprop _
                            + rstConstant.Fields("ForeignDomestic").Value * int_foreign_domestic _
                            + rstConstant.Fields("HubNoHub").Value * int_HubFlag _
                            + rstConstant.Fields("Criticality_Factor").Value * dblConCritF _
                            + rstConstant.Fields("Night").Value * int_NightFlag

                    rstConstant.Close()

                    rstNODP.Fields("P_TOOR").Value = 1 / (1 + Math.Exp(-(dblLDOR)))
                    'Incident TOVO

                    strMsg = "SELECT * FROM [Frequency_Model_Parameters] WHERE [Incident] = ""TOVO"""
                    ' Second departure incident, TOVO, scored the same way.
                    rstConstant.Open(strMsg, TOMAC, ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified)
                    rstConstant.MoveFirst()

                    dblLDOR = rstConstant.Fields("Adjusted_Constant").Value _
                            + rstConstant.Fields("User_Class_F").Value * int_CarFlag _
                            + rstConstant.Fields("User_Class_G").Value * int_GAVFlag _
                            + rstConstant.Fields("User_Class_TC").Value * int_TCFlag _
                            + rstConstant.Fields("Aircraft_Class_AB").Value * int_EquipClass_AB _
                            + rstConstant.Fields("Aircraft_Class_D").Value * int_EquipClass_D _
                            + rstConstant.Fields("Aircraft_Class_DE").Value * int_EquipClass_DE _
                            + rstConstant.Fields("Aircraft_Class_F").Value * int_XWindFlag _
                            + rstConstant.Fields("Ceiling_Less_200").Value * int_ceiling_less_200 _
                            + rstConstant.Fields("Ceiling_200_1000").Value * int_ceiling_200_1000 _
                            + rstConstant.Fields("Visibility").Value * dblConVis _
                            + rstConstant.Fields("Visibility_Less_2").Value * int_visibility_less_2 _
                            + rstConstant.Fields("Visibility_2_4").Value * int_visibility_2_4 _
                            + rstConstant.Fields("Visibility_4_8").Value * int_visib_4_8 _
                            + rstConstant.Fields("Fog").Value * int_fogflag _
                            + rstConstant.Fields("Xwind").Value * dblWindSpeed_kph _
                            + rstConstant.Fields("Xwind_5_12").Value * int_xwind_5_12 _
                            + rstConstant.Fields("Xwind_2_5").Value * int_xwind_less_5 _
                            + rstConstant.Fields("Xwind_More_12").Value * int_xwind_more_12 _
                            + rstConstant.Fields("Gusts").Value * int_gusts _
                            + rstConstant.Fields("TailHeadWind").Value * dblCosotheta _
                            + rstConstant.Fields("TailHeadWind_2_5").Value * int_THXWind_MFlag _
                            + rstConstant.Fields("TailHeadWind_5_12").Value * int_THXWind_HFlag _
                            + rstConstant.Fields("Icing").Value * int_IcingFlag _
                            + rstConstant.Fields("Slush").Value * int_SlushFlag _
                            + rstConstant.Fields("Snow").Value * int_SnowFlag _
                            + rstConstant.Fields("Frozen_Precipitation").Value * int_frozenp _
                            + rstConstant.Fields("Rain").Value * int_WetFlag _
                            + rstConstant.Fields("Temperature").Value * dblConTemp _
                            + rstConstant.Fields("Temperature_Less_5").Value * int_TempLFlag _
                            + rstConstant.Fields("Temperature_5_15").Value * int_TempMFlag _
                            + rstConstant.Fields("Thunderstorm").Value * int_thunderstorm _
                            + rstConstant.Fields("Turboprop").Value * int_turboprop _
                            + rstConstant.Fields("ForeignDomestic").Value * int_foreign_domestic _
                            + rstConstant.Fields("HubNoHub").Value * int_HubFlag _
                            + rstConstant.Fields("Criticality_Factor").Value * dblConCritF _
                            + rstConstant.Fields("Night").Value * int_NightFlag
                    rstConstant.Close()

                    rstNODP.Fields("P_TOVO").Value = 1 / (1 + Math.Exp(-(dblLDOR)))

                End If

                ' Saves the probability row with its categories, magnitudes and probabilities.
                rstNODP.Update()

                If rstNODF.Fields("NOD_ID").Value = 17 Then
                    strMsg = "stop"
                End If

            End If
            ' Skips the error labels; records that were not scored also arrive here to save their
            ' flags.
            GoTo updaterecord

' Reached when visibility, wind speed or temperature is blank. The record is counted as missing,
' but gbolMissingData is not set here.
clearrecordset:
            ' incorrect and missing data:
            ' invalid partial climate data available for NOD record, downgrade control parameter to 1
            rstNODF.Fields("CTRL_Climate").Value = True
            rstNODF.Fields("Comment").Value = "Missing partial climate data."
            gnumbMissingNOD = gnumbMissingNOD + 1
            ' Discards the pending probability row, so incomplete records get no row.
            rstNODP.CancelUpdate()
            GoTo updaterecord

' Reached by a trapped aircraft-field error or a blank landing or take-off distance.
skiprdr:
            ' Ends a trapped error, so that the next record's error is trapped too.
            On Error GoTo -1
            ' Marks the aircraft data as incomplete so a rerun will process this record again.
            rstNODF.Fields("CTRL_Aircraft").Value = True
            rstNODF.Fields("Comment").Value = "Missing partial aircraft data."
            gnumbMissingNOD = gnumbMissingNOD + 1
            ' Discards the pending probability row, as in the climate case.
            rstNODP.CancelUpdate()

' Every processed record ends here. Its flags and comment are saved, and both per-record
' recordsets are closed so the next Open calls find them closed.
updaterecord:
            rstNODF.Update()
            rstClimate.Close()
            rstAC.Close()
' Records skipped on a rerun or for a bad runway ID join here without saving anything.
skipit:
            rstNODF.MoveNext()
            intTotalRec = intTotalRec + 1
            ' The bar counts skipped records as well as processed ones, so it ends at the total
            ' counted earlier.
            frmprogress.ProgressBar1.Value = intTotalRec
        Loop
        ' Resets and hides the progress form once every record has been visited.
        frmprogress.ProgressBar1.Value = 0
        frmprogress.Visible = False

        ' The probability table is closed before the runway rows are updated.
        rstNODP.Close()
        Dim strCriteria As String
        ' The same runway filter as the NOD query decides which runways are marked.
        If (gbolAllRWYIncProb) Then
            strCriteria = "SELECT * FROM [RWY_Characteristics] WHERE [Project ID] = " & gnumprojectID
        Else
            strCriteria = "SELECT * FROM [RWY_Characteristics] WHERE [Project ID] = " & gnumprojectID & " AND [RWY_ID] = """ & Replace(gstrRWYCalcIncProb, """", """""") & """"
        End If
        ' MoveFirst below expects the project to have at least one matching runway row.
        rstRWY.Open(strCriteria, TOMAC, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        rstRWY.MoveFirst()
        Do While rstRWY.EOF = False
            ' Marks each matching runway as having had its incident probabilities computed.
            rstRWY.Fields("CTRL_IncProb").Value = True
            rstRWY.Update()
            rstRWY.MoveNext()
        Loop
        rstRWY.Close()
' Early exits jump here, so on those paths only the two connections are closed.
CloseTable:

        ' The connections are closed last because every recordset above was opened through them.
        TOMACtemp.Close()
        TOMAC.Close()
    End Sub

End Module
