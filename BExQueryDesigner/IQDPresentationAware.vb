''' <summary>
''' A control that shows technical names in the chosen presentation.
''' </summary>
Friend Interface IQDPresentationAware

    Property TechnicalNamePresentation As QDeTechnicalNamePresentation

End Interface ' IQDPresentationAware
