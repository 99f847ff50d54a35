' Implements IBExGrid over two controls: C1FlexGrid1, whose rows are handled as DataRow objects
' addressed by row and column index, and dtgC1FlexGrid1, which supplies the current row and
' sorting. Each row's key is kept in its "UserData" column, where RowKey, GetRowKey, SetRowKey and
' GetRowIndexByKeySafe read and write it. Row and column counts change by adding or removing items
' at the end. The add and insert methods first place a blank row, then fill its values and key
' through SetRowData. RowPtr and ColPtr are plain stored numbers and do not move the selection of
' either control.
Option Explicit On 




Namespace BExGrid
Partial Public Class Grid
    Implements IBExGrid
    ''' <summary>
    ''' Count of columns that NumCols leaves out of the number it reports. With the default of 3 and
    ''' 5 columns present, NumCols reads 2.
    ''' </summary>
    Public cFixColumns As Integer = 3
    Public Event StartEditEvent As IBExGrid.StartEditEventEventHandler Implements IBExGrid.StartEditEvent
    Public Event LeaveEvent As IBExGrid.LeaveEventEventHandler Implements IBExGrid.LeaveEvent
    Public Event KeyPressEditEvent As IBExGrid.KeyPressEditEventEventHandler Implements IBExGrid.KeyPressEditEvent
    Public Event EnterEvent As IBExGrid.EnterEventEventHandler Implements IBExGrid.EnterEvent
    Public Event ComboDropDownEvent As IBExGrid.ComboDropDownEventEventHandler Implements IBExGrid.ComboDropDownEvent
    Public Event ComboCloseUpEvent As IBExGrid.ComboCloseUpEventEventHandler Implements IBExGrid.ComboCloseUpEvent
    Public Event CellButtonClickEvent As IBExGrid.CellButtonClickEventEventHandler Implements IBExGrid.CellButtonClickEvent
    ''' <summary>
    ''' The only event here that is not tied to an IBExGrid member, so it can be handled only
    ''' through the Grid type.
    ''' </summary>
    Public Event CellClicked(ByVal Sender As IBExGrid, ByVal iRow As Integer, ByVal iCol As Integer)
    Public Event BeforeEditEvent As IBExGrid.BeforeEditEventEventHandler Implements IBExGrid.BeforeEditEvent
    Public Event AfterEditEvent As IBExGrid.AfterEditEventEventHandler Implements IBExGrid.AfterEditEvent
    Public Event AfterRowColChangeEvent As IBExGrid.AfterRowColChangeEventEventHandler Implements IBExGrid.AfterRowColChangeEvent

    Public Sub New()
        MyBase.New()

        'Required by the Windows Form Designer
        InitializeComponent()

    End Sub

    Public Property TextMatrix(ByVal iRow As Integer, ByVal iCol As Integer) As String Implements IBExGrid.TextMatrix
        Get
            ' CStr raises an InvalidCastException on a DBNull cell, so a cell that has never been
            ' set can't be read through this property.
            Return CStr(C1FlexGrid1.Rows(iRow)(iCol))
        End Get
        Set(ByVal Value As String)
            C1FlexGrid1.Rows(iRow)(iCol) = Value
        End Set
    End Property

    ''' <summary>
    ''' The result comes from the current row of dtgC1FlexGrid1, so every value of iNo gives the
    ''' same answer.
    ''' </summary>
    Public ReadOnly Property SelectedRowIndex(ByVal iNo As Integer) As Integer Implements IBExGrid.SelectedRowIndex
        Get
            Return dtgC1FlexGrid1.CurrentRowIndex
        End Get
    End Property


    ''' <summary>
    ''' Returns the value stored in the matching row's "Index" column, not the row's position in the
    ''' collection. When keys are duplicated, the first match in row order wins. When nothing
    ''' matches, the result is -1.
    ''' </summary>
    Public Function GetRowIndexByKeySafe(ByVal iKey As String) As Integer Implements IBExGrid.GetRowIndexByKeySafe
        For Each oDR As System.Data.DataRow In C1FlexGrid1.Rows()
            ' The IsNull check must come first: CStr on DBNull would raise an exception, and
            ' AndAlso skips the conversion for rows without a key.
            If Not oDR.IsNull("UserData") AndAlso iKey = CStr(oDR("UserData")) Then
                Return CInt(oDR("Index"))
            End If
        Next
        Return -1
    End Function

    Public Sub SetRowPosition(ByVal iRow As Integer, ByVal iRow2 As Integer) Implements IBExGrid.SetRowPosition

    End Sub

    ''' <summary>
    ''' The getter is true only for the current row of dtgC1FlexGrid1, so at most one row reads as
    ''' selected at a time. Assigning makes iRowNo the current row.
    ''' </summary>
    Public Property RowSelected(ByVal iRowNo As Integer) As Boolean Implements IBExGrid.RowSelected
        Set(ByVal Value As Boolean)
            dtgC1FlexGrid1.CurrentRowIndex = iRowNo
        End Set
        Get
            Return dtgC1FlexGrid1.CurrentRowIndex = iRowNo
        End Get
    End Property

    ''' <summary>
    ''' Fixed at 1, in line with RowSelected, which follows only the single current row.
    ''' </summary>
    Public ReadOnly Property NoSelectedRows() As Integer Implements IBExGrid.NoSelectedRows
        Get
            Return 1
        End Get
    End Property

    Public Property NumCols() As Integer Implements IBExGrid.NumCols
        Get
            Return C1FlexGrid1.Columns.Count - cFixColumns
        End Get
        Set(ByVal Value As Integer)

            ' The setter compares Value with the full column count, including cFixColumns.
            ' Starting from 3 columns, assigning 5 appends "COL_3" and "COL_4", and assigning 1
            ' removes the last two columns.
            If Value = C1FlexGrid1.Columns.Count Then Exit Property

            While Value > C1FlexGrid1.Columns.Count
                ' Each new name is built from the count before the add, so names run on from the
                ' existing columns: with 4 columns, the next is "COL_4".
                C1FlexGrid1.Columns.Add("COL_" & C1FlexGrid1.Columns.Count)
            End While

            While Value < C1FlexGrid1.Columns.Count
                C1FlexGrid1.Columns.Remove(C1FlexGrid1.Columns(C1FlexGrid1.Columns.Count - 1))
            End While
        End Set
    End Property




    Public Property RowKey(ByVal RowNo As Integer) As String Implements IBExGrid.RowKey
        Get
            ' The key lives in the row's "UserData" column. Reading a row whose key was never set
            ' hits the same DBNull limit as TextMatrix.
            Return CStr(C1FlexGrid1.Rows(RowNo)("UserData"))
        End Get
        Set(ByVal Value As String)
            C1FlexGrid1.Rows(RowNo)("UserData") = Value
        End Set
    End Property

    Private oRowPtr As Integer = 0
    ''' <summary>
    ''' Only stored here. Changing it does not alter the current row of either grid control.
    ''' </summary>
    Public Property RowPtr() As Integer Implements IBExGrid.RowPtr
        Set(ByVal Value As Integer)
            oRowPtr = Value
        End Set
        Get
            Return oRowPtr
        End Get
    End Property
    Private oColPtr As Integer = 0
    Public Property ColPtr() As Integer Implements IBExGrid.ColPtr
        Set(ByVal Value As Integer)
            oColPtr = Value
        End Set
        Get
            Return oColPtr
        End Get
    End Property


    ''' <summary>
    ''' Growing appends blank rows and shrinking drops rows from the end. For example, 2 rows set to
    ''' 5 appends three empty rows, and set to 0 removes them all.
    ''' </summary>
    Public Property NumRows() As Integer Implements IBExGrid.NumRows
        Get
            Return C1FlexGrid1.Rows.Count
        End Get
        Set(ByVal Value As Integer)

            If Value = C1FlexGrid1.Rows.Count Then Exit Property

            While Value > C1FlexGrid1.Rows.Count
                C1FlexGrid1.Rows.Add(C1FlexGrid1.NewRow)
            End While

            While Value < C1FlexGrid1.Rows.Count
                C1FlexGrid1.Rows.RemoveAt(C1FlexGrid1.Rows.Count - 1)
            End While

        End Set
    End Property

    Public Property NumFixedRows() As Integer Implements IBExGrid.NumFixedRows
        Get
            Return 0
        End Get
        Set(ByVal Value As Integer)

        End Set
    End Property
    Public Property NumFixedCols() As Integer Implements IBExGrid.NumFixedCols
        Get

        End Get

        Set(ByVal Value As Integer)

        End Set
    End Property

    ''' <summary>
    ''' Values go into columns 0, 1, 2 and so on in array order, so iValues may have at most as many
    ''' entries as there are columns. Columns past the array's end keep their values, and the row's
    ''' key is not touched.
    ''' </summary>
    Public Sub SetRowData(ByVal iNo As Integer, ByVal iValues() As String) Implements IBExGrid.SetRowData
        Dim iC As Integer = 0
        Dim iValue As String
        For Each iValue In iValues
            C1FlexGrid1.Rows(iNo)(iC) = iValue
            iC += 1
        Next
    End Sub

    Public Sub SetRowData(ByVal iNo As Integer, ByVal iValues() As String, ByVal iKey As String) Implements IBExGrid.SetRowData
        Dim iC As Integer = 0
        Dim iValue As String
        For Each iValue In iValues
            C1FlexGrid1.Rows(iNo)(iC) = iValue
            iC += 1
        Next
        ' The key is written after the values, so it overwrites "UserData" even if one of the
        ' values landed in that column.
        CType(Me, IBExGrid).RowKey(iNo) = iKey
    End Sub

    Public Sub AddRowData(ByVal iValues() As String) Implements IBExGrid.AddRowData
        ' The cast passes the strings as an object array, so each string fills one column from the
        ' first; "UserData" stays empty unless the array reaches it.
        C1FlexGrid1.Rows.Add( _
            DirectCast(iValues, Object()))
    End Sub
    Public Sub AddRowData(ByVal iKey As String, ByVal iValues() As String) Implements IBExGrid.AddRowData
        ' A blank row is appended first, so that its index, Rows.Count - 1, exists before
        ' SetRowData writes to it. Note that the key comes first in this overload, unlike
        ' SetRowData.
        C1FlexGrid1.Rows.Add(C1FlexGrid1.NewRow)
        Dim iNewRow As Integer = C1FlexGrid1.Rows.Count - 1
        SetRowData(iNewRow, iValues)
        CType(Me, IBExGrid).RowKey(iNewRow) = iKey
    End Sub

    Public Sub InsertRowData(ByVal iKey As String, ByVal iValues() As String, Optional ByVal iRowNo As Integer = -1) Implements IBExGrid.InsertRowData
        Dim iNewRow As Integer

        ' Only an index inside the current rows inserts. -1, a negative value, or a value equal to
        ' or above the count appends at the end instead. With 4 rows, iRowNo 2 inserts and shifts
        ' old rows 2 and 3 to 3 and 4, while iRowNo 4 appends as row 4.
        If iRowNo > -1 And iRowNo < C1FlexGrid1.Rows.Count Then
            C1FlexGrid1.Rows.InsertAt(C1FlexGrid1.NewRow, iRowNo)
            iNewRow = iRowNo
        Else
            C1FlexGrid1.Rows.Add(C1FlexGrid1.NewRow)
            iNewRow = C1FlexGrid1.Rows.Count - 1
        End If


        SetRowData(iNewRow, iValues, iKey)
    End Sub

    Public Sub RemoveRow(ByVal iRowNo As Integer) Implements IBExGrid.RemoveRow
        ' Rows after iRowNo move up one place, so stored row indexes past it point one row further
        ' on. Keys stay with their rows.
        C1FlexGrid1.Rows.RemoveAt(iRowNo)
    End Sub

    ''' <summary>
    ''' Adds an empty row that carries only its key. Any index other than -1 goes straight to
    ''' InsertAt without the range check that InsertRowData applies.
    ''' </summary>
    Public Sub AddRow(ByVal iKey As String, Optional ByVal iRowNo As Integer = -1) Implements IBExGrid.AddRow
        If iRowNo = -1 Then
            Dim iRow As DataRow = C1FlexGrid1.NewRow
            C1FlexGrid1.Rows.Add(iRow)
            ' The key is written after the row is in the collection, through the DataRow
            ' reference, so it stays with the row wherever it was placed.
            iRow("UserData") = iKey
        Else
            Dim iRow As DataRow = C1FlexGrid1.NewRow
            C1FlexGrid1.Rows.InsertAt(iRow, iRowNo)
            iRow("UserData") = iKey
        End If
    End Sub

    Public Sub AddCol(Optional ByVal iColNo As Integer = -1) Implements IBExGrid.AddCol
        ' Appends a column named from the current count; with 3 columns it adds "COL_3". Any
        ' iColNo other than -1 leaves the columns unchanged.
        If iColNo = -1 Then C1FlexGrid1.Columns.Add("COL_" & C1FlexGrid1.Columns.Count.ToString())
    End Sub

    Public Property CellPicture(ByVal iRow As Integer, ByVal iCol As Integer) As Image Implements IBExGrid.CellPicture
        Get

        End Get
        Set(ByVal Value As Image)

        End Set
    End Property

    Public Function get_ComboData() As String Implements IBExGrid.get_ComboData

    End Function

    Public Property CheckBoxValue(ByVal iRowNum As Integer, ByVal iColNum As Integer) As Boolean Implements IBExGrid.CheckBoxValue
        Get

        End Get
        Set(ByVal Value As Boolean)

        End Set
    End Property

    Public Sub SetCheckBoxValue(ByVal iRowNum As Integer, ByVal iColNum As Integer, ByVal iValue As Integer) Implements IBExGrid.SetCheckBoxValue

    End Sub

    Public Property IsCheckBox(ByVal iRowNum As Integer, ByVal iColNum As Integer) As Boolean Implements IBExGrid.IsCheckBox
        Get

        End Get
        Set(ByVal Value As Boolean)
            If Value = False Then

            ElseIf Value = True Then

            End If

        End Set
    End Property

    Public Property TreeColumn() As Integer Implements IBExGrid.TreeColumn
        Get

        End Get
        Set(ByVal Value As Integer)

        End Set
    End Property

    Public Property ExtendLastColumn() As Boolean Implements IBExGrid.ExtendLastColumn
        Get

        End Get
        Set(ByVal Value As Boolean)

        End Set
    End Property
    Public Function GetRowKey(ByVal iRowNumber As Integer) As String Implements IBExGrid.GetRowKey
        ' Goes through RowKey, so it returns the "UserData" value as a string for that row.
        Return CType(Me, IBExGrid).RowKey(iRowNumber)
    End Function
    Public Sub set_MergeCol(ByVal iColNumber As Integer, ByVal ionoff As Boolean) Implements IBExGrid.set_MergeCol

    End Sub

    Public Sub set_MergeRow(ByVal iRowNumber As Integer, ByVal ionoff As Boolean) Implements IBExGrid.set_MergeRow

    End Sub

    ''' <summary>
    ''' Passed straight through to dtgC1FlexGrid1, so sorting is decided by that control alone.
    ''' </summary>
    Public Property AllowSorting() As Boolean Implements IBExGrid.AllowSorting
        Get
            Return dtgC1FlexGrid1.AllowSorting
        End Get
        Set(ByVal Value As Boolean)
            dtgC1FlexGrid1.AllowSorting = Value
        End Set
    End Property

    Public Sub SetCellBackColor(ByVal iRowNumber As Integer, ByVal iColNumber As Integer, ByVal Color As System.Drawing.Color) Implements IBExGrid.SetCellBackColor

    End Sub

    Public Sub SetCellForeColor(ByVal iRowNumber As Integer, ByVal iColNumber As Integer, ByVal Color As System.Drawing.Color) Implements IBExGrid.SetCellForeColor

    End Sub
    Public Sub SetRowKey(ByVal iRowNo As Integer, ByVal iKey As String) Implements IBExGrid.SetRowKey
        ' Same effect as assigning RowKey: the key is written into the row's "UserData" column.
        CType(Me, IBExGrid).RowKey(iRowNo) = iKey
    End Sub

    Public Property ComboList() As String Implements IBExGrid.ComboList
        Get

        End Get
        Set(ByVal Value As String)

        End Set
    End Property

    Public Property EditMask() As String Implements IBExGrid.EditMask
        Get

        End Get
        Set(ByVal Value As String)

        End Set
    End Property

    Public Property EditText() As String Implements IBExGrid.EditText
        Get

        End Get
        Set(ByVal Value As String)

        End Set
    End Property

    ''' <summary>
    ''' Shadows the inherited Visible so that the interface member has an implementation, while
    ''' reading and writing the control's own visibility through MyBase.
    ''' </summary>
    Public Shadows Property Visible() As Boolean Implements IBExGrid.Visible
        Get
            Return MyBase.Visible
        End Get
        Set(ByVal Value As Boolean)
            MyBase.Visible = Value
        End Set
    End Property

    Public Property EditWindow() As Boolean Implements IBExGrid.EditWindow
        Get

        End Get
        Set(ByVal Value As Boolean)

        End Set
    End Property

    ''' <summary>
    ''' The lower-case name matches the IBExGrid member. Shadows lets it sit beside the inherited
    ''' Focus, which it calls to move input focus to this control.
    ''' </summary>
    Public Shadows Sub focus() Implements IBExGrid.focus
        MyBase.Focus()
    End Sub

    Public Property MergeCellsMode() As IBExGrid.MergeCellsModes Implements IBExGrid.MergeCellsMode
        Get

        End Get
        Set(ByVal Value As IBExGrid.MergeCellsModes)
            Select Case Value
                Case IBExGrid.MergeCellsModes.MergeModeFree

                Case IBExGrid.MergeCellsModes.MergeModeXXXX

            End Select
        End Set
    End Property


    Sub CtlSelect(ByVal iRowNo As Integer, ByVal iColNo As Integer) Implements IBExGrid.CtlSelect

    End Sub

    Public Sub SetFontStyle(ByVal iRowNo As Integer, ByVal iColNo As Integer, ByVal STyle As IBExGrid.CellFontStyles, ByVal ionoff As Boolean) Implements IBExGrid.SetFontStyle

    End Sub

    Public Sub Set_IsSubtotal(ByVal iRowNo As Integer, ByVal ionoff As Boolean) Implements IBExGrid.Set_IsSubtotal

    End Sub

    Public Property SubTotalAbove() As Boolean Implements IBExGrid.SubTotalAbove
        Get

        End Get
        Set(ByVal Value As Boolean)

        End Set
    End Property
End Class
End Namespace
