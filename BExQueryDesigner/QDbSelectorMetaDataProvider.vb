' Supplies the selector component with metadata for a characteristic by implementing
' ISelGetMetaData on the Query Designer's own objects. Every lookup goes through
' QDgGlobal.InfoObjects by technical name and casts the result to QDbCharacteristic. Values and
' variables are the only data actually loaded: LoadValues and LoadVariables cache collections in
' mValues and mVariables, which Values, Variables and BindValues then read, so the Load call must
' come first. Several feature groups derive their support level from offline mode and
' QDgCapabilities.IsPreApollo, while their load, save and validate members leave arguments
' unchanged or return Nothing.
Option Strict On
Option Explicit On 

Imports System.Windows.Forms
Imports dramevel.bi.et.common.appl
Imports dramevel.bi.et.selector.api

Friend Class QDbSelectorMetaDataProvider

    Implements ISelGetMetaData

    ''' <summary>
    ''' Nothing until LoadValues runs, and replaced on each later call; read by Values and therefore
    ''' by BindValues.
    ''' </summary>
    Private mValues As ISelSelectionValues
    ''' <summary>
    ''' Nothing until LoadVariables runs; returned as is by Variables.
    ''' </summary>
    Private mVariables As ISelVariables

    ''' <summary>
    ''' Fills the caller's cInfoObject from the characteristic registered under iInfoObjectName,
    ''' which must resolve to a QDbCharacteristic or the cast fails. Only the resolved long text is
    ''' copied, medium and short texts are set empty, and the object is marked for both presentation
    ''' and text types in display-only read mode. The result is OK in every case.
    ''' </summary>
    Private Function LoadInfoObject(ByVal iInfoObjectName As String, ByVal cInfoObject As ISelInfoObject) As SELTProcessResult Implements ISelGetMetaData.LoadInfoObject

        Dim lChar As QDbCharacteristic
        lChar = CType(QDgGlobal.InfoObjects(iInfoObjectName), QDbCharacteristic)

        cInfoObject.BaseCharName = lChar.Name.Value
        cInfoObject.LongText = lChar.Text.ValueResolved
        cInfoObject.MediumText = ""
        cInfoObject.ShortText = ""
        cInfoObject.PresentationType = SELTPresentation.Both
        cInfoObject.TextType = SELTTextType.Both

        ' Date characteristics get the Date display type; all others get Normal.
        If lChar.IsDateCharacteristic = True Then
            cInfoObject.DisplayType = SELTDisplayType.Date
        Else
            cInfoObject.DisplayType = SELTDisplayType.Normal
        End If
        cInfoObject.ReadMode = SELTReadMode.Display

        Return SELTProcessResult.OK

    End Function

    ''' <summary>
    ''' cHierarchies is not filled in either branch. The method reports OK in offline or pre-Apollo
    ''' mode and NotSupported otherwise, which is the reverse of the condition the Supports
    ''' properties below use.
    ''' </summary>
    Public Function LoadHierarchies(ByVal iInfoObjectName As String, ByVal cHierarchies As ISelHierarchies) As SELTProcessResult Implements ISelGetMetaData.LoadHierarchies

        If QDgGlobal.IsOfflineMode OrElse QDgCapabilities.IsPreApollo Then
            Return SELTProcessResult.OK
        Else
            Return SELTProcessResult.NotSupported
        End If

    End Function

    ''' <summary>
    ''' Binds iCollection to the grid and replaces any existing table styles with a single style of
    ''' two columns. The style's MappingName must equal iCollectionName, the item type name such as
    ''' "QDcValue", for the grid to apply it. The Key column is bound with width 0, so keys stay
    ''' with the rows while remaining hidden.
    ''' </summary>
    Private Sub BindToGrid(ByVal cDataGrid As DataGrid, ByVal iInfoObject As ISelInfoObject, ByVal iCollection As QDcCollectionBase, _
                                  ByVal iCollectionName As String)
        Dim xt_key, xt_long As DataGridTextBoxColumn
        Dim ts As DataGridTableStyle

        cDataGrid.SetDataBinding(iCollection, "")

        xt_key = New DataGridTextBoxColumn
        xt_long = New DataGridTextBoxColumn
        ts = New DataGridTableStyle

        ts.MappingName = iCollectionName
        xt_key.MappingName = "Key"
        xt_key.Width = 0
        xt_long.HeaderText = QDgGlobal.GetDisplayText(iInfoObject.TechName, iInfoObject.LongText, QDeTechnicalNamePresentation.Nil)
        xt_long.MappingName = "TextSelector"
        ' The text column takes the rest of the grid. For example, a grid 300 wide with a row
        ' header width of 35 gives 300 - 35 - 5 = 260.
        xt_long.Width = cDataGrid.Width - ts.RowHeaderWidth - 5
        ts.GridColumnStyles.Clear()
        ts.GridColumnStyles.Add(xt_key)
        ts.GridColumnStyles.Add(xt_long)

        ' Clearing first keeps repeated binds from stacking several styles on the same grid.
        cDataGrid.TableStyles.Clear()
        cDataGrid.TableStyles.Add(ts)
        ' Turning navigation off stops the grid from offering links into child tables.
        cDataGrid.AllowNavigation = False

    End Sub

