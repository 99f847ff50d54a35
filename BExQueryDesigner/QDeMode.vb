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

    '' this node and its own subs; reusable ones are referenced
    Save = Flat
    '' only this node; all it uses is referenced (a structure member's copy)
    Reusable = [Single]

End Enum
