''' <summary>
''' Summary of SelUITableRows.
''' </summary>
Friend Class SelUITableRows
    Inherits CollectionBase

    ''' <summary>
    ''' Rows are kept in insertion order.
    ''' </summary>
    Public Sub Add(ByVal pTableRow As ISelUITableRow)
        Me.List.Add(pTableRow)
    End Sub

    ''' <summary>
    ''' One-based: Item(1) maps to position 0 of the underlying list, and Item(0) throws from the
    ''' base list.
    ''' </summary>
    Public Default Property Item(ByVal pIndex As Integer) As ISelUITableRow
        Get
            Return CType(Me.List.Item(pIndex - 1), ISelUITableRow)
        End Get
        Set(ByVal Value As ISelUITableRow)
            Me.List.Item(pIndex - 1) = Value
        End Set
    End Property
End Class
