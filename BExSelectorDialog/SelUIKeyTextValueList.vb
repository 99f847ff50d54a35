' Ordered list of key/text values with a one-based indexer: Item(1) reads entry 0 of the
' underlying list. Add takes the interface, but the indexer casts to the concrete class.
Imports System.Collections

''' <summary>
''' Summary of SelUIKeyTextValueList.
''' </summary>
Friend Class SelUIKeyTextValueList
    Inherits CollectionBase

    Public Sub Add(ByVal pValue As ISelUIKeyTextValue)
        Me.List.Add(pValue)
    End Sub

    Public Default Property Item(ByVal pIndex As Integer) As SelUIKeyTextValue
        Get
            ' Item(0) or an index past Count throws from the base list.
            Return CType(Me.List.Item(pIndex - 1), SelUIKeyTextValue)
        End Get
        Set(ByVal Value As SelUIKeyTextValue)
            Me.List.Item(pIndex - 1) = Value
        End Set
    End Property

    Public Sub Clear()
        List.Clear()
    End Sub

End Class
