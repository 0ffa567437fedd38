' Computes lateral RSA probabilities for one runway or for every runway of the current project,
' and stores one result row per NOD record. RiskNew2 first loads ten (y_a_Raw, y_b_Raw) parameter
' pairs. For each runway it then opens the runway's veer-off drawing workbook in Excel and scans
' the 'w' and 'g' cells of the right and left side ranges, lowering the per-bin distance values
' held in NODsino. It integrates two sixth-degree polynomial location distributions, weighted by
' exp(a * d ^ b), into NODexp, and writes the results to RSA_Probabilities_Risk for bound "A" and
' "D" rows. The processed runways are then flagged, and both connections and Excel are closed at
' Part2, with the global gstrRSACalcTotProb holding the current runway ID throughout each pass.
Partial Module General
    Public Sub RiskNew2()
        Dim User(1) As String
        Dim ChartSide(1) As String
        Dim righttolast As Boolean
        Dim TotProbConnection As ADODB.Connection
        Dim ProjectDB As ADODB.Connection
        Dim Index As Integer
        Dim RunwayEndLength As Double
        Dim Reduce As Single
        Dim Ydist As Single
        Dim Prog As ProgressBar
        Dim Row As Integer
        Dim Column As Integer
        Dim Area As Integer
        Dim XSContour(,) As Single
        Dim Term As Double
        Dim incidentsino As Integer
        Dim XStop As Integer
        Dim Xstop2 As Integer
        Dim XStart As Integer
        Dim Xstart2 As Integer
        Dim XStepLateral As Integer
        Dim Sum As Double
        Dim WingspanN(5) As Double
        Dim dev As Double
        Dim ProbY2 As Double
        Dim ProbY1 As Double
        Dim Z As Double
        Dim GridStart As Integer
        Dim GridStop As Integer
        Dim NODLabels(140, 120, 4) As String
        Dim RSAProb_Recordset As ADODB.Recordset
        ' Indexed as (5-unit bin, area 1 to 12, side 1 or 2). It is resized for each runway by the
        ' ReDim inside the loop, so these declared bounds are not the ones the loops use.
        Dim NODsino(1, 12, 2) As Single
        Dim RSA_Recordset As ADODB.Recordset
        Dim Recordset As ADODB.Recordset
        Dim WyRSAProb_Recordset As ADODB.Recordset
        Dim WyRSAProbNod_Recordset As ADODB.Recordset
        Dim RSATotProbRsk_Recordset As ADODB.Recordset
        Dim searchOrder As String
        Dim Increase As Single
        Dim ChartTop As Single
        Dim temp As String
        Dim secondOrder As String
        Dim SQLstring As String
        Dim CorrFact(1, 12, 2) As Single
        Dim WSHALF() As Single
        Dim DispThr() As Single
        ' Index 0 of these arrays is never read. Only rows 1 to 10 of XSContour and entries 1 to 6
        ' of WSHALF and DispThr carry the values assigned below.
        ReDim XSContour(10, 2)
        ReDim WSHALF(6)
        ReDim DispThr(6)

        Dim TempSng As Single
        Dim Y2 As Single
        Dim Y1 As Single
        Dim XL_General As Microsoft.Office.Interop.Excel.Application
        Dim XL_WorkBook As Microsoft.Office.Interop.Excel.Workbook
        Dim XL_EXCEL_SHEET As Microsoft.Office.Interop.Excel.Worksheet
        Dim XLSheetName As String
        Dim TotProbLDVO As Double
        Dim TotProbTOVO As Double

        ' Y_a_raw and Y_b_raw are indexed 1 to 10 by Term. NODexp(area, side) accumulates the
        ' weighted probability for areas 1 to 12 on both sides.
        Dim Y_a_raw(10) As Double
        Dim Y_b_raw(10) As Double
        Dim NODexp(12, 2) As Double

        ' TotProbConnection (gdbmainname) serves the model parameters, the RWY_Characteristics
        ' reads and the final flag update. ProjectDB (gdbproject) serves the NOD tables and
        ' receives the RSA_Probabilities_Risk rows.
        TotProbConnection = New ADODB.Connection
        TotProbConnection.Provider = "Microsoft.Jet.OLEDB.4.0"
        TotProbConnection.Open(gdbmainname)

        ProjectDB = New ADODB.Connection
        ProjectDB.Provider = "Microsoft.Jet.OLEDB.4.0"
        ProjectDB.Open(gdbproject)

        ' These recordset objects are reused across queries. Each one must be closed before it is
        ' opened again, which is why every Open below is paired with a Close on the same pass.
        RSA_Recordset = CreateObject("ADODB.Recordset")
        Recordset = CreateObject("ADODB.Recordset")
        WyRSAProb_Recordset = CreateObject("ADODB.Recordset")
        WyRSAProbNod_Recordset = CreateObject("ADODB.Recordset")
        RSAProb_Recordset = CreateObject("ADODB.Recordset")

        ''BRING UP EXCEL
        XL_General = CreateObject("Excel.Application")

        ' Column 1 of XSContour is scaled by Increase and drives areas 1 to 6. Column 2 is scaled
        ' by ChartTop and drives areas 7 to 12. The row index is Term, the decile 1 to 10 of a
        ' cell's lateral distance within that span.
        XSContour(1, 1) = 0.117203
        XSContour(1, 2) = 0.078276
        XSContour(2, 1) = 0.1202588
        XSContour(2, 2) = 0.113719
        XSContour(3, 1) = 0.1093023
        XSContour(3, 2) = 0.168944
        XSContour(4, 1) = 0.124024
        XSContour(4, 2) = 0.260334
        XSContour(5, 1) = 0.1151693
        XSContour(5, 2) = 0.288912
        XSContour(6, 1) = 0.1262333
        XSContour(6, 2) = 0.30676
        XSContour(7, 1) = 0.156523
        XSContour(7, 2) = 0.299908
        XSContour(8, 1) = 0.1656981
        XSContour(8, 2) = 0.309094
        XSContour(9, 1) = 0.1405873
        XSContour(9, 2) = 0.309074
        XSContour(10, 1) = 0.1185206
        XSContour(10, 2) = 0.30933

        ' WSHALF serves two roles: as a width halved around each 'w' cell, and as the ascending
        ' wingspan thresholds that pick an area for each NOD row. WSHALF(6) is used only as a
        ' width, never as a threshold.
        WSHALF(1) = 49
        WSHALF(2) = 79
        WSHALF(3) = 118
        WSHALF(4) = 171
        WSHALF(5) = 214
        WSHALF(6) = 262

        ' DispThr entries are halved to pad each 'g' cell, and also to lower the starting side
        ' widths of each area.
        DispThr(1) = 17
        DispThr(2) = 24
        DispThr(3) = 33.2
        DispThr(4) = 41.3
        DispThr(5) = 42.3
        DispThr(6) = 47

        ' Only element 1 is used, as the Incident filter value in the query below.
        User(1) = "VO"
        'get y_a_raw & y_b_raw from Location_Probability_Model_Parameters
        SQLstring = "SELECT * FROM [Location_Probability_Model_Parameters] WHERE [Incident] = """ & User(1) & """ ORDER BY INCIDENT_ID"
        ' The loop reads ten rows without an EOF check, so this query must return at least ten
        ' rows. The INCIDENT_ID order fixes which row becomes index 1 through 10.
        RSA_Recordset.Open(SQLstring, TotProbConnection)

        RSA_Recordset.MoveFirst()
        For Row = 1 To 10

            Y_a_raw(Row) = RSA_Recordset.Fields("y_a_Raw").Value

            Y_b_raw(Row) = RSA_Recordset.Fields("y_b_Raw").Value

            RSA_Recordset.MoveNext()

        Next

        ' Closed here because the ten parameter pairs are now held in the arrays and this
        ' recordset is not opened again.
        RSA_Recordset.Close()

        ' Selects either every runway of the project or only the runway named in
        ' gstrRSACalcTotProb. Embedded double quotes are doubled so the ID stays a single SQL
        ' string literal.
        If gbolAllRSATotProb = True Then
            SQLstring = "SELECT * FROM [RWY_Characteristics] WHERE [Project ID] = " & gnumprojectID
        Else
            SQLstring = "SELECT * FROM [RWY_Characteristics] WHERE [Project ID] = " & gnumprojectID & " AND [RWY_ID] = """ & Replace(gstrRSACalcTotProb, """", """""") & """"
        End If
        WyRSAProb_Recordset.Open(SQLstring, TotProbConnection)
        ' MoveFirst on an empty recordset raises an error, which is why the EOF guard comes first.
        If Not WyRSAProb_Recordset.EOF Then WyRSAProb_Recordset.MoveFirst()
        ' With no runway rows, Part2 only closes the connections and quits Excel, so no
        ' CTRL_TotProbRisk flag is set.
        If WyRSAProb_Recordset.EOF Then
            ' Reached only when the selection matched no rows, so no workbook or output recordset
            ' has been opened yet.
            MessageBox.Show("Selected RSA has not been defined.", "Data required", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            WyRSAProb_Recordset.Close()
            GoTo Part2
        End If


        ' One progress form is reused for every phase. Each phase resets Maximum, Text and Value
        ' before it starts.
        Prog = New ProgressBar             'progress bar
        Prog.Width = 500
        Prog.ProgressBar1.Left = 115

        ' One pass per runway row. Within a pass the steps depend on each other in order: initial
        ' widths, drawing scan, integration, then writing NOD rows.
        Do While WyRSAProb_Recordset.EOF = False

            'Compute exponenetial expression for probability of Lateral position

            gstrRSACalcTotProb = WyRSAProb_Recordset.Fields("RWY_ID").Value


            ' By this point the global holds this row's RWY_ID, which every later query and
            ' message in the pass uses. Appending an empty string turns a Null field into an empty
            ' string, so both Null and blank file names end the whole run here. Rows already
            ' written for earlier runways stay, and no runway gets flagged.
            If WyRSAProb_Recordset.Fields("RSA_file_veeroff").Value & "" = "" Then
                MessageBox.Show("Geometric drawing of RSA " & gstrRSACalcTotProb & " for veer-offs was not found. Please verify if a drawing excel file has been created for it.", "Data required", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                WyRSAProb_Recordset.Close()
                Prog.Visible = False
                GoTo Part2
            End If
            ' The drawing path is built from the application folder, the project folder and the
            ' file name stored on the runway row.
            ChartSide(1) = Application.StartupPath & "\My RSA Projects\" & gstrprojectfolder & "\RSA Drawings\" & WyRSAProb_Recordset.Fields("RSA_file_veeroff").Value
            ' Opened afresh for each runway so that AddNew can append rows, and closed at the end
            ' of the pass so the next runway can reopen it.
            WyRSAProbNod_Recordset.Open("[RSA_Probabilities_Risk]", ProjectDB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockOptimistic)

            ' Reduce is the runway's DispThr value when it is positive, and 0 otherwise. It is
            ' subtracted from ChartTop to give Increase, the span over which the areas 1 to 6
            ' distribution is spread.
            If WyRSAProb_Recordset.Fields("DispThr").Value > 0 Then
                Reduce = CSng(WyRSAProb_Recordset.Fields("DispThr").Value)
            Else
                Reduce = 0
            End If

            XL_WorkBook = XL_General.Workbooks.Open(ChartSide(1))
            XL_EXCEL_SHEET = XL_WorkBook.Worksheets(1)
            ChartTop = XL_EXCEL_SHEET.Range("N3").Value
            Increase = ChartTop - Reduce
            ' N3 supplies ChartTop and E3 supplies the distance per drawing column. XStepLateral
            ' counts 5-unit bins across ChartTop: for example, 1000 gives 200 bins. Math.Round
            ' rounds halves to even, so a ChartTop of 1002.5 gives 200.5 and then 200.
            XStepLateral = System.Math.Round(ChartTop / 5, 0)
            RunwayEndLength = (XL_EXCEL_SHEET.Range("E3").Value)
            ' Maximum is set to the bin count, and the bar advances once for each bin initialised
            ' below.
            Prog.ProgressBar1.Maximum = XStepLateral
            Prog.ProgressBar1.Step = 1
            Prog.Visible = True
            Prog.Text = "Running Lateral RSA to RWY " & WyRSAProb_Recordset.Fields("RWY_ID").Value & ": Setting up RSA Drawing..." 'label for top of progress bar
            ' Value is set to 1 and then back to 0 to restart the bar for this phase.
            Prog.ProgressBar1.Value = 1
            Prog.ProgressBar1.Value = 0
            ' ReDim without Preserve clears every entry, so no distance from the previous runway
            ' carries over.
            ReDim NODsino(XStepLateral, 12, 2)

            ' Every bin starts from the side width less half the area's DispThr, floored at 0. For
            ' example, a right width of 150 with DispThr(3) = 33.2 gives 150 - 16.6 = 133.4. Areas
            ' 7 to 12 start from the same values as areas 1 to 6, and the drawing scan can only
            ' lower them.
            For Row = 1 To XStepLateral
                For Area = 1 To 6
                    NODsino(Row, Area, 1) = System.Math.Max(WyRSAProb_Recordset.Fields("Side_RSA_right_width").Value - (DispThr(Area) / 2), 0)
                    NODsino(Row, Area, 2) = System.Math.Max(WyRSAProb_Recordset.Fields("Side_RSA_left_width").Value - (DispThr(Area) / 2), 0)
                    NODsino(Row, Area + 6, 1) = NODsino(Row, Area, 1)
                    NODsino(Row, Area + 6, 2) = NODsino(Row, Area, 2)
                Next
                Prog.ProgressBar1.Value = Row
            Next
            ' Both results pass through Val, so text that does not start with a number counts as
            ' 0. The comparison only selects the direction in which sheet rows are converted to
            ' lateral distance.
            temp = RWYtoRSA(gstrRSACalcTotProb, "US")
            secondOrder = RWYtoRSA(gstrRSACalcTotProb, "OR")
            If Val(temp) < Val(secondOrder) Then
                righttolast = True
            Else
                righttolast = False
            End If

            ' In this branch distance grows with the row number, starting from row 7: Ydist = (Row
            ' - 7) * ChartTop / 250. With ChartTop 1000, row 57 is 200 units out. The Else branch
            ' counts down from ChartTop, starting at row 6.
            If righttolast = True Then

                'right side definition
                XStart = XL_EXCEL_SHEET.Range("EE2").Value
                ' EE2 and EE3 bound the columns, and EE5 and EE6 bound the rows, scanned for the
                ' right side. If EE2 is 0 the side is skipped and keeps its initial widths.
                XStop = XL_EXCEL_SHEET.Range("EE3").Value
                Xstart2 = XL_EXCEL_SHEET.Range("EE5").Value
                Xstop2 = XL_EXCEL_SHEET.Range("EE6").Value
                Index = 0
                ' Taking the Max with 1 keeps the bar's Maximum positive when the column range is
                ' empty or reversed.
                Prog.ProgressBar1.Maximum = Math.Max(XStop - XStart + 1, 1)
                Prog.ProgressBar1.Step = 1
                Prog.Visible = True
                Prog.Text = "Running Lateral RSA to RWY " & WyRSAProb_Recordset.Fields("RWY_ID").Value & ": Drawing Right Side..."
                Prog.ProgressBar1.Value = 1
                Prog.ProgressBar1.Value = 0

                If XStart <> 0 Then
                    For Column = XStart To XStop
                        For Row = Xstart2 To Xstop2

                            ' Each marked cell is processed in two passes. The first uses Ydist
                            ' less Reduce, Increase and XSContour column 1 to update areas 1 to 6.
                            ' The second uses the full Ydist, ChartTop and column 2 to update
                            ' areas 7 to 12. Any cell value other than "w" or "g" is ignored.
                            If XL_EXCEL_SHEET.Cells(Row, Column).Value = "w" Then 'if there is a w data point
                                'DA.4.3 Set Aside Excess Runway
                                Ydist = Math.Max((Row - 7) * (ChartTop / 250) - Reduce, 1)
                                ' Term is the decile of Ydist within Increase, from 1 to 10. For
                                ' example, Ydist 200 and Increase 900 give trunc(2.22) + 1 = 3.
                                ' Because Ydist is floored at 1, Term stays at 1 or more for a
                                ' positive Increase, and distances at or past Increase are capped
                                ' at 10.
                                Term = Math.Min(System.Math.Truncate(Ydist / Increase * 10) + 1, 10)
                                For Area = 1 To 6
                                    ' The affected bins run from the cell distance less half the
                                    ' width and less an XSContour share of the span (clamped at
                                    ' bin 1), up to the distance plus half the width (capped at
                                    ' XStepLateral). With Ydist 200, WSHALF(1) 49, Increase 900
                                    ' and Term 3, the start is round((200 - 24.5 - 98.37) / 5) =
                                    ' 15 and the stop is round(224.5 / 5) = 45.
                                    GridStart = Math.Max(System.Math.Round((Ydist - WSHALF(Area) / 2 - XSContour(Term, 1) * Increase) / 5, 0), 1)
                                    ' If GridStart ends up above GridStop, for example because the
                                    ' cell lies beyond the last bin, the inner loop body never
                                    ' runs.
                                    GridStop = Math.Min(Math.Max(System.Math.Round((Ydist + WSHALF(Area) / 2) / 5, 0), 1), XStepLateral)
                                    For incidentsino = GridStart To GridStop
                                        ' Each bin keeps the smallest value seen so far: (58 -
                                        ' (Column - 2)) columns times RunwayEndLength, less the
                                        ' half width, floored at 0. For example, column 50 with
                                        ' RunwayEndLength 5 gives 10 * 5 - 24.5 = 25.5. Because
                                        ' only Min is applied, the order in which cells are
                                        ' scanned does not change the result.
                                        NODsino(incidentsino, Area, 1) = CSng(Math.Min(NODsino(incidentsino, Area, 1), Math.Max((58 - (Column - 2)) * RunwayEndLength - WSHALF(Area) / 2, 0)))
                                    Next
                                Next
                                ' This second pass over the same cell drops Reduce and normalises
                                ' by ChartTop, for areas 7 to 12.
                                Ydist = Math.Max((Row - 7) * (ChartTop / 250), 1)
                                Term = Math.Min(System.Math.Truncate(Ydist / ChartTop * 10) + 1, 10)
                                For Area = 1 To 6
                                    GridStart = Math.Max(System.Math.Round((Ydist - WSHALF(Area) / 2 - XSContour(Term, 2) * ChartTop) / 5, 0), 1)
                                    GridStop = Math.Min(Math.Max(System.Math.Round((Ydist + WSHALF(Area) / 2) / 5, 0), 1), XStepLateral)
                                    For incidentsino = GridStart To GridStop
                                        NODsino(incidentsino, Area + 6, 1) = CSng(Math.Min(NODsino(incidentsino, Area + 6, 1), Math.Max((58 - (Column - 2)) * RunwayEndLength - WSHALF(Area) / 2, 0)))
                                    Next
                                Next
                            ElseIf XL_EXCEL_SHEET.Cells(Row, Column).Value = "g" Then
                                ' Same as the 'w' case, but the padding is DispThr(Area) / 2: for
                                ' area 1 that is 8.5 instead of 24.5, so fewer bins are touched.
                                Ydist = Math.Max((Row - 7) * (ChartTop / 250) - Reduce, 1)
                                Term = Math.Min(System.Math.Truncate(Ydist / Increase * 10) + 1, 10)
                                For Area = 1 To 6
                                    GridStart = Math.Max(System.Math.Round((Ydist - DispThr(Area) / 2 - XSContour(Term, 1) * Increase) / 5, 0), 1)
                                    GridStop = Math.Min(Math.Max(System.Math.Round((Ydist + DispThr(Area) / 2) / 5, 0), 1), XStepLateral)
                                    For incidentsino = GridStart To GridStop
                                        NODsino(incidentsino, Area, 1) = CSng(Math.Min(NODsino(incidentsino, Area, 1), Math.Max((58 - (Column - 2)) * RunwayEndLength - DispThr(Area) / 2, 0)))
                                    Next
                                Next
                                Ydist = Math.Max((Row - 7) * (ChartTop / 250), 1)
                                Term = Math.Min(System.Math.Truncate(Ydist / ChartTop * 10) + 1, 10)
                                For Area = 1 To 6
                                    GridStart = Math.Max(System.Math.Round((Ydist - DispThr(Area) / 2 - XSContour(Term, 2) * ChartTop) / 5, 0), 1)
                                    GridStop = Math.Min(Math.Max(System.Math.Round((Ydist + DispThr(Area) / 2) / 5, 0), 1), XStepLateral)
                                    For incidentsino = GridStart To GridStop
                                        NODsino(incidentsino, Area + 6, 1) = CSng(Math.Min(NODsino(incidentsino, Area + 6, 1), Math.Max((58 - (Column - 2)) * RunwayEndLength - DispThr(Area) / 2, 0)))
                                    Next
                                Next

                            End If
                        Next
                        ' Progress counts finished columns, matching the Maximum of XStop - XStart
                        ' + 1.
                        Index = Index + 1
                        Prog.ProgressBar1.Value = Index
                    Next
                End If

                'left side definition
                XStart = XL_EXCEL_SHEET.Range("EF2").Value
                ' The left side reads its ranges from EF2, EF3, EF5 and EF6 and writes side 2 of
                ' NODsino. As on the right, an EF2 of 0 skips it.
                XStop = XL_EXCEL_SHEET.Range("EF3").Value
                Xstart2 = XL_EXCEL_SHEET.Range("EF5").Value
                Xstop2 = XL_EXCEL_SHEET.Range("EF6").Value
                Index = 0
                Prog.ProgressBar1.Maximum = Math.Max(XStop - XStart + 1, 1)
                Prog.ProgressBar1.Step = 1
                Prog.Visible = True
                Prog.Text = "Running Lateral RSA to RWY " & WyRSAProb_Recordset.Fields("RWY_ID").Value & ": Drawing Left Side..."
                Prog.ProgressBar1.Value = 1
                Prog.ProgressBar1.Value = 0

                If XStart <> 0 Then
                    For Column = XStart To XStop
                        For Row = Xstart2 To Xstop2

                            If XL_EXCEL_SHEET.Cells(Row, Column).Value = "w" Then
                                'DA.4.3 Set Aside Excess Runway
                                Ydist = Math.Max((Row - 7) * (ChartTop / 250) - Reduce, 1)
                                Term = Math.Min(System.Math.Truncate(Ydist / Increase * 10) + 1, 10)
                                For Area = 1 To 6
                                    GridStart = Math.Max(System.Math.Round((Ydist - WSHALF(Area) / 2 - XSContour(Term, 1) * Increase) / 5, 0), 1)
                                    GridStop = Math.Min(Math.Max(System.Math.Round((Ydist + WSHALF(Area) / 2) / 5, 0), 1), XStepLateral)
                                    For incidentsino = GridStart To GridStop
                                        ' On the left side the offset is Column - 68 columns. For
                                        ' example, column 80 with RunwayEndLength 5 gives 12 * 5 =
                                        ' 60, less the half width and floored at 0.
                                        NODsino(incidentsino, Area, 2) = CSng(Math.Min(NODsino(incidentsino, Area, 2), Math.Max((Column - 68) * RunwayEndLength - WSHALF(Area) / 2, 0)))
                                    Next
                                Next
                                Ydist = Math.Max((Row - 7) * (ChartTop / 250), 1)
                                Term = Math.Min(System.Math.Truncate(Ydist / ChartTop * 10) + 1, 10)
                                For Area = 1 To 6
                                    GridStart = Math.Max(System.Math.Round((Ydist - WSHALF(Area) / 2 - XSContour(Term, 2) * ChartTop) / 5, 0), 1)
                                    GridStop = Math.Min(Math.Max(System.Math.Round((Ydist + WSHALF(Area) / 2) / 5, 0), 1), XStepLateral)
                                    For incidentsino = GridStart To GridStop
                                        NODsino(incidentsino, Area + 6, 2) = CSng(Math.Min(NODsino(incidentsino, Area + 6, 2), Math.Max((Column - 68) * RunwayEndLength - WSHALF(Area) / 2, 0)))
                                    Next
                                Next
                            ElseIf XL_EXCEL_SHEET.Cells(Row, Column).Value = "g" Then
                                ' The left-side 'g' case pairs the DispThr padding with the Column
                                ' - 68 offset.
                                Ydist = Math.Max((Row - 7) * (ChartTop / 250) - Reduce, 1)
                                Term = Math.Min(System.Math.Truncate(Ydist / Increase * 10) + 1, 10)
                                For Area = 1 To 6
                                    GridStart = Math.Max(System.Math.Round((Ydist - DispThr(Area) / 2 - XSContour(Term, 1) * Increase) / 5, 0), 1)
                                    GridStop = Math.Min(Math.Max(System.Math.Round((Ydist + DispThr(Area) / 2) / 5, 0), 1), XStepLateral)
                                    For incidentsino = GridStart To GridStop
                                        NODsino(incidentsino, Area, 2) = CSng(Math.Min(NODsino(incidentsino, Area, 2), Math.Max((Column - 68) * RunwayEndLength - DispThr(Area) / 2, 0)))
                                    Next
                                Next
                                Ydist = Math.Max((Row - 7) * (ChartTop / 250), 1)
                                Term = Math.Min(System.Math.Truncate(Ydist / ChartTop * 10) + 1, 10)
                                For Area = 1 To 6
                                    GridStart = Math.Max(System.Math.Round((Ydist - DispThr(Area) / 2 - XSContour(Term, 2) * ChartTop) / 5, 0), 1)
                                    GridStop = Math.Min(Math.Max(System.Math.Round((Ydist + DispThr(Area) / 2) / 5, 0), 1), XStepLateral)
                                    For incidentsino = GridStart To GridStop
                                        NODsino(incidentsino, Area + 6, 2) = CSng(Math.Min(NODsino(incidentsino, Area + 6, 2), Math.Max((Column - 68) * RunwayEndLength - DispThr(Area) / 2, 0)))
                                    Next
                                Next

                            End If
                        Next
                        Index = Index + 1
                        Prog.ProgressBar1.Value = Index
                    Next
                End If
            Else
                'right side definition
                XStart = XL_EXCEL_SHEET.Range("EE2").Value
                ' Same sheet ranges as in the first branch; only the row-to-distance mapping
                ' differs.
                XStop = XL_EXCEL_SHEET.Range("EE3").Value
                Xstart2 = XL_EXCEL_SHEET.Range("EE5").Value
                Xstop2 = XL_EXCEL_SHEET.Range("EE6").Value
                Index = 0
                Prog.ProgressBar1.Maximum = Math.Max(XStop - XStart + 1, 1)
                Prog.ProgressBar1.Step = 1
                Prog.Visible = True
                Prog.Text = "Running Lateral RSA to RWY " & WyRSAProb_Recordset.Fields("RWY_ID").Value & ": Drawing Right Side..."
                Prog.ProgressBar1.Value = 1
                Prog.ProgressBar1.Value = 0

                If XStart <> 0 Then
                    For Column = XStart To XStop
                        For Row = Xstart2 To Xstop2

                            If XL_EXCEL_SHEET.Cells(Row, Column).Value = "w" Then
                                'DA.4.3 Set Aside Excess Runway
                                Ydist = Math.Max(ChartTop - (Row - 6) * (ChartTop / 250) - Reduce, 1)
                                ' Here distance falls as the row number rises: Ydist = ChartTop -
                                ' (Row - 6) * ChartTop / 250. With ChartTop 1000, row 57 gives
                                ' 1000 - 204 = 796. Rows near the bottom would go to 0 or below,
                                ' so the floor of 1 applies.
                                Term = Math.Min(System.Math.Truncate(Ydist / Increase * 10) + 1, 10)
                                For Area = 1 To 6
                                    GridStart = Math.Max(System.Math.Round((Ydist - WSHALF(Area) / 2 - XSContour(Term, 1) * Increase) / 5, 0), 1)
                                    GridStop = Math.Min(Math.Max(System.Math.Round((Ydist + WSHALF(Area) / 2) / 5, 0), 1), XStepLateral)
                                    For incidentsino = GridStart To GridStop
                                        NODsino(incidentsino, Area, 1) = CSng(Math.Min(NODsino(incidentsino, Area, 1), Math.Max((58 - (Column - 2)) * RunwayEndLength - WSHALF(Area) / 2, 0)))
                                    Next
                                Next
                                ' This second pass uses the descending mapping without Reduce,
                                ' feeding areas 7 to 12 through XSContour column 2.
                                Ydist = Math.Max(ChartTop - (Row - 6) * (ChartTop / 250), 1)
                                Term = Math.Min(System.Math.Truncate(Ydist / ChartTop * 10) + 1, 10)
                                For Area = 1 To 6
                                    GridStart = Math.Max(System.Math.Round((Ydist - WSHALF(Area) / 2 - XSContour(Term, 2) * ChartTop) / 5, 0), 1)
                                    GridStop = Math.Min(Math.Max(System.Math.Round((Ydist + WSHALF(Area) / 2) / 5, 0), 1), XStepLateral)
                                    For incidentsino = GridStart To GridStop
                                        NODsino(incidentsino, Area + 6, 1) = CSng(Math.Min(NODsino(incidentsino, Area + 6, 1), Math.Max((58 - (Column - 2)) * RunwayEndLength - WSHALF(Area) / 2, 0)))
                                    Next
                                Next
                            ElseIf XL_EXCEL_SHEET.Cells(Row, Column).Value = "g" Then
                                Ydist = Math.Max(ChartTop - (Row - 6) * (ChartTop / 250) - Reduce, 1)
                                Term = Math.Min(System.Math.Truncate(Ydist / Increase * 10) + 1, 10)
                                For Area = 1 To 6
                                    GridStart = Math.Max(System.Math.Round((Ydist - DispThr(Area) / 2 - XSContour(Term, 1) * Increase) / 5, 0), 1)
                                    GridStop = Math.Min(Math.Max(System.Math.Round((Ydist + DispThr(Area) / 2) / 5, 0), 1), XStepLateral)
                                    For incidentsino = GridStart To GridStop
                                        NODsino(incidentsino, Area, 1) = CSng(Math.Min(NODsino(incidentsino, Area, 1), Math.Max((58 - (Column - 2)) * RunwayEndLength - DispThr(Area) / 2, 0)))
                                    Next
                                Next
                                Ydist = Math.Max(ChartTop - (Row - 6) * (ChartTop / 250), 1)
                                Term = Math.Min(System.Math.Truncate(Ydist / ChartTop * 10) + 1, 10)
                                For Area = 1 To 6
                                    GridStart = Math.Max(System.Math.Round((Ydist - DispThr(Area) / 2 - XSContour(Term, 2) * ChartTop) / 5, 0), 1)
                                    GridStop = Math.Min(Math.Max(System.Math.Round((Ydist + DispThr(Area) / 2) / 5, 0), 1), XStepLateral)
                                    For incidentsino = GridStart To GridStop
                                        NODsino(incidentsino, Area + 6, 1) = CSng(Math.Min(NODsino(incidentsino, Area + 6, 1), Math.Max((58 - (Column - 2)) * RunwayEndLength - DispThr(Area) / 2, 0)))
                                    Next
                                Next

                            End If
                        Next
                        Index = Index + 1
                        Prog.ProgressBar1.Value = Index
                    Next

                End If
                'left side definition

                XStart = XL_EXCEL_SHEET.Range("EF2").Value
                ' The left side in this branch combines the descending row mapping with the Column
                ' - 68 offset.
                XStop = XL_EXCEL_SHEET.Range("EF3").Value
                Xstart2 = XL_EXCEL_SHEET.Range("EF5").Value
                Xstop2 = XL_EXCEL_SHEET.Range("EF6").Value
                Index = 0
                Prog.ProgressBar1.Maximum = Math.Max(XStop - XStart + 1, 1)
                Prog.ProgressBar1.Step = 1
                Prog.Visible = True
                Prog.Text = "Running Lateral RSA to RWY " & WyRSAProb_Recordset.Fields("RWY_ID").Value & ": Drawing Left Side..."
                Prog.ProgressBar1.Value = 1
                Prog.ProgressBar1.Value = 0

                If XStart <> 0 Then
                    For Column = XStart To XStop
                        For Row = Xstart2 To Xstop2

                            If XL_EXCEL_SHEET.Cells(Row, Column).Value = "w" Then
                                'DA.4.3 Set Aside Excess Runway
                                Ydist = Math.Max(ChartTop - (Row - 6) * (ChartTop / 250) - Reduce, 1)
                                Term = Math.Min(System.Math.Truncate(Ydist / Increase * 10) + 1, 10)
                                For Area = 1 To 6
                                    GridStart = Math.Max(System.Math.Round((Ydist - WSHALF(Area) / 2 - XSContour(Term, 1) * Increase) / 5, 0), 1)
                                    GridStop = Math.Min(Math.Max(System.Math.Round((Ydist + WSHALF(Area) / 2) / 5, 0), 1), XStepLateral)
                                    For incidentsino = GridStart To GridStop
                                        NODsino(incidentsino, Area, 2) = CSng(Math.Min(NODsino(incidentsino, Area, 2), Math.Max((Column - 68) * RunwayEndLength - WSHALF(Area) / 2, 0)))
                                    Next
                                Next
                                Ydist = Math.Max(ChartTop - (Row - 6) * (ChartTop / 250), 1)
                                Term = Math.Min(System.Math.Truncate(Ydist / ChartTop * 10) + 1, 10)
                                For Area = 1 To 6
                                    GridStart = Math.Max(System.Math.Round((Ydist - WSHALF(Area) / 2 - XSContour(Term, 2) * ChartTop) / 5, 0), 1)
                                    GridStop = Math.Min(Math.Max(System.Math.Round((Ydist + WSHALF(Area) / 2) / 5, 0), 1), XStepLateral)
                                    For incidentsino = GridStart To GridStop
                                        NODsino(incidentsino, Area + 6, 2) = CSng(Math.Min(NODsino(incidentsino, Area + 6, 2), Math.Max((Column - 68) * RunwayEndLength - WSHALF(Area) / 2, 0)))
                                    Next
                                Next
                            ElseIf XL_EXCEL_SHEET.Cells(Row, Column).Value = "g" Then
                                Ydist = Math.Max(ChartTop - (Row - 6) * (ChartTop / 250) - Reduce, 1)
                                Term = Math.Min(System.Math.Truncate(Ydist / Increase * 10) + 1, 10)
                                For Area = 1 To 6
                                    GridStart = Math.Max(System.Math.Round((Ydist - DispThr(Area) / 2 - XSContour(Term, 1) * Increase) / 5, 0), 1)
                                    GridStop = Math.Min(Math.Max(System.Math.Round((Ydist + DispThr(Area) / 2) / 5, 0), 1), XStepLateral)
                                    For incidentsino = GridStart To GridStop
                                        NODsino(incidentsino, Area, 2) = CSng(Math.Min(NODsino(incidentsino, Area, 2), Math.Max((Column - 68) * RunwayEndLength - DispThr(Area) / 2, 0)))
                                    Next
                                Next
                                Ydist = Math.Max(ChartTop - (Row - 6) * (ChartTop / 250), 1)
                                Term = Math.Min(System.Math.Truncate(Ydist / ChartTop * 10) + 1, 10)
                                For Area = 1 To 6
                                    GridStart = Math.Max(System.Math.Round((Ydist - DispThr(Area) / 2 - XSContour(Term, 2) * ChartTop) / 5, 0), 1)
                                    GridStop = Math.Min(Math.Max(System.Math.Round((Ydist + DispThr(Area) / 2) / 5, 0), 1), XStepLateral)
                                    For incidentsino = GridStart To GridStop
                                        NODsino(incidentsino, Area + 6, 2) = CSng(Math.Min(NODsino(incidentsino, Area + 6, 2), Math.Max((Column - 68) * RunwayEndLength - DispThr(Area) / 2, 0)))
                                    Next
                                Next

                            End If
                        Next
                        Index = Index + 1
                        Prog.ProgressBar1.Value = Index
                    Next
                End If
            End If

            ' The drawing is not needed once NODsino is filled. The same Excel instance stays open
            ' for the next runway's workbook.
            XL_WorkBook.Close()
            TotProbLDVO = 0
            TotProbTOVO = 0

            'DA.6.3.3.2 Compute probability of Leaving Defined Pavement
            dev = -20.4465 * ((5 / (Increase)) ^ 6) + (63.2398 * ((5 / (Increase)) ^ 5)) - 69.4061 * ((5 / (Increase)) ^ 4) + (29.2622 * ((5 / (Increase)) ^ 3)) - (1.8031 * ((5 / (Increase)) ^ 2)) + 0.1538 * (5 / (Increase))

            ' At this point dev is the LDVO polynomial evaluated at 5 / Increase, which is the
            ' mass of bin 1, since the polynomial has no constant term. Bin 1 always uses
            ' parameter pair 1. The assignment, rather than addition, also clears NODexp left over
            ' from the previous runway, and each side takes half of the mass.
            For Area = 1 To 6 'lateral area
                Z = Math.Exp(Y_a_raw(1) * (NODsino(1, Area, 1) ^ Y_b_raw(1)))
                NODexp(Area, 1) = Z * dev / 2
                Z = Math.Exp(Y_a_raw(1) * (NODsino(1, Area, 2) ^ Y_b_raw(1)))
                NODexp(Area, 2) = Z * dev / 2
            Next
            ' TotProbLDVO and TotProbTOVO add up bin masses. Their differences telescope, so each
            ' ends at the polynomial's value at the last bin's upper edge.
            TotProbLDVO = TotProbLDVO + dev
            ' The TOVO polynomial has different coefficients and is normalised by ChartTop rather
            ' than Increase.
            dev = (13.1509 * ((5 / (ChartTop)) ^ 6)) - (43.3722 * ((5 / (ChartTop)) ^ 5)) + (54.631 * ((5 / (ChartTop)) ^ 4)) - (32.0242 * ((5 / (ChartTop)) ^ 3)) + (7.4079 * ((5 / (ChartTop)) ^ 2)) + (1.2068 * (5 / (ChartTop)))

            ' Areas 7 to 12 take bin 1 in the same way, using the TOVO mass.
            For Area = 7 To 12 'lateral area
                Z = Math.Exp(Y_a_raw(1) * (NODsino(1, Area, 1) ^ Y_b_raw(1)))
                NODexp(Area, 1) = Z * dev / 2
                Z = Math.Exp(Y_a_raw(1) * (NODsino(1, Area, 2) ^ Y_b_raw(1)))
                NODexp(Area, 2) = Z * dev / 2
            Next

            TotProbTOVO = TotProbTOVO + dev

            Index = 0
            ' The LDVO integration stops Reduce / 5 bins early so its upper edge falls near
            ' Increase. For example, ChartTop 1000 and Reduce 100 give 200 - 20 = 180 bins, and
            ' bin 180 ends at 900 / 900 = 1.
            Prog.ProgressBar1.Maximum = XStepLateral - System.Math.Round(Reduce / 5, 0)
            Prog.ProgressBar1.Step = 1
            Prog.Visible = True
            Prog.Text = "Running Lateral RSA to RWY " & WyRSAProb_Recordset.Fields("RWY_ID").Value & ": Computing Location Probability for LDVO..."
            Prog.ProgressBar1.Value = 1
            Prog.ProgressBar1.Value = 0
            For Row = 2 To XStepLateral - System.Math.Round(Reduce / 5, 0)
                ' Y1 and Y2 are the edges of the bin expressed as fractions of Increase.
                Y2 = Row * 5 / Increase

                Y1 = (Row - 1) * 5 / Increase

                ProbY2 = -20.4465 * (Y2 ^ 6) + (63.2398 * (Y2 ^ 5)) - 69.4061 * (Y2 ^ 4) + (29.2622 * (Y2 ^ 3)) - (1.8031 * (Y2 ^ 2)) + 0.1538 * Y2
                ProbY1 = -20.4465 * (Y1 ^ 6) + (63.2398 * (Y1 ^ 5)) - 69.4061 * (Y1 ^ 4) + (29.2622 * (Y1 ^ 3)) - (1.8031 * (Y1 ^ 2)) + 0.1538 * Y1
                ' The difference of the polynomial at the two edges is the probability mass inside
                ' the bin.
                dev = ProbY2 - ProbY1
                TotProbLDVO = TotProbLDVO + dev

                ' Increase cancels, so Term is the decile of the bin midpoint. For example, row 50
                ' with Increase 900 has a midpoint of 0.275, giving trunc(2.75) + 1 = 3. Midpoints
                ' at or past 1 are capped at 10.
                Term = Math.Min(System.Math.Truncate((Y1 + Y2) * Increase / 2 / Increase * 10) + 1, 10)

                For Area = 1 To 6
                    ' Z = exp(a * d ^ b), using the bin's distance d and the Term-th parameter
                    ' pair. With a positive b, a distance lowered to 0 gives Z = 1, so that bin
                    ' adds its whole half of dev.
                    Z = Math.Exp(Y_a_raw(Term) * (NODsino(Row, Area, 1) ^ Y_b_raw(Term)))
                    NODexp(Area, 1) = NODexp(Area, 1) + (Z * dev) / 2
                    Z = Math.Exp(Y_a_raw(Term) * (NODsino(Row, Area, 2) ^ Y_b_raw(Term)))
                    NODexp(Area, 2) = NODexp(Area, 2) + (Z * dev) / 2
                Next

                Prog.ProgressBar1.Value = Row
            Next

            Index = 0
            Prog.ProgressBar1.Maximum = XStepLateral
            Prog.ProgressBar1.Step = 1
            Prog.Visible = True
            Prog.Text = "Running Lateral RSA to RWY " & WyRSAProb_Recordset.Fields("RWY_ID").Value & ": Computing Location Probability for TOVO..."
            Prog.ProgressBar1.Value = 1
            Prog.ProgressBar1.Value = 0
            ' TOVO covers all XStepLateral bins and uses areas 7 to 12, whose distances came from
            ' the second pass without Reduce.
            For Row = 2 To XStepLateral

                ' Here the edges are fractions of ChartTop, so the last bin ends near 1.
                Y2 = Row * 5 / ChartTop

                Y1 = (Row - 1) * 5 / ChartTop


                ProbY2 = (13.1509 * (Y2 ^ 6)) - (43.3722 * (Y2 ^ 5)) + (54.631 * (Y2 ^ 4)) - (32.0242 * (Y2 ^ 3)) + (7.4079 * (Y2 ^ 2)) + (1.2068 * Y2)

                ProbY1 = (13.1509 * (Y1 ^ 6)) - (43.3722 * (Y1 ^ 5)) + (54.631 * (Y1 ^ 4)) - (32.0242 * (Y1 ^ 3)) + (7.4079 * (Y1 ^ 2)) + (1.2068 * Y1)
                dev = ProbY2 - ProbY1
                TotProbTOVO = TotProbTOVO + dev

                ' As in the LDVO loop, ChartTop cancels, and Term is the decile of the bin
                ' midpoint within ChartTop.
                Term = Math.Min(System.Math.Truncate((Y1 + Y2) * ChartTop / 2 / ChartTop * 10) + 1, 10)

                For Area = 7 To 12
                    Z = Math.Exp(Y_a_raw(Term) * (NODsino(Row, Area, 1) ^ Y_b_raw(Term)))
                    NODexp(Area, 1) = NODexp(Area, 1) + (Z * dev) / 2
                    Z = Math.Exp(Y_a_raw(Term) * (NODsino(Row, Area, 2) ^ Y_b_raw(Term)))
                    NODexp(Area, 2) = NODexp(Area, 2) + (Z * dev) / 2
                Next

                Prog.ProgressBar1.Value = Row 'give us a check of which row we are in

            Next

            'compute total probability for each NOD that exists

            Index = 0
            ' This phase has two steps: the bound "A" rows, then the bound "D" rows.
            Prog.ProgressBar1.Maximum = 2
            Prog.ProgressBar1.Step = 1
            Prog.Visible = True
            Prog.Text = "Running Lateral RSA to RWY " & WyRSAProb_Recordset.Fields("RWY_ID").Value & ": Computing total probability..."
            Prog.ProgressBar1.Value = 1
            Prog.ProgressBar1.Value = 0

            ' Bound "A" rows take P_LDVO and areas 1 to 6. The later bound "D" query takes P_TOVO
            ' and areas 7 to 12.
            XLSheetName = "A"
            searchOrder = gstrRSACalcTotProb

            ' The inner join keeps only NOD_Probabilities rows whose NOD_ID has a NOD_Final row
            ' with this bound and runway. The runway ID has its quotes doubled.
            SQLstring = "SELECT [NOD_Probabilities].NOD_ID, [NOD_Probabilities].P_LDVO, [NOD_Probabilities].Wingspan FROM [NOD_Probabilities] INNER JOIN [NOD_Final] ON [NOD_Probabilities].NOD_ID = [NOD_Final].NOD_ID WHERE [NOD_Final].BOUND = """ & XLSheetName & """ AND [NOD_Final].RUNWAY_ID = """ & Replace(searchOrder, """", """""") & """"
            Recordset.Open(SQLstring, ProjectDB)

            If Recordset.EOF = False Then
                Recordset.MoveFirst()

                Do While Recordset.EOF = False

                    ' CSng needs a numeric Wingspan; a Null here raises an error.
                    TempSng = CSng(Recordset.Fields("Wingspan").Value)

                    ' The wingspan picks the first WSHALF threshold it falls under. For example,
                    ' 100 is not below 49 or 79 but is below 118, so it maps to area 3; 214 or
                    ' more maps to area 6. Sum then adds both sides of that area.
                    If TempSng < WSHALF(1) Then
                        Sum = NODexp(1, 1) + NODexp(1, 2)
                    ElseIf TempSng < WSHALF(2) Then
                        Sum = NODexp(2, 1) + NODexp(2, 2)
                    ElseIf TempSng < WSHALF(3) Then
                        Sum = NODexp(3, 1) + NODexp(3, 2)
                    ElseIf TempSng < WSHALF(4) Then
                        Sum = NODexp(4, 1) + NODexp(4, 2)
                    ElseIf TempSng < WSHALF(5) Then
                        Sum = NODexp(5, 1) + NODexp(5, 2)
                    Else
                        Sum = NODexp(6, 1) + NODexp(6, 2)
                    End If

                    ' One output row is written per NOD record. Total_Prob is P_LDVO times (Sum +
                    ' 0.22): for example, P_LDVO 0.000001 and Sum 0.05 give 0.00000027.
                    WyRSAProbNod_Recordset.AddNew()
                    WyRSAProbNod_Recordset.Fields("NOD_ID").Value = Recordset.Fields("NOD_ID").Value
                    WyRSAProbNod_Recordset.Fields("RSA").Value = gstrRSACalcTotProb
                    WyRSAProbNod_Recordset.Fields("P_LDVO").Value = Recordset.Fields("P_LDVO").Value
                    WyRSAProbNod_Recordset.Fields("RSA_Prob").Value = Sum
                    WyRSAProbNod_Recordset.Fields("Total_Prob").Value = Recordset.Fields("P_LDVO").Value * (Sum + 0.22)
                    WyRSAProbNod_Recordset.Update()

                    Recordset.MoveNext()

                Loop
            End If
            ' Closed before being reopened with the bound "D" query below.
            Recordset.Close()
            Prog.ProgressBar1.Value = 1


            XLSheetName = "D"
            searchOrder = gstrRSACalcTotProb
            SQLstring = "SELECT [NOD_Probabilities].NOD_ID, [NOD_Probabilities].wingspan, [NOD_Probabilities].P_TOVO FROM [NOD_Probabilities] INNER JOIN [NOD_Final] ON [NOD_Probabilities].NOD_ID = [NOD_Final].NOD_ID WHERE [NOD_Final].BOUND = """ & XLSheetName & """ AND [NOD_Final].RUNWAY_ID = """ & Replace(searchOrder, """", """""") & """"
            Recordset.Open(SQLstring, ProjectDB)

            If Recordset.EOF = False Then
                Recordset.MoveFirst()

                Do While Recordset.EOF = False
                    TempSng = CSng(Recordset.Fields("Wingspan").Value)

                    ' Same wingspan thresholds, mapped to areas 7 to 12.
                    If TempSng < WSHALF(1) Then
                        Sum = NODexp(7, 1) + NODexp(7, 2)
                    ElseIf TempSng < WSHALF(2) Then
                        Sum = NODexp(8, 1) + NODexp(8, 2)
                    ElseIf TempSng < WSHALF(3) Then
                        Sum = NODexp(9, 1) + NODexp(9, 2)
                    ElseIf TempSng < WSHALF(4) Then
                        Sum = NODexp(10, 1) + NODexp(10, 2)
                    ElseIf TempSng < WSHALF(5) Then
                        Sum = NODexp(11, 1) + NODexp(11, 2)
                    Else
                        Sum = NODexp(12, 1) + NODexp(12, 2)
                    End If

                    WyRSAProbNod_Recordset.AddNew()
                    WyRSAProbNod_Recordset.Fields("NOD_ID").Value = Recordset.Fields("NOD_ID").Value
                    WyRSAProbNod_Recordset.Fields("RSA").Value = gstrRSACalcTotProb
                    WyRSAProbNod_Recordset.Fields("P_TOVO").Value = Recordset.Fields("P_TOVO").Value
                    WyRSAProbNod_Recordset.Fields("RSA_Prob").Value = Sum
                    ' Same formula, using P_TOVO. These rows leave P_LDVO unset, just as the bound
                    ' "A" rows leave P_TOVO unset.
                    WyRSAProbNod_Recordset.Fields("Total_Prob").Value = (Recordset.Fields("P_TOVO").Value) * (Sum + 0.22)
                    WyRSAProbNod_Recordset.Update()

                    Recordset.MoveNext()

                Loop
            End If
            Recordset.Close()
            Prog.ProgressBar1.Value = 2

            Prog.ProgressBar1.Value = 0
            Prog.Visible = False
            ' Must be closed here because the next runway's pass opens it again.
            WyRSAProbNod_Recordset.Close()

            ' Advances to the next runway. At EOF the loop falls through to the flagging step.
            WyRSAProb_Recordset.MoveNext()

        Loop

        ' This step is reached only when every runway pass has finished; both early exits jump
        ' past it.
        RSATotProbRsk_Recordset = CreateObject("ADODB.Recordset")

        ' The runways flagged here are the set just processed; for one runway the global still
        ' holds it.
        If gbolAllRSATotProb = True Then
            SQLstring = "SELECT * FROM [RWY_Characteristics] WHERE [Project ID] = " & gnumprojectID
        Else
            SQLstring = "SELECT * FROM [RWY_Characteristics] WHERE [Project ID] = " & gnumprojectID & " AND [RWY_ID] = """ & Replace(gstrRSACalcTotProb, """", """""") & """"
        End If

        ' A dynamic cursor with optimistic locking, so that each row can be updated in place.
        RSATotProbRsk_Recordset.Open(SQLstring, TotProbConnection, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If Not RSATotProbRsk_Recordset.EOF Then RSATotProbRsk_Recordset.MoveFirst()

        Do While RSATotProbRsk_Recordset.EOF = False

            ' Each selected runway gets CTRL_TotProbRisk set to True, with one Update per row.
            RSATotProbRsk_Recordset.Fields("CTRL_TotProbRisk").Value = True
            RSATotProbRsk_Recordset.Update()
            RSATotProbRsk_Recordset.MoveNext()

        Loop
        RSATotProbRsk_Recordset.Close()
' This label is reached after a normal run and from both early exits, so both connections are
' always closed and Excel quits here.
Part2:
        ProjectDB.Close()
        TotProbConnection.Close()
        ' Quit ends the Excel instance started at the top. Each runway's workbook was already
        ' closed after its scan.
        XL_General.Quit()

    End Sub
End Module
