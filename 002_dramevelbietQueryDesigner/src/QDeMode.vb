''' <exclude />
Friend Enum QDeMode

    '' only this node
    [Single] = 1

    '' this node and all sub 1 level 
    Flat

    '' this node and all subs
    FlatWithRoot

    '' this and all subnodes with subnodes
    Deep

    WithRoot = FlatWithRoot - Flat

    Save = Flat
    Reusable = FlatWithRoot

End Enum
