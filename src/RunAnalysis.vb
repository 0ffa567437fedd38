' Runs the project's analysis steps: incident probabilities per runway, then total probabilities
' and risk for runway safety areas, each for one runway or for all. On load it binds two combo
' boxes to the project's RWY_Characteristics rows. The radio-button, check-box and combo handlers
' copy the user's choices into global flags and runway names that the run buttons read. Each run
' button first looks for earlier results, either through the selected row's CTRL_ column or
' through any row in the result table. It asks before overwriting, deletes the old records, calls
' the analysis routine and reports progress in a status label.
Imports System.Data.OleDb
Public Class RunAnalysis

    Private Sub RunAnalysis_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Without a project path the form warns and closes itself, so nothing below is bound or
        ' queried.
        If gdbproject = "" Then
            System.Windows.Forms.MessageBox.Show("Project has not been loaded. Please select a project prior to run the analysis.", "Project is required", Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Close()
        Else
            Dim strConnection As String
            strConnection = GetConnectionStringMainDatabase()
            Dim connection As New OleDbConnection(strConnection)

            Dim strsql As String
            ' Only the current project's runways are loaded, and whole rows are kept because the
            ' run buttons later read CTRL_IncProb, CTRL_TotProb and CTRL_TotProbRisk from the
            ' selected item.
            strsql = "SELECT * FROM RWY_Characteristics WHERE [Project ID] = " & gnumprojectID
            Dim cmd As New OleDbCommand(strsql, connection)

            ' open the database connection
            connection.Open()

            ' create the DataAdapter object
            Dim DA As New OleDbDataAdapter(cmd)
            Dim DS As New DataSet()
            'populate the combo box
            DA.Fill(DS, "RWY_Characteristics")
            ' The second combo box gets a view of its own, so that each keeps its own runway in
            ' the form's BindingContext.
            ComboBox1.DataSource = (DS.Tables("RWY_Characteristics").DefaultView)
            ' The same RWY_ID column is both shown and used as the value, so the list displays
            ' runway identifiers.
            ComboBox1.ValueMember = "RWY_ID"
            ComboBox1.DisplayMember = "RWY_ID"

            ' Defaults to the all-runways option; RadioButton1_CheckedChanged then sets
            ' gbolAllRWYIncProb and disables the runway picker.
            RadioButton1.Checked = True
            'The second combo box
            ComboBox2.DataSource = New DataView(DS.Tables("RWY_Characteristics"))
            ComboBox2.ValueMember = "RWY_ID"
            ComboBox2.DisplayMember = "RWY_ID"

            RadioButton4.Checked = True
            'Default value for checkbox
            chkRerun.Checked = False
            ' The global is set directly as well, because assigning False to an already unchecked
            ' box does not raise chkRerun_CheckedChanged.
            gbolRerun = False

            ' The DataSet holds the rows in memory, so the combo boxes stay filled after the
            ' connection is closed.
            connection.Close()
            connection = Nothing
        End If
    End Sub


    Private Sub ComboBox1_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedValueChanged
        ' SelectedItem is a DataRowView, so indexing it by column name gives the runway id that
        ' the single-runway query in cmdIncProb_Click filters on.
        gstrRWYCalcIncProb = ComboBox1.SelectedItem("RWY_ID")
        lblStatus.Text = ""
    End Sub

    ''' <summary>
    ''' Order matters here: overwrite check and deletion, then input-verification check, then
    ''' verification if needed, and the analysis only after that.
    ''' </summary>
    Private Sub cmdIncProb_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdIncProb.Click
        Dim conn As ADODB.Connection
        conn = New ADODB.Connection
        conn.Provider = "Microsoft.Jet.OLEDB.4.0"
        ' The runway rows come from the main database (gdbmainname), while existing results are
        ' looked up in the project database (gdbproject).
        conn.Open(gdbmainname)
        Dim rs As ADODB.Recordset
        Dim response As DialogResult
        rs = CreateObject("ADODB.Recordset")
        Dim strsql As String
        ' Starts True and is cleared below if any selected runway row has CTRL_Verify_Inputs
        ' False.
        gbolVerifyInput = True

        ' With the rerun box checked, the overwrite prompt and the deletion of old results are
        ' both skipped.
        If chkRerun.Checked = False Then
            If gbolAllRWYIncProb = False Then
                ' In single-runway mode the selected row's CTRL_IncProb flag marks the runway as
                ' already analyzed.
                If ComboBox1.SelectedItem("CTRL_IncProb") = True Then
                    response = MessageBox.Show("Runway " & ComboBox1.SelectedItem("RWY_ID") & " has already been analyzed. Overwrite existing results?", "Project Analysis", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If response = Windows.Forms.DialogResult.No Then
                        ' The main connection is already open at this point, so it is closed
                        ' before leaving.
                        conn.Close()
                        Exit Sub
                    Else
                        DeleteRecordsNODProb()
                    End If
                End If
            Else
                'Check for results already computed
                Dim cn As ADODB.Connection
                cn = New ADODB.Connection
                cn.Provider = "Microsoft.Jet.OLEDB.4.0"
                cn.Open(gdbproject)

                Dim rsNOD As ADODB.Recordset
                rsNOD = CreateObject("ADODB.Recordset")
                strsql = "SELECT * FROM [NOD_Probabilities]"
                ' Only EOF is tested, so any row in the table triggers the overwrite prompt.
                rsNOD.Open(strsql, cn, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockOptimistic)

                If Not rsNOD.EOF Then
                    response = MessageBox.Show("There are results already computed for this project. Overwrite existing results?", "Project Analysis", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If response = Windows.Forms.DialogResult.No Then
                        rsNOD.Close()
                        cn.Close()
                        conn.Close()
                        Exit Sub
                    Else
                        DeleteRecordsNODProb()
                    End If
                End If
                rsNOD.Close()
                cn.Close()
            End If
        End If

        If gbolAllRWYIncProb = True Then
            strsql = "SELECT * FROM [RWY_Characteristics] WHERE [Project ID] = " & gnumprojectID
        Else
            ' The runway id is quoted with double quotes and any quote inside it is doubled, so an
            ' id of 09"L becomes "09""L" in the SQL.
            strsql = "SELECT * FROM [RWY_Characteristics] WHERE [Project ID] = " & gnumprojectID & " AND [RWY_ID] = " & Chr(34) & Replace(gstrRWYCalcIncProb, Chr(34), Chr(34) & Chr(34)) & Chr(34)
        End If
        rs.Open(strsql, conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        rs.MoveFirst()
        ' One unverified runway is enough: with three rows of which one has CTRL_Verify_Inputs
        ' False, gbolVerifyInput ends False and the whole run goes through Verify_Input.
        While rs.EOF = False
            If rs.Fields("CTRL_Verify_Inputs").Value = False Then
                gbolVerifyInput = False
            End If
            rs.MoveNext()
        End While
        rs.Close()
        conn.Close()

        lblStatus.Text = "Verifying input data."
        ' Verify_Input runs only when some row is unverified, and gbolVerifyInput is tested again
        ' afterwards, so the analysis runs only if it is still True after that call.
        If gbolVerifyInput = False Then
            lblStatus.Text = "Verifying input data."
            Verify_Input()
            lblStatus.Text = "  "
        End If

        If gbolVerifyInput = True Then
            lblStatus.Text = "Running analysis."

            IncProbNew2_VO()
            lblStatus.Text = "Analysis done."

            ' gbolMissingData and gnumbMissingNOD are read after IncProbNew2_VO, and the count of
            ' operations lacking aircraft or weather data is shown to the user.
            If gbolMissingData = True Then
                response = MessageBox.Show("Aircraft and/or weather data could not be found for " & Convert.ToString(gnumbMissingNOD) & " operations. Visualize missing aircraft/weather data?", "Analysis Information", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                If response = Windows.Forms.DialogResult.Yes Then
                    MissingDataOutput()
                End If
            End If
        Else
            lblStatus.Text = "Please, verify input data."
        End If
    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        ' Checked means all runways: the picker is disabled and the global flag tells
        ' cmdIncProb_Click to query every runway of the project.
        If RadioButton1.Checked = True Then
            Label2.Enabled = False
            ComboBox1.Enabled = False
            gbolAllRWYIncProb = True
        Else
            Label2.Enabled = True
            ComboBox1.Enabled = True
            gbolAllRWYIncProb = False
        End If
        ' Clears the status text so an earlier result message does not appear to belong to the new
        ' choice.
        lblStatus.Text = ""
    End Sub

    Private Sub chkRerun_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkRerun.CheckedChanged
        ' gbolRerun mirrors the check box for code outside this form; cmdIncProb_Click itself
        ' reads chkRerun.Checked.
        If chkRerun.Checked = True Then
            gbolRerun = True
        Else
            gbolRerun = False
        End If
    End Sub

    Private Sub RadioButton4_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
        ' Same pattern for the safety-area group: checked means all runways, and gbolAllRSATotProb
        ' chooses how cmdTotProb_Click and cmdRisk_Click test for existing results.
        If RadioButton4.Checked = True Then
            Label5.Enabled = False
            ComboBox2.Enabled = False
            gbolAllRSATotProb = True
        Else
            Label5.Enabled = True
            ComboBox2.Enabled = True
            gbolAllRSATotProb = False
        End If
        lblStatus2.Text = ""
    End Sub

    Private Sub ComboBox2_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedValueChanged
        ' Stores the runway chosen for the total-probability and risk runs, independent of
        ' ComboBox1's selection.
        gstrRSACalcTotProb = ComboBox2.SelectedItem("RWY_ID")
        lblStatus2.Text = ""
    End Sub


    ''' <summary>
    ''' Unlike the incident-probability run, there is no rerun option and no input verification
    ''' here; only the overwrite check comes before TotProbNew.
    ''' </summary>
    Private Sub cmdTotProb_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdTotProb.Click
        Dim response As DialogResult

        ' No connection is opened in the single-runway branch, so declining the prompt can exit
        ' without cleanup.
        If gbolAllRSATotProb = False Then
            If ComboBox2.SelectedItem("CTRL_TotProb") = True Then
                response = MessageBox.Show("Runway " & ComboBox2.SelectedItem("RWY_ID") & " has already been analyzed. Overwrite existing results?", "Project Analysis", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If response = Windows.Forms.DialogResult.No Then
                    Exit Sub
                Else
                    DeleteRecordsTotProb()
                End If
            End If
        Else

            'Check for results already computed
            Dim cn As ADODB.Connection
            cn = New ADODB.Connection
            cn.Provider = "Microsoft.Jet.OLEDB.4.0"
            cn.Open(gdbproject)

            Dim rsNOD As ADODB.Recordset
            rsNOD = CreateObject("ADODB.Recordset")
            Dim strsql As String
            ' Any row in RSA_Probabilities counts as existing results for the project, because
            ' only EOF is tested.
            strsql = "SELECT * FROM [RSA_Probabilities]"
            rsNOD.Open(strsql, cn, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockOptimistic)

            If Not rsNOD.EOF Then
                response = MessageBox.Show("There are results already computed for this project. Overwrite existing results?", "Project Analysis", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If response = Windows.Forms.DialogResult.No Then
                    rsNOD.Close()
                    cn.Close()
                    Exit Sub
                Else
                    DeleteRecordsTotProb()
                End If
            End If
            rsNOD.Close()
            cn.Close()
        End If

        lblStatus2.Text = "Running analysis."

        ' lblStatus2 reports the run, since this form's second group has its own status label.
        TotProbNew()

        lblStatus2.Text = "Analysis done."
    End Sub


    ''' <summary>
    ''' Mirrors cmdTotProb_Click but uses the CTRL_TotProbRisk flag, the RSA_Probabilities_Risk
    ''' table, DeleteRecordsTotProbRisk and RiskNew2.
    ''' </summary>
    Private Sub cmdRisk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRisk.Click
        Dim response As DialogResult

        If gbolAllRSATotProb = False Then
            If ComboBox2.SelectedItem("CTRL_TotProbRisk") = True Then
                response = MessageBox.Show("Runway " & ComboBox2.SelectedItem("RWY_ID") & " has already been analyzed. Overwrite existing results?", "Project Analysis", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If response = Windows.Forms.DialogResult.No Then
                    Exit Sub
                Else
                    DeleteRecordsTotProbRisk()
                End If
            End If
        Else

            'Check for results already computed
            Dim cn As ADODB.Connection
            cn = New ADODB.Connection
            cn.Provider = "Microsoft.Jet.OLEDB.4.0"
            cn.Open(gdbproject)

            Dim rsNOD As ADODB.Recordset
            rsNOD = CreateObject("ADODB.Recordset")
            Dim strsql As String
            strsql = "SELECT * FROM [RSA_Probabilities_Risk]"
            rsNOD.Open(strsql, cn, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockOptimistic)

            If Not rsNOD.EOF Then
                response = MessageBox.Show("There are results already computed for this project. Overwrite existing results?", "Project Analysis", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If response = Windows.Forms.DialogResult.No Then
                    rsNOD.Close()
                    cn.Close()
                    Exit Sub
                Else
                    DeleteRecordsTotProbRisk()
                End If
            End If
            rsNOD.Close()
            cn.Close()
        End If

        lblStatus2.Text = "Running analysis."

        RiskNew2()

        lblStatus2.Text = "Analysis done."

    End Sub


    Private Sub cmdDone_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDone.Click
        ' Closing the form leaves the global flags and runway names set by its handlers as they
        ' are.
        Me.Close()
    End Sub
End Class
