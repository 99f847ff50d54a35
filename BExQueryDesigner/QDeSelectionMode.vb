''' <exclude />
Friend Enum QDeSelectionMode

    '' init
    Nil = -1

    '' free with free selection, mode may not be empty 
    Free = 0

    '' Cell, selection in cell 
    Cell = 1

    '' CellUnique, cell and selection of characteristic only in QueryUnique 
    CellUnique = 2

    '' QueryUnique, cell character selected in does not occur in query 
    QueryUnique = 3

    '' filter should not be generated into RFC; in BEx67 not inverted selections are overtaken in data source 
    NotAllowed = 4

End Enum
