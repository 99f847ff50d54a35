Imports System.Collections.ObjectModel

#Region "Interfaces"

''' <summary>
''' Interface of a collection entry
''' </summary>
''' <remarks>
''' Entries are identified by their key
''' </remarks>
Public Interface ISelCollectionEntry
    Inherits IDisposable

    ''' <summary>
    ''' Key of the entry
    ''' </summary>
    ''' <value></value>
    ''' <returns>Key of the entry</returns>
    ''' <remarks></remarks>
    ReadOnly Property Key() As String

    ''' <summary>
    ''' This delegate is declared inside the interface and is referenced as
    ''' ISelCollectionEntry.IsDisposingEventHandler. The sender is typed as the entry, so
    ''' handlers get the entry being disposed without a cast.
    ''' </summary>
    Delegate Sub IsDisposingEventHandler(ByVal iSender As ISelCollectionEntry, ByVal iEventArgs As System.EventArgs)

    ''' <summary>
    ''' Key is read-only through this interface, so this delegate is the shown way for a holder
    ''' to learn that it changed. Anything indexing entries by Key would otherwise keep the old
    ''' key.
    ''' </summary>
    Delegate Sub KeyChangedEventHandler(ByVal iSender As ISelCollectionEntry, ByVal iEventArgs As SelKeyChangedEventArgs)

    Event IsDisposing As IsDisposingEventHandler
    Event KeyChanged As KeyChangedEventHandler

End Interface

''' <summary>
''' Interface of ISelFullSelectedValue
''' </summary>
''' <remarks>
'''  Additional properties for Search Values
''' </remarks>
''' <history>
''' 06.06.2011: documentation & cleanup
''' </history>
Public Interface ISelFullSelectedValue
    Inherits ISelSelectedValue

    ''' <summary>
    ''' Low value in case of Intervals
    ''' </summary>
    ''' <value></value>
    ''' <returns>Lowest value of an interval</returns>
    ''' <remarks></remarks>
    Property ShiftLow() As String

    ''' <summary>
    ''' High value in the case of Intervals
    ''' </summary>
    ''' <value></value>
    ''' <returns>Highest Value of an interval</returns>
    ''' <remarks></remarks>
    Property ShiftHigh() As String

    ''' <summary>
    ''' Name of the hierarchy from the selected value
    ''' </summary>
    ''' <value></value>
    ''' <returns>Name of the IO hierarchy</returns>
    ''' <remarks></remarks>
    Property HierName() As String

    ''' <summary>
    ''' Version of the hierarchy from the selected value
    ''' </summary>
    ''' <value></value>
    ''' <returns>Version ID of the IO hierarchy</returns>
    ''' <remarks></remarks>
    Property HierVersion() As String

    ''' <summary>
    ''' Last Change of the infoObject hierarchy
    ''' </summary>
    ''' <value></value>
    ''' <returns>Last Change of the hierarchy</returns>
    ''' <remarks></remarks>
    Property HierDateTo() As String

    ' External keys and texts of the hierarchy parts, kept for the query designer.
    Property HierNameExt() As String
    Property HierVersionExt() As String
    Property HierVersionText() As String
    Property HierDateToExt() As String
    Property HierDateToText() As String

    ''' <summary>
    ''' Low flag of the selected values of a Key Value
    ''' </summary>
    ''' <value></value>
    ''' <returns>Selection flag of the low value of a selected value.</returns>
    ''' <remarks></remarks>
    Property LowFlag() As SELTLowHighFlag

    ''' <summary>
    ''' High flag of the selected values in the case of Intervals
    ''' </summary>
    ''' <value></value>
    ''' <returns>Selection flag of the high value of a selected value.</returns>
    ''' <remarks></remarks>
    Property HighFlag() As SELTLowHighFlag

    ''' <summary>
    ''' Name flag of the selected Hierarchy
    ''' </summary>
    ''' <value></value>
    ''' <returns>Selection flag of the Hierarchy Name of the selected value.</returns>
    ''' <remarks></remarks>
    Property HierNameFlag() As SELTLowHighFlag

    ''' <summary>
    ''' Name of the IO Hierarchy of the selected value
    ''' </summary>
    ''' <value></value>
    ''' <returns>Name of the IO Hierarchy</returns>
    ''' <remarks></remarks>
    Property HierText() As String

    ''' <summary>
    ''' Version flag of the selected Hierarchy of the selected value
    ''' </summary>
    ''' <value></value>
    ''' <returns>Selection flag of the Version of the selected value</returns>
    ''' <remarks></remarks>
    Property HierVersionFlag() As SELTLowHighFlag

    ''' <summary>
    ''' Last Change flag of the selection
    ''' </summary>
    ''' <value></value>
    ''' <returns>Selection flag of the Last Change Date of the hierarchy</returns>
    ''' <remarks></remarks>
    Property HierDateToFlag() As SELTLowHighFlag

    ''' <summary>
    ''' Name of the node IO for hierarchy-search
    ''' </summary>
    ''' <value></value>
    ''' <returns>Name of the node InfoObject</returns>
    ''' <remarks></remarks>
    Property NodeIObjName() As String

    ''' <summary>
    ''' Flag to indicate if the selected value is a temporary Hierarchy Value
    ''' </summary>
    ''' <value></value>
    ''' <returns>TempHier value </returns>
    ''' <remarks></remarks>
    Property TempHierFlag() As SELTLowHighFlag

    ''' <summary>
    ''' External value of the temporary Hierarchy
    ''' </summary>
    ''' <value></value>
    ''' <returns>Key of the InfoObject</returns>
    ''' <remarks></remarks>
    Property TempHierValue() As String

    ''' <summary>
    ''' Sets/ Gets the low value used in a non concatenated mode; may contain NCVT format.
    ''' </summary>
    ''' <value></value>
    ''' <returns>internal low value in NC mode.</returns>
    ''' <remarks></remarks>
    Property ValueLowIntNC() As String

    ''' <summary>
    ''' Sets/ Gets the high value used in a non concatenated mode; may contain NCVT format.
    ''' </summary>
    ''' <value></value>
    ''' <returns>internal high value in NC mode.</returns>
    ''' <remarks></remarks>
    Property ValueHighIntNC() As String

    ''' <summary>
    ''' Sets/ Gets the low value of the selected value in a non concatenated mode
    ''' </summary>
    ''' <value></value>
    ''' <returns>external low value in NC mode.</returns>
    ''' <remarks></remarks>
    Property ValueLowExtNC() As String

    ''' <summary>
    ''' Sets/ Gets the high value of the selected value in a non concatenated mode
    ''' </summary>
    ''' <value></value>
    ''' <returns>external high value in NC mode.</returns>
    ''' <remarks></remarks>
    Property ValueHighExtNC() As String

    ''' <summary>
    ''' Defines if the SelectedValue is for a non concatenated Value
    ''' </summary>
    ''' <value></value>
    ''' <returns>true if selection object is configured for non concatenated value, false otherwise</returns>
    ''' <remarks></remarks>
    Property IsNonConcatenatedMode() As Boolean

    ''' <summary>
    ''' Read-only and typed Object, so callers must cast the result. No setter exists through
    ''' this interface.
    ''' </summary>
    Overloads ReadOnly Property Tag() As Object


End Interface


''' <summary>
''' Interface of ISelFullSelectedValue collection
''' </summary>
''' <remarks>
''' ISelectedValues collection, can only contain ISelSelectedValue types
''' </remarks>
''' <history>
''' 06.06.2011: documentation & cleanup
''' </history>
Public Interface ISelFullSelectedValues
    Inherits IList

    ''' <summary>
    ''' Add method for SelFullSelectedValue
    ''' </summary>
    ''' <param name="iSelectedValue">SelSelectedValue - interface with search properties</param>
    ''' <returns>Id of the object in the collection</returns>
    ''' <remarks></remarks>
    Overloads Function Add(ByVal iSelectedValue As ISelFullSelectedValue) As Integer

    ''' <summary>
    ''' Added the selected value from the selection string (by tech name and decription caption).
    ''' </summary>
    ''' <param name="iTechName">technical name of the values</param>
    ''' <param name="iLongText">long text or description being displayed in the selector.</param>
    ''' <returns>returns true, if the value was added, false otherwise</returns>
    ''' <remarks></remarks>
    Overloads Function Add(ByVal iTechName As String, ByVal iLongText As String) As Boolean

    ''' <summary>
    ''' Check if the object is existent in the collection
    ''' </summary>
    ''' <param name="iKey">Key of the requested item</param>
    ''' <returns>True, if key is existent, false otherwise</returns>
    ''' <remarks></remarks>
    Overloads Function Contains(ByVal iKey As String) As Boolean

    ''' <summary>
    ''' return an object by index
    ''' </summary>
    ''' <value></value>
    ''' <returns>Object of type ISelFullSelectedValue</returns>
    ''' <remarks></remarks>
    Default Overloads Property Item(ByVal iIndex As Integer) As ISelFullSelectedValue

    ''' <summary>
    ''' return an object by key
    ''' </summary>
    ''' <value></value>
    ''' <returns>Object of type ISelFullSelectedValue</returns>
    ''' <remarks></remarks>
    Default Overloads Property Item(ByVal iKey As String) As ISelFullSelectedValue

    ''' <summary>
    ''' Create a new Selected Value
    ''' </summary>
    ''' <returns>a selected value</returns>
    ''' <remarks></remarks>
    Function CreateSelectedValue() As ISelFullSelectedValue

    ''' <summary>
    ''' clear the collection
    ''' </summary>
    ''' <remarks></remarks>
    Overloads Sub Clear()


