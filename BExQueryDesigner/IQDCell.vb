' Defines the contract for a designer cell, located by two structure-member coordinates and also
' displayable, property-providing and keyed in collections. A cell is read from an RSZ_X_CEL row
' against an existing element collection and written back to either an RSZ_X_CEL or an
' RSZ_X_ELTDIR row.
Imports dramevel.bi.et.Communication.RZX0


''' <exclude />
Friend Interface IQDCell
    Inherits IQDDisplayableBase, IQDPropertyProvider, IQDCollectionEntry

    Property Coordinate1 As IQDStructureMember
    Property Coordinate2 As IQDStructureMember
    ReadOnly Property CellType As QDeCellType
    Sub FromTable(ByVal isCel As RSZ_X_CEL, ByVal iElements As QDcElement)
    Function ToTable(ByVal isEltDir As RSZ_X_ELTDIR, ByVal iToTableInfo As QDbCopyInfo) As Boolean
    Function ToTable(ByVal isCel As RSZ_X_CEL, ByVal iToTableInfo As QDbCopyInfo) As Boolean
    ' alle Elemente, die für Internal Variable Dependencies relevant sind 
    Function GetSwitchDependencies() As QDcElement

End Interface
