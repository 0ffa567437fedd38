' Stand-in for Microsoft Excel driven through its interop assembly (Microsoft.Office.Interop.Excel),
' a host program that cannot be had here: a plain replacement over ClosedXML that opens, edits and saves
' workbooks with no window. Only the members the program calls are here. Having no user to hand the
' workbooks to, setting Visible to True saves each open workbook that was saved under a name in this run
' and has changed since.
Imports System.IO
Imports System.Runtime.InteropServices
Imports ClosedXML.Excel

Namespace Global.Microsoft.Office.Interop.Excel

    ''' <summary>
    ''' Application owns one Workbooks list that tracks open workbooks and the active one. Each
    ''' Workbook wraps a ClosedXML workbook and keeps one Worksheet wrapper per sheet. A Range is
    ''' only a sheet, a kind and a row and column, and it resolves to a ClosedXML cell on each
    ''' access. Value, width, border and delete setters mark the workbook Dirty, and SaveAs clears
    ''' that flag.
    ''' </summary>
    Public Enum XlCalculation
        xlCalculationAutomatic = -4105
        xlCalculationManual = -4135
    End Enum

    Public Enum XlWindowState
        xlMaximized = -4137
        xlNormal = -4143
    End Enum

    Public Enum XlBordersIndex
        xlEdgeLeft = 7
        xlEdgeRight = 10
    End Enum

    Public Enum XlLineStyle
        xlContinuous = 1
    End Enum

    Public Enum XlFileFormat
        xlOpenXMLWorkbook = 51
        xlExcel8 = 56
    End Enum

    Public Enum XlSaveAsAccessMode
        xlNoChange = 1
    End Enum

    <ProgId("Excel.Application")> _
    Public Class Application
        Public ReadOnly Property Workbooks As New Workbooks
        Public Property WindowState As XlWindowState = XlWindowState.xlNormal
        ''' <summary>
        ''' Calculation and WindowState are only stored, so setting manual calculation changes
        ''' nothing here, whereas Excel stops recalculating formulas.
        ''' </summary>
        Public Property Calculation As XlCalculation = XlCalculation.xlCalculationAutomatic
        Private mVisible As Boolean

        Public Property Visible As Boolean
            Get
                Return mVisible
            End Get
            Set(ByVal value As Boolean)
                mVisible = value
                If value Then
                    For Each wb As Workbook In Workbooks.Open_
                        If wb.SavedThisRun AndAlso wb.Dirty Then wb.SaveAs(wb.FullName)
                    Next
                End If
            End Set
        End Property

        Public ReadOnly Property ActiveWorkbook As Workbook
            Get
                Return Workbooks.Active
            End Get
        End Property

        ''' <summary>Closes every workbook without saving; the object stays usable.</summary>
        Public Sub Quit()
            For Each wb As Workbook In Workbooks.Open_.ToArray()
                wb.Close(False)
            Next
        End Sub
    End Class

    Public Class Workbooks
        Friend Open_ As New List(Of Workbook)
        Friend Active As Workbook

        Friend Function Track(ByVal wb As Workbook) As Workbook
            If Not Open_.Contains(wb) Then Open_.Add(wb)
            Active = wb
            Return wb
        End Function

        ''' <summary>Opens a workbook, or returns it when it is open; a template (.xltx) opens as a new untitled workbook.</summary>
        Public Function Open(ByVal Filename As String, Optional ByVal UpdateLinks As Object = Nothing, Optional ByVal [ReadOnly] As Object = Nothing, _
                             Optional ByVal Format As Object = Nothing, Optional ByVal Password As Object = Nothing, Optional ByVal WriteResPassword As Object = Nothing, _
                             Optional ByVal IgnoreReadOnlyRecommended As Object = Nothing, Optional ByVal Origin As Object = Nothing, Optional ByVal Delimiter As Object = Nothing, _
                             Optional ByVal Editable As Object = Nothing, Optional ByVal Notify As Object = Nothing, Optional ByVal Converter As Object = Nothing, _
                             Optional ByVal AddToMru As Object = Nothing, Optional ByVal Local As Object = Nothing, Optional ByVal CorruptLoad As Object = Nothing) As Workbook
            Dim path As String = Workbook.FullPath(Filename)
            Dim existing As Workbook = Open_.Find(Function(w) String.Equals(w.FullName, path, StringComparison.OrdinalIgnoreCase))
            If existing IsNot Nothing Then Return Track(existing)
            If Not File.Exists(path) Then Throw New COMException("'" & Filename & "' could not be found.")
            Dim wb As New Workbook(Me, New XLWorkbook(path))
            If Not path.EndsWith(".xltx", StringComparison.OrdinalIgnoreCase) Then wb.FullName = path
            Return Track(wb)
        End Function

        ''' <summary>A new workbook with three sheets.</summary>
        Public Function Add(Optional ByVal Template As Object = Nothing) As Workbook
            Dim book As New XLWorkbook()
            For i As Integer = 1 To 3
                book.AddWorksheet("Sheet" & i)
            Next
            Return Track(New Workbook(Me, book))
        End Function
    End Class

    Public Class Workbook
        Friend Book As XLWorkbook
        Friend FullName As String
        Friend SavedThisRun As Boolean
        Friend Dirty As Boolean
        Private ReadOnly mOwner As Workbooks
        Private mLastSave As MemoryStream
        Private ReadOnly mSheets As New Dictionary(Of IXLWorksheet, Worksheet)

        Friend Sub New(ByVal owner As Workbooks, ByVal book As XLWorkbook)
            mOwner = owner
            Me.Book = book
        End Sub

        Friend Shared Function FullPath(ByVal name As String) As String
            Return Path.GetFullPath(name.Replace("\"c, Path.DirectorySeparatorChar))
        End Function

        Public ReadOnly Property Worksheets As Sheets
            Get
                Return New Sheets(Me)
            End Get
        End Property

        Friend Function Sheet(ByVal ws As IXLWorksheet) As Worksheet
            If Not mSheets.ContainsKey(ws) Then mSheets(ws) = New Worksheet(Me, ws)
            Return mSheets(ws)
        End Function

        Public Sub Activate()
            mOwner.Active = Me
        End Sub

        ''' <summary>Closes without saving and without asking.</summary>
        Public Sub Close(Optional ByVal SaveChanges As Object = Nothing, Optional ByVal Filename As Object = Nothing, Optional ByVal RouteWorkbook As Object = Nothing)
            mOwner.Open_.Remove(Me)
            If mOwner.Active Is Me Then mOwner.Active = mOwner.Open_.LastOrDefault()
            Book.Dispose()
        End Sub

        ''' <summary>Always writes an OpenXML workbook, whatever the format or extension.</summary>
        Public Sub SaveAs(Optional ByVal Filename As Object = Nothing, Optional ByVal FileFormat As Object = Nothing, Optional ByVal Password As Object = Nothing, _
                          Optional ByVal WriteResPassword As Object = Nothing, Optional ByVal ReadOnlyRecommended As Object = Nothing, Optional ByVal CreateBackup As Object = Nothing, _
                          Optional ByVal AccessMode As XlSaveAsAccessMode = XlSaveAsAccessMode.xlNoChange, Optional ByVal ConflictResolution As Object = Nothing, _
                          Optional ByVal AddToMru As Object = Nothing, Optional ByVal TextCodepage As Object = Nothing, Optional ByVal TextVisualLayout As Object = Nothing, _
                          Optional ByVal Local As Object = Nothing)
            Dim path As String = FullPath(CStr(Filename))
            ' ClosedXML reads its last saved stream again on the next save, so it stays open.
            mLastSave = New MemoryStream()
            Book.SaveAs(mLastSave)
            File.WriteAllBytes(path, mLastSave.ToArray())
            FullName = path
            SavedThisRun = True
            Dirty = False
        End Sub
    End Class

    Public Class Sheets
        Private ReadOnly mBook As Workbook

        Friend Sub New(ByVal book As Workbook)
            mBook = book
        End Sub

        ''' <summary>
        ''' Index goes through CInt, so only a 1-based position works. Excel also accepts a sheet
        ''' name, which here throws an invalid cast.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal Index As Object) As Worksheet
            Get
                Return mBook.Sheet(mBook.Book.Worksheet(CInt(Index)))
            End Get
        End Property
    End Class

    Public Class Worksheet
        Friend ReadOnly Book As Workbook
        Friend ReadOnly Ws As IXLWorksheet
        Friend Protected_ As Boolean

        Friend Sub New(ByVal book As Workbook, ByVal ws As IXLWorksheet)
            Me.Book = book
            Me.Ws = ws
        End Sub

        Public Property Name As String
            Get
                Return Ws.Name
            End Get
            Set(ByVal value As String)
                Ws.Name = value
            End Set
        End Property

        Public WriteOnly Property StandardWidth As Double
            Set(ByVal value As Double)
                Ws.ColumnWidth = value
            End Set
        End Property

        ''' <summary>
        ''' Cell2 is ignored and Cell1 must name one cell, so this never spans a block as Excel's
        ''' Range(Cell1, Cell2) does.
        ''' </summary>
        Public Function Range(ByVal Cell1 As Object, Optional ByVal Cell2 As Object = Nothing) As Range
            Dim c As IXLCell = Ws.Cell(CStr(Cell1))
            Return New Range(Me, RangeKind.Cell, c.Address.RowNumber, c.Address.ColumnNumber)
        End Function

        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me, RangeKind.Cell, 1, 1)
            End Get
        End Property

        Public ReadOnly Property Rows As Range
            Get
                Return New Range(Me, RangeKind.Rows, 1, 1)
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return New Range(Me, RangeKind.Columns, 1, 1)
            End Get
        End Property

        Public Sub Activate()
            Book.Activate()
        End Sub

        ''' <summary>
        ''' Only a flag is set: the saved file carries no protection and writes to locked cells
        ''' still succeed, where Excel refuses them.
        ''' </summary>
        Public Sub Protect(Optional ByVal Password As Object = Nothing, Optional ByVal DrawingObjects As Object = Nothing, Optional ByVal Contents As Object = Nothing, _
                           Optional ByVal Scenarios As Object = Nothing, Optional ByVal UserInterfaceOnly As Object = Nothing, Optional ByVal AllowFormattingCells As Object = Nothing, _
                           Optional ByVal AllowFormattingColumns As Object = Nothing, Optional ByVal AllowFormattingRows As Object = Nothing, Optional ByVal AllowInsertingColumns As Object = Nothing, _
                           Optional ByVal AllowInsertingRows As Object = Nothing, Optional ByVal AllowInsertingHyperlinks As Object = Nothing, Optional ByVal AllowDeletingColumns As Object = Nothing, _
                           Optional ByVal AllowDeletingRows As Object = Nothing, Optional ByVal AllowSorting As Object = Nothing, Optional ByVal AllowFiltering As Object = Nothing, _
                           Optional ByVal AllowUsingPivotTables As Object = Nothing)
            Protected_ = True
        End Sub

        Public Sub Unprotect(Optional ByVal Password As Object = Nothing)
            Protected_ = False
        End Sub
    End Class

    Friend Enum RangeKind
        Cell
        Row
        Column
        Rows
        Columns
    End Enum

    ''' <summary>One cell, a whole row or column, or the sheet's rows or columns to index.</summary>
    Public Class Range
        Private ReadOnly mSheet As Worksheet
        Private ReadOnly mKind As RangeKind
        Private ReadOnly mRow As Integer
        Private ReadOnly mCol As Integer

        Friend Sub New(ByVal sheet As Worksheet, ByVal kind As RangeKind, ByVal row As Integer, ByVal col As Integer)
            mSheet = sheet
            mKind = kind
            mRow = row
            mCol = col
        End Sub

        Default Public ReadOnly Property Item(ByVal RowIndex As Integer, Optional ByVal ColumnIndex As Object = Nothing) As Range
            Get
                Select Case mKind
                    Case RangeKind.Rows : Return New Range(mSheet, RangeKind.Row, RowIndex, 1)
                    Case RangeKind.Columns : Return New Range(mSheet, RangeKind.Column, 1, RowIndex)
                    Case Else : Return New Range(mSheet, RangeKind.Cell, mRow + RowIndex - 1, mCol + CInt(ColumnIndex) - 1)
                End Select
            End Get
        End Property

        Public Function Offset(Optional ByVal RowOffset As Integer = 0, Optional ByVal ColumnOffset As Integer = 0) As Range
            Return New Range(mSheet, RangeKind.Cell, mRow + RowOffset, mCol + ColumnOffset)
        End Function

        Private ReadOnly Property Cell As IXLCell
            Get
                Return mSheet.Ws.Cell(mRow, mCol)
            End Get
        End Property

        ''' <summary>A blank cell reads Nothing, a number Double, a date Date; a string that reads as a number is stored as one, unless the cell is formatted as text.</summary>
        Public Property Value As Object
            Get
                Dim v As XLCellValue = Cell.Value
                If v.IsBlank Then Return Nothing
                If v.IsNumber Then Return v.GetNumber()
                If v.IsBoolean Then Return v.GetBoolean()
                If v.IsDateTime Then Return v.GetDateTime()
                If v.IsTimeSpan Then Return v.GetTimeSpan().TotalDays
                If v.IsError Then Return -2146826281
                Return v.GetText()
            End Get
            Set(ByVal v As Object)
                Dim number As Double
                If v Is Nothing OrElse IsDBNull(v) OrElse (TypeOf v Is String AndAlso CStr(v) = "") Then
                    Cell.Value = Blank.Value
                ElseIf TypeOf v Is String Then
                    ' A cell formatted as text keeps the string.
                    If Cell.Style.NumberFormat.Format <> "@" AndAlso Double.TryParse(CStr(v), number) Then Cell.Value = number Else Cell.Value = CStr(v)
                ElseIf TypeOf v Is Date Then
                    Cell.Value = CDate(v)
                ElseIf TypeOf v Is Boolean Then
                    Cell.Value = CBool(v)
                Else
                    Cell.Value = CDbl(v)
                End If
                mSheet.Book.Dirty = True
            End Set
        End Property

        Public WriteOnly Property ColumnWidth As Double
            Set(ByVal value As Double)
                mSheet.Ws.Column(mCol).Width = value
                mSheet.Book.Dirty = True
            End Set
        End Property

        Public ReadOnly Property Borders As Borders
            Get
                Return New Borders(Me)
            End Get
        End Property

        Friend Sub SetBorder(ByVal index As XlBordersIndex, ByVal style As XlLineStyle)
            Dim line As XLBorderStyleValues = If(style = XlLineStyle.xlContinuous, XLBorderStyleValues.Thin, XLBorderStyleValues.None)
            If index = XlBordersIndex.xlEdgeLeft Then Cell.Style.Border.LeftBorder = line Else Cell.Style.Border.RightBorder = line
            mSheet.Book.Dirty = True
        End Sub

        ''' <summary>Deletes a whole row or column; the cells below or to the right move up or left.</summary>
        Public Sub Delete(Optional ByVal Shift As Object = Nothing)
            If mKind = RangeKind.Row Then
                mSheet.Ws.Row(mRow).Delete()
            Else
                mSheet.Ws.Column(mCol).Delete()
            End If
            mSheet.Book.Dirty = True
        End Sub
    End Class

    Public Class Borders
        Private ReadOnly mRange As Range

        Friend Sub New(ByVal range As Range)
            mRange = range
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As XlBordersIndex) As Border
            Get
                Return New Border(mRange, Index)
            End Get
        End Property
    End Class

    Public Class Border
        Private ReadOnly mRange As Range
        Private ReadOnly mIndex As XlBordersIndex

        Friend Sub New(ByVal range As Range, ByVal index As XlBordersIndex)
            mRange = range
            mIndex = index
        End Sub

        Public WriteOnly Property LineStyle As XlLineStyle
            Set(ByVal value As XlLineStyle)
                mRange.SetBorder(mIndex, value)
            End Set
        End Property
    End Class

End Namespace
