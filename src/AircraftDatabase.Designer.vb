<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AircraftDatabase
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
        Me.components = New System.ComponentModel.Container
        Me.ZENVIREL408_mainDataSet = New GARVOLIA.ZENVIREL408_mainDataSet
        Me.AircraftBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.AircraftTableAdapter = New GARVOLIA.ZENVIREL408_mainDataSetTableAdapters.AircraftTableAdapter
        CType(Me.ZENVIREL408_mainDataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AircraftBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'ZENVIREL408_mainDataSet
        '
        Me.ZENVIREL408_mainDataSet.DataSetName = "ZENVIREL408_mainDataSet"
        Me.ZENVIREL408_mainDataSet.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'AircraftBindingSource
        '
        Me.AircraftBindingSource.DataMember = "Aircraft"
        Me.AircraftBindingSource.DataSource = Me.ZENVIREL408_mainDataSet
        '
        'AircraftTableAdapter
        '
        Me.AircraftTableAdapter.ClearBeforeFill = True
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.cmdSave = New System.Windows.Forms.Button
        Me.cmdClose = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = True
        Me.DataGridView1.AllowUserToDeleteRows = True
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(12, 12)
        Me.DataGridView1.Size = New System.Drawing.Size(760, 350)
        Me.DataGridView1.TabIndex = 0
        Me.DataGridView1.AutoGenerateColumns = True
        Me.DataGridView1.DataSource = Me.AircraftBindingSource
        Me.DataGridView1.Name = "DataGridView1"
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(596, 374)
        Me.cmdSave.Size = New System.Drawing.Size(85, 32)
        Me.cmdSave.TabIndex = 1
        Me.cmdSave.Text = "Save"
        Me.cmdSave.UseVisualStyleBackColor = True
        Me.cmdSave.Name = "cmdSave"
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(687, 374)
        Me.cmdClose.Size = New System.Drawing.Size(85, 32)
        Me.cmdClose.TabIndex = 2
        Me.cmdClose.Text = "Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        Me.cmdClose.Name = "cmdClose"
        '
        'AircraftDatabase
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 420)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.DataGridView1)
        CType(Me.ZENVIREL408_mainDataSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AircraftBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CancelButton = Me.cmdClose
        Me.Name = "AircraftDatabase"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Aircraft Database"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents ZENVIREL408_mainDataSet As GARVOLIA.ZENVIREL408_mainDataSet
    Friend WithEvents AircraftBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents AircraftTableAdapter As GARVOLIA.ZENVIREL408_mainDataSetTableAdapters.AircraftTableAdapter
End Class
