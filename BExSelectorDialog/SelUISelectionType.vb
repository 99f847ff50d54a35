''' <summary>
''' Selection kinds: fixed value, range, parent or leaf node; variable value, range or node; and
''' compound.
''' </summary>
Public Enum SelUISelectionType
    FixValue
    FixValueRange
    FixParentNode
    FixLeafNode
    VariableValue
    VariableRange
    VariableNode
    Compound
End Enum
