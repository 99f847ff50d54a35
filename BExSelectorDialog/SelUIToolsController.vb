' Holds the selector dialog's tool list and two tool controllers: one builds range selections from
' typed bounds or variables, and one shows and edits a user's favourites and history. Both
' controllers derive from SelUIToolControllerBase and follow the same cycle: the state is turned
' into read parameters, GetData fetches a cache entry, and NotifyUIWithDataIfNeeded raises the
' matching event. The range controller needs CreateFromContext to run first, because it sets the
' characteristic, the views and the current operator. The personal-selection controller also
' fetches value-set children on a separate thread through FetchData. Tree node IDs come from a
' counter that keeps running across calls.
Imports System.Windows.Forms
Imports dramevel.bi.et.selector
Imports dramevel.bi.et.selector.api

Imports dramevel.bi.tools.sd
Imports dramevel.bi.et.common.svc

''' <summary>
''' Tool collection indexed from 1, or looked up by tool type.
''' </summary>
Friend Class SelUITools
  Inherits System.Collections.CollectionBase

  Public Sub Add(ByVal pTool As SelUITool)
    List.Add(pTool)
  End Sub

  Default Public Property Item(ByVal pIndex As Integer) As SelUITool
    Get
      ' The index is 1-based, so Item(1) reads list slot 0. Index 0 or anything past Count fails
      ' in the underlying list.
      Return CType(List.Item(pIndex - 1), SelUITool)
    End Get
    Set(ByVal Value As SelUITool)
      List.Item(pIndex - 1) = Value
    End Set
  End Property

  Default Public ReadOnly Property Item(ByVal pKey As SelUIToolType) As SelUITool
    Get
      ' Linear scan that returns the first tool of that type, or Nothing when no tool matches.
      For Each lTool As SelUITool In List
        If lTool.ToolType = pKey Then
          Return lTool
        End If
      Next
      Return Nothing
    End Get
  End Property

  ''' <summary>
  ''' Membership is by ToolType, not by identity. A different SelUITool instance with the same type
  ''' as a stored one reports True.
  ''' </summary>
  Public Function Contains(ByVal pTool As SelUITool) As Boolean
    If pTool Is Nothing Then Return False
    If Item(pTool.ToolType) Is Nothing Then Return False
    Return True
  End Function
End Class

''' <summary>
''' Controller for the range tool: offers comparison operators, loads variables for a Variables
''' view, and converts bounds or variable rows into a SelUISelection.
''' </summary>
Friend Class SelUIToolRangesController
  Inherits SelUIToolControllerBase

  Public Event VariablesLoaded(ByVal pValues As SelUITableRows)
  Public Event CurrentOperatorChanged()

  Private mCharacteristic As ISelInfoObject
  Private mOperators As SelUIOperators
  Private mCurrentOperator As SelUIOperator

  Public Sub New(ByVal pTool As SelUITool, ByVal pContext As ISelContext)
    MyBase.New(pTool, pContext)
  End Sub

  ''' <summary>
  ''' Only the first entry of each value list is used. With no low value the result is an empty
  ''' selection, even when a high value exists. If the low value is present and the high value is
  ''' absent, the item is built with a Nothing high bound. mCurrentOperator must already be set by
  ''' CreateOperators.
  ''' </summary>
  Public Function GetSelectionFromIntervals(
        ByVal pLowValues As ISelFullSelectedValues, ByVal pHighValues As ISelFullSelectedValues) As SelUISelection
    Dim lLowValue As ISelFullSelectedValue = Nothing
    Dim lHighValue As ISelFullSelectedValue = Nothing
    Dim lSelection As New SelUISelection()
    If Not pLowValues Is Nothing AndAlso pLowValues.Count > 0 Then
      lLowValue = pLowValues(0)
    End If
    If Not pHighValues Is Nothing AndAlso pHighValues.Count > 0 Then
      lHighValue = pHighValues(0)
    End If
    If Not lLowValue Is Nothing Then
      Dim lSelItem As ISelFullSelectedValue =
            SELConvert.ToSelectedValue(lLowValue, lHighValue, mCurrentOperator.OperatorType, SELTSignType.SELSIGN_UNDEFINED)
      lSelection.Add(SelUIUtil.ToSelectionItem(lSelItem, Context.SelectionObject.UseConcatenatedValue, Context.SelectionObject.IsCompoundCharacteristic))
    End If
    Return lSelection
  End Function

  Public Function GetSelectionFromTableRows(ByVal pRows As SelUITableRows) As SelUISelection
    Dim lSelection As New SelUISelection
    Dim lValueSetValue As ISelFullSelectedValue
    ' Each row's Tag is converted. Tags that are not ISelVariable give Nothing from
    ' CreateSelectionRowFromTag.
    For Each lRow As ISelUITableRow In pRows
      lValueSetValue = CreateSelectionRowFromTag(lRow.Tag)
      lSelection.Add(SelUIUtil.ToSelectionItem(lValueSetValue, Context.SelectionObject.UseConcatenatedValue, Context.SelectionObject.IsCompoundCharacteristic))
    Next
    Return lSelection
  End Function

  Friend ReadOnly Property Characteristic() As ISelInfoObject
    Get
      Return mCharacteristic
    End Get
  End Property

  Friend ReadOnly Property Context() As ISelContext
    Get
      Return mContext
    End Get
  End Property

  Friend ReadOnly Property Operators() As SelUIOperators
    Get
      Return mOperators
    End Get
  End Property

  Friend Property CurrentOperator() As SelUIOperator
    Get
      Return mCurrentOperator
    End Get
    Set(ByVal Value As SelUIOperator)
      ' Assigning the operator that is already current is a no-op, so no event or data refresh
      ' happens.
      If Value Is mCurrentOperator Then Return
      ChangeOperator(Value)
    End Set
  End Property

  ''' <summary>
  ''' Only the CustomRange view gets a context. It is a value-help copy of this controller's
  ''' context, with the same execution mode and variables switched on for the copy's selection
  ''' object. Every other view type returns Nothing.
  ''' </summary>
  Friend Function GetContextForSelectorDialog() As ISelContext
    Dim lContext As ISelContext = Nothing
    Select Case mCurrentView.ViewType
      Case SelUIViewType.CustomRange
        lContext =
              SelUIUtil.CopyToValueHelpContext(mContext.SelectionObject, mContext.ValueSource, True)

        lContext.ExecutionMode = mContext.ExecutionMode
        lContext.SelectionObject.AllowVariables = True
      Case Else
        lContext = Nothing
    End Select
    Return lContext
  End Function

