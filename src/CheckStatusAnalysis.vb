''' <summary>
''' Fills runway characteristics and projects into the shared dataset, then filters both bindings to
''' the project whose ID is in gnumprojectID.
''' </summary>
Public Class CheckStatusAnalysis

    Private Sub ProjectsBindingNavigatorSaveItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Validate()
        ' Validate and EndEdit commit pending edits into the Projects table first; otherwise
        ' Update would not write them.
        Me.ProjectsBindingSource.EndEdit()
        Me.ProjectsTableAdapter.Update(Me.ZENVIREL408_mainDataSet.Projects)

    End Sub
    Private Sub CheckStatusAnalysis_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.RWY_CharacteristicsTableAdapter.Fill(Me.ZENVIREL408_mainDataSet.RWY_Characteristics)
        Me.ProjectsTableAdapter.Fill(Me.ZENVIREL408_mainDataSet.Projects)

        ' gnumprojectID must be set before the form loads; a value of 7 yields "[Project ID] = 7".
        ProjectsBindingSource.Filter = "[Project ID] = " & Convert.ToString(gnumprojectID)
        RWY_CharacteristicsBindingSource.Filter = "[Project ID] = " & Convert.ToString(gnumprojectID)
    End Sub

    Private Sub cmdDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDone.Click
        Close()
    End Sub
End Class
