''Collection of Parameter objects
Public Class OSParameterList : Inherits CollectionBase

    Public Sub Add(ByVal pNewEntry As OSParameter)
        List.Add(pNewEntry)
    End Sub

    Default Public Property Item(ByVal pIndex As Integer) As OSParameter
        Get
            'Parameter index is always 1-based, but list member index is zero-based
            Return CType(List.Item(pIndex - 1), OSParameter)
        End Get
        Set(ByVal Value As OSParameter)
            'index is 1-based
            List.Item(pIndex - 1) = Value
        End Set
    End Property

    Public Function DebugString() As String
        Dim loStringRep As String
        Dim loParameter As OSParameter
        For Each loParameter In List
            ' loStringRep starts as Nothing, which & treats as "". An empty list returns
            ' Nothing, and each entry ends with "; ".
            loStringRep = loStringRep & loParameter.DebugString & "; "
        Next
        Return loStringRep
    End Function
End Class
