''' <summary>
''' Layout direction: None (0) by default, Horizontal (1) or Vertical (2).
''' </summary>
Friend Enum QDeLayoutDirection
    None = 0
    Horizontal
    Vertical

End Enum
