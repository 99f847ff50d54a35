' Holds a query result as a two-dimensional array of server cell records and answers questions
' about it either by position or by header members. CreateFromDeSerAbap converts RFC grid rows
' into BExDeSer_Grid records and, like CreateFromDeSer, hands them to Fill. Until Fill runs, the
' grid built by the constructor is empty. Storage and accessors use 0-based (column, row) indices,
' while each record keeps the server's 1-based X and Y, which InsertRows and InsertColumns
' renumber when they shift cells. Header lookups resolve dimensions and query cells through the
' data provider's request, and GetData and SetData find a data cell by the header keys to its left
' and above it.
Imports dramevel.bi.et.Communication

''' <summary>
''' The cells of the result: one BExDeSer_Grid per cell, X the column and Y the row, both 1-based
''' as the server sends them; the accessors take 0-based column and row. CONTENT holds the
''' BExCellType code of the cell.
''' </summary>
Public Class BExGrid
    Implements System.Collections.IEnumerable

    ''' <summary>
    ''' The numeric codes match what CONTENT holds as text. The aliases share values with earlier
    ''' members: DimensionRowHeader and cLeaf both equal HE_ROW_KEY (4), and testing for DataCell is
    ''' the same test as for DB_CELL_RESULTSET (9).
    ''' </summary>
    Public Enum BExCellType
        BlankCell = 0
        HeaderCell = 1
        HE_COLUMN_KEY = 2
        HE_COLUMN_TEXT = 3
        HE_ROW_KEY = 4
        HE_ROW_TEXT = 5
        HE_STRUCTURE_MEMBER = 6
        HE_FREE_CHARACTERISTIC = 7
        HE_ROW_SET_HIER = 8
        DB_CELL_RESULTSET = 9
        KeyFigureRowHeader = 10
        cHeaderKeyReadyForInput = 11
        cHeaderKeyReadyForNoInput = 12
        cFolder = 13
        cResult = 14
        cComponent = 15
        DimensionRowHeader = HE_ROW_KEY
        DimensionColumnHeader = HE_COLUMN_KEY
        DimensionMember = HE_STRUCTURE_MEMBER
        cLeaf = HE_ROW_KEY
        DataCell = DB_CELL_RESULTSET
        cDataCell = DB_CELL_RESULTSET
    End Enum

    ''' <summary>
    ''' KeyAndText and ShowTextKey are the same value (2); AxisIndices only ever produces Key or
    ''' Text.
    ''' </summary>
    Public Enum BExPresentation
        Key
        Text
        KeyAndText
        TextAndKey
        ShowTextKey = KeyAndText
    End Enum

    Public Enum BExColumnType
        Value
        TupleElement
    End Enum

    ''' <summary>A characteristic on an axis and the header row (or column) that holds it.</summary>
    Public Class BExAxisIndexDimension
        Public Index As Integer
        Public Dimension As BExDimension
        Public Presentation As BExPresentation
        Public Member As String
    End Class

    ''' <summary>What a column of the grid holds: values, or an element of the row tuple.</summary>
    Public Structure BExColumnContext
        Public Type As BExColumnType
        Public Dimension As BExDimension
    End Structure

    Private pDataProvider As BExDataProvider
    ''' <summary>
    ''' Indexed (column, row) from 0. Element (x, y) holds the record whose X is x + 1 and whose Y
    ''' is y + 1, and pColumns and pRows always equal the two dimension lengths.
    ''' </summary>
    Private pCells(,) As BExDeSer_Grid
    Private pColumns As Integer
    Private pRows As Integer

    Friend Sub New(ByVal iDataProvider As BExDataProvider)
        pDataProvider = iDataProvider
        ' Upper bounds of -1 give a 0 by 0 array, so Count is 0 and enumeration yields nothing
        ' until Fill runs.
        ReDim pCells(-1, -1)
    End Sub

    Friend Sub CreateFromDeSerAbap(ByVal iGrid As RSR_XLS_RFC.RRX_XLS_GRIDTable, ByVal iMaxX As Integer, ByVal iMaxY As Integer)
        Dim lList As New ArrayList
        For Each lRow As RSR_XLS_RFC.RRX_XLS_GRID In iGrid
            Dim lCell As BExDeSer_Grid
            lCell.X = lRow.X
            lCell.Y = lRow.Y
            lCell.DATA = lRow.Data
            lCell.CONTENT = lRow.Content
            lCell.TLEVEL = lRow.Tlevel
            lCell.DRILLSTATE = lRow.Drillstate
            lCell.NUM_PREC = lRow.Num_Prec
            lCell.NUM_SCALE = lRow.Num_Scale
            lCell.CURR = lRow.Currency
            lCell.UNIT = lRow.Unit
            lCell.CHAVL_EXT = lRow.Chavl_Ext
            lCell.IOBJNM = lRow.Iobjnm
            lCell.ELTUID1 = lRow.Eltuid1
            lCell.ELTUID2 = lRow.Eltuid2
            lCell.ROW = lRow.Row
            lCell.COLUMN = lRow.Column
            lCell.NODE_IOBJNM = lRow.Node_Iobjnm
            lCell.INPUT = lRow.Input
            lCell.VALTYPE = lRow.Valtype
            lList.Add(lCell)
        Next
        ' ToArray with the element type yields the typed BExDeSer_Grid array that Fill takes.
        Fill(CType(lList.ToArray(GetType(BExDeSer_Grid)), BExDeSer_Grid()), iMaxX, iMaxY)
    End Sub

    Friend Sub CreateFromDeSer(ByVal iResult As BExResult, ByVal iGrid() As BExDeSer_Grid, ByVal iMaxX As Integer, ByVal iMaxY As Integer)
        Fill(iGrid, iMaxX, iMaxY)
    End Sub

    ''' <summary>
    ''' Every position is first set to a blank cell, then the sent cells overwrite their positions,
    ''' so gaps in the server data read as BlankCell with empty DATA. Cells outside 1..iMaxX or
    ''' 1..iMaxY are dropped, and when two cells share a position the later one wins. Example: iMaxX
    ''' 3 and iMaxY 2 give a 3 by 2 array; a cell with X 3, Y 2 lands at (2, 1), and one with X 4 is
    ''' ignored.
    ''' </summary>
    Private Sub Fill(ByVal iGrid() As BExDeSer_Grid, ByVal iMaxX As Integer, ByVal iMaxY As Integer)
        pColumns = iMaxX
        pRows = iMaxY
        ReDim pCells(pColumns - 1, pRows - 1)
        For x As Integer = 1 To pColumns
            For y As Integer = 1 To pRows
                pCells(x - 1, y - 1) = EmptyCell(x, y)
            Next
        Next
        For Each lCell As BExDeSer_Grid In iGrid
            If lCell.X >= 1 AndAlso lCell.X <= pColumns AndAlso lCell.Y >= 1 AndAlso lCell.Y <= pRows Then
                pCells(lCell.X - 1, lCell.Y - 1) = lCell
            End If
        Next
    End Sub

    Private Shared Function EmptyCell(ByVal iX As Integer, ByVal iY As Integer) As BExDeSer_Grid
        Dim lCell As BExDeSer_Grid
        lCell.X = iX
        lCell.Y = iY
        lCell.DATA = ""
        ' CONTENT is stored as text so that CellType parses it back to BlankCell. Other fields
        ' stay at their defaults, which is why TLevel maps a missing level to "0".
        lCell.CONTENT = CStr(CInt(BExCellType.BlankCell))
        Return lCell
    End Function

    Public ReadOnly Property Columns() As Integer
        Get
            Return pColumns
        End Get
    End Property

    Public ReadOnly Property Rows() As Integer
        Get
            Return pRows
        End Get
    End Property

    ''' <summary>The last row: the formats of appended rows are copied from it.</summary>
    Friend ReadOnly Property RefRow() As Integer
        Get
            ' Equals the row count, which as a 1-based number is the last row; it grows with each
            ' AppendRows or InsertRows.
            Return pRows
        End Get
    End Property

    Friend ReadOnly Property RefColumn() As Integer
        Get
            Return pColumns
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            ' Includes blank cells, since every position holds a record.
            Return pRows * pColumns
        End Get
    End Property

    ''' <summary>
    ''' The enumerator walks a list built at call time, row by row (all columns of row 0, then row
    ''' 1), so rows or columns inserted afterwards do not appear in it.
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Dim lList As New ArrayList
        For y As Integer = 0 To pRows - 1
            For x As Integer = 0 To pColumns - 1
                lList.Add(pCells(x, y))
            Next
        Next
        Return lList.GetEnumerator
    End Function

    Public ReadOnly Property Data(ByVal iColumn As Integer, ByVal iRow As Integer) As String
        Get
            ' Both indices are 0-based and unchecked, so an index outside the grid raises an
            ' exception.
            Return pCells(iColumn, iRow).DATA
        End Get
    End Property

    ''' <summary>The values of a block of cells, indexed (row, column) as a sheet range takes them.</summary>
    Public ReadOnly Property Data(ByVal iRow1 As Integer, ByVal iColumn1 As Integer, ByVal iRow2 As Integer, ByVal iColumn2 As Integer) As Object(,)
        Get
            ' Bounds are inclusive and the result starts at 0. Example: rows 1..2 and columns 0..2
            ' give a 2 by 3 array whose element (0, 0) is the value of column 0, row 1.
            Dim lValues(iRow2 - iRow1, iColumn2 - iColumn1) As Object
            For y As Integer = iRow1 To iRow2
                For x As Integer = iColumn1 To iColumn2
                    lValues(y - iRow1, x - iColumn1) = pCells(x, y).DATA
                Next
            Next
            Return lValues
        End Get
    End Property

    Public ReadOnly Property CellType(ByVal iCoordinate As Point) As BExCellType
        Get
            Dim lCode As Integer
            ' A CONTENT that is empty, missing or not a number leaves lCode at 0, so the cell
            ' reads as BlankCell instead of raising. Point.X is the column and Point.Y the row,
            ' both 0-based.
            Integer.TryParse(pCells(iCoordinate.X, iCoordinate.Y).CONTENT, lCode)
            Return CType(lCode, BExCellType)
        End Get
    End Property

    Public ReadOnly Property CellIObjnm(ByVal iCoordinate As Point) As String
        Get
            Return pCells(iCoordinate.X, iCoordinate.Y).IOBJNM
        End Get
    End Property

    ''' <summary>The key of the characteristic value or structure member in a header cell.</summary>
    Public ReadOnly Property CellValue(ByVal iCoordinate As Point) As String
        Get
            Return pCells(iCoordinate.X, iCoordinate.Y).CHAVL_EXT
        End Get
    End Property

    Public ReadOnly Property CellNodeIObjnm(ByVal iColumn As Integer, ByVal iRow As Integer) As String
        Get
            Return pCells(iColumn, iRow).NODE_IOBJNM
        End Get
    End Property

    ''' <summary>The row of a data cell in the server's result set (used to address changed values).</summary>
    Public ReadOnly Property CellRow(ByVal iColumn As Integer, ByVal iRow As Integer) As Integer
        Get
            Return pCells(iColumn, iRow).ROW
        End Get
    End Property

    Public ReadOnly Property CellColumn(ByVal iColumn As Integer, ByVal iRow As Integer) As Integer
        Get
            Return pCells(iColumn, iRow).COLUMN
        End Get
    End Property

    Public ReadOnly Property TLevel(ByVal iColumn As Integer, ByVal iRow As Integer) As String
        Get
            Dim lLevel As String = pCells(iColumn, iRow).TLEVEL
            ' Cells that arrived with no level, including blanks made by EmptyCell, report level
            ' "0".
            If lLevel Is Nothing OrElse lLevel = "" Then Return "0"
            Return lLevel
        End Get
    End Property

    Public ReadOnly Property Inputable(ByVal iColumn As Integer, ByVal iRow As Integer) As Boolean
        Get
            ' The only accessor that checks its bounds: outside the grid it answers False, and
            ' inside only an INPUT of exactly "X" counts.
            If iColumn < 0 OrElse iRow < 0 OrElse iColumn >= pColumns OrElse iRow >= pRows Then Return False
            Return pCells(iColumn, iRow).INPUT = "X"
        End Get
    End Property

    Public ReadOnly Property ValueType(ByVal iColumn As Integer, ByVal iRow As Integer) As String
        Get
            Return pCells(iColumn, iRow).VALTYPE
        End Get
    End Property

    ''' <summary>The query cell (structure member pair) a data cell belongs to.</summary>
    Public ReadOnly Property Cell(ByVal iCoordinate As Point) As BExCell
        Get
            Dim lCell As BExDeSer_Grid = pCells(iCoordinate.X, iCoordinate.Y)
            ' A data cell with one structure element carries only ELTUID1, so the one-key
            ' QueryCell overload is used; with two elements, the pair identifies the query cell.
            If lCell.ELTUID2 Is Nothing OrElse lCell.ELTUID2 = "" Then
                Return pDataProvider.Request.Cells.QueryCell(lCell.ELTUID1)
            End If
            Return pDataProvider.Request.Cells.QueryCell(lCell.ELTUID1, lCell.ELTUID2)
        End Get
    End Property

    ''' <summary>The top left data cell (0-based); with no data cell, the cell past the grid.</summary>
    Public ReadOnly Property FirstDataCell() As Point
        Get
            ' X and Y are minimised separately over all data cells. With data cells at (3, 1) and
            ' (1, 4) the result is (1, 1), which need not itself be a data cell. With no data
            ' cells it stays at (Columns, Rows).
            Dim lFirst As New Point(pColumns, pRows)
            For x As Integer = 0 To pColumns - 1
                For y As Integer = 0 To pRows - 1
                    If CellType(New Point(x, y)) = BExCellType.DB_CELL_RESULTSET Then
                        If x < lFirst.X Then lFirst.X = x
                        If y < lFirst.Y Then lFirst.Y = y
                    End If
                Next
            Next
            Return lFirst
        End Get
    End Property

    ''' <summary>The characteristics of the columns axis, each with the header row that holds it.</summary>
    Public ReadOnly Property RowDimensionIndices() As BExAxisIndexDimension()
        Get
            ' With iByColumn False the scan goes row by row, so each entry's Index is the row
            ' holding a columns-axis key or text header.
            Return AxisIndices(BExCellType.HE_COLUMN_KEY, BExCellType.HE_COLUMN_TEXT, False)
        End Get
    End Property

    ''' <summary>The characteristics of the rows axis, each with the header column that holds it.</summary>
    Public ReadOnly Property ColumnDimensionIndices() As BExAxisIndexDimension()
        Get
            ' With iByColumn True the scan goes column by column, so Index is the column holding a
            ' rows-axis header.
            Return AxisIndices(BExCellType.HE_ROW_KEY, BExCellType.HE_ROW_TEXT, True)
        End Get
    End Property

    ''' <summary>
    ''' Walks the grid line by line (columns when iByColumn is set, otherwise rows) and records at
    ''' most one entry per line: the first key or text cell met along the inner index. Entries come
    ''' out in ascending Index. Example with iByColumn True: HE_ROW_KEY at column 0, row 3 and
    ''' HE_ROW_TEXT at column 1, row 3 give Index 0 with Key and Index 1 with Text.
    ''' </summary>
    Private Function AxisIndices(ByVal iKey As BExCellType, ByVal iText As BExCellType, ByVal iByColumn As Boolean) As BExAxisIndexDimension()
        Dim lList As New ArrayList
        Dim lSeen As New Hashtable
        Dim lOuter As Integer = CInt(IIf(iByColumn, pColumns, pRows))
        Dim lInner As Integer = CInt(IIf(iByColumn, pRows, pColumns))
        For i As Integer = 0 To lOuter - 1
            For j As Integer = 0 To lInner - 1
                ' i is always the line index and j the position along it, whichever axis is
                ' scanned.
                Dim lPoint As Point = CType(IIf(iByColumn, New Point(i, j), New Point(j, i)), Point)
                Dim lType As BExCellType = CellType(lPoint)
                ' lSeen is keyed by line index, so a second header cell in the same line adds
                ' nothing.
                If (lType = iKey Or lType = iText) AndAlso Not lSeen.Contains(i) Then
                    lSeen.Add(i, Nothing)
                    Dim lIndex As New BExAxisIndexDimension
                    lIndex.Index = i
                    lIndex.Dimension = pDataProvider.Request.Dimensions.Item(CellIObjnm(lPoint))
                    lIndex.Presentation = CType(IIf(lType = iKey, BExPresentation.Key, BExPresentation.Text), BExPresentation)
                    lIndex.Member = CellValue(lPoint)
                    lList.Add(lIndex)
                End If
            Next
        Next
        Return CType(lList.ToArray(GetType(BExAxisIndexDimension)), BExAxisIndexDimension())
    End Function

    ''' <summary>What column iColumn (0-based) holds.</summary>
    Public ReadOnly Property Column(ByVal iColumn As Integer) As BExColumnContext
        Get
            ' Each call rescans the whole grid through ColumnDimensionIndices. A column found
            ' among no entry is a value column with no Dimension.
            Dim lContext As BExColumnContext
            lContext.Type = BExColumnType.Value
            For Each lIndex As BExAxisIndexDimension In ColumnDimensionIndices
                If lIndex.Index = iColumn Then
                    lContext.Type = BExColumnType.TupleElement
                    lContext.Dimension = lIndex.Dimension
                End If
            Next
            Return lContext
        End Get
    End Property

    ''' <summary>The value of the data cell whose row and column headers hold all the given members.</summary>
    Public Function GetData(ByVal iMembers() As String) As Object
        Dim lPoint As Point = FindDataCell(iMembers)
        ' "#NA" is returned as an ordinary value, so a caller cannot tell it apart from a cell
        ' whose DATA holds that text.
        If lPoint.X < 0 Then Return "#NA"
        Return pCells(lPoint.X, lPoint.Y).DATA
    End Function

    Public Function SetData(ByVal iValue As Object, ByVal iMembers() As String) As Object
        Dim lPoint As Point = FindDataCell(iMembers)
        If lPoint.X < 0 Then Return "#NA"
        ' Writes into the stored array element, so later Data and GetData calls see the new text.
        ' The value is stored through CStr, while the original object is returned.
        pCells(lPoint.X, lPoint.Y).DATA = CStr(iValue)
        Return iValue
    End Function

    Public Function GetCellData(ByVal iMemberX As String, ByVal iMemberY As String) As Object
        Dim lMembers As New ArrayList
        ' VB compares Nothing as equal to "", so empty or missing members are dropped. With both
        ' dropped, GetData matches the first data cell found.
        If iMemberX <> "" Then lMembers.Add(iMemberX)
        If iMemberY <> "" Then lMembers.Add(iMemberY)
        Return GetData(CType(lMembers.ToArray(GetType(String)), String()))
    End Function

    ''' <summary>
    ''' Scans columns in the outer loop and rows in the inner loop, so the first match lies in the
    ''' leftmost qualifying column, then the topmost row. For a data cell at (x, y), the headers are
    ''' the CHAVL_EXT of every cell to its left in that row and above it in that column. Each
    ''' requested member must appear among them, in any order, and an empty list matches the first
    ''' data cell. Example: "A" at (0, 2) and "B" at (3, 0) make the data cell at (3, 2) a match for
    ''' {"A", "B"}.
    ''' </summary>
    Private Function FindDataCell(ByVal iMembers() As String) As Point
        For x As Integer = 0 To pColumns - 1
            For y As Integer = 0 To pRows - 1
                If CellType(New Point(x, y)) = BExCellType.DB_CELL_RESULTSET Then
                    Dim lHeaders As New ArrayList
                    For i As Integer = 0 To x - 1
                        lHeaders.Add(pCells(i, y).CHAVL_EXT)
                    Next
                    For j As Integer = 0 To y - 1
                        lHeaders.Add(pCells(x, j).CHAVL_EXT)
                    Next
                    Dim lAll As Boolean = True
                    For Each lMember As String In iMembers
                        ' Matching is by exact string; the loop runs on after a miss, but the
                        ' outcome is the same.
                        If Not lHeaders.Contains(lMember) Then lAll = False
                    Next
                    If lAll Then Return New Point(x, y)
                End If
            Next
        Next
        Return New Point(-1, -1)
    End Function

    Friend Sub AppendRows(ByVal iNumber As Integer)
        InsertRows(pRows, iNumber)
    End Sub

    Friend Sub InsertRows(ByVal iPos As Integer, ByVal iNumber As Integer)
        ' A position past the end is clamped, so the blank rows are added at the bottom.
        If iPos > pRows Then iPos = pRows
        Dim lCells(pColumns - 1, pRows + iNumber - 1) As BExDeSer_Grid
        For x As Integer = 0 To pColumns - 1
            For y As Integer = 0 To pRows + iNumber - 1
                ' Rows before iPos keep their place, the next iNumber rows are blank with their
                ' 1-based Y set by EmptyCell, and the rest move down by iNumber. Example: with 3
                ' rows, InsertRows(1, 2) gives 5 rows: old row 0, two blanks with Y 2 and 3, then
                ' old rows 1 and 2 with Y 4 and 5.
                If y < iPos Then
                    lCells(x, y) = pCells(x, y)
                ElseIf y < iPos + iNumber Then
                    lCells(x, y) = EmptyCell(x + 1, y + 1)
                Else
                    lCells(x, y) = pCells(x, y - iNumber)
                    ' Only Y is renumbered; ROW and COLUMN, the cell's position in the server
                    ' result set, keep their values.
                    lCells(x, y).Y = y + 1
                End If
            Next
        Next
        pCells = lCells
        pRows = pRows + iNumber
    End Sub

    Friend Sub AppendColumns(ByVal iNumber As Integer)
        InsertColumns(pColumns, iNumber)
    End Sub

    Friend Sub InsertColumns(ByVal iPos As Integer, ByVal iNumber As Integer)
        ' Follows the same scheme as InsertRows along the other axis: blank columns take X from
        ' their new position, shifted columns get X renumbered, and rows are untouched.
        If iPos > pColumns Then iPos = pColumns
        Dim lCells(pColumns + iNumber - 1, pRows - 1) As BExDeSer_Grid
        For x As Integer = 0 To pColumns + iNumber - 1
            For y As Integer = 0 To pRows - 1
                If x < iPos Then
                    lCells(x, y) = pCells(x, y)
                ElseIf x < iPos + iNumber Then
                    lCells(x, y) = EmptyCell(x + 1, y + 1)
                Else
                    lCells(x, y) = pCells(x - iNumber, y)
                    lCells(x, y).X = x + 1
                End If
            Next
        Next
        pCells = lCells
        pColumns = pColumns + iNumber
    End Sub

End Class
