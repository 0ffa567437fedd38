' Computes, for each tower movement record in NOD_Final, an incident probability from a logistic
' model and appends it, with the categories that fed it, to NOD_Probabilities. Arrivals use the
' LDVO coefficients and departures use the TOVO coefficients. IncProbNew2_VO joins each record to
' the Climate row of the same calendar hour in the project database and to the matching Aircraft
' row in the main database. It turns those readings into 0/1 band flags and continuous values,
' then adds a criticality factor: the corrected required distance divided by the runway's declared
' distance. Records whose climate, aircraft or runway data is missing get CTRL flags and a Comment
' instead of a result, and are counted in gnumbMissingNOD. The globals gdbmainname, gdbproject,
' gnumprojectID, gbolAllRWYIncProb and gstrRWYCalcIncProb must be set before the call.
Partial Module General

    Sub IncProbNew2_VO()

        ' Main database: it holds Project_Characteristics, Aircraft, RWY_Characteristics and
        ' Frequency_Model_Parameters. The project database holds NOD_Final, NOD_Probabilities and
        ' Climate.
        Dim datConnection1 As New ADODB.Connection ' CONNECTION object to the main database
        Dim datConnection2 As New ADODB.Connection ' CONNECTION object to the active project database
        Dim strSQL As String ' used in the definition of the recordsets
        Dim rstNOD As New ADODB.Recordset ' NOD_Final table
        Dim rstNEW As New ADODB.Recordset ' NOD_Probabilities table
        Dim rstProj As New ADODB.Recordset ' Project_Characteristics table
        Dim aircraft_type As String
        Dim rwy As Double
        Dim rerun As Boolean
        Dim rstAircraft As New ADODB.Recordset

        Dim intYear, intMonth, intDay As Integer
        Dim bound As String
        Dim hourprecis As Date
        Dim chk_clim As Boolean
        Dim chk_acft As Boolean
        Dim rerun_cnt As Boolean

        'set connection to the data link

        datConnection1.Provider = "Microsoft.Jet.OLEDB.4.0"
        datConnection1.Open(gdbmainname)

        datConnection2.Provider = "Microsoft.Jet.OLEDB.4.0"
        datConnection2.Open(gdbproject)

        Dim rstAircraftProbability As New ADODB.Recordset
        Dim rstRwy As New ADODB.Recordset
        Dim rstCoeff As New ADODB.Recordset

        ' These locals keep their values from one NOD record to the next, so the 0/1 band flags
        ' among them are zeroed at the start of every calculated record.
        Dim Probability_LDVO, Probability_TOVO,
        js, Visibility_miles,
        User_Class_B, User_Class_C, User_Class_D, User_Class_TC, User_Class_MIL, User_Class_GA, User_Class_A,
        Class_B, Class_CDE, Class_DE, Class_A, Class_E,
        Ceiling_Less_200, Ceiling_200_1000, Ceiling_1000_2500, Visibility, Visibility_Less_2, Visibility_2_4, Visibility_4_8,
        Xwind, Xwind_5_12, Xwind_2_5, Xwind_More_12,
        TailHeadWind, TailHeadWind_5_12, TailHeadWind_2_5, TailHeadWind_More_12,
        Snow, Icing, Gusts, Temperature, Visibility_meters, Xwind_meters, TailHeadWind_meters,
        Rain, Rain_fog, Rain_ground, Rain_no_fog, Frozen_rain, Thunder,
        Temperature_Less_5, Temperature_5_15, Temperature_More_25, Fog,
        Path_No_Hub, Path_Hub,
        PC_Turboprop, Path_Turboprop, Path_Foreign, PC_Regional, Rwywidth,
        wdir, wsp, AngleDiff, HubNoHub, Crit_Factor As Double

        Dim product, Snow_ground, Slush_ground, Slush, Night,
        LDA, ASDA As Double

        Dim addr As String
        Dim rstSearch As ADODB.Recordset
        Dim Ser_Aircraft As String
        Dim RDR As Double
        Dim intHour As Integer

        Dim mip As Boolean
        Dim rwy_listError As String

        rstSearch = New ADODB.Recordset
        rstAircraftProbability = New ADODB.Recordset
        rstRwy = New ADODB.Recordset

        ' Both globals are reset on every run, so after the call they describe only this run's
        ' missing climate or aircraft data.
        gbolMissingData = False
        gnumbMissingNOD = 0

        If gbolRerun = True Then
            rerun_cnt = True
        Else
            rerun_cnt = False
        End If

        ' Selection of runways
        If gbolAllRWYIncProb Then
            ' The same runway choice is used again after the loop to mark runways as calculated.
            strSQL = "SELECT * FROM [NOD_Final]"
        Else
            ' One runway
            strSQL = "SELECT * FROM [NOD_Final] WHERE [RUNWAY_ID] = " & Chr(34) & Replace(gstrRWYCalcIncProb, Chr(34), Chr(34) & Chr(34)) & Chr(34)
        End If
        ' Because this cursor is forward-only, the record count is found by walking the records
        ' below rather than read from the recordset.
        rstNOD.Open(strSQL, _
                    datConnection2, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockOptimistic)

        ' No records for the chosen runway or runways: both connections are closed and nothing is
        ' written.
        If rstNOD.EOF = True Then
            MessageBox.Show("NOD table has no tower records.", "Data required", _
                                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
            datConnection2.Close()
            datConnection1.Close()
            Exit Sub
        End If

        ' The project row supplies Airport_Commuter_OP, Airport_HUB and Airport_Elevation for
        ' every record.
        strSQL = "SELECT * FROM [Project_Characteristics] WHERE [Project ID] = " & gnumprojectID
        rstProj.Open(strSQL, _
                     datConnection1, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        If rstProj.EOF = True Then
            MessageBox.Show("Project_Characteristics table has no records.", "Data required", _
                                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
            datConnection2.Close()
            datConnection1.Close()
            Exit Sub
        End If

        rstProj.MoveFirst()

        ' The table is opened by name so that each calculated record can be appended with AddNew.
        rstNEW.Open("[NOD_Probabilities]", datConnection2, _
                     ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockOptimistic)

        Dim ProgressNo As Integer
        Dim frmProgress As New ProgressBar

        ' This first pass only counts records, to size the progress bar, and ProgressNo is then
        ' reused as the bar position.
        rstNOD.MoveFirst()
        ProgressNo = 0
        Do While Not rstNOD.EOF
            ProgressNo = ProgressNo + 1
            rstNOD.MoveNext()
        Loop

        ' Dimension number of records and start progress bar
        frmProgress.Width = 500
        frmProgress.ProgressBar1.Left = 115
        frmProgress.Text = "Calculating Probability of Incident-Frequency..."

        frmProgress.ProgressBar1.Maximum = ProgressNo
        frmProgress.ProgressBar1.Step = 100
        ProgressNo = 0
        frmProgress.Visible = True
        frmProgress.ProgressBar1.Value = 1
        frmProgress.ProgressBar1.Value = 0

        rstNOD.MoveFirst()
        Do While Not rstNOD.EOF
            aircraft_type = rstNOD.Fields("USER_ID").Value

            ' Calculate only missing records which have not been rerun.
            If rerun_cnt And _
               rstNOD.Fields("CTRL_Climate").Value = False And _
               rstNOD.Fields("CTRL_Aircraft").Value = False Then
                GoTo End_IncProb_Loop
            End If

            rstNOD.Fields("Comment").Value = ""

            ' The first two characters of RUNWAY_ID must be numeric because they are later
            ' multiplied by 10 to give the runway direction.
            If Not (IsNumeric(Microsoft.VisualBasic.Left(rstNOD.Fields("RUNWAY_ID").Value, 2))) Then
                rstNOD.Fields("Comment").Value = "Missing RUNWAY_ID."
                rstNOD.Update()
                GoTo End_IncProb_Loop
            End If

            chk_acft = True
            chk_clim = True

            ' The climate lookup matches on the year, month, day and hour of ACTUAL_DATE. For
            ' example, a movement at 14:47 uses the Climate row stamped in hour 14 of the same
            ' day.
            hourprecis = rstNOD.Fields("ACTUAL_DATE").Value

            intYear = Year(rstNOD.Fields("ACTUAL_DATE").Value)
            intMonth = Month(rstNOD.Fields("ACTUAL_DATE").Value)
            intDay = hourprecis.Day
            intHour = Hour(rstNOD.Fields("ACTUAL_DATE").Value)

            strSQL = "SELECT * FROM [Climate] WHERE YEAR([DateTime]) = " & intYear & " AND MONTH([DateTime]) = " & _
                    intMonth & " AND DAY([DateTime]) = " & intDay & " AND HOUR([DateTime]) = " & intHour
            ' This recordset stays open until End_Inc_normal, or until it is reopened for the rain
            ' check, because all weather fields are read from it.
            rstSearch.Open(strSQL, datConnection2, ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified)

            If rstSearch.EOF Then

                rstNOD.Fields("CTRL_Climate").Value = True
                chk_clim = False
                gbolMissingData = True

            End If

            ' The aircraft type is matched first against ICAO_Code, then against IATA_Code.
            ' Embedded double quotes are doubled so that the value stays one Jet string literal.
            strSQL = "SELECT * FROM [Aircraft] WHERE [ICAO_Code] = " & _
                Chr(34) & Replace(rstNOD.Fields("AIRCRAFT_TYPE").Value.ToString, Chr(34), Chr(34) & Chr(34)) & Chr(34)

            rstAircraft.Open(strSQL, datConnection1,
                    ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified)
            If rstAircraft.EOF = True Then
                rstAircraft.Close()

                strSQL = "SELECT * FROM [Aircraft] WHERE [IATA_Code] = " & _
                Chr(34) & Replace(rstNOD.Fields("AIRCRAFT_TYPE").Value.ToString, Chr(34), Chr(34) & Chr(34)) & Chr(34)

                rstAircraft.Open(strSQL, datConnection1,
                        ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified)
                If rstAircraft.EOF = True Then
                    rstNOD.Fields("CTRL_Aircraft").Value = True
                    chk_acft = False
                    gbolMissingData = True
                End If
            End If

            ' Accumulate total number of missing records
            If chk_clim = False Or chk_acft = False Then _
                gnumbMissingNOD = gnumbMissingNOD + 1

            If chk_clim And chk_acft Then
                rstNOD.Fields("CTRL_Climate").Value = False
                rstNOD.Fields("CTRL_Aircraft").Value = False

                ' The new NOD_Probabilities row stays pending until Update. Every early exit from
                ' here (L0, L2 or a missing runway) cancels it with CancelUpdate.
                rstNEW.AddNew()
                rstNEW.Fields("NOD_ID").Value = rstNOD.Fields("NOD_ID").Value

                Class_A = 0
                Class_B = 0
                Class_CDE = 0
                Class_DE = 0
                Class_E = 0
                PC_Turboprop = 0
                Path_Hub = 0
                Path_Foreign = 0
                PC_Regional = 0
                Ceiling_Less_200 = 0
                Ceiling_200_1000 = 0
                Ceiling_1000_2500 = 0
                Visibility_Less_2 = 0
                Visibility_2_4 = 0
                Visibility_4_8 = 0
                Xwind_5_12 = 0
                Xwind_2_5 = 0
                Xwind_More_12 = 0
                TailHeadWind_5_12 = 0
                TailHeadWind_2_5 = 0
                TailHeadWind_More_12 = 0
                Gusts = 0
                Thunder = 0
                Frozen_rain = 0
                Icing = 0
                Snow = 0
                Slush = 0
                Fog = 0
                Temperature_Less_5 = 0
                Temperature_5_15 = 0
                Temperature_More_25 = 0

                Rain_fog = 0
                Rain_no_fog = 0
                User_Class_B = 0
                User_Class_C = 0
                User_Class_D = 0
                Night = 0

                ' These are the baseline categories written when no band test below matches, for
                ' example ceiling "H" when the ceiling is above 2500 or unlimited.
                rstNEW.Fields("EquipClass").Value = "C"
                rstNEW.Fields("UserClass").Value = "Com"

                rstNEW.Fields("Turboprop").Value = False
                rstNEW.Fields("Foreign").Value = False
                rstNEW.Fields("CeilingHeight").Value = "H"
                rstNEW.Fields("Visibility").Value = "VH"
                rstNEW.Fields("XWind").Value = "L"
                rstNEW.Fields("TailHeadWind").Value = "L"
                rstNEW.Fields("ElectStorm").Value = False
                rstNEW.Fields("FrozenPrecip").Value = False
                rstNEW.Fields("Icing").Value = False
                rstNEW.Fields("Snow").Value = False
                rstNEW.Fields("Slush").Value = False
                rstNEW.Fields("Fog").Value = False
                rstNEW.Fields("Wet").Value = False
                rstNEW.Fields("Gusts").Value = False
                rstNEW.Fields("Night").Value = False

                ' Any runtime error while reading the aircraft fields below jumps to L2, which
                ' flags the record as missing partial aircraft data.
                On Error GoTo L2
                ' MTOW bands: above 255000 gives AB; above 41000 gives D only for commuter
                ' traffic, else it stays C with no class flags; above 12500 gives E; the rest give
                ' F. For example, MTOW 60000 on a non-commuter airport with Commuter false stays
                ' C.
                If rstAircraft.Fields("MTOW").Value > 255000 Then
                    Class_A = 1
                    rstNEW.Fields("EquipClass").Value = "AB"
                Else
                    If rstAircraft.Fields("MTOW").Value > 41000 Then

                        ' When the airport reports commuter operations, the flight's own category
                        ' decides. Otherwise the aircraft's Commuter field decides.
                        If rstProj.Fields("Airport_Commuter_OP").Value = True Then
                            If rstNOD.Fields("FLIGHT_Category").Value = "COM" Then
                                PC_Regional = 1
                                Class_B = 1
                                Class_CDE = 1
                                rstNEW.Fields("EquipClass").Value = "D"
                            End If
                        Else
                            If (rstAircraft.Fields("Commuter").Value = True) Then
                                PC_Regional = 1
                                Class_B = 1
                                Class_CDE = 1
                                rstNEW.Fields("EquipClass").Value = "D"
                            End If
                        End If
                    Else
                        If rstAircraft.Fields("MTOW").Value > 12500 Then
                            Class_E = 1
                            Class_B = 1
                            Class_CDE = 1
                            rstNEW.Fields("EquipClass").Value = "E"
                        Else
                            Class_DE = 1
                            Class_CDE = 1
                            rstNEW.Fields("EquipClass").Value = "F"
                        End If
                    End If
                End If

                ' A Type_code ending in "T" or "P" marks a turboprop, which also selects the
                ' larger tailwind factor in the distance correction.
                If Microsoft.VisualBasic.Right(rstAircraft.Fields("Type_code").Value, 1) = "T" Or _
                    Microsoft.VisualBasic.Right(rstAircraft.Fields("Type_code").Value, 1) = "P" Then
                    rstNEW.Fields("Turboprop").Value = True
                    PC_Turboprop = 1
                End If

                rstNEW.Fields("Wingspan").Value = rstAircraft.Fields("Wingspan").Value
                On Error GoTo 0

                ' FLIGHT_Category values other than these three, such as "COM", keep the "Com"
                ' user class with all three user flags at 0.
                Select Case rstNOD.Fields("FLIGHT_Category").Value
                    Case "CAR"
                        User_Class_B = 0
                        User_Class_C = 0
                        User_Class_D = 1
                        rstNEW.Fields("UserClass").Value = "Car"
                    Case "GA"
                        User_Class_B = 1
                        User_Class_C = 0
                        User_Class_D = 0
                        rstNEW.Fields("UserClass").Value = "Gav"
                    Case "T/C"
                        User_Class_B = 0
                        User_Class_C = 1
                        User_Class_D = 0
                        rstNEW.Fields("UserClass").Value = "TC"
                End Select

                ' Any FLIGHT_Type other than "D" counts as foreign.
                If rstNOD.Fields("FLIGHT_Type").Value <> "D" Then
                    Path_Foreign = 1
                    rstNEW.Fields("Foreign").Value = True
                End If

                ' "UNL" is tested first so that the numeric comparisons only see numbers. For
                ' example, 150 gives VL, 800 gives L, 2000 gives M, and 3000 keeps the baseline H
                ' with all ceiling flags 0.
                If rstSearch.Fields("Ceiling_m").Value = "UNL" Then
                    Ceiling_Less_200 = 0
                    Ceiling_200_1000 = 0
                    Ceiling_1000_2500 = 0
                    rstNEW.Fields("CeilingHeight").Value = "H"
                ElseIf rstSearch.Fields("Ceiling_m").Value < 200 Then
                    Ceiling_Less_200 = 1
                    rstNEW.Fields("CeilingHeight").Value = "VL"
                ElseIf rstSearch.Fields("Ceiling_m").Value <= 1000 Then
                    Ceiling_200_1000 = 1
                    rstNEW.Fields("CeilingHeight").Value = "L"
                ElseIf rstSearch.Fields("Ceiling_m").Value <= 2500 Then
                    Ceiling_1000_2500 = 1
                    rstNEW.Fields("CeilingHeight").Value = "M"
                End If

                ' A null or empty visibility sends the record to L0 as missing partial climate
                ' data. Wind speed and dry temperature are checked the same way.
                If rstSearch.Fields("Visibility_km").Value.ToString = "" Then
                    GoTo L0
                End If

                ' The reading is capped at 10. It feeds the model directly and through the bands,
                ' where 8 or more keeps the baseline "VH".
                Visibility_miles = Math.Min(rstSearch.Fields("Visibility_km").Value, 10)
                rstNEW.Fields("Visibilitymag").Value = Visibility_miles

                If Visibility_miles < 2 Then
                    Visibility_Less_2 = 1
                    rstNEW.Fields("Visibility").Value = "L"
                ElseIf Visibility_miles < 4 Then
                    Visibility_2_4 = 1
                    rstNEW.Fields("Visibility").Value = "M"
                ElseIf Visibility_miles < 8 Then
                    Visibility_4_8 = 1
                    rstNEW.Fields("Visibility").Value = "H"
                End If

                ' The runway number times ten gives its direction in degrees. For example, "27L"
                ' gives 270, which is compared with the wind direction below.
                RDR = Left((rstNOD.Fields("RUNWAY_ID").Value), 2) * 10

                If rstSearch.Fields("Wind Speed_kph").Value.ToString = "" Then
                    GoTo L0
                End If

                ' Crosswind is speed times |sin(wind direction - runway direction)|, since cos(90
                ' - x) equals sin(x) and 0.01745329 converts degrees to radians. For example, 20
                ' at 300 degrees on runway 27 gives 20 × 0.5 = 10, which falls in band "H".
                Xwind_meters = rstSearch.Fields("Wind Speed_kph").Value * _
                Math.Abs(Math.Cos((90 - (rstSearch.Fields("Wind Direction_deg").Value - RDR)) * 0.01745329))

                rstNEW.Fields("XWindmag").Value = Xwind_meters

                If Xwind_meters > 12 Then
                    Xwind_More_12 = 1
                    rstNEW.Fields("XWind").Value = "VH"
                ElseIf Xwind_meters > 5 Then
                    Xwind_5_12 = 1
                    rstNEW.Fields("XWind").Value = "H"
                ElseIf Xwind_meters > 2 Then
                    Xwind_2_5 = 1
                    rstNEW.Fields("XWind").Value = "M"
                End If

                ' The along-runway component is positive for tailwind and negative for headwind.
                ' For example, 10 from 090 on runway 27 gives -10 × cos(-180°) = +10, and 10 from
                ' 270 gives -10. Headwinds therefore always keep band "L".
                TailHeadWind_meters = -rstSearch.Fields("Wind Speed_kph").Value * _
                                        Math.Cos((rstSearch.Fields("Wind Direction_deg").Value - RDR) * 0.01745329)

                rstNEW.Fields("TailHeadWindmag").Value = TailHeadWind_meters

                If TailHeadWind_meters > 12 Then
                    TailHeadWind_More_12 = 1
                    rstNEW.Fields("TailHeadWind").Value = "VH"
                ElseIf TailHeadWind_meters > 5 Then
                    TailHeadWind_5_12 = 1
                    rstNEW.Fields("TailHeadWind").Value = "H"
                ElseIf TailHeadWind_meters > 2 Then
                    TailHeadWind_2_5 = 1
                    rstNEW.Fields("TailHeadWind").Value = "M"
                End If

                If rstSearch.Fields("Gusts").Value = True Then
                    Gusts = 1
                    rstNEW.Fields("Gusts").Value = True
                End If

                If rstSearch.Fields("Thunderstorms").Value = True Then
                    Thunder = 1
                    rstNEW.Fields("ElectStorm").Value = True
                End If

                If rstSearch.Fields("Freezing Rain").Value = True Or rstSearch.Fields("Freezing Drizzle").Value = True Then
                    Frozen_rain = 1
                    rstNEW.Fields("FrozenPrecip").Value = True
                End If


                If rstSearch.Fields("Ice Crystals").Value = True Or rstSearch.Fields("Ice Pellets").Value = True Or _
                            rstSearch.Fields("Ice Pellet Showers").Value = True Then
                    Icing = 1
                    rstNEW.Fields("Icing").Value = True
                End If

                If rstSearch.Fields("Dry Temp_C").Value.ToString = "" Then
                    GoTo L0
                End If

                ' Temperature is the Dry Temp_C reading in degrees Celsius. It drives the bands,
                ' slush test, density factor and model, and is stored below.
                Temperature = rstSearch.Fields("Dry Temp_C").Value
                rstNEW.Fields("Temperature").Value = rstSearch.Fields("Dry Temp_C").Value

                ' Temperatures from 15 to 25 inclusive set no temperature band flag.
                If Temperature < 5 Then
                    Temperature_Less_5 = 1
                ElseIf Temperature < 15 Then
                    Temperature_5_15 = 1
                ElseIf Temperature > 25 Then
                    Temperature_More_25 = 1
                End If

                If rstSearch.Fields("Snow").Value = True Or rstSearch.Fields("Snow Showers").Value = True Or _
                            rstSearch.Fields("Snow Pellets").Value = True Then
                    Snow = 1
                    rstNEW.Fields("Snow").Value = True
                    ' Slush requires snow and a temperature from 0 to 3 inclusive.
                    If (Temperature <= 3) And (Temperature >= 0) Then
                        Slush = 1
                        rstNEW.Fields("Slush").Value = True
                    End If
                End If

                If rstSearch.Fields("Fog").Value = True Then
                    Fog = 1
                    rstNEW.Fields("Fog").Value = True
                End If

                ' Hours 0 to 6 and 18 to 23 count as night.
                If intHour <= 6 Or intHour >= 18 Then
                    Night = 1
                    rstNEW.Fields("Night").Value = True
                End If

                rstSearch.Close()

                ' intHour is unchanged, so the reopened query below selects the same hour's
                ' Climate row as the first lookup.
                intHour = intHour - 0

                strSQL = "SELECT * FROM [Climate] WHERE YEAR([DateTime]) = " & intYear & " AND MONTH([DateTime]) = " & _
                    intMonth & " AND DAY([DateTime]) = " & intDay & " AND HOUR([DateTime]) = " & intHour

                rstSearch.Open(strSQL, datConnection2,
                        ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified)

                ' With no row, the record keeps a comment but is still calculated as dry.
                If rstSearch.EOF Then

                    rstNOD.Fields("Comment").Value = "No rain info for wet/dry surface."
                ElseIf rstSearch.Fields("Rain").Value = True Or _
                        rstSearch.Fields("Rain Showers").Value = True Then
                    rstNEW.Fields("Wet").Value = True
                    Rain_no_fog = 1
                End If

                On Error GoTo 0

                ' Path_Hub is 1 for airports that are not hubs.
                If rstProj.Fields("Airport_HUB").Value = True Then
                    Path_Hub = 0
                Else
                    Path_Hub = 1
                End If

                ' From here RDR holds the aircraft's landing or take-off distance, replacing the
                ' runway direction used for the wind components. A null distance is treated as
                ' missing aircraft data.
                If rstNOD.Fields("BOUND").Value = "A" Then

                    If rstAircraft.Fields("Landing_Dist").Value.ToString = "" Then
                        GoTo L2

                    Else
                        RDR = rstAircraft.Fields("Landing_Dist").Value
                        rstNEW.Fields("RDR").Value = RDR
                    End If

                Else
                    If rstAircraft.Fields("Take_Off_Dist").Value.ToString = "" Then
                        GoTo L2
                    Else
                        RDR = rstAircraft.Fields("Take_Off_Dist").Value
                        rstNEW.Fields("RDR").Value = RDR
                    End If
                End If

                ' A zero or negative distance skips the distance correction and uses a fixed
                ' criticality factor instead.
                If RDR > 0 Then
                    ' Elevation adds 7% per 1000 units. The temperature term adds 1% per degree
                    ' above the standard temperature of 15 minus 1.981 per 1000 units of
                    ' elevation. For example, elevation 1000 at 25 degrees gives 1.07 × 1.1198 ≈
                    ' 1.198, so 1500 becomes about 1797.
                    Rwywidth = 0.07 * rstProj.Fields("Airport_Elevation").Value / 1000 + _
                                                    1
                    js = 0.01 * (Temperature - (15 - 1.981 * rstProj.Fields("Airport_Elevation").Value / 1000)) + 1
                    RDR *= Rwywidth * js

                    ' A tailwind lengthens the distance by 30 (turboprop) or 22 per unit, and a
                    ' headwind shortens it by 6 per unit. For example, 2000 with a 5 tailwind on a
                    ' jet gives (2000 + 110) / 2000 = 1.055, and a 10 headwind gives 0.97.
                    If PC_Turboprop = 1 Then
                        If TailHeadWind_meters > 0 Then
                            product = (RDR + (30 * TailHeadWind_meters)) / RDR
                        Else : product = (RDR + (6 * TailHeadWind_meters)) / RDR
                        End If
                    Else

                        If TailHeadWind_meters > 0 Then
                            product = (RDR + (22 * TailHeadWind_meters)) / RDR
                        Else : product = (RDR + (6 * TailHeadWind_meters)) / RDR
                        End If
                    End If

                    If Rain_no_fog = 1 Then
                        Rain_ground = 1.4
                    Else
                        Rain_ground = 1
                    End If

                    If Snow = 1 Then
                        Snow_ground = 1.6
                    Else
                        Snow_ground = 1
                    End If

                    If Slush = 1 Then
                        Slush_ground = 2
                    Else
                        Slush_ground = 1
                    End If

                    ' Only the largest surface factor applies: rain 1.4, snow 1.6, slush 2. For
                    ' example, snow at 2 degrees, which also sets slush, doubles the distance.
                    RDR = RDR * product * System.Math.Max(System.Math.Max(Rain_ground, Snow_ground), Slush_ground)
                    strSQL = "SELECT * FROM [RWY_Characteristics] WHERE [Project ID] = " & gnumprojectID & _
                            " AND [RWY_ID] = " & Chr(34) & Replace(rstNOD.Fields("RUNWAY_ID").Value.ToString, Chr(34), Chr(34) & Chr(34)) & Chr(34)

                    rstRwy.Open(strSQL, datConnection1, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    ' A runway the project does not define has no declared distance, so the record
                    ' only gets a comment.
                    If rstRwy.EOF Then
                        rstRwy.Close()
                        rstNOD.Fields("Comment").Value = "Missing RWY characteristics."
                        rstNEW.CancelUpdate()
                        GoTo End_Inc_normal
                    End If
                    rstRwy.MoveFirst()

                    ' Arrivals compare against LDA. Every other BOUND value compares against ASDA,
                    ' matching the take-off distance chosen above.
                    If rstNOD.Fields("BOUND").Value = "A" Then
                        LDA = rstRwy.Fields("LDA").Value
                    Else
                        LDA = rstRwy.Fields("ASDA").Value
                    End If

                    rstRwy.Close()

                    ' For example, a corrected distance of 1800 against a declared 2400 gives
                    ' 0.75. Its base-10 logarithm, -0.125, is the model term.
                    Crit_Factor = RDR / LDA

                Else
                    If rstNOD.Fields("BOUND").Value = "A" Then
                        Crit_Factor = 0.54
                    Else
                        Crit_Factor = 0.65
                    End If
                End If

                rstNEW.Fields("CriticalityFactor").Value = Crit_Factor

                ' A record whose BOUND is neither "A" nor "D" gets no probability, but its row is
                ' still saved by the Update below.
                If rstNOD.Fields("BOUND").Value = "A" Then
                    strSQL = "SELECT * FROM [Frequency_Model_Parameters] WHERE [Incident] = " & Chr(34) & _
           "LDVO" & Chr(34)
                    rstCoeff.Open(strSQL, datConnection1, ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified)

                    rstCoeff.MoveFirst()

                    ' The linear predictor is Adjusted_Constant plus each coefficient times its
                    ' 0/1 flag, plus raw visibility, crosswind, tail/headwind, temperature and
                    ' log10 of the criticality factor. Coefficients pair with flags as written,
                    ' for example User_Class_F with User_Class_D, which is set for CAR, and
                    ' Aircraft_Class_DE with Class_B, which is set for classes D and E.
                    product = rstCoeff.Fields("Adjusted_Constant").Value + rstCoeff.Fields("User_Class_F").Value * User_Class_D + rstCoeff.Fields("User_Class_G").Value * User_Class_B + _
                    rstCoeff.Fields("User_Class_TC").Value * User_Class_C + (rstCoeff.Fields("Aircraft_Class_AB").Value * Class_A) + _
                    (rstCoeff.Fields("Aircraft_Class_D").Value * PC_Regional) + _
                    (rstCoeff.Fields("Aircraft_Class_DE").Value * Class_B) + _
                    (rstCoeff.Fields("Aircraft_Class_F").Value * Class_DE) + _
                    (rstCoeff.Fields("Aircraft_Class_DEF").Value * Class_CDE) + (rstCoeff.Fields("Ceiling_Less_200").Value * Ceiling_Less_200) + _
                    (rstCoeff.Fields("Ceiling_200_1000").Value * Ceiling_200_1000) + _
                    (rstCoeff.Fields("Ceiling_1000_2500").Value * Ceiling_1000_2500) + _
                    (rstCoeff.Fields("Visibility").Value * Visibility_miles) + _
                    (rstCoeff.Fields("Visibility_Less_2").Value * Visibility_Less_2) + _
                    (rstCoeff.Fields("Visibility_2_4").Value * Visibility_2_4) + _
                    (rstCoeff.Fields("Visibility_4_8").Value * Visibility_4_8) + _
                    (rstCoeff.Fields("Fog").Value * Fog) + (rstCoeff.Fields("Xwind").Value * Xwind_meters) + _
                    (rstCoeff.Fields("Xwind_5_12").Value * Xwind_5_12) + _
                    (rstCoeff.Fields("Xwind_2_5").Value * Xwind_2_5) + _
                    (rstCoeff.Fields("Xwind_More_12").Value * Xwind_More_12) + _
                    (rstCoeff.Fields("Gusts").Value * Gusts) + _
                    (rstCoeff.Fields("TailHeadWind").Value * TailHeadWind_meters) + _
                    (rstCoeff.Fields("TailHeadWind_2_5").Value * TailHeadWind_2_5) + _
                    (rstCoeff.Fields("TailHeadWind_5_12").Value * TailHeadWind_5_12) + _
                    (rstCoeff.Fields("TailHeadWind_More_12").Value * TailHeadWind_More_12) + _
                    (rstCoeff.Fields("Icing").Value * Icing) + _
                    (rstCoeff.Fields("Slush").Value * Slush) + (rstCoeff.Fields("Snow").Value * Snow) + _
                    (rstCoeff.Fields("Frozen_Precipitation").Value * Frozen_rain) + _
                    (rstCoeff.Fields("Rain").Value * Rain_no_fog) + _
                    (rstCoeff.Fields("Temperature").Value * Temperature) + _
                    (rstCoeff.Fields("Temperature_Less_5").Value * Temperature_Less_5) + _
                    (rstCoeff.Fields("Temperature_5_15").Value * Temperature_5_15) + _
                    (rstCoeff.Fields("Temperature_More_25").Value * Temperature_More_25) + _
                    (rstCoeff.Fields("Thunderstorm").Value * Thunder) + _
                    (rstCoeff.Fields("Turboprop").Value * PC_Turboprop) + _
                    (rstCoeff.Fields("ForeignDomestic").Value * Path_Foreign) + _
                    (rstCoeff.Fields("HubNoHub").Value * Path_Hub) + _
                    (rstCoeff.Fields("Criticality_Factor").Value * Math.Log(Crit_Factor, 10)) + _
                    (rstCoeff.Fields("Night").Value * Night)


                    rstCoeff.Close()


                    ' The logistic function maps the sum into the range 0 to 1. For example, a sum
                    ' of 0 gives 0.5, and a sum of -5 gives about 0.0067.
                    rstNEW.Fields("P_LDVO").Value = 1 / (1 + Math.Exp(-product))

                ElseIf rstNOD.Fields("BOUND").Value = "D" Then

                    strSQL = "SELECT * FROM [Frequency_Model_Parameters] WHERE [Incident] = " & Chr(34) & _
               "TOVO" & Chr(34)
                    rstCoeff.Open(strSQL, datConnection1, ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified)

                    rstCoeff.MoveFirst()

                    ' The departure model uses the same terms as the arrival model, with the
                    ' coefficients stored for TOVO.
                    product = rstCoeff.Fields("Adjusted_Constant").Value + rstCoeff.Fields("User_Class_F").Value * User_Class_D + rstCoeff.Fields("User_Class_G").Value * User_Class_B + _
                           rstCoeff.Fields("User_Class_TC").Value * User_Class_C + (rstCoeff.Fields("Aircraft_Class_AB").Value * Class_A) + _
                           (rstCoeff.Fields("Aircraft_Class_D").Value * PC_Regional) + _
                           (rstCoeff.Fields("Aircraft_Class_DE").Value * Class_B) + _
                           (rstCoeff.Fields("Aircraft_Class_F").Value * Class_DE) + _
                           (rstCoeff.Fields("Aircraft_Class_DEF").Value * Class_CDE) + (rstCoeff.Fields("Ceiling_Less_200").Value * Ceiling_Less_200) + _
                           (rstCoeff.Fields("Ceiling_200_1000").Value * Ceiling_200_1000) + _
                           (rstCoeff.Fields("Ceiling_1000_2500").Value * Ceiling_1000_2500) + _
                           (rstCoeff.Fields("Visibility").Value * Visibility_miles) + _
                           (rstCoeff.Fields("Visibility_Less_2").Value * Visibility_Less_2) + _
                           (rstCoeff.Fields("Visibility_2_4").Value * Visibility_2_4) + _
                           (rstCoeff.Fields("Visibility_4_8").Value * Visibility_4_8) + _
                           (rstCoeff.Fields("Fog").Value * Fog) + (rstCoeff.Fields("Xwind").Value * Xwind_meters) + _
                           (rstCoeff.Fields("Xwind_5_12").Value * Xwind_5_12) + (rstCoeff.Fields("Xwind_2_5").Value * Xwind_2_5) + _
                           (rstCoeff.Fields("Xwind_More_12").Value * Xwind_More_12) + _
                           (rstCoeff.Fields("Gusts").Value * Gusts) + _
                           (rstCoeff.Fields("TailHeadWind").Value * TailHeadWind_meters) + _
                           (rstCoeff.Fields("TailHeadWind_2_5").Value * TailHeadWind_2_5) + _
                           (rstCoeff.Fields("TailHeadWind_5_12").Value * TailHeadWind_5_12) + _
                           (rstCoeff.Fields("TailHeadWind_More_12").Value * TailHeadWind_More_12) + _
                           (rstCoeff.Fields("Icing").Value * Icing) + _
                           (rstCoeff.Fields("Slush").Value * Slush) + (rstCoeff.Fields("Snow").Value * Snow) + _
                           (rstCoeff.Fields("Frozen_Precipitation").Value * Frozen_rain) + _
                           (rstCoeff.Fields("Rain").Value * Rain_no_fog) + _
                           (rstCoeff.Fields("Temperature").Value * Temperature) + _
                           (rstCoeff.Fields("Temperature_Less_5").Value * Temperature_Less_5) + _
                           (rstCoeff.Fields("Temperature_5_15").Value * Temperature_5_15) + _
                           (rstCoeff.Fields("Temperature_More_25").Value * Temperature_More_25) + _
                           (rstCoeff.Fields("Thunderstorm").Value * Thunder) + _
                           (rstCoeff.Fields("Turboprop").Value * PC_Turboprop) + _
                           (rstCoeff.Fields("ForeignDomestic").Value * Path_Foreign) + _
                           (rstCoeff.Fields("HubNoHub").Value * Path_Hub) + _
                           (rstCoeff.Fields("Criticality_Factor").Value * Math.Log(Crit_Factor, 10)) + _
                           (rstCoeff.Fields("Night").Value * Night)
                    rstCoeff.Close()

                    rstNEW.Fields("P_TOVO").Value = 1 / (1 + Math.Exp(-product))
                End If

                ' The pending row is committed only when every lookup and reading succeeded.
                rstNEW.Update()

            End If

            ' Records without both a climate row and an aircraft row reach this point without a
            ' pending row and only have their flags and comment saved.
            GoTo End_Inc_normal

' L0 handles a climate row with a null visibility, wind speed or dry temperature: the record is
' flagged for recalculation and its pending row is dropped.
L0:         rstNOD.Fields("CTRL_Climate").Value = True
            rstNOD.Fields("Comment").Value = "Missing partial climate data."
            gnumbMissingNOD = gnumbMissingNOD + 1
            rstNEW.CancelUpdate()

            GoTo End_Inc_normal

L2:         ' Ends a trapped error, so that the next record's error is trapped too.
            On Error GoTo -1
            ' A record can reach L2 from an error in the aircraft reads or from a null landing or
            ' take-off distance.
            rstNOD.Fields("CTRL_Aircraft").Value = True
            rstNOD.Fields("Comment").Value = "Missing partial aircraft data."
            gnumbMissingNOD = gnumbMissingNOD + 1

            rstNEW.CancelUpdate()


            ' end of error check
End_Inc_normal:
            ' This saves the CTRL flags and Comment for every record that passed the runway-ID
            ' check.
            rstNOD.Update()

            ' Both recordsets are reopened for the next record, and ADO cannot open a recordset
            ' that is already open, so they are closed here on every path that opened them.
            rstSearch.Close()
            rstAircraft.Close()

End_IncProb_Loop:

            ' The bar advances for every record, skipped ones included, so it ends at the count
            ' found in the first pass.
            rstNOD.MoveNext()
            ProgressNo = ProgressNo + 1
            frmProgress.ProgressBar1.Value = ProgressNo

        Loop

        frmProgress.ProgressBar1.Value = 0
        frmProgress.Visible = False

        rstNEW.Close()

        ' Mark the selected runways as calculated
        If gbolAllRWYIncProb Then
            strSQL = "SELECT * FROM [RWY_Characteristics] WHERE [Project ID] = " & gnumprojectID
        Else
            strSQL = "SELECT * FROM [RWY_Characteristics] WHERE [Project ID] = " & gnumprojectID & _
                    " AND [RWY_ID] = " & Chr(34) & Replace(gstrRWYCalcIncProb, Chr(34), Chr(34) & Chr(34)) & Chr(34)

        End If

        rstAircraftProbability.Open(strSQL, datConnection1, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        rstAircraftProbability.MoveFirst()
        Do While rstAircraftProbability.EOF = False

            rstAircraftProbability.Fields("CTRL_IncProb").Value = True
            rstAircraftProbability.Update()

            rstAircraftProbability.MoveNext()

        Loop

        rstAircraftProbability.Close()

        datConnection2.Close()
        datConnection1.Close()

    End Sub

End Module
