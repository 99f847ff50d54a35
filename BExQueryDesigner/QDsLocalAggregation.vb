''' <summary>
''' Groups local aggregation settings: result and item types, cumulation, subresults and axis.
''' </summary>
Friend Structure QDsLocalAggregation

    Dim OnResult As Integer
    Dim OnItems As QDeLocalAggregationType
    Dim Cumulated As Boolean
    Dim WithSubResults As Boolean
    Dim Axis As QDeAxis

End Structure
