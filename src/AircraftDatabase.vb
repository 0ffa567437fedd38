''' <summary>
''' The aircraft database of the main database, in a grid where rows can be added, edited and
''' deleted; Save writes the changes.
''' </summary>
Public Class AircraftDatabase

    ' Mono's grid cannot add rows to a bound table, so the grid holds a copy of the rows and Save
    ' writes them back.
    Private Sub AircraftDatabase_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.AircraftTableAdapter.Fill(Me.ZENVIREL408_mainDataSet.Aircraft)
        For Each row As DataRow In Me.ZENVIREL408_mainDataSet.Aircraft.Rows
            Me.DataGridView1.Rows.Add(row.ItemArray)
        Next
    End Sub

    ''' <summary>
    ''' A grid row updates the aircraft of its ICAO code or adds one; an aircraft with no grid row is
    ''' deleted. The new row at the bottom, and a row with no ICAO code, are not saved.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Me.DataGridView1.EndEdit()
        Dim aircraft As DataTable = Me.ZENVIREL408_mainDataSet.Aircraft
        Dim kept As New List(Of DataRow)
        For Each gridRow As DataGridViewRow In Me.DataGridView1.Rows
            If Not gridRow.IsNewRow AndAlso gridRow.Cells(0).Value IsNot Nothing Then
                Dim values() As Object = gridRow.Cells.Cast(Of DataGridViewCell)().Select(Function(c) If(c.Value, DBNull.Value)).ToArray()
                Dim row As DataRow = aircraft.Rows.Find(values(0))
                If row Is Nothing Then row = aircraft.Rows.Add(values) Else row.ItemArray = values
                kept.Add(row)
            End If
        Next
        For Each row As DataRow In aircraft.Rows.Cast(Of DataRow)().Except(kept).ToList()
            row.Delete()
        Next
        Me.AircraftTableAdapter.Update(aircraft)
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

End Class
