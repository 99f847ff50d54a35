' Holds selection values in two independent stores. The typed Add, Remove, Item and IndexOf
' members use the keyed list inherited from SelCollectionBase, while the ISelSelectionValues
' members read and write rows of the DataTable given to the constructor. Interface reads wrap a
' row in a new SelSelectionValue on every call, and interface adds import a copy of the value's
' row. Count reports the rows visible through a DataView over that same table. The constructor
' makes one column the table's primary key, and the keyed lookups by Find and Contains depend on
' it.
Option Explicit On 

Imports System
Imports System.Data

Friend Class SelSelectionValues
  Inherits SelCollectionBase
  Implements ISelSelectionValues

  Private pDataTable As DataTable
  Private pDataView As DataView
  Private pColumnNames As SelDataColumns

  Public Sub New(ByVal iValueTable As DataTable,
                 ByVal iSelColumnNames As SelDataColumns,
                 Optional ByVal iPrimaryKeyColumnName As String = "",
                 Optional ByVal iDebugId As String = "dummy")
    MyBase.New(iDebugId)
    pColumnNames = iSelColumnNames
    pDataTable = iValueTable
    Dim key As String = ""
    ' An empty name selects the column named by IntColumnName of iSelColumnNames.
    If iPrimaryKeyColumnName = "" Then
      key = iSelColumnNames.IntColumnName
    Else
      key = iPrimaryKeyColumnName
    End If
    ' Setting PrimaryKey enforces unique values in that column and enables Rows.Find and
    ' Rows.Contains by key; existing duplicate values make this assignment throw.
    pDataTable.PrimaryKey = New DataColumn() {pDataTable.Columns(key)}
    pDataView = New DataView(pDataTable)
  End Sub

  '='=Generated
  ' method for adding to the end.
  Public Overloads Function Add(ByVal iValue As SelSelectionValue) As Integer
    Return MyBase.Add(iValue)
  End Function

  Public Overloads Sub Remove(ByVal iValue As SelSelectionValue)
    MyBase.Remove(iValue)
  End Sub

  Public Overloads Function Contains(ByVal iValue As SelSelectionValue) As Boolean
    Return MyBase.Contains(iValue)
  End Function

  Public Shadows Sub Insert(ByVal iIndex As Integer, ByVal iValue As SelSelectionValue)
    MyBase.Insert(iIndex, iValue)
  End Sub

  Public Overloads Property Item(ByVal iIndex As Integer) As SelSelectionValue
    Get
      Return CType(MyBase.Item(iIndex), SelSelectionValue)
    End Get
    Set(ByVal Value As SelSelectionValue)
      MyBase.Item(iIndex) = Value
    End Set
  End Property

  Public Overloads Property Item(ByVal iKey As String) As SelSelectionValue
    Get
      Return CType(MyBase.Item(iKey), SelSelectionValue)
    End Get
    Set(ByVal Value As SelSelectionValue)
      MyBase.Item(iKey) = Value
    End Set
  End Property

  Public Property IndexOf(ByVal iValue As SelSelectionValue) As Integer
    Get
      Return MyBase.IndexOf(iValue)
    End Get
    Set(ByVal Value As Integer)
      MyBase.IndexOf(iValue) = Value
    End Set
  End Property

  Private ReadOnly Property Item1(ByVal iIndex As Integer) As ISelSelectionValue Implements ISelSelectionValues.Item
    Get
      ' Positions refer to the table's rows, not to the inherited list, and each call returns a
      ' new wrapper around the same DataRow.
      Return New SelSelectionValue(pDataTable.Rows(iIndex), pColumnNames)
    End Get
  End Property

  Private ReadOnly Property Item1(ByVal iKey As String) As ISelSelectionValue Implements ISelSelectionValues.Item
    Get
      ' Find searches the primary key column; a missing key returns Nothing instead of throwing.
      Dim lRow As DataRow = pDataTable.Rows.Find(iKey)
      If lRow Is Nothing Then Return Nothing
      Return New SelSelectionValue(lRow, pColumnNames)
    End Get
  End Property
  '=Generated

  Public Sub Add1(ByVal iSelectionValue As ISelSelectionValue) Implements ISelSelectionValues.Add
    ' ImportRow copies the row, with its values and row state, into this table; the passed value
    ' keeps pointing at its own row, and a key already present violates the primary key.
    pDataTable.ImportRow(CType(iSelectionValue, SelSelectionValue).DataRow)
  End Sub

  Public Sub Remove1(ByVal iSelectionValue As ISelSelectionValue) Implements ISelSelectionValues.Remove
    ' Rows.Remove takes the exact DataRow object, so the value must wrap a row that belongs to
    ' this table.
    pDataTable.Rows.Remove(CType(iSelectionValue, SelSelectionValue).DataRow)
  End Sub

  Public Function Contains1(ByVal iKey As String) As Boolean Implements ISelSelectionValues.Contains
    Return pDataTable.Rows.Contains(iKey)
  End Function

  Public Function CreateSelectionValues() As ISelSelectionValues Implements ISelSelectionValues.CreateSelectionValues
    Dim lSelValues As New SelSelectionValues(New DataTable, ColumnNames)
    Dim lColumn As DataColumn
    For Each lColumn In DataTable.Columns
      lSelValues.DataTable.Columns.Add(lColumn.ColumnName, lColumn.DataType)
    Next
    ' The copy is keyed on its first column, whichever column keyed the source table.
    lSelValues.DataTable.PrimaryKey = New DataColumn() {lSelValues.DataTable.Columns(0)}
    Return lSelValues
  End Function
  Public ReadOnly Property DataTable() As DataTable
    Get
      Return pDataTable
    End Get
  End Property

  Public ReadOnly Property ColumnNames() As SelDataColumns
    Get
      Return pColumnNames
    End Get
  End Property

  Public ReadOnly Property Count() As Integer Implements ISelSelectionValues.Count
    Get
      ' Counts through the view, so deleted rows are excluded; the inherited list's count plays no
      ' part.
      Return pDataView.Count
    End Get
  End Property

  Public ReadOnly Property DataView() As DataView
    Get
      Return pDataView
    End Get
  End Property
End Class
