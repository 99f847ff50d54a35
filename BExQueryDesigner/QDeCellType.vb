' Kinds returned by IQDCell.CellType; Nil is 0, and Redefine through Deleted number 1 to 4.
Option Strict On

''' <exclude/>
Friend Enum QDeCellType

    Nil = 0

    Redefine
    Mark
    External
    Deleted

End Enum
