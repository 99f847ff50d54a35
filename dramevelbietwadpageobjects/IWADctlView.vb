''' <summary>Offers the interface between MVC and template on the levels of window, attribute handler and DOM-event handler
''' </summary>
''' <remarks>none due to generic level. to be updated as soon as used at Web Application Designer.</remarks>
''' <exception>none</exception>
Public Interface IWADctlView

    Property MyTemplate() As WebTemplate

    Sub Init() 'This method is to be called only once after instantiation
    ''' <summary>
    ''' Call Close before dropping the view. Otherwise the main objects keep it registered.
    ''' </summary>
    Sub Close()
    'Has to be called before the View is destroyed, unregisters the attached View from all main objects.

End Interface
