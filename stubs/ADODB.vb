' Stand-in for ADO (ADODB) with the Jet provider, which needs COM and Windows: a small working
' replacement over SQLite (Mono.Data.Sqlite). The .mdb files are SQLite databases. Only the members the
' program calls are here. An "Excel 8.0" connection reads a sheet of an .xlsx through ClosedXML.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.ADODB

    ''' <summary>
    ''' Connection.Open keeps only the sheet file's path for an Excel connection and otherwise opens
    ''' the SQLite file named after Data Source. Recordset.Open reads every matching row into
    ''' memory. A query on one plain table is rerun with a leading __rowid__ column so that its rows
    ''' can be edited; queries with joins, grouping, DISTINCT, UNION or parentheses are not. Field
    ''' setters change the cached row and note the column in Edited. Update writes those edits, or
    ''' inserts the row that AddNew started, and any Move call writes pending edits first.
    ''' </summary>
    Public Enum CursorTypeEnum
        adOpenUnspecified = -1
        adOpenForwardOnly = 0
        adOpenDynamic = 2
        adOpenStatic = 3
    End Enum

    Public Enum LockTypeEnum
        adLockUnspecified = -1
        adLockReadOnly = 1
        adLockOptimistic = 3
    End Enum

    Public Enum DataTypeEnum
        adVarWChar = 202
    End Enum

    Public Enum ParameterDirectionEnum
        adParamInput = 1
    End Enum

    ''' <summary>Jet SQL as the program writes it, made fit for SQLite, and paths in the platform's form.</summary>
    Friend Module Jet

        Friend Function PlatformPath(ByVal path As String) As String
            Return path.Replace("\"c, System.IO.Path.DirectorySeparatorChar)
        End Function

        Friend Function Translate(ByVal sql As String) As String
            sql = Regex.Replace(sql, "^\s*DELETE\s+\*\s+FROM", "DELETE FROM", RegexOptions.IgnoreCase)
            Return Regex.Replace(sql, "\b(YEAR|MONTH|DAY|HOUR)\s*\(([^()]*)\)", _
                Function(m) "CAST(strftime('" & DatePart(m.Groups(1).Value) & "', " & m.Groups(2).Value & ") AS INTEGER)", _
                RegexOptions.IgnoreCase)
        End Function

        Private Function DatePart(ByVal name As String) As String
            Select Case name.ToUpperInvariant()
                Case "YEAR" : Return "%Y"
                Case "MONTH" : Return "%m"
                Case "DAY" : Return "%d"
                Case Else : Return "%H"
            End Select
        End Function

        Friend Function OpenDatabase(ByVal connectionString As String) As SqliteConnection
            Dim source As String = connectionString
            Dim m As Match = Regex.Match(connectionString, "Data Source\s*=\s*""?([^;""]+)", RegexOptions.IgnoreCase)
            If m.Success Then source = m.Groups(1).Value
            source = PlatformPath(source.Trim())
            If Not File.Exists(source) Then Throw New COMException("Could not find file '" & source & "'.")
            Dim db As New SqliteConnection("Data Source=" & source & ";Synchronous=Off")
            db.Open()
            Return db
        End Function

        Friend Function NewCommand(ByVal db As SqliteConnection, ByVal sql As String, ByVal values As IEnumerable(Of Object)) As SqliteCommand
            Dim cmd As SqliteCommand = db.CreateCommand()
            cmd.CommandText = Translate(sql)
            If values IsNot Nothing Then
                For Each v As Object In values
                    cmd.Parameters.Add(New SqliteParameter() With {.Value = If(v Is Nothing, DBNull.Value, v)})
                Next
            End If
            Return cmd
        End Function

        ''' <summary>A value as Jet gives it: a Long fits an Integer.</summary>
        Friend Function FromDb(ByVal v As Object) As Object
            If TypeOf v Is Long AndAlso CLng(v) >= Integer.MinValue AndAlso CLng(v) <= Integer.MaxValue Then Return CInt(v)
            Return v
        End Function

        ''' <summary>Reads sheet <paramref name="sheet"/> of a workbook: the first row gives the field names.</summary>
        Friend Function ReadSheet(ByVal file As String, ByVal sheet As String, ByVal names As List(Of String)) As List(Of Object())
            Dim rows As New List(Of Object())
            Using wb As New ClosedXML.Excel.XLWorkbook(file)
                Dim ws = wb.Worksheet(sheet)
                Dim lastCol As Integer = ws.LastColumnUsed().ColumnNumber()
                Dim lastRow As Integer = ws.LastRowUsed().RowNumber()
                For c As Integer = 1 To lastCol
                    names.Add(ws.Cell(1, c).GetString())
                Next
                For r As Integer = 2 To lastRow
                    Dim row(lastCol - 1) As Object
                    For c As Integer = 1 To lastCol
                        Dim cv = ws.Cell(r, c).Value
                        If cv.IsBlank Then
                            row(c - 1) = DBNull.Value
                        ElseIf cv.IsNumber Then
                            row(c - 1) = cv.GetNumber()
                        ElseIf cv.IsDateTime Then
                            row(c - 1) = cv.GetDateTime()
                        ElseIf cv.IsBoolean Then
                            row(c - 1) = cv.GetBoolean()
                        Else
                            row(c - 1) = cv.ToString()
                        End If
                    Next
                    rows.Add(row)
                Next
            End Using
            Return rows
        End Function

    End Module

    <ProgId("ADODB.Connection")> _
    Public Class Connection
        Public Property Provider As String
        Public Property ConnectionString As String
        Friend Db As SqliteConnection
        Friend ExcelFile As String

        Public ReadOnly Property State As Integer
            Get
                Return If(Db IsNot Nothing OrElse ExcelFile IsNot Nothing, 1, 0)
            End Get
        End Property

        Public Sub Open(Optional ByVal ConnectionString As String = Nothing)
            If ConnectionString IsNot Nothing Then Me.ConnectionString = ConnectionString
            If Me.ConnectionString.IndexOf("Excel", StringComparison.OrdinalIgnoreCase) >= 0 Then
                ExcelFile = PlatformPath(Regex.Match(Me.ConnectionString, "Data Source\s*=\s*([^;]+)", RegexOptions.IgnoreCase).Groups(1).Value.Trim())
            Else
                Db = OpenDatabase(Me.ConnectionString)
            End If
        End Sub

        ''' <summary>
        ''' Execute always returns Nothing and runs the text through ExecuteNonQuery, so a query
        ''' that returns rows gives none back, unlike ADO, whose Execute returns a Recordset.
        ''' </summary>
        Public Function Execute(ByVal CommandText As String, Optional ByRef RecordsAffected As Object = Nothing) As Recordset
            Using cmd As SqliteCommand = NewCommand(Db, CommandText, Nothing)
                RecordsAffected = cmd.ExecuteNonQuery()
            End Using
            Return Nothing
        End Function

        Public Sub Close()
            If Db IsNot Nothing Then Db.Dispose()
            Db = Nothing
            ExcelFile = Nothing
        End Sub
    End Class

    <ProgId("ADODB.Parameter")> _
    Public Class Parameter
        Public Property Name As String
        Public Property Value As Object
    End Class

    Public Class Parameters
        Inherits List(Of Parameter)

        Public Sub Append(ByVal p As Parameter)
            Add(p)
        End Sub
    End Class

    <ProgId("ADODB.Command")> _
    Public Class Command
        Public Property ActiveConnection As Connection
        Public Property CommandText As String
        Public ReadOnly Property Parameters As New Parameters

        ''' <summary>
        ''' Type, Direction and Size are dropped here, where ADO keeps them on the Parameter. Values
        ''' bind by position to ? placeholders, whatever the Name.
        ''' </summary>
        Public Function CreateParameter(ByVal Name As String, ByVal Type As DataTypeEnum, ByVal Direction As ParameterDirectionEnum, ByVal Size As Integer, ByVal Value As Object) As Parameter
            Return New Parameter With {.Name = Name, .Value = Value}
        End Function
    End Class

    Public Class Field
        Private ReadOnly mRs As Recordset
        Private ReadOnly mIndex As Integer

        Friend Sub New(ByVal rs As Recordset, ByVal index As Integer)
            mRs = rs
            mIndex = index
        End Sub

        Public Property Value As Object
            Get
                Return mRs.CurrentRow()(mIndex)
            End Get
            Set(ByVal v As Object)
                mRs.CurrentRow()(mIndex) = If(v Is Nothing, DBNull.Value, v)
                mRs.Edited.Add(mIndex)
            End Set
        End Property
    End Class

    Public Class Fields
        Private ReadOnly mRs As Recordset

        Friend Sub New(ByVal rs As Recordset)
            mRs = rs
        End Sub

        ''' <summary>
        ''' Only names are looked up: a number given as Index is taken as a name string and fails,
        ''' unlike ADO, where Item also accepts an ordinal.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal Index As String) As Field
            Get
                Dim i As Integer = mRs.Names.FindIndex(Function(n) String.Equals(n, Index, StringComparison.OrdinalIgnoreCase))
                If i < 0 Then Throw New COMException("Item cannot be found in the collection corresponding to the requested name or ordinal.")
                Return New Field(mRs, i)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The rows of a query, read at Open. A query on one table also reads each row's rowid, so the
    ''' current row can be edited and rows added (AddNew, Update, CancelUpdate).
    ''' </summary>
    <ProgId("ADODB.Recordset")> _
    Public Class Recordset
        Friend Names As New List(Of String)
        Friend Edited As New HashSet(Of Integer)
        Private mRows As New List(Of Object())
        Private mPos As Integer
        Private mNew As Object()
        Private mTable As String
        Private mDb As SqliteConnection
        Private mRowId As Integer = -1

        Public ReadOnly Property Fields As Fields
            Get
                Return New Fields(Me)
            End Get
        End Property

        Public ReadOnly Property EOF As Boolean
            Get
                Return mNew Is Nothing AndAlso mPos >= mRows.Count
            End Get
        End Property

        ''' <summary>
        ''' This is the count of rows read, whatever the cursor type, where ADO gives -1 for a
        ''' forward-only cursor.
        ''' </summary>
        Public ReadOnly Property RecordCount As Integer
            Get
                Return mRows.Count
            End Get
        End Property

        Friend Function CurrentRow() As Object()
            If mNew IsNot Nothing Then Return mNew
            If mPos >= mRows.Count Then Throw New COMException("Either BOF or EOF is True, or the current record has been deleted.")
            Return mRows(mPos)
        End Function

        ''' <summary>
        ''' CursorType, LockType and Options are ignored, so a single-table query can be edited even
        ''' with the default read-only lock, which ADO would refuse.
        ''' </summary>
        Public Sub Open(ByVal Source As Object, Optional ByVal ActiveConnection As Connection = Nothing, Optional ByVal CursorType As CursorTypeEnum = CursorTypeEnum.adOpenUnspecified, Optional ByVal LockType As LockTypeEnum = LockTypeEnum.adLockUnspecified, Optional ByVal Options As Integer = -1)
            Dim sql As String
            Dim values As List(Of Object) = Nothing
            If TypeOf Source Is Command Then
                sql = Source.CommandText
                ActiveConnection = Source.ActiveConnection
                values = CType(Source, Command).Parameters.ConvertAll(Function(p) p.Value)
            Else
                sql = CStr(Source).Trim()
            End If
            If Not sql.StartsWith("SELECT", StringComparison.OrdinalIgnoreCase) Then sql = "SELECT * FROM " & sql
            Names.Clear()
            mRows.Clear()
            mPos = 0
            If ActiveConnection.ExcelFile IsNot Nothing Then
                Dim sheet As String = Regex.Match(sql, "FROM\s+\[([^\]$]+)\$?\]", RegexOptions.IgnoreCase).Groups(1).Value
                mRows = ReadSheet(ActiveConnection.ExcelFile, sheet, Names)
                Return
            End If
            mDb = ActiveConnection.Db
            ' A query on one table reads the rowid too, so that its rows can be written back.
            Dim m As Match = Regex.Match(sql, "^SELECT\s+(.*?)\s+FROM\s+(\[[^\]]+\]|\w+)(.*)$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            If m.Success AndAlso Not Regex.IsMatch(m.Groups(1).Value & m.Groups(3).Value, "\b(DISTINCT|JOIN|GROUP|UNION)\b|\(", RegexOptions.IgnoreCase) Then
                Try
                    Load("SELECT " & m.Groups(2).Value & ".rowid AS [__rowid__], " & m.Groups(1).Value & " FROM " & m.Groups(2).Value & m.Groups(3).Value, values)
                    mTable = m.Groups(2).Value
                    mRowId = 0
                    Return
                Catch ex As SqliteException
                    ' A view has no rowid: its rows are read only.
                End Try
            End If
            Load(sql, values)
        End Sub

        Private Sub Load(ByVal sql As String, ByVal values As List(Of Object))
            Using cmd As SqliteCommand = NewCommand(mDb, sql, values), reader As SqliteDataReader = cmd.ExecuteReader()
                Names.Clear()
                For i As Integer = 0 To reader.FieldCount - 1
                    Names.Add(reader.GetName(i))
                Next
                While reader.Read()
                    Dim row(reader.FieldCount - 1) As Object
                    For i As Integer = 0 To reader.FieldCount - 1
                        row(i) = FromDb(reader.GetValue(i))
                    Next
                    mRows.Add(row)
                End While
            End Using
        End Sub

        Public Sub AddNew()
            FlushEdits()
            ReDim mNew(Names.Count - 1)
            For i As Integer = 0 To mNew.Length - 1
                mNew(i) = DBNull.Value
            Next
            Edited.Clear()
        End Sub

        Public Sub CancelUpdate()
            mNew = Nothing
            Edited.Clear()
        End Sub

        Public Sub Update()
            If mNew Is Nothing AndAlso Edited.Count = 0 Then Return
            If mTable Is Nothing Then Throw New COMException("Current Recordset does not support updating.")
            Dim cols As New List(Of Integer)(Edited)
            cols.Remove(mRowId)
            Dim values As List(Of Object) = cols.ConvertAll(Function(i) CurrentRow()(i))
            Dim sql As String
            If mNew IsNot Nothing Then
                sql = If(cols.Count = 0, "INSERT INTO " & mTable & " DEFAULT VALUES", _
                    "INSERT INTO " & mTable & " (" & String.Join(", ", cols.ConvertAll(Function(i) "[" & Names(i) & "]")) & _
                    ") VALUES (" & String.Join(", ", cols.ConvertAll(Function(i) "?")) & ")")
            Else
                sql = "UPDATE " & mTable & " SET " & String.Join(", ", cols.ConvertAll(Function(i) "[" & Names(i) & "] = ?")) & " WHERE rowid = ?"
                values.Add(CurrentRow()(mRowId))
            End If
            Using cmd As SqliteCommand = NewCommand(mDb, sql, values)
                cmd.ExecuteNonQuery()
            End Using
            If mNew IsNot Nothing Then
                ' The added row is read back, so that keys and defaults the database gives are seen.
                Using cmd As SqliteCommand = NewCommand(mDb, "SELECT rowid AS [__rowid__], * FROM " & mTable & " WHERE rowid = last_insert_rowid()", Nothing), _
                      reader As SqliteDataReader = cmd.ExecuteReader()
                    reader.Read()
                    For i As Integer = 0 To reader.FieldCount - 1
                        Dim j As Integer = Names.FindIndex(Function(n) String.Equals(n, reader.GetName(i), StringComparison.OrdinalIgnoreCase))
                        If j >= 0 Then mNew(j) = FromDb(reader.GetValue(i))
                    Next
                End Using
                mRows.Add(mNew)
                mPos = mRows.Count - 1
                mNew = Nothing
            End If
            Edited.Clear()
        End Sub

        ' ADO writes a row's pending edits when the cursor leaves it.
        Private Sub FlushEdits()
            If mNew IsNot Nothing OrElse Edited.Count > 0 Then Update()
        End Sub

        Public Sub MoveFirst()
            FlushEdits()
            mPos = 0
        End Sub

        ''' <summary>
        ''' At EOF this does nothing, where ADO raises an error for moving past the end.
        ''' </summary>
        Public Sub MoveNext()
            FlushEdits()
            If mPos < mRows.Count Then mPos += 1
        End Sub

        Public Sub MoveLast()
            FlushEdits()
            mPos = Math.Max(mRows.Count - 1, 0)
        End Sub

        Public Sub Close()
            mNew = Nothing
            Edited.Clear()
            mRows.Clear()
        End Sub
    End Class

End Namespace
