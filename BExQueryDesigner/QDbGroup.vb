Option Strict On
Option Explicit On

Imports dramevel.bi.et.Communication.RZX0
Imports dramevel.bi.et.common.appl

''' <summary>
''' Class QDbArea - one department of a query or sheet.
''' </summary>
''' <remarks>
''' </remarks>
Friend Class QDbArea

    Inherits QDbGroup

    ''' <summary>
    ''' Shared placeholder returned by EmptyInstance. Every caller gets this same object, so a
    ''' change to it shows up everywhere it is used.
    ''' </summary>
    Public Shared Empty As QDbArea
    Public Overrides Function EmptyInstance() As QDbElement
        Return Empty
    End Function

    Shared Sub New()
        ' create the empty instance
        Empty = New QDbArea
        ' The placeholder text is set inside BeginInit/EndInit, as in the other Init routines
        ' of this file.
        Empty.BeginInit()
        Empty.Text.Value = "<New area>"
        Empty.EndInit()
    End Sub

    ''' <summary>
    ''' Construction from class factory.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Construction from table.
    ''' </summary>
    ''' <param name="iUid">The UID of the area to be loaded.</param>
    ''' <remarks>
    ''' </remarks>
    Public Sub New(ByVal iUid As String)
        MyBase.New(iUid)
    End Sub

    ''' <summary>
    ''' Initialisation of a new area.
    ''' </summary>
    ''' <param name="iText"></param>
    ''' <param name="iIconId"></param>
    ''' <param name="iAreaType"></param>
    ''' <remarks>
    ''' </remarks>
    Public Sub New(ByVal iText As String, ByVal iIconId As Integer, ByVal iAreaType As QDeAreaType)
        Text.Value = iText
        pIconId = iIconId
        AreaType = iAreaType
    End Sub

    ''' <summary>
    ''' Finds a drilldown in this area.
    ''' </summary>
    ''' <returns>The drilldown; null if none found.</returns>
    ''' <remarks>
    ''' </remarks>
    Public Overridable Function FindDrilldown(ByVal iCharacteristic As QDbCharacteristic) As QDbDrilldown
        ' get drilldown in area
        Dim lResult As QDbDrilldown = Nothing
        ' Linear scan in [Using] order that skips anything that is not a drilldown. The
        ' characteristic is matched by reference and the first match wins. Returns Nothing
        ' when no drilldown in this area uses the characteristic.
        For Each lElement As QDbElement In [Using]
            If TypeOf lElement Is QDbDrilldown Then
                Dim lDrilldown = CType(lElement, QDbDrilldown)
                If lDrilldown.Characteristic Is iCharacteristic Then
                    lResult = lDrilldown
                    Exit For
                End If
            End If
        Next
        Return lResult
    End Function

    ''' <summary>
    ''' In this area, create a drilldown on a given characteristic, enhance selection if exists.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Overridable Function CreateDrilldown(ByVal iCharacteristic As QDbCharacteristic, ByVal iType As QDeAreaType) As QDbDrilldown
        ' An existing drilldown is reused, so this area keeps one drilldown per
        ' characteristic. The requested type is then added to it as a selection line.
        Dim lResult = FindDrilldown(iCharacteristic)
        If lResult Is Nothing Then
            Dim lGroupParent As QDbGroup = Nothing
            ' When the parent is a group, creation is delegated to it. Otherwise a standalone
            ' drilldown is built.
            If TypeOf Parent() Is QDbGroup Then
                lGroupParent = CType(Parent(), QDbGroup)
            End If
            If lGroupParent Is Nothing Then
                ' This branch does not add the new drilldown to [Using]. The paste paths below
                ' do that through the cluster or UsingAdd.
                lResult = New QDbDrilldown(iCharacteristic, iType)
            Else
                lResult = lGroupParent.CreateDrilldown(iCharacteristic, iType)
            End If
        Else
            lResult.CreateSelectionLine(iType, iCharacteristic)
        End If
        Return lResult
    End Function

    Public Overrides ReadOnly Property IsPrivate() As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides Function ToDisplayHeader(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult
        Dim cResult As QDeToDisplayResult

        ' Areas are hidden in where-used displays.
        Select Case iDisplayContext.AreaType
            Case QDeAreaType.WhereUsedInfo
                cResult = QDeToDisplayResult.Suppress
            Case Else
                cResult = MyBase.ToDisplayHeader(cView, iDisplayContext)
        End Select
        ' The name is cleared for every display context, including the suppressed one.
        cView.Name = ""
        Return cResult
    End Function

    Public Overrides Function ToDisplayDetail(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult
        Dim cResult As QDeToDisplayResult = MyBase.ToDisplayDetail(cView, iDisplayContext)
        ' don't set the area as bold if it is a property selector, since this will also
        ' set the Text which will cause an entry field for every property :-(
        cView.Bold = iDisplayContext.AreaType <> QDeAreaType.PropertySelector
        ' Areas are always shown expanded.
        cView.Expanded = True
        Return (cResult)
    End Function

    Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase, ByVal iCommandContext As QDbCommandContext, ByRef cResult As QDeCommandAllowed)
        ' Fixed answers for the area node itself: Paste is always offered, and where-used,
        ' remove, cut, copy and collapse never are.
        Select Case iCommand.Name
            Case "WhereUsed"
                ToCommandAllowed(False, cResult)
            Case "Paste"
                ToCommandAllowed(True, cResult)
            Case "RemoveModelObject"
                ToCommandAllowed(False, cResult)
            Case "Cut"
                ToCommandAllowed(False, cResult)
            Case "Copy"
                ToCommandAllowed(False, cResult)
            Case "Collapse"
                ToCommandAllowed(False, cResult)
            Case Else
                ' New conditions and exceptions are offered only on the matching area type,
                ' and only once the InfoProvider is loaded.
                If iCommand.Name = "NewCondition" AndAlso AreaType = QDeAreaType.Condition Then
                    ToCommandAllowed(iCommand.ApplicationData.InfoProvider.IsLoaded, cResult)
                ElseIf iCommand.Name = "NewException" AndAlso AreaType = QDeAreaType.Exception Then
                    ToCommandAllowed(iCommand.ApplicationData.InfoProvider.IsLoaded, cResult)
                ElseIf cResult = QDeCommandAllowed.AskArea Then
                    ' let the filter object make the decision for AskArea
                    cResult = QDeCommandAllowed.Nil
                    ' The nearest ancestor is searched as filter, then sheet, then query. If
                    ' none exists, the answer stays Nil.
                    Dim lParent As QDbElement = Parent(QDeElementType.Filter)
                    If lParent Is Nothing Then
                        lParent = Parent(QDeElementType.Sheet)
                    End If
                    If lParent Is Nothing Then
                        lParent = Parent(QDeElementType.Query)
                    End If
                    If Not (lParent Is Nothing) Then
                        lParent.CommandAllowed(iCommand, iCommandContext, cResult)
                    End If
                End If
        End Select
        ' The base runs for every command after the decisions above, so it can still change
        ' cResult.
        MyBase.CommandAllowed(iCommand, iCommandContext, cResult)
    End Sub

    ''' <summary>
    ''' Fills a pop-up menu with possible commands.
    ''' </summary>
    ''' <param name="cPopupMenu">The returned commands.</param>
    ''' <remarks>
    ''' </remarks>
    Public Overrides Sub ContextMenu(ByVal iCommandContext As QDbCommandContext, ByRef cPopupMenu As QDePopupMenu)
        ' Flags are OR-ed in, so entries already set by the caller are kept.
        Select Case AreaType
            Case QDeAreaType.Condition
                cPopupMenu = cPopupMenu Or QDePopupMenu.NewCondition
            Case QDeAreaType.Exception
                cPopupMenu = cPopupMenu Or QDePopupMenu.NewException
        End Select
        MyBase.ContextMenu(iCommandContext, cPopupMenu)
    End Sub

    Public Overrides ReadOnly Property Description(ByVal iDescriptionType As QDeDescriptionType) As String
        Get
            Select Case iDescriptionType
                Case QDeDescriptionType.ObjectName
                    ' Only the object name is answered here; all other description types come
                    ' from the base.
                    Return QDgGlobal.TextPool("ZVL", "Area")
            End Select
            ' No other cases, so what does base class know?
            Return (MyBase.Description(iDescriptionType))
        End Get
    End Property


    ''' <summary>
    ''' Given that we are a drop target, return area for drops on this view
    ''' Derived class aware of additional special conditions
    ''' </summary>
    ''' <param name="iView"></param>
    ''' <param name="cPasteInfo"></param>
    ''' <param name="iResultPositions"></param>
    ''' <returns>the new target area</returns>
    ''' <remarks></remarks>
    Protected Function DoDefaultPasteAllowed(ByVal iView As IQDView, ByVal cPasteInfo As QDbPasteInfo, ByVal iResultPositions As QDeRelativePositions, ByRef eNewTarget As IQDView) As QDeRelativePositions
        ' A drop on an expanded area that has children is redirected to its last child with
        ' Below, so the item lands at the end of the area. Filter areas are excluded, so drops
        ' on them stay on the area node with the positions passed in. Non-node views pass
        ' through unchanged.
        Dim cResult As QDeRelativePositions = iResultPositions
        eNewTarget = iView
        If TypeOf iView Is QDbViewNode Then
            Dim lViewNode As QDbViewNode = CType(iView, QDbViewNode)
            If lViewNode.Expanded AndAlso lViewNode.Nodes.Count > 0 AndAlso Not QDgGlobal.TypeChecks.IsFilterArea(lViewNode.ModelObject) Then ' this is part of task 94032
                eNewTarget = CType(lViewNode.LastNode, QDbViewNode)
                cResult = QDeRelativePositions.Below
            Else
                eNewTarget = lViewNode
                cResult = iResultPositions
            End If
        End If
        Return (cResult)
    End Function


    Public Overrides Function PasteAllowed(ByVal cPasteInfo As QDbPasteInfo) As QDeRelativePositions
        ' Stays Nil, meaning no drop at all, unless a source is available.
        Dim cResult As QDeRelativePositions = QDeRelativePositions.Nil
        If cPasteInfo.SourceAvailable Then
            Dim lView As IQDView
            Select Case cPasteInfo.SourceAreaType
                ' Cases are tested in order. A source from this same area type is therefore
                ' handled here even when this area is a row, column or aggregated area. The
                ' row/column/aggregated case below only sees sources from a different area
                ' type.
                Case QDeAreaType.InfoProvider, AreaType
                    If cPasteInfo.SourceIsAllowedInQueryView() Then
                        lView = FindMyView(AreaType)
                        cResult = DoDefaultPasteAllowed(lView, cPasteInfo, QDeRelativePositions.All, cPasteInfo.NewTargetView)
                    ElseIf TypeOf cPasteInfo.Source Is QDbAttributeMeta Then
                        Dim lAttributeMeta As QDbAttributeMeta = CType(cPasteInfo.Source, QDbAttributeMeta)
                        Dim lCharacteristic As QDbCharacteristic = lAttributeMeta.DisplayCharacteristic(cPasteInfo.SourceView)
                        Dim lDrilldown As QDbDrilldown = FindDrilldown(lCharacteristic)
                        If lDrilldown Is Nothing Then
                            ' A characteristic not yet in this area may be dropped on or below
                            ' only if the sheet allows it.
                            If cPasteInfo.ApplicationData.Query.Sheet.IsCharacteristicAllowed(lCharacteristic) Then
                                cResult = QDeRelativePositions.OnAndBelow
                            End If
                        Else ' this is part of task 107667
                            ' An existing drilldown decides for itself. If it accepts, the
                            ' drop target is redirected to that drilldown's view.
                            cResult = lDrilldown.PasteAllowed(cPasteInfo)
                            If cResult <> QDeRelativePositions.Nil Then
                                cPasteInfo.NewTargetView = lDrilldown.FindMyView(AreaType)
                            End If
                        End If
                    End If
                ' Between rows, columns and aggregated areas, only drilldowns and structures
                ' are accepted.
                Case QDeAreaType.Column, QDeAreaType.Row, QDeAreaType.Aggregated
                    If cPasteInfo.SourceIsDrilldown() OrElse cPasteInfo.SourceIsStructure Then
                        lView = FindMyView(AreaType)
                        cResult = DoDefaultPasteAllowed(lView, cPasteInfo, QDeRelativePositions.All, cPasteInfo.NewTargetView)
                    End If
                Case QDeAreaType.FilterState, QDeAreaType.FilterSpace
                    ' Drilldowns from filter areas are accepted at every position, without
                    ' redirecting the target.
                    If cPasteInfo.SourceIsDrilldown() Then
                        cResult = QDeRelativePositions.All
                    End If
            End Select
            ' Condition and exception targets override every result above: they accept only
            ' sources of their own kind.
            If cPasteInfo.TargetAreaType = QDeAreaType.Condition Then
                If cPasteInfo.SourceIsCondition Then
                    cResult = QDeRelativePositions.All
                Else
                    cResult = QDeRelativePositions.Nil
                End If
            ElseIf cPasteInfo.TargetAreaType = QDeAreaType.Exception Then
                If cPasteInfo.SourceIsException Then
                    cResult = QDeRelativePositions.All
                Else
                    cResult = QDeRelativePositions.Nil
                End If
            End If
        End If
        Return (cResult)
    End Function

    ''' <summary>
    ''' Inserts copies of given objects before iPosition within this area;
    ''' optionally deletes the originals if requested (used for Cut/Paste).
    ''' If we are the root area two groups are created some locations above
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Function DoAreaPaste(ByVal iCaller As QDbElement, ByVal iRelativePosition As QDeRelativePositions, ByVal iPasteInfo As QDbPasteInfo, ByRef eUndoBuffer As QDbUndoRedoBuffer) As Boolean
        ' Example: caller at index 2 with Above inserts at 2; with Below or On it inserts at
        ' 3.
        Dim lIndex As Integer = UsingIndexOf(iCaller)
        If (iRelativePosition And QDeRelativePositions.Above) <> QDeRelativePositions.Above Then ' i.e. below or on
            lIndex = lIndex + 1 ' insert after
        End If
        Return Paste(lIndex, iRelativePosition, iPasteInfo, eUndoBuffer)
    End Function

    ''' <summary>
    ''' Inserts copies of given objects before iPosition within this area;
    ''' optionally deletes the originals if requested (used for Cut/Paste).
    ''' If we are the root area two groups are created some locations above
    ''' </summary>
    Public Overrides Function Paste(ByVal iPasteInfo As QDbPasteInfo, ByVal iRelativePosition As QDeRelativePositions, ByRef eUndoBuffer As QDbUndoRedoBuffer) As Boolean
        ' This entry point always inserts at the top of the area, index 0.
        Return Paste(0, iRelativePosition, iPasteInfo, eUndoBuffer)
    End Function

    Public Overridable Overloads Function Paste(ByVal iPosition As Integer, ByVal iRelativePosition As QDeRelativePositions, ByVal iPasteInfo As QDbPasteInfo, ByRef eUndoBuffer As QDbUndoRedoBuffer) As Boolean
        ' use a cluster control for sorting and undo/redo
        Dim pCluster As New QDcElement(QDgGlobal.DisplayClassAndMethod())
        ' Reset to Nil in the branches where a drilldown's own Paste has already taken the
        ' source content, so PasteEntries then receives Nil instead of the target area type.
        Dim lPasteTargetAreaType As QDeAreaType = iPasteInfo.TargetAreaType
        Dim lRemoveSource As Boolean
        Dim lPastedElement As QDbElement = Nothing
        Dim lSourceElement As QDbElement = Nothing
        ' Counts compound drilldowns added directly to the filter space. The final cluster
        ' position is shifted by this count.
        Dim lDrilldownCount As Integer

        If iPasteInfo.SourceAvailable() Then
            Dim lFilter As QDbFilter = Nothing
            Select Case iPasteInfo.SourceAreaType
                ' Sources from the InfoProvider or from this same area type.
                Case QDeAreaType.InfoProvider, AreaType ' Objects of the same area type are moved/linked.
                    Dim lView As IQDView
                    Select Case True
                        Case iPasteInfo.SourceIsValueType, iPasteInfo.SourceIsAttribute
                            ' get the characteristic
                            Dim lCharacteristic As QDbCharacteristic
                            If TypeOf iPasteInfo.Source Is QDbAttribute Then
                                lCharacteristic = CType(iPasteInfo.Source, QDbAttribute).Characteristic
                            Else
                                ' Attributes use their own characteristic. Value types go
                                ' through the display characteristic of the source view.
                                lCharacteristic = CType(iPasteInfo.Source, IQDValueType).DisplayCharacteristic(iPasteInfo.SourceView)
                            End If

                            Dim lDrilldown As QDbDrilldown = CreateDrilldown(lCharacteristic, AreaType)
                            ' set the property to true again
                            lDrilldown.Expanded(iPasteInfo.TargetAreaType) = True
                            lPasteTargetAreaType = QDeAreaType.Nil
                            pCluster.Add(lDrilldown, True)
                            ' Undo is recorded before the drilldown's Paste so that its
                            ' changes can be undone.
                            ToUndo(eUndoBuffer, iPasteInfo.TargetContext)
                            lDrilldown.Paste(0, iPasteInfo, eUndoBuffer)
                        Case iPasteInfo.SourceIsAllowedInQueryView
                            ' make sure that we are not adding the same Characteristic twice,
                            ' this can happen with BX display
                            Dim lCharacteristicsAdded As New QDcCharacteristic(QDgGlobal.DisplayClassAndMethod() & "added characteristics")
                            ' lCharacteristicsAdded spans all source views. Several views
                            ' naming the same characteristic therefore yield a single
                            ' drilldown.
                            For Each lView In iPasteInfo.SourceViews
                                Dim lModelObject As IQDDisplayable = lView.ModelObject
                                Log.Debug.Assert(Not lModelObject Is Nothing, QDgGlobal.DisplayClassAndMethod() & "- Missing ModelObject!", "")
                                If TypeOf lModelObject Is QDbCharacteristic Then
                                    Dim pCharacteristicsAddedThisStep As New QDcCharacteristic(QDgGlobal.DisplayClassAndMethod()) ' for adding a result that contains dupes or multiples
                                    Dim lInitialResult As New QDcCharacteristic(QDgGlobal.DisplayClassAndMethod())
                                    ' Dropping compounded char adds in addition an item for every compound char unless the compound char was dragged
                                    Dim lCharacteristic As QDbCharacteristic = CType(lModelObject, QDbCharacteristic)
                                    ' The dragged characteristic is added first, then its
                                    ' compounds. lInitialResult holds only the compounds, and
                                    ' that decides the branch below.
                                    pCharacteristicsAddedThisStep.Add(lCharacteristic, True)
                                    pCharacteristicsAddedThisStep.AddRange(lCharacteristic.Compounds, True)
                                    lInitialResult.AddRange(lCharacteristic.Compounds, True)

                                    For Each lCharacteristic In pCharacteristicsAddedThisStep
                                        Dim lDrilldown As QDbDrilldown
                                        ' Compounds go to the filter space of the enclosing
                                        ' filter, not into this area.
                                        If lInitialResult.Contains(lCharacteristic) Then
                                            lDrilldown = CreateDrilldown(lCharacteristic, QDeAreaType.FilterSpace)
                                            If Not lDrilldown Is Nothing Then
                                                lFilter = Nothing
                                                If TypeOf Me Is QDbAreaFilterSpace Then
                                                    lFilter = CType(Me, QDbAreaFilterSpace).ParentFilter
                                                ElseIf TypeOf Me Is QDbAreaFilterState Then
                                                    lFilter = CType(Me, QDbAreaFilterState).ParentFilter
                                                End If
                                                ' Compound drilldowns are inserted only when this
                                                ' area is a filter space or filter state with a
                                                ' parent filter.
                                                If Not lFilter Is Nothing Then
                                                    ' For reusable filters and filters without a
                                                    ' subfilter, each characteristic is added once. With
                                                    ' a subfilter it is also skipped when the
                                                    ' subfilter's filter space already holds it.
                                                    If lFilter.Reusable Then
                                                        ' do not insert dupes
                                                        If Not lCharacteristicsAdded.Contains(lCharacteristic) Then
                                                            CType(lFilter.FilterSpace, QDbArea).UsingAdd(lDrilldown)
                                                            lCharacteristicsAdded.Add(lCharacteristic, True)
                                                            ' Example: pasting at position 0 with two compounds
                                                            ' added here puts the cluster at position 2.
                                                            lDrilldownCount = lDrilldownCount + 1
                                                        End If

                                                    ElseIf lFilter.SubFilter Is Nothing Then
                                                        ' do not insert dupes
                                                        If Not lCharacteristicsAdded.Contains(lCharacteristic) Then
                                                            CType(lFilter.FilterSpace, QDbArea).UsingAdd(lDrilldown)
                                                            lCharacteristicsAdded.Add(lCharacteristic, True)
                                                            lDrilldownCount = lDrilldownCount + 1
                                                        End If
                                                    Else
                                                        ' check if the drilldown already exists in Subfilter (or did not just get added to the CBFS above)
                                                        If lFilter.SubFilter.FindDrilldownInArea(lCharacteristic, QDeAreaType.FilterSpace) Is Nothing AndAlso Not lCharacteristicsAdded.Contains(lCharacteristic) Then
                                                            CType(lFilter.FilterSpace, QDbArea).UsingAdd(lDrilldown)
                                                            lCharacteristicsAdded.Add(lCharacteristic, True)
                                                            lDrilldownCount = lDrilldownCount + 1
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        Else
                                            ' The dragged characteristic itself lands in this
                                            ' area type. DirectDrop is True only when the target
                                            ' is the filter state.
                                            lDrilldown = CreateDrilldown(lCharacteristic, AreaType)
                                            lDrilldown.DirectDrop = iPasteInfo.TargetAreaType = QDeAreaType.FilterState
                                            ' The cluster receives each characteristic once
                                            ' across all source views.
                                            If Not lCharacteristicsAdded.Contains(lCharacteristic) Then
                                                pCluster.Add(lDrilldown, True)
                                                ' since lChars is a QDcCharacteristic we can add the ones that were already added to avoid dupes, as CreateDrilldown discards them anyway
                                                lCharacteristicsAdded.Add(lCharacteristic, True)
                                            End If
                                        End If
                                        ' if we are in VISIBRFC mode we need to pass the properties information
                                        ' from the Subfilter to the CHaR. in the Filter State!
                                        lFilter = Nothing
                                        ' The link runs in opposite directions. With a
                                        ' subfilter, the new drilldown takes its properties
                                        ' from the subfilter's matching drilldown. Without
                                        ' one, the enclosing filter's matching drilldown takes
                                        ' them from the new drilldown.
                                        If TypeOf Me Is QDbAreaFilterSpace Then
                                            lFilter = CType(Me, QDbAreaFilterSpace).ParentFilter
                                        ElseIf TypeOf Me Is QDbAreaFilterState Then
                                            lFilter = CType(Me, QDbAreaFilterState).ParentFilter
                                        End If
                                        If Not lFilter Is Nothing Then
                                            If lFilter.WithSubFilter Then
                                                Dim lCharInFilterState As QDbDrilldown = lFilter.SubFilter.FindDrilldownInArea(lCharacteristic, AreaType)
                                                If Not lCharInFilterState Is Nothing Then
                                                    lDrilldown.PropertyProvider = lCharInFilterState
                                                End If
                                            Else
                                                ' get the filter above the where used info filter to see if there is an object
                                                ' in the filter state 
                                                lFilter = CType(lFilter.Parent(QDeElementType.Filter), QDbFilter)
                                                If Not lFilter Is Nothing Then
                                                    Dim lCharInFilterState As QDbDrilldown = lFilter.FindDrilldownInArea(lCharacteristic, AreaType)
                                                    If Not lCharInFilterState Is Nothing Then
                                                        lCharInFilterState.PropertyProvider = lDrilldown
                                                    End If
                                                End If
                                            End If
                                        End If
                                    Next lCharacteristic
                                ElseIf TypeOf lModelObject Is QDbDrilldown Then
                                    ' lRemoveSource is passed to PasteEntries, so existing
                                    ' drilldowns and structures are handled as a move.
                                    pCluster.Add(CType(lModelObject, QDbDrilldown), True)
                                    lRemoveSource = True
                                ElseIf TypeOf lModelObject Is QDbStructure Then
                                    pCluster.Add(CType(lModelObject, QDbStructure), True)
                                    lRemoveSource = True
                                End If
                            Next lView
                        Case iPasteInfo.SourceIsFilter
                            ' Only a single dragged filter is accepted. It is added straight
                            ' to the query's filter list, outside the cluster.
                            If iPasteInfo.SourceViews.Count = 1 Then
                                lFilter = Nothing
                                lFilter = CType(iPasteInfo.Source, QDbFilter)
                                iPasteInfo.ApplicationData.Query.Filter.UsingAdd(lFilter)
                            End If
                        Case iPasteInfo.SourceIsException, iPasteInfo.SourceIsCondition ' can only be done for the same area type since the allowed typ is NIL if different
                            For Each lView In iPasteInfo.SourceViews
                                lSourceElement = CType(lView.ModelObject, QDbElement)
                                ' Cut reuses the original element; copy pastes
                                ' Copy(QDeMode.Save). Each element is placed at iPosition
                                ' directly, not through the cluster.
                                If iPasteInfo.IsCut Then
                                    lRemoveSource = True
                                    lPastedElement = lSourceElement
                                Else
                                    lPastedElement = lSourceElement.Copy(QDeMode.Save)
                                End If
                                UsingAdd(lPastedElement)
                                UsingIndexOf(lPastedElement) = iPosition
                            Next
                    End Select

                Case QDeAreaType.FilterSpace, QDeAreaType.FilterState ' drop of ranges onto FS or characteristics onto FS/FS; some other objects that do not belong here may also be dropped here by mistake and are thus ignored
                    ' For a range, a drilldown for its characteristic is taken in this area.
                    ' If that is a different object from the range's own drilldown, it takes
                    ' its properties from that drilldown.
                    If iPasteInfo.SourceIsRange Then
                        Dim lRange As QDbRange = CType(iPasteInfo.Source, QDbRange)
                        Dim lSourceDrilldown As QDbDrilldown = CType(lRange.Selection, QDbDrilldown)
                        Dim lDrilldown As QDbDrilldown = CreateDrilldown(lSourceDrilldown.Characteristic, AreaType)
                        If lSourceDrilldown IsNot lDrilldown Then
                            lDrilldown.PropertyProvider = lSourceDrilldown
                        End If
                        lDrilldown.Expanded(iPasteInfo.TargetAreaType) = True
                        lPasteTargetAreaType = QDeAreaType.Nil
                        pCluster.Add(lDrilldown, True)
                        ToUndo(eUndoBuffer, iPasteInfo.TargetContext)
                        lDrilldown.Paste(0, iPasteInfo, eUndoBuffer)
                    ElseIf iPasteInfo.SourceIsDrilldown() AndAlso iPasteInfo.TargetAreaIsFilter() Then ' moving/copying drilldowns here needs to respect the newly added (empty) selection lines in the target and combine the actual ranges with them instead of overwriting them
                        ' Undo is recorded once, before any drilldown in the loop is changed.
                        ToUndo(eUndoBuffer, iPasteInfo.TargetContext)
                        For Each lView As IQDView In iPasteInfo.SourceViews
                            Dim lSourceDrilldown As QDbDrilldown = CType(lView.ModelObject, QDbDrilldown)
                            Dim lTargetDrilldown As QDbDrilldown = CreateDrilldown(lSourceDrilldown.Characteristic, AreaType)
                            If lSourceDrilldown IsNot lTargetDrilldown Then
                                lTargetDrilldown.PropertyProvider = lSourceDrilldown
                            End If
                            pCluster.Add(lTargetDrilldown, True)

                            ' Add ranges
                            Dim lSourceSelectionLine As QDcSelectionLine = Nothing
                            ' Both filter types are derived from the area types, so ranges
                            ' move between the matching selection lines of source and target.
                            Dim lSourceType As QDeFilterType = lTargetDrilldown.ToType(iPasteInfo.SourceAreaType)
                            Dim lTargetType As QDeFilterType = lTargetDrilldown.ToType(iPasteInfo.TargetAreaType)
                            lSourceSelectionLine = lSourceDrilldown(lSourceType)
                            ' Only the ranges of the source's first selection line are merged.
                            ' A missing or empty source line adds nothing.
                            If Not lSourceSelectionLine Is Nothing AndAlso lSourceSelectionLine.Count > 0 Then
                                Dim lIncomingRanges As QDcRange = lSourceDrilldown(lSourceType)(0).Ranges
                                Dim lTargetRanges As QDcRange = lTargetDrilldown.CreateSelectionLine(lTargetType, lTargetDrilldown.Characteristic).Ranges
                                ' add all ranges which are not yet in
                                For Each lRange As QDbRange In lIncomingRanges
                                    ' Ranges whose Key already exists in the target are
                                    ' skipped, so repeated drops do not duplicate them.
                                    If Not CType(lTargetRanges, QDcCollectionBase).Contains(lRange.Key) Then
                                        lTargetRanges.Add(CType(lRange.Clone, QDbRange))
                                    End If
                                Next
                            End If
                        Next

                    ElseIf iPasteInfo.SourceIsDrilldown() AndAlso iPasteInfo.TargetAreaIsSheet Then ' we are dropping a drilldown from FS in the sheet
                        ' Drilldowns dropped from a filter into the sheet get a drilldown in
                        ' this area. lRemoveSource stays False here.
                        For Each lView As IQDView In iPasteInfo.SourceViews
                            Dim lModelObject As IQDDisplayable = lView.ModelObject
                            Log.Debug.Assert(Not lModelObject Is Nothing, QDgGlobal.DisplayClassAndMethod() & "- Missing ModelObject!", "")
                            If TypeOf lModelObject Is QDbDrilldown Then
                                Dim lDrilldownInFS As QDbDrilldown = CType(lModelObject, QDbDrilldown)
                                Dim lCharacteristic As QDbCharacteristic = lDrilldownInFS.Characteristic
                                Dim lDrilldown As QDbDrilldown = CreateDrilldown(lCharacteristic, AreaType)
                                lDrilldown.DirectDrop = iPasteInfo.TargetAreaType = QDeAreaType.FilterState
                                pCluster.Add(lDrilldown, True)
                            End If
                        Next lView
                    End If
                Case QDeAreaType.Aggregated, QDeAreaType.Column, QDeAreaType.Row ' i.e. objects for free dimensions
                    If iPasteInfo.SourceIsDrilldown OrElse iPasteInfo.SourceIsStructure Then
                        For Each lView As IQDView In iPasteInfo.SourceViews
                            lPastedElement = CType(lView.ModelObject, QDbElement)
                            Log.Debug.Assert(Not lPastedElement Is Nothing, QDgGlobal.DisplayClassAndMethod() & "- Missing ModelObject!", "")
                            If TypeOf lPastedElement Is QDbDrilldown Then
                                'Task 116506 - to support Drag & Drop from Filter State to Filter Report
                                If AreaType = QDeAreaType.FilterState OrElse AreaType = QDeAreaType.FilterSpace Then
                                    Dim lDrilldownInFS As QDbDrilldown = CType(lPastedElement, QDbDrilldown)
                                    ' When this area is a filter area, a drilldown for the
                                    ' characteristic is created and the source content is
                                    ' pasted into it.
                                    Dim lDrilldown As QDbDrilldown = CreateDrilldown(lDrilldownInFS.Characteristic, AreaType)
                                    lPasteTargetAreaType = QDeAreaType.Nil
                                    pCluster.Add(lDrilldown, True)
                                    ToUndo(eUndoBuffer, iPasteInfo.TargetContext)
                                    lDrilldown.Paste(0, iPasteInfo, eUndoBuffer)
                                End If
                            End If
                            ' Every pasted element also goes into the cluster, including
                            ' drilldowns already handled just above.
                            pCluster.Add(lPastedElement, True)
                        Next lView
                    End If
            End Select
        End If

        ' With an empty cluster, PasteEntries is not called and the function returns False,
        ' even when a filter, exception or condition was added directly above.
        If pCluster.Count > 0 Then
            ToUndo(eUndoBuffer, iPasteInfo.TargetContext)
            ' direct move/copy
            ' set the pasted element parent
            Paste = PasteEntries(iPasteInfo, pCluster, iPosition + lDrilldownCount, iRelativePosition, lRemoveSource, lPasteTargetAreaType)
        End If
    End Function

    Public Overrides Sub UsingAdd(ByVal iElement As QDbElement)
        ' The redisplay is raised after the base has changed [Using], so the view sees the new
        ' content.
        MyBase.UsingAdd(iElement)
        OnRedisplayNecessary(QDaChangeDetailEventArgs.UsingOnly)
    End Sub

    Public Overrides Sub UsingRemove(ByVal iElement As QDbElement)
        MyBase.UsingRemove(iElement)
        OnRedisplayNecessary(QDaChangeDetailEventArgs.UsingOnly)
    End Sub

    ''' <summary>
    ''' An area is its own parent area, whatever iAreaType is passed.
    ''' </summary>
    Public Overrides Function ParentArea(Optional ByVal iAreaType As QDeAreaType = QDeAreaType.Nil) As QDbArea
        Return Me
    End Function
