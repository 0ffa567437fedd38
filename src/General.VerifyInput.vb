' Checks a project's operation records (NOD_Final) and climate records for badly formed values,
' reports the faults, and stores whether the input passed. Control runs through three passes in a
' fixed order: NOD records for each runway of the project, then every NOD record for runway id
' length, then every Climate record. Faults collect in two string tables, one for NOD and one for
' climate, each with a running count and a flag. At the end, the result goes to the global
' gbolVerifyInput and to the CTRL_Verify_Inputs column of RWY_Characteristics. Each path that
' returns normally ends at CloseConnections, which closes both Jet connections.
Imports ADODB

Partial Module General

    ''' <summary>
    ''' Needs the globals gdbmainname and gdbproject to open as Jet databases, and gnumprojectID to
    ''' be numeric, because it is joined into SQL without quotes. gbolAllRWYIncProb and
    ''' gstrRWYCalcIncProb choose which runway rows get the stored result.
    ''' </summary>
    Public Sub Verify_Input()

        ' Fault tables: in the first index, 1 holds the record key and 2 holds the faulty field's
        ' name. The second index is the fault number, from 1 up. Index 0 is unused in both. The
        ' fault number sits in the last dimension because ReDim Preserve can only resize that one.
        Dim pstrDataInputError(,) As String
        Dim pstrClimateInputError(,) As String
        Dim pblnDataInputError As Boolean
        Dim pblnClimateInputError As Boolean
        Dim dbmain As Connection
        Dim dbproject As Connection
        ' Each count is also the highest fault slot in use, so the Excel loops run from 1 to the
        ' count.
        Dim pintDataInputErrorCount As Integer
        Dim pintClimateInputErrorCount As Integer
        Dim i As Integer
        ' One progress form serves every pass; its title, maximum and value are reset before each
        ' loop.
        Dim pfrmProgressBar As New ProgressBar
        Dim intanswer As DialogResult
        ' Size (2, 1) gives a first slot before any fault exists. Each fault then regrows the
        ' table to exactly the new count.
        ReDim pstrDataInputError(2, 1)
        ReDim pstrClimateInputError(2, 1)
        dbmain = New ADODB.Connection
        dbmain.Provider = "Microsoft.Jet.OLEDB.4.0"
        ' The main database supplies RWY_Characteristics, while the project database opened next
        ' supplies NOD_Final and Climate.
        dbmain.Open(gdbmainname)
        dbproject = New ADODB.Connection
        dbproject.Provider = "Microsoft.Jet.OLEDB.4.0"
        dbproject.Open(gdbproject)
        pintDataInputErrorCount = 0
        pintClimateInputErrorCount = 0
        pblnDataInputError = False
        pblnClimateInputError = False

        Dim rsClimate As Recordset
        ' rsNOD is opened once per runway and later reopened on the whole table, so it has to be
        ' closed between uses.
        Dim rsNOD As Recordset = CreateObject("ADODB.Recordset")
        rsClimate = CreateObject("ADODB.Recordset")
        Dim rsRWY As Recordset = CreateObject("ADODB.REcordset")
        Dim rsRWYUpdate As Recordset = CreateObject("ADODB.REcordset")
        ' Only the RWY_ID column is needed here; it drives the per-runway NOD loop.
        Dim strSQL As String = "SELECT RWY_ID FROM [RWY_Characteristics] WHERE [Project ID] = " & gnumprojectID
        rsRWY.Open(strSQL, dbmain, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        Dim xlApp As Microsoft.Office.Interop.Excel.Application
        Dim xlBook As Microsoft.Office.Interop.Excel.Workbook
        Dim xlSheet As Microsoft.Office.Interop.Excel.Worksheet
        Dim intNODRow As Integer
        Dim intClimateRow As Integer

        ' With no runways only this message is shown: gbolVerifyInput is left as it was and no
        ' CTRL_Verify_Inputs row is written.
        If rsRWY.EOF Then
            MessageBox.Show("Project has no RWY defined.", "Data required", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            rsRWY.MoveFirst()
            Do While Not rsRWY.EOF
                ' The runway id goes inside double quotes, with any inner double quote doubled, so
                ' 09"L becomes "09""L". Appending "" turns a Null id into an empty string.
                strSQL = "SELECT * FROM [NOD_Final] WHERE [RUNWAY_ID] = """ & Replace(rsRWY.Fields("RWY_ID").Value & "", """", """""") & """"
                rsNOD.Open(strSQL, dbproject, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockOptimistic)
                ' EOF right after opening means this runway has no NOD rows at all.
                If rsNOD.EOF Then
                    MessageBox.Show("NOD table has no tower records for RWY " & rsRWY.Fields("RWY_ID").Value & ".", "Data required", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ' A runway with no NOD records fails and ends the whole run. The later
                    ' runways, the climate checks and the stored CTRL_Verify_Inputs are skipped.
                    gbolVerifyInput = False
                    pfrmProgressBar.Visible = False
                    GoTo CloseConnections
                End If

                ' The first pass only counts rows for the progress maximum; the checks run in the
                ' second pass after MoveFirst.
                rsNOD.MoveFirst()
                i = 0
                Do While Not rsNOD.EOF
                    i = i + 1
                    rsNOD.MoveNext()
                Loop

                ' i is at least 1 here, because a runway with no rows left earlier, so setting
                ' Value to 1 below stays within Maximum.
                pfrmProgressBar.Width = 500
                pfrmProgressBar.ProgressBar1.Left = 115
                pfrmProgressBar.Text = "Verifying Data Input for RWY " & rsRWY.Fields("RWY_ID").Value & "..."
                pfrmProgressBar.ProgressBar1.Maximum = i
                pfrmProgressBar.ProgressBar1.Step = 10
                i = 0
                pfrmProgressBar.Visible = True
                pfrmProgressBar.ProgressBar1.Value = 1
                pfrmProgressBar.ProgressBar1.Value = 0

                rsNOD.MoveFirst()
                Do While Not rsNOD.EOF
                    ' A record fails when IsDate does not accept its ACTUAL_DATE as a date.
                    If Not IsDate(rsNOD.Fields("ACTUAL_DATE").Value) Then
                        pintDataInputErrorCount = pintDataInputErrorCount + 1
                        ReDim Preserve pstrDataInputError(2, pintDataInputErrorCount)
                        ' NOD faults are keyed by USER_ID, one entry per faulty field. A record
                        ' with a bad date and a Bound of "X" adds two entries and raises the count
                        ' by 2.
                        pstrDataInputError(1, pintDataInputErrorCount) = rsNOD.Fields("USER_ID").Value
                        pstrDataInputError(2, pintDataInputErrorCount) = "Date"
                        pblnDataInputError = True
                    End If

                    ' Only the exact codes "A" and "D" pass; any other value, or none, is recorded
                    ' as a Bound fault.
                    If rsNOD.Fields("BOUND").Value & "" = "A" Or rsNOD.Fields("BOUND").Value & "" = "D" Then
                    Else
                        pintDataInputErrorCount = pintDataInputErrorCount + 1
                        ReDim Preserve pstrDataInputError(2, pintDataInputErrorCount)
                        pstrDataInputError(1, pintDataInputErrorCount) = rsNOD.Fields("USER_ID").Value
                        pstrDataInputError(2, pintDataInputErrorCount) = "Bound"
                        pblnDataInputError = True
                    End If

                    ' FLIGHT_Category passes only as AIR, COM, CAR or GA; appending "" lets a Null
                    ' value reach the Else branch as an empty string.
                    If rsNOD.Fields("FLIGHT_Category").Value & "" = "AIR" Or rsNOD.Fields("FLIGHT_Category").Value & "" = "COM" Or rsNOD.Fields("FLIGHT_Category").Value & "" = "CAR" Or rsNOD.Fields("FLIGHT_Category").Value & "" = "GA" Then
                    Else
                        pintDataInputErrorCount = pintDataInputErrorCount + 1
                        ReDim Preserve pstrDataInputError(2, pintDataInputErrorCount)
                        pstrDataInputError(1, pintDataInputErrorCount) = rsNOD.Fields("USER_ID").Value
                        pstrDataInputError(2, pintDataInputErrorCount) = "FLIGHT_Category"
                        pblnDataInputError = True
                    End If

                    ' FLIGHT_Type passes only as D or I; anything else, empty included, is a
                    ' fault.
                    If rsNOD.Fields("FLIGHT_Type").Value & "" = "D" Or rsNOD.Fields("FLIGHT_Type").Value & "" = "I" Then
                    Else
                        pintDataInputErrorCount = pintDataInputErrorCount + 1
                        ReDim Preserve pstrDataInputError(2, pintDataInputErrorCount)
                        pstrDataInputError(1, pintDataInputErrorCount) = rsNOD.Fields("USER_ID").Value
                        pstrDataInputError(2, pintDataInputErrorCount) = "FLIGHT_Type"
                        pblnDataInputError = True
                    End If

                    ' i counts rows checked, so the bar reaches Maximum on the last record of this
                    ' runway.
                    i = i + 1
                    pfrmProgressBar.ProgressBar1.Value = i
                    rsNOD.MoveNext()
                Loop
                ' Closing here lets the same recordset object be reopened for the next runway's
                ' query.
                rsNOD.Close()
                rsRWY.MoveNext()
            Loop
            rsRWY.Close()

            ' The second pass covers the whole NOD_Final table, including rows whose RUNWAY_ID
            ' matched no project runway and so skipped the checks above.
            strSQL = "SELECT * FROM [NOD_Final]"
            rsNOD.Open(strSQL, dbproject, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockOptimistic)
            rsNOD.MoveFirst()
            i = 0
            Do While Not rsNOD.EOF
                i = i + 1
                rsNOD.MoveNext()
            Loop

            ' This table is not empty, because each project runway was shown above to have at
            ' least one row, so i is at least 1 again.
            pfrmProgressBar.Width = 500
            pfrmProgressBar.ProgressBar1.Left = 115
            pfrmProgressBar.Text = "Verifying RWY Identification... "
            pfrmProgressBar.ProgressBar1.Maximum = i
            pfrmProgressBar.ProgressBar1.Step = 10
            i = 0
            pfrmProgressBar.Visible = True
            pfrmProgressBar.ProgressBar1.Value = 1
            pfrmProgressBar.ProgressBar1.Value = 0

            rsNOD.MoveFirst()
            Do While Not rsNOD.EOF
                ' Ids of 2 or 3 characters pass: 09 and 27L pass, while 9 and 09LX fail. A Null id
                ' becomes an empty string of length 0 and fails. A row already recorded above can
                ' gain another entry here.
                If Len(rsNOD.Fields("RUNWAY_ID").Value & "") > 3 Or Len(rsNOD.Fields("RUNWAY_ID").Value & "") < 2 Then
                    pintDataInputErrorCount = pintDataInputErrorCount + 1
                    ReDim Preserve pstrDataInputError(2, pintDataInputErrorCount)
                    pstrDataInputError(1, pintDataInputErrorCount) = rsNOD.Fields("USER_ID").Value
                    pstrDataInputError(2, pintDataInputErrorCount) = "RUNWAY_ID"
                    pblnDataInputError = True
                End If
                i = i + 1
                pfrmProgressBar.ProgressBar1.Value = i
                rsNOD.MoveNext()
            Loop

            ' Climate rows are not filtered by runway or project; every row in the table is
            ' checked.
            strSQL = "SELECT * from [Climate]"
            rsClimate.Open(strSQL, dbproject, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockOptimistic)
            ' With no climate data, only this message is shown and the verification fails. NOD
            ' faults found above are neither reported nor stored.
            If rsClimate.EOF Then
                MessageBox.Show("Project has no climate data.", "Data required", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' On this path CTRL_Verify_Inputs is not written, so each runway row keeps the
                ' value it had.
                gbolVerifyInput = False
                pfrmProgressBar.Visible = False
            Else
                ' The EOF test above means at least one row exists, so the count and the Value of
                ' 1 below stay valid.
                rsClimate.MoveFirst()
                i = 0
                Do While Not rsClimate.EOF
                    i = i + 1
                    rsClimate.MoveNext()
                Loop

                pfrmProgressBar.Width = 500
                pfrmProgressBar.ProgressBar1.Left = 115
                pfrmProgressBar.Text = "Verifying Climate Data Input..."
                pfrmProgressBar.ProgressBar1.Maximum = i
                pfrmProgressBar.ProgressBar1.Step = 10
                i = 0
                pfrmProgressBar.Visible = True
                pfrmProgressBar.ProgressBar1.Value = 1
                pfrmProgressBar.ProgressBar1.Value = 0

                rsClimate.MoveFirst()
                Do While Not rsClimate.EOF
                    ' Climate faults are keyed by the DateTime value, so when the date itself is
                    ' bad, the bad value is what the report shows, and a missing one shows blank.
                    If Not IsDate(rsClimate.Fields("DateTime").Value) Then
                        pintClimateInputErrorCount = pintClimateInputErrorCount + 1
                        ReDim Preserve pstrClimateInputError(2, pintClimateInputErrorCount)
                        pstrClimateInputError(1, pintClimateInputErrorCount) = rsClimate.Fields("DateTime").Value & ""
                        pstrClimateInputError(2, pintClimateInputErrorCount) = "Date"
                        pblnClimateInputError = True
                    End If

                    ' Each of the five measurement fields must pass IsNumeric. A row failing
                    ' several of them adds one entry per field, all under the same DateTime key.
                    If Not IsNumeric(rsClimate.Fields("Visibility_km").Value) Then
                        pintClimateInputErrorCount = pintClimateInputErrorCount + 1
                        ReDim Preserve pstrClimateInputError(2, pintClimateInputErrorCount)
                        pstrClimateInputError(1, pintClimateInputErrorCount) = rsClimate.Fields("DateTime").Value & ""
                        pstrClimateInputError(2, pintClimateInputErrorCount) = "Visibility_km"
                        pblnClimateInputError = True
                    End If

                    If Not IsNumeric(rsClimate.Fields("Wind Direction_deg").Value) Then
                        pintClimateInputErrorCount = pintClimateInputErrorCount + 1
                        ReDim Preserve pstrClimateInputError(2, pintClimateInputErrorCount)
                        pstrClimateInputError(1, pintClimateInputErrorCount) = rsClimate.Fields("DateTime").Value & ""
                        pstrClimateInputError(2, pintClimateInputErrorCount) = "Wind Direction_deg"
                        pblnClimateInputError = True
                    End If

                    If Not IsNumeric(rsClimate.Fields("Wind Speed_kph").Value) Then
                        pintClimateInputErrorCount = pintClimateInputErrorCount + 1
                        ReDim Preserve pstrClimateInputError(2, pintClimateInputErrorCount)
                        pstrClimateInputError(1, pintClimateInputErrorCount) = rsClimate.Fields("DateTime").Value & ""
                        pstrClimateInputError(2, pintClimateInputErrorCount) = "Wind Speed_kph"
                        pblnClimateInputError = True
                    End If

                    If Not IsNumeric(rsClimate.Fields("Dry Temp_C").Value) Then
                        pintClimateInputErrorCount = pintClimateInputErrorCount + 1
                        ReDim Preserve pstrClimateInputError(2, pintClimateInputErrorCount)
                        pstrClimateInputError(1, pintClimateInputErrorCount) = rsClimate.Fields("DateTime").Value & ""
                        pstrClimateInputError(2, pintClimateInputErrorCount) = "Dry Temp_C"
                        pblnClimateInputError = True
                    End If

                    If Not IsNumeric(rsClimate.Fields("Ceiling_m").Value) Then
                        pintClimateInputErrorCount = pintClimateInputErrorCount + 1
                        ReDim Preserve pstrClimateInputError(2, pintClimateInputErrorCount)
                        pstrClimateInputError(1, pintClimateInputErrorCount) = rsClimate.Fields("DateTime").Value & ""
                        pstrClimateInputError(2, pintClimateInputErrorCount) = "Ceiling_m"
                        pblnClimateInputError = True
                    End If

                    ' Each weather flag passes only when it compares equal to True or to False;
                    ' any other stored value goes to the Else branch and is recorded under the
                    ' column's name.
                    If rsClimate.Fields("Thunderstorms").Value = True Or rsClimate.Fields("Thunderstorms").Value = False Then
                    Else
                        pintClimateInputErrorCount = pintClimateInputErrorCount + 1
                        ReDim Preserve pstrClimateInputError(2, pintClimateInputErrorCount)
                        pstrClimateInputError(1, pintClimateInputErrorCount) = rsClimate.Fields("DateTime").Value & ""
                        pstrClimateInputError(2, pintClimateInputErrorCount) = "Thunderstorms"
                        pblnClimateInputError = True
                    End If

                    If rsClimate.Fields("Rain").Value = True Or rsClimate.Fields("Rain").Value = False Then
                    Else
                        pintClimateInputErrorCount = pintClimateInputErrorCount + 1
                        ReDim Preserve pstrClimateInputError(2, pintClimateInputErrorCount)
                        pstrClimateInputError(1, pintClimateInputErrorCount) = rsClimate.Fields("DateTime").Value & ""
                        pstrClimateInputError(2, pintClimateInputErrorCount) = "Rain"
                        pblnClimateInputError = True
                    End If

                    If rsClimate.Fields("Rain Showers").Value = True Or rsClimate.Fields("Rain Showers").Value = False Then
                    Else
                        pintClimateInputErrorCount = pintClimateInputErrorCount + 1
                        ReDim Preserve pstrClimateInputError(2, pintClimateInputErrorCount)
                        pstrClimateInputError(1, pintClimateInputErrorCount) = rsClimate.Fields("DateTime").Value & ""
                        pstrClimateInputError(2, pintClimateInputErrorCount) = "Rain Showers"
                        pblnClimateInputError = True
                    End If

                    If rsClimate.Fields("Freezing Rain").Value = True Or rsClimate.Fields("Freezing Rain").Value = False Then
                    Else
                        pintClimateInputErrorCount = pintClimateInputErrorCount + 1
                        ReDim Preserve pstrClimateInputError(2, pintClimateInputErrorCount)
                        pstrClimateInputError(1, pintClimateInputErrorCount) = rsClimate.Fields("DateTime").Value & ""
                        pstrClimateInputError(2, pintClimateInputErrorCount) = "Freezing Rain"
                        pblnClimateInputError = True
                    End If

                    If rsClimate.Fields("Freezing Drizzle").Value = True Or rsClimate.Fields("Freezing Drizzle").Value = False Then
                    Else
                        pintClimateInputErrorCount = pintClimateInputErrorCount + 1
                        ReDim Preserve pstrClimateInputError(2, pintClimateInputErrorCount)
                        pstrClimateInputError(1, pintClimateInputErrorCount) = rsClimate.Fields("DateTime").Value & ""
                        pstrClimateInputError(2, pintClimateInputErrorCount) = "Freezing Drizzle"
                        pblnClimateInputError = True
                    End If

                    If rsClimate.Fields("Snow").Value = True Or rsClimate.Fields("Snow").Value = False Then
                    Else
                        pintClimateInputErrorCount = pintClimateInputErrorCount + 1
                        ReDim Preserve pstrClimateInputError(2, pintClimateInputErrorCount)
                        pstrClimateInputError(1, pintClimateInputErrorCount) = rsClimate.Fields("DateTime").Value & ""
                        pstrClimateInputError(2, pintClimateInputErrorCount) = "Snow"
                        pblnClimateInputError = True
                    End If

                    If rsClimate.Fields("Snow Pellets").Value = True Or rsClimate.Fields("Snow Pellets").Value = False Then
                    Else
                        pintClimateInputErrorCount = pintClimateInputErrorCount + 1
                        ReDim Preserve pstrClimateInputError(2, pintClimateInputErrorCount)
                        pstrClimateInputError(1, pintClimateInputErrorCount) = rsClimate.Fields("DateTime").Value & ""
                        pstrClimateInputError(2, pintClimateInputErrorCount) = "Snow Pellets"
                        pblnClimateInputError = True
                    End If

                    If rsClimate.Fields("Ice Crystals").Value = True Or rsClimate.Fields("Ice Crystals").Value = False Then
                    Else
                        pintClimateInputErrorCount = pintClimateInputErrorCount + 1
                        ReDim Preserve pstrClimateInputError(2, pintClimateInputErrorCount)
                        pstrClimateInputError(1, pintClimateInputErrorCount) = rsClimate.Fields("DateTime").Value & ""
                        pstrClimateInputError(2, pintClimateInputErrorCount) = "Ice Crystals"
                        pblnClimateInputError = True
                    End If

                    If rsClimate.Fields("Snow Showers").Value = True Or rsClimate.Fields("Snow Showers").Value = False Then
                    Else
                        pintClimateInputErrorCount = pintClimateInputErrorCount + 1
                        ReDim Preserve pstrClimateInputError(2, pintClimateInputErrorCount)
                        pstrClimateInputError(1, pintClimateInputErrorCount) = rsClimate.Fields("DateTime").Value & ""
                        pstrClimateInputError(2, pintClimateInputErrorCount) = "Snow Showers"
                        pblnClimateInputError = True
                    End If

                    If rsClimate.Fields("Ice Pellets").Value = True Or rsClimate.Fields("Ice Pellets").Value = False Then
                    Else
                        pintClimateInputErrorCount = pintClimateInputErrorCount + 1
                        ReDim Preserve pstrClimateInputError(2, pintClimateInputErrorCount)
                        pstrClimateInputError(1, pintClimateInputErrorCount) = rsClimate.Fields("DateTime").Value & ""
                        pstrClimateInputError(2, pintClimateInputErrorCount) = "Ice Pellets"
                        pblnClimateInputError = True
                    End If

                    If rsClimate.Fields("Ice Pellet Showers").Value = True Or rsClimate.Fields("Ice Pellet Showers").Value = False Then
                    Else
                        pintClimateInputErrorCount = pintClimateInputErrorCount + 1
                        ReDim Preserve pstrClimateInputError(2, pintClimateInputErrorCount)
                        pstrClimateInputError(1, pintClimateInputErrorCount) = rsClimate.Fields("DateTime").Value & ""
                        pstrClimateInputError(2, pintClimateInputErrorCount) = "Ice Pellet Showers"
                        pblnClimateInputError = True
                    End If

                    If rsClimate.Fields("Fog").Value = True Or rsClimate.Fields("Fog").Value = False Then
                    Else
                        pintClimateInputErrorCount = pintClimateInputErrorCount + 1
                        ReDim Preserve pstrClimateInputError(2, pintClimateInputErrorCount)
                        pstrClimateInputError(1, pintClimateInputErrorCount) = rsClimate.Fields("DateTime").Value & ""
                        pstrClimateInputError(2, pintClimateInputErrorCount) = "Fog"
                        pblnClimateInputError = True
                    End If

                    ' Gusts is the last flag checked, so each climate row can add one entry for
                    ' DateTime, one per measurement and one per flag.
                    If rsClimate.Fields("Gusts").Value = True Or rsClimate.Fields("Gusts").Value = False Then
                    Else
                        pintClimateInputErrorCount = pintClimateInputErrorCount + 1
                        ReDim Preserve pstrClimateInputError(2, pintClimateInputErrorCount)
                        pstrClimateInputError(1, pintClimateInputErrorCount) = rsClimate.Fields("DateTime").Value & ""
                        pstrClimateInputError(2, pintClimateInputErrorCount) = "Gusts"
                        pblnClimateInputError = True
                    End If

                    ' i follows the rows checked, so the bar fills as the climate table is read.
                    i = i + 1
                    pfrmProgressBar.ProgressBar1.Value = i
                    rsClimate.MoveNext()
                Loop
                rsClimate.Close()
                ' The bar is hidden before any message or Excel window opens.
                pfrmProgressBar.Visible = False

                ' Any single fault, NOD or climate, fails the whole verification.
                If pblnDataInputError Or pblnClimateInputError Then
                    gbolVerifyInput = False
                    ' The number shown is the total of fault entries, not distinct rows. For
                    ' example, 3 NOD entries and 2 climate entries show 5, even if they come from
                    ' only two rows.
                    intanswer = MessageBox.Show("Problems with Input Data found in " & Convert.ToString(pintDataInputErrorCount + pintClimateInputErrorCount) & " records. Visualize data?", "Analysis Information", MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk)
                    If intanswer = DialogResult.Yes Then
                        ' Excel is started late bound through CreateObject and made visible at
                        ' once, so the user sees the report as it fills.
                        xlApp = CreateObject("Excel.Application")
                        xlApp.Visible = True
                        xlBook = xlApp.Workbooks.Add()
                        ' NOD faults take the first sheet. Climate faults take the second sheet
                        ' when NOD faults exist, and the first sheet otherwise.
                        If pblnDataInputError Then
                            xlSheet = xlBook.Worksheets(1)
                            xlSheet.Name = "NOD Records"
                            xlSheet.Range("A1").Value = "Normal Operation Data (NOD) with unacceptable data format"
                            xlSheet.Range("A2").Value = "USER_ID"
                            xlSheet.Range("B2").Value = "Field"
                            ' Row 1 holds the title and row 2 the headers, so fault n lands on row
                            ' 2 + n: fault 1 goes to row 3.
                            For intNODRow = 1 To pintDataInputErrorCount
                                xlSheet.Cells(2 + intNODRow, 1).Value = pstrDataInputError(1, intNODRow)
                                xlSheet.Cells(2 + intNODRow, 2).Value = pstrDataInputError(2, intNODRow)
                            Next
                            ' Widening the standard column width keeps the key and field names
                            ' readable without resizing columns by hand.
                            xlSheet.StandardWidth = 28
                        End If
                        If pblnClimateInputError Then
                            If pblnDataInputError Then
                                xlSheet = xlBook.Worksheets(2)
                            Else
                                xlSheet = xlBook.Worksheets(1)
                            End If
                            xlSheet.Name = "Climate Records"
                            xlSheet.Range("A1").Value = "Climate Data with unacceptable data format"
                            xlSheet.Range("A2").Value = "Date/Time"
                            xlSheet.Range("B2").Value = "Field"
                            ' Column A shows the DateTime text kept for each fault, so a missing
                            ' date shows as an empty cell.
                            For intClimateRow = 1 To pintClimateInputErrorCount
                                xlSheet.Cells(2 + intClimateRow, 1).Value = pstrClimateInputError(1, intClimateRow)
                                xlSheet.Cells(2 + intClimateRow, 2).Value = pstrClimateInputError(2, intClimateRow)
                            Next
                            xlSheet.StandardWidth = 28
                        End If
                    End If

                    ' gbolAllRWYIncProb chooses the rows that get the result: every runway of the
                    ' project, or only the runway named in gstrRWYCalcIncProb, quoted the same way
                    ' as above.
                    If gbolAllRWYIncProb Then
                        strSQL = "SELECT * FROM [RWY_Characteristics] WHERE [Project ID] = " & gnumprojectID
                    Else
                        strSQL = "SELECT * FROM [RWY_Characteristics] WHERE [Project ID] = " & gnumprojectID & " AND [RWY_ID] = """ & Replace(gstrRWYCalcIncProb & "", """", """""") & """"
                    End If
                    ' A dynamic, optimistic-lock cursor is opened because the flag is written back
                    ' through this recordset.
                    rsRWYUpdate.Open(strSQL, dbmain, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                    rsRWYUpdate.MoveFirst()
                    Do While Not rsRWYUpdate.EOF
                        ' Each matching runway row is marked as failed and saved one row at a time
                        ' by Update.
                        rsRWYUpdate.Fields("CTRL_Verify_Inputs").Value = False
                        rsRWYUpdate.Update()
                        rsRWYUpdate.MoveNext()
                    Loop
                    rsRWYUpdate.Close()
                Else
                    ' No faults in either table: the global and the stored flag are both set to
                    ' passed.
                    gbolVerifyInput = True
                    If gbolAllRWYIncProb Then
                        strSQL = "SELECT * FROM [RWY_Characteristics] WHERE [Project ID] = " & gnumprojectID
                    Else
                        strSQL = "SELECT * FROM [RWY_Characteristics] WHERE [Project ID] = " & gnumprojectID & " AND [RWY_ID] = """ & Replace(gstrRWYCalcIncProb & "", """", """""") & """"
                    End If
                    rsRWYUpdate.Open(strSQL, dbmain, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                    rsRWYUpdate.MoveFirst()
                    Do While Not rsRWYUpdate.EOF
                        ' The same runway selection as the failure branch is used, so a later run
                        ' overwrites the flag on exactly these rows.
                        rsRWYUpdate.Fields("CTRL_Verify_Inputs").Value = True
                        rsRWYUpdate.Update()
                        rsRWYUpdate.MoveNext()
                    Loop
                    rsRWYUpdate.Close()
                End If
            End If
        End If

' Reached both when the code falls through the end and from the GoTo above. It closes the project
' connection first and then the main one.
CloseConnections:
        dbproject.Close()
        dbmain.Close()
    End Sub

End Module
