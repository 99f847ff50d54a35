Option Strict On

''' <summary>
''' Typed list of attribute values with 1-based access.
''' </summary>
Friend Class OSAttributeValueList
    Inherits CollectionBase

#Region "Public Methods"

    '''<summary>
    ''' add entry to the end
    ''' </summary>
    Public Sub Add(ByVal pNewEntry As OSAttributeValue)
        List.Add(pNewEntry)
    End Sub

    ''' <summary>
    ''' Index access to the list
    ''' </summary>
    ''' <remarks>
    ''' 1-based
    ''' </remarks>
    Default Public Property Item(ByVal pIndex As Integer) As OSAttributeValue
        Get
            ' Item(1) is the first entry. Index 0 or Count + 1 throws
            ' ArgumentOutOfRangeException from the underlying list.
            Return CType(List.Item(pIndex - 1), OSAttributeValue)
        End Get
        Set(ByVal Value As OSAttributeValue)
            List.Item(pIndex - 1) = Value
        End Set
    End Property
#End Region
End Class
