' Produces Excel outputs for a runway safety area project and clears stored probability results
' before they are recalculated. Each routine opens its own Jet 4.0 connection to the project
' database (gdbproject). The histogram routine also connects to the main database (gdbmainname).
' Excel is driven through COM interop: the histogram routine fills a template workbook per runway
' and saves it to the project folder, while the missing-data routine builds a new workbook.
' Module-level globals set the scope, with the gbolAll* flags choosing between all rows and the
' single runway or RSA held in a gstr* variable. RWYtoRSA only transforms a designator string.
Imports Microsoft.Office.Interop
Imports ADODB
Imports System.Reflection

Partial Module General

    ''' <summary>
    ''' Builds one histogram workbook per selected runway from a template. Type "Normal" reads
    ''' RSA_Probabilities; any other value reads RSA_Probabilities_Risk and changes the saved file
    ''' name and the label on sheet 5.
    ''' </summary>
    Public Sub OutputHistogram(ByVal Type As String)
        Dim dbMain As New ADODB.Connection
        dbMain.Provider = "Microsoft.Jet.OLEDB.4.0"
        dbMain.Open(gdbmainname)

        Dim db As New ADODB.Connection
        db.Provider = "Microsoft.Jet.OLEDB.4.0"
        db.Open(gdbproject)

        Dim rsDataRSA As ADODB.Recordset
        Dim strTemp As String
        Dim strPath As String

        Dim rsDataRWY As ADODB.Recordset = CreateObject("ADODB.Recordset")
        Dim strSQL As String

        Dim excelApp As Excel.Application = CreateObject("Excel.Application")
        Dim resultsWorkbook As Excel.Workbook
        Dim resultsWorksheet As Excel.Worksheet

        ' Index 0 is left unused so that Counter (1 to 3) selects both the category suffix and the
        ' worksheet of the same number.
        Dim arrRiskCat(3) As String
        arrRiskCat(1) = "LDOR"
        arrRiskCat(2) = "TOOR"
        arrRiskCat(3) = "LDUS"
        Dim intRow As Integer
        Dim Counter As Integer
        Dim rng As Excel.Range
        Dim rngStart As Excel.Range

        rsDataRSA = CreateObject("ADODB.Recordset")
        Dim rsProjChar As ADODB.Recordset = CreateObject("ADODB.Recordset")

        ' With the all-RSA flag set, every runway of the current project is processed; otherwise
        ' only the runway named in gstrRSAHistogram is processed.
        If gbolAllRSAOutput = True Then
            strSQL = "SELECT * FROM [RWY_Characteristics] WHERE [Project ID] = " & gnumprojectID
        Else
            ' Embedded double quotes are doubled so the name stays a single Jet string literal,
            ' e.g. 09"X becomes "09""X".
            strSQL = "SELECT * FROM [RWY_Characteristics] WHERE [Project ID] = " & gnumprojectID & " AND [RWY_ID] = " & Chr(34) & Replace(gstrRSAHistogram, Chr(34), Chr(34) & Chr(34)) & Chr(34)
        End If

        rsDataRSA.Open(strSQL, dbMain)

        ' No matching runway jumps to ExitHistoCalc, which still closes both connections.
        If rsDataRSA.EOF Then
            Call MessageBox.Show("Selected RSA has not been defined.", "RSA data is required.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            rsDataRSA.Close()
            GoTo ExitHistoCalc
        End If

        rsDataRSA.MoveFirst()

        Dim intRSA As Integer
        Dim frmProgress As New ProgressBar

        ' Each runway row gets its own workbook; rsDataRWY is reused for every query inside, so it
        ' must be closed before each reopen.
        Do While Not rsDataRSA.EOF
            'Add instruction to read template file
            strTemp = Application.StartupPath & "\Histogram template.xls"

            ' The template is opened afresh for every runway and later written with SaveAs under a
            ' new name, so the template file itself is not overwritten.
            resultsWorkbook = excelApp.Workbooks.Open(strTemp)
            intRSA = 0

            'This is used for the Progress Bar
            frmProgress.ProgressBar1.Maximum = 4
            ' The maximum of 4 matches three category passes plus the total pass, each of which
            ' adds one to intRSA.
            frmProgress.ProgressBar1.Step = 1
            frmProgress.Visible = True
            frmProgress.Text = "Creating Output for RSA " & rsDataRSA.Fields("RWY_ID").Value & "..."

            For Counter = 1 To 3
                If Type = "Normal" Then
                    ' Count(P_x) counts only non-null values, so HAVING > 0 keeps just the
                    ' Total_Prob groups where that category has at least one value; rows come out
                    ' sorted by probability.
                    strSQL = "SELECT Total_Prob, Count(P_" & arrRiskCat(Counter) & _
                                ") AS CountOfNOD FROM [RSA_Probabilities] " & _
                                "WHERE [RSA] = " & Chr(34) & rsDataRSA.Fields("RWY_ID").Value & Chr(34) & _
                                " GROUP BY Total_Prob HAVING (((Count(P_" & arrRiskCat(Counter) & "" & _
                                ")) > 0)) ORDER BY Total_Prob"
                Else
                    strSQL = "SELECT Total_Prob, Count(P_" & arrRiskCat(Counter) & _
                                ") AS CountOfNOD FROM [RSA_Probabilities_Risk] " & _
                                "WHERE [RSA] = " & Chr(34) & rsDataRSA.Fields("RWY_ID").Value & Chr(34) & _
                                " GROUP BY Total_Prob HAVING (((Count(P_" & arrRiskCat(Counter) & "" & _
                                ")) > 0)) ORDER BY Total_Prob"
                End If

                rsDataRWY.Open(strSQL, db)
                ' With no rows for this category the sheet keeps its template contents, and
                ' SkipData still closes the recordset so the next Open succeeds.
                If rsDataRWY.EOF Then
                    GoTo SkipData
                End If
                rsDataRWY.MoveFirst()

                resultsWorksheet = resultsWorkbook.Worksheets(Counter)

                resultsWorksheet.Range("B1", Missing.Value).Value = _
                                            "RSA " & rsDataRSA.Fields("RWY_ID").Value & " - " & arrRiskCat(Counter)
                ' Row 1 holds the title in B1, so data starts one row below A1: the first record
                ' goes to A2/B2 and the third to A4/B4.
                intRow = 1
                'This will start the range at A1 to enter output
                rngStart = resultsWorksheet.Range("A1", Missing.Value)
                Do While Not rsDataRWY.EOF
                    rng = rngStart.Offset(intRow, 0)
                    rng.Value = rsDataRWY.Fields("Total_Prob").Value
                    rng = rngStart.Offset(intRow, 1)
                    rng.Value = rsDataRWY.Fields("CountOfNOD").Value
                    intRow = intRow + 1
                    rsDataRWY.MoveNext()
                Loop

                rngStart = Nothing

SkipData:
                rsDataRWY.Close()
                intRSA = intRSA + 1
                'This used for progress bar
                frmProgress.ProgressBar1.Value = intRSA
            Next

            ' The total histogram counts every row per Total_Prob regardless of category, and it
            ' fills worksheet 4.
            If Type = "Normal" Then
                strSQL = "SELECT Total_Prob, Count(Total_Prob) AS CountOfNOD FROM [RSA_Probabilities] WHERE [RSA] = " & Chr(34) & rsDataRSA.Fields("RWY_ID").Value & Chr(34) & _
                    " GROUP BY Total_Prob " & _
                "ORDER BY Total_Prob"
            Else
                strSQL = "SELECT Total_Prob, Count(Total_Prob) AS CountOfNOD FROM [RSA_Probabilities_Risk] WHERE [RSA] = " & Chr(34) & rsDataRSA.Fields("RWY_ID").Value & Chr(34) & _
                " GROUP BY Total_Prob " & _
                "ORDER BY Total_Prob"
            End If

            rsDataRWY.Open(strSQL, db)
            ' Without any total rows the whole workbook is discarded unsaved through
            ' SkipHistoData, even if some category sheets were filled.
            If rsDataRWY.EOF Then
                GoTo SkipHistoData
            End If
            rsDataRWY.MoveFirst()

            resultsWorksheet = resultsWorkbook.Worksheets(4)

            resultsWorksheet.Range("B1", Missing.Value).Value = _
                                            "RSA " & rsDataRSA.Fields("RWY_ID").Value & " - " & "Total"
            intRow = 1
            'This will start the range at A1 to enter output
            rngStart = resultsWorksheet.Range("A1", Missing.Value)
            Do While Not rsDataRWY.EOF
                rng = rngStart.Offset(intRow, 0)
                rng.Value = rsDataRWY.Fields("Total_Prob").Value
                rng = rngStart.Offset(intRow, 1)
                rng.Value = rsDataRWY.Fields("CountOfNOD").Value
                intRow = intRow + 1
                rsDataRWY.MoveNext()
            Loop

            rngStart = Nothing

            ' Project-level values read from the main database go onto worksheet 5, which also
            ' receives the analysis label.
            rsProjChar.Open("SELECT * FROM [Project_Characteristics] WHERE [Project ID] = " & gnumprojectID, dbMain)

            'Output project growth rate and TLS
            resultsWorksheet = resultsWorkbook.Worksheets(5)
            ' Growth is stored as a percentage and written as a fraction, e.g. 3 becomes 0.03.
            resultsWorksheet.Range("D24", Missing.Value).Value = rsProjChar.Fields("Growth").Value / 100
            resultsWorksheet.Range("G24", Missing.Value).Value = rsProjChar.Fields("TLS").Value
            rsProjChar.Close()

            'Label which type of analysis
            If Type = "Normal" Then
                resultsWorksheet.Range("E2", Missing.Value).Value = "Normal Analysis"
            Else
                resultsWorksheet.Range("E2", Missing.Value).Value = "Risk Analysis"
            End If

            resultsWorksheet.Activate()

            ' Close and Save
            If Type = "Normal" Then
                strPath = "Hist RSA " & rsDataRSA.Fields("RWY_ID").Value & ".xls"
            Else
                strPath = "Hist-Risk RSA " & rsDataRSA.Fields("RWY_ID").Value & ".xls"
            End If
            ' The file name comes from the runway id and Type, e.g. runway 09 in a Normal run
            ' becomes "Hist RSA 09.xls" under the project folder. It is saved in the legacy .xls
            ' format without changing access mode.
            excelApp.ActiveWorkbook.SaveAs(Application.StartupPath & "\My RSA Projects\" & gstrprojectfolder & "\" & strPath, Excel.XlFileFormat.xlExcel8, , , , , Excel.XlSaveAsAccessMode.xlNoChange)

            excelApp.Visible = False
            rsDataRWY.Close()
            intRSA = intRSA + 1
            frmProgress.ProgressBar1.Value = intRSA
            ' Jumps past the no-data branch; both paths meet at SkipWindows to advance to the next
            ' runway and reset the progress bar.
            GoTo SkipWindows
SkipHistoData:
            rsDataRWY.Close()
            ' The template copy is closed without saving, so no file is written for this runway.
            Call MessageBox.Show("No data found in RSA_Probabilities for " & rsDataRSA.Fields("RWY_ID").Value & ".", "Data required", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            resultsWorkbook.Close()
SkipWindows:
            rsDataRSA.MoveNext()
            frmProgress.ProgressBar1.Value = 0
            frmProgress.Visible = False
        Loop

        Do While Not rsDataRSA.EOF
            strPath = "Hist RSA " & rsDataRSA.Fields("RWY_ID").Value & ".xls"
            resultsWorkbook = excelApp.Workbooks.Open(Application.StartupPath & "\My RSA Projects\" & gstrprojectfolder & "\" & strPath)
        Loop

        ' Saved workbooks are not closed after SaveAs, so showing Excel leaves them open for the
        ' user.
        excelApp.Visible = True

' Reached both after normal completion and when no runway matched.
ExitHistoCalc:
        db.Close()
        dbMain.Close()
    End Sub

    ''' <summary>
    ''' Lists aircraft and dates flagged as missing into a new visible workbook and saves it as
    ''' Missing Data.xlsx in the project folder. It only runs once NOD_Probabilities has rows.
    ''' </summary>
    Public Sub MissingDataOutput()
        Dim db As New ADODB.Connection
        db.Provider = "Microsoft.Jet.OLEDB.4.0"
        db.Open(gdbproject)

        Dim rsMiss As ADODB.Recordset = CreateObject("ADODB.Recordset")
        Dim rsMissWeather As ADODB.Recordset = CreateObject("ADODB.Recordset")
        Dim strSQL As String

        strSQL = "SELECT * FROM [NOD_Probabilities]"
        rsMissWeather.Open(strSQL, db)

        ' An empty NOD_Probabilities table means the frequency analysis has not run yet, so the
        ' routine stops before Excel is started.
        If rsMissWeather.EOF Then
            Call MessageBox.Show("Missing data is compiled after the frequency probability is calculated. " & _
                                 "Please run analysis of runways first.", "Frequency probability analysis is required", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            rsMissWeather.Close()
            db.Close()
            GoTo ExitMissData
        End If

        rsMissWeather.Close()

        Dim Counter As Integer
        'Start application to generate output
        Dim excelApp As Excel.Application = CreateObject("Excel.Application")
        Dim wb As Excel.Workbook
        Dim ws As Excel.Worksheet
        excelApp.Visible = True
        ' The new workbook must contain at least two worksheets, because sheets 1 and 2 are
        ' renamed and filled below.
        wb = excelApp.Workbooks.Add

        'Output Missing Aircraft
        strSQL = "SELECT * FROM [Missing_Aircraft]"
        rsMiss.Open(strSQL, db)

        ws = wb.Worksheets(1)
        ws.Name = "Missing Aircraft"
        ' With no missing aircraft only a note is written in A1, and control skips straight to the
        ' weather section.
        If rsMiss.EOF Then
            ws.Range("A1", Missing.Value).Value = "All aircraft in Historical Operations are in the software's aircraft database."
            GoTo MissingWeather
        End If

        rsMiss.MoveFirst()

        ws.Range("A1", Missing.Value).Value = "Aircraft(s) missing information in the database."

        Dim rng As Excel.Range
        Dim rngStart As Excel.Range

        Counter = 1
        'This will start the range at A1 to enter output
        rngStart = ws.Range("A1", Missing.Value)
        Do While Not rsMiss.EOF
            ' Aircraft types are written one per row starting at A2 below the heading in A1.
            rng = rngStart.Offset(Counter, 0)
            rng.Value = rsMiss.Fields("AIRCRAFT_TYPE").Value
            Counter = Counter + 1
            rsMiss.MoveNext()
        Loop

' Both the empty path and the filled path arrive here, so rsMiss is always closed before it is
' reopened for Missing_Weather.
MissingWeather:
        rsMiss.Close()

        'Output missing weather information
        strSQL = "SELECT * FROM [Missing_Weather]"
        rsMiss.Open(strSQL, db)

        ws = wb.Worksheets(2)
        ws.Name = "Missing Weather"
        ' Column A is widened so that the date/time values stay readable.
        ws.Range("A1", Missing.Value).ColumnWidth = 20
        If rsMiss.EOF Then
            ws.Range("A1", Missing.Value).Value = "All dates in NOD have weather conditions recorded."
            GoTo SaveOutput
        End If

        rsMiss.MoveFirst()

        ws.Range("A1", Missing.Value).Value = "Date/Time missing information in the database."

        Dim rng2 As Excel.Range

        Counter = 1
        'This will start the range at A1 to enter output
        rngStart = ws.Range("A1", Missing.Value)
        Do While Not rsMiss.EOF
            rng2 = rngStart.Offset(Counter, 0)
            rng2.Value = rsMiss.Fields("ACTUAL_DATE").Value
            Counter = Counter + 1
            rsMiss.MoveNext()
        Loop

SaveOutput:
        rsMiss.Close()
        ' The workbook is saved in the .xlsx Open XML format, unlike the .xls histograms, and
        ' Excel remains open for the user.
        excelApp.ActiveWorkbook.SaveAs(Application.StartupPath & "\My RSA Projects\" & gstrprojectfolder & "\Missing Data.xlsx", Excel.XlFileFormat.xlOpenXMLWorkbook)
        db.Close()
ExitMissData:
    End Sub

    ''' <summary>
    ''' Converts an RSA designator to the runway id at the opposite end. Incident "US" returns the
    ''' input unchanged; any other value expects the first two characters to be a number, or
    ''' Convert.ToInt32 throws.
    ''' </summary>
    Public Function RWYtoRSA(ByVal RSA As String, ByVal incident As String) As String

        'Determine if RSA is computer generated or user generated
        If incident = "US" Then
            RWYtoRSA = RSA
            Exit Function
        End If

        'Define a variable that breaks up the RSA numbers between direction
        Dim RSADirect As String
        Dim RSA1 As String
        Dim RSA2 As String

        ' The last character is the side letter and the first two characters are the heading
        ' number, e.g. "05R" gives "R" and "05".
        RSADirect = Right(RSA, 1)
        RSA1 = Left(RSA, 2)

        'Based on a computer generated RSA number, find the RWY_ID
        If Convert.ToInt32(RSA1) > 18 Then
            'Reverse calculation for RSA numbers
            Dim temp As Integer

            ' Headings above 18 are reduced by 18 and padded to two digits, e.g. 27 gives "09".
            temp = Convert.ToInt32(RSA1) - 18
            If temp < 10 Then
                RSA2 = "0" & Convert.ToString(temp)
            Else
                RSA2 = Convert.ToString(temp)
            End If
        Else
            Dim temp As Integer

            ' Headings up to 18 are increased by 18, which always gives two digits, e.g. 05 gives
            ' "23" and 18 gives "36".
            temp = Convert.ToInt32(RSA1) + 18
            RSA2 = Convert.ToString(temp)
        End If

        'Determine the proper name of RWY_ID based on the RSA direction
        Select Case RSADirect
            ' Left and right swap at the opposite end while C stays, so "05R" becomes "23L" and
            ' "27L" becomes "09R". A final digit such as in "09" falls to Case Else and gives
            ' "27".
            Case "R"
                RWYtoRSA = RSA2 & "L"
            Case "L"
                RWYtoRSA = RSA2 & "R"
            Case "C"
                RWYtoRSA = RSA2 & "C"
            Case Else
                RWYtoRSA = RSA2
        End Select
    End Function

    ''' <summary>
    ''' Clears NOD_Probabilities either completely or only for rows tied to the runway in
    ''' gstrRWYCalcIncProb, before incident probabilities are recalculated.
    ''' </summary>
    Public Sub DeleteRecordsNODProb()
        'Delete records for the current RSA in the NOD_Probabilities table
        Dim db As New ADODB.Connection
        db.Provider = "Microsoft.Jet.OLEDB.4.0"
        db.Open(gdbproject)

        Dim rsData As ADODB.Recordset
        Dim strSQL As String
        Dim lngRec As Object

        ' With the all-runways flag the whole table is emptied in one statement, and NOD_Final is
        ' not read.
        If gbolAllRWYIncProb = True Then
            strSQL = "DELETE * FROM [NOD_Probabilities]"
            db.Execute(strSQL, lngRec)
            db.Close()
            GoTo ExitDeleteIncidentProb
        End If

        rsData = CreateObject("ADODB.Recordset")
        ' NOD_Final links NOD_ID values to runways; those ids decide which NOD_Probabilities rows
        ' are removed.
        strSQL = "SELECT * FROM [NOD_Final] WHERE [RUNWAY_ID] = " & Chr(34) & Replace(gstrRWYCalcIncProb, Chr(34), Chr(34) & Chr(34)) & Chr(34)
        rsData.Open(strSQL, db, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockOptimistic)

        If rsData.EOF = True Then
            Call MessageBox.Show("NOD table has no tower records.", "Data required", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            rsData.Close()
            db.Close()
            GoTo ExitDeleteIncidentProb
        End If

        rsData.MoveFirst()

        Do While Not rsData.EOF
            ' One DELETE runs per NOD_ID, which is placed in the SQL unquoted as a numeric value;
            ' lngRec receives the count of affected rows.
            strSQL = "DELETE * FROM [NOD_Probabilities] WHERE [NOD_ID] = " & rsData.Fields("NOD_ID").Value
            db.Execute(strSQL, lngRec)
            rsData.MoveNext()
        Loop

        rsData.Close()
        db.Close()
ExitDeleteIncidentProb:
    End Sub

    ''' <summary>
    ''' Clears RSA_Probabilities completely or only for the RSA in gstrRSACalcTotProb, before total
    ''' probabilities are recalculated.
    ''' </summary>
    Public Sub DeleteRecordsTotProb()
        'Delete records for the current RSA in the RSA_Probabilities table
        Dim db As New ADODB.Connection
        db.Provider = "Microsoft.Jet.OLEDB.4.0"
        db.Open(gdbproject)

        Dim strSQL As String
        Dim lngRec As Object

        ' This flag is also the one DeleteRecordsTotProbRisk uses, so both result tables follow
        ' the same all-or-one choice.
        If gbolAllRSATotProb = True Then
            strSQL = "DELETE * FROM [RSA_Probabilities]"
            db.Execute(strSQL, lngRec)
            db.Close()
            GoTo DeletedRecords
        End If

        ' The RSA name has its quotes doubled in the same way as the other filters, so it stays
        ' one string literal.
        strSQL = "DELETE * FROM [RSA_Probabilities] WHERE [RSA] = " & Chr(34) & Replace(gstrRSACalcTotProb, Chr(34), Chr(34) & Chr(34)) & Chr(34)
        db.Execute(strSQL, lngRec)
        db.Close()

DeletedRecords:
    End Sub

    ''' <summary>
    ''' Does the same as DeleteRecordsTotProb but on RSA_Probabilities_Risk, the table the histogram
    ''' reads for non-Normal runs.
    ''' </summary>
    Public Sub DeleteRecordsTotProbRisk()
        'Delete records for the current RSA in the RSA_Probabilities_Risk table
        Dim db As New ADODB.Connection
        db.Provider = "Microsoft.Jet.OLEDB.4.0"
        db.Open(gdbproject)

        Dim strSQL As String
        Dim lngRec As Object

        ' With the all-RSA flag the whole risk table is emptied; otherwise only rows whose RSA
        ' matches gstrRSACalcTotProb are deleted.
        If gbolAllRSATotProb = True Then
            strSQL = "DELETE * FROM [RSA_Probabilities_Risk]"
            db.Execute(strSQL, lngRec)
            db.Close()
            GoTo DeletedRecords
        End If

        strSQL = "DELETE * FROM [RSA_Probabilities_Risk] WHERE [RSA] = " & Chr(34) & Replace(gstrRSACalcTotProb, Chr(34), Chr(34) & Chr(34)) & Chr(34)
        db.Execute(strSQL, lngRec)
        db.Close()

DeletedRecords:
    End Sub

End Module
