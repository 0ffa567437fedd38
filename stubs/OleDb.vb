' Stand-in for System.Data.OleDb with the Jet provider, which needs Windows: a small working
' replacement over SQLite (Mono.Data.Sqlite), through the same connection strings. Only the members
' the program and its TableAdapters call are here.
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Public Property ConnectionString As String
        Friend Db As SqliteConnection

        Public Sub New(ByVal connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Public ReadOnly Property State As ConnectionState
            Get
                Return If(Db Is Nothing, ConnectionState.Closed, ConnectionState.Open)
            End Get
        End Property

        ''' <summary>
        ''' Unlike OleDbConnection, which throws InvalidOperationException when Open is called on a
        ''' connection that is already open, this stub opens the database again and replaces Db
        ''' without closing the earlier one.
        ''' </summary>
        Public Sub Open()
            Db = Global.ADODB.Jet.OpenDatabase(ConnectionString)
        End Sub

        Public Sub Close()
            If Db IsNot Nothing Then Db.Dispose()
            Db = Nothing
        End Sub
    End Class

    Public Class OleDbParameter
        Public Property ParameterName As String
        Public Property Value As Object
    End Class

    ''' <summary>The values of a command's ? placeholders, in order.</summary>
    Public Class OleDbParameterCollection
        Inherits List(Of OleDbParameter)

        Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As OleDbParameter
            Dim p As New OleDbParameter With {.ParameterName = parameterName, .Value = value}
            Add(p)
            Return p
        End Function
    End Class

    Public Class OleDbCommand
        Public Property CommandText As String
        Public Property Connection As OleDbConnection
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            CommandText = cmdText
            Me.Connection = connection
        End Sub

        Friend Function Values() As List(Of Object)
            Return Parameters.ConvertAll(Function(p) p.Value)
        End Function

        Public Function ExecuteNonQuery() As Integer
            Using cmd = Global.ADODB.Jet.NewCommand(Connection.Db, CommandText, Values())
                Return cmd.ExecuteNonQuery()
            End Using
        End Function
    End Class

    ''' <summary>
    ''' Fills a DataTable from a query and writes its added, changed and deleted rows back to the table
    ''' named in the query, finding rows by the DataTable's primary key.
    ''' </summary>
    Public Class OleDbDataAdapter
        Public Property SelectCommand As OleDbCommand

        Public Sub New(ByVal selectCommand As OleDbCommand)
            Me.SelectCommand = selectCommand
        End Sub

        Private Function Run(Of T)(ByVal work As Func(Of SqliteConnection, T)) As T
            Dim cn As OleDbConnection = SelectCommand.Connection
            Dim opened As Boolean = cn.State = ConnectionState.Closed
            If opened Then cn.Open()
            Try
                Return work(cn.Db)
            Finally
                If opened Then cn.Close()
            End Try
        End Function

        Public Function Fill(ByVal dataSet As DataSet, ByVal srcTable As String) As Integer
            If Not dataSet.Tables.Contains(srcTable) Then dataSet.Tables.Add(srcTable)
            Return Fill(dataSet.Tables(srcTable))
        End Function

        ''' <summary>
        ''' When the DataTable has a primary key, OleDbDataAdapter updates an existing row with the
        ''' same key. This stub always adds a new row instead, so a repeated key fails the key check
        ''' when EndLoadData turns constraints back on.
        ''' </summary>
        Public Function Fill(ByVal dataTable As DataTable) As Integer
            Return Run(Function(db)
                           Dim count As Integer = 0
                           Using cmd = Global.ADODB.Jet.NewCommand(db, SelectCommand.CommandText, SelectCommand.Values()), reader = cmd.ExecuteReader()
                               For i As Integer = 0 To reader.FieldCount - 1
                                   If Not dataTable.Columns.Contains(reader.GetName(i)) Then dataTable.Columns.Add(reader.GetName(i), reader.GetFieldType(i))
                               Next
                               dataTable.BeginLoadData()
                               While reader.Read()
                                   Dim row As DataRow = dataTable.NewRow()
                                   For i As Integer = 0 To reader.FieldCount - 1
                                       Dim col As DataColumn = dataTable.Columns(reader.GetName(i))
                                       Dim v As Object = reader.GetValue(i)
                                       row(col) = If(IsDBNull(v), DBNull.Value, Convert.ChangeType(v, col.DataType))
                                   Next
                                   dataTable.Rows.Add(row)
                                   count += 1
                               End While
                               ' Accepted before the load ends, so what its ListChanged starts sees stored rows.
                               dataTable.AcceptChanges()
                               dataTable.EndLoadData()
                           End Using
                           Return count
                       End Function)
        End Function

        ''' <summary>
        ''' OleDbDataAdapter throws unless InsertCommand, UpdateCommand or DeleteCommand is set, or
        ''' a command builder supplies them. This stub writes its own SQL from the table named after
        ''' FROM and the DataTable's PrimaryKey. It also raises no DBConcurrencyException when a
        ''' statement changes no row.
        ''' </summary>
        Public Function Update(ByVal dataTable As DataTable) As Integer
            Dim table As String = Text.RegularExpressions.Regex.Match(SelectCommand.CommandText, "FROM\s+(\[[^\]]+\]|\w+)", _
                Text.RegularExpressions.RegexOptions.IgnoreCase).Groups(1).Value
            Dim keys As DataColumn() = dataTable.PrimaryKey
            Return Run(Function(db)
                           Dim count As Integer = 0
                           For Each row As DataRow In dataTable.Select("", "", DataViewRowState.Added Or DataViewRowState.ModifiedCurrent Or DataViewRowState.Deleted)
                               Dim values As New List(Of Object)
                               Dim sql As String
                               Dim where As String = String.Join(" AND ", Array.ConvertAll(keys, Function(k) "[" & k.ColumnName & "] = ?"))
                               Dim cols As List(Of DataColumn) = dataTable.Columns.Cast(Of DataColumn)().Where(Function(c) Not c.AutoIncrement).ToList()
                               Select Case row.RowState
                                   Case DataRowState.Added
                                       ' A column left empty takes the database's default.
                                       cols.RemoveAll(Function(c) IsDBNull(row(c)))
                                       sql = "INSERT INTO " & table & " (" & String.Join(", ", cols.ConvertAll(Function(c) "[" & c.ColumnName & "]")) & _
                                             ") VALUES (" & String.Join(", ", cols.ConvertAll(Function(c) "?")) & ")"
                                       values.AddRange(cols.ConvertAll(Function(c) row(c)))
                                   Case DataRowState.Modified
                                       sql = "UPDATE " & table & " SET " & String.Join(", ", cols.ConvertAll(Function(c) "[" & c.ColumnName & "] = ?")) & " WHERE " & where
                                       values.AddRange(cols.ConvertAll(Function(c) row(c)))
                                       values.AddRange(Array.ConvertAll(keys, Function(k) row(k, DataRowVersion.Original)))
                                   Case Else
                                       sql = "DELETE FROM " & table & " WHERE " & where
                                       values.AddRange(Array.ConvertAll(keys, Function(k) row(k, DataRowVersion.Original)))
                               End Select
                               Using cmd = Global.ADODB.Jet.NewCommand(db, sql, values)
                                   cmd.ExecuteNonQuery()
                               End Using
                               If row.RowState = DataRowState.Added Then
                                   ' A key the database numbers is read back into the row.
                                   For Each c As DataColumn In dataTable.Columns
                                       If c.AutoIncrement Then
                                           c.ReadOnly = False
                                           row(c) = Convert.ChangeType(New SqliteCommand("SELECT last_insert_rowid()", db).ExecuteScalar(), c.DataType)
                                       End If
                                   Next
                               End If
                               row.AcceptChanges()
                               count += 1
                           Next
                           Return count
                       End Function)
        End Function
    End Class

End Namespace
