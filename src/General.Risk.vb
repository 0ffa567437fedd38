' Computes, for each selected runway safety area, a probability value per aircraft movement and
' appends it to the project database as RSA_Prob and Total_Prob. For each runway row it loads a
' drawn grid from an Excel workbook into a string array with one layer per aircraft group. It then
' runs three passes, LDOR, TOOR and LDUS, each with its own model coefficients and movement set.
' For every movement the aircraft is looked up, each lateral column of the grid is summed along
' its length, and the sums become a weighted probability. After all runways finish, the processed
' RWY_Characteristics rows are flagged, and both connections and Excel are closed on every exit
' path.
Imports ADODB
Imports Excel = Microsoft.Office.Interop.Excel

Partial Module General

    Public Sub Risk()
        ' Indexed by pass number 1 to 3; element 0 is never filled. Passes 1 and 2 point at the
        ' same overrun drawing, pass 3 at the undershoot drawing.
        Dim arrProbFileLocation(3) As String
        Dim arrProbFileName(3) As String
        ' Per lateral column of the current grid: 1 holds the unweighted length, 2 the capped
        ' weighted length, 3 zero and 4 the lateral position. It is resized to the grid width in
        ' each pass, so these bounds are only the starting size.
        Dim dblProbLDOR_Nproc(120, 4) As Double
        ' Running sum of the weighted per-column values for the movement being processed, indexed
        ' by pass number.
        Dim dblProbRSA(3) As Double
        Dim dbldrel(120) As Double
        ' Grid of drawing codes by row, lateral column and aircraft-group layer; a ReDim replaces
        ' it for each drawing before it is filled.
        Dim strchar1(140, 120, 4) As String
        ' dbMain is queried for runway characteristics, model parameters and aircraft data, and
        ' dbproject for movement probabilities; results go to dbproject. Both stay open until
        ' CloseConnections.
        Dim dbMain As New ADODB.Connection
        dbMain.Provider = "Microsoft.Jet.OLEDB.4.0"
        dbMain.Open(gdbmainname)
        Dim dbproject As New ADODB.Connection
        dbproject.Provider = "Microsoft.Jet.OLEDB.4.0"
        dbproject.Open(gdbproject)
        Dim recRSAProb As ADODB.Recordset = CreateObject("ADODB.Recordset")
        Dim recNODProb As ADODB.Recordset = CreateObject("ADODB.Recordset")
        Dim recRWYCharact As ADODB.Recordset = CreateObject("ADODB.Recordset")
        Dim recRSAprobRisk As ADODB.Recordset = CreateObject("ADODB.Recordset")
        Dim recAircraft As ADODB.Recordset = CreateObject("ADODB.Recordset")

        Dim strSQL As String
        Dim dblTOOR_Nproc_FLAP As Double
        Dim dblXLDUS_Norm_FLAP As Double
        Dim dblFind_FLAP As Double
        Dim dblLDOR_Nproc_FLAP As Double
        Dim dblcoefa As Double
        Dim dblcoefb As Double
        Dim dblcoefc As Double
        Dim dblcoefd As Double
        ' One Excel instance opens every drawing in turn. It is quit only at CloseConnections, and
        ' the early exits also reach that point.
        Dim xlapp As Excel.Application = CreateObject("Excel.Application")
        Dim xlWkbk_FLAP As Excel.Workbook
        Dim xlWkSht_FLAP As Excel.Worksheet
        Dim dblACW As Double
        Dim dblRSARight As Double 'RSA Right Boundary
        Dim dblAbs_L_end_FLAP As Double
        Dim dblLateralPos As Double
        Dim sngAvgEventLength As Single
        Dim intAircraftgroup As Integer
        Dim intLateDev, intrun, j, pq As Integer
        Dim strchar10, strchar11 As String
        Dim frmProgress As ProgressBar
        Dim intcounter As Integer
        Dim intstart_rw, intend_rw As Integer 'defining the rows and cols of intersec runway
        Dim intstart_ld As Integer 'defining the rows and cols of lateral deviation
        Dim intwidth_ld, intlength_rw As Integer 'the lengthe and width of calc array
        Dim strTotProbNOD As String
        Dim strTotProbNOD_US As String
        Dim Length_Step As Double
        Dim dblEfficNorm_TOOR As Double
        Dim intAngRes As Integer
        Dim intINTAngRes As Integer
        Dim dblProbTOOR_Step, dblProbLDOR_Step, dblProbLDUS_Step As Double
        Dim dblProbRSA_I, dblTOORProb_Step As Double

        ' With gbolAllRSATotProb set, every runway of the project is processed; otherwise only the
        ' one named by gstrRSACalcTotProb. Embedded double quotes in the ID are doubled so the ID
        ' stays inside the SQL string literal.
        If gbolAllRSATotProb = True Then
            strSQL = "SELECT * FROM [RWY_Characteristics] WHERE [Project ID] = " & gnumprojectID
        Else
            strSQL = "SELECT * FROM [RWY_Characteristics] WHERE [Project ID] = " & gnumprojectID & " AND [RWY_ID] = """ & Replace(gstrRSACalcTotProb, """", """""") & """"
        End If
        recRWYCharact.Open(strSQL, dbMain)
        ' MoveFirst is called only when rows exist, because an empty recordset has no first row.
        If Not recRWYCharact.EOF Then recRWYCharact.MoveFirst()
        ' No matching runway row: warn the user and jump straight to closing the connections and
        ' Excel.
        If recRWYCharact.EOF Then
            MessageBox.Show("Selected RSA has not been defined.", "Data required", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            recRWYCharact.Close()
            GoTo CloseConnections
        End If
        frmProgress = New ProgressBar
        Do Until recRWYCharact.EOF
            ' The global is overwritten with the current runway, so RWYtoRSA, the result rows and
            ' the final flagging query all see the runway being processed. After the loop it holds
            ' the last runway.
            gstrRSACalcTotProb = recRWYCharact.Fields("RWY_ID").Value
            ' Appending an empty string turns a database Null into an empty string, so both Null
            ' and blank file names are rejected. A missing drawing ends the whole run. Rows
            ' already written for earlier runways remain, and the CTRL_TotProbRisk flags at the
            ' end are not set.
            If recRWYCharact.Fields("RSA_file_overrun").Value & "" = "" Then
                MessageBox.Show("Geometric drawing of RSA " & gstrRSACalcTotProb & " for overruns was not found. Please verify if a drawing excel file has been created for it.", "Data required", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                recRWYCharact.Close()
                frmProgress.Visible = False
                GoTo CloseConnections
            End If
            ' The path is built from the application's startup folder and the project folder;
            ' passes 1 and 2 both read the overrun drawing.
            arrProbFileLocation(1) = Application.StartupPath & "\My RSA Projects\" & gstrprojectfolder & "\RSA Drawings\" & recRWYCharact.Fields("RSA_file_overrun").Value
            arrProbFileLocation(2) = Application.StartupPath & "\My RSA Projects\" & gstrprojectfolder & "\RSA Drawings\" & recRWYCharact.Fields("RSA_file_overrun").Value
            If recRWYCharact.Fields("RSA_file_undershoot").Value & "" = "" Then
                MessageBox.Show("Geometric drawing of RSA " & gstrRSACalcTotProb & " for undershoots was not found. Please verify if a drawing excel file has been created for it.", "Data required", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                recRWYCharact.Close()
                frmProgress.Visible = False
                GoTo CloseConnections
            End If
            ' Pass 3 reads the undershoot drawing.
            arrProbFileLocation(3) = Application.StartupPath & "\My RSA Projects\" & gstrprojectfolder & "\RSA Drawings\" & recRWYCharact.Fields("RSA_file_undershoot").Value

            ' These names are the Incident keys that select each pass's coefficients.
            arrProbFileName(1) = "LDOR"
            arrProbFileName(2) = "TOOR"
            arrProbFileName(3) = "LDUS"

            ' The two results serve as the RUNWAY_ID filter on NOD_Final: the "OR" value for
            ' passes 1 and 2, the "US" value for pass 3.
            strTotProbNOD = RWYtoRSA(gstrRSACalcTotProb, "OR")
            strTotProbNOD_US = RWYtoRSA(gstrRSACalcTotProb, "US")

            ' Opened once per runway by table name. Forward-only with optimistic locking is
            ' enough, because rows are only appended through AddNew and Update. The table is
            ' closed when the runway finishes.
            recRSAprobRisk.Open("[RSA_Probabilities_Risk]", dbproject, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockOptimistic)

            'Set initial dispersion at departure
            dblAbs_L_end_FLAP = 0

            ' With dblAbs_L_end_FLAP at 0 and this value at 15, both scaling factors below come
            ' out as exactly 1.
            dblLDOR_Nproc_FLAP = 15

            dblTOOR_Nproc_FLAP = 1

            ' Worked: 0.07 * 0 * 3.28083 / 1000 + 1 = 1, so dblXLDUS_Norm_FLAP = 1.
            dblXLDUS_Norm_FLAP = 1 / (0.07 * dblAbs_L_end_FLAP * 3.28083 / 1000 + 1)
            ' Worked: 15 - (15 - 1.981 * 0) = 0, so 0.01 * 0 + 1 = 1 and dblFind_FLAP = 1. The
            ' pass 1 and 2 length is therefore used unscaled.
            dblFind_FLAP = 1 / (0.01 * (dblLDOR_Nproc_FLAP - (15 - 1.981 * (dblAbs_L_end_FLAP * 3.28083 / 1000))) + 1)

            ' Each 'p' cell adds Length_Step times this weight to the dispersion length; for
            ' example, a 10 ft step adds about 11.36 ft.
            dblEfficNorm_TOOR = 1.1363636363636365 'key value for aligning slopes
            'this must be same for best alignment between departure and arrival risk slopes
            intAngRes = 63 'reference angle for calculation of the angular expansion
            intINTAngRes = 10
            intcounter = 0
            ' Three steps, one per pass. The bar is reset and hidden when the runway finishes.
            frmProgress.ProgressBar1.Maximum = 3
            frmProgress.ProgressBar1.Step = 1
            frmProgress.Visible = True
            frmProgress.Text = "Running RSA " & recRWYCharact.Fields("RWY_ID").Value & "..."
            ' Pass 1 uses LDOR, pass 2 TOOR and pass 3 LDUS, each with its own coefficients,
            ' drawing and movement set.
            For intArmCalcstep As Integer = 1 To 3
                ' The incident names are fixed strings, so they are quoted without escaping.
                strSQL = "SELECT * FROM [Location_Probability_Model_Parameters] WHERE [Incident] = """ & arrProbFileName(intArmCalcstep) & """"
                recRSAProb.Open(strSQL, dbMain)
                ' Expects a parameter row for the incident. Coefficients a and b shape the
                ' longitudinal term and c and d the lateral term.
                recRSAProb.MoveFirst()
                dblcoefa = recRSAProb.Fields("x_a_Raw").Value
                dblcoefb = recRSAProb.Fields("x_b_Raw").Value
                dblcoefc = recRSAProb.Fields("y_a_Raw").Value
                dblcoefd = recRSAProb.Fields("y_b_Raw").Value
                recRSAProb.Close()
                'openning arming drawings excel files for prob calc, reading them, and putting them in arrays for fast access
                xlWkbk_FLAP = xlapp.Workbooks.Open(arrProbFileLocation(intArmCalcstep))
                xlWkSht_FLAP = xlWkbk_FLAP.Worksheets(1)

                xlWkbk_FLAP = xlapp.Workbooks.Open(arrProbFileLocation(intArmCalcstep))
                xlWkSht_FLAP = xlWkbk_FLAP.Worksheets(1)

                ' Cell size is read from E5 and scaled by 3.28083 (feet per metre). Every counted
                ' cell adds this length, and lateral positions are multiples of it.
                Length_Step = xlWkSht_FLAP.Range("E5").Value * 3.28083

                dblACW = 1

                'this part of the code will calculate the width and length of the array
                'and read in the lateral deviations at the left end 
                intstart_ld = xlWkSht_FLAP.Range("EB3").Value  'EB stands for excel bound
                'agh!!! we have to integerize the left bound 'this is in ft
                intstart_rw = xlWkSht_FLAP.Range("EB4").Value  'EB stands for excel bound
                ' EB3 holds the first lateral column, EB4 the last lateral column and EB6 the last
                ' data row, all as worksheet column and row numbers.
                intend_rw = xlWkSht_FLAP.Range("EB6").Value  'EB stands for excel bound
                'determine width and length of data array dimensions
                intwidth_ld = intstart_rw - intstart_ld + 1
                ' Data rows start at worksheet row 11. Example: EB3 = 5, EB4 = 130 and EB6 = 200
                ' give 126 lateral columns and 190 rows.
                intlength_rw = (intend_rw) - (11) + 1
                'this part of the code will read in the crt_range vals
                ReDim strchar1(intlength_rw, intwidth_ld, 6)
                'redim data array dimensions to obey memory allocation limits
                ReDim dbldrel(intwidth_ld)

                Dim KRange As Excel.Range

                ' Anchor A10: Offset(intrun, intstart_ld + intLateDev - 2) reaches row 10 + intrun
                ' and column intstart_ld + intLateDev - 1. So grid cell (1, 1) is worksheet row 11
                ' in column EB3.
                KRange = xlWkSht_FLAP.Range("A10")
                ' The average is taken over this drawing alone.
                sngAvgEventLength = 0
                'fills up strchar1 array with all probabilities ...
                For intLateDev = 1 To intwidth_ld Step 1
                    For intrun = 1 To intlength_rw Step 1
                        For j = 1 To 6 Step 1
                            strSQL = KRange.Offset(1 + intrun - 1, intstart_ld + intLateDev - 2).Value
                            ' Each layer takes the raw cell value unless something already
                            ' occupies it. String = Nothing is also true for an empty string, so
                            ' blank entries are overwritten too.
                            If strchar1(intrun, intLateDev, j) = Nothing Then strchar1(intrun, intLateDev, j) = KRange.Offset(1 + intrun - 1, intstart_ld + intLateDev - 2).Value
                        Next
                        ' Each 'e' cell adds one cell length to the drawing's event total.
                        If CStr(KRange.Offset(1 + intrun - 1, intstart_ld + intLateDev - 2).Value) = "e" Then sngAvgEventLength = sngAvgEventLength + Length_Step
                        ' Marker cells 1 to 4 are widened sideways in every layer, so each layer
                        ' sees the marker over its own width.
                        If CStr(KRange.Offset(1 + intrun - 1, intstart_ld + intLateDev - 2).Value) = "1" Or CStr(KRange.Offset(1 + intrun - 1, intstart_ld + intLateDev - 2).Value) = "2" Or CStr(KRange.Offset(1 + intrun - 1, intstart_ld + intLateDev - 2).Value) = "3" Or CStr(KRange.Offset(1 + intrun - 1, intstart_ld + intLateDev - 2).Value) = "4" Then
                            For j = 1 To 6 Step 1
                                ' Layer j copies the marker GlobalVariables.OffsetCol(j) columns
                                ' to each side. Example: OffsetCol(j) = 2 at column 10 marks
                                ' columns 8 to 12 in layer j.
                                For pq = 1 To GlobalVariables.OffsetCol(j) Step 1
                                    ' Neighbours beyond either edge of the grid are skipped.
                                    If intLateDev - pq >= 1 Then strchar1(intrun, intLateDev - pq, j) = KRange.Offset(1 + intrun - 1, intstart_ld + intLateDev - 2).Value
                                    If intLateDev + pq <= intwidth_ld Then strchar1(intrun, intLateDev + pq, j) = KRange.Offset(1 + intrun - 1, intstart_ld + intLateDev - 2).Value
                                Next
                            Next
                        End If
                    Next intrun
                Next intLateDev
                ' Gives the event length per lateral column. Example: 20 'e' cells of 10 ft over 4
                ' columns give 200 / 4 = 50 ft.
                sngAvgEventLength = sngAvgEventLength / intwidth_ld

                KRange = Nothing
                ' The grid is now fully in memory, so the workbook is closed before the movements
                ' are processed.
                xlWkbk_FLAP.Close()

                ' Resized to the grid width; each movement overwrites columns 1 to width.
                ReDim dblProbLDOR_Nproc(intwidth_ld, 4)

                'here we are computing the prob'ties
                Select Case intArmCalcstep
                    ' Arrival movements on the overrun runway ID, written out with P_LDOR.
                    Case 1 'arrivals
                        strchar10 = "A" 'arrivals
                        strchar11 = strTotProbNOD
                        ' Joins per-movement probabilities to NOD_Final to get the aircraft type,
                        ' filtered by bound and runway. The runway ID has its double quotes
                        ' doubled.
                        strSQL = "SELECT [NOD_Probabilities].NOD_ID, [NOD_Probabilities].P_LDOR, [NOD_Probabilities].P_LDUS, [NOD_Probabilities].P_TOOR, [NOD_Final].AIRCRAFT_TYPE FROM [NOD_Probabilities] INNER JOIN [NOD_Final] ON [NOD_Probabilities].NOD_ID = [NOD_Final].NOD_ID WHERE [NOD_Final].BOUND = """ & strchar10 & """ AND [NOD_Final].RUNWAY_ID = """ & Replace(strchar11, """", """""") & """"
                        recNODProb.Open(strSQL, dbproject) 'NOD Probabilities by NODs on parallel runway
                        If Not recNODProb.EOF Then recNODProb.MoveFirst()
                        Do Until recNODProb.EOF
                            ' Always true in this branch, so every movement gets an aircraft
                            ' lookup.
                            If intArmCalcstep <> 3 Then
                                ' The type is matched against ICAO_Code first, then IATA_Code. A
                                ' Null type becomes an empty string before quoting.
                                strSQL = "SELECT [MTOW],[Wingspan] FROM [Aircraft] WHERE [ICAO_Code] = """ & Replace(recNODProb.Fields("AIRCRAFT_TYPE").Value & "", """", """""") & """"
                                recAircraft.Open(strSQL, dbMain)
                                If recAircraft.EOF Then
                                    recAircraft.Close()
                                    strSQL = "SELECT [MTOW],[Wingspan] FROM [Aircraft] WHERE [IATA_Code] = """ & Replace(recNODProb.Fields("AIRCRAFT_TYPE").Value & "", """", """""") & """"
                                    recAircraft.Open(strSQL, dbMain)
                                    If recAircraft.EOF Then
                                        ' An aircraft type found under neither ICAO nor IATA code
                                        ' gets no row; the pass goes on with the next movement.
                                        recAircraft.Close()
                                        GoTo NextNODProb1
                                    End If
                                End If
                                ' With no 'e' cells the weight is 1. The formula below divides by
                                ' the event length and takes its logarithm, so it needs a positive
                                ' value.
                                If sngAvgEventLength = 0 Then
                                    dblACW = 1
                                Else
                                    ' Math.Log(x) / Math.Log(10) is the base-10 logarithm. The
                                    ' weight depends on the aircraft's MTOW and the drawing's
                                    ' average event length, and it scales each 'e' cell in the
                                    ' dispersion length.
                                    dblACW = 0.46382189239332094 * (1 / (2 * sngAvgEventLength)) * (3.0057 - 6.8326 * Math.Log(recAircraft.Fields("MTOW").Value) / Math.Log(10) + 31.1482 * Math.Log(sngAvgEventLength) / Math.Log(10)) ^ 2
                                End If
                                ' The wingspan chooses the grid layer and the Deltarisk column
                                ' used for this movement.
                                intAircraftgroup = AircraftGroup(CSng(recAircraft.Fields("Wingspan").Value))
                                recAircraft.Close()
                            End If
                            ' Reset for each movement, so each result row holds only that
                            ' movement's sum.
                            dblProbRSA(intArmCalcstep) = 0
                            'loop thru the lateral dimensions calc'g the prob'ties along the way
                            For intLateDev = 1 To intwidth_ld Step 1
                                dblProbTOOR_Step = 0 'We add the prob' for every lateral division and compare the totals
                                dblProbLDOR_Step = 0 'compare approx phase idea with dispersion phase
                                dblProbLDUS_Step = 0
                                ' Lateral offset measured from worksheet column 63. Example:
                                ' intstart_ld = 60 and intLateDev = 1 give 60 + 1 - 1 - 63 = -3
                                ' cells, that is -3 * Length_Step.
                                dblLateralPos = (intstart_ld + intLateDev - 1 - intAngRes) * Length_Step
                                ' Starts large so the first marker's cap always wins Math.Min. A
                                ' column with no marker keeps its full weighted length.
                                dblRSARight = 99999999999999.0 'NOD deviation beyond this point is not allowed, RSA ends here
                                For intrun = 1 To intlength_rw Step 1 'longitunidinal direction
                                    'Determining NOD type For use in calculations
                                    strSQL = strchar1(intrun, intLateDev, intAircraftgroup)
                                    ' Each listed code adds one cell length to the unweighted sum.
                                    ' The dispersion sum adds that length times 1, the 'p' weight
                                    ' or dblACW. Any other value, including an empty cell, adds
                                    ' nothing.
                                    Select Case strchar1(intrun, intLateDev, intAircraftgroup)
                                        Case "p" 'short of threshold
                                            dblProbTOOR_Step = dblProbTOOR_Step + Length_Step
                                            dblProbLDOR_Step = dblProbLDOR_Step + Length_Step * dblEfficNorm_TOOR 'runway_size
                                        Case "n" 'long of threshold
                                            dblProbTOOR_Step = dblProbTOOR_Step + Length_Step
                                            dblProbLDOR_Step = dblProbLDOR_Step + Length_Step * 1 'RW_threshold
                                        Case "e" 'event
                                            dblProbTOOR_Step = dblProbTOOR_Step + Length_Step
                                            dblProbLDOR_Step = dblProbLDOR_Step + Length_Step * dblACW
                                        Case "1" 'landing threshold
                                            dblProbTOOR_Step = dblProbTOOR_Step + Length_Step
                                            dblProbLDOR_Step = dblProbLDOR_Step + Length_Step * 1 'RW_threshold
                                            ' A marker caps the dispersion length at the sum so
                                            ' far plus Deltarisk for that marker and group.
                                            ' Example: 10 ft cells n, n, 1, n, n with Deltarisk(1,
                                            ' g) = 5 give a cap of 30 + 5 = 35, so the stored
                                            ' value is min(50, 35) = 35.
                                            dblRSARight = Math.Min(dblRSARight, dblProbLDOR_Step + GlobalVariables.Deltarisk(1, intAircraftgroup))
                                        Case "2" 'end of landing runway
                                            dblProbTOOR_Step = dblProbTOOR_Step + Length_Step
                                            dblProbLDOR_Step = dblProbLDOR_Step + Length_Step * 1 'RW_threshold
                                            dblRSARight = Math.Min(dblRSARight, dblProbLDOR_Step + GlobalVariables.Deltarisk(2, intAircraftgroup))
                                        Case "3" 'end of TOOR hold point
                                            dblProbTOOR_Step = dblProbTOOR_Step + Length_Step
                                            dblProbLDOR_Step = dblProbLDOR_Step + Length_Step * 1 'RW_threshold
                                            dblRSARight = Math.Min(dblRSARight, dblProbLDOR_Step + GlobalVariables.Deltarisk(3, intAircraftgroup))
                                        Case "4" 'end of landing hold point
                                            dblProbTOOR_Step = dblProbTOOR_Step + Length_Step
                                            dblProbLDOR_Step = dblProbLDOR_Step + Length_Step * 1 'RW_threshold
                                            dblRSARight = Math.Min(dblRSARight, dblProbLDOR_Step + GlobalVariables.Deltarisk(4, intAircraftgroup))
                                    End Select
                                Next intrun
                                ' Stores the data for the NOD
                                dblProbLDOR_Nproc(intLateDev, 1) = dblProbTOOR_Step 'approx phase
                                ' The smallest cap among the column's markers limits the stored
                                ' length.
                                dblProbLDOR_Nproc(intLateDev, 2) = Math.Min(dblProbLDOR_Step, dblRSARight) 'dispersion
                                dblProbLDOR_Nproc(intLateDev, 3) = 0
                                dblProbLDOR_Nproc(intLateDev, 4) = dblLateralPos
                                ' Always False in pass 1, so the capped weighted length is used.
                                If intArmCalcstep = 3 Then
                                    ' Lateral share of the column. c * |x| ^ d binds as c * (|x| ^
                                    ' d), and the difference between the exponentials at x and at
                                    ' x + Length_Step gives the band's weight, made positive by
                                    ' Math.Abs.
                                    dblTOORProb_Step = Math.Abs((Math.Exp(dblcoefc * Math.Abs(dblProbLDOR_Nproc(intLateDev, 4)) ^ dblcoefd) - Math.Exp(dblcoefc * Math.Abs(dblProbLDOR_Nproc(intLateDev, 4) + Length_Step) ^ dblcoefd)))
                                    dblProbRSA_I = (1 - Math.Exp(dblcoefa * (dblProbLDOR_Nproc(intLateDev, 1) ^ dblcoefb)))
                                    dblProbRSA(intArmCalcstep) = dblProbRSA(intArmCalcstep) + dblProbRSA_I * dblTOORProb_Step / 2
                                Else
                                    dblTOORProb_Step = Math.Abs((Math.Exp(dblcoefc * Math.Abs(dblProbLDOR_Nproc(intLateDev, 4)) ^ dblcoefd) - Math.Exp(dblcoefc * Math.Abs(dblProbLDOR_Nproc(intLateDev, 4) + Length_Step) ^ dblcoefd)))
                                    ' Longitudinal part: 1 - exp(a * (L * 1 * 1) ^ b), where L is
                                    ' the capped weighted length and both FLAP factors are 1.
                                    dblProbRSA_I = (1 - Math.Exp(dblcoefa * (dblProbLDOR_Nproc(intLateDev, 2) * dblXLDUS_Norm_FLAP * dblFind_FLAP) ^ dblcoefb))
                                    ' Each column adds its longitudinal value times its lateral
                                    ' share, halved. The total over all columns is this movement's
                                    ' result.
                                    dblProbRSA(intArmCalcstep) = dblProbRSA(intArmCalcstep) + dblProbRSA_I * dblTOORProb_Step / 2
                                End If

                            Next intLateDev

                            ' One row is appended for each movement whose aircraft was found.
                            recRSAprobRisk.AddNew()
                            recRSAprobRisk.Fields("NOD_ID").Value = recNODProb.Fields("NOD_ID").Value
                            recRSAprobRisk.Fields("RSA").Value = gstrRSACalcTotProb

                            recRSAprobRisk.Fields("P_LDOR").Value = recNODProb.Fields("P_LDOR").Value
                            ' RSA_Prob is the complement of the summed value, and Total_Prob
                            ' scales it by the movement's P_LDOR. Example: P_LDOR = 0.000001 and a
                            ' sum of 0.3 give RSA_Prob 0.7 and Total_Prob 0.0000007.
                            recRSAprobRisk.Fields("RSA_Prob").Value = 1 - dblProbRSA(intArmCalcstep)
                            recRSAprobRisk.Fields("Total_Prob").Value = recNODProb.Fields("P_LDOR").Value * (1 - dblProbRSA(intArmCalcstep))
                            recRSAprobRisk.Update()
' Skipped movements jump here, so no row is written for them and the recordset still advances.
NextNODProb1:
                            recNODProb.MoveNext()
                        Loop
CloseNODProb1:
                        recNODProb.Close()
                    ' Departure movements on the overrun runway ID, written out with P_TOOR; the
                    ' calculation is the same as in pass 1.
                    Case 2 'departures TOOR
                        strchar10 = "D" 'departures
                        strchar11 = strTotProbNOD
                        strSQL = "SELECT [NOD_Probabilities].NOD_ID, [NOD_Probabilities].P_LDOR, [NOD_Probabilities].P_LDUS, [NOD_Probabilities].P_TOOR, [NOD_Final].AIRCRAFT_TYPE FROM [NOD_Probabilities] INNER JOIN [NOD_Final] ON [NOD_Probabilities].NOD_ID = [NOD_Final].NOD_ID WHERE [NOD_Final].BOUND = """ & strchar10 & """ AND [NOD_Final].RUNWAY_ID = """ & Replace(strchar11, """", """""") & """"
                        recNODProb.Open(strSQL, dbproject) 'NOD Probabilities by NODs on parallel runway
                        If Not recNODProb.EOF Then recNODProb.MoveFirst()
                        Do Until recNODProb.EOF
                            ' Always true in this branch as well.
                            If intArmCalcstep <> 3 Then
                                strSQL = "SELECT [MTOW],[Wingspan] FROM [Aircraft] WHERE [ICAO_Code] = """ & Replace(recNODProb.Fields("AIRCRAFT_TYPE").Value & "", """", """""") & """"
                                recAircraft.Open(strSQL, dbMain)
                                If recAircraft.EOF Then
                                    recAircraft.Close()
                                    strSQL = "SELECT [MTOW],[Wingspan] FROM [Aircraft] WHERE [IATA_Code] = """ & Replace(recNODProb.Fields("AIRCRAFT_TYPE").Value & "", """", """""") & """"
                                    recAircraft.Open(strSQL, dbMain)
                                    If recAircraft.EOF Then
                                        recAircraft.Close()
                                        GoTo NextNODProb2
                                    End If
                                End If
                                If sngAvgEventLength = 0 Then
                                    dblACW = 1
                                Else
                                    dblACW = 0.46382189239332094 * (1 / (2 * sngAvgEventLength)) * (3.0057 - 6.8326 * Math.Log(recAircraft.Fields("MTOW").Value) / Math.Log(10) + 31.1482 * Math.Log(sngAvgEventLength) / Math.Log(10)) ^ 2
                                End If
                                intAircraftgroup = AircraftGroup(CSng(recAircraft.Fields("Wingspan").Value))
                                recAircraft.Close()
                            End If
                            dblProbRSA(intArmCalcstep) = 0
                            'loop thru the lateral dimensions calc'g the prob'ties along the way
                            For intLateDev = 1 To intwidth_ld Step 1
                                dblProbTOOR_Step = 0 'We add the prob' for every lateral division and compare the totals
                                dblProbLDOR_Step = 0 'compare approx phase idea with dispersion phase
                                dblProbLDUS_Step = 0
                                dblLateralPos = (intstart_ld + intLateDev - 1 - intAngRes) * Length_Step
                                dblRSARight = 99999999999999.0 'NOD deviation beyond this point is not allowed, RSA ends here

                                For intrun = 1 To intlength_rw Step 1 'longitunidinal direction
                                    'Determining NOD type For use in calculations
                                    Select Case strchar1(intrun, intLateDev, intAircraftgroup)
                                        Case "p" 'short of threshold
                                            dblProbTOOR_Step = dblProbTOOR_Step + Length_Step
                                            dblProbLDOR_Step = dblProbLDOR_Step + Length_Step * dblEfficNorm_TOOR 'runway_size
                                        Case "n" 'long of threshold
                                            dblProbTOOR_Step = dblProbTOOR_Step + Length_Step
                                            dblProbLDOR_Step = dblProbLDOR_Step + Length_Step * 1 'RW_threshold
                                        Case "e" 'event
                                            dblProbTOOR_Step = dblProbTOOR_Step + Length_Step
                                            dblProbLDOR_Step = dblProbLDOR_Step + Length_Step * dblACW
                                        Case "1" 'landing threshold
                                            dblProbTOOR_Step = dblProbTOOR_Step + Length_Step
                                            dblProbLDOR_Step = dblProbLDOR_Step + Length_Step * 1 'RW_threshold
                                            dblRSARight = Math.Min(dblRSARight, dblProbLDOR_Step + GlobalVariables.Deltarisk(1, intAircraftgroup))
                                        Case "2" 'end of landing runway
                                            dblProbTOOR_Step = dblProbTOOR_Step + Length_Step
                                            dblProbLDOR_Step = dblProbLDOR_Step + Length_Step * 1 'RW_threshold
                                            dblRSARight = Math.Min(dblRSARight, dblProbLDOR_Step + GlobalVariables.Deltarisk(2, intAircraftgroup))
                                        Case "3" 'end of TOOR hold point
                                            dblProbTOOR_Step = dblProbTOOR_Step + Length_Step
                                            dblProbLDOR_Step = dblProbLDOR_Step + Length_Step * 1 'RW_threshold
                                            dblRSARight = Math.Min(dblRSARight, dblProbLDOR_Step + GlobalVariables.Deltarisk(3, intAircraftgroup))
                                        Case "4" 'end of landing hold point
                                            dblProbTOOR_Step = dblProbTOOR_Step + Length_Step
                                            dblProbLDOR_Step = dblProbLDOR_Step + Length_Step * 1 'RW_threshold
                                            dblRSARight = Math.Min(dblRSARight, dblProbLDOR_Step + GlobalVariables.Deltarisk(4, intAircraftgroup))
                                    End Select
                                Next intrun
                                ' Stores the data for the NOD
                                dblProbLDOR_Nproc(intLateDev, 1) = dblProbTOOR_Step 'approx phase
                                ' Pass 2 also takes the capped weighted length, because the branch
                                ' below goes to the Else side.
                                dblProbLDOR_Nproc(intLateDev, 2) = Math.Min(dblProbLDOR_Step, dblRSARight) 'dispersion
                                dblProbLDOR_Nproc(intLateDev, 3) = 0
                                dblProbLDOR_Nproc(intLateDev, 4) = dblLateralPos
                                If intArmCalcstep = 3 Then
                                    dblTOORProb_Step = Math.Abs((Math.Exp(dblcoefc * Math.Abs(dblProbLDOR_Nproc(intLateDev, 4)) ^ dblcoefd) - Math.Exp(dblcoefc * Math.Abs(dblProbLDOR_Nproc(intLateDev, 4) + Length_Step) ^ dblcoefd)))
                                    dblProbRSA_I = (1 - Math.Exp(dblcoefa * (dblProbLDOR_Nproc(intLateDev, 1) ^ dblcoefb)))
                                    dblProbRSA(intArmCalcstep) = dblProbRSA(intArmCalcstep) + dblProbRSA_I * dblTOORProb_Step / 2
                                Else
                                    dblTOORProb_Step = Math.Abs((Math.Exp(dblcoefc * Math.Abs(dblProbLDOR_Nproc(intLateDev, 4)) ^ dblcoefd) - Math.Exp(dblcoefc * Math.Abs(dblProbLDOR_Nproc(intLateDev, 4) + Length_Step) ^ dblcoefd)))
                                    dblProbRSA_I = (1 - Math.Exp(dblcoefa * (dblProbLDOR_Nproc(intLateDev, 2) * dblXLDUS_Norm_FLAP * dblFind_FLAP) ^ dblcoefb))
                                    dblProbRSA(intArmCalcstep) = dblProbRSA(intArmCalcstep) + dblProbRSA_I * dblTOORProb_Step / 2
                                End If

                            Next intLateDev

                            recRSAprobRisk.AddNew()
                            recRSAprobRisk.Fields("NOD_ID").Value = recNODProb.Fields("NOD_ID").Value
                            recRSAprobRisk.Fields("RSA").Value = gstrRSACalcTotProb

                            ' Same layout as pass 1, but the movement probability comes from
                            ' P_TOOR and is written to the P_TOOR field.
                            recRSAprobRisk.Fields("P_TOOR").Value = recNODProb.Fields("P_TOOR").Value
                            recRSAprobRisk.Fields("RSA_Prob").Value = 1 - dblProbRSA(intArmCalcstep)
                            recRSAprobRisk.Fields("Total_Prob").Value = recNODProb.Fields("P_TOOR").Value * (1 - dblProbRSA(intArmCalcstep))
                            recRSAprobRisk.Update()
' Movements without a known aircraft resume here with no row written.
NextNODProb2:
                            recNODProb.MoveNext()
                        Loop
CloseNODProb2:
                        recNODProb.Close()
                    ' Arrival movements on the undershoot runway ID from RWYtoRSA "US", written
                    ' out with P_LDUS.
                    Case 3 'arrivals
                        strchar10 = "A" 'arrivals
                        strchar11 = strTotProbNOD_US
                        strSQL = "SELECT [NOD_Probabilities].NOD_ID, [NOD_Probabilities].P_LDOR, [NOD_Probabilities].P_LDUS, [NOD_Probabilities].P_TOOR, [NOD_Final].AIRCRAFT_TYPE FROM [NOD_Probabilities] INNER JOIN [NOD_Final] ON [NOD_Probabilities].NOD_ID = [NOD_Final].NOD_ID WHERE [NOD_Final].BOUND = """ & strchar10 & """ AND [NOD_Final].RUNWAY_ID = """ & Replace(strchar11, """", """""") & """"
                        recNODProb.Open(strSQL, dbproject) 'NOD Probabilities by NODs on parallel runway
                        If Not recNODProb.EOF Then recNODProb.MoveFirst()
                        Do Until recNODProb.EOF
                            ' Pass 3 looks the aircraft up too: intAircraftgroup picks the grid
                            ' layer for each undershoot movement. dblACW does not matter here
                            ' because only column 1 is used.
                            If intArmCalcstep = 3 Then
                                strSQL = "SELECT [MTOW],[Wingspan] FROM [Aircraft] WHERE [ICAO_Code] = """ & Replace(recNODProb.Fields("AIRCRAFT_TYPE").Value & "", """", """""") & """"
                                recAircraft.Open(strSQL, dbMain)
                                If recAircraft.EOF Then
                                    recAircraft.Close()
                                    strSQL = "SELECT [MTOW],[Wingspan] FROM [Aircraft] WHERE [IATA_Code] = """ & Replace(recNODProb.Fields("AIRCRAFT_TYPE").Value & "", """", """""") & """"
                                    recAircraft.Open(strSQL, dbMain)
                                    If recAircraft.EOF Then
                                        recAircraft.Close()
                                        GoTo NextNODProb3
                                    End If
                                End If
                                If sngAvgEventLength = 0 Then
                                    dblACW = 1
                                Else
                                    dblACW = 0.46382189239332094 * (1 / (2 * sngAvgEventLength)) * (3.0057 - 6.8326 * Math.Log(recAircraft.Fields("MTOW").Value) / Math.Log(10) + 31.1482 * Math.Log(sngAvgEventLength) / Math.Log(10)) ^ 2
                                End If
                                intAircraftgroup = AircraftGroup(CSng(recAircraft.Fields("Wingspan").Value))
                                recAircraft.Close()
                            End If
                            dblProbRSA(intArmCalcstep) = 0
                            'loop thru the lateral dimensions calc'g the prob'ties along the way
                            For intLateDev = 1 To intwidth_ld Step 1
                                dblProbTOOR_Step = 0 'We add the prob' for every lateral division and compare the totals
                                dblProbLDOR_Step = 0 'compare approx phase idea with dispersion phase
                                dblProbLDUS_Step = 0
                                dblLateralPos = (intstart_ld + intLateDev - 1 - intAngRes) * Length_Step
                                dblRSARight = 99999999999999.0 'NOD deviation beyond this point is not allowed, RSA ends here
                                For intrun = 1 To intlength_rw Step 1 'longitunidinal direction
                                    'Determining NOD type For use in calculations
                                    Select Case strchar1(intrun, intLateDev, intAircraftgroup)
                                        Case "p" 'short of threshold
                                            dblProbTOOR_Step = dblProbTOOR_Step + Length_Step
                                            dblProbLDOR_Step = dblProbLDOR_Step + Length_Step * dblEfficNorm_TOOR 'runway_size
                                        Case "n" 'long of threshold
                                            dblProbTOOR_Step = dblProbTOOR_Step + Length_Step
                                            dblProbLDOR_Step = dblProbLDOR_Step + Length_Step * 1 'RW_threshold
                                        Case "e" 'event
                                            dblProbTOOR_Step = dblProbTOOR_Step + Length_Step
                                            dblProbLDOR_Step = dblProbLDOR_Step + Length_Step * dblACW
                                        Case "1" 'landing threshold
                                            dblProbTOOR_Step = dblProbTOOR_Step + Length_Step
                                            dblProbLDOR_Step = dblProbLDOR_Step + Length_Step * 1 'RW_threshold
                                            dblRSARight = Math.Min(dblRSARight, dblProbLDOR_Step + GlobalVariables.Deltarisk(1, intAircraftgroup))
                                        Case "2" 'end of landing runway
                                            dblProbTOOR_Step = dblProbTOOR_Step + Length_Step
                                            dblProbLDOR_Step = dblProbLDOR_Step + Length_Step * 1 'RW_threshold
                                            dblRSARight = Math.Min(dblRSARight, dblProbLDOR_Step + GlobalVariables.Deltarisk(2, intAircraftgroup))
                                        Case "3" 'end of TOOR hold point
                                            dblProbTOOR_Step = dblProbTOOR_Step + Length_Step
                                            dblProbLDOR_Step = dblProbLDOR_Step + Length_Step * 1 'RW_threshold
                                            dblRSARight = Math.Min(dblRSARight, dblProbLDOR_Step + GlobalVariables.Deltarisk(3, intAircraftgroup))
                                        Case "4" 'end of landing hold point
                                            dblProbTOOR_Step = dblProbTOOR_Step + Length_Step
                                            dblProbLDOR_Step = dblProbLDOR_Step + Length_Step * 1 'RW_threshold
                                            dblRSARight = Math.Min(dblRSARight, dblProbLDOR_Step + GlobalVariables.Deltarisk(4, intAircraftgroup))
                                    End Select
                                Next intrun
                                ' Stores the data for the NOD
                                dblProbLDOR_Nproc(intLateDev, 1) = dblProbTOOR_Step 'approx phase
                                ' Column 2 is still stored, but pass 3 takes its longitudinal
                                ' value from column 1.
                                dblProbLDOR_Nproc(intLateDev, 2) = Math.Min(dblProbLDOR_Step, dblRSARight) 'dispersion
                                dblProbLDOR_Nproc(intLateDev, 3) = 0
                                dblProbLDOR_Nproc(intLateDev, 4) = dblLateralPos
                                If intArmCalcstep = 3 Then
                                    dblTOORProb_Step = Math.Abs((Math.Exp(dblcoefc * Math.Abs(dblProbLDOR_Nproc(intLateDev, 4)) ^ dblcoefd) - Math.Exp(dblcoefc * Math.Abs(dblProbLDOR_Nproc(intLateDev, 4) + Length_Step) ^ dblcoefd)))
                                    ' Uses the unweighted length from column 1, so the 'p' and 'e'
                                    ' weights and the marker caps have no effect in this pass.
                                    dblProbRSA_I = (1 - Math.Exp(dblcoefa * (dblProbLDOR_Nproc(intLateDev, 1) ^ dblcoefb)))
                                    dblProbRSA(intArmCalcstep) = dblProbRSA(intArmCalcstep) + dblProbRSA_I * dblTOORProb_Step / 2
                                Else
                                    dblTOORProb_Step = Math.Abs((Math.Exp(dblcoefc * Math.Abs(dblProbLDOR_Nproc(intLateDev, 4)) ^ dblcoefd) - Math.Exp(dblcoefc * Math.Abs(dblProbLDOR_Nproc(intLateDev, 4) + Length_Step) ^ dblcoefd)))
                                    dblProbRSA_I = (1 - Math.Exp(dblcoefa * (dblProbLDOR_Nproc(intLateDev, 2) * dblXLDUS_Norm_FLAP * dblFind_FLAP) ^ dblcoefb))
                                    dblProbRSA(intArmCalcstep) = dblProbRSA(intArmCalcstep) + dblProbRSA_I * dblTOORProb_Step / 2
                                End If

                            Next intLateDev

                            recRSAprobRisk.AddNew()
                            recRSAprobRisk.Fields("NOD_ID").Value = recNODProb.Fields("NOD_ID").Value
                            recRSAprobRisk.Fields("RSA").Value = gstrRSACalcTotProb

                            ' P_LDUS is copied into the row and feeds Total_Prob.
                            recRSAprobRisk.Fields("P_LDUS").Value = recNODProb.Fields("P_LDUS").Value
                            recRSAprobRisk.Fields("RSA_Prob").Value = 1 - dblProbRSA(intArmCalcstep)
                            recRSAprobRisk.Fields("Total_Prob").Value = recNODProb.Fields("P_LDUS").Value * (1 - dblProbRSA(intArmCalcstep))
                            recRSAprobRisk.Update()
' Movements whose aircraft type matches neither code resume here with no row written.
NextNODProb3:
                            recNODProb.MoveNext()
                        Loop
CloseNODProb3:
                        recNODProb.Close()
                End Select
                dblProbRSA(intArmCalcstep) = 0
                intcounter = intcounter + 1
                ' Progress advances one step per finished pass, up to the maximum of 3.
                frmProgress.ProgressBar1.Value = intcounter
            Next intArmCalcstep
            ' Reset and hidden so the next runway starts its own three steps.
            frmProgress.ProgressBar1.Value = 0
            frmProgress.Visible = False
            ' All three passes are written for this runway; the table is reopened for the next
            ' runway.
            recRSAprobRisk.Close()
            recRWYCharact.MoveNext()
        Loop
        ' Reached only after every selected runway has run without an early exit.
        Dim recRWYCharactNODs As ADODB.Recordset
        recRWYCharactNODs = CreateObject("ADODB.Recordset")
        ' The runways flagged here are the selection computed above; for one runway the global
        ' still holds it.
        If gbolAllRSATotProb = True Then
            ' Same filter that selected the runways at the start. It is opened below with a
            ' dynamic cursor and optimistic locking so each row can be updated in place.
            strSQL = "SELECT * FROM [RWY_Characteristics] WHERE [Project ID] = " & gnumprojectID
        Else
            strSQL = "SELECT * FROM [RWY_Characteristics] WHERE [Project ID] = " & gnumprojectID & " AND [RWY_ID] = """ & Replace(gstrRSACalcTotProb, """", """""") & """"
        End If
        recRWYCharactNODs.Open(strSQL, dbMain, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        ' The same filter found rows at the start, so a first row is expected here.
        recRWYCharactNODs.MoveFirst()
        Do Until recRWYCharactNODs.EOF
            ' Sets CTRL_TotProbRisk to True on each selected runway row.
            recRWYCharactNODs.Fields("CTRL_TotProbRisk").Value = True
            recRWYCharactNODs.Update()
            recRWYCharactNODs.MoveNext()
        Loop
        recRWYCharactNODs.Close()

' The normal path and every early exit end here: dbproject, then dbMain, are closed and the Excel
' instance is quit.
CloseConnections:
        dbproject.Close()
        dbMain.Close()
        xlapp.Quit()

    End Sub

End Module
