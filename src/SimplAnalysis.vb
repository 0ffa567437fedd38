' Form for editing two veer-off rates held in the shared gdblLDVOFixedRate and gdblTOVOFixedRate.
' On load it shows their values, or default text when a value is zero. On confirmation it checks
' both entries, stores them back and runs SimpleAnalysis before closing.
Imports GARVOLIA.General

Public Class SimplAnalysis

    Private Sub cmdResetProb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdResetProb.Click

        txtLDVO_Prob.Text = "1.195E-6"
        txtTOVO_Prob.Text = "2.590E-7"

    End Sub

    Private Sub SimplAnalysis_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' A stored rate of zero counts as unset, so the form shows the same default text as the
        ' reset button.
        If gdblLDVOFixedRate = 0 Then
            txtLDVO_Prob.Text = "1.195E-6"
        Else
            txtLDVO_Prob.Text = CStr(gdblLDVOFixedRate)
        End If

        If gdblTOVOFixedRate = 0 Then
            txtTOVO_Prob.Text = "2.590E-7"
        Else
            txtTOVO_Prob.Text = CStr(gdblTOVOFixedRate)
        End If

    End Sub

    Private Sub cmdSimplifiedAnalysis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSimplifiedAnalysis.Click

        ' CDbl throws on empty or non-numeric text, so such a rate is asked for again.
        If Not IsNumeric(txtLDVO_Prob.Text) Or Not IsNumeric(txtTOVO_Prob.Text) Then
            MessageBox.Show("Veer-off rates must be numbers.", "Data required", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ' Both rates are stored before SimpleAnalysis is called, so that call runs after these
        ' shared values are updated.
        gdblLDVOFixedRate = CDbl(txtLDVO_Prob.Text)
        gdblTOVOFixedRate = CDbl(txtTOVO_Prob.Text)

        Call SimpleAnalysis()

        Me.Close()

    End Sub

End Class
