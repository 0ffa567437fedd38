Imports System.Windows.Forms
Imports Mono.Data.Sqlite
Imports Excel = Microsoft.Office.Interop.Excel

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Scratch databases for each test, and answers to the program's dialogs.</summary>
Friend Module TestSupport

    ''' <summary>Copies the databases the build made into a new folder and points the globals at them.</summary>
    Friend Function NewScratch(Optional ByVal projectID As Integer = 1) As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "garvolia-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        File.Copy(Path.Combine(Application.StartupPath, "ZENVIREL408_main.mdb"), Path.Combine(folder, "main.mdb"))
        File.Copy(Path.Combine(Application.StartupPath, "Template - RSA Project Database.mdb"), Path.Combine(folder, "project.mdb"))
        General.InitiateVariables()
        gdbmainname = Path.Combine(folder, "main.mdb")
        gdbproject = Path.Combine(folder, "project.mdb")
        gnumprojectID = projectID
        gstrprojectfolder = "Scratch-" & Path.GetFileName(folder)
        gstrairportname = "Scratch Airport"
        Return folder
    End Function

    ''' <summary>Airport data and runways 09 and 27 for the scratch project, as the airport window saves them.</summary>
    Friend Sub AddAirport(Optional ByVal veerOffFile As String = Nothing)
        Sql(gdbmainname, "INSERT INTO Project_Characteristics ([Project ID], Airport_Elevation, Apt_Annual_Volume, Growth, TLS, Analyst) VALUES (?, 100, 200000, 2.5, 0.000001, 'Tester')", gnumprojectID)
        For Each rwy As String In {"09", "27"}
            Sql(gdbmainname, "INSERT INTO RWY_Characteristics ([Project ID], RWY_ID, ASDA, LDA, DispThr, Category, RSA_file_veeroff, Side_RSA_right_width, Side_RSA_left_width) " &
                "VALUES (?, ?, 9000, 9000, 0, 'CAT I', ?, 250, 250)", gnumprojectID, rwy, veerOffFile)
        Next
    End Sub

    ''' <summary>Adds an operation to NOD_Final and returns its NOD_ID.</summary>
    Friend Function AddOperation(ByVal runway As String, ByVal bound As String, ByVal aircraft As String, ByVal time As Date) As Integer
        Sql(gdbproject, "INSERT INTO NOD_Final (USER_ID, ACTUAL_DATE, RUNWAY_ID, BOUND, acid, AIRCRAFT_TYPE, FLIGHT_Category, FLIGHT_Type) VALUES ('H1', ?, ?, ?, 'XY1', ?, 'AIR', 'D')",
            time, runway, bound, aircraft)
        Return CInt(Scalar(gdbproject, "SELECT max(NOD_ID) FROM NOD_Final"))
    End Function

    ''' <summary>Adds one hour of fair weather to Climate.</summary>
    Friend Sub AddWeather(ByVal time As Date)
        Sql(gdbproject, "INSERT INTO Climate ([DateTime], Visibility_km, [Wind Direction_deg], [Wind Speed_kph], [Dry Temp_C], [Wet Temp_C], Ceiling_m) VALUES (?, 10, 90, 10, 15, 10, '3000')", time)
    End Sub

    ''' <summary>A project folder with a veer-off drawing made from the template; a "w" near the runway when asked.</summary>
    Friend Function NewSideDrawing(ByVal withObstacle As Boolean) As String
        Dim drawings As String = Path.Combine(Application.StartupPath, "My RSA Projects", gstrprojectfolder, "RSA Drawings")
        Directory.CreateDirectory(drawings)
        Dim xl As New Excel.Application
        Dim wb As Excel.Workbook = xl.Workbooks.Open(Application.StartupPath & "\Template - RSA Side Drawing.xlsx")
        ' As RSALayout makes it: saved under its name first, written, then handed to the user.
        wb.SaveAs(Path.Combine(drawings, "Side RSA 09-27.xlsx"))
        Dim ws As Excel.Worksheet = wb.Worksheets(1)
        ws.Range("N3").Value = 9000
        ws.Range("E3").Value = 5
        ' Column 58 lies 10 ft from the runway edge on the sheet-left side, scanned for runway 09.
        If withObstacle Then ws.Cells(100, 58).Value = "w"
        xl.Visible = True
        Return "Side RSA 09-27.xlsx"
    End Function

    Friend Sub Sql(ByVal database As String, ByVal text As String, ByVal ParamArray values() As Object)
        Scalar(database, text, values)
    End Sub

    Friend Function Scalar(ByVal database As String, ByVal text As String, ByVal ParamArray values() As Object) As Object
        Using cn As New SqliteConnection("Data Source=" & database), cmd As SqliteCommand = cn.CreateCommand()
            cn.Open()
            cmd.CommandText = text
            For Each v As Object In values
                cmd.Parameters.Add(New SqliteParameter() With {.Value = v})
            Next
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>Answers every modal window that opens, until disposed; the captions seen are collected.</summary>
    Friend Class DialogAnswerer
        Implements IDisposable
        Public ReadOnly Captions As New List(Of String)
        ''' <summary>The full name a file dialog is answered with.</summary>
        Public Property FileName As String
        Private ReadOnly mTimer As New Timer With {.Interval = 50}

        Public Sub New(ByVal answer As DialogResult)
            AddHandler mTimer.Tick, Sub()
                                        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                                            If f.Modal AndAlso f.Visible Then
                                                Captions.Add(f.Text)
                                                Dim names = f.Controls.OfType(Of ComboBox)().Where(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                                                If FileName IsNot Nothing AndAlso names.Any() Then
                                                    ' A file dialog: the name is typed and Open or Save clicked.
                                                    names.First().Text = FileName
                                                    f.Controls.OfType(Of Button)().First(Function(b) b.Text = "Open" OrElse b.Text = "Save").PerformClick()
                                                ElseIf answer = DialogResult.OK AndAlso f.AcceptButton IsNot Nothing Then
                                                    f.AcceptButton.PerformClick()
                                                Else
                                                    f.DialogResult = answer
                                                End If
                                            End If
                                        Next
                                    End Sub
            mTimer.Start()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            mTimer.Dispose()
        End Sub
    End Class

End Module
