' Backs the variables tool of the selector dialog. It works out which kinds of variables the
' selection object allows, lists the hierarchies, loads and filters variables from a value source
' into table rows, and turns chosen rows back into a selection. The constructor fixes the allowed
' types first. CreateFromContext then picks the value source and builds the hierarchies, which
' GetVariables and ClearVariables need. The base class asks for read parameters, calls GetData,
' and hands the cache entry to NotifyUIWithDataIfNeeded, which raises VariablesLoaded. Changing
' CurrentVariableType starts that cycle again through UpdateData. The file also holds a 1-based
' tree-node collection and a tree-node class.
Imports dramevel.bi.et.selector.api


Friend Class SelUIToolVariablesController
    Inherits SelUIToolControllerBase


#Region "Implementation of SelUIControllerBase"

    ''' <summary>
    ''' Raised from NotifyUIWithDataIfNeeded with the rows of every variables cache entry, whether
    ''' or not the entry is new.
    ''' </summary>
    Public Event VariablesLoaded(ByVal pValues As SelUITableRows)

    ''' <summary>
    ''' CreateVariableTypes reads mContext, so it must run after the base constructor has stored the
    ''' context.
    ''' </summary>
    Public Sub New(ByVal pTool As SelUITool, ByVal pContext As ISelContext)
        MyBase.New(pTool, pContext)
        CreateVariableTypes()
    End Sub

    ''' <summary>
    ''' Every row's Tag must hold an ISelVariable, because DirectCast throws on anything else. Each
    ''' variable becomes one selection item. The items are built with the selection object's
    ''' concatenation and compound flags.
    ''' </summary>
    Public Function GetSelectionFromTableRows(ByVal pRows As SelUITableRows) As SelUISelection

        Dim lRetVal As New SelUISelection
        Dim lFullSelHierarchyValue As ISelFullSelectedValue = Nothing
        Dim lFullSelValue As ISelFullSelectedValue
        Dim lFullSelVarValues As ISelFullSelectedValues

        ' Only hierarchy-node variables carry a hierarchy value, either the chosen one or the
        ' default. For every other type, Nothing is passed to the conversion.
        If CurrentVariableType = SELUIVariableType.HierNodeVariables Then
            lFullSelHierarchyValue = CurrentVarHierarchyValue
        End If

        Dim lRow As ISelUITableRow
        ' When the source reports anything but FALSE, context-free variables are converted in one
        ' batch. DEFAULT uses the default value source, and any other supported value uses the
        ' context's own source. On FALSE, every row is converted one by one against the context.
        If Context.ValueSource.SupportsContextFreeVariableConversion <> SELTSupport.SELTS_FALSE Then
            Dim lUseVarValSource As ISelGetMetaData
            If Context.ValueSource.SupportsContextFreeVariableConversion = SELTSupport.SELTS_DEFAULT Then
                lUseVarValSource = SelUIUtil.DefaultValueSource()
            Else 'value source supports the option
                lUseVarValSource = Context.ValueSource
            End If
            'create context free variables for conversion
            Dim lContextFreeVariables As ISelVariables = _
                lUseVarValSource.Variables.CreateVariables

            Dim lVariable As ISelVariable
            For Each lRow In pRows
                lVariable = DirectCast(lRow.Tag, ISelVariable)
                ' Context-free variables are collected, and the rest are converted at once. So the
                ' result lists the context-sensitive items first, then the batch. For rows A
                ' (free), B (sensitive), C (free), B's item comes first, followed by the items for
                ' A and C in the order GetValuesForVariables returns them.
                If lVariable.IsContextFree Then
                    'remember the variable for the conversion
                    lContextFreeVariables.Add(lVariable)
                Else
                    'context sensitive variable -> convert it
                    lFullSelValue = _
                        SELConvert.ToSelectedValue( _
                            lVariable, lFullSelHierarchyValue, Context.SelectionObject, _
                            SELTOperatorType.SELTO_OPERATOR_NONE, SELTSignType.SELTS_SIGN_NONE)
                    lRetVal.Add(SelUIUtil.ToSelectionItem(lFullSelValue, _
                                                          Context.SelectionObject.UseConcatenatedValue, _
                                                          Context.SelectionObject.IsCompoundCharacteristic))
                End If
            Next

            ' With no context-free rows, the batch call is skipped. The loop below relies on
            ' GetValuesForVariables filling lFullSelVarValues.
            If lContextFreeVariables.Count > 0 Then
                'convert the variables with the context free value source
                lUseVarValSource.GetValuesForVariables( _
                    mContext.SelectionObject, _
                    lContextFreeVariables, _
                    lFullSelVarValues)

                For Each lFullSelValue In lFullSelVarValues
                    lRetVal.Add( _
                        SelUIUtil.ToSelectionItem( _
                            lFullSelValue, _
                            Context.SelectionObject.UseConcatenatedValue, _
                            Context.SelectionObject.IsCompoundCharacteristic _
                        ))
                Next

            End If

        Else 'conversion will be done in the normal value source => use context

            ' Every row takes the per-row path here, whether or not its variable is context-free.
            Dim lExtVariable As ISelVariable
            For Each lRow In pRows
                lExtVariable = DirectCast(lRow.Tag, ISelVariable)
                lFullSelValue = _
                    SELConvert.ToSelectedValue( _
                        lExtVariable, lFullSelHierarchyValue, mContext.SelectionObject, _
                        SELTOperatorType.SELTO_OPERATOR_NONE, SELTSignType.SELTS_SIGN_NONE)
                lRetVal.Add(SelUIUtil.ToSelectionItem(lFullSelValue, _
                                                      Context.SelectionObject.UseConcatenatedValue, _
                                                      Context.SelectionObject.IsCompoundCharacteristic))
            Next

        End If

        Return lRetVal
    End Function

    ''' <summary>
    ''' Maintenance is not restricted by any state of this controller.
    ''' </summary>
    Public ReadOnly Property AllowVariablesMaintenance() As Boolean
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property Context() As api.ISelContext
        Get
            Return mContext
        End Get
    End Property

    Public ReadOnly Property VariableEditor() As ISelVariableEditor
        Get
            Return mContext.SelectionObject.VariableEditor
        End Get
    End Property

    ''' <summary>
    ''' True only while hierarchy-node variables are the current type. This is when
    ''' CurrentVarHierarchyValue feeds into GetSelectionFromTableRows.
    ''' </summary>
    Public ReadOnly Property VariableHierarchyEnabled() As Boolean
        Get
            Return pCurrentVariableType = SELUIVariableType.HierNodeVariables
        End Get
    End Property

