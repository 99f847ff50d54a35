''' <summary>
''' Named, tagged collection of selection items that adds indexed access, membership testing and
''' removal on top of ICollection.
''' </summary>
Public Interface ISelUISelection
    Inherits ICollection

    ReadOnly Property Name() As String
    Default ReadOnly Property Item(ByVal iIndex As Integer) As ISelUISelectionItem
    ReadOnly Property Tag() As Object
    Function Contains(ByVal iSelectionItem As ISelUISelectionItem) As Boolean
    Sub Remove(ByVal iSelectionItem As ISelUISelectionItem)

End Interface
