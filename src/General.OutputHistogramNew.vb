' Builds Excel histogram workbooks for the selected runways' safety-area probabilities and writes
' summary figures back to the main database. OutputHistogramNew reads probability rows from the
' project database (RSA_Probabilities, or RSA_Probabilities_Risk when Type is anything but
' "Normal") and fills worksheets of a template workbook with grouped counts and cumulative
' percentages. It then writes project inputs to a summary sheet, lets Excel recalculate, and
' copies the computed cells into RWY_ProbResults. Every runway, and the end RWYtoRSA pairs with
' it, is checked for data first, and one gap ends the run before any workbook is opened. Each
' finished workbook is saved in the project folder, and the saved files are reopened and shown.
Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop
Imports VB = Microsoft.VisualBasic
Imports ADODB
Imports System.IO
Partial Module General

    ''' <summary>
    ''' Type selects both the source table and the result columns: "Normal" uses the normal ones,
    ''' and any other value uses the risk variants. The method reads the globals gdbmainname,
    ''' gdbproject, gnumprojectID, gbolAllRSAOutput, gstrRSAHistogram and gstrprojectfolder.
    ''' </summary>
    Public Sub OutputHistogramNew(ByVal Type As String)
        ' strP is used from index 1 to 5 and index 0 stays empty. Each index is also the number of
        ' the template worksheet that receives that histogram.
        Dim strP(5) As String
        Dim cnn As ADODB.Connection 'connection to output file
        Dim cnn1 As ADODB.Connection 'connection to project_databse
        cnn = New ADODB.Connection
        ' Both connections use the Jet 4.0 OLE DB provider. cnn holds the runway, project and
        ' result tables, and cnn1 holds the probability and NOD tables.
        cnn.Provider = "Microsoft.Jet.OLEDB.4.0"
        cnn.Open(gdbmainname)
        cnn1 = New ADODB.Connection
        cnn1.Provider = "Microsoft.Jet.OLEDB.4.0"
        cnn1.Open(gdbproject)
        Dim rs As ADODB.Recordset
        Dim rs1 As ADODB.Recordset 'recordset from project_database
        Dim rs3 As ADODB.Recordset
        rs1 = New ADODB.Recordset
        rs = New ADODB.Recordset
        Dim rs2 As ADODB.Recordset
        rs3 = New ADODB.Recordset
        Dim rsTemp As ADODB.Recordset
        Dim strA As String
        Dim strB As String
        Dim strC As String
        Dim i As Integer
        Dim intTotal As Integer
        Dim intSubTotal As Integer
        Dim intHRow As Integer 'row for starting histogram output
        Dim strpath As String 'path for output file.
        ' Excel starts as soon as this variable is declared, before any data is checked.
        Dim ExcelApp As New Microsoft.Office.Interop.Excel.Application 'instance of Excel to be used for output
        Dim ExcelBook As Microsoft.Office.Interop.Excel.Workbook
        Dim ExcelSheet As Microsoft.Office.Interop.Excel.Worksheet
        strP(1) = "LDOR"
        strP(2) = "TOOR"
        strP(3) = "LDUS"
        strP(4) = "LDVO"
        strP(5) = "TOVO"
        Dim strHist As String 'name of the excel file for each RSA
        Dim bolSaved As Boolean
        ' bolSaved turns True as soon as a save is attempted, even if that save then fails under
        ' On Error Resume Next. At the end it decides whether Excel is shown or quit.
        bolSaved = False

        'Count number of NODs in the database
        strA = "SELECT COUNT(NOD_ID) as CountOfNOD FROM [NOD_Probabilities]"
        rs2 = New ADODB.Recordset
        ' On Error GoTo 0 clears any active handler, so a failing query raises to the caller
        ' instead of being skipped.
        On Error GoTo 0
        rs2.Open(strA, cnn1)
        rs2.MoveFirst()
        Dim NODCount As Integer
        ' NODCount is the total row count of NOD_Probabilities. The same value is written to cell
        ' K5 of every runway's summary sheet.
        NODCount = rs2.Fields("CountOfNOD").Value
        rs2.Close()


        'Get list of all runways
        Dim rsPC As ADODB.Recordset
        rsPC = New ADODB.Recordset

        'get list of all runways
        If gbolAllRSAOutput = True Then
            ' All runways of the current project.
            strC = "SELECT * FROM [RWY_Characteristics] WHERE [Project ID] = " & gnumprojectID
        Else
            ' Only the runway named in gstrRSAHistogram. Doubling embedded double quotes keeps the
            ' Jet string literal intact, so 09"L is sent as "09""L".
            strC = "SELECT * FROM [RWY_Characteristics] WHERE [Project ID] = " & gnumprojectID & " AND [RWY_ID] = " & Chr(34) & Replace(gstrRSAHistogram, Chr(34), Chr(34) & Chr(34)) & Chr(34)
        End If
        ' rsPC is walked three times (check, build, reopen), each time after MoveFirst, so it
        ' needs a scrollable cursor rather than the forward-only default of Recordset.Open.
        rsPC.Open(strC, cnn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        ' When no runway matches, only the warning is shown and control drops to closing the
        ' connections.
        If rsPC.EOF = True Then
            MessageBox.Show("Selected RSA has not been defined.", "RSA data is required.", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            rsPC.Close()
        Else

            ' The first pass only validates. Each runway needs rows under its own ID and under the
            ' ID RWYtoRSA returns for "OR", which the message calls the opposite end. The first
            ' miss closes the recordsets and connections, quits Excel and leaves the method, so no
            ' runway gets a workbook.
            rsPC.MoveFirst()

            'Check for the availability of relevant probabilities
            'Historical data
            While rsPC.EOF = False
                If Type = "Normal" Then
                    strA = "SELECT Total_Prob FROM [RSA_Probabilities] WHERE [RSA] = " & Chr(34) & rsPC.Fields("RWY_ID").Value & Chr(34)
                Else
                    strA = "SELECT Total_Prob FROM [RSA_Probabilities_Risk] WHERE [RSA] = " & Chr(34) & rsPC.Fields("RWY_ID").Value & Chr(34)
                End If
                On Error GoTo 0
                rs3.Open(strA, cnn1)
                If rs3.EOF Then
                    MessageBox.Show("No data found in RSA_Probabilities for RWY " & rsPC.Fields("RWY_ID").Value & ".", "Data required", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    rsPC.Close()
                    rs3.Close()
                    cnn.Close()
                    cnn1.Close()
                    ExcelApp.Quit()
                    Exit Sub
                End If
                rs3.Close()

                ' strC is reused here to hold the paired RSA key.
                strC = RWYtoRSA(rsPC.Fields("RWY_ID").Value, "OR")
                If Type = "Normal" Then
                    strA = "SELECT Total_Prob FROM [RSA_Probabilities] WHERE [RSA] = " & Chr(34) & strC & Chr(34)
                Else
                    strA = "SELECT Total_Prob FROM [RSA_Probabilities_Risk] WHERE [RSA] = " & Chr(34) & strC & Chr(34)
                End If
                On Error GoTo 0
                rs3.Open(strA, cnn1)
                If rs3.EOF = True Then
                    MessageBox.Show("No data found in RSA_Probabilities for RWY " & strC & ". Please make sure two opposite runway ends have been analyzed prior to generating the output.", "Data required", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    rsPC.Close()
                    rs3.Close()
                    cnn.Close()
                    cnn1.Close()
                    ExcelApp.Quit()
                    Exit Sub
                End If
                rsPC.MoveNext()
                rs3.Close()
            End While

            ' The second pass builds, saves and records one workbook per runway.
            rsPC.MoveFirst()

            ' A single progress form serves all runways. Its three steps are the two VO histograms
            ' and the results write-back.
            Dim frmProgress As ProgressBar
            frmProgress = New ProgressBar
            While rsPC.EOF = False
                'open template file (Template - RWY Output)
                strpath = Application.StartupPath & "\Template - RWY Output.xlsx"
                ' The template is opened again for each runway. The copy saved from it stays open
                ' in Excel.
                ExcelBook = ExcelApp.Workbooks.Open(strpath)
                ' Manual calculation avoids a recalculation on every cell write. Automatic
                ' calculation is restored just before the computed summary cells are read back.
                ExcelApp.Calculation = Microsoft.Office.Interop.Excel.XlCalculation.xlCalculationManual

                Dim cnt As Short
                cnt = 0
                frmProgress.ProgressBar1.Maximum = 3
                frmProgress.ProgressBar1.Step = 1
                frmProgress.Visible = True
                frmProgress.Text = "Creating Output for RSA " & rsPC.Fields("RWY_ID").Value & "..."
                frmProgress.ProgressBar1.Value = cnt

                ' i runs only over 4 and 5, so the LDVO and TOVO histograms go to worksheets 4 and
                ' 5. strP entries 1 to 3 are not reached in this loop.
                For i = 4 To 5
                    'Can't create Pivot Tables programmaticaly, so erase all data and add data to tables.
                    'Queries don't work to automate histogram creation
                    'pulling data from the RSA_Probabilities for each NOD
                    If Type = "Normal" Then
                        ' Grouping by Total_Prob and counting the non-null P_ column gives one row
                        ' per distinct probability value. HAVING drops values for which that
                        ' column is always null, so every count written is positive.
                        strA = "SELECT Total_Prob, Count(P_" & strP(i) & ") AS CountOfNOD FROM [RSA_Probabilities] " & _
                            "WHERE [RSA] = " & Chr(34) & rsPC.Fields("RWY_ID").Value & Chr(34) & " GROUP BY Total_Prob " & _
                            "HAVING (((Count(P_" & strP(i) & ")) > 0)) ORDER BY Total_Prob"
                    Else
                        strA = "SELECT Total_Prob, Count(P_" & strP(i) & ") AS CountOfNOD FROM [RSA_Probabilities_Risk] " & _
                            "WHERE [RSA] = " & Chr(34) & rsPC.Fields("RWY_ID").Value & Chr(34) & " GROUP BY Total_Prob " & _
                            "HAVING (((Count(P_" & strP(i) & ")) > 0)) ORDER BY Total_Prob"
                    End If

                    rs.Open(strA, cnn1)

                    ' An empty result leaves that worksheet's template content as it is.
                    If rs.EOF Then
                    Else
                        rs.MoveFirst()

                        ' The first pass over rs sums the counts into intTotal, so that the second
                        ' pass can turn the running subtotal into a cumulative percentage.
                        intTotal = 0
                        intSubTotal = 0
                        While rs.EOF = False
                            intTotal = intTotal + rs.Fields("CountOfNOD").Value
                            rs.MoveNext()
                        End While
                        rs.MoveFirst()

                        ExcelSheet = ExcelBook.Worksheets(i)
                        ExcelSheet.Range("B1").Value = "RSA " & rsPC.Fields("RWY_ID").Value & " - " & strP(i)
                        ExcelSheet.Range("G1").Value = intTotal

                        ' Offsets from A1 that start at 1 put data from row 2 down in columns A to
                        ' C, below the header row that holds the title in B1 and the total in G1.
                        intHRow = 1
                        With ExcelSheet.Range("A1")
                            While rs.EOF = False
                                .Offset(intHRow, 0).Value = rs.Fields("Total_Prob").Value
                                .Offset(intHRow, 1).Value = rs.Fields("CountOfNOD").Value
                                intSubTotal = intSubTotal + rs.Fields("CountOfNOD").Value
                                ' For counts 2, 3 and 5 the total is 10, and column C gets 20, 50
                                ' and 100. The last row always reaches 100. Integer operands with
                                ' / give a Double.
                                .Offset(intHRow, 2).Value = intSubTotal / intTotal * 100
                                intHRow = intHRow + 1
                                rs.MoveNext()
                            End While
                        End With
                    End If
                    ' rs is shared by every histogram query, so it is closed before the next Open.
                    rs.Close()
                    cnt = cnt + 1
                    frmProgress.ProgressBar1.Value = cnt
                Next i

                If Type = "Normal" Then
                    ' AND binds tighter than OR, so the RSA condition is repeated in each OR
                    ' branch. A row is counted once if any of P_LDOR, P_LDUS or P_TOOR is
                    ' positive, and Count(Total_Prob) counts such rows per probability value.
                    strA = "SELECT Total_Prob, Count(Total_Prob) AS CountOfNOD FROM [RSA_Probabilities] WHERE [RSA] = " & Chr(34) & rsPC.Fields("RWY_ID").Value & Chr(34) & " AND [P_LDOR] > 0 OR [RSA] = " & Chr(34) & rsPC.Fields("RWY_ID").Value & Chr(34) & " AND [P_LDUS] > 0 OR [RSA] = " & Chr(34) & rsPC.Fields("RWY_ID").Value & Chr(34) & " AND [P_TOOR] > 0  GROUP BY Total_Prob ORDER BY Total_Prob"
                Else
                    strA = "SELECT Total_Prob, Count(Total_Prob) AS CountOfNOD FROM [RSA_Probabilities_Risk] WHERE [RSA] = " & Chr(34) & rsPC.Fields("RWY_ID").Value & Chr(34) & " AND [P_LDOR] > 0 OR [RSA] = " & Chr(34) & rsPC.Fields("RWY_ID").Value & Chr(34) & " AND [P_LDUS] > 0 OR [RSA] = " & Chr(34) & rsPC.Fields("RWY_ID").Value & Chr(34) & " AND [P_TOOR] > 0  GROUP BY Total_Prob ORDER BY Total_Prob"
                End If
                On Error GoTo 0
                rs.Open(strA, cnn1)

                If rs.EOF Then
                Else
                    rs.MoveFirst()

                    intTotal = 0
                    intSubTotal = 0
                    While rs.EOF = False
                        intTotal = intTotal + rs.Fields("CountOfNOD").Value
                        rs.MoveNext()
                    End While
                    rs.MoveFirst()

                    ' Worksheet 6 gets the combined histogram in the same layout as worksheets 4
                    ' and 5.
                    ExcelSheet = ExcelBook.Worksheets(6)
                    ExcelSheet.Range("B1").Value = "RSA " & rsPC.Fields("RWY_ID").Value & " - " & "Total OR and US"
                    ExcelSheet.Range("G1").Value = intTotal

                    intHRow = 1
                    With ExcelSheet.Range("A1")
                        While rs.EOF = False
                            .Offset(intHRow, 0).Value = rs.Fields("Total_Prob").Value
                            .Offset(intHRow, 1).Value = rs.Fields("CountOfNOD").Value
                            intSubTotal = intSubTotal + rs.Fields("CountOfNOD").Value
                            .Offset(intHRow, 2).Value = intSubTotal / intTotal * 100
                            intHRow = intHRow + 1
                            rs.MoveNext()
                        End While
                    End With
                End If
                rs.Close()

                'open overall VO
                If Type = "Normal" Then
                    ' Same pattern for rows with a positive P_LDVO or P_TOVO, written to worksheet
                    ' 7 with its own title.
                    strA = "SELECT Total_Prob, Count(Total_Prob) AS CountOfNOD FROM [RSA_Probabilities] WHERE [RSA] = " & Chr(34) & rsPC.Fields("RWY_ID").Value & Chr(34) & " AND [P_LDVO] > 0 OR [RSA] = " & Chr(34) & rsPC.Fields("RWY_ID").Value & Chr(34) & " AND [P_TOVO] > 0  GROUP BY Total_Prob ORDER BY Total_Prob"
                Else
                    strA = "SELECT Total_Prob, Count(Total_Prob) AS CountOfNOD FROM [RSA_Probabilities_Risk] WHERE [RSA] = " & Chr(34) & rsPC.Fields("RWY_ID").Value & Chr(34) & " AND [P_LDVO] > 0 OR [RSA] = " & Chr(34) & rsPC.Fields("RWY_ID").Value & Chr(34) & " AND [P_TOVO] > 0  GROUP BY Total_Prob ORDER BY Total_Prob"
                End If
                On Error GoTo 0
                rs.Open(strA, cnn1)

                If rs.EOF Then
                Else
                    rs.MoveFirst()

                    intTotal = 0
                    intSubTotal = 0
                    While rs.EOF = False
                        intTotal = intTotal + rs.Fields("CountOfNOD").Value
                        rs.MoveNext()
                    End While
                    rs.MoveFirst()

                    ExcelSheet = ExcelBook.Worksheets(7)
                    ExcelSheet.Range("B1").Value = "Side RSA on RWY " & rsPC.Fields("RWY_ID").Value & " - " & "Total VO"
                    ExcelSheet.Range("G1").Value = intTotal

                    intHRow = 1
                    With ExcelSheet.Range("A1")
                        While rs.EOF = False
                            .Offset(intHRow, 0).Value = rs.Fields("Total_Prob").Value
                            .Offset(intHRow, 1).Value = rs.Fields("CountOfNOD").Value
                            intSubTotal = intSubTotal + rs.Fields("CountOfNOD").Value
                            .Offset(intHRow, 2).Value = intSubTotal / intTotal * 100
                            intHRow = intHRow + 1
                            rs.MoveNext()
                        End While
                    End With
                End If
                rs.Close()

                'pulling data from the Project Characteristics table
                strA = "SELECT * FROM [Project_Characteristics] WHERE [Project ID] = " & gnumprojectID
                On Error GoTo 0
                ' Only the first matching project row is read.
                rs1.Open(strA, cnn)

                'these cells should be completed automatically
                ExcelSheet = ExcelBook.Worksheets(8)

                ' A null Growth gives an empty string through ToString and is stored as 0. Any
                ' other value is a percentage stored as a fraction, so 3 becomes 0.03.
                If rs1.Fields("Growth").Value.ToString = "" Then
                    ExcelSheet.Range("E5").Value = 0
                Else
                    ExcelSheet.Range("E5").Value = rs1.Fields("Growth").Value / 100
                End If
                ExcelSheet.Range("E4").Value = rs1.Fields("Apt_Annual_Volume").Value
                ExcelSheet.Range("E6").Value = rs1.Fields("TLS").Value
                ExcelSheet.Range("K5").Value = NODCount

                rs1.Close()

                ' Worksheet 8 is the summary sheet. Its formulas take these inputs together with
                ' the histogram sheets.
                ExcelSheet.Range("E8").Value = rsPC.Fields("RWY_ID").Value
                If Type = "Normal" Then
                    ExcelSheet.Range("F3").Value = "Normal Analysis"
                Else
                    ExcelSheet.Range("F3").Value = "Risk Analysis"
                    ' Risk mode also changes the heading in B2.
                    ExcelSheet.Range("B2").Value = "Lateral RSA Risk of Accident"
                End If

                'populating plane probabilities and output from the RWY_ProbResults
                ExcelApp.Calculation = Microsoft.Office.Interop.Excel.XlCalculation.xlCalculationAutomatic
                ' Calculation was switched back to automatic just above, so the summary formulas
                ' already reflect the data written above when their cells are read below.
                strA = "SELECT * FROM [RWY_ProbResults] WHERE [Project ID] = " & gnumprojectID & " AND [RWY_ID] = " & Chr(34) & rsPC.Fields("RWY_ID").Value & Chr(34)
                rs2.Open(strA, cnn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                ' A row is added only when none exists for this project and runway. Otherwise the
                ' first existing row is edited, so Normal and Risk runs fill different columns of
                ' the same row while sharing the NOD columns.
                If rs2.EOF = True Then
                    rs2.AddNew()
                End If
                If Type = "Normal" Then
                    rs2.Fields("Project ID").Value = gnumprojectID
                    rs2.Fields("RWY_ID").Value = rsPC.Fields("RWY_ID").Value
                    ' Probability and OATLS fields are written only when their cell is not empty,
                    ' and an empty cell leaves the stored value in place. CIAP, CITLS and NOD
                    ' cells are always copied.
                    If Convert.ToString(ExcelSheet.Range("C10").Value) <> "" Then
                        rs2.Fields("LDVO_prob").Value = ExcelSheet.Range("C10").Value
                    End If
                    If Convert.ToString(ExcelSheet.Range("C11").Value) <> "" Then
                        rs2.Fields("TOVO_prob").Value = ExcelSheet.Range("C11").Value
                    End If
                    If Convert.ToString(ExcelSheet.Range("C12").Value) <> "" Then
                        rs2.Fields("Total_prob_side").Value = ExcelSheet.Range("C12").Value
                    End If
                    rs2.Fields("LDVO_CIAP").Value = ExcelSheet.Range("D10").Value
                    rs2.Fields("TOVO_CIAP").Value = ExcelSheet.Range("D11").Value
                    rs2.Fields("Total_CIAP_side").Value = ExcelSheet.Range("D12").Value
                    If Convert.ToString(ExcelSheet.Range("E10").Value) <> "" Then
                        rs2.Fields("LDVO_OATLS").Value = ExcelSheet.Range("E10").Value
                    End If
                    If Convert.ToString(ExcelSheet.Range("E11").Value) <> "" Then
                        rs2.Fields("TOVO_OATLS").Value = ExcelSheet.Range("E11").Value
                    End If
                    If Convert.ToString(ExcelSheet.Range("E12").Value) <> "" Then
                        rs2.Fields("Total_OATLS_side").Value = ExcelSheet.Range("E12").Value
                    End If
                    rs2.Fields("LDVO_CITLS").Value = ExcelSheet.Range("F10").Value
                    rs2.Fields("TOVO_CITLS").Value = ExcelSheet.Range("F11").Value
                    rs2.Fields("Total_CITLS_side").Value = ExcelSheet.Range("F12").Value
                    rs2.Fields("LDVO_NOD").Value = ExcelSheet.Range("J16").Value
                    rs2.Fields("TOVO_NOD").Value = ExcelSheet.Range("J17").Value
                    rs2.Fields("Total_NOD_side").Value = ExcelSheet.Range("J18").Value
                Else
                    rs2.Fields("Project ID").Value = gnumprojectID
                    rs2.Fields("RWY_ID").Value = rsPC.Fields("RWY_ID").Value
                    If Convert.ToString(ExcelSheet.Range("C10").Value) <> "" Then
                        rs2.Fields("LDVO_prob_risk").Value = ExcelSheet.Range("C10").Value
                    End If
                    If Convert.ToString(ExcelSheet.Range("C11").Value) <> "" Then
                        rs2.Fields("TOVO_prob_risk").Value = ExcelSheet.Range("C11").Value
                    End If
                    If Convert.ToString(ExcelSheet.Range("C12").Value) <> "" Then
                        rs2.Fields("Total_prob_side_risk").Value = ExcelSheet.Range("C12").Value
                    End If
                    rs2.Fields("LDVO_CIAP_risk").Value = ExcelSheet.Range("D10").Value
                    rs2.Fields("TOVO_CIAP_risk").Value = ExcelSheet.Range("D11").Value
                    rs2.Fields("Total_CIAP_side_risk").Value = ExcelSheet.Range("D12").Value
                    If Convert.ToString(ExcelSheet.Range("E10").Value) <> "" Then
                        rs2.Fields("LDVO_OATLS_risk").Value = ExcelSheet.Range("E10").Value
                    End If
                    If Convert.ToString(ExcelSheet.Range("E11").Value) <> "" Then
                        rs2.Fields("TOVO_OATLS_risk").Value = ExcelSheet.Range("E11").Value
                    End If
                    If Convert.ToString(ExcelSheet.Range("E12").Value) <> "" Then
                        rs2.Fields("Total_OATLS_side_risk").Value = ExcelSheet.Range("E12").Value
                    End If
                    rs2.Fields("LDVO_CITLS_risk").Value = ExcelSheet.Range("F10").Value
                    rs2.Fields("TOVO_CITLS_risk").Value = ExcelSheet.Range("F11").Value
                    rs2.Fields("Total_CITLS_side_risk").Value = ExcelSheet.Range("F12").Value
                    rs2.Fields("LDVO_NOD").Value = ExcelSheet.Range("J16").Value
                    rs2.Fields("TOVO_NOD").Value = ExcelSheet.Range("J17").Value
                    rs2.Fields("Total_NOD_side").Value = ExcelSheet.Range("J18").Value
                End If
                ' Update commits the new or edited row. rs2 is reused for the next runway, so it
                ' is closed here.
                rs2.Update()
                rs2.Close()
                'ends populating plane probabilities and output from RWY_ProbResults
                'completes histogram sheet

                cnt = cnt + 1
                frmProgress.ProgressBar1.Value = cnt
                ' The summary sheet is activated before saving.
                ExcelSheet.Activate()

                'get the path for saving the outputs
                If Type = "Normal" Then
                    ' The prefix keeps Normal and Risk output apart. The same name is rebuilt in
                    ' the final pass to reopen the file.
                    strHist = "Hist RSA " & rsPC.Fields("RWY_ID").Value & ".xlsx"
                Else
                    strHist = "Hist-Risk RSA " & rsPC.Fields("RWY_ID").Value & ".xlsx"
                End If


                ' When the default file already exists, the user picks the target. Otherwise the
                ' workbook is saved straight to the default name.
                If File.Exists(Application.StartupPath & "\My RSA Projects\" & gstrprojectfolder & "\" & strHist) Then
                    frmMain.SaveFileDialog1.InitialDirectory = Application.StartupPath & "\My RSA Projects\" & gstrprojectfolder

                    ' Set dialog box title.
                    frmMain.SaveFileDialog1.Filter = "xlsx files (*.xlsx)|*.xlsx|All files (*.*)|*.*"
                    frmMain.SaveFileDialog1.Title = "Save Histogram Output for RWY " & rsPC.Fields("RWY_ID").Value & " As"

                    ' Clearing FileName first means a cancelled dialog leaves it empty, and an
                    ' empty name is read as "do not save".
                    frmMain.SaveFileDialog1.FileName = ""
                    ' Display dialog box.
                    frmMain.SaveFileDialog1.ShowDialog()

                    ' Determine whether file should be saved.
                    If frmMain.SaveFileDialog1.FileName <> "" Then
                        'you can save it as an xls or an xlsx
                        'if you're going to save as *.xls, add this line (handles.SaveFileDialog1.Filename)
                        'if you are going to save as xlsm then add (handles.SaveFileDialog1.FileName, 52)
                        On Error Resume Next
                        ' bolSaved is set before SaveAs. Under On Error Resume Next a failed save
                        ' still counts as saved.
                        bolSaved = True
                        ' 56 is the Excel xlExcel8 (.xls) format and 51 is xlOpenXMLWorkbook
                        ' (.xlsx). A name that does not end in "xls", such as one ending in
                        ' "xlsx", gets 51.
                        If frmMain.SaveFileDialog1.FileName.EndsWith("xls") Then
                            ExcelApp.ActiveWorkbook.SaveAs(frmMain.SaveFileDialog1.FileName, 56, ReadOnlyRecommended:=False)
                        Else
                            ExcelApp.ActiveWorkbook.SaveAs(frmMain.SaveFileDialog1.FileName, 51, ReadOnlyRecommended:=False)
                        End If
                        ExcelApp.Visible = False
                        On Error GoTo 0
                    Else
                        ' Cancelling closes this template without saving. The values already
                        ' written to RWY_ProbResults remain.
                        ExcelApp.ActiveWorkbook.Close(False)
                        GoTo NextRSA
                    End If
                Else
                    On Error Resume Next
                    bolSaved = True
                    ' ActiveWorkbook is the template opened in this pass, because Workbooks.Open
                    ' makes it active.
                    ExcelApp.ActiveWorkbook.SaveAs(Application.StartupPath & "\My RSA Projects\" & gstrprojectfolder & "\" & strHist, 51, ReadOnlyRecommended:=False)
                    ExcelApp.Visible = False
                    On Error GoTo 0
                    GoTo NextRSA
                End If

NextRSA:

                ' All three save branches arrive here to move on to the next runway.
                rsPC.MoveNext()
                frmProgress.ProgressBar1.Value = 0
                frmProgress.Visible = False

            End While

            'open all the excel files and make them visible
            rsPC.MoveFirst()
            ' The third pass opens each runway's default-named file from the project folder. A
            ' workbook saved under another name through the dialog is not the one opened here.
            While rsPC.EOF = False

                If Type = "Normal" Then
                    strHist = "Hist RSA " & rsPC.Fields("RWY_ID").Value & ".xlsx"
                Else
                    strHist = "Hist-Risk RSA " & rsPC.Fields("RWY_ID").Value & ".xlsx"
                End If

                ExcelBook = ExcelApp.Workbooks.Open(Application.StartupPath & "\My RSA Projects\" & gstrprojectfolder & "\" & strHist, Local:=True)

                rsPC.MoveNext()

            End While

            ' Excel is shown only if at least one save was attempted. Otherwise the instance
            ' quits.
            If bolSaved = True Then
                ' Excel is shown with every workbook it still has open.
                ExcelApp.Visible = True
            Else
                ExcelApp.Quit()
            End If
        End If
        ' 1 is adStateOpen. This point is reached after the runway passes and also when no runway
        ' matched, but not after a failed data check, which has already closed the connections.
        If cnn.State = 1 Then cnn.Close()
        If cnn1.State = 1 Then cnn1.Close()
    End Sub
End Module
