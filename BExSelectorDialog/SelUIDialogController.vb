' Holds the state behind a selection dialog built from one ISelContext: which tools are offered
' and which is current, the list of selected items, and flags for multi-selection, excluding,
' expansion and display mode. The constructor derives all of these once from the context's
' selection object, computing multi-selection first because later steps read it. Selection edits
' change or replace mSelection and raise SelectionChanged so listeners can refresh, and a tool
' change through CurrentTool raises CurrentToolChanged. History and variables go through the
' context's value source, or through a default source when the context's source reports neither
' Supported nor NotSupported. Variable offsets are edited in modal dialogs that write back into
' the value held in each item's Tag.
Imports dramevel.bi.et.selector.api

Friend Class SelUIDialogController
    ''' <summary>
    ''' Listeners refresh on these events. SelectionChanged also fires when ClearSelection finds no
    ''' selection and when both variable offset dialogs are cancelled.
    ''' </summary>
    Public Event SelectionChanged()
    Public Event FavoritesAdded()
    Public Event CurrentToolChanged()

    Private mContext As ISelContext
    Private mTools As SelUITools
    ''' <summary>
    ''' Construction and SelectCurrentTool set this without any event. Only the CurrentTool setter
    ''' path raises CurrentToolChanged.
    ''' </summary>
    Private mCurrentTool As SelUITool
    ''' <summary>
    ''' Stays Nothing until the first AddToSelection. A replacing AddToSelection and
    ''' MoveSelectionItem put a different SelUISelection object here, so callers should re-read
    ''' Selection rather than keep an old reference.
    ''' </summary>
    Private mSelection As SelUISelection
    Private mInitiallyExpanded As Boolean
    Private mCanToggleExpanded As Boolean
    Private mAllowMultiSelection As Boolean
    Private mAllowExclude As Boolean
    Private mDisplayMode As SelUIDisplayMode

    ''' <summary>
    ''' All derived state is computed here once. Later changes to the context's selection object are
    ''' not picked up.
    ''' </summary>
    Public Sub New(ByVal pContext As ISelContext)
        mContext = pContext
        CreateFromContext()
    End Sub

    ReadOnly Property Context() As ISelContext
        Get
            Return mContext
        End Get
    End Property

    ReadOnly Property Tools() As SelUITools
        Get
            Return mTools
        End Get
    End Property

    Property CurrentTool() As SelUITool
        Get
            Return mCurrentTool
        End Get
        Set(ByVal Value As SelUITool)
            ' Assigning the same tool instance again does nothing, so no redundant
            ' CurrentToolChanged is raised.
            If Value Is mCurrentTool Then Exit Property
            SetCurrentTool(Value)
        End Set
    End Property

    ReadOnly Property Selection() As SelUISelection
        Get
            Return mSelection
        End Get
    End Property

    ReadOnly Property AllowMultiSelection() As Boolean
        Get
            Return mAllowMultiSelection
        End Get
    End Property

    ReadOnly Property AllowExclude() As Boolean
        Get
            Return mAllowExclude
        End Get
    End Property

    Property DisplayMode() As SelUIDisplayMode
        Get
            Return mDisplayMode
        End Get
        Set(ByVal Value As SelUIDisplayMode)
            ' A mode change raises no event.
            mDisplayMode = Value
        End Set
    End Property

    ''' <summary>
    ''' Missing or empty input changes nothing and raises no event. With no current selection, or
    ''' when pReplaceExisting is True, the passed collection object itself becomes the selection, so
    ''' later changes to it show through. Otherwise its items are appended one by one.
    ''' </summary>
    Sub AddToSelection(ByVal pSelection As SelUISelection, Optional ByVal pReplaceExisting As Boolean = False)
        Dim vSelItem As SelUISelectionItem
        If pSelection Is Nothing Then Exit Sub
        If pSelection.Count = 0 Then Exit Sub
        If mSelection Is Nothing Or pReplaceExisting Then
            mSelection = pSelection
        Else
            For Each vSelItem In pSelection
                mSelection.Add(vSelItem)
            Next
        End If
        RaiseEvent SelectionChanged()
    End Sub

    ''' <summary>
    ''' Empties the existing collection in place rather than dropping it, so Selection keeps
    ''' returning the same object.
    ''' </summary>
    Sub ClearSelection()
        If Not mSelection Is Nothing Then
            mSelection.Clear()
        End If
        RaiseEvent SelectionChanged()
    End Sub

    ''' <summary>
    ''' A missing or empty argument leaves the selection untouched and raises no SelectionChanged.
    ''' </summary>
    Sub RemoveFromSelection(ByVal pSelectedItems As SelUISelection)
        If pSelectedItems Is Nothing Then Exit Sub
        If pSelectedItems.Count = 0 Then Exit Sub

        Dim vSelItem As SelUISelectionItem
        For Each vSelItem In pSelectedItems
            mSelection.Remove(vSelItem)
        Next
        RaiseEvent SelectionChanged()
    End Sub

    ''' <summary>
    ''' Sets the UI flag on each item and writes the matching sign, converted by SELConvert.ToAbap,
    ''' into the value in the item's Tag, so the flag and the stored value agree. Each Tag must be
    ''' an ISelFullSelectedValue, or the cast throws. Nothing or an empty collection raises no
    ''' event.
    ''' </summary>
    Sub IncludeExcludeSelectionItems(ByVal pSelectionItems As SelUISelection, ByVal pExclude As Boolean)
        If Not pSelectionItems Is Nothing Then
            If pSelectionItems.Count = 0 Then Exit Sub
            Dim vSelItem As ISelUISelectionItem
            Dim vSign As SELTSignType
            For Each vSelItem In pSelectionItems
                vSelItem.IsExcluded = pExclude
                If pExclude Then
                    vSign = SELTSignType.E
                Else
                    vSign = SELTSignType.I
                End If
                CType(vSelItem.Tag, ISelFullSelectedValue).ValueSign = SELConvert.ToAbap(vSign)
            Next
            RaiseEvent SelectionChanged()
        End If
    End Sub

    ReadOnly Property InitiallyExpanded() As Boolean
        Get
            Return mInitiallyExpanded
        End Get
    End Property

    ReadOnly Property CanToggleExpanded() As Boolean
        Get
            Return mCanToggleExpanded
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing when the selection object disallows variables or the context's source
    ''' reports NotSupported. A Supported source is used directly, and any other support level falls
    ''' back to SelUIUtil.DefaultValueSource(). Variables load only when a call finds them missing,
    ''' so later calls return the cached set.
    ''' </summary>
    Function UpdateVariablesIfNeeded() As ISelVariables
        If Not mContext.SelectionObject.AllowVariables Or mContext.ValueSource.SupportsVariables = SELTSupport.NotSupported Then
            Return Nothing
        End If
        Dim vValueSource As ISelGetMetaData
        If mContext.ValueSource.SupportsVariables = SELTSupport.Supported Then
            vValueSource = mContext.ValueSource
        Else
            vValueSource = SelUIUtil.DefaultValueSource()
        End If
        If vValueSource.Variables Is Nothing Then
            vValueSource.LoadVariables(mContext.SelectionObject)
        End If
        Return vValueSource.Variables
    End Function

    ''' <summary>
    ''' Picks the source the same way as UpdateVariablesIfNeeded. If its history is not loaded yet,
    ''' it is loaded first with the history filter conditions, and it is saved once after all items
    ''' are merged.
    ''' </summary>
    Sub UpdateHistory(ByVal pSelection As SelUISelection)
        If Not mContext.SelectionObject.AllowHistory Or mContext.ValueSource.SupportsHistory = SELTSupport.NotSupported Then
            Exit Sub
        End If
        Dim vPersValue As ISelPersonalValue
        Dim vItem As SelUISelectionItem
        Dim vFullValue As ISelFullSelectedValue
        Dim vValueSource As ISelGetMetaData
        If mContext.ValueSource.SupportsHistory = SELTSupport.Supported Then
            vValueSource = mContext.ValueSource
        Else
            vValueSource = SelUIUtil.DefaultValueSource()
        End If
        If vValueSource.History Is Nothing Then
            vValueSource.LoadHistory(mContext.SelectionObject, SelUIUtil.GetFilterConditions(SelUIToolType.History, mContext))
        End If
        For Each vItem In pSelection
            ' Tag is converted implicitly to the full selected value. The compound-characteristic
            ' flag decides how SELConvert builds the personal value and its key.
            vFullValue = vItem.Tag
            vPersValue = SELConvert.ToPersonalValue(vFullValue, Context.SelectionObject.IsCompoundCharacteristic)
            ' An existing key is removed before the add, so the history keeps one entry per key
            ' carrying the newest value.
            If Not vValueSource.History.Contains(vPersValue.Key) Then
                vValueSource.History.Add(vPersValue)
            Else
                vValueSource.History.Remove(vPersValue.Key)
                vValueSource.History.Add(vPersValue)
            End If
        Next
        vValueSource.SaveHistory(mContext.SelectionObject)
    End Sub

    ''' <summary>
    ''' Same flow as the overload above, but it takes ready-made personal values, so no conversion
    ''' from selection items is needed.
    ''' </summary>
    Sub UpdateHistory(ByVal pValueSets As ISelPersonalValues)
        If Not mContext.SelectionObject.AllowHistory Or mContext.ValueSource.SupportsHistory = SELTSupport.NotSupported Then
            Exit Sub
        End If
        Dim vPersValue As ISelPersonalValue
        Dim vValueSource As ISelGetMetaData
        If mContext.ValueSource.SupportsHistory = SELTSupport.Supported Then
            vValueSource = mContext.ValueSource
        Else
            vValueSource = SelUIUtil.DefaultValueSource()
        End If
        If vValueSource.History Is Nothing Then
            vValueSource.LoadHistory(mContext.SelectionObject, SelUIUtil.GetFilterConditions(SelUIToolType.History, mContext))
        End If
        For Each vPersValue In pValueSets
            If Not vValueSource.History.Contains(vPersValue.Key) Then
                vValueSource.History.Add(vPersValue)
            Else
                vValueSource.History.Remove(vPersValue.Key)
                vValueSource.History.Add(vPersValue)
            End If
        Next
        vValueSource.SaveHistory(mContext.SelectionObject)
    End Sub

    ''' <summary>
    ''' Finds pSelItem by reference, not by equality, and returns unchanged if it is absent. The
    ''' target index is clamped to the list. So moving the first item Up or the last item Down keeps
    ''' the order, though SelectionChanged still fires.
    ''' </summary>
    Sub MoveSelectionItem(ByVal pSelItem As ISelUISelectionItem, ByVal pMove As SelUIItemMove, Optional ByVal iNoOfPositions As Integer = 1)
        Dim i As Integer
        Dim v As Integer
        Dim vItemPos As Integer
        Dim vNewPos As Integer
        Dim vFirst As Integer = 0
        Dim vLast As Integer = mSelection.Count - 1
        Dim vNextPos As Integer = 0
        Dim vSelItem As ISelUISelectionItem
        Dim vNewSel As New SelUISelection
        For i = vFirst To vLast
            vSelItem = mSelection(i)
            If Object.ReferenceEquals(vSelItem, pSelItem) Then
                Exit For
            End If
        Next
        ' When no reference matched, the loop leaves i at vLast + 1, which the next check detects.
        vItemPos = i
        If vItemPos > vLast Then Exit Sub

        Select Case pMove
            Case SelUIItemMove.Up
                vNewPos = vItemPos - iNoOfPositions
            Case SelUIItemMove.Down
                vNewPos = vItemPos + iNoOfPositions
            Case SelUIItemMove.Top
                vNewPos = vFirst
            Case SelUIItemMove.Bottom
                vNewPos = vLast
        End Select
        If vNewPos < vFirst Then vNewPos = vFirst
        If vNewPos > vLast Then vNewPos = vLast

        ' Rebuilds the list without pSelItem and inserts it once the new list holds vNewPos items.
        ' The count is checked before and after each add, so both position 0 and the last position
        ' work. Example: A,B,C,D with C moved Up by 1 gives vNewPos 1. After A is added the count
        ' is 1, so C goes in, then B and D follow, giving A,C,B,D.
        For i = vFirst To vLast
            vSelItem = mSelection(i)
            If Not Object.ReferenceEquals(vSelItem, pSelItem) Then
                'Jetzt neue Position bestimmen
                If vNewSel.Count = vNewPos Then
                    vNewSel.Add(pSelItem)
                End If
                vNewSel.Add(vSelItem)
                If vNewSel.Count = vNewPos Then
                    vNewSel.Add(pSelItem)
                End If
            End If
        Next
        ' A one-item selection yields an empty new list, because its only item is the skipped one.
        ' The selection is then kept and no event is raised.
        If vNewSel.Count > 0 Then
            mSelection = vNewSel
            RaiseEvent SelectionChanged()
        End If
    End Sub

    ''' <summary>
    ''' Opens an offset dialog for each bound flagged as a variable, low before high. If either
    ''' shift is then non-empty, the item is marked as having an offset and its offset text is
    ''' built.
    ''' </summary>
    Friend Sub SelectVariableOffset(ByVal pSelItem As ISelUISelectionItem)
        Dim vSelValue As ISelFullSelectedValue = CType(pSelItem.Tag, ISelFullSelectedValue)
        If vSelValue.LowFlag = SELTLowHighFlag.Variable AndAlso vSelValue.HighFlag = SELTLowHighFlag.Variable Then
            SelectLowOffSet(vSelValue)
            SelectHighOffSet(vSelValue)
        ElseIf vSelValue.LowFlag = SELTLowHighFlag.Variable Then
            SelectLowOffSet(vSelValue)
        ElseIf vSelValue.HighFlag = SELTLowHighFlag.Variable Then
            SelectHighOffSet(vSelValue)
        End If
        ' A Nothing string compares equal to "" in Visual Basic, so an unset shift counts as empty
        ' here.
        If vSelValue.ShiftLow <> "" OrElse vSelValue.ShiftHigh <> "" Then
            pSelItem.HasOffset = True
            SelUIUtil.GetOffsetText(CType(pSelItem, SelUISelectionItem), Context.SelectionObject.UseConcatenatedValue, Context.SelectionObject.IsCompoundCharacteristic)
        End If
        RaiseEvent SelectionChanged()
    End Sub

    ''' <summary>
    ''' A non-numeric shift is reset to "0" first so the Integer conversion for the dialog cannot
    ''' fail, and a Nothing shift converts to 0. Only an OK result writes the chosen offset back as
    ''' a string. The form is disposed explicitly because a form shown with ShowDialog is not
    ''' disposed on close.
    ''' </summary>
    Private Sub SelectLowOffSet(ByVal iSelValue As ISelFullSelectedValue)
        Dim vDlgResult As Windows.Forms.DialogResult
        If Not iSelValue.ShiftLow Is Nothing AndAlso Not IsNumeric(iSelValue.ShiftLow) Then
            iSelValue.ShiftLow = "0"
        End If
        Dim vFormOffset As New SelUIFormVariableOffset(iSelValue.ValueLowExt, iSelValue.ValueLowText, CType(iSelValue.ShiftLow, Integer))
        vDlgResult = vFormOffset.ShowDialog()
        If vDlgResult = Windows.Forms.DialogResult.OK Then
            iSelValue.ShiftLow = CStr(vFormOffset.OffsetValue)
        End If
        vFormOffset.Dispose()
    End Sub

    ''' <summary>
    ''' Mirrors SelectLowOffSet for the high bound, using ShiftHigh, ValueHighExt and ValueHighText.
    ''' </summary>
    Private Sub SelectHighOffSet(ByVal iSelValue As ISelFullSelectedValue)
        Dim vDlgResult As Windows.Forms.DialogResult
        If Not iSelValue.ShiftHigh Is Nothing AndAlso Not IsNumeric(iSelValue.ShiftHigh) Then
            iSelValue.ShiftHigh = "0"
        End If
        Dim vFormOffset As New SelUIFormVariableOffset(iSelValue.ValueHighExt, iSelValue.ValueHighText, CType(iSelValue.ShiftHigh, Integer))
        vDlgResult = vFormOffset.ShowDialog()
        If vDlgResult = Windows.Forms.DialogResult.OK Then
            iSelValue.ShiftHigh = CStr(vFormOffset.OffsetValue)
        End If
        vFormOffset.Dispose()
    End Sub

    ''' <summary>
    ''' Reloads the favourites from the context's value source on every call, passing Nothing and a
    ''' fixed "U" argument, then maps them to a key/text list.
    ''' </summary>
    Function GetFavoritesList() As SelUIKeyTextValueList
        mContext.ValueSource.LoadFavourites(mContext.SelectionObject, Nothing, "U")
        Return CreateFavoritesList(mContext.ValueSource.Favourites)
    End Function

    ''' <summary>
    ''' Nothing for either argument does nothing and raises no event. Each item's Tag becomes a
    ''' personal value, and only the first value per key is kept. The values are saved under
    ''' pResult's key and text, the cached favourites get ValidValues = False, and FavoritesAdded is
    ''' raised.
    ''' </summary>
    Sub SaveSelectionAsFavorite(ByVal pSelection As SelUISelection, ByVal pResult As SelUISaveSelectionResult)
        If pSelection Is Nothing Or pResult Is Nothing Then Exit Sub
        Dim vPersValue As ISelPersonalValue
        Dim vValues As ISelPersonalValues = New SelPersonalValues("dummy")
        Dim vItem As ISelUISelectionItem
        Dim vFullValue As ISelFullSelectedValue
        For Each vItem In pSelection
            vFullValue = CType(vItem.Tag, ISelFullSelectedValue)
            vPersValue = SELConvert.ToPersonalValue(vFullValue, Context.SelectionObject.IsCompoundCharacteristic)
            If Not vValues.Contains(vPersValue.Key) Then
                vValues.Add(vPersValue)
            End If
        Next
        mContext.ValueSource.SaveUserFavourites(mContext.SelectionObject, vValues, pResult.Value.Key, pResult.Value.Text)
        mContext.ValueSource.Favourites.ValidValues = False
        RaiseEvent FavoritesAdded()
    End Sub

    ''' <summary>
    ''' Private, so a controller can only be created with a context.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Multi-selection is True when any of the value, range or hierarchy multiplicities is Several.
    ''' It is set before CreateTools and InitExpanded, which both read it.
    ''' </summary>
    Private Sub CreateFromContext()
        Dim vSelection As ISelInfoObject = mContext.SelectionObject
        mAllowMultiSelection = (vSelection.ValueMultiplicity = SELTMultiplicity.Several Or vSelection.RangeMultiplicity = SELTMultiplicity.Several Or vSelection.HierMultiplicity = SELTMultiplicity.Several)
        vSelection = Nothing
        CreateTools()
        InitExpanded()
        InitExclude()
        InitDisplayMode()
    End Sub

    ''' <summary>
    ''' Tools are added in a fixed order, each only when the selection object permits it: history,
    ''' favourites (which also need multi-selection), single values, value ranges, variables. The
    ''' start tool is then chosen from StartMode.
    ''' </summary>
    Private Sub CreateTools()
        mTools = New SelUITools
        If mContext.SelectionObject.AllowHistory Then
            mTools.Add(New SelUITool(SelUIToolType.History, SELTexts.History))
        End If
        If mContext.SelectionObject.AllowFavourites And mAllowMultiSelection Then
            mTools.Add(New SelUITool(SelUIToolType.Favorites, SELTexts.Favourites))
        End If
        If (mContext.SelectionObject.ValueMultiplicity > 0 Or mContext.SelectionObject.HierMultiplicity > 0) AndAlso mContext.SelectionObject.AllowValues Then
            Dim vToolSingleValues As SelUITool = New SelUITool(SelUIToolType.SingleValues, SELTexts.SingleValues)
            mTools.Add(vToolSingleValues)
        End If
        If mContext.SelectionObject.RangeMultiplicity > 0 Then
            mTools.Add(New SelUITool(SelUIToolType.ValueRanges, SELTexts.Range))
        End If
        If mContext.SelectionObject.AllowVariables Then
            mTools.Add(New SelUITool(SelUIToolType.Variables, SELTexts.Variables))
        End If
        SelectCurrentTool(mContext.SelectionObject.StartMode)
    End Sub

    ''' <summary>
    ''' Sets the tool without raising CurrentToolChanged. An unavailable mode falls through by
    ''' recursion: HistoryList and FavLastUsed fall back to Single, Single falls back to SelDefault,
    ''' and any other mode takes mTools(1). Example: HistoryList with history disallowed, zero value
    ''' and hierarchy multiplicity, range multiplicity above zero and values allowed ends on the
    ''' value ranges tool.
    ''' </summary>
    Friend Sub SelectCurrentTool(ByVal iStartMode As SELTStartMode)
        Select Case iStartMode
            Case SELTStartMode.HistoryList
                If mContext.SelectionObject.AllowHistory Then
                    mCurrentTool = mTools.Item(SelUIToolType.History)
                Else
                    SelectCurrentTool(SELTStartMode.Single)
                End If
            Case SELTStartMode.FavLastUsed
                If mContext.SelectionObject.AllowFavourites And mAllowMultiSelection Then
                    mCurrentTool = mTools.Item(SelUIToolType.Favorites)
                Else
                    SelectCurrentTool(SELTStartMode.Single)
                End If
            Case SELTStartMode.Single
                If (mContext.SelectionObject.ValueMultiplicity > 0 OrElse mContext.SelectionObject.HierMultiplicity > 0) AndAlso mContext.SelectionObject.AllowValues Then
                    mCurrentTool = mTools.Item(SelUIToolType.SingleValues)
                ElseIf mContext.SelectionObject.RangeMultiplicity > 0 AndAlso mContext.SelectionObject.AllowValues Then
                    mCurrentTool = mTools.Item(SelUIToolType.ValueRanges)
                Else
                    SelectCurrentTool(SELTStartMode.SelDefault)
                End If
            Case Else
                mCurrentTool = mTools(1)
        End Select
    End Sub

    ''' <summary>
    ''' A structure element opens expanded and cannot collapse. A multi-selection dialog opens
    ''' collapsed but can toggle. Every other case opens collapsed with no toggle.
    ''' </summary>
    Private Sub InitExpanded()
        If mContext.SelectorType = SELTSelectorType.StructureElement Then
            mInitiallyExpanded = True
            mCanToggleExpanded = False
        ElseIf mAllowMultiSelection Then
            mInitiallyExpanded = False
            mCanToggleExpanded = Not mInitiallyExpanded
        Else
            mInitiallyExpanded = False
            mCanToggleExpanded = False
        End If
    End Sub

    Private Sub InitExclude()
        mAllowExclude = mContext.SelectionObject.AllowExcludeOption
    End Sub

    ''' <summary>
    ''' The user-set presentation type wins unless it is SelDefault, in which case the selection
    ''' object's own presentation type is used.
    ''' </summary>
    Private Sub InitDisplayMode()
        If mContext.SelectionObject.UserSetPresentationType = SELTPresentation.SelDefault Then
            mDisplayMode = SelUIUtil.ToUIDisplayMode(mContext.SelectionObject.PresentationType)
        Else
            mDisplayMode = SelUIUtil.ToUIDisplayMode(mContext.SelectionObject.UserSetPresentationType)
        End If
    End Sub

    ''' <summary>
    ''' A tool not held in mTools is ignored silently, with no event.
    ''' </summary>
    Private Sub SetCurrentTool(ByVal pTool As SelUITool)
        If Not mTools.Contains(pTool) Then Exit Sub
        mCurrentTool = pTool
        RaiseEvent CurrentToolChanged()
    End Sub

    ''' <summary>
    ''' Nothing yields an empty list rather than Nothing. Each favourite becomes an entry with its
    ''' ValueSetId as key and its ValueSetText as text.
    ''' </summary>
    Private Function CreateFavoritesList(ByVal pFavorites As ISelPersonalValues) As SelUIKeyTextValueList
        Dim vVal As ISelPersonalValue
        Dim vList As New SelUIKeyTextValueList
        If pFavorites Is Nothing Then Return vList
        For Each vVal In pFavorites
            vList.Add(New SelUIKeyTextValue(vVal.ValueSetId, vVal.ValueSetText))
        Next
        Return vList
    End Function

End Class
