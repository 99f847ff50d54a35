''' <exclude />
''' <remarks>
''' Selection Types
''' internal type: ranges
''' </remarks>
Friend Enum QDeSelectionType

    'own values
    Nil = 0

    '' User defined SELECT Range
    Range = 1

    '' Links to Nodes of a given Hierarchy
    Node = 2

    '' SELECT of Hierarchy
    Hierarchy = 3

    '' the total SELECT
    SelectOption = 4

    '' Selection based on Value Formula
    CalculatedKeyfigure = 5

    '' Selection based on Value Restriction
    BasicKeyfigure = 6

    '' Selection based on Exception Formula
    RestrictedKeyfigure = 7

    '' Selection based on PreQuery
    PreQuery = 8

    '' Selection based on PreQuery, sharing the result in the O-Cache
    PrecalculatedTable = 9

End Enum
