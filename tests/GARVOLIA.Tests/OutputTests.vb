Imports System.Windows.Forms
Imports Excel = Microsoft.Office.Interop.Excel

''' <summary>The runway, airport and simplified analysis workbooks.</summary>
Public Class OutputTests

    Private ReadOnly mTime As New Date(2024, 1, 1, 10, 15, 0)

    ''' <summary>Risk results of runway 09 (three landings, one take-off) and, when asked, of 27; four NOD rows.</summary>
    Private Function NewResults(ByVal withOpposite As Boolean) As String
        ' Every risk row uses NOD_ID 1 and RSA_Prob 1. The fifth row goes to 27, or to 36 when no
        ' opposite end is wanted, so that 27 then has no results.
        NewScratch()
        AddAirport()
        Dim folder As String = Path.Combine(Application.StartupPath, "My RSA Projects", gstrprojectfolder)
        Directory.CreateDirectory(folder)
        For Each row As Object() In {New Object() {"09", 0.0000001, Nothing}, New Object() {"09", 0.0000001, Nothing},
                                     New Object() {"09", 0.000003, Nothing}, New Object() {"09", Nothing, 0.000002},
                                     New Object() {If(withOpposite, "27", "36"), 0.000001, Nothing}}
            ' The two-argument If returns row(1) unless it is Nothing, else row(2), so Total_Prob
            ' gets whichever probability the row has.
            Dim p As Object = If(row(1), row(2))
            Sql(gdbproject, "INSERT INTO RSA_Probabilities_Risk (NOD_ID, RSA, P_LDVO, P_TOVO, RSA_Prob, Total_Prob) VALUES (1, ?, ?, ?, 1, ?)", row(0), row(1), row(2), p)
        Next
        ' These four rows are the NOD count the result shares are taken over.
        Sql(gdbproject, "INSERT INTO NOD_Probabilities (NOD_ID) VALUES (1), (2), (3), (4)")
        Return folder
    End Function

    <Fact>
    Public Sub OutputHistogramNewStoresRunwayResultsAndSavesWorkbook()
        Dim folder As String = NewResults(True)
        gbolAllRSAOutput = False
        gstrRSAHistogram = "09"
        General.OutputHistogramNew("Risk")

        Assert.True(File.Exists(Path.Combine(folder, "Hist-Risk RSA 09.xlsx")))
        Dim r As Object = Scalar(gdbmainname, "SELECT printf('%.4e|%.2f|%d|%.4e|%.1f|%d|%.4e|%d', LDVO_prob_risk, LDVO_OATLS_risk, LDVO_NOD, TOVO_prob_risk, TOVO_OATLS_risk, TOVO_NOD, Total_prob_side_risk, Total_NOD_side) FROM RWY_ProbResults WHERE [Project ID] = 1 AND RWY_ID = '09'")
        ' LDVO is the mean (1E-7 + 1E-7 + 3E-6) / 3 = 1.0667E-6 over 3 landings, 1 of 3 above the
        ' TLS (33.33%). TOVO is 2E-6 from 1 take-off, at 100%. The side total is (3.2E-6 + 2E-6) /
        ' 4 = 1.3E-6 over 4 rows.
        Assert.Equal("1.0667e-06|33.33|3|2.0000e-06|100.0|1|1.3000e-06|4", r)
        ' Years between accidents: 1 / (probability x annual volume x share of the NOD rows).
        Assert.Equal(1 / (0.0000010667 * 200000 * 3 / 4), CDbl(Scalar(gdbmainname, "SELECT LDVO_CIAP_risk FROM RWY_ProbResults")), 1)
        Directory.Delete(folder, True)
    End Sub

    <Fact>
    Public Sub OutputHistogramNewStopsWhenOppositeEndHasNoResults()
        ' The fifth result is on runway 36 here, so the 09 histogram finds no opposite-end rows.
        ' It shows Data required and stores and saves nothing.
        Dim folder As String = NewResults(False)
        gbolAllRSAOutput = False
        gstrRSAHistogram = "09"
        Using answers As New DialogAnswerer(DialogResult.OK)
            General.OutputHistogramNew("Risk")
            Assert.Equal({"Data required"}, answers.Captions)
        End Using
        Assert.Equal(0L, Scalar(gdbmainname, "SELECT count(*) FROM RWY_ProbResults"))
        Assert.False(File.Exists(Path.Combine(folder, "Hist-Risk RSA 09.xlsx")))
        Directory.Delete(folder, True)
    End Sub

    <Fact>
    Public Sub OutputAirportNewNeedsEveryRunwayOutputThenStoresSummary()
        Dim folder As String = NewResults(True)
        ' With only runway 09's output stored, the airport output refuses and writes no summary.
        Sql(gdbmainname, "INSERT INTO RWY_ProbResults ([Project ID], RWY_ID, LDVO_prob_risk, LDVO_NOD, TOVO_NOD, Total_NOD_side) VALUES (1, '09', 0.000001, 3, 1, 4)")
        Using answers As New DialogAnswerer(DialogResult.OK)
            General.OutputAirportNew("Risk")
            Assert.Equal({"Individual RWY output required."}, answers.Captions)
        End Using
        Assert.Equal(0L, Scalar(gdbmainname, "SELECT count(*) FROM Airport_ProbResults"))

        ' Once 27's output row exists, every runway has one, so the summary is stored and saved.
        Sql(gdbmainname, "INSERT INTO RWY_ProbResults ([Project ID], RWY_ID, LDVO_prob_risk, LDVO_NOD, TOVO_NOD, Total_NOD_side) VALUES (1, '27', 0.000001, 1, 0, 1)")
        General.OutputAirportNew("Risk")
        Assert.True(File.Exists(Path.Combine(folder, "Airport Summary-Risk - " & gstrprojectfolder & ".xlsx")))
        ' LDVO over the airport: landings 1E-7, 1E-7, 3E-6 on 09 and 1E-6 on 27; 1 of 4 above the TLS.
        ' TOVO: the one take-off, above the TLS.
        Assert.Equal("1.0500e-06|25.00|100.0|4|1|5", Scalar(gdbmainname, "SELECT printf('%.4e|%.2f|%.1f|%d|%d|%d', LDVO_prob_risk, LDVO_OATLS_risk, TOVO_OATLS_risk, LDVO_NOD, TOVO_NOD, Total_NOD) FROM Airport_ProbResults WHERE [Project ID] = 1"))
        Directory.Delete(folder, True)
    End Sub

    <Fact>
    Public Sub SimpleAnalysisSavesRateTimesProbabilityPerRunway()
        NewScratch()
        AddAirport(NewSideDrawing(False))
        Using form As New SimplAnalysis(), answers As New DialogAnswerer(DialogResult.OK)
            ' A cleared LDVO rate stops the analysis at Data required; cmdResetProb refills the
            ' default rates, so the second click runs.
            form.Show()
            ' A cleared rate is asked for; the defaults then run.
            form.txtLDVO_Prob.Text = ""
            form.cmdSimplifiedAnalysis.PerformClick()
            Assert.Equal({"Data required"}, answers.Captions)
            form.cmdResetProb.PerformClick()
            form.cmdSimplifiedAnalysis.PerformClick()
        End Using
        Assert.Equal(0.000001195, gdblLDVOFixedRate)

        Dim folder As String = Path.Combine(Application.StartupPath, "My RSA Projects", gstrprojectfolder)
        Dim xl As New Excel.Application
        Dim ws As Excel.Worksheet = xl.Workbooks.Open(Path.Combine(folder, "Simplified Analysis - " & gstrprojectfolder & ".xlsx")).Worksheets(1)
        ' As in Excel, the runway names read back as numbers.
        Assert.Equal({9.0, 27.0}, {ws.Range("G17").Value, ws.Range("H17").Value})
        ' (right + left exceedance + 0.22) x rate, each exceedance a probability.
        For Each figure As Object In {ws.Range("G18").Value, ws.Range("H23").Value}
            ' Two exceedance probabilities sum to between 0 and 2, so with 0.22 added each figure
            ' lies between 0.22 and 2.22 times the rate.
            Assert.InRange(CDbl(figure), 0.22 * gdblLDVOFixedRate, 2.22 * gdblLDVOFixedRate)
        Next
        ' The take-off block starts at Y; the 14 unused runway columns of each block are deleted.
        Assert.InRange(CDbl(ws.Range("K18").Value), 0.22 * gdblTOVOFixedRate, 2.22 * gdblTOVOFixedRate)
        Assert.Equal(1 / 12, CDbl(ws.Range("G6").Value), 9)
        ' Excel is quit before the folder is deleted, so the open workbook no longer holds its
        ' file.
        xl.Quit()
        Directory.Delete(folder, True)
    End Sub

End Class