#Region "UI toolbar"

    ''' <summary>
    ''' Stays Nothing until CreateHierarchies runs. It is not rebuilt when the variables are allowed
    ''' but the source reports no variable support.
    ''' </summary>
    Public ReadOnly Property Hierarchies() As SelUIHierarchies
        Get
            Return pHierarchies
        End Get
    End Property
#End Region

#End Region

#Region "Implementation of SelUIToolControllerBase"

    ''' <summary>
    ''' Does nothing unless the selection object allows variables. A FALSE answer on variable
    ''' support returns early, so neither pValueSource nor the hierarchies are set. TRUE uses the
    ''' context's source, and any other answer falls back to the default source.
    ''' </summary>
    Protected Overrides Sub CreateFromContext()

        If mContext.SelectionObject.AllowVariables Then
            'fill the combo lists

            If mContext.ValueSource.SupportsVariables = SELTSupport.SELTS_FALSE Then
                Return
            ElseIf mContext.ValueSource.SupportsVariables = SELTSupport.SELTS_TRUE Then
                pValueSource = mContext.ValueSource
            Else
                pValueSource = SelUIUtil.DefaultValueSource
            End If

            CreateHierarchies()
        End If

    End Sub

    ''' <summary>
    ''' Only the Variables data type fills TableDataResult. Any other type returns an entry that
    ''' holds just the read parameters.
    ''' </summary>
    Protected Overrides Function GetData(ByVal pReadParams As SelUIDataReadParams) As SelUICacheEntry

        Dim lCacheEntry As New SelUICacheEntry
        lCacheEntry.DataReadParams = pReadParams
        Select Case pReadParams.DataType
            Case SelUIDataType.Variables
                lCacheEntry.TableDataResult = GetVariables(pReadParams.VariablesReadParams)
        End Select
        Return lCacheEntry

    End Function

    ''' <summary>
    ''' Combines the current variable type with the single-or-multiple selection mode. Together
    ''' these decide what GetVariables filters for.
    ''' </summary>
    Protected Overrides Function GetDataReadParamsForCurrentState() _
                                                          As SelUIDataReadParams

        Dim lReadParams As New SelUIDataReadParams
        With lReadParams
            .DataType = SelUIDataType.Variables
            .VariablesReadParams = New SelUIVariablesReadParams
            .VariablesReadParams.VarType = FromUIVariableType(CurrentVariableType)
            If AllowMultiSelection = True Then
                .VariablesReadParams.VarSelType = SELTParameterSelection.SELTST_MULTIPLE
            Else
                .VariablesReadParams.VarSelType = SELTParameterSelection.SELTST_SINGLE
            End If
        End With
        Return lReadParams

    End Function

    ''' <summary>
    ''' Entries without a result, or of another data type, are ignored. lIsNewEntry is not
    ''' consulted, so cached entries notify the UI too.
    ''' </summary>
    Protected Overrides Sub NotifyUIWithDataIfNeeded( _
                                           ByVal lCacheEntry As SelUICacheEntry, _
                                           ByVal lIsNewEntry As Boolean)

        If lCacheEntry.TableDataResult Is Nothing OrElse _
           lCacheEntry.DataReadParams.DataType <> SelUIDataType.Variables Then
            Return
        End If

        If lCacheEntry.DataReadParams.DataType = SelUIDataType.Variables Then
            RaiseEvent VariablesLoaded(lCacheEntry.TableDataResult)
        End If

    End Sub

#End Region

#Region "Help functions"

    ''' <summary>
    ''' Maps the UI variable type to the API list type. None and any unlisted value fall back to the
    ''' flat variable list.
    ''' </summary>
    Private Function FromUIVariableType(ByVal iVariableType As SELUIVariableType) _
        As SELTVariableType
        Select Case iVariableType
            Case SELUIVariableType.FlatVariables
                Return SELTVariableType.SELTV_FLAT_VARIABLE_LIST
            Case SELUIVariableType.HierNodeVariables
                Return SELTVariableType.SELTV_HIER_NODE_VARIABLE_LIST
            Case SELUIVariableType.HierarchyVariables
                Return SELTVariableType.SELTV_HIERARCHY_VARIABLE
            Case SELUIVariableType.TextVariables
                Return SELTVariableType.SELTV_TEXT_VARIABLE_LIST
            Case SELUIVariableType.FormulaVariables
                Return SELTVariableType.SELTV_FORMULA_VARIABLE_LIST
            Case Else
                Return SELTVariableType.SELTV_FLAT_VARIABLE_LIST
        End Select

    End Function

    ''' <summary>
    ''' Fills two slots from the selection object's variable type: slot 0 is the primary kind and
    ''' becomes the current type, and slot 1 is set only for SELTV_VARIABLE. For example,
    ''' SELTV_VARIABLE with hierarchies allowed gives {Flat, HierNode} with Flat current.
    ''' SELTV_HIER_NODE_VARIABLE_LIST without hierarchies gives {None, None}, so None becomes
    ''' current. The two-element array replaces the three-element one from the field declaration.
    ''' </summary>
    Private Sub CreateVariableTypes()
        Me.pAllowedVariableTypes = New SELUIVariableType() {SELUIVariableType.None, _
                                                            SELUIVariableType.None}
        Select Case mContext.SelectionObject.VariableType
            Case SELTVariableType.SELTV_FLAT_VARIABLE_LIST
                pAllowedVariableTypes(0) = SELUIVariableType.FlatVariables
            Case SELTVariableType.SELTV_VARIABLE
                pAllowedVariableTypes(0) = SELUIVariableType.FlatVariables
                If mContext.SelectionObject.AllowHierarchies Then
                    pAllowedVariableTypes(1) = SELUIVariableType.HierNodeVariables
                End If
            Case SELTVariableType.SELTV_HIERARCHY_VARIABLE
                pAllowedVariableTypes(0) = SELUIVariableType.HierarchyVariables
            Case SELTVariableType.SELTV_HIER_NODE_VARIABLE_LIST
                If mContext.SelectionObject.AllowHierarchies Then
                    pAllowedVariableTypes(0) = SELUIVariableType.HierNodeVariables
                End If
            Case SELTVariableType.SELTV_TEXT_VARIABLE_LIST
                pAllowedVariableTypes(0) = SELUIVariableType.TextVariables
            Case SELTVariableType.SELTV_FORMULA_VARIABLE_LIST
                pAllowedVariableTypes(0) = SELUIVariableType.FormulaVariables
            Case Else
                pAllowedVariableTypes(0) = SELUIVariableType.FlatVariables
        End Select
        pCurrentVariableType = pAllowedVariableTypes(0)
    End Sub

    ''' <summary>
    ''' An active hierarchy yields a single entry. Without one, a flat-list entry comes first,
    ''' followed by the real hierarchies only when HierMultiplicity is above zero. The default
    ''' hierarchy value is then derived from the resulting list.
    ''' </summary>
    Private Sub CreateHierarchies()

        pHierarchies = New SelUIHierarchies

        If mContext.SelectionObject.IsHierarchyActive Then
            'active hierarchy
            SelUIUtil.GetBestMatchedHierarchy( _
                mContext.SelectionObject.ActiveHierarchy, _
                mContext.SelectionObject.Hierarchies)

            pHierarchies.Add( _
                CreateHierarchy(mContext.SelectionObject.ActiveHierarchy))
        Else
            'no hierarchy - something else than Active Hierarchy
            'add a list entry preceding the real hierarchies
            pHierarchies.AddListHierarchy()

            'add real hierarchies if enabled
            If CInt(mContext.SelectionObject.HierMultiplicity) > 0 Then
                For Each lHier As ISelHierarchy In mContext.SelectionObject.Hierarchies
                    pHierarchies.Add(CreateHierarchy(lHier))
                Next
            End If
        End If

        If pHierarchies.Count > 0 Then

            Dim lDefaultHier As ISelHierarchy
            ' Indices 1 and 2 are used, with Count > 1 guarding index 2, so the collection is read
            ' as 1-based. The default skips a leading flat list when a real hierarchy follows. For
            ' example, [list, H1, H2] gives H1, and a lone list entry gives that entry's
            ' FullHierarchy.
            If pHierarchies(1).IsFlatList AndAlso pHierarchies.Count > 1 Then
                lDefaultHier = pHierarchies(2).FullHierarchy
            Else
                lDefaultHier = pHierarchies(1).FullHierarchy
            End If

            pDefaultHierarchyValue = _
                SelUIUtil.ToHierarchySelectionValue(lDefaultHier, _
                                                    mContext.SelectionObject)
        End If
    End Sub

    ''' <summary>
    ''' Relies on CreateFromContext having set pValueSource. Variables are reloaded for the
    ''' selection object on each call. They are then filtered by type, by selection mode, and by
    ''' whether the characteristic is a date or a version.
    ''' </summary>
    Private Function GetVariables(ByVal pReadParams As SelUIVariablesReadParams) As SelUITableRows

        pValueSource.LoadVariables(mContext.SelectionObject)
        'filter variables
        Dim lFilteredVariables As ISelVariables = _
            SelUIUtil.FilterVariables(pReadParams.VarType, _
                                      pReadParams.VarSelType, _
                                      pValueSource.Variables, _
                                      mContext.SelectionObject.IsDate, _
                                      mContext.SelectionObject.IsVersion)
        'create UI data structure
        Return CreateTableRows(lFilteredVariables)

    End Function

    ''' <summary>
    ''' Reads the variables 0-based and adds one row per variable in the filtered order. An empty
    ''' set gives an empty row collection.
    ''' </summary>
    Private Function CreateTableRows(ByVal pVariables As ISelVariables) As SelUITableRows

        Dim lVarCount As Integer = pVariables.Count
        Dim lTableRows As New SelUITableRows
        Dim lVar As ISelVariable
        Dim i As Integer
        For i = 0 To lVarCount - 1
            lVar = pVariables(i)
            lTableRows.Add(New SelUITableRow(lVar))
        Next
        Return lTableRows

    End Function

