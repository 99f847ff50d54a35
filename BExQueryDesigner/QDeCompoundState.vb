''' <exclude />
Friend Enum QDeCompoundState

    ''' <summary>
    ''' The values follow Nil implicitly: CompoundedNot 0, CompoundedConstant 1,
    ''' CompoundedNormal 2.
    ''' </summary>
    Nil = -1

    '' kennzahl ist nicht verdichtet 
    CompoundedNot

    '' kennzahl ist konstant verdichtet 
    CompoundedConstant

    '' kennzahl ist normal verdichtet 
    CompoundedNormal

End Enum