#Region "Values"

    Public ReadOnly Property SupportsValues() As SELTSupport Implements ISelGetMetaData.SupportsValues
        Get
            Return SELTSupport.Normal
        End Get
    End Property

    ''' <summary>
    ''' Ignores the selection conditions, the selected attributes and iReturnValues. It asks the
    ''' characteristic for its values via GetValues(False) and caches the resulting collection.
    ''' </summary>
    Public Sub LoadValues(ByVal iInfoObject As ISelInfoObject, ByVal iSelectionConditions As ISelSelectionConditions, _
                                 ByVal iSelectedAttributes As ISelAttributes, Optional ByVal iReturnValues As Boolean = False) Implements ISelGetMetaData.LoadValues

        Dim lChar As QDbCharacteristic
        lChar = CType(QDgGlobal.InfoObjects(iInfoObject.TechName), QDbCharacteristic)

        lChar.GetValues(False)
        mValues = lChar.Values

    End Sub

    Public ReadOnly Property Values() As ISelSelectionValues Implements ISelGetMetaData.Values

        Get
            Return mValues
        End Get

    End Property

    ''' <summary>
    ''' Requires a prior LoadValues call. The cached collection must derive from QDcCollectionBase
    ''' for the cast, and its items must map to "QDcValue".
    ''' </summary>
    Public Sub BindValues(ByVal cDataGrid As DataGrid, ByVal iInfoObject As ISelInfoObject) Implements ISelGetMetaData.BindValues
        BindToGrid(cDataGrid, iInfoObject, CType(Values, QDcCollectionBase), "QDcValue")
    End Sub

    ''' <summary>
    ''' Returns False without fetching; MergeValues likewise does nothing and returns False.
    ''' </summary>
    Public Function FetchValues(ByVal iInfoObjectName As String) As Boolean Implements ISelGetMetaData.FetchValues
        Return False
    End Function

    Public Function MergeValues() As Boolean Implements ISelGetMetaData.MergeValues
        Return False
    End Function

    Public ReadOnly Property SupportsThreading() As Boolean Implements ISelGetMetaData.SupportsThreading
        Get
            Return False
        End Get
    End Property

#End Region

#Region "Variables"

    Public ReadOnly Property SupportsVariables() As SELTSupport Implements ISelGetMetaData.SupportsVariables
        Get
            Return SELTSupport.Normal
        End Get
    End Property

    ''' <summary>
    ''' Returns a new QDbVariable that is not attached to any characteristic here.
    ''' </summary>
    Public Function CreateNewVariable() As ISelVariable Implements ISelGetMetaData.CreateNewVariable
        Return New QDbVariable
    End Function

    ''' <summary>
    ''' Mirrors LoadValues: the characteristic loads its variables with GetVariables(False), and the
    ''' collection is cached in mVariables.
    ''' </summary>
    Public Sub LoadVariables(ByVal iInfoObject As ISelInfoObject) Implements ISelGetMetaData.LoadVariables

        Dim lIoChar As QDbCharacteristic
        lIoChar = CType(QDgGlobal.InfoObjects(iInfoObject.TechName), QDbCharacteristic)

        lIoChar.GetVariables(False)
        mVariables = lIoChar.Variables

    End Sub

    Public ReadOnly Property Variables() As ISelVariables Implements ISelGetMetaData.Variables
        Get
            Return mVariables
        End Get
    End Property

