<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NewProject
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
        Dim Airport_CodeLabel As System.Windows.Forms.Label
        Dim Airport_LocationLabel As System.Windows.Forms.Label
        Dim File_NameLabel As System.Windows.Forms.Label
        Dim Project_NameLabel As System.Windows.Forms.Label
        Dim Date_FileLabel1 As System.Windows.Forms.Label
        Dim Project_IDLabel As System.Windows.Forms.Label
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NewProject))
        Me.ProjectsBindingNavigator = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.BindingNavigatorAddNewItem = New System.Windows.Forms.ToolStripButton
        Me.ProjectsBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.ZENVIREL408_mainDataSet = New GARVOLIA.ZENVIREL408_mainDataSet
        Me.BindingNavigatorCountItem = New System.Windows.Forms.ToolStripLabel
        Me.BindingNavigatorDeleteItem = New System.Windows.Forms.ToolStripButton
        Me.BindingNavigatorMoveFirstItem = New System.Windows.Forms.ToolStripButton
        Me.BindingNavigatorMovePreviousItem = New System.Windows.Forms.ToolStripButton
        Me.BindingNavigatorSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.BindingNavigatorPositionItem = New System.Windows.Forms.ToolStripTextBox
        Me.BindingNavigatorSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.BindingNavigatorMoveNextItem = New System.Windows.Forms.ToolStripButton
        Me.BindingNavigatorMoveLastItem = New System.Windows.Forms.ToolStripButton
        Me.BindingNavigatorSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ProjectsBindingNavigatorSaveItem = New System.Windows.Forms.ToolStripButton
        Me.Airport_NameTextBox = New System.Windows.Forms.TextBox
        Me.Airport_CodeTextBox = New System.Windows.Forms.TextBox
        Me.Airport_LocationTextBox = New System.Windows.Forms.TextBox
        Me.File_NameTextBox = New System.Windows.Forms.TextBox
        Me.cmdCreateProject = New System.Windows.Forms.Button
        Me.Project_NameTextBox = New System.Windows.Forms.TextBox
        Me.Date_FileTextBox = New System.Windows.Forms.TextBox
        Me.Project_IDTextBox = New System.Windows.Forms.TextBox
        Me.ProjectsTableAdapter = New GARVOLIA.ZENVIREL408_mainDataSetTableAdapters.ProjectsTableAdapter
        Airport_NameLabel = New System.Windows.Forms.Label
        Airport_CodeLabel = New System.Windows.Forms.Label
        Airport_LocationLabel = New System.Windows.Forms.Label
        File_NameLabel = New System.Windows.Forms.Label
        Project_NameLabel = New System.Windows.Forms.Label
        Date_FileLabel1 = New System.Windows.Forms.Label
        Project_IDLabel = New System.Windows.Forms.Label
        CType(Me.ProjectsBindingNavigator, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ProjectsBindingNavigator.SuspendLayout()
        CType(Me.ProjectsBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ZENVIREL408_mainDataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Airport_NameLabel
        '
        Airport_NameLabel.AutoSize = True
        Airport_NameLabel.Location = New System.Drawing.Point(37, 115)
        Airport_NameLabel.Name = "Airport_NameLabel"
        Airport_NameLabel.Size = New System.Drawing.Size(71, 13)
        Airport_NameLabel.TabIndex = 3
        Airport_NameLabel.Text = "Airport Name:"
        '
        'Airport_CodeLabel
        '
        Airport_CodeLabel.AutoSize = True
        Airport_CodeLabel.Location = New System.Drawing.Point(40, 141)
        Airport_CodeLabel.Name = "Airport_CodeLabel"
        Airport_CodeLabel.Size = New System.Drawing.Size(68, 13)
        Airport_CodeLabel.TabIndex = 5
        Airport_CodeLabel.Text = "Airport Code:"
        '
        'Airport_LocationLabel
        '
        Airport_LocationLabel.AutoSize = True
        Airport_LocationLabel.Location = New System.Drawing.Point(24, 167)
        Airport_LocationLabel.Name = "Airport_LocationLabel"
        Airport_LocationLabel.Size = New System.Drawing.Size(84, 13)
        Airport_LocationLabel.TabIndex = 7
        Airport_LocationLabel.Text = "Airport Location:"
        '
        'File_NameLabel
        '
        File_NameLabel.AutoSize = True
        File_NameLabel.Enabled = False
        File_NameLabel.Location = New System.Drawing.Point(51, 219)
        File_NameLabel.Name = "File_NameLabel"
        File_NameLabel.Size = New System.Drawing.Size(57, 13)
        File_NameLabel.TabIndex = 11
        File_NameLabel.Text = "File Name:"
        '
        'Project_NameLabel
        '
        Project_NameLabel.AutoSize = True
        Project_NameLabel.Location = New System.Drawing.Point(34, 89)
        Project_NameLabel.Name = "Project_NameLabel"
        Project_NameLabel.Size = New System.Drawing.Size(74, 13)
        Project_NameLabel.TabIndex = 14
        Project_NameLabel.Text = "Project Name:"
        '
        'Date_FileLabel1
        '
        Date_FileLabel1.AutoSize = True
        Date_FileLabel1.Enabled = False
        Date_FileLabel1.Location = New System.Drawing.Point(56, 193)
        Date_FileLabel1.Name = "Date_FileLabel1"
        Date_FileLabel1.Size = New System.Drawing.Size(52, 13)
        Date_FileLabel1.TabIndex = 16
        Date_FileLabel1.Text = "Date File:"
        '
        'Project_IDLabel
        '
        Project_IDLabel.AutoSize = True
        Project_IDLabel.Location = New System.Drawing.Point(51, 47)
        Project_IDLabel.Name = "Project_IDLabel"
        Project_IDLabel.Size = New System.Drawing.Size(57, 13)
        Project_IDLabel.TabIndex = 17
        Project_IDLabel.Text = "Project ID:"
        '
        'ProjectsBindingNavigator
        '
        Me.ProjectsBindingNavigator.AddNewItem = Me.BindingNavigatorAddNewItem
        Me.ProjectsBindingNavigator.BindingSource = Me.ProjectsBindingSource
        Me.ProjectsBindingNavigator.CountItem = Me.BindingNavigatorCountItem
        Me.ProjectsBindingNavigator.DeleteItem = Me.BindingNavigatorDeleteItem
        Me.ProjectsBindingNavigator.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BindingNavigatorMoveFirstItem, Me.BindingNavigatorMovePreviousItem, Me.BindingNavigatorSeparator, Me.BindingNavigatorPositionItem, Me.BindingNavigatorCountItem, Me.BindingNavigatorSeparator1, Me.BindingNavigatorMoveNextItem, Me.BindingNavigatorMoveLastItem, Me.BindingNavigatorSeparator2, Me.BindingNavigatorAddNewItem, Me.BindingNavigatorDeleteItem, Me.ProjectsBindingNavigatorSaveItem})
        Me.ProjectsBindingNavigator.Location = New System.Drawing.Point(0, 0)
        Me.ProjectsBindingNavigator.MoveFirstItem = Me.BindingNavigatorMoveFirstItem
        Me.ProjectsBindingNavigator.MoveLastItem = Me.BindingNavigatorMoveLastItem
        Me.ProjectsBindingNavigator.MoveNextItem = Me.BindingNavigatorMoveNextItem
        Me.ProjectsBindingNavigator.MovePreviousItem = Me.BindingNavigatorMovePreviousItem
        Me.ProjectsBindingNavigator.Name = "ProjectsBindingNavigator"
        Me.ProjectsBindingNavigator.PositionItem = Me.BindingNavigatorPositionItem
        Me.ProjectsBindingNavigator.Size = New System.Drawing.Size(654, 25)
        Me.ProjectsBindingNavigator.TabIndex = 0
        Me.ProjectsBindingNavigator.Text = "BindingNavigator1"
        Me.ProjectsBindingNavigator.Visible = False
        '
        'BindingNavigatorAddNewItem
        '
        Me.BindingNavigatorAddNewItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorAddNewItem.Image = CType(resources.GetObject("BindingNavigatorAddNewItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorAddNewItem.Name = "BindingNavigatorAddNewItem"
        Me.BindingNavigatorAddNewItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorAddNewItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorAddNewItem.Text = "Add new"
        '
        'ProjectsBindingSource
        '
        Me.ProjectsBindingSource.DataMember = "Projects"
        Me.ProjectsBindingSource.DataSource = Me.ZENVIREL408_mainDataSet
        '
        'ZENVIREL408_mainDataSet
        '
        Me.ZENVIREL408_mainDataSet.DataSetName = "ZENVIREL408_mainDataSet"
        Me.ZENVIREL408_mainDataSet.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'BindingNavigatorCountItem
        '
        Me.BindingNavigatorCountItem.Name = "BindingNavigatorCountItem"
        Me.BindingNavigatorCountItem.Size = New System.Drawing.Size(36, 22)
        Me.BindingNavigatorCountItem.Text = "of {0}"
        Me.BindingNavigatorCountItem.ToolTipText = "Total number of items"
        '
        'BindingNavigatorDeleteItem
        '
        Me.BindingNavigatorDeleteItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorDeleteItem.Image = CType(resources.GetObject("BindingNavigatorDeleteItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorDeleteItem.Name = "BindingNavigatorDeleteItem"
        Me.BindingNavigatorDeleteItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorDeleteItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorDeleteItem.Text = "Delete"
        '
        'BindingNavigatorMoveFirstItem
        '
        Me.BindingNavigatorMoveFirstItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveFirstItem.Image = CType(resources.GetObject("BindingNavigatorMoveFirstItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveFirstItem.Name = "BindingNavigatorMoveFirstItem"
        Me.BindingNavigatorMoveFirstItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveFirstItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveFirstItem.Text = "Move first"
        '
        'BindingNavigatorMovePreviousItem
        '
        Me.BindingNavigatorMovePreviousItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMovePreviousItem.Image = CType(resources.GetObject("BindingNavigatorMovePreviousItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMovePreviousItem.Name = "BindingNavigatorMovePreviousItem"
        Me.BindingNavigatorMovePreviousItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMovePreviousItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMovePreviousItem.Text = "Move previous"
        '
        'BindingNavigatorSeparator
        '
        Me.BindingNavigatorSeparator.Name = "BindingNavigatorSeparator"
        Me.BindingNavigatorSeparator.Size = New System.Drawing.Size(6, 25)
        '
        'BindingNavigatorPositionItem
        '
        Me.BindingNavigatorPositionItem.AccessibleName = "Position"
        Me.BindingNavigatorPositionItem.AutoSize = False
        Me.BindingNavigatorPositionItem.Name = "BindingNavigatorPositionItem"
        Me.BindingNavigatorPositionItem.Size = New System.Drawing.Size(50, 21)
        Me.BindingNavigatorPositionItem.Text = "0"
        Me.BindingNavigatorPositionItem.ToolTipText = "Current position"
        '
        'BindingNavigatorSeparator1
        '
        Me.BindingNavigatorSeparator1.Name = "BindingNavigatorSeparator1"
        Me.BindingNavigatorSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'BindingNavigatorMoveNextItem
        '
        Me.BindingNavigatorMoveNextItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveNextItem.Image = CType(resources.GetObject("BindingNavigatorMoveNextItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveNextItem.Name = "BindingNavigatorMoveNextItem"
        Me.BindingNavigatorMoveNextItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveNextItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveNextItem.Text = "Move next"
        '
        'BindingNavigatorMoveLastItem
        '
        Me.BindingNavigatorMoveLastItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveLastItem.Image = CType(resources.GetObject("BindingNavigatorMoveLastItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveLastItem.Name = "BindingNavigatorMoveLastItem"
        Me.BindingNavigatorMoveLastItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveLastItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveLastItem.Text = "Move last"
        '
        'BindingNavigatorSeparator2
        '
        Me.BindingNavigatorSeparator2.Name = "BindingNavigatorSeparator2"
        Me.BindingNavigatorSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'ProjectsBindingNavigatorSaveItem
        '
        Me.ProjectsBindingNavigatorSaveItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ProjectsBindingNavigatorSaveItem.Image = CType(resources.GetObject("ProjectsBindingNavigatorSaveItem.Image"), System.Drawing.Image)
        Me.ProjectsBindingNavigatorSaveItem.Name = "ProjectsBindingNavigatorSaveItem"
        Me.ProjectsBindingNavigatorSaveItem.Size = New System.Drawing.Size(23, 22)
        Me.ProjectsBindingNavigatorSaveItem.Text = "Save Data"
        '
        'Airport_NameTextBox
        '
        Me.Airport_NameTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ProjectsBindingSource, "Airport Name", True))
        Me.Airport_NameTextBox.Location = New System.Drawing.Point(114, 112)
        Me.Airport_NameTextBox.Name = "Airport_NameTextBox"
        Me.Airport_NameTextBox.Size = New System.Drawing.Size(238, 20)
        Me.Airport_NameTextBox.TabIndex = 2
        '
        'Airport_CodeTextBox
        '
        Me.Airport_CodeTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ProjectsBindingSource, "Airport Code", True))
        Me.Airport_CodeTextBox.Location = New System.Drawing.Point(114, 138)
        Me.Airport_CodeTextBox.Name = "Airport_CodeTextBox"
        Me.Airport_CodeTextBox.Size = New System.Drawing.Size(100, 20)
        Me.Airport_CodeTextBox.TabIndex = 3
        '
        'Airport_LocationTextBox
        '
        Me.Airport_LocationTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ProjectsBindingSource, "Airport Location", True))
        Me.Airport_LocationTextBox.Location = New System.Drawing.Point(114, 164)
        Me.Airport_LocationTextBox.Name = "Airport_LocationTextBox"
        Me.Airport_LocationTextBox.Size = New System.Drawing.Size(238, 20)
        Me.Airport_LocationTextBox.TabIndex = 4
        '
        'File_NameTextBox
        '
        Me.File_NameTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ProjectsBindingSource, "File Name", True))
        Me.File_NameTextBox.Enabled = False
        Me.File_NameTextBox.Location = New System.Drawing.Point(114, 216)
        Me.File_NameTextBox.Name = "File_NameTextBox"
        Me.File_NameTextBox.Size = New System.Drawing.Size(100, 20)
        Me.File_NameTextBox.TabIndex = 12
        '
        'cmdCreateProject
        '
        Me.cmdCreateProject.Location = New System.Drawing.Point(139, 272)
        Me.cmdCreateProject.Name = "cmdCreateProject"
        Me.cmdCreateProject.Size = New System.Drawing.Size(116, 32)
        Me.cmdCreateProject.TabIndex = 5
        Me.cmdCreateProject.Text = "Create Project"
        Me.cmdCreateProject.UseVisualStyleBackColor = True
        '
        'Project_NameTextBox
        '
        Me.Project_NameTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ProjectsBindingSource, "Project Name", True))
        Me.Project_NameTextBox.Location = New System.Drawing.Point(114, 86)
        Me.Project_NameTextBox.Name = "Project_NameTextBox"
        Me.Project_NameTextBox.Size = New System.Drawing.Size(238, 20)
        Me.Project_NameTextBox.TabIndex = 1
        '
        'Date_FileTextBox
        '
        Me.Date_FileTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ProjectsBindingSource, "Date File", True))
        Me.Date_FileTextBox.Enabled = False
        Me.Date_FileTextBox.Location = New System.Drawing.Point(114, 190)
        Me.Date_FileTextBox.Name = "Date_FileTextBox"
        Me.Date_FileTextBox.Size = New System.Drawing.Size(100, 20)
        Me.Date_FileTextBox.TabIndex = 17
        '
        'Project_IDTextBox
        '
        Me.Project_IDTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ProjectsBindingSource, "Project ID", True))
        Me.Project_IDTextBox.Location = New System.Drawing.Point(114, 44)
        Me.Project_IDTextBox.Name = "Project_IDTextBox"
        Me.Project_IDTextBox.Size = New System.Drawing.Size(100, 20)
        Me.Project_IDTextBox.TabIndex = 18
        '
        'ProjectsTableAdapter
        '
        Me.ProjectsTableAdapter.ClearBeforeFill = True
        '
        'NewProject
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(397, 316)
        Me.Controls.Add(Project_IDLabel)
        Me.Controls.Add(Me.Project_IDTextBox)
        Me.Controls.Add(Date_FileLabel1)
        Me.Controls.Add(Me.Date_FileTextBox)
        Me.Controls.Add(Project_NameLabel)
        Me.Controls.Add(Me.Project_NameTextBox)
        Me.Controls.Add(Me.cmdCreateProject)
        Me.Controls.Add(File_NameLabel)
        Me.Controls.Add(Me.File_NameTextBox)
        Me.Controls.Add(Airport_LocationLabel)
        Me.Controls.Add(Me.Airport_LocationTextBox)
        Me.Controls.Add(Airport_CodeLabel)
        Me.Controls.Add(Me.Airport_CodeTextBox)
        Me.Controls.Add(Airport_NameLabel)
        Me.Controls.Add(Me.Airport_NameTextBox)
        Me.Controls.Add(Me.ProjectsBindingNavigator)
        Me.Name = "NewProject"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "New Project"
        CType(Me.ProjectsBindingNavigator, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ProjectsBindingNavigator.ResumeLayout(False)
        Me.ProjectsBindingNavigator.PerformLayout()
        CType(Me.ProjectsBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ZENVIREL408_mainDataSet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ZENVIREL408_mainDataSet As GARVOLIA.ZENVIREL408_mainDataSet
    Friend WithEvents ProjectsBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents ProjectsTableAdapter As GARVOLIA.ZENVIREL408_mainDataSetTableAdapters.ProjectsTableAdapter
    Friend WithEvents ProjectsBindingNavigator As System.Windows.Forms.BindingNavigator
    Friend WithEvents BindingNavigatorAddNewItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorCountItem As System.Windows.Forms.ToolStripLabel
    Friend WithEvents BindingNavigatorDeleteItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMoveFirstItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMovePreviousItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorPositionItem As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents BindingNavigatorSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorMoveNextItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMoveLastItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ProjectsBindingNavigatorSaveItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents Airport_NameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Airport_CodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Airport_LocationTextBox As System.Windows.Forms.TextBox
    Friend WithEvents File_NameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents cmdCreateProject As System.Windows.Forms.Button
    Friend WithEvents Project_NameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Date_FileTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Project_IDTextBox As System.Windows.Forms.TextBox
End Class