#Region "Create From Context"

  ''' <summary>
  ''' Order matters: CreateOperators reads mContext.SelectionObject, and later calls rely on
  ''' mCharacteristic, mCurrentView and mCurrentOperator being set here.
  ''' </summary>
  Protected Overrides Sub CreateFromContext()
    mCharacteristic = mContext.SelectionObject
    CreateViews()
    CreateOperators()
  End Sub

#End Region

  ''' <summary>
  ''' Only the Variables data type is filled. For any other type the entry carries the read
  ''' parameters but no TableDataResult.
  ''' </summary>
  Protected Overrides Function GetData(ByVal pReadParams As SelUIDataReadParams) As SelUICacheEntry
    Dim lResult As New SelUICacheEntry
    lResult.DataReadParams = pReadParams
    Select Case pReadParams.DataType
      Case SelUIDataType.Variables
        lResult.TableDataResult = GetVariables(pReadParams.VariablesReadParams)
    End Select
    Return lResult
  End Function

  ''' <summary>
  ''' Only a Variables view fills the parameters. For the CustomRange view the returned object keeps
  ''' its default DataType and no VariablesReadParams.
  ''' </summary>
  Protected Overrides Function GetDataReadParamsForCurrentState() As SelUIDataReadParams
    Dim lDataReadParams As New SelUIDataReadParams
    With lDataReadParams
      Select Case mCurrentView.ViewType
        Case SelUIViewType.Variables
          .DataType = SelUIDataType.Variables
          .VariablesReadParams = New SelUIVariablesReadParams
          .VariablesReadParams.VarType = mContext.SelectionObject.VariableType
          .VariablesReadParams.VarSelType = SELTParameterSelection.SELPAR_SELECTION_ALL
      End Select
    End With
    Return lDataReadParams
  End Function

  ''' <summary>
  ''' Both branches raise VariablesLoaded under the same conditions, so listeners get the rows for a
  ''' new entry and for one served from the cache alike.
  ''' </summary>
  Protected Overrides Sub NotifyUIWithDataIfNeeded(ByVal lCacheEntry As SelUICacheEntry, ByVal lIsNewEntry As Boolean)
    If lIsNewEntry Then
      If Not lCacheEntry.TableDataResult Is Nothing Then
        If lCacheEntry.DataReadParams.DataType = SelUIDataType.Variables Then
          RaiseEvent VariablesLoaded(lCacheEntry.TableDataResult)
        End If
      End If
    Else
      If lCacheEntry.DataReadParams.DataType = SelUIDataType.Variables Then
        If Not lCacheEntry.TableDataResult Is Nothing Then
          RaiseEvent VariablesLoaded(lCacheEntry.TableDataResult)
        End If
      End If
    End If
  End Sub

