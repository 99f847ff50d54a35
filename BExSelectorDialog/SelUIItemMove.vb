''' <summary>
''' Item moves: one position up or down, or straight to the top or bottom.
''' </summary>
Friend Enum SelUIItemMove
    Up
    Down
    Top
    Bottom
End Enum
