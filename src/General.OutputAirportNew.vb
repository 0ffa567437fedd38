' Builds the airport-wide summary workbook from the per-runway results and writes the workbook's
' headline figures back to the project database. It first checks that every runway row in
' RWY_Characteristics has a matching RWY_ProbResults row. It then opens the Excel template and
' fills the runway columns of worksheet 7, the frequency sheets 4, 5 and 6, and the project and
' runway details on worksheet 9. The Type argument picks the data set: "Normal" reads
' RSA_Probabilities and the plain result fields, and any other value reads RSA_Probabilities_Risk
' and the "_risk" fields. The figures the template computes on worksheet 7 are copied into
' Airport_ProbResults before the workbook is saved in the project folder. It relies on the module
' state gnumprojectID, gdbmainname, gdbproject, gstrprojectfolder, gstrairportname and gbolICAO.
Option Strict Off
Option Explicit On

Imports ADODB
Imports Microsoft.Office.Interop
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileIO
Imports System.IO
Imports System.Security.Cryptography

Partial Module General

    ''' <summary>
    ''' Type is compared with the exact string "Normal" in every branch below. Any other value,
    ''' including an empty string, takes the risk path.
    ''' </summary>
    Public Sub OutputAirportNew(ByVal Type As String)

        ' ColLetter turns a worksheet index into the suffix of a P_ column for the counting query.
        ' Index 0 is never set, and the sheet loop reads only entries 4 and 5, so worksheet 4 is
        ' built from P_LDVO and worksheet 5 from P_TOVO.
        Dim ColLetter(5) As String
        Dim dbmain As Connection
        Dim db As Connection
        Dim CountNODside As Integer
        Dim CountNODTotal As Integer
        Dim cntRows As Integer
        Dim Values(6, 2) As Double
        Dim frmProgress As ProgressBar
        Dim cnt As Integer
        Dim cnt2 As Integer
        Dim cnt3 As Integer
        Dim rowcnt As Integer
        Dim cntSheet As Integer
        Dim ProjectTableAirport, ProjProbR As Recordset
        Dim ProbTable As Recordset
        Dim Projtable2 As Recordset
        Dim TotalsTable As Recordset
        Dim ExcelTable As Microsoft.Office.Interop.Excel.Worksheet
        Dim TemplatePath As String
        Dim NODString(6, 2) As String
        Dim PercentString(,) As String
        Dim ValueString(,) As Long
        Dim AirportNOD(,) As Single
        Dim sqlstring As String
        Dim MyExcel As Microsoft.Office.Interop.Excel.Application


        ReDim AirportNOD(6, 2)
        ReDim PercentString(6, 2)
        ReDim ValueString(6, 2)


        ' dbmain (gdbmainname) holds the project-level tables RWY_Characteristics,
        ' RWY_ProbResults, Project_Characteristics and Airport_ProbResults. db (gdbproject) holds
        ' the RSA_Probabilities tables. Each early Exit Sub closes both connections before
        ' leaving.
        dbmain = New Connection
        dbmain.Provider = "Microsoft.Jet.OLEDB.4.0"
        dbmain.Open(gdbmainname)

        db = New Connection
        db.Provider = "Microsoft.Jet.OLEDB.4.0"
        db.Open(gdbproject)

        ' Each recordset object is reused for several queries. It must be closed before it is
        ' opened again, which is why ProjProbR and TotalsTable are closed inside every pass of the
        ' runway loop.
        ProjectTableAirport = CreateObject("ADODB.Recordset")
        Projtable2 = CreateObject("ADODB.Recordset")
        ProbTable = CreateObject("ADODB.Recordset")
        ProjProbR = CreateObject("ADODB.Recordset")
        TotalsTable = CreateObject("ADODB.Recordset")

        ' Excel is started before validation, so each validation exit below calls Quit to end the
        ' instance it created.
        MyExcel = CreateObject("Excel.Application")

        ColLetter(1) = "LDOR"
        ColLetter(2) = "TOOR"
        ColLetter(3) = "LDUS"
        ColLetter(4) = "LDVO"
        ColLetter(5) = "TOVO"

        'Check that RWY_Characteristics table has entries for all runways chosen for inclusion.
        sqlstring = "SELECT * FROM [RWY_Characteristics] WHERE [Project ID] = " & gnumprojectID
        ' The same query is reopened later. Its row order sets the runway column order on
        ' worksheet 7 and the runway row order on worksheet 9.
        ProjectTableAirport.Open(sqlstring, dbmain)

        ' With no runway rows the project is treated as undefined, and nothing is opened or
        ' written.
        If ProjectTableAirport.EOF Then
            MessageBox.Show("Project has not been defined.", "Please load project first.", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ProjectTableAirport.Close()
            db.Close()
            dbmain.Close()
            MyExcel.Quit()
            Exit Sub
        Else
            ProjectTableAirport.MoveFirst()
            While ProjectTableAirport.EOF <> True
                ' The runway ID is embedded as a double-quoted Jet literal. Doubling any embedded
                ' double quote keeps an ID such as 09"L inside the literal.
                sqlstring = "SELECT * FROM [RWY_ProbResults] WHERE [Project ID] = " & gnumprojectID & " AND [RWY_ID] = " & """" & Convert.ToString(ProjectTableAirport.Fields("RWY_ID").Value).Replace("""", """""") & """"
                ProjProbR.Open(sqlstring, dbmain)
                ' All runways are checked before the template is opened. A single missing
                ' per-runway result therefore aborts without touching the workbook or
                ' Airport_ProbResults.
                If ProjProbR.EOF Then
                    MessageBox.Show("Individual output for RWY " & ProjectTableAirport.Fields("RWY_ID").Value & " has not been created. Please create individual RWY output first, prior to airport summary output.", "Individual RWY output required.", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    ProjectTableAirport.Close()
                    ProjProbR.Close()
                    db.Close()
                    dbmain.Close()
                    MyExcel.Quit()
                    Exit Sub
                End If
                ProjectTableAirport.MoveNext()
                ProjProbR.Close()
            End While

            'Prepare Progress bar and increment 1
            frmProgress = New ProgressBar
            ' cnt3 drives a bar whose maximum is 4. The bar starts at 1 and stays at 1 after the
            ' runway columns. It moves to 2 and 3 after sheets 4 and 5, and to 4 after the
            ' database write.
            cnt3 = 0 'progress bar increments
            frmProgress.ProgressBar1.Maximum = 4
            frmProgress.ProgressBar1.Step = 1
            frmProgress.Visible = True
            frmProgress.Text = "Creating Output for Airport..."
            frmProgress.ProgressBar1.Value = 1

            Dim ExcelWorkBook As Microsoft.Office.Interop.Excel.Workbook
            ' The template is expected next to the executable. It is filled in memory and later
            ' written with SaveAs into the project folder, so the template file itself is not
            ' saved over.
            TemplatePath = Application.StartupPath & "\Template - Airport Output.xlsx"


            ExcelWorkBook = MyExcel.Workbooks.Open(TemplatePath)

            'turn off calculation for faster processing
            MyExcel.Calculation = Microsoft.Office.Interop.Excel.XlCalculation.xlCalculationManual

            ' Worksheet 7 is the summary sheet. It is unprotected here so the cell writes succeed,
            ' and it is protected again just before saving.
            ExcelTable = ExcelWorkBook.Worksheets(7)
            ExcelTable.Unprotect()

            'Read data from runways
            ProjectTableAirport.MoveFirst()
            cnt2 = 0 'column offset
            Do Until ProjectTableAirport.EOF <> False

                ' This query always finds a row here, because the validation loop above checked
                ' every runway for one.
                sqlstring = "SELECT * FROM [RWY_ProbResults] WHERE [Project ID] = " & gnumprojectID & " AND [RWY_ID] = " & """" & Convert.ToString(ProjectTableAirport.Fields("RWY_ID").Value).Replace("""", """""") & """"
                ProjProbR.Open(sqlstring, dbmain)

                If Type = "Normal" Then

                    ' Averages P_LDVO and P_TOVO over this runway's RSA rows. An aggregate without
                    ' GROUP BY returns one row even when nothing matches, so the MoveFirst below
                    ' always has a row to move to.
                    sqlstring = "SELECT Avg(P_LDVO) as AvgOfLDVO, Avg(P_TOVO) as AvgOfTOVO FROM [RSA_Probabilities] WHERE [RSA] = """ & Convert.ToString(ProjectTableAirport.Fields("RWY_ID").Value).Replace("""", """""") & """"
                    TotalsTable.Open(sqlstring, db)

                    TotalsTable.MoveFirst()
                    ' Each block writes the runway ID as a header and puts the values under it in
                    ' the same column. The blocks fill rows 5-7, 11-13, 17-19, 23-25 and 30-33.
                    With ExcelTable
                        With .Range("I5")
                            .Offset(0, cnt2).Value = ProjectTableAirport.Fields("RWY_ID").Value
                            .Offset(1, cnt2).Value = TotalsTable.Fields("AvgOfLDVO").Value
                            .Offset(2, cnt2).Value = TotalsTable.Fields("AvgOfTOVO").Value
                        End With
                    End With

                    'LDVO and TOVO probabilites
                    TotalsTable.Close()
                    With ExcelTable
                        With .Range("I11")
                            .Offset(0, cnt2).Value = ProjectTableAirport.Fields("RWY_ID").Value
                            .Offset(1, cnt2).Value = ProjProbR.Fields("LDVO_prob").Value
                            .Offset(2, cnt2).Value = ProjProbR.Fields("TOVO_prob").Value
                        End With
                    End With

                    'CIAP
                    With ExcelTable
                        With .Range("I17")
                            .Offset(0, cnt2).Value = ProjectTableAirport.Fields("RWY_ID").Value
                            .Offset(1, cnt2).Value = ProjProbR.Fields("LDVO_CIAP").Value
                            .Offset(2, cnt2).Value = ProjProbR.Fields("TOVO_CIAP").Value
                        End With
                    End With

                    'OATLS, OEI (avg of USA and VSA)
                    With ExcelTable
                        With .Range("I23")
                            .Offset(0, cnt2).Value = ProjectTableAirport.Fields("RWY_ID").Value
                            .Offset(1, cnt2).Value = ProjProbR.Fields("LDVO_OATLS").Value
                            .Offset(2, cnt2).Value = ProjProbR.Fields("TOVO_OATLS").Value
                        End With
                    End With

                    'Total NOD, and NOD LDVO/TOVO
                    With ExcelTable
                        With .Range("I30")
                            .Offset(0, cnt2).Value = ProjectTableAirport.Fields("RWY_ID").Value
                            .Offset(1, cnt2).Value = ProjProbR.Fields("LDVO_NOD").Value
                            .Offset(2, cnt2).Value = ProjProbR.Fields("TOVO_NOD").Value
                            ' Total_NOD_side is the fourth line of this block, row 33, which the
                            ' other blocks do not have.
                            .Offset(3, cnt2).Value = ProjProbR.Fields("Total_NOD_side").Value
                        End With
                    End With

                Else
                    ' The risk branch uses the same cell layout as the Normal branch; only the
                    ' source table and the field names change. The NOD rows at I30 read the same
                    ' non-"_risk" fields in both branches.
                    sqlstring = "SELECT Avg(P_LDVO) as AvgOfLDVO, Avg(P_TOVO) as AvgOfTOVO FROM [RSA_Probabilities_Risk] WHERE [RSA] = """ & Convert.ToString(ProjectTableAirport.Fields("RWY_ID").Value).Replace("""", """""") & """"
                    TotalsTable.Open(sqlstring, db)

                    TotalsTable.MoveFirst()
                    With ExcelTable
                        With .Range("I5")
                            .Offset(0, cnt2).Value = ProjectTableAirport.Fields("RWY_ID").Value
                            .Offset(1, cnt2).Value = TotalsTable.Fields("AvgOfLDVO").Value
                            .Offset(2, cnt2).Value = TotalsTable.Fields("AvgOfTOVO").Value
                        End With
                    End With

                    'LDVO and TOVO probabilites
                    TotalsTable.Close()
                    With ExcelTable
                        With .Range("I11")
                            .Offset(0, cnt2).Value = ProjectTableAirport.Fields("RWY_ID").Value
                            .Offset(1, cnt2).Value = ProjProbR.Fields("LDVO_prob_risk").Value
                            .Offset(2, cnt2).Value = ProjProbR.Fields("TOVO_prob_risk").Value
                        End With
                    End With

                    'CIAP
                    With ExcelTable
                        With .Range("I17")
                            .Offset(0, cnt2).Value = ProjectTableAirport.Fields("RWY_ID").Value
                            .Offset(1, cnt2).Value = ProjProbR.Fields("LDVO_CIAP_risk").Value
                            .Offset(2, cnt2).Value = ProjProbR.Fields("TOVO_CIAP_risk").Value
                        End With
                    End With

                    'OATLS, OEI (avg of USA and VSA)
                    With ExcelTable
                        With .Range("I23")
                            .Offset(0, cnt2).Value = ProjectTableAirport.Fields("RWY_ID").Value
                            .Offset(1, cnt2).Value = ProjProbR.Fields("LDVO_OATLS_risk").Value
                            .Offset(2, cnt2).Value = ProjProbR.Fields("TOVO_OATLS_risk").Value
                        End With
                    End With

                    'Total NOD, and NOD LDVO/TOVO
                    With ExcelTable
                        With .Range("I30")
                            .Offset(0, cnt2).Value = ProjectTableAirport.Fields("RWY_ID").Value
                            .Offset(1, cnt2).Value = ProjProbR.Fields("LDVO_NOD").Value
                            .Offset(2, cnt2).Value = ProjProbR.Fields("TOVO_NOD").Value
                            .Offset(3, cnt2).Value = ProjProbR.Fields("Total_NOD_side").Value
                        End With
                    End With
                End If

                ' The column offset moves on before the per-runway recordset is closed and the
                ' next runway row is read.
                cnt2 = cnt2 + 1
                ProjProbR.Close()
                ProjectTableAirport.MoveNext()

            Loop
            ProjectTableAirport.Close()
            cnt3 = cnt3 + 1
            frmProgress.ProgressBar1.Value = cnt3

            ' Each of worksheets 4 and 5 gets a frequency table of Total_Prob values. Count of a
            ' column counts only non-null values, so HAVING > 0 drops any Total_Prob group in
            ' which that P_ column is null throughout.
            For cntSheet = 4 To 5


                'Read data from probabilities table and write it to the file.
                If Type = "Normal" Then
                    sqlstring = "SELECT Total_Prob, Count(P_" & ColLetter(cntSheet) & ") AS CountOfNOD FROM [RSA_Probabilities] GROUP BY Total_Prob HAVING (((Count(P_" & ColLetter(cntSheet) & ")) > 0)) ORDER BY Total_Prob"
                Else
                    sqlstring = "SELECT Total_Prob, Count(P_" & ColLetter(cntSheet) & ") AS CountOfNOD FROM [RSA_Probabilities_Risk] GROUP BY Total_Prob HAVING (((Count(P_" & ColLetter(cntSheet) & ")) > 0)) ORDER BY Total_Prob"
                End If

                ProbTable.Open(sqlstring, db)

                ' An empty result leaves that sheet exactly as in the template, with no total in
                ' G1, but the progress bar still advances.
                If ProbTable.EOF Then
                Else
                    ProbTable.MoveFirst()
                    CountNODTotal = 0 'Total NOD count
                    CountNODside = 0 'Total NOD (run-length) count

                    ' The first pass only sums the group counts to get the denominator for the
                    ' percentages. The second pass, after MoveFirst, writes the rows.
                    Do Until ProbTable.EOF
                        CountNODTotal = CountNODTotal + ProbTable.Fields("CountOfNOD").Value
                        ProbTable.MoveNext()
                    Loop
                    ProbTable.MoveFirst()

                    ExcelTable = ExcelWorkBook.Worksheets(cntSheet)
                    ExcelTable.Range("G1").Value = CountNODTotal
                    ' Data starts at row 2 (offset 1 from A1), leaving row 1 of the sheet for
                    ' headings and the G1 total.
                    cntRows = 1
                    With ExcelTable
                        With .Range("A1")
                            Do Until ProbTable.EOF
                                .Offset(cntRows, 0).Value = ProbTable.Fields("Total_Prob").Value
                                .Offset(cntRows, 1).Value = ProbTable.Fields("CountOfNOD").Value
                                CountNODside = CountNODside + ProbTable.Fields("CountOfNOD").Value
                                ' Column C is a running percentage of the total. For example,
                                ' counts 3, 5 and 2 give a total of 10 and write 30, 80 and 100.
                                ' The last row is always 100, and / returns a Double even though
                                ' both counters are Integers.
                                .Offset(cntRows, 2).Value = CountNODside / CountNODTotal * 100
                                cntRows = cntRows + 1
                                ProbTable.MoveNext()
                            Loop
                        End With
                    End With

                End If
                ProbTable.Close()

                cnt3 = cnt3 + 1
                frmProgress.ProgressBar1.Value = cnt3 'increment progress bar

            Next
            'Total NOD
            If Type = "Normal" Then
                ' For worksheet 6 the query has no HAVING clause, so every Total_Prob group is
                ' listed. The count is of non-null Total_Prob values.
                sqlstring = "SELECT Total_Prob, Count(Total_Prob) AS CountOfNOD FROM [RSA_Probabilities] GROUP BY Total_Prob ORDER BY Total_Prob"
            Else
                sqlstring = "SELECT Total_Prob, Count(Total_Prob) AS CountOfNOD FROM [RSA_Probabilities_Risk] GROUP BY Total_Prob ORDER BY Total_Prob"
            End If

            ProbTable.Open(sqlstring, db)

            ' With no data, nothing is written to Airport_ProbResults, the workbook is closed
            ' unsaved and Excel quits.
            If ProbTable.EOF Then
                ProbTable.Close()
                MessageBox.Show("No data found in RSA_Probabilities.", "Data required", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ExcelWorkBook.Close(SaveChanges:=False)
                MyExcel.Quit()
            Else
                ' Uses the same two-pass method as sheets 4 and 5: it sums the counts first, then
                ' writes value, count and running percentage into worksheet 6.
                ProbTable.MoveFirst()
                CountNODTotal = 0 'Total NOD count
                CountNODside = 0 'Total NOD (run-length) count

                Do Until ProbTable.EOF
                    CountNODTotal = CountNODTotal + ProbTable.Fields("CountOfNOD").Value
                    ProbTable.MoveNext()
                Loop
                ProbTable.MoveFirst()

                ExcelTable = ExcelWorkBook.Worksheets(6)
                ExcelTable.Range("G1").Value = CountNODTotal
                cntRows = 1
                With ExcelTable
                    With .Range("A1")
                        Do Until ProbTable.EOF
                            .Offset(cntRows, 0).Value = ProbTable.Fields("Total_Prob").Value
                            .Offset(cntRows, 1).Value = ProbTable.Fields("CountOfNOD").Value
                            CountNODside = CountNODside + ProbTable.Fields("CountOfNOD").Value
                            .Offset(cntRows, 2).Value = CountNODside / CountNODTotal * 100
                            cntRows = cntRows + 1
                            ProbTable.MoveNext()
                        Loop
                    End With
                End With

                'Update Airport Data tab
                sqlstring = "SELECT * FROM [Project_Characteristics] WHERE [Project ID] = " & gnumprojectID
                ' Projtable2 stays open across the writes to sheets 7 and 9 below and is closed
                ' only after the Yes/No fields.
                Projtable2.Open(sqlstring, dbmain)

                ExcelTable = ExcelWorkBook.Worksheets(7)

                ExcelTable.Range("E13").Value = Projtable2.Fields("TLS").Value
                ExcelTable.Range("C17").Value = Projtable2.Fields("Analyst").Value

                ExcelTable = ExcelWorkBook.Worksheets(9)
                ' Worksheet 9 is unprotected for writing. It is protected again after the surplus
                ' runway rows are deleted.
                ExcelTable.Unprotect()

                ExcelTable.Range("E3").Value = Projtable2.Fields("Analyst").Value 'Analyst name
                ExcelTable.Range("H3").Value = Convert.ToString(gnumprojectID) & " - " & gstrairportname 'Project ID and airport name
                ExcelTable.Range("H4").Value = Date.Today 'Analysis date

                ' Records the project folder path, built from the startup path and
                ' gstrprojectfolder. This is the same folder the output workbook is saved into.
                ExcelTable.Range("E6").Value = Application.StartupPath & "\My RSA Projects\" & gstrprojectfolder & "\" 'Folder for RSA project
                ExcelTable.Range("E10").Value = Projtable2.Fields("Airport_Elevation").Value
                ExcelTable.Range("E11").Value = Projtable2.Fields("Apt_Annual_Volume").Value
                ' Growth is stored as a whole-number percentage and written as a fraction, so a
                ' stored 3 becomes 0.03.
                ExcelTable.Range("E12").Value = Projtable2.Fields("Growth").Value / 100
                ExcelTable.Range("E16").Value = Projtable2.Fields("TLS").Value
                ' The Boolean fields are written as the text "Yes" or "No" rather than as
                ' True/False.
                If Projtable2.Fields("Airport_Commuter_Op").Value Then
                    ExcelTable.Range("E17").Value = "Yes"
                Else
                    ExcelTable.Range("E17").Value = "No"
                End If
                If Projtable2.Fields("Airport_Hub").Value Then
                    ExcelTable.Range("E18").Value = "Yes"
                Else
                    ExcelTable.Range("E18").Value = "No"
                End If
                Projtable2.Close()

                'ICAO note
                If gbolICAO = True Then
                    ' G20 is set in both branches, so the template's contents in that cell are
                    ' always replaced.
                    ExcelTable.Range("G20").Value = "Analysis performed considering prepared areas."
                Else
                    ExcelTable.Range("G20").Value = ""
                End If

                sqlstring = "SELECT * FROM [RWY_Characteristics] WHERE [Project ID] = " & gnumprojectID
                ' The runway table is reopened to list each runway's lengths, widths and drawing
                ' on worksheet 9, in the same order as the columns on worksheet 7.
                Projtable2.Open(sqlstring, dbmain)

                ExcelTable = ExcelWorkBook.Worksheets(9)
                Projtable2.MoveFirst()

                ' cnt counts runways written, and runway n goes to row 23+n, so the first runway
                ' is in row 24. After the loop, cnt marks the last used row.
                cnt = 0
                Do Until Projtable2.EOF
                    cnt = cnt + 1
                    ExcelTable.Cells(23 + cnt, 1).value = Projtable2.Fields("RWY_ID").Value
                    ExcelTable.Cells(23 + cnt, 2).value = Projtable2.Fields("ASDA").Value
                    ExcelTable.Cells(23 + cnt, 3).value = Projtable2.Fields("LDA").Value
                    ExcelTable.Cells(23 + cnt, 4).value = Projtable2.Fields("Category").Value
                    ExcelTable.Cells(23 + cnt, 5).value = Projtable2.Fields("Side_RSA_left_width").Value
                    ExcelTable.Cells(23 + cnt, 6).value = Projtable2.Fields("Side_RSA_right_width").Value
                    ' Column 7 shows the veer-off drawing's file name and, in parentheses, that
                    ' file's last write time. The time is read from the project's RSA Drawings
                    ' folder.
                    ExcelTable.Cells(23 + cnt, 7).value = Projtable2.Fields("RSA_file_veeroff").Value & " (" & Convert.ToString(File.GetLastWriteTime(Application.StartupPath & "\My RSA Projects\" & gstrprojectfolder & "\RSA Drawings\" & Projtable2.Fields("RSA_file_veeroff").Value)) & ")"
                    Projtable2.MoveNext()
                Loop
                Projtable2.Close()

                ' Deleting a row shifts the rows below it up, so deleting the same index 40 times
                ' removes the 40 rows directly below the last runway. With 2 runways, row 26 is
                ' deleted 40 times, which removes template rows 26 to 65.
                For rowcnt = 1 To 40 'Was originally 20 rows--backward compatability with file created with earlier template
                    ExcelTable.Rows(23 + cnt + 1).delete()
                Next

                ' The sheet is protected again but still allows column deletion.
                ExcelTable.Protect(DrawingObjects:=True, contents:=True, Scenarios:=True, AllowDeletingColumns:=True)

                'Read airport details for results sheet 1st page
                ExcelTable = ExcelWorkBook.Worksheets(7)
                ' The summary sheet is made current again, because the name, date, title and
                ' database figures below all refer to worksheet 7.
                ExcelTable.Range("C15").Value = gstrairportname
                ExcelTable.Range("C16").Value = Date.Today

                If Type = "Normal" Then
                    ExcelTable.Range("D2").Value = "Normal Analysis"
                Else
                    ExcelTable.Range("D2").Value = "Risk Analysis"
                    ' Risk mode also replaces the sheet title in D1. Normal mode keeps the
                    ' template's title.
                    ExcelTable.Range("D1").Value = "Risk of Accident - Summary of Results"

                End If

                'Turn calculation back on
                MyExcel.Calculation = Microsoft.Office.Interop.Excel.XlCalculation.xlCalculationAutomatic

                'delete empty columns
                For cnt = 8 + cnt2 + 1 To 24
                    ExcelTable.Columns(8 + cnt2 + 1).Delete()
                Next


                ExcelTable.Range("A1").Value = ""

                sqlstring = "SELECT * FROM [Airport_ProbResults] WHERE [Project ID] = " & gnumprojectID
                ' The recordset is opened dynamic and optimistically locked so the row can be
                ' edited. If the project has no row yet, AddNew creates one; otherwise the first
                ' existing row is changed in place.
                ProjProbR.Open(sqlstring, dbmain, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

                If ProjProbR.EOF = True Then
                    ProjProbR.AddNew()
                End If

                ' The values are read after calculation is switched back on, so they come from the
                ' template formulas over the data just written. Convert.ToString of an empty cell
                ' gives "", so a blank probability or OATLS cell leaves that field unchanged. The
                ' CIAP, CITLS and NOD fields are always assigned.
                If Type = "Normal" Then
                    ProjProbR.Fields("Project ID").Value = gnumprojectID
                    If Convert.ToString(ExcelTable.Range("C10").Value) <> "" Then
                        ProjProbR.Fields("LDVO_prob").Value = ExcelTable.Range("C10").Value
                    End If
                    If Convert.ToString(ExcelTable.Range("C11").Value) <> "" Then
                        ProjProbR.Fields("TOVO_prob").Value = ExcelTable.Range("C11").Value
                    End If
                    If Convert.ToString(ExcelTable.Range("C12").Value) <> "" Then
                        ProjProbR.Fields("Total_prob").Value = ExcelTable.Range("C12").Value
                    End If
                    ProjProbR.Fields("LDVO_CIAP").Value = ExcelTable.Range("D10").Value
                    ProjProbR.Fields("TOVO_CIAP").Value = ExcelTable.Range("D11").Value
                    ProjProbR.Fields("Total_CIAP").Value = ExcelTable.Range("D12").Value
                    If Convert.ToString(ExcelTable.Range("E10").Value) <> "" Then
                        ProjProbR.Fields("LDVO_OATLS").Value = ExcelTable.Range("E10").Value
                    End If
                    If Convert.ToString(ExcelTable.Range("E11").Value) <> "" Then
                        ProjProbR.Fields("TOVO_OATLS").Value = ExcelTable.Range("E11").Value
                    End If
                    If Convert.ToString(ExcelTable.Range("E12").Value) <> "" Then
                        ProjProbR.Fields("Total_OATLS").Value = ExcelTable.Range("E12").Value
                    End If
                    ProjProbR.Fields("LDVO_CITLS").Value = ExcelTable.Range("F10").Value
                    ProjProbR.Fields("TOVO_CITLS").Value = ExcelTable.Range("F11").Value
                    ProjProbR.Fields("Total_CITLS").Value = ExcelTable.Range("F12").Value
                    ProjProbR.Fields("LDVO_NOD").Value = ExcelTable.Range("C31").Value
                    ProjProbR.Fields("TOVO_NOD").Value = ExcelTable.Range("C32").Value
                    ProjProbR.Fields("Total_NOD").Value = ExcelTable.Range("C33").Value
                Else
                    ProjProbR.Fields("Project ID").Value = gnumprojectID
                    If Convert.ToString(ExcelTable.Range("C10").Value) <> "" Then
                        ProjProbR.Fields("LDVO_prob_risk").Value = ExcelTable.Range("C10").Value
                    End If
                    If Convert.ToString(ExcelTable.Range("C11").Value) <> "" Then
                        ProjProbR.Fields("TOVO_prob_risk").Value = ExcelTable.Range("C11").Value
                    End If
                    If Convert.ToString(ExcelTable.Range("C12").Value) <> "" Then
                        ProjProbR.Fields("Total_prob_risk").Value = ExcelTable.Range("C12").Value
                    End If
                    ProjProbR.Fields("LDVO_CIAP_risk").Value = ExcelTable.Range("D10").Value
                    ProjProbR.Fields("TOVO_CIAP_risk").Value = ExcelTable.Range("D11").Value
                    ProjProbR.Fields("Total_CIAP_risk").Value = ExcelTable.Range("D12").Value
                    If Convert.ToString(ExcelTable.Range("E10").Value) <> "" Then
                        ProjProbR.Fields("LDVO_OATLS_risk").Value = ExcelTable.Range("E10").Value
                    End If
                    If Convert.ToString(ExcelTable.Range("E11").Value) <> "" Then
                        ProjProbR.Fields("TOVO_OATLS_risk").Value = ExcelTable.Range("E11").Value
                    End If
                    If Convert.ToString(ExcelTable.Range("E12").Value) <> "" Then
                        ProjProbR.Fields("Total_OATLS_risk").Value = ExcelTable.Range("E12").Value
                    End If
                    ProjProbR.Fields("LDVO_CITLS_risk").Value = ExcelTable.Range("F10").Value
                    ProjProbR.Fields("TOVO_CITLS_risk").Value = ExcelTable.Range("F11").Value
                    ProjProbR.Fields("Total_CITLS_risk").Value = ExcelTable.Range("F12").Value
                    ProjProbR.Fields("LDVO_NOD").Value = ExcelTable.Range("C31").Value
                    ProjProbR.Fields("TOVO_NOD").Value = ExcelTable.Range("C32").Value
                    ProjProbR.Fields("Total_NOD").Value = ExcelTable.Range("C33").Value
                End If
                ' Update commits either the new row or the edits to the existing row.
                ProjProbR.Update()
                ProjProbR.Close()

                ' The recordset from the Total NOD query has stayed open until this point and is
                ' closed only now.
                ProbTable.Close()
                ' Activating worksheet 7 makes it the sheet shown when the saved workbook is
                ' opened or made visible.
                ExcelTable.Activate()

                If Type = "Normal" Then
                    ' TemplatePath is reused here to hold the default output file name, not the
                    ' template path.
                    TemplatePath = "Airport Summary - " & gstrprojectfolder & ".xlsx"
                Else
                    TemplatePath = "Airport Summary-Risk - " & gstrprojectfolder & ".xlsx"
                End If

                ExcelTable.Protect(DrawingObjects:=True, contents:=True, Scenarios:=True, AllowDeletingColumns:=True)
                cnt3 = cnt3 + 1
                frmProgress.ProgressBar1.Value = cnt3

                ' If the default output file already exists, the user chooses a name through the
                ' main form's save dialog. Otherwise the workbook is saved directly under the
                ' default name.
                If System.IO.File.Exists(Application.StartupPath & "\My RSA Projects\" & gstrprojectfolder & "\" & TemplatePath) Then
                    frmMain.SaveFileDialog1.InitialDirectory = Application.StartupPath & "\My RSA Projects\" & gstrprojectfolder & "\"
                    frmMain.SaveFileDialog1.Filter = "xlsx files (*.xlsx)|*.xlsx|All files (*.*)|*.*"
                    frmMain.SaveFileDialog1.Title = "Save Airport Output As"
                    ' FileName is cleared before ShowDialog, so a name left over from an earlier
                    ' use of the dialog cannot be taken as this choice.
                    frmMain.SaveFileDialog1.FileName = ""
                    frmMain.SaveFileDialog1.ShowDialog()

                    ' An empty FileName means the dialog was cancelled.
                    If frmMain.SaveFileDialog1.FileName <> "" Then
                        ' With On Error Resume Next, a failed SaveAs, for example when the target
                        ' file is open, is skipped and the workbook is still shown.
                        On Error Resume Next
                        ' A name ending in "xls" is saved in the Excel 97-2003 format. A name
                        ' ending in ".xlsx" ends in "lsx", so it and any other name are saved as
                        ' an Open XML workbook.
                        If frmMain.SaveFileDialog1.FileName.EndsWith("xls") Then
                            MyExcel.ActiveWorkbook.SaveAs(frmMain.SaveFileDialog1.FileName, FileFormat:=Excel.XlFileFormat.xlExcel8)
                        Else
                            MyExcel.ActiveWorkbook.SaveAs(frmMain.SaveFileDialog1.FileName, FileFormat:=Excel.XlFileFormat.xlOpenXMLWorkbook)
                        End If
                        MyExcel.Visible = False
                        On Error GoTo 0
                    Else
                        ' On cancel the workbook is closed unsaved, Excel quits, the progress form
                        ' is hidden, and both connections are closed before leaving.
                        ' Airport_ProbResults has already been updated at this point.
                        MyExcel.ActiveWorkbook.Close(SaveChanges:=False)
                        MyExcel.Quit()
                        frmProgress.ProgressBar1.Value = 0
                        frmProgress.Visible = False
                        db.Close()
                        dbmain.Close()
                        Exit Sub
                    End If
                Else
                    On Error Resume Next
                    MyExcel.ActiveWorkbook.SaveAs(Filename:=Application.StartupPath & "\My RSA Projects\" & gstrprojectfolder & "\" & TemplatePath, FileFormat:=Excel.XlFileFormat.xlOpenXMLWorkbook)
                    MyExcel.Visible = False
                    On Error GoTo 0
                End If

                ' Excel is made visible whether or not the save worked, leaving the output
                ' workbook open for the user. Excel is not quit on this path.
                MyExcel.Visible = True

            End If

            ' The progress form is reset and hidden here after both the save path and the no-data
            ' path.
            frmProgress.ProgressBar1.Value = 0
            frmProgress.Visible = False

        End If

        ' Both connections are closed here at the end of every path that has not already exited.
        db.Close()
        dbmain.Close()

    End Sub


End Module
