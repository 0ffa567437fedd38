' Loads frequency and location-probability model parameters from the database into a typed dataset
' for display across tabs, and has handlers that write location edits back. Both tables fill in
' full on load. Later tab and button handlers refill the same location table with alternate
' queries, so every control bound to it shows the latest query's rows.
Imports System.Data.SqlClient
Public Class ModelParameters

    ''' <summary>
    ''' Validate runs control validation, then EndEdit commits the current row's pending edit into
    ''' the data table so Update sees it as a change; skipping EndEdit would leave that row unsaved.
    ''' </summary>
    Private Sub Location_Probability_Model_ParametersBindingNavigatorSaveItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Validate()
        Me.Location_Probability_Model_ParametersBindingSource.EndEdit()
        Me.Location_Probability_Model_ParametersTableAdapter.Update(Me.ZENVIREL408_mainDataSet.Location_Probability_Model_Parameters)

    End Sub

    Private Sub Location_Probability_Model_ParametersBindingNavigatorSaveItem_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Validate()
        Me.Location_Probability_Model_ParametersBindingSource.EndEdit()
        Me.Location_Probability_Model_ParametersTableAdapter.Update(Me.ZENVIREL408_mainDataSet.Location_Probability_Model_Parameters)

    End Sub

    ''' <summary>
    ''' Both tables are loaded in full before the form shows; the location rows may later be
    ''' replaced by a filtered query.
    ''' </summary>
    Private Sub ModelParameters_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Frequency_Model_ParametersTableAdapter.Fill(Me.ZENVIREL408_mainDataSet.Frequency_Model_Parameters)
        Me.Location_Probability_Model_ParametersTableAdapter.Fill(Me.ZENVIREL408_mainDataSet.Location_Probability_Model_Parameters)
        ' Hiding these toolstrips makes their buttons unreachable, but the FillBy2 query still
        ' runs when TabPage3 is entered.
        Me.FillBy1ToolStrip.Visible = False
        Me.FillBy2ToolStrip.Visible = False
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub FillBy1ToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FillBy1ToolStripButton.Click
        ' Errors from the query are only reported in a message box, not rethrown, so the form
        ' stays open.
        Try
            Me.Location_Probability_Model_ParametersTableAdapter.FillBy1(Me.ZENVIREL408_mainDataSet.Location_Probability_Model_Parameters)
        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub TabPage2_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Me.Location_Probability_Model_ParametersTableAdapter.FillBy1(Me.ZENVIREL408_mainDataSet.Location_Probability_Model_Parameters)
        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub FillBy2ToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FillBy2ToolStripButton.Click
        Try
            Me.Location_Probability_Model_ParametersTableAdapter.FillBy2(Me.ZENVIREL408_mainDataSet.Location_Probability_Model_Parameters)
        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Entering this tab swaps the shared location rows for the FillBy2 result; leaving the tab
    ''' does not restore the earlier rows.
    ''' </summary>
    Private Sub TabPage3_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabPage3.Enter
        Try
            Me.Location_Probability_Model_ParametersTableAdapter.FillBy2(Me.ZENVIREL408_mainDataSet.Location_Probability_Model_Parameters)
        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try

    End Sub
End Class
