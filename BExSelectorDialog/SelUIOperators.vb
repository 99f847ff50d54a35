''' <summary>
''' Summary of SelUIOperators.
''' </summary>
Friend Class SelUIOperators
    Inherits CollectionBase

    Public Sub Add(ByVal pOperator As SelUIOperator)
        Me.List.Add(pOperator)
    End Sub

    ''' <summary>
    ''' One-based: Item(1) maps to position 0 of the underlying list, and Item(0) throws from the
    ''' base list.
    ''' </summary>
    Public Default Property Item(ByVal pIndex As Integer) As SelUIOperator
        Get
            Return CType(Me.List.Item(pIndex - 1), SelUIOperator)
        End Get
        Set(ByVal Value As SelUIOperator)
            Me.List.Item(pIndex - 1) = Value
        End Set
    End Property

    ''' <summary>
    ''' Matches by reference only, so another SelUIOperator with the same type and caption is not
    ''' found; Nothing returns False without scanning.
    ''' </summary>
    Public Function Contains(ByVal pOperator As SelUIOperator) As Boolean
        Dim lOperator As SelUIOperator
        If pOperator Is Nothing Then
            Return False
        Else
            For Each lOperator In Me.List
                If lOperator Is pOperator Then
                    Return True
                End If
            Next
            Return False
        End If
    End Function
End Class
