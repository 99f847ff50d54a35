' Enumerates docking positions with explicit integer values, plus SingleTL at 33.
Namespace BExDock
Public Enum SubDockStyle As Integer
    None = 0
    Fill = 5
    Left = 3
    Top = 1
    Bottom = 2
    Right = 4
    SingleTL = 33
End Enum
End Namespace
