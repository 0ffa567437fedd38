Imports System.Windows.Forms
Imports Excel = Microsoft.Office.Interop.Excel

''' <summary>The main window's start, the File menu's windows and the weather import.</summary>
Public Class FileMenuTests

    ''' <summary>A saved project: its Projects row, airport, runways and folder with its database.</summary>
    Private Function SavedProject(ByVal name As String) As Integer
        ' Starts from a fresh scratch project, registers it in Projects under the given name and
        ' loads its airport. It then copies the project database into the project's folder as
        ' name.mdb, the path the project list later opens.
        NewScratch()
        Sql(gdbmainname, "INSERT INTO Projects ([Project Name], [File Name], [Airport Name]) VALUES (?, ?, 'Test Field')", name, name & ".mdb")
        gnumprojectID = CInt(Scalar(gdbmainname, "SELECT [Project ID] FROM Projects WHERE [Project Name] = ?", name))
        AddAirport()
        Dim folder As String = Path.Combine(Application.StartupPath, "My RSA Projects", name)
        Directory.CreateDirectory(Path.Combine(folder, "RSA Drawings"))
        File.Copy(gdbproject, Path.Combine(folder, name & ".mdb"), True)
        ' Clearing gdbproject means a later open has to set it again, which the tests check.
        gdbproject = ""
        Return gnumprojectID
    End Function

    <Fact>
    Public Sub MainWindowOpensAfterTheDisclaimerIsAccepted()
        ' With Disclaimer_Accepted cleared, showing the main window raises the disclaimer first.
        Disclaimer_Accepted = False
        Using main As New frmMain(), answers As New DialogAnswerer(DialogResult.OK)
            main.Show()
            Assert.Equal({"Disclaimer"}, answers.Captions)
            Assert.True(main.Enabled)
            Assert.True(main.Visible)
        End Using
        ' Showing the main window points gdbmainname at the main database beside the program.
        Assert.Equal(Application.StartupPath & "\ZENVIREL408_main.mdb", gdbmainname)
    End Sub

    <Fact>
    Public Sub MainWindowClosesWhenTheDisclaimerIsDeclined()
        Disclaimer_Accepted = False
        Using main As New frmMain(), answers As New DialogAnswerer(DialogResult.Cancel)
            main.Show()
            ' Declining the disclaimer disposes the main window during Show.
            Assert.True(main.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub ProjectListOpenLoadsTheChosenProject()
        Dim id As Integer = SavedProject("ListedProject")
        ' The current ID is cleared so that only the list's open can set it back to id.
        gnumprojectID = 0
        Using form As New ProjectList()
            form.Show()
            ' Find gives the index of the row with that Project ID; moving Position there selects
            ' that row for cmdOpen.
            form.ProjectsBindingSource.Position = form.ProjectsBindingSource.Find("Project ID", id)
            form.cmdOpen.PerformClick()
        End Using
        Assert.Equal(id, gnumprojectID)
        Assert.Equal("ListedProject", gstrprojectfolder)
        Assert.Equal("Test Field", gstrairportname)
        Assert.Equal(Application.StartupPath & "\My RSA Projects\ListedProject\ListedProject.mdb", gdbproject)
        ' Opening also titles the default frmMain instance with the project's airport name.
        Assert.Equal("Runway Safety Area Probability Analysis - Test Field", GARVOLIA.My.MyProject.Forms.frmMain.Text)
        Directory.Delete(Path.Combine(Application.StartupPath, "My RSA Projects", "ListedProject"), True)
    End Sub

    <Fact>
    Public Sub SaveAsCopiesTheProjectUnderANewIdAndLoadsIt()
        Dim id As Integer = SavedProject("Original")
        Using list As New ProjectList()
            list.Show()
            list.ProjectsBindingSource.Position = list.ProjectsBindingSource.Find("Project ID", id)
            list.cmdOpen.PerformClick()
        End Using
        Using form As New SaveAs(), answers As New DialogAnswerer(DialogResult.OK)
            form.Show()
            ' A save under the name already taken shows Database requirement; the second save,
            ' under a new name, makes the copy.
            form.Project_NameTextBox.Text = "Original"
            form.cmdSave.PerformClick()
            Assert.Equal({"Database requirement"}, answers.Captions)
            form.Project_NameTextBox.Text = "Copied"
            form.cmdSave.PerformClick()
        End Using
        Dim newId As Integer = CInt(Scalar(gdbmainname, "SELECT [Project ID] FROM Projects WHERE [Project Name] = 'Copied'"))
        ' The copy gets a new Project ID and becomes current. It carries over the two runways, the
        ' growth of 2.5, the project database and the drawings folder.
        Assert.NotEqual(id, newId)
        Assert.Equal(newId, gnumprojectID)
        Assert.Equal(2L, Scalar(gdbmainname, "SELECT count(*) FROM RWY_Characteristics WHERE [Project ID] = ?", newId))
        Assert.Equal(2.5, Scalar(gdbmainname, "SELECT Growth FROM Project_Characteristics WHERE [Project ID] = ?", newId))
        Assert.True(File.Exists(gdbproject))
        Assert.True(Directory.Exists(Path.Combine(Application.StartupPath, "My RSA Projects", "Copied", "RSA Drawings")))
        For Each name As String In {"Original", "Copied"}
            Directory.Delete(Path.Combine(Application.StartupPath, "My RSA Projects", name), True)
        Next
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheLoadedProjectsRowsAndFolder()
        Dim id As Integer = SavedProject("Doomed")
        ' Result rows are added so that the delete has to clear these tables as well as the rows
        ' SavedProject made.
        Sql(gdbmainname, "INSERT INTO RWY_ProbResults ([Project ID], RWY_ID) VALUES (?, '09')", id)
        Sql(gdbmainname, "INSERT INTO Airport_ProbResults ([Project ID]) VALUES (?)", id)
        ' A non-empty gdbproject lets the last assert show that the delete clears it.
        gdbproject = "loaded"
        Using form As New Delete(), answers As New DialogAnswerer(DialogResult.Yes)
            form.Show()
            form.ProjectsBindingSource.Position = form.ProjectsBindingSource.Find("Project ID", id)
            form.cmdDelete.PerformClick()
            Assert.Equal({"Delete Project"}, answers.Captions)
        End Using
        For Each table As String In {"Projects", "Project_Characteristics", "RWY_Characteristics", "RWY_ProbResults", "Airport_ProbResults"}
            Assert.Equal(0L, Scalar(gdbmainname, "SELECT count(*) FROM " & table & " WHERE [Project ID] = ?", id))
        Next
        Assert.False(Directory.Exists(Path.Combine(Application.StartupPath, "My RSA Projects", "Doomed")))
        Assert.Equal("", gdbproject)
    End Sub

    <Fact>
    Public Sub ViewWeatherImportsOneClimateRowPerDataRow()
        NewScratch()
        ' The weather workbook is built from the program's template and saved beside the scratch
        ' project database.
        Dim file As String = Path.Combine(Path.GetDirectoryName(gdbproject), "weather.xlsx")
        Dim xl As New Excel.Application
        Dim ws As Excel.Worksheet = xl.Workbooks.Open(Application.StartupPath & "\Template - Weather Input File.xltx").Worksheets(1)
        For row As Integer = 2 To 3
            ws.Cells(row, 1).Value = New Date(2024, 1, 1, row, 0, 0)
            ws.Cells(row, 2).Value = 10
            ws.Cells(row, 7).Value = 3000
            ' Column 9 is true only on the second data row, which the import stores as Rain 1;
            ' column 7 becomes Ceiling_m.
            ws.Cells(row, 9).Value = (row = 3)
        Next
        xl.ActiveWorkbook.SaveAs(file)
        xl.Quit()
        Using form As New ViewWeather()
            ' ImportClimate gets the path directly, so no file dialog is involved.
            form.ImportClimate(file)
        End Using
        ' Each Climate row reads DateTime|Rain|Ceiling_m, one for each worksheet data row, in
        ' order.
        Assert.Equal("2024-01-01 02:00:00|0|3000;2024-01-01 03:00:00|1|3000",
                     Scalar(gdbproject, "SELECT group_concat([DateTime] || '|' || Rain || '|' || CAST(Ceiling_m AS INTEGER), ';') FROM Climate"))
    End Sub

    <Fact>
    Public Sub EveryMenuWindowOpensOnALoadedProject()
        NewScratch()
        AddAirport()
        ' Every window is built while a project is loaded, then shown and closed in turn. Each
        ' window's Name is the assert message, so a failure names the window.
        Dim windows As Form() = {New AirportData(), New RSALayout(), New ViewOperations(), New ViewWeather(), New CheckStatusAnalysis(),
                                 New RunAnalysis(), New SimplAnalysis(), New OutputRWYResults(), New OutputAPTResults(), New ModelParameters(),
                                 New AircraftDatabase(), New ProjectList(), New SaveAs(), New Delete(), New AboutBox1(), New Help()}
        For Each window As Form In windows
            window.Show()
            Assert.True(window.Visible, window.Name)
            window.Close()
        Next
    End Sub

End Class
