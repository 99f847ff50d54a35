''' <exclude />
Friend Enum QDeNormalizationType

    ''' <summary>
    ''' Normalize 1 to NormalizeQuery 3 carry the same numbers as the same-named
    ''' QDeLocalAggregationType members.
    ''' </summary>
    Nil = 0

    '' Normalisierung
    Normalize = 1

    '' Normalisierung der View nach Spalten, das heißt der Wert der Spalte wird geteilt durch die Summe über alle Spalten
    NormalizeView = 2

    '' Normalisierung der View nach Querry
    NormalizeQuery = 3

End Enum
