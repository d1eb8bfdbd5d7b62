' Stand-in for Microsoft Excel reached through Microsoft.Office.Interop.Excel (and CreateObject("Excel.Application")).
' The cells the program fills live in a ClosedXML workbook; when the program makes Excel visible, every workbook is
' saved as .xlsx: an opened book back to its own file, a new book as LibroN.xlsx in the folder named by the
' environment variable EXCEL_STANDIN_DIR (the user's documents folder when unset). The path is written to stdout.
Imports System.Globalization
Imports System.IO
Imports System.Runtime.InteropServices
Imports ClosedXML.Excel

Namespace Microsoft.Office.Interop.Excel

    <ComVisible(True), ProgId("Excel.Application")>
    Public Class Application
        Private _visible As Boolean
        Private ReadOnly _workbooks As Workbooks
        Friend ActiveWorkbook As Workbook

        Public Sub New()
            _workbooks = New Workbooks(Me)
        End Sub

        Public ReadOnly Property Application As Application
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property Workbooks As Workbooks
            Get
                Return _workbooks
            End Get
        End Property

        Public ReadOnly Property ActiveSheet As Object
            Get
                Return If(ActiveWorkbook Is Nothing, Nothing, ActiveWorkbook.ActiveSheet)
            End Get
        End Property

        Public ReadOnly Property Cells As Range
            Get
                Return Sheet.Cells
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return Sheet.Columns
            End Get
        End Property

        Public Property Selection As Object

        Public Property DisplayAlerts As Boolean

        ' Closes every open book without saving it, as Excel does when it quits with DisplayAlerts off.
        Public Sub Quit()
            _workbooks.Books.Clear()
            ActiveWorkbook = Nothing
        End Sub

        Public ReadOnly Property Range(Cell1 As Object, Optional Cell2 As Object = Nothing) As Range
            Get
                Return Sheet.Range(Cell1, Cell2)
            End Get
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                If value Then
                    For Each book In _workbooks.Books
                        book.Show()
                    Next
                End If
            End Set
        End Property

        Private ReadOnly Property Sheet As Worksheet
            Get
                If ActiveWorkbook Is Nothing Then Throw New COMException("No hay ningún libro abierto.")
                Return DirectCast(ActiveWorkbook.ActiveSheet, Worksheet)
            End Get
        End Property
    End Class

    Public Class Workbooks
        Private ReadOnly _app As Application
        Friend ReadOnly Books As New List(Of Workbook)

        Friend Sub New(app As Application)
            _app = app
        End Sub

        ''' <summary>
        ''' Template is ignored here: the book always starts empty. Excel uses the template to build
        ''' the new book.
        ''' </summary>
        Public Function Add(Optional Template As Object = Nothing) As Workbook
            Return Register(New Workbook(_app, New XLWorkbook(), Nothing))
        End Function

        Public Function Open(Filename As String) As Workbook
            Return Register(New Workbook(_app, New XLWorkbook(Filename), Filename))
        End Function

        Private Function Register(book As Workbook) As Workbook
            Books.Add(book)
            _app.ActiveWorkbook = book
            Return book
        End Function
    End Class

    Public Class Workbook
        Friend ReadOnly App As Application
        Friend ReadOnly Book As XLWorkbook
        Private _path As String
        Private ReadOnly _sheets As Sheets

        Friend Sub New(app As Application, book As XLWorkbook, path As String)
            Me.App = app
            Me.Book = book
            _path = path
            If book.Worksheets.Count = 0 Then book.Worksheets.Add("Hoja1")
            _sheets = New Sheets(Me)
        End Sub

        Public ReadOnly Property Worksheets As Sheets
            Get
                Return _sheets
            End Get
        End Property

        Public ReadOnly Property ActiveSheet As Object
            Get
                ' This always gives the first sheet. Excel gives whichever sheet is currently
                ' active.
                Return _sheets(1)
            End Get
        End Property

        Friend Sub Show()
            If _path Is Nothing Then
                Dim dir = Environment.GetEnvironmentVariable("EXCEL_STANDIN_DIR")
                If String.IsNullOrEmpty(dir) Then dir = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
                Directory.CreateDirectory(dir)
                Dim n = 1
                _path = Path.Combine(dir, "Libro" & n & ".xlsx")
                While File.Exists(_path)
                    n += 1
                    _path = Path.Combine(dir, "Libro" & n & ".xlsx")
                End While
                Book.SaveAs(_path)
            Else
                Book.Save()
            End If
            Console.WriteLine("Excel: " & _path)
        End Sub
    End Class

    Public Class Sheets
        Private ReadOnly _book As Workbook
        Private ReadOnly _sheets As New Dictionary(Of IXLWorksheet, Worksheet)

        Friend Sub New(book As Workbook)
            _book = book
        End Sub

        Default Public ReadOnly Property Item(Index As Object) As Object
            Get
                Dim ws = If(TypeOf Index Is String, _book.Book.Worksheet(CStr(Index)), _book.Book.Worksheet(Convert.ToInt32(Index)))
                Dim sheet As Worksheet = Nothing
                If Not _sheets.TryGetValue(ws, sheet) Then
                    sheet = New Worksheet(_book, ws)
                    _sheets(ws) = sheet
                End If
                Return sheet
            End Get
        End Property
    End Class

    Public Class Worksheet
        Friend ReadOnly Book As Workbook
        Friend ReadOnly Sheet As IXLWorksheet

        Friend Sub New(book As Workbook, sheet As IXLWorksheet)
            Me.Book = book
            Me.Sheet = sheet
        End Sub

        Public Property Name As String
            Get
                Return Sheet.Name
            End Get
            Set(value As String)
                Sheet.Name = value
            End Set
        End Property

        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me, 1, 1, XLHelper.MaxRowNumber, XLHelper.MaxColumnNumber)
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return Cells
            End Get
        End Property

        Public ReadOnly Property Range(Cell1 As Object, Optional Cell2 As Object = Nothing) As Range
            Get
                ' Only address text is understood here, because Range objects passed as Cell1 or
                ' Cell2 go through Convert.ToString. Excel accepts Range objects as well.
                Dim a = Sheet.Range(Convert.ToString(Cell1) & If(Cell2 Is Nothing, "", ":" & Convert.ToString(Cell2))).RangeAddress
                Return New Range(Me, a.FirstAddress.RowNumber, a.FirstAddress.ColumnNumber, a.LastAddress.RowNumber, a.LastAddress.ColumnNumber)
            End Get
        End Property
    End Class

    Public Class Range
        Private ReadOnly _sheet As Worksheet
        Private ReadOnly _row1, _col1, _row2, _col2 As Integer

        Friend Sub New(sheet As Worksheet, row1 As Integer, col1 As Integer, row2 As Integer, col2 As Integer)
            _sheet = sheet
            _row1 = row1
            _col1 = col1
            _row2 = row2
            _col2 = col2
        End Sub

        ''' <summary>Cells(row, column) from the range's corner; Columns("A:B") or Columns(n) with one index.</summary>
        Default Public Property Item(RowIndex As Object, Optional ColumnIndex As Object = Nothing) As Object
            Get
                If ColumnIndex Is Nothing Then
                    Dim address = TryCast(RowIndex, String)
                    If address IsNot Nothing AndAlso address.Contains(":") Then Return _sheet.Range(address)
                    ' A single numeric index here always selects a whole column of the range. In
                    ' Excel, Cells(n) counts single cells across each row and then down.
                    Dim c = _col1 + Convert.ToInt32(RowIndex) - 1
                    Return New Range(_sheet, _row1, c, _row2, c)
                End If
                Dim r = _row1 + Convert.ToInt32(RowIndex) - 1
                Dim letter = TryCast(ColumnIndex, String)
                Dim col = _col1 + If(letter IsNot Nothing, XLHelper.GetColumnNumberFromLetter(letter), Convert.ToInt32(ColumnIndex)) - 1
                Return New Range(_sheet, r, col, r, col)
            End Get
            Set(value As Object)
                DirectCast(Item(RowIndex, ColumnIndex), Range).Value = value
            End Set
        End Property

        Public Property Value As Object
            Get
                ' Only the top-left cell is read. Excel returns a two-dimensional array for a
                ' range of several cells.
                Dim v = _sheet.Sheet.Cell(_row1, _col1).Value
                If v.IsBlank Then Return Nothing
                If v.IsNumber Then Return v.GetNumber()
                If v.IsBoolean Then Return v.GetBoolean()
                If v.IsDateTime Then Return v.GetDateTime()
                Return v.ToString()
            End Get
            Set(value As Object)
                For Each cell In XlRange.Cells()
                    cell.Value = ToCellValue(value, cell.Style.NumberFormat.Format = "@")
                Next
            End Set
        End Property

        Public Property NumberFormat As Object
            Get
                Return _sheet.Sheet.Cell(_row1, _col1).Style.NumberFormat.Format
            End Get
            Set(value As Object)
                If _row1 = 1 AndAlso _row2 = XLHelper.MaxRowNumber Then
                    _sheet.Sheet.Columns(_col1, _col2).Style.NumberFormat.Format = CStr(value)
                Else
                    XlRange.Style.NumberFormat.Format = CStr(value)
                End If
            End Set
        End Property

        Public Function [Select]() As Object
            _sheet.Book.App.Selection = Me
            Return True
        End Function

        Public Function AutoFit() As Object
            Dim used = _sheet.Sheet.LastColumnUsed()
            Dim last = Math.Min(_col2, If(used Is Nothing, 0, used.ColumnNumber()))
            If last >= _col1 Then _sheet.Sheet.Columns(_col1, last).AdjustToContents()
            Return True
        End Function

        Private ReadOnly Property XlRange As IXLRange
            Get
                Return _sheet.Sheet.Range(_row1, _col1, _row2, _col2)
            End Get
        End Property

        ' Like Excel: a text that reads as a number becomes a number unless the cell is formatted as text ("@").
        Private Shared Function ToCellValue(value As Object, asText As Boolean) As XLCellValue
            If value Is Nothing OrElse TypeOf value Is DBNull Then Return Blank.Value
            If TypeOf value Is Boolean Then Return CBool(value)
            If TypeOf value Is Date Then Return CDate(value)
            If TypeOf value Is TimeSpan Then Return DirectCast(value, TimeSpan)
            Dim s = TryCast(value, String)
            If s IsNot Nothing Then
                Dim n As Double
                If Not asText AndAlso Double.TryParse(s, NumberStyles.Float, CultureInfo.CurrentCulture, n) Then Return n
                Return s
            End If
            Dim code = Type.GetTypeCode(value.GetType())
            If code >= TypeCode.SByte AndAlso code <= TypeCode.Decimal Then Return Convert.ToDouble(value, CultureInfo.InvariantCulture)
            Return Convert.ToString(value, CultureInfo.CurrentCulture)
        End Function
    End Class
End Namespace
