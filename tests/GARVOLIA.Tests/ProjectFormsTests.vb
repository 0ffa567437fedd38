Imports System.Windows.Forms

''' <summary>The windows over the main database's typed DataSet, through their own handlers.</summary>
Public Class ProjectFormsTests

    <Fact>
    Public Sub NewProjectAddsRowFolderDatabaseBesideOthersAndLoadsIt()
        ' NewScratch with the default project ID of 1 points the globals at fresh copies of the
        ' databases. The row inserted next is checked later as Project ID 1, so the created
        ' project is expected to get ID 2.
        NewScratch()
        Sql(gdbmainname, "INSERT INTO Projects ([Project Name], [Airport Name]) VALUES ('First', 'First Field')")
        ' Emptying gdbproject means the path assertion at the end can only pass if creating the
        ' project set it.
        gdbproject = ""
        ' An 8-hex-digit suffix from a new GUID keeps the folder name apart from other runs. The
        ' folder is made under the real startup folder and deleted at the end.
        Dim name As String = "Proj" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim folder As String = Path.Combine(Application.StartupPath, "My RSA Projects", name)
        ' The answerer clicks the accept button of every modal window and records its caption.
        ' Counting captions therefore counts the message boxes shown.
        Using form As New NewProject(), answers As New DialogAnswerer(DialogResult.OK)
            form.Show()
            form.Airport_NameTextBox.Text = "Test Field"
            ' A name already taken is refused, and nothing is made for it.
            form.Project_NameTextBox.Text = "First"
            form.cmdCreateProject.PerformClick()
            ' The duplicate name raised exactly one dialog, and no folder named First was made.
            Assert.Equal({"Database requirement"}, answers.Captions)
            Assert.False(Directory.Exists(Path.Combine(Application.StartupPath, "My RSA Projects", "First")))
            form.Project_NameTextBox.Text = name
            form.cmdCreateProject.PerformClick()
            ' The successful create adds one more dialog. Its caption is not checked.
            Assert.Equal(2, answers.Captions.Count)
        End Using
        Dim id As Object = Scalar(gdbmainname, "SELECT [Project ID] FROM Projects WHERE [Project Name] = ?", name)
        ' SQLite hands integers back as Int64, hence 2L. The value is compared with a Long
        ' conversion of gnumprojectID on the next line.
        Assert.Equal(2L, id)
        Assert.Equal(CLng(gnumprojectID), id)
        Assert.Equal("First", Scalar(gdbmainname, "SELECT [Project Name] FROM Projects WHERE [Project ID] = 1"))
        Assert.Equal(name, gstrprojectfolder)
        Assert.Equal("Test Field", gstrairportname)
        ' Built by string concatenation with backslashes, so the global must match this exact
        ' form.
        Assert.Equal(Application.StartupPath & "\My RSA Projects\" & name & "\" & name & ".mdb", gdbproject)
        Assert.True(File.Exists(Path.Combine(folder, name & ".mdb")))
        Assert.True(Directory.Exists(Path.Combine(folder, "RSA Drawings")))
        Directory.Delete(folder, True)
    End Sub

    <Fact>
    Public Sub AirportDataForNewProjectSavesDefaultGrowthAndTLS()
        ' Project 7 has no Project_Characteristics row. Showing the form with gbolNewProject set
        ' is expected to insert defaults and clear the flag.
        NewScratch(7)
        gbolNewProject = True
        Using form As New AirportData()
            form.Show()
        End Using
        Assert.False(gbolNewProject)
        ' printf('%.0E') renders TLS 0.000001 as 1E-06, so the comparison does not depend on how
        ' the REAL value would print.
        Assert.Equal("2.5|1E-06", Scalar(gdbmainname, "SELECT Growth || '|' || printf('%.0E', TLS) FROM Project_Characteristics WHERE [Project ID] = 7"))
    End Sub

    <Fact>
    Public Sub AirportDataAddsRunwaysWithLdaAndRejectsShortId()
        NewScratch(3)
        Sql(gdbmainname, "INSERT INTO Project_Characteristics ([Project ID], Growth, TLS) VALUES (3, 2.5, 0.000001)")
        Using form As New AirportData(), answers As New DialogAnswerer(DialogResult.OK)
            form.Show()
            form.cmdAddRWY.PerformClick()
            form.RWY_IDTextBox.Text = "09"
            form.ASDATextBox.Text = "9000"
            form.DispThrTextBox.Text = "1000"
            form.cmdSaveRWY.PerformClick()

            ' A blank threshold counts as 0; a 1-character ID is refused until corrected.
            form.cmdAddRWY.PerformClick()
            form.RWY_IDTextBox.Text = "2"
            form.ASDATextBox.Text = "8800"
            form.cmdSaveRWY.PerformClick()
            ' Only the 1-character ID raised a dialog. Nothing was written for it, since the row
            ' count stays 1.
            Assert.Equal({"Database requirement"}, answers.Captions)
            Assert.Equal(1L, Scalar(gdbmainname, "SELECT count(*) FROM RWY_Characteristics"))
            form.RWY_IDTextBox.Text = "27"
            form.cmdSaveRWY.PerformClick()
        End Using
        ' The subquery's ORDER BY fixes the group_concat order. LDA is ASDA minus DispThr: 9000 −
        ' 1000 = 8000 for 09, and 8800 − 0 = 8800 for 27.
        Assert.Equal("3|09|9000.0|1000.0|8000.0 3|27|8800.0|0.0|8800.0", Scalar(gdbmainname, "SELECT group_concat([Project ID] || '|' || RWY_ID || '|' || ASDA || '|' || DispThr || '|' || LDA, ' ') FROM (SELECT * FROM RWY_Characteristics ORDER BY RWY_ID)"))
    End Sub

    <Fact>
    Public Sub AirportDataRunwayButtonsTakeBlankInputWithoutCrashOrStrayRow()
        NewScratch(4)
        ' With Yes as the answer, the accept-button branch is skipped, so every dialog is closed
        ' by setting its DialogResult to Yes.
        Using form As New AirportData(), answers As New DialogAnswerer(DialogResult.Yes)
            form.Show()
            ' Delete with no runway shown removes nothing.
            form.cmdDeleteRWY.PerformClick()
            ' Add, then Save with a blank ID cancels the new row.
            form.cmdAddRWY.PerformClick()
            form.cmdSaveRWY.PerformClick()
            ' The navigator's save item is clicked so the count reflects the stored table, not
            ' only the form's rows.
            form.Project_CharacteristicsBindingNavigatorSaveItem.PerformClick()
            Assert.Equal(0L, Scalar(gdbmainname, "SELECT count(*) FROM RWY_Characteristics"))
            ' A blank ASDA is refused until typed.
            form.cmdAddRWY.PerformClick()
            form.RWY_IDTextBox.Text = "09"
            form.cmdSaveRWY.PerformClick()
            Assert.Equal({"Database change", "Database requirement"}, answers.Captions)
            form.ASDATextBox.Text = "9000"
            form.cmdSaveRWY.PerformClick()
            form.Project_CharacteristicsBindingNavigatorSaveItem.PerformClick()
        End Using
        ' No threshold was typed, so LDA equals the ASDA of 9000, and only one runway row exists.
        Assert.Equal("09|9000.0", Scalar(gdbmainname, "SELECT group_concat(RWY_ID || '|' || LDA) FROM RWY_Characteristics"))
    End Sub

    <Fact>
    Public Sub AirportDataShowsStoredProjectAndDoneSavesTypedValues()
        NewScratch(3)
        AddAirport()
        ' This row belongs to project 1, with elevation 10. The form must show project 3's
        ' elevation of 100, written by AddAirport.
        Sql(gdbmainname, "INSERT INTO Project_Characteristics ([Project ID], Airport_Elevation, Growth, TLS) VALUES (1, 10, 2.5, 0.000001)")
        Using form As New AirportData()
            form.Show()
            Assert.Equal({"3", "100"}, {form.Project_IDTextBox.Text, form.Airport_ElevationTextBox.Text})
            ' RSA Geometric Layout, opened meanwhile, stores a width that Done must not overwrite.
            Using layout As New RSALayout()
                layout.Show()
                layout.Side_RSA_right_widthTextBox.Text = "400"
                layout.cmdDone.PerformClick()
            End Using
            form.AnalystTextBox.Text = "Typed Analyst"
            ' A blank elevation is stored as NULL, which ifnull turns into the empty field between
            ' "||". "150,000" with a separator is stored as 150000.0.
            form.Airport_ElevationTextBox.Text = ""
            form.Apt_Annual_VolumeTextBox.Text = "150,000"
            form.Airport_HubCheckBox.Checked = True
            form.cmdDone.PerformClick()
            Assert.False(form.Visible)
        End Using
        ' The checked hub box is stored as 1 and the untouched commuter box as 0.
        Assert.Equal("Typed Analyst||150000.0|1|0", Scalar(gdbmainname, "SELECT Analyst || '|' || ifnull(Airport_Elevation, '') || '|' || Apt_Annual_Volume || '|' || Airport_Hub || '|' || Airport_Commuter_Op FROM Project_Characteristics WHERE [Project ID] = 3"))
        Assert.Equal(400.0, CDbl(Scalar(gdbmainname, "SELECT Side_RSA_right_width FROM RWY_Characteristics WHERE RWY_ID = '09'")))
    End Sub

    <Fact>
    Public Sub ModelParametersShowsFrequencyRowsAndVeerOffLocationRows()
        NewScratch()
        Using form As New ModelParameters()
            form.Show()
            Assert.Equal(5, form.Frequency_Model_ParametersBindingSource.Count)
            form.TabControl1.SelectedTab = form.TabPage3
            ' Pending messages are processed so whatever the tab change triggers has run before
            ' the binding source is counted.
            Application.DoEvents()
            Assert.Equal(10, form.Location_Probability_Model_ParametersBindingSource.Count)
        End Using
    End Sub

    <Fact>
    Public Sub RSALayoutNewVeerOffDrawingHoldsLengthAndScaleAndIsStored()
        NewScratch()
        AddAirport()
        Dim drawings As String = Path.Combine(Application.StartupPath, "My RSA Projects", gstrprojectfolder, "RSA Drawings")
        Directory.CreateDirectory(drawings)
        ' With FileName set, the answerer types this path into any file dialog and clicks Open or
        ' Save.
        Using form As New RSALayout(), answers As New DialogAnswerer(DialogResult.OK) With {.FileName = Path.Combine(drawings, "Side RSA 09-27.xlsx")}
            ' On the runway the list shows when the window opens, 09.
            form.Show()
            ' A width that is no number is asked for before any drawing is made.
            form.Side_RSA_right_widthTextBox.Text = "25O"
            form.cmdNewVO.PerformClick()
            Assert.Equal({"Data required"}, answers.Captions)
            form.Side_RSA_right_widthTextBox.Text = "250"
            form.cmdNewVO.PerformClick()
        End Using
        ' The opposite end's row names the drawing; the selected end's row gets it through its binding.
        Assert.Equal("Side RSA 09-27.xlsx", Scalar(gdbmainname, "SELECT RSA_file_veeroff FROM RWY_Characteristics WHERE RWY_ID = '27'"))
        ' The workbook the form saved is opened through Excel interop to read back its cells.
        Dim xl As New Microsoft.Office.Interop.Excel.Application
        Dim ws As Microsoft.Office.Interop.Excel.Worksheet = xl.Workbooks.Open(Path.Combine(drawings, "Side RSA 09-27.xlsx")).Worksheets(1)
        ' ASDA 9000 ft; widths of 250 ft give 5 ft a column.
        Assert.Equal({9000.0, 5.0, 9.0}, {ws.Range("N3").Value, ws.Range("E3").Value, ws.Range("BI1").Value})
        xl.Quit()
        ' Deletes the scratch project folder, which is the parent of RSA Drawings.
        Directory.Delete(Path.GetDirectoryName(drawings), True)
    End Sub

    <Fact>
    Public Sub AircraftDatabaseShowsTypesAndSavesAddedEditedAndDeletedOnes()
        NewScratch()
        Using form As New AircraftDatabase()
            form.Show()
            Dim rows = form.DataGridView1.Rows.Cast(Of DataGridViewRow)()
            ' The grid's placeholder new row is excluded. Scalar's Int64 count is compared with
            ' the row count converted by CLng.
            Assert.Equal(Scalar(gdbmainname, "SELECT count(*) FROM Aircraft"), CLng(rows.Count(Function(r) Not r.IsNewRow)))
            Dim b738 As DataGridViewRow = rows.First(Function(r) "B738".Equals(r.Cells(0).Value))
            Assert.Equal(Scalar(gdbmainname, "SELECT MTOW FROM Aircraft WHERE ICAO_Code = 'B738'"), b738.Cells("MTOWDataGridViewTextBoxColumn").Value)
            b738.Cells("WingspanDataGridViewTextBoxColumn").Value = 112.6
            form.DataGridView1.Rows.Remove(rows.First(Function(r) "C172".Equals(r.Cells(0).Value)))
            ' Values go in column order. The expected string shows 60.0 as the wingspan and True
            ' as the Commuter flag, stored as 1.
            form.DataGridView1.Rows.Add("ZZZZ", "ZZ1", 40000.0, 60.0, "L2T", True, 3000.0, 3500.0)
            form.cmdSave.PerformClick()
        End Using
        ' C172 is missing from the result, which shows the deletion was saved. B738 keeps Commuter
        ' 0 with its edited wingspan of 112.6.
        Assert.Equal("B738 112.6 0|ZZZZ 60.0 1", Scalar(gdbmainname, "SELECT group_concat(ICAO_Code || ' ' || Wingspan || ' ' || Commuter, '|') FROM Aircraft WHERE ICAO_Code IN ('B738', 'ZZZZ', 'C172')"))
    End Sub

End Class
