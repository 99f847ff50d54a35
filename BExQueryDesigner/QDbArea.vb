' Models one area of the query designer (filter, axis, condition, exception and so on) as a group
' whose Using list holds drilldowns, structures and filters. Paste runs in two steps: PasteAllowed
' picks the allowed positions and the target view, then DoAreaPaste or Paste places the new
' content. Paste gets drilldowns through CreateDrilldown, which reuses a drilldown found by
' FindDrilldown or passes creation up to a parent group. Paste gathers the new elements and hands
' them to PasteEntries after recording undo. Command checks decide some commands here and pass
' AskArea requests up to the nearest filter, sheet or query.
Option Explicit On 


Imports dramevel.bi.et.QueryDesigner.Interfaces

'
'***************************************************************************************************************************
'* QDbArea: At the moment the root component for DrillIn / DrillOut structures
'* 
'* We can have the following area usages:
'* <InfoProvider> --> <DrillDown>
'* <Column|Row|Aggregated> --> <DrillDown>
'* <Filter> --> <FilterState> --> <FilterElement Q|M 1 IncExc single value range....>
'* <Filter> --> <FilterSpace> --> <var s abs sort | struc ...> --> <FilterElement Q|M 1 IncExc single value range...>
'*              ex. <Customer X1>,  <Distribution Channel A0>; X,Y
'*              ex. (<Customer X1> <Distribution Channel A0><1>)OR(<Customer X1> <Distribution Channel A1><2>)
'* <Filter> --> <Structure A,B> --> <FilterElement Q|M 1 IncExc single value range...>
'*            --> <Structure A,C> --> <FilterElement Q|M 1 IncExc single value range...>
'*            --> <Structure (A,C)*(B,D)> --> <FilterElement Q|M 1 IncExc single value range...>
'***************************************************************************************************************************


