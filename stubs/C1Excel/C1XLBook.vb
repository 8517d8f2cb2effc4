' Stand-in for C1.C1Excel (ComponentOne Excel): the workbook the grids export to and the import dialog reads,
' handed on to NPOI (HSSF, .xls).
Imports NPOI.SS.UserModel
Imports NPOI.HSSF.UserModel

Namespace C1.C1Excel

    Public Class C1XLBook
        Inherits System.ComponentModel.Component
        Private _book As IWorkbook
        Private _sheets As XLSheetCollection

        Public Sub New()
            _book = New HSSFWorkbook()
            _book.CreateSheet("Sheet1")
            _sheets = New XLSheetCollection(Me)
        End Sub

        Friend ReadOnly Property Book() As IWorkbook
            Get
                Return _book
            End Get
        End Property

        Private _dateStyle As ICellStyle
        Friend Function DateStyle() As ICellStyle
            If _dateStyle Is Nothing Then
                _dateStyle = _book.CreateCellStyle()
                _dateStyle.DataFormat = _book.CreateDataFormat().GetFormat("yyyy-mm-dd")
            End If
            Return _dateStyle
        End Function

        Public ReadOnly Property Sheets() As XLSheetCollection
            Get
                Return _sheets
            End Get
        End Property

        ' 1440 twips to the inch, 96 pixels to the inch.
        Public Shared Function PixelsToTwips(ByVal pixels As Integer) As Integer
            Return pixels * 15
        End Function

        Public Shared Function TwipsToPixels(ByVal twips As Integer) As Integer
            Return CInt(twips / 15)
        End Function

        ''' <summary>
        ''' A new book is an HSSF workbook, and a loaded one keeps its own format. The bytes written
        ''' therefore follow that format, whatever extension fileName has. The library picks .xls or
        ''' .xlsx from the file name's extension.
        ''' </summary>
        Public Sub Save(ByVal fileName As String)
            Using fs As New IO.FileStream(fileName, IO.FileMode.Create, IO.FileAccess.Write)
                _book.Write(fs)
            End Using
        End Sub

        Public Sub Load(ByVal fileName As String)
            Using fs As New IO.FileStream(fileName, IO.FileMode.Open, IO.FileAccess.Read)
                _book = WorkbookFactory.Create(fs)
            End Using
            _dateStyle = Nothing
            If _book.NumberOfSheets = 0 Then _book.CreateSheet("Sheet1")
            _sheets = New XLSheetCollection(Me)
        End Sub
    End Class

    Public Class XLSheetCollection
        Private _owner As C1XLBook
        Friend Sub New(ByVal owner As C1XLBook)
            _owner = owner
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return _owner.Book.NumberOfSheets
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As XLSheet
            Get
                Return New XLSheet(_owner, _owner.Book.GetSheetAt(index))
            End Get
        End Property
    End Class

    Public Class XLSheet
        Private _owner As C1XLBook
        Private _book As IWorkbook
        Private _sheet As ISheet

        Friend Sub New(ByVal owner As C1XLBook, ByVal sheet As ISheet)
            _owner = owner
            _book = owner.Book
            _sheet = sheet
        End Sub

        Public Property Name() As String
            Get
                Return _sheet.SheetName
            End Get
            Set(ByVal value As String)
                _book.SetSheetName(_book.GetSheetIndex(_sheet), NPOI.SS.Util.WorkbookUtil.CreateSafeSheetName(value))
            End Set
        End Property

        Default Public ReadOnly Property Item(ByVal row As Integer, ByVal col As Integer) As XLCell
            Get
                Return New XLCell(_owner, _sheet, row, col)
            End Get
        End Property

        Public ReadOnly Property Columns() As XLColumnCollection
            Get
                Return New XLColumnCollection(_sheet)
            End Get
        End Property

        Public ReadOnly Property Rows() As XLRowCollection
            Get
                Return New XLRowCollection(_sheet)
            End Get
        End Property
    End Class

    Public Class XLRowCollection
        Private _sheet As ISheet
        Friend Sub New(ByVal sheet As ISheet)
            _sheet = sheet
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                If _sheet.PhysicalNumberOfRows = 0 Then Return 0
                Return _sheet.LastRowNum + 1
            End Get
        End Property
    End Class

    Public Class XLColumnCollection
        Private _sheet As ISheet
        Friend Sub New(ByVal sheet As ISheet)
            _sheet = sheet
        End Sub

        ' The widest row decides the column count.
        Public ReadOnly Property Count() As Integer
            Get
                Dim n As Integer = 0
                Dim e As System.Collections.IEnumerator = _sheet.GetRowEnumerator()
                While e.MoveNext()
                    Dim r As IRow = CType(e.Current, IRow)
                    If r.LastCellNum > n Then n = r.LastCellNum
                End While
                Return n
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As XLColumn
            Get
                Return New XLColumn(_sheet, index)
            End Get
        End Property
    End Class

    Public Class XLColumn
        Private _sheet As ISheet
        Private _index As Integer
        Friend Sub New(ByVal sheet As ISheet, ByVal index As Integer)
            _sheet = sheet
            _index = index
        End Sub

        ' Width in twips; the sheet keeps 1/256 of a character (about 7 pixels).
        Public Property Width() As Integer
            Get
                Return C1XLBook.PixelsToTwips(CInt(_sheet.GetColumnWidth(_index) * 7 / 256))
            End Get
            Set(ByVal value As Integer)
                Dim w As Integer = CInt(C1XLBook.TwipsToPixels(value) * 256 / 7)
                _sheet.SetColumnWidth(_index, Math.Max(0, Math.Min(w, 255 * 256)))
            End Set
        End Property
    End Class

    Public Class XLCell
        Private _owner As C1XLBook
        Private _sheet As ISheet
        Private _row, _col As Integer

        Friend Sub New(ByVal owner As C1XLBook, ByVal sheet As ISheet, ByVal row As Integer, ByVal col As Integer)
            _owner = owner
            _sheet = sheet
            _row = row
            _col = col
        End Sub

        Private Function GetCell(ByVal create As Boolean) As ICell
            Dim r As IRow = _sheet.GetRow(_row)
            If r Is Nothing Then
                If Not create Then Return Nothing
                r = _sheet.CreateRow(_row)
            End If
            Dim c As ICell = r.GetCell(_col)
            If c Is Nothing AndAlso create Then c = r.CreateCell(_col)
            Return c
        End Function

        Public Property Value() As Object
            Get
                Dim c As ICell = GetCell(False)
                If c Is Nothing Then Return Nothing
                Dim t As CellType = c.CellType
                If t = CellType.Formula Then t = c.CachedFormulaResultType
                Select Case t
                    Case CellType.Numeric
                        If DateUtil.IsCellDateFormatted(c) Then Return c.DateCellValue
                        Return c.NumericCellValue
                    Case CellType.String
                        Return c.StringCellValue
                    Case CellType.Boolean
                        Return c.BooleanCellValue
                    Case Else
                        Return Nothing
                End Select
            End Get
            Set(ByVal value As Object)
                Dim c As ICell = GetCell(True)
                If value Is Nothing OrElse IsDBNull(value) Then
                    c.SetBlank()
                ElseIf TypeOf value Is String Then
                    c.SetCellValue(CStr(value))
                ElseIf TypeOf value Is Boolean Then
                    c.SetCellValue(CBool(value))
                ElseIf TypeOf value Is DateTime Then
                    c.SetCellValue(CDate(value))
                    c.CellStyle = _owner.DateStyle()
                ElseIf IsNumeric(value) AndAlso Not TypeOf value Is Char Then
                    c.SetCellValue(CDbl(value))
                Else
                    c.SetCellValue(value.ToString())
                End If
            End Set
        End Property
    End Class

End Namespace
