' Checks that the current project has the input data it needs, reports the first problem found in
' a message box and leaves the outcome in the shared flag gbolVerification. The checks run in a
' fixed order, and each runs only when every earlier one has passed: airport characteristics, then
' the per-runway ASDA, LDA, veer-off RSA file and right and left side RSA widths, then historical
' operations per runway, then weather data. Airport and runway rows come from the database named
' by gdbmainname, filtered by gnumprojectID. NOD_Final and climate rows come from the database
' named by gdbproject. Gaps in historical operations or in weather coverage are put to the user as
' Yes/No questions, and a No answer fails the verification.
Imports ADODB

Partial Module General

#Region "Input data verification module"

    ''' <summary>
    ''' Callers read gbolVerification rather than a return value. It is False after any hard failure
    ''' or a No answer, and a True result can also mean the user accepted warnings about historical
    ''' data.
    ''' </summary>
    Friend Sub InputDataVerification()

        ' The main database supplies Project_Characteristics and RWY_Characteristics, and the Jet
        ' OLE DB provider opens it by file name.
        Dim dbsmainproj As New ADODB.Connection
        dbsmainproj.Provider = "Microsoft.Jet.OLEDB.4.0"
        dbsmainproj.Open(gdbmainname)

        ' The project database supplies NOD_Final and climate, which are queried without a project
        ' ID filter.
        Dim dbsproj As New ADODB.Connection
        dbsproj.Provider = "Microsoft.Jet.OLEDB.4.0"
        dbsproj.Open(gdbproject)

        Dim strSQL As String
        Dim datEarliest As Date
        Dim datLatest As Date
        Dim booAllMissing As Boolean
        Dim booNoneMissing As Boolean
        Dim intSelection As DialogResult

        ' RstIAC is reused for one query after another, so it is closed before each reopen. RstFH
        ' holds the runway list while RstIAC runs the per-runway queries.
        Dim RstIAC As Recordset = CreateObject("ADODB.Recordset")
        Dim RstFH As Recordset = CreateObject("ADODB.Recordset")

        ' Starting True matters because each runway loop below detects its own failures by seeing
        ' this flag turn False. That works because a loop is reached only when every earlier check
        ' left the flag True.
        gbolVerification = True

        strSQL = "SELECT * FROM [Project_Characteristics] " & _
            "WHERE [Project ID] = " & gnumprojectID
        RstIAC.Open(strSQL, dbsmainproj)

        ' No row for the project ID means nothing was entered. Otherwise only the first row is
        ' checked.
        If (RstIAC.EOF) Then
            MessageBox.Show("Airport characteristics have not been defined for current project. Please check Airport Characteristics on Input Menu.", "Data required", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            gbolVerification = False
        Else
            ' A Null field gives DBNull, whose ToString is empty, and VB treats an empty string as
            ' equal to vbNullString, so both Null and blank text count as missing. The fields are
            ' tested in turn, and only the first missing one is reported.
            RstIAC.MoveFirst()

            'AD ELEVATION
            If RstIAC.Fields.Item("Airport_Elevation").Value.ToString = vbNullString Then
                MessageBox.Show("Elevation data missing in Airport Characteristics.", "Data required", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                gbolVerification = False
            ElseIf RstIAC.Fields.Item("Apt_Annual_Volume").Value.ToString = vbNullString Then
                MessageBox.Show("Annual Volume data missing in Airport Characteristics.", "Data required", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                gbolVerification = False
            ElseIf RstIAC.Fields.Item("Growth").Value.ToString = vbNullString Then
                MessageBox.Show("Expected Growth data missing in Airport Characteristics.", "Data required", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                gbolVerification = False
            Else

                ' The recordset is closed so the same object can be reopened on the runway table.
                RstIAC.Close()

                strSQL = "SELECT * FROM [RWY_Characteristics] " & _
                  "WHERE [Project ID] = " & gnumprojectID
                RstIAC.Open(strSQL, dbsmainproj)

                If RstIAC.EOF = True Then
                    MessageBox.Show("Runway characteristics have not been defined for current project. Please check Airport Characteristics on Input Menu.", "Data required", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    gbolVerification = False
                Else

                    RstIAC.MoveFirst()
                    'ASDA

                    Dim strRwyID As String = ""
                    ' Every runway is scanned before anything is reported, so one message lists
                    ' all runways lacking ASDA instead of stopping at the first.
                    Do Until RstIAC.EOF
                        If RstIAC.Fields.Item("ASDA").Value.ToString = vbNullString Then
                            strRwyID = strRwyID & RstIAC.Fields.Item("RWY_ID").Value & ", "
                            gbolVerification = False
                        End If
                        RstIAC.MoveNext()
                    Loop

                    If gbolVerification = False Then
                        ' This drops the trailing comma and space, so "A, B, " becomes "A, B". The
                        ' flag is False here only after at least one ID was appended, so the
                        ' length is at least two.
                        strRwyID = Microsoft.VisualBasic.Left(strRwyID, Len(strRwyID) - 2)
                        MessageBox.Show("ASDA data missing for the following runways: " & strRwyID, "Data required", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Else

                        ' The rewind is needed because the previous loop left the cursor at EOF,
                        ' and each later field check starts with the same rewind.
                        RstIAC.MoveFirst()
                        'LDA

                        strRwyID = ""
                        Do Until RstIAC.EOF
                            If RstIAC.Fields.Item("LDA").Value.ToString = vbNullString Then
                                strRwyID = strRwyID & RstIAC.Fields.Item("RWY_ID").Value & ", "
                                gbolVerification = False
                            End If
                            RstIAC.MoveNext()
                        Loop

                        If gbolVerification = False Then
                            strRwyID = Microsoft.VisualBasic.Left(strRwyID, Len(strRwyID) - 2)
                            MessageBox.Show("LDA data missing for the following runways: " & strRwyID, "Data required", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Else
                            RstIAC.MoveFirst()
                            'RSA files for Veer-off
                            strRwyID = ""
                            Do Until RstIAC.EOF
                                If RstIAC.Fields.Item("RSA_file_veeroff").Value.ToString = vbNullString Then
                                    strRwyID = strRwyID & RstIAC.Fields.Item("RWY_ID").Value & ", "
                                    gbolVerification = False
                                End If
                                RstIAC.MoveNext()
                            Loop

                            If gbolVerification = False Then
                                strRwyID = Microsoft.VisualBasic.Left(strRwyID, Len(strRwyID) - 2)
                                MessageBox.Show("RSA file for veer-off missing for the following runways: " & strRwyID, "Data required", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Else
                                RstIAC.MoveFirst()
                                strRwyID = ""
                                Do Until RstIAC.EOF
                                    'Side_RSA_right_width
                                    If RstIAC.Fields.Item("Side_RSA_right_width").Value.ToString = vbNullString Then
                                        strRwyID = strRwyID & RstIAC.Fields.Item("RWY_ID").Value & ", "
                                        gbolVerification = False
                                    End If
                                    RstIAC.MoveNext()
                                Loop
                                If gbolVerification = False Then
                                    strRwyID = Microsoft.VisualBasic.Left(strRwyID, Len(strRwyID) - 2)
                                    MessageBox.Show("Right side RSA missing for the following runways: " & strRwyID, "Data required", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                Else
                                    RstIAC.MoveFirst()
                                    strRwyID = ""
                                    Do Until RstIAC.EOF
                                        'Side_RSA_left_width
                                        If RstIAC.Fields.Item("Side_RSA_left_width").Value.ToString = vbNullString Then
                                            strRwyID = strRwyID & RstIAC.Fields.Item("RWY_ID").Value & ", "
                                            gbolVerification = False
                                        End If
                                        RstIAC.MoveNext()
                                    Loop
                                    If gbolVerification = False Then
                                        strRwyID = Microsoft.VisualBasic.Left(strRwyID, Len(strRwyID) - 2)
                                        MessageBox.Show("Left side RSA missing for the following runways: " & strRwyID, "Data required", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                    Else

                                        ' All runway field checks passed. The recordset is closed
                                        ' so it can be reopened once per runway on the project
                                        ' database.
                                        RstIAC.Close()

                                        ' booAllMissing stays True only if no runway has any
                                        ' historical operation, while booNoneMissing turns True as
                                        ' soon as one runway has none. The date bounds start at
                                        ' opposite extremes so that the first real dates replace
                                        ' them.
                                        booAllMissing = True
                                        booNoneMissing = False
                                        datEarliest = Date.MaxValue
                                        datLatest = Date.MinValue
                                        strSQL = "SELECT * FROM [RWY_Characteristics] " & _
                                        "WHERE [Project ID] = " & gnumprojectID
                                        RstFH.Open(strSQL, dbsmainproj)

                                        ' This is the same query that passed the EOF check above,
                                        ' so at least one runway row is expected.
                                        RstFH.MoveFirst()

                                        strRwyID = ""
                                        Do Until RstFH.EOF
                                            ' Double quotes inside the runway ID are doubled so
                                            ' the ID stays a single quoted literal. Ordering by
                                            ' ACTUAL_DATE puts each runway's earliest operation
                                            ' first and its latest last.
                                            strSQL = "SELECT * FROM [NOD_Final] " & _
                                                "WHERE [RUNWAY_ID] = """ & Replace(Convert.ToString(RstFH.Fields.Item("RWY_ID").Value), """", """""") & """" & _
                                                " ORDER BY [ACTUAL_DATE]"

                                            ' A dynamic cursor is requested because the code jumps
                                            ' to both the first and the last row of this result.
                                            RstIAC.Open(strSQL, dbsproj, CursorTypeEnum.adOpenDynamic)
                                            If RstIAC.EOF Then
                                                booNoneMissing = True
                                                strRwyID = strRwyID & RstFH.Fields.Item("RWY_ID").Value & ", "
                                            Else
                                                booAllMissing = False
                                                RstIAC.MoveFirst()
                                                ' This keeps the smaller of the running earliest
                                                ' date and this runway's first date. For example, if
                                                ' the running value is day 10 and this runway starts
                                                ' on day 3, day 3 is kept.
                                                If datEarliest < CDate(RstIAC.Fields.Item("ACTUAL_DATE").Value) Then
                                                    datEarliest = datEarliest
                                                Else
                                                    datEarliest = RstIAC.Fields.Item("ACTUAL_DATE").Value
                                                End If
                                                ' This mirrors the earliest-date step: the last
                                                ' ordered row gives this runway's latest date, and
                                                ' the larger of the two is kept.
                                                RstIAC.MoveLast()
                                                If datLatest > CDate(RstIAC.Fields.Item("ACTUAL_DATE").Value) Then
                                                    datLatest = datLatest
                                                Else
                                                    datLatest = RstIAC.Fields.Item("ACTUAL_DATE").Value
                                                End If
                                            End If

                                            ' The runway list advances before the close, so the
                                            ' next pass reopens RstIAC on the next runway's query.
                                            RstFH.MoveNext()
                                            RstIAC.Close()
                                        Loop

                                        ' This is a hard failure with no option to continue, and
                                        ' it happens only when every runway's query came back
                                        ' empty.
                                        If booAllMissing Then
                                            MessageBox.Show("HOD data have not been defined for current project. Please check Historical Operations Database on Input Menu.", "Data required", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                            gbolVerification = False
                                            Exit Sub
                                        Else
                                            ' Some runways lack operations. The user may accept
                                            ' that, and only a No answer fails verification.
                                            If booNoneMissing Then

                                                strRwyID = Microsoft.VisualBasic.Left(strRwyID, Len(strRwyID) - 2)
                                                intSelection = MessageBox.Show("HOD missing for the following runways: " & strRwyID & ". Is this correct?", "Data required", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                                                If intSelection = DialogResult.No Then
                                                    gbolVerification = False
                                                    Exit Sub
                                                End If

                                            End If
                                        End If

                                        ' Weather rows are ordered by DateTime so the first and
                                        ' last rows give the coverage span to compare with the
                                        ' operation dates gathered above. Those bounds hold real
                                        ' dates here, because reaching this point means at least
                                        ' one runway had operations.
                                        strSQL = "SELECT * " & _
                                            "FROM [climate] " & _
                                            "ORDER BY [DateTime]"

                                        RstIAC.Open(strSQL, dbsproj, CursorTypeEnum.adOpenDynamic)

                                        If RstIAC.EOF Then
                                            MessageBox.Show("Weather data have not been defined for current project. Please check Weather Database on Input Menu.", "Data required", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                            gbolVerification = False
                                        Else

                                            RstIAC.MoveFirst()
                                            ' If weather data starts after the earliest operation,
                                            ' some operations have no weather coverage, and the
                                            ' user decides whether that is acceptable.
                                            If datEarliest < CDate(RstIAC.Fields.Item("DateTime").Value) Then
                                                intSelection = MessageBox.Show("Some Historical Operations are dated before the earliest Weather Data. Is this correct?", "Data required", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                                                If intSelection = DialogResult.No Then
                                                    gbolVerification = False
                                                    Exit Sub
                                                End If
                                            End If
                                            RstIAC.MoveLast()
                                            ' This asks the same question for the end of the
                                            ' range. A No answer sets the flag False, and the
                                            ' method then ends with no further checks.
                                            If datLatest > CDate(RstIAC.Fields.Item("DateTime").Value) Then
                                                intSelection = MessageBox.Show("Some Historical Operations are dated after the latest Weather Data. Is this correct?", "Data required", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                                                If intSelection = DialogResult.No Then
                                                    gbolVerification = False
                                                Else
                                                End If
                                            Else
                                            End If
                                        End If

                                        End If

                                    End If

                                End If

                            End If

                    End If

                End If
            End If
        End If

    End Sub

#End Region


End Module