#Region "Views"

  ''' <summary>
  ''' CustomRange is the only view created here. It is made the current view when it exists, and
  ''' restrictions follow the selection object's AllowRestrictions.
  ''' </summary>
  Private Sub CreateViews()
    mViews = New SelUIViews
    Dim lAllowRestrictions As Boolean = mContext.SelectionObject.AllowRestrictions
    ' If AllowValues is false, no view is added and mCurrentView stays unset.
    If mContext.SelectionObject.AllowValues Then
      Dim lCustomRangeView As New SelUIView(SelUIViewType.CustomRange, SELTexts.Range, lAllowRestrictions)
      mViews.Add(lCustomRangeView)
    End If
    If mViews.Count > 0 Then
      mCurrentView = mViews.Item(1)
    End If
  End Sub

#End Region

#Region "Operators"

  ''' <summary>
  ''' Between is always added first and becomes the current operator. A characteristic with
  ''' MULTI_0_N value multiplicity and a RangeMultiplicity above 0 stops there, with one operator.
  ''' Otherwise the four comparisons below are added too, for five in total.
  ''' </summary>
  Private Sub CreateOperators()
    mOperators = New SelUIOperators
    Dim lSelUiOperator As New SelUIOperator(SELTOperatorType.SELOPTYPE_InclBetween, SELTexts.Between)
    mOperators.Add(lSelUiOperator)
    mCurrentOperator = mOperators.Item(1)
    If mContext.SelectionObject.ValueMultiplicity = SELTMultiplicity.MULTI_0_N _
        AndAlso mContext.SelectionObject.RangeMultiplicity > 0 _
        Then
      Return
    End If
    lSelUiOperator = New SelUIOperator(SELTOperatorType.SELOPTYPE_InclLessThanOrEqual, SELTexts.LessEqual)
    mOperators.Add(lSelUiOperator)
    lSelUiOperator = New SelUIOperator(SELTOperatorType.SELOPTYPE_InclGreaterThanOrEqual, SELTexts.GreaterEqual)
    mOperators.Add(lSelUiOperator)

    ' The strict comparisons go after the inclusive ones, so operator positions 4 and 5 are
    ' LessThan and GreaterThan.
    lSelUiOperator = New SelUIOperator(SELTOperatorType.SELOPTYPE_LessThan, SELTexts.LessThan)
    mOperators.Add(lSelUiOperator)
    lSelUiOperator = New SelUIOperator(SELTOperatorType.SELOPTYPE_GreaterThan, SELTexts.GreaterThan)
    mOperators.Add(lSelUiOperator)
  End Sub

#End Region

  ''' <summary>
  ''' Only variable tags become selected values, with operator UNAVAILABLE and sign UNDEFINED. Any
  ''' other tag returns Nothing.
  ''' </summary>
  Private Function CreateSelectionRowFromTag(ByVal pTag As Object) As ISelFullSelectedValue
    If pTag Is Nothing Then Return Nothing
    If TypeOf pTag Is ISelVariable Then Return SELConvert.ToSelectedValue(CType(pTag, ISelVariable), Nothing, mContext.SelectionObject, SELTOperatorType.SELOPTYPE_UNAVAILABLE, SELTSignType.SELSIGN_UNDEFINED)
    Return Nothing
  End Function

  ''' <summary>
  ''' An operator not in mOperators is ignored. For an accepted one, CurrentOperatorChanged is
  ''' raised before UpdateData is called.
  ''' </summary>
  Private Sub ChangeOperator(ByVal pOperator As SelUIOperator)
    If Not mOperators.Contains(pOperator) Then Return
    mCurrentOperator = pOperator
    RaiseEvent CurrentOperatorChanged()
    UpdateData()
  End Sub

#Region "Get Values"

#Region "Get Variables"

  ''' <summary>
  ''' Variables are filtered by variable type, selection type and the characteristic's date and
  ''' version flags before rows are built.
  ''' </summary>
  Private Function GetVariables(ByVal pReadParams As SelUIVariablesReadParams) As SelUITableRows
    '
    ' If variables are never requested, we request them on the first time. In future 
    '   requests the variables will be encapsulated in the given valuesource
    '
    If mContext.ValueSource.Variables Is Nothing Then
      mContext.ValueSource.LoadVariables(mContext.SelectionObject)
    End If

    ' On second request we get the variables from the ValueSourceCOntext
    Dim lVariables As ISelVariables = SelUIUtil.FilterVariables(pReadParams.VarType, _
          pReadParams.VarSelType, mContext.ValueSource.Variables, _
          mContext.SelectionObject.IsDate, mContext.SelectionObject.IsVersion)
    Return CreateTableRows(lVariables)
  End Function

#End Region

  ''' <summary>
  ''' Each variable becomes a row wrapping it, and the row keeps that variable as the Tag read back
  ''' by CreateSelectionRowFromTag. An empty variable list gives an empty row set.
  ''' </summary>
  Private Function CreateTableRows(ByVal pVariables As ISelVariables) As SelUITableRows

    Dim lCount As Integer = pVariables.Count
    Dim lRows As New SelUITableRows
    Dim lVariable As ISelVariable
    For i As Integer = 0 To lCount - 1
      lVariable = pVariables(i)
      lRows.Add(New SelUITableRow(lVariable))
    Next
    Return lRows
  End Function

#End Region

End Class

''' <summary>
''' Controller for the Favorites and History tools: loads personal values as tree nodes, opens
''' value-set groups, deletes favourite value sets and tracks the value sets a selection used.
''' </summary>
Friend Class SelUIToolPersonalSelectionController
  Inherits SelUIToolControllerBase

  Public Event FavoritesViewChanged()

  Public Event HistoryViewChanged()
  Public Event FavoritesLoaded(ByVal pTreeNodes As SelUITreeNodes)
  Public Event ValueSetDetailsLoaded(ByVal pTreeNodes As SelUITreeNodes)
  Public Event HistoryLoaded(ByVal pTreeNodes As SelUITreeNodes)

  Public Event NoPersonalValuesLoaded(ByVal pDataType As SelUIToolType)

  ''' <summary>
  ''' Starts as an empty collection, so Contains, Add and Remove work before any value set has been
  ''' used.
  ''' </summary>
  Private mUsedValueSets As ISelPersonalValues = New SelPersonalValues("dummy") ' this is a dummy for initialisation
  ''' <summary>
  ''' Last tree result produced by GetData, checked when a background read finishes.
  ''' </summary>
  Private mTreeValues As SelUITreeNodes

  Public Sub New(ByVal pTool As SelUITool, ByVal pContext As ISelContext)
    MyBase.New(pTool, pContext)
  End Sub

  Public ReadOnly Property UsedValueSets() As ISelPersonalValues
    Get
      Return mUsedValueSets
    End Get
  End Property

  ''' <summary>
  ''' Value-set groups are remembered as used; every other node becomes a selection item.
  ''' </summary>
  Public Function GetSelectionFromTreeNodes(ByVal pNodes As SelUITreeNodes) As SelUISelection
    Dim lSelection As New SelUISelection
    For Each lNode As SelUITreeNode In pNodes
      Dim lPersValue As ISelPersonalValue = GetPersonalValue(lNode)
      ' A value-set group adds nothing to the selection itself. It is only recorded once in
      ' mUsedValueSets.
      If IsValueSet(lPersValue) Then
        RememberUsedValueSet(lPersValue)
      Else
        Dim lValue As ISelFullSelectedValue = SELConvert.ToSelectedValue(lPersValue, mContext.SelectionObject, mContext.SelectionObject.ActiveHierarchy)
        ' Conversion can return Nothing, and such nodes are skipped instead of adding an empty
        ' item.
        If Not lValue Is Nothing Then
          lSelection.Add(SelUIUtil.ToSelectionItem(lValue, mContext.SelectionObject.UseConcatenatedValue, mContext.SelectionObject.IsCompoundCharacteristic))
        End If
      End If
    Next
    Return lSelection
  End Function

  ''' <summary>
  ''' Each node's Tag must be a SelUISelectionItem whose Tag is an ISelPersonalValue; other tags
  ''' fail the casts. Only value-set groups are deleted. Each is deleted at the value source by
  ''' ValueSetId, then removed by Key from the cached favourites, the used value sets and, if
  ''' present, the history.
  ''' </summary>
  Public Sub DeleteFavorite(ByVal pSelectedNodes As SelUITreeNodes)
    Dim lNodeDeleted As Boolean = False
    Dim lHistoryDeleted As Boolean = False
    If pSelectedNodes Is Nothing Then Return
    If pSelectedNodes.Count = 0 Then Return
    For Each lNode As ISelUITreeNode In pSelectedNodes
      Dim lSelectionItem As SelUISelectionItem = CType(lNode.Tag, SelUISelectionItem)
      Dim lPersValue As ISelPersonalValue = CType(lSelectionItem.Tag, ISelPersonalValue)
      If IsValueSet(lPersValue) Then
        mContext.ValueSource.DeleteFavourites(mContext.SelectionObject, Nothing, "U", lPersValue.ValueSetId)

        mContext.ValueSource.Favourites.Remove(lPersValue.Key)

        lNodeDeleted = True
        If mUsedValueSets.Contains(lPersValue.Key) Then
          mUsedValueSets.Remove(lPersValue.Key)
        End If
        If Not mContext.ValueSource.History Is Nothing Then
          If mContext.ValueSource.History.Contains(lPersValue.Key) Then
            Dim lHistoryValue As ISelPersonalValue = mContext.ValueSource.History.Item(lPersValue.Key)
            mContext.ValueSource.History.Remove(lHistoryValue.Key)
            lHistoryDeleted = True
          End If
        End If
      End If
    Next
    ' HistoryViewChanged is raised only alongside FavoritesViewChanged, and only when some value
    ' set was also in the history.
    If lNodeDeleted Then
      RaiseEvent FavoritesViewChanged()
      If lHistoryDeleted Then
        RaiseEvent HistoryViewChanged()
      End If
    End If
  End Sub

  ''' <summary>
  ''' Only a value-set group has children to fetch. Other nodes return at once, and the read runs
  ''' off the calling thread through FetchData.
  ''' </summary>
  Public Sub GetPersonalSelectionDetails(ByVal iNode As SelUITreeNode)
    If iNode Is Nothing Then Return
    Dim lPersonalValue As ISelPersonalValue = GetPersonalValue(iNode)

    If lPersonalValue.LowFlag <> SELTPersValFlag.SELPVAL_FLAG_VALUESET_GROUP Then
      Return
    End If

    Dim executable As ISelThreadExecutable = New FetchData(Me, iNode)
    SelUIThreadController.ExecuteInSeparateThread(executable, False)
  End Sub

  ''' <summary>
  ''' Thread job that builds a read request with the clicked node as parent and sends it through the
  ''' controller's normal get-and-notify path. The result then arrives as ValueSetDetailsLoaded.
  ''' </summary>
  Private Class FetchData
    Implements ISelThreadExecutable

    Private pController As SelUIToolPersonalSelectionController
    Private pParentNode As SelUITreeNode

    Sub New(ByVal iController As SelUIToolPersonalSelectionController, ByVal iParentNode As SelUITreeNode)
      pController = iController
      pParentNode = iParentNode
    End Sub

    Public Sub Execute() Implements ISelThreadExecutable.Execute
      Dim lReadParams As SelUIDataReadParams = pController.GetDataReadParamsForPersonalSelectionDetailsRead(pParentNode)
      pController.GetDataAndNotifyUIIfNeeded(lReadParams)

    End Sub
  End Class

  ''' <summary>
  ''' Nothing is prepared up front; all data is loaded on demand in GetData.
  ''' </summary>
  Protected Overrides Sub CreateFromContext()
  End Sub

