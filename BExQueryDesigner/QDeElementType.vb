''' <exclude/>
Friend Enum QDeElementType

    ''' <summary>
    ''' Nil (0) is the default; every other value is explicit, so inserting members does not shift
    ''' existing numbers.
    ''' </summary>
    Nil = 0

    Query = 1
    [Structure] = 2
    Selection = 3
    CalculatedKeyfigure = 4
    RestrictedKeyfigure = 5
    Variable = 6

    Filter = 7
    Formula = 8

    Attribute = 9

    FlatMode = 10

    Condition = 11
    Exception = 12

    '' save drilldown level
    Drilldown = 13
    Cell = 14
    StructureMember = 15

    Sheet = 16
    Dimension = 17

    FormulaInverse = 18

    CellInverse = 19

End Enum