End Interface


''' <summary>
''' Interface of MetaData
''' </summary>
''' <remarks>
''' Provides methods to access Backend-System's functionality
''' </remarks>
''' <history>
''' 06.06.2011: documentation & cleanup
''' </history>
Public Interface ISelGetMetaData

#Region "Master data"

    ''' <summary>
    ''' Indicates whether the BI-System supports master data values
    ''' </summary>
    ''' <value></value>
    ''' <returns>True, if master data values are supported, false otherwise</returns>
    ''' <remarks></remarks>
    ReadOnly Property SupportsValues() As SELTSupport

    ''' <summary>
    ''' Indicates whether the BI-System can start concurrent threads when loading values.
    ''' </summary>
    ''' <value></value>
    ''' <returns>True, if system can start concurrent threads, false otherwise</returns>
    ''' <remarks></remarks>
    ReadOnly Property SupportsThreading() As Boolean

    ''' <summary>
    ''' The collection is exposed read-only, so callers cannot replace it through this
    ''' interface. Unlike SupportsValues, which reports SELTSupport, this carries the values
    ''' themselves.
    ''' </summary>
    ReadOnly Property Values() As ISelSelectionValues

    ''' <summary>
    ''' Loads Master Data Values
    ''' </summary>
    ''' <param name="iInfoObject">object containing info object metadata </param>
    ''' <param name="iSelectionConditions">search condition for backendcall</param>
    ''' <param name="iSelectedAttributes">search/display on which fields (colons) in the long search mode</param>
    ''' <param name="iReturnValues">search return values as text or code fields</param>
    ''' <remarks></remarks>
    Sub LoadValues(ByVal iInfoObject As ISelInfoObject, ByVal iSelectionConditions As ISelSelectionConditions, _
            ByVal iSelectedAttributes As ISelAttributes, Optional ByVal iReturnValues As Boolean = False)

    ''' <summary>
    ''' Binds Master Data Values to a System.Windows.Forms.DataGrid
    ''' </summary>
    ''' <param name="cDataGrid">external data grid</param>
    ''' <param name="iInfoObject">infoObject</param>
    ''' <remarks></remarks>
    Sub BindValues(ByVal cDataGrid As System.Windows.Forms.DataGrid, ByVal iInfoObject As ISelInfoObject)

    ''' <summary>
    ''' Use RFC Connection to fetch values for design time usage
    ''' </summary>
    ''' <param name="iInfoObjectName">Info Object Name</param>
    ''' <returns></returns>
    ''' <remarks>design time support for BEx Selector</remarks>
    Function FetchValues(ByVal iInfoObjectName As String) As Boolean

    ''' <summary>
    ''' Merge Master Data Values into the IsvalueList
    ''' </summary>
    ''' <remarks></remarks>
    Function MergeValues() As Boolean

#End Region

#Region "Variables"

    ''' <summary>
    ''' Indicates whether the BI-System supports Variables
    ''' </summary>
    ''' <value></value>
    ''' <returns>True, if variables are supported, false otherwise</returns>
    ''' <remarks></remarks>
    ReadOnly Property SupportsVariables() As SELTSupport

    ''' <summary>
    ''' Loads Variables
    ''' </summary>
    ''' <param name="iInfoObject">object containing info object metadata</param>
    ''' <remarks></remarks>
    Sub LoadVariables(ByVal iInfoObject As ISelInfoObject)

    ''' <summary>
    ''' Method to create a new variable object
    ''' </summary>
    ''' <returns>ISelVariable - new variable object</returns>
    ''' <remarks></remarks>
    Function CreateNewVariable() As ISelVariable

    ''' <summary>
    ''' Provides Variables
    ''' </summary>
    ''' <value></value>
    ''' <returns>List of available variables</returns>
    ''' <remarks></remarks>
    ReadOnly Property Variables() As ISelVariables

#End Region

#Region "Favorites"

    ''' <summary>
    ''' Indicates whether the BI-System supports Favourites
    ''' </summary>
    ''' <value></value>
    ''' <returns>True, if favourites are supported, false otherwise</returns>
    ''' <remarks></remarks>
    ReadOnly Property SupportsFavourites() As SELTSupport

    ''' <summary>
    ''' Loads All level favorites on first level
    ''' </summary>
    ''' <param name="cInfoObject">InfoObject</param>
    ''' <param name="iSelConditions">array of selection conditions that should be used to search for favourite values</param>
    ''' <remarks></remarks>
    Overloads Sub LoadFavourites(ByVal cInfoObject As ISelInfoObject, ByVal iSelConditions() As SelPersFilterCondition, Optional ByVal iValueSetType As String = "F")

    ''' <summary>
    ''' Loads favorites for a specific id 
    ''' </summary>
    ''' <param name="cInfoObject">InfoObject</param>
    ''' <param name="iSelConditions">array of selection conditions that should be used to search for favourite values</param>
    ''' <param name="iValueSetId">id for which values have to be fetched</param>
    ''' <remarks></remarks>
    Overloads Function LoadFavouriteChildren(ByVal cInfoObject As ISelInfoObject, ByVal iSelConditions() As SelPersFilterCondition, ByVal iValueSetId As String) As ISelPersonalValues

    ''' <summary>
    ''' Saves PersonalFavorites
    ''' </summary>
    ''' <param name="iInfoObject">InfoObject</param>
    ''' <param name="iValueSetType">Type of the values to be saved</param>
    ''' <remarks></remarks>
    Overloads Sub SaveFavourites(ByVal iInfoObject As ISelInfoObject, Optional ByVal iValueSetType As String = "F")

    ''' <summary>
    ''' Saves User Favorites
    ''' </summary>
    ''' <param name="iInfoObject">InfoObject</param>
    ''' <param name="iPersonalValues">Values to be saved</param>
    ''' <param name="iValueSetId">unique id representing these values</param>
    ''' <param name="iValueSetText">text of the value set </param>
    ''' <remarks></remarks>
    Overloads Sub SaveUserFavourites(ByVal iInfoObject As ISelInfoObject, ByVal iPersonalValues As ISelPersonalValues, ByVal iValueSetId As String, ByVal iValueSetText As String)

    ''' <summary>
    ''' Deletes PersonalFavorites
    ''' </summary>
    ''' <param name="iInfoObject">InfoObject</param>
    ''' <param name="iDeleteValues">Values to be deleted</param>
    ''' <param name="iValueSetType">Type of the values to be saved</param>
    ''' <param name="iValueSetId">unique id representing these values</param>
    ''' <remarks></remarks>
    Overloads Sub DeleteFavourites(ByVal iInfoObject As ISelInfoObject, ByVal iDeleteValues As ISelPersonalValues, Optional ByVal iValueSetType As String = "F", Optional ByVal iValueSetId As String = Nothing)

    ''' <summary>
    ''' Providing of the Personal Favorites
    ''' </summary>
    ''' <value></value>
    ''' <returns>the current personal favorites</returns>
    ''' <remarks>Personal Favorites - new tree based on structured values</remarks>
    ReadOnly Property Favourites() As ISelPersonalValues

#End Region

#Region "History"

    ''' <summary>
    ''' Indicates whether the BI-System supports History
    ''' </summary>
    ''' <value></value>
    ''' <returns>True, if history is supported, false otherwise</returns>
    ''' <remarks></remarks>
    ReadOnly Property SupportsHistory() As SELTSupport

    ''' <summary>
    ''' Loads history for a specific info object
    ''' </summary>
    ''' <param name="cInfoObject">InfoObject</param>
    ''' <param name="iSelConditions">array of selection conditions that should be used to search for history values</param>
    ''' <remarks></remarks>
    Sub LoadHistory(ByVal cInfoObject As ISelInfoObject, ByVal iSelConditions() As SelPersFilterCondition)

    ''' <summary>
    ''' Saves History
    ''' </summary>
    ''' <param name="iInfoObject">InfoObject</param>
    ''' <remarks></remarks>
    Sub SaveHistory(ByVal iInfoObject As ISelInfoObject)

    ''' <summary>
    ''' Providing of history
    ''' </summary>
    ''' <value></value>
    ''' <returns>Values of the selection history </returns>
    ''' <remarks></remarks>
    ReadOnly Property History() As ISelPersonalValues

