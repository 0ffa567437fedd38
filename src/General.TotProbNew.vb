' Combines location-probability models with each runway's safety-area drawings to get an RSA
' probability per incident code, then multiplies it by each NOD record's incident probability and
' appends the products to RSA_Probabilities in the project database. TotProbNew reads the selected
' runway rows from the main database. For each runway it opens the overrun and undershoot drawing
' workbooks in one hidden Excel instance and scans a grid of cell codes into per-column lengths.
' Those lengths, with parameters from Location_Probability_Model_Parameters, are summed into
' totprobsq for codes 1 to 3; codes 4 and 5 use only the runway's side widths. Only after every
' selected runway has been processed does it set CTRL_TotProb on those runway rows. QuoteSqlText
' builds the quoted text literals used in the SQL filters.
Imports Microsoft.Office.Interop

Partial Module General

    Public Sub TotProbNew()

        Dim strDX As String
        ' Both arrays are used from index 1. strFileName(1) and strFileName(2) hold the overrun
        ' drawing path and strFileName(3) the undershoot path, so incident code i reads
        ' strFileName(i). tblNames holds the five incident codes in that same order.
        Dim strFileName(3) As String, tblNames(5) As String
        Dim tmpBoolean As Boolean
        Dim dbMain As ADODB.Connection
        Dim dbProject As ADODB.Connection
        ' success and m_adjust (declared below) multiply the weighted cell lengths before they
        ' enter the x exponentials. Both are recomputed at the top of each runway pass.
        Dim success As Double
        Dim debvalue As Double
        Dim fltProgVal As Single
        Dim PrgBar As ProgressBar
        Dim i As Integer
        ' totprobsq(i) is the running sum for incident code i. It lives for the whole run, across
        ' runways, so each code's entry has to be cleared once that code's results are written.
        Dim totprobsq(5) As Double
        Dim m_adjust As Double
        Dim RSA As Double
        Dim rs1 As ADODB.Recordset
        ' For each scanned drawing column: x(row, 1) sums RSA for every coded cell, and x(row, 2)
        ' and x(row, 3) sum RSA weighted by the code's factor. x(row, 4) holds the column's signed
        ' distance. Index 0 is not used, and ReDim resizes the array to each drawing's column
        ' count.
        Dim x(120, 4) As Double
        ' lg1(row) collects only the 'e' cell lengths in the True branch. This keeps them out of
        ' x(row, 2) so they can later be rescaled by a per-aircraft mfactor.
        Dim lg1(120) As Double
        Dim rs As ADODB.Recordset
        Dim tmp4 As Integer
        Dim strProb1_RSALoc As String
        Dim elevation As Double, temperature As Double
        Dim pFactor As Double, factorN As Double
        Dim rowOffset As Integer, colOffset As Integer
        Dim strRSA_OR As String, strRSA_US As String
        Dim x_dist1 As Double, y_dist1 As Double, overr As Double
        ' parrat first sums the RSA of every 'e' cell in a drawing and is then divided by k, the
        ' number of columns holding at least one 'e'. rxok is the per-column flag that stops a
        ' column from raising k twice.
        Dim mfactor As Double, parrat As Single, rxok As Boolean
        ' bio and biopen are the first and last worksheet columns of the scan. col11 sets how many
        ' grid rows are read per column, and rowrej holds that row count.
        Dim bio As Integer, biopen As Integer, col11 As Integer, rowrej As Integer, k As Integer

        Dim mywb As Excel.Workbook
        Dim mywst As Excel.Worksheet
        Dim myrng1 As Excel.Range

        Dim maxrows As Integer, imyrow As Integer

        ' The code uses two Jet connections. dbMain supplies runway characteristics, model
        ' parameters and aircraft MTOW, and it receives the CTRL_TotProb flag. dbProject supplies
        ' the NOD records and receives the result rows.
        dbMain = New ADODB.Connection
        dbMain.Provider = "Microsoft.Jet.OLEDB.4.0"
        dbMain.Open(GlobalVariables.gdbmainname)

        dbProject = New ADODB.Connection
        dbProject.Provider = "Microsoft.Jet.OLEDB.4.0"
        dbProject.Open(GlobalVariables.gdbproject)

        ' rsIncident, rec, rs1 and rsResults are reused many times. Each Open on them must be
        ' matched by a Close before the same object is opened again, which is why every branch
        ' below closes its recordset even when it returned no rows.
        Dim rsIncident As ADODB.Recordset = CreateObject("ADODB.Recordset")
        Dim rec As ADODB.Recordset = CreateObject("ADODB.Recordset")
        Dim rsProb As ADODB.Recordset = CreateObject("ADODB.Recordset")
        Dim rsResults As ADODB.Recordset = CreateObject("ADODB.Recordset")
        rs1 = CreateObject("ADODB.Recordset")

        Dim xa, xb, ya, yb, x_adj, y_adj, x_dist, y_dist, rx, ry As Double

        'Excel Application ready for drawings
        Dim XL1 As Excel.Application
        ' A single hidden Excel instance opens every drawing workbook for every runway. It is quit
        ' at End1.
        XL1 = CreateObject("Excel.Application")
        XL1.Visible = False


        'For "All RWYs" option
        If GlobalVariables.gbolAllRSATotProb = True Then

            ' All-runways mode selects every runway row of the project. Otherwise only the runway
            ' named in gstrRSACalcTotProb is read, quoted through QuoteSqlText.
            rsProb.Open("SELECT * FROM [RWY_Characteristics] WHERE [Project ID] = " & GlobalVariables.gnumprojectID, dbMain)

        Else

            rsProb.Open("SELECT * FROM [RWY_Characteristics] WHERE [Project ID] = " & GlobalVariables.gnumprojectID & " AND [RWY_ID] = " & QuoteSqlText(GlobalVariables.gstrRSACalcTotProb), dbMain)

        End If


        If Not rsProb.EOF Then rsProb.MoveFirst()


        ' An empty selection shows a warning and falls through to End1. In that case no result
        ' rows are written and no CTRL_TotProb flag is set.
        If rsProb.EOF = True Then

            MessageBox.Show("Selected RSA has not been defined.", "Data required", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            rsProb.Close()

        Else

            ' The progress form is created only when at least one runway row exists. It is reused
            ' for every runway and every incident code.
            PrgBar = New ProgressBar

            'Popup Progress bar
            PrgBar.Width = 500
            PrgBar.ProgressBar1.Left = 115

            ' One pass per runway row: check that both drawing file names are filled, open the
            ' results table, run codes 1 to 3 from the drawings, run codes 4 and 5 from the side
            ' widths, then close the results table and move to the next row.
            Do While rsProb.EOF = False

                ' The global runway ID is overwritten with the current row's ID. It is written
                ' into the RSA field of every result row, and it is used directly as RUNWAY_ID for
                ' codes 4 and 5.
                GlobalVariables.gstrRSACalcTotProb = rsProb.Fields("RWY_ID").Value

                ' Appending an empty string makes a null value and a blank file name both fail
                ' this check. A missing name stops the whole run, including runways not yet
                ' processed, but rows already updated for earlier runways stay in
                ' RSA_Probabilities.
                If rsProb.Fields("RSA_file_overrun").Value & "" = "" Then

                    MessageBox.Show("Geometric drawing of RSA " & GlobalVariables.gstrRSACalcTotProb & " for overruns was not found. Please verify if a drawing excel file has been created for it.", "Data required", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                    ' rsProb is closed here because the jump to End1 skips its normal handling.
                    ' rsResults is not open at this point, since it is opened only after both name
                    ' checks pass and was closed at the end of the previous pass.
                    rsProb.Close()

                    PrgBar.Visible = False

                    GoTo End1

                Else

                    ' Codes 1 and 2 (LDOR and TOOR) both read the overrun drawing, so indexes 1
                    ' and 2 get the same path.
                    strFileName(1) = Application.StartupPath & "\My RSA Projects\" & GlobalVariables.gstrprojectfolder & "\RSA Drawings\" & rsProb.Fields("RSA_file_overrun").Value
                    strFileName(2) = Application.StartupPath & "\My RSA Projects\" & GlobalVariables.gstrprojectfolder & "\RSA Drawings\" & rsProb.Fields("RSA_file_overrun").Value

                End If

                ' The undershoot drawing is checked even when the overrun drawing exists. Both
                ' must be named before any calculation starts for this runway.
                If rsProb.Fields("RSA_file_undershoot").Value & "" = "" Then

                    MessageBox.Show("Geometric drawing of RSA " & GlobalVariables.gstrRSACalcTotProb & " for undershoots was not found. Please verify if a drawing excel file has been created for it.", "Data required", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                    rsProb.Close()

                    PrgBar.Visible = False

                    GoTo End1

                Else

                    strFileName(3) = Application.StartupPath & "\My RSA Projects\" & GlobalVariables.gstrprojectfolder & "\RSA Drawings\" & rsProb.Fields("RSA_file_undershoot").Value

                End If

                tblNames(1) = "LDOR"
                tblNames(2) = "TOOR"
                tblNames(3) = "LDUS"
                tblNames(4) = "LDVO"
                tblNames(5) = "TOVO"

                ' The two RWYtoRSA results are the RUNWAY_ID values used to filter NOD_Final. The
                ' OR result is used for codes 1 and 2, and the US result for code 3.
                strRSA_OR = RWYtoRSA(GlobalVariables.gstrRSACalcTotProb, "OR")
                strRSA_US = RWYtoRSA(GlobalVariables.gstrRSACalcTotProb, "US")

                ' The results table is opened once per runway, and every AddNew and Update pair
                ' below appends to it. It is closed at the end of the runway pass so the next pass
                ' can open it again.
                rsResults.Open("[RSA_Probabilities]", dbProject, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockOptimistic, -1)

                ' These inputs are fixed rather than read from the runway. With elevation 0 and
                ' temperature 15, m_adjust = 1/(0+1) = 1 and success = 1/(0.01*(15-(15-0))+1) = 1,
                ' so both scaling factors leave the lengths unchanged.
                elevation = 0
                temperature = 15
                factorN = 1
                m_adjust = 1 / (0.07 * elevation / 1000 + 1)
                success = 1 / (0.01 * (temperature - (15 - 1.981 * (elevation * 3.28083 / 1000))) + 1)
                pFactor = 1.1363636363636365
                ' rowOffset fixes which drawing column counts as distance zero. The column scanned
                ' for a row is bio+imyrow-1, so debvalue = (column-63)*RSA. With RSA 10, column 66
                ' gives 30 and column 60 gives -30.
                rowOffset = 63
                colOffset = 10

                'Get incidents probability models First
                For i = 1 To 3 'to calculate all type of incidents except LDVO and TOVO


                    ' The incident codes are fixed strings without embedded quotes, so wrapping
                    ' them in Chr(34) yields a valid literal. MoveFirst needs at least one
                    ' parameter row for the code, and only that first row is read.
                    rsIncident.Open("SELECT * FROM [Location_Probability_Model_Parameters] WHERE [Incident] = " & Chr(34) & tblNames(i) & Chr(34), dbMain)
                    rsIncident.MoveFirst()

                    'Variables for overshoots (relative to runways)... Question 11 of questionaire
                    xa = rsIncident.Fields("x_a_Raw").Value   'i.e. 0.2987856
                    xb = rsIncident.Fields("x_b_Raw").Value   'i.e. 3.75
                    ya = rsIncident.Fields("y_a_Raw").Value   'i.e. 10.3
                    yb = rsIncident.Fields("y_b_Raw").Value   'i.e. 286
                    x_adj = rsIncident.Fields("x_adj_factor").Value   'i.e. 0.93

                    rx = rsIncident.Fields("x_max_dist").Value   'Maximum distance

                    y_adj = rsIncident.Fields("y_adj_factor").Value   'i.e. 0.958
                    ry = rsIncident.Fields("y_max_dist").Value   'Maximum distance

                    rsIncident.Close()


                    ' Only the first worksheet of the drawing is read. Its cell DX2 chooses
                    ' between the two calculation branches below.
                    mywb = XL1.Workbooks.Open(strFileName(i))
                    mywst = mywb.Worksheets(1)

                    ' DX2 equal to "yes" selects the True branch, which handles 'e' cells
                    ' separately and rescales them per aircraft. Any other value, including an
                    ' empty cell, selects the False branch.
                    If mywst.Range("DX2").Value = "yes" Then

                        tmpBoolean = True

                    Else

                        tmpBoolean = False

                    End If

                    Select Case tmpBoolean

                        ' In the False branch each code gets one sum, built once from the drawing
                        ' and then written unchanged for every matching NOD record.
                        Case False

                            'Get RSA length
                            myrng1 = mywst.Range("E4")
                            ' RSA from E4 is the length of one grid cell. Every coded cell adds
                            ' RSA to the column sums, and each step to the next column moves
                            ' debvalue by RSA.
                            RSA = myrng1.Value

                            mfactor = 1

                            'Get indexes for matrix
                            myrng1 = mywst.Range("EB2")   'First Runway row in [EB2]
                            bio = myrng1.Value
                            myrng1 = mywst.Range("EB3")   'Last Runway row in [EB3]
                            biopen = myrng1.Value
                            myrng1 = mywst.Range("EB5")   'First RSA column in [EB5]
                            col11 = myrng1.Value

                            'Define the index for the loops
                            maxrows = biopen - bio + 1


                            ' maxrows = biopen-bio+1 columns are scanned, with rowrej = col11-10
                            ' grid rows in each. For example, bio 60, biopen 70 and col11 25 give
                            ' 11 columns of 15 cells each, read from rows 16 to 30.
                            rowrej = col11 - 11 + 1

                            ' ReDim without Preserve discards the previous drawing's values and
                            ' sizes x to this drawing's column count.
                            ReDim x(maxrows, 4)


                            fltProgVal = 0

                            'Progress bar settings for the calculation of the virtual RSA
                            PrgBar.ProgressBar1.Maximum = maxrows
                            PrgBar.ProgressBar1.Step = 5
                            PrgBar.Text = "Running RSA " & rsProb.Fields("RWY_ID").Value & " (" & tblNames(i) & "): " & "Calculating the virtual RSA..."

                            'Set Progress bar to zero
                            PrgBar.ProgressBar1.Value = 1
                            PrgBar.ProgressBar1.Value = fltProgVal
                            PrgBar.Visible = True


                            'Set the pointer to the original location, in order to select illegible cells and calculate probabilities.
                            myrng1 = mywst.Range("A15")


                            ' Each imyrow is one worksheet column, starting at column bio. Its
                            ' cells are classified and summed, and then the column's contribution
                            ' is added to totprobsq(i).
                            For imyrow = 1 To maxrows

                                x(imyrow, 1) = 0
                                x(imyrow, 2) = 0
                                x(imyrow, 3) = 0
                                ' debvalue is this column's signed distance. It is computed before
                                ' the cell scan and stored in x(imyrow, 4) after it.
                                debvalue = (bio + imyrow - 1 - rowOffset) * RSA

                                'Aircraft probabilities of Single deviations
                                For tmp4 = 1 To rowrej

                                    ' Offset from A15 reads row 15+tmp4 and column bio+imyrow-1,
                                    ' so the first scanned column is bio itself. Any text other
                                    ' than the four codes below, including an empty cell, adds
                                    ' nothing.
                                    strProb1_RSALoc = myrng1.Offset(0 + tmp4, bio + imyrow - 2).Value

                                    Select Case strProb1_RSALoc

                                        ' 'p' cells add RSA to the plain sum and RSA times pFactor
                                        ' to the weighted sums. 'n' and '3' add plain RSA to all
                                        ' three sums (factorN is 1), and 'e' adds RSA times
                                        ' mfactor, which is 1 in this branch. Example: with RSA
                                        ' 10, two 'p' cells and one 'n' give x1 = 30 and x2 =
                                        ' 2*10*pFactor+10.
                                        Case "p"
                                            x(imyrow, 1) = x(imyrow, 1) + RSA
                                            x(imyrow, 2) = x(imyrow, 2) + RSA * pFactor
                                            x(imyrow, 3) = x(imyrow, 3) + RSA * pFactor

                                        Case "n"
                                            x(imyrow, 1) = x(imyrow, 1) + RSA
                                            x(imyrow, 2) = x(imyrow, 2) + RSA * 1
                                            x(imyrow, 3) = x(imyrow, 3) + RSA * 1 * factorN

                                        Case "e"
                                            x(imyrow, 1) = x(imyrow, 1) + RSA
                                            x(imyrow, 2) = x(imyrow, 2) + RSA * mfactor
                                            x(imyrow, 3) = x(imyrow, 3) + RSA * mfactor

                                        Case "3"
                                            x(imyrow, 1) = x(imyrow, 1) + RSA
                                            x(imyrow, 2) = x(imyrow, 2) + RSA * 1
                                            x(imyrow, 3) = x(imyrow, 3) + RSA * 1 * factorN

                                    End Select

                                Next tmp4

                                'local distances from runway end
                                x(imyrow, 4) = debvalue

                                Select Case i

                                    ' In VB, ^ binds tighter than *, so each Exp receives ya times
                                    ' the distance raised to yb. For the column at distance 0 that
                                    ' term is Exp(0) = 1, so y_dist = (1-y_adj)+y_adj = 1 and
                                    ' x_dist = |1 - y_dist1*Exp(ya*RSA^yb)|. In this case x_dist1
                                    ' uses the weighted sum, while overr uses the plain sum plus
                                    ' one cell, x(imyrow,1)+RSA.
                                    Case 3

                                        'Probabilities of overrun calculated by Lognormal
                                        y_dist = (1 - y_adj) * Math.Exp(ya * (Math.Abs(x(imyrow, 4))) ^ yb) + y_adj

                                        'Probabilities of overshoot 'considers the aircraft full deviation
                                        y_dist1 = (1 - y_adj) * Math.Exp(ya * (Math.Abs(x(imyrow, 4) + RSA)) ^ yb) + y_adj

                                        'Calculates the density difference
                                        x_dist = Math.Abs(y_dist * Math.Exp(ya * (Math.Abs(x(imyrow, 4))) ^ yb) - y_dist1 * Math.Exp(ya * (Math.Abs(x(imyrow, 4) + RSA)) ^ yb))


                                        'Probabilities of overshoot 'considers the aircraft full deviation
                                        x_dist1 = (1 - x_adj) * Math.Exp(xa * (x(imyrow, 2) * m_adjust * success) ^ xb) + x_adj

                                        'Probabilities of overshoot 'applies single deviations of aircraft
                                        overr = 1 - Math.Exp(xa * (x(imyrow, 1) + RSA) ^ xb) * x_dist1

                                        'Total probability of overrun (0 and 150 meters from runway end)
                                        totprobsq(i) = totprobsq(i) + overr * x_dist / 2      ' 2 sides


                                    ' Codes 1 and 2 use the same y terms as code 3. Their x
                                    ' exponentials both take the weighted sum x(imyrow,2) scaled
                                    ' by m_adjust and success.
                                    Case Else

                                        'Probabilities of overrun calculated by Lognormal
                                        y_dist = (1 - y_adj) * Math.Exp(ya * (Math.Abs(x(imyrow, 4))) ^ yb) + y_adj

                                        'Probabilities of overshoot 'considers the aircraft full deviation
                                        y_dist1 = (1 - y_adj) * Math.Exp(ya * (Math.Abs(x(imyrow, 4) + RSA)) ^ yb) + y_adj

                                        'Calculates the density difference
                                        x_dist = Math.Abs(y_dist * Math.Exp(ya * (Math.Abs(x(imyrow, 4))) ^ yb) - y_dist1 * Math.Exp(ya * (Math.Abs(x(imyrow, 4) + RSA)) ^ yb))


                                        'Probabilities of overshoot 'considers the aircraft full deviation
                                        x_dist1 = (1 - x_adj) * Math.Exp(xa * ((x(imyrow, 2) * m_adjust * success)) ^ xb) + x_adj

                                        'Probabilities of overshoot 'applies single deviations of aircraft
                                        overr = 1 - Math.Exp(xa * ((x(imyrow, 2) * m_adjust * success)) ^ xb) * x_dist1

                                        'Total probability of overshoot (0 and 150 meters from runway end)
                                        totprobsq(i) = totprobsq(i) + overr * x_dist / 2

                                End Select

                                ' One step per column, matching the maxrows maximum set before the
                                ' scan.
                                fltProgVal = fltProgVal + 1
                                'Progress bar 
                                PrgBar.ProgressBar1.Value = fltProgVal

                            Next imyrow

                            'Pointer is set to noll
                            myrng1 = Nothing

                            'Close the drawing excel file
                            mywb.Close()

                            fltProgVal = 0
                            ' The bar is reused for the write phase with a maximum of 1. It is
                            ' shown empty while the NOD records are written and set to 1
                            ' afterwards.
                            PrgBar.ProgressBar1.Maximum = 1
                            PrgBar.ProgressBar1.Step = 1

                            'Progress bar
                            PrgBar.Visible = True
                            PrgBar.Text = "Running RSA " & rsProb.Fields("RWY_ID").Value & " (" & tblNames(i) & "): " & "Calculating total probability..."

                            'Set Progress bar to zero
                            PrgBar.ProgressBar1.Value = 1
                            PrgBar.ProgressBar1.Value = fltProgVal

                            'Total probability of the runway
                            Select Case i

                                ' Case 1 writes LDOR results: NOD records with BOUND A on the
                                ' overrun RSA ID. Every record gets the same RSA_Prob,
                                ' 1-totprobsq(1), and its Total_Prob is its P_LDOR times that
                                ' value. Example: totprobsq 0.2 and P_LDOR 0.001 give RSA_Prob 0.8
                                ' and Total_Prob 0.0008.
                                Case Is = 1

                                    strDX = "A"
                                    strProb1_RSALoc = strRSA_OR

                                    ' The inner join returns only NOD records present in both
                                    ' tables with the given BOUND and RUNWAY_ID. strDX is a fixed
                                    ' letter, and the runway ID goes through QuoteSqlText.
                                    rec.Open("SELECT [NOD_Probabilities].NOD_ID, [NOD_Probabilities].P_LDOR, [NOD_Probabilities].P_LDUS, [NOD_Probabilities].P_TOOR FROM [NOD_Probabilities] INNER JOIN [NOD_Final] ON [NOD_Probabilities].NOD_ID = [NOD_Final].NOD_ID WHERE [NOD_Final].BOUND = " & Chr(34) & strDX & Chr(34) & " AND [NOD_Final].RUNWAY_ID = " & QuoteSqlText(strProb1_RSALoc), dbProject)

                                    ' No matching records means nothing is written for this code.
                                    ' rec is still closed afterwards so the next case can open it.
                                    If rec.EOF = False Then

                                        rec.MoveFirst()

                                        Do While rec.EOF = False

                                            ' Each AddNew and Update pair appends one row. Among
                                            ' the code columns, only the one belonging to this
                                            ' code (here P_LDOR) is filled.
                                            rsResults.AddNew()
                                            rsResults.Fields("NOD_ID").Value = rec.Fields("NOD_ID").Value
                                            rsResults.Fields("RSA").Value = GlobalVariables.gstrRSACalcTotProb
                                            rsResults.Fields("P_LDOR").Value = rec.Fields("P_LDOR").Value
                                            rsResults.Fields("RSA_Prob").Value = 1 - totprobsq(i)
                                            rsResults.Fields("Total_Prob").Value = rec.Fields("P_LDOR").Value * (1 - totprobsq(i))
                                            rsResults.Update()
                                            rec.MoveNext()

                                        Loop

                                    End If

                                    rec.Close()

                                ' Case 2 writes TOOR results. It uses BOUND D on the same overrun
                                ' RSA ID and stores P_TOOR times 1-totprobsq(2).
                                Case Is = 2

                                    strDX = "D"
                                    strProb1_RSALoc = strRSA_OR

                                    rec.Open("SELECT [NOD_Probabilities].NOD_ID, [NOD_Probabilities].P_LDOR, [NOD_Probabilities].P_LDUS, [NOD_Probabilities].P_TOOR FROM [NOD_Probabilities] INNER JOIN [NOD_Final] ON [NOD_Probabilities].NOD_ID = [NOD_Final].NOD_ID WHERE [NOD_Final].BOUND = " & Chr(34) & strDX & Chr(34) & " AND [NOD_Final].RUNWAY_ID = " & QuoteSqlText(strProb1_RSALoc), dbProject)

                                    If rec.EOF = False Then

                                        rec.MoveFirst()

                                        Do While rec.EOF = False

                                            rsResults.AddNew()
                                            rsResults.Fields("NOD_ID").Value = rec.Fields("NOD_ID").Value
                                            rsResults.Fields("RSA").Value = GlobalVariables.gstrRSACalcTotProb
                                            rsResults.Fields("P_TOOR").Value = rec.Fields("P_TOOR").Value
                                            rsResults.Fields("RSA_Prob").Value = 1 - totprobsq(i)
                                            rsResults.Fields("Total_Prob").Value = rec.Fields("P_TOOR").Value * (1 - totprobsq(i))
                                            rsResults.Update()
                                            rec.MoveNext()

                                        Loop

                                    End If

                                    rec.Close()


                                ' Case 3 writes LDUS results. It uses BOUND A on the undershoot
                                ' RSA ID and stores P_LDUS times 1-totprobsq(3).
                                Case Is = 3

                                    strDX = "A"
                                    strProb1_RSALoc = strRSA_US

                                    rec.Open("SELECT [NOD_Probabilities].NOD_ID, [NOD_Probabilities].P_LDOR, [NOD_Probabilities].P_LDUS, [NOD_Probabilities].P_TOOR FROM [NOD_Probabilities] INNER JOIN [NOD_Final] ON [NOD_Probabilities].NOD_ID = [NOD_Final].NOD_ID WHERE [NOD_Final].BOUND = " & Chr(34) & strDX & Chr(34) & " AND [NOD_Final].RUNWAY_ID = " & QuoteSqlText(strProb1_RSALoc), dbProject)

                                    If rec.EOF = False Then
                                        rec.MoveFirst()
                                        Do While rec.EOF = False

                                            rsResults.AddNew()
                                            rsResults.Fields("NOD_ID").Value = rec.Fields("NOD_ID").Value
                                            rsResults.Fields("RSA").Value = GlobalVariables.gstrRSACalcTotProb
                                            rsResults.Fields("P_LDUS").Value = rec.Fields("P_LDUS").Value
                                            rsResults.Fields("RSA_Prob").Value = 1 - totprobsq(i)
                                            rsResults.Fields("Total_Prob").Value = rec.Fields("P_LDUS").Value * (1 - totprobsq(i))
                                            rsResults.Update()
                                            rec.MoveNext()

                                        Loop

                                    End If

                                    rec.Close()

                            End Select

                            ' Marks the write phase complete before the code's sum is cleared.
                            fltProgVal = 1
                            PrgBar.ProgressBar1.Value = fltProgVal

                        ' In the True branch, 'e' cells are kept out of the weighted sum and
                        ' collected in lg1 and parrat. Codes 1 and 2 are then recomputed for each
                        ' NOD record with an mfactor derived from that record's aircraft MTOW,
                        ' while code 3 still uses one drawing-wide sum.
                        Case True

                            mywb = XL1.Workbooks.Open(strFileName(i))
                            mywst = mywb.Worksheets(1)

                            'Get RSA length
                            myrng1 = mywst.Range("E4")
                            RSA = myrng1.Value


                            ' This starting value of 1 is replaced for each NOD record of codes 1
                            ' and 2 before it is used.
                            mfactor = 1

                            'Get indexes for matrix
                            myrng1 = mywst.Range("EB2")   'First Runway row in [EB2]
                            bio = myrng1.Value
                            myrng1 = mywst.Range("EB3")   'Last Runway row in [EB3]
                            biopen = myrng1.Value
                            myrng1 = mywst.Range("EB5")   'First RSA column in [EB5]
                            col11 = myrng1.Value

                            'Define the index for the loops
                            maxrows = biopen - bio + 1

                            rowrej = col11 - 11 + 1

                            ' k and parrat start from zero for each drawing, because both are
                            ' totals over this drawing's scan that are averaged at its end.
                            k = 0
                            fltProgVal = 0

                            'Progress bar settings for the calculation of the virtual RSA
                            PrgBar.ProgressBar1.Maximum = maxrows
                            PrgBar.ProgressBar1.Step = 5
                            PrgBar.Text = "Running RSA " & rsProb.Fields("RWY_ID").Value & " (" & tblNames(i) & "): " & "Calculating the virtual RSA..."

                            'Set Progress bar to zero
                            PrgBar.ProgressBar1.Value = 1
                            PrgBar.ProgressBar1.Value = fltProgVal
                            PrgBar.Visible = True

                            'Reinitiliaze the arrays
                            ReDim x(maxrows, 4)
                            ' lg1 accumulates with +=, so it must start at zero for each drawing.
                            ' ReDim without Preserve provides that.
                            ReDim lg1(maxrows)

                            'Set the pointer to the original location, in order to select illegible cells and calculate probabilities.
                            myrng1 = mywst.Range("A15")

                            parrat = 0


                            For imyrow = 1 To maxrows

                                ' rxok is reset for each column, so k ends up as the number of
                                ' columns holding at least one 'e' cell.
                                rxok = False  'Residence probability between 0 and 300 meters is verified to avoid repeated add
                                x(imyrow, 1) = 0
                                x(imyrow, 2) = 0
                                x(imyrow, 3) = 0
                                debvalue = (bio + imyrow - 1 - rowOffset) * RSA

                                'Aircraft probabilities of Single deviations
                                For tmp4 = 1 To rowrej

                                    strProb1_RSALoc = myrng1.Offset(0 + tmp4, bio + imyrow - 2).Value

                                    Select Case strProb1_RSALoc

                                        Case "p"
                                            x(imyrow, 1) = x(imyrow, 1) + RSA
                                            x(imyrow, 2) = x(imyrow, 2) + RSA * pFactor
                                            x(imyrow, 3) = x(imyrow, 3) + RSA * pFactor

                                        Case "n"
                                            x(imyrow, 1) = x(imyrow, 1) + RSA
                                            x(imyrow, 2) = x(imyrow, 2) + RSA * 1
                                            x(imyrow, 3) = x(imyrow, 3) + RSA * 1 * factorN

                                        ' 'e' cells add RSA only to the plain sum x(imyrow,1), to
                                        ' lg1 and to parrat. x(imyrow,2) and x(imyrow,3) keep
                                        ' their previous values.
                                        Case "e"
                                            x(imyrow, 1) = x(imyrow, 1) + RSA
                                            x(imyrow, 2) = x(imyrow, 2)
                                            x(imyrow, 3) = x(imyrow, 3)

                                            lg1(imyrow) = lg1(imyrow) + RSA
                                            parrat = parrat + RSA

                                            ' Only the first 'e' cell of a column raises k.
                                            ' Example: with RSA 10, one column with two 'e' cells
                                            ' and another with one give parrat 30 and k 2, so the
                                            ' average after the scan is 15.
                                            If rxok = False Then

                                                k = k + 1
                                                rxok = True

                                            End If

                                        Case "3"
                                            x(imyrow, 1) = x(imyrow, 1) + RSA
                                            x(imyrow, 2) = x(imyrow, 2) + RSA * 1
                                            x(imyrow, 3) = x(imyrow, 3) + RSA * 1 * factorN

                                    End Select

                                Next tmp4

                                ' The stored distance is reused later when codes 1 and 2 rebuild
                                ' their sums for each aircraft.
                                x(imyrow, 4) = debvalue

                                ' During the scan only code 3 adds to totprobsq. For codes 1 and 2
                                ' the sum is built later, once per NOD record, because it depends
                                ' on the aircraft.
                                Select Case i

                                    ' Here x_dist is the unweighted difference of the y
                                    ' exponentials across one cell. y_dist is derived from x_dist,
                                    ' and their product weights overr. Both x exponentials take
                                    ' x(imyrow,1)+RSA, so 'e' cells count at full length for code
                                    ' 3.
                                    Case 3

                                        'Probabilities of overshoot 'considers the aircraft full deviation
                                        x_dist = Math.Abs(Math.Exp(ya * (Math.Abs(x(imyrow, 4))) ^ yb) - Math.Exp(ya * (Math.Abs(x(imyrow, 4) + RSA)) ^ yb))

                                        'Probabilities of overshoot 'applies single deviations of aircraft
                                        y_dist = (1 - y_adj) * x_dist + y_adj

                                        'Probabilities of overshoot 'considers the aircraft full deviation
                                        x_dist1 = (1 - x_adj) * Math.Exp(xa * ((x(imyrow, 1) + RSA) ^ xb)) + x_adj

                                        'Probabilities of overshoot 'applies single deviations of aircraft
                                        overr = 1 - Math.Exp(xa * ((x(imyrow, 1) + RSA) ^ xb)) * x_dist1


                                        'Total probability of overrun (0 and 150 meters from runway end)
                                        totprobsq(i) = totprobsq(i) + overr * (x_dist * y_dist) / 2

                                End Select

                                ' One step per column, matching the maxrows maximum.
                                fltProgVal = fltProgVal + 1
                                'Progress bar 
                                PrgBar.ProgressBar1.Value = fltProgVal

                            Next imyrow

                            'Average is calculated
                            If k <> 0 Then
                                ' With no 'e' cell, k stays 0 and parrat stays 0. That later
                                ' selects mfactor = 1.
                                parrat = parrat / k
                            End If

                            'Pointer is set to noll
                            myrng1 = Nothing

                            'Close the drawing excel file
                            mywb.Close()

                            fltProgVal = 0
                            PrgBar.ProgressBar1.Maximum = 1
                            ' The bar is reset to a single step for the write phase of this code.
                            PrgBar.ProgressBar1.Step = 1

                            'Total probability of 
                            'Large & Medium Aircraft

                            PrgBar.Text = "Running RSA " & rsProb.Fields("RWY_ID").Value & " (" & tblNames(i) & "): " & "Calculating total probability..."

                            'Set Progress bar to zero
                            PrgBar.ProgressBar1.Value = 1
                            PrgBar.ProgressBar1.Value = fltProgVal
                            PrgBar.Visible = True

                            Select Case i

                                ' Case 1 (LDOR) looks up the aircraft's MTOW for every NOD record
                                ' and rebuilds the whole column sum with that record's mfactor, so
                                ' RSA_Prob can differ from record to record.
                                Case 1

                                    strDX = "A"
                                    strProb1_RSALoc = strRSA_OR

                                    ' AIRCRAFT_TYPE is added to the selected columns because the
                                    ' MTOW lookup below needs it.
                                    rec.Open("SELECT [NOD_Probabilities].NOD_ID, [NOD_Probabilities].P_LDOR, [NOD_Probabilities].P_LDUS, [NOD_Probabilities].P_TOOR, [NOD_Final].AIRCRAFT_TYPE FROM [NOD_Probabilities] INNER JOIN [NOD_Final] ON [NOD_Probabilities].NOD_ID = [NOD_Final].NOD_ID WHERE [NOD_Final].BOUND = " & Chr(34) & strDX & Chr(34) & " AND [NOD_Final].RUNWAY_ID = " & QuoteSqlText(strProb1_RSALoc), dbProject)

                                    If rec.EOF = False Then

                                        rec.MoveFirst()

                                        Do While rec.EOF = False

                                            ' i is 1 inside this case, so this block runs for
                                            ' every record.
                                            If i <> 3 Then

                                                'Search ICAO first
                                                rs1.Open("SELECT [MTOW] FROM [Aircraft] WHERE [ICAO_Code] = " & QuoteSqlText(rec.Fields("AIRCRAFT_TYPE").Value), dbMain)

                                                'If ICAO is not found, then search IATA
                                                If rs1.EOF = True Then

                                                    ' A type not found by ICAO code is retried by IATA
                                                    ' code. If both lookups miss, the jump to NextA1
                                                    ' passes over AddNew, so that NOD record gets no
                                                    ' result row.
                                                    rs1.Close()
                                                    rs1.Open("SELECT [MTOW] FROM [Aircraft] WHERE [IATA_Code] = " & QuoteSqlText(rec.Fields("AIRCRAFT_TYPE").Value), dbMain)

                                                    If rs1.EOF = True Then
                                                        rs1.Close()
                                                        GoTo NextA1
                                                    End If

                                                End If

                                                ' parrat of 0 (no 'e' cell in the drawing) keeps
                                                ' mfactor at 1. This also avoids dividing by zero
                                                ' and taking Log of zero in the formula.
                                                If parrat = 0 Then
                                                    mfactor = 1
                                                Else
                                                    ' Math.Log(v)/Math.Log(10) is the base-10 logarithm.
                                                    ' The bracket combines the logs of the scaled MTOW
                                                    ' and of the scaled average 'e' length, is squared,
                                                    ' and is divided by 2*parrat*0.3048.
                                                    mfactor = 0.46382189239332094 * (1 / (2 * parrat * 0.3048)) * (3.0057 - 6.8326 * Math.Log(rs1.Fields("MTOW").Value * 0.4535924) / Math.Log(10) + 31.1482 * Math.Log(parrat * 0.3048) / Math.Log(10)) ^ 2
                                                End If

                                                ' rs1 is closed before the next record opens it
                                                ' again.
                                                rs1.Close()

                                                ' The sum restarts for every record, so the value
                                                ' written is this aircraft's sum only. What remains
                                                ' after the last record is cleared once the code is
                                                ' done.
                                                totprobsq(i) = 0

                                                ' This loop runs imyrow over the stored x and lg1
                                                ' values again. Each column's 'e' length is scaled
                                                ' by mfactor and added to the weighted sum before
                                                ' m_adjust and success, which are both 1. Example:
                                                ' x2 = 20, lg1 = 10 and mfactor 1.5 give 35.
                                                For imyrow = 1 To maxrows

                                                    'Probabilities of overshoot 'considers the aircraft full deviation
                                                    x_dist = Math.Abs(Math.Exp(ya * (Math.Abs(x(imyrow, 4))) ^ yb) - Math.Exp(ya * (Math.Abs(x(imyrow, 4) + RSA)) ^ yb))

                                                    'Probabilities of overshoot 'applies single deviations of aircraft
                                                    y_dist = (1 - y_adj) * x_dist + y_adj

                                                    'Probabilities of overshoot 'considers the aircraft full deviation
                                                    x_dist1 = (1 - x_adj) * Math.Exp(xa * ((x(imyrow, 2) + lg1(imyrow) * mfactor) * m_adjust * success) ^ xb) + x_adj

                                                    'Probabilities of overshoot 'applies single deviations of aircraft
                                                    overr = 1 - Math.Exp(xa * ((x(imyrow, 2) + lg1(imyrow) * mfactor) * m_adjust * success) ^ xb) * x_dist1


                                                    'Total probability of overrun (0 and 150 meters from runway end)
                                                    totprobsq(i) = totprobsq(i) + overr * (x_dist * y_dist) / 2

                                                Next

                                            End If

                                            ' The row is written with this record's own RSA_Prob,
                                            ' 1-totprobsq(1), just computed.
                                            rsResults.AddNew()
                                            rsResults.Fields("NOD_ID").Value = rec.Fields("NOD_ID").Value
                                            rsResults.Fields("RSA").Value = GlobalVariables.gstrRSACalcTotProb
                                            rsResults.Fields("P_LDOR").Value = rec.Fields("P_LDOR").Value
                                            rsResults.Fields("RSA_Prob").Value = 1 - totprobsq(i)
                                            rsResults.Fields("Total_Prob").Value = rec.Fields("P_LDOR").Value * (1 - totprobsq(i))
                                            rsResults.Update()
' NextA1 is reached both after a written row and after a skipped record, so rec moves forward in
' both cases.
NextA1:
                                            rec.MoveNext()

                                        Loop


                                    End If

A1:
                                    rec.Close()

                                ' Case 2 (TOOR) does the same per-aircraft rebuild as Case 1, but
                                ' for BOUND D records, and writes P_TOOR.
                                Case 2

                                    strDX = "D"
                                    strProb1_RSALoc = strRSA_OR

                                    rec.Open("SELECT [NOD_Probabilities].NOD_ID, [NOD_Probabilities].P_LDOR, [NOD_Probabilities].P_LDUS, [NOD_Probabilities].P_TOOR, [NOD_Final].AIRCRAFT_TYPE FROM [NOD_Probabilities] INNER JOIN [NOD_Final] ON [NOD_Probabilities].NOD_ID = [NOD_Final].NOD_ID WHERE [NOD_Final].BOUND = " & Chr(34) & strDX & Chr(34) & " AND [NOD_Final].RUNWAY_ID = " & QuoteSqlText(strProb1_RSALoc), dbProject)


                                    If rec.EOF = False Then

                                        rec.MoveFirst()

                                        Do While rec.EOF = False

                                            If i <> 3 Then

                                                'Search ICAO first
                                                rs1.Open("SELECT [MTOW] FROM [Aircraft] WHERE [ICAO_Code] = " & QuoteSqlText(rec.Fields("AIRCRAFT_TYPE").Value), dbMain)

                                                'If ICAO is not found, then search IATA
                                                If rs1.EOF = True Then

                                                    ' A type found under neither code jumps to NextA3,
                                                    ' and no result row is written for it.
                                                    rs1.Close()
                                                    rs1.Open("SELECT [MTOW] FROM [Aircraft] WHERE [IATA_Code] = " & QuoteSqlText(rec.Fields("AIRCRAFT_TYPE").Value), dbMain)

                                                    If rs1.EOF = True Then
                                                        rs1.Close()
                                                        GoTo NextA3
                                                    End If

                                                End If


                                                ' A drawing without 'e' cells keeps mfactor at 1, as
                                                ' in Case 1.
                                                If parrat = 0 Then
                                                    mfactor = 1
                                                Else

                                                    mfactor = 0.46382189239332094 * (1 / (2 * parrat * 0.3048)) * (3.0057 - 6.8326 * Math.Log(rs1.Fields("MTOW").Value * 0.4535924) / Math.Log(10) + 31.1482 * Math.Log(parrat * 0.3048) / Math.Log(10)) ^ 2

                                                End If

                                                rs1.Close()

                                                ' The per-record restart matches Case 1, so each
                                                ' TOOR row carries its own aircraft's value.
                                                totprobsq(i) = 0

                                                For imyrow = 1 To maxrows

                                                    'Probabilities of overshoot 'considers the aircraft full deviation
                                                    x_dist = Math.Abs(Math.Exp(ya * (Math.Abs(x(imyrow, 4))) ^ yb) - Math.Exp(ya * (Math.Abs(x(imyrow, 4) + RSA)) ^ yb))

                                                    'Probabilities of overshoot 'applies single deviations of aircraft
                                                    y_dist = (1 - y_adj) * x_dist + y_adj

                                                    'Probabilities of overshoot 'considers the aircraft full deviation
                                                    x_dist1 = (1 - x_adj) * Math.Exp(xa * ((x(imyrow, 2) + lg1(imyrow) * mfactor) * m_adjust * success) ^ xb) + x_adj

                                                    'Probabilities of overshoot 'applies single deviations of aircraft
                                                    overr = 1 - Math.Exp(xa * ((x(imyrow, 2) + lg1(imyrow) * mfactor) * m_adjust * success) ^ xb) * x_dist1

                                                    'Total probability of overrun (0 and 150 meters from runway end)
                                                    totprobsq(i) = totprobsq(i) + overr * (x_dist * y_dist) / 2

                                                Next

                                            End If

                                            ' Total_Prob is P_TOOR times this record's
                                            ' 1-totprobsq(2).
                                            rsResults.AddNew()
                                            rsResults.Fields("NOD_ID").Value = rec.Fields("NOD_ID").Value
                                            rsResults.Fields("RSA").Value = GlobalVariables.gstrRSACalcTotProb
                                            rsResults.Fields("P_TOOR").Value = rec.Fields("P_TOOR").Value
                                            rsResults.Fields("RSA_Prob").Value = 1 - totprobsq(i)
                                            rsResults.Fields("Total_Prob").Value = rec.Fields("P_TOOR").Value * (1 - totprobsq(i))
                                            rsResults.Update()
NextA3:
                                            rec.MoveNext()

                                        Loop


                                    End If

A3:
                                    rec.Close()

                                ' In Case 3 (LDUS) i is 3, so the If below is false for each
                                ' record. Every record therefore receives the totprobsq(3)
                                ' accumulated during the column scan, and no MTOW lookup takes
                                ' place.
                                Case 3

                                    strDX = "A"
                                    strProb1_RSALoc = strRSA_US

                                    rec.Open("SELECT [NOD_Probabilities].NOD_ID, [NOD_Probabilities].P_LDOR, [NOD_Probabilities].P_LDUS, [NOD_Probabilities].P_TOOR, [NOD_Final].AIRCRAFT_TYPE FROM [NOD_Probabilities] INNER JOIN [NOD_Final] ON [NOD_Probabilities].NOD_ID = [NOD_Final].NOD_ID WHERE [NOD_Final].BOUND = " & Chr(34) & strDX & Chr(34) & " AND [NOD_Final].RUNWAY_ID = " & QuoteSqlText(strProb1_RSALoc), dbProject)

                                    If rec.EOF = False Then

                                        rec.MoveFirst()

                                        Do While rec.EOF = False

                                            If i <> 3 Then

                                                'Search ICAO first
                                                rs1.Open("SELECT [MTOW] FROM [Aircraft] WHERE [ICAO_Code] = " & QuoteSqlText(rec.Fields("AIRCRAFT_TYPE").Value), dbMain)

                                                'If ICAO is not found, then search IATA
                                                If rs1.EOF = True Then

                                                    rs1.Close()
                                                    rs1.Open("SELECT [MTOW] FROM [Aircraft] WHERE [IATA_Code] = " & QuoteSqlText(rec.Fields("AIRCRAFT_TYPE").Value), dbMain)

                                                    If rs1.EOF = True Then
                                                        rs1.Close()
                                                        GoTo NextA5
                                                    End If

                                                End If

                                                If parrat = 0 Then
                                                    mfactor = 1
                                                Else
                                                    mfactor = 0.46382189239332094 * (1 / (2 * parrat * 0.3048)) * (3.0057 - 6.8326 * Math.Log(rs1.Fields("MTOW").Value * 0.4535924) / Math.Log(10) + 31.1482 * Math.Log(parrat * 0.3048) / Math.Log(10)) ^ 2

                                                End If

                                                rs1.Close()


                                                totprobsq(i) = 0

                                                For imyrow = 1 To maxrows

                                                    'Probabilities of overshoot 'considers the aircraft full deviation
                                                    x_dist = Math.Abs(Math.Exp(ya * (Math.Abs(x(imyrow, 4))) ^ yb) - Math.Exp(ya * (Math.Abs(x(imyrow, 4) + RSA)) ^ yb))

                                                    'Probabilities of overshoot 'applies single deviations of aircraft
                                                    y_dist = (1 - y_adj) * x_dist + y_adj

                                                    'Probabilities of overshoot 'considers the aircraft full deviation
                                                    x_dist1 = (1 - x_adj) * Math.Exp(xa * ((x(imyrow, 1) + lg1(imyrow) * mfactor) * m_adjust * success) ^ xb) + x_adj

                                                    'Probabilities of overshoot 'applies single deviations of aircraft
                                                    overr = 1 - Math.Exp(xa * ((x(imyrow, 1) + lg1(imyrow) * mfactor) * m_adjust * success) ^ xb) * x_dist1


                                                    'Total probability of overrun (0 and 150 meters from runway end)
                                                    totprobsq(i) = totprobsq(i) + overr * (x_dist * y_dist) / 2

                                                Next

                                            End If

                                            ' Every LDUS record gets the same RSA_Prob, because
                                            ' totprobsq(3) does not change inside this loop.
                                            rsResults.AddNew()
                                            rsResults.Fields("NOD_ID").Value = rec.Fields("NOD_ID").Value
                                            rsResults.Fields("RSA").Value = GlobalVariables.gstrRSACalcTotProb
                                            rsResults.Fields("P_LDUS").Value = rec.Fields("P_LDUS").Value
                                            rsResults.Fields("RSA_Prob").Value = 1 - totprobsq(i)
                                            rsResults.Fields("Total_Prob").Value = rec.Fields("P_LDUS").Value * (1 - totprobsq(i))
                                            rsResults.Update()
NextA5:
                                            rec.MoveNext()

                                        Loop

                                    End If

A5:
                                    rec.Close()
                            End Select

                    End Select

                    ' Clearing the code's sum here matters because totprobsq persists across
                    ' runways. Without it, the next runway would start from this runway's total in
                    ' the False branch and in the code-3 scan.
                    totprobsq(i) = 0
                    fltProgVal = 1
                    PrgBar.ProgressBar1.Value = fltProgVal

                Next i

                ' Codes 4 and 5 (LDVO and TOVO) use no drawing. Only the y parameters are loaded,
                ' and the probability comes from the runway's right and left side widths.
                For i = 4 To 5

                    rsIncident.Open("SELECT * FROM [Location_Probability_Model_Parameters] WHERE [Incident] = " & Chr(34) & tblNames(i) & Chr(34), dbMain)
                    rsIncident.MoveFirst()

                    'Variables for overshoots (relative to runways)... Question 11 of questionaire
                    ya = rsIncident.Fields("y_a_Raw").Value   'i.e. 10.3
                    yb = rsIncident.Fields("y_b_Raw").Value   'i.e. 286
                    y_adj = rsIncident.Fields("y_adj_factor").Value   'i.e. 0.958

                    ry = rsIncident.Fields("y_max_dist").Value   'Maximum distance

                    rsIncident.Close()

                    ' If either side width is blank, i is set to 5 and the jump to A4 reaches Next
                    ' i, which makes i 6 and ends the loop. A blank width found at code 4
                    ' therefore skips both codes 4 and 5 for this runway.
                    If (rsProb.Fields("Side_RSA_right_width").Value).ToString = "" Or (rsProb.Fields("Side_RSA_left_width").Value).ToString = "" Then

                        i = 5
                        GoTo A4

                    End If

                    fltProgVal = 0
                    PrgBar.ProgressBar1.Maximum = 1
                    ' The bar shows a single step per code, completed after the records are
                    ' written.
                    PrgBar.ProgressBar1.Step = 1

                    'Progress bar
                    PrgBar.Visible = True
                    PrgBar.Text = "Running RSA " & rsProb.Fields("RWY_ID").Value & " (" & tblNames(i) & "): " & "Calculating total probability..."

                    'Set Progress bar to zero
                    PrgBar.ProgressBar1.Value = 1
                    PrgBar.ProgressBar1.Value = fltProgVal

                    'Total probability of 
                    'Large & Medium Aircraft
                    Select Case i

                        ' Case 4 (LDVO) matches BOUND A records whose RUNWAY_ID is the runway ID
                        ' itself, not an RWYtoRSA result.
                        Case 4

                            strDX = "A"
                            strProb1_RSALoc = GlobalVariables.gstrRSACalcTotProb

                            rec.Open("SELECT [NOD_Probabilities].NOD_ID, [NOD_Probabilities].P_LDVO, [NOD_Probabilities].Wingspan FROM [NOD_Probabilities] INNER JOIN [NOD_Final] ON [NOD_Probabilities].NOD_ID = [NOD_Final].NOD_ID WHERE [NOD_Final].BOUND = " & Chr(34) & strDX & Chr(34) & " AND [NOD_Final].RUNWAY_ID = " & QuoteSqlText(strProb1_RSALoc), dbProject)

                            If rec.EOF = False Then

                                rec.MoveFirst()

                                Do While rec.EOF = False

                                    ' With gbolICAO set, the full side widths are the distances.
                                    ' Otherwise half the record's Wingspan is taken off each side,
                                    ' and Math.Max turns a negative remainder into 0, which makes
                                    ' that side's Exp equal to 1. Example: width 75 and wingspan
                                    ' 60 give 45, while wingspan 160 gives 0.
                                    If GlobalVariables.gbolICAO Then
                                        x_dist = Math.Exp(ya * (Math.Max(0, rsProb.Fields("Side_RSA_right_width").Value)) ^ yb) + Math.Exp(ya * (Math.Max(0, rsProb.Fields("Side_RSA_left_width").Value)) ^ yb)
                                    Else
                                        x_dist = Math.Exp(ya * (Math.Max(0, rsProb.Fields("Side_RSA_right_width").Value - rec.Fields("Wingspan").Value / 2)) ^ yb) + Math.Exp(ya * (Math.Max(0, rsProb.Fields("Side_RSA_left_width").Value - rec.Fields("Wingspan").Value / 2)) ^ yb)
                                    End If

                                    y_dist = (1 - y_adj) * x_dist + y_adj

                                    ' Unlike codes 1 to 3, nothing is summed over columns:
                                    ' totprobsq(4) is overwritten for each record. RSA_Prob stores
                                    ' this value directly, not 1 minus it.
                                    totprobsq(i) = y_dist * x_dist / 2

                                    rsResults.AddNew()
                                    rsResults.Fields("NOD_ID").Value = rec.Fields("NOD_ID").Value
                                    rsResults.Fields("RSA").Value = GlobalVariables.gstrRSACalcTotProb
                                    rsResults.Fields("P_LDVO").Value = rec.Fields("P_LDVO").Value
                                    rsResults.Fields("RSA_Prob").Value = totprobsq(i)
                                    rsResults.Fields("Total_Prob").Value = rec.Fields("P_LDVO").Value * totprobsq(i)
                                    rsResults.Update()
                                    rec.MoveNext()

                                Loop

                            End If

                            rec.Close()

                        ' Case 5 (TOVO) uses the same width formula on BOUND D records and writes
                        ' P_TOVO.
                        Case 5

                            strDX = "D"
                            strProb1_RSALoc = GlobalVariables.gstrRSACalcTotProb

                            rec.Open("SELECT [NOD_Probabilities].NOD_ID, [NOD_Probabilities].wingspan, [NOD_Probabilities].P_TOVO FROM [NOD_Probabilities] INNER JOIN [NOD_Final] ON [NOD_Probabilities].NOD_ID = [NOD_Final].NOD_ID WHERE [NOD_Final].BOUND = " & Chr(34) & strDX & Chr(34) & " AND [NOD_Final].RUNWAY_ID = " & QuoteSqlText(strProb1_RSALoc), dbProject)

                            If rec.EOF = False Then

                                rec.MoveFirst()

                                Do While rec.EOF = False

                                    If GlobalVariables.gbolICAO Then
                                        x_dist = Math.Exp(ya * (Math.Max(0, rsProb.Fields("Side_RSA_right_width").Value)) ^ yb) + Math.Exp(ya * (Math.Max(0, rsProb.Fields("Side_RSA_left_width").Value)) ^ yb)
                                    Else
                                        x_dist = Math.Exp(ya * (Math.Max(0, rsProb.Fields("Side_RSA_right_width").Value - rec.Fields("Wingspan").Value / 2)) ^ yb) + Math.Exp(ya * (Math.Max(0, rsProb.Fields("Side_RSA_left_width").Value - rec.Fields("Wingspan").Value / 2)) ^ yb)
                                    End If


                                    y_dist = (1 - y_adj) * x_dist + y_adj

                                    ' As for code 4, each record's value replaces the previous one
                                    ' rather than adding to it.
                                    totprobsq(i) = y_dist * x_dist / 2

                                    rsResults.AddNew()
                                    rsResults.Fields("NOD_ID").Value = rec.Fields("NOD_ID").Value
                                    rsResults.Fields("RSA").Value = GlobalVariables.gstrRSACalcTotProb
                                    rsResults.Fields("P_TOVO").Value = rec.Fields("P_TOVO").Value
                                    rsResults.Fields("RSA_Prob").Value = totprobsq(i)
                                    rsResults.Fields("Total_Prob").Value = rec.Fields("P_TOVO").Value * totprobsq(i)

                                    rsResults.Update()
                                    rec.MoveNext()

                                Loop

                            End If

                            rec.Close()

                    End Select

                    fltProgVal = 1
                    PrgBar.ProgressBar1.Value = fltProgVal

' A4 is where the blank-width skip lands. Falling through to Next i continues with code 5 or ends
' the loop.
A4:
                Next i

                ' The bar is hidden between runways. It is shown again when the next runway's
                ' first code starts.
                PrgBar.ProgressBar1.Value = 0
                PrgBar.Visible = False

                ' Closing here lets the next runway pass open the results table again.
                rsResults.Close()

                rsProb.MoveNext()

            Loop

            ' This point is reached only after every selected runway finished without a missing
            ' drawing name. The same filter as the first query selects the rows to flag.
            rs = CreateObject("ADODB.Recordset")

            'Set status of RSA calculation for thw specific runway ID
            If GlobalVariables.gbolAllRSATotProb = True Then

                ' A dynamic cursor with optimistic locking allows the Update calls below to write
                ' the flag back.
                rs.Open("SELECT * FROM [RWY_Characteristics] WHERE [Project ID] = " & GlobalVariables.gnumprojectID, dbMain, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

            Else

                rs.Open("SELECT * FROM [RWY_Characteristics] WHERE [Project ID] = " & GlobalVariables.gnumprojectID & " AND [RWY_ID] = " & QuoteSqlText(GlobalVariables.gstrRSACalcTotProb), dbMain, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

            End If

            rs.MoveFirst()

            ' Every selected runway row is marked as calculated, including in all-runways mode.
            Do Until rs.EOF

                'Set field
                rs.Fields("CTRL_TotProb").Value = True
                rs.Update()
                rs.MoveNext()

            Loop

            rs.Close()

        End If

' End1 is also reached after an empty runway selection, by falling out of the If.
End1:

        ' Both connections are closed and Excel quits on the normal exit and after a missing
        ' drawing.
        dbProject.Close()
        dbMain.Close()
        'close Excel
        XL1.Quit()

    End Sub

    'Returns a text value as a quoted SQL literal
    Private Function QuoteSqlText(ByVal value As Object) As String

        ' The text is wrapped in double quotes, which Jet accepts as a literal delimiter, and any
        ' embedded double quote is doubled so it stays inside the literal: AB"C becomes "AB""C".
        ' Convert.ToString first turns a non-string value, such as a number, into its text.
        Return Chr(34) & Replace(Convert.ToString(value), Chr(34), Chr(34) & Chr(34)) & Chr(34)

    End Function

End Module
