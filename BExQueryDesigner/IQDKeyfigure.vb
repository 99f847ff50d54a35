' Lets callers ask an element for its key-figure type without knowing its class.
Imports System.ComponentModel


''' <exclude />
Friend Interface IQDKeyfigure

    ReadOnly Property KeyFigureType As QDeKeyFigureType

End Interface ' IQDKeyfigure
