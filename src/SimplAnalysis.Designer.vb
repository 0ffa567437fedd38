<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SimplAnalysis
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtLDVO_Prob = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtTOVO_Prob = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmdSimplifiedAnalysis = New System.Windows.Forms.Button
        Me.cmdResetProb = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'txtLDVO_Prob
        '
        Me.txtLDVO_Prob.Location = New System.Drawing.Point(155, 112)
        Me.txtLDVO_Prob.Name = "txtLDVO_Prob"
        Me.txtLDVO_Prob.Size = New System.Drawing.Size(100, 20)
        Me.txtLDVO_Prob.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(37, 115)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(114, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Landing Veer-off Rate:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTOVO_Prob
        '
        Me.txtTOVO_Prob.Location = New System.Drawing.Point(155, 138)
        Me.txtTOVO_Prob.Name = "txtTOVO_Prob"
        Me.txtTOVO_Prob.Size = New System.Drawing.Size(100, 20)
        Me.txtTOVO_Prob.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(37, 141)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(114, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Takeoff Veer-off Rate:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(12, 53)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(356, 27)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Use default (ZENVIREL Report 51) veer-off probabilities or enter new values."
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdSimplifiedAnalysis
        '
        Me.cmdSimplifiedAnalysis.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdSimplifiedAnalysis.Location = New System.Drawing.Point(101, 228)
        Me.cmdSimplifiedAnalysis.Name = "cmdSimplifiedAnalysis"
        Me.cmdSimplifiedAnalysis.Size = New System.Drawing.Size(176, 35)
        Me.cmdSimplifiedAnalysis.TabIndex = 4
        Me.cmdSimplifiedAnalysis.Text = "Simplified Risk Analysis"
        Me.cmdSimplifiedAnalysis.UseVisualStyleBackColor = True
        '
        'cmdResetProb
        '
        Me.cmdResetProb.Location = New System.Drawing.Point(282, 112)
        Me.cmdResetProb.Name = "cmdResetProb"
        Me.cmdResetProb.Size = New System.Drawing.Size(82, 46)
        Me.cmdResetProb.TabIndex = 5
        Me.cmdResetProb.Text = "Reset Default Rates"
        Me.cmdResetProb.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(37, 176)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(162, 23)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Rates in veer-offs per operation."
        '
        'SimplAnalysis
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(380, 297)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdResetProb)
        Me.Controls.Add(Me.cmdSimplifiedAnalysis)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtTOVO_Prob)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtLDVO_Prob)
        Me.Name = "SimplAnalysis"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Simplified Analysis"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtLDVO_Prob As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtTOVO_Prob As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmdSimplifiedAnalysis As System.Windows.Forms.Button
    Friend WithEvents cmdResetProb As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
