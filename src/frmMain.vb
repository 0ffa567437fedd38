''' <summary>
''' Main window of the application, serving as the hub from which every other dialog is opened. On
''' load it reads the main database, then shows a disclaimer while the window is disabled, and
''' closes itself if the disclaimer is not accepted. Each menu handler opens its dialog modally with
''' this form as owner. Handlers that work on project data first check the shared gdbproject value
''' and show a "project required" warning when it is empty. Full analysis is also gated by the
''' shared gbolVerification flag, which General.InputDataVerification sets. Plain database and
''' project-management dialogs open without any check.
''' </summary>
Public Class frmMain

    Private Sub Main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The main database is loaded before the disclaimer appears, so it is read whether or not
        ' the disclaimer is then accepted.
        General.LoadMainDatabase()

        ' While the window is disabled, the user cannot reach the menus behind the disclaimer.
        ' ShowDialog blocks here until the disclaimer is dismissed.
        Me.Enabled = False
        Dim pdisclaimer As New Disclaimer()
        pdisclaimer.ShowDialog(Me)
        ' Disclaimer_Accepted is read only after ShowDialog returns, so the disclaimer dialog must
        ' set it before closing. Any value other than True, including one left unset, leads to the
        ' Close branch.
        If Disclaimer_Accepted = True Then
            Me.Enabled = True
        Else
            ' Closing during Load ends the window before it is ever shown. Mono ignores Close on a
            ' disabled window, so it is enabled first.
            Me.Enabled = True
            Me.Close()
        End If

    End Sub

    Private Sub NewProject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewProject.Click
        ' Every dialog in this form is opened the same way. ShowDialog(Me) makes this form the
        ' owner and does not return until the dialog closes.
        Dim pnewproject As New NewProject()
        pnewproject.ShowDialog(Me)
    End Sub

    Private Sub OpenProject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenProject.Click
        Dim pProjectList As New ProjectList
        pProjectList.ShowDialog(Me)
    End Sub

    Private Sub SaveAsProject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsProject.Click

        Dim pSaveAs As New SaveAs
        pSaveAs.ShowDialog(Me)

    End Sub

    Private Sub DeleteProject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteProject.Click
        Dim pDeleteProject As New Delete
        pDeleteProject.ShowDialog(Me)
    End Sub

    Private Sub ExitApplication_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitApplication.Click
        Me.Close()
    End Sub

    Private Sub AircraftDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AircraftDatabase.Click
        Dim paircraftdatabase As New AircraftDatabase()
        paircraftdatabase.ShowDialog(Me)
    End Sub

    Private Sub ModelParameters_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModelParameters.Click
        Dim pmodelparameters As New ModelParameters()
        pmodelparameters.ShowDialog(Me)
    End Sub

    Private Sub AirportCharacteristics_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AirportCharacteristics.Click

        ' An empty gdbproject is treated as "no project loaded". The handler warns the user and
        ' returns before the dialog is created. The same guard is repeated in each
        ' project-dependent handler below.
        If gdbproject = "" Then
            MessageBox.Show("No project has been loaded. Please select a project prior to view/edit its characteristics.", "Project required", _
        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Dim pAirportData As New AirportData()
        pAirportData.ShowDialog(Me)
    End Sub

    Private Sub HistoricalOperationsDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HistoricalOperationsDatabase.Click
        If gdbproject = "" Then
            MessageBox.Show("Project has not been loaded. Please select a project prior to view list of missing data.", "Project is required", _
        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        Dim pNormalOperations As New ViewOperations
        pNormalOperations.ShowDialog(Me)
    End Sub

    Private Sub WeatherDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WeatherDatabase.Click
        If gdbproject = "" Then
            MessageBox.Show("Project has not been loaded. Please select a project prior to view list of missing data.", "Project is required", _
       MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Dim pWeatherOperations As New ViewWeather
        pWeatherOperations.ShowDialog(Me)
    End Sub

    Private Sub CheckProjectStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckProjectStatus.Click

        If gdbproject = "" Then
            MessageBox.Show("No project has been loaded. Please select a project prior to view analysis data.", "Project is required", _
            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If


        Dim pCheckStatus As New CheckStatusAnalysis
        pCheckStatus.ShowDialog(Me)

    End Sub

    Private Sub RunAnalysis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RunAnalysis.Click
        If gdbproject = "" Then
            MessageBox.Show("No project has been loaded. Please select a project prior to run the analysis.", "Project is required", _
            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        'Before run analysis, make sure we verify the input data
        General.InputDataVerification()

        ' Only a True result opens the analysis dialog. On any other value the click ends silently
        ' here, and any message to the user is left to InputDataVerification.
        If gbolVerification = True Then
            Dim pRunAnalysis As New RunAnalysis
            pRunAnalysis.ShowDialog(Me)
        End If


    End Sub

    Private Sub OutputMissingData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OutputMissingData.Click
        If gdbproject = "" Then
            MessageBox.Show("Project has not been loaded. Please select a project prior to view list of missing data.", "Project is required", _
        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' No dialog is opened for this command. The output is produced entirely inside
        ' General.MissingDataOutput once a project is known to be loaded.
        General.MissingDataOutput()

    End Sub

    Private Sub IndividualRunway_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IndividualRunway.Click

        If gdbproject = "" Then
            MessageBox.Show("No project has been loaded. Please select a project prior to view output results.", "Project is required", _
            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Dim pOutputRWY As New OutputRWYResults
        pOutputRWY.ShowDialog(Me)

    End Sub

    Private Sub Airport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Airport.Click

        If gdbproject = "" Then
            MessageBox.Show("No project has been loaded. Please select a project prior to view output results.", "Project is required", _
            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Dim pOutputAPT As New OutputAPTResults
        pOutputAPT.ShowDialog(Me)

    End Sub

    Private Sub AboutApplication_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutApplication.Click
        Dim pAboutBox As New AboutBox1
        pAboutBox.ShowDialog(Me)
    End Sub

    Private Sub Contents_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Contents.Click

        Dim pHelp As New Help
        pHelp.ShowDialog(Me)

    End Sub

    ''' <summary>
    ''' Run analysis (simplified)
    ''' </summary>
    Private Sub SimplifiedAnalysisToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimplifiedAnalysisToolStripMenuItem.Click
        ' This uses the same project guard as RunAnalysis_Click. However, unlike that handler, it
        ' does not call InputDataVerification or check gbolVerification before opening its dialog.
        If gdbproject = "" Then
            MessageBox.Show("No project has been loaded. Please select a project prior to run the analysis.", "Project is required", _
            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Dim pSimplAnalysis As New SimplAnalysis
        pSimplAnalysis.ShowDialog(Me)
    End Sub

End Class
