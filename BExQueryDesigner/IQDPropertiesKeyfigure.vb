''' <summary>
''' The properties of a key figure.
''' </summary>
Friend Interface IQDPropertiesKeyfigure
    Inherits IQDProperties, IQDElement

    ReadOnly Property ScalingFactor As QDpScalingFactor
    ReadOnly Property DecimalPlaces As QDpDecimalPlaces

End Interface ' IQDPropertiesKeyfigure
