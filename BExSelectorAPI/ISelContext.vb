''' <summary>
''' Interface of the SelContext
''' </summary>
''' <remarks></remarks>
''' <history>
''' 06.06.2011: documentation & cleanup
''' </history>

Public Interface ISelContext

    ''' <summary>
    ''' Properties of the Info Object's
    ''' </summary>
    ''' <value></value>
    ''' <returns>Object that has Selector meta data and toolbar configuration</returns>
    ''' <remarks></remarks>
    Property SelectionObject() As ISelInfoObject

    ''' <summary>
    ''' Selected Values
    ''' </summary>
    ''' <value></value>
    ''' <returns>object that carries selected values </returns>
    ''' <remarks></remarks>
    Property Selections() As ISelFullSelectedValues

    ''' <summary>
    ''' InterfaceImpl of the ISelGetMetaData
    ''' </summary>
    ''' <value></value>
    ''' <returns>Object that provides methods to access backend-system's functionality</returns>
    ''' <remarks></remarks>
    Property ValueSource() As ISelGetMetaData

    ''' <summary>
    ''' Default Presentation of attribute's values
    ''' </summary>
    ''' <value></value>
    ''' <returns>Default Presentation of attribute's values (i.e. key, short text, medium text, long text)</returns>
    ''' <remarks></remarks>
    Property DisplayFormat() As SELTPresentation

    ''' <summary>
    ''' Selector Type indicates whether dialog should be simple or advanced
    ''' </summary>
    ''' <value></value>
    ''' <returns>Selector Type (simple, advanced)</returns>
    ''' <remarks></remarks>
    Property SelectorType() As SELTSelectorType

    ''' <summary>
    ''' property to indicate the excecution mode (design time or runtime) of the selector instance
    ''' </summary>
    ''' <value></value>
    ''' <returns>flag indicating excecution mode</returns>
    ''' <remarks></remarks>
    Property ExecutionMode() As SELTExecutionMode

    ''' <summary>
    ''' Specify if nodes can be expanded/collapsed
    ''' </summary>
    ''' <value></value>
    ''' <returns>True, if nodes can be expanded/Collapsed, false otherwise</returns>
    ''' <remarks></remarks>
    Property AllowExpandCollapse() As Boolean

    ' Set by the query designer.
    Property AllowContainsPattern() As Boolean

End Interface