#End Region


#Region "Favourites"

    ''' <summary>
    ''' Offline mode or a pre-Apollo capability level gives Nothing, otherwise Full. The same test
    ''' drives history, settings, search, hierarchy nodes, hierarchy search and validations.
    ''' </summary>
    Public ReadOnly Property SupportsFavourites() As SELTSupport Implements ISelGetMetaData.SupportsFavourites
        Get
            If QDgGlobal.IsOfflineMode OrElse QDgCapabilities.IsPreApollo Then
                Return SELTSupport.Nothing
            Else
                Return SELTSupport.Full
            End If
        End Get
    End Property

    ''' <summary>
    ''' The favourite load, save and delete methods leave their arguments as passed. Favourites and
    ''' LoadFavouriteChildren return Nothing.
    ''' </summary>
    Public Sub LoadFavourites(ByVal cInfoObject As ISelInfoObject, ByVal iSelConditions() As SelPersFilterCondition, Optional ByVal iValueSetType As String = "F") Implements ISelGetMetaData.LoadFavourites

    End Sub

    Public Sub SaveFavourites(ByVal iInfoObject As ISelInfoObject, Optional ByVal iValueSetType As String = "F") Implements ISelGetMetaData.SaveFavourites

    End Sub

    Public Sub SaveUserFavourites(ByVal iInfoObject As ISelInfoObject, ByVal iPersonalValues As ISelPersonalValues, ByVal iValueSetId As String, ByVal iValueSetText As String) Implements ISelGetMetaData.SaveUserFavourites

    End Sub

    Public Sub DeleteFavourites(ByVal iInfoObject As ISelInfoObject, ByVal iDeleteValues As ISelPersonalValues, Optional ByVal iValueSetType As String = "F", Optional ByVal iValueSetId As String = Nothing) Implements ISelGetMetaData.DeleteFavourites

    End Sub

    Public ReadOnly Property Favourites() As ISelPersonalValues Implements ISelGetMetaData.Favourites
        Get
            Return Nothing
        End Get
    End Property

    Public Function LoadFavouriteChildren(ByVal cInfoObject As ISelInfoObject, ByVal iSelConditions() As SelPersFilterCondition, _
                                                 ByVal iValueSetId As String) As ISelPersonalValues Implements ISelGetMetaData.LoadFavouriteChildren
        Return Nothing
    End Function

#End Region

