''' <summary>
''' The aircraft database of the main database, in a grid where rows can be added, edited and
''' deleted; Save writes the changes.
''' </summary>
Public Class AircraftDatabase

    Private Sub AircraftDatabase_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.AircraftTableAdapter.Fill(Me.ZENVIREL408_mainDataSet.Aircraft)
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Me.DataGridView1.EndEdit()
        Me.AircraftBindingSource.EndEdit()
        Me.AircraftTableAdapter.Update(Me.ZENVIREL408_mainDataSet.Aircraft)
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

End Class
