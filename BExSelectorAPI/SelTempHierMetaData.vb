' Implements ISelGetMetaData for a temporary hierarchy, where the only real work is loading and
' showing values. LoadValues builds a fresh SelHierValues and has a SelGetMetaData fill it; that
' source is created once per instance over a new SelRfcInterface. The result is kept in pValues,
' which Values returns and BindValues attaches to a DataGrid. Of the Supports properties, only
' SupportsValues answers Yes, so callers that check them first stay off the other members, which
' do nothing or return their type's default. LoadValues therefore has to run before BindValues or
' Values give anything useful.
Option Explicit On 

Imports System
Imports System.Windows.Forms

'====================================================================================
'External Class
' Incorporates support for temp hierarchy
' Implementation currently just delegates to another class
' Provides additional binding function and kind of crippled behaviour
'====================================================================================
Public Class SelTempHierMetaData
  Implements ISelGetMetaData

  ''' <summary>
  ''' Set only by LoadValues; it is Nothing until then and is replaced by a new object on every
  ''' load.
  ''' </summary>
  Private pValues As ISelSelectionValues
  ''' <summary>
  ''' Created in the constructor and reused by every load of this instance.
  ''' </summary>
  Private pHierSource As SelGetMetaData

  Public Sub New()
    pHierSource = New SelGetMetaData(New SelRfcInterface)
  End Sub

  '**********************************************************************************
  'EXTERNAL  PROPERTIES
  '**********************************************************************************
  Public ReadOnly Property SupportsAttributes() As SELTSupport Implements ISelGetMetaData.SupportsAttributes
    Get
      ' Capability answers for callers; among the Supports properties that name a value, only
      ' SupportsValues returns Yes.
      Return SELTSupport.No
    End Get
  End Property
  '**********************************************************************************
  'Favourites
  Public ReadOnly Property SupportsFavourites() As SELTSupport Implements ISelGetMetaData.SupportsFavourites
    Get
      Return SELTSupport.No
    End Get
  End Property

  Public ReadOnly Property SupportsHierNodes() As SELTSupport Implements ISelGetMetaData.SupportsHierNodes
    Get
      Return SELTSupport.No
    End Get
  End Property

  Public ReadOnly Property SupportsHierSearch() As SELTSupport Implements ISelGetMetaData.SupportsHierSearch
    Get
      Return SELTSupport.No
    End Get
  End Property

  Public ReadOnly Property SupportsHistory() As SELTSupport Implements ISelGetMetaData.SupportsHistory
    Get
      Return SELTSupport.No
    End Get
  End Property

  Public ReadOnly Property SupportsSearch() As SELTSupport Implements ISelGetMetaData.SupportsSearch
    Get
      Return SELTSupport.No
    End Get
  End Property

  Public ReadOnly Property SupportsSettings() As SELTSupport Implements ISelGetMetaData.SupportsSettings
    Get
      Return SELTSupport.No
    End Get
  End Property

  Public ReadOnly Property SupportsThreading() As Boolean Implements ISelGetMetaData.SupportsThreading
    Get
      Return False
    End Get
  End Property

  Public ReadOnly Property SupportsValidations() As SELTSupport Implements ISelGetMetaData.SupportsValidations
    Get
      Return SELTSupport.No
    End Get
  End Property

  Public ReadOnly Property SupportsValues() As SELTSupport Implements ISelGetMetaData.SupportsValues
    Get
      ' The single Yes, matching LoadValues, BindValues and Values as the members that do real
      ' work.
      Return SELTSupport.Yes
    End Get
  End Property
  Public ReadOnly Property SupportsVariables() As SELTSupport Implements ISelGetMetaData.SupportsVariables
    Get
      Return SELTSupport.No
    End Get
  End Property

  '**********************************************************************************
  'EXTERNAL  FUNCTIONS
  '**********************************************************************************
  Public Function LoadInfoObject(ByVal iInfoObjectName As String, _
                                 ByVal cInfoObject As ISelInfoObject _
                                 ) As SELTProcessResult Implements ISelGetMetaData.LoadInfoObject
    ' Returns Abort without touching cInfoObject, so the info object is not filled from this
    ' source.
    Return SELTProcessResult.Abort
  End Function
  Public Sub LoadValues(ByVal iInfoObject As ISelInfoObject, _
                        ByVal iSelectionConditions As ISelSelectionConditions, _
                        ByVal iSelectedAttributes As ISelAttributes, _
                        Optional ByVal iReturnValues As Boolean = False) Implements ISelGetMetaData.LoadValues

    ' Only iInfoObject affects the load: the conditions, attributes and iReturnValues are not
    ' passed on, and each call starts from a new collection that replaces the previous one.
    pValues = New SelHierValues("dummy")
    ' pValues holds the object through ISelSelectionValues, so it is cast back to SelHierValues
    ' for the fill call.
    pHierSource.LoadValuesForTempHierarchy(iInfoObject, CType(pValues, SelHierValues))

  End Sub

  'Simple Data grid to display the wanted columns
  'HACK because we can't access dataproperty
  Public Sub BindValues(ByVal cDataGrid As DataGrid, ByVal iInfoObject As ISelInfoObject) Implements ISelGetMetaData.BindValues
    ' Binds the whole collection object with an empty data member, so the grid lists its entries;
    ' before LoadValues has run, pValues is Nothing.
    cDataGrid.SetDataBinding(pValues, "")

    Dim lSpace As Int32 = 0
    Dim columnIntValue As New DataGridTextBoxColumn
    Dim columnTechName As New DataGridTextBoxColumn
    Dim columnDisplayText As New DataGridTextBoxColumn
    ' Starts as the divisor 2 and is later overwritten with the computed column width, so one
    ' variable serves both purposes.
    Dim iWidthPercentage As Int32 = 2

    Dim dataGridTableStyle1 As New DataGridTableStyle()
    ' The grid applies a table style only when its MappingName matches the bound list's name, here
    ' the class name of the loaded values.
    dataGridTableStyle1.MappingName = "SelHierValues"
    columnIntValue.HeaderText = SELTexts.Key
    ' Each column's MappingName names a property of the bound entries, and its header text comes
    ' from SELTexts.
    columnIntValue.MappingName = "InternalValue"
    columnTechName.HeaderText = SELTexts.Value
    columnTechName.MappingName = "TechName"
    columnDisplayText.HeaderText = SELTexts.DisplayText
    columnDisplayText.MappingName = "DisplayText"
    'RowHeaderWith in Pixel
    lSpace = dataGridTableStyle1.RowHeaderWidth() + 10
    ' For a grid 430 pixels wide with a row header of 35, lSpace is 45 and each visible column
    ' gets (430 - 45) / 2 = 192.5, which CType rounds to 192.
    iWidthPercentage = CType(((cDataGrid.Width - lSpace) / iWidthPercentage), Int32)
    ' Width 0 keeps the internal value column bound but hidden, so the two other columns share the
    ' space.
    columnIntValue.Width = 0
    columnTechName.Width = iWidthPercentage
    columnDisplayText.Width = iWidthPercentage

    ' Clearing first leaves exactly these three styles in this order, and the grid's styles are
    ' cleared too, so repeated calls do not stack styles.
    dataGridTableStyle1.GridColumnStyles.Clear()
    dataGridTableStyle1.GridColumnStyles.Add(columnIntValue)
    dataGridTableStyle1.GridColumnStyles.Add(columnTechName)
    dataGridTableStyle1.GridColumnStyles.Add(columnDisplayText)
    cDataGrid.TableStyles.Clear()
    cDataGrid.TableStyles.Add(dataGridTableStyle1)
  End Sub

  ''' <summary>
  ''' Nothing until LoadValues has run.
  ''' </summary>
  Public ReadOnly Property Values() As ISelSelectionValues Implements ISelGetMetaData.Values
    Get
      Return pValues
    End Get
  End Property

  ''' <summary>
  ''' No favourites are kept, so the call returns without any effect.
  ''' </summary>
  Public Sub DeleteFavourites(ByVal iInfoObject As ISelInfoObject,
                       ByVal iDeleteValues As ISelPersonalValues,
                       Optional ByVal iValueSetType As String = "F",
                       Optional ByVal iValueSetId As String = Nothing) _
                       Implements ISelGetMetaData.DeleteFavourites
    'No Favourites
  End Sub

  ''' <summary>
  ''' Getters and functions whose body is only a comment return their type's default: Nothing for
  ''' objects and False for Boolean.
  ''' </summary>
  Public ReadOnly Property Favourites() As ISelPersonalValues Implements ISelGetMetaData.Favourites
    Get
      'not supported
    End Get
  End Property

  ''' <summary>
  ''' By that rule FetchValues always reports False.
  ''' </summary>
  Public Function FetchValues(ByVal iInfoObjectName As String) As Boolean Implements ISelGetMetaData.FetchValues
    'not supported
  End Function

  Public ReadOnly Property HierNodeValues() As ISelHierNodeValues Implements ISelGetMetaData.HierNodeValues
    Get
      'not supported
    End Get
  End Property

  Public ReadOnly Property HierSearchResults() As ISelSelectionValues Implements ISelGetMetaData.HierSearchResults
    Get
      'not supported
    End Get
  End Property

  Public ReadOnly Property History() As ISelPersonalValues Implements ISelGetMetaData.History
    Get
      'not supported
    End Get
  End Property

  ''' <summary>
  ''' Yields the default SELTProcessResult value, not the explicit Abort that LoadInfoObject
  ''' returns.
  ''' </summary>
  Public Function LoadHierarchies(ByVal iInfoObjectName As String, _
                           ByVal cHierarchies As ISelHierarchies) As SELTProcessResult Implements ISelGetMetaData.LoadHierarchies
    'not supported
  End Function

  Public Sub LoadSettings(ByVal cInfoObject As ISelInfoObject) Implements ISelGetMetaData.LoadSettings
    'not supported
  End Sub

  Public Function MergeValues() As Boolean Implements ISelGetMetaData.MergeValues
    'not supported
  End Function

  Public Sub SaveFavourites(ByVal iInfoObject As ISelInfoObject, _
                           Optional ByVal iValueSetType As String = "F") Implements ISelGetMetaData.SaveFavourites
    'not supported
  End Sub

  Public Sub SaveUserFavourites(ByVal iInfoObject As ISelInfoObject, _
                            ByVal iPersonalValues As ISelPersonalValues, _
                            ByVal iValueSetId As String, _
                            ByVal iValueSetText As String) Implements ISelGetMetaData.SaveUserFavourites
    'Not supported
  End Sub

  Public Sub SaveHistory(ByVal iInfoObject As ISelInfoObject) Implements ISelGetMetaData.SaveHistory
    'Not supported
  End Sub

  Public Sub SaveSettings(ByVal iInfoObject As ISelInfoObject) Implements ISelGetMetaData.SaveSettings
    'Not supported
  End Sub

  Public ReadOnly Property SearchResults() As ISelSelectionValues Implements ISelGetMetaData.SearchResults
    Get
      'Not supported
    End Get
  End Property

  ''' <summary>
  ''' iSelValues is ByRef but comes back as it was passed in.
  ''' </summary>
  Public Sub ValidateHierSelections(ByVal iInfoObject As ISelInfoObject, _
                                    ByVal iHierarchy As ISelHierarchy, _
                                    ByRef iSelValues As ISelFullSelectedValues _
                                    ) Implements ISelGetMetaData.ValidateHierSelections
    'not supported
  End Sub

  '********************************************************************************
  'Should not be called by client
  '********************************************************************************
  Public Sub LoadChildNodes(ByVal iInfoObject As ISelInfoObject, _
                            ByVal cParentNode As ISelHierNodeValue, _
                            ByVal iSelectionConditions As ISelSelectionConditions) _
                            Implements ISelGetMetaData.LoadChildNodes
    'Not supported
  End Sub
    ''' <summary>
    ''' None of the search or hierarchy loaders fills anything, so SearchResults and
    ''' HierSearchResults stay Nothing.
    ''' </summary>
    Public Sub LoadHierSearchResults(ByVal iInfoObject As ISelInfoObject,
                                 ByVal iSelectionConditions As ISelHierSelectionConditions,
                                 ByVal iSelectedAttributes As ISelAttributes,
                                 ByVal iHierarchy As ISelHierarchy) Implements ISelGetMetaData.LoadHierSearchResults
      'not supported
    End Sub

    Public Sub LoadSearchResults(ByVal iInfoObject As ISelInfoObject,
                                 ByVal iSelectionConditions As ISelSelectionConditions,
                                 ByVal iSelectedAttributes As ISelAttributes,
                                 Optional ByVal iReturnValues As Boolean = False) Implements ISelGetMetaData.LoadSearchResults
      'not supported
    End Sub

    Public Sub LoadVariables(ByVal iInfoObject As ISelInfoObject) Implements ISelGetMetaData.LoadVariables
      'not supported
    End Sub

    Public Sub LoadFavourites(ByVal cInfoObject As ISelInfoObject,
                              ByVal iSelConditions() As SelPersFilterCondition,
                              Optional ByVal iValueSetType As String = "F") Implements ISelGetMetaData.LoadFavourites
      'Not supported
    End Sub

    Public Sub LoadHistory(ByVal cInfoObject As ISelInfoObject,
                           ByVal iSelConditions() As SelPersFilterCondition) Implements ISelGetMetaData.LoadHistory
      'Not supported
    End Sub

    Public Function LoadFavouriteChildren(ByVal cInfoObject As ISelInfoObject,
                                          ByVal iSelConditions() As SelPersFilterCondition,
                                          ByVal iValueSetId As String) As ISelPersonalValues _
                                              Implements ISelGetMetaData.LoadFavouriteChildren
      'Not supported
    End Function

    Public Sub LoadHierNodes(ByVal iInfoObject As ISelInfoObject,
                             ByVal iHierachy As ISelHierarchy,
                             ByVal iSelectionConditions As ISelSelectionConditions,
                             Optional ByVal iReturnValues As Boolean = False,
                             Optional ByVal iWithRestNodes As Boolean = False) Implements ISelGetMetaData.LoadHierNodes
      'Not supported
    End Sub

    ''' <summary>
    ''' Returns Nothing explicitly, the same result the empty getters give by default.
    ''' </summary>
    Public ReadOnly Property Variables() As ISelVariables Implements ISelGetMetaData.Variables
      Get
        'Not supported
        Return Nothing
      End Get
    End Property

    Public Function CreateNewVariable() As dramevel.bi.et.selector.api.ISelVariable Implements dramevel.bi.et.selector.api.ISelGetMetaData.CreateNewVariable
      'Not supported
      Return Nothing
    End Function


    Public ReadOnly Property HierHistory() As dramevel.bi.et.selector.api.ISelPersonalValues Implements dramevel.bi.et.selector.api.ISelGetMetaData.HierHistory
      Get
        'Not supported
      End Get
    End Property

    Public Sub LoadHierHistory(ByVal cInfoObject As dramevel.bi.et.selector.api.ISelInfoObject, ByVal iHierarchy As dramevel.bi.et.selector.api.ISelHierarchy, ByVal iSelConditions() As dramevel.bi.et.selector.api.SelPersFilterCondition) Implements dramevel.bi.et.selector.api.ISelGetMetaData.LoadHierHistory
      'Not supported
    End Sub

    Public Sub SaveHierHistory(ByVal iInfoObject As dramevel.bi.et.selector.api.ISelInfoObject, ByVal iHierarchy As dramevel.bi.et.selector.api.ISelHierarchy) Implements dramevel.bi.et.selector.api.ISelGetMetaData.SaveHierHistory
      'Not supported
    End Sub

    ''' <summary>
    ''' Without a Return it yields SELTSupport's default value; the other Supports properties name
    ''' their value explicitly.
    ''' </summary>
    Public ReadOnly Property SupportsHierHistory() As dramevel.bi.et.selector.api.SELTSupport Implements dramevel.bi.et.selector.api.ISelGetMetaData.SupportsHierHistory
      Get
        'Not supported
      End Get
    End Property

    ''' <summary>
    ''' Every ByRef output, eErrorString included, comes back unchanged.
    ''' </summary>
    Public Sub ValidateInputString(ByVal iStringValue As String,
                                   ByVal iInfoObject As dramevel.bi.et.selector.api.ISelInfoObject,
                                   ByVal iHierarchy As dramevel.bi.et.selector.api.ISelHierarchy,
                                   ByRef eSelValues As dramevel.bi.et.selector.api.ISelFullSelectedValues,
                                   ByRef eErrorValues As dramevel.bi.et.selector.api.ISelFullSelectedValues,
                                   ByRef eErrorString As String) Implements dramevel.bi.et.selector.api.ISelGetMetaData.ValidateInputString
      'Not supported
    End Sub

    Public Sub ValidateVariableValues(ByVal iVariables As dramevel.bi.et.selector.api.ISelVariables,
                                      ByVal iInfoObject As dramevel.bi.et.selector.api.ISelInfoObject,
                                      ByRef eSelValues As dramevel.bi.et.selector.api.ISelFullSelectedValues) Implements dramevel.bi.et.selector.api.ISelGetMetaData.ValidateVariableValues
      'Not supported
    End Sub
    ''' <summary>
    ''' eSelValues comes back unchanged.
    ''' </summary>
    Public Sub GetValuesForVariables(ByVal iInfoObject As ISelInfoObject,
                                      ByVal iVariables As ISelVariables,
                                      ByRef eSelValues As ISelFullSelectedValues) Implements ISelGetMetaData.GetValuesForVariables
      'Not supported
    End Sub
    Public ReadOnly Property SupportsContextFreeVariableConversion() As SELTSupport Implements ISelGetMetaData.SupportsContextFreeVariableConversion
      Get
        Return SELTSupport.No
      End Get
    End Property

  End Class
