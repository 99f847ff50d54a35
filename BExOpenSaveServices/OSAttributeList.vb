Option Strict On

''' <summary>
''' Typed list of attributes with 1-based access.
''' </summary>
Friend Class OSAttributeList
    Inherits CollectionBase

#Region "Public Methods"

    '''<summary>
    ''' add entry to the end
    ''' </summary>
    Public Sub Add(ByVal pNewEntry As OSAttribute)
        List.Add(pNewEntry)
    End Sub

    ''' <summary>
    ''' Index access to the list
    ''' </summary>
    ''' <remarks>
    ''' 1-based
    ''' </remarks>
    Default Public Property Item(ByVal pIndex As Integer) As OSAttribute
        Get
            ' Item(1) is the first entry. Index 0 throws ArgumentOutOfRangeException.
            Return CType(List.Item(pIndex - 1), OSAttribute)
        End Get
        Set(ByVal Value As OSAttribute)
            List.Item(pIndex - 1) = Value
        End Set
    End Property
#End Region
End Class