#End Region

#Region "Methods needed by property pages"

    Private pAllowedVariableTypes(2) As SELUIVariableType

    Friend ReadOnly Property AllowedVariableTypes() As SELUIVariableType()
        Get
            Return pAllowedVariableTypes
        End Get
    End Property

    Private pCurrentVariableType As SELUIVariableType

    ''' <summary>
    ''' Assigning the same type again is a no-op. Any change calls UpdateData, so the base class
    ''' reloads data for the new type.
    ''' </summary>
    Friend Property CurrentVariableType() As SELUIVariableType
        Get
            Return pCurrentVariableType
        End Get
        Set(ByVal Value As SELUIVariableType)
            If pCurrentVariableType = Value Then
                Return
            End If
            pCurrentVariableType = Value
            UpdateData()
        End Set
    End Property

    ''' <summary>
    ''' Uses the same mapping as FromUIVariableType, applied to the current type, with the flat list
    ''' as the fallback.
    ''' </summary>
    Friend Function VariableTypeForCreation() As SELTVariableType

        Select Case CurrentVariableType
            Case SELUIVariableType.FlatVariables
                Return SELTVariableType.SELTV_FLAT_VARIABLE_LIST
            Case SELUIVariableType.HierarchyVariables
                Return SELTVariableType.SELTV_HIERARCHY_VARIABLE
            Case SELUIVariableType.HierNodeVariables
                Return SELTVariableType.SELTV_HIER_NODE_VARIABLE_LIST
            Case SELUIVariableType.TextVariables
                Return SELTVariableType.SELTV_TEXT_VARIABLE_LIST
            Case SELUIVariableType.FormulaVariables
                Return SELTVariableType.SELTV_FORMULA_VARIABLE_LIST
            Case Else
                Return SELTVariableType.SELTV_FLAT_VARIABLE_LIST
        End Select

    End Function

    ''' <summary>
    ''' Empties the value source's loaded variables and clears SELDataCache, so the next read cannot
    ''' reuse cached variable rows. pValueSource must already have been set by CreateFromContext.
    ''' </summary>
    Friend Sub ClearVariables()
        If Not pValueSource.Variables Is Nothing Then
            pValueSource.Variables.Clear()
        End If
        SELDataCache.ClearCache()
    End Sub

    Private pCurrentVarHierSelection As ISelFullSelectedValue

    ''' <summary>
    ''' Returns the default hierarchy value until a selection is set. Setting Nothing brings the
    ''' default back.
    ''' </summary>
    Friend Property CurrentVarHierarchyValue() As ISelFullSelectedValue
        Get
            If pCurrentVarHierSelection Is Nothing Then
                Return pDefaultHierarchyValue
            Else
                Return pCurrentVarHierSelection
            End If
        End Get
        Set(ByVal Value As ISelFullSelectedValue)
            pCurrentVarHierSelection = Value
        End Set
    End Property

    Private pHierarchies As SelUIHierarchies

    Private pDefaultHierarchyValue As ISelFullSelectedValue

    Friend ReadOnly Property DefaultHierarchyValue() As ISelFullSelectedValue
        Get
            Return pDefaultHierarchyValue
        End Get
    End Property

