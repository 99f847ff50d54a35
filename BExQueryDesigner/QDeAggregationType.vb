''' <exclude />
Friend Enum QDeAggregationType

    ''' <summary>
    ''' Nil (-1) means not set; None (0) is a separate value that has been set.
    ''' </summary>
    Nil = -1

    None = 0

    ' distributive functions 
    Summation = 1
    Maximum = 2
    Minimum = 3

    ' exceptions 
    ExceptionMoreThanOneRow = 4
    ExceptionMoreThanOneValue = 5
    ExceptionMoreThanOneValueNotZero = 6

    ' operations with at least tuples <> 0 
    AverageAllValues = 7
    AverageValuesNotZero = 8

    ' occasional calculations 
    AverageWeightedByCalendarDays = 9
    AverageWeightedByBookingPeriod = 10

    ' units 
    EnumAllValues = 11
    EnumAllValuesNotZero = 12

    FirstValue = 13
    LastValue = 14

    ' more aggregations (IT0670)
    StandardDeviation = 15
    Variance = 16

End Enum
