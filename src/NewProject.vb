' Sets up a new project. On load, the form adds a blank row to the bound Projects table. Create
' saves that row, copies a template database into a per-project folder, stores the new project in
' shared globals and opens the airport data dialog. The save handler also acts as the name check:
' if the update fails, it cancels the edit and suggests the name with "1" appended, and Create
' stops while the data set still has changes.
Imports System.IO

Public Class NewProject

    ' Mono does not write bound text to the data source on Validate; this does.
    Friend Shadows Function Validate() As Boolean
        Return ValidateBindings(Me)
    End Function

    Private Sub ProjectsBindingNavigatorSaveItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProjectsBindingNavigatorSaveItem.Click
        ' Any error in Validate, EndEdit or Update jumps to cancel, and the message there always
        ' reports a duplicate name.
        On Error GoTo cancel
        Me.Validate()
        Me.ProjectsBindingSource.EndEdit()
        Me.ProjectsTableAdapter.Update(Me.ZENVIREL408_mainDataSet.Projects)

        Exit Sub

cancel:
        ProjectsBindingSource.CancelEdit()
        MessageBox.Show("Project name must be different than existing projects. " & _
        "Sugested name: " & Project_NameTextBox.Text & "1", _
        "Database requirement", MessageBoxButtons.OK, MessageBoxIcon.Error)
        ' For example, "Runway" becomes "Runway1", so pressing Create again retries with that
        ' name.
        Project_NameTextBox.Text = Project_NameTextBox.Text & "1"
        File_NameTextBox.Text = " "
    End Sub

    Private Sub NewProject_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ConvertBindingsAsNet(Me)
        Me.ProjectsTableAdapter.Fill(Me.ZENVIREL408_mainDataSet.Projects)
        ' This blank row is the one Create fills in and saves.
        Me.ProjectsBindingSource.AddNew()
        ' Mono stays on the current row after AddNew; .NET moves to the new one.
        Me.ProjectsBindingSource.Position = Me.ProjectsBindingSource.Count - 1
        ' Create is enabled only by the TextChanged handler below, once the name changes and
        ' contains no space.
        Me.cmdCreateProject.Enabled = False
    End Sub
    
    Private Sub cmdCreateProject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCreateProject.Click
        Dim speFile As String
        Dim stadatabase As String
        Dim Airport As AirportData

        'Set standard database to be copied
        stadatabase = Application.StartupPath & "\Template - RSA Project Database.mdb"

        'Create project folder to begin project set up
        gstrprojectfolder = Project_NameTextBox.Text
        ' An empty name stops here, before any row is saved or any folder is created.
        If gstrprojectfolder = vbNullString Then
            MessageBox.Show("Please enter a project name.", "Database requirement", _
                        MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Date_FileTextBox.Text = Date.Today
        File_NameTextBox.Text = Project_NameTextBox.Text & ".mdb"
        ' PerformClick runs the save handler before returning, so the HasChanges check on the next
        ' line sees its outcome.
        ProjectsBindingNavigatorSaveItem.PerformClick()
        ' A row still unsaved means the save failed; the suggested name waits for another Create.
        If Me.ZENVIREL408_mainDataSet.HasChanges() Then Exit Sub

        If Not Directory.Exists(Application.StartupPath & "\My RSA Projects\" & gstrprojectfolder) Then
            Directory.CreateDirectory(Application.StartupPath & "\My RSA Projects\" & gstrprojectfolder)
        End If
        If Not Directory.Exists(Application.StartupPath & "\My RSA Projects\" & gstrprojectfolder & "\RSA Drawings\") Then
            Directory.CreateDirectory(Application.StartupPath & "\My RSA Projects\" & gstrprojectfolder & "\RSA Drawings\")
        End If

        ' For project "Runway", both paths end in "\My RSA Projects\Runway\Runway.mdb".
        speFile = Application.StartupPath & "\My RSA Projects\" & gstrprojectfolder & "\" & File_NameTextBox.Text
        gdbproject = Application.StartupPath & "\My RSA Projects\" & gstrprojectfolder & "\" & File_NameTextBox.Text

        'Copy the template database, overwriting any existing file.
        File.Copy(stadatabase, speFile, True)

        ' Refilling reloads the saved rows, so after moving to the last one, Project_IDTextBox
        ' shows an ID for the CInt below; this relies on the new project being last.
        ProjectsTableAdapter.Fill(Me.ZENVIREL408_mainDataSet.Projects)
        ProjectsBindingNavigator.MoveLastItem.PerformClick()

        frmMain.Text = "Runway Safety Area Probability Analysis - " & Airport_NameTextBox.Text
        gnumprojectID = CInt(Project_IDTextBox.Text)
        gstrairportname = Airport_NameTextBox.Text
        gbolNewProject = True
        Airport = New AirportData
        ' The dialog is modal, so this form closes only after AirportData returns.
        Airport.ShowDialog(Me)
        Me.Close()


    End Sub

    Private Sub Project_NameTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Project_NameTextBox.TextChanged
        ' This runs on every edit, so typing a space shows the message each time the text changes
        ' while a space remains.
        If Project_NameTextBox.Text.Contains(" ") Then
            MessageBox.Show("Project name must not have space in between words.", _
        "Database requirement", MessageBoxButtons.OK, MessageBoxIcon.Error)
            cmdCreateProject.Enabled = False
        Else
            cmdCreateProject.Enabled = True
        End If
    End Sub

End Class