#End Region

    Private pValueSource As ISelGetMetaData

End Class

''' <summary>
''' Exposes a 1-based indexer over CollectionBase: Item(1) is the first node, and Item(0) is out of
''' range.
''' </summary>
Friend Class SelUITreeNodes
    Inherits CollectionBase

    Sub New()
        MyBase.New()
    End Sub

    Sub Add(ByVal pTreeNode As ISelUITreeNode)
        List.Add(pTreeNode)
    End Sub


    Default Property Item(ByVal pIndex As Int32) As ISelUITreeNode
        Get
            Return List(pIndex - 1)
        End Get

        Set(ByVal Value As ISelUITreeNode)
            List(pIndex - 1) = Value
        End Set
    End Property

End Class


''' <summary>
''' Tree node built in one of three ways: from a hierarchy node, from a selection item with explicit
''' IDs, or as a placeholder.
''' </summary>
Friend Class SelUITreeNode
    Implements ISelUITreeNode

    Private mNodeID As String
    Private mParentID As String
    Private mTag As Object
    Private mValue As SelUIKeyTextValue
    Private mIsLeaf As Boolean
    Private mImageIndex As Integer

    ''' <summary>
    ''' The hierarchy node itself becomes the Tag. The node counts as a leaf when it has no
    ''' children, and its IDs come from the node and parent keys.
    ''' </summary>
    Sub New(ByVal pNode As ISelHierNodeValue)
        'Hierarchy
        mTag = pNode
        mIsLeaf = Not pNode.HasChildren
        mImageIndex = 90
        mNodeID = pNode.NodeKey
        mParentID = pNode.ParentKey
        mValue = New SelUIKeyTextValue(pNode.TechName, pNode.DisplayText)

    End Sub

    ''' <summary>
    ''' The node and parent IDs and the leaf flag come from the caller. The image is derived from
    ''' the selection item's type.
    ''' </summary>
    Sub New(ByVal pSelItem As ISelUISelectionItem, ByVal pNodeID As String, ByVal pParentID As String, _
     ByVal pIsLeaf As Boolean)

        'Initialize with selection object
        mTag = pSelItem
        mIsLeaf = pIsLeaf
        mImageIndex = SelUIGlobal.GetImageIndexFromSelType(pSelItem)
        mNodeID = pNodeID
        mParentID = pParentID
        mValue = New SelUIKeyTextValue(pSelItem.Key, pSelItem.Text)

    End Sub

    ''' <summary>
    ''' The placeholder shows the loading text as both key and text. Its IDs and Tag stay Nothing,
    ''' IsLeaf is False and ImageIndex is 0.
    ''' </summary>
    Sub New()
        'Dummy node
        mValue = New SelUIKeyTextValue(SELTexts.LoadingValues, SELTexts.LoadingValues)
    End Sub


    Public ReadOnly Property ImageIndex() As Integer Implements ISelUITreeNode.ImageIndex
        Get
            ImageIndex = mImageIndex
        End Get
    End Property

    Public ReadOnly Property IsLeaf() As Boolean Implements ISelUITreeNode.IsLeaf
        Get
            IsLeaf = mIsLeaf
        End Get
    End Property

    Public ReadOnly Property NodeID() As String Implements ISelUITreeNode.NodeID
        Get
            NodeID = mNodeID
        End Get
    End Property

    Public ReadOnly Property ParentID() As String Implements ISelUITreeNode.ParentID
        Get
            ParentID = mParentID
        End Get
    End Property

    Public ReadOnly Property Tag() As Object Implements ISelUITreeNode.Tag
        Get
            Tag = mTag
        End Get
    End Property

    Public ReadOnly Property Value() As ISelUIKeyTextValue Implements ISelUITreeNode.Value
        Get
            Value = mValue
        End Get
    End Property
End Class
