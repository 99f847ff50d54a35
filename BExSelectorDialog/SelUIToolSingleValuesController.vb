' Drives a single-value selector tool: it builds views, hierarchies and search attributes from the
' selector context, turns the user's current state into data-read requests, and reports loaded
' values, search hits and hierarchy nodes back through events. Setting a state property
' (hierarchy, date, attributes, search flag) stores the new value, raises the matching change
' event and then asks the base class to refresh data, which comes back through GetData and
' NotifyUIWithDataIfNeeded. Search state is kept in three parallel slot arrays (attribute,
' context, selections), and ChangeSearchConditions rebuilds the search conditions from them.
' CreateFromContext must run before the state properties are used, because it fills the hierarchy,
' view and search-attribute collections they read. Child nodes of a tree are read on a separate
' thread through the nested FetchData class.
Imports System
Imports System.Windows.Forms
Imports dramevel.bi.et.selector.api

Friend Class SelUIToolSingleValuesController
    Inherits SelUIToolControllerBase

    Public Sub New(ByVal pTool As SelUITool, ByVal pContext As ISelContext)
        MyBase.New(pTool, pContext)
    End Sub

#Region "Events"

    Public Delegate Sub AttributesChangedEventHandler()
    Public Event AttributesChanged As AttributesChangedEventHandler
    Public Delegate Sub FoundNodesLoadedEventHandler(ByVal pValues As SelUITableRows)
    Public Event FoundNodesLoaded As FoundNodesLoadedEventHandler
    Public Delegate Sub FoundValuesLoadedEventHandler(ByVal pValues As SelUITableRows)
    Public Event FoundValuesLoaded As FoundValuesLoadedEventHandler
    ''' <summary>
    ''' iIndex is the search slot (0 to 2) whose context was rebuilt, so a handler can update only
    ''' the matching input field.
    ''' </summary>
    Public Delegate Sub SearchAttrContextChangedEventHandler(ByVal pAttrContext As ISelContext, ByVal iIndex As Integer)
    Public Event SearchAttrContextChanged As SearchAttrContextChangedEventHandler
    Public Delegate Sub VariablesLoadedEventHandler(ByVal pValues As SelUITableRows)
    Public Event VariablesLoaded As VariablesLoadedEventHandler
    ''' <summary>
    ''' pChildNodesLoaded is True when the nodes are children of a given parent node (a node
    ''' expansion) and False when they are the root level of the hierarchy.
    ''' </summary>
    Public Delegate Sub HierarchyNodesLoadedEventHandler(ByVal pNodes As SelUITreeNodes, ByVal pChildNodesLoaded As Boolean)
    Public Event HierarchyNodesLoaded As HierarchyNodesLoadedEventHandler
    Public Delegate Sub AllValuesLoadedEventHandler(ByVal pValues As SelUITableRows)
    Public Event AllValuesLoaded As AllValuesLoadedEventHandler
    Public Delegate Sub LoadingValuesCompletedEventHandler()
    Public Event LoadingValuesCompleted As LoadingValuesCompletedEventHandler
    Public Delegate Sub SearchAttributesChangedEventHandler(ByVal pAttributes As SelUIAttributes)
    Public Event SearchAttributesChanged As SearchAttributesChangedEventHandler
    Public Delegate Sub CurrentDateChangedEventHandler()
    Public Event CurrentDateChanged As CurrentDateChangedEventHandler
    Public Delegate Sub CurrentHierarchyChangedEventHandler()
    Public Event CurrentHierarchyChanged As CurrentHierarchyChangedEventHandler
    Public Delegate Sub VarHierStateChangedEventHandler()
    Public Event VarHierStateChanged As VarHierStateChangedEventHandler
#End Region

#Region "Public properties"

    Public ReadOnly Property Context() As ISelContext
        Get
            Return mContext
        End Get
    End Property

    Public ReadOnly Property Hierarchies() As SelUIHierarchies
        Get
            Return mHierarchies
        End Get
    End Property

    Public ReadOnly Property SearchAttributes() As SelUIAttributes
        Get
            Return mSearchAttributes
        End Get
    End Property

    Public ReadOnly Property Characteristic() As ISelInfoObject
        Get
            Return mCharacteristic
        End Get
    End Property

    Public ReadOnly Property CurrentSearchConditions() As ISelHierSelectionConditions
        Get
            Return mCurSearchConditions
        End Get
    End Property

#Region "Current state properties"

    Public Property Attributes() As ISelAttributes
        Get
            Return mAttributes
        End Get
        Set(ByVal Value As ISelAttributes)
            ' A Nothing assignment is ignored, so the current attributes and their data stay as
            ' they are.
            If Value Is Nothing Then
                Return
            End If
            ChangeAttributes(Value)
        End Set
    End Property

    Public Property CurrentHierarchy() As SelUIHierarchy
        Get
            Return mCurrentHierarchy
        End Get
        Set(ByVal Value As SelUIHierarchy)
            ' Reference comparison: reassigning the same hierarchy object causes no event and no
            ' reload.
            If mCurrentHierarchy Is Value Then
                Return
            End If
            ChangeHierarchy(Value)
        End Set
    End Property

    ''' <summary>
    ''' Held here and read by CreateSelectionRowFromTag when a variable hierarchy is active; setting
    ''' it raises no event and triggers no reload.
    ''' </summary>
    Friend Property CurrentVarHierarchy As ISelFullSelectedValue
        Get
            Return mCurrentVarHierSelection
        End Get
        Set(ByVal value As ISelFullSelectedValue)
            mCurrentVarHierSelection = value
        End Set
    End Property


    Public Property CurrentDate() As Date
        Get
            Return mCurrentDate
        End Get
        Set(ByVal Value As Date)
            If (mCurrentDate = Value) Then
                Return
            End If
            ChangeDate(Value)
        End Set
    End Property

    ''' <summary>
    ''' Slots are compared by reference, and only slots whose attribute object changed get a new
    ''' search context (and a SearchAttrContextChanged event); unchanged slots are left alone.
    ''' </summary>
    Public Property CurrentSearchAttributes() As SelUIAttribute()
        Get
            Return mCurSearchAttributes
        End Get
        Set(ByVal Value As SelUIAttribute())
            If Value Is Nothing Then
                Return
            End If
            Dim i As Integer
            For i = 0 To Value.Length - 1
                If Not mCurSearchAttributes(i) Is Value(i) Then
                    mCurSearchAttributes(i) = Value(i)
                    ChangeSearchAttrContext(i)
                End If
            Next
        End Set
    End Property

    ''' <summary>
    ''' Only stores the contexts of changed slots; unlike CurrentSearchAttributes it raises no
    ''' event.
    ''' </summary>
    Public Property CurrentSearchAttrContexts() As ISelContext()
        Get
            Return mCurSearchAttrContexts
        End Get
        Set(ByVal Value As ISelContext())
            If Value Is Nothing Then
                Return
            End If
            Dim i As Integer
            For i = 0 To Value.Length - 1
                If Not mCurSearchAttrContexts(i) Is Value(i) Then
                    mCurSearchAttrContexts(i) = Value(i)
                End If
            Next
        End Set
    End Property

    Public Property CurrentSearchSelections() As ISelFullSelectedValues()
        Get
            Return mCurSearchSelections
        End Get
        Set(ByVal Value As ISelFullSelectedValues())
            ' A Nothing array leaves the stored selections untouched, but the conditions are still
            ' rebuilt below, so assigning Nothing forces a rebuild from the current selections.
            If Value IsNot Nothing Then
                Dim i As Integer
                For i = 0 To Value.Length - 1
                    If Not mCurSearchSelections(i) Is Value(i) Then
                        mCurSearchSelections(i) = Value(i)
                    End If
                Next
            End If
            Me.ChangeSearchConditions()
        End Set
    End Property

    Public Property SearchIsActive() As Boolean
        Get
            Return mSearchIsActive
        End Get
        Set(ByVal Value As Boolean)
            If Value = mSearchIsActive Then
                Return
            End If
            ChangeSearchIsActive(Value)
        End Set
    End Property
#End Region

#End Region

#Region "Public methods"

    ''' <summary>
    ''' Does nothing for a Nothing node; otherwise the child nodes are read off the calling thread,
    ''' and the result arrives later through HierarchyNodesLoaded with pChildNodesLoaded set to
    ''' True.
    ''' </summary>
    Public Sub ReadChildNodes(ByVal iParentNode As SelUITreeNode)

        If iParentNode Is Nothing Then
            Return
        End If

        Dim pWaitCursor As New FetchData(Me, iParentNode)

        SelUIThreadController.ExecuteInSeparateThread(pWaitCursor, True)

    End Sub

    ''' <summary>
    ''' Converts each row's Tag through CreateSelectionRowFromTag; unlike the tree-node and date
    ''' variants, rows whose Tag gives no value are not skipped here.
    ''' </summary>
    Public Function GetSelectionFromTableRows(ByVal pRows As SelUITableRows) As SelUISelection

        Dim pSelection As New SelUISelection
        Dim pRow As ISelUITableRow
        Dim pValue As ISelFullSelectedValue

        For Each pRow In pRows
            pValue = CreateSelectionRowFromTag(pRow.Tag)
            pSelection.Add(SelUIUtil.ToSelectionItem(pValue, Context.SelectionObject.UseConcatenatedValue, Context.SelectionObject.IsCompoundCharacteristic))
        Next

        Return pSelection

    End Function

    ''' <summary>
    ''' Nodes whose Tag converts to Nothing (no tag or an unknown tag type) are left out of the
    ''' result.
    ''' </summary>
    Public Function GetSelectionFromTreeNodes(ByVal pNodes As SelUITreeNodes) As SelUISelection

        Dim pSelection As New SelUISelection
        Dim pNode As ISelUITreeNode
        Dim pValue As ISelFullSelectedValue

        For Each pNode In pNodes
            pValue = CreateSelectionRowFromTag(pNode.Tag)
            If Not pValue Is Nothing Then
                pSelection.Add(SelUIUtil.ToSelectionItem(pValue, Context.SelectionObject.UseConcatenatedValue, Context.SelectionObject.IsCompoundCharacteristic))
            End If
        Next

        Return pSelection

    End Function

    ''' <summary>
    ''' Each element of the Visual Basic Collection goes through CDate, so an element that cannot be
    ''' converted to a date throws an InvalidCastException.
    ''' </summary>
    Public Function GetSelectionFromDateCollection(ByVal pDates As Collection) As SelUISelection

        Dim pSelection As New SelUISelection
        Dim pDate As Date
        Dim pValue As ISelFullSelectedValue
        For Each pDateObj As Object In pDates
            pDate = CDate(pDateObj)
            pValue = CreateSelectionRowFromTag(pDate)
            If Not pValue Is Nothing Then
                pSelection.Add(SelUIUtil.ToSelectionItem(pValue, Context.SelectionObject.UseConcatenatedValue, Context.SelectionObject.IsCompoundCharacteristic))
            End If
        Next

        Return pSelection

    End Function

    ''' <summary>
    ''' Fills the three search slots from the search-attribute collection: with two or more
    ''' attributes, slot 0 gets the entry at index 1 and slots 1 and 2 both get the entry at index
    ''' 2; with fewer, all three slots get the entry at index 1.
    ''' </summary>
    Public Function GetInitialSearchAttributes() As SelUIAttribute()

        Dim pArray(2) As SelUIAttribute

        If (mSearchAttributes.Count > 1) Then
            pArray = New SelUIAttribute() {mSearchAttributes(1), mSearchAttributes(2), mSearchAttributes(2)}
        Else
            pArray = New SelUIAttribute() {mSearchAttributes(1), mSearchAttributes(1), mSearchAttributes(1)}
        End If

        Return pArray

    End Function

    ''' <summary>
    ''' Gives False whenever no variable hierarchy is active; otherwise the names must match and,
    ''' where the value flags version or end date as High, those must match as well.
    ''' </summary>
    Friend Function IsVarHierSameAsActiveHier(ByVal iVarHierValue As ISelFullSelectedValue,
                                              ByVal iHierarchy As SelUIHierarchy) As Boolean

        Dim pRet As Boolean = False
        If VariableHierarchyActive() Then
            If iVarHierValue.HierName = iHierarchy.Name Then
                pRet = True
            End If
            ' A name match can still be overturned here, for example when the value carries a High
            ' version flag and its version differs from the hierarchy's version.
            If iVarHierValue.HierVersionFlag = SELTLowHighFlag.High Then
                If iVarHierValue.HierVersion <> iHierarchy.Version Then
                    pRet = False
                End If
            End If
            If iVarHierValue.HierDateToFlag = SELTLowHighFlag.High Then
                ' The hierarchy's end date is formatted as an eight-digit year-month-day string so
                ' it can be compared with the string held in the variable value.
                If iVarHierValue.HierDateTo <> iHierarchy.DateTo.ToString("yyyyMMdd") Then
                    pRet = False
                End If
            End If
        End If
        Return pRet
    End Function

    ''' <summary>
    ''' Opens a nested selector dialog in which the user picks exactly one node of the current
    ''' hierarchy; the picked node limits a hierarchical search to a subtree. Returns Nothing when
    ''' the dialog is cancelled.
    ''' </summary>
    Public Function GetSearchParentNode() As SelUISelectionItem

        Dim pContext As ISelContext
        Dim pSelection As SelUISelectionItem = Nothing

        ' The context is built for the current hierarchy's technical name, version and end date,
        ' with the date passed in yyyy-MM-dd form.
        pContext = SELContextFactory.GetDefaultContext(SELTCaller.SingleList, mContext.SelectionObject.TechName, mContext.SelectionObject.InfoProviderName, Me.CurrentHierarchy.FullHierarchy.TechName, Me.CurrentHierarchy.FullHierarchy.Version, SELConvert.ToDateFormat(mCurrentHierarchy.FullHierarchy.DateTo, "yyyy-MM-dd"))
        ' Single values, ranges, favourites, history and restrictions are all turned off, so the
        ' dialog offers nothing but one hierarchy node.
        pContext.SelectionObject.ValueMultiplicity = SELTMultiplicity.No_Option
        pContext.SelectionObject.RangeMultiplicity = SELTMultiplicity.No_Option
        pContext.SelectionObject.HierMultiplicity = SELTMultiplicity.Exactly_one
        pContext.SelectionObject.AllowFavourites = False
        pContext.SelectionObject.AllowHistory = False
        pContext.SelectionObject.AllowRestrictions = False
        pContext.SelectionObject.HierMultiplicity = SELTMultiplicity.Exactly_one
        pContext.SelectionObject.IsHierarchyActive = True
        pContext.SelectorType = SELTSelectorType.SingleHierarchy
        pContext.ExecutionMode = mContext.ExecutionMode
        ' Slot 1 is the parent-node slot that ChangeSearchConditions reads in hierarchy mode, so
        ' both its context and its selections are stored there.
        mCurSearchAttrContexts(1) = pContext
        Dim pDialog As New SelUIDialog

        pDialog.SelectorContext = pContext
        If pDialog.ShowSelector() Then
            mCurSearchSelections(1) = pDialog.Selections
            ' Only the first picked value is converted, which fits the Exactly_one multiplicity
            ' set above.
            pSelection = SelUIUtil.ToSelectionItem(mCurSearchSelections(1)(0), Context.SelectionObject.UseConcatenatedValue, Context.SelectionObject.IsCompoundCharacteristic)
        End If

        Return pSelection
    End Function

    ''' <summary>
    ''' For a flat list slot 0 is rebuilt from its chosen attribute; for a hierarchy slot 0 becomes
    ''' a plain text input for the characteristic with value help turned off, used for the free-text
    ''' node search.
    ''' </summary>
    Public Sub RefreshSearchAttrContexts()

        If CurrentHierarchy.IsFlatList() Then
            Me.ChangeSearchAttrContext(0)
        Else
            mCurSearchAttrContexts(0) = SELContextFactory.GetDefaultContext(SELTCaller.SingleList, mContext.SelectionObject.TechName)
            mCurSearchAttrContexts(0).ExecutionMode = mContext.ExecutionMode
            mCurSearchAttrContexts(0).SelectionObject.AllowValueHelp = False
            mCurSearchAttrContexts(0).SelectionObject.MetaDataLoaded = True
            RaiseEvent SearchAttrContextChanged(mCurSearchAttrContexts(0), 0)

        End If
    End Sub

    ''' <summary>
    ''' Date input is offered only when a real hierarchy is current, not for the flat list.
    ''' </summary>
    Public ReadOnly Property DateEnabled() As Boolean
        Get
            If mCurrentHierarchy.IsFlatList() Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    ''' <summary>
    ''' A variable hierarchy needs both a real (non-flat) hierarchy and a selection object that
    ''' allows variables.
    ''' </summary>
    Public ReadOnly Property VariableHierarchyEnabled() As Boolean
        Get
            If (mCurrentHierarchy.IsFlatList() OrElse Not Context.SelectionObject.AllowVariables) Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    ''' <summary>
    ''' The event fires only on an actual change; the flag also decides how node tags are converted
    ''' in CreateSelectionRowFromTag.
    ''' </summary>
    Public Property VariableHierarchyActive() As Boolean
        Get
            Return mVarHierIsActive
        End Get
        Set(ByVal value As Boolean)
            If mVarHierIsActive = value Then
                Return
            End If
            mVarHierIsActive = value
            RaiseEvent VarHierStateChanged()
        End Set
    End Property

    ''' <summary>
    ''' Returns False in every case, whatever the hierarchy or date state.
    ''' </summary>
    Public ReadOnly Property DateVisible() As Boolean
        Get
            Return False
        End Get
    End Property

#End Region

#Region "Private methods"

    ''' <summary>
    ''' Order matters: the characteristic must be stored before CreateSearchAttributes reads it
    ''' through the Characteristic property, and the hierarchies must exist before anything reads
    ''' mCurrentHierarchy.
    ''' </summary>
    Protected Overrides Sub CreateFromContext()
        Me.mCharacteristic = mContext.SelectionObject
        mSearchIsActive = False
        mCurrentDate = Date.Today
        CreateViews()
        CreateHierarchies()
        CreateAttributes()
        CreateSearchAttributes()
    End Sub

    ''' <summary>
    ''' Builds a single view: a calendar view for date characteristics, otherwise a fixed-values
    ''' view. Restrictions are allowed only when the selection object allows them and the value
    ''' source does not report DoesNotSupport for search.
    ''' </summary>
    Private Sub CreateViews()

        Me.mViews = New SelUIViews

        Dim pAllowRestrictions As Boolean
        pAllowRestrictions = mContext.SelectionObject.AllowRestrictions AndAlso Not mContext.ValueSource.SupportsSearch = SELTSupport.DoesNotSupport
        Dim pView As SelUIView
        If mContext.SelectionObject.IsDate Then
            pView = New SelUIView(SelUIViewType.Calendar, SELTexts.Calendar, False)
        Else
            pView = New SelUIView(SelUIViewType.FixValues, SELTexts.FixedValues, pAllowRestrictions)
        End If
        Me.mViews.Add(pView)
        ' The current view is the one just added.
        mCurrentView = mViews(1)
    End Sub

    ''' <summary>
    ''' An active hierarchy gives a collection holding only that hierarchy; otherwise the list entry
    ''' comes first, followed by every available hierarchy when hierarchy selection is allowed at
    ''' all (multiplicity above No_Option).
    ''' </summary>
    Private Sub CreateHierarchies()

        mHierarchies = New SelUIHierarchies

        Dim pHierarchy As ISelHierarchy
        If mContext.SelectionObject.IsHierarchyActive Then
            SelUIUtil.GetBestMatchedHierarchy(mContext.SelectionObject.ActiveHierarchy, mContext.SelectionObject.Hierarchies)
            mHierarchies.Add(CreateHierarchy(mContext.SelectionObject.ActiveHierarchy))
        Else
            mHierarchies.AddListHierarchy()
            If mContext.SelectionObject.HierMultiplicity > SELTMultiplicity.No_Option Then
                For Each pHierarchy In mContext.SelectionObject.Hierarchies
                    mHierarchies.Add(CreateHierarchy(pHierarchy))
                Next
            End If
        End If

        ' The current hierarchy starts as the first entry, which is the list entry whenever no
        ' hierarchy is active.
        mCurrentHierarchy = mHierarchies(1)

    End Sub

    Private Sub CreateAttributes()
    End Sub

    ''' <summary>
    ''' Rebuilds mCurSearchConditions from scratch from the three search slots, so conditions from
    ''' an earlier search never remain.
    ''' </summary>
    Private Sub ChangeSearchConditions()
        mCurSearchConditions = New SELHierSelectionConditions("dummy")

        ' Flat list: every selected value in every slot becomes its own condition, by default an
        ' Equal match on the short key including the value.
        If mCurrentHierarchy.IsFlatList() Then
            Dim pType As AttributeType
            Dim pCondition As ISelHierSelectionCondition
            Dim pValues As ISelFullSelectedValues
            Dim pValue As ISelFullSelectedValue
            For i As Integer = 0 To Me.CurrentSearchAttributes.Length - 1
                pType = mCurSearchAttributes(i).AttributeType
                pValues = CurrentSearchSelections(i)
                If pValues IsNot Nothing AndAlso pValues.Count > 0 Then

                    For Each pValue In pValues
                        pCondition = New SelHierSelectionCondition
                        pCondition.ObjName = pValue.InfoObjectName
                        pCondition.LowValue = pValue.ValueLowExt
                        pCondition.HighValue = pValue.ValueHighExt
                        pCondition.Operator = SELTOperatorType.Equal
                        pCondition.Sign = SELConvert.ToSignType(pValue.ValueSign)
                        pCondition.PresentationFormat = SELTPresFormat.ShortId
                        ' Attributes searched by long key send the LongId format and take the low
                        ' value from ValueLowExtNC instead of ValueLowExt.
                        If (DirectCast(mCurSearchAttributes(i).Tag, ISelAttribute).SupportedSearchFormat = SELTPresFormat.LongId) Then
                            pCondition.PresentationFormat = SELTPresFormat.LongId
                            pCondition.LowValue = pValue.ValueLowExtNC
                        End If
                        ' A text attribute switches to a Contains_pattern match, with the
                        ' presentation format taken from the characteristic's text type; this
                        ' overrides the key format set above.
                        If pType = AttributeType.ValueText Then
                            pCondition.Operator = SELTOperatorType.Contains_pattern
                            pCondition.PresentationFormat = SELConvert.ToPresentationFormat(Context.SelectionObject.TextType)
                        End If
                        mCurSearchConditions.Add(pCondition)
                    Next
                End If
            Next
        Else
            ' Hierarchy mode builds at most one condition: the pattern text comes from slot 0, an
            ' optional parent node from slot 1 and an optional depth limit from slot 2. No
            ' condition is added when slot 0 holds no value.
            Dim pCondition As ISelHierSelectionCondition = New SelHierSelectionCondition
            Dim pValues As ISelFullSelectedValues = CurrentSearchSelections(0)
            If pValues IsNot Nothing AndAlso pValues.Count > 0 Then
                pCondition.ObjName = pValues(0).InfoObjectName
                pCondition.Operator = SELTOperatorType.Contains_pattern
                pCondition.Sign = SELTSignType.Including
                pCondition.LowValue = pValues(0).ValueLowText
                If CurrentSearchSelections(1) IsNot Nothing AndAlso CurrentSearchSelections(1).Count > 0 Then
                    ' The parent node id is read from the Tag of the first value chosen in slot 1,
                    ' the value GetSearchParentNode stores there.
                    pCondition.ParentNodeId = CType(CurrentSearchSelections(1)(0).Tag, String)
                End If
                If CurrentSearchSelections(2) IsNot Nothing AndAlso CurrentSearchSelections(2).Count > 0 Then
                    ' For example, if the first value in slot 2 has ValueLowInt 3, MaxSearchLevel
                    ' becomes 3.
                    pCondition.MaxSearchLevel = CType(CurrentSearchSelections(2)(0).ValueLowInt, Integer)
                End If
                mCurSearchConditions.Add(pCondition)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Like ChangeDate, ChangeAttributes and ChangeSearchIsActive, the field is stored and the
    ''' event raised before the data refresh, so handlers and the read parameters already see the
    ''' new value.
    ''' </summary>
    Private Sub ChangeHierarchy(ByVal pHier As SelUIHierarchy)

        mCurrentHierarchy = pHier
        RaiseEvent CurrentHierarchyChanged()
        Me.UpdateDataIfNeeded()

    End Sub

    Private Sub ChangeDate(ByVal pDate As DateTime)

        mCurrentDate = pDate
        RaiseEvent CurrentDateChanged()
        Me.UpdateDataIfNeeded()

    End Sub

    Private Sub ChangeAttributes(ByVal pAttributes As ISelAttributes)

        mAttributes = pAttributes
        RaiseEvent AttributesChanged()
        Me.UpdateDataIfNeeded()

    End Sub

    ''' <summary>
    ''' A change of the search flag is reported as a view change, since
    ''' GetDataReadParamsForCurrentState switches between search results and plain values or nodes
    ''' on this flag.
    ''' </summary>
    Private Sub ChangeSearchIsActive(ByVal pFlag As Boolean)

        mSearchIsActive = pFlag
        Me.RaiseCurrentViewChanged()
        Me.UpdateDataIfNeeded()

    End Sub

    ''' <summary>
    ''' Builds the search-attribute list in a fixed order: the text attribute (only if the
    ''' characteristic allows pattern matching), then the key attribute, then one key attribute for
    ''' each attribute of the characteristic. GetInitialSearchAttributes relies on this order.
    ''' </summary>
    Private Sub CreateSearchAttributes()

        Dim pAttribute As SelUIAttribute
        Dim pInfoObjAttr As ISelAttribute

        Me.mSearchAttributes = New SelUIAttributes

        If Characteristic.AllowedOperators.ContainsPattern Then
            pAttribute = New SELUIAttribute(AttributeType.ValueText, Characteristic.DisplayText & " (" & SELTexts.Text & ") ", Characteristic)
            Me.mSearchAttributes.Add(pAttribute)
        End If
        ' There's no possibility to search fore value text only
        pAttribute = New SELUIAttribute(AttributeType.ValueKey, Characteristic.DisplayText & " (" & SELTexts.Key & ") ", Characteristic)
        Me.mSearchAttributes.Add(pAttribute)

        For Each pInfoObjAttr In Characteristic.Attributes
            pAttribute = New SELUIAttribute(AttributeType.AttrKey, pInfoObjAttr.DisplayText, pInfoObjAttr)
            Me.mSearchAttributes.Add(pAttribute)
        Next

    End Sub

    ''' <summary>
    ''' Builds the value-help context behind one search slot according to the kind of attribute
    ''' chosen there, then tells listeners which slot changed. Empty slots are skipped without an
    ''' event.
    ''' </summary>
    Private Sub ChangeSearchAttrContext(ByVal iIndex As Integer)

        If mCurSearchAttributes(iIndex) Is Nothing Then
            Return
        End If
        If mCurSearchAttributes(iIndex).AttributeType = AttributeType.AttrKey Then
            ' A characteristic attribute gets a default context for that attribute's own technical
            ' name.
            mCurSearchAttrContexts(iIndex) = SELContextFactory.GetDefaultContext(SELTCaller.SingleList, DirectCast(mCurSearchAttributes(iIndex).Tag, ISelAttribute).TechName)
            mCurSearchAttrContexts(iIndex).ExecutionMode = mContext.ExecutionMode
        ElseIf mCurSearchAttributes(iIndex).AttributeType = AttributeType.ValueKey Then
            ' A key search reuses the characteristic's value help together with the tool's own
            ' value source.
            mCurSearchAttrContexts(iIndex) = SelUIUtil.CopyToValueHelpContext(mContext.SelectionObject, mContext.ValueSource, True)
            mCurSearchAttrContexts(iIndex).ExecutionMode = mContext.ExecutionMode
            mCurSearchAttrContexts(iIndex).ValueSource = mContext.ValueSource
        Else
            ' Any other kind, that is text search, gets a value-help copy built with the False
            ' option and metadata marked as already loaded.
            mCurSearchAttrContexts(iIndex) = SelUIUtil.CopyToValueHelpContext(mContext.SelectionObject, mContext.ValueSource, False)
            mCurSearchAttrContexts(iIndex).ExecutionMode = mContext.ExecutionMode
            mCurSearchAttrContexts(iIndex).SelectionObject.MetaDataLoaded = True
        End If
        RaiseEvent SearchAttrContextChanged(mCurSearchAttrContexts(iIndex), iIndex)

    End Sub

    ''' <summary>
    ''' Routes a cache entry to the matching event. A new entry raises events for whatever table or
    ''' tree result it holds; a reused entry raises them only for search, variable and node results.
    ''' </summary>
    Protected Overrides Sub NotifyUIWithDataIfNeeded(ByVal lCacheEntry As SelUICacheEntry, ByVal lIsNewEntry As Boolean)

        If lIsNewEntry Then
            If Not lCacheEntry.TableDataResult Is Nothing Then
                If (lCacheEntry.DataReadParams.DataType = SelUIDataType.Values) Then
                    RaiseEvent AllValuesLoaded(lCacheEntry.TableDataResult)
                ElseIf (lCacheEntry.DataReadParams.DataType = SelUIDataType.SearchResults) Then
                    ' Search results are reported as found values for the flat list and as found
                    ' nodes for a hierarchy, so the UI can show them as a table or as tree hits.
                    If Me.CurrentHierarchy.IsFlatList Then
                        RaiseEvent FoundValuesLoaded(lCacheEntry.TableDataResult)
                    Else
                        RaiseEvent FoundNodesLoaded(lCacheEntry.TableDataResult)
                    End If
                ElseIf (lCacheEntry.DataReadParams.DataType = SelUIDataType.Variables) Then
                    RaiseEvent VariablesLoaded(lCacheEntry.TableDataResult)
                End If

            End If
            If Not lCacheEntry.TreeDataResult Is Nothing Then
                ' A set parent node marks a child-node read started by ReadChildNodes, as opposed
                ' to the root level of the hierarchy.
                If Not lCacheEntry.DataReadParams.NodesReadParams.ParentNode Is Nothing Then
                    RaiseEvent HierarchyNodesLoaded(lCacheEntry.TreeDataResult, True)
                Else
                    RaiseEvent HierarchyNodesLoaded(lCacheEntry.TreeDataResult, False)
                End If
            End If
        Else
            If lCacheEntry.DataReadParams.DataType = SelUIDataType.SearchResults Then
                If Me.CurrentHierarchy.IsFlatList Then
                    RaiseEvent FoundValuesLoaded(lCacheEntry.TableDataResult)
                Else
                    RaiseEvent FoundNodesLoaded(lCacheEntry.TableDataResult)
                End If
            ElseIf lCacheEntry.DataReadParams.DataType = SelUIDataType.Variables Then
                If Not lCacheEntry.TableDataResult Is Nothing Then
                    RaiseEvent VariablesLoaded(lCacheEntry.TableDataResult)
                End If
            ElseIf lCacheEntry.DataReadParams.DataType = SelUIDataType.Nodes Then
                If Not lCacheEntry.TreeDataResult Is Nothing Then
                    If Not lCacheEntry.DataReadParams.NodesReadParams.ParentNode Is Nothing Then
                        RaiseEvent HierarchyNodesLoaded(lCacheEntry.TreeDataResult, True)
                    Else
                        RaiseEvent HierarchyNodesLoaded(lCacheEntry.TreeDataResult, False)
                    End If
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Runs the read that the parameters describe and wraps the result in a new cache entry; any
    ''' data type not handled here returns an entry with neither result set.
    ''' </summary>
    Protected Overrides Function GetData(ByVal pDataReadParams As SelUIDataReadParams) As SelUICacheEntry

        Dim pCacheEntry As New SelUICacheEntry

        pCacheEntry.DataReadParams = pDataReadParams
        Select Case pDataReadParams.DataType
            Case SelUIDataType.Values     ' Filled Values
                pCacheEntry.TableDataResult = GetValues(pDataReadParams.ValuesReadParams, pDataReadParams.Date)
            Case SelUIDataType.Nodes
                pCacheEntry.TreeDataResult = GetNodes(pDataReadParams.NodesReadParams, pDataReadParams.Date)
            Case SelUIDataType.SearchResults
                pCacheEntry.TableDataResult = GetSearchValues(pDataReadParams.SearchReadParams, pDataReadParams.Date)
        End Select
        Return pCacheEntry
    End Function

    ''' <summary>
    ''' Maps the current view and state to a read request. In the fixed-values view an active search
    ''' wins over everything else, then the flat list reads values and a hierarchy reads root nodes.
    ''' The calendar view only reads nodes of a real hierarchy and returns Nothing for the flat
    ''' list.
    ''' </summary>
    Protected Overrides Function GetDataReadParamsForCurrentState() As SelUIDataReadParams

        Dim pDataReadParams As New SelUIDataReadParams

        With pDataReadParams
            Select Case mCurrentView.ViewType
                Case SelUIViewType.FixValues
                    If (Me.SearchIsActive) Then
                        .DataType = SELUIDataType.SearchResults
                        .SearchReadParams = New SelUISearchReadParams
                        .SearchReadParams.SearchConditions = Me.mCurSearchConditions
                    ElseIf mCurrentHierarchy.IsFlatList Then
                        .DataType = SELUIDataType.Values
                        .ValuesReadParams = New SelUIValuesReadParams
                    Else
                        .DataType = SELUIDataType.Nodes
                        .NodesReadParams = New SelUINodesReadParams
                        .NodesReadParams.Hierarchy = mCurrentHierarchy
                    End If
                    ' Only the fixed-values branch carries the current date; the calendar branch
                    ' leaves Date unset.
                    .Date = mCurrentDate
                Case SelUIViewType.Calendar
                    If Not mCurrentHierarchy.IsFlatList Then
                        .DataType = SELUIDataType.Nodes
                        .NodesReadParams = New SelUINodesReadParams
                        .NodesReadParams.Hierarchy = mCurrentHierarchy
                    Else
                        Return Nothing
                    End If
            End Select
        End With

        Return pDataReadParams

    End Function

    ''' <summary>
    ''' The base handling runs first, so LoadingValuesCompleted is raised after it.
    ''' </summary>
    Protected Overrides Sub OnThreadFinished()

        MyBase.OnThreadFinished()
        RaiseEvent LoadingValuesCompleted()

    End Sub

    ''' <summary>
    ''' Same node request as for the current state, but with a parent node, so GetNodes loads that
    ''' node's children and the UI is told they are child nodes.
    ''' </summary>
    Private Function GetDataReadParamsForChildNodesRead(ByVal pParentNode As SelUITreeNode) As SelUIDataReadParams

        Dim pDataReadParams As New SelUIDataReadParams

        With pDataReadParams
            .DataType = SELUIDataType.Nodes
            .NodesReadParams = New SelUINodesReadParams
            .NodesReadParams.Hierarchy = mCurrentHierarchy
            .NodesReadParams.ParentNode = pParentNode
        End With

        Return pDataReadParams

    End Function

    ''' <summary>
    ''' Returns Nothing when hierarchy selection is switched off or the value source cannot supply
    ''' nodes. A source that supports nodes directly is queried itself; any other support level
    ''' falls back to the default value source.
    ''' </summary>
    Private Function GetNodes(ByVal pReadParams As SelUINodesReadParams, ByVal pDate As DateTime) As SelUITreeNodes

        If mContext.SelectionObject.HierMultiplicity = SELTMultiplicity.No_Option Then
            GetNodes = Nothing
            Return GetNodes
        End If
        If mContext.ValueSource.SupportsHierNodes = SELTSupport.DoesNotSupport Then
            Return Nothing
        End If

        Dim pMetaData As ISelGetMetaData
        Dim pHierNodeValue As ISelHierNodeValue

        If mContext.ValueSource.SupportsHierNodes = SELTSupport.SupportsDirectly Then
            pMetaData = mContext.ValueSource
        Else
            pMetaData = SelUIUtil.DefaultValueSource()
        End If

        If pReadParams.ParentNode Is Nothing Then
            ' With no parent node the root level of the hierarchy is loaded and read from
            ' HierNodeValues.
            pMetaData.LoadHierNodes(mContext.SelectionObject, pReadParams.Hierarchy.FullHierarchy, Nothing, False, True)
            GetNodes = CreateTreeNodes(pMetaData.HierNodeValues)
        Else
            pHierNodeValue = pReadParams.ParentNode.Tag
            ' For an expansion the parent's own node value is handed to the source, and its
            ' Children are read back after the load.
            pMetaData.LoadChildNodes(mContext.SelectionObject, pHierNodeValue, Nothing)
            GetNodes = CreateTreeNodes(pHierNodeValue.Children)
        End If

        Return GetNodes

    End Function

    ''' <summary>
    ''' Returns Nothing when values are not allowed or the source cannot supply them. The read uses
    ''' the selection object's own conditions and attributes, not the passed read parameters.
    ''' </summary>
    Private Function GetValues(ByVal pReadParams As SelUIValuesReadParams, ByVal pDate As DateTime) As SelUITableRows

        If mContext.SelectionObject.AllowValues = False Then
            Return Nothing
        End If

        If mContext.ValueSource.SupportsValues = SELTSupport.DoesNotSupport Then
            Return Nothing
        End If

        Dim pMetaData As ISelGetMetaData
        Dim pRows As SelUITableRows

        If mContext.ValueSource.SupportsValues = SELTSupport.SupportsDirectly Then
            pMetaData = mContext.ValueSource
        Else
            pMetaData = SelUIUtil.DefaultValueSource()
        End If


        pMetaData.LoadValues(mContext.SelectionObject, mContext.SelectionObject.SelectionConditions, mContext.SelectionObject.Attributes, True)
        pRows = CreateTableRows(pMetaData.Values)

        Return pRows

    End Function

    ''' <summary>
    ''' Unlike GetValues and GetNodes, an unsupported search gives an empty row list instead of
    ''' Nothing, so listeners always receive a list.
    ''' </summary>
    Private Function GetSearchValues(ByVal pReadParams As SelUISearchReadParams, ByVal pDate As DateTime) As SelUITableRows
        Dim pRows As New SelUITableRows

        Dim pSupported As SELTSupport = Me.Context.ValueSource.SupportsSearch
        If pSupported = SELTSupport.DoesNotSupport Then
            Return pRows
        End If

        Dim pMetaData As ISelGetMetaData
        If pSupported = SELTSupport.SupportsDirectly Then
            pMetaData = mContext.ValueSource
        Else
            pMetaData = SelUIUtil.DefaultValueSource()
        End If

        ' The flat list runs a plain search; a hierarchy runs a search inside the current
        ' hierarchy, and its rows are flagged as hierarchy nodes.
        If CurrentHierarchy.IsFlatList Then
            pMetaData.LoadSearchResults(mContext.SelectionObject, Me.CurrentSearchConditions, mContext.SelectionObject.Attributes, True)
            pRows = CreateTableRows(pMetaData.SearchResults)
        Else
            pMetaData.LoadHierSearchResults(mContext.SelectionObject, Me.CurrentSearchConditions, mContext.SelectionObject.Attributes, mCurrentHierarchy.FullHierarchy)
            pRows = CreateTableRows(pMetaData.HierSearchResults, True)
        End If

        Return pRows

    End Function

    ''' <summary>
    ''' A Nothing input gives an empty list; each row keeps its source value and the characteristic,
    ''' plus the hierarchy-node flag.
    ''' </summary>
    Private Function CreateTableRows(ByVal pValues As ISelSelectionValues, Optional ByVal iIsHierNode As Boolean = False) As SelUITableRows

        Dim i As Integer
        Dim pValue As ISelSelectionValue
        Dim pRows As New SelUITableRows

        If Not pValues Is Nothing Then
            For i = 0 To pValues.Count - 1
                pValue = pValues.Item(i)
                pRows.Add(New SelUITableRow(pValue, Characteristic, iIsHierNode))
            Next
        End If

        Return pRows

    End Function

    ''' <summary>
    ''' A Nothing input leaves the count at 0, so an empty node list is returned.
    ''' </summary>
    Private Function CreateTreeNodes(ByVal pNodes As ISelHierNodeValues) As SelUITreeNodes

        Dim i As Integer
        Dim pCount As Integer = 0
        Dim pHierNodeValue As ISelHierNodeValue
        Dim pTreeNodes As New SelUITreeNodes

        If Not pNodes Is Nothing Then
            pCount = pNodes.Count
        End If

        For i = 0 To pCount - 1
            pHierNodeValue = pNodes(i)
            pTreeNodes.Add(New SelUITreeNode(pHierNodeValue))
        Next

        Return pTreeNodes

    End Function

    ''' <summary>
    ''' Builds a selected value (Equal, Including) from a row or node tag according to its runtime
    ''' type: selection values, hierarchy node values and dates are handled, and any other type or a
    ''' Nothing tag gives Nothing.
    ''' </summary>
    Private Function CreateSelectionRowFromTag(ByVal pTag As Object) As ISelFullSelectedValue

        Dim pFullValue As ISelFullSelectedValue

        If pTag Is Nothing Then
            Return Nothing
        End If

        If TypeOf (pTag) Is ISelSelectionValue Then
            pFullValue = SELConvert.ToSelectedValue(DirectCast(pTag, ISelSelectionValue), mCurrentHierarchy.FullHierarchy, mContext.SelectionObject, SELTOperatorType.Equal, SELTSignType.Including)
        ElseIf TypeOf (pTag) Is ISelHierNodeValue Then
            ' With a variable hierarchy active, the node is tied to the stored variable selection;
            ' when none is stored, a hierarchy selection value is built from the current hierarchy
            ' instead.
            If VariableHierarchyActive() Then
                Dim pHierSelectedValue As ISelFullSelectedValue = mCurrentVarHierSelection
                If pHierSelectedValue Is Nothing Then
                    pHierSelectedValue = SelUIUtil.ToHierarchySelectionValue(Me.CurrentHierarchy.FullHierarchy, Me.Context.SelectionObject)
                End If
                pFullValue = SELConvert.ToSelectedValue(DirectCast(pTag, ISelHierNodeValue), pHierSelectedValue, mContext.SelectionObject, SELTOperatorType.Equal, SELTSignType.Including)
            Else
                pFullValue = SELConvert.ToSelectedValue(DirectCast(pTag, ISelHierNodeValue), mCurrentHierarchy.FullHierarchy, mContext.SelectionObject, SELTOperatorType.Equal, SELTSignType.Including)
            End If
        ElseIf TypeOf (pTag) Is Date Then
            pFullValue = SELConvert.ToSelectedValue(CType(pTag, Date), mContext.SelectionObject.TechName, SELTOperatorType.Equal, SELTSignType.Including)
        Else
            pFullValue = Nothing
        End If

        Return pFullValue

    End Function

    ''' <summary>
    ''' Forwards unchanged to the base implementation; FetchData calls it on the controller from the
    ''' worker thread.
    ''' </summary>
    Protected Overrides Sub GetDataAndNotifyUIIfNeeded(ByVal pReadParams As SelUIDataReadParams)

        MyBase.GetDataAndNotifyUIIfNeeded(pReadParams)

    End Sub


    ''' <summary>
    ''' Work item for the separate thread started by ReadChildNodes: it holds the controller and the
    ''' parent node and, when run, reads that node's children and hands them to the normal notify
    ''' path.
    ''' </summary>
    Private Class FetchData
        Implements ISelThreadExecutable

        Private pController As SelUIToolSingleValuesController
        Private pParentNode As SelUITreeNode

        Public Sub New(ByVal iController As SelUIToolSingleValuesController,
                   ByVal iParentNode As SelUITreeNode)

            pController = iController
            pParentNode = iParentNode

        End Sub

        Public Sub Execute() Implements ISelThreadExecutable.Execute

            Dim pDataReadParams As SelUIDataReadParams
            pDataReadParams = Me.pController.GetDataReadParamsForChildNodesRead(pParentNode)
            Me.pController.GetDataAndNotifyUIIfNeeded(pDataReadParams)

        End Sub


    End Class

    Private mHierarchies As SELUIHierarchies
    Private mAttributes As ISelAttributes
    Private mSearchAttributes As SELUIAttributes

    ''' <summary>
    ''' The three search slots, indexed 0 to 2. In hierarchy mode slot 0 holds the search text, slot
    ''' 1 the parent node and slot 2 the depth limit; in flat-list mode each slot is an independent
    ''' attribute filter.
    ''' </summary>
    Private mCurSearchAttributes(2) As SelUIAttribute
    Private mCurSearchAttrContexts(2) As ISelContext
    Private mCurSearchSelections(2) As ISelFullSelectedValues
    ''' <summary>
    ''' Rebuilt by ChangeSearchConditions and passed as-is into search read requests.
    ''' </summary>
    Private mCurSearchConditions As ISelHierSelectionConditions

    Private mCharacteristic As ISelInfoObject
    Private mCurrentHierarchy As SELUIHierarchy
    ''' <summary>
    ''' Set from outside through CurrentVarHierarchy and used only while a variable hierarchy is
    ''' active.
    ''' </summary>
    Private mCurrentVarHierSelection As ISelFullSelectedValue
    ''' <summary>
    ''' Starts as today's date in CreateFromContext and is sent with fixed-values read requests.
    ''' </summary>
    Private mCurrentDate As Date
    Private mSearchIsActive As Boolean
    Private mVarHierIsActive As Boolean

#End Region

End Class
