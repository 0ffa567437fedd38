<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Dim MainMenu As System.Windows.Forms.MenuStrip
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.MenuFile = New System.Windows.Forms.ToolStripMenuItem
        Me.NewProject = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenProject = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveAsProject = New System.Windows.Forms.ToolStripMenuItem
        Me.DeleteProject = New System.Windows.Forms.ToolStripMenuItem
        Me.ExitApplication = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSoftParameters = New System.Windows.Forms.ToolStripMenuItem
        Me.AircraftDatabase = New System.Windows.Forms.ToolStripMenuItem
        Me.ModelParameters = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuInputData = New System.Windows.Forms.ToolStripMenuItem
        Me.AirportCharacteristics = New System.Windows.Forms.ToolStripMenuItem
        Me.HistoricalOperationsDatabase = New System.Windows.Forms.ToolStripMenuItem
        Me.WeatherDatabase = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuAnalysis = New System.Windows.Forms.ToolStripMenuItem
        Me.CheckProjectStatus = New System.Windows.Forms.ToolStripMenuItem
        Me.RunAnalysis = New System.Windows.Forms.ToolStripMenuItem
        Me.SimplifiedAnalysisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OutputMissingData = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuOutput = New System.Windows.Forms.ToolStripMenuItem
        Me.IndividualRunway = New System.Windows.Forms.ToolStripMenuItem
        Me.Airport = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuHelp = New System.Windows.Forms.ToolStripMenuItem
        Me.Contents = New System.Windows.Forms.ToolStripMenuItem
        Me.AboutApplication = New System.Windows.Forms.ToolStripMenuItem
        Me.FileToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.NewProjectToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenExistingProjectToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveAsToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.DeleteToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ExitToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.SoftwareParametersToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.AircraftDatabaseToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ModelParametersToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.InputDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AirportCharacteristicsToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.NormalOperatToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.WeatherDatabaseToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.AnalysisToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.CheckProjectStatusToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RunAnalysisToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.OutputMissingDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OutputToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.IndividualRunwaysToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AirportRiskAnalysisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ContentsToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.AboutToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NewProjectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenExistingProjectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SoftwareParametersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AircraftDatabaseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ModelParametersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AnalysisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RunAnalysisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AirportCharacteristicsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NormalOperationsDatabaseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.WeatherDatabaseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RunAnalysisToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.OutputResultsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OutputResultsToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ContentsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Label1 = New System.Windows.Forms.Label
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.Label2 = New System.Windows.Forms.Label
        MainMenu = New System.Windows.Forms.MenuStrip
        MainMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainMenu
        '
        MainMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuFile, Me.MenuSoftParameters, Me.MenuInputData, Me.MenuAnalysis, Me.MenuOutput, Me.MenuHelp})
        MainMenu.Location = New System.Drawing.Point(0, 0)
        MainMenu.Name = "MainMenu"
        MainMenu.Size = New System.Drawing.Size(773, 24)
        MainMenu.TabIndex = 3
        MainMenu.Text = "MainMenu"
        '
        'MenuFile
        '
        Me.MenuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewProject, Me.OpenProject, Me.SaveAsProject, Me.DeleteProject, Me.ExitApplication})
        Me.MenuFile.Name = "MenuFile"
        Me.MenuFile.Size = New System.Drawing.Size(37, 20)
        Me.MenuFile.Text = "File"
        '
        'NewProject
        '
        Me.NewProject.Name = "NewProject"
        Me.NewProject.Size = New System.Drawing.Size(186, 22)
        Me.NewProject.Text = "New Project"
        '
        'OpenProject
        '
        Me.OpenProject.Name = "OpenProject"
        Me.OpenProject.Size = New System.Drawing.Size(186, 22)
        Me.OpenProject.Text = "Open Existing Project"
        '
        'SaveAsProject
        '
        Me.SaveAsProject.Name = "SaveAsProject"
        Me.SaveAsProject.Size = New System.Drawing.Size(186, 22)
        Me.SaveAsProject.Text = "Save As"
        '
        'DeleteProject
        '
        Me.DeleteProject.Name = "DeleteProject"
        Me.DeleteProject.Size = New System.Drawing.Size(186, 22)
        Me.DeleteProject.Text = "Delete Project"
        '
        'ExitApplication
        '
        Me.ExitApplication.Name = "ExitApplication"
        Me.ExitApplication.Size = New System.Drawing.Size(186, 22)
        Me.ExitApplication.Text = "Exit"
        '
        'MenuSoftParameters
        '
        Me.MenuSoftParameters.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AircraftDatabase, Me.ModelParameters})
        Me.MenuSoftParameters.Name = "MenuSoftParameters"
        Me.MenuSoftParameters.Size = New System.Drawing.Size(127, 20)
        Me.MenuSoftParameters.Text = "Software Parameters"
        '
        'AircraftDatabase
        '
        Me.AircraftDatabase.Name = "AircraftDatabase"
        Me.AircraftDatabase.Size = New System.Drawing.Size(170, 22)
        Me.AircraftDatabase.Text = "Aircraft Database"
        '
        'ModelParameters
        '
        Me.ModelParameters.Name = "ModelParameters"
        Me.ModelParameters.Size = New System.Drawing.Size(170, 22)
        Me.ModelParameters.Text = "Model Parameters"
        '
        'MenuInputData
        '
        Me.MenuInputData.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AirportCharacteristics, Me.HistoricalOperationsDatabase, Me.WeatherDatabase})
        Me.MenuInputData.Name = "MenuInputData"
        Me.MenuInputData.Size = New System.Drawing.Size(74, 20)
        Me.MenuInputData.Text = "Input Data"
        '
        'AirportCharacteristics
        '
        Me.AirportCharacteristics.Name = "AirportCharacteristics"
        Me.AirportCharacteristics.Size = New System.Drawing.Size(236, 22)
        Me.AirportCharacteristics.Text = "Airport Characteristics"
        '
        'HistoricalOperationsDatabase
        '
        Me.HistoricalOperationsDatabase.Name = "HistoricalOperationsDatabase"
        Me.HistoricalOperationsDatabase.Size = New System.Drawing.Size(236, 22)
        Me.HistoricalOperationsDatabase.Text = "Historical Operations Database"
        '
        'WeatherDatabase
        '
        Me.WeatherDatabase.Name = "WeatherDatabase"
        Me.WeatherDatabase.Size = New System.Drawing.Size(236, 22)
        Me.WeatherDatabase.Text = "Weather Database"
        '
        'MenuAnalysis
        '
        Me.MenuAnalysis.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CheckProjectStatus, Me.RunAnalysis, Me.SimplifiedAnalysisToolStripMenuItem, Me.OutputMissingData})
        Me.MenuAnalysis.Name = "MenuAnalysis"
        Me.MenuAnalysis.Size = New System.Drawing.Size(62, 20)
        Me.MenuAnalysis.Text = "Analysis"
        '
        'CheckProjectStatus
        '
        Me.CheckProjectStatus.Name = "CheckProjectStatus"
        Me.CheckProjectStatus.Size = New System.Drawing.Size(197, 22)
        Me.CheckProjectStatus.Text = "Check Project Status"
        '
        'RunAnalysis
        '
        Me.RunAnalysis.Name = "RunAnalysis"
        Me.RunAnalysis.Size = New System.Drawing.Size(197, 22)
        Me.RunAnalysis.Text = "Run Full Analysis"
        '
        'SimplifiedAnalysisToolStripMenuItem
        '
        Me.SimplifiedAnalysisToolStripMenuItem.Name = "SimplifiedAnalysisToolStripMenuItem"
        Me.SimplifiedAnalysisToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.SimplifiedAnalysisToolStripMenuItem.Text = "Run Simplified Analysis"
        '
        'OutputMissingData
        '
        Me.OutputMissingData.Name = "OutputMissingData"
        Me.OutputMissingData.Size = New System.Drawing.Size(197, 22)
        Me.OutputMissingData.Text = "Output Missing Data"
        '
        'MenuOutput
        '
        Me.MenuOutput.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.IndividualRunway, Me.Airport})
        Me.MenuOutput.Name = "MenuOutput"
        Me.MenuOutput.Size = New System.Drawing.Size(57, 20)
        Me.MenuOutput.Text = "Output"
        '
        'IndividualRunway
        '
        Me.IndividualRunway.Name = "IndividualRunway"
        Me.IndividualRunway.Size = New System.Drawing.Size(116, 22)
        Me.IndividualRunway.Text = "Runway"
        '
        'Airport
        '
        Me.Airport.Name = "Airport"
        Me.Airport.Size = New System.Drawing.Size(116, 22)
        Me.Airport.Text = "Airport"
        '
        'MenuHelp
        '
        Me.MenuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Contents, Me.AboutApplication})
        Me.MenuHelp.Name = "MenuHelp"
        Me.MenuHelp.Size = New System.Drawing.Size(44, 20)
        Me.MenuHelp.Text = "Help"
        '
        'Contents
        '
        Me.Contents.Name = "Contents"
        Me.Contents.Size = New System.Drawing.Size(122, 22)
        Me.Contents.Text = "Contents"
        '
        'AboutApplication
        '
        Me.AboutApplication.Name = "AboutApplication"
        Me.AboutApplication.Size = New System.Drawing.Size(122, 22)
        Me.AboutApplication.Text = "About"
        '
        'FileToolStripMenuItem1
        '
        Me.FileToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewProjectToolStripMenuItem1, Me.OpenExistingProjectToolStripMenuItem1, Me.SaveAsToolStripMenuItem1, Me.DeleteToolStripMenuItem1, Me.ExitToolStripMenuItem1})
        Me.FileToolStripMenuItem1.Name = "FileToolStripMenuItem1"
        Me.FileToolStripMenuItem1.Size = New System.Drawing.Size(35, 20)
        Me.FileToolStripMenuItem1.Text = "File"
        '
        'NewProjectToolStripMenuItem1
        '
        Me.NewProjectToolStripMenuItem1.Name = "NewProjectToolStripMenuItem1"
        Me.NewProjectToolStripMenuItem1.Size = New System.Drawing.Size(186, 22)
        Me.NewProjectToolStripMenuItem1.Text = "New Project"
        '
        'OpenExistingProjectToolStripMenuItem1
        '
        Me.OpenExistingProjectToolStripMenuItem1.Name = "OpenExistingProjectToolStripMenuItem1"
        Me.OpenExistingProjectToolStripMenuItem1.Size = New System.Drawing.Size(186, 22)
        Me.OpenExistingProjectToolStripMenuItem1.Text = "Open Existing Project"
        '
        'SaveAsToolStripMenuItem1
        '
        Me.SaveAsToolStripMenuItem1.Name = "SaveAsToolStripMenuItem1"
        Me.SaveAsToolStripMenuItem1.Size = New System.Drawing.Size(186, 22)
        Me.SaveAsToolStripMenuItem1.Text = "Save As"
        '
        'DeleteToolStripMenuItem1
        '
        Me.DeleteToolStripMenuItem1.Name = "DeleteToolStripMenuItem1"
        Me.DeleteToolStripMenuItem1.Size = New System.Drawing.Size(186, 22)
        Me.DeleteToolStripMenuItem1.Text = "Delete Project"
        '
        'ExitToolStripMenuItem1
        '
        Me.ExitToolStripMenuItem1.Name = "ExitToolStripMenuItem1"
        Me.ExitToolStripMenuItem1.Size = New System.Drawing.Size(186, 22)
        Me.ExitToolStripMenuItem1.Text = "Exit"
        '
        'SoftwareParametersToolStripMenuItem1
        '
        Me.SoftwareParametersToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AircraftDatabaseToolStripMenuItem1, Me.ModelParametersToolStripMenuItem1})
        Me.SoftwareParametersToolStripMenuItem1.Name = "SoftwareParametersToolStripMenuItem1"
        Me.SoftwareParametersToolStripMenuItem1.Size = New System.Drawing.Size(121, 20)
        Me.SoftwareParametersToolStripMenuItem1.Text = "Software Parameters"
        '
        'AircraftDatabaseToolStripMenuItem1
        '
        Me.AircraftDatabaseToolStripMenuItem1.Name = "AircraftDatabaseToolStripMenuItem1"
        Me.AircraftDatabaseToolStripMenuItem1.Size = New System.Drawing.Size(170, 22)
        Me.AircraftDatabaseToolStripMenuItem1.Text = "Aircraft Database"
        '
        'ModelParametersToolStripMenuItem1
        '
        Me.ModelParametersToolStripMenuItem1.Name = "ModelParametersToolStripMenuItem1"
        Me.ModelParametersToolStripMenuItem1.Size = New System.Drawing.Size(170, 22)
        Me.ModelParametersToolStripMenuItem1.Text = "Model Parameters"
        '
        'InputDataToolStripMenuItem
        '
        Me.InputDataToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AirportCharacteristicsToolStripMenuItem1, Me.NormalOperatToolStripMenuItem, Me.WeatherDatabaseToolStripMenuItem1})
        Me.InputDataToolStripMenuItem.Name = "InputDataToolStripMenuItem"
        Me.InputDataToolStripMenuItem.Size = New System.Drawing.Size(71, 20)
        Me.InputDataToolStripMenuItem.Text = "Input Data"
        '
        'AirportCharacteristicsToolStripMenuItem1
        '
        Me.AirportCharacteristicsToolStripMenuItem1.Name = "AirportCharacteristicsToolStripMenuItem1"
        Me.AirportCharacteristicsToolStripMenuItem1.Size = New System.Drawing.Size(236, 22)
        Me.AirportCharacteristicsToolStripMenuItem1.Text = "Airport Characteristics"
        '
        'NormalOperatToolStripMenuItem
        '
        Me.NormalOperatToolStripMenuItem.Name = "NormalOperatToolStripMenuItem"
        Me.NormalOperatToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.NormalOperatToolStripMenuItem.Text = "Historical Operations Database"
        '
        'WeatherDatabaseToolStripMenuItem1
        '
        Me.WeatherDatabaseToolStripMenuItem1.Name = "WeatherDatabaseToolStripMenuItem1"
        Me.WeatherDatabaseToolStripMenuItem1.Size = New System.Drawing.Size(236, 22)
        Me.WeatherDatabaseToolStripMenuItem1.Text = "Weather Database"
        '
        'AnalysisToolStripMenuItem1
        '
        Me.AnalysisToolStripMenuItem1.Name = "AnalysisToolStripMenuItem1"
        Me.AnalysisToolStripMenuItem1.Size = New System.Drawing.Size(58, 20)
        Me.AnalysisToolStripMenuItem1.Text = "Analysis"
        '
        'CheckProjectStatusToolStripMenuItem
        '
        Me.CheckProjectStatusToolStripMenuItem.Name = "CheckProjectStatusToolStripMenuItem"
        Me.CheckProjectStatusToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.CheckProjectStatusToolStripMenuItem.Text = "Check Project Status"
        '
        'RunAnalysisToolStripMenuItem2
        '
        Me.RunAnalysisToolStripMenuItem2.Name = "RunAnalysisToolStripMenuItem2"
        Me.RunAnalysisToolStripMenuItem2.Size = New System.Drawing.Size(185, 22)
        Me.RunAnalysisToolStripMenuItem2.Text = "Run Analysis"
        '
        'OutputMissingDataToolStripMenuItem
        '
        Me.OutputMissingDataToolStripMenuItem.Name = "OutputMissingDataToolStripMenuItem"
        Me.OutputMissingDataToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.OutputMissingDataToolStripMenuItem.Text = "Missing Data"
        '
        'OutputToolStripMenuItem
        '
        Me.OutputToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.IndividualRunwaysToolStripMenuItem, Me.AirportRiskAnalysisToolStripMenuItem})
        Me.OutputToolStripMenuItem.Name = "OutputToolStripMenuItem"
        Me.OutputToolStripMenuItem.Size = New System.Drawing.Size(53, 20)
        Me.OutputToolStripMenuItem.Text = "Output"
        '
        'IndividualRunwaysToolStripMenuItem
        '
        Me.IndividualRunwaysToolStripMenuItem.Name = "IndividualRunwaysToolStripMenuItem"
        Me.IndividualRunwaysToolStripMenuItem.Size = New System.Drawing.Size(140, 22)
        Me.IndividualRunwaysToolStripMenuItem.Text = "Runway Risk"
        '
        'AirportRiskAnalysisToolStripMenuItem
        '
        Me.AirportRiskAnalysisToolStripMenuItem.Name = "AirportRiskAnalysisToolStripMenuItem"
        Me.AirportRiskAnalysisToolStripMenuItem.Size = New System.Drawing.Size(140, 22)
        Me.AirportRiskAnalysisToolStripMenuItem.Text = "Airport Risk"
        '
        'HelpToolStripMenuItem1
        '
        Me.HelpToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContentsToolStripMenuItem1, Me.AboutToolStripMenuItem1})
        Me.HelpToolStripMenuItem1.Name = "HelpToolStripMenuItem1"
        Me.HelpToolStripMenuItem1.Size = New System.Drawing.Size(40, 20)
        Me.HelpToolStripMenuItem1.Text = "Help"
        '
        'ContentsToolStripMenuItem1
        '
        Me.ContentsToolStripMenuItem1.Name = "ContentsToolStripMenuItem1"
        Me.ContentsToolStripMenuItem1.Size = New System.Drawing.Size(122, 22)
        Me.ContentsToolStripMenuItem1.Text = "Contents"
        '
        'AboutToolStripMenuItem1
        '
        Me.AboutToolStripMenuItem1.Name = "AboutToolStripMenuItem1"
        Me.AboutToolStripMenuItem1.Size = New System.Drawing.Size(122, 22)
        Me.AboutToolStripMenuItem1.Text = "About"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewProjectToolStripMenuItem, Me.OpenExistingProjectToolStripMenuItem, Me.SaveToolStripMenuItem, Me.SaveAsToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(35, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'NewProjectToolStripMenuItem
        '
        Me.NewProjectToolStripMenuItem.Name = "NewProjectToolStripMenuItem"
        Me.NewProjectToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.NewProjectToolStripMenuItem.Text = "New Project"
        '
        'OpenExistingProjectToolStripMenuItem
        '
        Me.OpenExistingProjectToolStripMenuItem.Name = "OpenExistingProjectToolStripMenuItem"
        Me.OpenExistingProjectToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.OpenExistingProjectToolStripMenuItem.Text = "Open Existing Project"
        '
        'SaveToolStripMenuItem
        '
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        Me.SaveToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.SaveToolStripMenuItem.Text = "Save"
        '
        'SaveAsToolStripMenuItem
        '
        Me.SaveAsToolStripMenuItem.Name = "SaveAsToolStripMenuItem"
        Me.SaveAsToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.SaveAsToolStripMenuItem.Text = "Save As"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'SoftwareParametersToolStripMenuItem
        '
        Me.SoftwareParametersToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AircraftDatabaseToolStripMenuItem, Me.ModelParametersToolStripMenuItem})
        Me.SoftwareParametersToolStripMenuItem.Name = "SoftwareParametersToolStripMenuItem"
        Me.SoftwareParametersToolStripMenuItem.Size = New System.Drawing.Size(121, 20)
        Me.SoftwareParametersToolStripMenuItem.Text = "Software Parameters"
        '
        'AircraftDatabaseToolStripMenuItem
        '
        Me.AircraftDatabaseToolStripMenuItem.Name = "AircraftDatabaseToolStripMenuItem"
        Me.AircraftDatabaseToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.AircraftDatabaseToolStripMenuItem.Text = "Aircraft Database"
        '
        'ModelParametersToolStripMenuItem
        '
        Me.ModelParametersToolStripMenuItem.Name = "ModelParametersToolStripMenuItem"
        Me.ModelParametersToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.ModelParametersToolStripMenuItem.Text = "Model Parameters"
        '
        'AnalysisToolStripMenuItem
        '
        Me.AnalysisToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RunAnalysisToolStripMenuItem, Me.RunAnalysisToolStripMenuItem1, Me.OutputResultsToolStripMenuItem, Me.OutputResultsToolStripMenuItem1})
        Me.AnalysisToolStripMenuItem.Name = "AnalysisToolStripMenuItem"
        Me.AnalysisToolStripMenuItem.Size = New System.Drawing.Size(58, 20)
        Me.AnalysisToolStripMenuItem.Text = "Analysis"
        '
        'RunAnalysisToolStripMenuItem
        '
        Me.RunAnalysisToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AirportCharacteristicsToolStripMenuItem, Me.NormalOperationsDatabaseToolStripMenuItem, Me.WeatherDatabaseToolStripMenuItem})
        Me.RunAnalysisToolStripMenuItem.Name = "RunAnalysisToolStripMenuItem"
        Me.RunAnalysisToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.RunAnalysisToolStripMenuItem.Text = "Input Data"
        '
        'AirportCharacteristicsToolStripMenuItem
        '
        Me.AirportCharacteristicsToolStripMenuItem.Name = "AirportCharacteristicsToolStripMenuItem"
        Me.AirportCharacteristicsToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.AirportCharacteristicsToolStripMenuItem.Text = "Airport Characteristics"
        '
        'NormalOperationsDatabaseToolStripMenuItem
        '
        Me.NormalOperationsDatabaseToolStripMenuItem.Name = "NormalOperationsDatabaseToolStripMenuItem"
        Me.NormalOperationsDatabaseToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.NormalOperationsDatabaseToolStripMenuItem.Text = "Normal Operations Database"
        '
        'WeatherDatabaseToolStripMenuItem
        '
        Me.WeatherDatabaseToolStripMenuItem.Name = "WeatherDatabaseToolStripMenuItem"
        Me.WeatherDatabaseToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.WeatherDatabaseToolStripMenuItem.Text = "Weather Database"
        '
        'RunAnalysisToolStripMenuItem1
        '
        Me.RunAnalysisToolStripMenuItem1.Name = "RunAnalysisToolStripMenuItem1"
        Me.RunAnalysisToolStripMenuItem1.Size = New System.Drawing.Size(183, 22)
        Me.RunAnalysisToolStripMenuItem1.Text = "Run Analysis"
        '
        'OutputResultsToolStripMenuItem
        '
        Me.OutputResultsToolStripMenuItem.Name = "OutputResultsToolStripMenuItem"
        Me.OutputResultsToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.OutputResultsToolStripMenuItem.Text = "Output Missing Data"
        '
        'OutputResultsToolStripMenuItem1
        '
        Me.OutputResultsToolStripMenuItem1.Name = "OutputResultsToolStripMenuItem1"
        Me.OutputResultsToolStripMenuItem1.Size = New System.Drawing.Size(183, 22)
        Me.OutputResultsToolStripMenuItem1.Text = "Output Results"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContentsToolStripMenuItem, Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(40, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'ContentsToolStripMenuItem
        '
        Me.ContentsToolStripMenuItem.Name = "ContentsToolStripMenuItem"
        Me.ContentsToolStripMenuItem.Size = New System.Drawing.Size(122, 22)
        Me.ContentsToolStripMenuItem.Text = "Contents"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(122, 22)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Font = New System.Drawing.Font("Book Antiqua", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(0, 518)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(673, 23)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Software Developed for the Contoso Transport Board (ZENVIREL)"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        Me.OpenFileDialog1.Filter = "xls files|*.xls|xlsx files|*.xlsx"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Book Antiqua", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(678, 517)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(91, 21)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Version 1.1"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(773, 541)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(MainMenu)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Lateral Runway Safety Area Risk Analysis (LRSARA)"
        MainMenu.ResumeLayout(False)
        MainMenu.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SoftwareParametersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AircraftDatabaseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ModelParametersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AnalysisToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContentsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewProjectToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenExistingProjectToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RunAnalysisToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OutputResultsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NormalOperationsDatabaseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WeatherDatabaseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RunAnalysisToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OutputResultsToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AirportCharacteristicsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents FileToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewProjectToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenExistingProjectToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAsToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SoftwareParametersToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AircraftDatabaseToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ModelParametersToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AnalysisToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RunAnalysisToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OutputMissingDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContentsToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InputDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AirportCharacteristicsToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NormalOperatToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WeatherDatabaseToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OutputToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IndividualRunwaysToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AirportRiskAnalysisToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckProjectStatusToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewProject As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenProject As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAsProject As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteProject As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitApplication As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSoftParameters As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AircraftDatabase As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ModelParameters As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuAnalysis As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RunAnalysis As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OutputMissingData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckProjectStatus As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Contents As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutApplication As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuInputData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AirportCharacteristics As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HistoricalOperationsDatabase As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WeatherDatabase As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuOutput As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IndividualRunway As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Airport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents SimplifiedAnalysisToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
