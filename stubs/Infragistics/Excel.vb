' Stand-in for Infragistics.Excel (a spreadsheet product, not to be had): the workbook, sheets,
' rows, cells, regions and pictures the program uses, handing on to NPOI's HSSF (.xls) workbook.
Imports System.Drawing
Imports System.IO
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel

Namespace Excel

    Public Class Workbook

        Private ReadOnly _book As HSSFWorkbook
        Private ReadOnly _worksheets As WorksheetCollection
        Private _dateStyle As ICellStyle

        Public Sub New()
            Me.New(New HSSFWorkbook())
        End Sub

        Private Sub New(ByVal book As HSSFWorkbook)
            _book = book
            _worksheets = New WorksheetCollection(Me)
        End Sub

        Public Shared Function Load(ByVal fileName As String) As Workbook
            Using stream As New FileStream(fileName, FileMode.Open, FileAccess.Read, FileShare.Read)
                Return New Workbook(New HSSFWorkbook(stream))
            End Using
        End Function

        Public Sub Save(ByVal fileName As String)
            Using stream As New FileStream(fileName, FileMode.Create, FileAccess.Write)
                _book.Write(stream)
            End Using
        End Sub

        Public ReadOnly Property Worksheets() As WorksheetCollection
            Get
                Return _worksheets
            End Get
        End Property

        Friend ReadOnly Property Book() As HSSFWorkbook
            Get
                Return _book
            End Get
        End Property

        ''' <summary>The one style the workbook gives the dates written into general cells.</summary>
        Friend ReadOnly Property DateStyle() As ICellStyle
            Get
                If _dateStyle Is Nothing Then
                    _dateStyle = _book.CreateCellStyle()
                    _dateStyle.DataFormat = _book.CreateDataFormat().GetFormat("yyyy/mm/dd")
                End If
                Return _dateStyle
            End Get
        End Property

    End Class

    Public Class WorksheetCollection
        Implements IEnumerable(Of Worksheet)

        Private ReadOnly _workbook As Workbook
        Private ReadOnly _sheets As New Dictionary(Of ISheet, Worksheet)

        Friend Sub New(ByVal workbook As Workbook)
            _workbook = workbook
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return _workbook.Book.NumberOfSheets
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As Worksheet
            Get
                Return Wrap(_workbook.Book.GetSheetAt(index))
            End Get
        End Property

        Public Function Add(ByVal name As String) As Worksheet
            Return Wrap(_workbook.Book.CreateSheet(name))
        End Function

        Private Function Wrap(ByVal sheet As ISheet) As Worksheet
            If Not _sheets.ContainsKey(sheet) Then
                _sheets.Add(sheet, New Worksheet(_workbook, sheet))
            End If
            Return _sheets(sheet)
        End Function

        Public Function GetEnumerator() As IEnumerator(Of Worksheet) Implements IEnumerable(Of Worksheet).GetEnumerator
            Dim sheets As New List(Of Worksheet)
            For index As Integer = 0 To Count - 1
                sheets.Add(Item(index))
            Next
            Return sheets.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function

    End Class

    Public Class Worksheet

        Private ReadOnly _workbook As Workbook
        Private ReadOnly _sheet As ISheet
        Private ReadOnly _rows As WorksheetRowCollection
        Private ReadOnly _shapes As WorksheetShapeCollection
        Private _patriarch As IDrawing

        Friend Sub New(ByVal workbook As Workbook, ByVal sheet As ISheet)
            _workbook = workbook
            _sheet = sheet
            _rows = New WorksheetRowCollection(Me)
            _shapes = New WorksheetShapeCollection(Me)
        End Sub

        Public ReadOnly Property Name() As String
            Get
                Return _sheet.SheetName
            End Get
        End Property

        Public ReadOnly Property Rows() As WorksheetRowCollection
            Get
                Return _rows
            End Get
        End Property

        Public ReadOnly Property Shapes() As WorksheetShapeCollection
            Get
                Return _shapes
            End Get
        End Property

        Friend ReadOnly Property Workbook() As Workbook
            Get
                Return _workbook
            End Get
        End Property

        Friend ReadOnly Property Sheet() As ISheet
            Get
                Return _sheet
            End Get
        End Property

        ''' <summary>The sheet's drawing, made once: making it again would drop the pictures already on it.</summary>
        Friend ReadOnly Property Patriarch() As IDrawing
            Get
                If _patriarch Is Nothing Then
                    _patriarch = _sheet.CreateDrawingPatriarch()
                End If
                Return _patriarch
            End Get
        End Property

    End Class

    Public Class WorksheetRowCollection

        Private ReadOnly _worksheet As Worksheet

        Friend Sub New(ByVal worksheet As Worksheet)
            _worksheet = worksheet
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As WorksheetRow
            Get
                Return New WorksheetRow(_worksheet, index)
            End Get
        End Property

    End Class

    Public Class WorksheetRow

        Private ReadOnly _worksheet As Worksheet
        Private ReadOnly _index As Integer
        Private ReadOnly _cells As WorksheetCellCollection

        Friend Sub New(ByVal worksheet As Worksheet, ByVal index As Integer)
            _worksheet = worksheet
            _index = index
            _cells = New WorksheetCellCollection(Me)
        End Sub

        Public ReadOnly Property Index() As Integer
            Get
                Return _index
            End Get
        End Property

        Public ReadOnly Property Cells() As WorksheetCellCollection
            Get
                Return _cells
            End Get
        End Property

        Friend ReadOnly Property Worksheet() As Worksheet
            Get
                Return _worksheet
            End Get
        End Property

    End Class

    Public Class WorksheetCellCollection

        Private ReadOnly _row As WorksheetRow

        Friend Sub New(ByVal row As WorksheetRow)
            _row = row
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As WorksheetCell
            Get
                Return New WorksheetCell(_row.Worksheet, _row.Index, index)
            End Get
        End Property

    End Class

    Public Class WorksheetCell

        Private ReadOnly _worksheet As Worksheet
        Private ReadOnly _rowIndex As Integer
        Private ReadOnly _columnIndex As Integer

        Friend Sub New(ByVal worksheet As Worksheet, ByVal rowIndex As Integer, ByVal columnIndex As Integer)
            _worksheet = worksheet
            _rowIndex = rowIndex
            _columnIndex = columnIndex
        End Sub

        Public ReadOnly Property RowIndex() As Integer
            Get
                Return _rowIndex
            End Get
        End Property

        Public ReadOnly Property ColumnIndex() As Integer
            Get
                Return _columnIndex
            End Get
        End Property

        ''' <summary>
        ''' A string, a Double, a DateTime (numbers in date-formatted cells), a Boolean, or Nothing for
        ''' an empty cell; a formula gives its last computed result.
        ''' </summary>
        Public Property Value() As Object
            Get
                Dim row As IRow = _worksheet.Sheet.GetRow(_rowIndex)
                Dim cell As ICell = If(row Is Nothing, Nothing, row.GetCell(_columnIndex))
                If cell Is Nothing Then
                    Return Nothing
                End If
                Dim type As CellType = cell.CellType
                If type = CellType.Formula Then
                    type = cell.CachedFormulaResultType
                End If
                Select Case type
                    Case CellType.String
                        Return cell.StringCellValue
                    Case CellType.Numeric
                        If DateUtil.IsCellDateFormatted(cell) Then
                            Return cell.DateCellValue
                        End If
                        Return cell.NumericCellValue
                    Case CellType.Boolean
                        Return cell.BooleanCellValue
                    Case Else
                        Return Nothing
                End Select
            End Get
            Set(ByVal value As Object)
                Dim cell As ICell = GetOrCreateCell()
                If value Is Nothing Then
                    cell.SetBlank()
                ElseIf TypeOf value Is String Then
                    cell.SetCellValue(DirectCast(value, String))
                ElseIf TypeOf value Is DateTime Then
                    cell.SetCellValue(DirectCast(value, DateTime))
                    If Not DateUtil.IsCellDateFormatted(cell) Then
                        cell.CellStyle = _worksheet.Workbook.DateStyle
                    End If
                ElseIf TypeOf value Is Boolean Then
                    cell.SetCellValue(DirectCast(value, Boolean))
                Else
                    cell.SetCellValue(Convert.ToDouble(value))
                End If
            End Set
        End Property

        ''' <summary>Sets a formula written as in Excel, with or without its leading "=".</summary>
        Public Sub ApplyFormula(ByVal formula As String)
            GetOrCreateCell().SetCellFormula(formula.TrimStart("="c))
        End Sub

        Private Function GetOrCreateCell() As ICell
            Dim row As IRow = _worksheet.Sheet.GetRow(_rowIndex)
            If row Is Nothing Then
                row = _worksheet.Sheet.CreateRow(_rowIndex)
            End If
            Dim cell As ICell = row.GetCell(_columnIndex)
            If cell Is Nothing Then
                cell = row.CreateCell(_columnIndex)
            End If
            Return cell
        End Function

        Friend ReadOnly Property Worksheet() As Worksheet
            Get
                Return _worksheet
            End Get
        End Property

    End Class

    ''' <summary>A block of cells, whose place on the sheet comes from the column widths and row heights.</summary>
    Public Class WorksheetRegion

        Private ReadOnly _worksheet As Worksheet
        Private ReadOnly _firstRow As Integer
        Private ReadOnly _firstColumn As Integer
        Private ReadOnly _lastRow As Integer
        Private ReadOnly _lastColumn As Integer

        Public Sub New(ByVal worksheet As Worksheet, ByVal firstRow As Integer, ByVal firstColumn As Integer, ByVal lastRow As Integer, ByVal lastColumn As Integer)
            _worksheet = worksheet
            _firstRow = firstRow
            _firstColumn = firstColumn
            _lastRow = lastRow
            _lastColumn = lastColumn
        End Sub

        Public Function GetBoundsInTwips() As Rectangle
            Dim sheet As ISheet = _worksheet.Sheet
            Dim x As Integer = 0
            Dim width As Integer = 0
            For column As Integer = 0 To _lastColumn
                ' 1 pixel is 15 twips at 96 dpi.
                Dim twips As Integer = CInt(sheet.GetColumnWidthInPixels(column) * 15)
                If column < _firstColumn Then
                    x += twips
                Else
                    width += twips
                End If
            Next
            Dim y As Integer = 0
            Dim height As Integer = 0
            For rowIndex As Integer = 0 To _lastRow
                Dim row As IRow = sheet.GetRow(rowIndex)
                Dim twips As Integer = If(row Is Nothing, sheet.DefaultRowHeight, row.Height)
                If rowIndex < _firstRow Then
                    y += twips
                Else
                    height += twips
                End If
            Next
            Return New Rectangle(x, y, width, height)
        End Function

    End Class

    Public MustInherit Class WorksheetShape

        Public Property TopLeftCornerCell() As WorksheetCell
        Public Property BottomRightCornerCell() As WorksheetCell

        Friend MustOverride Sub Draw(ByVal worksheet As Worksheet)

    End Class

    ''' <summary>A picture placed between its two corner cells.</summary>
    Public Class WorksheetImage
        Inherits WorksheetShape

        Private ReadOnly _image As Image

        Public Sub New(ByVal image As Image)
            _image = image
        End Sub

        Public ReadOnly Property Image() As Image
            Get
                Return _image
            End Get
        End Property

        Friend Overrides Sub Draw(ByVal worksheet As Worksheet)
            Dim data As Byte()
            ' A metafile is drawn onto a bitmap first: the sheet keeps it as a PNG picture.
            Using picture As New Bitmap(Math.Max(_image.Width, 1), Math.Max(_image.Height, 1))
                Using canvas As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(picture)
                    canvas.Clear(Color.White)
                    canvas.DrawImage(_image, 0, 0, picture.Width, picture.Height)
                End Using
                Using stream As New MemoryStream()
                    picture.Save(stream, Imaging.ImageFormat.Png)
                    data = stream.ToArray()
                End Using
            End Using
            Dim book As HSSFWorkbook = worksheet.Workbook.Book
            Dim index As Integer = book.AddPicture(data, PictureType.PNG)
            Dim anchor As New HSSFClientAnchor(0, 0, 0, 0, TopLeftCornerCell.ColumnIndex, TopLeftCornerCell.RowIndex, BottomRightCornerCell.ColumnIndex, BottomRightCornerCell.RowIndex)
            worksheet.Patriarch.CreatePicture(anchor, index)
        End Sub

    End Class

    Public Class WorksheetShapeCollection

        Private ReadOnly _worksheet As Worksheet
        Private ReadOnly _shapes As New List(Of WorksheetShape)

        Friend Sub New(ByVal worksheet As Worksheet)
            _worksheet = worksheet
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return _shapes.Count
            End Get
        End Property

        Public Sub Add(ByVal shape As WorksheetShape)
            ' The picture goes into the sheet as soon as the shape is added, using the corner
            ' cells and image it has by then. Both corner cells must already be set. In
            ' Infragistics the shape stays part of the workbook's model and is written when the
            ' workbook is saved, so changes made after Add still count there.
            shape.Draw(_worksheet)
            _shapes.Add(shape)
        End Sub

    End Class

End Namespace