Friend Class QDbArea
    Inherits QDbGroup

    ''' <summary>
    ''' Shared placeholder returned by EmptyInstance. It is built once in the shared constructor
    ''' with the text "&lt;New area&gt;".
    ''' </summary>
    Public Shared ReadOnly Empty As QDbArea

    Shared Sub New()
        Empty = New QDbArea
        Empty.BeginInit()
        Empty.Text.Value = "<New area>"
        Empty.EndInit()
    End Sub


    Public Overrides Function EmptyInstance() As QDbElement
        Return Empty
    End Function

    Public Sub New()
    End Sub

    Public Sub New(ByVal iUid As String)
        MyBase.new(iUid)
    End Sub

    ''' <summary>
    ''' Calls no base constructor with a uid, so the parameterless base constructor runs. Text, icon
    ''' and area type are then set directly.
    ''' </summary>
    Public Sub New(ByVal iText As String, ByVal iIconId As Integer, ByVal iAreaType As QDeAreaType)
        Text.Value = iText
        pIconId = iIconId
        AreaType = iAreaType
    End Sub


    ''' <summary>
    ''' Scans Using in order and returns the first drilldown whose Characteristic is the same object
    ''' as the argument. This is reference identity, not a name match. Elements that are not
    ''' drilldowns are skipped, and Nothing is returned when nothing matches.
    ''' </summary>
    Public Overridable Function FindDrilldown(ByVal iCharacteristic As QDbCharacteristic) As QDbDrilldown
        Dim cResult As QDbDrilldown = Nothing

        For Each lElement As QDbElement In [Using]
            If TypeOf lElement Is QDbDrilldown Then
                Dim lDrilldown As QDbDrilldown = lElement
                If lDrilldown.Characteristic Is iCharacteristic Then
                    cResult = lDrilldown
                    Exit For
                End If
            End If
        Next

        Return cResult
    End Function

    ''' <summary>
    ''' Returns the existing drilldown for the characteristic if there is one. Otherwise creation
    ''' goes to the parent when the parent is a QDbGroup, so a group higher up can supply or share
    ''' the drilldown. A new drilldown is built here only when there is no group parent. The
    ''' drilldown is not added to Using here; Paste does that through PasteEntries.
    ''' </summary>
    Public Overridable Function CreateDrilldown(ByVal iCharacteristic As QDbCharacteristic, ByVal iType As QDeAreaType) As QDbDrilldown
        Dim lResult As QDbDrilldown = FindDrilldown(iCharacteristic)

        If lResult Is Nothing = True Then
            Dim lParentGroup As QDbGroup = Nothing
            If TypeOf Parent Is QDbGroup = True Then
                lParentGroup = Parent
            End If
            If lParentGroup Is Nothing = True Then
                lResult = New QDbDrilldown(iCharacteristic, iType)
            Else
                lResult = lParentGroup.CreateDrilldown(iCharacteristic, iType)
            End If
        Else
            ' The reused drilldown gets a selection line for the requested type. The returned line
            ' is not needed here.
            lResult.CreateSelectionLine(iType, iCharacteristic)
        End If

        Return lResult
    End Function

    Public Overrides ReadOnly Property IsPrivate() As Boolean
        Get
            ' Areas always report themselves as private.
            Return True
        End Get
    End Property

    '
    'Area display
    '===============================================================
    Public Overrides Function ToDisplayHeader(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult

        Dim lResult As QDeToDisplayResult = MyBase.ToDisplayHeader(cView, iDisplayContext)
        ' The base header is built first, then the name is blanked, so an area shows no name in
        ' its header.
        cView.Name = ""

        Return lResult
    End Function

    Public Overrides Function ToDisplayDetail(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult
        Dim lResult As QDeToDisplayResult = MyBase.ToDisplayDetail(cView, iDisplayContext)
        ' Applied after the base detail, so every area appears bold and expanded whatever the base
        ' set.
        cView.Bold = True
        cView.Expanded = True

        Return lResult
    End Function

    '
    ' Command settings
    '========================
    Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase, ByVal iCommandContext As QDbCommandContext, ByRef cResult As QDeCommandAllowed)

        ' The first matching branch decides. WhereUsed, RemoveModelObject, Cut and Copy are
        ' refused, and Paste is allowed. The base CommandAllowed still runs afterwards in every
        ' case.
        If iCommand.Name = "WhereUsed" Then
            ToCommandAllowed(False, cResult)

        ElseIf iCommand.Name = "Paste" Then
            ToCommandAllowed(True, cResult)

        ElseIf iCommand.Name = "RemoveModelObject" Then
            ToCommandAllowed(False, cResult)

        ElseIf iCommand.Name = "Cut" Then
            ToCommandAllowed(False, cResult)

        ElseIf iCommand.Name = "Copy" Then
            ToCommandAllowed(False, cResult)

        ElseIf iCommand.Name = "NewCondition" AndAlso AreaType = QDeAreaType.Condition = True Then
            ' NewCondition is only considered in a Condition area, and NewException only in an
            ' Exception area. Each is enabled only when the info provider is loaded. For example,
            ' NewCondition in an Exception area fails this test and falls through to the AskArea
            ' check.
            ToCommandAllowed(iCommand.ApplicationData.InfoProvider.IsLoaded(), cResult)

        ElseIf iCommand.Name = "NewException" AndAlso AreaType = QDeAreaType.Exception = True Then
            ToCommandAllowed(iCommand.ApplicationData.InfoProvider.IsLoaded(), cResult)

        ElseIf cResult = QDeCommandAllowed.AskArea Then
            ' An AskArea request is reset to Nil, then passed to the nearest Filter ancestor, else
            ' Sheet, else Query. With no such ancestor the answer stays Nil.
            cResult = QDeCommandAllowed.Nil
            Dim lParent As QDbElement = Parent(QDeElementType.Filter)
            If lParent Is Nothing = True Then lParent = Parent(QDeElementType.Sheet)
            If lParent Is Nothing = True Then lParent = Parent(QDeElementType.Query)
            If lParent Is Nothing = False Then lParent.CommandAllowed(iCommand, iCommandContext, cResult)
        End If

        MyBase.CommandAllowed(iCommand, iCommandContext, cResult)
    End Sub

    Public Overrides Sub ContextMenu(ByVal iCommandContext As QDbCommandContext, ByRef cPopupMenu As QDePopupMenu)
        If AreaType = QDeAreaType.Condition Then
            ' The area-specific entry is OR-ed into the flags that are already set. Other area
            ' types add nothing before the base adds its own entries.
            cPopupMenu = cPopupMenu Or QDePopupMenu.NewCondition
        ElseIf AreaType = QDeAreaType.Exception Then
            cPopupMenu = cPopupMenu Or QDePopupMenu.NewException
        End If

        MyBase.ContextMenu(iCommandContext, cPopupMenu)
    End Sub

    '
    ' Model object description:
    '===================================================
    Public Overloads Overrides ReadOnly Property Description(ByVal iDescriptionType As QDeDescriptionType) As [String]
        Get
            Select Case iDescriptionType
                Case QDeDescriptionType.ObjectName
                    ' Only the object name comes from the text pool. Every other description type
                    ' is left to the base.
                    Return QDgGlobal.TextPool("ZVL", "Area")
                Case Else
                    Return MyBase.Description(iDescriptionType)
            End Select
        End Get
    End Property

    '
    'Paste behaviour
    '================
    'iView    = View that is the result of QDbPasteInfo.IsAllowedInAreasCheck
    'iPosition = AllowedPositions (Above, OnAndBelow...)
    Protected Function DoDefaultPasteAllowed(ByVal iView As IQDView, ByVal cPasteInfo As QDbPasteInfo, ByVal iResultPositions As QDeRelativePositions, ByRef eNewTarget As IQDView) As QDeRelativePositions
        Dim lResultPositions As QDeRelativePositions

        ' Requires iView to be a QDbViewNode. When the node is expanded, has children and is not a
        ' filter area, the target moves to its last child with position Below. Example: an
        ' expanded Row node with three children yields the third child and Below. Otherwise the
        ' node itself is the target with the positions passed in.
        Dim lNode As QDbViewNode = iView
        If lNode.Expanded = True AndAlso lNode.Nodes.Count > 0 AndAlso Not QDgGlobal.TypeChecks.IsFilterArea(lNode.ModelObject) Then
            eNewTarget = lNode.LastNode
            lResultPositions = QDeRelativePositions.Below
        Else
            eNewTarget = lNode
            lResultPositions = iResultPositions
        End If

        Return lResultPositions
    End Function

    Public Overrides Function PasteAllowed(ByVal cPasteInfo As QDbPasteInfo) As QDeRelativePositions
        ' When no branch assigns cResult, the enum's default value is returned.
        Dim cResult As QDeRelativePositions

        If cPasteInfo.SourceAvailable = True Then
            Select Case cPasteInfo.SourceAreaType
                ' Because this case lists AreaType, a source from an area of this area's own type
                ' lands here. That holds even when the type is Aggregated, Column or Row, so the
                ' next case never sees it.
                Case QDeAreaType.InfoProvider, AreaType
                    If cPasteInfo.SourceIsAllowedInQueryView Then
                        Dim lTargetView As IQDView = FindMyView(AreaType)
                        cResult = DoDefaultPasteAllowed(lTargetView, cPasteInfo, QDeRelativePositions.OnAndBelow, cPasteInfo.NewTargetView)
                    Else
                        'special settings for attribute paste into filterarea for generating a drilldown
                        If TypeOf cPasteInfo.Source Is QDbAttributeMeta Then
                            Dim lAttributeMeta As QDbAttributeMeta = cPasteInfo.Source
                            Dim lCharacteristic As QDbCharacteristic = lAttributeMeta.DisplayCharacteristic(cPasteInfo.SourceView)
                            Dim lDrilldown As QDbDrilldown = FindDrilldown(lCharacteristic)
                            If lDrilldown Is Nothing Then
                                If cPasteInfo.ApplicationData.Query.Sheet.IsCharacteristicAllowed(lCharacteristic) Then
                                    cResult = QDeRelativePositions.OnAndBelow
                                End If
                            Else
                                cResult = lDrilldown.PasteAllowed(cPasteInfo)
                                If cResult <> QDeRelativePositions.Nil Then
                                    cPasteInfo.NewTargetView = lDrilldown.FindMyView(AreaType)
                                End If
                            End If
                        End If
                    End If

                Case QDeAreaType.Aggregated, QDeAreaType.Column, QDeAreaType.Row
                    ' Sources from axis areas are accepted only when they are drilldowns or
                    ' structures. They use the same default retargeting as above.
                    If cPasteInfo.SourceIsDrilldown OrElse cPasteInfo.SourceIsStructure Then
                        Dim lTargetView As IQDView = FindMyView(AreaType)
                        cResult = DoDefaultPasteAllowed(lTargetView, cPasteInfo, QDeRelativePositions.OnAndBelow, cPasteInfo.NewTargetView)
                    End If

            End Select
        End If

        Return cResult
    End Function

    Public Function DoAreaPaste(ByVal iCaller As QDbElement, _
                                ByVal iRelativePosition As QDeRelativePositions, _
                                ByVal iPasteInfo As QDbPasteInfo, _
                                ByRef eUndoBuffer As QDbUndoRedoBuffer) As Boolean

        ' The caller's position in this area comes from the default property. The paste goes after
        ' the caller unless the Above flag is set. Example: caller at 2 with Below gives 3, and
        ' with Above gives 2.
        Dim lNewPosition As Integer = Me(iCaller)
        If (iRelativePosition And QDeRelativePositions.Above) <> QDeRelativePositions.Above Then lNewPosition += 1
        Return Paste(lNewPosition, iRelativePosition, iPasteInfo, eUndoBuffer)
    End Function

    Public Overrides Function Paste(ByVal iPasteInfo As QDbPasteInfo, _
                                    ByVal iRelativePosition As QDeRelativePositions, _
                                    ByRef eUndoBuffer As QDbUndoRedoBuffer) As Boolean

        ' With no position given, content is pasted at the start of the area.
        Return Paste(0, iRelativePosition, iPasteInfo, eUndoBuffer)
    End Function

    Public Overridable Function Paste(ByVal iPosition As Integer, _
                                      ByVal iRelativePosition As QDeRelativePositions, _
                                      ByVal iPasteInfo As QDbPasteInfo, _
                                      ByRef eUndoBuffer As QDbUndoRedoBuffer) As Boolean
        Dim lNewElements As New QDcElement(QDgGlobal.DisplayClassAndMethod)
        ' lTargetType begins as the target area type and is reset to Nil once a drilldown has been
        ' flagged for that target. lNewSheetElement records that an existing drilldown or
        ' structure is being moved. Both are passed on to PasteEntries.
        Dim lTargetType As QDeAreaType = iPasteInfo.TargetAreaType
        Dim lNewSheetElement As QDbElement = Nothing

        If iPasteInfo.SourceAvailable Then
            Select Case iPasteInfo.SourceAreaType
                Case QDeAreaType.InfoProvider, AreaType
                    Dim lOk As Boolean = True
                    ' lOk is True, so each comparison just tests the flag. The first true flag
                    ' among value type or attribute, allowed-in-query-view and filter picks the
                    ' branch.
                    If lOk = iPasteInfo.SourceIsValueType OrElse lOk = iPasteInfo.SourceIsAttribute Then
                        'Add a new drilldown for the characteristic
                        Dim lCharacteristic As QDbCharacteristic
                        If TypeOf iPasteInfo.Source Is QDbAttribute Then
                            ' An attribute gives its own characteristic. Any other source is
                            ' treated as a value type and gives the characteristic shown in its
                            ' source view.
                            lCharacteristic = CType(iPasteInfo.Source, QDbAttribute).Characteristic
                        Else
                            lCharacteristic = CType(iPasteInfo.Source, IQDValueType).DisplayCharacteristic(iPasteInfo.SourceView)
                        End If
                        Dim lDrilldown As QDbDrilldown = CreateDrilldown(lCharacteristic, AreaType)
                        ' Flags the drilldown for the target area type. Undo is recorded before
                        ' the source values are pasted into the drilldown at position 0.
                        lDrilldown(iPasteInfo.TargetAreaType) = True
                        lTargetType = QDeAreaType.Nil
                        lNewElements.Add(lDrilldown, False)
                        '------------------- UndoBuffer
                        ToUndo(eUndoBuffer, iPasteInfo.TargetContext)
                        lDrilldown.Paste(0, iPasteInfo, eUndoBuffer)

                    ElseIf lOk = iPasteInfo.SourceIsAllowedInQueryView Then
                        'for BICS mode only...
                        For Each lSourceView As IQDView In iPasteInfo.SourceViews
                            ' Each source view is handled on its own. A characteristic gets a
                            ' drilldown with DirectDrop set only when the target is FilterState.
                            ' Drilldowns and structures are moved as they are and mark the paste
                            ' as a sheet element. Other model objects are ignored.
                            Dim lModelObject As IQDDisplayable = lSourceView.ModelObject
                            If TypeOf lModelObject Is QDbCharacteristic Then
                                'Add a new drilldown for the characteristic
                                Dim lCharacteristic As QDbCharacteristic = CType(lModelObject, QDbCharacteristic)
                                Dim lDrilldown As QDbDrilldown = CreateDrilldown(lCharacteristic, AreaType)
                                lDrilldown.DirectDrop = (iPasteInfo.TargetAreaType = QDeAreaType.FilterState)
                                lNewElements.Add(lDrilldown, False)
                            ElseIf TypeOf lModelObject Is QDbDrilldown Then
                                lNewElements.Add(CType(lModelObject, QDbDrilldown), False)
                                lNewSheetElement = lModelObject
                            ElseIf TypeOf lModelObject Is QDbStructure Then
                                lNewElements.Add(CType(lModelObject, QDbStructure), False)
                                lNewSheetElement = lModelObject
                            End If
                        Next

                    ElseIf lOk = iPasteInfo.SourceIsFilter Then
                        ' A filter is taken only when exactly one source view is selected. It is
                        ' added to the query filter's Using list, not to lNewElements, so Paste
                        ' returns False.
                        If iPasteInfo.SourceViews.Count = 1 Then
                            Dim lSourceFilter As QDbFilter = iPasteInfo.Source
                            iPasteInfo.ApplicationData.Query.Filter.UsingAdd(lSourceFilter)
                        End If
                    End If

                Case QDeAreaType.FilterSpace, QDeAreaType.FilterState
                    If iPasteInfo.SourceIsRange Then
                        'Add a new drilldown for the range
                        Dim lSourceRange As QDbRange = iPasteInfo.Source
                        ' A range makes a drilldown for the characteristic of its owning
                        ' drilldown. If CreateDrilldown returned a different instance, the source
                        ' drilldown becomes its property provider.
                        Dim lSourceDrilldown As QDbDrilldown = lSourceRange.Selection
                        Dim lDrilldown As QDbDrilldown = CreateDrilldown(lSourceDrilldown.Characteristic, AreaType)
                        If lSourceDrilldown Is lDrilldown = False Then lDrilldown.PropertyProvider = lSourceDrilldown
                        lDrilldown(iPasteInfo.TargetAreaType) = True
                        lTargetType = QDeAreaType.Nil
                        lNewElements.Add(lDrilldown, False)
                        '------------------- UndoBuffer
                        ToUndo(eUndoBuffer, iPasteInfo.TargetContext)
                        lDrilldown.Paste(0, iPasteInfo, eUndoBuffer)

                    ElseIf iPasteInfo.SourceIsDrilldown AndAlso iPasteInfo.TargetAreaIsFilter Then
                        'Add a new drilldown for the element
                        '------------------- UndoBuffer
                        ToUndo(eUndoBuffer, iPasteInfo.TargetContext)
                        ' Undo is recorded once before the loop. For each source drilldown, the
                        ' ranges of its first selection line for the source filter type are cloned
                        ' into the target selection line. Keys already present are skipped.
                        ' Example: source keys A and B with B already in the target adds only a
                        ' clone of A.
                        For Each lSourceView As IQDView In iPasteInfo.SourceViews
                            Dim lSourceDrilldown As QDbDrilldown = lSourceView.ModelObject
                            Dim lDrilldown As QDbDrilldown = CreateDrilldown(lSourceDrilldown.Characteristic, AreaType)
                            If lSourceDrilldown Is lDrilldown = False Then lDrilldown.PropertyProvider = lSourceDrilldown
                            lNewElements.Add(lDrilldown, False)

                            'Add all ranges to the drilldown
                            Dim lSourceEnum As QDeFilterType = lDrilldown.ToType(iPasteInfo.SourceAreaType)
                            Dim lTargetEnum As QDeFilterType = lDrilldown.ToType(iPasteInfo.TargetAreaType)
                            Dim lSourceRanges As QDcRange = lSourceDrilldown(lSourceEnum)(0).Ranges
                            Dim lTargetRanges As QDcRange = lDrilldown.CreateSelectionLine(lTargetEnum, lDrilldown.Characteristic).Ranges
                            For Each lRange As QDbRange In lSourceRanges
                                If Not lTargetRanges.Contains(lRange.Key) Then
                                    'Do not overwrite existing ranges 
                                    lTargetRanges.Add(lRange.Clone)
                                End If
                            Next
                        Next
                    End If

                Case QDeAreaType.Aggregated, QDeAreaType.Column, QDeAreaType.Row
                    If iPasteInfo.SourceIsDrilldown OrElse iPasteInfo.SourceIsStructure Then
                        For Each lSourceView As IQDView In iPasteInfo.SourceViews
                            Dim lSourceElement As QDbElement = lSourceView.ModelObject
                            'Add a new drilldown for the element
                            If TypeOf lSourceElement Is QDbDrilldown Then
                                ' Only when this area is FilterState or FilterSpace does a
                                ' drilldown source also get a separate drilldown that receives the
                                ' pasted values.
                                If AreaType = QDeAreaType.FilterState OrElse AreaType = QDeAreaType.FilterSpace Then
                                    'Create copy for Filteract
                                    Dim lSourceDrilldown As QDbDrilldown = lSourceElement
                                    Dim lDrilldown As QDbDrilldown = CreateDrilldown(lSourceDrilldown.Characteristic, AreaType)
                                    lTargetType = QDeAreaType.Nil
                                    lNewElements.Add(lDrilldown, False)
                                    '------------------- UndoBuffer
                                    ToUndo(eUndoBuffer, iPasteInfo.TargetContext)
                                    lDrilldown.Paste(0, iPasteInfo, eUndoBuffer)
                                End If
                            End If
                            ' Every source element, drilldown or structure, is also added to this
                            ' area's Using list and put at iPosition through the default property.
                            UsingAdd(lSourceElement)
                            Me(lSourceElement) = iPosition
                        Next
                    End If
            End Select
        End If
        ' With no collected elements, the function ends without a Return and yields False.
        ' Otherwise undo is recorded and PasteEntries places the elements and gives the result.
        If lNewElements.Count > 0 Then
            'Add new elements to area and collect them for redisplay
            '------------------- UndoBuffer
            ToUndo(eUndoBuffer, iPasteInfo.TargetContext)
            Return PasteEntries(iPasteInfo, lNewElements, iPosition, iRelativePosition, (lNewSheetElement IsNot Nothing), lTargetType)
        End If
    End Function

    Public Overrides Function ParentArea(Optional ByVal iAreaType As Interfaces.QDeAreaType = Interfaces.QDeAreaType.Nil) As QDbArea
        ' An area is its own parent area, whatever area type is asked for.
        Return Me
    End Function

End Class
