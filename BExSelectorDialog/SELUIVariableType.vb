''' <summary>
''' Variable categories: flat, hierarchy node, hierarchy, text and formula, plus None.
''' </summary>
Friend Enum SELUIVariableType

    None
    FlatVariables
    HierNodeVariables
    HierarchyVariables
    TextVariables
    FormulaVariables

End Enum
