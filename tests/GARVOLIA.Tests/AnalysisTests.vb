Imports System.Windows.Forms
Imports Excel = Microsoft.Office.Interop.Excel

''' <summary>The risk analysis over side drawings, and the missing data workbook.</summary>
Public Class AnalysisTests

    ''' <summary>
    ''' Operations and weather here share this time, so each operation finds a weather hour to
    ''' match.
    ''' </summary>
    Private ReadOnly mTime As New Date(2024, 1, 1, 10, 15, 0)

    ''' <summary>
    ''' Builds a fresh project with one runway 09 landing and runs RiskNew2 for runway 09 alone. It
    ''' then returns RSA_Prob, Total_Prob and runway 09's CTRL_TotProbRisk, in that order. The
    ''' obstacle flag changes only the side drawing given to AddAirport.
    ''' </summary>
    Private Function RiskOfOneLanding(ByVal withObstacle As Boolean) As Object()
        NewScratch()
        AddAirport(NewSideDrawing(withObstacle))
        Dim id As Integer = AddOperation("09", "A", "B738", mTime)
        ' P_LDVO (2E-6) and the wingspan go straight into NOD_Probabilities, so RiskNew2 starts
        ' from a known incident probability without an incident run first.
        Sql(gdbproject, "INSERT INTO NOD_Probabilities (NOD_ID, P_LDVO, Wingspan) VALUES (?, 0.000002, 117.5)", id)
        ' With both all-runway flags off, the two runway fields make 09 the only runway run.
        gbolAllRSATotProb = False
        gbolAllRWYIncProb = False
        gstrRSACalcTotProb = "09"
        gstrRWYCalcIncProb = "09"
        General.RiskNew2()
        Directory.Delete(Path.Combine(Application.StartupPath, "My RSA Projects", gstrprojectfolder), True)
        Return {Scalar(gdbproject, "SELECT RSA_Prob FROM RSA_Probabilities_Risk WHERE RSA = '09' AND NOD_ID = ?", id),
                Scalar(gdbproject, "SELECT Total_Prob FROM RSA_Probabilities_Risk WHERE RSA = '09' AND NOD_ID = ?", id),
                Scalar(gdbmainname, "SELECT CTRL_TotProbRisk FROM RWY_Characteristics WHERE RWY_ID = '09'")}
    End Function

    <Fact>
    Public Sub RiskNew2ObstacleNearRunwayRaisesRsaProbability()
        Dim clear As Object() = RiskOfOneLanding(False)
        Dim obstructed As Object() = RiskOfOneLanding(True)
        ' Only the drawing differs between the two calls, so the higher RSA_Prob comes from the
        ' obstacle.
        Assert.True(CDbl(obstructed(0)) > CDbl(clear(0)))
        ' Total_Prob is expected as P_LDVO x (RSA_Prob + 0.22), to 12 decimals; an RSA_Prob of
        ' 0.5, for example, would give 2E-6 x 0.72 = 1.44E-6.
        Assert.Equal(0.000002 * (CDbl(obstructed(0)) + 0.22), CDbl(obstructed(1)), 12)
        Assert.Equal(True, obstructed(2))
    End Sub

    <Fact>
    Public Sub RiskNew2StopsOnRunwayWithoutVeerOffDrawing()
        ' AddAirport without a side drawing leaves runway 09 without its veer-off drawing, so
        ' RiskNew2 stops after one Data required dialog and writes no risk rows.
        NewScratch()
        AddAirport()
        gbolAllRSATotProb = False
        gstrRSACalcTotProb = "09"
        Using answers As New DialogAnswerer(DialogResult.OK)
            General.RiskNew2()
            Assert.Equal({"Data required"}, answers.Captions)
        End Using
        Assert.Equal(0L, Scalar(gdbproject, "SELECT count(*) FROM RSA_Probabilities_Risk"))
    End Sub

    <Fact>
    Public Sub MissingDataOutputListsMissingAircraftType()
        NewScratch()
        Dim folder As String = Path.Combine(Application.StartupPath, "My RSA Projects", gstrprojectfolder)
        Directory.CreateDirectory(folder)
        Dim id As Integer = AddOperation("09", "A", "ZZZZ", mTime)
        ' CTRL_Aircraft = 1 flags the ZZZZ operation as missing aircraft data, which the workbook
        ' should list.
        Sql(gdbproject, "UPDATE NOD_Final SET CTRL_Aircraft = 1 WHERE NOD_ID = ?", id)
        Sql(gdbproject, "INSERT INTO NOD_Probabilities (NOD_ID) VALUES (?)", id + 1)
        General.MissingDataOutput()

        Dim xl As New Excel.Application
        Dim ws As Excel.Worksheet = xl.Workbooks.Open(Path.Combine(folder, "Missing Data.xlsx")).Worksheets(1)
        Assert.Equal("Missing Aircraft", ws.Name)
        ' ZZZZ sits under the header row with nothing below it, so only the one flagged type is
        ' listed.
        Assert.Equal("ZZZZ", ws.Range("A2").Value)
        Assert.Null(ws.Range("A3").Value)
        xl.Quit()
        Directory.Delete(folder, True)
    End Sub

    <Fact>
    Public Sub RunAnalysisComputesFrequencyThenRiskForAllRunways()
        NewScratch()
        AddAirport(NewSideDrawing(True))
        AddOperation("09", "A", "B738", mTime)
        AddOperation("27", "D", "A320", mTime)
        AddWeather(mTime)
        Using form As New RunAnalysis()
            form.Show()
            form.cmdIncProb.PerformClick()
            ' The incident step alone writes a probability row for both operations before the risk
            ' step runs.
            Assert.Equal(2L, Scalar(gdbproject, "SELECT count(*) FROM NOD_Probabilities"))
            form.cmdRisk.PerformClick()
        End Using
        ' Each risk row becomes runway|P_LDVO above zero|P_TOVO above zero, sorted by runway: the
        ' 09 arrival has only a landing figure and the 27 departure only a take-off figure.
        Assert.Equal("09|1|0;27|0|1", Scalar(gdbproject, "SELECT group_concat(RSA || '|' || (ifnull(P_LDVO, 0) > 0) || '|' || (ifnull(P_TOVO, 0) > 0), ';') FROM (SELECT * FROM RSA_Probabilities_Risk ORDER BY RSA)"))
        Assert.Equal(2L, Scalar(gdbmainname, "SELECT count(*) FROM RWY_Characteristics WHERE CTRL_Verify_Inputs AND CTRL_IncProb AND CTRL_TotProbRisk"))
        Directory.Delete(Path.Combine(Application.StartupPath, "My RSA Projects", gstrprojectfolder), True)
    End Sub

    <Fact>
    Public Sub RunAnalysisOfIndividualRunwayRunsTheShownRunwayOnly()
        NewScratch()
        AddAirport(NewSideDrawing(False))
        AddOperation("09", "A", "B738", mTime)
        AddOperation("27", "D", "A320", mTime)
        AddWeather(mTime)
        Using form As New RunAnalysis()
            form.Show()
            ' The radio buttons make each step run for one runway, picked from its own list; index
            ' 1 is runway 27, as the asserts below show.
            form.RadioButton2.Checked = True
            form.RadioButton3.Checked = True
            ' Each list keeps its own pick.
            form.ComboBox1.SelectedIndex = 1
            form.ComboBox2.SelectedIndex = 0
            form.cmdIncProb.PerformClick()
            ' The risk run marks its own runway, whatever the incident list shows meanwhile.
            form.ComboBox1.SelectedIndex = 0
            form.ComboBox2.SelectedIndex = 1
            form.cmdRisk.PerformClick()
        End Using
        ' Runway 27 alone has incident rows, risk rows and a risk flag, so each step used the pick
        ' of its own list at the moment of its click.
        Assert.Equal("27", Scalar(gdbproject, "SELECT group_concat(RUNWAY_ID) FROM NOD_Probabilities JOIN NOD_Final USING (NOD_ID)"))
        Assert.Equal("27", Scalar(gdbproject, "SELECT group_concat(RSA) FROM RSA_Probabilities_Risk"))
        Assert.Equal("27", Scalar(gdbmainname, "SELECT group_concat(RWY_ID) FROM RWY_Characteristics WHERE CTRL_TotProbRisk"))
        Directory.Delete(Path.Combine(Application.StartupPath, "My RSA Projects", gstrprojectfolder), True)
    End Sub

End Class
