' Lets the user view and replace the HOD records held in the project database's NOD_Final table,
' and open Excel on HOD workbooks. The Load handler and the end of the import handler both read
' NOD_Final through an OleDb adapter into a DataSet, bind its default view to the grid, rename the
' column headers and show a record count. The import handler works through ADODB instead. It can
' empty NOD_Final and three probability tables, then clears the CTRL_ flags of the current
' project's runways in the main database, then copies rows from the HOD sheet of a chosen Excel
' file into NOD_Final. The last two buttons only launch Excel on a chosen workbook or on the input
' template.
Imports System.Data.OleDb
Imports ADODB
Imports Microsoft.Office.Interop
Imports System.IO
Public Class ViewOperations

    ''' <summary>
    ''' Fills the grid when the form opens, so it shows whatever NOD_Final already holds; an empty
    ''' table gives an empty grid and a count of zero.
    ''' </summary>
    Private Sub ViewOperations_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Create a connection to the project database
        Dim strConnection As String = GetConnectionStringProjectDatabase()
        Dim cnADONET As New OleDbConnection(strConnection)

        ' Only the seven columns renamed below are selected. The header lookups that follow use
        ' these column names, so a column dropped from this query would make those lookups fail.
        Dim cmdADONET As New OleDbCommand("SELECT USER_ID, ACTUAL_DATE, RUNWAY_ID, BOUND, AIRCRAFT_TYPE, FLIGHT_Category, FLIGHT_Type FROM NOD_Final ORDER BY USER_ID", cnADONET)

        cnADONET.Open()

        Dim daADONET As New OleDbDataAdapter(cmdADONET)
        Dim f As New DataSet
        daADONET.Fill(f, "NOD_Final")

        ' Binding the table's DefaultView makes the grid create one column per selected field,
        ' named after the field, which is what lets the Columns("...") lookups below find them.
        DataGridView1.DataSource = _
            (f.Tables("NOD_Final").DefaultView)
        DataGridView1.Columns("USER_ID").HeaderText = "HOD ID"
        DataGridView1.Columns("ACTUAL_DATE").HeaderText = "DATE&TIME"
        DataGridView1.Columns("RUNWAY_ID").HeaderText = "RUNWAY"
        DataGridView1.Columns("BOUND").HeaderText = "Arr/Dep"
        DataGridView1.Columns("AIRCRAFT_TYPE").HeaderText = "FAA_Code"
        DataGridView1.Columns("FLIGHT_Category").HeaderText = "FLIGHT_Category"
        DataGridView1.Columns("FLIGHT_Type").HeaderText = "FLIGHT_Type"
        DataGridView1.Columns("ACTUAL_DATE").Width = 120


        ' The count is read from the grid after binding, so it reflects the rows the grid shows
        ' rather than a separate query.
        lblTotRecords.Text = "Total number of records: " & DataGridView1.RowCount.ToString

        cnADONET.Close()
        cnADONET = Nothing
    End Sub


    ''' <summary>
    ''' Closes the form and discards nothing else; the data already written to the databases stays
    ''' as it is.
    ''' </summary>
    Private Sub cmdDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDone.Click
        Me.Close()


    End Sub

    ''' <summary>
    ''' Runs the whole import in one pass: optional erase, flag reset, file choice, row copy, then
    ''' the same grid refresh as Load. The steps share the two ADODB connections opened here, which
    ''' stay open until the label skip near the end.
    ''' </summary>
    Private Sub cmdImportNOD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImportNOD.Click


        'First, let's get rid of any existing data from the NOD_Final from the Project Database

        Dim cnMainDB As New ADODB.Connection
        ' Both databases are opened with the Jet 4.0 provider, using paths held in
        ' GlobalVariables: gdbmainname for the main database and gdbproject for the project
        ' database.
        cnMainDB.Provider = "Microsoft.Jet.OLEDB.4.0"
        cnMainDB.Open(GlobalVariables.gdbmainname)

        Dim cnProjectDB As New ADODB.Connection
        cnProjectDB.Provider = "Microsoft.Jet.OLEDB.4.0"
        cnProjectDB.Open(GlobalVariables.gdbproject)


        Dim rsResults As ADODB.Recordset
        Dim rsRWY As ADODB.Recordset


        ' rsResults is opened first only to test whether NOD_Final has rows. It is closed and
        ' reopened further down for writing.
        rsResults = CreateObject("ADODB.Recordset")     'The ADODB recordset will contain the results that already exist in the database
        rsRWY = CreateObject("ADODB.Recordset")
        Dim strSQL As String

        strSQL = "SELECT * FROM [" & "NOD_Final" & "]" 'This will open the entire table
        rsResults.Open(strSQL, cnProjectDB, ADODB.CursorTypeEnum.adOpenForwardOnly, _
                                           ADODB.LockTypeEnum.adLockOptimistic)
        ' The prompt appears only when at least one row exists. On an empty table the code goes
        ' straight on to the flag reset and the import.
        If rsResults.EOF = False Then

            Dim message As String
            Dim title As String

            ' Set prompt.
            message = "Current NOD table has records. Erase existing records?"
            title = "Database Update"

            ' Display message and title.
            Dim result As DialogResult = MessageBox.Show(message, title, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            ' Answering No jumps past the flag reset and the import. No table is changed, and the
            ' handler still ends by refreshing the grid.
            If result = Windows.Forms.DialogResult.No Then
                GoTo skip
            End If
            ' The three probability tables are emptied together with NOD_Final, so none of them is
            ' left holding rows from the erased HOD data.
            cnProjectDB.Execute("DELETE * FROM [" & "NOD_Final" & "]")
            cnProjectDB.Execute("DELETE * FROM [" & "NOD_Probabilities" & "]")
            cnProjectDB.Execute("DELETE * FROM [" & "RSA_Probabilities" & "]")
            cnProjectDB.Execute("DELETE * FROM [" & "RSA_Probabilities_Risk" & "]")
            MessageBox.Show("Existing records have been erased.", title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        ' The project ID is concatenated into the SQL as a bare number.
        ' GlobalVariables.gnumprojectID selects which rows of the main database's
        ' RWY_Characteristics belong to this project.
        strSQL = "SELECT * FROM [" & "RWY_Characteristics" & "] WHERE [" & "Project ID" & "] = " & GlobalVariables.gnumprojectID
        rsRWY.Open(strSQL, cnMainDB, ADODB.CursorTypeEnum.adOpenDynamic, _
                                       ADODB.LockTypeEnum.adLockOptimistic)

        ' Every runway row of the project gets all four CTRL_ flags set to False and is saved one
        ' row at a time. This happens whenever No was not chosen, including when NOD_Final was
        ' already empty.
        If rsRWY.EOF = False Then
            rsRWY.MoveFirst()
            Do While rsRWY.EOF = False
                rsRWY.Fields("CTRL_IncProb").Value = False
                rsRWY.Fields("CTRL_TotProb").Value = False
                rsRWY.Fields("CTRL_TotProbRisk").Value = False
                rsRWY.Fields("CTRL_Verify_Inputs").Value = False
                rsRWY.Update()
                rsRWY.MoveNext()
            Loop
        End If
        rsRWY.Close()
        rsResults.Close()
        rsResults = Nothing

        rsResults = CreateObject("ADODB.Recordset")     'The ADODB recordset will contain the results that already exist in the database


        ' Opening the table by name, with an optimistic lock, gives a recordset that accepts
        ' AddNew and Update for the rows copied below.
        rsResults.Open("[" & "NOD_Final" & "]", cnProjectDB, ADODB.CursorTypeEnum.adOpenForwardOnly, _
                                           ADODB.LockTypeEnum.adLockOptimistic) 'This will open the entire table

        ''''''''''''''''''''''''''''      START IMPORTING DATA INTO THE PROJECT DATABASE''''''''''''''''''''''''''''
        Dim cnExcel As New ADODB.Connection
        Dim strTarget As String
        Dim pb As ProgressBar
        pb = New ProgressBar
        Dim rsFinalNOD As ADODB.Recordset
        ' The dialog starts in the project's folder under My RSA Projects beside the executable,
        ' built from the global project folder name.
        strTarget = Application.StartupPath & "\My RSA Projects\" & gstrprojectfolder
        OpenFileDialog1.InitialDirectory = strTarget
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Title = "Select Excel File Containing HOD Data for " & Me.Text
        OpenFileDialog1.ShowDialog()

        ' Cancelling the dialog leaves FileName empty. The handler then skips the import but still
        ' closes the connections and refreshes the grid.
        If OpenFileDialog1.FileName <> "" Then 'This assures the user clicked Open in the Dialog Box.

            'Open the Excel database and disconnect.
            With cnExcel
                ' A name that ends in lowercase "xls" uses the Jet provider. Every other name, for
                ' example one ending in .xlsx, uses the ACE 12.0 provider.
                If OpenFileDialog1.FileName.EndsWith("xls") = True Then
                    .Provider = "Microsoft.Jet.OLEDB.4.0"
                Else
                    .Provider = "Microsoft.ACE.OLEDB.12.0"
                End If
                ' HDR=yes makes the first sheet row supply the field names used below, such as
                ' HOD_ID and RUNWAY_DESIGNATION. IMEX=1 reads mixed-type columns as text.
                .ConnectionString = "Data Source=" & OpenFileDialog1.FileName & ";" & "Extended Properties=" & Chr(34) & "Excel 8.0;HDR=yes;IMEX=1" & Chr(34) & ";"
                .Open()
            End With
            rsFinalNOD = New ADODB.Recordset
            ' The sheet must be named HOD. A static cursor is used so that RecordCount below
            ' returns the real row count for the progress bar.
            rsFinalNOD.Open("SELECT * FROM [HOD$]", cnExcel, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)
            If rsFinalNOD.EOF = True Then
                MessageBox.Show("The Excel file provided has no data.", "Database Update", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                rsFinalNOD.Close()
                cnExcel.Close()
            Else
                Dim counter As Integer
                ' The bar's maximum is the sheet's row count. Value is set directly from counter
                ' on each row, so the Step setting does not move the bar.
                pb.ProgressBar1.Maximum = rsFinalNOD.RecordCount
                pb.ProgressBar1.Step = 100
                counter = 0
                pb.Visible = True
                pb.ProgressBar1.Value = counter


                '/////Update the NOD_Final table first
                rsFinalNOD.MoveFirst()
                Do While rsFinalNOD.EOF = False

                    ' Rows with an empty date are skipped without being written, but they still
                    ' advance counter so the bar reaches its maximum.
                    If rsFinalNOD.Fields("Date&Time").Value.ToString <> "" Then

                        rsResults.AddNew()

                        rsResults.Fields("USER_ID").Value = rsFinalNOD.Fields("HOD_ID").Value
                        rsResults.Fields("ACTUAL_DATE").Value = rsFinalNOD.Fields("DATE&TIME").Value
                        'Check to make sure the right runway designation is being entered (e.g., 12, 07, 12R, 07R). If not, get back to the user and ask to properly format the runway desingation before importing.

                        Dim k As String = Strings.Right(rsFinalNOD.Fields("RUNWAY_DESIGNATION").Value & "", 1)
                        ' Designations are checked by their last character. If it is a digit, at
                        ' least two characters are needed: "7" is rejected and "07" passes.
                        ' Otherwise, at least three are needed: "7R" is rejected and "07R" passes.
                        ' An empty or null value becomes "", which is not numeric and has length 0
                        ' < 3, so it is rejected too.
                        If IsNumeric(k) = True Then
                            If Len(rsFinalNOD.Fields("RUNWAY_DESIGNATION").Value) < 2 Then
                                MessageBox.Show("Some runway designations are not in the required format (e.g., 07, 12, 07R, 12R). Please verify the Excel file containing the HOD.", "Database Update", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                rsFinalNOD.Close()
                                cnExcel.Close()
                                rsResults.CancelUpdate()
                                pb.Visible = False
                                ' The import stops at the first bad designation, whose row is
                                ' dropped. Rows already written to NOD_Final stay there, because
                                ' nothing is rolled back.
                                GoTo skip
                            End If
                        Else
                            ' Appending "" turns a null cell into an empty string before Len is
                            ' taken, so a missing designation takes this rejection branch.
                            If Len(rsFinalNOD.Fields("RUNWAY_DESIGNATION").Value & "") < 3 Then
                                MessageBox.Show("Some runway designations are not in the required format (e.g., 07, 12, 07R, 12R). Please verify the Excel file containing the HOD.", "Database Update", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                rsFinalNOD.Close()
                                cnExcel.Close()
                                rsResults.CancelUpdate()
                                pb.Visible = False
                                GoTo skip
                            End If
                        End If

                        ' The designation is written only after it has passed the format check,
                        ' while the new row is still pending and not yet saved by Update.
                        rsResults.Fields("RUNWAY_ID").Value = rsFinalNOD.Fields("RUNWAY_DESIGNATION").Value
                        rsResults.Fields("BOUND").Value = rsFinalNOD.Fields("BOUND").Value

                        ' The sheet's FLIGHT_NO is stored in the acid field, which the grid query
                        ' does not select, so it is not visible on this form.
                        rsResults.Fields("acid").Value = rsFinalNOD.Fields("FLIGHT_NO").Value

                        rsResults.Fields("AIRCRAFT_TYPE").Value = rsFinalNOD.Fields("FAA_Code").Value
                        rsResults.Fields("FLIGHT_Category").Value = rsFinalNOD.Fields("FLIGHT_Category").Value
                        rsResults.Fields("FLIGHT_Type").Value = rsFinalNOD.Fields("FLIGHT_Type").Value
                        rsResults.Update()
                    End If
                    rsFinalNOD.MoveNext()
                    ' The counter counts sheet rows read, not rows imported.
                    counter = counter + 1
                    pb.ProgressBar1.Value = counter
                Loop
                ' The bar is reset and hidden before the success message, and the message appears
                ' even if every row had an empty date.
                pb.ProgressBar1.Value = 0
                pb.Visible = False
                rsFinalNOD.Close()
                cnExcel.Close()
                MessageBox.Show("Records have been imported into project's database.", "Database Update", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If
skip:
        ' Every path reaches this label: normal completion, No to the erase prompt, a cancelled
        ' dialog, an empty sheet, or a rejected designation. The two ADODB connections are closed
        ' here.
        rsResults.Close()


        cnProjectDB.Close()
        cnMainDB.Close()

        'Create a connection to the project database
        Dim strConnection As String = GetConnectionStringProjectDatabase()
        ' The grid is refilled from NOD_Final as on Load, so it shows the result of the import or
        ' of the erase.
        Dim cnADONET As New OleDbConnection(strConnection)

        Dim cmdADONET As New OleDbCommand("SELECT USER_ID, ACTUAL_DATE, RUNWAY_ID, BOUND, AIRCRAFT_TYPE, FLIGHT_Category, FLIGHT_Type FROM NOD_Final ORDER BY USER_ID", cnADONET)

        cnADONET.Open()

        Dim daADONET As New OleDbDataAdapter(cmdADONET)
        Dim f As New DataSet
        daADONET.Fill(f, "NOD_Final")

        DataGridView1.DataSource = _
            (f.Tables("NOD_Final").DefaultView)
        DataGridView1.Columns("USER_ID").HeaderText = "HOD ID"
        DataGridView1.Columns("ACTUAL_DATE").HeaderText = "DATE&TIME"
        DataGridView1.Columns("RUNWAY_ID").HeaderText = "RUNWAY"
        ' After an import the BOUND column is headed "BOUND", while Load heads it "Arr/Dep".
        DataGridView1.Columns("BOUND").HeaderText = "BOUND"
        DataGridView1.Columns("AIRCRAFT_TYPE").HeaderText = "FAA_Code"
        DataGridView1.Columns("FLIGHT_Category").HeaderText = "FLIGHT_Category"
        DataGridView1.Columns("FLIGHT_Type").HeaderText = "FLIGHT_Type"
        DataGridView1.Columns("ACTUAL_DATE").Width = 120

        lblTotRecords.Text = "Total number of records: " & DataGridView1.RowCount.ToString

        cnADONET.Close()
        cnADONET = Nothing
    End Sub

    ''' <summary>
    ''' Only opens the chosen workbook in a visible, maximized Excel window for viewing or editing.
    ''' Nothing is read into the databases here, and this code does not close Excel.
    ''' </summary>
    Private Sub cmdOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpen.Click
        Dim strTarget As String
        strTarget = Application.StartupPath & "\My RSA Projects\" & gstrprojectfolder
        OpenFileDialog1.InitialDirectory = strTarget
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Title = "Select Excel File Containing HOD Input Records for " & gstrairportname
        OpenFileDialog1.ShowDialog()

        If OpenFileDialog1.FileName <> "" Then
            Dim objExcel As Excel.Application = CreateObject("Excel.Application")
            Dim MyBook As Excel.Workbook = objExcel.Workbooks.Open(OpenFileDialog1.FileName)
            objExcel.WindowState = Excel.XlWindowState.xlMaximized
            objExcel.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Opens the input template file that sits beside the executable in a new Excel instance, shown
    ''' maximized. This code keeps no reference to that instance after it returns.
    ''' </summary>
    Private Sub cmdCreateNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCreateNew.Click
        Dim sppath As String
        sppath = Application.StartupPath & "\" & "Template - HOD Input File.xltx"


        Dim objExcel As Excel.Application = CreateObject("Excel.Application")
        ' Workbooks.Open is called with only the path, so any save or close of the workbook is
        ' left to the user in Excel.
        Dim MyBook As Excel.Workbook = objExcel.Workbooks.Open(sppath)
        objExcel.WindowState = Excel.XlWindowState.xlMaximized
        objExcel.Visible = True
    End Sub
End Class
