Imports System.IO

''' <summary>
''' Saves the loaded project under a new name: a new Projects row, a copy of the project folder with
''' its database renamed, and copies of its airport and runway rows; the copy is then loaded.
''' </summary>
Public Class SaveAs

    Private Sub SaveAs_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' gdbproject stays empty until a project is loaded, so there is nothing to copy.
        If gdbproject = "" Then
            MessageBox.Show("No project has been loaded. Please select a project prior to save it under a new name.", "Project is required", _
                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.Close()
            Exit Sub
        End If
        Me.ProjectsTableAdapter.Fill(Me.ZENVIREL408_mainDataSet.Projects)
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Dim strName As String = Project_NameTextBox.Text
        Dim projects As DataTable = ZENVIREL408_mainDataSet.Projects
        ' The name becomes the folder and file name, as in NewProject.
        If strName = "" Or strName.Contains(" ") Then
            MessageBox.Show("Project name must not be empty or have space in between words.", "Database requirement", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        ' Single quotes are doubled so that a name containing an apostrophe cannot break the
        ' filter expression. The check runs against the rows filled when the window loaded.
        If projects.Select("[Project Name] = '" & strName.Replace("'", "''") & "'").Length > 0 Then
            MessageBox.Show("Project name must be different than existing projects.", "Database requirement", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' The (0) index requires the current project's row to be among the rows filled at load; if
        ' none matches, indexing the empty array throws.
        Dim source As DataRow = projects.Select("[Project ID] = " & gnumprojectID)(0)
        Dim copy As DataRow = projects.NewRow()
        ' Every column except the auto-numbered key is copied. The new row therefore keeps its
        ' temporary negative Project ID from the table instead of sharing the source's ID.
        For Each col As DataColumn In projects.Columns
            If Not col.AutoIncrement Then copy(col) = source(col)
        Next
        copy("Project Name") = strName
        copy("File Name") = strName & ".mdb"
        copy("Date File") = Date.Today
        projects.Rows.Add(copy)
        ProjectsTableAdapter.Update(projects)
        ' The copy's Project ID, read after Update, becomes the key of the duplicated
        ' characteristics rows.
        Dim intNewID As Integer = CInt(copy("Project ID"))

        ' The project folder, its drawings and outputs, with the database under the new name.
        Dim strFrom As String = Application.StartupPath & "\My RSA Projects\" & gstrprojectfolder
        Dim strTo As String = Application.StartupPath & "\My RSA Projects\" & strName
        ' The whole folder is copied, including the database under its old file name. The move
        ' then gives it the name stored in the new row's File Name.
        My.Computer.FileSystem.CopyDirectory(strFrom, strTo)
        File.Move(strTo & "\" & Path.GetFileName(gdbproject), strTo & "\" & strName & ".mdb")

        Dim pc As New ZENVIREL408_mainDataSetTableAdapters.Project_CharacteristicsTableAdapter
        Dim rwy As New ZENVIREL408_mainDataSetTableAdapters.RWY_CharacteristicsTableAdapter
        ' Both tables are refilled, and earlier contents are cleared first, so that Select finds
        ' the source project's rows as stored.
        pc.Fill(ZENVIREL408_mainDataSet.Project_Characteristics)
        rwy.Fill(ZENVIREL408_mainDataSet.RWY_Characteristics)
        For Each table As DataTable In {ZENVIREL408_mainDataSet.Project_Characteristics, ZENVIREL408_mainDataSet.RWY_Characteristics}
            ' Select returns an array, so rows added inside the loop are not visited again and
            ' cannot be copied twice.
            For Each row As DataRow In table.Select("[Project ID] = " & gnumprojectID)
                Dim newRow As DataRow = table.NewRow()
                ' ItemArray copies every value, RWY_ID included, and only the Project ID is
                ' replaced. The (Project ID, RWY_ID) key therefore stays unique for the new
                ' project.
                newRow.ItemArray = row.ItemArray
                newRow("Project ID") = intNewID
                table.Rows.Add(newRow)
            Next
        Next
        pc.Update(ZENVIREL408_mainDataSet.Project_Characteristics)
        rwy.Update(ZENVIREL408_mainDataSet.RWY_Characteristics)

        ' The copy becomes the loaded project, so later work changes the new project and not the
        ' original.
        ProjectList.LoadProject(copy)
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

End Class
