Imports System.Windows.Forms

''' <summary>
''' Checks input verification, the incident-probability run, deleting probability rows and the
''' operations import, each on its own fresh scratch project.
''' </summary>
Public Class InputDataTests

    ''' <summary>
    ''' Operations at this time find the weather hour AddWeather writes; a day later there is none.
    ''' </summary>
    Private ReadOnly mTime As New Date(2024, 1, 1, 10, 15, 0)

    <Fact>
    Public Sub InputDataVerificationStopsWithoutProjectCharacteristics()
        ' Without AddAirport there are no project characteristics, so verification stops at one
        ' Data required dialog and leaves gbolVerification false.
        NewScratch()
        Using answers As New DialogAnswerer(DialogResult.OK)
            General.InputDataVerification()
            Assert.Equal({"Data required"}, answers.Captions)
        End Using
        Assert.False(gbolVerification)
    End Sub

    <Fact>
    Public Sub VerifyInputFindsBoundNeitherArrivalNorDeparture()
        NewScratch()
        AddAirport()
        AddOperation("09", "A", "B738", mTime)
        ' Bound X is neither A nor D, the fault the test is named for.
        AddOperation("27", "X", "B738", mTime)
        ' An empty bound and a climate hour without its date are faults to list too.
        AddOperation("27", Nothing, "B738", mTime)
        AddWeather(mTime)
        Sql(gdbproject, "INSERT INTO Climate (Visibility_km) VALUES (10)")
        ' gbolAllRWYIncProb makes Verify_Input check every runway.
        gbolAllRWYIncProb = True
        Using answers As New DialogAnswerer(DialogResult.No)
            General.Verify_Input()
            Assert.Equal({"Analysis Information"}, answers.Captions)
        End Using
        ' With faults found and Analysis Information answered No, verification fails and no runway
        ' gets CTRL_Verify_Inputs.
        Assert.False(gbolVerifyInput)
        Assert.Equal(0L, Scalar(gdbmainname, "SELECT count(*) FROM RWY_Characteristics WHERE CTRL_Verify_Inputs"))
    End Sub

    <Fact>
    Public Sub VerifyInputFailsForRunwayWithoutOperationsOrProjectWithoutWeather()
        NewScratch()
        AddAirport()
        AddOperation("09", "A", "B738", mTime)
        AddWeather(mTime)
        gbolAllRWYIncProb = True
        Using answers As New DialogAnswerer(DialogResult.OK)
            ' An earlier verification passed; runway 27 has no operations now.
            gbolVerifyInput = True
            General.Verify_Input()
            Assert.False(gbolVerifyInput)
            ' Operations for both runways, but no weather.
            AddOperation("27", "D", "B738", mTime)
            Sql(gdbproject, "DELETE FROM Climate")
            ' The flag is set true again, so the second failure has to clear it too; each failing
            ' call shows one Data required dialog.
            gbolVerifyInput = True
            General.Verify_Input()
            Assert.False(gbolVerifyInput)
            Assert.Equal({"Data required", "Data required"}, answers.Captions)
        End Using
    End Sub

    <Fact>
    Public Sub IncProbNew2VOWritesProbabilityOrFlagsMissingData()
        NewScratch()
        AddAirport()
        ' Four runway 09 operations: one computable, one of unknown type ZZZZ, one a day later
        ' with no weather for its hour, and one on the snowy hour two days later.
        Dim ok As Integer = AddOperation("09", "A", "B738", mTime)
        Dim noType As Integer = AddOperation("09", "A", "ZZZZ", mTime)
        Dim noWeather As Integer = AddOperation("09", "D", "B738", mTime.AddDays(1))
        ' Snow at 2 degrees C lies on the runway as slush.
        Dim snowy As Integer = AddOperation("09", "D", "B738", mTime.AddDays(2))
        AddWeather(mTime)
        ' The added hour is at 2 C with Snow set, the case stored as Slush; Ceiling_m is given as
        ' text here.
        Sql(gdbproject, "INSERT INTO Climate ([DateTime], Visibility_km, [Wind Direction_deg], [Wind Speed_kph], [Dry Temp_C], [Wet Temp_C], Ceiling_m, Snow) VALUES (?, 10, 90, 10, 2, 1, '3000', 1)", mTime.AddDays(2))
        ' Only runway 09 is run, and not as a rerun.
        gbolAllRWYIncProb = False
        gstrRWYCalcIncProb = "09"
        gbolRerun = False
        General.IncProbNew2_VO()

        ' Only the computable and the snowy operations get probability rows; the two with missing
        ' data are skipped.
        Assert.Equal(2L, Scalar(gdbproject, "SELECT count(*) FROM NOD_Probabilities"))
        Assert.True(CBool(Scalar(gdbproject, "SELECT Slush FROM NOD_Probabilities WHERE NOD_ID = ?", snowy)))
        Assert.Equal(1.195E-6, CDbl(Scalar(gdbproject, "SELECT P_LDVO FROM NOD_Probabilities WHERE NOD_ID = ?", ok)), 9)
        ' CTRL_Climate|CTRL_Aircraft: the unknown type flags aircraft data only, and the day
        ' without weather flags climate only.
        Assert.Equal("0|1", Scalar(gdbproject, "SELECT CTRL_Climate || '|' || CTRL_Aircraft FROM NOD_Final WHERE NOD_ID = ?", noType))
        Assert.Equal("1|0", Scalar(gdbproject, "SELECT CTRL_Climate || '|' || CTRL_Aircraft FROM NOD_Final WHERE NOD_ID = ?", noWeather))
        Assert.True(gbolMissingData)
        ' Both skipped operations count as missing, and only runway 09 gets CTRL_IncProb.
        Assert.Equal(2, gnumbMissingNOD)
        Assert.Equal(1L, Scalar(gdbmainname, "SELECT count(*) FROM RWY_Characteristics WHERE CTRL_IncProb"))
    End Sub

    <Fact>
    Public Sub IncProbNew2VOGoesOnPastOperationsItCannotCompute()
        NewScratch()
        AddAirport()
        ' An aircraft without its weight, twice, and a runway the project does not define.
        Sql(gdbmainname, "INSERT INTO Aircraft (ICAO_Code, Type_code, Landing_Dist, Take_Off_Dist) VALUES ('NOMT', 'L2J', 5000, 7000)")
        Dim noWeight As Integer = AddOperation("09", "A", "NOMT", mTime)
        AddOperation("27", "D", "NOMT", mTime)
        Dim otherRunway As Integer = AddOperation("18", "A", "B738", mTime)
        Dim ok As Integer = AddOperation("27", "A", "B738", mTime)
        AddWeather(mTime)
        ' This time every runway is run.
        gbolAllRWYIncProb = True
        gbolRerun = False
        General.IncProbNew2_VO()

        ' Only the B738 arrival on 27 gets a probability; the run carries on past the three
        ' operations it cannot compute instead of stopping.
        Assert.Equal(CLng(ok), Scalar(gdbproject, "SELECT group_concat(NOD_ID) FROM NOD_Probabilities"))
        ' Both NOMT operations are flagged CTRL_Aircraft. The runway 18 operation is not among
        ' them, yet still gets a comment.
        Assert.Equal(2L, Scalar(gdbproject, "SELECT count(*) FROM NOD_Final WHERE CTRL_Aircraft"))
        Assert.Equal("Missing partial aircraft data.", Scalar(gdbproject, "SELECT Comment FROM NOD_Final WHERE NOD_ID = ?", noWeight))
        Assert.NotEqual("", Scalar(gdbproject, "SELECT ifnull(Comment, '') FROM NOD_Final WHERE NOD_ID = ?", otherRunway))
    End Sub

    <Fact>
    Public Sub DeleteRecordsNODProbRemovesOneRunwaysRowsOnly()
        NewScratch()
        Dim onNine As Integer = AddOperation("09", "A", "B738", mTime)
        Dim onTwentySeven As Integer = AddOperation("27", "A", "B738", mTime)
        ' Each operation gets a probability row before the delete.
        Sql(gdbproject, "INSERT INTO NOD_Probabilities (NOD_ID, P_LDVO) VALUES (?, 0.1), (?, 0.2)", onNine, onTwentySeven)
        gbolAllRWYIncProb = False
        gstrRWYCalcIncProb = "09"
        ' With runway 09 chosen, only the 09 operation's row is removed.
        General.DeleteRecordsNODProb()
        Assert.Equal(CLng(onTwentySeven), Scalar(gdbproject, "SELECT group_concat(NOD_ID) FROM NOD_Probabilities"))
    End Sub

    <Fact>
    Public Sub ViewOperationsImportsTheHodSheetAndRejectsABadRunway()
        NewScratch()
        AddAirport()
        Dim folder As String = Path.Combine(Application.StartupPath, "My RSA Projects", gstrprojectfolder)
        Directory.CreateDirectory(folder)
        Dim file As String = Path.Combine(folder, "hod.xlsx")
        Dim xl As New Microsoft.Office.Interop.Excel.Application
        Dim ws As Microsoft.Office.Interop.Excel.Worksheet = xl.Workbooks.Open(Application.StartupPath & "\Template - HOD Input File.xltx").Worksheets(1)
        ' Each entry gives worksheet row, USER_ID, runway and bound. Every row also gets mTime in
        ' column 2 and B738 in column 6, and row 4's runway "9" has one digit.
        For Each row As Object() In {New Object() {2, "H1", "09", "A"}, New Object() {3, "H2", "27", "D"}, New Object() {4, "H3", "9", "A"}}
            ws.Cells(row(0), 1).Value = row(1)
            ws.Cells(row(0), 2).Value = mTime
            ws.Cells(row(0), 3).Value = row(2)
            ws.Cells(row(0), 4).Value = row(3)
            ws.Cells(row(0), 6).Value = "B738"
        Next
        xl.ActiveWorkbook.SaveAs(file)
        ' Every runway is marked as having incident probabilities, so the final assert can show
        ' the import clears that mark.
        Sql(gdbmainname, "UPDATE RWY_Characteristics SET CTRL_IncProb = 1")

        ' The answerer says Yes to the import's dialogs and hands over file as the chosen file.
        Using form As New ViewOperations(), answers As New DialogAnswerer(DialogResult.Yes) With {.FileName = file}
            form.Show()
            form.cmdImportNOD.PerformClick()
            Assert.Equal("Database Update", answers.Captions.Last())
            ' The third row's runway is one digit: the import stops there, keeping the rows before it.
            Assert.Equal("H1|09|A|B738;H2|27|D|B738", Scalar(gdbproject, "SELECT group_concat(USER_ID || '|' || RUNWAY_ID || '|' || BOUND || '|' || AIRCRAFT_TYPE, ';') FROM NOD_Final"))
            ' A runway cell left empty stops a new import the same way.
            ws.Cells(4, 3).Value = Nothing
            xl.ActiveWorkbook.SaveAs(file)
            form.cmdImportNOD.PerformClick()
        End Using
        xl.Quit()
        ' After the second import the table still holds just the two rows, with no copies and no
        ' H3 row.
        Assert.Equal("H1|09|A|B738;H2|27|D|B738", Scalar(gdbproject, "SELECT group_concat(USER_ID || '|' || RUNWAY_ID || '|' || BOUND || '|' || AIRCRAFT_TYPE, ';') FROM NOD_Final"))
        ' Column 2's time is stored as ACTUAL_DATE.
        Assert.Equal(mTime, Scalar(gdbproject, "SELECT ACTUAL_DATE FROM NOD_Final WHERE USER_ID = 'H1'"))
        Assert.Equal(0L, Scalar(gdbmainname, "SELECT count(*) FROM RWY_Characteristics WHERE CTRL_IncProb"))
        Directory.Delete(folder, True)
    End Sub

End Class
