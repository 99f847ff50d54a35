''' <summary>
''' View categories: fixed values, auto values, variables, calendar and custom range.
''' </summary>
Friend Enum SelUIViewType
    FixValues
    AutoValues
    Variables
    Calendar
    CustomRange
End Enum