#Region "Get Values"

#Region "Get Favorites"

  Private Function GetFavorites(ByVal pReadParams As SelUIPersSelReadParams) As SelUITreeNodes
    ' Favourites load again when they were never loaded or are flagged as no longer valid.
    ' Otherwise the cached list is reused.
    If mContext.ValueSource.Favourites Is Nothing OrElse Not mContext.ValueSource.Favourites.ValidValues Then
      mContext.ValueSource.LoadFavourites(mContext.SelectionObject, SelUIUtil.GetFilterConditions(SelUIToolType.Favorites, mContext), "U")
    End If

    Return CreateTreeNodes(mContext.ValueSource.Favourites)
  End Function

#End Region

#Region "Get History"
  Private Function GetHistory(ByVal pReadParams As SelUIPersSelReadParams) As SelUITreeNodes

    ' With an active hierarchy, hierarchy history is used. A source that only partly supports it
    ' falls back to SelUIUtil.DefaultValueSource. Hierarchy history is loaded only once, while
    ' flat history below is loaded again on every call.
    If mContext.SelectionObject.IsHierarchyActive Then
      ' Or is not short-circuiting, so SupportsHierHistory is read even when AllowHistory is
      ' False. Either condition returns Nothing.
      If Not mContext.SelectionObject.AllowHistory Or mContext.ValueSource.SupportsHierHistory = SELTSupport.SELSUPPORT_NOTSUPP Then
        Return Nothing
      Else
        Dim lValueSource As ISelGetMetaData
        If mContext.ValueSource.SupportsHierHistory = SELTSupport.SELSUPPORT_SUPP Then
          lValueSource = mContext.ValueSource
        Else
          lValueSource = SelUIUtil.DefaultValueSource
        End If

        If lValueSource.HierHistory Is Nothing Then
          lValueSource.LoadHierHistory(mContext.SelectionObject, mContext.SelectionObject.ActiveHierarchy, SelUIUtil.GetFilterConditions(SelUIToolType.History, mContext))
        End If
        Return CreateTreeNodes(lValueSource.HierHistory)
      End If
    Else
      If Not mContext.SelectionObject.AllowHistory Or mContext.ValueSource.SupportsHistory = SELTSupport.SELSUPPORT_NOTSUPP Then
        Return Nothing
      Else
        Dim lValueSource As ISelGetMetaData
        If mContext.ValueSource.SupportsHistory = SELTSupport.SELSUPPORT_SUPP Then
          lValueSource = mContext.ValueSource
        Else
          lValueSource = SelUIUtil.DefaultValueSource
        End If

        lValueSource.LoadHistory(mContext.SelectionObject, SelUIUtil.GetFilterConditions(SelUIToolType.History, mContext))
        Return CreateTreeNodes(lValueSource.History)
      End If
    End If
  End Function