#End Region

#Region "Hierarchy History"

    ''' <summary>
    ''' Indicates whether the BI-System supports Hierarchy History
    ''' </summary>
    ''' <value></value>
    ''' <returns>True, if hierarchy history is supported, false otherwise</returns>
    ''' <remarks></remarks>
    ReadOnly Property SupportsHierHistory() As SELTSupport

    ''' <summary>
    ''' Loads hierarchy history for a specific info object and hierarchy
    ''' </summary>
    ''' <param name="cInfoObject">InfoObject</param>
    ''' <param name="iHierarchy">Hierarchy</param>
    ''' <param name="iSelConditions">array of selection conditions that should be used to search for history values</param>
    ''' <remarks></remarks>
    Sub LoadHierHistory(ByVal cInfoObject As ISelInfoObject, ByVal iHierarchy As ISelHierarchy, ByVal iSelConditions() As SelPersFilterCondition)

    ''' <summary>
    ''' Saves the hierarhcy History
    ''' </summary>
    ''' <param name="iInfoObject">InfoObject</param>
    ''' <param name="iHierarchy"> Hierarchy</param>
    ''' <remarks></remarks>
    Sub SaveHierHistory(ByVal iInfoObject As ISelInfoObject, ByVal iHierarchy As ISelHierarchy)

    ''' <summary>
    ''' Providing of hierarchy history
    ''' </summary>
    ''' <value></value>
    ''' <returns>Values of the hierarchy history</returns>
    ''' <remarks></remarks>
    ReadOnly Property HierHistory() As ISelPersonalValues

#End Region

#Region "Search"

    ''' <summary>
    ''' Indicates whether the BI-System supports Search
    ''' </summary>
    ''' <value></value>
    ''' <returns>True, if search is supported, false otherwise</returns>
    ''' <remarks></remarks>
    ReadOnly Property SupportsSearch() As SELTSupport

    ''' <summary>
    ''' Loads Search Results
    ''' </summary>
    ''' <param name="iInfoObject">InfoObject</param>
    ''' <param name="iSelectionConditions">search conditions for backendcall</param>
    ''' <param name="iSelectedAttributes">search/display on which fields (colons) in the long search mode</param>
    ''' <param name="iReturnValues">search return values as text or code fields if true, alternative values (short form) otherwise </param>
    ''' <remarks></remarks>
    Sub LoadSearchResults(ByVal iInfoObject As ISelInfoObject, ByVal iSelectionConditions As ISelSelectionConditions, _
        ByVal iSelectedAttributes As ISelAttributes, Optional ByVal iReturnValues As Boolean = False)

    ''' <summary>
    ''' Provides Search Results
    ''' </summary>
    ''' <value></value>
    ''' <returns>Search Results of the SB value search (Personal Favorites, History)</returns>
    ''' <remarks></remarks>
    ReadOnly Property SearchResults() As ISelSelectionValues

#End Region

#Region "Hierarchy Search"

    ''' <summary>
    ''' Indicates whether the BI-System supports Hierarchy Search
    ''' </summary>
    ''' <value></value>
    ''' <returns>True, if the hierarchy search is supported, false otherwise</returns>
    ''' <remarks></remarks>
    ReadOnly Property SupportsHierSearch() As SELTSupport

    ''' <summary>
    ''' Loads Heirarchy Search Results
    ''' </summary>
    ''' <param name="iInfoObject">infoObject</param>
    ''' <param name="iSelectionConditions">searchConditions for backend call</param>
    ''' <param name="iSelectedAttributes">search/display on which fields (colons) in the long search mode</param>
    ''' <param name="iHierarchy">ISelHierarchy hierarchy for search values</param>
    ''' <remarks></remarks>
    Sub LoadHierSearchResults(ByVal iInfoObject As ISelInfoObject, ByVal iSelectionConditions As ISelHierSelectionConditions, _
        ByVal iSelectedAttributes As ISelAttributes, ByVal iHierarchy As ISelHierarchy)
    
    ''' <summary>
    ''' Provides Hierarchy Search Results
    ''' </summary>
    ''' <value></value>
    ''' <returns>Search result of the hierarchy search</returns>
    ''' <remarks></remarks>
    ReadOnly Property HierSearchResults() As ISelSelectionValues

#End Region

#Region "Settings"

    ''' <summary>
    ''' Indicates whether the BI-System supports Settings
    ''' </summary>
    ''' <value></value>
    ''' <returns>True, if settings are supported, false otherwise</returns>
    ''' <remarks></remarks>
    ReadOnly Property SupportsSettings() As SELTSupport

    ''' <summary>
    ''' Indicates whether the BI-System supports InfoObject Attributes
    ''' </summary>
    ''' <value></value>
    ''' <returns>True, if attributes are supported, false otherwise</returns>
    ''' <remarks></remarks>
    ReadOnly Property SupportsAttributes() As SELTSupport

    ''' <summary>
    ''' Loads Settings
    ''' </summary>
    ''' <param name="cInfoObject">infoObject</param>
    ''' <remarks></remarks>
    Sub LoadSettings(ByVal cInfoObject As ISelInfoObject)

    ''' <summary>
    ''' Saves Settings
    ''' </summary>
    ''' <param name="iInfoObject">infoObject</param>
    ''' <remarks></remarks>
    Sub SaveSettings(ByVal iInfoObject As ISelInfoObject)

#End Region

#Region "Metadata"

    ''' <summary>
    ''' Loads all the relevant Meta data for a specific info object
    ''' </summary>
    ''' <param name="iInfoObjectName"> Name of the info object </param>
    ''' <param name="cInfoObject"> Selection Object containing the Metadata </param>
    ''' <returns>Result of the process call</returns>
    ''' <remarks></remarks>
    Function LoadInfoObject(ByVal iInfoObjectName As String, ByVal cInfoObject As ISelInfoObject) As SELTProcessResult

    ''' <summary>
    ''' Loads all available hierarchies for an InfoObject
    ''' </summary>
    ''' <param name="iInfoObjectName">Name of the infoObject for which the available hierarchies should be read. </param>
    ''' <param name="cHierarchies">Collection of selection hierarchies</param>
    ''' <returns>Result of the process call</returns>
    ''' <remarks></remarks>
    Function LoadHierarchies(ByVal iInfoObjectName As String, ByVal cHierarchies As ISelHierarchies) As SELTProcessResult

#End Region

    ''' <summary>
    ''' Indicates whether the BI-System has the ability to fetch hierarchy nodes
    ''' </summary>
    ''' <value></value>
    ''' <returns>True, if nodes can be fetched, false otherwise</returns>
    ''' <remarks></remarks>
    ReadOnly Property SupportsHierNodes() As SELTSupport

    ''' <summary>
    ''' Provides Hierarchy Nodes
    ''' </summary>
    ''' <value></value>
    ''' <returns>Collection of HierNodes</returns>
    ''' <remarks></remarks>
    ReadOnly Property HierNodeValues() As ISelHierNodeValues

    ''' <summary>
    ''' Fetches the Hierarchy Nodes
    ''' </summary>
    ''' <param name="iInfoObject">InfoObject</param>
    ''' <param name="iHierachy">Hierarchy</param>
    ''' <param name="iSelectionConditions">Selection Conditions</param>
    ''' <param name="iReturnValues">Return Alternate values if true, short description otherwise</param>
    ''' <param name="iWithRestNodes">Fetch only conixt independent nodes if true, nodes corresponding to the context otherwise </param>
    ''' <remarks></remarks>
    Sub LoadHierNodes(ByVal iInfoObject As ISelInfoObject, ByVal iHierachy As ISelHierarchy, ByVal iSelectionConditions As ISelSelectionConditions, Optional ByVal iReturnValues As Boolean = False, Optional ByVal iWithRestNodes As Boolean = False)

    ''' <summary>
    ''' Retrieves Child Nodes
    ''' </summary>
    ''' <param name="iInfoObject">InfoObject</param>
    ''' <param name="cParentNode">Parent Node</param>
    ''' <param name="iSelectionConditions">Selection Conditions</param>
    ''' <remarks></remarks>
    Sub LoadChildNodes(ByVal iInfoObject As ISelInfoObject, ByVal cParentNode As ISelHierNodeValue, ByVal iSelectionConditions As ISelSelectionConditions)


    ''' <summary>
    ''' Indicates whether the BI-System has the ability to verify selections
    ''' </summary>
    ''' <value></value>
    ''' <returns>True, if input verification is supported, false otherwise</returns>
    ''' <remarks></remarks>
    ReadOnly Property SupportsValidations() As SELTSupport

    ''' <summary>
    ''' Validate Hierarchy Selection
    ''' </summary>
    ''' <param name="iInfoObject">InfoObject</param>
    ''' <param name="iHierarchy">Hierarchy</param>
    ''' <param name="iSelValues">Selected Values</param>
    ''' <remarks></remarks>
    Sub ValidateHierSelections(ByVal iInfoObject As ISelInfoObject, ByVal iHierarchy As ISelHierarchy, ByRef iSelValues As ISelFullSelectedValues)

    ''' <summary>
    ''' Validate the selection string for any typed in values
    ''' </summary>
    ''' <param name="iStringValue">string that contains the input selection</param>
    ''' <param name="iInfoObject">InfoObject</param>
    ''' <param name="iHierarchy">Hierarchy</param>
    ''' <param name="eSelValues">valid Selected Values</param>
    ''' <param name="eErrorValues">invalid Selected Values</param>
    ''' <param name="eErrorString">string that contains the invalid values</param>
    ''' <remarks></remarks>
    Sub ValidateInputString(ByVal iStringValue As String, ByVal iInfoObject As ISelInfoObject, _
                                ByVal iHierarchy As ISelHierarchy, ByRef eSelValues As ISelFullSelectedValues, _
                                ByRef eErrorValues As ISelFullSelectedValues, ByRef eErrorString As String)


    ''' <summary>
    ''' Validate the selection string for any typed in values
    ''' </summary>
    ''' <param name="iVariables">variables list</param>
    ''' <param name="iInfoObject">InfoObject</param>
    ''' <param name="eSelValues">valid Selected Values</param>
    ''' <remarks></remarks>
    Sub ValidateVariableValues(ByVal iVariables As ISelVariables, ByVal iInfoObject As ISelInfoObject, ByRef eSelValues As ISelFullSelectedValues)

    ''' <summary>
    ''' Indicates whether the BI-System has the ability to validate variable values without context 
    ''' </summary>
    ''' <value></value>
    ''' <returns>True, if input verification can be done without context, false otherwise</returns>
    ''' <remarks></remarks>
    ReadOnly Property SupportsContextFreeVariableConversion() As SELTSupport

    ''' <summary>
    ''' Validate the selected variable values
    ''' </summary>
    ''' <param name="iInfoObject">InfoObject</param>
    ''' <param name="iVariables">variables list</param>
    ''' <param name="eSelValues">valid Selected Values</param>
    ''' <remarks></remarks>
    Sub GetValuesForVariables(ByVal iInfoObject As ISelInfoObject, ByVal iVariables As ISelVariables, ByRef eSelValues As ISelFullSelectedValues)


