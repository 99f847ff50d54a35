''' <summary>
''' Holds list-boundary and error sound identifiers alongside a shared sound entry point.
''' </summary>
Public Class BExAccessibility

    Public Enum EnumBCSounds
        AttemptPastEndofList = 1
        AttemptPastTopOfList = 2
        ErrorBeep = 2
    End Enum

    Public Shared Sub PlaySound(ByVal iSound As EnumBCSounds)
    End Sub

End Class
