''' <summary>
''' Lists the projects of the main database; Open loads the chosen one as NewProject loads a new
''' project.
''' </summary>
Public Class ProjectList

    Private Sub ProjectList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.ProjectsTableAdapter.Fill(Me.ZENVIREL408_mainDataSet.Projects)
    End Sub

    ''' <summary>Sets the globals and the main window's caption for the project of a Projects row.</summary>
    Friend Shared Sub LoadProject(ByVal project As DataRow)
        gnumprojectID = CInt(project("Project ID"))
        gstrprojectfolder = project("Project Name")
        gdbproject = Application.StartupPath & "\My RSA Projects\" & gstrprojectfolder & "\" & project("File Name")
        gstrairportname = project("Airport Name").ToString
        gbolNewProject = False
        frmMain.Text = "Runway Safety Area Probability Analysis - " & gstrairportname
    End Sub

    Private Sub cmdOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpen.Click
        If ProjectsBindingSource.Current IsNot Nothing Then
            LoadProject(CType(ProjectsBindingSource.Current, DataRowView).Row)
        End If
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

End Class
