''' <summary>
''' Typed collection of SelUIAttribute objects with one-based indexing, so Item(1) reads the
''' underlying list's element 0. Contains tests reference identity, not equality, and returns False
''' for Nothing. Two separate attributes with equal captions therefore count as different.
''' </summary>
Friend Class SelUIAttributes
    Inherits CollectionBase

    Public Sub New()
    End Sub

    Default Public Property Item(ByVal iIndex As Integer) As SelUIAttribute
        Get
            Return List.Item(iIndex - 1)
        End Get
        Set(ByVal Value As SelUIAttribute)
            List.Item(iIndex - 1) = Value
        End Set
    End Property

    Public Sub Add(ByVal iAttribute As SelUIAttribute)
        List.Add(iAttribute)
    End Sub

    Public Function Contains(ByVal iAttribute As SelUIAttribute) As Boolean
        If iAttribute Is Nothing Then Return False
        For Each lItem As SelUIAttribute In List
            If lItem Is iAttribute Then
                Return True
            End If
        Next
        Return False
    End Function

End Class
