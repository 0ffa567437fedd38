<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ViewWeather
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
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.lblTotRecords = New System.Windows.Forms.Label
        Me.cmdImportClimate = New System.Windows.Forms.Button
        Me.cmdOpen = New System.Windows.Forms.Button
        Me.cmdCreateNew = New System.Windows.Forms.Button
        Me.cmdDone = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(12, 12)
        Me.DataGridView1.Size = New System.Drawing.Size(760, 350)
        Me.DataGridView1.TabIndex = 0
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        '
        'lblTotRecords
        '
        Me.lblTotRecords.Location = New System.Drawing.Point(12, 370)
        Me.lblTotRecords.Size = New System.Drawing.Size(300, 20)
        Me.lblTotRecords.TabIndex = 0
        Me.lblTotRecords.Text = "Total number of records: 0"
        Me.lblTotRecords.Name = "lblTotRecords"
        '
        'cmdImportClimate
        '
        Me.cmdImportClimate.Location = New System.Drawing.Point(12, 400)
        Me.cmdImportClimate.Size = New System.Drawing.Size(156, 44)
        Me.cmdImportClimate.TabIndex = 1
        Me.cmdImportClimate.Text = "Import Data from Existing File"
        Me.cmdImportClimate.UseVisualStyleBackColor = True
        Me.cmdImportClimate.Name = "cmdImportClimate"
        '
        'cmdOpen
        '
        Me.cmdOpen.Location = New System.Drawing.Point(174, 400)
        Me.cmdOpen.Size = New System.Drawing.Size(156, 44)
        Me.cmdOpen.TabIndex = 2
        Me.cmdOpen.Text = "Edit Existing Input File"
        Me.cmdOpen.UseVisualStyleBackColor = True
        Me.cmdOpen.Name = "cmdOpen"
        '
        'cmdCreateNew
        '
        Me.cmdCreateNew.Location = New System.Drawing.Point(336, 400)
        Me.cmdCreateNew.Size = New System.Drawing.Size(156, 44)
        Me.cmdCreateNew.TabIndex = 3
        Me.cmdCreateNew.Text = "Create New Input File"
        Me.cmdCreateNew.UseVisualStyleBackColor = True
        Me.cmdCreateNew.Name = "cmdCreateNew"
        '
        'cmdDone
        '
        Me.cmdDone.Location = New System.Drawing.Point(687, 406)
        Me.cmdDone.Size = New System.Drawing.Size(85, 32)
        Me.cmdDone.TabIndex = 4
        Me.cmdDone.Text = "Done"
        Me.cmdDone.UseVisualStyleBackColor = True
        Me.cmdDone.Name = "cmdDone"
        '
        'ViewWeather
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 460)
        Me.Controls.Add(Me.cmdDone)
        Me.Controls.Add(Me.cmdCreateNew)
        Me.Controls.Add(Me.cmdOpen)
        Me.Controls.Add(Me.cmdImportClimate)
        Me.Controls.Add(Me.lblTotRecords)
        Me.Controls.Add(Me.DataGridView1)
        Me.Name = "ViewWeather"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Weather Database"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents lblTotRecords As System.Windows.Forms.Label
    Friend WithEvents cmdImportClimate As System.Windows.Forms.Button
    Friend WithEvents cmdOpen As System.Windows.Forms.Button
    Friend WithEvents cmdCreateNew As System.Windows.Forms.Button
    Friend WithEvents cmdDone As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
End Class