End Interface

''' <summary>
''' Interface of Attributes
''' </summary>
''' <remarks>Variables and characteristics, containing some InfoObject</remarks>
''' <history>
''' 06.06.2011: documentation & cleanup
''' </history>
Public Interface ISelInfoObject
    Inherits ISelAttribute

    ''' <summary>
    ''' Default Display Type
    ''' </summary>
    ''' <value></value>
    ''' <returns>Specifies how a selection field should be displayed - choose identical/richer type/short type</returns>
    ''' <remarks></remarks>
    Property DisplayType() As SELTDisplayType

    ''' <summary>
    ''' Default Read Mode of the infoObject
    ''' </summary>
    ''' <value></value>
    ''' <returns> Master data or Query Selection values</returns>
    ''' <remarks></remarks>
    Property ReadMode() As SELTReadMode

    ''' <summary>
    ''' Value Multiplicity i.e. Single/ Multiple
    ''' </summary>
    ''' <value></value>
    ''' <returns>Singe Select/Multiple Select</returns>
    ''' <remarks></remarks>
    Property ValueMultiplicity() As SELTMultiplicity
    ''' <summary>
    ''' When a hierarchy is given to SELContextFactory.GetDefaultContext, this becomes Single
    ''' while ValueMultiplicity and RangeMultiplicity become None. The caller presets use
    ''' Multiple for the query designer and the variable screen, and None for the analyzer
    ''' filter, structure member and value help.
    ''' </summary>
    Property HierMultiplicity() As SELTMultiplicity

    ''' <summary>
    ''' The analyzer filter, query designer and variable screen presets allow several ranges.
    ''' The structure member and value help presets, and any context with a given hierarchy, set
    ''' None.
    ''' </summary>
    Property RangeMultiplicity() As SELTMultiplicity

    ''' <summary>
    ''' Specify if variables are enabled for the InfoObject
    ''' </summary>
    ''' <value></value>
    ''' <returns>True, if variables are allowed, false otherwise</returns>
    ''' <remarks></remarks>
    Property AllowVariables() As Boolean

    ' Set by the query designer.
    Property AllowVariableMaintenance() As Boolean
    Property AllowHierarchyVariables() As Boolean
    Property AllowOnlyHierarchies() As Boolean
    Property QueryDesignTimeReadMode() As SELTReadMode

    ''' <summary>
    ''' Get property of allowing trex usage; enabled if user wants to use trex capabilities
    ''' </summary>
    ''' <value></value>
    ''' <returns>True, if Trex is allowed, false otherwise</returns>
    ''' <remarks></remarks>
    Property AllowTrex() As Boolean

    ''' <summary>
    ''' Get property of default mode for startup
    ''' </summary>
    ''' <value></value>
    ''' <returns>Default startup mode for selector : Values, Settings, Variables,Hierarchies</returns>
    ''' <remarks></remarks>
    Property StartMode() As SELTStartMode

    ''' <summary>
    ''' Specify if restrictions are enabled for the InfoObject
    ''' </summary>
    ''' <value></value>
    ''' <returns>True, if Restrictions are allowed, false otherwise.</returns>
    ''' <remarks></remarks>
    Property AllowRestrictions() As Boolean

    ''' <summary>
    ''' Specify if settings are enabled for the InfoObject
    ''' </summary>
    ''' <value></value>
    ''' <returns>True, if settings are allowed, false otherwise</returns>
    ''' <remarks></remarks>
    Property AllowSettings() As Boolean

    ''' <summary>
    ''' Specify if favorites are enabled for the InfoObject
    ''' </summary>
    ''' <value></value>
    ''' <returns>True, if favorites are allowed, false otherwise</returns>
    ''' <remarks></remarks>
    Property AllowFavourites() As Boolean

    ''' <summary>
    ''' Specify if Selection History records are enabled for the InfoObject
    ''' </summary>
    ''' <value></value>
    ''' <returns>True, if selection history is allowed, false otherwise</returns>
    ''' <remarks></remarks>
    Property AllowHistory() As Boolean

    ''' <summary>
    ''' List of possible Read Modes
    ''' </summary>
    ''' <value></value>
    ''' <returns>Read mode of the values to be shown - M,Q</returns>
    ''' <remarks></remarks>
    Property AllowedReadModes() As SELTReadMode()

    ''' <summary>
    ''' Maximum Number of rows
    ''' </summary>
    ''' <value></value>
    ''' <returns>Max value of rows to be displayed.</returns>
    ''' <remarks></remarks>
    Property MaxRows() As Integer

    ''' <summary>
    ''' Name of the Info Provider in which the InfoObject should be considered
    ''' </summary>
    ''' <value></value>
    ''' <returns>Name of the InfoProvider</returns>
    ''' <remarks>design time support for BEx Selector</remarks>
    Property InfoProviderName() As String
    Property BaseCharName() As String

    ''' <summary>
    ''' List of all attributes of an infoObject/characteristic
    ''' </summary>
    ''' <value></value>
    ''' <returns>Attrifbutes of the info Object</returns>
    ''' <remarks></remarks>
    ReadOnly Property Attributes() As ISelAttributes

    ''' <summary>
    ''' read mode set by user
    ''' </summary>
    ''' <value></value>
    ''' <returns>ReadMode: Master Data/Query.</returns>
    ''' <remarks></remarks>
    Property UserSetReadMode() As SELTReadMode

    ''' <summary>
    ''' presentation mode set by user
    ''' </summary>
    ''' <value></value>
    ''' <returns>Key/ Short Text/Medium Text/ Long Text</returns>
    ''' <remarks></remarks>
    Property UserSetPresentationType() As SELTPresentation

    ''' <summary>
    ''' Session information of the infoObject
    ''' </summary>
    ''' <value></value>
    ''' <returns> Session Handle of the Selector</returns>
    ''' <remarks></remarks>
    Property SessionHandle() As String

    ''' <summary>
    ''' Reference to the variable Editor
    ''' </summary>
    ''' <value></value>
    ''' <returns>List of Variables</returns>
    ''' <remarks></remarks>
    Property VariableEditor() As ISelVariableEditor

    ''' <summary>
    ''' Defines whether the display is concatenated key or long text
    ''' </summary>
    ''' <value></value>
    ''' <returns>True if display is Key and long text, false otherwise</returns>
    ''' <remarks></remarks>
    Property UseConcatenatedValue() As Boolean

    ''' <summary>
    ''' Defines whether the selection object is part of the co
    ''' </summary>
    ''' <value></value>
    ''' <returns>True if compound an infoObject, false otherwise</returns>
    ''' <remarks></remarks>
    Property IsCompoundCharacteristic() As Boolean

    ''' <summary>
    ''' Providing the available hierarchies for this info object
    ''' </summary>
    ''' <value></value>
    ''' <returns>Value of the available hierarchies</returns>
    ''' <remarks></remarks>
    ReadOnly Property Hierarchies() As ISelHierarchies

    ''' <summary>
    ''' Method to create a new attribute object
    ''' </summary>
    ''' <returns>Attribute of the InfoObject</returns>
    ''' <remarks></remarks>
    Function CreateAttribute() As ISelAttribute

    ''' <summary>
    ''' Method to create a new hierarchy object
    ''' </summary>
    ''' <returns>Hierarchy object</returns>
    ''' <remarks></remarks>
    Function CreateHierarchy() As ISelHierarchy

    ''' <summary>
    ''' Adds an attribute object to the attribute collection
    ''' </summary>
    ''' <param name="iAttribute">Collection of attributes</param>
    ''' <returns>True if the attribute addition was successful, false otherwise</returns>
    ''' <remarks></remarks>
    Function AddAttribute(ByVal iAttribute As ISelAttribute) As Boolean

    ''' <summary>
    ''' Adds a hierarchy object to the hierarchy collection
    ''' </summary>
    ''' <param name="iHierarchy">Collection of hierarchies</param>
    ''' <returns>True if the hierarchy addition was successful, false otherwise</returns>
    ''' <remarks></remarks>
    Function AddHierarchy(ByVal iHierarchy As ISelHierarchy) As Boolean

    ''' <summary>
    ''' defines whether there is a hierarchy active or not
    ''' </summary>
    ''' <value></value>
    ''' <returns>True if a hierarchy is active, false otherwise</returns>
    ''' <remarks></remarks>
    Property IsHierarchyActive() As Boolean

    ''' <summary>
    ''' Active hierarchy
    ''' </summary>
    ''' <value></value>
    ''' <returns> Active hierarchy name if the IsHeirarchyActive flag is set, null otherwise </returns>
    ''' <remarks></remarks>
    Property ActiveHierarchy() As ISelHierarchy

    ''' <summary>
    ''' VHParameters structure, set by rfc callout, forwarding the process call to the GUI
    ''' used mainly to find the values on an implicit filter on another info object
    ''' </summary>
    ''' <value></value>
    ''' <returns>VH parameter structure</returns>
    ''' <remarks>Used for restrictions in special search cases, e.g. searching with vh from implicit filters</remarks>
    Property VHParameters() As SelVHParameters

    ''' <summary>
    ''' Type Of the variable
    ''' </summary>
    ''' <value></value>
    ''' <returns>Variable Type (S/C/I/J/A/B/N/O/Z/E/T/G/M/F/P/R/D/E/U/2-9/Q/Y</returns>
    ''' <remarks></remarks>
    Property VariableType() As SELTVariableType

    ''' <summary>
    ''' Get the properties and methods of an selection conditions; entries for search
    ''' </summary>
    ''' <value></value>
    ''' <returns>Selection Conditions</returns>
    ''' <remarks></remarks>
    Property SelectionConditions() As ISelSelectionConditions

    ''' <summary>
    ''' Is Date Attribute
    ''' </summary>
    ''' <value></value>
    ''' <returns>True, if Infoobject's attribute is of date type, false otherwise</returns>
    ''' <remarks></remarks>
    ReadOnly Property IsDate() As Boolean

    ''' <summary>
    ''' Is Version Attribute
    ''' </summary>
    ''' <value></value>
    ''' <returns>True, if Infoobject's attribute is version information, false otherwise</returns>
    ''' <remarks></remarks>
    ReadOnly Property IsVersion() As Boolean

    ''' <summary>
    ''' Indicates whether the characteristic is time dependent
    ''' </summary>
    ''' <value></value>
    ''' <returns>True, if characteristic  is time dependent, false otherwise</returns>
    ''' <remarks></remarks>
    ReadOnly Property IsTimeDependent() As Boolean

    ''' <summary>
    ''' Indicates whether the Attribute and Characteristics are time dependent
    ''' </summary>
    ''' <value></value>
    ''' <returns>True, if attribute/characteristic is time dependent, false otherwise</returns>
    ''' <remarks></remarks>
    ReadOnly Property IsStructureTimeDependent() As Boolean

    ''' <summary>
    ''' Indicates whether the attributes of the characteristic are version dependent
    ''' </summary>
    ''' <value></value>
    ''' <returns>True, if characteristic is version dependent, false otherwise</returns>
    ''' <remarks></remarks>
    ReadOnly Property IsVersionDependent() As Boolean

    ''' <summary>
    ''' Flag that indicates that join on hierarchy table is allowed for this info object
    ''' </summary>
    ''' <value></value>
    ''' <returns>True, if join on hierarchy table is allowed, false otherwise</returns>
    ''' <remarks></remarks>
    ReadOnly Property IsTempHierJoinAllowed() As Boolean

    ''' <summary>
    ''' Flag that indicates that mulitple hierarchies are allowed for this info object
    ''' </summary>
    ''' <value></value>
    ''' <returns>True, if hierarchy is allowed, false otherwise</returns>
    ''' <remarks></remarks>
    ReadOnly Property AllowHierarchies() As Boolean

    ''' <summary>
    '''  Specify if variable offset are enabled for the variable
    ''' </summary>
    ''' <value></value>
    ''' <returns>True, if offset is allowed, false otherwise</returns>
    ''' <remarks></remarks>
    ReadOnly Property AllowVariableOffset() As Boolean

End Interface

''' <summary>
''' Interface of ISelInfoObject collection
''' </summary>
''' <remarks>provides generic collection helper functions</remarks>
''' <history>
''' 06.06.2011: documentation & cleanup
''' </history>
Public Interface ISelInfoObjects
    Inherits IEnumerable
    ''' <summary>
    ''' Check whether the table is in the collectin
    ''' </summary>
    ''' <param name="iKey">Info Obect Key</param>
    ''' <returns>True of key is existent , false otherwise</returns>
    ''' <remarks></remarks>
    Function Contains(ByVal iKey As String) As Boolean

    ''' <summary>
    ''' return an object by index
    ''' </summary>
    ''' <value></value>
    ''' <returns>ISelInfoObject</returns>
    ''' <remarks></remarks>
    Default Property Item(ByVal iIndex As Integer) As ISelInfoObject

    ''' <summary>
    ''' return an object by key
    ''' </summary>
    ''' <value></value>
    ''' <returns>ISelInfoObject</returns>
    ''' <remarks></remarks>
    Default Property Item(ByVal iKey As String) As ISelInfoObject

End Interface

''' <summary>
''' Interface of PersonalValue
''' </summary>
''' <remarks>
'''  Single FavoriteValue
''' </remarks>
''' <history>
''' 06.06.2011: documentation & cleanup
''' </history>
Public Interface ISelPersonalValue

    ''' <summary>
    ''' Object key of the ISelPersonalValue
    ''' </summary>
    ''' <value></value>
    ''' <returns>Key of the object ( Can be ValueSetId, NodeIObjName..... )</returns>
    ''' <remarks></remarks>
    ReadOnly Property Key() As String

    ''' <summary>
    ''' Name of the object for HierNode, member of a structure
    ''' </summary>
    ''' <value></value>
    ''' <returns>Object Name of the node</returns>
    ''' <remarks>Nodes, structure members, etc.</remarks>
    Property ObjName() As String

    ''' <summary>
    ''' Operator of the values
    ''' </summary>
    ''' <value></value>
    ''' <returns>Operator</returns>
    ''' <remarks></remarks>
    Property [Operator]() As SELTOperatorType

    ''' <summary>
    ''' Sign of the values
    ''' </summary>
    ''' <value></value>
    ''' <returns>Excluding value or not (I or E), default is I</returns>
    ''' <remarks></remarks>
    Property Sign() As SELTSignType

    ''' <summary>
    ''' Low flag of the values
    ''' </summary>
    ''' <value></value>
    ''' <returns>SELTPersValFlag.exact, if low value has to be considered , N otherwise</returns>
    ''' <remarks></remarks>
    Property LowFlag() As SELTPersValFlag

    ''' <summary>
    ''' High  flag of the values
    ''' </summary>
    ''' <value></value>
    ''' <returns>SELTPersValFlag.exact, if high value has to be considered , N otherwise</returns>
    ''' <remarks></remarks>
    Property HighFlag() As SELTPersValFlag

    ''' <summary>
    ''' Internal low value
    ''' </summary>
    ''' <value></value>
    ''' <returns>Internal low value</returns>
    ''' <remarks></remarks>
    Property LowValue() As String

    ''' <summary>
    ''' Non Concatenated value of the INT format
    ''' </summary>
    ''' <value></value>
    ''' <returns>Non concatenated Value</returns>
    ''' <remarks></remarks>
    Property LowValueNC() As String

    ''' <summary>
    ''' Low Text
    ''' </summary>
    ''' <value></value>
    ''' <returns>Short text of the low value in the case of intervals and Key in other cases</returns>
    ''' <remarks></remarks>
    Property LowText() As String

    ''' <summary>
    ''' External low value
    ''' </summary>
    ''' <value></value>
    ''' <returns>external low value</returns>
    ''' <remarks></remarks>
    Property LowExternalValue() As String


    ''' <summary>
    ''' Non Concatenated value of the EXT format
    ''' </summary>
    ''' <value></value>
    ''' <returns>Non concatenated value</returns>
    ''' <remarks></remarks>
    Property LowExternalValueNC() As String

    ''' <summary>
    ''' Internal high value
    ''' </summary>
    ''' <value></value>
    ''' <returns>high value</returns>
    ''' <remarks></remarks>
    Property HighValue() As String

    ''' <summary>
    ''' Non Concatenated high value of the INT format
    ''' </summary>
    ''' <value></value>
    ''' <returns>Noncocatenated value</returns>
    ''' <remarks></remarks>
    Property HighValueNC() As String

    ''' <summary>
    ''' High Text
    ''' </summary>
    ''' <value></value>
    ''' <returns>Short text of the high value</returns>
    ''' <remarks></remarks>
    Property HighText() As String

    ''' <summary>
    ''' External high value
    ''' </summary>
    ''' <value></value>
    ''' <returns>external high value</returns>
    ''' <remarks></remarks>
    Property HighExternalValue() As String


    ''' <summary>
    ''' Non Concatenated high value of the EXT format
    ''' </summary>
    ''' <value></value>
    ''' <returns>Non concatenated value</returns>
    ''' <remarks></remarks>
    Property HighExternalValueNC() As String

    ''' <summary>
    ''' Value of the display 
    ''' </summary>
    ''' <value></value>
    ''' <returns>Value of the display. Required for external representation</returns>
    ''' <remarks></remarks>
    Property DisplayText() As String

    ''' <summary>
    ''' Technical Name of the info object/characteristic
    ''' </summary>
    ''' <value></value>
    ''' <returns>InfoObject technical name</returns>
    ''' <remarks></remarks>
    Property TechName() As String

    ''' <summary>
    ''' UID of the personal values 
    ''' </summary>
    ''' <value></value>
    ''' <returns>unique id to distinguish between different value sets of the same InfoObject</returns>
    ''' <remarks></remarks>
    Property UID() As String

    ''' <summary>
    ''' Hierarchy Name of the PersonalValue
    ''' </summary>
    ''' <value></value>
    ''' <returns>Name of the hierarchy</returns>
    ''' <remarks></remarks>
    Property HierarchyName() As String

    ''' <summary>
    ''' Node InfoObjectName of the PersonalValue
    ''' </summary>
    ''' <value></value>
    ''' <returns>Name of the node infoObject</returns>
    ''' <remarks></remarks>
    Property NodeIObjName() As String

    ''' <summary>
    ''' Id of the set of Values
    ''' </summary>
    ''' <value></value>
    ''' <returns>id representing the set of values</returns>
    ''' <remarks></remarks>
    Property ValueSetId() As String

    ''' <summary>
    ''' Text of the set of values
    ''' </summary>
    ''' <value></value>
    ''' <returns>Text of the value set</returns>
    ''' <remarks></remarks>
    Property ValueSetText() As String

    ''' <summary>
    ''' Presentation format to display the favorite values
    ''' </summary>
    ''' <value></value>
    ''' <returns>Long description /Key</returns>
    ''' <remarks></remarks>
    Property PresentationFormat() As SELTPresFormat

    ''' <summary>
    ''' Personal values, children of the PersonalValue
    ''' </summary>
    ''' <value></value>
    ''' <returns>collection of child nodes</returns>
    ''' <remarks></remarks>
    Property Children() As ISelPersonalValues

End Interface

''' <summary>
''' Interface of PersonalValue collection
''' </summary>
''' <remarks>
''' holds personal values collection
''' </remarks>
''' <history>
''' 06.06.2011: documentation & cleanup
''' </history>
Public Interface ISelPersonalValues
    Inherits IEnumerable

    ''' <summary>
    ''' Adds a personal value to the Collection
    ''' </summary>
    ''' <param name="iPersonalValue">PersonalValue to be added</param>
    ''' <remarks></remarks>
    Sub Add(ByVal iPersonalValue As ISelPersonalValue)

    ''' <summary>
    ''' Insert a personal value at a specified loaction in the collection
    ''' </summary>
    ''' <param name="iIndex">Location index</param>
    ''' <param name="iPersonalValue">PersonalValue to be inserted</param>
    ''' <remarks></remarks>
    Sub Insert(ByVal iIndex As Integer, ByVal iPersonalValue As ISelPersonalValue)

    ''' <summary>
    ''' Removes a personal value to the Collection
    ''' </summary>
    ''' <param name="iKey">PersonalValue with the corresponding key has to be removed</param>
    ''' <remarks></remarks>
    Sub Remove(ByVal iKey As String)

    ''' <summary>
    ''' Provides the number of entries in the collection
    ''' </summary>
    ''' <value></value>
    ''' <returns>Count of entries in the Collection</returns>
    ''' <remarks></remarks>
    ReadOnly Property Count() As Integer

    ''' <summary>
    ''' Checks whether the object is available in the collection
    ''' </summary>
    ''' <param name="iKey">Key of the requested item</param>
    ''' <returns>True, if key is available, false otherwise</returns>
    ''' <remarks></remarks>
    Function Contains(ByVal iKey As String) As Boolean

    ''' <summary>
    ''' return an object by index
    ''' </summary>
    ''' <value></value>
    ''' <returns>Object of type ISelPersonalValue</returns>
    ''' <remarks></remarks>
    Default Property Item(ByVal iIndex As Integer) As ISelPersonalValue

    ''' <summary>
    ''' return an object by key
    ''' </summary>
    ''' <value></value>
    ''' <returns>Object of type ISelPersonalValue</returns>
    ''' <remarks></remarks>
    Default Property Item(ByVal iKey As String) As ISelPersonalValue

    ''' <summary>
    ''' clear the collection
    ''' </summary>
    ''' <remarks></remarks>
    Sub Clear()

    ''' <summary>
    ''' Flag to indicate if the maintained favourites are still valid for this selection.
    ''' </summary>
    ''' <value></value>
    ''' <returns>true, if values are valid, false otherwise</returns>
    ''' <remarks>Used for value restricted hierarchies.</remarks>
    Property ValidValues() As Boolean

End Interface


#End Region


#Region "Hierarchy related interfaces"

''' <summary>
''' Interface of HierNodeValue
''' </summary>
''' <remarks></remarks>
''' <history>
''' 06.06.2011: documentation & cleanup
''' </history>
Public Interface ISelHierNodeValue
    Inherits ISelTexts

    ''' <summary>
    ''' Gets and sets the technical name of the node
    ''' </summary>
    ''' <value></value>
    ''' <returns> string (get); void (set)</returns>
    ''' <remarks>The default name equals to the Node vaule (internal format).</remarks>
    Property TechName() As String

    ''' <summary>
    ''' Gets and sets the internal value of the Node
    ''' </summary>
    ''' <value></value>
    ''' <returns>string (get); void (set)</returns>
    ''' <remarks></remarks>
    Property InternalValue() As String

    ''' <summary>
    ''' Gets the node identifier.
    ''' </summary>
    ''' <value></value>
    ''' <returns>string (get)</returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' 05.Aug.2011: Coding
    ''' </history>
    ReadOnly Property NodeKey() As String

    ''' <summary>
    ''' Retrieves the info object name of the node
    ''' </summary>
    ''' <value></value>
    ''' <returns>string (get)</returns>
    ''' <remarks></remarks>
    ReadOnly Property NodeIObjName() As String

    ''' <summary>
    ''' Reads the parent node identifier (only read, values are set by SelHierarchy)
    ''' </summary>
    ''' <value></value>
    ''' <returns>string (get)</returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' 05.Aug.2011: Coding
    ''' </history>
    ReadOnly Property ParentKey() As String

    ''' <summary>
    ''' Returns the information if the node object has children
    ''' </summary>
    ''' <value></value>
    ''' <returns>boolean value True if the node has children, false otherwise </returns>
    ''' <remarks></remarks>
    ReadOnly Property HasChildren() As Boolean

    ''' <summary>
    ''' Reads/sets the child node values 
    ''' </summary>
    ''' <value></value>
    ''' <returns>returns ISelectionValues collection(get); set ISelValues collection (set)</returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' 05.Aug.2011: Coding
    ''' </history>
    Property Children() As ISelHierNodeValues

End Interface

''' <summary>
''' Interface of HierarchyValues
''' </summary>
''' <remarks></remarks>
''' <history>
''' 06.06.2011: documentation & cleanup
''' </history>
Public Interface ISelHierNodeValues
    Inherits IEnumerable

    ''' <summary>
    ''' Adds a selection value to the collection.
    ''' </summary>
    ''' <param name="iSelectionValue">ISelHierNodeValue object </param>
    ''' <remarks></remarks>
    ''' <history>
    ''' 05.Aug.2011: Coding
    ''' </history>
    Sub Add(ByVal iSelectionValue As ISelHierNodeValue)

    ''' <summary>
    ''' Removes an entry from the collection
    ''' </summary>
    ''' <param name="iSelectionValue">SelectionValue to be removed</param>
    ''' <remarks></remarks>
    ''' <history>
    ''' 05.Aug.2011: Coding
    ''' </history>
    Sub Remove(ByVal iSelectionValue As ISelHierNodeValue)

    ''' <summary>
    ''' Provides the count of entries 
    ''' </summary>
    ''' <value></value>
    ''' <returns>number of entries in the collection</returns>
    ''' <remarks></remarks>
    ReadOnly Property Count() As Integer

    ''' <summary>
    ''' Checks if the collection contains a value for the key
    ''' </summary>
    ''' <param name="iKey">Key of the item to be checked</param>
    ''' <returns>boolean value, true if the key exists, false otherwise</returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' 05.Aug.2011: Coding
    ''' </history>
    Function Contains(ByVal iKey As String) As Boolean

    ''' <summary>
    ''' Reads an  ISelHierNodeValue object from the collection - index
    ''' </summary>
    ''' <param name="iIndex">Key to access the collection</param>
    ''' <value></value>
    ''' <returns>ISelHierNodeValue object</returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' 05.Aug.2011: Coding
    ''' </history>
    Default ReadOnly Property Item(ByVal iIndex As Integer) As ISelHierNodeValue

    ''' <summary>
    ''' Reads an  ISelHierNodeValue object from the collection - key
    ''' </summary>
    ''' <param name="iKey">Key to access the collection</param>
    ''' <value></value>
    ''' <returns>ISelHierNodeValue object</returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' 05.Aug.2011: Coding
    ''' </history>
    Default ReadOnly Property Item(ByVal iKey As String) As ISelHierNodeValue

End Interface

''' <summary>
''' Interface of HierarchySelPersonalValue
''' </summary>
''' <remarks></remarks>
''' <history>
''' 06.06.2011: documentation & cleanup
''' </history>
Public Interface ISelHierPersonalValue
    Inherits ISelPersonalValue

    ''' <summary>
    ''' The no unique value
    ''' </summary>
    ''' <value></value>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Property NotUniqueValue() As String

End Interface

''' <summary>
''' Interface of HierarchySelPersonalValueS
''' </summary>
''' <remarks></remarks>
''' <history>
''' 06.06.2011: documentation & cleanup
''' </history>
Public Interface ISelHierPersonalValues
    Inherits IEnumerable

    ''' <summary>
    ''' Adds a personal value to the Collection
    ''' </summary>
    ''' <param name="iPersonalValue">PersonalValue to be added</param>
    ''' <remarks></remarks>
    Sub Add(ByVal iPersonalValue As ISelHierPersonalValue)

    ''' <summary>
    ''' Removes a personal value to the Collection
    ''' </summary>
    ''' <param name="iPersonalValue">PersonalValue to be removed</param>
    ''' <remarks></remarks>
    Sub Remove(ByVal iPersonalValue As ISelHierPersonalValue)

    ''' <summary>
    '''  Provides the count of entries 
    ''' </summary>
    ''' <value></value>
    ''' <returns>number of entries in the collection</returns>
    ''' <remarks></remarks>
    ReadOnly Property Count() As Integer

    ''' <summary>
    ''' Checks if the collection contains a value for the key
    ''' </summary>
    ''' <param name="iKey">Key of the item to be checked</param>
    ''' <value></value>
    ''' <returns>Boolean value, true if the key exists, false otherwise</returns>
    ''' <remarks></remarks>
    Function Contains(ByVal iKey As String) As Boolean

    ''' <summary>
    ''' Reads an  SelHierPersonalValue object from the collection - index
    ''' </summary>
    ''' <param name="iIndex">Key to access the collection</param>
    ''' <value></value>
    ''' <returns>ISelHierPersonalValue object</returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' 05.Aug.2011: Coding
    ''' </history>
    Default Property Item(ByVal iIndex As Integer) As ISelHierPersonalValue

    ''' <summary>
    ''' Reads an  SelHierPersonalValue object from the collection - key
    ''' </summary>
    ''' <param name="iKey">Key to access the collection</param>
    ''' <value></value>
    ''' <returns>ISelHierPersonalValue object</returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' 05.Aug.2011: Coding
    ''' </history>
    Default Property Item(ByVal iKey As String) As ISelHierPersonalValue

End Interface


''' <summary>
''' Interface of HierarchySelectionCondition
''' </summary>
''' <remarks></remarks>
''' <history>
''' 07.06.2011: Coding
''' 02.01.2012: Time dependent hierarchies changes
''' </history>
Public Interface ISelHierSelectionCondition
    Inherits ISelSelectionCondition

    ''' <summary>
    ''' Gets and sets the parent node identifier
    ''' </summary>
    ''' <value></value>
    ''' <returns>string (get); void (set)</returns>
    ''' <remarks></remarks>
    Property ParentNodeId() As String

    ''' <summary>
    ''' Gets and sets the maximum search level
    ''' </summary>
    ''' <value></value>
    ''' <returns>value of maximum search level (get); void (set)</returns>
    ''' <remarks></remarks>
    Property MaxSearchLevel() As Integer

    ''' <summary>
    ''' Gets and sets parameter if the values should be searched in the description.
    ''' </summary>
    ''' <value></value>
    ''' <returns>boolean true, if search in the text, false otherwise</returns>
    ''' <remarks></remarks>
    Property SearchInText() As Boolean

    ''' <summary>
    ''' Gets and sets parameter if the values should be searched in the key.
    ''' </summary>
    ''' <value></value>
    ''' <returns>boolean true, if search in the key, false otherwise</returns>
    ''' <remarks></remarks>
    Property SearchInKey() As Boolean

    ''' <summary>
    ''' Gets and sets parameter 
    ''' </summary>
    ''' <value></value>
    ''' <returns>boolean true, to get the tree, false otherwise</returns>
    ''' <remarks></remarks>
    Property GetTree() As Boolean

End Interface

''' <summary>
''' Interface of HierSelectionConditions
''' </summary>
''' <remarks></remarks>
''' <history>
''' 07.06.2011: coding
''' </history>
Public Interface ISelHierSelectionConditions
    Inherits ISelSelectionConditions

    ''' <summary>
    ''' Method to add the selection condition items into the collection
    ''' </summary>
    ''' <param name="iSelectionValue">SelectionCondition item to be added</param>
    ''' <remarks></remarks>
    ''' <history>
    ''' 07.Jun. 2011: Coding
    ''' </history>
    Sub Add(ByVal iSelectionValue As ISelHierSelectionCondition)

    ''' <summary>
    ''' Method to remove an item from the collection
    ''' </summary>
    ''' <param name="iSelectionValue">SelectionCondition item to be removed from the collection</param>
    ''' <remarks></remarks>
    ''' <history>
    ''' 07.Jun. 2011: Coding
    ''' </history>
    Sub Remove(ByVal iSelectionValue As ISelHierSelectionCondition)

    ''' <summary>
    ''' This property returns the number of items in the collection
    ''' </summary>
    ''' <value></value>
    ''' <returns>number of items in the collection(integer))</returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' 07.Jun. 2011: Coding
    ''' </history>
    ReadOnly Property Count() As Integer

    ''' <summary>
    ''' Method to check if the item is present in the collection
    ''' </summary>
    ''' <param name="iKey">key of the item to be checked</param>
    ''' <value></value>
    ''' <returns>boolean value, true if the key exists, false otherwise</returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' 07.Jun. 2011: Coding
    ''' </history>
    Function Contains(ByVal iKey As String) As Boolean

    ''' <summary>
    ''' Method to retrieve the selection condition item from the collection - using key
    ''' </summary>
    ''' <param name="iKey">key of the item to be retrieved from the collection</param>
    ''' <value></value>
    ''' <returns>boolean value, true if the key exists, false otherwise</returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' 07.Jun. 2011: Coding
    ''' </history>
    Default Property Item(ByVal iKey As String) As ISelHierSelectionCondition

    ''' <summary>
    ''' Method to retrieve the selection condition item from the collection - using index
    ''' </summary>
    ''' <param name="iIndex">value of the index in the collection</param>
    ''' <value></value>
    ''' <returns>Selection condition item</returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' 07.Jun. 2011: Coding
    ''' </history>
    Default Property Item(ByVal iIndex As Integer) As ISelHierSelectionCondition


End Interface

''' <summary>
''' Interface of HierarchyList
''' </summary>
''' <remarks>
''' 06.06.2011: documentation & cleanup
''' </remarks>
Public Interface ISelHierarchies
    Inherits IEnumerable

    ''' <summary>
    ''' Adds a hierarchy to the collection
    ''' </summary>
    ''' <param name="iHierarchy">hierarchy to be added</param>
    ''' <returns>Position of the added hierarchy</returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' 07.Jun. 2011: Coding
    ''' </history>
    Function Add(ByVal iHierarchy As ISelHierarchy) As Integer

    ''' <summary>
    ''' Checks if there is already a hierarchy with the given Id
    ''' </summary>
    ''' <param name="iKey">Key of the item to be checked</param>
    ''' <value></value>
    ''' <returns>boolean value, true if the key exists, false otherwise</returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' 07.Jun. 2011: Coding
    ''' </history>
    Function Contains(ByVal iKey As String) As Boolean

    ''' <summary>
    ''' Reads the hierarchy - index
    ''' </summary>
    ''' <param name="iIndex">Key to access the collection</param>
    ''' <value></value>
    ''' <returns>ISelHierarchy object</returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' 07.Jun. 2011: Coding
    ''' </history>
    Default Property Item(ByVal iIndex As Integer) As ISelHierarchy

    ''' <summary>
    ''' Reads the hierarchy - key
    ''' </summary>
    ''' <param name="iKey">key to access the collection</param>
    ''' <value></value>
    ''' <returns>ISelHierarchy object</returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' 07.Jun. 2011: Coding
    ''' </history>
    Default Property Item(ByVal iKey As String) As ISelHierarchy

    ''' <summary>
    ''' Method to create a new hierarchy object
    ''' </summary>
    ''' <param name="iHierName">Name of the Hierarchy</param>
    ''' <param name="iHierVersion"> Version of the hierarchy</param>
    ''' <param name="iHierDateTo">Last change date of the hierarchy</param>
    ''' <returns>Instance of Hierarchy Object</returns>
    ''' <remarks></remarks>
    Function CreateHierarchy(ByVal iHierName As String, ByVal iHierVersion As String, ByVal iHierDateTo As String) As ISelHierarchy

    ''' <summary>
    ''' Method to clear the collection
    ''' </summary>
    ''' <remarks></remarks>
    ''' <history>
    ''' 07.Jun. 2011: Coding
    ''' </history>
    Sub Clear()

    ''' <summary>
    ''' Returns the number of hierarchies corresponding to an info object.
    ''' </summary>
    ''' <value></value>
    ''' <returns>number of hierarchies (integer)</returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' 07.Jun. 2011: Coding
    ''' </history>
    ReadOnly Property Count() As Integer


End Interface

''' <summary>
''' Interface of Hierarchy
''' </summary>
''' <remarks></remarks>
''' <history>
''' 06.06.2011: documentation & cleanup
''' </history>
Public Interface ISelHierarchy
    Inherits ISelTexts

    ''' <summary>
    ''' Provides the hierarchy Id
    ''' </summary>
    ''' <value></value>
    ''' <returns>The hierarchy id</returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' 03.Jan.2012: Time Dependency Changes
    ''' </history>
    Property HierId() As String

    ''' <summary>
    ''' Provides the hierarchy SID
    ''' </summary>
    ''' <value></value>
    ''' <returns>The hierarchy SID</returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' 03.Jan.2012: Time Dependency Changes
    ''' </history>
    Property HierSID() As String

    ''' <summary>
    ''' Provides the hierarchy SVER
    ''' </summary>
    ''' <value></value>
    ''' <returns>The hierarchy SVER</returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' 03.Jan.2012: Time Dependency Changes
    ''' </history>
    Property HierSVER() As String

    ''' <summary>
    ''' Tech name of the Hierarchy
    ''' </summary>
    ''' <value></value>
    ''' <returns>The technical name of the hierarchy</returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    Property TechName() As String

    ''' <summary>
    ''' Hierarchy Version of the Hierarchy
    ''' </summary>
    ''' <value></value>
    ''' <returns>The hierarchy version</returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    Property Version() As String

    ''' <summary>
    ''' Last Change Date of the Hierarchy
    ''' </summary>
    ''' <value></value>
    ''' <returns>The hierarchy last change date</returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    Property DateTo() As String

    ''' <summary>
    ''' External Format for the last change date of the Hierarchy
    ''' </summary>
    ''' <value></value>
    ''' <returns>The hierarchy last change date</returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    Property DateToExt() As String

    ''' <summary>
    ''' Version flag of the Hierarchy
    ''' </summary>
    ''' <value></value>
    ''' <returns>boolean value specifying if the selected hierarchy is standard hierarchy ('X') or not </returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    Property IsStandard() As Boolean

End Interface

#End Region
