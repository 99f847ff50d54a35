''' <exclude/>
Friend Interface IQDPropertiesCharacteristic
    Inherits IQDProperties

    ''' <summary>
    ''' Adds a settable value presentation on top of the base IQDProperties contract.
    ''' </summary>
    Property ValuePresentation As QDpValuePresentation

End Interface ' IQDPropertiesCharacteristic
