''' <summary>
''' Lets a step shrink itself against a previous step and expand back.
''' </summary>
Public Interface IUDCompactation
    Function Compact(ByVal iPrevStep As Object) As Boolean
    ReadOnly Property IsCompacted() As Boolean
    Sub DeCompact(ByVal iPrevStep As Object)
End Interface
