''' <summary>
''' A control that hands on the command context its commands run in.
''' </summary>
Friend Interface IQDCommandContext

    ReadOnly Property CommandContext As QDbCommandContext

End Interface ' IQDCommandContext
