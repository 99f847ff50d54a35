    ' Returns all selected values.
Public Class SelUISelection
    Inherits CollectionBase
    Implements ISelUISelection

    ' Members
    Private mName As String
    Private mTag As Object

    ' Functions
    Public ReadOnly Property Name() As String Implements ISelUISelection.Name
        Get
            Return mName
        End Get
    End Property

    ''' <summary>
    ''' Unlike the other collections here, this indexer is zero-based: Item(0) is the first entry.
    ''' </summary>
    Public ReadOnly Property Item(ByVal pIndex As Integer) As ISelUISelectionItem Implements ISelUISelection.Item
        Get
            Return CType(Me.List.Item(pIndex), ISelUISelectionItem)
        End Get
    End Property

    Public ReadOnly Property Tag() As Object Implements ISelUISelection.Tag
        Get
            Return mTag
        End Get
    End Property

    ''' <summary>
    ''' Skips Nothing and any item that Contains reports as equal, so the first of two equal items
    ''' is kept. For SelUISelectionItem, text and exclusion do not count towards equality.
    ''' </summary>
    Public Sub Add(ByVal pSelectionItem As ISelUISelectionItem)
        If pSelectionItem Is Nothing Then Exit Sub

        If Not Contains(pSelectionItem) Then
            Me.List.Add(pSelectionItem)
        End If
    End Sub

    ''' <summary>
    ''' Tests value equality through each stored item's IsEqual, whereas Remove matches by
    ''' reference. An equal but different instance therefore counts as contained but is not removed.
    ''' </summary>
    Public Function Contains(ByVal pSelectionItem As ISelUISelectionItem) As Boolean Implements ISelUISelection.Contains
        Dim lInSelectionItem As ISelUISelectionItem
        For Each lInSelectionItem In Me.List
            If lInSelectionItem.IsEqual(pSelectionItem) Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Removes only the first entry that is the same instance. Exit For is needed because RemoveAt
    ''' shifts later entries and shrinks the list, so the loop cannot go on to the precomputed last
    ''' index.
    ''' </summary>
    Public Sub Remove(ByVal pSelectionItem As ISelUISelectionItem) Implements ISelUISelection.Remove
        Dim lIndex As Integer = 1
        Dim lLastIndex As Integer = Me.Count
        Dim lSelectionItem As ISelUISelectionItem
        For lIndex = 0 To lLastIndex - 1
            lSelectionItem = CType(Me.List.Item(lIndex), ISelUISelectionItem)
            If lSelectionItem Is pSelectionItem Then
                Me.List.RemoveAt(lIndex)
                Exit For
            End If
        Next
    End Sub
End Class