#Region "History"

    Public ReadOnly Property SupportsHistory() As SELTSupport Implements ISelGetMetaData.SupportsHistory
        Get
            If QDgGlobal.IsOfflineMode OrElse QDgCapabilities.IsPreApollo Then
                Return SELTSupport.Nothing
            Else
                Return SELTSupport.Full
            End If
        End Get
    End Property

    ''' <summary>
    ''' LoadHistory and SaveHistory change nothing, and History returns Nothing.
    ''' </summary>
    Public Sub LoadHistory(ByVal cInfoObject As ISelInfoObject, ByVal iSelConditions() As SelPersFilterCondition) Implements ISelGetMetaData.LoadHistory

    End Sub

    Public Sub SaveHistory(ByVal iInfoObject As ISelInfoObject) Implements ISelGetMetaData.SaveHistory

    End Sub

    Public ReadOnly Property History() As ISelPersonalValues Implements ISelGetMetaData.History
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Hierarchy history is reported as unsupported in every mode, and its members hold no data.
    ''' </summary>
    Public ReadOnly Property SupportsHierHistory() As SELTSupport Implements ISelGetMetaData.SupportsHierHistory
        Get
            Return SELTSupport.Nothing
        End Get
    End Property

    Public ReadOnly Property HierHistory() As ISelPersonalValues Implements ISelGetMetaData.HierHistory
        Get
            Return Nothing
        End Get
    End Property

    Public Sub LoadHierHistory(ByVal cInfoObject As ISelInfoObject, ByVal iHierarchy As ISelHierarchy, _
                                      ByVal iSelConditions() As SelPersFilterCondition) Implements ISelGetMetaData.LoadHierHistory

    End Sub

    Public Sub SaveHierHistory(ByVal iInfoObject As ISelInfoObject, ByVal iHierarchy As ISelHierarchy) Implements ISelGetMetaData.SaveHierHistory

    End Sub

#End Region

#Region "Settings"

    Public ReadOnly Property SupportsSettings() As SELTSupport Implements ISelGetMetaData.SupportsSettings
        Get
            If QDgGlobal.IsOfflineMode OrElse QDgCapabilities.IsPreApollo Then
                Return SELTSupport.Nothing
            Else
                Return SELTSupport.Full
            End If
        End Get
    End Property

    ''' <summary>
    ''' Settings are neither read nor written.
    ''' </summary>
    Public Sub LoadSettings(ByVal cInfoObject As ISelInfoObject) Implements ISelGetMetaData.LoadSettings

    End Sub

    Public Sub SaveSettings(ByVal iInfoObject As ISelInfoObject) Implements ISelGetMetaData.SaveSettings

    End Sub

#End Region

#Region "Attributes"

    ''' <summary>
    ''' Attributes are reported as unsupported in every mode.
    ''' </summary>
    Public ReadOnly Property SupportsAttributes() As SELTSupport Implements ISelGetMetaData.SupportsAttributes
        Get
            Return SELTSupport.Nothing
        End Get
    End Property

#End Region

#Region "Search"

    Public ReadOnly Property SupportsSearch() As SELTSupport Implements ISelGetMetaData.SupportsSearch
        Get
            If QDgGlobal.IsOfflineMode OrElse QDgCapabilities.IsPreApollo Then
                Return SELTSupport.Nothing
            Else
                Return SELTSupport.Full
            End If
        End Get
    End Property

    ''' <summary>
    ''' Nothing is loaded here; SearchResults returns Nothing whatever SupportsSearch reports.
    ''' </summary>
    Public Sub LoadSearchResults(ByVal iInfoObject As ISelInfoObject, ByVal iSelectionConditions As ISelSelectionConditions, _
        ByVal iSelectedAttributes As ISelAttributes, Optional ByVal iReturnValues As Boolean = False) Implements ISelGetMetaData.LoadSearchResults

    End Sub

    Public ReadOnly Property SearchResults() As ISelSelectionValues Implements ISelGetMetaData.SearchResults
        Get
            Return Nothing
        End Get
    End Property


#End Region

#Region "Nodes"

    Public ReadOnly Property SupportsHierNodes() As SELTSupport Implements ISelGetMetaData.SupportsHierNodes
        Get
            If QDgGlobal.IsOfflineMode OrElse QDgCapabilities.IsPreApollo Then
                Return SELTSupport.Nothing
            Else
                Return SELTSupport.Full
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing, and neither node loader fills its arguments.
    ''' </summary>
    Public ReadOnly Property HierNodeValues() As ISelHierNodeValues Implements ISelGetMetaData.HierNodeValues
        Get
            Return Nothing
        End Get
    End Property

    Public Sub LoadChildNodes(ByVal iInfoObject As ISelInfoObject, ByVal cParentNode As ISelHierNodeValue, ByVal iSelectionConditions As ISelSelectionConditions) Implements ISelGetMetaData.LoadChildNodes

    End Sub

    Public Sub LoadHierNodes(ByVal iInfoObject As ISelInfoObject, ByVal iHierachy As ISelHierarchy, ByVal iSelectionConditions As ISelSelectionConditions, Optional ByVal iReturnValues As Boolean = False, Optional ByVal iWithRestNodes As Boolean = False) Implements ISelGetMetaData.LoadHierNodes

    End Sub

