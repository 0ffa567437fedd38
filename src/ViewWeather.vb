Imports System.Data.OleDb
Imports ADODB
Imports Microsoft.Office.Interop

''' <summary>
''' Lists the project's Climate table, imports it from the Weather sheet of an Excel file, and opens
''' Excel input files or the weather template for editing. The sibling of ViewOperations.
''' </summary>
Public Class ViewWeather

    ' The Climate columns, in the order of the template's first row.
    Private ReadOnly mColumns() As String = {"DateTime", "Visibility_km", "Wind Direction_deg", "Wind Speed_kph", "Dry Temp_C", "Wet Temp_C", _
        "Ceiling_m", "Thunderstorms", "Rain", "Rain Showers", "Freezing Rain", "Freezing Drizzle", "Snow", "Snow Pellets", "Snow Showers", _
        "Ice Crystals", "Ice Pellets", "Ice Pellet Showers", "Fog", "Gusts"}

    Private Sub ViewWeather_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ShowClimate()
    End Sub

    ''' <summary>
    ''' Reloads the grid from the project database, sorted by date, and shows the row count. Import
    ''' calls it afterward so the grid reflects any clearing or appending.
    ''' </summary>
    Private Sub ShowClimate()
        Dim cnADONET As New OleDbConnection(GetConnectionStringProjectDatabase())
        Dim cmdADONET As New OleDbCommand("SELECT * FROM Climate ORDER BY [DateTime]", cnADONET)
        cnADONET.Open()
        Dim daADONET As New OleDbDataAdapter(cmdADONET)
        Dim f As New DataSet
        daADONET.Fill(f, "Climate")
        DataGridView1.DataSource = (f.Tables("Climate").DefaultView)
        DataGridView1.Columns("DateTime").Width = 120
        lblTotRecords.Text = "Total number of records: " & DataGridView1.RowCount.ToString
        cnADONET.Close()
    End Sub

    Private Sub cmdDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDone.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Optionally clears Climate and the probability tables made from it and resets this project's
    ''' runway control flags, then appends the rows of the Weather sheet of a chosen Excel file.
    ''' </summary>
    Private Sub cmdImportClimate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImportClimate.Click
        Dim cnProjectDB As New ADODB.Connection
        cnProjectDB.Provider = "Microsoft.Jet.OLEDB.4.0"
        cnProjectDB.Open(gdbproject)
        Dim rsResults As ADODB.Recordset = CreateObject("ADODB.Recordset")
        ' The recordset is opened only to test for rows: EOF right after opening means Climate is
        ' empty.
        rsResults.Open("[Climate]", cnProjectDB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockOptimistic)
        Dim bolHasRows As Boolean = Not rsResults.EOF
        rsResults.Close()

        If bolHasRows Then
            ' Answering No leaves the tables untouched and skips the import.
            If MessageBox.Show("Current Climate table has records. Erase existing records?", "Database Update", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                cnProjectDB.Close()
                Exit Sub
            End If
            ' The three probability tables are emptied together with Climate.
            For Each strTable As String In {"Climate", "NOD_Probabilities", "RSA_Probabilities", "RSA_Probabilities_Risk"}
                cnProjectDB.Execute("DELETE * FROM [" & strTable & "]")
            Next

            ' The probabilities were removed, so this project's runways are no longer calculated.
            Dim cnMainDB As New ADODB.Connection
            cnMainDB.Provider = "Microsoft.Jet.OLEDB.4.0"
            cnMainDB.Open(gdbmainname)
            Dim cmd As New ADODB.Command
            cmd.ActiveConnection = cnMainDB
            cmd.CommandText = "SELECT * FROM [RWY_Characteristics] WHERE [Project ID] = ?"
            ' The project ID is sent as a text parameter of size 255.
            cmd.Parameters.Append(cmd.CreateParameter("Project ID", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, 255, gnumprojectID))
            Dim rsRWY As ADODB.Recordset = CreateObject("ADODB.Recordset")
            ' A dynamic, optimistic cursor allows each runway row to be edited in place. Update
            ' writes the row before MoveNext leaves it.
            rsRWY.Open(cmd, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            Do While rsRWY.EOF = False
                rsRWY.Fields("CTRL_IncProb").Value = False
                rsRWY.Fields("CTRL_TotProb").Value = False
                rsRWY.Fields("CTRL_TotProbRisk").Value = False
                rsRWY.Fields("CTRL_Verify_Inputs").Value = False
                rsRWY.Update()
                rsRWY.MoveNext()
            Loop
            rsRWY.Close()
            cnMainDB.Close()
        End If
        ' The project connection is closed before the dialog opens because ImportClimate opens its
        ' own connection.
        cnProjectDB.Close()

        OpenFileDialog1.InitialDirectory = Application.StartupPath & "\My RSA Projects\" & gstrprojectfolder
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Title = "Select Excel File Containing Weather Data for " & gstrairportname
        OpenFileDialog1.ShowDialog()
        ' A cancelled dialog leaves FileName empty, so nothing is imported, but the grid is still
        ' refreshed and shows any clearing already done.
        If OpenFileDialog1.FileName <> "" Then
            ImportClimate(OpenFileDialog1.FileName)
            MessageBox.Show("Records have been imported into project's database.", "Database Update", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        ShowClimate()
    End Sub

    ''' <summary>Adds one Climate row for each row of the Weather sheet that has a date.</summary>
    Friend Sub ImportClimate(ByVal strFile As String)
        Dim cnProjectDB As New ADODB.Connection
        cnProjectDB.Provider = "Microsoft.Jet.OLEDB.4.0"
        cnProjectDB.Open(gdbproject)
        Dim rsResults As ADODB.Recordset = CreateObject("ADODB.Recordset")
        ' A forward-only recordset is enough because it is used only to append rows.
        rsResults.Open("[Climate]", cnProjectDB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockOptimistic)

        Dim cnExcel As New ADODB.Connection
        cnExcel.Provider = "Microsoft.ACE.OLEDB.12.0"
        ' HDR=yes takes the sheet's first row as field names, which must match mColumns. IMEX=1
        ' makes the driver read columns of mixed type as text.
        cnExcel.ConnectionString = "Data Source=" & strFile & ";" & "Extended Properties=" & Chr(34) & "Excel 8.0;HDR=yes;IMEX=1" & Chr(34) & ";"
        cnExcel.Open()
        Dim rsWeather As New ADODB.Recordset
        ' The "$" suffix names the whole Weather worksheet as the source table.
        rsWeather.Open("SELECT * FROM [Weather$]", cnExcel, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly)
        Do While rsWeather.EOF = False
            ' DBNull converts to an empty string, so rows with a blank DateTime, such as trailing
            ' empty rows, are skipped.
            If rsWeather.Fields("DateTime").Value.ToString <> "" Then
                rsResults.AddNew()
                ' A blank cell leaves the column's default: a Yes/No field takes no null.
                For Each strColumn As String In mColumns
                    ' Every name in mColumns must be both a header in the sheet and a field of
                    ' Climate; a missing one makes Fields throw.
                    If Not IsDBNull(rsWeather.Fields(strColumn).Value) Then rsResults.Fields(strColumn).Value = rsWeather.Fields(strColumn).Value
                Next
                ' Each row is saved as soon as it is filled. If a later row fails, the rows before
                ' it remain in Climate.
                rsResults.Update()
            End If
            rsWeather.MoveNext()
        Loop
        rsWeather.Close()
        cnExcel.Close()
        rsResults.Close()
        cnProjectDB.Close()
    End Sub

    Private Sub cmdOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpen.Click
        OpenFileDialog1.InitialDirectory = Application.StartupPath & "\My RSA Projects\" & gstrprojectfolder
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Title = "Select Excel File Containing Weather Input Records for " & gstrairportname
        OpenFileDialog1.ShowDialog()
        If OpenFileDialog1.FileName <> "" Then
            ' Excel is started visible and left for the user to edit and close.
            Dim objExcel As Excel.Application = CreateObject("Excel.Application")
            objExcel.Workbooks.Open(OpenFileDialog1.FileName)
            objExcel.WindowState = Excel.XlWindowState.xlMaximized
            objExcel.Visible = True
        End If
    End Sub

    Private Sub cmdCreateNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCreateNew.Click
        Dim objExcel As Excel.Application = CreateObject("Excel.Application")
        ' The template is expected next to the executable.
        objExcel.Workbooks.Open(Application.StartupPath & "\" & "Template - Weather Input File.xltx")
        objExcel.WindowState = Excel.XlWindowState.xlMaximized
        objExcel.Visible = True
    End Sub

End Class
