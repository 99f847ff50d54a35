' Default style choice: None (0) by default, then Box (1) and Custom (2).
Option Strict On


''' <exclude />
Friend Enum QDeDefaultStyles

    None = 0
    Box
    Custom

End Enum
