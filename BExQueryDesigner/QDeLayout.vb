''' <summary>
''' Selects a layout: Default (0) or QD3xStyle (1), also reachable as Old.
''' </summary>
Friend Enum QDeLayout


    [Default] = 0
    QD3xStyle
    Old = QD3xStyle
End Enum
