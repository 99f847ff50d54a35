''' <exclude />
Friend Enum QDeKeyFigureType

    '' not initialized
    Nil = 0

    '' unit
    Unit = 1

    '' Menge numeric Kennzahl 
    Quantity = 2

    '' number numeric keyfigure 
    Number = 3

    '' integer numerical keyfigure 
    [Integer] = 4

    '' float numerical keyfigure 
    Float = 5

    '' datum numeric keyfigure 
    [Date] = 6

    '' time numeric keyfigure 
    Time = 7

End Enum
