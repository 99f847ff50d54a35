Namespace BExTree
''' <summary>
''' The columns of an NBExTableTree in their order. Every node builds one item per column when it
''' is created.
''' </summary>
Public Class NBExTreeColumnsCollection
    Implements IBExTreeColumnsCollection

    Private fTree As NBExTableTree
    Private mColumns As New ArrayList

    Friend Sub New(ByVal iTree As NBExTableTree)
        fTree = iTree
    End Sub

    ''' <summary>
    ''' Nothing for an unknown name.
    ''' </summary>
    Default Public Property Item(ByVal iKey As String) As IBExTreeColumn Implements IBExTreeColumnsCollection.Item
        Get
            Dim i As Integer = GetIndexByKey(iKey)
            If i < 0 Then Return Nothing
            Return CType(mColumns(i), IBExTreeColumn)
        End Get
        Set(ByVal Value As IBExTreeColumn)
            mColumns(GetIndexByKey(iKey)) = Value
        End Set
    End Property

    Default Public Property Item(ByVal iIndex As Integer) As IBExTreeColumn Implements IBExTreeColumnsCollection.Item
        Get
            Return CType(mColumns(iIndex), IBExTreeColumn)
        End Get
        Set(ByVal Value As IBExTreeColumn)
            mColumns(iIndex) = Value
        End Set
    End Property

    Public ReadOnly Property Count() As Integer Implements IBExTreeColumnsCollection.Count
        Get
            Return mColumns.Count
        End Get
    End Property

    Public Sub Add(ByVal Name As String) Implements IBExTreeColumnsCollection.Add
        Dim iColumn As New NBExTreeColumn(fTree)
        iColumn.ColumnName = Name
        iColumn.Caption = Name
        mColumns.Add(iColumn)
    End Sub

    Public Sub AddColumns(ByVal ParamArray iNames() As String) Implements IBExTreeColumnsCollection.AddColumns
        For Each n As String In iNames
            Add(n)
        Next
    End Sub

    ''' <summary>
    ''' Cuts the column list to iSize or fills it up with columns named by their index.
    ''' </summary>
    Public Sub SetSize(ByVal iSize As Integer) Implements IBExTreeColumnsCollection.SetSize
        Do While mColumns.Count > iSize
            mColumns.RemoveAt(mColumns.Count - 1)
        Loop
        Do While mColumns.Count < iSize
            Add(mColumns.Count.ToString)
        Loop
    End Sub

    ''' <summary>
    ''' -1 for an unknown name.
    ''' </summary>
    Public Function GetIndexByKey(ByVal iKey As String) As Integer Implements IBExTreeColumnsCollection.GetIndexByKey
        For i As Integer = 0 To mColumns.Count - 1
            If CType(mColumns(i), IBExTreeColumn).ColumnName = iKey Then Return i
        Next
        Return -1
    End Function

    Public Sub Clear() Implements IBExTreeColumnsCollection.Clear
        mColumns.Clear()
    End Sub

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return mColumns.GetEnumerator()
    End Function
End Class
End Namespace
