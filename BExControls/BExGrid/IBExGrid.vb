' Declares the contract for a grid control that callers fill and query by row and column index,
' address by string row keys, and observe through edit, focus and combo events. Each event carries
' an IBExGridEventArgs, whose settable Cancel and FinishEdit properties give handlers a way to
' answer back. Rows can be written as string arrays, optionally with a key, and later found by
' key. Cell appearance, check boxes, merging and subtotal rows are set per row, column or cell.
Namespace BExGrid
Public Interface IBExGrid

#Region "Enumerations"
    Enum CellFontStyles
        FontBold = 1
        FontItalic = 2
    End Enum

    Enum CellTypes
        CheckBox = 1
        DropDownBox = 2
    End Enum

    Enum MergeCellsModes
        MergeModeFree = 1
        MergeModeXXXX = 2
    End Enum
#End Region

#Region "Events"
    Event KeyPressEditEvent(ByVal sender As Object, ByVal args As IBExGridEventArgs)

    Event AfterEditEvent(ByVal sender As Object, ByVal args As IBExGridEventArgs)
    Event EnterEvent(ByVal sender As Object, ByVal args As IBExGridEventArgs)
    Event AfterRowColChangeEvent(ByVal sender As Object, ByVal args As IBExGridEventArgs)
    Event BeforeEditEvent(ByVal sender As Object, ByVal args As IBExGridEventArgs)
    Event LeaveEvent(ByVal sender As Object, ByVal args As IBExGridEventArgs)
    Event ComboDropDownEvent(ByVal sender As Object, ByVal args As IBExGridEventArgs)
    Event StartEditEvent(ByVal sender As Object, ByVal args As IBExGridEventArgs)
    Event CellButtonClickEvent(ByVal sender As Object, ByVal args As IBExGridEventArgs)
    Event ComboCloseUpEvent(ByVal sender As Object, ByVal args As IBExGridEventArgs)
#End Region

#Region "Properties"
    ReadOnly Property SelectedRowIndex(ByVal iCnt As Integer) As Integer

    Property RowSelected(ByVal iRowNo As Integer) As Boolean
    ReadOnly Property NoSelectedRows() As Integer
    Property RowPtr() As Integer
    Property ColPtr() As Integer

    Property CellPicture(ByVal iRow As Integer, ByVal iCol As Integer) As System.Drawing.Image
    ''' <summary>
    ''' TextMatrix is the default property, so a grid reference can be indexed directly as grid(row,
    ''' col) to read or write cell text.
    ''' </summary>
    Default Property TextMatrix(ByVal iRow As Integer, ByVal iCol As Integer) As String

    ''' <summary>
    ''' Returns an Integer row index for a string key, the same kind of key that SetRowKey, RowKey
    ''' and the keyed row-data overloads take.
    ''' </summary>
    Function GetRowIndexByKeySafe(ByVal iKey As String) As Integer

    Property NumRows() As Integer
    Property NumFixedRows() As Integer
    Property NumCols() As Integer
    Property NumFixedCols() As Integer

    Sub SetFontStyle(ByVal lROw As Integer, ByVal lCol As Integer, ByVal Style As CellFontStyles, ByVal addRemove As Boolean)
    Property EditText() As String
    ''' <summary>
    ''' SetCheckBoxValue takes an Integer iThreeState while CheckBoxValue reads and writes a
    ''' Boolean, so the setter can pass values the property cannot return.
    ''' </summary>
    Sub SetCheckBoxValue(ByVal iRowNum As Integer, ByVal iColNum As Integer, ByVal iThreeState As Integer)
    Property SubTotalAbove() As Boolean

    Property CheckBoxValue(ByVal iRowNum As Integer, ByVal iColNum As Integer) As Boolean
    Property IsCheckBox(ByVal iRowNum As Integer, ByVal iColNum As Integer) As Boolean
    Sub SetRowKey(ByVal iRowNumber As Integer, ByVal iKey As String)
    Function GetRowKey(ByVal iRowNumber As Integer) As String
    ''' <summary>
    ''' RowKey overlaps with the SetRowKey and GetRowKey pair; both forms are part of the contract,
    ''' so an implementation must provide each.
    ''' </summary>
    Property RowKey(ByVal iRowNumber As Integer) As String
    Property MergeCellsMode() As MergeCellsModes

    Sub SetCellForeColor(ByVal iRowNo As Integer, ByVal iColNo As Integer, ByVal fgColor As System.Drawing.Color)
    Sub SetCellBackColor(ByVal iRowNo As Integer, ByVal iColNo As Integer, ByVal fgColor As System.Drawing.Color)

    ''' <summary>
    ''' These three setters switch a per-row or per-column flag on or off through ionoff.
    ''' </summary>
    Sub Set_IsSubtotal(ByVal iRowNumber As Integer, ByVal ionoff As Boolean)
    Sub set_MergeCol(ByVal iColNumber As Integer, ByVal ionoff As Boolean)
    Sub set_MergeRow(ByVal iRowNumber As Integer, ByVal ionoff As Boolean)

    Sub focus()

    Property AllowSorting() As Boolean

    Function get_ComboData() As String
#End Region
    Property EditMask() As String
    Property EditWindow() As Boolean
    Sub CtlSelect(ByVal irowno As Integer, ByVal icolno As Integer)
    Property ComboList() As String

    ''' <summary>
    ''' Both SetRowData overloads write a row from a string array, and the second also assigns a row
    ''' key; InsertRowData and AddRow default iRowNo to -1 when it is omitted.
    ''' </summary>
    Sub SetRowData(ByVal iRow As Integer, ByVal iValues() As String)
    Sub SetRowData(ByVal iRow As Integer, ByVal iValues() As String, ByVal iKey As String)
    Sub AddRowData(ByVal iValues() As String)
    Sub AddRowData(ByVal iKey As String, ByVal iValues() As String)
    Sub InsertRowData(ByVal iKey As String, ByVal iValues() As String, Optional ByVal iRowNo As Integer = -1)

    Sub RemoveRow(ByVal iRowNo As Integer)
    Sub AddRow(ByVal iKey As String, Optional ByVal iRowNo As Integer = -1)
    Sub AddCol(Optional ByVal iColNo As Integer = -1)
    Sub SetRowPosition(ByVal iRow As Integer, ByVal iRow2 As Integer)

    Property Visible() As Boolean

    Property TreeColumn() As Integer
    Property ExtendLastColumn() As Boolean
End Interface
End Namespace