#End Region

#Region "HierSearch"

    Public ReadOnly Property SupportsHierSearch() As SELTSupport Implements ISelGetMetaData.SupportsHierSearch
        Get
            If QDgGlobal.IsOfflineMode OrElse QDgCapabilities.IsPreApollo Then
                Return SELTSupport.Nothing
            Else
                Return SELTSupport.Full
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing, and LoadHierSearchResults is empty.
    ''' </summary>
    Public ReadOnly Property HierSearchResults() As ISelSelectionValues Implements ISelGetMetaData.HierSearchResults
        Get
            Return Nothing
        End Get
    End Property

    Public Sub LoadHierSearchResults(ByVal iInfoObject As ISelInfoObject, ByVal iSelectionConditions As ISelHierSelectionConditions, _
        ByVal iSelectedAttributes As ISelAttributes, ByVal iHierarchy As ISelHierarchy) Implements ISelGetMetaData.LoadHierSearchResults

    End Sub

#End Region

#Region "Validations"

    Public ReadOnly Property SupportsValidations() As SELTSupport Implements ISelGetMetaData.SupportsValidations
        Get
            If QDgGlobal.IsOfflineMode OrElse QDgCapabilities.IsPreApollo Then
                Return SELTSupport.Nothing
            Else
                Return SELTSupport.Full
            End If
        End Get
    End Property

    ''' <summary>
    ''' The validation methods leave their ByRef selection values, error values and error string
    ''' exactly as the caller passed them.
    ''' </summary>
    Public Sub ValidateHierSelections(ByVal iInfoObject As ISelInfoObject, ByVal iHierarchy As ISelHierarchy, ByRef iSelValues As ISelFullSelectedValues) Implements ISelGetMetaData.ValidateHierSelections

    End Sub

    Public Sub ValidateInputString(ByVal iStringValue As String, ByVal iInfoObject As ISelInfoObject, ByVal iHierarchy As ISelHierarchy, _
     ByRef eSelValues As ISelFullSelectedValues, ByRef eErrorValues As ISelFullSelectedValues, ByRef eErrorString As String) Implements ISelGetMetaData.ValidateInputString

    End Sub

    Public Sub ValidateVariableValues(ByVal iVariables As ISelVariables, ByVal iInfoObject As ISelInfoObject, ByRef eSelValues As ISelFullSelectedValues) Implements ISelGetMetaData.ValidateVariableValues

    End Sub

#End Region

    ''' <summary>
    ''' eSelValues comes back unchanged; no variable values are resolved here.
    ''' </summary>
    Public Sub GetValuesForVariables(ByVal iInfoObject As ISelInfoObject, ByVal iVariables As ISelVariables, _
                                     ByRef eSelValues As ISelFullSelectedValues) Implements ISelGetMetaData.GetValuesForVariables

    End Sub

    ''' <summary>
    ''' Context-free variable conversion is reported as unsupported in every mode.
    ''' </summary>
    Public ReadOnly Property SupportsContextFreeVariableConversion() As SELTSupport Implements ISelGetMetaData.SupportsContextFreeVariableConversion
        Get
            Return SELTSupport.Nothing
        End Get
    End Property

End Class
