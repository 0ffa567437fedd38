<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OutputRWYResults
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
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.Label2 = New System.Windows.Forms.Label
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.cmdRWYOutputRisk = New System.Windows.Forms.Button
        Me.cmdRWYOutput = New System.Windows.Forms.Button
        Me.cmdOpenRWYOutput = New System.Windows.Forms.Button
        Me.cmdDone = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(30, 15)
        Me.RadioButton1.Size = New System.Drawing.Size(85, 17)
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "All Runways"
        Me.RadioButton1.UseVisualStyleBackColor = True
        Me.RadioButton1.Name = "RadioButton1"
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(30, 38)
        Me.RadioButton2.Size = New System.Drawing.Size(108, 17)
        Me.RadioButton2.TabIndex = 1
        Me.RadioButton2.Text = "Individual Runway"
        Me.RadioButton2.UseVisualStyleBackColor = True
        Me.RadioButton2.Name = "RadioButton2"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(48, 65)
        Me.Label2.Size = New System.Drawing.Size(70, 20)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Select RWY:"
        Me.Label2.Name = "Label2"
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.Location = New System.Drawing.Point(124, 62)
        Me.ComboBox1.Size = New System.Drawing.Size(101, 21)
        Me.ComboBox1.TabIndex = 3
        Me.ComboBox1.Name = "ComboBox1"
        '
        'cmdRWYOutputRisk
        '
        Me.cmdRWYOutputRisk.Location = New System.Drawing.Point(69, 100)
        Me.cmdRWYOutputRisk.Size = New System.Drawing.Size(156, 44)
        Me.cmdRWYOutputRisk.TabIndex = 4
        Me.cmdRWYOutputRisk.Text = "Create Runway Output for Risk Analysis"
        Me.cmdRWYOutputRisk.UseVisualStyleBackColor = True
        Me.cmdRWYOutputRisk.Name = "cmdRWYOutputRisk"
        '
        'cmdRWYOutput
        '
        Me.cmdRWYOutput.Location = New System.Drawing.Point(144, 0)
        Me.cmdRWYOutput.Size = New System.Drawing.Size(156, 44)
        Me.cmdRWYOutput.TabIndex = 5
        Me.cmdRWYOutput.Text = "Create Runway Output for Normal Analysis"
        Me.cmdRWYOutput.UseVisualStyleBackColor = True
        Me.cmdRWYOutput.Visible = False
        Me.cmdRWYOutput.Name = "cmdRWYOutput"
        '
        'cmdOpenRWYOutput
        '
        Me.cmdOpenRWYOutput.Location = New System.Drawing.Point(69, 170)
        Me.cmdOpenRWYOutput.Size = New System.Drawing.Size(156, 44)
        Me.cmdOpenRWYOutput.TabIndex = 6
        Me.cmdOpenRWYOutput.Text = "Open Existing Runway Output"
        Me.cmdOpenRWYOutput.UseVisualStyleBackColor = True
        Me.cmdOpenRWYOutput.Name = "cmdOpenRWYOutput"
        '
        'cmdDone
        '
        Me.cmdDone.Location = New System.Drawing.Point(103, 270)
        Me.cmdDone.Size = New System.Drawing.Size(85, 32)
        Me.cmdDone.TabIndex = 7
        Me.cmdDone.Text = "Done"
        Me.cmdDone.UseVisualStyleBackColor = True
        Me.cmdDone.Name = "cmdDone"
        '
        'OutputRWYResults
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(302, 330)
        Me.Controls.Add(Me.cmdDone)
        Me.Controls.Add(Me.cmdOpenRWYOutput)
        Me.Controls.Add(Me.cmdRWYOutput)
        Me.Controls.Add(Me.cmdRWYOutputRisk)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.RadioButton2)
        Me.Controls.Add(Me.RadioButton1)
        Me.Name = "OutputRWYResults"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Output Runway Risk"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents cmdRWYOutputRisk As System.Windows.Forms.Button
    Friend WithEvents cmdRWYOutput As System.Windows.Forms.Button
    Friend WithEvents cmdOpenRWYOutput As System.Windows.Forms.Button
    Friend WithEvents cmdDone As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
End Class
