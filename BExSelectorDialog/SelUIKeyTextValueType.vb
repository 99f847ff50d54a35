''' <summary>
''' Value kinds: fixed, variable or auto forms of values and nodes, plus a status value.
''' </summary>
Friend Enum SelUIKeyTextValueType
    FixValue
    FixNode
    VariableValue
    VariableNode
    AutoValue
    AutoNode
    StatusValue
End Enum