#End Region

#Region "Create periodic sel/value set details "
  Private Function GetValueSetDetails(ByVal pReadParams As SelUIPersSelReadParams) As SelUITreeNodes
    Dim lPersonalValue As ISelPersonalValue = GetPersonalValue(pReadParams.ParentNode)

    ' Children are loaded by the group's ValueSetId, using the History tool's filter conditions.
    Dim lPeriodic As ISelPersonalValues = mContext.ValueSource.LoadFavouriteChildren(mContext.SelectionObject, SelUIUtil.GetFilterConditions(SelUIToolType.History, mContext), lPersonalValue.ValueSetId)

    ' The parent's NodeID becomes each child's parent ID, which links the children under the
    ' clicked node.
    Return CreateTreeNodes(lPeriodic, pReadParams.ParentNode.NodeID)
  End Function
#End Region

  ''' <summary>
  ''' Unwraps node Tag (SelUISelectionItem) then its Tag (ISelPersonalValue). A Nothing node gives
  ''' Nothing.
  ''' </summary>
  Private Function GetPersonalValue(ByVal pNode As SelUITreeNode) As ISelPersonalValue
    If pNode Is Nothing Then Return Nothing
    Dim lSelectionItem As SelUISelectionItem = CType(pNode.Tag, SelUISelectionItem)
    Return CType(lSelectionItem.Tag, ISelPersonalValue)
  End Function


