' Builds the simplified analysis workbook for the current project from calculations made per
' runway. Ten rows of location model parameters are read first. Each runway record of the project
' then drives one pass: its drawing workbook supplies the length, the lateral cell interval and
' the marked cells, which narrow a clearance table kept per section, and that table is integrated
' against two fixed polynomial location curves into twelve values per runway. Runways are counted
' before the pass so the result arrays can be sized, and a single Excel instance serves both the
' drawing reads and the template fill. The template is then filled with runway names, these values
' and project characteristics, trimmed to the runway count and saved in the project folder.
' Database paths, project id, folder, fixed rates and the current runway id all come from
' module-level globals.
Imports Microsoft.Office.Interop

Partial Module General
    ''' <summary>
    ''' Takes no arguments and returns nothing; its result is the saved workbook. When runway rows
    ''' or a drawing name are missing, it shows a warning and jumps straight to closing the database
    ''' connections.
    ''' </summary>
    Public Sub SimpleAnalysis()
        'Simplified Analysis Risk Matrix Generation

        Dim strprojName(1), strform, strsimptempl, strxls(1) As String
        Dim strPositionLDVON, strPositionLDVOS As String
        ' dblIn and dblIn2 hold one coefficient and one exponent for each tenth of the runway, in
        ' slots 1 to 10, filled in INCIDENT_ID order.
        Dim dblIn(10) As Double, dblIn2(10) As Double
        ' dblprobs accumulates one value per runway for each of the twelve categories and each
        ' side. Categories 1 to 6 use dblElong and the first curve, and 7 to 12 use dblLength and
        ' the second. Side 1 starts from the right width field and side 2 from the left.
        Dim dblprobs(12, 2) As Double
        ' dblTOVO and strRwyName are redimensioned once the runways are counted; row n holds the
        ' n-th processed runway, and columns 1 to 12 hold its final category values.
        Dim dblTOVO(1, 12) As Double
        Dim strRwyName(2) As String
        Dim rs1, rs2, rsProjChar As ADODB.Recordset
        Dim dbConnection, dbProjConnection As ADODB.Connection
        Dim dblaux4, dbllow, dblx, y3, y4 As Double
        Dim dblTotalLDVO, dblTotalTOVO As Double
        Dim dblbgnd, x1, x2 As Single
        Dim intSectionsElong, intLDVOSegmtne, intLDVOSegmtnw As Integer
        Dim intTOVOSegmtne, intTOVOSegmtnw As Integer
        Dim intI, intJ, intk, inti1, intj1, intaux As Integer
        Dim dblElong As Single
        Dim counterRWY, counterproc As Integer
        ' freq(section, category, side) is the clearance left in each 5-unit section. It is
        ' rebuilt for every runway, and after initialization its values can only decrease.
        Dim freq(1, 12, 2) As Single
        ' ValueWidth applies to cells marked w, and valueAuxWidth applies to cells marked g and to
        ' the initial clearances. valuePointWidth gives, for each tenth of the runway, a fraction
        ' of the length that is added behind a marked point; column 1 is scaled by dblElong and
        ' column 2 by dblLength.
        Dim ValueWidth(6), valuePointWidth(10, 2), valueAuxWidth(6) As Single
        Dim dblDispThr, dblLength As Single
        Dim dblExcelInterval As Double
        Dim frmProgBar As ProgressBar
        Dim xlApp As Excel.Application
        Dim xlWkBk As Excel.Workbook
        Dim xlWkSht As Excel.Worksheet
        Dim bolSwitch As Boolean
        ' intVO counts the runway records and bounds the template loop, while counterproc counts
        ' the runways actually processed and drives the column trimming.
        Dim intVO As Integer

        ' Both connections use the Jet OLE DB provider; every query in this method runs on the
        ' main connection.
        dbConnection = New ADODB.Connection
        dbConnection.Provider = "Microsoft.Jet.OLEDB.4.0"
        dbConnection.Open(gdbmainname)
        dbProjConnection = New ADODB.Connection
        dbProjConnection.Provider = "Microsoft.Jet.OLEDB.4.0"
        dbProjConnection.Open(gdbproject)
        rs1 = CreateObject("ADODB.Recordset")
        rs2 = CreateObject("ADODB.Recordset")
        rsProjChar = CreateObject("ADODB.Recordset")
        ' The single Excel instance reads each drawing and then fills the template. It is quit
        ' only on the missing-drawing path and on a cancelled save dialog.
        xlApp = CreateObject("Excel.Application")

        ' The table has ten rows by two columns and is indexed by the tenth computed from a marked
        ' point's position. dblaux4 stays between 1 and 10 because positions are floored at 1 and
        ' the tenth is capped at 10.
        valuePointWidth(1, 1) = 0.117203
        valuePointWidth(1, 2) = 0.078276
        valuePointWidth(2, 1) = 0.1202588
        valuePointWidth(2, 2) = 0.113719
        valuePointWidth(3, 1) = 0.1093023
        valuePointWidth(3, 2) = 0.168944
        valuePointWidth(4, 1) = 0.124024
        valuePointWidth(4, 2) = 0.260334
        valuePointWidth(5, 1) = 0.1151693
        valuePointWidth(5, 2) = 0.288912
        valuePointWidth(6, 1) = 0.1262333
        valuePointWidth(6, 2) = 0.30676
        valuePointWidth(7, 1) = 0.156523
        valuePointWidth(7, 2) = 0.299908
        valuePointWidth(8, 1) = 0.1656981
        valuePointWidth(8, 2) = 0.309094
        valuePointWidth(9, 1) = 0.1405873
        valuePointWidth(9, 2) = 0.309074
        valuePointWidth(10, 1) = 0.1185206
        valuePointWidth(10, 2) = 0.30933

        ' Both six-entry tables are indexed by intaux, the category within each group of six, so
        ' categories k and k + 6 share a width.
        ValueWidth(1) = 49
        ValueWidth(2) = 79
        ValueWidth(3) = 118
        ValueWidth(4) = 171
        ValueWidth(5) = 214
        ValueWidth(6) = 262
        valueAuxWidth(1) = 17
        valueAuxWidth(2) = 24
        valueAuxWidth(3) = 33.2
        valueAuxWidth(4) = 41.3
        valueAuxWidth(5) = 42.3
        valueAuxWidth(6) = 47

        ' This literal is the Incident filter for the parameter query.
        strprojName(1) = "VO"

        ' Rows are ordered by INCIDENT_ID so that the n-th row fills slot n. The query must return
        ' at least ten rows, because the loop below moves forward ten times without checking EOF.
        strform = "SELECT * FROM [Location_Probability_Model_Parameters] WHERE [Incident] = """ & strprojName(1) & """ ORDER BY INCIDENT_ID"
        rs1.Open(strform, dbConnection, ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified)
        rs1.MoveFirst()

        'getting y_raw_a and y_raw_b values
        For intI = 1 To 10
            dblIn(intI) = rs1.Fields("y_a_Raw").Value
            dblIn2(intI) = rs1.Fields("y_b_Raw").Value
            rs1.MoveNext()
        Next
        rs1.Close()

        ' The project id is concatenated as a bare number. The same query runs again later to list
        ' the runways on the second sheet.
        strform = "SELECT * FROM [RWY_Characteristics] WHERE [Project ID] = " & gnumprojectID
        rs2.Open(strform, dbConnection, ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified)


        ' An empty result means the project has no runway data. The warning path closes only this
        ' recordset and then falls through to closing the connections.
        If Not rs2.EOF Then rs2.MoveFirst()
        If rs2.EOF Then
            'missing data, it cant create the statistics
            MessageBox.Show("LRSAs have not been defined.", "Data required", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            rs2.Close()
        Else
            'Calculating TOVO and LDVO risk values for RSAs
            intVO = 0
            ' The runways are counted first so that dblTOVO and strRwyName can be sized. The
            ' recordset is then rewound for the main pass.
            Do While rs2.EOF = False
                intVO = intVO + 1
                rs2.MoveNext()
            Loop
            rs2.MoveFirst()

            ' ReDim without Preserve clears earlier contents; slots 1 to intVO are filled in
            ' processing order through counterproc.
            ReDim dblTOVO(intVO, 12), strRwyName(intVO)

            'initializing progress bar
            frmProgBar = New ProgressBar
            ' One progress form is reused for every phase of every runway, and each phase resets
            ' its maximum, caption and value.
            frmProgBar.Width = 500
            frmProgBar.ProgressBar1.Left = 115

            counterproc = 0
            Do While rs2.EOF = False
                ' The current runway id is kept in a global, which RWYtoRSA and the warning text
                ' both read.
                gstrRSACalcTotProb = rs2.Fields("RWY_ID").Value
                ' A null or empty drawing name stops the whole run. Excel quits, the database
                ' connections are closed, and the template is not filled.
                If rs2.Fields("RSA_file_veeroff").Value & "" = "" Then
                    MessageBox.Show("Geometric drawing of RSA " & gstrRSACalcTotProb & " for veer-offs was not found. Please verify if a drawing excel file has been created for it.", "Data required", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    rs2.Close()
                    frmProgBar.Visible = False
                    xlApp.Quit()
                    GoTo CloseConnections
                End If
                ' Drawing files are expected in the project's RSA Drawings folder under the
                ' executable's directory.
                strxls(1) = Application.StartupPath & "\My RSA Projects\" & gstrprojectfolder & "\RSA Drawings\" & rs2.Fields("RSA_file_veeroff").Value
                counterproc = counterproc + 1
                ' A displaced threshold that is zero or negative counts as zero, so dblElong never
                ' exceeds dblLength.
                If rs2.Fields("DispThr").Value > 0 Then
                    dblDispThr = rs2.Fields("DispThr").Value
                Else
                    dblDispThr = 0
                End If

                'opening excel file associated with geometric drawing of RSA
                xlWkBk = xlApp.Workbooks.Open(strxls(1))
                xlWkSht = xlWkBk.Worksheets(1)

                'getting runway total length and calculating probability matrix interval
                dblLength = xlWkSht.Range("N3").Value
                dblElong = dblLength - dblDispThr
                intSectionsElong = Math.Round((dblLength / 5), 0)

                ' E3 is the lateral spacing between drawing columns; the marking passes use it to
                ' turn a column distance into a clearance.
                dblExcelInterval = xlWkSht.Range("E3").Value


                ' initializing the progress bar
                frmProgBar.ProgressBar1.Maximum = intSectionsElong
                frmProgBar.ProgressBar1.Step = 1
                frmProgBar.Visible = True
                frmProgBar.Text = "Running Lateral RSA to RWY " & rs2.Fields("RWY_ID").Value & ": Setting up RSA Drawing..."

                frmProgBar.ProgressBar1.Value = 1
                frmProgBar.ProgressBar1.Value = 0

                ' The table is resized to this runway's section count and cleared before the
                ' clearances are set.
                ReDim freq(intSectionsElong, 12, 2)
                ' Every section starts with the full side width minus half of valueAuxWidth, never
                ' below zero. For example, a right width of 75 and valueAuxWidth(3) = 33.2 give
                ' 58.4 for category 3 and, by the copy, for category 9.
                For intI = 1 To intSectionsElong
                    For intJ = 1 To 6
                        freq(intI, intJ, 1) = Math.Max(rs2.Fields("Side_RSA_right_width").Value - (valueAuxWidth(intJ) / 2), 0)
                        freq(intI, intJ, 2) = Math.Max(rs2.Fields("Side_RSA_left_width").Value - (valueAuxWidth(intJ) / 2), 0)
                        freq(intI, intJ + 6, 1) = freq(intI, intJ, 1)
                        freq(intI, intJ + 6, 2) = freq(intI, intJ, 2)
                    Next
                    frmProgBar.ProgressBar1.Value = intI
                Next

                'precalculating proportional shondering sections
                strPositionLDVON = RWYtoRSA(gstrRSACalcTotProb, "US")
                strPositionLDVOS = RWYtoRSA(gstrRSACalcTotProb, "OR")
                If Val(strPositionLDVON) < Val(strPositionLDVOS) Then
                    bolSwitch = True
                Else
                    bolSwitch = False
                End If

                ' In this branch, drawing row r lies at (r - 7) * dblLength / 250 along the
                ' runway, so row 7 is position 0 and each row spans one 250th of the length.
                If bolSwitch = True Then
                    ' North end of Runway
                    intLDVOSegmtne = xlWkSht.Range("EE2").Value
                    intTOVOSegmtne = xlWkSht.Range("EE3").Value
                    ' South end of Runway 
                    intLDVOSegmtnw = xlWkSht.Range("EE5").Value
                    intTOVOSegmtnw = xlWkSht.Range("EE6").Value
                    counterRWY = 0

                    ' Max keeps the bar's maximum at 1 or more when the column range is empty or
                    ' reversed.
                    frmProgBar.ProgressBar1.Maximum = Math.Max(intTOVOSegmtne - intLDVOSegmtne + 1, 1)
                    frmProgBar.ProgressBar1.Step = 1
                    frmProgBar.Visible = True
                    frmProgBar.Text = "Running Lateral RSA to RWY " & rs2.Fields("RWY_ID").Value & ": Drawing Right Side..."

                    frmProgBar.ProgressBar1.Value = 1
                    frmProgBar.ProgressBar1.Value = 0

                    'Considering the possibility of shonder side having new width
                    If intLDVOSegmtne <> 0 Then
                        For intI = intLDVOSegmtne To intTOVOSegmtne
                            For intJ = intLDVOSegmtnw To intTOVOSegmtnw
                                ' Only cells holding w or g narrow the clearances; any other
                                ' value, including an empty cell, is ignored.
                                If xlWkSht.Cells(intJ, intI).Value = "w" Then
                                    ' Example: dblLength 3000, row 57 and threshold 300 give 50 *
                                    ' 12 - 300 = 300, and dblaux4 = Truncate(300 / 2700 * 10) + 1
                                    ' = 2. The floor of 1 keeps positions before the threshold in
                                    ' the first tenth.
                                    dblbgnd = Math.Max((intJ - 7) * (dblLength / 250) - dblDispThr, 1)
                                    dblaux4 = Math.Min(Math.Truncate(dblbgnd / dblElong * 10) + 1, 10)
                                    For intaux = 1 To 6
                                        ' Affected sections run from half the width plus a
                                        ' tenth-dependent fraction of dblElong behind the point to
                                        ' half the width ahead. With the example above and
                                        ' ValueWidth(1) = 49, (300 - 24.5 - 0.1202588 * 2700) / 5
                                        ' rounds to -10 and is raised to 1, and (300 + 24.5) / 5 =
                                        ' 64.9 rounds to 65, so sections 1 to 65 are touched. If
                                        ' inti1 ends up above intj1, the loop does nothing.
                                        inti1 = Math.Max(Math.Round(((dblbgnd - ValueWidth(intaux) / 2 - valuePointWidth(dblaux4, 1) * dblElong) / 5), 0), 1)
                                        intj1 = Math.Min(Math.Max(Math.Round(((dblbgnd + ValueWidth(intaux) / 2) / 5), 0), 1), intSectionsElong)
                                        For intk = inti1 To intj1
                                            ' The lateral distance is (60 - column) * interval, so
                                            ' column 60 is the zero line on this side. Subtracting
                                            ' half the width and flooring at 0 gives the
                                            ' clearance, and Min lets a marked cell only reduce
                                            ' it. Example: column 50 with interval 3 and width 49
                                            ' gives 30 - 24.5 = 5.5.
                                            freq(intk, intaux, 1) = Math.Min(freq(intk, intaux, 1), Math.Max((58 - (intI - 2)) * dblExcelInterval - ValueWidth(intaux) / 2, 0))
                                        Next
                                    Next
                                    ' The second group repeats the reach over the full length: no
                                    ' threshold is subtracted, the tenths come from dblLength,
                                    ' valuePointWidth column 2 sets the reach, and categories 7 to
                                    ' 12 are updated.
                                    dblbgnd = Math.Max((intJ - 7) * (dblLength / 250), 1)
                                    dblaux4 = Math.Min(Math.Truncate(dblbgnd / dblLength * 10) + 1, 10)
                                    For intaux = 1 To 6
                                        inti1 = Math.Max(Math.Round(((dblbgnd - ValueWidth(intaux) / 2 - valuePointWidth(dblaux4, 2) * dblLength) / 5), 0), 1)
                                        intj1 = Math.Min(Math.Max(Math.Round(((dblbgnd + ValueWidth(intaux) / 2) / 5), 0), 1), intSectionsElong)
                                        For intk = inti1 To intj1
                                            freq(intk, intaux + 6, 1) = Math.Min(freq(intk, intaux + 6, 1), Math.Max((58 - (intI - 2)) * dblExcelInterval - ValueWidth(intaux) / 2, 0))
                                        Next
                                    Next
                                ElseIf xlWkSht.Cells(intJ, intI).Value = "g" Then
                                    dblbgnd = Math.Max((intJ - 7) * (dblLength / 250) - dblDispThr, 1)
                                    dblaux4 = Math.Min(Math.Truncate(dblbgnd / dblElong * 10) + 1, 10)
                                    For intaux = 1 To 6
                                        inti1 = Math.Max(Math.Round(((dblbgnd - valueAuxWidth(intaux) / 2 - valuePointWidth(dblaux4, 1) * dblElong) / 5), 0), 1)
                                        intj1 = Math.Min(Math.Max(Math.Round(((dblbgnd + valueAuxWidth(intaux) / 2) / 5), 0), 1), intSectionsElong)
                                        For intk = inti1 To intj1
                                            freq(intk, intaux, 1) = Math.Min(freq(intk, intaux, 1), Math.Max((58 - (intI - 2)) * dblExcelInterval - valueAuxWidth(intaux) / 2, 0))
                                        Next
                                    Next
                                    dblbgnd = Math.Max((intJ - 7) * (dblLength / 250), 1)
                                    dblaux4 = Math.Min(Math.Truncate(dblbgnd / dblLength * 10) + 1, 10)
                                    For intaux = 1 To 6
                                        inti1 = Math.Max(Math.Round(((dblbgnd - valueAuxWidth(intaux) / 2 - valuePointWidth(dblaux4, 2) * dblLength) / 5), 0), 1)
                                        intj1 = Math.Min(Math.Max(Math.Round(((dblbgnd + valueAuxWidth(intaux) / 2) / 5), 0), 1), intSectionsElong)
                                        For intk = inti1 To intj1
                                            freq(intk, intaux + 6, 1) = Math.Min(freq(intk, intaux + 6, 1), Math.Max((58 - (intI - 2)) * dblExcelInterval - valueAuxWidth(intaux) / 2, 0))
                                        Next
                                    Next
                                End If
                            Next
                            ' The bar advances once per scanned column.
                            counterRWY = counterRWY + 1
                            frmProgBar.ProgressBar1.Value = counterRWY
                        Next
                    End If


                    ' North end of Runway
                    intLDVOSegmtne = xlWkSht.Range("EF2").Value
                    intTOVOSegmtne = xlWkSht.Range("EF3").Value
                    ' South end of Runway 
                    intLDVOSegmtnw = xlWkSht.Range("EF5").Value
                    intTOVOSegmtnw = xlWkSht.Range("EF6").Value
                    counterRWY = 0

                    frmProgBar.ProgressBar1.Maximum = Math.Max(intTOVOSegmtne - intLDVOSegmtne + 1, 1)
                    frmProgBar.ProgressBar1.Step = 1
                    frmProgBar.Visible = True
                    frmProgBar.Text = "Running Lateral RSA to RWY " & rs2.Fields("RWY_ID").Value & ": Drawing Left Side..."

                    frmProgBar.ProgressBar1.Value = 1
                    frmProgBar.ProgressBar1.Value = 0


                    'Considering the possibility of shonder side having new width
                    If intLDVOSegmtne <> 0 Then
                        For intI = intLDVOSegmtne To intTOVOSegmtne
                            For intJ = intLDVOSegmtnw To intTOVOSegmtnw
                                If xlWkSht.Cells(intJ, intI).Value = "w" Then
                                    dblbgnd = Math.Max((intJ - 7) * (dblLength / 250) - dblDispThr, 1)
                                    dblaux4 = Math.Min(Math.Truncate(dblbgnd / dblElong * 10) + 1, 10)
                                    For intaux = 1 To 6
                                        inti1 = Math.Max(Math.Round(((dblbgnd - ValueWidth(intaux) / 2 - valuePointWidth(dblaux4, 1) * dblElong) / 5), 0), 1)
                                        intj1 = Math.Min(Math.Max(Math.Round(((dblbgnd + ValueWidth(intaux) / 2) / 5), 0), 1), intSectionsElong)
                                        For intk = inti1 To intj1
                                            ' On this side the distance is (column - 68) *
                                            ' interval, so column 68 is the zero line and every
                                            ' column up to it gives 0 clearance. Example: column
                                            ' 80 with interval 3 and width 49 gives 36 - 24.5 =
                                            ' 11.5.
                                            freq(intk, intaux, 2) = Math.Min(freq(intk, intaux, 2), Math.Max((intI - 68) * dblExcelInterval - ValueWidth(intaux) / 2, 0))
                                        Next
                                    Next
                                    dblbgnd = Math.Max((intJ - 7) * (dblLength / 250), 1)
                                    dblaux4 = Math.Min(Math.Truncate(dblbgnd / dblLength * 10) + 1, 10)
                                    For intaux = 1 To 6
                                        inti1 = Math.Max(Math.Round(((dblbgnd - ValueWidth(intaux) / 2 - valuePointWidth(dblaux4, 2) * dblLength) / 5), 0), 1)
                                        intj1 = Math.Min(Math.Max(Math.Round(((dblbgnd + ValueWidth(intaux) / 2) / 5), 0), 1), intSectionsElong)
                                        For intk = inti1 To intj1
                                            freq(intk, intaux + 6, 2) = Math.Min(freq(intk, intaux + 6, 2), Math.Max((intI - 68) * dblExcelInterval - ValueWidth(intaux) / 2, 0))
                                        Next
                                    Next
                                ElseIf xlWkSht.Cells(intJ, intI).Value = "g" Then
                                    dblbgnd = Math.Max((intJ - 7) * (dblLength / 250) - dblDispThr, 1)
                                    dblaux4 = Math.Min(Math.Truncate(dblbgnd / dblElong * 10) + 1, 10)
                                    For intaux = 1 To 6
                                        inti1 = Math.Max(Math.Round(((dblbgnd - valueAuxWidth(intaux) / 2 - valuePointWidth(dblaux4, 1) * dblElong) / 5), 0), 1)
                                        intj1 = Math.Min(Math.Max(Math.Round(((dblbgnd + valueAuxWidth(intaux) / 2) / 5), 0), 1), intSectionsElong)
                                        For intk = inti1 To intj1
                                            freq(intk, intaux, 2) = Math.Min(freq(intk, intaux, 2), Math.Max((intI - 68) * dblExcelInterval - valueAuxWidth(intaux) / 2, 0))
                                        Next
                                    Next
                                    dblbgnd = Math.Max((intJ - 7) * (dblLength / 250), 1)
                                    dblaux4 = Math.Min(Math.Truncate(dblbgnd / dblLength * 10) + 1, 10)
                                    For intaux = 1 To 6
                                        inti1 = Math.Max(Math.Round(((dblbgnd - valueAuxWidth(intaux) / 2 - valuePointWidth(dblaux4, 2) * dblLength) / 5), 0), 1)
                                        intj1 = Math.Min(Math.Max(Math.Round(((dblbgnd + valueAuxWidth(intaux) / 2) / 5), 0), 1), intSectionsElong)
                                        For intk = inti1 To intj1
                                            freq(intk, intaux + 6, 2) = Math.Min(freq(intk, intaux + 6, 2), Math.Max((intI - 68) * dblExcelInterval - valueAuxWidth(intaux) / 2, 0))
                                        Next
                                    Next
                                End If
                            Next
                            counterRWY = counterRWY + 1
                            frmProgBar.ProgressBar1.Value = counterRWY
                        Next
                    End If
                Else
                    ' North end of Runway
                    intLDVOSegmtne = xlWkSht.Range("EE2").Value
                    intTOVOSegmtne = xlWkSht.Range("EE3").Value
                    ' South end of Runway 
                    intLDVOSegmtnw = xlWkSht.Range("EE5").Value
                    intTOVOSegmtnw = xlWkSht.Range("EE6").Value
                    counterRWY = 0

                    frmProgBar.ProgressBar1.Maximum = Math.Max(intTOVOSegmtne - intLDVOSegmtne + 1, 1)
                    frmProgBar.ProgressBar1.Step = 1
                    frmProgBar.Visible = True
                    frmProgBar.Text = "Running Lateral RSA to RWY " & rs2.Fields("RWY_ID").Value & ": Drawing Right Side..."

                    frmProgBar.ProgressBar1.Value = 1
                    frmProgBar.ProgressBar1.Value = 0

                    'Considering the possibility of shonder side having new width
                    If intLDVOSegmtne <> 0 Then
                        For intI = intLDVOSegmtne To intTOVOSegmtne
                            For intJ = intLDVOSegmtnw To intTOVOSegmtnw
                                If xlWkSht.Cells(intJ, intI).Value = "w" Then
                                    ' Here positions are measured from the far end: row r lies at
                                    ' dblLength - (r - 6) * dblLength / 250, so row 6 is the full
                                    ' length. Example: dblLength 3000, row 56 and threshold 300
                                    ' give 3000 - 600 - 300 = 2100.
                                    dblbgnd = Math.Max(dblLength - (intJ - 6) * (dblLength / 250) - dblDispThr, 1)
                                    dblaux4 = Math.Min(Math.Truncate(dblbgnd / dblElong * 10) + 1, 10)
                                    For intaux = 1 To 6
                                        inti1 = Math.Max(Math.Round(((dblbgnd - ValueWidth(intaux) / 2 - valuePointWidth(dblaux4, 1) * dblElong) / 5), 0), 1)
                                        intj1 = Math.Min(Math.Max(Math.Round(((dblbgnd + ValueWidth(intaux) / 2) / 5), 0), 1), intSectionsElong)
                                        For intk = inti1 To intj1
                                            freq(intk, intaux, 1) = Math.Min(freq(intk, intaux, 1), Math.Max((58 - (intI - 2)) * dblExcelInterval - ValueWidth(intaux) / 2, 0))
                                        Next
                                    Next
                                    dblbgnd = Math.Max(dblLength - (intJ - 6) * (dblLength / 250), 1)
                                    dblaux4 = Math.Min(Math.Truncate(dblbgnd / dblLength * 10) + 1, 10)
                                    For intaux = 1 To 6
                                        inti1 = Math.Max(Math.Round(((dblbgnd - ValueWidth(intaux) / 2 - valuePointWidth(dblaux4, 2) * dblLength) / 5), 0), 1)
                                        intj1 = Math.Min(Math.Max(Math.Round(((dblbgnd + ValueWidth(intaux) / 2) / 5), 0), 1), intSectionsElong)
                                        For intk = inti1 To intj1
                                            freq(intk, intaux + 6, 1) = Math.Min(freq(intk, intaux + 6, 1), Math.Max((58 - (intI - 2)) * dblExcelInterval - ValueWidth(intaux) / 2, 0))
                                        Next
                                    Next
                                ElseIf xlWkSht.Cells(intJ, intI).Value = "g" Then
                                    dblbgnd = Math.Max(dblLength - (intJ - 6) * (dblLength / 250) - dblDispThr, 1)
                                    dblaux4 = Math.Min(Math.Truncate(dblbgnd / dblElong * 10) + 1, 10)
                                    For intaux = 1 To 6
                                        inti1 = Math.Max(Math.Round(((dblbgnd - valueAuxWidth(intaux) / 2 - valuePointWidth(dblaux4, 1) * dblElong) / 5), 0), 1)
                                        intj1 = Math.Min(Math.Max(Math.Round(((dblbgnd + valueAuxWidth(intaux) / 2) / 5), 0), 1), intSectionsElong)
                                        For intk = inti1 To intj1
                                            freq(intk, intaux, 1) = Math.Min(freq(intk, intaux, 1), Math.Max((58 - (intI - 2)) * dblExcelInterval - valueAuxWidth(intaux) / 2, 0))
                                        Next
                                    Next
                                    dblbgnd = Math.Max(dblLength - (intJ - 6) * (dblLength / 250), 1)
                                    dblaux4 = Math.Min(Math.Truncate(dblbgnd / dblLength * 10) + 1, 10)
                                    For intaux = 1 To 6
                                        inti1 = Math.Max(Math.Round(((dblbgnd - valueAuxWidth(intaux) / 2 - valuePointWidth(dblaux4, 2) * dblLength) / 5), 0), 1)
                                        intj1 = Math.Min(Math.Max(Math.Round(((dblbgnd + valueAuxWidth(intaux) / 2) / 5), 0), 1), intSectionsElong)
                                        For intk = inti1 To intj1
                                            freq(intk, intaux + 6, 1) = Math.Min(freq(intk, intaux + 6, 1), Math.Max((58 - (intI - 2)) * dblExcelInterval - valueAuxWidth(intaux) / 2, 0))
                                        Next
                                    Next
                                End If
                            Next
                            counterRWY = counterRWY + 1
                            frmProgBar.ProgressBar1.Value = counterRWY
                        Next
                    End If

                    ' North end of Runway
                    intLDVOSegmtne = xlWkSht.Range("EF2").Value
                    intTOVOSegmtne = xlWkSht.Range("EF3").Value
                    ' South end of Runway 
                    intLDVOSegmtnw = xlWkSht.Range("EF5").Value
                    intTOVOSegmtnw = xlWkSht.Range("EF6").Value
                    counterRWY = 0

                    frmProgBar.ProgressBar1.Maximum = Math.Max(intTOVOSegmtne - intLDVOSegmtne + 1, 1)
                    frmProgBar.ProgressBar1.Step = 1
                    frmProgBar.Visible = True
                    frmProgBar.Text = "Running Lateral RSA to RWY " & rs2.Fields("RWY_ID").Value & ": Drawing Left Side..."

                    frmProgBar.ProgressBar1.Value = 1
                    frmProgBar.ProgressBar1.Value = 0


                    'Considering the possibility of shonder side having new width
                    If intLDVOSegmtne <> 0 Then
                        For intI = intLDVOSegmtne To intTOVOSegmtne
                            For intJ = intLDVOSegmtnw To intTOVOSegmtnw
                                If xlWkSht.Cells(intJ, intI).Value = "w" Then
                                    dblbgnd = Math.Max(dblLength - (intJ - 6) * (dblLength / 250) - dblDispThr, 1)
                                    dblaux4 = Math.Min(Math.Truncate(dblbgnd / dblElong * 10) + 1, 10)
                                    For intaux = 1 To 6
                                        inti1 = Math.Max(Math.Round(((dblbgnd - ValueWidth(intaux) / 2 - valuePointWidth(dblaux4, 1) * dblElong) / 5), 0), 1)
                                        intj1 = Math.Min(Math.Max(Math.Round(((dblbgnd + ValueWidth(intaux) / 2) / 5), 0), 1), intSectionsElong)
                                        For intk = inti1 To intj1
                                            freq(intk, intaux, 2) = Math.Min(freq(intk, intaux, 2), Math.Max((intI - 68) * dblExcelInterval - ValueWidth(intaux) / 2, 0))
                                        Next
                                    Next
                                    dblbgnd = Math.Max(dblLength - (intJ - 6) * (dblLength / 250), 1)
                                    dblaux4 = Math.Min(Math.Truncate(dblbgnd / dblLength * 10) + 1, 10)
                                    For intaux = 1 To 6
                                        inti1 = Math.Max(Math.Round(((dblbgnd - ValueWidth(intaux) / 2 - valuePointWidth(dblaux4, 2) * dblLength) / 5), 0), 1)
                                        intj1 = Math.Min(Math.Max(Math.Round(((dblbgnd + ValueWidth(intaux) / 2) / 5), 0), 1), intSectionsElong)
                                        For intk = inti1 To intj1
                                            freq(intk, intaux + 6, 2) = Math.Min(freq(intk, intaux + 6, 2), Math.Max((intI - 68) * dblExcelInterval - ValueWidth(intaux) / 2, 0))
                                        Next
                                    Next
                                ElseIf xlWkSht.Cells(intJ, intI).Value = "g" Then
                                    dblbgnd = Math.Max(dblLength - (intJ - 6) * (dblLength / 250) - dblDispThr, 1)
                                    dblaux4 = Math.Min(Math.Truncate(dblbgnd / dblElong * 10) + 1, 10)
                                    For intaux = 1 To 6
                                        inti1 = Math.Max(Math.Round(((dblbgnd - valueAuxWidth(intaux) / 2 - valuePointWidth(dblaux4, 1) * dblElong) / 5), 0), 1)
                                        intj1 = Math.Min(Math.Max(Math.Round(((dblbgnd + valueAuxWidth(intaux) / 2) / 5), 0), 1), intSectionsElong)
                                        For intk = inti1 To intj1
                                            freq(intk, intaux, 2) = Math.Min(freq(intk, intaux, 2), Math.Max((intI - 68) * dblExcelInterval - valueAuxWidth(intaux) / 2, 0))
                                        Next
                                    Next
                                    dblbgnd = Math.Max(dblLength - (intJ - 6) * (dblLength / 250), 1)
                                    dblaux4 = Math.Min(Math.Truncate(dblbgnd / dblLength * 10) + 1, 10)
                                    For intaux = 1 To 6
                                        inti1 = Math.Max(Math.Round(((dblbgnd - valueAuxWidth(intaux) / 2 - valuePointWidth(dblaux4, 2) * dblLength) / 5), 0), 1)
                                        intj1 = Math.Min(Math.Max(Math.Round(((dblbgnd + valueAuxWidth(intaux) / 2) / 5), 0), 1), intSectionsElong)
                                        For intk = inti1 To intj1
                                            freq(intk, intaux + 6, 2) = Math.Min(freq(intk, intaux + 6, 2), Math.Max((intI - 68) * dblExcelInterval - valueAuxWidth(intaux) / 2, 0))
                                        Next
                                    Next
                                End If
                            Next
                            counterRWY = counterRWY + 1
                            frmProgBar.ProgressBar1.Value = counterRWY
                        Next
                    End If
                End If

                ' The drawing can be closed here because everything the rest of the pass needs is
                ' now held in freq, dblLength, dblElong and dblDispThr.
                xlWkBk.Close()

                dblTotalLDVO = 0
                dblTotalTOVO = 0
                ' The curve has no constant term, so its value at 5 / dblElong equals its increase
                ' over the first section, and halving it splits that share between the two sides.
                ' These assignments overwrite the dblprobs values left by the previous runway, so
                ' no separate reset is needed.
                dblx = -20.4465 * Math.Pow(5 / dblElong, 6) + 63.2398 * Math.Pow(5 / dblElong, 5) - 69.4061 * Math.Pow(5 / dblElong, 4) + 29.2622 * Math.Pow(5 / dblElong, 3) - 1.8031 * Math.Pow(5 / dblElong, 2) + 0.1538 * (5 / dblElong)
                For intaux = 1 To 6
                    ' Each term weights a section's share by Exp(coefficient * clearance ^
                    ' exponent), using the parameters of the section's tenth; section 1 always
                    ' uses tenth 1. A zero clearance with a positive exponent makes the factor
                    ' Exp(0) = 1.
                    dbllow = Math.Exp(dblIn(1) * Math.Pow(freq(1, intaux, 1), dblIn2(1)))
                    dblprobs(intaux, 1) = dbllow * dblx / 2
                    dbllow = Math.Exp(dblIn(1) * Math.Pow(freq(1, intaux, 2), dblIn2(1)))
                    dblprobs(intaux, 2) = dbllow * dblx / 2
                Next
                dblTotalLDVO += dblx
                ' Categories 7 to 12 use the second curve, evaluated over dblLength instead of
                ' dblElong.
                dblx = 13.1509 * Math.Pow(5 / dblLength, 6) - 43.3722 * Math.Pow(5 / dblLength, 5) + 54.631 * Math.Pow(5 / dblLength, 4) - 32.0242 * Math.Pow(5 / dblLength, 3) + 7.4079 * Math.Pow(5 / dblLength, 2) + 1.2068 * (5 / dblLength)
                For intaux = 7 To 12
                    dbllow = Math.Exp(dblIn(1) * Math.Pow(freq(1, intaux, 1), dblIn2(1)))
                    dblprobs(intaux, 1) = dbllow * dblx / 2
                    dbllow = Math.Exp(dblIn(1) * Math.Pow(freq(1, intaux, 2), dblIn2(1)))
                    dblprobs(intaux, 2) = dbllow * dblx / 2
                Next
                dblTotalTOVO += dblx

                'computing location probability for LDVOs
                counterRWY = 0
                ' The LDVO loop stops before the sections covered by the displaced threshold. For
                ' example, 600 - Round(300 / 5) = 540 sections, which is 2700 units and matches
                ' dblElong.
                frmProgBar.ProgressBar1.Maximum = intSectionsElong - Math.Round((dblDispThr / 5), 0)
                frmProgBar.ProgressBar1.Step = 1
                frmProgBar.Visible = True
                frmProgBar.Text = "Running Lateral RSA to RWY " & rs2.Fields("RWY_ID").Value & ": Computing Location Probability for LDVO..."

                frmProgBar.ProgressBar1.Value = 1
                frmProgBar.ProgressBar1.Value = 0

                ' The loop starts at section 2 because section 1 was added before the loop.
                For intI = 2 To intSectionsElong - Math.Round((dblDispThr / 5), 0)
                    ' Each section's share is the difference of the cumulative curve at the
                    ' section's two ends, both given as fractions of dblElong.
                    x1 = (intI * 5) / dblElong
                    x2 = ((intI - 1) * 5) / dblElong
                    y3 = -20.4465 * Math.Pow(x1, 6) + 63.2398 * Math.Pow(x1, 5) - 69.4061 * Math.Pow(x1, 4) + 29.2622 * Math.Pow(x1, 3) - 1.8031 * Math.Pow(x1, 2) + 0.1538 * x1
                    y4 = -20.4465 * Math.Pow(x2, 6) + 63.2398 * Math.Pow(x2, 5) - 69.4061 * Math.Pow(x2, 4) + 29.2622 * Math.Pow(x2, 3) - 1.8031 * Math.Pow(x2, 2) + 0.1538 * x2
                    dblx = y3 - y4
                    dblTotalLDVO += dblx
                    ' The expression reduces to ten times the midpoint fraction, so the tenth is
                    ' taken at the section's middle. Example: section 100 with dblElong 2700 has
                    ' its midpoint at about 0.184, which gives tenth 2.
                    dblaux4 = Math.Min(Math.Truncate((x2 + x1) * dblElong / 2 / dblElong * 10) + 1, 10)
                    For intaux = 1 To 6
                        dbllow = Math.Exp(dblIn(dblaux4) * Math.Pow(freq(intI, intaux, 1), dblIn2(dblaux4)))
                        dblprobs(intaux, 1) = dblprobs(intaux, 1) + dbllow * dblx / 2
                        dbllow = Math.Exp(dblIn(dblaux4) * Math.Pow(freq(intI, intaux, 2), dblIn2(dblaux4)))
                        dblprobs(intaux, 2) = dblprobs(intaux, 2) + dbllow * dblx / 2
                    Next
                    frmProgBar.ProgressBar1.Value = intI
                Next

                'computing location probability for TOVOs
                counterRWY = 0
                frmProgBar.ProgressBar1.Maximum = intSectionsElong
                frmProgBar.ProgressBar1.Step = 1
                frmProgBar.Visible = True
                frmProgBar.Text = "Running Lateral RSA to RWY " & rs2.Fields("RWY_ID").Value & ": Computing Location Probability for TOVO..."

                frmProgBar.ProgressBar1.Value = 1
                frmProgBar.ProgressBar1.Value = 0

                ' The TOVO loop covers every section and measures fractions against dblLength,
                ' again starting after the first section.
                For intI = 2 To intSectionsElong
                    x1 = (intI * 5) / dblLength
                    x2 = ((intI - 1) * 5) / dblLength
                    y3 = 13.1509 * Math.Pow(x1, 6) - 43.3722 * Math.Pow(x1, 5) + 54.631 * Math.Pow(x1, 4) - 32.0242 * Math.Pow(x1, 3) + 7.4079 * Math.Pow(x1, 2) + 1.2068 * x1
                    y4 = 13.1509 * Math.Pow(x2, 6) - 43.3722 * Math.Pow(x2, 5) + 54.631 * Math.Pow(x2, 4) - 32.0242 * Math.Pow(x2, 3) + 7.4079 * Math.Pow(x2, 2) + 1.2068 * x2
                    dblx = y3 - y4
                    dblTotalTOVO += dblx
                    ' The same midpoint rule applies, this time against dblLength.
                    dblaux4 = Math.Min(Math.Truncate((x2 + x1) * dblLength / 2 / dblLength * 10) + 1, 10)
                    For intaux = 7 To 12
                        dbllow = Math.Exp(dblIn(dblaux4) * Math.Pow(freq(intI, intaux, 1), dblIn2(dblaux4)))
                        dblprobs(intaux, 1) = dblprobs(intaux, 1) + dbllow * dblx / 2
                        dbllow = Math.Exp(dblIn(dblaux4) * Math.Pow(freq(intI, intaux, 2), dblIn2(dblaux4)))
                        dblprobs(intaux, 2) = dblprobs(intaux, 2) + dbllow * dblx / 2
                    Next
                    frmProgBar.ProgressBar1.Value = intI
                Next

                counterRWY = 0
                frmProgBar.ProgressBar1.Maximum = 6
                frmProgBar.ProgressBar1.Step = 1
                frmProgBar.Visible = True
                frmProgBar.Text = "Running Lateral RSA to RWY " & rs2.Fields("RWY_ID").Value & ": Computing total probability..."

                frmProgBar.ProgressBar1.Value = 1
                frmProgBar.ProgressBar1.Value = 0

                ' counterproc ties the runway name and its values to the same slot, which the
                ' template loop later reads as a column.
                strRwyName(counterproc) = gstrRSACalcTotProb

                For intI = 1 To 6
                    ' Each final value adds both sides and the constant 0.22, then scales the
                    ' result by the LDVO fixed rate for categories 1 to 6 and by the TOVO fixed
                    ' rate for 7 to 12.
                    dblTOVO(counterproc, intI) = (dblprobs(intI, 1) + dblprobs(intI, 2) + 0.22) * gdblLDVOFixedRate
                    dblTOVO(counterproc, intI + 6) = (dblprobs(intI + 6, 1) + dblprobs(intI + 6, 2) + 0.22) * gdblTOVOFixedRate

                    frmProgBar.ProgressBar1.Value = intI
                Next

                frmProgBar.ProgressBar1.Value = 0
                frmProgBar.Visible = False

                ' The move comes after the last use of rs2 fields for captions, so every caption
                ' in the pass shows the current runway.
                rs2.MoveNext()

            Loop

            'filling the simplified analysis template
            strsimptempl = Application.StartupPath & "\Template - Simplified Analysis.xlsx"
            xlWkBk = xlApp.Workbooks.Open(strsimptempl)
            ' Manual calculation stops Excel from recalculating after every cell write; automatic
            ' mode is restored before the columns are trimmed.
            xlApp.Calculation = Excel.XlCalculation.xlCalculationManual
            xlWkSht = xlWkBk.Worksheets(1)
            xlWkSht.Unprotect()

            ' Each runway takes one column starting at G and one starting at Y. intI - 1 is the
            ' column offset, row offset 0 holds the name, and offsets 1 to 6 hold the category
            ' rows.
            For intI = 1 To intVO
                With xlWkSht.Range("G5")
                    .Offset(0, intI - 1).Value = strRwyName(intI)
                    For intaux = 1 To 6
                        ' Every cell gets an equal share, so each grid sums to 1; with 3 runways,
                        ' each of the 18 cells holds 1/18.
                        .Offset(intaux, intI - 1).Value = 1 / (intVO * 6)
                    Next
                End With
                With xlWkSht.Range("Y5")
                    .Offset(0, intI - 1).Value = strRwyName(intI)
                    For intaux = 1 To 6
                        .Offset(intaux, intI - 1).Value = 1 / (intVO * 6)
                    Next
                End With
                ' G17 receives categories 1 to 6, and Y17 receives categories 7 to 12 for the same
                ' runway column.
                With xlWkSht.Range("G17")
                    .Offset(0, intI - 1).Value = strRwyName(intI)
                    .Offset(1, intI - 1).Value = dblTOVO(intI, 1)
                    .Offset(2, intI - 1).Value = dblTOVO(intI, 2)
                    .Offset(3, intI - 1).Value = dblTOVO(intI, 3)
                    .Offset(4, intI - 1).Value = dblTOVO(intI, 4)
                    .Offset(5, intI - 1).Value = dblTOVO(intI, 5)
                    .Offset(6, intI - 1).Value = dblTOVO(intI, 6)
                End With
                With xlWkSht.Range("Y17")
                    .Offset(0, intI - 1).Value = strRwyName(intI)
                    .Offset(1, intI - 1).Value = dblTOVO(intI, 7)
                    .Offset(2, intI - 1).Value = dblTOVO(intI, 8)
                    .Offset(3, intI - 1).Value = dblTOVO(intI, 9)
                    .Offset(4, intI - 1).Value = dblTOVO(intI, 10)
                    .Offset(5, intI - 1).Value = dblTOVO(intI, 11)
                    .Offset(6, intI - 1).Value = dblTOVO(intI, 12)
                End With
                ' G27 receives only the runway names.
                With xlWkSht.Range("G27")
                    .Offset(0, intI - 1).Value = strRwyName(intI)
                End With
            Next

            strform = "SELECT * FROM [Project_Characteristics] WHERE [Project ID] = " & gnumprojectID
            ' Project characteristics are read once for both sheets, and the reads assume a row
            ' exists for the project.
            rsProjChar.Open(strform, dbConnection, ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified)
            xlWkSht = xlWkBk.Worksheets(1)
            xlWkSht.Range("D11").Value = rsProjChar.Fields("Apt_Annual_Volume").Value
            ' Growth is stored as a percentage and written as a fraction, so 3 becomes 0.03.
            xlWkSht.Range("D12").Value = rsProjChar.Fields("Growth").Value / 100
            xlWkSht.Range("C18").Value = rsProjChar.Fields("Analyst").Value

            xlWkSht = xlWkBk.Worksheets(2)
            xlWkSht.Unprotect()
            xlWkSht.Range("E3").Value = rsProjChar.Fields("Analyst").Value
            ' The header combines the project id and the airport name, and the date written is the
            ' day of the run.
            xlWkSht.Range("H3").Value = Convert.ToString(gnumprojectID) & " - " & gstrairportname
            xlWkSht.Range("H4").Value = Date.Today
            xlWkSht.Range("E6").Value = Application.StartupPath & "\My RSA Projects\" & gstrprojectfolder & "\"
            xlWkSht.Range("E10").Value = rsProjChar.Fields("Airport_Elevation").Value
            xlWkSht.Range("E11").Value = rsProjChar.Fields("Apt_Annual_Volume").Value
            xlWkSht.Range("E12").Value = rsProjChar.Fields("Growth").Value / 100
            xlWkSht.Range("E16").Value = rsProjChar.Fields("TLS").Value
            ' Boolean fields are written as Yes or No text.
            If rsProjChar.Fields("Airport_Commuter_Op").Value Then
                xlWkSht.Range("E17").Value = "Yes"
            Else
                xlWkSht.Range("E17").Value = "No"
            End If
            If rsProjChar.Fields("Airport_Hub").Value Then
                xlWkSht.Range("E18").Value = "Yes"
            Else
                xlWkSht.Range("E18").Value = "No"
            End If
            rsProjChar.Close()

            ' The note in G20 depends on the global ICAO flag and is blanked when the flag is off.
            If gbolICAO Then
                xlWkSht.Range("G20").Value = "Analysis performed considering prepared areas."
            Else
                xlWkSht.Range("G20").Value = ""
            End If

            strform = "SELECT * FROM [RWY_Characteristics] WHERE [Project ID] = " & gnumprojectID
            ' The runway query is reopened to list every runway row on the second sheet, starting
            ' at row 24.
            rsProjChar.Open(strform, dbConnection, ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified)
            xlWkSht = xlWkBk.Worksheets(2)
            rsProjChar.MoveFirst()
            intI = 0
            Do While rsProjChar.EOF = False
                intI = intI + 1
                xlWkSht.Cells(23 + intI, 1).value = rsProjChar.Fields("RWY_ID").Value
                xlWkSht.Cells(23 + intI, 2).value = rsProjChar.Fields("ASDA").Value
                xlWkSht.Cells(23 + intI, 3).value = rsProjChar.Fields("LDA").Value
                xlWkSht.Cells(23 + intI, 4).value = rsProjChar.Fields("Category").Value
                xlWkSht.Cells(23 + intI, 5).value = rsProjChar.Fields("Side_RSA_left_width").Value
                xlWkSht.Cells(23 + intI, 6).value = rsProjChar.Fields("Side_RSA_right_width").Value
                ' The drawing name is followed in parentheses by the file's last write time, read
                ' from the same folder the analysis used.
                xlWkSht.Cells(23 + intI, 7).value = rsProjChar.Fields("RSA_file_veeroff").Value & " (" & Convert.ToString(IO.File.GetLastWriteTime(Application.StartupPath & "\My RSA Projects\" & gstrprojectfolder & "\RSA Drawings\" & rsProjChar.Fields("RSA_file_veeroff").Value)) & ")"
                rsProjChar.MoveNext()
            Loop
            rsProjChar.Close()

            ' Each deletion shifts the rows below it up, so deleting the same row index 40 times
            ' clears the 40 template rows after the last runway. With 3 runways, row 27 is deleted
            ' 40 times.
            For intJ = 1 To 40
                xlWkSht.Rows(23 + intI + 1).delete()
            Next
            ' The second sheet is protected again, with column deletion still allowed.
            xlWkSht.Protect(DrawingObjects:=True, Contents:=True, Scenarios:=True, AllowDeletingColumns:=True)

            xlWkSht = xlWkBk.Worksheets(1)
            xlWkSht.Range("C16").Value = gstrairportname
            xlWkSht.Range("C17").Value = Date.Today
            xlApp.Calculation = Excel.XlCalculation.xlCalculationAutomatic

            ' The template has 16 runway columns per block: G to V (7 to 22) and Y to AN (25 to
            ' 40). Each loop runs 16 - counterproc times; with 3 runways it deletes column 28
            ' thirteen times and then column 10 thirteen times. The Y block is trimmed first
            ' because deleting columns on the left would shift it before it is handled.
            For intI = 6 + counterproc + 1 To 22
                xlWkSht.Columns(24 + counterproc + 1).Delete()
            Next
            For intI = 6 + counterproc + 1 To 22
                xlWkSht.Columns(6 + counterproc + 1).Delete()
            Next

            ' A1 is emptied, and the first sheet is activated and protected before the workbook is
            ' shown.
            xlWkSht.Range("A1").Value = ""
            xlWkSht.Activate()
            ' The output name is built from the project folder name.
            strsimptempl = "Simplified Analysis - " & gstrprojectfolder & ".xlsx"
            xlWkSht.Protect(DrawingObjects:=True, Contents:=True, Scenarios:=True, AllowDeletingColumns:=True)

            ' The SimplAnalysis form is hidden and Excel is made visible, so the user sees the
            ' filled workbook.
            My.Forms.SimplAnalysis.Visible = False
            xlApp.Visible = True
            xlWkBk.Activate()

            ' If a file with the default name already exists, the user picks a name in a dialog;
            ' otherwise the workbook is saved straight to the default name in the project folder.
            If IO.File.Exists(Application.StartupPath & "\My RSA Projects\" & gstrprojectfolder & "\" & strsimptempl) Then
                My.Forms.frmMain.SaveFileDialog1.InitialDirectory = Application.StartupPath & "\My RSA Projects\" & gstrprojectfolder & "\"
                My.Forms.frmMain.SaveFileDialog1.Filter = "xlsx files (*.xlsx)|*.xlsx|All files (*.*)|*.*"
                My.Forms.frmMain.SaveFileDialog1.Title = "Save Airport Output As"
                My.Forms.frmMain.SaveFileDialog1.FileName = ""
                My.Forms.frmMain.SaveFileDialog1.ShowDialog()
                ' An empty file name means the dialog was closed without a choice.
                If My.Forms.frmMain.SaveFileDialog1.FileName <> "" Then
                    ' Save errors are ignored under On Error Resume Next, so a failed save leaves
                    ' the workbook open and unsaved with no message.
                    On Error Resume Next
                    ' Names ending in xls are saved with format 56, and all others with 51; the
                    ' check is case-sensitive.
                    If My.Forms.frmMain.SaveFileDialog1.FileName.EndsWith("xls") Then
                        xlApp.ActiveWorkbook.SaveAs(My.Forms.frmMain.SaveFileDialog1.FileName, 56, , , , , Excel.XlSaveAsAccessMode.xlNoChange)
                    Else
                        xlApp.ActiveWorkbook.SaveAs(My.Forms.frmMain.SaveFileDialog1.FileName, 51, , , , , Excel.XlSaveAsAccessMode.xlNoChange)
                    End If
                    xlApp.Visible = False
                    On Error GoTo 0
                Else
                    ' A cancelled dialog closes the workbook unsaved and quits Excel.
                    xlApp.ActiveWorkbook.Close(False)
                    xlApp.Quit()
                    ' The jump skips making Excel visible again after it has quit.
                    GoTo HideProgress
                End If
            Else
                On Error Resume Next
                xlApp.ActiveWorkbook.SaveAs(Application.StartupPath & "\My RSA Projects\" & gstrprojectfolder & "\" & strsimptempl, 51, , , , , Excel.XlSaveAsAccessMode.xlNoChange)
                xlApp.Visible = False
                On Error GoTo 0
            End If
            ' After either save path Excel ends up visible, because this line overrides the
            ' Visible = False set inside the save blocks.
            xlApp.Visible = True
HideProgress:
            ' The progress form is reset and hidden on both the normal path and the cancelled
            ' path.
            frmProgBar.ProgressBar1.Value = 0
            frmProgBar.Visible = False
        End If

' Every path through the method ends here, including both warning paths; each path closes its own
' open recordset before arriving.
CloseConnections:
        dbProjConnection.Close()
        dbConnection.Close()

    End Sub
End Module