End Class

''' <summary>
''' Class QDbAreaAggregated - (free) column/row/general amounts.
''' </summary>
''' <remarks>
''' </remarks>
Friend Class QDbAreaAggregated
    Inherits QDbArea

    Private mParentSheet As QDbSheet

    Private Sub Init(ByVal iParentSheet As QDbSheet)
        ' this line has to be set first, since it sets the Load or Save flag
        BeginInit()
        AreaType = QDeAreaType.Aggregated
        pIconId = QDgConstants.IconId.Aggregated
        Text.Value = QDgGlobal.TextPool("055", "Aggregated")
        mParentSheet = iParentSheet
        EndInit()
    End Sub


    ''' <summary>
    ''' Construction from factory.
    ''' </summary>
    ''' <param name="iParentSheet"></param>
    ''' <remarks>
    ''' </remarks>
    Public Sub New(ByVal iParentSheet As QDbSheet)
        Init(iParentSheet)
    End Sub

    ''' <summary>
    ''' Construction from table. Derived from base.
    ''' </summary>
    ''' <param name="iUid">The UID of the area to be loaded.</param>
    ''' <remarks>
    ''' </remarks>
    Public Sub New(ByVal iUid As String, ByVal iParentSheet As QDbSheet)
        MyBase.New(iUid)
        Init(iParentSheet)
    End Sub

    Public ReadOnly Property ParentSheet() As QDbSheet
        Get
            Return mParentSheet
        End Get
    End Property

    Public Overrides Function PasteAllowed(ByVal cPasteInfo As QDbPasteInfo) As QDeRelativePositions
        Dim cResult As QDeRelativePositions = QDeRelativePositions.Nil
        Dim lAllow As Boolean = True

        If cPasteInfo.SourceAvailable Then
            ' Structures, and drilldowns or ranges on key figures, are refused here.
            If cPasteInfo.SourceIsStructure OrElse _
            (cPasteInfo.SourceIsDrilldown() AndAlso TypeOf (CType(cPasteInfo.Source, QDbDrilldown).Characteristic) Is QDmKeyfigure) OrElse _
            (cPasteInfo.SourceIsRange AndAlso TypeOf (CType(cPasteInfo.Source, QDbRange).Characteristic) Is QDmKeyfigure) Then ' if it is a key figure drilldown/range we have to check the characteristic
                lAllow = False
            End If

            If cPasteInfo.SourceIsCharacteristic Then
                Dim lCharacteristic As QDbCharacteristic = CType(cPasteInfo.Source, QDbCharacteristic)
                ' A characteristic the sheet does not allow is refused. If it is already in
                ' this area, the drop is redirected to its drilldown with SameObject;
                ' otherwise the result stays Nil.
                lAllow = cPasteInfo.ApplicationData.Query.Sheet.IsCharacteristicAllowed(lCharacteristic)
                ' is the objects already exists in the FR, then we need to change the NewTargetView
                If Not lAllow Then
                    Dim lDrilldownInFR As QDbDrilldown = FindDrilldown(lCharacteristic)
                    If Not lDrilldownInFR Is Nothing Then
                        cPasteInfo.NewTargetView = lDrilldownInFR.FindMyView(cPasteInfo.TargetAreaType)
                        cResult = QDeRelativePositions.SameObject

                    End If
                End If
            ElseIf cPasteInfo.SourceIsAttribute() Then
                ' Attributes always go on to the base check.
                lAllow = True
            End If
            ' The base decides only when nothing above refused the drop.
            If lAllow Then
                cResult = MyBase.PasteAllowed(cPasteInfo)
            End If
        End If
        Return (cResult)
    End Function

    ''' <summary>
    ''' Sets the "UsingChanged" property.
    ''' </summary>
    ''' <param name="iElement"></param>
    ''' <remarks>UsingChanged is set by base to trigger RedisplayHeader</remarks>
    Public Overrides Sub UsingAdd(ByVal iElement As QDbElement)
        ' The redisplay comes from QDbArea.UsingAdd.
        MyBase.UsingAdd(iElement)
    End Sub

End Class
