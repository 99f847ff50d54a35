''' <summary>
''' Lets an element report whether it is a key figure; IQDPropertiesKeyfigure inherits it.
''' </summary>
Friend Interface IQDElement

    ReadOnly Property IsKeyfigure As Boolean

End Interface ' IQDElement
