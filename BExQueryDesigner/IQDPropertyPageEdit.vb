''' <exclude/>
''' <remarks>
''' Edit - always one - part of the properties control.
''' </remarks>
Friend Interface IQDPropertyPageEdit
    Inherits IQDPropertyPage

    ''' <summary>
    ''' The single editor control shown in the edit part of the properties.
    ''' </summary>
    Property DetailEditor As IQDControl

End Interface ' IQDPropertyPageEdit
