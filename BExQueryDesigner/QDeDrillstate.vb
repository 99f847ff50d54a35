''' <exclude />
''' <remarks>
''' Drilltatus eines Knotens
''' </remarks>
Friend Enum QDeDrillstate

    '' nicht gesetzt
    Nil = 0

    '' leaf 
    Leaf = 1

    '' compressed
    Compressed = 2

    '' expanded
    Expanded = 3

End Enum
