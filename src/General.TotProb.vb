' Computes, for each selected runway, the probability that an overrun or undershoot ends inside
' its safety area, and stores one result row per operation record in the project database. Runway
' rows come from RWY_Characteristics in the main database, and each runway needs two Excel
' drawings, one for overruns and one for undershoots. The grid cells of each drawing are scanned
' column by column into marked lengths, which feed exponential location models whose parameters
' are read per incident type (LDOR, TOOR, LDUS). The summed miss probability becomes the RSA_Prob
' and Total_Prob fields of rows appended to RSA_Probabilities. When a drawing has DX3 set to
' "yes", cells coded "e" are weighted per aircraft through its MTOW, so overrun results are
' recomputed for every record; the normal end and the early stops both finish at label 1000.
Imports Microsoft.Office.Interop
Imports ADODB

Partial Module General

#Region "Probability analyses results"

    ''' <summary>
    ''' Takes its inputs from globals (gbolAllRSATotProb, gstrRSACalcTotProb, gnumprojectID,
    ''' gdbmainname, gdbproject, gstrprojectfolder) and only appends result rows. It leaves
    ''' gstrRSACalcTotProb set to the RWY_ID of the last runway processed. Exceptions from a query
    ''' or a workbook are not caught here, so they leave the method without passing label 1000.
    ''' </summary>
    Public Sub TotProb()

        'Declare variables
        Dim RSAdrawings(3) As String
        ' Indexed 1 to 3 in step with cr: indexes 1 and 2 use the overrun drawing and index 3 the
        ' undershoot drawing. Element 0 is never used.
        Dim RSAkeys(3) As String

        Dim dbmain As ADODB.Connection
        Dim dbproject As ADODB.Connection
        Dim strSQL As String
        Dim tempADOR As ADODB.Recordset
        Dim tempADOR2 As ADODB.Recordset
        Dim tempADOR3 As ADODB.Recordset
        Dim tempADOR4 As ADODB.Recordset
        Dim tempADOR5 As ADODB.Recordset
        Dim acm As ADODB.Recordset
        Dim booltemp As Boolean
        Dim dbl_d_0 As Double
        Dim dblNorm As Double
        Dim pg As ProgressBar
        Dim rec As Integer
        Dim i As Integer
        Dim y_a_Raw As Double
        Dim y_b_Raw As Double
        Dim y_a As Double
        Dim y_b As Double
        Dim x_a As Double
        Dim x_b As Double
        ' Holds one summed miss probability per incident index, 1 to 3. Each entry is reset to 0
        ' after its results are written, so the next runway starts from zero.
        Dim Prob_azteca_RSA_Derailment() As Double
        Dim Prob_azteca_RSA As Double
        Dim numXL As Integer, numCX As Integer
        Dim numCXL As Integer
        Dim x_0 As Integer
        Dim x_l As Integer
        Dim x_r As Integer
        Dim YaInf As Integer 'Max allowable lateral offset from centerline
        Dim dblLatDist As Double
        Dim temp As String
        Dim strTemp As String
        Dim RunwayEnd As String
        Dim Runway_ID As String
        Dim objExcel As Excel.Application
        Dim objWB As Excel.Workbook
        Dim objSheet As Excel.Worksheet
        Dim booltemp2 As Boolean
        Dim xlRange As Excel.Range
        Dim rowfrom As Integer
        Dim temp2 As String
        Dim i2 As Integer
        Dim xlRange2 As Excel.Range
        Dim temp3 As String
        Dim pn2 As Integer
        Dim cr As Integer
        Dim UAAL As Double
        Dim LDOR_UAALL As Double
        Dim WTOGIP As Single
        Dim w_LDOR As Double
        Dim w As Double
        Dim w_UAAL As Double
        Dim y As Double
        Dim DX_DERAI As Double
        Dim DY_DERAI As Double
        ' For each drawing column i, counted from 1: slot 1 is the plain marked length, 2 the
        ' weighted length, 3 the length weighted with Prob_azteca_RSA, and 4 the lateral offset
        ' from the centerline. The array is re-dimensioned to each drawing's column count, and row
        ' 0 is unused.
        Dim w_tem(120, 4) As Double
        ' Per column, holds the length of "e" cells that is kept apart from the weighted length
        ' when the drawing has DX3 set to "yes".
        Dim w_tem_aux_final() As Double

        ReDim Prob_azteca_RSA_Derailment(3)
        ReDim w_tem_aux_final(120)

        ' Both databases are Jet files opened through OLE DB. dbmain supplies runways, aircraft
        ' and model parameters, and dbproject supplies the operation records and receives the
        ' results.
        dbmain = New ADODB.Connection
        dbmain.Provider = "Microsoft.Jet.OLEDB.4.0"
        dbmain.Open(gdbmainname)

        dbproject = New ADODB.Connection
        dbproject.Provider = "Microsoft.Jet.OLEDB.4.0"
        dbproject.Open(gdbproject)

        ' These recordsets are reused, and each is opened and closed again for every query below.
        ' A recordset must therefore be closed before it is reopened.
        tempADOR = CreateObject("ADODB.Recordset")
        tempADOR4 = CreateObject("ADODB.Recordset")
        tempADOR2 = CreateObject("ADODB.Recordset")
        tempADOR3 = CreateObject("ADODB.Recordset")
        tempADOR5 = CreateObject("ADODB.Recordset")

        ' One Excel instance serves every drawing of every runway and is quit at label 1000.
        objExcel = CreateObject("Excel.Application")

        ' Selects either all runways of the project or only the one named in gstrRSACalcTotProb.
        If gbolAllRSATotProb Then
            strSQL = "SELECT * FROM [RWY_Characteristics] WHERE [Project ID] = " & gnumprojectID
        Else
            ' Double quotes inside the runway ID are doubled so the value stays a single Jet
            ' string literal. The same escaping is used in every query built below.
            strSQL = "SELECT * FROM [RWY_Characteristics] WHERE [Project ID] = " & gnumprojectID & " AND [RWY_ID] = " & Chr(34) & Replace(gstrRSACalcTotProb, Chr(34), Chr(34) & Chr(34)) & Chr(34)
        End If

        tempADOR2.Open(strSQL, dbmain)

        ' MoveFirst is called only when rows exist.
        If Not tempADOR2.EOF Then tempADOR2.MoveFirst()

        ' With no matching runway, the method warns and goes straight to cleanup, so no
        ' CTRL_TotProb flag is set.
        If tempADOR2.EOF Then
            MessageBox.Show("Selected RSA has not been defined.", "Data required", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            tempADOR2.Close()
            GoTo 1000
        End If

        ' One progress window is reused for every runway, and its bar counts the three incident
        ' types.
        pg = New ProgressBar

        Do While Not tempADOR2.EOF

            ' Overwrites the global with the current row, so the RSA field of every written row
            ' names this runway.
            gstrRSACalcTotProb = tempADOR2.Fields("RWY_ID").Value

            ' Appending "" turns a Null field into an empty string, so a missing file name fails
            ' the same test. Stopping here keeps rows already written for earlier runways but
            ' marks none of those runways done.
            If tempADOR2.Fields("RSA_file_overrun").Value & "" = "" Then

                MessageBox.Show("Geometric drawing of RSA " & gstrRSACalcTotProb & " for overruns was not found. Please verify if a drawing excel file has been created for it.", "Data required", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                tempADOR2.Close()
                pg.Visible = False
                GoTo 1000
            Else
                ' Landing overruns (1) and take-off overruns (2) read the same overrun drawing;
                ' only the model parameters and the operation records differ.
                RSAdrawings(1) = Application.StartupPath & "\My RSA Projects\" & gstrprojectfolder & "\RSA Drawings\" & tempADOR2.Fields("RSA_file_overrun").Value
                RSAdrawings(2) = Application.StartupPath & "\My RSA Projects\" & gstrprojectfolder & "\RSA Drawings\" & tempADOR2.Fields("RSA_file_overrun").Value
            End If

            If tempADOR2.Fields("RSA_file_undershoot").Value & "" = "" Then

                MessageBox.Show("Geometric drawing of RSA " & gstrRSACalcTotProb & " for undershoots was not found. Please verify if a drawing excel file has been created for it.", "Data required", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                tempADOR2.Close()
                pg.Visible = False
                GoTo 1000
            Else
                RSAdrawings(3) = Application.StartupPath & "\My RSA Projects\" & gstrprojectfolder & "\RSA Drawings\" & tempADOR2.Fields("RSA_file_undershoot").Value
            End If

            ' These keys match the Incident column of Location_Probability_Model_Parameters. Their
            ' index also selects the drawing, the BOUND value and the probability field that is
            ' written.
            RSAkeys(1) = "LDOR"
            RSAkeys(2) = "TOOR"
            RSAkeys(3) = "LDUS"

            ' The overrun-side runway ID serves landing and take-off overruns, and the
            ' undershoot-side ID serves landing undershoots.
            strTemp = RWYtoRSA(gstrRSACalcTotProb, "OR")
            temp = RWYtoRSA(gstrRSACalcTotProb, "US")

            'Define the XL Model parameters
            tempADOR3.Open("[RSA_Probabilities]", dbproject, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockOptimistic)

            ' RSA_Probabilities was just opened forward-only with optimistic locking and stays
            ' open for all three incident types, receiving rows through AddNew. With dbl_d_0 = 0
            ' and dblNorm = 15, y_a = 1 / (0 + 1) = 1 and y_b = 1 / (0.01 * (15 - 15) + 1) = 1.
            dbl_d_0 = 0
            dblNorm = 15 'Norm of the wind (m/s)

            ' Kept at 1, so "n" and "3" cells add their full length to w_UAAL as well.
            Prob_azteca_RSA = 1

            y_a = 1 / (0.07 * dbl_d_0 * 3.28083 / 1000 + 1)
            y_b = 1 / (0.01 * (dblNorm - (15 - 1.981 * (dbl_d_0 * 3.28083 / 1000))) + 1)

            ' This is the weight given to "p" cells in w and w_UAAL. Every other counted code uses
            ' either 1 or LDOR_UAALL.
            UAAL = 1.1363636363636365 'Uniform

            ' Sheet column 63 is taken as the centerline, so a column's lateral offset is (column
            ' - 63) times the cell size.
            x_0 = 63   ' Centerline
            x_l = 10   ' Left lateral offset
            ' rec counts the finished incident types for the progress bar, from 0 to 3.
            rec = 0
            pg.ProgressBar1.Maximum = 3
            pg.ProgressBar1.Step = 1
            pg.Visible = True
            pg.Text = "Running RSA " & tempADOR2.Fields("RWY_ID").Value & "..."

            For cr = 1 To 3

                ' Reads the x and y parameters of one incident type and expects a matching row.
                strSQL = "SELECT * FROM [Location_Probability_Model_Parameters] WHERE [Incident] = " & Chr(34) & RSAkeys(cr) & Chr(34)

                tempADOR.Open(strSQL, dbmain)
                tempADOR.MoveFirst()
                x_a = tempADOR.Fields("x_a_Raw").Value
                x_b = tempADOR.Fields("x_b_Raw").Value
                y_a_Raw = tempADOR.Fields("y_a_Raw").Value
                y_b_Raw = tempADOR.Fields("y_b_Raw").Value
                tempADOR.Close()

                ' Opens the drawing for this incident: the overrun file for cr 1 and 2, or the
                ' undershoot file for cr 3. Only the first worksheet is read.
                objWB = objExcel.Workbooks.Open(RSAdrawings(cr))
                objSheet = objWB.Worksheets(1)

                ' DX3 equal to "yes" selects the aircraft-dependent treatment of "e" cells (Case
                ' True). Any other value, including an empty cell, selects the fixed weighting
                ' (Case False).
                If objSheet.Range("DX3").Value = "yes" Then
                    booltemp = True
                Else
                    booltemp = False
                End If

                Select Case booltemp
                    Case False
                        ' E5 holds the cell size, converted from meters to feet with 3.28083.
                        ' Every counted cell adds this length.
                        dblLatDist = objSheet.Range("E5").Value * 3.28083
                        LDOR_UAALL = 1
                        ' EB3 and EB4 give the first and last drawing columns, and EB6 gives the
                        ' last drawing row.
                        numXL = objSheet.Range("EB3").Value
                        numCX = objSheet.Range("EB4").Value
                        x_r = objSheet.Range("EB6").Value
                        ' Gives an inclusive column count; first column 60 and last column 66 give
                        ' 66 - 60 + 1 = 7 columns.
                        numCXL = numCX - numXL + 1
                        ' The scanned rows run from sheet row 11 to x_r, so YaInf = x_r - 10; for
                        ' x_r = 110 that is 100 rows.
                        YaInf = x_r - 11 + 1
                        ReDim w_tem(numCXL, 4)

                        ' Anchor for Offset: row offset r reaches sheet row 10 + r, and column
                        ' offset c reaches sheet column 1 + c.
                        xlRange = objSheet.Range("A10")

                        For i = 1 To numCXL
                            w_LDOR = 0
                            w = 0
                            w_UAAL = 0
                            ' Lateral offset of this column. With numXL = 60 and i = 1 the column
                            ' is 60, so y = (60 - 63) * dblLatDist, three cells left of the
                            ' centerline.
                            y = (numXL + i - 1 - x_0) * dblLatDist
                            ' Walks the rows of sheet column numXL + i - 1 and sums cell lengths
                            ' by code. Empty cells and cells holding any other value add nothing.
                            For rowfrom = 1 To YaInf ' from left to right 1 to numcx
                                ' Offset(rowfrom, numXL + i - 2) from A10 lands on sheet row 10 +
                                ' rowfrom and column numXL + i - 1, the same column used for y.
                                temp2 = xlRange.Offset(1 + rowfrom - 1, numXL + i - 2).Value
                                Select Case temp2
                                    ' All four codes add one full cell to w_LDOR; they differ only
                                    ' in the weight they give to w and w_UAAL.
                                    Case "p"
                                        w_LDOR = w_LDOR + dblLatDist
                                        w = w + dblLatDist * UAAL
                                        w_UAAL = w_UAAL + dblLatDist * UAAL
                                    Case "n"
                                        w_LDOR = w_LDOR + dblLatDist
                                        w = w + dblLatDist * 1
                                        w_UAAL = w_UAAL + dblLatDist * 1 * Prob_azteca_RSA
                                    ' In this branch LDOR_UAALL is 1, so "e" cells count like "n"
                                    ' cells.
                                    Case "e"
                                        w_LDOR = w_LDOR + dblLatDist
                                        w = w + dblLatDist * LDOR_UAALL
                                        w_UAAL = w_UAAL + dblLatDist * LDOR_UAALL
                                    Case "3"
                                        w_LDOR = w_LDOR + dblLatDist
                                        w = w + dblLatDist * 1
                                        w_UAAL = w_UAAL + dblLatDist * 1 * Prob_azteca_RSA
                                End Select

                            Next rowfrom
                            ' ojo *y_a ,y_b
                            w_tem(i, 1) = w_LDOR
                            w_tem(i, 2) = w
                            w_tem(i, 3) = w_UAAL
                            w_tem(i, 4) = y

                            If cr = 3 Then
                                ' Probability of the lateral strip between |y| and |y +
                                ' dblLatDist| under the model exp(y_a_Raw * |y| ^ y_b_Raw).
                                ' Because ^ binds tighter than *, only the distance is raised to
                                ' y_b_Raw. Abs keeps the difference positive whichever edge is
                                ' nearer the centerline.
                                DY_DERAI = (Math.Abs(Math.Exp(y_a_Raw * Math.Abs(w_tem(i, 4)) ^ (y_b_Raw)) - Math.Exp(y_a_Raw * Math.Abs(w_tem(i, 4) + dblLatDist) ^ (y_b_Raw))))
                                ' For undershoots the longitudinal term uses the plain marked
                                ' length plus one extra cell: 1 - exp(x_a * (w_LDOR + dblLatDist)
                                ' ^ x_b).
                                DX_DERAI = (1 - Math.Exp(x_a * (w_tem(i, 1) + dblLatDist) ^ x_b))

                                ' Each column adds its strip probability times its longitudinal
                                ' term, halved. The running sum is the miss probability for this
                                ' incident.
                                Prob_azteca_RSA_Derailment(cr) = Prob_azteca_RSA_Derailment(cr) + DX_DERAI * DY_DERAI / 2
                            Else
                                DY_DERAI = (Math.Abs(Math.Exp(y_a_Raw * Math.Abs(w_tem(i, 4)) ^ (y_b_Raw)) - Math.Exp(y_a_Raw * Math.Abs(w_tem(i, 4) + dblLatDist) ^ (y_b_Raw))))
                                ' Overruns use the weighted length w, scaled by y_a * y_b, which
                                ' is 1 with the constants set above.
                                DX_DERAI = (1 - Math.Exp(x_a * (w_tem(i, 2) * y_a * y_b) ^ x_b))

                                Prob_azteca_RSA_Derailment(cr) = Prob_azteca_RSA_Derailment(cr) + DX_DERAI * DY_DERAI / 2
                            End If
                        Next i
                        ' The workbook is closed before the database writes, and the next incident
                        ' opens its drawing again.
                        xlRange = Nothing

                        objWB.Close()
                        ' Appends one RSA_Probabilities row per operation record of the matching
                        ' runway and BOUND. Each row copies that record's incident probability and
                        ' multiplies it by 1 minus the miss probability.
                        Select Case cr
                            Case 1
                                RunwayEnd = "A"
                                Runway_ID = strTemp
                                ' Landing overruns use BOUND "A" on the overrun-side runway and
                                ' copy P_LDOR.
                                strSQL = "SELECT [NOD_Probabilities].NOD_ID, [NOD_Probabilities].P_LDOR, [NOD_Probabilities].P_LDUS, [NOD_Probabilities].P_TOOR " & _
                                        "FROM [NOD_Probabilities] INNER JOIN [NOD_Final] ON [NOD_Probabilities].NOD_ID = [NOD_Final].NOD_ID " & _
                                        "WHERE [NOD_Final].BOUND = " & Chr(34) & RunwayEnd & Chr(34) & " AND [NOD_Final].RUNWAY_ID = " & Chr(34) & Replace(Runway_ID, Chr(34), Chr(34) & Chr(34)) & Chr(34)
                                tempADOR4.Open(strSQL, dbproject)

                                ' If this runway and bound have no records, the table is left
                                ' unchanged for this incident.
                                If Not tempADOR4.EOF Then
                                    tempADOR4.MoveFirst()
                                    Do Until tempADOR4.EOF
                                        tempADOR3.AddNew()
                                        tempADOR3.Fields("NOD_ID").Value = tempADOR4.Fields("NOD_ID").Value
                                        tempADOR3.Fields("RSA").Value = gstrRSACalcTotProb
                                        tempADOR3.Fields("P_LDOR").Value = tempADOR4.Fields("P_LDOR").Value
                                        ' Every record gets the same miss probability here, since
                                        ' nothing in this branch depends on the aircraft. Example:
                                        ' a sum of 0.2 and a P_LDOR of 0.001 give RSA_Prob 0.8 and
                                        ' Total_Prob 0.0008.
                                        tempADOR3.Fields("RSA_Prob").Value = 1 - Prob_azteca_RSA_Derailment(cr)
                                        tempADOR3.Fields("Total_Prob").Value = tempADOR4.Fields("P_LDOR").Value * (1 - Prob_azteca_RSA_Derailment(cr))
                                        tempADOR3.Update()
                                        tempADOR4.MoveNext()
                                    Loop
                                End If
                                tempADOR4.Close()
                            Case 2
                                ' Take-off overruns use BOUND "D" on the same overrun-side runway
                                ' and copy P_TOOR.
                                RunwayEnd = "D"
                                Runway_ID = strTemp
                                strSQL = "SELECT [NOD_Probabilities].NOD_ID, [NOD_Probabilities].P_LDOR, [NOD_Probabilities].P_LDUS, [NOD_Probabilities].P_TOOR " & _
                                        "FROM [NOD_Probabilities] INNER JOIN [NOD_Final] ON [NOD_Probabilities].NOD_ID = [NOD_Final].NOD_ID " & _
                                        "WHERE [NOD_Final].BOUND = " & Chr(34) & RunwayEnd & Chr(34) & " AND [NOD_Final].RUNWAY_ID = " & Chr(34) & Replace(Runway_ID, Chr(34), Chr(34) & Chr(34)) & Chr(34)
                                tempADOR4.Open(strSQL, dbproject)

                                If Not tempADOR4.EOF Then
                                    tempADOR4.MoveFirst()
                                    Do Until tempADOR4.EOF
                                        tempADOR3.AddNew()
                                        tempADOR3.Fields("NOD_ID").Value = tempADOR4.Fields("NOD_ID").Value
                                        tempADOR3.Fields("RSA").Value = gstrRSACalcTotProb
                                        tempADOR3.Fields("P_TOOR").Value = tempADOR4.Fields("P_TOOR").Value
                                        tempADOR3.Fields("RSA_Prob").Value = 1 - Prob_azteca_RSA_Derailment(cr)
                                        tempADOR3.Fields("Total_Prob").Value = tempADOR4.Fields("P_TOOR").Value * (1 - Prob_azteca_RSA_Derailment(cr))
                                        tempADOR3.Update()
                                        tempADOR4.MoveNext()
                                    Loop
                                End If
                                tempADOR4.Close()
                            Case 3
                                ' Landing undershoots use BOUND "A" on the undershoot-side runway
                                ' and copy P_LDUS.
                                RunwayEnd = "A"
                                Runway_ID = temp
                                strSQL = "SELECT [NOD_Probabilities].NOD_ID, [NOD_Probabilities].P_LDOR, [NOD_Probabilities].P_LDUS, [NOD_Probabilities].P_TOOR " & _
                                        "FROM [NOD_Probabilities] INNER JOIN [NOD_Final] ON [NOD_Probabilities].NOD_ID = [NOD_Final].NOD_ID " & _
                                        "WHERE [NOD_Final].BOUND = " & Chr(34) & RunwayEnd & Chr(34) & " AND [NOD_Final].RUNWAY_ID = " & Chr(34) & Replace(Runway_ID, Chr(34), Chr(34) & Chr(34)) & Chr(34)
                                tempADOR4.Open(strSQL, dbproject)

                                If Not tempADOR4.EOF Then
                                    tempADOR4.MoveFirst()
                                    Do Until tempADOR4.EOF
                                        tempADOR3.AddNew()
                                        tempADOR3.Fields("NOD_ID").Value = tempADOR4.Fields("NOD_ID").Value
                                        tempADOR3.Fields("RSA").Value = gstrRSACalcTotProb
                                        tempADOR3.Fields("P_LDUS").Value = tempADOR4.Fields("P_LDUS").Value
                                        tempADOR3.Fields("RSA_Prob").Value = 1 - Prob_azteca_RSA_Derailment(cr)
                                        tempADOR3.Fields("Total_Prob").Value = tempADOR4.Fields("P_LDUS").Value * (1 - Prob_azteca_RSA_Derailment(cr))
                                        tempADOR3.Update()
                                        tempADOR4.MoveNext()
                                    Loop
                                End If
                                tempADOR4.Close()
                        End Select
                    ' Performs the same scan as Case False, except that "e" cells are set aside
                    ' instead of weighted, because their weight depends on each record's aircraft.
                    Case True
                        objWB = objExcel.Workbooks.Open(RSAdrawings(cr))
                        objSheet = objWB.Worksheets(1)
                        dblLatDist = objSheet.Range("E5").Value * 3.28083
                        LDOR_UAALL = 1
                        numXL = objSheet.Range("EB3").Value
                        numCX = objSheet.Range("EB4").Value
                        x_r = objSheet.Range("EB6").Value
                        numCXL = numCX - numXL + 1
                        YaInf = x_r - 11 + 1
                        ReDim w_tem(numCXL, 4)
                        ' Must be resized per drawing because "e" lengths are added into it; ReDim
                        ' without Preserve also clears the sums from the previous drawing.
                        ReDim w_tem_aux_final(numCXL)
                        xlRange2 = objSheet.Range("A10")

                        ' Collects the total "e" length across all columns; it is averaged per
                        ' column after the scan.
                        WTOGIP = 0
                        For i = 1 To numCXL
                            w_LDOR = 0
                            w = 0
                            w_UAAL = 0
                            y = (numXL + i - 1 - x_0) * dblLatDist
                            For rowfrom = 1 To YaInf ' from left to right 1 to numcx
                                temp3 = xlRange2.Offset(1 + rowfrom - 1, numXL + i - 2).Value
                                Select Case temp3
                                    Case "p"
                                        w_LDOR = w_LDOR + dblLatDist
                                        w = w + dblLatDist * UAAL
                                        w_UAAL = w_UAAL + dblLatDist * UAAL
                                    Case "n"
                                        w_LDOR = w_LDOR + dblLatDist
                                        w = w + dblLatDist * 1
                                        w_UAAL = w_UAAL + dblLatDist * 1 * Prob_azteca_RSA
                                    Case "e"
                                        w_LDOR = w_LDOR + dblLatDist
                                        ' Keeps "e" cells out of w and w_UAAL, while w_LDOR still
                                        ' counts them. Their length goes to w_tem_aux_final and
                                        ' WTOGIP for the per-aircraft weight.
                                        w = w
                                        w_UAAL = w_UAAL
                                        w_tem_aux_final(i) = w_tem_aux_final(i) + dblLatDist
                                        WTOGIP = WTOGIP + dblLatDist
                                    Case "3"
                                        w_LDOR = w_LDOR + dblLatDist
                                        w = w + dblLatDist * 1
                                        w_UAAL = w_UAAL + dblLatDist * 1 * Prob_azteca_RSA
                                End Select

                            Next rowfrom
                            ' ojo *y_a ,y_b
                            w_tem(i, 1) = w_LDOR
                            w_tem(i, 2) = w
                            w_tem(i, 3) = w_UAAL
                            w_tem(i, 4) = y

                            ' Only undershoots are summed during the scan. Overrun sums need
                            ' LDOR_UAALL, which is known only once each record's aircraft has been
                            ' read.
                            If cr = 3 Then
                                DY_DERAI = (Math.Abs(Math.Exp(y_a_Raw * Math.Abs(w_tem(i, 4)) ^ (y_b_Raw)) - Math.Exp(y_a_Raw * Math.Abs(w_tem(i, 4) + dblLatDist) ^ (y_b_Raw))))
                                DX_DERAI = (1 - Math.Exp(x_a * (w_tem(i, 1) + dblLatDist) ^ x_b))
                                Prob_azteca_RSA_Derailment(cr) = Prob_azteca_RSA_Derailment(cr) + DX_DERAI * DY_DERAI / 2
                            End If
                        Next i
                        ' Average "e" length per column; with 5 columns holding 600 feet in total,
                        ' WTOGIP = 120.
                        WTOGIP = WTOGIP / numCXL

                        xlRange2 = Nothing

                        objWB.Close()
                        Select Case cr
                            Case 1
                                RunwayEnd = "A"
                                Runway_ID = strTemp
                                ' Also selects AIRCRAFT_TYPE, which the MTOW lookup needs.
                                strSQL = "SELECT [NOD_Probabilities].NOD_ID, [NOD_Probabilities].P_LDOR, [NOD_Probabilities].P_LDUS, [NOD_Probabilities].P_TOOR, [NOD_Final].AIRCRAFT_TYPE " & _
                                        "FROM [NOD_Probabilities] INNER JOIN [NOD_Final] ON [NOD_Probabilities].NOD_ID = [NOD_Final].NOD_ID " & _
                                        "WHERE [NOD_Final].BOUND = " & Chr(34) & RunwayEnd & Chr(34) & " AND [NOD_Final].RUNWAY_ID = " & Chr(34) & Replace(Runway_ID, Chr(34), Chr(34) & Chr(34)) & Chr(34)
                                tempADOR4.Open(strSQL, dbproject)

                                If Not tempADOR4.EOF Then
                                    tempADOR4.MoveFirst()
                                    Do Until tempADOR4.EOF

                                        ' Always true inside Case 1 and Case 2, so the miss
                                        ' probability is recomputed for every record.
                                        If cr <> 3 Then

                                            ' AIRCRAFT_TYPE is looked up first as an ICAO code and
                                            ' then as an IATA code.
                                            strSQL = "SELECT [MTOW] FROM [Aircraft] WHERE [ICAO_Code] = " & Chr(34) & Replace(Convert.ToString(tempADOR4.Fields("AIRCRAFT_TYPE").Value), Chr(34), Chr(34) & Chr(34)) & Chr(34)
                                            tempADOR5.Open(strSQL, dbmain)

                                            If tempADOR5.EOF Then
                                                tempADOR5.Close()
                                                strSQL = "SELECT [MTOW] FROM [Aircraft] WHERE [IATA_Code] = " & Chr(34) & Replace(Convert.ToString(tempADOR4.Fields("AIRCRAFT_TYPE").Value), Chr(34), Chr(34) & Chr(34)) & Chr(34)
                                                tempADOR5.Open(strSQL, dbmain)

                                                If tempADOR5.EOF Then
                                                    tempADOR5.Close()
                                                    ' For an unknown type, control jumps past the loop,
                                                    ' so this record and every later record of this
                                                    ' incident are not written.
                                                    GoTo isNothingCMB
                                                End If
                                            End If

                                            ' A zero "e" length would make both 1 / (2 * WTOGIP)
                                            ' and Log(WTOGIP) undefined, so the weight falls back
                                            ' to 1.
                                            If WTOGIP = 0 Then
                                                LDOR_UAALL = 1
                                            Else
                                                ' Math.Log(x) / Math.Log(10) is the base-10
                                                ' logarithm. The bracket is linear in log10(MTOW)
                                                ' and log10(WTOGIP) and is squared, then divided by
                                                ' twice the average "e" length. MTOW must be
                                                ' positive for the logarithm.
                                                LDOR_UAALL = 0.46382189239332094 * (1 / (2 * WTOGIP)) * (3.0057 - 6.8326 * Math.Log(tempADOR5.Fields("MTOW").Value) / Math.Log(10) + 31.1482 * Math.Log(WTOGIP) / Math.Log(10)) ^ 2
                                            End If

                                            tempADOR5.Close()

                                            ' Reset before summing, because it still holds the
                                            ' previous record's value.
                                            Prob_azteca_RSA_Derailment(cr) = 0
                                            For i = 1 To numCXL
                                                DY_DERAI = (Math.Abs(Math.Exp(y_a_Raw * Math.Abs(w_tem(i, 4)) ^ (y_b_Raw)) - Math.Exp(y_a_Raw * Math.Abs(w_tem(i, 4) + dblLatDist) ^ (y_b_Raw))))
                                                ' The set-aside "e" length comes back in, weighted
                                                ' by this aircraft's LDOR_UAALL, before the usual
                                                ' scaling by y_a * y_b.
                                                DX_DERAI = (1 - Math.Exp(x_a * ((w_tem(i, 2) + w_tem_aux_final(i) * LDOR_UAALL) * y_a * y_b) ^ x_b))

                                                Prob_azteca_RSA_Derailment(cr) = Prob_azteca_RSA_Derailment(cr) + DX_DERAI * DY_DERAI / 2
                                            Next i

                                        End If
                                        ' When the MTOW lookup succeeded, RSA_Prob reflects this
                                        ' record's aircraft, so rows of one runway can differ.
                                        tempADOR3.AddNew()
                                        tempADOR3.Fields("NOD_ID").Value = tempADOR4.Fields("NOD_ID").Value
                                        tempADOR3.Fields("RSA").Value = gstrRSACalcTotProb
                                        tempADOR3.Fields("P_LDOR").Value = tempADOR4.Fields("P_LDOR").Value
                                        tempADOR3.Fields("RSA_Prob").Value = 1 - Prob_azteca_RSA_Derailment(cr)
                                        tempADOR3.Fields("Total_Prob").Value = tempADOR4.Fields("P_LDOR").Value * (1 - Prob_azteca_RSA_Derailment(cr))
                                        tempADOR3.Update()
                                        tempADOR4.MoveNext()
                                    Loop
                                End If
' Reached after the last record or from an unknown aircraft type. The record set must be closed
' before the next incident reopens it.
isNothingCMB:
                                tempADOR4.Close()
                            Case 2
                                RunwayEnd = "D"
                                Runway_ID = strTemp
                                strSQL = "SELECT [NOD_Probabilities].NOD_ID, [NOD_Probabilities].P_LDOR, [NOD_Probabilities].P_LDUS, [NOD_Probabilities].P_TOOR, [NOD_Final].AIRCRAFT_TYPE " & _
                                        "FROM [NOD_Probabilities] INNER JOIN [NOD_Final] ON [NOD_Probabilities].NOD_ID = [NOD_Final].NOD_ID " & _
                                        "WHERE [NOD_Final].BOUND = " & Chr(34) & RunwayEnd & Chr(34) & " AND [NOD_Final].RUNWAY_ID = " & Chr(34) & Replace(Runway_ID, Chr(34), Chr(34) & Chr(34)) & Chr(34)
                                tempADOR4.Open(strSQL, dbproject)

                                If Not tempADOR4.EOF Then
                                    tempADOR4.MoveFirst()
                                    Do Until tempADOR4.EOF

                                        ' Take-off overruns repeat the per-aircraft recomputation
                                        ' with BOUND "D" and P_TOOR.
                                        If cr <> 3 Then

                                            strSQL = "SELECT [MTOW] FROM [Aircraft] WHERE [ICAO_Code] = " & Chr(34) & Replace(Convert.ToString(tempADOR4.Fields("AIRCRAFT_TYPE").Value), Chr(34), Chr(34) & Chr(34)) & Chr(34)
                                            tempADOR5.Open(strSQL, dbmain)

                                            If tempADOR5.EOF Then
                                                tempADOR5.Close()
                                                strSQL = "SELECT [MTOW] FROM [Aircraft] WHERE [IATA_Code] = " & Chr(34) & Replace(Convert.ToString(tempADOR4.Fields("AIRCRAFT_TYPE").Value), Chr(34), Chr(34) & Chr(34)) & Chr(34)
                                                tempADOR5.Open(strSQL, dbmain)

                                                If tempADOR5.EOF Then
                                                    tempADOR5.Close()
                                                    ' Has the same effect as above: the remaining
                                                    ' take-off records for this runway are not written.
                                                    GoTo isNothingCMB2
                                                End If
                                            End If

                                            If WTOGIP = 0 Then
                                                LDOR_UAALL = 1
                                            Else
                                                LDOR_UAALL = 0.46382189239332094 * (1 / (2 * WTOGIP)) * (3.0057 - 6.8326 * Math.Log(tempADOR5.Fields("MTOW").Value) / Math.Log(10) + 31.1482 * Math.Log(WTOGIP) / Math.Log(10)) ^ 2
                                            End If

                                            tempADOR5.Close()

                                            Prob_azteca_RSA_Derailment(cr) = 0
                                            For i = 1 To numCXL
                                                DY_DERAI = (Math.Abs(Math.Exp(y_a_Raw * Math.Abs(w_tem(i, 4)) ^ (y_b_Raw)) - Math.Exp(y_a_Raw * Math.Abs(w_tem(i, 4) + dblLatDist) ^ (y_b_Raw))))
                                                DX_DERAI = (1 - Math.Exp(x_a * ((w_tem(i, 2) + w_tem_aux_final(i) * LDOR_UAALL) * y_a * y_b) ^ x_b))

                                                Prob_azteca_RSA_Derailment(cr) = Prob_azteca_RSA_Derailment(cr) + DX_DERAI * DY_DERAI / 2
                                            Next i

                                        End If
                                        tempADOR3.AddNew()
                                        tempADOR3.Fields("NOD_ID").Value = tempADOR4.Fields("NOD_ID").Value
                                        tempADOR3.Fields("RSA").Value = gstrRSACalcTotProb
                                        tempADOR3.Fields("P_TOOR").Value = tempADOR4.Fields("P_TOOR").Value
                                        tempADOR3.Fields("RSA_Prob").Value = 1 - Prob_azteca_RSA_Derailment(cr)
                                        tempADOR3.Fields("Total_Prob").Value = tempADOR4.Fields("P_TOOR").Value * (1 - Prob_azteca_RSA_Derailment(cr))
                                        tempADOR3.Update()
                                        tempADOR4.MoveNext()
                                    Loop
                                End If
isNothingCMB2:
                                tempADOR4.Close()
                            Case 3
                                RunwayEnd = "A"
                                Runway_ID = temp
                                strSQL = "SELECT [NOD_Probabilities].NOD_ID, [NOD_Probabilities].P_LDOR, [NOD_Probabilities].P_LDUS, [NOD_Probabilities].P_TOOR, [NOD_Final].AIRCRAFT_TYPE " & _
                                        "FROM [NOD_Probabilities] INNER JOIN [NOD_Final] ON [NOD_Probabilities].NOD_ID = [NOD_Final].NOD_ID " & _
                                        "WHERE [NOD_Final].BOUND = " & Chr(34) & RunwayEnd & Chr(34) & " AND [NOD_Final].RUNWAY_ID = " & Chr(34) & Replace(Runway_ID, Chr(34), Chr(34) & Chr(34)) & Chr(34)
                                tempADOR4.Open(strSQL, dbproject)

                                If Not tempADOR4.EOF Then
                                    tempADOR4.MoveFirst()
                                    Do Until tempADOR4.EOF

                                        ' In Case 3 cr is 3, so this block is skipped and every
                                        ' record receives the undershoot sum built during the
                                        ' scan.
                                        If cr <> 3 Then

                                            strSQL = "SELECT [MTOW] FROM [Aircraft] WHERE [ICAO_Code] = " & Chr(34) & Replace(Convert.ToString(tempADOR4.Fields("AIRCRAFT_TYPE").Value), Chr(34), Chr(34) & Chr(34)) & Chr(34)
                                            tempADOR5.Open(strSQL, dbmain)

                                            If tempADOR5.EOF Then
                                                tempADOR5.Close()
                                                strSQL = "SELECT [MTOW] FROM [Aircraft] WHERE [IATA_Code] = " & Chr(34) & Replace(Convert.ToString(tempADOR4.Fields("AIRCRAFT_TYPE").Value), Chr(34), Chr(34) & Chr(34)) & Chr(34)
                                                tempADOR5.Open(strSQL, dbmain)

                                                If tempADOR5.EOF Then
                                                    tempADOR5.Close()
                                                    GoTo isNothingCMB3
                                                End If
                                            End If

                                            If WTOGIP = 0 Then
                                                LDOR_UAALL = 1
                                            Else
                                                LDOR_UAALL = 0.46382189239332094 * (1 / (2 * WTOGIP)) * (3.0057 - 6.8326 * Math.Log(tempADOR5.Fields("MTOW").Value) / Math.Log(10) + 31.1482 * Math.Log(WTOGIP) / Math.Log(10)) ^ 2
                                            End If

                                            tempADOR5.Close()

                                            Prob_azteca_RSA_Derailment(cr) = 0
                                            For i = 1 To numCXL
                                                DY_DERAI = (Math.Abs(Math.Exp(y_a_Raw * Math.Abs(w_tem(i, 4)) ^ (y_b_Raw)) - Math.Exp(y_a_Raw * Math.Abs(w_tem(i, 4) + dblLatDist) ^ (y_b_Raw))))
                                                DX_DERAI = (1 - Math.Exp(x_a * ((w_tem(i, 1) + w_tem_aux_final(i) * LDOR_UAALL) * y_a * y_b) ^ x_b))

                                                Prob_azteca_RSA_Derailment(cr) = Prob_azteca_RSA_Derailment(cr) + DX_DERAI * DY_DERAI / 2
                                            Next i

                                        End If
                                        tempADOR3.AddNew()
                                        tempADOR3.Fields("NOD_ID").Value = tempADOR4.Fields("NOD_ID").Value
                                        tempADOR3.Fields("RSA").Value = gstrRSACalcTotProb
                                        tempADOR3.Fields("P_LDUS").Value = tempADOR4.Fields("P_LDUS").Value
                                        tempADOR3.Fields("RSA_Prob").Value = 1 - Prob_azteca_RSA_Derailment(cr)
                                        tempADOR3.Fields("Total_Prob").Value = tempADOR4.Fields("P_LDUS").Value * (1 - Prob_azteca_RSA_Derailment(cr))
                                        tempADOR3.Update()
                                        tempADOR4.MoveNext()
                                    Loop
                                End If
' Closes the undershoot record set whether the loop ran to the end or not.
isNothingCMB3:
                                tempADOR4.Close()
                        End Select

                End Select

                ' Clears the sum so the next runway's pass for this incident starts from zero,
                ' since the array outlives the runway loop.
                Prob_azteca_RSA_Derailment(cr) = 0
                rec = rec + 1
                ' Advances one step per finished incident; the bar is cleared after all three.
                pg.ProgressBar1.Value = rec
            Next cr

            pg.ProgressBar1.Value = 0
            pg.Visible = False

            ' Closed per runway and reopened at the start of the next runway.
            tempADOR3.Close()

            'SAVE DATA
            tempADOR2.MoveNext()
        Loop

        ' Reached only when no runway stopped early. The recordset is opened updatable so each
        ' selected runway's CTRL_TotProb can be set in place.
        acm = CreateObject("ADODB.Recordset")

        ' The runways marked as done are the RSA selection used above; for one runway the global
        ' still holds it.
        If gbolAllRSATotProb Then
            strSQL = "SELECT * FROM [RWY_Characteristics] WHERE [Project ID] = " & gnumprojectID
        Else
            strSQL = "SELECT * FROM [RWY_Characteristics] WHERE [Project ID] = " & gnumprojectID & " AND [RWY_ID] = " & Chr(34) & Replace(gstrRSACalcTotProb, Chr(34), Chr(34) & Chr(34)) & Chr(34)
        End If

        acm.Open(strSQL, dbmain, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        acm.MoveFirst()

        Do Until acm.EOF
            ' Sets the flag for every runway row returned by the query, whatever number of result
            ' rows was written for it.
            acm.Fields("CTRL_TotProb").Value = True
            acm.Update()
            acm.MoveNext()
        Loop

        acm.Close()

1000:
        ' Early stops also jump here, so both connections get closed and Excel quits.
        dbproject.Close()
        dbmain.Close()
        ' Quit ends the Excel instance created at the start; each drawing was closed after its
        ' scan.
        objExcel.Quit()

    End Sub

#End Region

End Module
