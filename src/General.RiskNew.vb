' Computes, for each runway row of the current project (or only the selected one), a probability
' for every aircraft movement and each of five incident types, and appends the results to
' RSA_Probabilities_Risk. For overruns and undershoots it reads a drawing workbook cell by cell
' into a marker grid. It then sums weighted strip lengths per column and feeds them into
' exponential location models with per-incident parameters. Veer-offs use only the side widths and
' wingspan. After all runways it sets CTRL_TotProbRisk on the selected rows, and every exit path
' ends at nnn, which closes both connections and quits Excel.
Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop

Partial Module General
    ''' <summary>
    ''' Reads the globals gdbmainname, gdbproject, gnumprojectID, gstrprojectfolder,
    ''' gbolAllRSATotProb, gbolICAO and gstrRSACalcTotProb. It overwrites gstrRSACalcTotProb with
    ''' each processed runway's RWY_ID, so after a run that global holds the last runway handled.
    ''' </summary>
    Sub RiskNew()

        'Purpose: This sub calculates the location and total probabilities for each RSA defined for
        'the selected runway

        Dim AircraftGrpNum As Integer
        Dim BND2 As String
        ' Indexes 1 and 2 both receive the overrun drawing and index 3 the undershoot drawing, so
        ' excelfilename(r) matches longitudinal pass r for r = 1 to 3.
        Dim excelfilename(3) As String
        ' Pass r uses Incident(r) both to look up its location parameters and in the progress
        ' text, so the order of these codes fixes which Select Case branch handles which incident.
        Dim Incident(5) As String
        Dim MyADOCONNECTION As ADODB.Connection
        Dim MyADOBDDCONNECTION As ADODB.Connection
        Dim jcount As Integer
        Dim I_both As Double, J_both As Double
        Dim D_Threshold As Double 'interval between x positions
        Dim D_lateral As Double, cd1 As Double, LT As Double
        ' Row j is one drawing column. Slot 1 holds the plain length sum, slot 2 the weighted
        ' length capped by the Deltarisk minimum, slot 3 is set to zero and slot 4 holds the
        ' signed distance D_P_R. It is resized to YT for every pass.
        Dim prob_col(120, 4) As Double
        ' ProbByRisk(r) accumulates pass r's value for one movement and is reset to zero before
        ' each movement and after each pass.
        Dim ProbByRisk(5) As Double
        Dim zcsarray(120) As Double
        ' zCS(i, j, layer) holds marker strings per drawing row i, column j and layer 1 to 6. The
        ' layer is later chosen by AircraftGroup. The ReDim in every pass discards the previous
        ' drawing.
        Dim zCS(140, 120, 4) As String
        Dim passing_ratio As Double
        ' Per-column flag, so that icount counts a column once however many "e" cells it holds.
        Dim boolEndPosBefNarPass As Boolean
        Dim i As Integer, j As Integer, Z As Integer
        Dim kr As Integer, kl As Integer, kp As Integer
        Dim prob_col_temp2 As Double
        Dim End_pt As Integer, maxACL_pt As Integer, cl_pt As Integer
        Dim YT As Integer, icount As Integer, xsize As Integer
        Dim fctPsgBi As Double
        Dim P_both3 As Double, P_both4 As Double
        Dim xFirst As Integer, yFirst As Integer
        Dim strRSA_ID1 As String, strRSA_ID2 As String
        Dim rstAcDimens As ADODB.Recordset
        Dim RWY_ID2 As String
        Dim strLocParamsSQL As String
        Dim strOpenSQLNODFinal As String
        Dim strOpenSQLAirCran As String
        Dim strVBASETEMP As String
        Dim side As String
        Dim D_Crit As Double, px As Double
        Dim r As Integer
        Dim GA_Movements As Double
        Dim x_adj_factor As Double, x_a_Raw As Double, x_b_Raw As Double, x_max_dist As Double
        Dim SumProbByDelta As Double, Pnod_lndw As Double, Pnod_tkof As Double, InnerSum As Double
        Dim ExcWkbk As Excel.Workbook
        Dim ExcWksActive As Excel.Worksheet
        Dim y_adj_factor As Double, y_a_Raw As Double, y_b_Raw As Double, y_max_dist As Double
        Dim D_P_R As Double
        Dim xlApplicationRange As Excel.Range
        Dim locParamsValues As Object()

        'Opens a recordset from a query whose ? placeholders take the given values
        Dim OpenQuery As Action(Of ADODB.Recordset, String, ADODB.Connection, ADODB.CursorTypeEnum, ADODB.LockTypeEnum, Object()) = Sub(rs As ADODB.Recordset, sql As String, conn As ADODB.Connection, cursorType As ADODB.CursorTypeEnum, lockType As ADODB.LockTypeEnum, values As Object())
                                                                                                                                          ' A new Command on every call, so parameters
                                                                                                                                          ' appended by an earlier call never carry over to
                                                                                                                                          ' the next query.
                                                                                                                                          Dim cmd As New ADODB.Command
                                                                                                                                          cmd.ActiveConnection = conn
                                                                                                                                          cmd.CommandText = sql
                                                                                                                                          For Each value As Object In values
                                                                                                                                              ' Each value becomes an adVarWChar input parameter
                                                                                                                                              ' of size 255, appended in array order, so values
                                                                                                                                              ' bind to the ? placeholders by position. An empty
                                                                                                                                              ' array appends nothing, which suits SQL without
                                                                                                                                              ' placeholders.
                                                                                                                                              cmd.Parameters.Append(cmd.CreateParameter("", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, value))
                                                                                                                                          Next
                                                                                                                                          ' The recordset is opened through the command with
                                                                                                                                          ' the caller's cursor and lock type. The same
                                                                                                                                          ' recordset objects are passed in again later, so
                                                                                                                                          ' they have to be closed between calls.
                                                                                                                                          rs.Open(cmd, , cursorType, lockType)
                                                                                                                                      End Sub

        ' Two Jet connections. The one on gdbmainname serves RWY_Characteristics,
        ' Location_Probability_Model_Parameters and Aircraft. The one on gdbproject serves the NOD
        ' tables and RSA_Probabilities_Risk.
        MyADOCONNECTION = New ADODB.Connection
        MyADOCONNECTION.Provider = "Microsoft.Jet.OLEDB.4.0"
        MyADOCONNECTION.Open(gdbmainname)
        MyADOBDDCONNECTION = New ADODB.Connection
        MyADOBDDCONNECTION.Provider = "Microsoft.Jet.OLEDB.4.0"
        MyADOBDDCONNECTION.Open(gdbproject)

        ' These recordset objects are reused for every runway and pass. ADO raises an error when
        ' Open is called on one that is still open, so each Open below is paired with a Close.
        Dim rstLocProb As ADODB.Recordset = CreateObject("ADODB.Recordset")
        Dim rstNODprob As ADODB.Recordset = CreateObject("ADODB.Recordset")
        Dim rstRecordsetLocParams As ADODB.Recordset = CreateObject("ADODB.Recordset")
        Dim rstRSAProb As ADODB.Recordset = CreateObject("ADODB.Recordset")
        rstAcDimens = CreateObject("ADODB.Recordset")

        ' One Excel instance serves every drawing workbook of the run and is quit at nnn.
        Dim xlAppActive As Excel.Application = CreateObject("Excel.Application")

        'Open Location probability parameters
        If gbolAllRSATotProb Then
            ' With gbolAllRSATotProb set, every runway of the project is processed. Otherwise only
            ' the row whose RWY_ID equals gstrRSACalcTotProb is processed, bound as a parameter.
            strLocParamsSQL = "SELECT * FROM [RWY_Characteristics] WHERE [Project ID] = " & gnumprojectID
            locParamsValues = New Object() {}
        Else
            strLocParamsSQL = "SELECT * FROM [RWY_Characteristics] WHERE [Project ID] = " & gnumprojectID & " AND [RWY_ID] = ?"
            locParamsValues = New Object() {gstrRSACalcTotProb}
        End If

        OpenQuery(rstRecordsetLocParams, strLocParamsSQL, MyADOCONNECTION, ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified, locParamsValues)
        ' MoveFirst only runs when rows exist. An empty result leaves EOF True, and the next check
        ' reports it.
        If Not rstRecordsetLocParams.EOF Then
            rstRecordsetLocParams.MoveFirst()
        End If

        ' No matching runway row: the user is told, and the jump to nnn skips both the calculation
        ' and the CTRL_TotProbRisk update.
        If rstRecordsetLocParams.EOF Then
            MessageBox.Show("Selected RSA has not been defined.", "Data required", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            rstRecordsetLocParams.Close()
            GoTo nnn
        End If

        ' One progress window is reused across runways and passes. Its Maximum, Step and text are
        ' reset at the start of every phase.
        Dim pb1 As New ProgressBar
        pb1.Width = 500
        pb1.ProgressBar1.Left = 115

        ' One iteration per runway row: three longitudinal passes (r = 1 to 3) and two lateral
        ' ones (r = 4, 5). All of them write through rstRSAProb, which is opened once for this
        ' runway.
        Do Until rstRecordsetLocParams.EOF

            ' The global is overwritten here so the output rows and the RWYtoRSA calls below refer
            ' to the runway of this iteration.
            gstrRSACalcTotProb = rstRecordsetLocParams.Fields("RWY_ID").Value

            'Open RSA data
            If rstRecordsetLocParams.Fields("RSA_file_overrun").Value & "" = "" Then
                ' A blank file name (a Null field concatenated with "" also yields "") stops the
                ' whole run, not just this runway. Rows already written for earlier runways stay
                ' in the table, and CTRL_TotProbRisk is not set.
                MessageBox.Show("Geometric drawing of RSA " & gstrRSACalcTotProb & " for overruns was not found. Please verify if a drawing excel file has been created for it.", "Data required", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                rstRecordsetLocParams.Close()
                pb1.Visible = False
                GoTo nnn
            End If
            ' Drawings are looked up under the startup folder in the project's RSA Drawings
            ' folder. The overrun drawing serves both the landing and the takeoff overrun pass.
            excelfilename(1) = Application.StartupPath & "\My RSA Projects\" & gstrprojectfolder & "\RSA Drawings\" & rstRecordsetLocParams.Fields("RSA_file_overrun").Value
            excelfilename(2) = Application.StartupPath & "\My RSA Projects\" & gstrprojectfolder & "\RSA Drawings\" & rstRecordsetLocParams.Fields("RSA_file_overrun").Value
            If rstRecordsetLocParams.Fields("RSA_file_undershoot").Value & "" = "" Then
                MessageBox.Show("Geometric drawing of RSA " & gstrRSACalcTotProb & " for undershoots was not found. Please verify if a drawing excel file has been created for it.", "Data required", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                rstRecordsetLocParams.Close()
                pb1.Visible = False
                GoTo nnn
            End If
            ' The undershoot drawing is used only by pass r = 3.
            excelfilename(3) = Application.StartupPath & "\My RSA Projects\" & gstrprojectfolder & "\RSA Drawings\" & rstRecordsetLocParams.Fields("RSA_file_undershoot").Value

            Incident(1) = "LDOR"
            Incident(2) = "TOOR"
            Incident(3) = "LDUS"
            Incident(4) = "LDVO"
            Incident(5) = "TOVO"

            ' The "OR" result is the RUNWAY_ID used by both overrun passes, and the "US" result
            ' the one used by the undershoot pass. The veer-off passes filter on the runway's own
            ' RWY_ID instead.
            strRSA_ID1 = RWYtoRSA(gstrRSACalcTotProb, "OR") 'Output from this function is RSA_ID2
            strRSA_ID2 = RWYtoRSA(gstrRSACalcTotProb, "US") 'Output from this function is RSA_ID2

            ' Opened as a table, forward-only with optimistic locking, so AddNew and Update can
            ' append rows. It is closed at the end of the iteration so the next runway can reopen
            ' it.
            rstRSAProb.Open("[RSA_Probabilities_Risk]", MyADOBDDCONNECTION, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockOptimistic)
            D_lateral = 0
            D_Crit = 15
            GA_Movements = 1

            ' With D_lateral fixed at 0, cd1 = 1 / (0 + 1) = 1.
            cd1 = 1 / (0.07 * D_lateral / 1000 + 1)
            ' With D_Crit = 15 and D_lateral = 0 the bracket is 15 - 15 = 0, so px = 1 / (0 + 1) =
            ' 1. As these values stand, the weighted length in the overrun passes is multiplied by
            ' cd1 · px = 1.
            px = 1 / (0.01 * (D_Crit - (15 - 1.981 * (D_lateral / 1000))) + 1)

            ' fctPsgBi weights "p" cells in the weighted length. A cell 10 wide adds 10 to the
            ' plain sum but about 11.36 to the weighted one.
            fctPsgBi = 1.1363636363636365#
            ' xFirst is the drawing column from which D_P_R measures distance. Columns left of it
            ' get a negative distance.
            xFirst = 63 'Column number of starting position of first row of x values
            yFirst = 10
            jcount = 0

            'Initializing recordset and variables
            pb1.ProgressBar1.Maximum = 5
            pb1.ProgressBar1.Step = 1
            pb1.Visible = True
            pb1.Text = "Running RSA " & rstRecordsetLocParams.Fields("RWY_ID").Value & "..."
            pb1.ProgressBar1.Value = 1
            pb1.ProgressBar1.Value = 0

            ' Each longitudinal pass reads its own parameter row and drawing, and rebuilds zCS,
            ' LT, icount and prob_col before computing any movement.
            For r = 1 To 3

                'First pick up four of location models parameters
                strLocParamsSQL = "SELECT * FROM [Location_Probability_Model_Parameters] WHERE [Incident] = """ & Incident(r) & """"
                ' MoveFirst on an empty result raises an error, so the parameter table must hold a
                ' row for each incident code used.
                rstLocProb.Open(strLocParamsSQL, MyADOCONNECTION)

                rstLocProb.MoveFirst()
                ' Field values are late bound under Option Strict Off and converted to Double on
                ' assignment. A Null field here raises a cast error.
                x_a_Raw = rstLocProb.Fields("x_a_Raw").Value
                x_b_Raw = rstLocProb.Fields("x_b_Raw").Value
                y_a_Raw = rstLocProb.Fields("y_a_Raw").Value
                y_b_Raw = rstLocProb.Fields("y_b_Raw").Value
                x_adj_factor = rstLocProb.Fields("x_adj_factor").Value
                x_max_dist = rstLocProb.Fields("x_max_dist").Value
                y_adj_factor = rstLocProb.Fields("y_adj_factor").Value
                y_max_dist = rstLocProb.Fields("y_max_dist").Value
                rstLocProb.Close()

                'Find out number of rows and total length of the RSA for the particular type of accident
                'Open spreadsheet with data for runway end and RSA characterics
                ExcWkbk = xlAppActive.Workbooks.Open(excelfilename(r))
                ExcWksActive = ExcWkbk.Worksheets(1)
                ExcWkbk = xlAppActive.Workbooks.Open(excelfilename(r))
                ExcWksActive = ExcWkbk.Worksheets(1)

                ' Header cells of the drawing: E4 gives the column spacing D_Threshold, EB2 the
                ' first column cl_pt, EB3 the last column End_pt, and EB5 the value from which the
                ' row count is derived.
                D_Threshold = ExcWksActive.Range("E4").Value
                ' A neutral ratio until a movement's MTOW is read below.
                passing_ratio = 1
                'xrwycl
                cl_pt = ExcWksActive.Range("EB2").Value
                'xendRSA
                End_pt = ExcWksActive.Range("EB3").Value
                'xmaxACL
                maxACL_pt = ExcWksActive.Range("EB5").Value

                'Total length of RSA
                YT = End_pt - cl_pt + 1
                'Total length of RWY
                xsize = maxACL_pt - 11 + 1
                'Initialize count number of passing situations in an RSA
                icount = 0
                ' LT sums D_Threshold for every "e" cell, and icount counts the columns holding at
                ' least one. LT / icount later gives the average "e" length per such column.
                LT = 0
                jcount = 0

                ' One progress step per column. With cl_pt = 20 and End_pt = 59, YT = 59 - 20 + 1
                ' = 40 columns.
                pb1.ProgressBar1.Maximum = YT
                pb1.ProgressBar1.Step = 5
                pb1.Text = "Running RSA " & rstRecordsetLocParams.Fields("RWY_ID").Value & " (" & Incident(r) & "): Calculating the virtual RSA..."
                pb1.ProgressBar1.Value = 1
                pb1.ProgressBar1.Value = 0
                pb1.Visible = True
                'Tabulating RSA footprint

                'i = row, j = column: location information
                ReDim zCS(xsize, YT, 6)
                ReDim zcsarray(YT)

                ' Cell (i, j) is A15 offset by i rows and cl_pt + j - 2 columns. With cl_pt = 20,
                ' cell (1, 1) is row 16 column T, and j = YT lands on column number End_pt.
                xlApplicationRange = ExcWksActive.Range("A15")

                For j = 1 To YT
                    ' The flag is reset for each new column so the next column's first "e" is
                    ' counted again.
                    boolEndPosBefNarPass = False
                    For i = 1 To xsize
                        ' Each layer takes the cell's own value unless a spread from an earlier
                        ' column already wrote that layer. In VB a String compared with Nothing is
                        ' also equal when it is "", so slots left empty stay writable.
                        For Z = 1 To 6
                            strVBASETEMP = xlApplicationRange.Offset(1 + i - 1, cl_pt + j - 2).Value
                            If zCS(i, j, Z) = Nothing Then
                                zCS(i, j, Z) = xlApplicationRange.Offset(1 + i - 1, cl_pt + j - 2).Value
                            End If
                        Next Z

                        ' Every "e" cell adds one column width to LT, but only the column's first
                        ' "e" raises icount.
                        If CStr(xlApplicationRange.Offset(1 + i - 1, cl_pt + j - 2).Value) = "e" Then
                            If boolEndPosBefNarPass = False Then
                                icount = icount + 1
                                boolEndPosBefNarPass = True
                            End If
                            LT = LT + D_Threshold
                        End If
                        ' A marker 1 to 4 copies itself into neighbouring columns of every layer
                        ' kr, kp columns each way, where kp = OffsetCol(kr) / D_Threshold rounded
                        ' half to even: 25 / 10 = 2.5 gives 2. Left writes overwrite earlier
                        ' columns' values. Right writes fill later columns before their own scan,
                        ' which then keeps them through the Nothing check. Neighbours beyond
                        ' column 1 or YT are dropped.
                        If CStr(xlApplicationRange.Offset(1 + i - 1, cl_pt + j - 2).Value) = "1" Or CStr(xlApplicationRange.Offset(1 + i - 1, cl_pt + j - 2).Value) = "2" Or CStr(xlApplicationRange.Offset(1 + i - 1, cl_pt + j - 2).Value) = "3" Or CStr(xlApplicationRange.Offset(1 + i - 1, cl_pt + j - 2).Value) = "4" Then
                            For kr = 1 To 6
                                kp = Convert.ToInt32(Math.Round(OffsetCol(kr) / D_Threshold, 0))
                                For kl = 1 To kp
                                    If j - kl >= 1 Then
                                        zCS(i, j - kl, kr) = xlApplicationRange.Offset(1 + i - 1, cl_pt + j - 2).Value
                                    End If
                                    If j + kl <= YT Then
                                        zCS(i, j + kl, kr) = xlApplicationRange.Offset(1 + i - 1, cl_pt + j - 2).Value
                                    End If
                                Next kl
                            Next kr
                        End If
                    Next i
                    ' Progress counts columns scanned, matching the Maximum of YT set above.
                    jcount = jcount + 1
                    pb1.ProgressBar1.Value = jcount
                Next j

                ' Average "e" length per column that has one. Columns with 3 and 5 cells of width
                ' 10 give LT = 80 and icount = 2, so LT = 40.
                LT = LT / icount
                xlApplicationRange = Nothing
                ' The workbook can close because everything after this point reads only zCS.
                ExcWkbk.Close()

                'Calculate location probability for the entire length
                ReDim prob_col(YT, 4)
                jcount = 0

                pb1.ProgressBar1.Maximum = 1
                pb1.ProgressBar1.Step = 1
                pb1.Visible = True
                pb1.Text = "Running RSA " & rstRecordsetLocParams.Fields("RWY_ID").Value & " (" & Incident(r) & "): Calculating total probability..."
                pb1.ProgressBar1.Value = 1
                pb1.ProgressBar1.Value = 0

                ' Each branch selects movements by BOUND ("A" for arrivals, "D" for departures)
                ' and by its RUNWAY_ID, and writes one output row per movement found.
                Select Case r
                    Case 1  'Crash long landing or overrun
                        BND2 = "A"
                        RWY_ID2 = strRSA_ID1
                        ' Joins NOD_Probabilities to NOD_Final on NOD_ID. BOUND and RUNWAY_ID bind
                        ' positionally from the array {BND2, RWY_ID2}.
                        strOpenSQLNODFinal = "SELECT [NOD_Probabilities].NOD_ID, [NOD_Probabilities].P_LDOR, [NOD_Probabilities].P_LDUS, [NOD_Probabilities].P_TOOR, [NOD_Final].AIRCRAFT_TYPE FROM [NOD_Probabilities] INNER JOIN [NOD_Final] ON [NOD_Probabilities].NOD_ID = [NOD_Final].NOD_ID WHERE [NOD_Final].BOUND = ? AND [NOD_Final].RUNWAY_ID = ?"
                        OpenQuery(rstNODprob, strOpenSQLNODFinal, MyADOBDDCONNECTION, ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified, New Object() {BND2, RWY_ID2})
                        If Not rstNODprob.EOF Then 'At least one arrival is included in the NOD
                            rstNODprob.MoveFirst()
                            ' One movement per iteration. The aircraft lookup, the column sums and
                            ' the output row all belong to the current NOD row.
                            Do While Not rstNODprob.EOF
                                ' Inside Case 1, r is always 1, so this lookup always runs. The
                                ' ICAO_Code is tried first, then the IATA_Code.
                                If r <> 3 Then
                                    strOpenSQLAirCran = "SELECT [MTOW],[Wingspan] FROM [Aircraft] WHERE [ICAO_Code] = ?"
                                    OpenQuery(rstAcDimens, strOpenSQLAirCran, MyADOCONNECTION, ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified, New Object() {rstNODprob.Fields("AIRCRAFT_TYPE").Value})
                                    If rstAcDimens.EOF Then
                                        rstAcDimens.Close()
                                        strOpenSQLAirCran = "SELECT [MTOW],[Wingspan] FROM [Aircraft] WHERE [IATA_Code] = ?"
                                        OpenQuery(rstAcDimens, strOpenSQLAirCran, MyADOCONNECTION, ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified, New Object() {rstNODprob.Fields("AIRCRAFT_TYPE").Value})
                                        If rstAcDimens.EOF Then
                                            rstAcDimens.Close()
                                            ' A type found under neither code gets no result;
                                            ' the loop goes on with the next NOD row.
                                            GoTo NextNODprob1
                                        End If
                                    End If
                                    ' A zero LT would make 1 / (2 · LT · 0.3048) infinite in the
                                    ' formula below, so the ratio falls back to 1.
                                    If LT = 0 Then
                                        passing_ratio = 1
                                    Else
                                        ' The ratio is 0.4638… × 1/(2L) × (3.0057 −
                                        ' 6.8326·log10(M) + 31.1482·log10(L))², with L = LT ×
                                        ' 0.3048 and M = MTOW × 0.4535924. Math.Log(x) /
                                        ' Math.Log(10) is the base-10 logarithm. The ratio varies
                                        ' per aircraft, not per column.
                                        passing_ratio = 0.46382189239332094# * (1 / (2 * LT * 0.3048)) * (3.0057 - 6.8326 * Math.Log(rstAcDimens.Fields("MTOW").Value * 0.4535924) / Math.Log(10) + 31.1482 * Math.Log(LT * 0.3048) / Math.Log(10)) ^ 2
                                    End If
                                    ' AircraftGroup maps wingspan to the zCS layer read for every
                                    ' cell below. Its result has to be one of the layers 1 to 6
                                    ' that the scan filled.
                                    AircraftGrpNum = AircraftGroup(rstAcDimens.Fields("Wingspan").Value)
                                    rstAcDimens.Close()
                                End If
                                ' The pass value starts at zero for each movement, because the
                                ' column loop below adds into it.
                                ProbByRisk(r) = 0 'Initialize probability by risk for each type of accident and arrival
                                ' Columns are independent: each one rebuilds its own length sums
                                ' and adds a single term to ProbByRisk(r).
                                For j = 1 To YT
                                    SumProbByDelta = 0
                                    Pnod_lndw = 0
                                    InnerSum = 0
                                    ' D_P_R places column j relative to xFirst. With cl_pt = 70, j
                                    ' = 1, xFirst = 63 and D_Threshold = 10, it is (70 + 1 - 1 -
                                    ' 63) × 10 = 70.
                                    D_P_R = (cl_pt + j - 1 - xFirst) * D_Threshold
                                    ' A large start value so the first marker 1 to 4 sets the
                                    ' minimum. A column without such a marker keeps it, so
                                    ' prob_col(j, 2) becomes the plain Pnod_lndw.
                                    prob_col_temp2 = 1000000.0#
                                    ' Rows are walked in order, so at a marker 1 to 4 Pnod_lndw
                                    ' holds only the weighted length up to that row. Example with
                                    ' width 10, cells n, n, e, 1 and passing_ratio 0.5: Pnod_lndw
                                    ' runs 10, 20, 25, 35, SumProbByDelta reaches 40, and
                                    ' prob_col_temp2 becomes 35 + Deltarisk(1, group).
                                    For i = 1 To xsize
                                        side = zCS(i, j, AircraftGrpNum)
                                        ' Blank cells and markers other than p, n, e and 1 to 4
                                        ' match no Case and add nothing to either sum.
                                        Select Case zCS(i, j, AircraftGrpNum)
                                            Case "p" 'end position beyond RSA for given approach threshold
                                                SumProbByDelta = SumProbByDelta + D_Threshold
                                                Pnod_lndw = Pnod_lndw + D_Threshold * fctPsgBi
                                            Case "n" 'Endpos is before the RWY-end and only RWY-end arrival are involved
                                                SumProbByDelta = SumProbByDelta + D_Threshold
                                                Pnod_lndw = Pnod_lndw + D_Threshold * 1
                                            Case "e"
                                                SumProbByDelta = SumProbByDelta + D_Threshold
                                                Pnod_lndw = Pnod_lndw + D_Threshold * passing_ratio
                                            Case "1"
                                                SumProbByDelta = SumProbByDelta + D_Threshold
                                                Pnod_lndw = Pnod_lndw + D_Threshold * 1
                                                prob_col_temp2 = System.Math.Min(prob_col_temp2, Pnod_lndw + Deltarisk(1, AircraftGrpNum))
                                            Case "2"
                                                SumProbByDelta = SumProbByDelta + D_Threshold
                                                Pnod_lndw = Pnod_lndw + D_Threshold * 1
                                                prob_col_temp2 = System.Math.Min(prob_col_temp2, Pnod_lndw + Deltarisk(2, AircraftGrpNum))
                                            Case "3"
                                                SumProbByDelta = SumProbByDelta + D_Threshold
                                                Pnod_lndw = Pnod_lndw + D_Threshold * 1
                                                prob_col_temp2 = System.Math.Min(prob_col_temp2, Pnod_lndw + Deltarisk(3, AircraftGrpNum))
                                            Case "4"
                                                SumProbByDelta = SumProbByDelta + D_Threshold
                                                Pnod_lndw = Pnod_lndw + D_Threshold * 1
                                                prob_col_temp2 = System.Math.Min(prob_col_temp2, Pnod_lndw + Deltarisk(4, AircraftGrpNum))
                                        End Select
                                    Next i
                                    ' Slot 1 gets the plain length, slot 2 the weighted length or
                                    ' the smaller marker bound, and slot 4 the signed distance
                                    ' used by the y model.
                                    prob_col(j, 1) = SumProbByDelta
                                    prob_col(j, 2) = System.Math.Min(Pnod_lndw, prob_col_temp2)
                                    prob_col(j, 3) = 0
                                    prob_col(j, 4) = D_P_R 'Store total distance travelled from RWY END
                                    ' In Cases 1 and 2 r is never 3, so the Else branch runs,
                                    ' using the weighted length times cd1 and px. Only Case 3
                                    ' takes this branch, with the plain length.
                                    If r = 3 Then
                                        P_both3 = Math.Abs(Math.Exp(y_a_Raw * Math.Abs(prob_col(j, 4)) ^ y_b_Raw) - Math.Exp(y_a_Raw * (Math.Abs(prob_col(j, 4) + D_Threshold)) ^ y_b_Raw))
                                        P_both4 = 1 - System.Math.Round(Math.Exp(x_a_Raw * (prob_col(j, 1)) ^ x_b_Raw), 12)
                                        J_both = (1 - y_adj_factor) * P_both3 + y_adj_factor
                                        I_both = (1 - x_adj_factor) * P_both4 + x_adj_factor
                                        ProbByRisk(r) = ProbByRisk(r) + (I_both * P_both4 * J_both * P_both3) / 2
                                    Else
                                        ' P_both3 compares the y model at the column's near and
                                        ' far edge, exp(y_a·|d|^y_b) against exp(y_a·|d +
                                        ' D_Threshold|^y_b). ^ binds tighter than *, so only the
                                        ' distance is raised. With d = -20 and width 10 the two
                                        ' edges are 20 and 10.
                                        P_both3 = Math.Abs(Math.Exp(y_a_Raw * Math.Abs(prob_col(j, 4)) ^ y_b_Raw) - Math.Exp(y_a_Raw * (Math.Abs(prob_col(j, 4) + D_Threshold)) ^ y_b_Raw))
                                        ' P_both4 = 1 − exp(x_a · (L · cd1 · px)^x_b), with the
                                        ' exponential rounded to 12 decimals before subtracting. L
                                        ' = 0 gives exp(0) = 1 and P_both4 = 0 for positive x_b,
                                        ' so an empty column adds nothing.
                                        P_both4 = 1 - System.Math.Round(Math.Exp(x_a_Raw * (prob_col(j, 2) * cd1 * px) ^ x_b_Raw), 12)
                                        ' Each term is blended with its adjustment factor. With
                                        ' y_adj_factor 0.2 and P_both3 0.5, J_both = 0.8 × 0.5 +
                                        ' 0.2 = 0.6. The column then adds half the product of the
                                        ' four values.
                                        J_both = (1 - y_adj_factor) * P_both3 + y_adj_factor
                                        I_both = (1 - x_adj_factor) * P_both4 + x_adj_factor
                                        ProbByRisk(r) = ProbByRisk(r) + (I_both * P_both4 * J_both * P_both3) / 2
                                    End If
                                Next j
                                'Store output values from every arrival in recorset
                                rstRSAProb.AddNew()
                                ' One output row per movement: RSA_Prob is 1 minus the summed
                                ' column terms, and Total_Prob scales that by the movement's
                                ' P_LDOR.
                                rstRSAProb.Fields("NOD_ID").Value = rstNODprob.Fields("NOD_ID").Value
                                rstRSAProb.Fields("RSA").Value = gstrRSACalcTotProb
                                rstRSAProb.Fields("P_LDOR").Value = rstNODprob.Fields("P_LDOR").Value
                                rstRSAProb.Fields("RSA_Prob").Value = 1 - ProbByRisk(r)
                                rstRSAProb.Fields("Total_Prob").Value = rstNODprob.Fields("P_LDOR").Value * (1 - ProbByRisk(r))
                                rstRSAProb.Update()
NextNODprob1:
                                rstNODprob.MoveNext()
                            Loop
                        End If
                        ' Closed here so the next pass or runway can reopen the same recordset
                        ' object.
                        rstNODprob.Close()
                    Case 2 'Crash takeoff
                        ' Departures on the same RUNWAY_ID as the landing overrun pass, read
                        ' against the same overrun drawing.
                        BND2 = "D"
                        RWY_ID2 = strRSA_ID1
                        strOpenSQLNODFinal = "SELECT [NOD_Probabilities].NOD_ID, [NOD_Probabilities].P_LDOR, [NOD_Probabilities].P_LDUS, [NOD_Probabilities].P_TOOR, [NOD_Final].AIRCRAFT_TYPE FROM [NOD_Probabilities] INNER JOIN [NOD_Final] ON [NOD_Probabilities].NOD_ID = [NOD_Final].NOD_ID WHERE [NOD_Final].BOUND = ? AND [NOD_Final].RUNWAY_ID = ?"
                        OpenQuery(rstNODprob, strOpenSQLNODFinal, MyADOBDDCONNECTION, ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified, New Object() {BND2, RWY_ID2})
                        If Not rstNODprob.EOF Then 'At least one departure is included in the NOD
                            rstNODprob.MoveFirst()
                            Do While Not rstNODprob.EOF
                                ' r is 2 here, so the aircraft lookup and passing_ratio always run
                                ' for each departure.
                                If r <> 3 Then
                                    strOpenSQLAirCran = "SELECT [MTOW],[Wingspan] FROM [Aircraft] WHERE [ICAO_Code] = ?"
                                    OpenQuery(rstAcDimens, strOpenSQLAirCran, MyADOCONNECTION, ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified, New Object() {rstNODprob.Fields("AIRCRAFT_TYPE").Value})
                                    If rstAcDimens.EOF Then
                                        rstAcDimens.Close()
                                        strOpenSQLAirCran = "SELECT [MTOW],[Wingspan] FROM [Aircraft] WHERE [IATA_Code] = ?"
                                        OpenQuery(rstAcDimens, strOpenSQLAirCran, MyADOCONNECTION, ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified, New Object() {rstNODprob.Fields("AIRCRAFT_TYPE").Value})
                                        If rstAcDimens.EOF Then
                                            rstAcDimens.Close()
                                            GoTo NextNODprob2
                                        End If
                                    End If
                                    If LT = 0 Then
                                        passing_ratio = 1
                                    Else
                                        passing_ratio = 0.46382189239332094# * (1 / (2 * LT * 0.3048)) * (3.0057 - 6.8326 * Math.Log(rstAcDimens.Fields("MTOW").Value * 0.4535924) / Math.Log(10) + 31.1482 * Math.Log(LT * 0.3048) / Math.Log(10)) ^ 2
                                    End If
                                    AircraftGrpNum = AircraftGroup(rstAcDimens.Fields("Wingspan").Value)
                                    rstAcDimens.Close()
                                End If
                                ProbByRisk(r) = 0 'Initialize probability by risk for each type of accident and departure
                                For j = 1 To YT
                                    SumProbByDelta = 0
                                    Pnod_tkof = 0
                                    InnerSum = 0
                                    D_P_R = (cl_pt + j - 1 - xFirst) * D_Threshold
                                    ' A larger start value than in Case 1; it only has to stay
                                    ' above the weighted lengths a column can reach.
                                    prob_col_temp2 = 99999999999999.0#
                                    For i = 1 To xsize
                                        Select Case zCS(i, j, AircraftGrpNum)
                                            Case "p" 'end position beyond RSA for given approach threshold
                                                SumProbByDelta = SumProbByDelta + D_Threshold
                                                Pnod_tkof = Pnod_tkof + D_Threshold * fctPsgBi
                                            Case "n" 'end position before the DER-end
                                                SumProbByDelta = SumProbByDelta + D_Threshold
                                                Pnod_tkof = Pnod_tkof + D_Threshold * 1
                                            Case "e"
                                                SumProbByDelta = SumProbByDelta + D_Threshold
                                                Pnod_tkof = Pnod_tkof + D_Threshold * passing_ratio
                                            Case "1"
                                                SumProbByDelta = SumProbByDelta + D_Threshold
                                                Pnod_tkof = Pnod_tkof + D_Threshold * 1
                                                prob_col_temp2 = Math.Min(prob_col_temp2, Pnod_tkof + Deltarisk(1, AircraftGrpNum))
                                            Case "2"
                                                SumProbByDelta = SumProbByDelta + D_Threshold
                                                Pnod_tkof = Pnod_tkof + D_Threshold * 1
                                                prob_col_temp2 = Math.Min(prob_col_temp2, Pnod_tkof + Deltarisk(2, AircraftGrpNum))
                                            Case "3"
                                                SumProbByDelta = SumProbByDelta + D_Threshold
                                                Pnod_tkof = Pnod_tkof + D_Threshold * 1
                                                prob_col_temp2 = Math.Min(prob_col_temp2, Pnod_tkof + Deltarisk(3, AircraftGrpNum))
                                            Case "4"
                                                SumProbByDelta = SumProbByDelta + D_Threshold
                                                Pnod_tkof = Pnod_tkof + D_Threshold * 1
                                                prob_col_temp2 = Math.Min(prob_col_temp2, Pnod_tkof + Deltarisk(4, AircraftGrpNum))
                                        End Select
                                    Next i
                                    prob_col(j, 1) = SumProbByDelta
                                    prob_col(j, 2) = Math.Min(Pnod_tkof, prob_col_temp2)
                                    prob_col(j, 3) = 0
                                    prob_col(j, 4) = D_P_R 'Store total distance travelled from RWY end
                                    If r = 3 Then
                                        P_both3 = Math.Abs(Math.Exp(y_a_Raw * Math.Abs(prob_col(j, 4)) ^ y_b_Raw) - Math.Exp(y_a_Raw * (Math.Abs(prob_col(j, 4) + D_Threshold)) ^ y_b_Raw))
                                        P_both4 = 1 - System.Math.Round(Math.Exp(x_a_Raw * (prob_col(j, 1)) ^ x_b_Raw), 12)
                                        J_both = (1 - y_adj_factor) * P_both3 + y_adj_factor
                                        I_both = (1 - x_adj_factor) * P_both4 + x_adj_factor
                                        ProbByRisk(r) = ProbByRisk(r) + (I_both * P_both4 * J_both * P_both3) / 2
                                    Else
                                        P_both3 = Math.Abs(Math.Exp(y_a_Raw * Math.Abs(prob_col(j, 4)) ^ y_b_Raw) - Math.Exp(y_a_Raw * (Math.Abs(prob_col(j, 4) + D_Threshold)) ^ y_b_Raw))
                                        P_both4 = 1 - System.Math.Round(Math.Exp(x_a_Raw * (prob_col(j, 2) * cd1 * px) ^ x_b_Raw), 12)
                                        J_both = (1 - y_adj_factor) * P_both3 + y_adj_factor
                                        I_both = (1 - x_adj_factor) * P_both4 + x_adj_factor
                                        ProbByRisk(r) = ProbByRisk(r) + (I_both * P_both4 * J_both * P_both3) / 2
                                    End If
                                Next j
                                'Store output values from every departure in recorset
                                rstRSAProb.AddNew()
                                rstRSAProb.Fields("NOD_ID").Value = rstNODprob.Fields("NOD_ID").Value
                                rstRSAProb.Fields("RSA").Value = gstrRSACalcTotProb
                                rstRSAProb.Fields("P_TOOR").Value = rstNODprob.Fields("P_TOOR").Value
                                rstRSAProb.Fields("RSA_Prob").Value = 1 - ProbByRisk(r)
                                ' The takeoff pass scales by P_TOOR, so each pass fills only its
                                ' own probability column in the output row.
                                rstRSAProb.Fields("Total_Prob").Value = rstNODprob.Fields("P_TOOR").Value * (1 - ProbByRisk(r))
                                rstRSAProb.Update()
NextNODprob2:
                                rstNODprob.MoveNext()
                            Loop
                        End If
                        rstNODprob.Close()
                    Case 3 'Landing undershoot
                        ' Arrivals on the RUNWAY_ID given by RWYtoRSA with "US", read against the
                        ' undershoot drawing.
                        BND2 = "A"
                        RWY_ID2 = strRSA_ID2
                        strOpenSQLNODFinal = "SELECT [NOD_Probabilities].NOD_ID, [NOD_Probabilities].P_LDOR, [NOD_Probabilities].P_LDUS, [NOD_Probabilities].P_TOOR, [NOD_Final].AIRCRAFT_TYPE FROM [NOD_Probabilities] INNER JOIN [NOD_Final] ON [NOD_Probabilities].NOD_ID = [NOD_Final].NOD_ID WHERE [NOD_Final].BOUND = ? AND [NOD_Final].RUNWAY_ID = ?"
                        OpenQuery(rstNODprob, strOpenSQLNODFinal, MyADOBDDCONNECTION, ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified, New Object() {BND2, RWY_ID2})
                        If Not rstNODprob.EOF Then 'At least one arrival is included in the NOD
                            rstNODprob.MoveFirst()
                            Do While Not rstNODprob.EOF
                                ' The undershoot pass looks the aircraft up too: its group
                                ' picks the drawing layer.
                                If r = 3 Then
                                    strOpenSQLAirCran = "SELECT [MTOW],[Wingspan] FROM [Aircraft] WHERE [ICAO_Code] = ?"
                                    OpenQuery(rstAcDimens, strOpenSQLAirCran, MyADOCONNECTION, ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified, New Object() {rstNODprob.Fields("AIRCRAFT_TYPE").Value})
                                    If rstAcDimens.EOF Then
                                        rstAcDimens.Close()
                                        strOpenSQLAirCran = "SELECT [MTOW],[Wingspan] FROM [Aircraft] WHERE [IATA_Code] = ?"
                                        OpenQuery(rstAcDimens, strOpenSQLAirCran, MyADOCONNECTION, ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified, New Object() {rstNODprob.Fields("AIRCRAFT_TYPE").Value})
                                        If rstAcDimens.EOF Then
                                            rstAcDimens.Close()
                                            GoTo NextNODprob3
                                        End If
                                    End If
                                    If LT = 0 Then
                                        passing_ratio = 1
                                    Else
                                        passing_ratio = 0.46382189239332094# * (1 / (2 * LT * 0.3048)) * (3.0057 - 6.8326 * Math.Log(rstAcDimens.Fields("MTOW").Value * 0.4535924) / Math.Log(10) + 31.1482 * Math.Log(LT * 0.3048) / Math.Log(10)) ^ 2
                                    End If
                                    AircraftGrpNum = AircraftGroup(rstAcDimens.Fields("Wingspan").Value)
                                    rstAcDimens.Close()
                                End If
                                ProbByRisk(r) = 0 'Initialize probability by risk for each type of accident and arrival
                                For j = 1 To YT
                                    SumProbByDelta = 0
                                    ' Pnod_tkof serves as the weighted accumulator here for
                                    ' arrivals, reset per column as in Case 2.
                                    Pnod_tkof = 0
                                    InnerSum = 0
                                    D_P_R = (cl_pt + j - 1 - xFirst) * D_Threshold
                                    prob_col_temp2 = 99999999999999.0#
                                    For i = 1 To xsize
                                        Select Case zCS(i, j, AircraftGrpNum)
                                            Case "p" 'end position beyond RSA for given approach threshold
                                                SumProbByDelta = SumProbByDelta + D_Threshold
                                                Pnod_tkof = Pnod_tkof + D_Threshold * fctPsgBi
                                            Case "n"
                                                SumProbByDelta = SumProbByDelta + D_Threshold
                                                Pnod_tkof = Pnod_tkof + D_Threshold * 1
                                            Case "e"
                                                SumProbByDelta = SumProbByDelta + D_Threshold
                                                Pnod_tkof = Pnod_tkof + D_Threshold * passing_ratio
                                            Case "1"
                                                SumProbByDelta = SumProbByDelta + D_Threshold
                                                Pnod_tkof = Pnod_tkof + D_Threshold * 1
                                                prob_col_temp2 = Math.Min(prob_col_temp2, Pnod_tkof + Deltarisk(1, AircraftGrpNum))
                                            Case "2"
                                                SumProbByDelta = SumProbByDelta + D_Threshold
                                                Pnod_tkof = Pnod_tkof + D_Threshold * 1
                                                prob_col_temp2 = Math.Min(prob_col_temp2, Pnod_tkof + Deltarisk(2, AircraftGrpNum))
                                            Case "3"
                                                SumProbByDelta = SumProbByDelta + D_Threshold
                                                Pnod_tkof = Pnod_tkof + D_Threshold * 1
                                                prob_col_temp2 = Math.Min(prob_col_temp2, Pnod_tkof + Deltarisk(3, AircraftGrpNum))
                                            Case "4"
                                                SumProbByDelta = SumProbByDelta + D_Threshold
                                                Pnod_tkof = Pnod_tkof + D_Threshold * 1
                                                prob_col_temp2 = Math.Min(prob_col_temp2, Pnod_tkof + Deltarisk(4, AircraftGrpNum))
                                        End Select
                                    Next i
                                    prob_col(j, 1) = SumProbByDelta
                                    prob_col(j, 2) = Math.Min(Pnod_tkof, prob_col_temp2)
                                    prob_col(j, 3) = 0
                                    prob_col(j, 4) = D_P_R 'Store total distance travelled from RWY end
                                    ' r is always 3 here, so the x model uses the plain length
                                    ' SumProbByDelta, without cd1, px or the Deltarisk cap.
                                    If r = 3 Then
                                        P_both3 = Math.Abs(Math.Exp(y_a_Raw * Math.Abs(prob_col(j, 4)) ^ y_b_Raw) - Math.Exp(y_a_Raw * (Math.Abs(prob_col(j, 4) + D_Threshold)) ^ y_b_Raw))
                                        P_both4 = 1 - System.Math.Round(Math.Exp(x_a_Raw * (prob_col(j, 1)) ^ x_b_Raw), 12)
                                        J_both = (1 - y_adj_factor) * P_both3 + y_adj_factor
                                        I_both = (1 - x_adj_factor) * P_both4 + x_adj_factor
                                        ProbByRisk(r) = ProbByRisk(r) + (I_both * P_both4 * J_both * P_both3) / 2
                                    Else
                                        P_both3 = Math.Abs(Math.Exp(y_a_Raw * Math.Abs(prob_col(j, 4)) ^ y_b_Raw) - Math.Exp(y_a_Raw * (Math.Abs(prob_col(j, 4) + D_Threshold)) ^ y_b_Raw))
                                        P_both4 = 1 - System.Math.Round(Math.Exp(x_a_Raw * (prob_col(j, 2) * cd1 * px) ^ x_b_Raw), 12)
                                        J_both = (1 - y_adj_factor) * P_both3 + y_adj_factor
                                        I_both = (1 - x_adj_factor) * P_both4 + x_adj_factor
                                        ProbByRisk(r) = ProbByRisk(r) + (I_both * P_both4 * J_both * P_both3) / 2
                                    End If
                                Next j
                                'Store output values from every arrival in recorset
                                rstRSAProb.AddNew()
                                rstRSAProb.Fields("NOD_ID").Value = rstNODprob.Fields("NOD_ID").Value
                                rstRSAProb.Fields("RSA").Value = gstrRSACalcTotProb
                                rstRSAProb.Fields("P_LDUS").Value = rstNODprob.Fields("P_LDUS").Value
                                rstRSAProb.Fields("RSA_Prob").Value = 1 - ProbByRisk(r)
                                rstRSAProb.Fields("Total_Prob").Value = rstNODprob.Fields("P_LDUS").Value * (1 - ProbByRisk(r))
                                rstRSAProb.Update()
NextNODprob3:
                                rstNODprob.MoveNext()
                            Loop
                        End If
                        rstNODprob.Close()
                End Select
                ' Cleared after the pass so no value from this incident remains for later use.
                ProbByRisk(r) = 0
                jcount = 1
                pb1.ProgressBar1.Value = jcount

            Next r

            'For the remaining risk models for lateral accidents, run this second set
            For r = 4 To 5

                'First pick up the location models parameters
                strLocParamsSQL = "SELECT * FROM [Location_Probability_Model_Parameters] WHERE [Incident] = """ & Incident(r) & """"
                ' The lateral passes need only the y parameters, so the x values from the last
                ' longitudinal pass remain in their variables unused.
                rstLocProb.Open(strLocParamsSQL, MyADOCONNECTION)

                rstLocProb.MoveFirst()
                y_a_Raw = rstLocProb.Fields("y_a_Raw").Value
                y_b_Raw = rstLocProb.Fields("y_b_Raw").Value
                y_adj_factor = rstLocProb.Fields("y_adj_factor").Value
                y_max_dist = rstLocProb.Fields("y_max_dist").Value
                rstLocProb.Close()

                ' .ToString on a Null field gives "", so a missing width on either side counts as
                ' blank.
                If rstRecordsetLocParams.Fields("Side_RSA_right_width").Value.ToString = "" Or rstRecordsetLocParams.Fields("Side_RSA_left_width").Value.ToString = "" Then
                    ' Module has to keep running: go to next RSA
                    r = 5
                    ' r is set to 5 before the jump so that Next r steps to 6 and ends the lateral
                    ' loop. The run then moves on to the next runway.
                    GoTo n1
                End If

                'Initializing recordset and variables
                jcount = 0

                pb1.ProgressBar1.Maximum = 1
                pb1.ProgressBar1.Step = 1
                pb1.Visible = True
                pb1.Text = "Running RSA " & rstRecordsetLocParams.Fields("RWY_ID").Value & " (" & Incident(r) & "): Calculating total probability..."
                pb1.ProgressBar1.Value = 1
                pb1.ProgressBar1.Value = 0

                Select Case r
                    Case 4 'Landing veer-off
                        ' Landing veer-off reads P_LDVO and Wingspan straight from
                        ' NOD_Probabilities, with no lookup in the Aircraft table.
                        BND2 = "A"
                        RWY_ID2 = gstrRSACalcTotProb
                        strOpenSQLNODFinal = "SELECT [NOD_Probabilities].NOD_ID, [NOD_Probabilities].P_LDVO, [NOD_Probabilities].Wingspan FROM [NOD_Probabilities] INNER JOIN [NOD_Final] ON [NOD_Probabilities].NOD_ID = [NOD_Final].NOD_ID WHERE [NOD_Final].BOUND = ? AND [NOD_Final].RUNWAY_ID = ?"
                        OpenQuery(rstNODprob, strOpenSQLNODFinal, MyADOBDDCONNECTION, ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified, New Object() {BND2, RWY_ID2})
                        If Not rstNODprob.EOF Then 'At least one arrival is included in the NOD
                            rstNODprob.MoveFirst()
                            Do While Not rstNODprob.EOF
                                ' With gbolICAO set, the full side widths feed the y model;
                                ' otherwise half the wingspan is taken off each side, clamped at
                                ' 0. Widths of 75 and a wingspan of 60 give 45 per side. A
                                ' wingspan of 160 gives Max(0, -5) = 0, and for positive y_b that
                                ' side adds exp(0) = 1.
                                If gbolICAO Then
                                    P_both3 = Math.Exp(y_a_Raw * Math.Max(0, rstRecordsetLocParams.Fields("Side_RSA_right_width").Value) ^ y_b_Raw) + Math.Exp(y_a_Raw * Math.Max(0, rstRecordsetLocParams.Fields("Side_RSA_left_width").Value) ^ y_b_Raw)
                                Else
                                    P_both3 = Math.Exp(y_a_Raw * Math.Max(0, rstRecordsetLocParams.Fields("Side_RSA_right_width").Value - rstNODprob.Fields("Wingspan").Value / 2) ^ y_b_Raw) + Math.Exp(y_a_Raw * Math.Max(0, rstRecordsetLocParams.Fields("Side_RSA_left_width").Value - rstNODprob.Fields("Wingspan").Value / 2) ^ y_b_Raw)
                                End If
                                ' Unlike the longitudinal passes, this is one product per
                                ' movement, not a sum over columns, and RSA_Prob stores it
                                ' directly rather than 1 minus it.
                                J_both = (1 - y_adj_factor) * P_both3 + y_adj_factor
                                ProbByRisk(r) = J_both * P_both3 / 2
                                rstRSAProb.AddNew()
                                rstRSAProb.Fields("NOD_ID").Value = rstNODprob.Fields("NOD_ID").Value
                                rstRSAProb.Fields("RSA").Value = gstrRSACalcTotProb
                                rstRSAProb.Fields("P_LDVO").Value = rstNODprob.Fields("P_LDVO").Value
                                rstRSAProb.Fields("RSA_Prob").Value = ProbByRisk(r)
                                rstRSAProb.Fields("Total_Prob").Value = rstNODprob.Fields("P_LDVO").Value * ProbByRisk(r)
                                rstRSAProb.Update()
                                rstNODprob.MoveNext()
                            Loop
                        End If
                        rstNODprob.Close()
                    Case 5 'Takeoff veer-off
                        BND2 = "D"
                        RWY_ID2 = gstrRSACalcTotProb
                        ' The query lists wingspan in lower case, and Fields("Wingspan") below
                        ' still finds it because Jet and ADO field names are not case-sensitive.
                        strOpenSQLNODFinal = "SELECT [NOD_Probabilities].NOD_ID, [NOD_Probabilities].wingspan, [NOD_Probabilities].P_TOVO FROM [NOD_Probabilities] INNER JOIN [NOD_Final] ON [NOD_Probabilities].NOD_ID = [NOD_Final].NOD_ID WHERE [NOD_Final].BOUND = ? AND [NOD_Final].RUNWAY_ID = ?"
                        OpenQuery(rstNODprob, strOpenSQLNODFinal, MyADOBDDCONNECTION, ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified, New Object() {BND2, RWY_ID2})
                        If Not rstNODprob.EOF Then 'At least one departure is included in the NOD
                            rstNODprob.MoveFirst()
                            Do While Not rstNODprob.EOF
                                If gbolICAO Then
                                    P_both3 = Math.Exp(y_a_Raw * Math.Max(0, rstRecordsetLocParams.Fields("Side_RSA_right_width").Value) ^ y_b_Raw) + Math.Exp(y_a_Raw * Math.Max(0, rstRecordsetLocParams.Fields("Side_RSA_left_width").Value) ^ y_b_Raw)
                                Else
                                    P_both3 = Math.Exp(y_a_Raw * Math.Max(0, rstRecordsetLocParams.Fields("Side_RSA_right_width").Value - rstNODprob.Fields("Wingspan").Value / 2) ^ y_b_Raw) + Math.Exp(y_a_Raw * Math.Max(0, rstRecordsetLocParams.Fields("Side_RSA_left_width").Value - rstNODprob.Fields("Wingspan").Value / 2) ^ y_b_Raw)
                                End If
                                J_both = (1 - y_adj_factor) * P_both3 + y_adj_factor
                                ProbByRisk(r) = J_both * P_both3 / 2
                                rstRSAProb.AddNew()
                                rstRSAProb.Fields("NOD_ID").Value = rstNODprob.Fields("NOD_ID").Value
                                rstRSAProb.Fields("RSA").Value = gstrRSACalcTotProb
                                rstRSAProb.Fields("P_TOVO").Value = rstNODprob.Fields("P_TOVO").Value
                                rstRSAProb.Fields("RSA_Prob").Value = ProbByRisk(r)
                                rstRSAProb.Fields("Total_Prob").Value = rstNODprob.Fields("P_TOVO").Value * ProbByRisk(r)
                                rstRSAProb.Update()
                                rstNODprob.MoveNext()
                            Loop
                        End If
                        rstNODprob.Close()
                End Select
                jcount = 1
                pb1.ProgressBar1.Value = jcount
n1:
            Next r

            ' The bar is hidden between runways and shown again by the next runway's first phase.
            pb1.ProgressBar1.Value = 0
            pb1.Visible = False

            ' Closed at the end of each runway so the next iteration's Open on the same object
            ' succeeds.
            rstRSAProb.Close()

            'Shift to next record in 'RWY_Characteristics' table
            rstRecordsetLocParams.MoveNext()
        Loop

        ' A second pass over the same RWY_Characteristics selection, now opened with a dynamic
        ' cursor and optimistic locking so the rows can be updated.
        Dim rstUpdateTotalRSA_Risk As ADODB.Recordset
        rstUpdateTotalRSA_Risk = CreateObject("ADODB.Recordset")

        If gbolAllRSATotProb Then
            strLocParamsSQL = "SELECT * FROM [RWY_Characteristics] WHERE [Project ID] = " & gnumprojectID
            locParamsValues = New Object() {}
        Else
            ' In the single-runway case the loop set gstrRSACalcTotProb to that row's own RWY_ID,
            ' so the same row is matched again.
            strLocParamsSQL = "SELECT * FROM [RWY_Characteristics] WHERE [Project ID] = " & gnumprojectID & " AND [RWY_ID] = ?"
            locParamsValues = New Object() {gstrRSACalcTotProb}
        End If

        ' Reached only when no early exit jumped to nnn, so the flag is set only for runs that
        ' went through every runway.
        OpenQuery(rstUpdateTotalRSA_Risk, strLocParamsSQL, MyADOCONNECTION, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic, locParamsValues)
        If Not rstUpdateTotalRSA_Risk.EOF Then rstUpdateTotalRSA_Risk.MoveFirst()

        While Not rstUpdateTotalRSA_Risk.EOF
            ' Each selected runway row is marked as calculated, one Update per row.
            rstUpdateTotalRSA_Risk.Fields("CTRL_TotProbRisk").Value = True
            rstUpdateTotalRSA_Risk.Update()
            rstUpdateTotalRSA_Risk.MoveNext()
        End While

        rstUpdateTotalRSA_Risk.Close()

' Both early exits and the normal path close the two connections and quit Excel here.
nnn:        MyADOBDDCONNECTION.Close()
        ' Both connections close on every path; quitting ends the Excel instance created at the
        ' start.
        MyADOCONNECTION.Close()
        xlAppActive.Quit()

    End Sub

End Module
