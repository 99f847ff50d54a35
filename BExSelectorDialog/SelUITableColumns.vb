''' <summary>
''' Summary of SelUITableColumns.
''' </summary>
Friend Class SelUITableColumns
    Inherits CollectionBase

    ' Functions
    Public Sub Add(ByVal pTableColumn As ISelUITableColumn)
        ' Columns are kept in insertion order.
        Me.List.Add(pTableColumn)
    End Sub

    ' Properties
    Public Default Property Item(ByVal pIndex As Integer) As ISelUITableColumn
        Get
            ' One-based: Item(1) is the first column added, and Item(0) throws from the base list.
            Return CType(Me.List.Item(pIndex - 1), ISelUITableColumn)
        End Get
        Set(ByVal Value As ISelUITableColumn)
            Me.List.Item(pIndex - 1) = Value
        End Set
    End Property
End Class
