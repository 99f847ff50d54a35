''' <exclude />
Friend Enum QDeAreaType

    ''' <summary>
    ''' Nil (0) is the default iAreaType of IsMultiSelectAllowed and means no particular area.
    ''' </summary>
    Nil = 0

    ''' <summary>
    ''' IQDDisplayable holds its FocusOnNextRefresh and EditOnNextRefresh as one of these areas,
    ''' whereas IQDView keeps them as plain Booleans.
    ''' </summary>
    Row = 1
    Column = 2
    CellNormal = 3
    Aggregated = 4
    FilterSpace = 5
    Report = 6

    Variable = 7
    Flat = 8
    Attribute = 9
    QueryVariable = 10
    Exception = 11
    Condition = 12
    FilterState = 13
    Message = 14
    Sheet = 15
    Filter = 16

    Documents = 17

    InfoProvider = 18
    SelectionInfoProvider = 19
    SelectionInfoProviderKeyfigure = 20

    SelectionDetail = 21

    WhereUsedInfo = 22

    FormulaEdit = 23
    FormulaOperands = 24
    FormulaOperators = 25

    CellExternal = 26

    PropertySelector = 27

    DebugView = 28

    CompoundInfo = 29

    ConditionEdit = 30
    ExceptionEditAlert = 31
    ExceptionEditRestriction = 32

    FormulaGroup = 33

End Enum
