''' <summary>
''' Interface of the SelAttributes
''' </summary>
''' <remarks>defines the properties and methods of an attribute</remarks>
''' <history>
''' 06.06.2011: documentation & cleanup
''' </history>

Public Interface ISelAttribute
    Inherits ISelTexts

    ''' <summary>
    ''' Get InfoObject technical name
    ''' </summary>
    ''' <value></value>
    ''' <returns>Technical Name</returns>
    ''' <remarks>Read Only</remarks>
    ReadOnly Property TechName() As String

    ''' <summary>
    ''' Flag to specify if attribute's values can be viewed
    ''' </summary>
    ''' <value></value>
    ''' <returns>True, if values can be viewed, false otherwise</returns>
    ''' <remarks></remarks>
    Property AllowValues() As Boolean

    ''' <summary>
    ''' Flag to specify if attribute's value help can be used (used for infoProvider restricted selection)
    ''' </summary>
    ''' <value></value>
    ''' <returns>True, if value help can be used, false otherwise</returns>
    ''' <remarks></remarks>
    Property AllowValueHelp() As Boolean

    ''' <summary>
    ''' flag to specify if the attribute's metadata was loaded
    ''' </summary>
    ''' <value></value>
    ''' <returns>true, if metadata is loaded, false otherwise</returns>
    ''' <remarks></remarks>
    Property MetaDataLoaded() As Boolean

    ''' <summary>
    ''' Default Presentation of attribute's values
    ''' </summary>
    ''' <value></value>
    ''' <returns>Default Presentation of attribute's values (i.e. key, short text, medium text, long text)</returns>
    ''' <remarks></remarks>
    Property PresentationType() As SELTPresentation

    ''' <summary>
    ''' Default Text Type of attribute's values
    ''' </summary>
    ''' <value></value>
    ''' <returns>Default Text Type of attribute's values (i.e. short text, medium text, long text)</returns>
    ''' <remarks></remarks>
    Property TextType() As SELTTextType

    ''' <summary>
    ''' Supported Presentation Format in the Search Mode
    ''' </summary>
    ''' <value></value>
    ''' <returns>Supported Presentation Format in the Search Mode (i.e. text, code, both, code or text)</returns>
    ''' <remarks></remarks>
    Property SupportedSearchFormat() As SELTPresFormat

    ''' <summary>
    ''' List of allowed Text Types for attribute's values
    ''' </summary>
    ''' <value></value>
    ''' <returns>Allowed Text Types of attribute's values (i.e. short text, medium text, long text)</returns>
    ''' <remarks>Read Only</remarks>
    ReadOnly Property AllowedTextTypes() As SelAllowedTextTypes

    ''' <summary>
    ''' List of allowed Operators for attribute
    ''' </summary>
    ''' <value></value>
    ''' <returns>Allowed operators for attribute (i.e. LT, GT, GE...)</returns>
    ''' <remarks>Read Only</remarks>
    ReadOnly Property AllowedOperators() As SelAllowedOperators

    ''' <summary>
    ''' Property to indicate if the "Exclude Flag" is supported for the attribute
    ''' </summary>
    ''' <value></value>
    ''' <returns>True, if the Exclude Flag is supported, false otherwise</returns>
    ''' <remarks></remarks>
    Property AllowExcludeOption() As Boolean

    ''' <summary>
    ''' Flag to specify if attribute is visible
    ''' </summary>
    ''' <value></value>
    ''' <returns>True, if values can be viewed, false otherwise</returns>
    ''' <remarks></remarks>
    Property Visible() As Boolean

    ''' <summary>
    ''' Get or Set the position of the current attribute
    ''' </summary>
    ''' <remarks></remarks>
    Property Position() As Integer


End Interface

''' <summary>
''' Interface of the SelAttributes
''' </summary>
''' <remarks>provides generic collection helper functions</remarks>
''' <history>
''' 06.06.2011: documentation & cleanup
''' </history>

Public Interface ISelAttributes
    Inherits IEnumerable

    ''' <summary>
    ''' Check whether the object is in the collectin
    ''' </summary>
    ''' <param name="iKey">Key</param>
    ''' <returns>True, if found, false otherwise</returns>
    ''' <remarks></remarks>
    Function Contains(ByVal iKey As String) As Boolean

    ''' <summary>
    ''' return an object by index
    ''' </summary>
    ''' <value></value>
    ''' <returns>Object of type ISelAttribute</returns>
    ''' <remarks></remarks>
    Default Property Item(ByVal iIndex As Integer) As ISelAttribute

    ''' <summary>
    ''' return an object by key
    ''' </summary>
    ''' <value></value>
    ''' <returns>Object of type ISelAttribute</returns>
    ''' <remarks></remarks>
    Default Property Item(ByVal iKey As String) As ISelAttribute

    ''' <summary>
    ''' Removes an object from the collection
    ''' </summary>
    ''' <param name="iValue">Object to be removed</param>
    ''' <remarks></remarks>
    Sub Remove(ByVal iValue As ISelAttribute)

    ''' <summary>
    ''' Inserts an object on a position of the collection
    ''' </summary>
    ''' <param name="iIndex">Index position</param>
    ''' <param name="iValue">Object to be inserted</param>
    ''' <remarks></remarks>
    Sub Insert(ByVal iIndex As Integer, ByVal iValue As ISelAttribute)

    ''' <summary>
    ''' Clear object collection
    ''' </summary>
    ''' <remarks></remarks>
    Sub Clear()

    ''' <summary>
    ''' Returns the number of entries
    ''' </summary>
    ''' <value></value>
    ''' <returns>Count of entries in the Collection</returns>
    ''' <remarks></remarks>
    ReadOnly Property Count() As Integer

End Interface
