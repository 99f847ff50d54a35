''' <exclude />
''' <remarks>
''' Flags for Selectionstructure
''' </remarks>
Friend Enum QDeLowHighFlag

    Nil = 0

    ''' <summary>
    ''' Implicit values: Value 1, UID 2, Variable 3, InfoObject 4, Constant 5.
    ''' </summary>
    Value
    UID
    Variable
    InfoObject
    Constant

End Enum