#End Region

#Region "Create Values"

#Region "Tree Nodes"
  ''' <summary>
  ''' The Static counter keeps its value between calls, so IDs stay unique across loads. A first
  ''' call with three values gives "1", "2", "3", and the next call starts at "4". Values that
  ''' ToSelectionItem cannot convert are skipped and use up no ID. A Nothing collection gives an
  ''' empty node list.
  ''' </summary>
  Private Function CreateTreeNodes(ByVal pPersValues As ISelPersonalValues, Optional ByVal pParentID As String = "") As SelUITreeNodes
    Dim lNode As SelUITreeNode
    Dim lCount As Integer
    Dim lTreeNodes As New SelUITreeNodes
    Static lNodeID As Integer = 1
    If Not pPersValues Is Nothing Then lCount = pPersValues.Count
    For i As Integer = 0 To lCount - 1
      Dim lPersVal As ISelPersonalValue = pPersValues.Item(i)
      Dim lItem As SelUISelectionItem = SelUIUtil.ToSelectionItem(lPersVal)

      If Not lItem Is Nothing Then
        Dim lID As String = lNodeID.ToString
        Dim lParent As String = pParentID
        ' Value-set groups are the only expandable nodes; every other value is a leaf.
        Dim lLeaf As Boolean = lPersVal.LowFlag <> SELTPersValFlag.SELPVAL_FLAG_VALUESET_GROUP
        lNode = New SelUITreeNode(lItem, lID, lParent, lLeaf)
        lTreeNodes.Add(lNode)
        lNodeID = lNodeID + 1
      End If
    Next
    Return lTreeNodes
  End Function
