<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CheckStatusAnalysis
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
        Dim Airport_NameLabel As System.Windows.Forms.Label
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim Airport_CodeLabel As System.Windows.Forms.Label
        Dim Project_NameLabel As System.Windows.Forms.Label
        Dim Project_IDLabel As System.Windows.Forms.Label
        Me.ZENVIREL408_mainDataSet = New GARVOLIA.ZENVIREL408_mainDataSet
        Me.ProjectsBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.ProjectsTableAdapter = New GARVOLIA.ZENVIREL408_mainDataSetTableAdapters.ProjectsTableAdapter
        Me.Airport_NameTextBox = New System.Windows.Forms.TextBox
        Me.Airport_CodeTextBox = New System.Windows.Forms.TextBox
        Me.Project_NameTextBox = New System.Windows.Forms.TextBox
        Me.Project_IDTextBox = New System.Windows.Forms.TextBox
        Me.RWY_CharacteristicsBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.RWY_CharacteristicsTableAdapter = New GARVOLIA.ZENVIREL408_mainDataSetTableAdapters.RWY_CharacteristicsTableAdapter
        Me.RWY_CharacteristicsDataGridView = New System.Windows.Forms.DataGridView
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewCheckBoxColumn1 = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.DataGridViewCheckBoxColumn3 = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.cmdDone = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Airport_NameLabel = New System.Windows.Forms.Label
        Airport_CodeLabel = New System.Windows.Forms.Label
        Project_NameLabel = New System.Windows.Forms.Label
        Project_IDLabel = New System.Windows.Forms.Label
        CType(Me.ZENVIREL408_mainDataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ProjectsBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RWY_CharacteristicsBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RWY_CharacteristicsDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Airport_NameLabel
        '
        Airport_NameLabel.AutoSize = True
        Airport_NameLabel.Location = New System.Drawing.Point(47, 87)
        Airport_NameLabel.Name = "Airport_NameLabel"
        Airport_NameLabel.Size = New System.Drawing.Size(71, 13)
        Airport_NameLabel.TabIndex = 1
        Airport_NameLabel.Text = "Airport Name:"
        '
        'Airport_CodeLabel
        '
        Airport_CodeLabel.AutoSize = True
        Airport_CodeLabel.Location = New System.Drawing.Point(50, 113)
        Airport_CodeLabel.Name = "Airport_CodeLabel"
        Airport_CodeLabel.Size = New System.Drawing.Size(68, 13)
        Airport_CodeLabel.TabIndex = 3
        Airport_CodeLabel.Text = "Airport Code:"
        '
        'Project_NameLabel
        '
        Project_NameLabel.AutoSize = True
        Project_NameLabel.Location = New System.Drawing.Point(44, 61)
        Project_NameLabel.Name = "Project_NameLabel"
        Project_NameLabel.Size = New System.Drawing.Size(74, 13)
        Project_NameLabel.TabIndex = 5
        Project_NameLabel.Text = "Project Name:"
        '
        'Project_IDLabel
        '
        Project_IDLabel.AutoSize = True
        Project_IDLabel.Location = New System.Drawing.Point(61, 35)
        Project_IDLabel.Name = "Project_IDLabel"
        Project_IDLabel.Size = New System.Drawing.Size(57, 13)
        Project_IDLabel.TabIndex = 7
        Project_IDLabel.Text = "Project ID:"
        '
        'ZENVIREL408_mainDataSet
        '
        Me.ZENVIREL408_mainDataSet.DataSetName = "ZENVIREL408_mainDataSet"
        Me.ZENVIREL408_mainDataSet.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'ProjectsBindingSource
        '
        Me.ProjectsBindingSource.DataMember = "Projects"
        Me.ProjectsBindingSource.DataSource = Me.ZENVIREL408_mainDataSet
        '
        'ProjectsTableAdapter
        '
        Me.ProjectsTableAdapter.ClearBeforeFill = True
        '
        'Airport_NameTextBox
        '
        Me.Airport_NameTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ProjectsBindingSource, "Airport Name", True))
        Me.Airport_NameTextBox.Location = New System.Drawing.Point(124, 84)
        Me.Airport_NameTextBox.Name = "Airport_NameTextBox"
        Me.Airport_NameTextBox.Size = New System.Drawing.Size(242, 20)
        Me.Airport_NameTextBox.TabIndex = 3
        '
        'Airport_CodeTextBox
        '
        Me.Airport_CodeTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ProjectsBindingSource, "Airport Code", True))
        Me.Airport_CodeTextBox.Location = New System.Drawing.Point(124, 110)
        Me.Airport_CodeTextBox.Name = "Airport_CodeTextBox"
        Me.Airport_CodeTextBox.Size = New System.Drawing.Size(57, 20)
        Me.Airport_CodeTextBox.TabIndex = 4
        '
        'Project_NameTextBox
        '
        Me.Project_NameTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ProjectsBindingSource, "Project Name", True))
        Me.Project_NameTextBox.Location = New System.Drawing.Point(124, 58)
        Me.Project_NameTextBox.Name = "Project_NameTextBox"
        Me.Project_NameTextBox.Size = New System.Drawing.Size(143, 20)
        Me.Project_NameTextBox.TabIndex = 2
        '
        'Project_IDTextBox
        '
        Me.Project_IDTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ProjectsBindingSource, "Project ID", True))
        Me.Project_IDTextBox.Location = New System.Drawing.Point(124, 32)
        Me.Project_IDTextBox.Name = "Project_IDTextBox"
        Me.Project_IDTextBox.Size = New System.Drawing.Size(57, 20)
        Me.Project_IDTextBox.TabIndex = 6
        '
        'RWY_CharacteristicsBindingSource
        '
        Me.RWY_CharacteristicsBindingSource.DataMember = "RWY_Characteristics"
        Me.RWY_CharacteristicsBindingSource.DataSource = Me.ZENVIREL408_mainDataSet
        '
        'RWY_CharacteristicsTableAdapter
        '
        Me.RWY_CharacteristicsTableAdapter.ClearBeforeFill = True
        '
        'RWY_CharacteristicsDataGridView
        '
        Me.RWY_CharacteristicsDataGridView.AllowUserToAddRows = False
        Me.RWY_CharacteristicsDataGridView.AllowUserToDeleteRows = False
        Me.RWY_CharacteristicsDataGridView.AutoGenerateColumns = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.RWY_CharacteristicsDataGridView.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.RWY_CharacteristicsDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn2, Me.DataGridViewCheckBoxColumn1, Me.DataGridViewCheckBoxColumn3})
        Me.RWY_CharacteristicsDataGridView.DataSource = Me.RWY_CharacteristicsBindingSource
        Me.RWY_CharacteristicsDataGridView.Location = New System.Drawing.Point(99, 189)
        Me.RWY_CharacteristicsDataGridView.Name = "RWY_CharacteristicsDataGridView"
        Me.RWY_CharacteristicsDataGridView.ReadOnly = True
        Me.RWY_CharacteristicsDataGridView.RowHeadersVisible = False
        Me.RWY_CharacteristicsDataGridView.Size = New System.Drawing.Size(278, 113)
        Me.RWY_CharacteristicsDataGridView.TabIndex = 9
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "RWY_ID"
        Me.DataGridViewTextBoxColumn2.HeaderText = "RWY"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Width = 75
        '
        'DataGridViewCheckBoxColumn1
        '
        Me.DataGridViewCheckBoxColumn1.DataPropertyName = "CTRL_IncProb"
        Me.DataGridViewCheckBoxColumn1.HeaderText = "Event"
        Me.DataGridViewCheckBoxColumn1.Name = "DataGridViewCheckBoxColumn1"
        Me.DataGridViewCheckBoxColumn1.ReadOnly = True
        '
        'DataGridViewCheckBoxColumn3
        '
        Me.DataGridViewCheckBoxColumn3.DataPropertyName = "CTRL_TotProbRisk"
        Me.DataGridViewCheckBoxColumn3.HeaderText = "Risk of Accident"
        Me.DataGridViewCheckBoxColumn3.Name = "DataGridViewCheckBoxColumn3"
        Me.DataGridViewCheckBoxColumn3.ReadOnly = True
        '
        'cmdDone
        '
        Me.cmdDone.Location = New System.Drawing.Point(208, 360)
        Me.cmdDone.Name = "cmdDone"
        Me.cmdDone.Size = New System.Drawing.Size(75, 32)
        Me.cmdDone.TabIndex = 1
        Me.cmdDone.Text = "Done"
        Me.cmdDone.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(99, 168)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(278, 20)
        Me.Label1.TabIndex = 31
        Me.Label1.Text = "Calculations Were Performed For Marked Boxes:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CheckStatusAnalysis
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(485, 425)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdDone)
        Me.Controls.Add(Me.RWY_CharacteristicsDataGridView)
        Me.Controls.Add(Project_IDLabel)
        Me.Controls.Add(Me.Project_IDTextBox)
        Me.Controls.Add(Project_NameLabel)
        Me.Controls.Add(Me.Project_NameTextBox)
        Me.Controls.Add(Airport_CodeLabel)
        Me.Controls.Add(Me.Airport_CodeTextBox)
        Me.Controls.Add(Airport_NameLabel)
        Me.Controls.Add(Me.Airport_NameTextBox)
        Me.Name = "CheckStatusAnalysis"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Check Analysis Status"
        CType(Me.ZENVIREL408_mainDataSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ProjectsBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RWY_CharacteristicsBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RWY_CharacteristicsDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ZENVIREL408_mainDataSet As ZENVIREL408_mainDataSet
    Friend WithEvents ProjectsBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents ProjectsTableAdapter As ZENVIREL408_mainDataSetTableAdapters.ProjectsTableAdapter
    Friend WithEvents Airport_NameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Airport_CodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Project_NameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Project_IDTextBox As System.Windows.Forms.TextBox
    Friend WithEvents RWY_CharacteristicsBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents RWY_CharacteristicsTableAdapter As ZENVIREL408_mainDataSetTableAdapters.RWY_CharacteristicsTableAdapter
    Friend WithEvents RWY_CharacteristicsDataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents cmdDone As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn1 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn3 As System.Windows.Forms.DataGridViewCheckBoxColumn
End Class
