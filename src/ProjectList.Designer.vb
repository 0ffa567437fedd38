<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProjectList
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
        Me.ProjectsBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.ProjectsTableAdapter = New GARVOLIA.ZENVIREL408_mainDataSetTableAdapters.ProjectsTableAdapter
        CType(Me.ZENVIREL408_mainDataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ProjectsBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.cmdOpen = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(12, 12)
        Me.DataGridView1.Size = New System.Drawing.Size(560, 250)
        Me.DataGridView1.TabIndex = 0
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.AutoGenerateColumns = True
        Me.DataGridView1.DataSource = Me.ProjectsBindingSource
        Me.DataGridView1.Name = "DataGridView1"
        '
        'cmdOpen
        '
        Me.cmdOpen.Location = New System.Drawing.Point(396, 274)
        Me.cmdOpen.Size = New System.Drawing.Size(85, 32)
        Me.cmdOpen.TabIndex = 1
        Me.cmdOpen.Text = "Open"
        Me.cmdOpen.UseVisualStyleBackColor = True
        Me.cmdOpen.Name = "cmdOpen"
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(487, 274)
        Me.cmdCancel.Size = New System.Drawing.Size(85, 32)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        Me.cmdCancel.Name = "cmdCancel"
        '
        'ProjectList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 320)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOpen)
        Me.Controls.Add(Me.DataGridView1)
        CType(Me.ZENVIREL408_mainDataSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ProjectsBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.AcceptButton = Me.cmdOpen
        Me.CancelButton = Me.cmdCancel
        Me.Name = "ProjectList"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Open Existing Project"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents cmdOpen As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents ZENVIREL408_mainDataSet As GARVOLIA.ZENVIREL408_mainDataSet
    Friend WithEvents ProjectsBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents ProjectsTableAdapter As GARVOLIA.ZENVIREL408_mainDataSetTableAdapters.ProjectsTableAdapter
End Class