#End Region

#End Region

#Region "Get Data"
  ''' <summary>
  ''' Uses the Favorites data type with a ParentNode set, which GetData routes to GetValueSetDetails
  ''' instead of GetFavorites.
  ''' </summary>
  Private Function GetDataReadParamsForPersonalSelectionDetailsRead(ByVal lParent As SelUITreeNode) As SelUIDataReadParams
    Dim lDataReadParams As New SelUIDataReadParams
    With lDataReadParams
      .DataType = SelUIDataType.Favorites
      .PersSelReadParams = New SelUIPersSelReadParams
      .PersSelReadParams.ParentNode = lParent
    End With
    Return lDataReadParams
  End Function
#End Region

#Region "Valueset handling"
  ''' <summary>
  ''' Guards against non-groups and duplicate keys, so each value set is stored once.
  ''' </summary>
  Private Sub RememberUsedValueSet(ByVal pPersonalValue As ISelPersonalValue)
    If Not IsValueSet(pPersonalValue) Then Return
    If mUsedValueSets.Contains(pPersonalValue.Key) Then Return
    mUsedValueSets.Add(pPersonalValue)
  End Sub

  Private Function IsValueSet(ByVal pPersonalValue As ISelPersonalValue) As Boolean
    Return (pPersonalValue.LowFlag = SELTPersValFlag.SELPVAL_FLAG_VALUESET_GROUP)
  End Function
#End Region

  ''' <summary>
  ''' Runs after the base handling. An empty or missing last result, including an empty value-set
  ''' detail read, raises NoPersonalValuesLoaded with this tool's type.
  ''' </summary>
  Protected Overrides Sub OnThreadFinished()
    MyBase.OnThreadFinished()
    If mTreeValues Is Nothing OrElse mTreeValues.Count < 1 Then
      RaiseEvent NoPersonalValuesLoaded(mTool.ToolType)
    End If
  End Sub

  ''' <summary>
  ''' Only new cache entries notify. A read served from the cache raises no event here, unlike the
  ''' range controller.
  ''' </summary>
  Protected Overrides Sub NotifyUIWithDataIfNeeded(ByVal lCacheEntry As SelUICacheEntry, ByVal lIsNewEntry As Boolean)
    If lIsNewEntry Then
      If lCacheEntry.DataReadParams.DataType = SelUIDataType.Favorites Then
        If lCacheEntry.DataReadParams.PersSelReadParams.ParentNode Is Nothing Then
          RaiseEvent FavoritesLoaded(lCacheEntry.TreeDataResult)
        Else
          RaiseEvent ValueSetDetailsLoaded(lCacheEntry.TreeDataResult)
        End If
      ElseIf lCacheEntry.DataReadParams.DataType = SelUIDataType.History Then
        RaiseEvent HistoryLoaded(lCacheEntry.TreeDataResult)
      End If
    End If
  End Sub

  ''' <summary>
  ''' Favorites with no ParentNode read the top-level list, and with a ParentNode read that group's
  ''' children. The result is also stored in mTreeValues for OnThreadFinished.
  ''' </summary>
  Protected Overrides Function GetData(ByVal pDataReadParams As SelUIDataReadParams) As SelUICacheEntry
    Dim lResult As New SelUICacheEntry
    lResult.DataReadParams = pDataReadParams
    Select Case pDataReadParams.DataType
      Case SelUIDataType.Favorites
        If pDataReadParams.PersSelReadParams.ParentNode Is Nothing Then
          lResult.TreeDataResult = GetFavorites(pDataReadParams.PersSelReadParams)
        Else
          lResult.TreeDataResult = GetValueSetDetails(pDataReadParams.PersSelReadParams)
        End If

      Case SelUIDataType.History
        lResult.TreeDataResult = GetHistory(pDataReadParams.PersSelReadParams)

    End Select
    mTreeValues = lResult.TreeDataResult

    Return lResult
  End Function

  ''' <summary>
  ''' Top-level reads carry read parameters without a ParentNode, so a Favorites tool loads the root
  ''' favourites list.
  ''' </summary>
  Protected Overrides Function GetDataReadParamsForCurrentState() As SelUIDataReadParams
    Dim lDataReadParams As New SelUIDataReadParams
    With lDataReadParams
      Select Case mTool.ToolType
        Case SelUIToolType.Favorites
          .DataType = SelUIDataType.Favorites
          .PersSelReadParams = New SelUIPersSelReadParams

        Case SelUIToolType.History
          .DataType = SelUIDataType.History
          .PersSelReadParams = New SelUIPersSelReadParams

      End Select
    End With
    Return lDataReadParams
  End Function
  ''' <summary>
  ''' Forwards unchanged to the base implementation; FetchData calls it from its worker thread.
  ''' </summary>
  Protected Overrides Sub GetDataAndNotifyUIIfNeeded(ByVal pReadParams As SelUIDataReadParams)
    MyBase.GetDataAndNotifyUIIfNeeded(pReadParams)
  End Sub

End Class
