''' <exclude />
Friend Enum QDeToDisplayResult

    '' Delete View
    Dispose = 0

    '' no display
    Suppress = 1

    '' Display Header only
    NoDetails = 2

    '' Display object in given View
    Display = 3

End Enum
