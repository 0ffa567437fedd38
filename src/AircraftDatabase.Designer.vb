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
        Me.components = New System.ComponentModel.Container()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.ICAOCodeDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IATACodeDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MTOWDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.WingspanDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TypecodeDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CommuterDataGridViewCheckBoxColumn = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.LandingDistDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TakeOffDistDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ZENVIREL408_mainDataSet = New GARVOLIA.ZENVIREL408_mainDataSet()
        Me.AircraftTableAdapter = New GARVOLIA.ZENVIREL408_mainDataSetTableAdapters.AircraftTableAdapter()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ZENVIREL408_mainDataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.AutoGenerateColumns = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ICAOCodeDataGridViewTextBoxColumn, Me.IATACodeDataGridViewTextBoxColumn, Me.MTOWDataGridViewTextBoxColumn, Me.WingspanDataGridViewTextBoxColumn, Me.TypecodeDataGridViewTextBoxColumn, Me.CommuterDataGridViewCheckBoxColumn, Me.LandingDistDataGridViewTextBoxColumn, Me.TakeOffDistDataGridViewTextBoxColumn})
        Me.DataGridView1.Location = New System.Drawing.Point(12, 12)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(760, 350)
        Me.DataGridView1.TabIndex = 0
        '
        'ICAOCodeDataGridViewTextBoxColumn
        '
        Me.ICAOCodeDataGridViewTextBoxColumn.HeaderText = "ICAO Code"
        Me.ICAOCodeDataGridViewTextBoxColumn.Name = "ICAOCodeDataGridViewTextBoxColumn"
        Me.ICAOCodeDataGridViewTextBoxColumn.Width = 70
        '
        'IATACodeDataGridViewTextBoxColumn
        '
        Me.IATACodeDataGridViewTextBoxColumn.HeaderText = "IATA Code"
        Me.IATACodeDataGridViewTextBoxColumn.Name = "IATACodeDataGridViewTextBoxColumn"
        Me.IATACodeDataGridViewTextBoxColumn.Width = 70
        '
        'MTOWDataGridViewTextBoxColumn
        '
        Me.MTOWDataGridViewTextBoxColumn.HeaderText = "MTOW (lb)"
        Me.MTOWDataGridViewTextBoxColumn.Name = "MTOWDataGridViewTextBoxColumn"
        Me.MTOWDataGridViewTextBoxColumn.ValueType = GetType(Double)
        Me.MTOWDataGridViewTextBoxColumn.Width = 90
        '
        'WingspanDataGridViewTextBoxColumn
        '
        Me.WingspanDataGridViewTextBoxColumn.HeaderText = "Wingspan (ft)"
        Me.WingspanDataGridViewTextBoxColumn.Name = "WingspanDataGridViewTextBoxColumn"
        Me.WingspanDataGridViewTextBoxColumn.ValueType = GetType(Double)
        Me.WingspanDataGridViewTextBoxColumn.Width = 90
        '
        'TypecodeDataGridViewTextBoxColumn
        '
        Me.TypecodeDataGridViewTextBoxColumn.HeaderText = "Type Code"
        Me.TypecodeDataGridViewTextBoxColumn.Name = "TypecodeDataGridViewTextBoxColumn"
        Me.TypecodeDataGridViewTextBoxColumn.Width = 70
        '
        'CommuterDataGridViewCheckBoxColumn
        '
        Me.CommuterDataGridViewCheckBoxColumn.HeaderText = "Commuter"
        Me.CommuterDataGridViewCheckBoxColumn.Name = "CommuterDataGridViewCheckBoxColumn"
        Me.CommuterDataGridViewCheckBoxColumn.Width = 70
        '
        'LandingDistDataGridViewTextBoxColumn
        '
        Me.LandingDistDataGridViewTextBoxColumn.HeaderText = "Landing Distance (ft)"
        Me.LandingDistDataGridViewTextBoxColumn.Name = "LandingDistDataGridViewTextBoxColumn"
        Me.LandingDistDataGridViewTextBoxColumn.ValueType = GetType(Double)
        Me.LandingDistDataGridViewTextBoxColumn.Width = 120
        '
        'TakeOffDistDataGridViewTextBoxColumn
        '
        Me.TakeOffDistDataGridViewTextBoxColumn.HeaderText = "Take-Off Distance (ft)"
        Me.TakeOffDistDataGridViewTextBoxColumn.Name = "TakeOffDistDataGridViewTextBoxColumn"
        Me.TakeOffDistDataGridViewTextBoxColumn.ValueType = GetType(Double)
        Me.TakeOffDistDataGridViewTextBoxColumn.Width = 120
        '
        'ZENVIREL408_mainDataSet
        '
        Me.ZENVIREL408_mainDataSet.DataSetName = "ZENVIREL408_mainDataSet"
        Me.ZENVIREL408_mainDataSet.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'AircraftTableAdapter
        '
        Me.AircraftTableAdapter.ClearBeforeFill = True
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(596, 374)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(85, 32)
        Me.cmdSave.TabIndex = 1
        Me.cmdSave.Text = "Save"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(687, 374)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(85, 32)
        Me.cmdClose.TabIndex = 2
        Me.cmdClose.Text = "Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'AircraftDatabase
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(784, 420)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.DataGridView1)
        Me.Name = "AircraftDatabase"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Aircraft Database"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ZENVIREL408_mainDataSet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents ICAOCodeDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IATACodeDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MTOWDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents WingspanDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TypecodeDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CommuterDataGridViewCheckBoxColumn As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents LandingDistDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TakeOffDistDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ZENVIREL408_mainDataSet As GARVOLIA.ZENVIREL408_mainDataSet
    Friend WithEvents AircraftTableAdapter As GARVOLIA.ZENVIREL408_mainDataSetTableAdapters.AircraftTableAdapter
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
End Class
