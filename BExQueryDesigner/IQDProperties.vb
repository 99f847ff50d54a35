''' <summary>
''' An object with properties: named, and asked for the parent of a property.
''' </summary>
Friend Interface IQDProperties
    Inherits IQDPropertyProvider

    Property Name As String

End Interface ' IQDProperties
