' An OSHistoryEntry wraps one OSObjectInformation created up front, so a new entry never starts
' with Nothing; OSHistory is a typed list of entries whose indexer is 1-based, so Item(1) is the
' first.
Imports dramevel.bi.et.common

Public Class OSHistoryEntry
    Public ObjectInformation As OSObjectInformation
    Public Sub New()
        ObjectInformation = New OSObjectInformation()
    End Sub
End Class

Public Class OSHistory
    Inherits CollectionBase

    Public Sub New()
    End Sub

    Public Sub Add(ByVal pNewEntry As OSHistoryEntry)
        List.Add(pNewEntry)
    End Sub

    Default Public Property Item(ByVal pIndex As Integer) As OSHistoryEntry
        Get
            Return CType(List.Item(pIndex - 1), OSHistoryEntry)
        End Get
        Set(ByVal Value As OSHistoryEntry)
            List.Item(pIndex - 1) = Value
        End Set
    End Property
End Class
