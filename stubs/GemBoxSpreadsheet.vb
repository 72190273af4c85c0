' Stand-in for GemBox.Spreadsheet, which no package registry here serves. It holds only the members the
' registration-form readers call. ExcelFile.Load reads the whole workbook into memory through EPPlus (.xlsx)
' or NPOI (.xls) and closes the file; any other format throws, which the callers report as a read error.
Imports System.IO
Imports NPOI.SS.UserModel
Imports NPOI.SS.Util

Namespace Global.GemBox.Spreadsheet

    Public NotInheritable Class SpreadsheetInfo
        ''' <summary>
        ''' The serial key is ignored and nothing is set, whereas GemBox.Spreadsheet itself records
        ''' it as the license key that it requires before a workbook is used.
        ''' </summary>
        Public Shared Sub SetLicense(serialKey As String)
        End Sub
    End Class

    Public Class ExcelFile
        Public ReadOnly Property Worksheets As New ExcelWorksheetCollection

        Public Shared Function Load(fileName As String) As ExcelFile
            Dim book As New ExcelFile
            Select Case Path.GetExtension(fileName).ToLowerInvariant()
                Case ".xlsx", ".xlsm"
                    book.LoadXlsx(fileName)
                Case ".xls"
                    book.LoadXls(fileName)
                ' Only .xlsx, .xlsm and .xls are read here, and any other extension throws, while
                ' GemBox.Spreadsheet also loads further formats such as CSV and ODS.
                Case Else
                    Throw New NotSupportedException("Unsupported spreadsheet format: " & fileName)
            End Select
            Return book
        End Function

        Private Sub LoadXlsx(fileName As String)
            Using package As New OfficeOpenXml.ExcelPackage(New FileInfo(fileName))
                Dim wb = package.Workbook
                For Each ws In wb.Worksheets
                    Dim sheet As New ExcelWorksheet(ws.Name)
                    If ws.Dimension IsNot Nothing Then
                        For Each c In ws.Cells(ws.Dimension.Address)
                            If c.Value IsNot Nothing Then sheet.SetValue(c.Start.Row - 1, c.Start.Column - 1, c.Value)
                        Next
                    End If
                    For Each n In ws.Names
                        sheet.AddName(n.Name, n.Start.Row - 1, n.Start.Column - 1)
                    Next
                    Worksheets.Add(sheet)
                Next
                For Each n In wb.Names
                    If n.Worksheet IsNot Nothing Then Worksheets(n.Worksheet.Name).AddName(n.Name, n.Start.Row - 1, n.Start.Column - 1)
                Next
            End Using
        End Sub

        Private Sub LoadXls(fileName As String)
            Using stream As FileStream = File.OpenRead(fileName)
                Dim wb As IWorkbook = WorkbookFactory.Create(stream)
                For i = 0 To wb.NumberOfSheets - 1
                    Dim ws As ISheet = wb.GetSheetAt(i)
                    Dim sheet As New ExcelWorksheet(ws.SheetName)
                    For Each row As IRow In ws
                        For Each c As ICell In row
                            Dim v = XlsValue(c, c.CellType)
                            If v IsNot Nothing Then sheet.SetValue(c.RowIndex, c.ColumnIndex, v)
                        Next
                    Next
                    Worksheets.Add(sheet)
                Next
                For i = 0 To wb.NumberOfNames - 1
                    Dim n As IName = wb.GetNameAt(i)
                    If n.IsDeleted OrElse n.IsFunctionName Then Continue For
                    Dim first = New AreaReference(n.RefersToFormula, wb.SpreadsheetVersion).FirstCell
                    Dim sheetName = If(first.SheetName, n.SheetName)
                    If sheetName IsNot Nothing AndAlso Worksheets.Contains(sheetName) Then Worksheets(sheetName).AddName(n.NameName, first.Row, first.Col)
                Next
            End Using
        End Sub

        Private Shared Function XlsValue(c As ICell, type As CellType) As Object
            Select Case type
                Case CellType.Numeric
                    Return c.NumericCellValue
                Case CellType.String
                    Return c.StringCellValue
                Case CellType.Boolean
                    Return c.BooleanCellValue
                Case CellType.Formula
                    Return XlsValue(c, c.CachedFormulaResultType)
                Case Else
                    Return Nothing
            End Select
        End Function
    End Class

    Public Class ExcelWorksheetCollection
        Private ReadOnly _sheets As New List(Of ExcelWorksheet)

        Default Public ReadOnly Property Item(name As String) As ExcelWorksheet
            Get
                Dim sheet = _sheets.Find(Function(s) String.Equals(s.Name, name, StringComparison.OrdinalIgnoreCase))
                If sheet Is Nothing Then Throw New ArgumentException("No worksheet named " & name)
                Return sheet
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As ExcelWorksheet
            Get
                Return _sheets(index)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _sheets.Count
            End Get
        End Property

        Friend Function Contains(name As String) As Boolean
            Return _sheets.Exists(Function(s) String.Equals(s.Name, name, StringComparison.OrdinalIgnoreCase))
        End Function

        Friend Sub Add(sheet As ExcelWorksheet)
            _sheets.Add(sheet)
        End Sub
    End Class

    Public Class ExcelWorksheet
        Private ReadOnly _values As New Dictionary(Of Long, Object)
        Public ReadOnly Property Name As String
        Public ReadOnly Property Cells As CellRange
        Public ReadOnly Property NamedRanges As New NamedRangeCollection

        Friend Sub New(sheetName As String)
            Name = sheetName
            Cells = New CellRange(Me, 0, 0)
        End Sub

        Friend Sub SetValue(row As Integer, column As Integer, value As Object)
            _values(CLng(row) << 16 Or column) = value
        End Sub

        Friend Function GetValue(row As Integer, column As Integer) As Object
            Dim value As Object = Nothing
            _values.TryGetValue(CLng(row) << 16 Or column, value)
            Return value
        End Function

        ''' <summary>
        ''' A named range keeps only its top-left cell, and the row and column are zero-based, so
        ''' indexing through NamedRange.Range counts from that first cell. In GemBox.Spreadsheet, a
        ''' named range spans its whole area.
        ''' </summary>
        Friend Sub AddName(rangeName As String, row As Integer, column As Integer)
            NamedRanges.Add(rangeName, New CellRange(Me, row, column))
        End Sub
    End Class

    Public Class CellRange
        Private ReadOnly _sheet As ExcelWorksheet
        Private ReadOnly _row As Integer
        Private ReadOnly _column As Integer

        Friend Sub New(sheet As ExcelWorksheet, row As Integer, column As Integer)
            _sheet = sheet
            _row = row
            _column = column
        End Sub

        Default Public ReadOnly Property Item(relativeRow As Integer, relativeColumn As Integer) As ExcelCell
            Get
                Return New ExcelCell(_sheet, _row + relativeRow, _column + relativeColumn)
            End Get
        End Property

        Default Public ReadOnly Property Item(cellName As String) As ExcelCell
            Get
                Dim address As New OfficeOpenXml.ExcelAddress(cellName)
                Return New ExcelCell(_sheet, address.Start.Row - 1, address.Start.Column - 1)
            End Get
        End Property
    End Class

    Public Class ExcelCell
        Private ReadOnly _sheet As ExcelWorksheet
        Private ReadOnly _row As Integer
        Private ReadOnly _column As Integer

        Friend Sub New(sheet As ExcelWorksheet, row As Integer, column As Integer)
            _sheet = sheet
            _row = row
            _column = column
        End Sub

        Public ReadOnly Property Value As Object
            Get
                Return _sheet.GetValue(_row, _column)
            End Get
        End Property
    End Class

    Public Class NamedRangeCollection
        Private ReadOnly _ranges As New Dictionary(Of String, NamedRange)(StringComparer.OrdinalIgnoreCase)

        Default Public ReadOnly Property Item(rangeName As String) As NamedRange
            Get
                Return _ranges(rangeName)
            End Get
        End Property

        Friend Sub Add(rangeName As String, range As CellRange)
            _ranges(rangeName) = New NamedRange(range)
        End Sub
    End Class

    Public Class NamedRange
        Public ReadOnly Property Range As CellRange

        Friend Sub New(cells As CellRange)
            Range = cells
        End Sub
    End Class

End Namespace
