' Offers a selector metadata provider whose only value list is the set of hierarchies for one info
' object. LoadValues asks a SelGetMetaData, built over an RFC interface, for those hierarchies and
' turns each one into a SelHierValue kept in pValues. BindValues and the Values property both read
' that same pValues, so LoadValues must run first or they see Nothing. SupportsValues reports Yes
' and the other capability properties report No or False. The favourites, history, search and
' variable properties return Nothing.
Imports dramevel.bi.et.selector.comm
Imports System.Windows.Forms

Public Class SelHierMetaData
  Implements ISelGetMetaData
  ''' <summary>
  ''' Hierarchy list shared by LoadValues, BindValues and Values; it is Nothing until the first
  ''' LoadValues call and is replaced on each later call, not cleared.
  ''' </summary>
  Private pValues As ISelSelectionValues
  ''' <summary>
  ''' Hierarchy reader created once in the constructor and reused by every LoadValues call.
  ''' </summary>
  Private pHierSource As SelGetMetaData

  Public Sub New()
    ' Each SelHierMetaData gets its own reader wrapping its own new SelRfcInterface, so instances
    ' share no connection object.
    pHierSource = New SelGetMetaData(New SelRfcInterface)
  End Sub

  ''' <summary>
  ''' The Supports properties tell the calling selector which features it may use; this provider
  ''' offers only the plain value list.
  ''' </summary>
  Public ReadOnly Property SupportsAttributes() As dramevel.bi.et.selector.api.SELTSupport Implements dramevel.bi.et.selector.api.ISelGetMetaData.SupportsAttributes
    Get
      Return SELTSupport.No
    End Get
  End Property

  Public ReadOnly Property SupportsFavourites() As dramevel.bi.et.selector.api.SELTSupport Implements dramevel.bi.et.selector.api.ISelGetMetaData.SupportsFavourites
    Get
      Return SELTSupport.No
    End Get
  End Property

  Public ReadOnly Property SupportsHierNodes() As dramevel.bi.et.selector.api.SELTSupport Implements dramevel.bi.et.selector.api.ISelGetMetaData.SupportsHierNodes
    Get
      Return SELTSupport.No
    End Get
  End Property

  Public ReadOnly Property SupportsHierSearch() As dramevel.bi.et.selector.api.SELTSupport Implements dramevel.bi.et.selector.api.ISelGetMetaData.SupportsHierSearch
    Get
      Return SELTSupport.No
    End Get
  End Property

  Public ReadOnly Property SupportsHistory() As dramevel.bi.et.selector.api.SELTSupport Implements dramevel.bi.et.selector.api.ISelGetMetaData.SupportsHistory
    Get
      Return SELTSupport.No
    End Get
  End Property

  Public ReadOnly Property SupportsSearch() As dramevel.bi.et.selector.api.SELTSupport Implements dramevel.bi.et.selector.api.ISelGetMetaData.SupportsSearch
    Get
      Return SELTSupport.No
    End Get
  End Property

  Public ReadOnly Property SupportsSettings() As dramevel.bi.et.selector.api.SELTSupport Implements dramevel.bi.et.selector.api.ISelGetMetaData.SupportsSettings
    Get
      Return SELTSupport.No
    End Get
  End Property

  ''' <summary>
  ''' Unlike the other flags this is a Boolean, not a SELTSupport, so it reports False rather than
  ''' No.
  ''' </summary>
  Public ReadOnly Property SupportsThreading() As Boolean Implements ISelGetMetaData.SupportsThreading
    Get
      Return False
    End Get
  End Property

  Public ReadOnly Property SupportsValidations() As dramevel.bi.et.selector.api.SELTSupport Implements dramevel.bi.et.selector.api.ISelGetMetaData.SupportsValidations
    Get
      Return SELTSupport.No
    End Get
  End Property

  ''' <summary>
  ''' Yes because LoadValues, BindValues and Values together fill, show and expose the hierarchy
  ''' list.
  ''' </summary>
  Public ReadOnly Property SupportsValues() As dramevel.bi.et.selector.api.SELTSupport Implements dramevel.bi.et.selector.api.ISelGetMetaData.SupportsValues
    Get
      Return SELTSupport.Yes
    End Get
  End Property

  Public ReadOnly Property SupportsVariables() As dramevel.bi.et.selector.api.SELTSupport Implements dramevel.bi.et.selector.api.ISelGetMetaData.SupportsVariables
    Get
      Return SELTSupport.No
    End Get
  End Property

  ''' <summary>
  ''' Loads nothing into cInfoObject and returns ProcessDefault.
  ''' </summary>
  Public Function LoadInfoObject(ByVal iInfoObjectName As String, ByVal cInfoObject As dramevel.bi.et.selector.api.ISelInfoObject) As dramevel.bi.et.selector.api.SELTProcessResult Implements dramevel.bi.et.selector.api.ISelGetMetaData.LoadInfoObject
    Return SELTProcessResult.ProcessDefault
  End Function

  ''' <summary>
  ''' Only iInfoObject.TechName is read, so iInfoObject must not be Nothing; the selection
  ''' conditions, attributes and iReturnValues argument have no effect on the result.
  ''' </summary>
  Public Sub LoadValues(ByVal iInfoObject As dramevel.bi.et.selector.api.ISelInfoObject, ByVal iSelectionConditions As dramevel.bi.et.selector.api.ISelSelectionConditions, ByVal iSelectedAttributes As dramevel.bi.et.selector.api.ISelAttributes, Optional ByVal iReturnValues As Boolean = False) Implements dramevel.bi.et.selector.api.ISelGetMetaData.LoadValues
    ' A fresh collection per call, filled in place by pHierSource, so hierarchies from an earlier
    ' call never carry over.
    Dim hHierarchies As ISelHierarchies = New SelHierarchies
    Dim hValue As SelHierValue
    Dim hHierarchy As ISelHierarchy

    ' pValues is replaced before loading, so any list obtained earlier through Values keeps the
    ' old entries while Values now returns the new, possibly empty, list.
    pValues = New SelHierValues

    ' The hierarchies are looked up by the info object's technical name; if none come back,
    ' pValues stays empty but not Nothing.
    pHierSource.LoadHierarchies(iInfoObject.TechName, hHierarchies)

    For Each hHierarchy In hHierarchies
      hValue = New SelHierValue
      ' The hierarchy's technical name becomes the value's TechName and its display text becomes
      ' the value's Text.
      hValue.TechName = hHierarchy.TechName
      hValue.Text = hHierarchy.DisplayText
      ' Skips a value whose TechName is already present, so the first hierarchy with a given name
      ' wins: hierarchies named A, B, A yield two values, A and B, and A keeps the text of the
      ' first A.
      If Not pValues.Contains(hValue.TechName) Then
        pValues.Add(hValue)
      End If
    Next 'hHierarchy

  End Sub

  ''' <summary>
  ''' Binds the grid to the list from the last LoadValues call, so LoadValues must come first;
  ''' iInfoObject is not read.
  ''' </summary>
  Public Sub BindValues(ByVal cDataGrid As System.Windows.Forms.DataGrid, ByVal iInfoObject As dramevel.bi.et.selector.api.ISelInfoObject) Implements dramevel.bi.et.selector.api.ISelGetMetaData.BindValues
    ' An empty data member binds the grid to the pValues list itself rather than to a member of
    ' it.
    cDataGrid.SetDataBinding(pValues, "")

    Dim hSize As Integer
    Dim hColumns As Integer
    Dim keyColumn As DataGridTextBoxColumn = New DataGridTextBoxColumn
    Dim valueColumn As DataGridTextBoxColumn = New DataGridTextBoxColumn
    Dim textColumn As DataGridTextBoxColumn = New DataGridTextBoxColumn
    ' Two, not three, because the key column is hidden and only the value and text columns share
    ' the width.
    hColumns = 2
    Dim tableStyle As DataGridTableStyle = New DataGridTableStyle
    ' The DataGrid applies a table style whose MappingName matches the bound list's type name, so
    ' this string has to stay equal to the name of the pValues class.
    tableStyle.MappingName = "SelHierValues"
    keyColumn.HeaderText = SELTexts.Key
    ' Each column's MappingName must name a public property of the items in pValues; a name with
    ' no such property leaves that column unmatched.
    keyColumn.MappingName = "InternalValue"
    valueColumn.HeaderText = SELTexts.Value
    valueColumn.MappingName = "TechName"
    textColumn.HeaderText = SELTexts.DisplayText
    textColumn.MappingName = "DisplayText"
    ' The "/" gives a Double and CInt rounds to the nearest even whole number. Example: a grid 400
    ' wide with a 35 row header gives (400 - 35 - 10) / 2 = 177.5, which rounds to 178 for each
    ' visible column.
    hSize = CInt(((cDataGrid.Width - tableStyle.RowHeaderWidth) - 10) / hColumns)
    ' Width 0 keeps the key column in the style, and so in the binding, while hiding it from the
    ' user.
    keyColumn.Width = 0
    valueColumn.Width = hSize
    textColumn.Width = hSize
    tableStyle.GridColumnStyles.Clear()
    tableStyle.GridColumnStyles.Add(keyColumn)
    tableStyle.GridColumnStyles.Add(valueColumn)
    tableStyle.GridColumnStyles.Add(textColumn)
    ' Removing the old styles lets BindValues run again on the same grid; adding a second style
    ' with the same MappingName would make the TableStyles collection throw.
    cDataGrid.TableStyles.Clear()
    cDataGrid.TableStyles.Add(tableStyle)
  End Sub

  ''' <summary>
  ''' Returns the list built by the last LoadValues call, or Nothing before the first call.
  ''' </summary>
  Public ReadOnly Property Values() As dramevel.bi.et.selector.api.ISelSelectionValues Implements dramevel.bi.et.selector.api.ISelGetMetaData.Values
    Get
      Return pValues
    End Get
  End Property

  Public Sub DeleteFavourites(ByVal iInfoObject As dramevel.bi.et.selector.api.ISelInfoObject, ByVal iDeleteValues As dramevel.bi.et.selector.api.ISelPersonalValues, Optional ByVal iValueSetType As String = "F", Optional ByVal iValueSetId As String = Nothing) Implements dramevel.bi.et.selector.api.ISelGetMetaData.DeleteFavourites

  End Sub

  Public ReadOnly Property Favourites() As dramevel.bi.et.selector.api.ISelPersonalValues Implements dramevel.bi.et.selector.api.ISelGetMetaData.Favourites
    Get
      Return Nothing
    End Get
  End Property

  ''' <summary>
  ''' With an empty body this returns False, and no values are fetched by it.
  ''' </summary>
  Public Function FetchValues(ByVal iInfoObjectName As String) As Boolean Implements dramevel.bi.et.selector.api.ISelGetMetaData.FetchValues

  End Function

  Public ReadOnly Property HierNodeValues() As ISelHierNodeValues Implements dramevel.bi.et.selector.api.ISelGetMetaData.HierNodeValues
    Get
      Return Nothing
    End Get
  End Property

  Public ReadOnly Property HierSearchResults() As dramevel.bi.et.selector.api.ISelSelectionValues Implements dramevel.bi.et.selector.api.ISelGetMetaData.HierSearchResults
    Get
      Return Nothing
    End Get
  End Property

  Public ReadOnly Property History() As dramevel.bi.et.selector.api.ISelPersonalValues Implements dramevel.bi.et.selector.api.ISelGetMetaData.History
    Get
      Return Nothing
    End Get
  End Property

  ''' <summary>
  ''' Returns the enum's default value and leaves cHierarchies unchanged; hierarchies reach this
  ''' class only through pHierSource inside LoadValues.
  ''' </summary>
  Public Function LoadHierarchies(ByVal iInfoObjectName As String, ByVal cHierarchies As dramevel.bi.et.selector.api.ISelHierarchies) As dramevel.bi.et.selector.api.SELTProcessResult Implements dramevel.bi.et.selector.api.ISelGetMetaData.LoadHierarchies

  End Function

  Public Sub LoadSettings(ByVal cInfoObject As dramevel.bi.et.selector.api.ISelInfoObject) Implements dramevel.bi.et.selector.api.ISelGetMetaData.LoadSettings

  End Sub

  ''' <summary>
  ''' Returns False; no merging happens here.
  ''' </summary>
  Public Function MergeValues() As Boolean Implements dramevel.bi.et.selector.api.ISelGetMetaData.MergeValues

  End Function

  Public Sub SaveFavourites(ByVal iInfoObject As dramevel.bi.et.selector.api.ISelInfoObject, Optional ByVal iValueSetType As String = "F") Implements dramevel.bi.et.selector.api.ISelGetMetaData.SaveFavourites

  End Sub

  Public Sub SaveUserFavourites(ByVal iInfoObject As dramevel.bi.et.selector.api.ISelInfoObject, ByVal iPersonalValues As dramevel.bi.et.selector.api.ISelPersonalValues, ByVal iValueSetId As String, ByVal iValueSetText As String) Implements dramevel.bi.et.selector.api.ISelGetMetaData.SaveUserFavourites

  End Sub

  Public Sub SaveHistory(ByVal iInfoObject As dramevel.bi.et.selector.api.ISelInfoObject) Implements dramevel.bi.et.selector.api.ISelGetMetaData.SaveHistory

  End Sub

  Public Sub SaveSettings(ByVal iInfoObject As dramevel.bi.et.selector.api.ISelInfoObject) Implements dramevel.bi.et.selector.api.ISelGetMetaData.SaveSettings

  End Sub

  Public ReadOnly Property SearchResults() As dramevel.bi.et.selector.api.ISelSelectionValues Implements dramevel.bi.et.selector.api.ISelGetMetaData.SearchResults
    Get
      Return Nothing
    End Get
  End Property

  Public Sub ValidateHierSelections(ByVal iInfoObject As dramevel.bi.et.selector.api.ISelInfoObject, ByVal iHierarchy As dramevel.bi.et.selector.api.ISelHierarchy, ByRef iSelValues As dramevel.bi.et.selector.api.ISelFullSelectedValues) Implements dramevel.bi.et.selector.api.ISelGetMetaData.ValidateHierSelections

  End Sub

  Public Sub LoadChildNodes(ByVal iInfoObject As dramevel.bi.et.selector.api.ISelInfoObject, ByVal cParentNode As dramevel.bi.et.selector.api.ISelHierNodeValue, ByVal iSelectionConditions As dramevel.bi.et.selector.api.ISelSelectionConditions) Implements dramevel.bi.et.selector.api.ISelGetMetaData.LoadChildNodes

  End Sub

  Public Sub LoadHierSearchResults(ByVal iInfoObject As dramevel.bi.et.selector.api.ISelInfoObject, ByVal iSelectionConditions As dramevel.bi.et.selector.api.ISelHierSelectionConditions, ByVal iSelectedAttributes As dramevel.bi.et.selector.api.ISelAttributes, ByVal iHierarchy As dramevel.bi.et.selector.api.ISelHierarchy) Implements dramevel.bi.et.selector.api.ISelGetMetaData.LoadHierSearchResults

  End Sub

  Public Sub LoadSearchResults(ByVal iInfoObject As dramevel.bi.et.selector.api.ISelInfoObject, ByVal iSelectionConditions As dramevel.bi.et.selector.api.ISelSelectionConditions, ByVal iSelectedAttributes As dramevel.bi.et.selector.api.ISelAttributes, Optional ByVal iReturnValues As Boolean = False) Implements dramevel.bi.et.selector.api.ISelGetMetaData.LoadSearchResults

  End Sub

  Public Sub LoadVariables(ByVal iInfoObject As dramevel.bi.et.selector.api.ISelInfoObject) Implements dramevel.bi.et.selector.api.ISelGetMetaData.LoadVariables

  End Sub

  Public Sub LoadFavourites(ByVal cInfoObject As dramevel.bi.et.selector.api.ISelInfoObject, ByVal iSelConditions() As dramevel.bi.et.selector.api.SelPersFilterCondition, Optional ByVal iValueSetType As String = "F") Implements dramevel.bi.et.selector.api.ISelGetMetaData.LoadFavourites

  End Sub

  Public Sub LoadHistory(ByVal cInfoObject As dramevel.bi.et.selector.api.ISelInfoObject, ByVal iSelConditions() As dramevel.bi.et.selector.api.SelPersFilterCondition) Implements dramevel.bi.et.selector.api.ISelGetMetaData.LoadHistory

  End Sub

  Public Function LoadFavouriteChildren(ByVal cInfoObject As dramevel.bi.et.selector.api.ISelInfoObject, ByVal iSelConditions() As dramevel.bi.et.selector.api.SelPersFilterCondition, ByVal iValueSetId As String) As dramevel.bi.et.selector.api.ISelPersonalValues Implements dramevel.bi.et.selector.api.ISelGetMetaData.LoadFavouriteChildren

  End Function

  Public Sub LoadHierNodes(ByVal iInfoObject As dramevel.bi.et.selector.api.ISelInfoObject, ByVal iHierachy As dramevel.bi.et.selector.api.ISelHierarchy, ByVal iSelectionConditions As dramevel.bi.et.selector.api.ISelSelectionConditions, Optional ByVal iReturnValues As Boolean = False, Optional ByVal iWithRestNodes As Boolean = False) Implements dramevel.bi.et.selector.api.ISelGetMetaData.LoadHierNodes

  End Sub

  Public ReadOnly Property Variables() As dramevel.bi.et.selector.api.ISelVariables Implements dramevel.bi.et.selector.api.ISelGetMetaData.Variables
    Get
      Return Nothing
    End Get
  End Property

  ''' <summary>
  ''' Returns Nothing, consistent with SupportsVariables being No.
  ''' </summary>
  Public Function CreateNewVariable() As dramevel.bi.et.selector.api.ISelVariable Implements dramevel.bi.et.selector.api.ISelGetMetaData.CreateNewVariable

  End Function

  Public ReadOnly Property HierHistory() As dramevel.bi.et.selector.api.ISelPersonalValues Implements dramevel.bi.et.selector.api.ISelGetMetaData.HierHistory
    Get
      Return Nothing
    End Get
  End Property

  Public Sub LoadHierHistory(ByVal cInfoObject As dramevel.bi.et.selector.api.ISelInfoObject, ByVal iHierarchy As dramevel.bi.et.selector.api.ISelHierarchy, ByVal iSelConditions() As dramevel.bi.et.selector.api.SelPersFilterCondition) Implements dramevel.bi.et.selector.api.ISelGetMetaData.LoadHierHistory

  End Sub

  Public Sub SaveHierHistory(ByVal iInfoObject As dramevel.bi.et.selector.api.ISelInfoObject, ByVal iHierarchy As dramevel.bi.et.selector.api.ISelHierarchy) Implements dramevel.bi.et.selector.api.ISelGetMetaData.SaveHierHistory

  End Sub

  Public ReadOnly Property SupportsHierHistory() As dramevel.bi.et.selector.api.SELTSupport Implements dramevel.bi.et.selector.api.ISelGetMetaData.SupportsHierHistory
    Get
    End Get
  End Property

  Public Sub ValidateInputString(ByVal iStringValue As String, ByVal iInfoObject As dramevel.bi.et.selector.api.ISelInfoObject, ByVal iHierarchy As dramevel.bi.et.selector.api.ISelHierarchy, ByRef eSelValues As dramevel.bi.et.selector.api.ISelFullSelectedValues, ByRef eErrorValues As dramevel.bi.et.selector.api.ISelFullSelectedValues, ByRef eErrorString As String) Implements dramevel.bi.et.selector.api.ISelGetMetaData.ValidateInputString

  End Sub

  Public Sub ValidateVariableValues(ByVal iVariables As dramevel.bi.et.selector.api.ISelVariables, ByVal iInfoObject As dramevel.bi.et.selector.api.ISelInfoObject, ByRef eSelValues As dramevel.bi.et.selector.api.ISelFullSelectedValues) Implements dramevel.bi.et.selector.api.ISelGetMetaData.ValidateVariableValues

  End Sub

  Public Sub GetValuesForVariables(ByVal iInfoObject As dramevel.bi.et.selector.api.ISelInfoObject, ByVal iVariables As dramevel.bi.et.selector.api.ISelVariables, ByRef eSelValues As dramevel.bi.et.selector.api.ISelFullSelectedValues) Implements dramevel.bi.et.selector.api.ISelGetMetaData.GetValuesForVariables

  End Sub

  ''' <summary>
  ''' No, like the other variable-related members of this provider.
  ''' </summary>
  Public ReadOnly Property SupportsContextFreeVariableConversion() As dramevel.bi.et.selector.api.SELTSupport Implements dramevel.bi.et.selector.api.ISelGetMetaData.SupportsContextFreeVariableConversion
    Get
      Return SELTSupport.No
    End Get
  End Property
End Class
