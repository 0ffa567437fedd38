<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SaveAs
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
        Me.Label1 = New System.Windows.Forms.Label
        Me.Project_NameTextBox = New System.Windows.Forms.TextBox
        Me.cmdSave = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Size = New System.Drawing.Size(120, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "New project name:"
        Me.Label1.Name = "Label1"
        '
        'Project_NameTextBox
        '
        Me.Project_NameTextBox.Location = New System.Drawing.Point(135, 12)
        Me.Project_NameTextBox.Size = New System.Drawing.Size(237, 20)
        Me.Project_NameTextBox.TabIndex = 0
        Me.Project_NameTextBox.Name = "Project_NameTextBox"
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(196, 70)
        Me.cmdSave.Size = New System.Drawing.Size(85, 32)
        Me.cmdSave.TabIndex = 1
        Me.cmdSave.Text = "Save"
        Me.cmdSave.UseVisualStyleBackColor = True
        Me.cmdSave.Name = "cmdSave"
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(287, 70)
        Me.cmdCancel.Size = New System.Drawing.Size(85, 32)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        Me.cmdCancel.Name = "cmdCancel"
        '
        'SaveAs
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(384, 120)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.Project_NameTextBox)
        Me.Controls.Add(Me.Label1)
        CType(Me.ZENVIREL408_mainDataSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ProjectsBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.AcceptButton = Me.cmdSave
        Me.CancelButton = Me.cmdCancel
        Me.Name = "SaveAs"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Save Project As"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Project_NameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents ZENVIREL408_mainDataSet As GARVOLIA.ZENVIREL408_mainDataSet
    Friend WithEvents ProjectsBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents ProjectsTableAdapter As GARVOLIA.ZENVIREL408_mainDataSetTableAdapters.ProjectsTableAdapter
End Class
